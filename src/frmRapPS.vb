Public Class frmRapPS

    Private Sub frmRapPS_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        GeneralProc.bEmailRap = False
        Me.Dispose()
    End Sub

    Private Sub frmRapPS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim nCntCumparator As Integer
        Dim nCod As Integer
        Dim i, j, k As Integer
        Dim dTotalVal As Double
        Dim dRowVal As Double
        Dim sCumparator As String = ""
        Dim sRegComert As String = ""
        Dim sCodFiscal As String = ""
        Dim sSediu As String = ""
        Dim sJudet As String = ""
        Dim sCont As String = ""
        Dim sBanca As String = ""
        Dim nDim As Integer
        Dim nLen As Integer

        Dim LISTitm As ListViewItem
        ' This flag stays set while this window is open, and FormClosing clears it again.
        GeneralProc.bEmailRap = True
        GeneralProc.nRapNum = 3
        ' A product must already be selected in frmRapSelPS.ListBox1, since its text is read here
        ' and compared in every record below.
        Me.Text = "Raport - Produse/Servicii" & " - " & frmRapSelPS.ListBox1.SelectedItem.ToString
        nCntCumparator = frmRapSelPS.ListBox2.Items.Count - 1

        ' Each name in ListBox2 makes one report row, and a name with no matching invoice still
        ' gets a row with a total of 0.
        For i = 0 To nCntCumparator
            dTotalVal = 0
            For j = 0 To frmMain.ListView1.Items.Count - 1
                dRowVal = 0
                ' Invoices are matched to the buyer by the exact text of column 4, so rows for
                ' other buyers add nothing.
                If frmMain.ListView1.Items(j).SubItems(4).Text = frmRapSelPS.ListBox2.Items(i).ToString Then
                    sCumparator = frmMain.ListView1.Items(j).SubItems(4).Text
                    sRegComert = frmMain.ListView1.Items(j).SubItems(5).Text
                    sCodFiscal = frmMain.ListView1.Items(j).SubItems(6).Text
                    sSediu = frmMain.ListView1.Items(j).SubItems(7).Text
                    sJudet = frmMain.ListView1.Items(j).SubItems(8).Text
                    sCont = frmMain.ListView1.Items(j).SubItems(9).Text
                    sBanca = frmMain.ListView1.Items(j).SubItems(10).Text
                    nDim = 0
                    Dim sGasit() As String = Split(frmMain.ListView1.Items(j).SubItems(12).Text, "|")
                    nLen = Len(frmMain.ListView1.Items(j).SubItems(12).Text)
                    For k = 1 To nLen
                        If Mid(frmMain.ListView1.Items(j).SubItems(12).Text, k, 1) = "|" Then nDim = nDim + 1
                    Next
                    ' The product field holds records of 7 "|"-separated fields, and nDim counts
                    ' the separators. With nDim = 14, nCod takes 1 and 8, so the records start at
                    ' indexes 0 and 7.
                    For nCod = 1 To nDim Step 7
                        ' Field 0 of a record is compared with the selected product, and fields 4
                        ' and 6 are added. For a record "X|a|b|c|10|d|2.5|", this adds 10 + 2.5.
                        ' CDbl parses these values with the current culture.
                        If sGasit(nCod - 1) = frmRapSelPS.ListBox1.SelectedItem.ToString Then dRowVal = dRowVal + CDbl(sGasit(nCod + 3)) + CDbl(sGasit(nCod + 5))
                    Next
                    ' A factor other than 1 in column 16 scales the row sum, so 100 with a factor
                    ' of 4.5 gives 450 under "Total (LEI)".
                    If CDbl(frmMain.ListView1.Items(j).SubItems(16).Text) <> 1 Then dRowVal = dRowVal * CDbl(frmMain.ListView1.Items(j).SubItems(16).Text)
                    dTotalVal = dTotalVal + dRowVal
                End If
            Next
            LISTitm = New System.Windows.Forms.ListViewItem
            LISTitm.Text = sCumparator
            LISTitm.SubItems.Add(sRegComert)
            LISTitm.SubItems.Add(sCodFiscal)
            LISTitm.SubItems.Add(sSediu)
            LISTitm.SubItems.Add(sJudet)
            LISTitm.SubItems.Add(sCont)
            LISTitm.SubItems.Add(sBanca)
            ' GeneralProc.sZecimale is the format string for the total.
            LISTitm.SubItems.Add(dTotalVal.ToString(GeneralProc.sZecimale))
            ListView1.Items.Add(LISTitm)
        Next
    End Sub

    Private Sub frmRapPS_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Width and Height include the window borders, so the offsets keep the list clear of the
        ' borders and the status strip.
        ListView1.Width = Me.Width - 32
        ListView1.Height = Me.Height - 94
    End Sub

    Private ListViewItemSorter As ListViewItemSorterClass

    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick
        ' If this is the first time through, create a new ListViewItem-
        ' Sorter and clear the ListView control's sorter.
        If (ListViewItemSorter Is Nothing) Then
            ' Create a Sorter and clear the sorter of the ListView control.
            ListViewItemSorter = New ListViewItemSorterClass()
            ' The sorter is left off the ListView until the first click, and the check below uses
            ' this to assign it.
            Me.ListView1.ListViewItemSorter = Nothing
        End If

        ' Set the CultureInfoName property to the InvariantCulture
        ' name, which causes the CultureInfo property to be the 
        ' InvariantCulture.
        ListViewItemSorter.CultureInfoName = "iv"

        ' Set the column number that is to be sorted.
        ListViewItemSorter.Column = e.Column
        ' Determine the column type, and cast it as the correct type in 
        ' the Compare method of the ListViewItemSorter. 
        ListViewItemSorter.ColumnType = ListViewItemSorter.DetectColumnType(Me.ListView1, e.Column)
        ' Set the method of string comparison.
        ListViewItemSorter.CompareMethod = CompareMethod.Binary
        ' Set compare settings.
        ListViewItemSorter.CompareFromLeftToDiff = False

        ' Switch the current sort order.
        ListViewItemSorter.InvertSortOrder()

        ' Check whether or not this is the first time through.
        If (Me.ListView1.ListViewItemSorter Is Nothing) Then
            ' This is the first time through, so assign the
            ' ListViewItemSorter to the ListView control.
            Me.ListView1.ListViewItemSorter = ListViewItemSorter
        Else
            ' Perform the sort by calling the Sort method of the List-
            ' View; this causes the sorter to be called.
            Me.ListView1.Sort()
        End If
        ' Set the column header image based on the sort method.
        Me.ListView1.Columns(e.Column).ImageKey = CStr(CInt(ListViewItemSorter.SortOrder))
    End Sub

    Private Sub ToolStripButton11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton11.Click
        frmRapPSTip.ShowDialog()
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace)
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        SaveFileDialog1.FileName = "document"
        SaveFileDialog1.Title = "Exportă raport"
        SaveFileDialog1.InitialDirectory = Application.StartupPath
        SaveFileDialog1.Filter = "HTML - Fisier Hyper Text Markup Language|*.html"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.RestoreDirectory = True

        If SaveFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        Try

            ' Names not ending in ".html" (any letter case) are not exported and a message is shown.
            If ExportFile.NumeHTML(SaveFileDialog1.FileName) Then
                ExportFile.ExportaHTML(SaveFileDialog1.FileName, ListView1, Me.Text)
            End If

        Catch ex As Exception
            MessageBox.Show("A apărut o eroare în timp ce încercam să export fişierul.", "Eroare la export", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        frmEMail.ShowDialog()
    End Sub

    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        Me.Close()
    End Sub
End Class
