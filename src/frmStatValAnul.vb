' Builds a list of the distinct years found in column 2 of the main form's ListView, using the
' last four characters of that column. Picking a year fills a second list with the distinct column
' 15 values from the rows of that year. Button1 or a double-click opens frmStatVal as a modal
' dialog, but only when a year is selected; otherwise the year list flashes and a warning appears.
' Closing the form disposes it.
Option Strict On
Public Class frmStatValAnul

    Private Sub frmStatValAnul_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub frmStatValAnul_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'incarca o lista cu anii existenti
        Dim i, j As Integer, AnStr1, AnStr2 As String, Adauga As Boolean = False

        ListBox1.Items.Clear()
        'Adauga primul an
        If frmMain.ListView1.Items.Count > 0 Then
            ' Seeding the list with the first row's year gives the inner loop something to compare
            ' against; with an empty list that loop would not run, Adauga would stay False and no
            ' year would ever be added.
            AnStr1 = Microsoft.VisualBasic.Right(frmMain.ListView1.Items(0).SubItems(2).Text, 4)
            ListBox1.Items.Add(AnStr1)
        End If
        For i = 0 To frmMain.ListView1.Items.Count - 1
            Adauga = False
            AnStr1 = Microsoft.VisualBasic.Right(frmMain.ListView1.Items(i).SubItems(2).Text, 4)

            ' Adauga ends True only when no existing item matches. For example, with {2019}
            ' listed, a row year of 2020 is added, while 2019 exits the loop with False.
            For j = 0 To ListBox1.Items.Count - 1
                AnStr2 = ListBox1.Items(j).ToString
                If AnStr1 <> AnStr2 Then
                    Adauga = True 'nu exista anul incepem adaugarea
                Else
                    Adauga = False
                    Exit For 'exista, nu adauga
                End If

            Next j
            If Adauga = True Then
                ListBox1.Items.Add(AnStr1).ToString()
            End If
        Next i
        ' Sorting is turned on after filling, and it orders the items as text, which keeps
        ' four-digit years in numeric order.
        ListBox1.Sorted = True
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If ListBox1.SelectedItems.Count = 0 Then
            GeneralProc.FlashListBox(ListBox1)
            MsgBox("Selectaţi un an mai întâi!", MsgBoxStyle.Exclamation, "invoiceXP")
        Else
            frmStatVal.ShowDialog()
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        If ListBox1.SelectedItems.Count = 0 Then
            GeneralProc.FlashListBox(ListBox1)
            MsgBox("Selectaţi un an mai întâi!", MsgBoxStyle.Exclamation, "invoiceXP")
        Else
            frmStatVal.ShowDialog()
        End If
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        'caseta cu parteneri disponibili pentru anul selectat
        On Error Resume Next
        ' ------------------------------------------------------------------------------------------
        Dim i, j As Integer, Adauga As Boolean = False, tmpStr1, tmpStr2 As String
        ListBox2.Items.Clear()
        For i = 0 To frmMain.ListView1.Items.Count - 1
            ' A row only matches if GeneralProc.ScoateAnul returns the same text as the
            ' four-character suffix used when the year list was built.
            If ListBox1.SelectedItem.ToString = GeneralProc.ScoateAnul(frmMain.ListView1.Items(i).SubItems(2).Text) Then
                ' This seeds ListBox2 with the first matching row's column 15 value, for the same
                ' reason the year list is seeded.
                tmpStr1 = frmMain.ListView1.Items(i).SubItems(15).Text
                ListBox2.Items.Add(tmpStr1)
                Exit For
            End If
        Next i
        For i = 0 To frmMain.ListView1.Items.Count - 1
            Adauga = False
            If ListBox1.SelectedItem.ToString = GeneralProc.ScoateAnul(frmMain.ListView1.Items(i).SubItems(2).Text) Then
                'adauga
                tmpStr1 = frmMain.ListView1.Items(i).SubItems(15).Text
                ' This applies the same duplicate check as the year loop, so each column 15 value
                ' appears once for the chosen year.
                For j = 0 To ListBox2.Items.Count - 1
                    tmpStr2 = ListBox2.Items(j).ToString
                    If tmpStr1 <> tmpStr2 Then
                        Adauga = True 'nu exista, incepem adaugarea
                    Else
                        Adauga = False
                        Exit For  'exista, nu adauga
                    End If
                Next j
                If Adauga = True Then
                    ListBox2.Items.Add(tmpStr1).ToString()
                End If
            End If
        Next i
        ListBox2.Sorted = True

    End Sub

End Class
