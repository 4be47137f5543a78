Imports System.Runtime.Serialization.Formatters.Binary

''' <summary>The main window's own jobs, through frmMain's items as a user clicks them.</summary>
<TestFixture>
Public Class MainWindowTests
    Inherits MainWindowFixture
    ''' <summary>
    ''' A new Dialogs for each test, disposed in TearDown, so answers one test leaves queued never
    ''' reach the next.
    ''' </summary>
    Private d As Dialogs

    <SetUp>
    Public Sub StartAnswering()
        d = New Dialogs
    End Sub

    <TearDown>
    Public Sub StopAnswering()
        d.Dispose()
    End Sub

    ''' <summary>
    ''' Maps a tab index from 0 to 4 to that tab's list view.
    ''' </summary>
    Private Function List(ByVal nTab As Integer) As ListView
        Return {f.ListView1, f.ListView2, f.ListView3, f.ListView4, f.ListView5}(nTab)
    End Function

    ''' <summary>
    ''' The tab is selected first so the open command fills that tab's list. The file dialog is
    ''' answered with a new list file.
    ''' </summary>
    Private Sub Import(ByVal nTab As Integer, ByVal sExtension As String, ParamArray items() As ListViewItem)
        f.TabControl1.SelectedIndex = nTab
        d.File(ListFile(sExtension, items))
        f.DeschideFoaieToolStripMenuItem.PerformClick()
    End Sub

    ''' <summary>
    ''' The save command writes the active list in the format the extension chooses; the tests below
    ''' use the list extensions, csv and xml. Each export goes to a new folder.
    ''' </summary>
    Private Function Export(ByVal sExtension As String) As String
        Dim sPath As String = Path.Combine(TempFolder(), "export." & sExtension)
        d.File(sPath)
        f.SalveazăToolStripMenuItem.PerformClick()
        Return sPath
    End Function

    ''' <summary>
    ''' Joins every cell's text with commas, so two rows can be compared whole.
    ''' </summary>
    Private Function Texts(ByVal item As ListViewItem) As String
        Return String.Join(",", item.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))
    End Function

    <Test>
    Public Sub EachListTypeImportsAndExportsAsBinary()
        ' The sample row and list extension of each tab, in tab order.
        Dim rows = {Invoice(), Proforma(), Receipt(), DeliveryNote(), EnglishInvoice()}
        Dim exts = {"fac", "prf", "cht", "avz", "inv"}
        For n = 0 To 4
            Import(n, exts(n), rows(n))
            Assert.AreEqual(Texts(rows(n)), Texts(List(n).Items(0)), exts(n))
            Using st As New FileStream(Export(exts(n)), FileMode.Open)
                ' The binary export should be an ArrayList of rows, the same shape ListFile
                ' writes, so its first element compares with the source row.
                Dim back As ArrayList = New BinaryFormatter().Deserialize(st)
                Assert.AreEqual(Texts(rows(n)), Texts(back(0)), exts(n))
            End Using
        Next
    End Sub

    ''' <summary>Built from a list file only if the import lets through a type other than the list's own.</summary>
    <Serializable>
    Public Class OtherType
        ''' <summary>
        ''' Set only by the OnDeserialized callback, so it stays False unless the formatter really
        ''' builds an instance.
        ''' </summary>
        Public Shared bBuilt As Boolean

        <Runtime.Serialization.OnDeserialized>
        Private Sub Built(ByVal context As Runtime.Serialization.StreamingContext)
            bBuilt = True
        End Sub
    End Class

    <Test>
    Public Sub ImportRefusesAListFileHoldingAnotherType()
        Dim sPath As String = Path.Combine(TempFolder(), "list.fac")
        Using st As New FileStream(sPath, FileMode.Create)
            ' A file with the invoice extension whose ArrayList holds a valid row and, after it,
            ' an OtherType.
            Call New BinaryFormatter().Serialize(st, New ArrayList({Invoice(), New OtherType}))
        End Using
        ' Reply closes the error message that the refused import is expected to show.
        d.File(sPath).Reply(DialogResult.OK)
        f.DeschideFoaieToolStripMenuItem.PerformClick()
        Assert.IsFalse(OtherType.bBuilt)
        Assert.AreEqual({"A apărut o eroare în timp ce încercam să deschid fisierul!"}, d.Messages.ToArray())
        Assert.AreEqual(0, f.ListView1.Items.Count)
    End Sub

    ''' <summary>A sum with a decimal comma stays one CSV field; quotes and an ampersand keep both files readable.</summary>
    <Test>
    Public Sub ActiveListExportsAsCsvAndXml()
        ' Quotes and an ampersand in cell 3 test escaping, and the decimal comma in cell 8 tests
        ' CSV field splitting.
        Dim row As ListViewItem = Receipt()
        row.SubItems(3).Text = "SC ""A & B"" SRL"
        row.SubItems(8).Text = "119,50"
        Import(2, "cht", row)
        Dim sCsv As String = Export("csv")
        StringAssert.Contains("Reprezentând", File.ReadAllText(sCsv))
        ' TextFieldParser treats quoted fields as enclosed by default, so a comma or doubled
        ' quotes inside quotes stay in one field. The first ReadFields skips the header row.
        Using csv As New FileIO.TextFieldParser(sCsv) With {.Delimiters = {","}}
            csv.ReadFields()
            ' The row's first field is the item's Tag.
            Dim fields() As String = csv.ReadFields()
            ' The source cells 3, 8 and 11 appear as fields 4, 9 and 12 because the Tag takes
            ' field 0.
            Assert.AreEqual({"SC ""A & B"" SRL", "119,50", "contravaloare factura ABC 1001"}, {fields(4), fields(9), fields(12)})
        End Using
        ' XDocument.Load throws if the ampersand or the quotes were written unescaped. The cells
        ' are taken from elements named Data, whatever their namespace.
        Dim cells = Xml.Linq.XDocument.Load(Export("xml")).Descendants().Where(Function(x) x.Name.LocalName = "Data").Select(Function(x) x.Value)
        CollectionAssert.Contains(cells, "SC ""A & B"" SRL")
        ' An upper-case extension is expected to still produce CSV.
        StringAssert.Contains("contravaloare factura ABC 1001", File.ReadAllText(Export("CSV")))
    End Sub

    <Test>
    Public Sub SelectedDocumentExportsAsHtml()
        ' Two invoices with the second one selected, so the HTML must come from the selection and
        ' not from the first row.
        Import(0, "fac", Invoice("1001"), Invoice("1002"))
        f.ListView1.Items(1).Selected = True
        Dim sPath As String = Path.Combine(TempFolder(), "doc.html")
        d.File(sPath)
        ' The context menu item is looked up by its name in the strip's Items.
        f.ContextMenuStrip1.Items("ExportăÎnFormatHTMLToolStripMenuItem").PerformClick()
        StringAssert.Contains("1002", File.ReadAllText(sPath))
        ' The English invoice tab has its own export item, ToolStripMenuItem57.
        Import(4, "inv", EnglishInvoice("INV-7"))
        f.ListView5.Items(0).Selected = True
        sPath = Path.Combine(TempFolder(), "inv.html")
        d.File(sPath)
        f.ToolStripMenuItem57.PerformClick()
        Dim sHtml As String = File.ReadAllText(sPath)
        StringAssert.Contains("INV-7", sHtml)
        StringAssert.Contains("Widget", sHtml)
    End Sub

    ''' <summary>Prints the selected row of the active tab and returns the preview form that opened.</summary>
    Private Function PrintForm() As String
        ' Matches any modal form whose type name starts with "frm", records the name and closes
        ' the form. Other forms, such as message boxes, are skipped and the answer stays queued.
        Dim sForm As String = Nothing
        d.Answer(Function(x)
                     If Not x.GetType().Name.StartsWith("frm") Then Return False
                     sForm = x.GetType().Name
                     x.Close()
                     Return True
                 End Function)
        f.ToolStripButton11.PerformClick()
        Return sForm
    End Function

    <Test>
    Public Sub PrintOpensThePreviewFormOfTheSettings()
        ' Two products: 100 + 20 net plus 19 + 1 VAT gives the total of 140.
        Import(0, "fac", Invoice("1001", "Produs A|buc|2|50|100|19%|19|Produs B|kg|2|10|20|5%|1|", "140"))
        f.ListView1.Items(0).Selected = True
        ' Two product lines are expected to pick frmTip and one line frmTip1. Filling cell 17, the
        ' linked receipt number, with the page setting on picks frmTipFC1, and dimFacChit 2 or 3
        ' picks the A5 or A7 variant.
        Assert.AreEqual("frmTip", PrintForm())
        f.ListView1.Items(0).SubItems(12).Text = "Produs A|buc|2|50|100|19%|19|"
        Assert.AreEqual("frmTip1", PrintForm())
        f.ListView1.Items(0).SubItems(17).Text = "55"
        Settings.Save("bChitPagNou", "True")
        Assert.AreEqual("frmTipFC1", PrintForm())
        Settings.Save("dimFacChit", "2")
        Assert.AreEqual("frmTipA5_1", PrintForm())
        Settings.Save("dimFacChit", "3")
        Assert.AreEqual("frmTipA7_1", PrintForm())
        ' The other tabs print with the settings saved above still in effect.
        Dim rows = {Proforma(), Receipt(), DeliveryNote(), EnglishInvoice()}
        Dim forms = {"frmPrfTipA7", "frmChtTip", "frmAvzTipA7", "frmInvTipA4"}
        For n = 1 To 4
            Import(n, {"prf", "cht", "avz", "inv"}(n - 1), rows(n - 1))
            List(n).Items(0).Selected = True
            Assert.AreEqual(forms(n - 1), PrintForm())
        Next
    End Sub

    <Test>
    Public Sub PrintFromThePreviewReachesThePrinter()
        Import(0, "fac", Invoice())
        f.ListView1.Items(0).Selected = True
        Dim nJobs As Integer = CompletedJobs()
        ' The preview's print button opens a print dialog. The second answer matches it as the one
        ' form whose name does not start with "frm" and accepts it, and then the preview closes.
        d.Later(Of invoiceXP.frmTip1)(Sub(p)
                                          p.ToolStripButton1.PerformClick()
                                          p.Close()
                                      End Sub)
        d.Answer(Function(x)
                     If x.GetType().Name.StartsWith("frm") Then Return False
                     x.DialogResult = DialogResult.OK
                     Return True
                 End Function)
        f.ToolStripButton11.PerformClick()
        ' CUPS finishes the job on its own time, so this polls for up to about 10 seconds.
        For i = 1 To 100
            If CompletedJobs() > nJobs Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.Greater(CompletedJobs(), nJobs)
    End Sub

    ''' <summary>The jobs that CUPS's PDF printer has finished.</summary>
    Private Shared Function CompletedJobs() As Integer
        ' lpstat prints one line for each completed job, so the count is the number of non-empty
        ' lines.
        Dim p As Process = Process.Start(New ProcessStartInfo("lpstat", "-W completed -o") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim sOut As String = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return sOut.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Length
    End Function

    <Test>
    Public Sub TheLogoOfTheSettingsPrintsOnTheInvoice()
        ' The logo file is written next to the program's assembly, where the test expects the
        ' program to look for it. Its top third is solid red.
        Dim sLogo As String = Path.Combine(Path.GetDirectoryName(GetType(invoiceXP.frmMain).Assembly.Location), "logo.tmp")
        Using b As New Bitmap(60, 60)
            Graphics.FromImage(b).Clear(Color.Red)
            b.Save(sLogo, Imaging.ImageFormat.Png)
        End Using
        Settings.Save("Logo", "DA")
        Import(0, "fac", Invoice())
        f.ListView1.Items(0).Selected = True
        Dim page As Bitmap = Nothing
        d.Shown(Of invoiceXP.frmTip1)(Sub(p)
                                          ' A PreviewPrintController renders the pages to images
                                          ' instead of a printer, so the first page can be
                                          ' searched for red pixels.
                                          Dim pc As New Printing.PreviewPrintController
                                          p.PrintDocument1.PrintController = pc
                                          p.PrintDocument1.Print()
                                          page = New Bitmap(pc.GetPreviewPageInfo()(0).Image)
                                      End Sub)
        f.ToolStripButton11.PerformClick()
        File.Delete(sLogo)
        ' Looks only at the top third of the page.
        Assert.IsTrue(Enumerable.Range(0, page.Height \ 3).Any(Function(y) Enumerable.Range(0, page.Width).Any(Function(x) page.GetPixel(x, y).ToArgb() = Color.Red.ToArgb())))
    End Sub

    <Test>
    Public Sub EmptyListAndNoSelectionAreRefused()
        ' Each Reply answers the next message box in turn. First comes printing with an empty
        ' list, then printing with the English list imported but no row selected.
        d.Reply(DialogResult.OK)
        f.ToolStripButton11.PerformClick()
        Import(4, "inv", EnglishInvoice())
        d.Reply(DialogResult.OK)
        f.ToolStripButton8.PerformClick()
        Assert.AreEqual({"Lista cu facturi este goală!", "Select an invoice first!"}, d.Messages.ToArray())
    End Sub

    <Test>
    Public Sub DeletingAReceiptFreesItsInvoice()
        Dim paid As ListViewItem = Invoice()
        ' Cells 17 to 19 link the invoice to the receipt's number, series and date. Deleting that
        ' receipt is expected to blank all three.
        paid.SubItems(17).Text = "55"
        paid.SubItems(18).Text = "CH"
        paid.SubItems(19).Text = "15.03.2024"
        Import(0, "fac", paid)
        Import(2, "cht", Receipt("55"))
        f.ListView3.Items(0).Selected = True
        ' Yes confirms the delete prompt.
        d.Reply(DialogResult.Yes)
        f.StergeToolStripMenuItem.PerformClick()
        Assert.AreEqual(0, f.ListView3.Items.Count)
        Assert.AreEqual(",,", String.Join(",", {17, 18, 19}.Select(Function(i) f.ListView1.Items(0).SubItems(i).Text)))
    End Sub

    <Test>
    Public Sub DocumentsMoveUpAndDownAndTheListClears()
        ' P-3 is moved up one place, then the top row P-1 is moved down one place, giving P-3,
        ' P-1, P-2.
        Import(1, "prf", Proforma("P-1"), Proforma("P-2"), Proforma("P-3"))
        f.ListView2.Items(2).Selected = True
        f.ToolStripButton9.PerformClick()
        Assert.AreEqual("P-3", f.ListView2.Items(1).Text)
        f.ListView2.SelectedItems.Clear()
        f.ListView2.Items(0).Selected = True
        f.MutăÎnJosToolStripMenuItem.PerformClick()
        Assert.AreEqual("P-3,P-1,P-2".Split(","c), f.ListView2.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray())
        d.Reply(DialogResult.Yes)
        f.StergeTotToolStripMenuItem.PerformClick()
        Assert.AreEqual(0, f.ListView2.Items.Count)
    End Sub

    <Test>
    Public Sub ReportsAndReinvoicingRefuseAnEmptyInvoiceList()
        ' Both Replies are queued before the clicks because each click opens its own message box,
        ' and the boxes are answered in order.
        d.Reply(DialogResult.OK).Reply(DialogResult.OK)
        f.FacturiEmiseToolStripMenuItem2.PerformClick()
        f.ToolStripMenuItem54.PerformClick()
        Assert.AreEqual({"Lista este goală!", "Lista este goală!"}, d.Messages.ToArray())
    End Sub

    <Test>
    Public Sub ExitClosesTheMainWindow()
        ' Exit is expected to dispose the main window, not just hide it.
        f.IesireToolStripMenuItem.PerformClick()
        Assert.IsTrue(f.IsDisposed)
    End Sub

    <Test>
    Public Sub LicenceKeysAreRefused()
        ' An empty key, a short key and a malformed key are all refused, and the program stays in
        ' demo mode.
        Assert.IsFalse(invoiceXP.Serial.authKey("", "SC Furnizor SRL"))
        Assert.IsFalse(invoiceXP.Serial.authKey("ABCD", "SC Furnizor SRL"))
        Assert.IsFalse(invoiceXP.Serial.authKey("AAAA - BBBB - CCCC - DDDD - 12345", "SC Furnizor SRL"))
        Assert.IsTrue(invoiceXP.GeneralProc.bDemoVersion)
    End Sub
End Class

''' <summary>The rules of ListViewItemSorterClass, as the lists' column headers use it.</summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class SorterTests
    <Test>
    Public Sub SortsByDetectedTypeAndOrder()
        ' Row 0 holds the later date and 10, row 1 the earlier date and 9, and row 2 an empty date
        ' and 100. The empty date must not stop column 0 from being detected as dates.
        Dim lv As New ListView
        For Each s In {"15.03.2021|10|b", "01.12.2020|9|A", "|100|c"}
            lv.Items.Add(New ListViewItem(s.Split("|"c)))
        Next
        Dim sorter As New invoiceXP.ListViewItemSorterClass
        Assert.AreEqual(invoiceXP.ListViewColumnType.Date, sorter.DetectColumnType(lv, 0))
        Assert.AreEqual(invoiceXP.ListViewColumnType.Numeric, sorter.DetectColumnType(lv, 1))
        Assert.AreEqual(invoiceXP.ListViewColumnType.Text, sorter.DetectColumnType(lv, 2))
        sorter.Column = 1
        sorter.ColumnType = invoiceXP.ListViewColumnType.Numeric
        ' From a new sorter, the first InvertSortOrder gives an order where 9 sorts before 10. The
        ' second gives Descending, where 9 sorts after 100.
        sorter.InvertSortOrder()
        Assert.Less(sorter.Compare(lv.Items(1), lv.Items(0)), 0)
        sorter.InvertSortOrder()
        Assert.AreEqual(SortOrder.Descending, sorter.SortOrder)
        Assert.Greater(sorter.Compare(lv.Items(1), lv.Items(2)), 0)
        sorter.Column = 0
        sorter.ColumnType = invoiceXP.ListViewColumnType.Date
        ' One more inversion returns to Ascending, so the earlier date of row 1 sorts first.
        sorter.InvertSortOrder()
        Assert.AreEqual(SortOrder.Ascending, sorter.SortOrder)
        Assert.Less(sorter.Compare(lv.Items(1), lv.Items(0)), 0)
        sorter.Column = 2
        sorter.ColumnType = invoiceXP.ListViewColumnType.Text
        ' With a case-insensitive text compare, "A" of row 1 sorts before "b" of row 0.
        sorter.CompareMethod = CompareMethod.Text
        Assert.Less(sorter.Compare(lv.Items(1), lv.Items(0)), 0)
    End Sub
End Class
