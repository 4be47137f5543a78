' Renders an invoice list as a paged table for preview and printing, and drives the preview's page
' navigation and zoom. On load the form takes one of three ListViews from frmRapFactEmise, chosen
' by that form's selected tab. PrintPage reads that list row by row into a grid of 30 slots per
' page, and the slot after the last item holds the totals of columns six and seven. PrintPage
' keeps pageCount and pageTotal between its calls and resets both after the final page, while
' nNrOfPages keeps the computed page count for the navigation buttons. Load must run before any
' page is drawn, because lstLista is set only there.
Imports System.Drawing.Printing
Public Class frmRapFactEmiseTip
    Inherits System.Windows.Forms.Form

#Region " Printing "
    ''' <summary>
    ''' Zero-based index of the page PrintPage is drawing; it advances after each full page and
    ''' returns to 0 once the last page is done.
    ''' </summary>
    Private pageCount As Integer = 0
    ''' <summary>
    ''' Page count for the current rendering; 0 means not yet computed, so PrintPage computes it on
    ''' its next call.
    ''' </summary>
    Private pageTotal As Integer = 0
    ''' <summary>
    ''' Zero-based page shown in the preview; the status bar shows it plus one.
    ''' </summary>
    Private DisplayPage As Integer = 0
    ''' <summary>
    ''' Page count kept for the navigation buttons; unlike pageTotal it is not reset after the last
    ''' page, and it stays 0 until PrintPage has run once.
    ''' </summary>
    Private nNrOfPages As Integer

    ''' <summary>
    ''' Highest zero-based slot index per page; PrintPage sets it to 29, so each page has 30 slots
    ''' (0 to 29).
    ''' </summary>
    Private linesPerPage As Integer

    ''' <summary>
    ''' ListView whose rows are printed; Load sets it from the tab selected on frmRapFactEmise.
    ''' </summary>
    Private lstLista As System.Windows.Forms.ListView
#Region "Toolbar"
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ' Only whole-document printing is offered: collation, page ranges, selection and
        ' print-to-file are turned off before the dialog opens.
        PrintDialog1.PrinterSettings.Collate = False
        PrintDialog1.AllowPrintToFile = False
        PrintDialog1.AllowSelection = False
        PrintDialog1.AllowSomePages = False
        PrintDialog1.Document = PrintDocument1
        If PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            PrintDocument1.PrinterSettings = Me.PrintDialog1.PrinterSettings
            ' StandardPrintController prints without the progress dialog that the default
            ' controller shows.
            PrintDocument1.PrintController = New Printing.StandardPrintController
            PrintDocument1.Print()
        End If
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ' Returns the preview to its first page and resets the tracked page to match.
        PrintPreviewControl1.StartPage = 0
        DisplayPage = 0
        ToolStripStatusLabel1.Text = "Pagina curentă: 1"
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        ' Stays on page 0 rather than going below it.
        If DisplayPage <> 0 Then
            DisplayPage = DisplayPage - 1
            PrintPreviewControl1.StartPage = DisplayPage
            ToolStripStatusLabel1.Text = "Pagina curentă: " & CStr(DisplayPage + 1)
        End If
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        ' The upper bound comes from nNrOfPages, so while that is still 0 the button does nothing.
        If DisplayPage < nNrOfPages - 1 Then
            DisplayPage = DisplayPage + 1
            PrintPreviewControl1.StartPage = DisplayPage
            ToolStripStatusLabel1.Text = "Pagina curentă: " & CStr(DisplayPage + 1)
        End If
    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        ' Without a computed page count there is no last page to go to; otherwise, for example, 3
        ' pages give StartPage 2.
        If nNrOfPages = 0 Then Exit Sub
        PrintPreviewControl1.StartPage = nNrOfPages - 1
        DisplayPage = nNrOfPages - 1
        ToolStripStatusLabel1.Text = "Pagina curentă: " & CStr(DisplayPage + 1)
    End Sub
#End Region

#Region "Zoom"
    Private Sub LătimeaPaginiiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LătimeaPaginiiToolStripMenuItem.Click
        ' AutoZoom lets the preview control fit the page to its own size.
        PrintPreviewControl1.AutoZoom = True
        ToolStripStatusLabel3.Text = "Zoom: Auto"
    End Sub

    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        ' Zoom is a scale factor: 4 is 400%, 1 is 100% and 0.25 is 25%.
        PrintPreviewControl1.Zoom = 4
        ToolStripStatusLabel3.Text = "Zoom: 400%"
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        PrintPreviewControl1.Zoom = 2
        ToolStripStatusLabel3.Text = "Zoom: 200%"
    End Sub

    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        PrintPreviewControl1.Zoom = 1
        ToolStripStatusLabel3.Text = "Zoom: 100%"
    End Sub

    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        PrintPreviewControl1.Zoom = 0.5
        ToolStripStatusLabel3.Text = "Zoom: 50%"
    End Sub

    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click
        PrintPreviewControl1.Zoom = 0.25
        ToolStripStatusLabel3.Text = "Zoom: 25%"
    End Sub
