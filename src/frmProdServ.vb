''' <summary>Produse/Servicii: the products and services; frmLista does the list's work.</summary>
Public Class frmProdServ
    Protected Overrides Sub Tipareste()
        frmProdServTip.ShowDialog()
    End Sub
End Class
