Public Class frmAvzCauta

End Class
