''' <summary>Şterge Duplicate on the invoice list (frmMain.ListView1); the work is frmPrfDupl's.</summary>
Public Class frmDupl
    Inherits frmPrfDupl
    Public Sub New()
        Lista = frmMain.ListView1
        Cheie = New Integer() {0, 1, 2}
        Identice = " facturi identice!"
        AcelasiNumar = " facturi care au acelaşi număr, aceeaşi serie şi au fost emise în acelaşi an!"
        Sterse = "Facturile duplicate selectate au fost şterse!"
        RadioButton2.Text = "C&aută doar facturile care au acelaşi număr, aceeaşi serie şi au fost emise în acelaşi an."
        Me.Text = "Şterge facturi duplicate"
    End Sub
End Class
