Public Class frmDupl
    Inherits System.Windows.Forms.Form
End Class
