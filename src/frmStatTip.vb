Public Class frmStatTip
    Inherits System.Windows.Forms.Form
End Class
