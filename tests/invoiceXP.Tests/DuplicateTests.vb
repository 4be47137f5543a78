''' <summary>Instrumente › Şterge Duplicate on each tab, through frmMain's item and the dialog's own buttons.</summary>
<TestFixture>
Public Class DuplicateTests
    Inherits MainWindowFixture

    ''' <summary>
    ''' Runs after each test and sets every duplicate dialog's default instance to Nothing. The next
    ''' test then gets a new form instead of one that still holds the last search and the last radio
    ''' button.
    ''' </summary>
    <TearDown>
    Public Sub CloseDuplicateForms()
        invoiceXP.My.MyProject.Forms.frmDupl = Nothing
        invoiceXP.My.MyProject.Forms.frmPrfDupl = Nothing
        invoiceXP.My.MyProject.Forms.frmChtDupl = Nothing
        invoiceXP.My.MyProject.Forms.frmAvzDupl = Nothing
        invoiceXP.My.MyProject.Forms.frmInvDupl = Nothing
    End Sub

    ''' <summary>Imports the list, searches with one option on the tab, checks all the copies listed and
    ''' deletes them; returns the messages.</summary>
    Private Function Run(Of T As invoiceXP.frmPrfDupl)(ByVal iTab As Integer, ByVal bExact As Boolean, ByVal sFile As String) As List(Of String)
        ' One Dialogs answers this whole run, and its answers are queued in the order the dialogs
        ' will appear: first the import's file dialog, then the two steps on the duplicate form,
        ' each followed by the message box that the step opens.
        Using d As New Dialogs
            d.File(sFile)
            f.DeschideFoaieToolStripMenuItem.PerformClick()
            ' The menu item at the end opens the duplicate dialog that belongs to the selected
            ' tab, so the tab must be set before that click.
            f.TabControl1.SelectedIndex = iTab
            ' Later runs the search only after the tick that matched the form has ended, so the
            ' search's count message can be matched by the Reply queued right after it. The form
            ' stays open for the second Later.
            d.Later(Of T)(Sub(x)
                                 x.RadioButton2.Checked = Not bExact
                                 x.Button1.PerformClick()
                             End Sub).Reply(DialogResult.OK)
            ' Matches the same duplicate form, which is still modal. Button4 checks every copy
            ' listed and Button2 deletes the checked copies. Reply closes the confirmation
            ' message, and Close ends the modal loop.
            d.Later(Of T)(Sub(x)
                                 x.Button4.PerformClick()
                                 x.Button2.PerformClick()
                                 x.Close()
                             End Sub).Reply(DialogResult.OK)
            ' Blocks until the duplicate form closes. Every queued answer runs from timer ticks
            ' inside that modal loop, so Messages holds both texts in order when this returns.
            f.CautăUplicateToolStripMenuItem.PerformClick()
            Return d.Messages
        End Using
    End Function

    ''' <summary>
    ''' Changes one cell and returns the same item, so a variant row can be built inline in
    ''' ListFile's argument list.
    ''' </summary>
    Private Shared Function Dated(ByVal item As ListViewItem, ByVal iColumn As Integer, ByVal sText As String) As ListViewItem
        item.SubItems(iColumn).Text = sText
        Return item
    End Function

    <Test>
    Public Sub InvoiceCopiesDeleted()
        ' Three identical rows and one with number 1002. The exact search should find 2 copies,
        ' and after the deletion 2 rows should remain: the original and 1002.
        Dim m As List(Of String) = Run(Of invoiceXP.frmDupl)(0, True, ListFile("fac", Invoice(), Invoice(), Invoice("1002"), Invoice()))
        Assert.AreEqual({"Au fost găsite 2 facturi identice!", "Facturile duplicate selectate au fost şterse!"}, m)
        Assert.AreEqual(2, f.ListView1.Items.Count)
    End Sub

    ''' <summary>The first commit compared the whole date, and its message named a series.</summary>
    <Test>
    Public Sub ProformaSameNumberAndYearIsACopy()
        ' The second row has the same number and year as the first but a later day, and the third
        ' has another year. The non-exact search should count only the same-year row, leaving the
        ' original and the other-year row.
        Dim m As List(Of String) = Run(Of invoiceXP.frmPrfDupl)(1, False, ListFile("prf", Proforma(), Dated(Proforma(), 1, "16.03.2024"), Dated(Proforma(), 1, "16.03.2023")))
        Assert.AreEqual("Au fost găsite 1 facturi proforme care au acelaşi număr şi au fost emise în acelaşi an!", m(0))
        Assert.AreEqual({"15.03.2024", "16.03.2023"}, f.ListView2.Items.Cast(Of ListViewItem).Select(Function(x) x.SubItems(1).Text))
    End Sub

    <Test>
    Public Sub ReceiptSameNumberSeriesAndYear()
        ' The second row changes the series (cell 1), and the third changes only the day within
        ' the same year (cell 2). Only the third row matches on number, series and year, so the
        ' two series remain.
        Dim m As List(Of String) = Run(Of invoiceXP.frmChtDupl)(2, False, ListFile("cht", Receipt(), Dated(Receipt(), 1, "CX"), Dated(Receipt(), 2, "01.01.2024")))
        Assert.AreEqual("Au fost găsite 1 chitanţe care au acelaşi număr, aceeaşi serie şi au fost emise în acelaşi an!", m(0))
        Assert.AreEqual({"CH", "CX"}, f.ListView3.Items.Cast(Of ListViewItem).Select(Function(x) x.SubItems(1).Text))
    End Sub

    <Test>
    Public Sub DeliveryNoteCopiesDeleted()
        ' The second row differs only in cell 2, so the exact search should find just the third
        ' row, which is identical to the first. That leaves 2 rows.
        Dim m As List(Of String) = Run(Of invoiceXP.frmAvzDupl)(3, True, ListFile("avz", DeliveryNote(), Dated(DeliveryNote(), 2, "16.03.2024"), DeliveryNote()))
        Assert.AreEqual({"Au fost găsite 1 avize identice!", "Avizele duplicate selectate au fost şterse!"}, m)
        Assert.AreEqual(2, f.ListView4.Items.Count)
    End Sub

    <Test>
    Public Sub EnglishInvoiceSameNumberAndYear()
        ' This layout puts its month/day/year date in cell 1. The second row shares the year and
        ' the third does not, so 1 copy is found and 2 rows remain.
        Dim m As List(Of String) = Run(Of invoiceXP.frmInvDupl)(4, False, ListFile("inv", EnglishInvoice(), Dated(EnglishInvoice(), 1, "12/01/2024"), Dated(EnglishInvoice(), 1, "03/15/2023")))
        Assert.AreEqual({"Found 1 invoices with the same number issued in the same year!", "The selected duplicate invoices were deleted!"}, m)
        Assert.AreEqual(2, f.ListView5.Items.Count)
    End Sub
End Class
