Public Class frmProdServ
    Inherits System.Windows.Forms.Form
    Friend ListView1 As New ListView
    Friend ListView2 As New ListView
End Class
