''' <summary>
''' Renders the items of a ListView on frmProdServ as a paged table, both for the on-screen preview
''' and for printing. On load the form picks ListView2 or ListView1 according to the shared
''' bTipCauta flag. PrintDocument1_PrintPage then draws one page per call, keeps its position in
''' pageCount and pageTotal, and copies the total into nNrOfPages. The toolbar navigation handlers
''' use nNrOfPages and DisplayPage to move PrintPreviewControl1 between pages, so the next and last
''' buttons do nothing until a page has been rendered. The zoom menu and the Resize handler only
''' change the display.
''' </summary>
Public Class frmProdServTip
    ''' <summary>
    ''' Zero-based index of the page PrintPage is about to draw; it is reset to 0 after the last
    ''' page so the next preview or print starts at page 1.
    ''' </summary>
    Dim pageCount As Int32 = 0
    ''' <summary>
    ''' Zero means not yet computed, so the next PrintPage call recomputes it from the current item
    ''' count.
    ''' </summary>
    Dim pageTotal As Int32 = 0
    ''' <summary>
    ''' Zero-based page shown in the preview; the status bar shows it plus one.
    ''' </summary>
    Dim DisplayPage As Int32 = 0
    ''' <summary>
    ''' Copy of pageTotal that outlives the reset at the end of a print run and bounds preview
    ''' navigation.
    ''' </summary>
    Dim nNrOfPages As Int32
    ''' <summary>
    ''' Set to 30 in PrintPage, but each page holds linesPerPage + 1 = 31 items.
    ''' </summary>
    Dim linesPerPage As Int32
    Dim lstLista As ListView

    Private Sub frmprodservTip_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dispose()
        ' Clearing the shared flag means the next load of this form lists ListView1 unless the
        ' caller sets the flag again.
        bTipCauta = False
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ' PrintPage always starts from pageCount = 0 and has no page range or selection logic, so
        ' the dialog hides those options.
        PrintDialog1.PrinterSettings.Collate = False
        PrintDialog1.AllowPrintToFile = False
        PrintDialog1.AllowSelection = False
        PrintDialog1.AllowSomePages = False
        PrintDialog1.Document = PrintDocument1

        If PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            'Tipăreşte:
            PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
            ' StandardPrintController sends pages to the printer without the default progress
            ' dialog.
            PrintDocument1.PrintController = New Printing.StandardPrintController
            PrintDocument1.Print()
        End If
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ' Jumps to the first page; this works even before any page count is known.
        PrintPreviewControl1.StartPage = 0
        DisplayPage = 0
        ToolStripStatusLabel1.Text = "Pagina curentă: 1"
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        ' Previous page; stops at page 0 and leaves the label unchanged.
        If Not DisplayPage = 0 Then
            DisplayPage -= 1
        Else
            Exit Sub
        End If
        PrintPreviewControl1.StartPage = DisplayPage
        ' Need to decrement current page number:
        ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        ' Next page. nNrOfPages is 0 until PrintPage has run, so the test 0 < -1 fails and the
        ' click is ignored; with 3 pages DisplayPage can reach 2 at most.
        If DisplayPage < nNrOfPages - 1 Then
            DisplayPage += 1
        Else
            Exit Sub
        End If

        PrintPreviewControl1.StartPage = DisplayPage
        ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        ' Guards the zero case, where nNrOfPages - 1 would be -1.
        If nNrOfPages = 0 Then Exit Sub
        PrintPreviewControl1.StartPage = nNrOfPages - 1
        DisplayPage = nNrOfPages - 1
        ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
    End Sub

    Private Sub LătimeaPaginiiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LătimeaPaginiiToolStripMenuItem.Click
        PrintPreviewControl1.AutoZoom = True
        ToolStripStatusLabel3.Text = "Zoom: Auto"
    End Sub

    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        ' Zoom is a scale factor (4 = 400%), and assigning it turns AutoZoom off again.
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
        ' Opens the help file named by HelpProvider1.HelpNamespace, with this form as parent.
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace)
    End Sub

    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        ' Goes through FormClosing, which resets bTipCauta.
        Close()
    End Sub

    ''' <summary>
    ''' Fixes the source list before any page is drawn; every later read in PrintPage goes through
    ''' lstLista.
    ''' </summary>
    Private Sub frmprodservTip_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Initializare controale, variabile
        If bTipCauta Then
            lstLista = frmProdServ.ListView2
        Else
            lstLista = frmProdServ.ListView1
        End If
        PrintPreviewControl1.Zoom = 1
        ToolStripStatusLabel3.Text = "Zoom: 100%"
        ToolStripStatusLabel1.Text = "Pagina curentă: 1"
        ' Sets DocumentName to the page count at 30 items a page, converted to text; e.g. 61 items
        ' give Ceiling(2.03) = 3.
        PrintDocument1.DocumentName = CInt(Math.Ceiling(lstLista.Items.Count() / 30))
    End Sub

    ''' <summary>
    ''' Called once per page for both preview and print. Each page shows a header band, a column
    ''' header row and a 31-row grid, then fills rows with the items pageCount * 31 to pageCount *
    ''' 31 + 30, using Text and SubItems 1 to 4 of each item. Setting HasMorePages to True asks for
    ''' another call, and each path that ends the run resets pageCount and pageTotal to 0.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim x As Single = 35
        Dim y As Single = 35
        Dim txt As String = ""
        Dim i As Integer
        Dim j As Integer
        ' Offset of the current item within the page, 1 to 30; offset 0 is drawn separately before
        ' the loop.
        Dim thirtyRows As Integer = 1
        Dim headerFont As Font
        Dim fieldFont As Font

        headerFont = New Font("Arial", 14, FontStyle.Bold, GraphicsUnit.Point)
        Dim informationFont As New Font("Arial", 11, FontStyle.Bold, GraphicsUnit.Point)
        fieldFont = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Point)
        Dim tableFont As New Font("Arial", 9, FontStyle.Regular, GraphicsUnit.Point)

        'calculeaza nr. total de pagini:
        If pageTotal = 0 Then
            linesPerPage = 30
            ' Example: 40 items give Ceiling(40 / 31) = 2 pages. 0 items give 0 pages, yet one
            ' empty grid is still drawn before the check below ends the run.
            pageTotal = Math.Ceiling(CDbl(lstLista.Items.Count()) / (linesPerPage + 1))
            nNrOfPages = pageTotal
            ToolStripStatusLabel2.Text = "Număr de pagini: " & pageTotal
        End If

        ' Header band: three boxes 60 high and 275 + 275 + 200 = 750 wide, the same width as the
        ' table below.
        Dim RectangleF = New RectangleF(x, y, 275, 60)
        ' NoClip lets text run past its rectangle instead of cutting it off.
        Dim StringFormat = New StringFormat(StringFormatFlags.NoClip)

        ' Created on every page to read the Denumire setting for the first header box.
        Dim aSettings As New AppSettings(AppSettings.Config.PrivateFile)

        ' Centered alignment applies to every string below. HotkeyPrefix None prints an ampersand
        ' in item text as is.
        StringFormat.Alignment = StringAlignment.Center
        StringFormat.HotkeyPrefix = Drawing.Text.HotkeyPrefix.None

        'Tipăreşte antetul:
        e.Graphics.DrawString(aSettings.GetSetting("Denumire"), informationFont, Brushes.Black, RectangleF, StringFormat)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(RectangleF))

        RectangleF = New RectangleF(x + 275, y, 275, 60)
        e.Graphics.FillRectangle(Brushes.LightGray, Rectangle.Truncate(RectangleF))
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(RectangleF))
        ' A band 20 high, starting 20 down, places the title in the middle of the 60-high box; the
        ' page label below uses the same approach at 25 down.
        RectangleF = New RectangleF(x + 275, y + 20, 275, 20)
        e.Graphics.DrawString("Evidentă produse/servicii", headerFont, Brushes.Black, RectangleF, StringFormat)

        RectangleF = New RectangleF(x + 550, y, 200, 60)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(RectangleF))
        RectangleF = New RectangleF(x + 550, y + 25, 200, 20)
        ' pageCount is zero-based, so the first page reads Pagina 1.
        e.Graphics.DrawString("Pagina " & pageCount + 1 & " din " & pageTotal, fieldFont, Brushes.Black, RectangleF, StringFormat)

        ' The column header row sits at y + 60. The five column widths 212, 100, 125, 150 and 163
        ' add up to 750, and the same x offsets are reused for the grid and data cells.
        RectangleF = New RectangleF(x, y + 60, 750, 30)
        e.Graphics.FillRectangle(Brushes.LightGray, Rectangle.Truncate(RectangleF))
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(RectangleF))

        RectangleF = New RectangleF(x, y + 60, 212, 30)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(RectangleF))
        e.Graphics.DrawString("Produs/serviciu", fieldFont, Brushes.Black, RectangleF, StringFormat)
        RectangleF = New RectangleF(x + 212, y + 60, 100, 30)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(RectangleF))
        e.Graphics.DrawString("Cod", fieldFont, Brushes.Black, RectangleF, StringFormat)
        RectangleF = New RectangleF(x + 312, y + 60, 125, 30)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(RectangleF))
        e.Graphics.DrawString("Unitate de măsură", fieldFont, Brushes.Black, RectangleF, StringFormat)
        RectangleF = New RectangleF(x + 437, y + 60, 150, 30)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(RectangleF))
        ' vbNewLine splits this header over two lines to fit its 30-high cell.
        e.Graphics.DrawString("Preţ unitar" & vbNewLine & "(fără T.V.A.)", fieldFont, Brushes.Black, RectangleF, StringFormat)
        RectangleF = New RectangleF(x + 587, y + 60, 163, 30)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(RectangleF))
        e.Graphics.DrawString("Observaţii", fieldFont, Brushes.Black, RectangleF, StringFormat)

        'Tipareste campuri goale:
        For j = 0 To linesPerPage
            ' j runs from 0 to 30, so 31 empty rows are drawn even on a last page with fewer
            ' items; the last row ends at 35 + 90 + 31 * 30 = 1055.
            i = y + j * 30 + 90
            RectangleF = New RectangleF(x, i, 750, 30)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(RectangleF))

            RectangleF = New RectangleF(x, i, 212, 30)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(RectangleF))
            RectangleF = New RectangleF(x + 212, i, 100, 30)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(RectangleF))
            RectangleF = New RectangleF(x + 312, i, 125, 30)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(RectangleF))
            RectangleF = New RectangleF(x + 437, i, 150, 30)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(RectangleF))
            RectangleF = New RectangleF(x + 587, i, 163, 30)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(RectangleF))
        Next

        'Completeaza datele in factura
        If (pageCount * (linesPerPage + 1) + thirtyRows) = (lstLista.Items.Count() + 1) Then
            ' Reached when pageCount * 31 equals the item count, meaning no item is left for this
            ' page. With an empty list, 0 * 31 + 1 = 0 + 1, so the run stops after the empty grid
            ' and before Items(0) is read.
            pageCount = 0
            pageTotal = 0
            thirtyRows = 1
            e.HasMorePages = False
            Return
        End If

        i = y + 90
        RectangleF = New RectangleF(x, i, 212, 30)
        ' First item of the page, at index pageCount * 31 (0, 31, 62, ...).
        txt = lstLista.Items.Item(pageCount * (linesPerPage + 1)).Text
        e.Graphics.DrawString(txt, tableFont, Brushes.Black, RectangleF, StringFormat)

        RectangleF = New RectangleF(x + 212, i, 100, 30)
        ' SubItems 1 to 4 fill the Cod, unit, price and remarks columns in order, so each item
        ' needs at least five subitems.
        txt = lstLista.Items.Item(pageCount * (linesPerPage + 1)).SubItems(1).Text
        e.Graphics.DrawString(txt, tableFont, Brushes.Black, RectangleF, StringFormat)

        RectangleF = New RectangleF(x + 312, i, 125, 30)
        txt = lstLista.Items.Item(pageCount * (linesPerPage + 1)).SubItems(2).Text
        e.Graphics.DrawString(txt, tableFont, Brushes.Black, RectangleF, StringFormat)

        RectangleF = New RectangleF(x + 437, i, 150, 30)
        txt = lstLista.Items.Item(pageCount * (linesPerPage + 1)).SubItems(3).Text
        e.Graphics.DrawString(txt, tableFont, Brushes.Black, RectangleF, StringFormat)

        RectangleF = New RectangleF(x + 587, i, 163, 30)
        txt = lstLista.Items.Item(pageCount * (linesPerPage + 1)).SubItems(4).Text
        e.Graphics.DrawString(txt, tableFont, Brushes.Black, RectangleF, StringFormat)

        ' Draws offsets 1 to 30 below the first item of the page.
        Do Until thirtyRows > linesPerPage
            ' Stops as soon as the next index would equal the item count. Example: with 40 items
            ' page 1 starts at 31, and at thirtyRows = 9, 31 + 9 = 40, so items 31 to 39 are drawn
            ' and the run ends.
            If (pageCount * (linesPerPage + 1) + thirtyRows) = lstLista.Items.Count() Then
                pageCount = 0
                pageTotal = 0
                thirtyRows = 1
                e.HasMorePages = False
                Return
            End If

            'Completeaza datele in factura
            i = y + thirtyRows * 30 + 90
            ' Row offset thirtyRows sits thirtyRows * 30 below the first data row at y + 90.
            RectangleF = New RectangleF(x, i, 212, 30)
            txt = lstLista.Items.Item(pageCount * (linesPerPage + 1) + thirtyRows).Text
            e.Graphics.DrawString(txt, tableFont, Brushes.Black, RectangleF, StringFormat)

            RectangleF = New RectangleF(x + 212, i, 100, 30)
            txt = lstLista.Items.Item(pageCount * (linesPerPage + 1) + thirtyRows).SubItems(1).Text
            e.Graphics.DrawString(txt, tableFont, Brushes.Black, RectangleF, StringFormat)

            RectangleF = New RectangleF(x + 312, i, 125, 30)
            txt = lstLista.Items.Item(pageCount * (linesPerPage + 1) + thirtyRows).SubItems(2).Text
            e.Graphics.DrawString(txt, tableFont, Brushes.Black, RectangleF, StringFormat)

            RectangleF = New RectangleF(x + 437, i, 150, 30)
            txt = lstLista.Items.Item(pageCount * (linesPerPage + 1) + thirtyRows).SubItems(3).Text
            e.Graphics.DrawString(txt, tableFont, Brushes.Black, RectangleF, StringFormat)

            RectangleF = New RectangleF(x + 587, i, 163, 30)
            txt = lstLista.Items.Item(pageCount * (linesPerPage + 1) + thirtyRows).SubItems(4).Text
            e.Graphics.DrawString(txt, tableFont, Brushes.Black, RectangleF, StringFormat)

            thirtyRows = thirtyRows + 1
        Loop

        ' Reached only when all 31 rows were filled. When the count is an exact multiple of 31,
        ' e.g. 62, pageCount reaches 2 = pageTotal here and the run ends without an empty extra
        ' page.
        pageCount = pageCount + 1
        If pageCount < pageTotal Then
            e.HasMorePages = True
        Else
            ' The reset makes the next preview or print run start at page 0 and recompute
            ' pageTotal.
            pageCount = 0
            pageTotal = 0
            thirtyRows = 1
            e.HasMorePages = False
        End If
    End Sub

    Private Sub frmprodservTip_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Each of the three status labels gets 205/640 of the form width, e.g. 256 for an 800-wide
        ' form (256.25 rounded), which leaves a small margin.
        ToolStripStatusLabel1.Width = Me.Width * 205 / 640
        ToolStripStatusLabel2.Width = Me.Width * 205 / 640
        ToolStripStatusLabel3.Width = Me.Width * 205 / 640
    End Sub
End Class
