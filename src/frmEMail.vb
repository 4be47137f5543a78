Public Class frmEMail
    Inherits System.Windows.Forms.Form
End Class
