' Prints and previews a customer list as a landscape table, with up to eleven rows per page. The
' rows come from one of two list views on frmCump, and the global flag bTipCauta chooses which
' one. PrintDocument1_PrintPage draws each page. Its fields carry the page position between calls,
' and it resets them when a run ends, so the preview and the Print button each start again from
' page one. The toolbar buttons move through the rendered preview pages and change the zoom. The
' page count they rely on is set only once PrintPage has run.
Imports System.Drawing.Printing

Public Class frmCumpTip
    ''' <summary>
    ''' Zero-based index of the page PrintPage is drawing in the current run. It is reset to 0 when
    ''' a run finishes.
    ''' </summary>
    Dim pageCount As Integer = 0
    ''' <summary>
    ''' Total pages for the current run. A value of 0 tells PrintPage to compute it again on the
    ''' next first page.
    ''' </summary>
    Dim pageTotal As Integer = 0
    ''' <summary>
    ''' Zero-based preview page shown in PrintPreviewControl1. The status label shows this value
    ''' plus one.
    ''' </summary>
    Dim DisplayPage As Integer = 0
    ''' <summary>
    ''' Page count kept after pageTotal is reset, so the navigation buttons can still bound the last
    ''' page.
    ''' </summary>
    Dim nNrOfPages As Integer
    ''' <summary>
    ''' Set to 10, but rows are numbered 0 to linesPerPage, so each page holds 11 items.
    ''' </summary>
    Dim linesPerPage As Integer
    Private lstLista As ListView

    Private Sub ToolStripButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ' Collation, print-to-file and page ranges are turned off because PrintPage always renders
        ' the whole list in order.
        PrintDialog1.PrinterSettings.Collate = False
        PrintDialog1.AllowPrintToFile = False
        PrintDialog1.AllowSelection = False
        PrintDialog1.AllowSomePages = False
        PrintDialog1.Document = PrintDocument1
        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
            ' StandardPrintController sends the pages to the printer without the progress dialog
            ' that the default controller shows.
            PrintDocument1.PrintController = New Printing.StandardPrintController
            PrintDocument1.Print()
        End If
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        PrintPreviewControl1.StartPage = 0
        DisplayPage = 0
        ToolStripStatusLabel1.Text = "Pagina curentă: 1"
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        ' Already on the first page, so there is nothing to go back to.
        If DisplayPage = 0 Then Exit Sub
        DisplayPage -= 1
        PrintPreviewControl1.StartPage = DisplayPage
        ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        ' With 3 pages, DisplayPage stops at 2. If nNrOfPages is 0 (no preview rendered yet), the
        ' test is 0 >= -1 and the click is ignored.
        If DisplayPage >= nNrOfPages - 1 Then Exit Sub
        DisplayPage += 1
        PrintPreviewControl1.StartPage = DisplayPage
        ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        ' Guards against a StartPage of -1 before any page count exists.
        If nNrOfPages = 0 Then Exit Sub
        PrintPreviewControl1.StartPage = nNrOfPages - 1
        DisplayPage = nNrOfPages - 1
        ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
    End Sub

    Private Sub LătimeaPaginiiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LătimeaPaginiiToolStripMenuItem.Click
        ' Fits the whole page in the control. The fixed-zoom items below override this because
        ' setting Zoom turns AutoZoom off.
        PrintPreviewControl1.AutoZoom = True
        ToolStripStatusLabel3.Text = "Zoom: Auto"
    End Sub

    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        ' Zoom is a scale factor, so 4 means 400% and 1 / 4 means 25%.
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
        PrintPreviewControl1.Zoom = 1 / 2
        ToolStripStatusLabel3.Text = "Zoom: 50%"
    End Sub

    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click
        PrintPreviewControl1.Zoom = 1 / 4
        ToolStripStatusLabel3.Text = "Zoom: 25%"
    End Sub

    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        ' Opens the help file set on HelpProvider1 for this form.
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace)
    End Sub

    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        Me.Close()
    End Sub

    Private Sub frmcumpTip_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MyBase.Dispose()
        ' Clears the flag so that the next opening uses ListView1 unless a caller sets it again.
        bTipCauta = False
    End Sub

    Private Sub frmcumpTip_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The global flag picks the list to print: ListView2 when set, ListView1 otherwise.
        ' lstLista is then read by every PrintPage call.
        If bTipCauta = True Then
            lstLista = frmCump.ListView2
        Else
            lstLista = frmCump.ListView1
        End If
        PrintPreviewControl1.Zoom = 1
        ToolStripStatusLabel3.Text = "Zoom: 100%"
        ToolStripStatusLabel1.Text = "Pagina curentă: 1"
        ' Landscape orientation is what makes room for the 1000-unit-wide table drawn in
        ' PrintPage.
        PrintDocument1.DefaultPageSettings.Landscape = True
        ' The document name is the page count estimate converted to text. For example, 25 items
        ' gives Ceiling(2.5) = 3, shown as "3".
        PrintDocument1.DocumentName = CInt(Math.Ceiling(lstLista.Items.Count / 10))
    End Sub

    Private Sub frmcumpTip_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Each of the three status labels gets 205/640 of the form width. At 640 pixels wide that
        ' is 205 each, or 615 in total.
        ToolStripStatusLabel1.Width = Me.Width * 205 / 640
        ToolStripStatusLabel2.Width = Me.Width * 205 / 640
        ToolStripStatusLabel3.Width = Me.Width * 205 / 640
    End Sub

    ''' <summary>
    ''' Draws one page. Coordinates are in the printer Graphics' default unit of hundredths of an
    ''' inch. The table runs from x 35 to 1035 and from y 35 to 800: a 60-high title band, a 45-high
    ''' column header, then 11 rows of 60. Items are taken from lstLista starting at index pageCount
    ''' * 11.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim x As Single = 35
        Dim y As Single = 35
        Dim sText As String = ""
        Dim rectHeader As RectangleF
        Dim formatDoc As New StringFormat(StringFormatFlags.NoClip)
        Dim ypos As Integer
        Dim i As Integer
        Dim line As Integer = 1
        Dim font1 As New Font("Arial", 14, FontStyle.Bold, GraphicsUnit.Point)
        Dim font2 As New Font("Arial", 11, FontStyle.Bold, GraphicsUnit.Point)
        Dim font3 As New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Point)
        Dim font4 As New Font("Arial", 9, FontStyle.Regular, GraphicsUnit.Point)

        ' The total is computed only on the first page of a run, because pageTotal is zeroed
        ' whenever a run ends. For example, 25 items gives Ceiling(25 / 11) = 3. nNrOfPages is
        ' also filled here, and the page buttons depend on it, so they bound nothing until the
        ' preview has rendered once.
        If pageTotal = 0 Then
            linesPerPage = 10
            pageTotal = Math.Ceiling(lstLista.Items.Count / (linesPerPage + 1))
            nNrOfPages = pageTotal
            ToolStripStatusLabel2.Text = "Număr de pagini: " & pageTotal
        End If
        ' Title band, left box: the company name from the private settings file. It is read again
        ' on every page.
        rectHeader = New RectangleF(x, y, 275, 60)
        formatDoc.Alignment = StringAlignment.Center
        formatDoc.HotkeyPrefix = Drawing.Text.HotkeyPrefix.None
        Dim secApp As New AppSettings(AppSettings.Config.PrivateFile)
        e.Graphics.DrawString(secApp.GetSetting("Denumire"), font2, Brushes.Black, rectHeader, formatDoc)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rectHeader))

        ' The middle box is filled gray first and then outlined, so the title text drawn next sits
        ' on top of the gray.
        rectHeader = New RectangleF(x + 275, y, 525, 60)
        e.Graphics.FillRectangle(Brushes.LightGray, Rectangle.Truncate(rectHeader))
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rectHeader))

        rectHeader = New RectangleF(x + 275, y + 20, 525, 20)
        e.Graphics.DrawString("Evidenta cumpărătorilor", font1, Brushes.Black, rectHeader, formatDoc)

        rectHeader = New RectangleF(x + 800, y, 200, 60)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rectHeader))

        ' Page label, for example "Pagina 2 din 3" when pageCount is 1 and pageTotal is 3.
        rectHeader = New RectangleF(x + 800, y + 25, 200, 60)
        e.Graphics.DrawString("Pagina " & pageCount + 1 & " din " & pageTotal, font3, Brushes.Black, rectHeader, formatDoc)

        ' Gray column header band. The column boxes drawn next use widths 200, 100, 100, 200, 100,
        ' 200 and 100, which add up to the full 1000.
        rectHeader = New RectangleF(x, y + 60, 1000, 45)
        e.Graphics.FillRectangle(Brushes.LightGray, Rectangle.Truncate(rectHeader))
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rectHeader))


        rectHeader = New RectangleF(x, y + 60, 200, 45)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rectHeader))

        rectHeader = New RectangleF(x, y + 75, 200, 20)
        e.Graphics.DrawString("Denumire", font3, Brushes.Black, rectHeader, formatDoc)

        rectHeader = New RectangleF(x + 200, y + 60, 100, 45)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rectHeader))

        rectHeader = New RectangleF(x + 200, y + 75, 100, 20)
        e.Graphics.DrawString("Nr. Reg. Com.", font3, Brushes.Black, rectHeader, formatDoc)

        rectHeader = New RectangleF(x + 300, y + 60, 100, 45)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rectHeader))

        rectHeader = New RectangleF(x + 300, y + 75, 100, 20)
        e.Graphics.DrawString("CIF/CNP", font3, Brushes.Black, rectHeader, formatDoc)

        rectHeader = New RectangleF(x + 400, y + 60, 200, 45)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rectHeader))

        rectHeader = New RectangleF(x + 400, y + 75, 200, 20)
        e.Graphics.DrawString("Sediul", font3, Brushes.Black, rectHeader, formatDoc)

        rectHeader = New RectangleF(x + 600, y + 60, 100, 45)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rectHeader))

        rectHeader = New RectangleF(x + 600, y + 75, 100, 20)
        e.Graphics.DrawString("Judeţul", font3, Brushes.Black, rectHeader, formatDoc)

        rectHeader = New RectangleF(x + 700, y + 60, 200, 45)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rectHeader))

        rectHeader = New RectangleF(x + 700, y + 75, 200, 20)
        e.Graphics.DrawString("Contul", font3, Brushes.Black, rectHeader, formatDoc)

        rectHeader = New RectangleF(x + 900, y + 60, 100, 45)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rectHeader))

        rectHeader = New RectangleF(x + 900, y + 75, 100, 20)
        e.Graphics.DrawString("Banca", font3, Brushes.Black, rectHeader, formatDoc)

        'Print Line Items
        For i = 0 To linesPerPage
            ' The empty grid is drawn for all 11 rows, even on a partly filled last page. Row i
            ' starts at 35 + i * 60 + 105, so row 0 is at 140 and row 10 at 740.
            ypos = (y + i * 60 + 105)
            ' tabel
            rectHeader = New RectangleF(x, ypos, 1000, 60)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rectHeader))
            rectHeader = New RectangleF(x, ypos, 200, 60)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rectHeader))
            rectHeader = New RectangleF(x + 200, ypos, 100, 60)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rectHeader))
            rectHeader = New RectangleF(x + 300, ypos, 100, 60)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rectHeader))
            rectHeader = New RectangleF(x + 400, ypos, 200, 60)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rectHeader))
            rectHeader = New RectangleF(x + 600, ypos, 100, 60)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rectHeader))
            rectHeader = New RectangleF(x + 700, ypos, 200, 60)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rectHeader))
            rectHeader = New RectangleF(x + 900, ypos, 100, 60)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rectHeader))
        Next
        ' True when the first index for this page equals the item count, meaning no item is left
        ' to draw. An empty list hits this on page 0 (0 + 1 = 1), so only the headings and the
        ' empty grid are printed.
        If pageCount * (linesPerPage + 1) + line = lstLista.Items.Count + 1 Then ' dacă este numai header
            ' end of listitems
            pageCount = 0
            pageTotal = 0
            line = 1
            e.HasMorePages = False
            Exit Sub
        End If
        ypos = (y + 105)
        rectHeader = New RectangleF(x, ypos, 200, 60)
        ' Row 0 holds item pageCount * 11; page 2 starts at item 22. Each item needs its text plus
        ' SubItems 1 to 6, or indexing fails.
        sText = lstLista.Items(pageCount * (linesPerPage + 1)).Text
        e.Graphics.DrawString(sText, font4, Brushes.Black, rectHeader, formatDoc)
        rectHeader = New RectangleF(x + 200, ypos, 100, 60)
        sText = lstLista.Items(pageCount * (linesPerPage + 1)).SubItems(1).Text
        e.Graphics.DrawString(sText, font4, Brushes.Black, rectHeader, formatDoc)
        rectHeader = New RectangleF(x + 300, ypos, 100, 60)
        sText = lstLista.Items(pageCount * (linesPerPage + 1)).SubItems(2).Text
        e.Graphics.DrawString(sText, font4, Brushes.Black, rectHeader, formatDoc)
        rectHeader = New RectangleF(x + 400, ypos, 200, 60)
        sText = lstLista.Items(pageCount * (linesPerPage + 1)).SubItems(3).Text
        e.Graphics.DrawString(sText, font4, Brushes.Black, rectHeader, formatDoc)
        rectHeader = New RectangleF(x + 600, ypos, 100, 60)
        sText = lstLista.Items(pageCount * (linesPerPage + 1)).SubItems(4).Text
        e.Graphics.DrawString(sText, font4, Brushes.Black, rectHeader, formatDoc)
        rectHeader = New RectangleF(x + 700, ypos, 200, 60)
        sText = lstLista.Items(pageCount * (linesPerPage + 1)).SubItems(5).Text
        e.Graphics.DrawString(sText, font4, Brushes.Black, rectHeader, formatDoc)
        rectHeader = New RectangleF(x + 900, ypos, 100, 60)
        sText = lstLista.Items(pageCount * (linesPerPage + 1)).SubItems(6).Text
        e.Graphics.DrawString(sText, font4, Brushes.Black, rectHeader, formatDoc)

        ' Fills rows 1 to 10 with items pageCount * 11 + line.
        While Not (line > linesPerPage)
            ' end of listitems
            If pageCount * (linesPerPage + 1) + line = lstLista.Items.Count Then
                pageCount = 0
                pageTotal = 0
                line = 1
                e.HasMorePages = False
                Exit Sub
            End If
            ypos = (y + line * 60 + 105)
            rectHeader = New RectangleF(x, ypos, 200, 60)
            sText = lstLista.Items(pageCount * (linesPerPage + 1) + line).Text
            e.Graphics.DrawString(sText, font4, Brushes.Black, rectHeader, formatDoc)
            rectHeader = New RectangleF(x + 200, ypos, 100, 60)
            sText = lstLista.Items(pageCount * (linesPerPage + 1) + line).SubItems(1).Text
            e.Graphics.DrawString(sText, font4, Brushes.Black, rectHeader, formatDoc)
            rectHeader = New RectangleF(x + 300, ypos, 100, 60)
            sText = lstLista.Items(pageCount * (linesPerPage + 1) + line).SubItems(2).Text
            e.Graphics.DrawString(sText, font4, Brushes.Black, rectHeader, formatDoc)
            rectHeader = New RectangleF(x + 400, ypos, 200, 60)
            sText = lstLista.Items(pageCount * (linesPerPage + 1) + line).SubItems(3).Text
            e.Graphics.DrawString(sText, font4, Brushes.Black, rectHeader, formatDoc)
            rectHeader = New RectangleF(x + 600, ypos, 100, 60)
            sText = lstLista.Items(pageCount * (linesPerPage + 1) + line).SubItems(4).Text
            e.Graphics.DrawString(sText, font4, Brushes.Black, rectHeader, formatDoc)
            rectHeader = New RectangleF(x + 700, ypos, 200, 60)
            sText = lstLista.Items(pageCount * (linesPerPage + 1) + line).SubItems(5).Text
            e.Graphics.DrawString(sText, font4, Brushes.Black, rectHeader, formatDoc)
            rectHeader = New RectangleF(x + 900, ypos, 100, 60)
            sText = lstLista.Items(pageCount * (linesPerPage + 1) + line).SubItems(6).Text
            e.Graphics.DrawString(sText, font4, Brushes.Black, rectHeader, formatDoc)

            line += 1
        End While

        ' A full page was drawn. For example, with 22 items, page 1 ends here, pageCount becomes 2
        ' and equals pageTotal, so the else branch ends the run.
        pageCount += 1

        If pageCount < pageTotal Then
            e.HasMorePages = True
        Else
            ' Resetting the fields lets the next preview refresh or print start again at page one.
            pageCount = 0
            pageTotal = 0
            line = 1
            e.HasMorePages = False
        End If
    End Sub

End Class
