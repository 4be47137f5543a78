''' <summary>A fixture whose tests start from the program's main window, with empty settings.</summary>
<Apartment(Threading.ApartmentState.STA)>
Public MustInherit Class MainWindowFixture
    Protected f As invoiceXP.frmMain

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
End Class
