Imports System.IO
Imports System.Reflection

''' <summary>
''' Instrumente › Configurare...: the supplier's data, accounts, print options and numbering. Each text box and
''' check box whose Tag holds a settings key shows that key; OK checks the IBANs and saves everything, Renunţă
''' saves nothing.
''' </summary>
Public Class frmDate

    ' The print forms read the logo and the background from these files beside the executable.
    Private ReadOnly sLogo As String = Path.GetDirectoryName(Assembly.GetExecutingAssembly.Location) & "/logo.tmp"
    Private ReadOnly sFundal As String = Path.GetDirectoryName(Assembly.GetExecutingAssembly.Location) & "/fundal.tmp"

    Private Sub frmDate_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    ''' <summary>All controls inside the parent, at any depth.</summary>
    Private Function Controale(ByVal parent As Control) As List(Of Control)
        Dim lista As New List(Of Control)
        For Each c As Control In parent.Controls
            lista.Add(c)
            lista.AddRange(Controale(c))
        Next
        Return lista
    End Function

    Private Sub frmDate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim oSet As New AppSettings(AppSettings.Config.PrivateFile)

        For Each c As Control In Controale(Me)
            If TypeOf c Is TextBox AndAlso c.Tag IsNot Nothing Then c.Text = oSet.GetSetting(c.Tag)
            If TypeOf c Is CheckBox Then CType(c, CheckBox).Checked = (oSet.GetSetting(c.Tag) = "True")
        Next

        ' An empty size prints as A4.
        Select Case oSet.GetSetting("dimFacChit")
            Case "2" : rbA5.Checked = True
            Case "3" : rbA7.Checked = True
            Case Else : rbA4.Checked = True
        End Select
        ' An empty line count prints as 2 lines.
        If oSet.GetSetting("nNrLiniiText") <> "" Then nudNrLiniiText.Value = Val(oSet.GetSetting("nNrLiniiText"))

        ' The colour labels keep the stored value in Tag; empty prints black.
        lblCuloareText.Tag = oSet.GetSetting("CuloareTextFac")
        If lblCuloareText.Tag <> "" Then lblCuloareText.BackColor = Color.FromArgb(CInt(lblCuloareText.Tag))
        lblCuloareLinii.Tag = oSet.GetSetting("CuloareLiniiFac")
        If lblCuloareLinii.Tag <> "" Then lblCuloareLinii.BackColor = Color.FromArgb(CInt(lblCuloareLinii.Tag))

        If oSet.GetSetting("Logo") = "DA" Then txtLogo.Text = sLogo
        If oSet.GetSetting("Fundal") = "DA" Then txtFundal.Text = sFundal
    End Sub

    Private Sub btnCuloare_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCuloareText.Click, btnCuloareLinii.Click
        Dim lbl As Label = If(sender Is btnCuloareText, lblCuloareText, lblCuloareLinii)
        ColorDialog1.Color = lbl.BackColor
        If ColorDialog1.ShowDialog() = DialogResult.OK Then
            lbl.BackColor = ColorDialog1.Color
            lbl.Tag = ColorDialog1.Color.ToArgb().ToString()
        End If
    End Sub

    Private Sub btnImagine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogo.Click, btnFundal.Click
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            If sender Is btnLogo Then txtLogo.Text = OpenFileDialog1.FileName Else txtFundal.Text = OpenFileDialog1.FileName
        End If
    End Sub

    Private Sub btnSterge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStergeLogo.Click, btnStergeFundal.Click
        If sender Is btnStergeLogo Then txtLogo.Text = "" Else txtFundal.Text = ""
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' An empty account is allowed; a wrong IBAN keeps the dialog open and saves nothing.
        For Each txt As TextBox In New TextBox() {txtIBAN1, txtIBAN2, txtIBAN3}
            If txt.Text <> "" AndAlso Not GeneralProc.IBANOK(txt.Text) Then
                TabControl1.SelectedTab = TabPage2
                GeneralProc.FlashTextBox(txt)
                MsgBox("Codul IBAN " & txt.Text & " nu este corect!", MsgBoxStyle.Exclamation, "invoiceXP")
                Exit Sub
            End If
        Next

        Dim oSet As New AppSettings(AppSettings.Config.PrivateFile)
        For Each c As Control In Controale(Me)
            If TypeOf c Is TextBox AndAlso c.Tag IsNot Nothing Then oSet.SaveSetting(c.Tag, c.Text)
            If TypeOf c Is CheckBox Then oSet.SaveSetting(c.Tag, CType(c, CheckBox).Checked.ToString())
        Next
        If rbA5.Checked Then
            oSet.SaveSetting("dimFacChit", "2")
        ElseIf rbA7.Checked Then
            oSet.SaveSetting("dimFacChit", "3")
        Else
            oSet.SaveSetting("dimFacChit", "1")
        End If
        oSet.SaveSetting("nNrLiniiText", nudNrLiniiText.Value.ToString())
        oSet.SaveSetting("CuloareTextFac", lblCuloareText.Tag)
        oSet.SaveSetting("CuloareLiniiFac", lblCuloareLinii.Tag)
        SalveazaImagine(oSet, "Logo", txtLogo.Text, sLogo)
        SalveazaImagine(oSet, "Fundal", txtFundal.Text, sFundal)
        GeneralProc.bPlatitorTVA = chkPlatitorTVA.Checked
        Me.Close()
    End Sub

    ''' <summary>A chosen image is copied to its .tmp file and the key becomes "DA"; no image sets "".</summary>
    Private Sub SalveazaImagine(ByVal oSet As AppSettings, ByVal sKey As String, ByVal sImagine As String, ByVal sTmp As String)
        If sImagine = "" Then
            oSet.SaveSetting(sKey, "")
        Else
            If sImagine <> sTmp Then File.Copy(sImagine, sTmp, True)
            oSet.SaveSetting(sKey, "DA")
        End If
    End Sub

End Class
