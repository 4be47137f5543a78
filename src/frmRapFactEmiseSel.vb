''' <summary>
''' Lets the user pick a date range for the issued-invoices report. TextBox1 holds a title built
''' from the "Denumire" setting and the text of both pickers. Each preset button moves the pickers,
''' and their ValueChanged handlers then rebuild that title. Button1 refuses a start date later than
''' the end date and otherwise opens frmRapFactEmise modally.
''' </summary>
Public Class frmRapFactEmiseSel

    Private Sub RapFactEmiseSel_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub RapFactEmiseSel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        DateTimePicker1.Format = DateTimePickerFormat.Custom
        DateTimePicker1.CustomFormat = "dd.MM.yyyy"
        DateTimePicker2.Format = DateTimePickerFormat.Custom
        DateTimePicker2.CustomFormat = "dd.MM.yyyy"

        Dim mSet As New AppSettings(AppSettings.Config.PrivateFile)

        TextBox1.Text = mSet.GetSetting("Denumire") & " - " & "Raport facturi emise în perioada " & DateTimePicker1.Text & " - " & DateTimePicker2.Text

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' A result of 1 is taken to mean the start is after the end, so the report form is not
        ' opened.
        If GeneralProc.compareDates(CDate(DateTimePicker1.Value), CDate(DateTimePicker2.Value)) = 1 Then
            MsgBox("Data de început este mai mare decât data de final!", MsgBoxStyle.Exclamation, "invoiceXP")
            Exit Sub
        End If

        My.Forms.frmRapFactEmise.ShowDialog()

    End Sub

    Private Sub DateTimePicker1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged

        Dim mSet As New AppSettings(AppSettings.Config.PrivateFile)

        TextBox1.Text = mSet.GetSetting("Denumire") & " - " & "Raport facturi emise în perioada " & DateTimePicker1.Text & " - " & DateTimePicker2.Text

    End Sub

    Private Sub DateTimePicker2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker2.ValueChanged

        Dim mSet As New AppSettings(AppSettings.Config.PrivateFile)

        TextBox1.Text = mSet.GetSetting("Denumire") & " - " & "Raport facturi emise în perioada " & DateTimePicker1.Text & " - " & DateTimePicker2.Text

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' The end date is set first because AddMonths works from it, and AddMonths clamps to the
        ' end of the month, so an end date of 31 August gives a start date of 28 or 29 February.
        DateTimePicker2.Value = Now
        DateTimePicker1.Value = DateTimePicker2.Value.AddMonths(-6)
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        DateTimePicker2.Value = Now
        DateTimePicker1.Value = DateTimePicker2.Value.AddMonths(-12)
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        DateTimePicker1.Value = New Date(DateTimePicker1.Value.Year, 1, 1)
        DateTimePicker2.Value = New Date(DateTimePicker1.Value.Year, 12, 31)
    End Sub
End Class
