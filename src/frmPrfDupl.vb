''' <summary>
''' Dialog that finds repeated proforma rows in frmMain.ListView2, lists the extra copies in
''' ListView1 for checking, and removes the checked ones from the main list.
''' </summary>
Public Class frmPrfDupl
    Private Sub frmPrfDupl_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dispose()
    End Sub
    ''' <summary>
    ''' Offsets keep the designer layout at any size. At the designer size the outer form is
    ''' 800x600, so ListView1 is 800-131 = 669 wide and 600-142 = 458 high, buttons sit at 800-115 =
    ''' 685, and GroupBox1 at 600-124 = 476.
    ''' </summary>
    Private Sub frmPrfDupl_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        ListView1.Height = Me.Height - 142
        ListView1.Width = Me.Width - 131
        Button1.Left = Me.Width - 115
        Button2.Left = Me.Width - 115
        Button3.Left = Me.Width - 115
        Button4.Left = Me.Width - 115
        Button5.Left = Me.Width - 115
        GroupBox1.Top = Me.Height - 124
        GroupBox1.Width = Me.Width - 131
        ' 792-22 = 770, the designer width of the bar.
        ProgressBar1.Width = StatusStrip1.Width - 22
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Copies the main list into the hidden ListView2 and moves each later copy of a row into
    ''' ListView1, so the earliest occurrence is never listed.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim i As Integer
        Dim i1 As ListViewItem
        Dim i2 As ListViewItem
        ListView1.Items.Clear()
        ListView2.Items.Clear()
        ' Guard keeps ProgressBar1.Maximum from being set to -1, which the progress bar rejects.
        If frmMain.ListView2.Items.Count = 0 Then Exit Sub
        ProgressBar1.Maximum = frmMain.ListView2.Items.Count - 1
        For i = 0 To frmMain.ListView2.Items.Count - 1
            ProgressBar1.Value = i
            ' Every main-list row must carry at least 17 columns (Text plus SubItems 1-16), or the
            ' copy throws.
            Dim item As New ListViewItem
            item.Text = frmMain.ListView2.Items(i).Text
            item.SubItems.Add(frmMain.ListView2.Items(i).SubItems(1).Text)
            item.SubItems.Add(frmMain.ListView2.Items(i).SubItems(2).Text)
            item.SubItems.Add(frmMain.ListView2.Items(i).SubItems(3).Text)
            item.SubItems.Add(frmMain.ListView2.Items(i).SubItems(4).Text)
            item.SubItems.Add(frmMain.ListView2.Items(i).SubItems(5).Text)
            item.SubItems.Add(frmMain.ListView2.Items(i).SubItems(6).Text)
            item.SubItems.Add(frmMain.ListView2.Items(i).SubItems(7).Text)
            item.SubItems.Add(frmMain.ListView2.Items(i).SubItems(8).Text)
            item.SubItems.Add(frmMain.ListView2.Items(i).SubItems(9).Text)
            item.SubItems.Add(frmMain.ListView2.Items(i).SubItems(10).Text)
            item.SubItems.Add(frmMain.ListView2.Items(i).SubItems(11).Text)
            item.SubItems.Add(frmMain.ListView2.Items(i).SubItems(12).Text)
            item.SubItems.Add(frmMain.ListView2.Items(i).SubItems(13).Text)
            item.SubItems.Add(frmMain.ListView2.Items(i).SubItems(14).Text)
            item.SubItems.Add(frmMain.ListView2.Items(i).SubItems(15).Text)
            item.SubItems.Add(frmMain.ListView2.Items(i).SubItems(16).Text)
            ListView2.Items.Add(item)
        Next
        ProgressBar1.Value = 0

        If RadioButton1.Checked = True Then
            ' Scanning backwards means removals only happen at indexes above i, so the rows still
            ' to visit keep their positions.
            For i = ListView2.Items.Count - 1 To 0 Step -1
                ' The list shrinks as copies are removed, so Maximum is recalculated before Value
                ' is set.
                ProgressBar1.Maximum = ListView2.Items.Count - 1
                ProgressBar1.Value = i
                i1 = ListView2.Items(i)
                ' Each row removes at most one later match; chained copies are still caught. Rows
                ' A, A, A: i=1 removes index 2, i=0 removes index 1, giving 2 rows in ListView1.
                For j = i + 1 To ListView2.Items.Count - 1
                    i2 = ListView2.Items(j)
                    If i1.SubItems(0).Text = i2.SubItems(0).Text AndAlso _
                    i1.SubItems(1).Text = i2.SubItems(1).Text AndAlso _
                    i1.SubItems(2).Text = i2.SubItems(2).Text AndAlso _
                    i1.SubItems(3).Text = i2.SubItems(3).Text AndAlso _
                    i1.SubItems(4).Text = i2.SubItems(4).Text AndAlso _
                    i1.SubItems(5).Text = i2.SubItems(5).Text AndAlso _
                    i1.SubItems(6).Text = i2.SubItems(6).Text AndAlso _
                    i1.SubItems(7).Text = i2.SubItems(7).Text AndAlso _
                    i1.SubItems(8).Text = i2.SubItems(8).Text AndAlso _
                    i1.SubItems(9).Text = i2.SubItems(9).Text AndAlso _
                    i1.SubItems(10).Text = i2.SubItems(10).Text AndAlso _
                    i1.SubItems(11).Text = i2.SubItems(11).Text AndAlso _
                    i1.SubItems(12).Text = i2.SubItems(12).Text AndAlso _
                    i1.SubItems(13).Text = i2.SubItems(13).Text AndAlso _
                    i1.SubItems(14).Text = i2.SubItems(14).Text AndAlso _
                    i1.SubItems(15).Text = i2.SubItems(15).Text AndAlso _
                    i1.SubItems(16).Text = i2.SubItems(16).Text Then
                        Dim item As New ListViewItem
                        item.Text = ListView2.Items(j).Text
                        item.SubItems.Add(ListView2.Items(j).SubItems(1).Text)
                        item.SubItems.Add(ListView2.Items(j).SubItems(2).Text)
                        item.SubItems.Add(ListView2.Items(j).SubItems(3).Text)
                        item.SubItems.Add(ListView2.Items(j).SubItems(4).Text)
                        item.SubItems.Add(ListView2.Items(j).SubItems(5).Text)
                        item.SubItems.Add(ListView2.Items(j).SubItems(6).Text)
                        item.SubItems.Add(ListView2.Items(j).SubItems(7).Text)
                        item.SubItems.Add(ListView2.Items(j).SubItems(8).Text)
                        item.SubItems.Add(ListView2.Items(j).SubItems(9).Text)
                        item.SubItems.Add(ListView2.Items(j).SubItems(10).Text)
                        item.SubItems.Add(ListView2.Items(j).SubItems(11).Text)
                        item.SubItems.Add(ListView2.Items(j).SubItems(12).Text)
                        item.SubItems.Add(ListView2.Items(j).SubItems(13).Text)
                        item.SubItems.Add(ListView2.Items(j).SubItems(14).Text)
                        item.SubItems.Add(ListView2.Items(j).SubItems(15).Text)
                        item.SubItems.Add(ListView2.Items(j).SubItems(16).Text)
                        ListView1.Items.Add(item)
                        ListView2.Items.Remove(i2)
                        ' The j bound was fixed when the loop started, so continuing after a
                        ' removal would index past the end.
                        Exit For
                    End If
                Next
            Next
            ' The count is extra copies, not groups: three identical rows report 2.
            MsgBox("Au fost găsite " & CStr(ListView1.Items.Count) & " facturi proforme identice!", MsgBoxStyle.Information, "invoiceXP")
            ProgressBar1.Value = 0
        Else 'caută doar facturile proforme care au acelasi număr, aceeasi serie si au fost emise în acelasi an
            For i = ListView2.Items.Count - 1 To 0 Step -1
                ProgressBar1.Maximum = ListView2.Items.Count - 1
                ProgressBar1.Value = i
                i1 = ListView2.Items(i)
                For j = i + 1 To ListView2.Items.Count - 1
                    i2 = ListView2.Items(j)
                    ' Only the first two columns (Număr and Dată) are compared, as exact text.
                    If i1.SubItems(0).Text = i2.SubItems(0).Text AndAlso _
                    i1.SubItems(1).Text = i2.SubItems(1).Text Then
                        Dim item As New ListViewItem
                        item.Text = ListView2.Items(j).Text
                        item.SubItems.Add(ListView2.Items(j).SubItems(1).Text)
                        item.SubItems.Add(ListView2.Items(j).SubItems(2).Text)
                        item.SubItems.Add(ListView2.Items(j).SubItems(3).Text)
                        item.SubItems.Add(ListView2.Items(j).SubItems(4).Text)
                        item.SubItems.Add(ListView2.Items(j).SubItems(5).Text)
                        item.SubItems.Add(ListView2.Items(j).SubItems(6).Text)
                        item.SubItems.Add(ListView2.Items(j).SubItems(7).Text)
                        item.SubItems.Add(ListView2.Items(j).SubItems(8).Text)
                        item.SubItems.Add(ListView2.Items(j).SubItems(9).Text)
                        item.SubItems.Add(ListView2.Items(j).SubItems(10).Text)
                        item.SubItems.Add(ListView2.Items(j).SubItems(11).Text)
                        item.SubItems.Add(ListView2.Items(j).SubItems(12).Text)
                        item.SubItems.Add(ListView2.Items(j).SubItems(13).Text)
                        item.SubItems.Add(ListView2.Items(j).SubItems(14).Text)
                        item.SubItems.Add(ListView2.Items(j).SubItems(15).Text)
                        item.SubItems.Add(ListView2.Items(j).SubItems(16).Text)
                        ListView1.Items.Add(item)
                        ListView2.Items.Remove(i2)
                        Exit For
                    End If
                Next
            Next
            MsgBox("Au fost găsite " & CStr(ListView1.Items.Count) & " facturi proforme care au acelasi număr, aceeasi serie si au fost emise în acelasi an!", MsgBoxStyle.Information, "invoiceXP")
            ProgressBar1.Value = 0
        End If
    End Sub
    ''' <summary>
    ''' For each checked row, removes the first main-list row that matches it in all 17 columns. For
    ''' three identical rows, checking both listed copies leaves one.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim i As Integer
        Dim j As Integer
        ' Same guard as the search: an empty list would set Maximum to -1.
        If ListView1.Items.Count = 0 Then Exit Sub
        ProgressBar1.Maximum = ListView1.Items.Count - 1
        For i = 0 To ListView1.Items.Count - 1
            ProgressBar1.Value = i
            If ListView1.Items(i).Checked = True Then
                For j = 0 To frmMain.ListView2.Items.Count - 1
                    If ListView1.Items(i).Text = frmMain.ListView2.Items(j).Text And _
                    ListView1.Items(i).SubItems(1).Text = frmMain.ListView2.Items(j).SubItems(1).Text And _
                    ListView1.Items(i).SubItems(2).Text = frmMain.ListView2.Items(j).SubItems(2).Text And _
                    ListView1.Items(i).SubItems(3).Text = frmMain.ListView2.Items(j).SubItems(3).Text And _
                    ListView1.Items(i).SubItems(4).Text = frmMain.ListView2.Items(j).SubItems(4).Text And _
                    ListView1.Items(i).SubItems(5).Text = frmMain.ListView2.Items(j).SubItems(5).Text And _
                    ListView1.Items(i).SubItems(6).Text = frmMain.ListView2.Items(j).SubItems(6).Text And _
                    ListView1.Items(i).SubItems(7).Text = frmMain.ListView2.Items(j).SubItems(7).Text And _
                    ListView1.Items(i).SubItems(8).Text = frmMain.ListView2.Items(j).SubItems(8).Text And _
                    ListView1.Items(i).SubItems(9).Text = frmMain.ListView2.Items(j).SubItems(9).Text And _
                    ListView1.Items(i).SubItems(10).Text = frmMain.ListView2.Items(j).SubItems(10).Text And _
                    ListView1.Items(i).SubItems(11).Text = frmMain.ListView2.Items(j).SubItems(11).Text And _
                    ListView1.Items(i).SubItems(12).Text = frmMain.ListView2.Items(j).SubItems(12).Text And _
                    ListView1.Items(i).SubItems(13).Text = frmMain.ListView2.Items(j).SubItems(13).Text And _
                    ListView1.Items(i).SubItems(14).Text = frmMain.ListView2.Items(j).SubItems(14).Text And _
                    ListView1.Items(i).SubItems(15).Text = frmMain.ListView2.Items(j).SubItems(15).Text And _
                    ListView1.Items(i).SubItems(16).Text = frmMain.ListView2.Items(j).SubItems(16).Text Then
                        ' Exit For follows immediately because the removal shifts later rows and
                        ' the j bound was fixed at loop start.
                        frmMain.ListView2.Items(j).Remove()
                        Exit For
                    End If
                Next
            End If
        Next
        MsgBox("Facturile proforme duplicate selectate au fost şterse!", MsgBoxStyle.Information, "invoiceXP")
        Me.Close()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim i As Integer
        For i = 0 To ListView1.Items.Count - 1
            ListView1.Items(i).Checked = True
        Next
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim i As Integer
        For i = 0 To ListView1.Items.Count - 1
            ListView1.Items(i).Checked = False
        Next
    End Sub
    Private ListViewItemSorter As ListViewItemSorterClass

    ''' <summary>
    ''' On the first click the sorter is created and assigned, and assigning it sorts the list.
    ''' Later clicks re-sort through Sort() with the new column.
    ''' </summary>
    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick
        If ListViewItemSorter Is Nothing Then
            ListViewItemSorter = New ListViewItemSorterClass()
            ' Left empty so the assignment below runs on the first click.
            ListView1.ListViewItemSorter = Nothing
        End If
        ListViewItemSorter.CultureInfoName = "iv"
        ListViewItemSorter.Column = e.Column
        ListViewItemSorter.ColumnType = ListViewItemSorter.DetectColumnType(ListView1, e.Column)

        ListViewItemSorter.CompareMethod = CompareMethod.Binary
        ListViewItemSorter.CompareFromLeftToDiff = False

        ListViewItemSorter.InvertSortOrder()

        If ListView1.ListViewItemSorter Is Nothing Then
            ListView1.ListViewItemSorter = ListViewItemSorter
        Else
            ListView1.Sort()
        End If
        ' The key is the numeric sort order converted to text.
        ListView1.Columns(e.Column).ImageKey = CInt(ListViewItemSorter.SortOrder)
    End Sub

    Private Sub frmPrfDupl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
