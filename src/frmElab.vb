''' <summary>Elaboratori Facturi: the invoice preparers, as in the "Întocmit de" field; frmLista does the list's work.</summary>
Public Class frmElab
    Protected Overrides Sub Tipareste()
        frmElabTip.ShowDialog()
    End Sub
End Class
