Public Class frmInvDupl
    Inherits System.Windows.Forms.Form
End Class
