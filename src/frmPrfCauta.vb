''' <summary>
''' An empty class: it declares no fields, methods or event handlers.
''' </summary>
Public Class frmPrfCauta

End Class
