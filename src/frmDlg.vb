Public Class frmDlg
    Inherits System.Windows.Forms.Form
End Class
