''' <summary>
''' Lists the distinct descriptions stored in the pipe-separated subitem 12 of each row in
''' frmMain.ListView1, and, for the one the user picks, the distinct subitem 4 texts of the rows
''' that contain it. On load, ListBox1 is filled from the first field of every seven-field group.
''' Selecting an entry fills ListBox2. Both lists are deduplicated by a linear scan and sorted only
''' once filled. The button and a double-click open frmRapPS modally once an entry is selected.
''' </summary>
Public Class frmRapSelPS

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub frmRapSelPS_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MyBase.Dispose()
    End Sub

    Private Sub frmRapSelPS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim i, j, cnt, num_of_bars, temp_count As Integer
        Dim ser_dscr, temp_dscr As String
        Dim s As Boolean = False
        Dim tmp_string() As String

        ListBox1.Items.Clear()

        ' Seeds ListBox1 with the first field of row 0 so the duplicate scan below always has an
        ' entry to compare against; an empty ListView makes this index throw.
        tmp_string = Split(frmMain.ListView1.Items(0).SubItems(12).Text, "|")
        ser_dscr = tmp_string(0)
        ListBox1.Items.Add(ser_dscr)

        For i = 0 To frmMain.ListView1.Items.Count() - 1
            s = False
            num_of_bars = 0
            tmp_string = Split(frmMain.ListView1.Items(i).SubItems(12).Text, "|")

            ' Counts the bars to bound the group loop; Split returns one more element than there
            ' are bars.
            For cnt = 1 To Len(frmMain.ListView1.Items(i).SubItems(12).Text)
                If Mid(frmMain.ListView1.Items(i).SubItems(12).Text, cnt, 1) = "|" Then
                    num_of_bars += 1
                End If
            Next

            ' Reads fields 0, 7, 14 and so on: with 14 bars, temp_count takes 1 and 8, reading
            ' tmp_string(0) and tmp_string(7).
            For temp_count = 1 To num_of_bars Step 7
                ser_dscr = tmp_string(temp_count - 1)
                ' s ends True only if no existing entry equals ser_dscr; a match sets it False and
                ' stops the scan.
                For j = 0 To ListBox1.Items.Count() - 1
                    temp_dscr = ListBox1.Items(j).ToString()
                    If ser_dscr <> temp_dscr Then
                        s = True
                    Else
                        s = False
                        Exit For
                    End If
                Next
                If s = True Then
                    ListBox1.Items.Add(ser_dscr)
                End If
            Next temp_count
        Next i

        ' Sorting is switched on only after filling, so the duplicate checks above ran in
        ' insertion order.
        ListBox1.Sorted = True
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' With no selection, the list flashes and a warning is shown instead of opening the report
        ' form.
        If ListBox1.SelectedItems.Count = 0 Then
            GeneralProc.FlashListBox(ListBox1)
            MsgBox("Selectaţi un produs/serviciu mai întâi!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "invoiceXP")
            Exit Sub
        End If

        frmRapPS.ShowDialog()
    End Sub

    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        ' Same guard as the button, so a double-click that leaves nothing selected does not open
        ' frmRapPS.
        If ListBox1.SelectedItems.Count = 0 Then
            GeneralProc.FlashListBox(ListBox1)
            MsgBox("Selectaţi un produs/serviciu mai întâi!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "invoiceXP")
            Exit Sub
        End If

        frmRapPS.ShowDialog()
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        Dim ser_dscr, temp_dscr As String
        Dim s, flag, i, j As Integer
        Dim tmp_string() As String
        Dim flag_on As Boolean = False
        Dim b As Boolean
        Dim counter As Integer

        ' Any runtime error is skipped and execution resumes at the next statement, for example
        ' SelectedItem being Nothing while the selection is cleared.
        On Error Resume Next

        ListBox2.Items.Clear()

        flag_on = False
        b = False

        ' The first pass adds subitem 4 of the first row whose groups include the selection, then
        ' flag_on stops both loops, leaving ListBox2 with one entry so the second pass's scan can
        ' set b.
        For i = 0 To frmMain.ListView1.Items.Count - 1
            counter = 0
            tmp_string = Split(frmMain.ListView1.Items(i).SubItems(12).Text, "|")
            For s = 1 To Len(frmMain.ListView1.Items(i).SubItems(12).Text)
                If Mid(frmMain.ListView1.Items(i).SubItems(12).Text, s, 1) = "|" Then
                    counter += 1
                End If
            Next
            For flag = 1 To counter Step 7
                If tmp_string(flag - 1) = ListBox1.SelectedItem.ToString() Then
                    ser_dscr = frmMain.ListView1.Items(i).SubItems(4).Text
                    ListBox2.Items.Add(ser_dscr)
                    flag_on = True
                    Exit For
                End If
            Next
            If flag_on = True Then
                Exit For
            End If
        Next

        ' The second pass walks every row, including the one already added, and adds subitem 4 for
        ' each matching group unless ListBox2 already holds that text.
        For i = 0 To frmMain.ListView1.Items.Count - 1
            b = False
            counter = 0
            tmp_string = Split(frmMain.ListView1.Items(i).SubItems(12).Text, "|")
            For s = 1 To Len(frmMain.ListView1.Items(i).SubItems(12).Text)
                If Mid(frmMain.ListView1.Items(i).SubItems(12).Text, s, 1) = "|" Then
                    counter += 1
                End If
            Next
            For flag = 1 To counter Step 7
                If tmp_string(flag - 1) = ListBox1.SelectedItem.ToString() Then
                    ser_dscr = frmMain.ListView1.Items(i).SubItems(4).Text
                    ' b is True only when no entry equals ser_dscr; an equal entry resets it and
                    ' ends the scan.
                    For j = 0 To ListBox2.Items.Count() - 1
                        temp_dscr = ListBox2.Items(j).ToString()
                        If ser_dscr <> temp_dscr Then
                            b = True
                        Else
                            b = False
                            Exit For
                        End If
                    Next
                    If b = True Then
                        Dim sss As String = ListBox2.Items.Add(ser_dscr).ToString()
                    End If
                End If
            Next flag
        Next i

        ListBox2.Sorted = True
    End Sub
End Class
