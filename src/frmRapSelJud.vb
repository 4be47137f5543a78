Public Class frmRapSelJud

    Private Sub frmRapSelJud_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dispose()
    End Sub

    ''' <summary>
    ''' Fills ListBox1 with the distinct counties from column 8. Items(0) is read first, so at least
    ''' one invoice row must exist or this raises.
    ''' </summary>
    Private Sub frmRapSelJud_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ListBox1.Items.Clear()
        Dim i As Integer
        Dim b As Integer
        Dim textAct As String
        Dim textCol As String
        Dim continuaAdaugarea As Boolean = False
        ' Seeding keeps the inner loop non-empty; with an empty ListBox the flag would stay False
        ' and nothing would be added.
        textAct = frmMain.ListView1.Items(0).SubItems(8).Text
        ListBox1.Items.Add(textAct) 'adaug primul obiect din ListView in ListBox
        For i = 0 To frmMain.ListView1.Items.Count - 1 'parcurg fiecare rând din ListView
            continuaAdaugarea = False
            textAct = frmMain.ListView1.Items(i).SubItems(8).Text
            For b = 0 To ListBox1.Items.Count - 1 'parcurg fiecare rând din ListBox...
                textCol = ListBox1.Items.Item(b).ToString
                ' The flag ends True only when no entry matches; a match sets it False and stops
                ' the scan.
                If textAct <> textCol Then 'dacă textul din ListView nu se gaseste în ListBox...
                    continuaAdaugarea = True 'bifez variabila
                Else
                    continuaAdaugarea = False
                    Exit For
                End If
            Next  'trec la urmatoarea iteratie a buclei
            If continuaAdaugarea = True Then 'daca variabila e bifata
                'adaug textul din coloana unde sunt la momentul actual în ListBox
                ListBox1.Items.Add(textAct).ToString
            End If
        Next
        ListBox1.Sorted = True 'sortez ListBox
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' With nothing selected the list flashes and a warning shows; frmRapJud opens modally only
        ' once a county is picked.
        If ListBox1.SelectedItems.Count = 0 Then 'proceduri warning
            FlashListBox(ListBox1)
            MsgBox("Selectaţi un judeţ mai întâi!", MsgBoxStyle.Exclamation, "invoiceXP")
            Exit Sub
        Else
            frmRapJud.ShowDialog()
        End If
    End Sub


    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        If ListBox1.SelectedItems.Count = 0 Then 'proceduri warning
            FlashListBox(ListBox1)
            MsgBox("Selectaţi un judeţ mai întâi!", MsgBoxStyle.Exclamation, "invoiceXP")
            Exit Sub
        Else
            frmRapJud.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Lists in ListBox2 the distinct buyers (column 4) with invoices in the selected county
    ''' (column 8). Runtime errors are skipped, so the list can be left partial.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        On Error Resume Next
        ListBox2.Items.Clear()

        Dim i As Integer
        Dim b As Integer
        Dim textAct As String
        Dim textCol As String
        Dim continuaAdaugarea As Boolean = False

        ' The first buyer found seeds ListBox2 so the duplicate check below has an entry to
        ' compare with.
        For i = 0 To frmMain.ListView1.Items.Count - 1 'parcurg fiecare rând din ListView
            If ListBox1.SelectedItem.ToString = frmMain.ListView1.Items(i).SubItems(8).Text Then
                'adaug numele cumpărătorului în ListBox2
                textAct = frmMain.ListView1.Items(i).SubItems(4).Text
                ListBox2.Items.Add(textAct)
                Exit For
            End If
        Next

        For i = 0 To frmMain.ListView1.Items.Count - 1
            continuaAdaugarea = False
            If ListBox1.SelectedItem.ToString = frmMain.ListView1.Items(i).SubItems(8).Text Then
                textAct = frmMain.ListView1.Items(i).SubItems(4).Text
                For b = 0 To ListBox2.Items.Count - 1 'parcurg fiecare rând in ListBox2
                    textCol = ListBox2.Items.Item(b).ToString
                    If textAct <> textCol Then 'daca textul din ListView nu se gaseste in ListBox2
                        continuaAdaugarea = True
                    Else
                        continuaAdaugarea = False
                        Exit For
                    End If
                Next
                If continuaAdaugarea = True Then
                    ListBox2.Items.Add(textAct).ToString
                End If
            End If
        Next
        ListBox2.Sorted = True
    End Sub
End Class
