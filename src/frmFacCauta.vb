Public Class frmFacCauta

End Class
