Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Imports invoiceXP.DB
Imports invoiceXP.GeneralProc

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' List on tab 0. Its prompts read the invoice number from Text, the series from SubItems(1)
    ''' and the date from SubItems(2). Receipt deletion also reads and clears its SubItems 17 to 19,
    ''' so each row here needs at least 20 sub-items for that loop to run.
    ''' </summary>
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    ''' <summary>
    ''' A single dialog instance is shared. The import handler resets its name, title, folder,
    ''' filter and filter index on every use, so settings from the previous import never carry over.
    ''' </summary>
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    ''' <summary>
    ''' Every handler below uses SelectedIndex to pick a list: 0 to 4 map to ListView1 to ListView5
    ''' in order. Any other index matches no Case and does nothing.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    ''' <summary>
    ''' List on tab 1. Rows hold the proforma number in Text and its date in SubItems(1), with no
    ''' series column, unlike tab 0.
    ''' </summary>
    Friend WithEvents ListView2 As System.Windows.Forms.ListView
    ''' <summary>
    ''' List on tab 2. Rows hold the receipt number in Text and its date in SubItems(2). The delete
    ''' handler uses that pair to find the linked row in ListView1.
    ''' </summary>
    Friend WithEvents ListView3 As System.Windows.Forms.ListView
    ''' <summary>
    ''' List on tab 3. It has the same number, series and date column layout as ListView1.
    ''' </summary>
    Friend WithEvents ListView4 As System.Windows.Forms.ListView
    ''' <summary>
    ''' List on tab 4. Its user messages are in English, and rows hold the number in Text and the
    ''' date in SubItems(1).
    ''' </summary>
    Friend WithEvents ListView5 As System.Windows.Forms.ListView

    ''' <summary>
    ''' Delete handler shared by one toolbar button and five menu items. Each branch checks for an
    ''' empty list first and a missing selection second, so the user gets the more specific message.
    ''' Only SelectedItems(0) is ever removed, even if several rows are selected.
    ''' </summary>
    Private Sub ToolStripButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click, ToolStripMenuItem13.Click, ToolStripMenuItem30.Click, ToolStripMenuItem35.Click, ToolStripMenuItem42.Click, ToolStripMenuItem60.Click
        ' Only the receipt branch uses this, as the index over ListView1 rows.
        Dim i As Integer
        Select Case TabControl1.SelectedIndex
            Case 0
                ' Handles an empty list here so the selection check below only deals with a list
                ' that has rows.
                If ListView1.Items.Count = 0 Then
                    MsgBox("Lista cu facturi este goală!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                End If
                If ListView1.SelectedItems.Count = 0 Then
                    MsgBox("Selectaţi o factură mai întâi!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                Else
                    'confirmare
                    Dim s As MsgBoxResult = MsgBox("Sunteţi sigur că doriţi să stergeţi factura numărul " & ListView1.SelectedItems(0).Text & " seria " & ListView1.SelectedItems(0).SubItems(1).Text & " din data " & ListView1.SelectedItems(0).SubItems(2).Text & " ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Şterge")
                    ' Only an explicit Yes deletes. No, or closing the box, leaves the list
                    ' unchanged.
                    If s = MsgBoxResult.Yes Then
                        ListView1.Items.Remove(ListView1.SelectedItems(0))
                    End If
                End If
            ' Proforma branch: the prompt uses SubItems(1) as the date because this list has no
            ' series column.
            Case 1
                If ListView2.Items.Count = 0 Then
                    MsgBox("Lista cu facturi proforme este goală!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                End If
                If ListView2.SelectedItems.Count = 0 Then
                    MsgBox("Selectaţi o factură proformă mai întâi!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                Else
                    'confirmare
                    Dim s As MsgBoxResult = MsgBox("Sunteţi sigur că doriţi să stergeţi factura proformă numărul " & ListView2.SelectedItems(0).Text & " din data " & ListView2.SelectedItems(0).SubItems(1).Text & " ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Şterge")
                    If s = MsgBoxResult.Yes Then
                        ListView2.Items.Remove(ListView2.SelectedItems(0))
                    End If
                End If
            ' Receipt branch: besides removing the receipt, it unlinks the first invoice in
            ' ListView1 that points to it.
            Case 2
                If ListView3.Items.Count = 0 Then
                    MsgBox("Lista cu chitante este goală!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                End If
                If ListView3.SelectedItems.Count = 0 Then
                    MsgBox("Selectaţi o chitanta mai întâi!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                Else
                    'confirmare
                    Dim s As MsgBoxResult = MsgBox("Sunteţi sigur că doriţi să stergeţi chitanta numărul " & ListView3.SelectedItems(0).Text & " din data " & ListView3.SelectedItems(0).SubItems(2).Text & " ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Şterge")
                    ' Everything inside runs only after confirmation, so a cancelled delete leaves
                    ' the invoice link intact as well.
                    If s = MsgBoxResult.Yes Then
                        'eliberează inv. afect.
                        For i = 0 To ListView1.Items.Count - 1
                            ' An invoice matches when its SubItems(17) equals the receipt number
                            ' and its SubItems(19) equals the receipt date (receipt SubItems(2)).
                            ' For example, receipt "12" with date D frees an invoice holding "12"
                            ' and D, but not one holding "12" with another date.
                            If ListView3.SelectedItems(0).Text = ListView1.Items(i).SubItems(17).Text And ListView3.SelectedItems(0).SubItems(2).Text = ListView1.Items(i).SubItems(19).Text Then
                                ' Columns 17, 18 and 19 are all blanked so the invoice no longer
                                ' shows any part of the link. Column 18 is cleared too, even
                                ' though the match never compares it.
                                ListView1.Items(i).SubItems(17).Text = ""
                                ListView1.Items(i).SubItems(18).Text = ""
                                ListView1.Items(i).SubItems(19).Text = ""
                                ' Stops at the first match, so if several invoices carry the same
                                ' receipt number and date, only the earliest row is freed.
                                Exit For
                            End If
                        Next
                        ' The receipt is removed only after the loop, because every pass reads
                        ' SelectedItems(0). Removing it first would empty the selection and make
                        ' those reads fail.
                        ListView3.Items.Remove(ListView3.SelectedItems(0))
                    End If
                End If
            ' Delivery-note branch: its prompt matches tab 0, with number, series and date.
            Case 3
                If ListView4.Items.Count = 0 Then
                    MsgBox("Lista cu avize de însoţire a mărfii este goală!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                End If
                If ListView4.SelectedItems.Count = 0 Then
                    MsgBox("Selectaţi un aviz de însoţire a mărfii mai întâi!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                Else
                    'confirmare
                    Dim s As MsgBoxResult = MsgBox("Sunteţi sigur că doriţi să stergeţi avizul de însoţire a mărfii numărul " & ListView4.SelectedItems(0).Text & " seria " & ListView4.SelectedItems(0).SubItems(1).Text & " din data " & ListView4.SelectedItems(0).SubItems(2).Text & " ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Şterge")
                    If s = MsgBoxResult.Yes Then
                        ListView4.Items.Remove(ListView4.SelectedItems(0))
                    End If
                End If
            ' Tab 4 branch: messages are English, but the confirmation caption is the same text
            ' the other tabs use.
            Case 4
                If ListView5.Items.Count = 0 Then
                    MsgBox("Invoices list is empty!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                End If
                If ListView5.SelectedItems.Count = 0 Then
                    MsgBox("Select an invoice first!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                Else
                    'confirmare
                    Dim s As MsgBoxResult = MsgBox("Are you sure you want to delete the invoice no " & ListView5.SelectedItems(0).Text & " from " & ListView5.SelectedItems(0).SubItems(1).Text & " ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Şterge")
                    If s = MsgBoxResult.Yes Then
                        ListView5.Items.Remove(ListView5.SelectedItems(0))
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Move handler shared by one toolbar button and five menu items. It uses the same empty and
    ''' selection checks as delete, then passes True to MoveListViewItem for whichever list is on
    ''' the active tab.
    ''' </summary>
    Private Sub ToolStripButton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton9.Click, ToolStripMenuItem14.Click, ToolStripMenuItem31.Click, ToolStripMenuItem36.Click, ToolStripMenuItem43.Click, ToolStripMenuItem61.Click
        'avansează
        Select Case TabControl1.SelectedIndex
            Case 0
                If ListView1.Items.Count = 0 Then
                    MsgBox("Lista cu facturi este goală!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                End If
                If ListView1.SelectedItems.Count = 0 Then
                    MsgBox("Selectaţi o factură mai întâi!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                Else
                    ' Runs only when at least one row is selected. MoveListViewItem receives the
                    ' whole list and the True flag, not a particular item.
                    MoveListViewItem(ListView1, True)
                End If
            Case 1
                If ListView2.Items.Count = 0 Then
                    MsgBox("Lista cu facturi proforme este goală!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                End If
                If ListView2.SelectedItems.Count = 0 Then
                    MsgBox("Selectaţi o factură proformă mai întâi!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                Else
                    ' The same call as tab 0, aimed at the proforma list.
                    MoveListViewItem(ListView2, True)
                End If
            Case 2
                If ListView3.Items.Count = 0 Then
                    MsgBox("Lista cu chitante este goală!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                End If
                If ListView3.SelectedItems.Count = 0 Then
                    MsgBox("Selectaţi o chitanta mai întâi!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                Else
                    ' For receipts, only the position changes. No invoice link in ListView1 is
                    ' touched here, unlike in delete.
                    MoveListViewItem(ListView3, True)
                End If
            Case 3
                If ListView4.Items.Count = 0 Then
                    MsgBox("Lista cu avize de însoţire a mărfii este goală!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                End If
                If ListView4.SelectedItems.Count = 0 Then
                    MsgBox("Selectaţi un aviz de însoţire a mărfii mai întâi!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                Else
                    MoveListViewItem(ListView4, True)
                End If
            Case 4
                If ListView5.Items.Count = 0 Then
                    MsgBox("Invoices list is empty!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                End If
                If ListView5.SelectedItems.Count = 0 Then
                    MsgBox("Select an invoice first!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                Else
                    ' Tab 4 uses the same call, with only the messages in English.
                    MoveListViewItem(ListView5, True)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Counterpart of the previous handler for the same kind of controls. It has identical checks
    ''' but passes False to MoveListViewItem.
    ''' </summary>
    Private Sub ToolStripButton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton10.Click, ToolStripMenuItem15.Click, ToolStripMenuItem32.Click, ToolStripMenuItem37.Click, ToolStripMenuItem44.Click, ToolStripMenuItem62.Click
        'retrograde
        Select Case TabControl1.SelectedIndex
            Case 0
                If ListView1.Items.Count = 0 Then
                    MsgBox("Lista cu facturi este goală!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                End If
                If ListView1.SelectedItems.Count = 0 Then
                    MsgBox("Selectaţi o factură mai întâi!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                Else
                    ' False is the only difference from the ToolStripButton9 path for this tab.
                    MoveListViewItem(ListView1, False)
                End If
            Case 1
                If ListView2.Items.Count = 0 Then
                    MsgBox("Lista cu facturi proforme este goală!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                End If
                If ListView2.SelectedItems.Count = 0 Then
                    MsgBox("Selectaţi o factură proformă mai întâi!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                Else
                    MoveListViewItem(ListView2, False)
                End If
            Case 2
                If ListView3.Items.Count = 0 Then
                    MsgBox("Lista cu chitante este goală!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                End If
                If ListView3.SelectedItems.Count = 0 Then
                    MsgBox("Selectaţi o chitanta mai întâi!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                Else
                    MoveListViewItem(ListView3, False)
                End If
            Case 3
                If ListView4.Items.Count = 0 Then
                    MsgBox("Lista cu avize de însoţire a mărfii este goală!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                End If
                If ListView4.SelectedItems.Count = 0 Then
                    MsgBox("Selectaţi un aviz de însoţire a mărfii mai întâi!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                Else
                    MoveListViewItem(ListView4, False)
                End If
            Case 4
                If ListView5.Items.Count = 0 Then
                    MsgBox("Invoices list is empty!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                End If
                If ListView5.SelectedItems.Count = 0 Then
                    MsgBox("Select an invoice first!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                Else
                    MoveListViewItem(ListView5, False)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Repeats the ToolStripButton9 handler line for line, passing True, but is wired to one menu
    ''' item only. A change to one handler must be copied to the other to keep them in step.
    ''' </summary>
    Private Sub MutăÎnSusToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MutăÎnSusToolStripMenuItem.Click
        Select Case TabControl1.SelectedIndex
            Case 0
                If ListView1.Items.Count = 0 Then
                    MsgBox("Lista cu facturi este goală!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                End If
                If ListView1.SelectedItems.Count = 0 Then
                    MsgBox("Selectaţi o factură mai întâi!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                Else
                    MoveListViewItem(ListView1, True)
                End If
            Case 1
                If ListView2.Items.Count = 0 Then
                    MsgBox("Lista cu facturi proforme este goală!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                End If
                If ListView2.SelectedItems.Count = 0 Then
                    MsgBox("Selectaţi o factură proformă mai întâi!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                Else
                    MoveListViewItem(ListView2, True)
                End If
            Case 2
                If ListView3.Items.Count = 0 Then
                    MsgBox("Lista cu chitante este goală!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                End If
                If ListView3.SelectedItems.Count = 0 Then
                    MsgBox("Selectaţi o chitanta mai întâi!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                Else
                    MoveListViewItem(ListView3, True)
                End If
            Case 3
                If ListView4.Items.Count = 0 Then
                    MsgBox("Lista cu avize de însoţire a mărfii este goală!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                End If
                If ListView4.SelectedItems.Count = 0 Then
                    MsgBox("Selectaţi un aviz de însoţire a mărfii mai întâi!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                Else
                    MoveListViewItem(ListView4, True)
                End If
            Case 4
                If ListView5.Items.Count = 0 Then
                    MsgBox("Invoices list is empty!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                End If
                If ListView5.SelectedItems.Count = 0 Then
                    MsgBox("Select an invoice first!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                Else
                    MoveListViewItem(ListView5, True)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Repeats the ToolStripButton10 handler, passing False, for a single menu item. Keep it in
    ''' step with that handler.
    ''' </summary>
    Private Sub MutăÎnJosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MutăÎnJosToolStripMenuItem.Click
        Select Case TabControl1.SelectedIndex
            Case 0
                If ListView1.Items.Count = 0 Then
                    MsgBox("Lista cu facturi este goală!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                End If
                If ListView1.SelectedItems.Count = 0 Then
                    MsgBox("Selectaţi o factură mai întâi!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                Else
                    MoveListViewItem(ListView1, False)
                End If
            Case 1
                If ListView2.Items.Count = 0 Then
                    MsgBox("Lista cu facturi proforme este goală!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                End If
                If ListView2.SelectedItems.Count = 0 Then
                    MsgBox("Selectaţi o factură proformă mai întâi!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                Else
                    MoveListViewItem(ListView2, False)
                End If
            Case 2
                If ListView3.Items.Count = 0 Then
                    MsgBox("Lista cu chitante este goală!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                End If
                If ListView3.SelectedItems.Count = 0 Then
                    MsgBox("Selectaţi o chitanta mai întâi!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                Else
                    MoveListViewItem(ListView3, False)
                End If
            Case 3
                If ListView4.Items.Count = 0 Then
                    MsgBox("Lista cu avize de însoţire a mărfii este goală!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                End If
                If ListView4.SelectedItems.Count = 0 Then
                    MsgBox("Selectaţi un aviz de însoţire a mărfii mai întâi!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                Else
                    MoveListViewItem(ListView4, False)
                End If
            Case 4
                If ListView5.Items.Count = 0 Then
                    MsgBox("Invoices list is empty!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                End If
                If ListView5.SelectedItems.Count = 0 Then
                    MsgBox("Select an invoice first!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                Else
                    MoveListViewItem(ListView5, False)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Import handler: reads a saved list file and appends its rows to one of the five lists,
    ''' chosen by the file extension.
    ''' </summary>
    Private Sub DeschideFoaieToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeschideFoaieToolStripMenuItem.Click, ToolStripButton5.Click
        ' Resets the suggested name each time, so a name picked in an earlier import is not
        ' offered again.
        OpenFileDialog1.FileName = "document"
        OpenFileDialog1.Title = "Importă"
        ' Starts browsing in the application folder. RestoreDirectory below puts the process's
        ' current directory back once the dialog closes.
        OpenFileDialog1.InitialDirectory = Application.StartupPath


        ' The five filter pairs are in the same order as the tabs. The FilterIndex line below
        ' relies on that order.
        OpenFileDialog1.Filter = "FAC - Listă facturi|*.fac|PRF - Listă facturi proforme|*.prf|CHT - Listă chitanţe|*.cht|AVZ - Listă avize de însoţire a mărfii|*.avz|INV - Invoices list|*.inv"
        ' FilterIndex counts from 1 and tab indexes from 0, hence the + 1. For example, with the
        ' receipt tab (index 2) active, the dialog opens on filter 3, *.cht.
        OpenFileDialog1.FilterIndex = TabControl1.SelectedIndex + 1

        OpenFileDialog1.RestoreDirectory = True

        ' Cancel skips the whole import, leaving every list untouched.
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            ' Declared outside the Try and set to Nothing so the Finally block can tell whether
            ' the stream was ever opened. The FileStream constructor can throw before the
            ' assignment happens.
            Dim st As Object = Nothing 'Stream
            Try
                ' The custom binder is attached before any Deserialize call, so every type lookup
                ' during this read goes through it.
                Dim s As New BinaryFormatter With {.Binder = New ListFileBinder}
                ' This constructor opens an existing file with read-write access. A missing or
                ' read-only file therefore throws and ends in the Catch block.
                st = New System.IO.FileStream(OpenFileDialog1.FileName, System.IO.FileMode.Open) 'Stream

                ' Mid is 1-based, so starting at Length - 2 and taking 3 characters yields the
                ' last three characters of the path. For example, "a.fac" (length 5) gives Mid(…,
                ' 3, 3) = "fac". The target list follows the chosen file's extension, not the
                ' active tab or filter, and a name matching none of the five cases imports nothing
                ' without any message.
                Select Case Mid(OpenFileDialog1.FileName, OpenFileDialog1.FileName.Length - 2, 3)
                    Case "fac"
                        ' Deserialize returns Object, so ToArray(GetType(ListViewItem)) is a
                        ' late-bound call, and the stored object must support it. AddRange appends
                        ' after the existing rows, so importing the same file twice duplicates
                        ' them.
                        ListView1.Items.AddRange(s.Deserialize(st).ToArray(GetType(ListViewItem)))
                    Case "prf"
                        ListView2.Items.AddRange(s.Deserialize(st).ToArray(GetType(ListViewItem)))
                    Case "cht"
                        ' Imported receipts are added without any check against the invoice link
                        ' columns 17 to 19 in ListView1.
                        ListView3.Items.AddRange(s.Deserialize(st).ToArray(GetType(ListViewItem)))
                    Case "avz"
                        ListView4.Items.AddRange(s.Deserialize(st).ToArray(GetType(ListViewItem)))
                    Case "inv"
                        ' Tab 4 files are read the same way; only the extension and target list
                        ' differ.
                        ListView5.Items.AddRange(s.Deserialize(st).ToArray(GetType(ListViewItem)))
                End Select

            Catch ex As Exception
                ' One generic message covers every failure: opening the file, deserializing, the
                ' ToArray conversion or adding the rows. If the failure happens inside AddRange,
                ' part of the rows may already be in the list.
                MessageBox.Show("A apărut o eroare în timp ce încercam să deschid fisierul!", "Eroare la deschidere", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Finally
                ' Runs on success and on failure. Close is called late-bound through the Object
                ' variable, and the Nothing check skips it when the FileStream was never created.
                If st IsNot Nothing Then st.Close()
            End Try

        End If

    End Sub


End Class
