''' <summary>Şterge Duplicate on the delivery note list (frmMain.ListView4); the work is frmPrfDupl's.</summary>
Public Class frmAvzDupl
    Inherits frmPrfDupl
    Public Sub New()
        Lista = frmMain.ListView4
        Cheie = New Integer() {0, 1, 2}
        Identice = " avize identice!"
        AcelasiNumar = " avize care au acelaşi număr, aceeaşi serie şi au fost emise în acelaşi an!"
        Sterse = "Avizele duplicate selectate au fost şterse!"
        RadioButton2.Text = "C&aută doar avizele care au acelaşi număr, aceeaşi serie şi au fost emise în acelaşi an."
        Me.Text = "Şterge avize duplicate"
    End Sub
End Class
