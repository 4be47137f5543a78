Public Class frmDate
    Inherits System.Windows.Forms.Form
End Class
