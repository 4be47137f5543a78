''' <summary>Cumpărători: the buyers, in the columns 4-10 of an invoice; frmLista does the list's work.</summary>
Public Class frmCump
    Protected Overrides Sub Tipareste()
        frmCumpTip.ShowDialog()
    End Sub
End Class
