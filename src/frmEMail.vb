Imports System.IO
Imports System.Net.Mail

''' <summary>
''' Sends the open report (GeneralProc.nRapNum: 1 buyers, 2 counties, 3 products/services, 4 invoices issued) as an
''' .html attachment, made by the same export as the report's Export button.
''' </summary>
Public Class frmEMail

    Private Sub frmEMail_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub frmEMail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim mSet As New AppSettings(AppSettings.Config.PrivateFile)

        TextBox1.Text = mSet.GetSetting("sServerSMTP")
        If mSet.GetSetting("nPortSMTP") <> "" Then TextBox2.Text = mSet.GetSetting("nPortSMTP")
        TextBox3.Text = mSet.GetSetting("sExpeditorEMail")

        If bEmailRap = True Then
            Select Case nRapNum
                Case 1
                    TextBox5.Text = frmRapCump.Text
                Case 2
                    TextBox5.Text = frmRapJud.Text
                Case 3
                    TextBox5.Text = frmRapPS.Text
                Case 4
                    TextBox5.Text = frmRapFactEmise.Text
            End Select
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If TextBox4.Text = "" Then
            MsgBox("Introduceţi adresa destinatarului!", MsgBoxStyle.Exclamation, "invoiceXP")
            Exit Sub
        End If

        Dim mSet As New AppSettings(AppSettings.Config.PrivateFile)
        mSet.SaveSetting("sServerSMTP", TextBox1.Text)
        mSet.SaveSetting("nPortSMTP", TextBox2.Text)
        mSet.SaveSetting("sExpeditorEMail", TextBox3.Text)

        Try
            Using oMail As New MailMessage(TextBox3.Text, TextBox4.Text, TextBox5.Text, TextBox6.Text)
                If bEmailRap = True Then
                    Dim sFile As String = Path.Combine(Path.GetTempPath(), "raport.html")
                    Select Case nRapNum
                        Case 1
                            ExportFile.ExportaHTML(sFile, frmRapCump.ListView1, frmRapCump.Text)
                        Case 2
                            ExportFile.ExportaHTML(sFile, frmRapJud.ListView1, frmRapJud.Text)
                        Case 3
                            ExportFile.ExportaHTML(sFile, frmRapPS.ListView1, frmRapPS.Text)
                        Case 4
                            ExportFile.ExportaHTMLRapFactEmise(sFile, {frmRapFactEmise.ListView1, frmRapFactEmise.ListView2, frmRapFactEmise.ListView3}(frmRapFactEmise.TabControl1.SelectedIndex), frmRapFactEmise.Text)
                    End Select
                    ' Read into memory: under Mono, disposing the message leaves an attachment's file open,
                    ' and the next export to the same file would fail.
                    oMail.Attachments.Add(New Attachment(New MemoryStream(File.ReadAllBytes(sFile)), "raport.html", "text/html"))
                End If
                Using oSmtp As New SmtpClient(TextBox1.Text, CInt(TextBox2.Text))
                    oSmtp.Send(oMail)
                End Using
            End Using
        Catch ex As Exception
            MsgBox("Mesajul nu a putut fi expediat: " & ex.Message, MsgBoxStyle.Exclamation, "invoiceXP")
            Exit Sub
        End Try

        MsgBox("Mesajul a fost expediat.", MsgBoxStyle.Information, "invoiceXP")
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

End Class
