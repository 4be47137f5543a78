' Builds, previews and prints a landscape table report from the rows of frmRapPS.ListView1, with a
' grand-total cell after the last row. PrintDocument1_PrintPage draws one page per call and keeps
' its position between calls in pageCount and pageTotal, and it resets both when the last page is
' drawn so the next preview or print starts again at page one. The toolbar buttons move
' PrintPreviewControl1 between pages using nNrOfPages, which is set only after PrintPage has
' counted the pages. The menu items set the preview zoom, and the status labels show the current
' page, the page count and the zoom.
Imports System.Drawing
Imports System.Drawing.Printing

Public Class frmRapPSTip
    ''' <summary>
    ''' Zero-based index of the page PrintPage draws next; the first row on a page is item pageCount
    ''' * (linesPerPage + 1).
    ''' </summary>
    Dim pageCount As Integer = 0
    ''' <summary>
    ''' Zero means the page count has not been worked out yet; PrintPage sets it on its first call
    ''' and sets it back to zero when a run ends.
    ''' </summary>
    Dim pageTotal As Integer = 0
    ''' <summary>
    ''' Zero-based page shown in the preview; the status label shows it plus one.
    ''' </summary>
    Dim DisplayPage As Integer = 0
    ''' <summary>
    ''' Keeps the page count after pageTotal has been reset, so the navigation buttons still know
    ''' the last page.
    ''' </summary>
    Dim nNrOfPages As Integer
    ''' <summary>
    ''' Set to 10 in PrintPage; rows are indexed 0 to linesPerPage, so each page holds 11 rows.
    ''' </summary>
    Dim linesPerPage As Integer

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        PrintDialog1.PrinterSettings.Collate = False
        PrintDialog1.AllowPrintToFile = False
        PrintDialog1.AllowSelection = False
        PrintDialog1.AllowSomePages = False
        ' Binding the dialog to PrintDocument1 makes the printer the user picks apply to that
        ' document.
        PrintDialog1.Document = PrintDocument1

        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
            ' StandardPrintController prints without the page-progress dialog that Windows Forms
            ' shows by default.
            PrintDocument1.PrintController = New Printing.StandardPrintController
            PrintDocument1.Print()
        End If
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        PrintPreviewControl1.StartPage = 0
        DisplayPage = 0
        ToolStripStatusLabel1.Text = "Pagina curentă: 1"
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        ' At page 0 the click does nothing, so DisplayPage never goes below zero.
        If DisplayPage <> 0 Then
            DisplayPage -= 1
            PrintPreviewControl1.StartPage = DisplayPage
            ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
        End If
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        ' Stops at nNrOfPages - 1, the last zero-based page; e.g. with 3 pages, Next moves no
        ' further once DisplayPage is 2.
        If DisplayPage < nNrOfPages - 1 Then
            DisplayPage += 1
            PrintPreviewControl1.StartPage = DisplayPage
            ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
        End If
    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        ' Jumps to the last page that PrintPage counted.
        PrintPreviewControl1.StartPage = nNrOfPages - 1
        DisplayPage = nNrOfPages - 1
        ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
    End Sub

    Private Sub LătimeaPaginiiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LătimeaPaginiiToolStripMenuItem.Click
        ' AutoZoom fits the whole page into the control, in place of a fixed Zoom factor.
        PrintPreviewControl1.AutoZoom = True
        ToolStripStatusLabel3.Text = "Zoom: Auto"
    End Sub

    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        ' Zoom is a scale factor, so 4 shows the page at 400%; the items below use 2, 1, 0.5 and
        ' 0.25.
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
        ' Opens the help file named by HelpProvider1.HelpNamespace, with this form as owner.
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace)
    End Sub

    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        Me.Close()
    End Sub

    Private Sub frmrappsTip_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Disposing on close means the form cannot be shown again; a new instance is needed.
        Me.Dispose()
    End Sub

    Private Sub frmRapPSTip_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        PrintPreviewControl1.Zoom = 1
        ToolStripStatusLabel3.Text = "Zoom: 100%"
        ToolStripStatusLabel1.Text = "Pagina curentă: 1"
        ' The 1000-unit-wide table is laid out for a landscape page.
        PrintDocument1.DefaultPageSettings.Landscape = True
        ' Sets the document name to the item count divided by ten, rounded up, as text; e.g. 25
        ' items give "3".
        PrintDocument1.DocumentName = CStr(CInt(Math.Ceiling(frmRapPS.ListView1.Items.Count / 10)))
    End Sub

    Private Sub frmRapPSTip_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Each of the three status labels gets 205/640 of the form width; e.g. a 640-wide form
        ' gives three 205-wide labels.
        ToolStripStatusLabel1.Width = Me.Width * 205 / 640
        ToolStripStatusLabel2.Width = Me.Width * 205 / 640
        ToolStripStatusLabel3.Width = Me.Width * 205 / 640
    End Sub

    ''' <summary>
    ''' Draws one page: a header band, column titles, an 11-row grid, then up to 11 ListView rows.
    ''' On the page where the rows run out, it also draws the TOTAL cell and ends the run.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim g As Single = 35
        Dim v As Single = 35
        Dim vin As String = ""
        Dim i As Integer
        Dim k As Integer = 1
        Dim printFont As New Font("Arial", 14, FontStyle.Bold, GraphicsUnit.Point)
        Dim printFont2 As New Font("Arial", 11, FontStyle.Bold, GraphicsUnit.Point)
        Dim printFont3 As New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Point)
        Dim printFont4 As New Font("Arial", 9, FontStyle.Regular, GraphicsUnit.Point)
        Dim printFont5 As New Font("Arial", 9, FontStyle.Bold, GraphicsUnit.Point)

        ' Only the first page of a run computes the count. Each page has 11 rows, and the total
        ' takes one extra row; e.g. 25 items give Ceiling(26 / 11) = 3 pages.
        If pageTotal = 0 Then
            linesPerPage = 10
            pageTotal = Math.Ceiling((frmRapPS.ListView1.Items.Count + 1) / (linesPerPage + 1))
            nNrOfPages = pageTotal
            ToolStripStatusLabel2.Text = "Număr de pagini: " & pageTotal
        End If

        ' The header is one band 60 high starting at (35, 35): a 275-wide name box, a 525-wide
        ' grey title box and a 200-wide page box, 1000 wide in all.
        Dim textRect As New RectangleF(g, v, 275, 60)
        Dim format As StringFormat = _
              New StringFormat(StringFormatFlags.NoClip)

        Dim settings As New AppSettings(AppSettings.Config.PrivateFile)
        format.Alignment = StringAlignment.Center
        format.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        ' The left box shows the "Denumire" value read from the private AppSettings file.
        e.Graphics.DrawString(settings.GetSetting("Denumire"), printFont2, Brushes.Black, textRect, format)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(textRect))
        textRect = New RectangleF(g + 275, v, 525, 60)
        e.Graphics.FillRectangle(Brushes.LightGray, Rectangle.Truncate(textRect))
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(textRect))
        textRect = New RectangleF(g + 275, v + 5, 525, 55)
        ' The second title line comes from the item selected in frmRapSelPS.ListBox1, so an item
        ' must be selected there before this runs.
        e.Graphics.DrawString("Raport - Produse/Servicii" & Chr(13) & Chr(10) & frmRapSelPS.ListBox1.SelectedItem.ToString, printFont, Brushes.Black, textRect, format)
        textRect = New RectangleF(g + 800, v, 200, 60)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(textRect))
        textRect = New RectangleF(g + 800, v + 25, 200, 60)
        ' pageCount is zero-based, so the label shows it plus one; e.g. the third page reads
        ' "Pagina 3 din 3".
        e.Graphics.DrawString("Pagina " & pageCount + 1 & " din " & pageTotal, printFont3, Brushes.Black, textRect, format)

        ' Column titles sit in a grey row 45 high at y = v + 60. The x offsets 0, 150, 250, 350,
        ' 500, 600, 800 and 900 match the data columns below.
        textRect = New RectangleF(g, v + 60, 1000, 45)
        e.Graphics.FillRectangle(Brushes.LightGray, Rectangle.Truncate(textRect))
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(textRect))
        textRect = New RectangleF(g, v + 60, 150, 45)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(textRect))
        textRect = New RectangleF(g, v + 75, 150, 20)
        e.Graphics.DrawString("Cumpărător", printFont3, Brushes.Black, textRect, format)
        textRect = New RectangleF(g + 150, v + 60, 100, 45)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(textRect))
        textRect = New RectangleF(g + 150, v + 75, 100, 20)
        e.Graphics.DrawString("Nr. Reg. Com.", printFont3, Brushes.Black, textRect, format)
        textRect = New RectangleF(g + 250, v + 60, 100, 45)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(textRect))
        textRect = New RectangleF(g + 250, v + 75, 100, 20)
        e.Graphics.DrawString("CIF/CNP", printFont3, Brushes.Black, textRect, format)
        textRect = New RectangleF(g + 350, v + 60, 150, 45)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(textRect))
        textRect = New RectangleF(g + 350, v + 75, 150, 20)
        e.Graphics.DrawString("Sediul", printFont3, Brushes.Black, textRect, format)
        textRect = New RectangleF(g + 500, v + 60, 100, 45)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(textRect))
        textRect = New RectangleF(g + 500, v + 75, 100, 20)
        e.Graphics.DrawString("Judeţul", printFont3, Brushes.Black, textRect, format)
        textRect = New RectangleF(g + 600, v + 60, 200, 45)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(textRect))
        textRect = New RectangleF(g + 600, v + 75, 200, 20)
        e.Graphics.DrawString("Contul", printFont3, Brushes.Black, textRect, format)
        textRect = New RectangleF(g + 800, v + 60, 100, 45)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(textRect))
        textRect = New RectangleF(g + 800, v + 75, 100, 20)
        e.Graphics.DrawString("Banca", printFont3, Brushes.Black, textRect, format)
        textRect = New RectangleF(g + 900, v + 60, 100, 45)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(textRect))
        textRect = New RectangleF(g + 900, v + 75, 100, 20)
        e.Graphics.DrawString("Total (LEI)", printFont3, Brushes.Black, textRect, format)

        ' Draws all 11 row outlines whether or not there are items to fill them, so every page has
        ' the same grid.
        For i = 0 To linesPerPage
            ' Row i starts 105 below the header top and each row is 60 high; e.g. row 10 starts at
            ' 35 + 600 + 105 = 740 and ends at 800.
            Dim a As Integer = v + i * 60 + 105
            textRect = New RectangleF(g, a, 1000, 60)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(textRect))
            'partea de jos
            textRect = New RectangleF(g, a, 150, 60)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(textRect))
            textRect = New RectangleF(g + 150, a, 100, 60)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(textRect))
            textRect = New RectangleF(g + 250, a, 100, 60)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(textRect))
            textRect = New RectangleF(g + 350, a, 150, 60)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(textRect))
            textRect = New RectangleF(g + 500, a, 100, 60)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(textRect))
            textRect = New RectangleF(g + 600, a, 200, 60)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(textRect))
            textRect = New RectangleF(g + 800, a, 100, 60)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(textRect))
            textRect = New RectangleF(g + 900, a, 100, 60)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(textRect))
        Next

        'append a line to the total
        If pageCount * (linesPerPage + 1) + k = frmRapPS.ListView1.Items.Count + 1 Then
            ' Reached when the page would begin exactly at Items.Count, with no items left; e.g.
            ' 22 items give 3 pages, and page 2 holds only the total.
            Dim j As Integer
            Dim dTotal As Double = 0
            For j = 0 To frmRapPS.ListView1.Items.Count - 1
                ' Sums column 8 (SubItems(7)) over all items, not just this page. Text that cannot
                ' convert to Double throws InvalidCastException.
                dTotal += CType(frmRapPS.ListView1.Items(j).SubItems(7).Text, Double)
            Next
            Dim a As Integer = v + 105
            textRect = New RectangleF(g + 900, a, 100, 60)
            ' The total goes in the last column of the first row, formatted with the
            ' GeneralProc.sZecimale format string.
            e.Graphics.DrawString("TOTAL:" & Chr(13) & Chr(10) & dTotal.ToString(GeneralProc.sZecimale) & " LEI", printFont5, Brushes.Black, textRect, format)
            ' Resetting here lets the next preview or print start at page one and recount the
            ' pages.
            pageCount = 0
            pageTotal = 0
            k = 1
            e.HasMorePages = False
            Return
        Else
            'draw values in the Columns
            'coloana1
            Dim a As Integer = v + 105
            textRect = New RectangleF(g, a, 150, 60)
            ' Row 0 of the page is drawn before the loop; the loop then fills rows 1 to
            ' linesPerPage.
            vin = frmRapPS.ListView1.Items(pageCount * (linesPerPage + 1)).Text
            e.Graphics.DrawString(vin, printFont4, Brushes.Black, textRect, format)
            'coloana2
            textRect = New RectangleF(g + 150, a, 100, 60)
            vin = frmRapPS.ListView1.Items(pageCount * (linesPerPage + 1)).SubItems(1).Text
            e.Graphics.DrawString(vin, printFont4, Brushes.Black, textRect, format)
            'coloana3
            textRect = New RectangleF(g + 250, a, 100, 60)
            vin = frmRapPS.ListView1.Items(pageCount * (linesPerPage + 1)).SubItems(2).Text
            e.Graphics.DrawString(vin, printFont4, Brushes.Black, textRect, format)
            'coloana4
            textRect = New RectangleF(g + 350, a, 150, 60)
            vin = frmRapPS.ListView1.Items(pageCount * (linesPerPage + 1)).SubItems(3).Text
            e.Graphics.DrawString(vin, printFont4, Brushes.Black, textRect, format)
            'coloana5
            textRect = New RectangleF(g + 500, a, 100, 60)
            vin = frmRapPS.ListView1.Items(pageCount * (linesPerPage + 1)).SubItems(4).Text
            e.Graphics.DrawString(vin, printFont4, Brushes.Black, textRect, format)
            'coloana6
            textRect = New RectangleF(g + 600, a, 200, 60)
            vin = frmRapPS.ListView1.Items(pageCount * (linesPerPage + 1)).SubItems(5).Text
            e.Graphics.DrawString(vin, printFont4, Brushes.Black, textRect, format)
            'coloana7
            textRect = New RectangleF(g + 800, a, 100, 60)
            vin = frmRapPS.ListView1.Items(pageCount * (linesPerPage + 1)).SubItems(6).Text
            e.Graphics.DrawString(vin, printFont4, Brushes.Black, textRect, format)
            'coloana8
            textRect = New RectangleF(g + 900, a, 100, 60)
            vin = frmRapPS.ListView1.Items(pageCount * (linesPerPage + 1)).SubItems(7).Text
            e.Graphics.DrawString(vin, printFont4, Brushes.Black, textRect, format)

            ' k is the row on this page, and the item index is pageCount * 11 + k.
            While k <= linesPerPage
                ' When the item index reaches Items.Count, the items have run out, and row k gets
                ' the total instead; e.g. with 25 items, page 2 shows items 22 to 24 and puts
                ' TOTAL in row 3.
                If pageCount * (linesPerPage + 1) + k = frmRapPS.ListView1.Items.Count Then
                    Dim j As Integer
                    Dim dTotal As Double = 0
                    For j = 0 To frmRapPS.ListView1.Items.Count - 1
                        dTotal += CType(frmRapPS.ListView1.Items(j).SubItems(7).Text, Double)
                    Next

                    ' Same row height and offset as the grid, so the total sits inside row k's
                    ' last cell.
                    a = v + k * 60 + 105
                    textRect = New RectangleF(g + 900, a, 100, 60)
                    e.Graphics.DrawString("TOTAL:" & Chr(13) & Chr(10) & dTotal.ToString(GeneralProc.sZecimale) & " LEI", printFont5, Brushes.Black, textRect, format)
                    pageCount = 0
                    pageTotal = 0
                    k = 1
                    e.HasMorePages = False
                    Return
                End If

                a = v + k * 60 + 105
                'partea de jos
                textRect = New RectangleF(g, a, 150, 60)
                ' Columns are read in order from item text, then SubItems(1) to SubItems(7), into
                ' the same x offsets as the column titles.
                vin = frmRapPS.ListView1.Items(pageCount * (linesPerPage + 1) + k).Text
                e.Graphics.DrawString(vin, printFont4, Brushes.Black, textRect, format)

                textRect = New RectangleF(g + 150, a, 100, 60)
                vin = frmRapPS.ListView1.Items(pageCount * (linesPerPage + 1) + k).SubItems(1).Text
                e.Graphics.DrawString(vin, printFont4, Brushes.Black, textRect, format)

                textRect = New RectangleF(g + 250, a, 100, 60)
                vin = frmRapPS.ListView1.Items(pageCount * (linesPerPage + 1) + k).SubItems(2).Text
                e.Graphics.DrawString(vin, printFont4, Brushes.Black, textRect, format)

                textRect = New RectangleF(g + 350, a, 150, 60)
                vin = frmRapPS.ListView1.Items(pageCount * (linesPerPage + 1) + k).SubItems(3).Text
                e.Graphics.DrawString(vin, printFont4, Brushes.Black, textRect, format)

                textRect = New RectangleF(g + 500, a, 100, 60)
                vin = frmRapPS.ListView1.Items(pageCount * (linesPerPage + 1) + k).SubItems(4).Text
                e.Graphics.DrawString(vin, printFont4, Brushes.Black, textRect, format)

                textRect = New RectangleF(g + 600, a, 200, 60)
                vin = frmRapPS.ListView1.Items(pageCount * (linesPerPage + 1) + k).SubItems(5).Text
                e.Graphics.DrawString(vin, printFont4, Brushes.Black, textRect, format)

                textRect = New RectangleF(g + 800, a, 100, 60)
                vin = frmRapPS.ListView1.Items(pageCount * (linesPerPage + 1) + k).SubItems(6).Text
                e.Graphics.DrawString(vin, printFont4, Brushes.Black, textRect, format)

                textRect = New RectangleF(g + 900, a, 100, 60)
                vin = frmRapPS.ListView1.Items(pageCount * (linesPerPage + 1) + k).SubItems(7).Text
                e.Graphics.DrawString(vin, printFont4, Brushes.Black, textRect, format)

                k = k + 1
            End While

            ' A full page of 11 rows was drawn without running out of items, so move on to the
            ' next page.
            pageCount = pageCount + 1

            ' HasMorePages = True makes PrintDocument raise PrintPage again for the next page.
            If pageCount < pageTotal Then
                e.HasMorePages = True
            Else
                ' Ends the run and clears the counters, the same way as the total branches do.
                pageCount = 0
                pageTotal = 0
                k = 1
                e.HasMorePages = False
            End If
        End If

    End Sub

End Class
