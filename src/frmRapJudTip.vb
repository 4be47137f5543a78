' Renders the rows of frmRapJud.ListView1 as a landscape table split over pages, shown in a print
' preview, with toolbar buttons for paging, zoom, help and printing the same document.
' PrintDocument1 raises PrintPage once per page. Each call draws the header, the empty grid and up
' to eleven items, advances the shared pageCount and sets HasMorePages, until a TOTAL cell summing
' column 7 is drawn. pageTotal doubles as a run flag: zero makes the next PrintPage recompute it,
' and the end of each run resets it and pageCount to zero, so a later preview or print starts
' again from page one. nNrOfPages keeps the count for the navigation buttons after that reset.
Imports System.Drawing.Printing
Imports System.Drawing

Public Class frmRapJudTip
    ''' <summary>
    ''' Zero-based index of the page PrintPage draws next; it persists between PrintPage calls and
    ''' picks which slice of items goes on the page.
    ''' </summary>
    Dim pageCount As Integer = 0
    ''' <summary>
    ''' Page count for the current run; zero means no run is in progress, so the next PrintPage call
    ''' recomputes it.
    ''' </summary>
    Dim pageTotal As Integer = 0
    ''' <summary>
    ''' Zero-based page shown in the preview, kept in step with PrintPreviewControl1.StartPage; the
    ''' status label shows it plus one.
    ''' </summary>
    Dim DisplayPage As Integer = 0
    ''' <summary>
    ''' Copy of pageTotal that survives the reset at the end of a run, so the next and last buttons
    ''' know where to stop; it is filled only once PrintPage has run.
    ''' </summary>
    Dim nNrOfPages As Integer

    ''' <summary>
    ''' Set to 10 in PrintPage; each page holds linesPerPage + 1 rows, because the row loops run
    ''' from 0 to linesPerPage inclusive.
    ''' </summary>
    Dim linesPerPage As Integer

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click

        ' The dialog is limited to whole-document printing, since PrintPage always starts from
        ' pageCount and has no notion of a page range or selection.
        PrintDialog1.PrinterSettings.Collate = False
        PrintDialog1.AllowPrintToFile = False
        PrintDialog1.AllowSelection = False
        PrintDialog1.AllowSomePages = False
        PrintDialog1.Document = PrintDocument1

        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Copying the chosen settings back carries the selected printer and copy count into
            ' the document before Print is called.
            PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
            ' StandardPrintController prints without the page-progress dialog that PrintDocument
            ' shows by default.
            PrintDocument1.PrintController = New Printing.StandardPrintController
            PrintDocument1.Print()
        End If

    End Sub


    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ' First page: index 0 in the preview, shown to the user as page 1.
        PrintPreviewControl1.StartPage = 0
        DisplayPage = 0
        ToolStripStatusLabel1.Text = "Pagina curentă: 1"
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        ' Previous page; the guard keeps DisplayPage from going below zero.
        If DisplayPage <> 0 Then
            DisplayPage = DisplayPage - 1
            PrintPreviewControl1.StartPage = DisplayPage
            ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
        End If

    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        ' Next page stops at nNrOfPages - 1, the last zero-based page index.
        If DisplayPage < nNrOfPages - 1 Then
            DisplayPage = DisplayPage + 1
            PrintPreviewControl1.StartPage = DisplayPage
            ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
        End If
    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        ' Last page jumps straight to index nNrOfPages - 1.
        PrintPreviewControl1.StartPage = nNrOfPages - 1
        DisplayPage = nNrOfPages - 1
        ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
    End Sub

    Private Sub LătimeaPaginiiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LătimeaPaginiiToolStripMenuItem.Click
        ' AutoZoom lets the control choose a zoom that fits the page; the fixed items below set
        ' Zoom directly, where 1 means 100%.
        PrintPreviewControl1.AutoZoom = True
        ToolStripStatusLabel3.Text = "Zoom: Auto"
    End Sub

    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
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

    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        ' Opens the help file named by HelpProvider1's HelpNamespace, with this form as parent.
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace)
    End Sub

    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        Me.Close()
    End Sub

    Private Sub frmrapjudTip_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub frmRapJudTip_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The starting status texts match the preview's initial zoom and first page.
        PrintPreviewControl1.Zoom = 1
        ToolStripStatusLabel3.Text = "Zoom: 100%"
        ToolStripStatusLabel1.Text = "Pagina curentă: 1"
        ' Landscape is set before the preview renders, so every PrintPage call gets a landscape
        ' page.
        PrintDocument1.DefaultPageSettings.Landscape = True
        ' The document name is set to the count of ten-item pages; for example, 25 items give
        ' Ceiling(2.5) = 3.
        PrintDocument1.DocumentName = CInt(Math.Ceiling(frmRapJud.ListView1.Items.Count / 10))
    End Sub

    Private Sub frmRapJudTip_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Calculeaza latimea celor 3 unitati posta (altfel se ingusteaza cand micsorezi printpreview)
        ToolStripStatusLabel1.Width = Me.Width * 205 / 640
        ToolStripStatusLabel2.Width = Me.Width * 205 / 640
        ToolStripStatusLabel3.Width = Me.Width * 205 / 640
    End Sub

    ''' <summary>
    ''' Layout per page: a 60-high header band, a 45-high column-title band, then linesPerPage + 1
    ''' data rows of 60 each, all 1000 units wide starting at the margins.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim leftMargin As Single = 35
        Dim topMargin As Single = 35
        Dim sCtfyImprimare As String = ""
        Dim yPos As Integer
        Dim iCtrPrintF As Integer

        ' zis o alta linie in plus pentru pagina, sa nu ramana una la coada primei pagini
        Dim iCtrPrintS As Integer = 1

        Dim fontHD As Font = New Font("Arial", 14, FontStyle.Bold, GraphicsUnit.Point)
        Dim fontMed As Font = New Font("Arial", 11, FontStyle.Bold, GraphicsUnit.Point)
        Dim fontTextNor As Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Point)
        Dim fontText As Font = New Font("Arial", 9, FontStyle.Regular, GraphicsUnit.Point)
        Dim fontTextB As Font = New Font("Arial", 9, FontStyle.Bold, GraphicsUnit.Point)

        ' Only the first call of a run computes the count; the extra 1 in the numerator reserves a
        ' row for the TOTAL cell, and dividing by linesPerPage + 1 matches the rows per page.
        If pageTotal = 0 Then
            linesPerPage = 10
            ' Example: 25 items and the total row give Math.Ceiling(26 / 11) = 3.
            pageTotal = Math.Ceiling((frmRapJud.ListView1.Items.Count + 1) / (linesPerPage + 1))
            nNrOfPages = pageTotal
            ' The page count is shown in the status bar once per run.
            ToolStripStatusLabel2.Text = "Număr de pagini: " & pageTotal
        End If

        ' The left header box, 275 wide, holds the "Denumire" setting from the private config
        ' file, which is read again on every page.
        Dim rectF As New RectangleF(leftMargin, topMargin, 275, 60)
        ' NoClip lets text run past its rectangle instead of being cut off; HotkeyPrefix.None
        ' draws '&' as a literal character rather than as an underline marker.
        Dim format As StringFormat = New StringFormat(StringFormatFlags.NoClip)
        Dim xSettings As AppSettings
        xSettings = New AppSettings(AppSettings.Config.PrivateFile)
        format.Alignment = StringAlignment.Center
        format.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        e.Graphics.DrawString(xSettings.GetSetting("Denumire"), fontMed, Brushes.Black, rectF, format)
        e.Graphics.DrawRectangle(System.Drawing.Pens.Black, Rectangle.Truncate(rectF))

        ' The middle header box is shaded grey and titled with the item selected in
        ' frmRapSelJud.ListBox1; SelectedItem must not be Nothing or ToString fails.
        rectF = New RectangleF(leftMargin + 275, topMargin, 525, 60)
        e.Graphics.FillRectangle(System.Drawing.Brushes.LightGray, Rectangle.Truncate(rectF))
        e.Graphics.DrawRectangle(System.Drawing.Pens.Black, Rectangle.Truncate(rectF))
        ' The text rectangle starts 5 units below its frame to push the two-line title down.
        rectF = New RectangleF(leftMargin + 275, topMargin + 5, 525, 55)
        e.Graphics.DrawString("Raport - Judeţe" & vbNewLine & frmRapSelJud.ListBox1.SelectedItem.ToString, fontHD, Brushes.Black, rectF, format)

        ' In the right header box the page label is drawn 25 units down; pageCount is zero-based,
        ' hence the + 1.
        rectF = New RectangleF(leftMargin + 800, topMargin, 200, 60)
        e.Graphics.DrawRectangle(System.Drawing.Pens.Black, Rectangle.Truncate(rectF))
        rectF = New RectangleF(leftMargin + 800, topMargin + 25, 200, 60)
        e.Graphics.DrawString("Pagina " & (pageCount + 1) & " din " & pageTotal, fontTextNor, Brushes.Black, rectF, format)

        ' Column-title band from 60 to 105; the eight cell widths 150, 100, 100, 150, 100, 200,
        ' 100 and 100 add up to 1000, and the data cells below reuse the same x offsets.
        rectF = New RectangleF(leftMargin, topMargin + 60, 1000, 45)
        e.Graphics.FillRectangle(System.Drawing.Brushes.LightGray, Rectangle.Truncate(rectF))
        e.Graphics.DrawRectangle(System.Drawing.Pens.Black, Rectangle.Truncate(rectF))
        rectF = New RectangleF(leftMargin, topMargin + 60, 150, 45)
        e.Graphics.DrawRectangle(System.Drawing.Pens.Black, Rectangle.Truncate(rectF))
        rectF = New RectangleF(leftMargin, topMargin + 75, 150, 20)
        e.Graphics.DrawString("Cumpărător", fontTextNor, Brushes.Black, rectF, format)
        rectF = New RectangleF(leftMargin + 150, topMargin + 60, 100, 45)
        e.Graphics.DrawRectangle(System.Drawing.Pens.Black, Rectangle.Truncate(rectF))
        rectF = New RectangleF(leftMargin + 150, topMargin + 75, 100, 20)
        e.Graphics.DrawString("Nr. Reg. Com.", fontTextNor, Brushes.Black, rectF, format)
        rectF = New RectangleF(leftMargin + 250, topMargin + 60, 100, 45)
        e.Graphics.DrawRectangle(System.Drawing.Pens.Black, Rectangle.Truncate(rectF))
        rectF = New RectangleF(leftMargin + 250, topMargin + 75, 100, 20)
        e.Graphics.DrawString("CIF/CNP", fontTextNor, Brushes.Black, rectF, format)
        rectF = New RectangleF(leftMargin + 350, topMargin + 60, 150, 45)
        e.Graphics.DrawRectangle(System.Drawing.Pens.Black, Rectangle.Truncate(rectF))
        rectF = New RectangleF(leftMargin + 350, topMargin + 75, 150, 20)
        e.Graphics.DrawString("Sediul", fontTextNor, Brushes.Black, rectF, format)
        rectF = New RectangleF(leftMargin + 500, topMargin + 60, 100, 45)
        e.Graphics.DrawRectangle(System.Drawing.Pens.Black, Rectangle.Truncate(rectF))
        rectF = New RectangleF(leftMargin + 500, topMargin + 75, 100, 20)
        e.Graphics.DrawString("Judeţul", fontTextNor, Brushes.Black, rectF, format)
        rectF = New RectangleF(leftMargin + 600, topMargin + 60, 200, 45)
        e.Graphics.DrawRectangle(System.Drawing.Pens.Black, Rectangle.Truncate(rectF))
        rectF = New RectangleF(leftMargin + 600, topMargin + 75, 200, 20)
        e.Graphics.DrawString("Contul", fontTextNor, Brushes.Black, rectF, format)
        rectF = New RectangleF(leftMargin + 800, topMargin + 60, 100, 45)
        e.Graphics.DrawRectangle(System.Drawing.Pens.Black, Rectangle.Truncate(rectF))
        rectF = New RectangleF(leftMargin + 800, topMargin + 75, 100, 20)
        e.Graphics.DrawString("Banca", fontTextNor, Brushes.Black, rectF, format)
        rectF = New RectangleF(leftMargin + 900, topMargin + 60, 100, 45)
        e.Graphics.DrawRectangle(System.Drawing.Pens.Black, Rectangle.Truncate(rectF))
        rectF = New RectangleF(leftMargin + 900, topMargin + 75, 100, 20)
        e.Graphics.DrawString("Total (LEI)", fontTextNor, Brushes.Black, rectF, format)

        ' The grid is drawn for every row whatever the data, so the final page shows empty
        ' bordered rows under the last item; row r starts at topMargin + 105 + 60r, so row 10 ends
        ' at 35 + 105 + 660 = 800.
        For iCtrPrintF = 0 To linesPerPage
            yPos = topMargin + (iCtrPrintF * 60) + 105
            rectF = New RectangleF(leftMargin, yPos, 1000, 60)
            e.Graphics.DrawRectangle(System.Drawing.Pens.Black, Rectangle.Truncate(rectF))
            rectF = New RectangleF(leftMargin, yPos, 150, 60)
            e.Graphics.DrawRectangle(System.Drawing.Pens.Black, Rectangle.Truncate(rectF))
            rectF = New RectangleF(leftMargin + 150, yPos, 100, 60)
            e.Graphics.DrawRectangle(System.Drawing.Pens.Black, Rectangle.Truncate(rectF))
            rectF = New RectangleF(leftMargin + 250, yPos, 100, 60)
            e.Graphics.DrawRectangle(System.Drawing.Pens.Black, Rectangle.Truncate(rectF))
            rectF = New RectangleF(leftMargin + 350, yPos, 150, 60)
            e.Graphics.DrawRectangle(System.Drawing.Pens.Black, Rectangle.Truncate(rectF))
            rectF = New RectangleF(leftMargin + 500, yPos, 100, 60)
            e.Graphics.DrawRectangle(System.Drawing.Pens.Black, Rectangle.Truncate(rectF))
            rectF = New RectangleF(leftMargin + 600, yPos, 200, 60)
            e.Graphics.DrawRectangle(System.Drawing.Pens.Black, Rectangle.Truncate(rectF))
            rectF = New RectangleF(leftMargin + 800, yPos, 100, 60)
            e.Graphics.DrawRectangle(System.Drawing.Pens.Black, Rectangle.Truncate(rectF))
            rectF = New RectangleF(leftMargin + 900, yPos, 100, 60)
            e.Graphics.DrawRectangle(System.Drawing.Pens.Black, Rectangle.Truncate(rectF))
        Next

        ' True when this page's first row would be one past the last item, so the page holds only
        ' the TOTAL cell in row 0. Example: 22 items fill pages 0 and 1, pageTotal = Ceiling(23 /
        ' 11) = 3, and on page 2, 2 * 11 + 1 = 23 = 22 + 1. An empty list also lands here on page
        ' 0 (0 + 1 = 1) and prints a total of 0.
        If pageCount * (linesPerPage + 1) + iCtrPrintS = frmRapJud.ListView1.Items.Count + 1 Then
            Dim i As Integer
            Dim valTotal As Double = 0
            For i = 0 To (frmRapJud.ListView1.Items.Count - 1)
                ' Each column-7 text becomes a Double through Visual Basic's implicit conversion,
                ' so it must read as a number in the current culture.
                valTotal += frmRapJud.ListView1.Items(i).SubItems(7).Text
            Next
            yPos = topMargin + 105
            rectF = New RectangleF(leftMargin + 900, yPos, 100, 60)
            ' The total goes into the last column, formatted with GeneralProc.sZecimale.
            e.Graphics.DrawString("TOTAL:" & vbNewLine & valTotal.ToString(GeneralProc.sZecimale) & " LEI", fontTextB, Brushes.Black, rectF, format)

            ' Resetting the shared counters ends the run, so the next preview or print starts over
            ' at page 0 and recomputes pageTotal.
            pageCount = 0
            pageTotal = 0
            iCtrPrintS = 1

            e.HasMorePages = False
        Else
            ' Row 0 holds item pageCount * (linesPerPage + 1), the first item of this page; the Do
            ' loop below handles rows 1 to linesPerPage.
            yPos = topMargin + 105
            rectF = New RectangleF(leftMargin, yPos, 150, 60)
            sCtfyImprimare = frmRapJud.ListView1.Items(pageCount * (linesPerPage + 1)).Text
            e.Graphics.DrawString(sCtfyImprimare, fontText, Brushes.Black, rectF, format)
            rectF = New RectangleF(leftMargin + 150, yPos, 100, 60)
            sCtfyImprimare = frmRapJud.ListView1.Items(pageCount * (linesPerPage + 1)).SubItems(1).Text
            e.Graphics.DrawString(sCtfyImprimare, fontText, Brushes.Black, rectF, format)
            rectF = New RectangleF(leftMargin + 250, yPos, 100, 60)
            sCtfyImprimare = frmRapJud.ListView1.Items(pageCount * (linesPerPage + 1)).SubItems(2).Text
            e.Graphics.DrawString(sCtfyImprimare, fontText, Brushes.Black, rectF, format)
            rectF = New RectangleF(leftMargin + 350, yPos, 150, 60)
            sCtfyImprimare = frmRapJud.ListView1.Items(pageCount * (linesPerPage + 1)).SubItems(3).Text
            e.Graphics.DrawString(sCtfyImprimare, fontText, Brushes.Black, rectF, format)
            rectF = New RectangleF(leftMargin + 500, yPos, 100, 60)
            sCtfyImprimare = frmRapJud.ListView1.Items(pageCount * (linesPerPage + 1)).SubItems(4).Text
            e.Graphics.DrawString(sCtfyImprimare, fontText, Brushes.Black, rectF, format)
            rectF = New RectangleF(leftMargin + 600, yPos, 200, 60)
            sCtfyImprimare = frmRapJud.ListView1.Items(pageCount * (linesPerPage + 1)).SubItems(5).Text
            e.Graphics.DrawString(sCtfyImprimare, fontText, Brushes.Black, rectF, format)
            rectF = New RectangleF(leftMargin + 800, yPos, 100, 60)
            sCtfyImprimare = frmRapJud.ListView1.Items(pageCount * (linesPerPage + 1)).SubItems(6).Text
            e.Graphics.DrawString(sCtfyImprimare, fontText, Brushes.Black, rectF, format)
            rectF = New RectangleF(leftMargin + 900, yPos, 100, 60)
            sCtfyImprimare = frmRapJud.ListView1.Items(pageCount * (linesPerPage + 1)).SubItems(7).Text
            e.Graphics.DrawString(sCtfyImprimare, fontText, Brushes.Black, rectF, format)
            ' Row n holds item pageCount * 11 + n; when that index equals the item count, no item
            ' is left and the row takes the TOTAL cell instead. Example with 25 items: page 2
            ' starts at item 22, rows 1 and 2 show items 23 and 24, and row 3 (22 + 3 = 25) gets
            ' the total.
            Do Until iCtrPrintS > linesPerPage
                If pageCount * (linesPerPage + 1) + iCtrPrintS = frmRapJud.ListView1.Items.Count Then
                    Dim i As Integer
                    Dim valTotal As Double = 0
                    For i = 0 To (frmRapJud.ListView1.Items.Count - 1)
                        valTotal += frmRapJud.ListView1.Items(i).SubItems(7).Text
                    Next
                    yPos = topMargin + (iCtrPrintS * 60) + 105
                    rectF = New RectangleF(leftMargin + 900, yPos, 100, 60)
                    e.Graphics.DrawString("TOTAL:" & vbNewLine & valTotal.ToString(GeneralProc.sZecimale) & " LEI", fontTextB, Brushes.Black, rectF, format)

                    pageCount = 0
                    pageTotal = 0
                    iCtrPrintS = 1

                    e.HasMorePages = False
                    ' Exit Sub skips the page advance below, leaving the counters reset and
                    ' HasMorePages False.
                    Exit Sub
                Else
                    yPos = topMargin + (iCtrPrintS * 60) + 105
                    rectF = New RectangleF(leftMargin, yPos, 150, 60)
                    sCtfyImprimare = frmRapJud.ListView1.Items(pageCount * (linesPerPage + 1) + iCtrPrintS).Text
                    e.Graphics.DrawString(sCtfyImprimare, fontText, Brushes.Black, rectF, format)
                    rectF = New RectangleF(leftMargin + 150, yPos, 100, 60)
                    sCtfyImprimare = frmRapJud.ListView1.Items(pageCount * (linesPerPage + 1) + iCtrPrintS).SubItems(1).Text
                    e.Graphics.DrawString(sCtfyImprimare, fontText, Brushes.Black, rectF, format)
                    rectF = New RectangleF(leftMargin + 250, yPos, 100, 60)
                    sCtfyImprimare = frmRapJud.ListView1.Items(pageCount * (linesPerPage + 1) + iCtrPrintS).SubItems(2).Text
                    e.Graphics.DrawString(sCtfyImprimare, fontText, Brushes.Black, rectF, format)
                    rectF = New RectangleF(leftMargin + 350, yPos, 150, 60)
                    sCtfyImprimare = frmRapJud.ListView1.Items(pageCount * (linesPerPage + 1) + iCtrPrintS).SubItems(3).Text
                    e.Graphics.DrawString(sCtfyImprimare, fontText, Brushes.Black, rectF, format)
                    rectF = New RectangleF(leftMargin + 500, yPos, 100, 60)
                    sCtfyImprimare = frmRapJud.ListView1.Items(pageCount * (linesPerPage + 1) + iCtrPrintS).SubItems(4).Text
                    e.Graphics.DrawString(sCtfyImprimare, fontText, Brushes.Black, rectF, format)
                    rectF = New RectangleF(leftMargin + 600, yPos, 200, 60)
                    sCtfyImprimare = frmRapJud.ListView1.Items(pageCount * (linesPerPage + 1) + iCtrPrintS).SubItems(5).Text
                    e.Graphics.DrawString(sCtfyImprimare, fontText, Brushes.Black, rectF, format)
                    rectF = New RectangleF(leftMargin + 800, yPos, 100, 60)
                    sCtfyImprimare = frmRapJud.ListView1.Items(pageCount * (linesPerPage + 1) + iCtrPrintS).SubItems(6).Text
                    e.Graphics.DrawString(sCtfyImprimare, fontText, Brushes.Black, rectF, format)
                    rectF = New RectangleF(leftMargin + 900, yPos, 100, 60)
                    sCtfyImprimare = frmRapJud.ListView1.Items(pageCount * (linesPerPage + 1) + iCtrPrintS).SubItems(7).Text
                    e.Graphics.DrawString(sCtfyImprimare, fontText, Brushes.Black, rectF, format)
                End If
                iCtrPrintS = iCtrPrintS + 1
            Loop
            ' A full page ended before the total, so the next call starts linesPerPage + 1 items
            ' further on.
            pageCount = pageCount + 1
            ' HasMorePages True makes PrintDocument raise PrintPage again for the next page;
            ' otherwise the counters are reset as in the total branches.
            If pageCount < pageTotal Then
                e.HasMorePages = True
            Else
                pageCount = 0
                pageTotal = 0
                iCtrPrintS = 1

                e.HasMorePages = False
            End If
        End If
    End Sub
End Class
