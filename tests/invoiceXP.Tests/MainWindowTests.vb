''' <summary>The main window's own jobs, through frmMain's items as a user clicks them.</summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class MainWindowTests
    Private f As invoiceXP.frmMain

    <SetUp>
    Public Sub OpenMainWindow()
        Settings.Clear()
        f = invoiceXP.My.MyProject.Forms.frmMain
        f.Show()
    End Sub

    <TearDown>
    Public Sub CloseMainWindow()
        invoiceXP.My.MyProject.Forms.frmMain = Nothing
    End Sub

    <Test>
    Public Sub ImportedInvoiceListPrintsInPreview()
        Using d As New Dialogs
            d.File(ListFile("fac", Invoice(), Invoice("1002")))
            f.DeschideFoaieToolStripMenuItem.PerformClick()
            Assert.AreEqual(2, f.ListView1.Items.Count)
            f.ListView1.Items(1).Selected = True
            Dim sBuyer As String = Nothing
            d.Shown(Of invoiceXP.frmTip1)(Sub(p) sBuyer = p.Text)
            f.ToolStripButton11.PerformClick()
            Assert.IsNotNull(sBuyer)
        End Using
    End Sub
End Class
