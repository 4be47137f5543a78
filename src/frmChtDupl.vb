''' <summary>Şterge Duplicate on the receipt list (frmMain.ListView3); the work is frmPrfDupl's.</summary>
Public Class frmChtDupl
    Inherits frmPrfDupl
    Public Sub New()
        Lista = frmMain.ListView3
        Cheie = New Integer() {0, 1, 2}
        Identice = " chitanţe identice!"
        AcelasiNumar = " chitanţe care au acelaşi număr, aceeaşi serie şi au fost emise în acelaşi an!"
        Sterse = "Chitanţele duplicate selectate au fost şterse!"
        RadioButton2.Text = "C&aută doar chitanţele care au acelaşi număr, aceeaşi serie şi au fost emise în acelaşi an."
        Me.Text = "Şterge chitanţe duplicate"
    End Sub
End Class
