Public Class frmRapSelCump

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub frmRapSelCump_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dispose()
    End Sub

    ''' <summary>
    ''' Fills ListBox1 with the distinct buyer names from column 4 of the invoice list. Items(0) is
    ''' read before the loop, so at least one invoice row must exist or this raises.
    ''' </summary>
    Private Sub frmRapSelCump_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ListBox1.Items.Clear()
        Dim i As Integer
        Dim b As Integer
        Dim textAct As String
        Dim textCol As String
        Dim continuaAdaugarea As Boolean = False
        ' Seeding with the first row keeps the inner loop non-empty; on an empty ListBox it would
        ' not run, the flag would stay False and nothing would ever be added.
        textAct = frmMain.ListView1.Items(0).SubItems(4).Text
        ListBox1.Items.Add(textAct) 'adaug primul obiect din ListView in ListBox
        For i = 0 To frmMain.ListView1.Items.Count - 1 'parcurg fiecare rând din ListView
            continuaAdaugarea = False
            textAct = frmMain.ListView1.Items(i).SubItems(4).Text
            ' The flag ends True only when no entry matches; a match sets it False and stops the
            ' scan.
            For b = 0 To ListBox1.Items.Count - 1 'parcurg fiecare rând din ListBox...
                textCol = ListBox1.Items.Item(b).ToString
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
        ' Sorting is switched on only after all names are in, so the list is sorted once.
        ListBox1.Sorted = True 'sortez ListBox

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' With nothing selected the list flashes, a warning shows and no report opens.
        If ListBox1.SelectedItems.Count = 0 Then 'proceduri warning
            FlashListBox(ListBox1)
            MsgBox("Selectaţi un cumpărător mai întâi!", MsgBoxStyle.Exclamation, "invoiceXP")
            Exit Sub
        Else
            frmRapCump.ShowDialog()
        End If

    End Sub


    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick

        If ListBox1.SelectedItems.Count = 0 Then 'proceduri warning
            FlashListBox(ListBox1)
            MsgBox("Selectaţi un cumpărător mai întâi!", MsgBoxStyle.Exclamation, "invoiceXP")
            Exit Sub
        Else
            frmRapCump.ShowDialog()
        End If

    End Sub

    ''' <summary>
    ''' Collects into ListBox2 the distinct product names on the selected buyer's invoices. Any
    ''' runtime error is skipped, so the list can be left partial.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged

        On Error Resume Next

        Dim k As Integer
        Dim nume As String
        Dim nrProd As Integer
        Dim i As Integer
        Dim b As Integer
        Dim t As String
        Dim continuaAdaugarea As Boolean = False


        ListBox2.Items.Clear()

        ' The first matching row seeds ListBox2 so the duplicate check below has an entry to
        ' compare with.
        For i = 0 To frmMain.ListView1.Items.Count - 1 'parcurg fiecare rând în coloana ce contine produsele facturate
            continuaAdaugarea = False
            If frmMain.ListView1.Items(i).SubItems(4).Text = ListBox1.SelectedItem.ToString Then
                Dim linie() As String
                ' Column 12 is read as groups of 7 "|"-separated fields per product, the name
                ' first in each group.
                linie = Split(frmMain.ListView1.Items(i).SubItems(12).Text, "|") 'creez un Array
                nume = linie(0)
                ListBox2.Items.Add(nume)
                Exit For
            End If
        Next

        For i = 0 To frmMain.ListView1.Items.Count - 1 'parcurg fiecare rând în coloana ce contine produsele facturate
            continuaAdaugarea = False
            nrProd = 0
            If frmMain.ListView1.Items(i).SubItems(4).Text = ListBox1.SelectedItem.ToString Then
                Dim linie() As String
                linie = Split(frmMain.ListView1.Items(i).SubItems(12).Text, "|") 'creez un Array
                ' nrProd counts the "|" characters. Example: 14 of them give k = 1 and 8, so names
                ' come from linie(0) and linie(7).
                For k = 1 To Len(frmMain.ListView1.Items(i).SubItems(12).Text) 'aflu numărul de itemuri
                    If Mid(frmMain.ListView1.Items(i).SubItems(12).Text, k, 1) = "|" Then
                        nrProd = nrProd + 1
                    End If
                Next
                For k = 1 To nrProd Step 7
                    nume = linie(k - 1)
                    For b = 0 To ListBox2.Items.Count - 1 'parcurg fiecare rând în ListBox2
                        t = ListBox2.Items.Item(b).ToString 'extrag textul în String
                        If nume <> t Then 'dacă textul nu e egal cu cel din ListBox2
                            continuaAdaugarea = True
                        Else
                            continuaAdaugarea = False
                            Exit For
                        End If
                    Next
                    If continuaAdaugarea = True Then 'dacă bifa e pozitivă adaug text în ListBox2
                        ListBox2.Items.Add(nume).ToString
                    End If
                Next
            End If
        Next
        ListBox2.Sorted = True 'sortez ListBox2
    End Sub


End Class
