Public Class frmChtCauta

End Class
