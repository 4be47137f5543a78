' Lets the user reissue chosen invoices from the main form's list as new invoices. When the form
' is shown, every row of frmMain.ListView1 is copied into ListView1, and the check-all,
' uncheck-all and column-sort handlers act only on this local copy. Button1 then appends one new
' invoice to frmMain.ListView1 for each checked row, taking the series, dates and remarks from
' this form's controls. Where the original row had a receipt number, it also appends a matching
' receipt to frmMain.ListView3. New numbers come from the current row counts of those main lists
' plus offsets in the private settings file, so they depend on the order in which rows are
' appended.
Imports System.Windows.Forms

Public Class frmRefacturareMultipla

    Private Sub frmRefacturareMultipla_FormClosing(ByVal sender As Object, _
                                                   ByVal e As System.Windows.Forms.FormClosingEventArgs) _
                                                   Handles Me.FormClosing
        ' Disposing on close means this instance cannot be shown again; callers need a new
        ' instance each time.
        Me.Dispose()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) _
                              Handles Button3.Click
        Me.Close()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) _
                              Handles Button4.Click
        Dim i As Integer
        ' Checks every row, so Button1 will reissue all of them.
        For i = 0 To ListView1.Items.Count - 1
            ListView1.Items(i).Checked = True
        Next
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) _
                              Handles Button5.Click
        Dim i As Integer
        For i = 0 To ListView1.Items.Count - 1
            ListView1.Items(i).Checked = False
        Next
    End Sub

    ''' <summary>
    ''' Created lazily on the first column click and kept for the form's lifetime, so the sort state
    ''' carries over from one click to the next.
    ''' </summary>
    Private lvwColumnSorter As ListViewItemSorterClass

    Private Sub ListView1_ColumnClick(ByVal sender As Object, _
                                      ByVal e As System.Windows.Forms.ColumnClickEventArgs) _
                                      Handles ListView1.ColumnClick

        ' Verifică dacă a fost creat obiectul
        If lvwColumnSorter Is Nothing Then
            ' Creează obiectul ListViewItemSorterClass
            lvwColumnSorter = New ListViewItemSorterClass()

            ' Clearing the sorter on the first click makes the test below assign it rather than
            ' call Sort; assigning a ListViewItemSorter sorts the list by itself.
            ListView1.ListViewItemSorter = Nothing
        End If

        lvwColumnSorter.CultureInfoName = "iv"
        lvwColumnSorter.Column = e.Column
        ' The column type comes from the sorter's own DetectColumnType for the clicked column, so
        ' it is recomputed on every click.
        lvwColumnSorter.ColumnType = lvwColumnSorter.DetectColumnType(ListView1, e.Column)
        ' Binary compares strings case-sensitively, by character code.
        lvwColumnSorter.CompareMethod = CompareMethod.Binary
        ' Notă : CompareMethod.Text face sortarea text case-insensitive.
        lvwColumnSorter.CompareFromLeftToDiff = False
        ' Called on every click, so clicking the same column again reverses the order kept from
        ' the previous click.
        lvwColumnSorter.InvertSortOrder()

        ' Efectuează sortarea
        If ListView1.ListViewItemSorter Is Nothing Then
            ListView1.ListViewItemSorter = lvwColumnSorter
        Else
            ListView1.Sort()
        End If


        ' The header image is looked up by the text CStr gives for SortOrder, so the list's image
        ' list needs keys with exactly that text.
        ListView1.Columns(e.Column).ImageKey = CStr(lvwColumnSorter.SortOrder)

    End Sub

    Private Sub frmRefacturareMultipla_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The custom format makes each picker's Text read as day.month.four-digit year, and
        ' Button1 copies that Text straight into the new rows.
        DateTimePicker1.Format = DateTimePickerFormat.Custom
        DateTimePicker1.CustomFormat = "dd.MM.yyyy"
        DateTimePicker2.Format = DateTimePickerFormat.Custom
        DateTimePicker2.CustomFormat = "dd.MM.yyyy"
        DateTimePicker3.Format = DateTimePickerFormat.Custom
        DateTimePicker3.CustomFormat = "dd.MM.yyyy"
        Dim aSet As New AppSettings(AppSettings.Config.PrivateFile)
        ' Prefills the invoice and receipt series from the private settings file; an empty setting
        ' leaves the box empty.
        If aSet.GetSetting("sSerieFacturi") = "" Then
            TextBox2.Text = ""
        Else
            TextBox2.Text = aSet.GetSetting("sSerieFacturi")
        End If
        If aSet.GetSetting("sSerieChitante") = "" Then
            TextBox1.Text = ""
        Else
            TextBox1.Text = aSet.GetSetting("sSerieChitante")
        End If
    End Sub

    Private Sub frmRefacturareMultipla_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim i As Integer
        ' Runs in Shown rather than Load, so the form is already visible while the copy loop
        ' advances the progress bar.
        ProgressBar1.Maximum = frmMain.ListView1.Items.Count - 1
        For i = 0 To frmMain.ListView1.Items.Count - 1
            ProgressBar1.Value = i
            Dim item10 As New ListViewItem
            ' Each source row must carry at least subitems 1 to 20, because all of them are read
            ' by index; a shorter row throws.
            item10.Text = frmMain.ListView1.Items(i).Text
            item10.SubItems.Add(frmMain.ListView1.Items(i).SubItems(1).Text) ' serie
            item10.SubItems.Add(frmMain.ListView1.Items(i).SubItems(2).Text) ' data
            item10.SubItems.Add(frmMain.ListView1.Items(i).SubItems(3).Text) ' data scadentă
            item10.SubItems.Add(frmMain.ListView1.Items(i).SubItems(4).Text) ' cumpărător
            item10.SubItems.Add(frmMain.ListView1.Items(i).SubItems(5).Text) ' cod reg. com.
            item10.SubItems.Add(frmMain.ListView1.Items(i).SubItems(6).Text) ' cif/cnp
            item10.SubItems.Add(frmMain.ListView1.Items(i).SubItems(7).Text) ' sediul
            item10.SubItems.Add(frmMain.ListView1.Items(i).SubItems(8).Text) ' judetul
            item10.SubItems.Add(frmMain.ListView1.Items(i).SubItems(9).Text) ' contul
            item10.SubItems.Add(frmMain.ListView1.Items(i).SubItems(10).Text) ' banca
            item10.SubItems.Add(frmMain.ListView1.Items(i).SubItems(11).Text) ' despre expeditie
            item10.SubItems.Add(frmMain.ListView1.Items(i).SubItems(12).Text) ' continut
            item10.SubItems.Add(frmMain.ListView1.Items(i).SubItems(13).Text) ' mentiuni
            item10.SubItems.Add(frmMain.ListView1.Items(i).SubItems(14).Text) ' total
            item10.SubItems.Add(frmMain.ListView1.Items(i).SubItems(15).Text) ' valuta
            item10.SubItems.Add(frmMain.ListView1.Items(i).SubItems(16).Text) ' moneda national
            item10.SubItems.Add(frmMain.ListView1.Items(i).SubItems(17).Text) ' nr. chitanta
            item10.SubItems.Add(frmMain.ListView1.Items(i).SubItems(18).Text) ' serie chitanta
            item10.SubItems.Add(frmMain.ListView1.Items(i).SubItems(19).Text) ' data chitanta
            item10.SubItems.Add(frmMain.ListView1.Items(i).SubItems(20).Text) ' intocmita de
            ListView1.Items.Add(item10)
        Next i
        ProgressBar1.Value = 0
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, _
                              ByVal e As System.EventArgs) _
                              Handles Button1.Click
        ' With no rows there is nothing to reissue, and no message is shown.
        If ListView1.Items.Count = 0 Then Exit Sub
        Dim aSet As New AppSettings(AppSettings.Config.PrivateFile)
        Dim i As Integer
        ProgressBar1.Maximum = ListView1.Items.Count - 1
        For i = 0 To ListView1.Items.Count - 1
            ProgressBar1.Value = i
            ' Unchecked rows are skipped entirely and produce neither an invoice nor a receipt.
            If ListView1.Items(i).Checked = True Then
                Dim itmX As New ListViewItem
                ' The number is the main list's current count plus the offset, or plus 1 with no
                ' setting. Example: 10 rows and nNumarFacturi "100" gives 110. Each new row is
                ' added before the next checked row is handled, so consecutive reissues get 110,
                ' 111 and so on. Val turns a non-numeric setting into 0.
                If aSet.GetSetting("nNumarFacturi") = "" Then
                    itmX.Text = CStr(frmMain.ListView1.Items.Count + 1)
                Else
                    itmX.Text = CStr((frmMain.ListView1.Items.Count) + Val(aSet.GetSetting("nNumarFacturi")))
                End If
                itmX.SubItems.Add(TextBox2.Text) 'serie
                itmX.SubItems.Add(DateTimePicker1.Text) ' data
                ' The new due date is filled only when the original had one, so invoices without a
                ' due date stay without one.
                If ListView1.Items(i).SubItems(3).Text <> "" Then
                    itmX.SubItems.Add(DateTimePicker2.Text) ' data scadentă
                Else
                    itmX.SubItems.Add("")
                End If
                itmX.SubItems.Add(ListView1.Items(i).SubItems(4).Text) ' cumpărător
                itmX.SubItems.Add(ListView1.Items(i).SubItems(5).Text) ' cod reg. com.
                itmX.SubItems.Add(ListView1.Items(i).SubItems(6).Text) ' cif/cnp
                itmX.SubItems.Add(ListView1.Items(i).SubItems(7).Text) ' sediul
                itmX.SubItems.Add(ListView1.Items(i).SubItems(8).Text) ' judetul
                itmX.SubItems.Add(ListView1.Items(i).SubItems(9).Text) ' contul
                itmX.SubItems.Add(ListView1.Items(i).SubItems(10).Text) ' banca
                itmX.SubItems.Add(ListView1.Items(i).SubItems(11).Text) ' despre expeditie
                itmX.SubItems.Add(ListView1.Items(i).SubItems(12).Text) ' continut
                ' Remarks are the one copied field that is replaced for every reissued invoice,
                ' with TextBox3's text.
                itmX.SubItems.Add(TextBox3.Text) ' mentiuni - modificat
                itmX.SubItems.Add(ListView1.Items(i).SubItems(14).Text) ' total
                itmX.SubItems.Add(ListView1.Items(i).SubItems(15).Text) ' valuta
                itmX.SubItems.Add(ListView1.Items(i).SubItems(16).Text) ' moneda national
                ' A receipt number is given only when the original invoice had one. It is computed
                ' the same way as at the receipt row below, and ListView3 is not changed in
                ' between, so the invoice's receipt column matches the receipt's number.
                If ListView1.Items(i).SubItems(17).Text <> "" Then
                    If aSet.GetSetting("nNumarChitante") = "" Then
                        itmX.SubItems.Add(CStr(frmMain.ListView3.Items.Count + 1))
                    Else
                        itmX.SubItems.Add(CStr((frmMain.ListView3.Items.Count) + Val(aSet.GetSetting("nNumarChitante"))))
                    End If
                Else
                    itmX.SubItems.Add("")
                End If
                ' The receipt series and date follow the same rule: a field is filled from this
                ' form only where the original had a value.
                If ListView1.Items(i).SubItems(18).Text <> "" Then
                    itmX.SubItems.Add(TextBox1.Text)
                Else
                    itmX.SubItems.Add("")
                End If
                If ListView1.Items(i).SubItems(19).Text <> "" Then
                    itmX.SubItems.Add(DateTimePicker3.Text)
                Else
                    itmX.SubItems.Add("")
                End If
                itmX.SubItems.Add(ListView1.Items(i).SubItems(20).Text) ' intocmita de
                ' Appending here, before the next iteration, is what advances the invoice count
                ' used for the next number.
                frmMain.ListView1.Items.Add(itmX)
                If ListView1.Items(i).SubItems(17).Text <> "" Then
                    Dim itmXX As New ListViewItem
                    ' This gives the same value as the receipt number stored on the invoice above,
                    ' because ListView3 has not grown since.
                    If aSet.GetSetting("nNumarChitante") = "" Then
                        itmXX.Text = CStr(frmMain.ListView3.Items.Count + 1)
                    Else
                        itmXX.Text = CStr((frmMain.ListView3.Items.Count) + Val(aSet.GetSetting("nNumarChitante")))
                    End If
                    If ListView1.Items(i).SubItems(18).Text <> "" Then
                        itmXX.SubItems.Add(TextBox1.Text) ' serie chitanta
                    Else
                        itmXX.SubItems.Add("")
                    End If
                    If ListView1.Items(i).SubItems(19).Text <> "" Then
                        itmXX.SubItems.Add(DateTimePicker3.Text) 'data
                    Else
                        itmXX.SubItems.Add("")
                    End If
                    itmXX.SubItems.Add(ListView1.Items(i).SubItems(4).Text) ' cumpărător
                    ' The receipt columns run in a different order from the invoice: the tax id
                    ' comes before the registry code, and the county before the address.
                    itmXX.SubItems.Add(ListView1.Items(i).SubItems(6).Text) ' cif/cnp
                    itmXX.SubItems.Add(ListView1.Items(i).SubItems(5).Text) ' cod reg. com.
                    itmXX.SubItems.Add(ListView1.Items(i).SubItems(8).Text) ' judetul
                    itmXX.SubItems.Add(ListView1.Items(i).SubItems(7).Text) ' sediul
                    itmXX.SubItems.Add(ListView1.Items(i).SubItems(14).Text) ' total
                    itmXX.SubItems.Add(ListView1.Items(i).SubItems(15).Text) ' valuta
                    itmXX.SubItems.Add(ListView1.Items(i).SubItems(16).Text) ' moneda national
                    ' The description refers to the new invoice's series, its just-assigned number
                    ' and its date, for example series A, number 110, followed by the picker date
                    ' after a slash.
                    itmXX.SubItems.Add("contravaloarea facturii seria " & TextBox2.Text & " numărul " & _
                                       itmX.Text & _
                                       "/" & DateTimePicker1.Text)
                    frmMain.ListView3.Items.Add(itmXX)
                End If
            End If
        Next
        ' The success message is shown even when no row was checked and nothing was added.
        MsgBox("Refacturarea a fost efectuată!", MsgBoxStyle.Information, "invoiceXP")
        Me.Close()
    End Sub

End Class
