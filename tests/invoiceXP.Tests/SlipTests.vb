Imports System.Drawing.Printing

''' <summary>Slips of the print forms, reports and re-invoicing, each through the program's own items, buttons and print code.</summary>
<TestFixture>
Public Class SlipTests
    Inherits MainWindowFixture

    ''' <summary>Imports the rows as a list file of the list's tab, shows that tab and selects a row (none for -1).</summary>
    Private Sub Import(ByVal d As Dialogs, ByVal lv As ListView, ByVal iRow As Integer, ByVal ParamArray items() As ListViewItem)
        ' Selecting the tab first matters because the next line picks the list-file kind from the
        ' selected index: tab 0 gives "fac", tab 1 "prf" and tab 2 "cht".
        f.TabControl1.SelectedTab = CType(lv.Parent, TabPage)
        ' The file path is queued before the menu click, so it is ready for the open-file dialog
        ' that the click brings up.
        d.File(ListFile({"fac", "prf", "cht"}(f.TabControl1.SelectedIndex), items))
        f.DeschideFoaieToolStripMenuItem.PerformClick()
        ' A row index of -1 leaves the list filled but with no selection, so tests can check the
        ' warnings for an unselected row.
        If iRow >= 0 Then lv.Items(iRow).Selected = True
    End Sub

    ''' <summary>The text that the document prints, through PostScript to a file and ghostscript's ps2ascii.</summary>
    Private Shared Function Printed(ByVal doc As PrintDocument) As String
        Dim sFile As String = Path.Combine(TempFolder(), "print.ps")
        ' PaperSize counts in hundredths of an inch, so this sets a 20 by 20 inch sheet.
        doc.DefaultPageSettings.PaperSize = New PaperSize("big", 2000, 2000)
        ' With PrintToFile set, the PostScript goes to the temp file rather than to paper.
        doc.PrinterSettings.PrintToFile = True
        doc.PrinterSettings.PrintFileName = sFile
        ' StandardPrintController prints without the progress window that the default controller
        ' shows.
        doc.PrintController = New StandardPrintController()
        doc.Print()
        ' ps2ascii must be found on the PATH. Its standard output is redirected so the extracted
        ' text can be read here.
        Using p As Process = Process.Start(New ProcessStartInfo("ps2ascii", sFile) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            ' ReadToEnd returns only after ps2ascii has closed its output, so the whole text is in
            ' hand before the process is disposed.
            Return p.StandardOutput.ReadToEnd()
        End Using
    End Function

    <Test>
    Public Sub ReceiptTabMessagesNameReceipts()
        ' Six items, three toolbar buttons and three menu items, are each clicked twice: once with
        ' an empty list and once with a row present but unselected.
        Dim items() As ToolStripItem = {f.ToolStripButton8, f.ToolStripButton9, f.ToolStripButton10, f.MutăÎnSusToolStripMenuItem, f.MutăÎnJosToolStripMenuItem, f.StergeToolStripMenuItem}
        Using d As New Dialogs
            ' Index 2 is the receipts tab, the "cht" entry in Import's list.
            f.TabControl1.SelectedIndex = 2
            For Each it As ToolStripItem In items
                ' An OK reply is queued before each click to answer the warning box that click
                ' raises.
                d.Reply(DialogResult.OK) : it.PerformClick()
            Next
            Import(d, f.ListView3, -1, Receipt())
            For Each it As ToolStripItem In items
                d.Reply(DialogResult.OK) : it.PerformClick()
            Next
            ' The order matters: six empty-list warnings first, then six no-selection warnings.
            CollectionAssert.AreEqual(Enumerable.Repeat("Lista cu chitante este goală!", 6).Concat(Enumerable.Repeat("Selectaţi o chitanta mai întâi!", 6)), d.Messages)
        End Using
    End Sub

    <Test>
    Public Sub SelectedSeveralRateInvoicePrintsWithSeveralRateForm()
        Dim opened As New List(Of String)
        Using d As New Dialogs
            ' Row 1 is the second invoice, whose two products carry different VAT rates (19% and
            ' 5%).
            Import(d, f.ListView1, 1, Invoice(), Invoice("1002", "Produs A|buc|2|50|100|19%|19|Produs B|kg|2|10|20|5%|1|", "140"))
            For Each it As ToolStripItem In {f.ToolStripButton11, f.TipăresteToolStripMenuItem, f.TipăresteToolStripMenuItem1}
                ' A fresh answer is queued for each item. It records the form that opens and
                ' closes it.
                d.Answer(Function(fm)
                             opened.Add(fm.GetType().Name)
                             fm.Close()
                             Return True
                         End Function)
                it.PerformClick()
            Next
        End Using
        ' All three print paths must reach the same form for a several-rate invoice.
        CollectionAssert.AreEqual({"frmTip", "frmTip", "frmTip"}, opened)
    End Sub

    <Test>
    Public Sub HtmlExportsReadTheProformaDateAndTheReceiptColumns()
        Dim sPrf As String = Path.Combine(TempFolder(), "p.html"), sCht As String = Path.Combine(TempFolder(), "c.html")
        Using d As New Dialogs
            Import(d, f.ListView2, 0, Proforma())
            ' The proforma tab is active here, so Save As exports the selected proforma to the
            ' queued path.
            d.File(sPrf) : f.SalveazăCaToolStripMenuItem.PerformClick()
            Import(d, f.ListView3, 0, Receipt())
            d.File(sCht).Reply(DialogResult.OK) : f.SalveazăCaToolStripMenuItem.PerformClick()
            CollectionAssert.IsEmpty(d.Messages)
        End Using
        ' The title holds the proforma's number and date, which shows the date comes from the
        ' proforma row.
        StringAssert.Contains("<title>Factură proformă numărul P-17 din 15.03.2024</title>", File.ReadAllText(sPrf))
        Dim sText As String = File.ReadAllText(sCht)
        StringAssert.Contains("SC Client SRL DEMO, CIF/CUI/CNP: RO123456, Nr. ORC: J40/123/2020</td>", sText)
        StringAssert.Contains("<td>Str. Exemplu 1</td>", sText)
        ' The amount 119 is written with its integer part and comma before a strong tag.
        StringAssert.Contains("<td>119,<strong>", sText)
        StringAssert.Contains("<td>contravaloare factura ABC 1001</td>", sText)
    End Sub

    <Test>
    Public Sub InvoiceReportTakesTheLastDayAndCountsItsPages()
        ' This builds 59 invoices numbered 1001 to 1059. Index 58, the last one, is moved to
        ' 31.12.2024.
        Dim rows As List(Of ListViewItem) = Enumerable.Range(1, 59).Select(Function(i) Invoice(CStr(1000 + i))).ToList()
        rows(58).SubItems(2).Text = "31.12.2024"
        Dim nRows As Integer, sPrinted As String = Nothing
        Using d As New Dialogs
            Import(d, f.ListView1, -1, rows.ToArray())
            ' The start date is set to 15.03.2024. The report must still hold all 59 rows,
            ' including the one dated 31.12.2024, so the range reaches through the last day.
            d.Later(Of invoiceXP.frmRapFactEmiseSel)(Sub(s)
                                                          s.DateTimePicker1.Value = New Date(2024, 3, 15)
                                                          s.Button5.PerformClick()
                                                          s.Button1.PerformClick()
                                                      End Sub)
            d.Later(Of invoiceXP.frmRapFactEmise)(Sub(r)
                                                       ' The rows are counted before the print button takes
                                                       ' over the flow.
                                                       nRows = r.ListView1.Items.Count
                                                       r.ToolStripButton11.PerformClick()
                                                   End Sub)
            d.Shown(Of invoiceXP.frmRapFactEmiseTip)(Sub(p) sPrinted = Printed(p.PrintDocument1))
            d.Shown(Of invoiceXP.frmRapFactEmise)().Shown(Of invoiceXP.frmRapFactEmiseSel)()
            f.FacturiEmiseToolStripMenuItem2.PerformClick()
        End Using
        Assert.AreEqual(59, nRows)
        ' Fifty-nine rows spread over two pages, and the footer must count both.
        StringAssert.Contains("Pagina 2 din 2", sPrinted)
        StringAssert.Contains("TOTAL:", sPrinted)
    End Sub

    <Test>
    Public Sub ListPrintCountsElevenRowsAPage()
        ' This uses frmCump's default instance from My.Forms, which the print form reads its rows
        ' from.
        Dim c As invoiceXP.frmCump = invoiceXP.My.MyProject.Forms.frmCump
        For i As Integer = 1 To 11
            ' Each row fills seven columns: name, registry number, tax code, address, city, IBAN
            ' and bank.
            c.ListView1.Items.Add(New ListViewItem({"SC Client SRL", "J40/123/2020", "RO123456", "Str. Exemplu 1", "Bucuresti", "RO49AAAA1B31007593840000", "Banca Test"}))
        Next
        Dim sPrinted As String = Nothing
        Using d As New Dialogs
            d.Shown(Of invoiceXP.frmCumpTip)(Sub(p) sPrinted = Printed(p.PrintDocument1))
            invoiceXP.My.MyProject.Forms.frmCumpTip.ShowDialog()
        End Using
        ' Setting the default instance to Nothing discards the form, so later tests don't see
        ' these 11 rows.
        invoiceXP.My.MyProject.Forms.frmCump = Nothing
        ' Eleven rows must still fit on a single page.
        StringAssert.Contains("Pagina 1 din 1", sPrinted)
    End Sub

    <Test>
    Public Sub BuyerAndCountySelectionsWarnOfTheirOwnLists()
        Using d As New Dialogs
            Import(d, f.ListView1, -1, Invoice())
            ' Button1 is clicked with nothing picked in the list, which triggers the warning that
            ' the queued OK reply answers.
            d.Later(Of invoiceXP.frmRapSelCump)(Sub(s) s.Button1.PerformClick())
            d.Reply(DialogResult.OK).Shown(Of invoiceXP.frmRapSelCump)()
            f.CumpărătoriToolStripMenuItem1.PerformClick()
            d.Later(Of invoiceXP.frmRapSelJud)(Sub(s) s.Button1.PerformClick())
            d.Reply(DialogResult.OK).Shown(Of invoiceXP.frmRapSelJud)()
            f.JudeteToolStripMenuItem.PerformClick()
            ' Each selection form warns about its own list, buyers first and then counties.
            CollectionAssert.AreEqual({"Selectaţi un cumpărător mai întâi!", "Selectaţi un judeţ mai întâi!"}, d.Messages)
        End Using
    End Sub

    <Test>
    Public Sub ReinvoicingSortsByHeaderAndWritesReceiptColumnsInListOrder()
        Dim paid As ListViewItem = Invoice("1002")
        ' SubItems 17 to 19 get a paid amount, the CH marker and a date. This is the payment data
        ' re-invoicing turns into a receipt.
        paid.SubItems(17).Text = "55" : paid.SubItems(18).Text = "CH" : paid.SubItems(19).Text = "15.03.2024"
        Dim sFirst As String = Nothing
        Using d As New Dialogs
            ' The paid invoice 1002 is imported ahead of 1001, so only a sort can put 1001 first.
            Import(d, f.ListView1, -1, paid, Invoice())
            d.Later(Of invoiceXP.frmRefacturareMultipla)(Sub(r)
                                                              ' OnColumnClick is protected, so it is invoked by
                                                              ' reflection to raise ColumnClick on column 0, as a
                                                              ' header click would.
                                                              GetType(ListView).GetMethod("OnColumnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(r.ListView1, {New ColumnClickEventArgs(0)})
                                                              sFirst = r.ListView1.Items(0).Text
                                                              ' After the sort, row 1 is invoice 1002, the paid
                                                              ' one.
                                                              r.ListView1.Items(1).Checked = True
                                                              r.Button1.PerformClick()
                                                          End Sub)
            d.Reply(DialogResult.OK)
            f.ToolStripMenuItem54.PerformClick()
        End Using
        Assert.AreEqual("1001", sFirst)
        Dim want As ListViewItem = Receipt()
        ' Columns 3 to 7 of the new receipt must match Receipt()'s defaults, which shows they were
        ' written in the list's column order.
        For i As Integer = 3 To 7
            Assert.AreEqual(want.SubItems(i).Text, f.ListView3.Items(0).SubItems(i).Text, "column " & i)
        Next
    End Sub

    <Test>
    Public Sub ReinvoicingWithoutStartNumbersNumbersOnFromEachList()
        Dim paid() As ListViewItem = {Invoice("1001"), Invoice("1002")}
        For Each it As ListViewItem In paid
            it.SubItems(17).Text = "55" : it.SubItems(18).Text = "CH" : it.SubItems(19).Text = "15.03.2024"
        Next
        Using d As New Dialogs
            Import(d, f.ListView1, -1, paid)
            d.Later(Of invoiceXP.frmRefacturareMultipla)(Sub(r)
                                                              For Each it As ListViewItem In r.ListView1.Items
                                                                  it.Checked = True
                                                              Next
                                                              r.Button1.PerformClick()
                                                          End Sub)
            d.Reply(DialogResult.OK)
            f.ToolStripMenuItem54.PerformClick()
        End Using
        ' With no start numbers, new invoices follow on from the two existing rows as 3 and 4. The
        ' empty receipt list starts at 1 and 2.
        CollectionAssert.AreEqual({"1001", "1002", "3", "4"}, f.ListView1.Items.Cast(Of ListViewItem).Select(Function(it) it.Text))
        CollectionAssert.AreEqual({"1", "2"}, f.ListView3.Items.Cast(Of ListViewItem).Select(Function(it) it.Text))
        ' The first receipt's text refers to the re-issued invoice number 3.
        StringAssert.Contains("numărul 3/", f.ListView3.Items(0).SubItems(11).Text)
    End Sub

    <Test>
    Public Sub ReceiptPrintsTheSupplierOnceWhenTheNameIsNotSet()
        ' RO99TEST is a marker whose occurrences in the printed text are counted below.
        Settings.Save("IBAN1", "RO99TEST")
        Dim paid() As ListViewItem = {Invoice("1001"), Invoice("1002", "Produs A|buc|2|50|100|19%|19|Produs B|kg|2|10|20|5%|1|", "140")}
        For Each it As ListViewItem In paid
            it.SubItems(17).Text = "55" : it.SubItems(18).Text = "CH" : it.SubItems(19).Text = "15.03.2024"
        Next
        Dim counts As New List(Of String)
        Using d As New Dialogs
            Import(d, f.ListView1, -1, paid)
            For Each sSize As String In {"1", "2", "3"}
                ' Sizes 1, 2 and 3 lead to the A4, A5 and A7 forms, as the expected form names
                ' show.
                Settings.Save("dimFacChit", sSize)
                For Each it As ListViewItem In f.ListView1.Items
                    ' Each row is printed on its own and deselected afterwards, so the next click
                    ' sees exactly one selected row.
                    it.Selected = True
                    d.Answer(Function(p)
                                 ' Splitting on the marker gives one more piece than there are
                                 ' occurrences. For example, one occurrence gives 2 pieces, and 2
                                 ' − 1 = 1.
                                 counts.Add(p.GetType().Name & " " & (Printed(CType(Dialogs.FindControl(p, Function(c) TypeOf c Is PrintPreviewControl), PrintPreviewControl).Document).Split({"RO99TEST"}, StringSplitOptions.None).Length - 1))
                                 p.Close()
                                 Return True
                             End Function)
                    f.ToolStripButton11.PerformClick()
                    it.Selected = False
                Next
            Next
        End Using
        ' Within each size, the single-rate invoice 1001 opens the "_1" or "1" form and the
        ' two-rate one the plain form. Every form prints the supplier IBAN exactly once.
        CollectionAssert.AreEqual({"frmTip1 1", "frmTip 1", "frmTipA5_1 1", "frmTipA5 1", "frmTipA7_1 1", "frmTipA7 1"}, counts)
    End Sub

    <Test>
    Public Sub BuyersReportExportsAsHtmlWhateverTheCaseOfTheExtension()
        ' The extension is upper case, and the export must still write HTML.
        Dim sFile As String = Path.Combine(TempFolder(), "raport.HTML")
        Using d As New Dialogs
            Import(d, f.ListView1, -1, Invoice())
            d.Later(Of invoiceXP.frmRapSelCump)(Sub(s)
                                                     ' The first buyer is picked, so Button1 proceeds to
                                                     ' the report instead of warning.
                                                     s.ListBox1.SelectedIndex = 0
                                                     s.Button1.PerformClick()
                                                 End Sub)
            d.Later(Of invoiceXP.frmRapCump)(Sub(r) r.ToolStripButton1.PerformClick())
            d.File(sFile).Shown(Of invoiceXP.frmRapCump)().Shown(Of invoiceXP.frmRapSelCump)()
            f.CumpărătoriToolStripMenuItem1.PerformClick()
        End Using
        StringAssert.Contains("<td>Produs A</td>", File.ReadAllText(sFile))
    End Sub

    <Test>
    Public Sub ForeignCurrencyProformaWithoutVatPrintsItsLineValueInItsCurrency()
        Dim row As ListViewItem = Proforma()
        ' The product line's pipe-separated fields give quantity 2, price 50.5 and value 101, with
        ' no VAT.
        row.SubItems(11).Text = "Produs A|buc|2|50.5|101|Neplătitor T.V.A.|0|"
        ' Currency EUR at rate 5.
        row.SubItems(14).Text = "EUR" : row.SubItems(15).Text = "5"
        Dim sPrinted As String = Nothing
        Using d As New Dialogs
            Import(d, f.ListView2, 0, row)
            d.Shown(Of invoiceXP.frmPrfTipA4)(Sub(p) sPrinted = Printed(p.PrintDocument1))
            f.ToolStripButton11.PerformClick()
        End Using
        StringAssert.Contains("Monedă: EUR", sPrinted)
        ' Converting to lei would print 101 × 5 = 505. Its absence shows the value stays in EUR.
        StringAssert.DoesNotContain("505", sPrinted)
    End Sub

    <Test>
    Public Sub ProformaSmallPrintsReadDateAndRate()
        Dim sA7 As String = Nothing, sA5 As String = Nothing
        Using d As New Dialogs
            Import(d, f.ListView2, 0, Proforma())
            Settings.Save("bTipEchivLEI", "True")
            ' Size 3 leads to the A7 proforma form, and size 2 below to the A5 form.
            Settings.Save("dimFacChit", "3")
            d.Shown(Of invoiceXP.frmPrfTipA7)(Sub(p) sA7 = Printed(p.PrintDocument1))
            f.ToolStripButton11.PerformClick()
            Settings.Save("dimFacChit", "2")
            d.Shown(Of invoiceXP.frmPrfTipA5)(Sub(p) sA5 = Printed(p.PrintDocument1))
            f.ToolStripButton11.PerformClick()
        End Using
        StringAssert.Contains("Număr: P-17", sA7)
        StringAssert.Contains("Data (ziua, luna, anul): 15.03.2024", sA7)
        StringAssert.Contains("Monedă: LEI", sA5)
        ' With the currency in lei, the trivial 1-to-1 rate line must not be printed.
        StringAssert.DoesNotContain("1 LEI = 1 LEI", sA5)
    End Sub
End Class
