Public Class frmAvzDupl
    Inherits System.Windows.Forms.Form
End Class