#End Region

    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        ' Opens the help file named by HelpProvider1's namespace.
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace)
    End Sub

    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        Me.Close()
    End Sub

    Private Sub frmRapFactEmiseTip_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub
#End Region

#Region "Load/Resize"
    Private Sub frmRapFactEmiseTip_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Picks the list that matches the tab open on frmRapFactEmise; for an index outside 0 to
        ' 2, lstLista stays Nothing.
        Select Case frmRapFactEmise.TabControl1.SelectedIndex
            Case 0
                lstLista = frmRapFactEmise.ListView1
            Case 1
                lstLista = frmRapFactEmise.ListView2
            Case 2
                lstLista = frmRapFactEmise.ListView3
        End Select

        PrintPreviewControl1.Zoom = 1
        ToolStripStatusLabel3.Text = "Zoom: 100%"
        ToolStripStatusLabel1.Text = "Pagina curentă: 1"
        ' Names the document after the item count split into 29-item pages and rounded up; for
        ' example, 58 items give "2" and 59 give "3".
        PrintDocument1.DocumentName = CStr(CInt(Math.Ceiling(lstLista.Items.Count / 29)))

    End Sub

    ''' <summary>
    ''' Each status label gets 205/640 of the form width; for example, a width of 800 gives 256
    ''' (256.25 rounded), so the three labels fill about 96% of it.
    ''' </summary>
    Private Sub frmRapFactEmiseTip_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        'Resize StatusBar Labels 
        ToolStripStatusLabel1.Width = CInt((Me.Width * 205) / 640)
        ToolStripStatusLabel2.Width = CInt((Me.Width * 205) / 640)
        ToolStripStatusLabel3.Width = CInt((Me.Width * 205) / 640)
    End Sub
#End Region

