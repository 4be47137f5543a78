' Handles the main form's menu commands for five document lists, with tabs 0 to 4 of TabControl1
' mapping to ListView1 to ListView5, and most handlers branch on the selected tab. Print and
' export first check that the current list is not empty and has a selected row, then open a modal
' dialog or write an HTML file. For invoices, the print dialog is chosen from two values in the
' private settings file (dimFacChit, bChitPagNou) and from columns 12 and 17 of the selected row.
' The statistics handlers collect the distinct last four characters of column 2 of ListView1 into
' ListBox1 and set the shared bGraphType flag before opening a statistics form. The forms are all
' used through their default instances, so state they keep survives between openings.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the distinct values that the statistics handlers gather from ListView1 before frmStat
    ''' opens; being Friend, code elsewhere in the assembly can reach it.
    ''' </summary>
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox

    ''' <summary>
    ''' Opens the print dialog for the selected document on the current tab; the dialog does its own
    ''' work, and this handler only validates and picks which form to show.
    ''' </summary>
    Private Sub TipăresteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TipăresteToolStripMenuItem.Click

        ' Tab index picks the list to check, so tab 0 is ListView1, tab 1 ListView2, and so on up
        ' to tab 4 and ListView5; any other index does nothing.
        Select Case TabControl1.SelectedIndex

            Case 0

                ' Emptiness is tested before selection so the user gets the more specific message;
                ' Exit Select leaves the whole tab Select, which ends the handler because nothing
                ' follows it.
                If ListView1.Items.Count = 0 Then
                    MsgBox("Lista cu facturi este goală!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Select
                End If

                If ListView1.SelectedItems.Count = 0 Then
                    MsgBox("Selectaţi o factură mai întâi!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Select
                End If

                ' A fresh AppSettings over the private config file is built on every click, so a
                ' changed print size or page option applies to the very next print.
                Dim setFac As New AppSettings(AppSettings.Config.PrivateFile)

                ' An empty dimFacChit is handled exactly like "1", so an unset size gives the same
                ' form choices as the first size.
                If setFac.GetSetting("dimFacChit") = "" Then
                    ' With bChitPagNou unset, only the VAT check on column 12 decides between the
                    ' two plain forms.
                    If setFac.GetSetting("bChitPagNou") = "" Then
                        ' Column 12 of the selected row goes to EsteOSinguraCotaTVA; a False
                        ' result opens frmTip and True opens frmTip1, and the same False/True
                        ' pairing holds in every branch below.
                        If GeneralProc.EsteOSinguraCotaTVA(ListView1.SelectedItems(0).SubItems.Item(12).Text) = False Then
                            frmTip.ShowDialog()
                        Else
                            frmTip1.ShowDialog()
                        End If
                    Else
                        ' The setting string is converted to Boolean by Visual Basic here, so it
                        ' must hold True, False or a number (non-zero counts as True) for the test
                        ' to work.
                        If setFac.GetSetting("bChitPagNou") Then
                            ' With bChitPagNou on, column 17 of the selected row splits the
                            ' choice: empty text keeps the plain pair frmTip/frmTip1, any text
                            ' switches to frmTipFC/frmTipFC1.
                            If ListView1.SelectedItems(0).SubItems.Item(17).Text = "" Then
                                If GeneralProc.EsteOSinguraCotaTVA(ListView1.SelectedItems(0).SubItems.Item(12).Text) = False Then
                                    frmTip.ShowDialog()
                                Else
                                    frmTip1.ShowDialog()
                                End If
                            Else
                                If GeneralProc.EsteOSinguraCotaTVA(ListView1.SelectedItems(0).SubItems.Item(12).Text) = False Then
                                    frmTipFC.ShowDialog()
                                Else
                                    frmTipFC1.ShowDialog()
                                End If
                            End If
                        Else
                            ' bChitPagNou set but false falls back to the same choice as when it
                            ' is unset.
                            If GeneralProc.EsteOSinguraCotaTVA(ListView1.SelectedItems(0).SubItems.Item(12).Text) = False Then
                                frmTip.ShowDialog()
                            Else
                                frmTip1.ShowDialog()
                            End If
                        End If
                    End If
                Else
                    ' Only "1", "2" and "3" are matched; any other stored value opens no dialog
                    ' and shows no message.
                    Select Case setFac.GetSetting("dimFacChit")
                        Case "1"
                            ' Case "1" repeats the empty-setting logic above; a change to one must
                            ' be made in the other and in TipăresteToolStripMenuItem1_Click.
                            If setFac.GetSetting("bChitPagNou") = "" Then
                                If GeneralProc.EsteOSinguraCotaTVA(ListView1.SelectedItems(0).SubItems.Item(12).Text) = False Then
                                    frmTip.ShowDialog()
                                Else
                                    frmTip1.ShowDialog()
                                End If
                            Else
                                If setFac.GetSetting("bChitPagNou") Then
                                    If ListView1.SelectedItems(0).SubItems.Item(17).Text = "" Then
                                        If GeneralProc.EsteOSinguraCotaTVA(ListView1.SelectedItems(0).SubItems.Item(12).Text) = False Then
                                            frmTip.ShowDialog()
                                        Else
                                            frmTip1.ShowDialog()
                                        End If
                                    Else
                                        If GeneralProc.EsteOSinguraCotaTVA(ListView1.SelectedItems(0).SubItems.Item(12).Text) = False Then
                                            frmTipFC.ShowDialog()
                                        Else
                                            frmTipFC1.ShowDialog()
                                        End If
                                    End If
                                Else
                                    If GeneralProc.EsteOSinguraCotaTVA(ListView1.SelectedItems(0).SubItems.Item(12).Text) = False Then
                                        frmTip.ShowDialog()
                                    Else
                                        frmTip1.ShowDialog()
                                    End If
                                End If
                            End If
                        ' The A5 and A7 sizes ignore bChitPagNou and column 17. They only choose
                        ' by the VAT check on the selected row.
                        Case "2"
                            If GeneralProc.EsteOSinguraCotaTVA(ListView1.SelectedItems(0).SubItems.Item(12).Text) = False Then
                                frmTipA5.ShowDialog()
                            Else
                                frmTipA5_1.ShowDialog()
                            End If
                        Case "3"
                            If GeneralProc.EsteOSinguraCotaTVA(ListView1.SelectedItems(0).SubItems.Item(12).Text) = False Then
                                frmTipA7.ShowDialog()
                            Else
                                frmTipA7_1.ShowDialog()
                            End If
                    End Select

                End If

            ' Proforma invoices choose their form by dimFacChit alone, with no VAT or column
            ' check, so the selected row's contents do not affect which form opens.
            Case 1

                If ListView2.Items.Count = 0 Then
                    MsgBox("Lista cu facturi proforme este goală!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Select
                End If

                If ListView2.SelectedItems.Count = 0 Then
                    MsgBox("Selectaţi o factură proformă mai întâi!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Select
                End If

                Dim setFac As New AppSettings(AppSettings.Config.PrivateFile)

                ' Empty dimFacChit again behaves like "1" and opens the A4 form; unmatched values
                ' open nothing.
                If setFac.GetSetting("dimFacChit") = "" Then
                    frmPrfTipA4.ShowDialog()
                Else
                    Select Case setFac.GetSetting("dimFacChit")
                        Case "1"
                            frmPrfTipA4.ShowDialog()
                        Case "2"
                            frmPrfTipA5.ShowDialog()
                        Case "3"
                            frmPrfTipA7.ShowDialog()
                    End Select

                End If

            ' Receipts have one print form regardless of settings; only the empty and selection
            ' checks run first.
            Case 2

                If ListView3.Items.Count = 0 Then
                    MsgBox("Lista cu chitante este goală!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Select
                End If

                If ListView3.SelectedItems.Count = 0 Then
                    MsgBox("Selectaţi o chitanta mai întâi!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Select
                End If

                frmChtTip.ShowDialog()
            ' Delivery notes follow the same size mapping as proformas: empty or "1" gives A4, "2"
            ' A5, "3" A7.
            Case 3
                If ListView4.Items.Count = 0 Then
                    MsgBox("Lista cu avize de însotire a mãrfii este goală!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Select
                End If

                If ListView4.SelectedItems.Count = 0 Then
                    MsgBox("Selectaţi un aviz de însotire a mãrfii mai întâi!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Select
                End If

                Dim setFac As New AppSettings(AppSettings.Config.PrivateFile)

                If setFac.GetSetting("dimFacChit") = "" Then
                    frmAvzTipA4.ShowDialog()
                Else
                    Select Case setFac.GetSetting("dimFacChit")
                        Case "1"
                            frmAvzTipA4.ShowDialog()
                        Case "2"
                            frmAvzTipA5.ShowDialog()
                        Case "3"
                            frmAvzTipA7.ShowDialog()
                    End Select

                End If

            ' Tab 4 uses English messages and always opens the single A4 invoice form.
            Case 4
                If ListView5.Items.Count = 0 Then
                    MsgBox("Invoices list is empty!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Select
                End If

                If ListView5.SelectedItems.Count = 0 Then
                    MsgBox("Select an invoice first!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Select
                End If

                frmInvTipA4.ShowDialog()

        End Select
    End Sub

    ''' <summary>
    ''' One handler serves seven menu items, so every export entry behaves the same: validate the
    ''' current tab, ask for a file, then call the matching HTML exporter.
    ''' </summary>
    Private Sub SalveazăCaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalveazăCaToolStripMenuItem.Click, ExportăFoaieToolStripMenuItem.Click, ExportăÎnFormatHTMLToolStripMenuItem.Click, ToolStripMenuItem48.Click, ToolStripMenuItem49.Click, ToolStripMenuItem50.Click, ToolStripMenuItem57.Click

        ' Validation uses Exit Sub, so a failed check returns before the save dialog is configured
        ' or shown; a tab index outside 0 to 4 skips validation and reaches the dialog.
        Select Case TabControl1.SelectedIndex

            Case 0

                If ListView1.Items.Count = 0 Then
                    MsgBox("Lista cu facturi este goală!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                End If

                If ListView1.SelectedItems.Count = 0 Then
                    MsgBox("Selectaţi o factură mai întâi!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                End If

            Case 1

                If ListView2.Items.Count = 0 Then
                    MsgBox("Lista cu facturi proforme este goală!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                End If

                If ListView2.SelectedItems.Count = 0 Then
                    MsgBox("Selectaţi o factură proformă mai întâi!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                End If

            Case 2

                If ListView3.Items.Count = 0 Then
                    MsgBox("Lista cu chitanţe este goală!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                End If

                If ListView3.SelectedItems.Count = 0 Then
                    MsgBox("Selectaţi o chitanţă mai întâi!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                End If

            Case 3

                If ListView4.Items.Count = 0 Then
                    MsgBox("Lista cu avize de însoţire a mărfii este goală!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                End If

                If ListView4.SelectedItems.Count = 0 Then
                    MsgBox("Selectaţi un aviz de însoţire a mărfii mai întâi!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                End If

            Case 4

                If ListView5.Items.Count = 0 Then
                    MsgBox("Invoices list is empty!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                End If

                If ListView5.SelectedItems.Count = 0 Then
                    MsgBox("Select an invoice first!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Sub
                End If

        End Select

        ' The shared SaveFileDialog1 is reset on each call so a file name or filter left by
        ' another use of the dialog does not carry over.
        SaveFileDialog1.FileName = "document"
        SaveFileDialog1.Title = "Exportă în Format HTML"
        SaveFileDialog1.InitialDirectory = Application.StartupPath
        SaveFileDialog1.Filter = "HTML - Document HTML|*.html"
        SaveFileDialog1.FilterIndex = 1
        ' RestoreDirectory makes the dialog put the process's current directory back after it
        ' closes, so later relative paths are unaffected by where the user browsed.
        SaveFileDialog1.RestoreDirectory = True

        Dim dlgResult As DialogResult
        dlgResult = SaveFileDialog1.ShowDialog()

        ' Cancel or closing the dialog leaves without writing anything and without a message.
        If dlgResult = DialogResult.OK Then

            Try

                ' The tab is read again after the modal dialog; each exporter gets the chosen path
                ' and the whole ListView of that tab.
                Select Case TabControl1.SelectedIndex
                    Case 0
                        ExportFile.ExportaFacHTML(SaveFileDialog1.FileName, ListView1)
                    Case 1
                        ExportFile.ExportaPrfHTML(SaveFileDialog1.FileName, ListView2)
                    Case 2
                        ExportFile.ExportaChtHTML(SaveFileDialog1.FileName, ListView3)
                    Case 3
                        ExportFile.ExportaAvzHTML(SaveFileDialog1.FileName, ListView4)
                    Case 4
                        ExportFile.ExportaInvHTML(SaveFileDialog1.FileName, ListView5)
                End Select

            Catch ex As Exception
                ' Any exception from an exporter is reduced to this one generic message; the
                ' exception's own text is not shown.
                MessageBox.Show("A apărut o eroare în timp ce încercam să export fişierul.", "Eroare la export", _
                                                        MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End Try

        End If

    End Sub

    Private Sub IesireToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IesireToolStripMenuItem.Click
        ' Closing the form raises its FormClosing and FormClosed events, so any handlers attached
        ' to them run before the form goes away.
        Me.Close()
    End Sub

    ''' <summary>
    ''' This is the same form choice as tab 0 in TipăresteToolStripMenuItem_Click, but without the
    ''' empty-list and selection checks. It needs a selected row, or SelectedItems(0) throws.
    ''' </summary>
    Private Sub TipăresteToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TipăresteToolStripMenuItem1.Click

        Dim setFac As New AppSettings(AppSettings.Config.PrivateFile)

        ' Any change to the invoice form choice in tab 0 of TipăresteToolStripMenuItem_Click has
        ' to be repeated in this copy to keep both menu entries consistent.
        If setFac.GetSetting("dimFacChit") = "" Then

            If setFac.GetSetting("bChitPagNou") = "" Then
                If GeneralProc.EsteOSinguraCotaTVA(ListView1.SelectedItems(0).SubItems.Item(12).Text) = False Then
                    frmTip.ShowDialog()
                Else
                    frmTip1.ShowDialog()
                End If
            Else
                If setFac.GetSetting("bChitPagNou") Then
                    If ListView1.SelectedItems(0).SubItems.Item(17).Text = "" Then
                        If GeneralProc.EsteOSinguraCotaTVA(ListView1.SelectedItems(0).SubItems.Item(12).Text) = False Then
                            frmTip.ShowDialog()
                        Else
                            frmTip1.ShowDialog()
                        End If
                    Else
                        If GeneralProc.EsteOSinguraCotaTVA(ListView1.SelectedItems(0).SubItems.Item(12).Text) = False Then
                            frmTipFC.ShowDialog()
                        Else
                            frmTipFC1.ShowDialog()
                        End If
                    End If
                Else
                    If GeneralProc.EsteOSinguraCotaTVA(ListView1.SelectedItems(0).SubItems.Item(12).Text) = False Then
                        frmTip.ShowDialog()
                    Else
                        frmTip1.ShowDialog()
                    End If
                End If
            End If

        Else

            ' As in the main print handler, values other than "1", "2" and "3" open no dialog.
            Select Case setFac.GetSetting("dimFacChit")
                Case "1"
                    If setFac.GetSetting("bChitPagNou") = "" Then
                        If GeneralProc.EsteOSinguraCotaTVA(ListView1.SelectedItems(0).SubItems.Item(12).Text) = False Then
                            frmTip.ShowDialog()
                        Else
                            frmTip1.ShowDialog()
                        End If
                    Else
                        If setFac.GetSetting("bChitPagNou") Then
                            If ListView1.SelectedItems(0).SubItems.Item(17).Text = "" Then
                                If GeneralProc.EsteOSinguraCotaTVA(ListView1.SelectedItems(0).SubItems.Item(12).Text) = False Then
                                    frmTip.ShowDialog()
                                Else
                                    frmTip1.ShowDialog()
                                End If
                            Else
                                If GeneralProc.EsteOSinguraCotaTVA(ListView1.SelectedItems(0).SubItems.Item(12).Text) = False Then
                                    frmTipFC.ShowDialog()
                                Else
                                    frmTipFC1.ShowDialog()
                                End If
                            End If
                        Else
                            If GeneralProc.EsteOSinguraCotaTVA(ListView1.SelectedItems(0).SubItems.Item(12).Text) = False Then
                                frmTip.ShowDialog()
                            Else
                                frmTip1.ShowDialog()
                            End If
                        End If
                    End If
                Case "2"
                    If GeneralProc.EsteOSinguraCotaTVA(ListView1.SelectedItems(0).SubItems.Item(12).Text) = False Then
                        frmTipA5.ShowDialog()
                    Else
                        frmTipA5_1.ShowDialog()
                    End If
                Case "3"
                    If GeneralProc.EsteOSinguraCotaTVA(ListView1.SelectedItems(0).SubItems.Item(12).Text) = False Then
                        frmTipA7.ShowDialog()
                    Else
                        frmTipA7_1.ShowDialog()
                    End If
            End Select

        End If

    End Sub

    ''' <summary>
    ''' Opens the statistics options dialog; OptiuniStatisticiToolStripMenuItem1_Click opens the
    ''' same form from a second menu entry.
    ''' </summary>
    Private Sub OptiuniStatisticiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptiuniStatisticiToolStripMenuItem.Click
        frmOptStat.ShowDialog()
    End Sub

    Private Sub CumpărătoriToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CumpărătoriToolStripMenuItem.Click
        frmCump.ShowDialog()
    End Sub

    Private Sub DelegatiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DelegatiToolStripMenuItem.Click
        frmDlg.ShowDialog()
    End Sub

    Private Sub ProduseserviciiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProduseserviciiToolStripMenuItem.Click
        frmProdServ.ShowDialog()
    End Sub

    Private Sub CompletatDeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompletatDeToolStripMenuItem.Click
        frmElab.ShowDialog()
    End Sub

    ''' <summary>
    ''' Clears every row of the current tab's list after a Yes answer; No leaves the list untouched,
    ''' and only the ListView items are removed here.
    ''' </summary>
    Private Sub StergeTotToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StergeTotToolStripMenuItem.Click

        Dim mResult As MsgBoxResult

        ' Only tabs 0 to 4 ask the question; any other index does nothing.
        Select Case TabControl1.SelectedIndex
            Case 0
                mResult = MsgBox("Sunteţi sigur că doriţi să stergeţi toate facturile din listă? Facturile din lista curentă se vor pierde!", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "invoiceXP")

                If mResult = MsgBoxResult.Yes Then
                    ListView1.Items.Clear()
                End If
            Case 1
                mResult = MsgBox("Sunteţi sigur că doriţi să stergeţi toate facturile proforme din listă? Facturile proforme din lista curentă se vor pierde!", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "invoiceXP")

                If mResult = MsgBoxResult.Yes Then
                    ListView2.Items.Clear()
                End If
            Case 2
                mResult = MsgBox("Sunteţi sigur că doriţi să stergeţi toate chitantele din listă? Chitantele din lista curentă se vor pierde!", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "invoiceXP")

                If mResult = MsgBoxResult.Yes Then
                    ListView3.Items.Clear()
                End If
            Case 3
                mResult = MsgBox("Sunteţi sigur că doriţi să stergeţi toate avizele de însoţire a mărfii din listă? Avizele de însoţire a mărfii din lista curentă se vor pierde!", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "invoiceXP")

                If mResult = MsgBoxResult.Yes Then
                    ListView4.Items.Clear()
                End If
            Case 4
                mResult = MsgBox("Are you sure you that you want to clear the invoices list? All the invoices in the list will be lost!", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "invoiceXP")

                If mResult = MsgBoxResult.Yes Then
                    ListView5.Items.Clear()
                End If
        End Select

    End Sub

    ''' <summary>
    ''' The duplicate search needs only a non-empty list, not a selected row; each tab opens its own
    ''' duplicate form.
    ''' </summary>
    Private Sub CautăUplicateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CautăUplicateToolStripMenuItem.Click

        Select Case TabControl1.SelectedIndex

            Case 0
                If ListView1.Items.Count = 0 Then
                    MsgBox("Lista este goală!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Select
                End If
                frmDupl.ShowDialog()
            Case 1
                If ListView2.Items.Count = 0 Then
                    MsgBox("Lista este goală!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Select
                End If
                frmPrfDupl.ShowDialog()
            Case 2
                If ListView3.Items.Count = 0 Then
                    MsgBox("Lista este goală!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Select
                End If
                frmChtDupl.ShowDialog()
            Case 3
                If ListView4.Items.Count = 0 Then
                    MsgBox("Lista este goală!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Select
                End If
                frmAvzDupl.ShowDialog()
            Case 4
                If ListView5.Items.Count = 0 Then
                    MsgBox("Invoices list is empty!", MsgBoxStyle.Exclamation, "invoiceXP")
                    Exit Select
                End If
                frmInvDupl.ShowDialog()
        End Select

    End Sub

    ''' <summary>
    ''' Builds the sorted set of distinct values from ListView1 column 2 and opens frmStat with
    ''' bGraphType True; PieToolStripMenuItem1_Click does the same with False.
    ''' </summary>
    Private Sub HistogramaToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HistogramaToolStripMenuItem1.Click

        If ListView1.Items.Count = 0 Then
            MsgBox("Lista este goală!", MsgBoxStyle.Exclamation, "invoiceXP")
            Exit Sub
        End If

        ' ListBox1 is cleared first so values from an earlier run or from another statistics
        ' handler do not mix in.
        ListBox1.Items.Clear()

        Dim intLoopIndex As Integer
        Dim LoopIndex As Integer
        Dim InList As String
        Dim item As String
        Dim InSavedList As Boolean = False


        ' Right takes the last four characters of the text; a shorter text is returned whole and
        ' an empty one gives "". The first row's value seeds the list so the inner loop always has
        ' something to compare against.
        InList = Microsoft.VisualBasic.Right(ListView1.Items.Item(0).SubItems.Item(2).Text, 4)
        ListBox1.Items.Add(InList)

        ' Row 0 is visited again, but its value already sits in ListBox1, so the match stops it
        ' from being added twice.
        For intLoopIndex = 0 To ListView1.Items.Count - 1
            InSavedList = False
            InList = Microsoft.VisualBasic.Right(ListView1.Items.Item(intLoopIndex).SubItems.Item(2).Text, 4)
            ' InSavedList ends True only when no stored entry equals the value: a match sets it
            ' False and leaves the loop. For values "01.02.2021", "03.04.2020", "05.06.2021" the
            ' list becomes "2021", "2020", and the third row matches "2021" and is skipped.
            For LoopIndex = 0 To ListBox1.Items.Count - 1
                item = ListBox1.Items.Item(LoopIndex).ToString
                If InList <> item Then
                    InSavedList = True
                Else
                    InSavedList = False
                    Exit For
                End If
            Next
            ' Add returns the new item's index; the ToString on it has no effect on the list.
            If InSavedList = True Then ListBox1.Items.Add(InList).ToString
        Next

        ' Sorting is switched on after filling, which orders the collected strings ascending as
        ' text, so "2020" comes before "2021".
        ListBox1.Sorted = True

        ' bGraphType is shared with the statistics forms; the histogram entries set it True and
        ' the pie entries set it False before the same frmStat opens.
        bGraphType = True
        frmStat.ShowDialog()


    End Sub

    ''' <summary>
    ''' Identical to HistogramaToolStripMenuItem1_Click except that bGraphType is set False.
    ''' </summary>
    Private Sub PieToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PieToolStripMenuItem1.Click

        If ListView1.Items.Count = 0 Then
            MsgBox("Lista este goală!", MsgBoxStyle.Exclamation, "invoiceXP")
            Exit Sub
        End If

        ListBox1.Items.Clear()

        Dim intLoopIndex As Integer
        Dim LoopIndex As Integer
        Dim InList As String
        Dim item As String
        Dim InSavedList As Boolean = False


        InList = Microsoft.VisualBasic.Right(ListView1.Items.Item(0).SubItems.Item(2).Text, 4)
        ListBox1.Items.Add(InList)

        For intLoopIndex = 0 To ListView1.Items.Count - 1
            InSavedList = False
            InList = Microsoft.VisualBasic.Right(ListView1.Items.Item(intLoopIndex).SubItems.Item(2).Text, 4)
            For LoopIndex = 0 To ListBox1.Items.Count - 1
                item = ListBox1.Items.Item(LoopIndex).ToString
                If InList <> item Then
                    InSavedList = True
                Else
                    InSavedList = False
                    Exit For
                End If
            Next
            If InSavedList = True Then ListBox1.Items.Add(InList).ToString
        Next

        ListBox1.Sorted = True

        bGraphType = False
        frmStat.ShowDialog()

    End Sub

    ''' <summary>
    ''' A second histogram entry with the same collection steps as
    ''' HistogramaToolStripMenuItem1_Click; a change to one loop should be made in all four copies.
    ''' </summary>
    Private Sub HistogramăToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HistogramăToolStripMenuItem.Click

        If ListView1.Items.Count = 0 Then
            MsgBox("Lista este goală!", MsgBoxStyle.Exclamation, "invoiceXP")
            Exit Sub
        End If

        ListBox1.Items.Clear()

        Dim intLoopIndex As Integer
        Dim LoopIndex As Integer
        Dim InList As String
        Dim item As String
        Dim InSavedList As Boolean = False


        InList = Microsoft.VisualBasic.Right(ListView1.Items.Item(0).SubItems.Item(2).Text, 4)
        ListBox1.Items.Add(InList)

        For intLoopIndex = 0 To ListView1.Items.Count - 1
            InSavedList = False
            InList = Microsoft.VisualBasic.Right(ListView1.Items.Item(intLoopIndex).SubItems.Item(2).Text, 4)
            For LoopIndex = 0 To ListBox1.Items.Count - 1
                item = ListBox1.Items.Item(LoopIndex).ToString
                If InList <> item Then
                    InSavedList = True
                Else
                    InSavedList = False
                    Exit For
                End If
            Next
            If InSavedList = True Then ListBox1.Items.Add(InList).ToString
        Next

        ListBox1.Sorted = True

        bGraphType = True
        frmStat.ShowDialog()

    End Sub

    ''' <summary>
    ''' A second pie entry, matching PieToolStripMenuItem1_Click step for step.
    ''' </summary>
    Private Sub PieToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PieToolStripMenuItem.Click

        If ListView1.Items.Count = 0 Then
            MsgBox("Lista este goală!", MsgBoxStyle.Exclamation, "invoiceXP")
            Exit Sub
        End If

        ListBox1.Items.Clear()

        Dim intLoopIndex As Integer
        Dim LoopIndex As Integer
        Dim InList As String
        Dim item As String
        Dim InSavedList As Boolean = False


        InList = Microsoft.VisualBasic.Right(ListView1.Items.Item(0).SubItems.Item(2).Text, 4)
        ListBox1.Items.Add(InList)

        For intLoopIndex = 0 To ListView1.Items.Count - 1
            InSavedList = False
            InList = Microsoft.VisualBasic.Right(ListView1.Items.Item(intLoopIndex).SubItems.Item(2).Text, 4)
            For LoopIndex = 0 To ListBox1.Items.Count - 1
                item = ListBox1.Items.Item(LoopIndex).ToString
                If InList <> item Then
                    InSavedList = True
                Else
                    InSavedList = False
                    Exit For
                End If
            Next
            If InSavedList = True Then ListBox1.Items.Add(InList).ToString
        Next

        ListBox1.Sorted = True

        bGraphType = False
        frmStat.ShowDialog()

    End Sub

    Private Sub OptiuniStatisticiToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptiuniStatisticiToolStripMenuItem1.Click
        frmOptStat.ShowDialog()
    End Sub

    ''' <summary>
    ''' Serves two menu items and opens frmStatValAnul with bGraphType True; unlike the handlers
    ''' above, it does not fill ListBox1 first.
    ''' </summary>
    Private Sub HistogramăToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HistogramăToolStripMenuItem1.Click, HistogramaToolStripMenuItem2.Click

        If ListView1.Items.Count = 0 Then
            MsgBox("Lista este goală!", MsgBoxStyle.Exclamation, "invoiceXP")
            Exit Sub
        End If

        bGraphType = True
        frmStatValAnul.ShowDialog()

    End Sub

    ''' <summary>
    ''' Serves two menu items and opens frmStatValAnul with bGraphType False, again without
    ''' collecting values into ListBox1.
    ''' </summary>
    Private Sub PieToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PieToolStripMenuItem3.Click, PieToolStripMenuItem2.Click

        If ListView1.Items.Count = 0 Then
            MsgBox("Lista este goală!", MsgBoxStyle.Exclamation, "invoiceXP")
            Exit Sub
        End If

        bGraphType = False
        frmStatValAnul.ShowDialog()

    End Sub

    ''' <summary>
    ''' Opens the accounts form modally; no list check is made.
    ''' </summary>
    Private Sub ConturiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConturiToolStripMenuItem.Click
        frmCont.ShowDialog()
    End Sub

    Private Sub FacturiEmiseToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FacturiEmiseToolStripMenuItem2.Click
        ' In a one-line If, statements joined by a colon all belong to the condition, so the
        ' message and Exit Sub run only when ListView1 is empty.
        If ListView1.Items.Count = 0 Then MsgBox("Lista este goală!", MsgBoxStyle.Exclamation, "invoiceXP") : Exit Sub
        frmRapFactEmiseSel.ShowDialog()
    End Sub

    Private Sub ProduseServiciiToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProduseServiciiToolStripMenuItem1.Click
        ' Same empty-list guard on ListView1 as the other report entries, then the products and
        ' services report dialog.
        If ListView1.Items.Count = 0 Then MsgBox("Lista este goală!", MsgBoxStyle.Exclamation, "invoiceXP") : Exit Sub
        frmRapSelPS.ShowDialog()
    End Sub

    Private Sub CumpărătoriToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CumpărătoriToolStripMenuItem1.Click
        ' Uses the same ListView1 emptiness guard, then opens the customer report selection form.
        If ListView1.Items.Count = 0 Then MsgBox("Lista este goală!", MsgBoxStyle.Exclamation, "invoiceXP") : Exit Sub
        frmRapSelCump.ShowDialog()
    End Sub

    Private Sub JudeteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles JudeteToolStripMenuItem.Click
        ' Same guard before the county report selection form; the check looks only at ListView1,
        ' whichever tab is showing.
        If ListView1.Items.Count = 0 Then MsgBox("Lista este goală!", MsgBoxStyle.Exclamation, "invoiceXP") : Exit Sub
        frmRapSelJud.ShowDialog()
    End Sub

    ''' <summary>
    ''' Only an empty ListView1 blocks this entry; it needs no selected row before
    ''' frmRefacturareMultipla opens.
    ''' </summary>
    Private Sub ToolStripMenuItem54_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem54.Click
        If ListView1.Items.Count = 0 Then MsgBox("Lista este goală!", MsgBoxStyle.Exclamation, "invoiceXP") : Exit Sub
        frmRefacturareMultipla.ShowDialog()
    End Sub

End Class
