''' <summary>
''' When loaded, builds an invoice report from the rows of frmMain.ListView1, keeping only invoices
''' dated within the range chosen on frmRapFactEmiseSel. Buyers whose tax code starts with "RO" go
''' to ListView1, with VAT summed from a pipe-separated column; all others go to ListView2 with VAT
''' 0. Every kept row is also cloned into ListView3, which is numbered continuously. The toolbar
''' then acts on whichever tab is selected: the report dialog, HTML export, e-mail, help and close.
''' The shared flag bEmailRap is True from load until closing, and nRapNum is set to 4 on load.
''' </summary>
Public Class frmRapFactEmise

    Private Sub frmRapFactEmise_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Clears the flag set on load, so bEmailRap is True only while this form is open.
        bEmailRap = False
        ' Disposing means the next time the form is shown it loads again and rebuilds all three
        ' lists from scratch.
        Me.Dispose()

    End Sub

    Private Sub frmRapFactEmise_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim i As Integer
        ' The first two counters number rows separately within ListView1 and ListView2. icTCump
        ' both numbers ListView3 and indexes the row just added to it.
        Dim icPlatVAC As Integer = 0
        Dim icPlatVNC As Integer = 0
        Dim icTCump As Integer = 0

        bEmailRap = True
        nRapNum = 4

        For i = 0 To frmMain.ListView1.Items.Count - 1

            ' DateTimePicker1 serves as a holder for each invoice's date, parsed from column 2.
            ' Its format is reset on every pass.
            DateTimePicker1.Format = DateTimePickerFormat.Custom
            DateTimePicker1.CustomFormat = "dd.MM.yyyy"
            DateTimePicker1.Value = New DateTime(CInt(ScoateAnul(frmMain.ListView1.Items(i).SubItems(2).Text)), CInt(ScoateLuna(frmMain.ListView1.Items(i).SubItems(2).Text)), CInt(ScoateZiua(frmMain.ListView1.Items(i).SubItems(2).Text)))

            ' With the test below, this keeps only dates within the selection form's
            ' DateTimePicker1 and DateTimePicker2, judged by the return codes 0, 1 and 2 of
            ' compareDates. Rows outside the range are skipped and get no number.
            If compareDates(frmRapFactEmiseSel.DateTimePicker1.Value.AddDays(-1), DateTimePicker1.Value) = 2 Or compareDates(frmRapFactEmiseSel.DateTimePicker1.Value, DateTimePicker1.Value) = 0 Then

                If compareDates(frmRapFactEmiseSel.DateTimePicker2.Value, DateTimePicker1.Value) = 1 Or compareDates(frmRapFactEmiseSel.DateTimePicker2.Value, DateTimePicker1.Value) = 0 Then

                    ' Only the first two characters of column 6 are checked, ignoring case, so
                    ' "ro123" counts as a VAT payer and an empty code does not.
                    If UCase(Mid(frmMain.ListView1.Items(i).SubItems(6).Text, 1, 2)) = "RO" Then

                        ' Plătitoare de T.V.A

                        icPlatVAC += 1

                        Dim new_item As New ListViewItem

                        new_item.Text = icPlatVAC.ToString

                        new_item.SubItems.Add(frmMain.ListView1.Items(i).Text)                  ' nr. factură
                        new_item.SubItems.Add(frmMain.ListView1.Items(i).SubItems(1).Text)      ' serie factură
                        new_item.SubItems.Add(frmMain.ListView1.Items(i).SubItems(2).Text)      ' dată factură
                        new_item.SubItems.Add(frmMain.ListView1.Items(i).SubItems(4).Text)      ' denumire cumpărător
                        new_item.SubItems.Add(frmMain.ListView1.Items(i).SubItems(6).Text)      ' CUI achizitor
                        ' Column 14 must parse as a number. CDbl throws otherwise, and nothing in
                        ' Load catches it.
                        new_item.SubItems.Add(CDbl(frmMain.ListView1.Items(i).SubItems(14).Text).ToString(sZecimale))  ' valoare totală

                        Dim sLinie() As String
                        sLinie = Split(frmMain.ListView1.Items(i).SubItems(12).Text, "|")

                        Dim iFacts As Integer = 0
                        Dim iFact As Integer = 0
                        Dim dTVArata As Double = 0

                        ' Counts the "|" characters and divides by 7 to get the number of 7-field
                        ' groups. The Integer assignment rounds: 14 pipes give 2, 10 give 1 and 11
                        ' give 2.
                        Dim iLen As Integer = Len(frmMain.ListView1.Items(i).SubItems(12).Text)
                        For iFact = 1 To iLen
                            If Mid(frmMain.ListView1.Items(i).SubItems(12).Text, iFact, 1) = "|" Then
                                iFacts += 1
                            End If
                        Next iFact
                        iFacts = iFacts / 7

                        For iFact = 1 To iFacts
                            ' Sums the seventh field of each group, at indices 6, 13 and so on.
                            ' For example, "a|b|c|d|e|f|19|" splits into 8 parts, and part 6 is
                            ' "19". Text that is not numeric makes CDbl throw.
                            dTVArata += CDbl(sLinie(iFact * 7 - 1))
                        Next

                        new_item.SubItems.Add(dTVArata.ToString(sZecimale))   ' T.V.A.

                        ' Adaug în ListView-uri
                        ListView1.Items.Add(new_item)
                        ' A WinForms ListViewItem can belong to only one ListView, so the combined
                        ' list gets a clone. Its number is then overwritten with the running
                        ' ListView3 position.
                        ListView3.Items.Add(new_item.Clone)
                        ListView3.Items(icTCump).Text = icTCump + 1
                        icTCump += 1

                    Else

                        ' Neplătitoare de T.V.A

                        icPlatVNC += 1

                        Dim new_item As New ListViewItem

                        new_item.Text = icPlatVNC.ToString

                        new_item.SubItems.Add(frmMain.ListView1.Items(i).Text)                  ' nr. factură
                        new_item.SubItems.Add(frmMain.ListView1.Items(i).SubItems(1).Text)      ' serie factură
                        new_item.SubItems.Add(frmMain.ListView1.Items(i).SubItems(2).Text)      ' dată factură
                        new_item.SubItems.Add(frmMain.ListView1.Items(i).SubItems(4).Text)      ' denumire cumpărător
                        new_item.SubItems.Add(frmMain.ListView1.Items(i).SubItems(6).Text)      ' CUI achizitor
                        new_item.SubItems.Add(CDbl(frmMain.ListView1.Items(i).SubItems(14).Text).ToString(sZecimale))  ' valoare totală
                        ' Non-payers get the literal "0" as VAT, not a value formatted with
                        ' sZecimale.
                        new_item.SubItems.Add("0")    ' T.V.A.

                        ' Adaug în ListView-uri
                        ListView2.Items.Add(new_item)
                        ListView3.Items.Add(new_item.Clone)
                        ListView3.Items(icTCump).Text = icTCump + 1
                        icTCump += 1

                    End If
                End If
            End If
        Next i

        ' The title typed on the selection form, if any, becomes the window caption, which export
        ' later uses as the report title.
        If frmRapFactEmiseSel.TextBox1.Text <> "" Then
            Me.Text = frmRapFactEmiseSel.TextBox1.Text
        End If

    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click

        Help.ShowHelp(Me, HelpProvider1.HelpNamespace)

    End Sub

    Private Sub ToolStripButton11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton11.Click

        ' Tab indexes 0, 1 and 2 map to ListView1, ListView2 and ListView3. An empty list stops
        ' the action before the report dialog opens.
        Select Case TabControl1.SelectedIndex
            Case 0
                If ListView1.Items.Count = 0 Then
                    MsgBox("Lista este goală!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                End If
            Case 1
                If ListView2.Items.Count = 0 Then
                    MsgBox("Lista este goală!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                End If
            Case 2
                If ListView3.Items.Count = 0 Then
                    MsgBox("Lista este goală!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                End If
        End Select

        frmRapFactEmiseTip.ShowDialog()

    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click

        SaveFileDialog1.FileName = "document"
        SaveFileDialog1.Title = "Exportă raport - facturi emise"
        ' The dialog starts in the application folder, and RestoreDirectory puts the working
        ' directory back afterwards.
        SaveFileDialog1.InitialDirectory = Application.StartupPath
        SaveFileDialog1.Filter = "HTML - Fisier Hyper Text Markup Language|*.html"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.RestoreDirectory = True
        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            Try
                ' Names not ending in ".html" (any letter case) are not exported and a message is shown.
                If ExportFile.NumeHTML(SaveFileDialog1.FileName) Then
                    ' Exports the selected tab's list, using the window caption as the title.
                    Select Case TabControl1.SelectedIndex
                        Case 0
                            ExportFile.ExportaHTMLRapFactEmise(SaveFileDialog1.FileName, ListView1, Me.Text)
                        Case 1
                            ExportFile.ExportaHTMLRapFactEmise(SaveFileDialog1.FileName, ListView2, Me.Text)
                        Case 2
                            ExportFile.ExportaHTMLRapFactEmise(SaveFileDialog1.FileName, ListView3, Me.Text)
                    End Select
                End If
            Catch ex As Exception
                ' Any exception raised while checking the name or writing the file ends up in this
                ' single generic message.
                MessageBox.Show("A apărut o eroare în timp ce încercam să export fişierul.", "Eroare la export", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End Try
        End If


    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click

        frmEMail.ShowDialog()

    End Sub

    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click

        ' Closing raises FormClosing, which clears bEmailRap and disposes the form.
        Me.Close()

    End Sub

End Class