#Region "Tipărire"
    ''' <summary>
    ''' Draws one page per call: title, footer, column header and a 30-row grid, then fills the rows
    ''' from lstLista starting at item pageCount*30, and sets HasMorePages to ask for the next call.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim leftMargin As Single = 35
        Dim topMargin As Single = 35
        Dim line As String = ""

        Dim i As Integer
        Dim lineY As Integer

        ' Slot 0 is filled before the loop, so counting starts at slot 1.
        Dim lineCount As Integer = 1

        Dim fontTitle As New Font("Arial", 14, FontStyle.Bold, GraphicsUnit.Point)
        Dim fontSubTitle As New Font("Arial", 11, FontStyle.Bold, GraphicsUnit.Point)
        Dim fontMediu As New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Point)
        Dim fontMic As New Font("Arial", 9, FontStyle.Regular, GraphicsUnit.Point)
        Dim fontMicMil As New Font("Arial", 9, FontStyle.Bold, GraphicsUnit.Point)

        ' Computed only on the first page of a rendering, because pageTotal is reset to 0 after
        ' the last page.
        If pageTotal = 0 Then
            linesPerPage = 29

            ' One extra slot is reserved for the totals row: 59 items need 60 slots and give 2
            ' pages, while 60 items give ceil(61/30) = 3 pages, and the third page holds only the
            ' totals.
            pageTotal = CInt(Math.Ceiling((lstLista.Items.Count + 1) / (linesPerPage + 1)))
            nNrOfPages = pageTotal
            ToolStripStatusLabel2.Text = "Număr de pagini: " & CStr(pageTotal)
        End If

        ' Title band across the full 750-wide table.
        Dim rect As New RectangleF(leftMargin, topMargin, 750, 20)
        Dim strFormat As New StringFormat(StringFormatFlags.NoClip)
        Dim aSettings As New AppSettings(AppSettings.Config.PrivateFile)

        'Draw Title
        strFormat.Alignment = StringAlignment.Center
        ' HotkeyPrefix None prints an ampersand in the caption as-is instead of hiding it.
        strFormat.HotkeyPrefix = Drawing.Text.HotkeyPrefix.None
        e.Graphics.DrawString(frmRapFactEmise.Text, fontSubTitle, Brushes.Black, rect, strFormat)

        'Draw Page number
        strFormat = New StringFormat(StringFormatFlags.NoClip)
        strFormat.Alignment = StringAlignment.Far
        ' Footer row at topMargin+980, below the last grid row, which ends at topMargin+965.
        rect = New RectangleF(leftMargin + 550, topMargin + 980, 200, 20)
        ' Page numbers are shown one-based from pageCount.
        e.Graphics.DrawString("Pagina " & CStr(pageCount + 1) & " din " & CStr(pageTotal), fontMic, Brushes.Black, rect, strFormat)

        'Draw Copyright
        strFormat = New StringFormat(StringFormatFlags.NoClip)
        strFormat.Alignment = StringAlignment.Near
        rect = New RectangleF(leftMargin, topMargin + 980, 200, 20)
        e.Graphics.DrawString("Tipărit cu " & "invoiceXP", fontMic, Brushes.Black, rect, strFormat)

        ' This centered format is reused for the header texts and for every cell value below.
        strFormat = New StringFormat(StringFormatFlags.NoClip)
        strFormat.Alignment = StringAlignment.Center

        'Draw Rectangle
        rect = New RectangleF(leftMargin, topMargin + 20, 750, 45)
        ' Gray header band, 45 high, directly above the data grid at topMargin+65.
        e.Graphics.FillRectangle(Brushes.LightGray, Rectangle.Truncate(rect))
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rect))

        ' Column bounds as (x offset, width): 0/50, 50/70, 120/70, 190/70, 260/190, 450/100,
        ' 550/100, 650/100, adding up to 750; the grid and the cell texts reuse these same bounds.
        rect = New RectangleF(leftMargin, topMargin + 20, 50, 45)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rect))
        ' Header text sits 5 below the top of its box.
        rect = New RectangleF(leftMargin, topMargin + 25, 50, 40)
        e.Graphics.DrawString("Nr. crt.", fontMediu, Brushes.Black, rect, strFormat)


        rect = New RectangleF(leftMargin + 50, topMargin + 20, 70, 45)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rect))
        rect = New RectangleF(leftMargin + 50, topMargin + 25, 70, 40)
        e.Graphics.DrawString("Nr. factură", fontMediu, Brushes.Black, rect, strFormat)

        rect = New RectangleF(leftMargin + 120, topMargin + 20, 70, 45)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rect))
        rect = New RectangleF(leftMargin + 120, topMargin + 25, 70, 40)
        e.Graphics.DrawString("Serie factură", fontMediu, Brushes.Black, rect, strFormat)

        rect = New RectangleF(leftMargin + 190, topMargin + 20, 70, 45)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rect))
        rect = New RectangleF(leftMargin + 190, topMargin + 25, 70, 40)
        e.Graphics.DrawString("Dată factură", fontMediu, Brushes.Black, rect, strFormat)

        rect = New RectangleF(leftMargin + 260, topMargin + 20, 190, 45)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rect))
        rect = New RectangleF(leftMargin + 260, topMargin + 25, 190, 40)
        e.Graphics.DrawString("Denumire cumpărător", fontMediu, Brushes.Black, rect, strFormat)

        rect = New RectangleF(leftMargin + 450, topMargin + 20, 100, 45)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rect))
        rect = New RectangleF(leftMargin + 450, topMargin + 25, 100, 40)
        e.Graphics.DrawString("CIF/CNP", fontMediu, Brushes.Black, rect, strFormat)

        rect = New RectangleF(leftMargin + 550, topMargin + 20, 100, 45)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rect))
        rect = New RectangleF(leftMargin + 550, topMargin + 25, 100, 40)
        e.Graphics.DrawString("Valoare totală", fontMediu, Brushes.Black, rect, strFormat)

        rect = New RectangleF(leftMargin + 650, topMargin + 20, 100, 45)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rect))
        rect = New RectangleF(leftMargin + 650, topMargin + 25, 100, 40)
        e.Graphics.DrawString("Valoare T.V.A.", fontMediu, Brushes.Black, rect, strFormat)

        ' Draws 30 empty rows (i = 0 to 29), each 30 high, from topMargin+65 on every page,
        ' whether or not they receive data.
        For i = 0 To linesPerPage
            lineY = CInt(topMargin + (i * 30) + 65)
            rect = New RectangleF(leftMargin, lineY, 750, 30)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rect))

            rect = New RectangleF(leftMargin, lineY, 50, 30)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rect))

            rect = New RectangleF(leftMargin + 50, lineY, 70, 30)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rect))

            rect = New RectangleF(leftMargin + 120, lineY, 70, 30)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rect))

            rect = New RectangleF(leftMargin + 190, lineY, 70, 30)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rect))

            rect = New RectangleF(leftMargin + 260, lineY, 190, 30)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rect))

            rect = New RectangleF(leftMargin + 450, lineY, 100, 30)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rect))

            rect = New RectangleF(leftMargin + 550, lineY, 100, 30)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rect))

            rect = New RectangleF(leftMargin + 650, lineY, 100, 30)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rect))
        Next

        'Draw datas
        If pageCount * (linesPerPage + 1) + lineCount = lstLista.Items.Count + 1 Then

            ' This branch runs when the page starts right after the last item; lineCount is still
            ' 1 here, so the test reduces to pageCount*30 = item count. For example, 60 items
            ' reach it on page 2 (2*30+1 = 61), and an empty list reaches it on page 0, so the
            ' totals go in the first slot.
            Dim j As Integer
            Dim TotalRon As Double = 0
            Dim TotalTVA As Double = 0
            ' The totals sum columns 6 and 7 of all items, not just this page's; CDbl throws if a
            ' cell is not numeric text.
            For j = 0 To lstLista.Items.Count - 1
                TotalRon += CDbl(lstLista.Items(j).SubItems(6).Text)
                TotalTVA += CDbl(lstLista.Items(j).SubItems(7).Text)
            Next
            lineY = CInt(topMargin + 65)
            rect = New RectangleF(leftMargin + 550, lineY, 100, 30)
            ' GeneralProc.sZecimale is used as the number format string for both totals.
            e.Graphics.DrawString("TOTAL:" & vbCrLf & TotalRon.ToString(GeneralProc.sZecimale), fontMicMil, Brushes.Black, rect, strFormat)
            rect = New RectangleF(leftMargin + 650, lineY, 100, 30)
            e.Graphics.DrawString("TOTAL T.V.A.:" & vbCrLf & TotalTVA.ToString(GeneralProc.sZecimale), fontMicMil, Brushes.Black, rect, strFormat)

            ' Resetting lets a later rendering start again at page 1 with a freshly computed
            ' pageTotal.
            pageCount = 0
            pageTotal = 0
            lineCount = 1
            e.HasMorePages = False
        Else
            ' Otherwise slot 0 gets item pageCount*30, and the loop below fills slots 1 to 29 with
            ' the items after it.
            lineY = CInt(topMargin + 65)
            rect = New RectangleF(leftMargin, lineY, 50, 30)
            line = lstLista.Items(pageCount * (linesPerPage + 1)).Text
            e.Graphics.DrawString(line, fontMic, Brushes.Black, rect, strFormat)


            rect = New RectangleF(leftMargin + 50, lineY, 70, 30)
            line = lstLista.Items(pageCount * (linesPerPage + 1)).SubItems(1).Text
            e.Graphics.DrawString(line, fontMic, Brushes.Black, rect, strFormat)

            rect = New RectangleF(leftMargin + 120, lineY, 70, 30)
            line = lstLista.Items(pageCount * (linesPerPage + 1)).SubItems(2).Text
            e.Graphics.DrawString(line, fontMic, Brushes.Black, rect, strFormat)

            rect = New RectangleF(leftMargin + 190, lineY, 70, 30)
            line = lstLista.Items(pageCount * (linesPerPage + 1)).SubItems(3).Text
            e.Graphics.DrawString(line, fontMic, Brushes.Black, rect, strFormat)

            rect = New RectangleF(leftMargin + 260, lineY, 190, 30)
            line = lstLista.Items(pageCount * (linesPerPage + 1)).SubItems(4).Text
            e.Graphics.DrawString(line, fontMic, Brushes.Black, rect, strFormat)

            rect = New RectangleF(leftMargin + 450, lineY, 100, 30)
            line = lstLista.Items(pageCount * (linesPerPage + 1)).SubItems(5).Text
            e.Graphics.DrawString(line, fontMic, Brushes.Black, rect, strFormat)

            rect = New RectangleF(leftMargin + 550, lineY, 100, 30)
            line = lstLista.Items(pageCount * (linesPerPage + 1)).SubItems(6).Text
            e.Graphics.DrawString(line, fontMic, Brushes.Black, rect, strFormat)

            rect = New RectangleF(leftMargin + 650, lineY, 100, 30)
            line = lstLista.Items(pageCount * (linesPerPage + 1)).SubItems(7).Text
            e.Graphics.DrawString(line, fontMic, Brushes.Black, rect, strFormat)

            Dim j As Integer
            Dim TotalRon As Double = 0
            Dim TotalTVA As Double = 0
            ' Fills slots 1 to linesPerPage; the item for each slot is pageCount*30 + lineCount.
            While lineCount <= linesPerPage

                ' When the item index reaches the item count, every item has been drawn, so this
                ' slot gets the totals and the rendering ends; for example, with 5 items this
                ' happens at slot 5, the sixth row.
                If pageCount * (linesPerPage + 1) + lineCount = lstLista.Items.Count Then
                    For j = 0 To lstLista.Items.Count - 1
                        TotalRon += CDbl(lstLista.Items(j).SubItems(6).Text)
                        TotalTVA += CDbl(lstLista.Items(j).SubItems(7).Text)
                    Next
                    ' The totals go in the current slot's row, right after the last item.
                    lineY = CInt(topMargin + (lineCount * 30) + 65)
                    rect = New RectangleF(leftMargin + 550, lineY, 100, 30)
                    e.Graphics.DrawString("TOTAL:" & vbCrLf & TotalRon.ToString(GeneralProc.sZecimale), fontMicMil, Brushes.Black, rect, strFormat)
                    rect = New RectangleF(leftMargin + 650, lineY, 100, 30)
                    e.Graphics.DrawString("TOTAL T.V.A.:" & vbCrLf & TotalTVA.ToString(GeneralProc.sZecimale), fontMicMil, Brushes.Black, rect, strFormat)

                    pageCount = 0
                    pageTotal = 0
                    lineCount = 1
                    e.HasMorePages = False
                    ' Exit Sub skips the page advance below.
                    Exit Sub
                End If

                lineY = CInt(topMargin + (lineCount * 30) + 65)
                rect = New RectangleF(leftMargin, lineY, 50, 30)
                line = lstLista.Items(pageCount * (linesPerPage + 1) + lineCount).Text
                e.Graphics.DrawString(line, fontMic, Brushes.Black, rect, strFormat)


                rect = New RectangleF(leftMargin + 50, lineY, 70, 30)
                line = lstLista.Items(pageCount * (linesPerPage + 1) + lineCount).SubItems(1).Text
                e.Graphics.DrawString(line, fontMic, Brushes.Black, rect, strFormat)

                rect = New RectangleF(leftMargin + 120, lineY, 70, 30)
                line = lstLista.Items(pageCount * (linesPerPage + 1) + lineCount).SubItems(2).Text
                e.Graphics.DrawString(line, fontMic, Brushes.Black, rect, strFormat)

                rect = New RectangleF(leftMargin + 190, lineY, 70, 30)
                line = lstLista.Items(pageCount * (linesPerPage + 1) + lineCount).SubItems(3).Text
                e.Graphics.DrawString(line, fontMic, Brushes.Black, rect, strFormat)

                rect = New RectangleF(leftMargin + 260, lineY, 190, 30)
                line = lstLista.Items(pageCount * (linesPerPage + 1) + lineCount).SubItems(4).Text
                e.Graphics.DrawString(line, fontMic, Brushes.Black, rect, strFormat)

                rect = New RectangleF(leftMargin + 450, lineY, 100, 30)
                line = lstLista.Items(pageCount * (linesPerPage + 1) + lineCount).SubItems(5).Text
                e.Graphics.DrawString(line, fontMic, Brushes.Black, rect, strFormat)

                rect = New RectangleF(leftMargin + 550, lineY, 100, 30)
                line = lstLista.Items(pageCount * (linesPerPage + 1) + lineCount).SubItems(6).Text
                e.Graphics.DrawString(line, fontMic, Brushes.Black, rect, strFormat)

                rect = New RectangleF(leftMargin + 650, lineY, 100, 30)
                line = lstLista.Items(pageCount * (linesPerPage + 1) + lineCount).SubItems(7).Text
                e.Graphics.DrawString(line, fontMic, Brushes.Black, rect, strFormat)

                lineCount += 1
            End While

            ' A full page of 30 items has been drawn, so the next call starts at the following
            ' item.
            pageCount += 1

            ' With 30 items and 2 pages, page 0 ends here with pageCount 1, so a second call draws
            ' the page that holds only the totals.
            If pageCount < pageTotal Then
                e.HasMorePages = True
            Else
                ' Same reset as in the totals branches, so a later rendering starts over.
                pageCount = 0
                pageTotal = 0
                lineCount = 1
                e.HasMorePages = False
            End If
        End If
    End Sub
#End Region

End Class
