''' <summary>
''' Shows a print preview of the rows of one of two list views on frmElab, chosen by the shared flag
''' bTipCauta, and prints them as a bordered table of 31 rows per page under a three-part header.
''' The PrintPage handler does all the drawing and keeps the paging state in the class fields.
''' pageCount and pageTotal advance while a pass runs and both go back to 0 when it ends, so the
''' next pass, whether a preview render or the Print button's job, recounts the pages and starts at
''' page one. nNrOfPages keeps the total after that reset, so the toolbar buttons can move the
''' preview's StartPage within range. The menu items set the zoom, and the status labels mirror the
''' current page and zoom.
''' </summary>
Public Class frmElabTip

    ''' <summary>
    ''' Also the zero-based index of the page being drawn, so the list item at the top of that page
    ''' is pageCount * 31.
    ''' </summary>
    Dim pageCount As Integer = 0 'total of pages already print.
    ''' <summary>
    ''' Zero means not yet counted; PrintPage recounts it whenever it finds zero.
    ''' </summary>
    Dim pageTotal As Integer = 0 'total of pages to print.
    ''' <summary>
    ''' Zero-based index of the page shown in the preview; the status label shows it plus one.
    ''' </summary>
    Dim DisplayPage As Integer = 0
    ''' <summary>
    ''' Copy of pageTotal that survives the reset at the end of a pass, for the navigation buttons;
    ''' it stays 0 until PrintPage has run once.
    ''' </summary>
    Dim nNrOfPages As Integer
    ''' <summary>
    ''' Set to 30 in PrintPage, but both row loops run from 0 to linesPerPage, so a page holds
    ''' linesPerPage + 1 = 31 rows.
    ''' </summary>
    Dim linesPerPage As Integer
    ''' <summary>
    ''' Bound in Load to ListView1 or ListView2 of frmElab; every row printed is read from it.
    ''' </summary>
    Private lstLista As System.Windows.Forms.ListView

    ''' <summary>
    ''' Clearing bTipCauta on close means the next Load binds ListView1 unless the flag is set to
    ''' True again before the form opens.
    ''' </summary>
    Private Sub frmElabTip_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
        bTipCauta = False  'this form print data from cautare
    End Sub

    ''' <summary>
    ''' Only whole-document printing is offered: selection, page ranges and print to file are turned
    ''' off in the dialog.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        'print a page or more
        PrintDialog1.PrinterSettings.Collate = False 'setari pentru dialog box-ul de print
        PrintDialog1.AllowPrintToFile = False
        PrintDialog1.AllowSelection = False
        PrintDialog1.AllowSomePages = False
        PrintDialog1.Document = PrintDocument1
        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The printer and options chosen in the dialog replace the document's settings before
            ' printing.
            PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
            ' StandardPrintController prints without showing a progress dialog.
            PrintDocument1.PrintController = New Printing.StandardPrintController
            ' Print raises PrintPage once per page until a call sets HasMorePages to False; this
            ' pass starts at page one because the previous pass reset pageCount and pageTotal.
            PrintDocument1.Print()
        End If
    End Sub

    ''' <summary>
    ''' Jumps the preview to the first page; this needs no bounds check, because index 0 is always
    ''' valid.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        'prima pagina
        PrintPreviewControl1.StartPage = 0
        DisplayPage = 0
        ToolStripStatusLabel1.Text = "Pagina curentă: 1"
    End Sub

    ''' <summary>
    ''' The guard keeps DisplayPage from going below 0, so StartPage is never set negative.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        'pagina anterioara
        If DisplayPage <> 0 Then
            DisplayPage -= 1
            PrintPreviewControl1.StartPage = DisplayPage
            ToolStripStatusLabel1.Text = "Pagina curentă: " & CStr(DisplayPage + 1)
        End If
    End Sub

    ''' <summary>
    ''' While nNrOfPages is still 0, the test 0 &lt; -1 fails and the button does nothing.
    ''' </summary>
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        'pagina urmatoare
        If DisplayPage < nNrOfPages - 1 Then
            DisplayPage += 1
            PrintPreviewControl1.StartPage = DisplayPage
            ToolStripStatusLabel1.Text = "Pagina curentă: " & CStr(DisplayPage + 1)
        End If
    End Sub

    ''' <summary>
    ''' Without this exit, an unrendered or empty count would set StartPage and DisplayPage to -1.
    ''' </summary>
    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        'ultima pagina
        If nNrOfPages = 0 Then Exit Sub
        PrintPreviewControl1.StartPage = nNrOfPages - 1
        DisplayPage = nNrOfPages - 1
        ToolStripStatusLabel1.Text = "Pagina curentă: " & CStr(DisplayPage + 1)
    End Sub

    ''' <summary>
    ''' Fits the page to the control; picking a fixed zoom afterwards turns AutoZoom off again.
    ''' </summary>
    Private Sub LătimeaPaginiiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LătimeaPaginiiToolStripMenuItem.Click
        'latimea paginii
        PrintPreviewControl1.AutoZoom = True
        ToolStripStatusLabel3.Text = "Zoom: Auto"
    End Sub

    ''' <summary>
    ''' Zoom is a scale factor, so 4 means 400%; the other zoom items differ only in the factor and
    ''' the label text.
    ''' </summary>
    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        'zoom 400%
        PrintPreviewControl1.Zoom = 4
        ToolStripStatusLabel3.Text = "Zoom: 400%"
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        'zoom 200%
        PrintPreviewControl1.Zoom = 2
        ToolStripStatusLabel3.Text = "Zoom: 200%"
    End Sub

    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        'zoom 100%
        PrintPreviewControl1.Zoom = 1
        ToolStripStatusLabel3.Text = "Zoom: 100%"
    End Sub

    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        'zoom 50%
        PrintPreviewControl1.Zoom = 0.5
        ToolStripStatusLabel3.Text = "Zoom: 50%"
    End Sub

    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click
        'zoom 25%
        PrintPreviewControl1.Zoom = 0.25
        ToolStripStatusLabel3.Text = "Zoom: 25%"
    End Sub

    ''' <summary>
    ''' Opens the help source set on HelpProvider1, with this form as the parent.
    ''' </summary>
    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        'ajutor
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace)
    End Sub

    ''' <summary>
    ''' Closing raises FormClosing, which disposes the form and clears bTipCauta.
    ''' </summary>
    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        'închide
        Me.Close()
    End Sub

    Private Sub frmElabTip_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The flag picks the source: True takes ListView2 and False takes ListView1.
        If bTipCauta = True Then
            lstLista = frmElab.ListView2
        Else
            lstLista = frmElab.ListView1
        End If

        PrintPreviewControl1.Zoom = 1
        ToolStripStatusLabel3.Text = "Zoom: 100%"
        ToolStripStatusLabel1.Text = "Pagina curentă: 1"
        ' The document name is the ceiling of Count / 30 as text, so 65 items give "3".
        PrintDocument1.DocumentName = CStr(CInt(Math.Ceiling(lstLista.Items.Count / 30)))
    End Sub

    ''' <summary>
    ''' Draws one page per call, from the field state alone. It draws the header and a 31-row grid,
    ''' then fills the rows starting at item pageCount * 31, stops at the end of the list, and sets
    ''' HasMorePages. Every item must have at least six entries in SubItems (indices 1 to 5 are
    ''' read), or the indexing throws.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim rowPos As Integer
        Dim XStart As Single = 35
        Dim YStart As Single = 35
        Dim sCellString As String = ""
        Dim r, c As Integer
        Dim strPage As Integer = 1
        Dim fFont As Font = New Font("Arial", 14, FontStyle.Bold, GraphicsUnit.Point)
        Dim fFont1 As Font = New Font("Arial", 11, FontStyle.Bold, GraphicsUnit.Point)
        Dim fFont2 As Font = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Point)
        Dim fFont3 As Font = New Font("Arial", 9, FontStyle.Regular, GraphicsUnit.Point)

        ' Runs only on the first page of a pass, because pageTotal is reset to 0 at the end of
        ' each pass.
        If pageTotal = 0 Then
            linesPerPage = 30
            ' This is the ceiling of Count / 31, so 65 items give 3 pages.
            pageTotal = Math.Ceiling(lstLista.Items.Count / (linesPerPage + 1)) 'total pages to print
            ' The navigation buttons read this copy after pageTotal has been cleared.
            nNrOfPages = pageTotal
            ToolStripStatusLabel2.Text = "Număr de pagini: " & pageTotal
        End If

        Dim rect As New RectangleF(XStart, YStart, 275, 60)
        Dim myFormat As New StringFormat(StringFormatFlags.NoClip)
        ' The firm name for the left header box comes from the setting "Denumire" in this settings
        ' file.
        Dim appSett As New AppSettings(AppSettings.Config.PrivateFile)

        myFormat.Alignment = StringAlignment.Center
        myFormat.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        '\\\\\\\\\\\\\\desen antet stanga\\\\\\\\\\\\\\\\\\\\\\\\\
        e.Graphics.DrawString(appSett.GetSetting("Denumire"), fFont1, Brushes.Black, rect, myFormat)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rect))
        '\\\\\\\\\\\\\\\desen antet mijloc\\\\\\\\\\\\\\\\\\\\\\\\\
        rect = New RectangleF(XStart + 275, YStart, 275, 60)
        e.Graphics.FillRectangle(Brushes.LightGray, Rectangle.Truncate(rect))
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rect))
        rect = New RectangleF(XStart + 275, YStart + 20, 275, 20)
        e.Graphics.DrawString("Evidentă elaboratori", fFont, Brushes.Black, rect, myFormat)
        '\\\\\\\\\\\\\\\desen antet dreapta\\\\\\\\\\\\\\\\\\\\\\\\\
        rect = New RectangleF(XStart + 550, YStart, 200, 60)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rect))
        rect = New RectangleF(XStart + 550, YStart + 25, 200, 20)
        ' The page number is one-based, so the third page (pageCount 2) of 65 items reads "Pagina
        ' 3 din 3".
        e.Graphics.DrawString("Pagina " & CStr(pageCount + 1) & " din " & CStr(pageTotal), fFont2, Brushes.Black, rect, myFormat)
        '\\\\\\\\\\\\\\\desen headers tabel\\\\\\\\\\\\\\\\\\\\\
        rect = New RectangleF(XStart, YStart + 60, 750, 30)
        e.Graphics.FillRectangle(Brushes.LightGray, Rectangle.Truncate(rect))
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rect))
        rect = New RectangleF(XStart, YStart + 60, 225, 30)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rect))
        e.Graphics.DrawString("Numele", fFont2, Brushes.Black, rect, myFormat)
        rect = New RectangleF(XStart + 225, YStart + 60, 125, 30)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rect))
        e.Graphics.DrawString("Act de identitate", fFont2, Brushes.Black, rect, myFormat)
        rect = New RectangleF(XStart + 350, YStart + 60, 75, 30)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rect))
        e.Graphics.DrawString("Seria", fFont2, Brushes.Black, rect, myFormat)
        rect = New RectangleF(XStart + 425, YStart + 60, 100, 30)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rect))
        e.Graphics.DrawString("Numărul", fFont2, Brushes.Black, rect, myFormat)
        rect = New RectangleF(XStart + 525, YStart + 60, 125, 30)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rect))
        e.Graphics.DrawString("CNP", fFont2, Brushes.Black, rect, myFormat)
        rect = New RectangleF(XStart + 650, YStart + 60, 100, 30)
        e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rect))
        e.Graphics.DrawString("Observaţii", fFont2, Brushes.Black, rect, myFormat)

        'desen cadru tabel
        For r = 0 To linesPerPage
            ' Row 0 starts at 35 + 90 = 125, right under the 30-high column header at y 95, and
            ' row 30 ends at 1055.
            rowPos = YStart + r * 30 + 90
            rect = New RectangleF(XStart, rowPos, 750, 30)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rect))
            rect = New RectangleF(XStart, rowPos, 225, 30)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rect))
            rect = New RectangleF(XStart + 225, rowPos, 125, 30)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rect))
            rect = New RectangleF(XStart + 350, rowPos, 75, 30)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rect))
            rect = New RectangleF(XStart + 425, rowPos, 100, 30)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rect))
            rect = New RectangleF(XStart + 525, rowPos, 125, 30)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rect))
            rect = New RectangleF(XStart + 650, rowPos, 100, 30)
            e.Graphics.DrawRectangle(Pens.Black, Rectangle.Truncate(rect))
        Next

        ' With strPage = 1 this tests pageCount * 31 = Count, meaning no item is left for this
        ' page. An empty list hits it on the first page: 0 + 1 = 0 + 1, so only the empty grid is
        ' printed and the counters are reset.
        If (pageCount * (linesPerPage + 1)) + strPage = lstLista.Items.Count + 1 Then
            pageCount = 0
            pageTotal = 0
            strPage = 1
            e.HasMorePages = False
        Else
            'completeaza prima linie elaborator
            rowPos = YStart + 1 * 30 + 60
            rect = New RectangleF(XStart, rowPos, 225, 30)
            ' This y is 35 + 30 + 60 = 125, the same as grid row 0, so the first item of the page
            ' goes in the top row.
            sCellString = lstLista.Items(pageCount * (linesPerPage + 1)).Text
            e.Graphics.DrawString(sCellString, fFont3, Brushes.Black, rect, myFormat)
            rect = New RectangleF(XStart + 225, rowPos, 125, 30)
            sCellString = lstLista.Items(pageCount * (linesPerPage + 1)).SubItems(1).Text
            e.Graphics.DrawString(sCellString, fFont3, Brushes.Black, rect, myFormat)
            rect = New RectangleF(XStart + 350, rowPos, 75, 30)
            sCellString = lstLista.Items(pageCount * (linesPerPage + 1)).SubItems(2).Text
            e.Graphics.DrawString(sCellString, fFont3, Brushes.Black, rect, myFormat)
            rect = New RectangleF(XStart + 425, rowPos, 100, 30)
            sCellString = lstLista.Items(pageCount * (linesPerPage + 1)).SubItems(3).Text
            e.Graphics.DrawString(sCellString, fFont3, Brushes.Black, rect, myFormat)
            rect = New RectangleF(XStart + 525, rowPos, 125, 30)
            sCellString = lstLista.Items(pageCount * (linesPerPage + 1)).SubItems(4).Text
            e.Graphics.DrawString(sCellString, fFont3, Brushes.Black, rect, myFormat)
            rect = New RectangleF(XStart + 650, rowPos, 100, 30)
            sCellString = lstLista.Items(pageCount * (linesPerPage + 1)).SubItems(5).Text
            e.Graphics.DrawString(sCellString, fFont3, Brushes.Black, rect, myFormat)

            'completează linile ramase
            For r = strPage To linesPerPage
                ' Stops as soon as the index reaches Count. For 65 items on page 3, the first item
                ' is 62, then r = 1 and 2 print items 63 and 64, and r = 3 gives 65 and ends the
                ' pass without advancing pageCount.
                If (pageCount * (linesPerPage + 1)) + r = lstLista.Items.Count Then
                    pageCount = 0
                    pageTotal = 0
                    strPage = 1
                    e.HasMorePages = False
                    Return
                End If
                ' Item r of the page goes in grid row r, at y 125 + r * 30.
                rowPos = YStart + r * 30 + 90
                rect = New RectangleF(XStart, rowPos, 225, 30)
                sCellString = lstLista.Items((pageCount * (linesPerPage + 1)) + r).Text
                e.Graphics.DrawString(sCellString, fFont3, Brushes.Black, rect, myFormat)
                rect = New RectangleF(XStart + 225, rowPos, 125, 30)
                sCellString = lstLista.Items((pageCount * (linesPerPage + 1)) + r).SubItems(1).Text
                e.Graphics.DrawString(sCellString, fFont3, Brushes.Black, rect, myFormat)
                rect = New RectangleF(XStart + 350, rowPos, 75, 30)
                sCellString = lstLista.Items((pageCount * (linesPerPage + 1)) + r).SubItems(2).Text
                e.Graphics.DrawString(sCellString, fFont3, Brushes.Black, rect, myFormat)
                rect = New RectangleF(XStart + 425, rowPos, 100, 30)
                sCellString = lstLista.Items((pageCount * (linesPerPage + 1)) + r).SubItems(3).Text
                e.Graphics.DrawString(sCellString, fFont3, Brushes.Black, rect, myFormat)
                rect = New RectangleF(XStart + 525, rowPos, 125, 30)
                sCellString = lstLista.Items((pageCount * (linesPerPage + 1)) + r).SubItems(4).Text
                e.Graphics.DrawString(sCellString, fFont3, Brushes.Black, rect, myFormat)
                rect = New RectangleF(XStart + 650, rowPos, 100, 30)
                sCellString = lstLista.Items((pageCount * (linesPerPage + 1)) + r).SubItems(5).Text
                e.Graphics.DrawString(sCellString, fFont3, Brushes.Black, rect, myFormat)
            Next
            ' A page that filled all 31 rows falls through to here, so the counter advances only
            ' after a full page.
            pageCount = pageCount + 1

            ' When the list length is an exact multiple of 31, the pass ends here: for 62 items,
            ' pageCount reaches 2 = pageTotal.
            If pageCount < pageTotal Then
                e.HasMorePages = True
            Else
                pageCount = 0
                pageTotal = 0
                strPage = 1
                e.HasMorePages = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each label gets 205/640 of the form width, so an 800-wide form gives 800 * 205 / 640 =
    ''' 256.25, stored as 256.
    ''' </summary>
    Private Sub frmElabTip_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        'dimensionare status bar
        ToolStripStatusLabel1.Width = Me.Width * 205 / 640
        ToolStripStatusLabel2.Width = Me.Width * 205 / 640
        ToolStripStatusLabel3.Width = Me.Width * 205 / 640
    End Sub

End Class
