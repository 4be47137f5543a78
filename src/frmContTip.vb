''' <summary>
''' Shows a print preview of the account list held in one of frmCont's ListViews and prints it as a
''' boxed table of IBAN, bank, currency and notes, 31 rows per page under a header with the company
''' name and page number. Load picks the source list from the shared bTipCauta flag, which
''' FormClosing clears again. PrintPage lays out one page per call and keeps pageCount and pageTotal
''' across calls, resetting both after the last page so the next preview or print run starts over.
''' The page total it computes is copied into nNrOfPages, which bounds the toolbar's page navigation
''' through DisplayPage, while the menu items only change the preview zoom.
''' </summary>
Public Class frmContTip

    ' Print Document
    Dim pageCount As Integer = 0
    ''' <summary>
    ''' Number of pages in the current run; 0 means PrintPage must work it out again on its next
    ''' call.
    ''' </summary>
    Dim pageTotal As Integer = 0
    ''' <summary>
    ''' Zero-based page shown in the preview, kept in step with PrintPreviewControl1.StartPage.
    ''' </summary>
    Dim DisplayPage As Integer = 0
    ''' <summary>
    ''' Last page total computed, kept after pageTotal is reset so navigation still knows the last
    ''' page.
    ''' </summary>
    Dim nNrOfPages As Integer
    ''' <summary>
    ''' Set to 30 by PrintPage; a page holds linesPerPage + 1 items because rows run from 0 to
    ''' linesPerPage.
    ''' </summary>
    Dim linesPerPage As Integer
    ''' <summary>
    ''' Source list chosen in Load; each item needs at least three subitems after its text, as
    ''' PrintPage reads SubItems(1) to SubItems(3).
    ''' </summary>
    Dim lstLista As ListView


    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click

        ' Limits the dialog to whole-document printing, then copies the chosen printer settings
        ' into PrintDocument1 so PrintPage runs against that printer.
        PrintDialog1.PrinterSettings.Collate = False
        PrintDialog1.AllowPrintToFile = False
        PrintDialog1.AllowSelection = False
        PrintDialog1.AllowSomePages = False
        PrintDialog1.Document = PrintDocument1

        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
            ' StandardPrintController prints without showing a status dialog.
            PrintDocument1.PrintController = New Printing.StandardPrintController
            PrintDocument1.Print()
        End If
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ' The label shows pages 1-based, so index 0 reads as page 1.
        PrintPreviewControl1.StartPage = 0
        DisplayPage = 0
        ToolStripStatusLabel1.Text = "Pagina curentă: 1"
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        ' Stops at index 0. Since + binds tighter than &, DisplayPage + 1 is added before joining,
        ' so index 2 shows as 3.
        If DisplayPage <> 0 Then
            DisplayPage = DisplayPage - 1
            PrintPreviewControl1.StartPage = DisplayPage
            ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
        End If
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        ' The upper bound comes from nNrOfPages; before any page total is computed it is 0, so 0 <
        ' -1 fails and nothing happens. With 3 pages it stops at index 2.
        If DisplayPage < nNrOfPages - 1 Then
            DisplayPage = DisplayPage + 1
            PrintPreviewControl1.StartPage = DisplayPage
            ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
        End If
    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        ' Relies on nNrOfPages having been set by a rendered preview; does nothing while it is 0.
        If nNrOfPages = 0 Then Exit Sub
        ' With 3 pages this sets StartPage to 2 and shows page 3.
        PrintPreviewControl1.StartPage = nNrOfPages - 1
        DisplayPage = nNrOfPages - 1
        ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
    End Sub

    Private Sub LătimeaPaginiiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LătimeaPaginiiToolStripMenuItem.Click
        ' AutoZoom fits the page to the control; the fixed-zoom items below turn it off again
        ' because setting Zoom clears AutoZoom.
        PrintPreviewControl1.AutoZoom = True
        ToolStripStatusLabel3.Text = "Zoom: Auto"
    End Sub

    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        ' Zoom is a scale factor, so 4 means 400% and 0.25 means 25%.
        PrintPreviewControl1.Zoom = 4
        ToolStripStatusLabel3.Text = "Zoom: 400%"
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        PrintPreviewControl1.Zoom = 2
        ToolStripStatusLabel3.Text = "Zoom: 200%"
    End Sub

    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        PrintPreviewControl1.Zoom = 1.0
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
        ' Opens whatever help file is set as HelpProvider1's namespace.
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace)
    End Sub

    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        Me.Close()
    End Sub

    Private Sub frmcontTip_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MyBase.Dispose()
        ' Clearing the flag means the next load reads ListView1 unless the caller sets it again.
        bTipCauta = False
    End Sub

    Private Sub frmContTip_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The choice holds for the form's lifetime, since lstLista is not assigned anywhere else.
        If bTipCauta Then
            lstLista = frmCont.ListView2
        Else
            lstLista = frmCont.ListView1
        End If
        PrintPreviewControl1.Zoom = 1.0
        ToolStripStatusLabel3.Text = "Zoom: 100%"
        ToolStripStatusLabel1.Text = "Pagina curentă: 1"
        ' The document name is the item count divided by 30, rounded up and turned into text, e.g.
        ' 45 items give 2.
        PrintDocument1.DocumentName = CInt(Math.Ceiling(lstLista.Items.Count / 30))

    End Sub

    Private Sub frmContTip_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Each of the three status labels gets 205/640 of the form width, so a 640-wide form gives
        ' 205 each; the result is rounded to an Integer, e.g. 800 gives 256.
        ToolStripStatusLabel1.Width = Me.Width * 205 / 640
        ToolStripStatusLabel2.Width = Me.Width * 205 / 640
        ToolStripStatusLabel3.Width = Me.Width * 205 / 640
    End Sub

    ''' <summary>
    ''' Called once per page; it asks for further pages through e.HasMorePages, with pageCount
    ''' carrying the position between calls. Item k of the list lands on zero-based page k \ 31 at
    ''' row k Mod 31.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim leftMargin As Single = 35
        Dim rightMargin As Single = 35
        Dim strToPrint As String = ""
        Dim nLinieY As Integer
        Dim nLinie As Integer
        Dim nCrtItem As Integer = 1
        Dim f1 As New Font("Arial", 14, FontStyle.Bold, GraphicsUnit.Point)
        Dim f2 As New Font("Arial", 11, FontStyle.Bold, GraphicsUnit.Point)
        Dim f3 As New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Point)
        Dim f4 As New Font("Arial", 9, FontStyle.Regular, GraphicsUnit.Point)

        ' pageTotal is 0 only at the start of a run, so the totals are worked out once per run.
        ' Each page takes 31 items, so 70 items give Ceiling(70 / 31) = 3 pages holding 31, 31 and
        ' 8.
        If pageTotal = 0 Then
            linesPerPage = 30
            ' Work out the total page count
            pageTotal = Math.Ceiling(lstLista.Items.Count / (linesPerPage + 1))
            ' Copied because pageTotal is reset at the end of the run while preview navigation
            ' still needs it.
            nNrOfPages = pageTotal
            ToolStripStatusLabel2.Text = "Număr de pagini: " & pageTotal
        End If

        ' Write out the rectangles
        Dim rectF1 As New RectangleF(leftMargin, rightMargin, 275.0F, 60.0F)
        ' rightMargin serves as the top offset: the header fills y 35 to 95 and x 35 to 785 as
        ' boxes 275, 275 and 200 wide.
        Dim format1 As New StringFormat(StringFormatFlags.NoClip)
        ' The company name in the left box is read from the Denumire setting of the private config
        ' file on every page.
        Dim Configuration As New AppSettings(AppSettings.Config.PrivateFile)

        format1.Alignment = StringAlignment.Center
        ' With no hotkey prefix, an & in list text prints as itself instead of underlining the
        ' next character.
        format1.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        e.Graphics.DrawString(Configuration.GetSetting("Denumire"), f2, Brushes.Black, rectF1, format1)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rectF1))
        rectF1 = New RectangleF(leftMargin + 275.0F, rightMargin, 275.0F, 60.0F)
        e.Graphics.FillRectangle(Brushes.LightGray, Rectangle.Truncate(rectF1))
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rectF1))
        rectF1 = New RectangleF(leftMargin + 275.0F, rightMargin + 20.0F, 275.0F, 20.0F)
        e.Graphics.DrawString("Evidenta conturilor", f1, Brushes.Black, rectF1, format1)

        rectF1 = New RectangleF(leftMargin + 550.0F, rightMargin, 200.0F, 60.0F)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rectF1))
        rectF1 = New RectangleF(leftMargin + 550.0F, rightMargin + 25.0F, 200.0F, 20.0F)
        ' pageCount is zero-based, so the first page reads Pagina 1 din pageTotal.
        e.Graphics.DrawString("Pagina " & pageCount + 1 & " din " & pageTotal, f3, Brushes.Black, rectF1, format1)

        ' Column header band at y 95; the columns are 200, 200, 150 and 200 wide, the same widths
        ' used for the grid and the item text below.
        rectF1 = New RectangleF(leftMargin, rightMargin + 60.0F, 750.0F, 30.0F)
        e.Graphics.FillRectangle(Brushes.LightGray, Rectangle.Truncate(rectF1))
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rectF1))
        rectF1 = New RectangleF(leftMargin, rightMargin + 60.0F, 200.0F, 30.0F)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("Cont IBAN", f3, Brushes.Black, rectF1, format1)
        rectF1 = New RectangleF(leftMargin + 200.0F, rightMargin + 60.0F, 200.0F, 30.0F)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("Banca", f3, Brushes.Black, rectF1, format1)
        rectF1 = New RectangleF(leftMargin + 400.0F, rightMargin + 60.0F, 150.0F, 30.0F)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("Valuta", f3, Brushes.Black, rectF1, format1)
        rectF1 = New RectangleF(leftMargin + 550.0F, rightMargin + 60.0F, 200.0F, 30.0F)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("Observaţii", f3, Brushes.Black, rectF1, format1)

        ' Write the detail lines
        For nLinie = 0 To linesPerPage
            ' All 31 row outlines are drawn whether or not items fill them; row n starts at y =
            ' 125 + 30n, so the last row (n = 30) starts at 1025.
            nLinieY = rightMargin + nLinie * 30 + 90.0F
            rectF1 = New RectangleF(leftMargin, nLinieY, 750.0F, 30.0F)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rectF1))
            rectF1 = New RectangleF(leftMargin, nLinieY, 200.0F, 30.0F)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rectF1))
            rectF1 = New RectangleF(leftMargin + 200.0F, nLinieY, 200.0F, 30.0F)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rectF1))
            rectF1 = New RectangleF(leftMargin + 400.0F, nLinieY, 150.0F, 30.0F)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rectF1))
            rectF1 = New RectangleF(leftMargin + 550.0F, nLinieY, 200.0F, 30.0F)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rectF1))
        Next

        ' Write the text in the rectangles
        If (pageCount * (linesPerPage + 1)) + nCrtItem = lstLista.Items.Count + 1 Then
            ' Finished last page
            pageCount = 0
            ' Resetting pageCount and pageTotal lets the next run, such as printing after
            ' previewing, start at page 1 and recount.
            pageTotal = 0
            nCrtItem = 1
            e.HasMorePages = False
            Return
        End If

        ' Caption
        nLinieY = rightMargin + 90.0F
        ' Row 0 gets the page's first item, index pageCount * 31, drawn before the loop, which
        ' covers rows 1 to 30.
        rectF1 = New RectangleF(leftMargin, nLinieY, 200.0F, 30.0F)
        strToPrint = lstLista.Items(pageCount * (linesPerPage + 1)).Text
        e.Graphics.DrawString(strToPrint, f4, Brushes.Black, rectF1, format1)
        rectF1 = New RectangleF(leftMargin + 200.0F, nLinieY, 200.0F, 30.0F)
        strToPrint = lstLista.Items(pageCount * (linesPerPage + 1)).SubItems(1).Text
        e.Graphics.DrawString(strToPrint, f4, Brushes.Black, rectF1, format1)
        rectF1 = New RectangleF(leftMargin + 400.0F, nLinieY, 150.0F, 30.0F)
        strToPrint = lstLista.Items(pageCount * (linesPerPage + 1)).SubItems(2).Text
        e.Graphics.DrawString(strToPrint, f4, Brushes.Black, rectF1, format1)
        rectF1 = New RectangleF(leftMargin + 550.0F, nLinieY, 200.0F, 30.0F)
        strToPrint = lstLista.Items(pageCount * (linesPerPage + 1)).SubItems(3).Text
        e.Graphics.DrawString(strToPrint, f4, Brushes.Black, rectF1, format1)

        Do Until nCrtItem > linesPerPage
            ' Stops once the index reaches the item count. For 70 items on the third page
            ' (pageCount 2), rows show items 62 to 69, and at nCrtItem 8 the index 70 ends the
            ' run.
            If (pageCount * (linesPerPage + 1)) + nCrtItem = lstLista.Items.Count Then
                ' Finished last page
                pageCount = 0
                pageTotal = 0
                nCrtItem = 1
                e.HasMorePages = False
                Return
            End If

            ' Same row formula as the grid, so item text sits inside the outline drawn for row
            ' nCrtItem.
            nLinieY = rightMargin + nCrtItem * 30 + 90.0F
            rectF1 = New RectangleF(leftMargin, nLinieY, 200.0F, 30.0F)
            strToPrint = lstLista.Items((pageCount * (linesPerPage + 1)) + nCrtItem).Text
            e.Graphics.DrawString(strToPrint, f4, Brushes.Black, rectF1, format1)

            rectF1 = New RectangleF(leftMargin + 200.0F, nLinieY, 200.0F, 30.0F)
            strToPrint = lstLista.Items((pageCount * (linesPerPage + 1)) + nCrtItem).SubItems(1).Text
            e.Graphics.DrawString(strToPrint, f4, Brushes.Black, rectF1, format1)

            rectF1 = New RectangleF(leftMargin + 400.0F, nLinieY, 150.0F, 30.0F)
            strToPrint = lstLista.Items((pageCount * (linesPerPage + 1)) + nCrtItem).SubItems(2).Text
            e.Graphics.DrawString(strToPrint, f4, Brushes.Black, rectF1, format1)

            rectF1 = New RectangleF(leftMargin + 550.0F, nLinieY, 200.0F, 30.0F)
            strToPrint = lstLista.Items((pageCount * (linesPerPage + 1)) + nCrtItem).SubItems(3).Text
            e.Graphics.DrawString(strToPrint, f4, Brushes.Black, rectF1, format1)
            nCrtItem = nCrtItem + 1
        Loop

        ' Finished this page
        pageCount = pageCount + 1

        ' Check to see if more pages are required
        If pageCount < pageTotal Then
            ' Yes - more pages required
            e.HasMorePages = True
        Else
            ' No more pages required
            pageCount = 0
            ' Same reset as the early exits; an item count that is an exact multiple of 31 ends
            ' here, as with 62 items, where page 2 fills all 31 rows and pageCount reaches 2.
            pageTotal = 0
            nCrtItem = 1
            e.HasMorePages = False
        End If
    End Sub
End Class
