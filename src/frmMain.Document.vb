' Handles the main form's document menu actions for five document lists, one per tab of
' TabControl1. In every handler, SelectedIndex 0 to 4 maps to ListView1 through ListView5. Export
' picks the format from the chosen file's extension: five extensions binary-serialize a fixed
' list's items, while CSV and XML go through ExportFile for the list on the active tab. Delete
' removes the first selected row after confirmation; for the receipt list it first blanks the
' matching fields on the invoice list. The third handler applies the same empty-list and selection
' checks, then opens a modal form chosen by tab, by the dimFacChit and bChitPagNou settings, and,
' for invoices, by fields of the selected row.
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private u As ListViewItemSorterClass
    ''' <summary>
    ''' The export handler resets this dialog's name, title, folder, filter and filter index on
    ''' every click, so no value carries over from an earlier export.
    ''' </summary>
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
#Region "Document ListView"
#Region "Document Menu -Edit"
    ''' <summary>
    ''' Both the save and export menu items run this handler.
    ''' </summary>
    Private Sub SalveazăToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalveazăToolStripMenuItem.Click, ExportăToolStripMenuItem.Click
        SaveFileDialog1.FileName = "document"
        SaveFileDialog1.Title = "Exportă"
        ' With RestoreDirectory set, the process's current directory returns to its earlier value
        ' after the dialog closes, while InitialDirectory keeps proposing the startup folder.
        SaveFileDialog1.InitialDirectory = Application.StartupPath
        SaveFileDialog1.Filter = "FAC - Listă facturi|*.fac|PRF - Listă facturi proforme|*.prf|CHT - Listă chitanţe|*.cht|AVZ - Listă avize de însoţire a mărfii|*.avz|INV - Invoices list|*.inv|CSV - Comma Separated Value|*.csv|XML - Foaie de calcul XML |*.xml"
        ' FilterIndex is 1-based and the filter pairs are listed in tab order, so the active tab
        ' preselects its own format; for example, tab 2 gives index 3, which is "CHT - Listă
        ' chitanţe". The CSV and XML entries, at indexes 6 and 7, are never preselected.
        SaveFileDialog1.FilterIndex = (TabControl1.SelectedIndex + 1)
        SaveFileDialog1.RestoreDirectory = True
        ' ListView1 is the default, so LWexport still holds a list if SelectedIndex falls outside
        ' 0 to 4.
        Dim LWexport As ListView = ListView1
        Select Case TabControl1.SelectedIndex
            Case 0 : LWexport = ListView1
            Case 1 : LWexport = ListView2
            Case 2 : LWexport = ListView3
            Case 3 : LWexport = ListView4
            Case 4 : LWexport = ListView5
        End Select
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Try
                ' Mid is 1-based, so starting at Length - 2 takes the last three characters:
                ' "document.fac" has length 12, and Mid(name, 10, 3) gives "fac". The match ignores
                ' letter case, and a name whose ending fits no case is not exported and a message is
                ' shown.
                Select Case LCase(Mid(SaveFileDialog1.FileName, SaveFileDialog1.FileName.Length - 2, 3))
                    ' Each binary case serializes the list named in its own code, not the one on
                    ' the active tab, so saving as ".fac" writes ListView1 even while another tab
                    ' is shown. FileMode.Create replaces an existing file of the same name, and
                    ' the ArrayList copies references to every item, whether or not it is
                    ' selected.
                    Case "fac"
                        ' Instantiate a new BinaryFormatter object. 
                        Dim bf As New BinaryFormatter()
                        ' Instantiate a new FileStream object. 
                        Dim afS As New FileStream(SaveFileDialog1.FileName, FileMode.Create)
                        ' Call the Serialize method and pass it the FileStream object and 
                        ' the List to serialize. 
                        bf.Serialize(afS, New ArrayList(ListView1.Items))
                        afS.Close()
                    ' Same steps as the ".fac" case, applied to ListView2.
                    Case "prf"
                        ' Instantiate a new BinaryFormatter object. 
                        Dim bf As New BinaryFormatter()
                        ' Instantiate a new FileStream object. 
                        Dim afS As New FileStream(SaveFileDialog1.FileName, FileMode.Create)
                        ' Call the Serialize method and pass it the FileStream object and 
                        ' the List to serialize. 
                        bf.Serialize(afS, New ArrayList(ListView2.Items))
                        afS.Close()
                    ' Same steps, applied to ListView3.
                    Case "cht"
                        ' Instantiate a new BinaryFormatter object. 
                        Dim bf As New BinaryFormatter()
                        ' Instantiate a new FileStream object. 
                        Dim afS As New FileStream(SaveFileDialog1.FileName, FileMode.Create)
                        ' Call the Serialize method and pass it the FileStream object and 
                        ' the List to serialize. 
                        bf.Serialize(afS, New ArrayList(ListView3.Items))
                        afS.Close()
                    ' Same steps, applied to ListView4.
                    Case "avz"
                        ' Instantiate a new BinaryFormatter object. 
                        Dim bf As New BinaryFormatter()
                        ' Instantiate a new FileStream object. 
                        Dim afS As New FileStream(SaveFileDialog1.FileName, FileMode.Create)
                        ' Call the Serialize method and pass it the FileStream object and 
                        ' the List to serialize. 
                        bf.Serialize(afS, New ArrayList(ListView4.Items))
                        afS.Close()
                    ' Same steps, applied to ListView5.
                    Case "inv"
                        ' Instantiate a new BinaryFormatter object. 
                        Dim bf As New BinaryFormatter()
                        ' Instantiate a new FileStream object. 
                        Dim afS As New FileStream(SaveFileDialog1.FileName, FileMode.Create)
                        ' Call the Serialize method and pass it the FileStream object and 
                        ' the List to serialize. 
                        bf.Serialize(afS, New ArrayList(ListView5.Items))
                        afS.Close()
                    ' CSV and XML take LWexport, so these two formats follow the active tab rather
                    ' than the extension.
                    Case "csv"
                        ExportFile.ListviewToCSV(LWexport, SaveFileDialog1.FileName, True)
                    Case "xml"
                        ExportFile.ExportXML(SaveFileDialog1.FileName, LWexport)
                    Case Else
                        MessageBox.Show("Fişierul nu a fost exportat: extensia numelui nu este cunoscută.", "Eroare la salvare", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                End Select
            Catch ex As Exception
                MessageBox.Show("A apărut o eroare în timp ce încercam să export fişierul.", "Eroare la salvare", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Every case follows the same order: an empty-list check, then a selection check, each exiting
    ''' the Select after its message, then a Yes/No confirmation. Only SelectedItems(0) is acted on,
    ''' even if more rows are selected.
    ''' </summary>
    Private Sub StergeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StergeToolStripMenuItem.Click
        Select Case TabControl1.SelectedIndex
            Case 0
                If ListView1.Items.Count = 0 Then MsgBox("Lista cu facturi este goală!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "invoiceXP") : Exit Select
                If ListView1.SelectedItems.Count = 0 Then MsgBox("Selectaţi o factură mai întâi!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "invoiceXP") : Exit Select
                Dim msgRez As MsgBoxResult
                ' The prompt reads ListView1 subitems 1 and 2, so an invoice row needs at least
                ' three subitems. The other tabs read different subitem positions for their own
                ' prompts.
                msgRez = MsgBox("Sunteţi sigur că doriţi să stergeţi factura numărul " & ListView1.SelectedItems(0).Text & " seria " & ListView1.SelectedItems(0).SubItems(1).Text & " din data " & ListView1.SelectedItems(0).SubItems(2).Text & " ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton1, "Şterge")
                If msgRez = MsgBoxResult.Yes Then
                    ListView1.Items.Remove(ListView1.SelectedItems(0))
                End If
            Case 1
                If ListView2.Items.Count = 0 Then MsgBox("Lista cu facturi proforme este goală!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "invoiceXP") : Exit Select
                If ListView2.SelectedItems.Count = 0 Then MsgBox("Selectaţi o factură proformă mai întâi!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "invoiceXP") : Exit Select
                Dim msgRez As MsgBoxResult
                ' On this tab, subitem 1 is shown in the date position of the prompt.
                msgRez = MsgBox("Sunteţi sigur că doriţi să stergeţi factura proformă numărul " & ListView2.SelectedItems(0).Text & " din data " & ListView2.SelectedItems(0).SubItems(1).Text & " ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton1, "Şterge")
                If msgRez = MsgBoxResult.Yes Then
                    ListView2.Items.Remove(ListView2.SelectedItems(0))
                End If
            Case 2
                If ListView3.Items.Count = 0 Then MsgBox("Lista cu chitante este goală!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "invoiceXP") : Exit Select
                If ListView3.SelectedItems.Count = 0 Then MsgBox("Selectaţi o chitanta mai întâi!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "invoiceXP") : Exit Select
                Dim msgrez As MsgBoxResult
                ' Subitem 2 of the receipt row is the value that the loop below compares with the
                ' invoice rows.
                msgrez = MsgBox("Sunteţi sigur că doriţi să stergeţi chitanta numărul " & ListView3.SelectedItems(0).Text & " din data " & ListView3.SelectedItems(0).SubItems(2).Text & " ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton1, "Şterge")
                If msgrez = MsgBoxResult.Yes Then
                    Dim lvICN As Integer
                    ' This scan must run before the receipt row is removed, because it reads
                    ' ListView3.SelectedItems(0), which would point to another row or be missing
                    ' after removal.
                    For lvICN = 0 To ListView1.Items.Count - 1
                        ' An invoice row matches when its subitem 17 equals the receipt's text and
                        ' its subitem 19 equals the receipt's subitem 2. For example, receipt "12"
                        ' with subitem 2 "01.02" matches an invoice row whose subitems 17 and 19
                        ' hold "12" and "01.02". Because And does not short-circuit, both
                        ' comparisons run, so every invoice row must have at least twenty
                        ' subitems.
                        If ListView3.SelectedItems(0).Text = ListView1.Items(lvICN).SubItems(17).Text And ListView3.SelectedItems(0).SubItems(2).Text = ListView1.Items(lvICN).SubItems(19).Text Then
                            ' Blanking subitems 17 to 19 empties subitem 17, which makes the form
                            ' handler below take its empty-subitem-17 branch for this invoice.
                            ListView1.Items(lvICN).SubItems(17).Text = ""
                            ListView1.Items(lvICN).SubItems(18).Text = ""
                            ListView1.Items(lvICN).SubItems(19).Text = ""
                            ' Only the first matching invoice row is cleared; any later duplicate
                            ' match keeps its values.
                            Exit For
                        End If
                    Next
                    ' The receipt row is removed only after the invoice list has been updated.
                    ListView3.Items.Remove(ListView3.SelectedItems(0))
                End If
            Case 3
                If ListView4.Items.Count = 0 Then MsgBox("Lista cu avize de însoţire a mărfii este goală!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "invoiceXP") : Exit Select
                If ListView4.SelectedItems.Count = 0 Then MsgBox("Selectaţi un aviz de însoţire a mărfii mai întâi!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "invoiceXP") : Exit Select
                Dim msgRez As MsgBoxResult
                msgRez = MsgBox("Sunteţi sigur că doriţi să stergeţi avizul de însoţire a mărfii numărul " & ListView4.SelectedItems(0).Text & " seria " & ListView4.SelectedItems(0).SubItems(1).Text & " din data " & ListView4.SelectedItems(0).SubItems(2).Text & " ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton1, "Şterge")
                If msgRez = MsgBoxResult.Yes Then
                    ListView4.Items.Remove(ListView4.SelectedItems(0))
                End If
            Case 4
                If ListView5.Items.Count = 0 Then MsgBox("Invoices list is empty!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "invoiceXP") : Exit Select
                If ListView5.SelectedItems.Count = 0 Then MsgBox("Select an invoice first!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "invoiceXP") : Exit Select
                Dim msgRez As MsgBoxResult
                msgRez = MsgBox("Are you sure you want to delete the invoice no " & ListView5.SelectedItems(0).Text & " from " & ListView5.SelectedItems(0).SubItems(1).Text & " ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton1, "Şterge")
                If msgRez = MsgBoxResult.Yes Then
                    ListView5.Items.Remove(ListView5.SelectedItems(0))
                End If
        End Select
    End Sub
#End Region
#Region "Document Menu -Tools"
    ''' <summary>
    ''' The form opens modally, so the main form waits until it closes.
    ''' </summary>
    Private Sub DateIdentificareFurnizorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateIdentificareFurnizorToolStripMenuItem.Click
        frmDate.ShowDialog()
    End Sub
#End Region
    ''' <summary>
    ''' Five toolbar and menu events share this handler. It uses the same empty-list and selection
    ''' guards as the delete handler, with the same messages.
    ''' </summary>
    Private Sub ToolStripButton11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton11.Click, ToolStripMenuItem29.Click, ToolStripMenuItem34.Click, ToolStripMenuItem41.Click, ToolStripMenuItem59.Click
        Select Case TabControl1.SelectedIndex
            Case 0
                If ListView1.Items.Count = 0 Then MsgBox("Lista cu facturi este goală!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "invoiceXP") : Exit Select
                If ListView1.SelectedItems.Count = 0 Then MsgBox("Selectaţi o factură mai întâi!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "invoiceXP") : Exit Select
                ' A new AppSettings is built on each click, so setting changes take effect without
                ' restarting.
                Dim pSets As New AppSettings(AppSettings.Config.PrivateFile)
                ' An empty dimFacChit is handled exactly like "1" below. Any value other than "",
                ' "1", "2" or "3" opens no form.
                If pSets.GetSetting("dimFacChit") = "" Then
                    If pSets.GetSetting("bChitPagNou") = "" Then
                        ' EsteOSinguraCotaTVA receives subitem 12 of the selected invoice: False
                        ' opens frmTip, True opens frmTip1. Each frmTipFC, A5 and A7 choice below
                        ' follows the same rule with its own pair of forms.
                        If EsteOSinguraCotaTVA(ListView1.SelectedItems(0).SubItems(12).Text) = False Then frmTip.ShowDialog() Else frmTip1.ShowDialog()
                    ElseIf pSets.GetSetting("bChitPagNou") Then
                        ' An empty subitem 17, which includes a row cleared when its receipt was
                        ' deleted, falls back to the frmTip pair. A filled subitem 17 opens the
                        ' frmTipFC pair instead.
                        If ListView1.SelectedItems(0).SubItems(17).Text = "" Then
                            If EsteOSinguraCotaTVA(ListView1.SelectedItems(0).SubItems(12).Text) = False Then frmTip.ShowDialog() Else frmTip1.ShowDialog()
                        Else
                            If EsteOSinguraCotaTVA(ListView1.SelectedItems(0).SubItems(12).Text) = False Then frmTipFC.ShowDialog() Else frmTipFC1.ShowDialog()
                        End If
                    Else
                        If EsteOSinguraCotaTVA(ListView1.SelectedItems(0).SubItems(12).Text) = False Then frmTip.ShowDialog() Else frmTip1.ShowDialog()
                    End If
                Else
                    ' This branch repeats the empty-setting logic for "1" and adds two other form
                    ' pairs for "2" and "3", neither of which checks bChitPagNou or subitem 17.
                    Select Case pSets.GetSetting("dimFacChit")
                        Case "1"
                            If pSets.GetSetting("bChitPagNou") = "" Then
                                If EsteOSinguraCotaTVA(ListView1.SelectedItems(0).SubItems(12).Text) = False Then frmTip.ShowDialog() Else frmTip1.ShowDialog()
                            ElseIf pSets.GetSetting("bChitPagNou") Then
                                If ListView1.SelectedItems(0).SubItems(17).Text = "" Then
                                    If EsteOSinguraCotaTVA(ListView1.SelectedItems(0).SubItems(12).Text) = False Then frmTip.ShowDialog() Else frmTip1.ShowDialog()
                                Else
                                    If EsteOSinguraCotaTVA(ListView1.SelectedItems(0).SubItems(12).Text) = False Then frmTipFC.ShowDialog() Else frmTipFC1.ShowDialog()
                                End If
                            Else
                                If EsteOSinguraCotaTVA(ListView1.SelectedItems(0).SubItems(12).Text) = False Then frmTip.ShowDialog() Else frmTip1.ShowDialog()
                            End If
                        Case "2"
                            ' Even when bChitPagNou is set, a filled subitem 17 does not switch to
                            ' the frmTipFC forms here.
                            If EsteOSinguraCotaTVA(ListView1.SelectedItems(0).SubItems(12).Text) = False Then frmTipA5.ShowDialog() Else frmTipA5_1.ShowDialog()
                        Case "3"
                            If EsteOSinguraCotaTVA(ListView1.SelectedItems(0).SubItems(12).Text) = False Then frmTipA7.ShowDialog() Else frmTipA7_1.ShowDialog()
                    End Select
                End If
            Case 1
                If ListView2.Items.Count = 0 Then MsgBox("Lista cu facturi proforme este goală!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "invoiceXP") : Exit Select
                If ListView2.SelectedItems.Count = 0 Then MsgBox("Selectaţi o factură proformă mai întâi!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "invoiceXP") : Exit Select
                Dim pSets As New AppSettings(AppSettings.Config.PrivateFile)
                ' The second tab ignores row fields and bChitPagNou: only dimFacChit selects among
                ' three forms, with "" treated as "1".
                If pSets.GetSetting("dimFacChit") = "" Then
                    frmPrfTipA4.ShowDialog()
                Else
                    Select Case pSets.GetSetting("dimFacChit")
                        Case "1" : frmPrfTipA4.ShowDialog()
                        Case "2" : frmPrfTipA5.ShowDialog()
                        Case "3" : frmPrfTipA7.ShowDialog()
                    End Select
                End If

            Case 2
                If ListView3.Items.Count = 0 Then MsgBox("Lista cu chitante este goală!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "invoiceXP") : Exit Select
                If ListView3.SelectedItems.Count = 0 Then MsgBox("Selectaţi o chitanta mai întâi!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "invoiceXP") : Exit Select
                ' The third tab opens one form without reading any setting.
                frmChtTip.ShowDialog()
            Case 3
                If ListView4.Items.Count = 0 Then MsgBox("Lista cu avize de însotire a mãrfii este goală!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "invoiceXP") : Exit Select
                If ListView4.SelectedItems.Count = 0 Then MsgBox("Selectaţi un aviz de însotire a mãrfii mai întâi!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "invoiceXP") : Exit Select
                ' The fourth tab uses the same dimFacChit mapping as the second tab, with its own
                ' three forms.
                Dim pSets As New AppSettings(AppSettings.Config.PrivateFile)
                If pSets.GetSetting("dimFacChit") = "" Then
                    frmAvzTipA4.ShowDialog()
                Else
                    Select Case pSets.GetSetting("dimFacChit")
                        Case "1" : frmAvzTipA4.ShowDialog()
                        Case "2" : frmAvzTipA5.ShowDialog()
                        Case "3" : frmAvzTipA7.ShowDialog()
                    End Select
                End If
            Case 4
                If ListView5.Items.Count = 0 Then MsgBox("Invoices list is empty!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "invoiceXP") : Exit Select
                If ListView5.SelectedItems.Count = 0 Then MsgBox("Select an invoice first!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "invoiceXP") : Exit Select
                ' The fifth tab always opens frmInvTipA4, whatever the settings are.
                frmInvTipA4.ShowDialog()
        End Select
    End Sub
#End Region
End Class
