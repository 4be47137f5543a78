''' <summary>Conturi: the bank accounts; frmLista does the list's work.</summary>
Public Class frmCont
    Protected Overrides Sub Tipareste()
        frmContTip.ShowDialog()
    End Sub
End Class
