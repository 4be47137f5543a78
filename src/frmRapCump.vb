''' <summary>
''' Builds a per-item cost report for the buyer chosen in frmRapSelCump, with one row for each entry
''' of its ListBox2. Load scans every row of frmMain.ListView1 for that buyer, sums matching records
''' packed into column 12, and scales them by column 16. The toolbar exports the list to HTML, opens
''' an e-mail or type dialog, shows help, or closes the form. The shared flag bEmailRap is True
''' while the form is open and is reset on closing.
''' </summary>
Public Class frmRapCump

    Private Sub frmRapCump_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Undoes the True set in Load, so bEmailRap reflects only whether this report is open.
        bEmailRap = False
        Dispose()
    End Sub

    Private Sub frmRapCump_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim lviItem As ListViewItem
        Dim h As Integer
        Dim ee As Integer
        Dim q As Integer
        Dim w As Integer
        Dim t As Integer
        Dim nTVA As Double
        Dim nCR As Double
        Dim nCRTVA As Double
        Dim nCRRE As Double
        Dim nCRREN As Double
        Dim afis As Boolean
        Dim dptAfis As Integer

        bEmailRap = True

        nRapNum = 1

        ' titlu
        Text = "Raport - Cumpărător" & " - " & frmRapSelCump.ListBox1.SelectedItem.ToString

        'costuri
        For ee = 0 To frmRapSelCump.ListBox2.Items.Count - 1

            ' Each ListBox2 entry starts with fresh totals, so the rows show separate sums rather
            ' than running ones.
            afis = False

            nCRRE = 0
            nCR = 0
            nCRREN = 0

            For h = 0 To frmMain.ListView1.Items.Count - 1
                ' Per-row sums; they are scaled by that row's column 16 before being added to the
                ' totals.
                nTVA = 0
                nCRTVA = 0
                afis = False

                If frmMain.ListView1.Items.Item(h).SubItems.Item(4).Text = frmRapSelCump.ListBox1.SelectedItem.ToString Then
                    dptAfis = 0

                    Dim sList As String()
                    ' Column 12 holds records of 7 "|"-terminated fields, so record k starts at
                    ' index 7k of sList.
                    Dim Mssg As String = frmMain.ListView1.Items.Item(h).SubItems.Item(12).Text
                    sList = Split(Mssg, "|")

                    ' Counts the "|" characters; 7 per record, so q = 1, 8, 15, … hits each record
                    ' start.
                    For q = 1 To Len(frmMain.ListView1.Items.Item(h).SubItems.Item(12).Text)
                        If Mid$(frmMain.ListView1.Items.Item(h).SubItems.Item(12).Text, q, 1) = "|" Then
                            dptAfis = dptAfis + 1
                        End If
                    Next q

                    For q = 1 To dptAfis Step 7
                        ' q-1 is the record's first field, which holds the key; q+3 and q+5 are
                        ' its fifth and seventh fields. Example: "A|x|x|x|10|x|2|" has 7 bars, so
                        ' only q = 1 runs, and it adds 10 and 2.
                        If sList(q - 1) = frmRapSelCump.ListBox2.Items.Item(ee).ToString Then
                            afis = True
                            nTVA = nTVA + sList(q + 3)
                            nCRTVA = nCRTVA + sList(q + 5)
                        End If
                    Next q

                    ' Column 16 acts as a multiplier and is skipped when it equals 1. With a value
                    ' of 3, the example becomes 30 and 6.
                    If frmMain.ListView1.Items.Item(h).SubItems.Item(16).Text <> 1 Then
                        nTVA = nTVA * frmMain.ListView1.Items.Item(h).SubItems.Item(16).Text
                        nCRTVA = nCRTVA * frmMain.ListView1.Items.Item(h).SubItems.Item(16).Text
                    End If
                    nCR = nCR + nTVA
                    nCRREN = nCRREN + nCRTVA

                    If afis = True Then
                        ' The combined total is refreshed only after a row with a matching record,
                        ' so it stays 0 when the entry never matches.
                        nCRRE = nCR + nCRREN
                    End If
                End If
            Next h

            ' creaza linie
            lviItem = New ListViewItem
            lviItem.Text = frmRapSelCump.ListBox2.Items.Item(ee).ToString

            ' Columns are the fifth-field sum, the seventh-field sum and their total, formatted
            ' with sZecimale.
            lviItem.SubItems.Add(nCR.ToString(sZecimale))
            lviItem.SubItems.Add(nCRREN.ToString(sZecimale))
            lviItem.SubItems.Add(nCRRE.ToString(sZecimale))

            'salveaz
            ListView1.Items.Add(lviItem)
        Next ee

    End Sub

    Private Sub frmRapCump_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Keeps ListView1 filling the form, with fixed margins for the border and the toolbar.
        ListView1.Width = Width - 32
        ListView1.Height = Height - 94
    End Sub

    Private Sub ToolStripButton11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton11.Click
        frmRapCumpTip.ShowDialog()
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace)
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ' initializari
        SaveFileDialog1.FileName = "document"
        SaveFileDialog1.Title = "Exportă raport"
        SaveFileDialog1.InitialDirectory = Application.StartupPath
        SaveFileDialog1.Filter = "HTML - Fisier Hyper Text Markup Language|*.html"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.RestoreDirectory = True
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Try
                ' Names not ending in ".html" (any letter case) are not exported and a message is shown.
                If ExportFile.NumeHTML(SaveFileDialog1.FileName) Then
                    ' The window title, which includes the buyer name, is passed as the heading of
                    ' the exported report.
                    ExportFile.ExportaHTML(SaveFileDialog1.FileName, ListView1, Text)
                End If
            Catch ex As Exception
                ' Any exception during the check or the export ends with this one generic message.
                MessageBox.Show("A apărut o eroare în timp ce încercam să export fişierul.", "Eroare la export", MessageBoxButtons.OK, MessageBoxIcon.Error, _
                    MessageBoxDefaultButton.Button1)
            End Try
        End If
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ' Opened modally while bEmailRap is still True.
        frmEMail.ShowDialog()
    End Sub

    Private Sub ToolStripButton7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        Close()
    End Sub

End Class
