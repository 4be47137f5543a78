' Builds a per-buyer totals report for one county, taking the county from the item selected in
' frmRapSelJud.ListBox1, the buyers from frmRapSelJud.ListBox2, and the invoice rows from
' frmMain.ListView1. Loading sets the shared GeneralProc.bEmailRap and nRapNum values, and closing
' sets bEmailRap back to False. The toolbar then prints through frmRapJudTip, exports the filled
' ListView1 to HTML, or opens frmEMail.
#Region " Option and Imports "
Option Explicit On 
Option Strict On
#End Region

Public Class frmRapJud

    ''' <summary>
    ''' Clears the shared email flag that Load raised, then disposes the form.
    ''' </summary>
    Private Sub frmRapJud_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' cand se inchide formul

        GeneralProc.bEmailRap = False

        Me.Dispose()
    End Sub

    Private Sub frmRapJud_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer, k As Integer
        Dim iLst As ListViewItem
        Dim dTt As Double, dTmp As Double
        Dim sBuyNm As String = ""
        Dim sBuyRegCom As String = ""
        Dim sBuyCnp As String = ""
        Dim sBuyAddress As String = ""
        Dim sBuyCounty As String = ""
        Dim sBuyCont As String = ""
        Dim sBuyBanca As String = ""

        ' These are shared through GeneralProc rather than passed as arguments, so they stay set
        ' for as long as the form is open.
        GeneralProc.bEmailRap = True
        GeneralProc.nRapNum = 2

        ' se populeaza ListView1 cu date
        Me.Text = "Raport - Judeţe - " & frmRapSelJud.ListBox1.SelectedItem.ToString

        ' Each entry in ListBox2 produces exactly one report row, even when no invoice in frmMain
        ' matches it.
        For k = 0 To frmRapSelJud.ListBox2.Items.Count - 1

            dTt = 0

            For i = 0 To frmMain.ListView1.Items.Count - 1
                dTmp = 0
                ' Column 4 is compared against the buyer entry as exact text, so any difference in
                ' case or spacing drops the invoice from the total.
                If frmMain.ListView1.Items(i).SubItems(4).Text = frmRapSelJud.ListBox2.Items(k).ToString Then
                    sBuyNm = frmMain.ListView1.Items(i).SubItems(4).Text
                    sBuyRegCom = frmMain.ListView1.Items(i).SubItems(5).Text
                    sBuyCnp = frmMain.ListView1.Items(i).SubItems(6).Text
                    sBuyAddress = frmMain.ListView1.Items(i).SubItems(7).Text
                    sBuyCounty = frmMain.ListView1.Items(i).SubItems(8).Text
                    sBuyCont = frmMain.ListView1.Items(i).SubItems(9).Text
                    sBuyBanca = frmMain.ListView1.Items(i).SubItems(10).Text

                    ' Only invoices whose column 8 equals the selected county add their column 14
                    ' amount; for any other row, dTmp stays 0.
                    If frmMain.ListView1.Items(i).SubItems(8).Text = frmRapSelJud.ListBox1.SelectedItem.ToString Then
                        dTmp += CDbl(frmMain.ListView1.Items(i).SubItems(14).Text)
                    End If

                    ' Column 16 acts as a multiplier on the amount: a row with 100 in column 14
                    ' and 4.9 here contributes 490. CDbl parses with the current culture and
                    ' throws on text that is not numeric.
                    If CDbl(frmMain.ListView1.Items(i).SubItems(16).Text) <> 1 Then      ' invoice currency
                        dTmp *= CDbl(frmMain.ListView1.Items(i).SubItems(16).Text)
                    End If

                    dTt += dTmp
                End If
            Next i

            ' The buyer fields come from the last invoice in frmMain that matched this buyer.
            iLst = New ListViewItem()

            iLst.Text = sBuyNm
            iLst.SubItems.Add(sBuyRegCom)
            iLst.SubItems.Add(sBuyCnp)
            iLst.SubItems.Add(sBuyAddress)
            iLst.SubItems.Add(sBuyCounty)
            iLst.SubItems.Add(sBuyCont)
            iLst.SubItems.Add(sBuyBanca)
            ' The total is formatted with the shared GeneralProc.sZecimale format string.
            iLst.SubItems.Add(dTt.ToString(GeneralProc.sZecimale))

            ListView1.Items.Add(iLst)

        Next k

    End Sub

    ''' <summary>
    ''' The 32 and 94 pixel margins keep the list inside the window's border and below the toolbar
    ''' as the form is resized.
    ''' </summary>
    Private Sub frmRapJud_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' ajusteaza dimensiunile obiectelor
        ListView1.Width = Me.Width - 32
        ListView1.Height = Me.Height - 94

    End Sub

    Private Sub ToolStripButton11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton11.Click
        ' print raport

        frmRapJudTip.ShowDialog()
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        ' help

        Help.ShowHelp(Me, HelpProvider1.HelpNamespace)
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ' export ListView content to a file

        SaveFileDialog1.FileName = "document"
        SaveFileDialog1.Title = "Exportă raport"
        SaveFileDialog1.InitialDirectory = Application.StartupPath
        SaveFileDialog1.Filter = "HTML - Fisier Hyper Text Markup Language|*.html"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.RestoreDirectory = True

        ' Cancelling the dialog exports nothing and shows no message.
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Try
                ' Names not ending in ".html" (any letter case) are not exported and a message is shown.
                If ExportFile.NumeHTML(SaveFileDialog1.FileName) Then
                    ' html
                    Call ExportFile.ExportaHTML(SaveFileDialog1.FileName, ListView1, Me.Text)
                End If
            Catch myException As Exception
                ' Any exception from the name check or the export ends up here, and only this
                ' generic message is shown.
                MessageBox.Show("A apărut o eroare în timp ce încercam să export fişierul.", _
                "Eroare la export", MessageBoxButtons.OK, _
                MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The email form opens as a modal dialog while bEmailRap is still True.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ' email content

        frmEMail.ShowDialog()
    End Sub

    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        ' close

        Me.Close()
    End Sub

End Class
