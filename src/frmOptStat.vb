Public Class frmOptStat
    Inherits System.Windows.Forms.Form
    Friend TabControl1 As New TabControl
End Class
