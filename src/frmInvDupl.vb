''' <summary>Delete Duplicates on the English invoice list (frmMain.ListView5), in English as its tab;
''' the work is frmPrfDupl's.</summary>
Public Class frmInvDupl
    Inherits frmPrfDupl
    Public Sub New()
        Lista = frmMain.ListView5
        Gasite = "Found "
        Identice = " identical invoices!"
        AcelasiNumar = " invoices with the same number issued in the same year!"
        Sterse = "The selected duplicate invoices were deleted!"
        Button1.Text = "&Search"
        Button2.Text = "&Delete"
        Button3.Text = "&Close"
        Button4.Text = "Select &All"
        Button5.Text = "D&eselect All"
        GroupBox1.Text = "Search options:"
        RadioButton1.Text = "&Exact match."
        RadioButton2.Text = "Search &only invoices with the same number issued in the same year."
        Me.Text = "Delete duplicate invoices"
    End Sub
End Class
