''' <summary>
''' Dialog that finds repeated rows in a frmMain list (the proformas of ListView2 here, the other
''' lists in the forms that derive from this one), lists the extra copies in ListView1 for checking,
''' and removes the checked ones from the main list.
''' </summary>
Public Class frmPrfDupl
    ' Set by the derived forms for their own list: the frmMain list, the columns the second option
    ' compares (the last is the date, of which only the year, its last four characters, counts) and
    ' the messages.
    Protected Lista As ListView = frmMain.ListView2
    Protected Cheie() As Integer = {0, 1}
    Protected Gasite As String = "Au fost găsite "
    Protected Identice As String = " facturi proforme identice!"
    Protected AcelasiNumar As String = " facturi proforme care au acelaşi număr şi au fost emise în acelaşi an!"
    Protected Sterse As String = "Facturile proforme duplicate selectate au fost şterse!"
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
        If Lista.Items.Count = 0 Then Exit Sub
        ProgressBar1.Maximum = Lista.Items.Count - 1
        For i = 0 To Lista.Items.Count - 1
            ProgressBar1.Value = i
            ListView2.Items.Add(Copie(Lista.Items(i)))
        Next
        ProgressBar1.Value = 0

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
                If Potrivire(i1, i2, RadioButton1.Checked) Then
                    ListView1.Items.Add(Copie(i2))
                    ListView2.Items.Remove(i2)
                    ' The j bound was fixed when the loop started, so continuing after a
                    ' removal would index past the end.
                    Exit For
                End If
            Next
        Next
        ' The count is extra copies, not groups: three identical rows report 2.
        If RadioButton1.Checked = True Then
            MsgBox(Gasite & CStr(ListView1.Items.Count) & Identice, MsgBoxStyle.Information, "invoiceXP")
        Else
            MsgBox(Gasite & CStr(ListView1.Items.Count) & AcelasiNumar, MsgBoxStyle.Information, "invoiceXP")
        End If
        ProgressBar1.Value = 0
    End Sub
    ''' <summary>
    ''' A new row with the list's columns; every main-list row must carry them all, or the copy throws.
    ''' </summary>
    Private Function Copie(ByVal rand As ListViewItem) As ListViewItem
        Dim k As Integer
        Dim item As New ListViewItem
        item.Text = rand.Text
        For k = 1 To Lista.Columns.Count - 1
            item.SubItems.Add(rand.SubItems(k).Text)
        Next
        Return item
    End Function
    ''' <summary>
    ''' Exact compares every column of the list as text; otherwise the Cheie columns, the last of
    ''' them (the date) by its last four characters, the year.
    ''' </summary>
    Private Function Potrivire(ByVal i1 As ListViewItem, ByVal i2 As ListViewItem, ByVal exact As Boolean) As Boolean
        Dim k As Integer
        If exact = True Then
            For k = 0 To Lista.Columns.Count - 1
                If i1.SubItems(k).Text <> i2.SubItems(k).Text Then Return False
            Next
            Return True
        End If
        For k = 0 To Cheie.Length - 2
            If i1.SubItems(Cheie(k)).Text <> i2.SubItems(Cheie(k)).Text Then Return False
        Next
        k = Cheie(Cheie.Length - 1)
        Return Strings.Right(i1.SubItems(k).Text, 4) = Strings.Right(i2.SubItems(k).Text, 4)
    End Function
    ''' <summary>
    ''' For each checked row, removes the first main-list row that matches it in all columns. For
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
                For j = 0 To Lista.Items.Count - 1
                    If Potrivire(ListView1.Items(i), Lista.Items(j), True) Then
                        ' Exit For follows immediately because the removal shifts later rows and
                        ' the j bound was fixed at loop start.
                        Lista.Items(j).Remove()
                        Exit For
                    End If
                Next
            End If
        Next
        MsgBox(Sterse, MsgBoxStyle.Information, "invoiceXP")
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

    ''' <summary>
    ''' The designer's result columns are the proforma list's; another list gets its own from frmMain.
    ''' </summary>
    Private Sub frmPrfDupl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Lays the controls out again for the size the form has once its font has scaled it.
        frmPrfDupl_Resize(sender, e)
        If ListView1.Columns.Count = Lista.Columns.Count Then Exit Sub
        ListView1.Columns.Clear()
        For Each c As ColumnHeader In Lista.Columns
            ListView1.Columns.Add(c.Text, c.Width)
        Next
    End Sub
End Class
