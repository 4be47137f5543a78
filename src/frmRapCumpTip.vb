''' <summary>
''' Previews and prints a buyer report built from the rows of frmRapCump.ListView1, with toolbar
''' buttons for page navigation, zoom, help and printing. PrintDocument1_PrintPage draws one page
''' per call: a header band, a 31-row grid, up to 31 items, and a totals row after the last item.
''' The counters pageCount and pageTotal persist between calls, so each call knows which slice of
''' items to draw. They return to zero when the last page is drawn, so the next preview or print run
''' starts again from page one. The navigation handlers rely on nNrOfPages, which the first page of
''' a run fills in.
''' </summary>
Public Class frmRapCumpTip
    ''' <summary>
    ''' Zero-based index of the page PrintPage draws next. Its first item index is pageCount *
    ''' (linesPerPage + 1), for example 31 for the second page.
    ''' </summary>
    Dim pageCount As Integer = 0
    ''' <summary>
    ''' Page count of the current run. Zero means the next PrintPage call is the first of a run and
    ''' must compute the count.
    ''' </summary>
    Dim pageTotal As Integer = 0
    ''' <summary>
    ''' Zero-based page shown in the preview. The status bar displays it plus one.
    ''' </summary>
    Dim DisplayPage As Integer = 0

    ''' <summary>
    ''' Copy of pageTotal that survives the reset at the end of a run, so the navigation buttons
    ''' still know which page is last.
    ''' </summary>
    Dim nNrOfPages As Integer

    ''' <summary>
    ''' Set to 30 on the first page of a run. Each page then has linesPerPage + 1 rows, numbered 0
    ''' through linesPerPage.
    ''' </summary>
    Dim linesPerPage As Integer
    ''' <summary>
    ''' Sends every page to the chosen printer, with collation, print-to-file, selection and page
    ''' ranges turned off. StandardPrintController prints without the progress dialog. The same
    ''' PrintPage handler runs again from page one, relying on the counters having been reset at the
    ''' end of the previous run.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        PrintDialog1.PrinterSettings.Collate = False
        PrintDialog1.AllowPrintToFile = False
        PrintDialog1.AllowSelection = False
        PrintDialog1.AllowSomePages = False
        PrintDialog1.Document = PrintDocument1
        If PrintDialog1.ShowDialog = DialogResult.OK Then
            PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
            PrintDocument1.PrintController = New Printing.StandardPrintController
            PrintDocument1.Print()
        End If
    End Sub
    ''' <summary>
    ''' Jumps to the first page.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        PrintPreviewControl1.StartPage = 0
        DisplayPage = 0
        ToolStripStatusLabel1.Text = "Pagina curentă: 1"
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        ' Steps back one page and does nothing when the first page is already shown.
        If DisplayPage <> 0 Then

            DisplayPage = DisplayPage - 1
            PrintPreviewControl1.StartPage = DisplayPage
            ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
        End If
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        ' Steps forward only while a later page exists. With nNrOfPages = 3, DisplayPage stops at
        ' 2.
        If DisplayPage < nNrOfPages - 1 Then
            DisplayPage = DisplayPage + 1
            PrintPreviewControl1.StartPage = DisplayPage
            ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
        End If
    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        ' Jumps to the last page, index nNrOfPages - 1.
        PrintPreviewControl1.StartPage = (nNrOfPages - 1)
        DisplayPage = nNrOfPages - 1
        ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
    End Sub

    Private Sub LătimeaPaginiiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LătimeaPaginiiToolStripMenuItem.Click
        ' Lets the control scale the page to fit its area.
        PrintPreviewControl1.AutoZoom = True
        ToolStripStatusLabel3.Text = "Zoom: Auto"
    End Sub

    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        ' Zoom is a scale factor, so 4 shows the page at 400%. The menu items below follow the
        ' same rule down to 0.25 for 25%.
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
        ' Opens the help file named by HelpProvider1.
        Help.ShowHelp(Me, Me.HelpProvider1.HelpNamespace)
    End Sub

    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        Me.Close()
    End Sub

    Private Sub frmrapcumpTip_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub frmRapCumpTip_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Starts the preview at 100% on the first page.
        PrintPreviewControl1.Zoom = 1
        ToolStripStatusLabel3.Text = "Zoom: 100%"
        ToolStripStatusLabel1.Text = "Pagina curentă: 1"
        ' The document name becomes the item count divided by 30, rounded up and converted to
        ' text. For example, 40 items give "2".
        PrintDocument1.DocumentName = CInt(Math.Ceiling(frmRapCump.ListView1.Items.Count / 30))
    End Sub

    Private Sub frmRapCumpTip_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Gives each of the three status labels 205/640 of the form width. At 640 pixels wide,
        ' each label is 205, for 615 in all.
        ToolStripStatusLabel1.Width = CInt(Me.Width * 205 / 640)
        ToolStripStatusLabel2.Width = CInt(Me.Width * 205 / 640)
        ToolStripStatusLabel3.Width = CInt(Me.Width * 205 / 640)
    End Sub
''' <summary>
''' Row r of page p shows item p * 31 + r. The totals row takes the position right after the last
''' item, either on the same page or at the top of a new one.
''' </summary>
Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim printFont As Font
        Dim leftMargin As Single = 35
        Dim topMargin As Single = 35
        Dim yPos As Integer
        Dim line As String = ""


        Dim i As Integer
        Dim iNr As Integer = 1

        printFont = New Font("Arial", 14, FontStyle.Bold, GraphicsUnit.Point)
        Dim printFontTitlu As Font = New Font("Arial", 11, FontStyle.Bold, GraphicsUnit.Point)
        Dim printfontTabel As Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Point)
        Dim printfontTabelText As Font = New System.Drawing.Font("Arial", 9, FontStyle.Regular, GraphicsUnit.Point)
        Dim printfontTotaluri As Font = New Font("Arial", 9, FontStyle.Bold, GraphicsUnit.Point)

        ' Only the first call of a run computes the page count. Later calls reuse it until a run
        ' ending sets it back to zero.
        If pageTotal = 0 Then
            linesPerPage = 30
            ' Math.Ceiling returns a Double, which is narrowed to Integer here. The totals take the
            ' row after the items. For example, 40 items and the totals: 41 / 31 = 1.32, which gives 2.
            pageTotal = Math.Ceiling((frmRapCump.ListView1.Items.Count + 1) / (linesPerPage + 1))
            ' Kept apart from pageTotal, which is cleared when the run ends.
            nNrOfPages = pageTotal
            ToolStripStatusLabel2.Text = "Număr de pagini: " & pageTotal
        End If

        ' The header band is 60 high and holds three boxes side by side: the company name (275
        ' wide), the grey title box (275) and the page-number box (200). Together they are 750
        ' wide, the same as the table.
        Dim rectLayout As New RectangleF(leftMargin, topMargin, 275, 60)
        Dim format As StringFormat = New StringFormat(StringFormatFlags.NoClip)
        Dim s As AppSettings = New AppSettings(AppSettings.Config.PrivateFile)

        format.Alignment = StringAlignment.Center
        format.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None

        ' The company name comes from the Denumire setting.
        e.Graphics.DrawString(s.GetSetting("Denumire"), printFontTitlu, Brushes.Black, rectLayout, format)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rectLayout))
        rectLayout = New RectangleF(leftMargin + 275, topMargin, 275, 60)
        e.Graphics.FillRectangle(Brushes.LightGray, Rectangle.Truncate(rectLayout))
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rectLayout))

        ' The title line is centred in the grey box. It requires an item selected in
        ' frmRapSelCump.ListBox1, because calling ToString on an empty selection throws.
        rectLayout = New RectangleF(leftMargin + 275, topMargin + 20, 275, 20)
        'Titlu-----------------------------------------------------------------------------------------------------------------------------------------
        e.Graphics.DrawString("Raport - Cumpărător - " & frmRapSelCump.ListBox1.SelectedItem.ToString, printFont, Brushes.Black, rectLayout, format)
        '-------------------------------------------------------------------------------------------------------------------------------------------
        rectLayout = New RectangleF(leftMargin + 550, topMargin, 200, 60)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rectLayout))
        rectLayout = New RectangleF(leftMargin + 550, topMargin + 25, 200, 20)
        ' pageCount is zero-based, so the first page reads "Pagina 1 din N".
        e.Graphics.DrawString("Pagina " & pageCount + 1 & " din " & pageTotal, printfontTabel, Brushes.Black, rectLayout, format)

        'Antet tabel------------------------------------------------------------------------------------------------------------------------------------
        rectLayout = New RectangleF(leftMargin, topMargin + 60, 750, 30)
        e.Graphics.FillRectangle(Brushes.LightGray, Rectangle.Truncate(rectLayout))
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rectLayout))

        ' Columns start at offsets 0, 300, 450 and 600 and are 300, 150, 150 and 150 wide. The
        ' body rows and the totals reuse these offsets.
        rectLayout = New RectangleF(leftMargin, topMargin + 60, 300, 30)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rectLayout))
        e.Graphics.DrawString("Produse/servicii", printfontTabel, Brushes.Black, rectLayout, format)
        rectLayout = New RectangleF(leftMargin + 300, topMargin + 60, 150, 30)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rectLayout))
        e.Graphics.DrawString("Valoare (LEI)", printfontTabel, Brushes.Black, rectLayout, format)
        rectLayout = New RectangleF(leftMargin + 450, topMargin + 60, 150, 30)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rectLayout))
        e.Graphics.DrawString("Valoare TVA (LEI)", printfontTabel, Brushes.Black, rectLayout, format)
        rectLayout = New RectangleF(leftMargin + 600, topMargin + 60, 150, 30)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rectLayout))
        e.Graphics.DrawString("Total (LEI)", printfontTabel, Brushes.Black, rectLayout, format)
        'corpul tabelului-------------------------------------------------------------------------------------------------------------------------------
        For i = 0 To linesPerPage
            ' Draws the empty grid for all linesPerPage + 1 rows, whether or not they receive
            ' data. Row i starts 30 * i below the header, so row 0 is at 125 and row 30 at 1025.
            yPos = CInt(topMargin + (i * 30) + 90)
            rectLayout = New RectangleF(leftMargin, yPos, 750, 30)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rectLayout))
            rectLayout = New RectangleF(leftMargin, yPos, 300, 30)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rectLayout))
            rectLayout = New RectangleF(leftMargin + 300, yPos, 150, 30)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rectLayout))
            rectLayout = New RectangleF(leftMargin + 450, yPos, 150, 30)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rectLayout))
            rectLayout = New RectangleF(leftMargin + 600, yPos, 150, 30)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rectLayout))
        Next

        ' True when this page starts past the last item, that is, when pageCount * 31 equals the
        ' item count, so the totals get a page of their own. With 31 items, page 0 is full, and on
        ' page 1 the test reads 31 + 1 = 32. With no items the test holds on page 0, so an empty
        ' list prints zero totals.
        If pageCount * (linesPerPage + 1) + iNr = frmRapCump.ListView1.Items.Count + 1 Then
            'cazul ultimei pagini----------------------------------------------------------------------------------------------------------------------

            Dim jNr As Integer
            Dim TotalValoare As Double = 0
            Dim TotalTVA As Double = 0
            Dim Total As Double = 0
            ' The totals cover every item in the list, not only this page. Each SubItem text is
            ' converted to Double by Visual Basic string conversion, so text that is not a number
            ' throws.
            For jNr = 0 To frmRapCump.ListView1.Items.Count - 1
                TotalValoare = TotalValoare + frmRapCump.ListView1.Items(jNr).SubItems(1).Text
                TotalTVA = TotalTVA + frmRapCump.ListView1.Items(jNr).SubItems(2).Text
                Total = Total + frmRapCump.ListView1.Items(jNr).SubItems(3).Text
            Next
            ' The totals go in the first body row, under the three value columns.
            yPos = CInt(topMargin + 90)
            rectLayout = New RectangleF(leftMargin + 300, yPos, 150, 30)
            ' sZecimale is the numeric format string for all three totals.
            e.Graphics.DrawString("TOTAL Valoare:" & ControlChars.NewLine & TotalValoare.ToString(sZecimale) & " LEI", printfontTotaluri, Brushes.Black, rectLayout, format)
            rectLayout = New RectangleF(leftMargin + 450, yPos, 150, 30)
            e.Graphics.DrawString("TOTAL T.V.A.:" & ControlChars.NewLine & TotalTVA.ToString(sZecimale) & " LEI", printfontTotaluri, Brushes.Black, rectLayout, format)
            rectLayout = New RectangleF(leftMargin + 600, yPos, 150, 30)
            e.Graphics.DrawString("TOTAL:" & ControlChars.NewLine & Total.ToString(sZecimale) & " LEI", printfontTotaluri, Brushes.Black, rectLayout, format)

            ' Setting pageTotal back to zero makes the next run, such as printing after preview,
            ' recompute the count and start at page one.
            pageCount = 0 : pageTotal = 0 : iNr = 1
            e.HasMorePages = False

        Else
            ' Row 0 always holds an item here, because the branch above already handled the case
            ' where index pageCount * 31 equals the item count.
            yPos = CInt(topMargin + 90)
            rectLayout = New RectangleF(leftMargin, yPos, 300, 30)
            'prima linie (subtitlu)
            line = frmRapCump.ListView1.Items(pageCount * (linesPerPage + 1)).Text
            e.Graphics.DrawString(line, printfontTabelText, Brushes.Black, rectLayout, format)
            rectLayout = New RectangleF(leftMargin + 300, yPos, 150, 30)
            line = frmRapCump.ListView1.Items(pageCount * (linesPerPage + 1)).SubItems(1).Text
            e.Graphics.DrawString(line, printfontTabelText, Brushes.Black, rectLayout, format)
            rectLayout = New RectangleF(leftMargin + 450, yPos, 150, 30)
            line = frmRapCump.ListView1.Items(pageCount * (linesPerPage + 1)).SubItems(2).Text
            e.Graphics.DrawString(line, printfontTabelText, Brushes.Black, rectLayout, format)
            rectLayout = New RectangleF(leftMargin + 600, yPos, 150, 30)
            line = frmRapCump.ListView1.Items(pageCount * (linesPerPage + 1)).SubItems(3).Text
            e.Graphics.DrawString(line, printfontTabelText, Brushes.Black, rectLayout, format)

            ' Fills rows 1 to linesPerPage with the following items and stops at the row after the
            ' last item.
            While iNr <= linesPerPage
                ' Index pageCount * 31 + iNr equals the count once the items run out, and the
                ' totals take this row. For example, with 40 items, page 1 shows items 31 to 39 in
                ' rows 0 to 8 and the totals in row 9.
                If pageCount * (linesPerPage + 1) + iNr = frmRapCump.ListView1.Items.Count Then
                    Dim jNr As Integer
                    Dim TotalValoare As Double = 0
                    Dim TotalTVA As Double = 0
                    Dim Total As Double = 0
                    For jNr = 0 To frmRapCump.ListView1.Items.Count - 1
                        TotalValoare = TotalValoare + frmRapCump.ListView1.Items(jNr).SubItems(1).Text
                        TotalTVA = TotalTVA + frmRapCump.ListView1.Items(jNr).SubItems(2).Text
                        Total = Total + frmRapCump.ListView1.Items(jNr).SubItems(3).Text
                    Next
                    ' These are the same totals as in the first-row case, placed at row iNr
                    ' instead.
                    yPos = CInt(topMargin + (iNr * 30) + 90)
                    rectLayout = New RectangleF(leftMargin + 300, yPos, 150, 30)
                    e.Graphics.DrawString("TOTAL Valoare:" & ControlChars.NewLine & TotalValoare.ToString(sZecimale) & " LEI", printfontTotaluri, Brushes.Black, rectLayout, format)
                    rectLayout = New RectangleF(leftMargin + 450, yPos, 150, 30)
                    e.Graphics.DrawString("TOTAL T.V.A.:" & ControlChars.NewLine & TotalTVA.ToString(sZecimale) & " LEI", printfontTotaluri, Brushes.Black, rectLayout, format)
                    rectLayout = New RectangleF(leftMargin + 600, yPos, 150, 30)
                    e.Graphics.DrawString("TOTAL:" & ControlChars.NewLine & Total.ToString(sZecimale) & " LEI", printfontTotaluri, Brushes.Black, rectLayout, format)


                    pageCount = 0 : pageTotal = 0 : iNr = 1
                    e.HasMorePages = False

                    ' Exit Sub skips the page increment below, since the run is over.
                    Exit Sub
                End If


                ' Row iNr of this page. For example, iNr = 1 lands at 155.
                yPos = CInt(topMargin + (iNr * 30) + 90)

                rectLayout = New RectangleF(leftMargin, yPos, 300, 30)
                line = frmRapCump.ListView1.Items(pageCount * (linesPerPage + 1) + iNr).Text
                e.Graphics.DrawString(line, printfontTabelText, Brushes.Black, rectLayout, format)
                rectLayout = New RectangleF(leftMargin + 300, yPos, 150, 30)
                line = frmRapCump.ListView1.Items(pageCount * (linesPerPage + 1) + iNr).SubItems(1).Text
                e.Graphics.DrawString(line, printfontTabelText, Brushes.Black, rectLayout, format)
                rectLayout = New RectangleF(leftMargin + 450, yPos, 150, 30)
                line = frmRapCump.ListView1.Items(pageCount * (linesPerPage + 1) + iNr).SubItems(2).Text
                e.Graphics.DrawString(line, printFontTabelText, Brushes.Black, rectLayout, format)
                rectLayout = New RectangleF(leftMargin + 600, yPos, 150, 30)
                line = frmRapCump.ListView1.Items(pageCount * (linesPerPage + 1) + iNr).SubItems(3).Text
                e.Graphics.DrawString(line, printFontTabelText, Brushes.Black, rectLayout, format)
                iNr = iNr + 1

            End While
            ' The page was filled without reaching the totals, so the next call continues at item
            ' pageCount * 31.
            pageCount += 1
            If pageCount < pageTotal Then
                e.HasMorePages = True
            Else
                ' Resets the counters the same way as the other run endings, so a new run starts
                ' from page one.
                pageCount = 0 : pageTotal = 0 : iNr = 1
                e.HasMorePages = False

            End If
        End If
    End Sub

End Class
