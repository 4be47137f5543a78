Public Class frmChtDupl
    Inherits System.Windows.Forms.Form
End Class
