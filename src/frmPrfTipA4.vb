' Shows a proforma invoice for one selected list row in a print preview, and prints it on request.
' PrintDocument1's PrintPage handler draws the whole invoice on one page. It takes supplier
' details, colours, images and print options from the private AppSettings file, and buyer, item
' and total data from the sub-items of the selected ListViewItem. At the end of each run the
' handler resets pageCount and pageTotal, so the next run starts again at page one, and it leaves
' nNrOfPages set for the navigation buttons. The toolbar buttons move DisplayPage and StartPage
' within that count, and the zoom menu items set the preview scale and copy it into the status bar
' by hand.
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Reflection

Public Class frmPrfTipA4
    ''' <summary>
    ''' Pages drawn so far in the current print run. PrintPage increments it, compares it with
    ''' pageTotal to decide HasMorePages, and sets it back to 0 when the run ends.
    ''' </summary>
    Dim pageCount As Integer = 0
    ''' <summary>
    ''' Page count of the current run, 0 between runs. The first PrintPage call of a run finds 0,
    ''' sets it to 1 and refreshes the page-count label, so each run produces one page.
    ''' </summary>
    Dim pageTotal As Integer = 0
    ''' <summary>
    ''' Zero-based index of the page shown in the preview. The navigation buttons keep it equal to
    ''' PrintPreviewControl1.StartPage and show it plus one in the status bar.
    ''' </summary>
    Dim DisplayPage As Integer = 0
    ''' <summary>
    ''' Page count kept for navigation after pageTotal has been reset to 0. It is 0 until PrintPage
    ''' has run once and 1 after that.
    ''' </summary>
    Dim nNrOfPages As Integer

    Private Sub frmPrfTipA4_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Disposing here releases the form and its components as soon as it closes, so a closed
        ' instance must not be shown again.
        Me.Dispose()
    End Sub

    Private Sub frmPrfTipA4_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Starts the preview at full size and page 1. The Integer 1 assigned to DocumentName below
        ' is converted implicitly to the text "1".
        PrintPreviewControl1.Zoom = 1
        ToolStripStatusLabel3.Text = "Zoom: 100%"
        ToolStripStatusLabel1.Text = "Pagina curentă: 1"
        PrintDocument1.DocumentName = 1
    End Sub

    Private Sub frmPrfTipA4_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Shares the status strip among the three labels in proportion to the form width, each
        ' getting 205/640 of it. A 640-wide form gives three 205-wide labels (615 in all). An
        ' 800-wide form gives 256.25, stored as 256 because Width is an Integer.
        ToolStripStatusLabel1.Width = Me.Width * 205 / 640
        ToolStripStatusLabel2.Width = Me.Width * 205 / 640
        ToolStripStatusLabel3.Width = Me.Width * 205 / 640
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ' The invoice is a single page with no selection, so collation, print-to-file, selection
        ' and page ranges are switched off in the dialog.
        PrintDialog1.PrinterSettings.Collate = False
        PrintDialog1.AllowPrintToFile = False
        PrintDialog1.AllowSelection = False
        PrintDialog1.AllowSomePages = False
        ' Linking the dialog to PrintDocument1 makes it open with that document's current printer
        ' settings.
        PrintDialog1.Document = PrintDocument1

        If PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The settings chosen in the dialog are copied back before Print, so the job goes to
            ' the selected printer with the selected options.
            PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
            ' StandardPrintController sends the page without a printing-status dialog. Print then
            ' raises PrintPage, which draws the page and resets the counters when it is done.
            PrintDocument1.PrintController = New Printing.StandardPrintController
            PrintDocument1.Print()
        End If
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ' StartPage and DisplayPage are both zero-based, so the first page is index 0 and the
        ' label shows 1.
        PrintPreviewControl1.StartPage = 0
        DisplayPage = 0
        ToolStripStatusLabel1.Text = "Pagina curentă: 1"
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        ' An Integer used as a condition is True when it is non-zero. On the first page (0) the
        ' button therefore does nothing, and DisplayPage never drops below 0.
        If DisplayPage Then
            DisplayPage -= 1
            PrintPreviewControl1.StartPage = DisplayPage
            ToolStripStatusLabel1.Text = "Pagina curentă: " & (DisplayPage + 1)
        End If
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        ' Advances only while a later page exists. With nNrOfPages at 1 the test is 0 < 0, and
        ' before the first PrintPage it is 0 < -1. Both are False, so the single-page invoice
        ' never moves forward.
        If DisplayPage < nNrOfPages - 1 Then
            DisplayPage += 1
            PrintPreviewControl1.StartPage = DisplayPage
            ToolStripStatusLabel1.Text = "Pagina curentă: " & (DisplayPage + 1)
        End If
    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        ' Jumps to index nNrOfPages - 1. For the one page that PrintPage sets up this is 0, the
        ' same page the first-page button shows.
        PrintPreviewControl1.StartPage = nNrOfPages - 1
        DisplayPage = nNrOfPages - 1
        ToolStripStatusLabel1.Text = "Pagina curentă: " & (DisplayPage + 1)
    End Sub

    Private Sub LătimeaPaginiiToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LătimeaPaginiiToolStripMenuItem.Click
        ' AutoZoom lets the control choose the scale that fits the page into its client area.
        ' Assigning Zoom in the other menu items switches AutoZoom off again.
        PrintPreviewControl1.AutoZoom = True
        ToolStripStatusLabel3.Text = "Zoom: Auto"
    End Sub

    Private Sub ToolStripMenuItem6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        ' Zoom is a scale factor where 1.0 is full size, so 4 shows the page at 400%. The status
        ' text is set by hand to match, because nothing else updates it.
        PrintPreviewControl1.Zoom = 4
        ToolStripStatusLabel3.Text = "Zoom: 400%"
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        PrintPreviewControl1.Zoom = 2
        ToolStripStatusLabel3.Text = "Zoom: 200%"
    End Sub

    Private Sub ToolStripMenuItem3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        PrintPreviewControl1.Zoom = 1
        ToolStripStatusLabel3.Text = "Zoom: 100%"
    End Sub

    Private Sub ToolStripMenuItem4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        ' Factors below 1 shrink the page: 0.5 is half size and 0.25 a quarter.
        PrintPreviewControl1.Zoom = 0.5
        ToolStripStatusLabel3.Text = "Zoom: 50%"
    End Sub

    Private Sub ToolStripMenuItem5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click
        PrintPreviewControl1.Zoom = 0.25
        ToolStripStatusLabel3.Text = "Zoom: 25%"
    End Sub

    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        ' Opens whatever help file or address is stored in HelpProvider1.HelpNamespace, with this
        ' form as the parent window.
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace)
    End Sub

    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        ' Closing raises FormClosing, which disposes the form.
        Me.Close()
    End Sub
    ''' <summary>
    ''' Draws the whole proforma invoice for the selected row onto one page. It draws a header frame
    ''' with the supplier, title, number/date and buyer blocks, then an item table whose columns
    ''' depend on a non-VAT-payer marker in the item text. Last comes a footer with signatures,
    ''' shipping data and totals. Every figure comes from AppSettings or from
    ''' lstv1.SelectedItems(0), so a row must be selected in the chosen list before this runs.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' x and y are the top-left margin in the page's graphics units; every rectangle below is
        ' placed by offsets from them.
        Dim x As Single = 35
        Dim y As Single = 35
        Dim i As Integer
        Dim j As Integer
        i = 1
        Dim sTextTMP As String = ""

        Dim nNrLiniiText As Byte
        Dim sDelegatInfo As String = ""
        Dim lstv1 As ListView
        ' With bCautaTip set, the row comes from the search form's list; otherwise it comes from
        ' the main form's list. The same sub-item indexes are read from either one, so both lists
        ' need the same column layout.
        If bCautaTip Then
            lstv1 = frmPrfCauta.ListView1
        Else
            lstv1 = frmMain.ListView2
        End If
        ' A new AppSettings over the private config file is created on every call, and each
        ' GetSetting below reads from it.
        Dim appset As New AppSettings(AppSettings.Config.PrivateFile)
        ' f2 is the title font and f4 the grand-total font. f3 is the body font for nearly all
        ' text. f1 is the small font for column numbers, the prepared-by note and the closing
        ' credit line.
        Dim f2 As New Font("Arial", 18, FontStyle.Bold, GraphicsUnit.Point)
        Dim f4 As New Font("Arial", 11, FontStyle.Bold, GraphicsUnit.Point)
        Dim f3 As New Font("Arial", 9, FontStyle.Regular, GraphicsUnit.Point)
        Dim f1 As New Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Point)

        If appset.GetSetting("nNrLiniiText") = "" Then
            nNrLiniiText = 30
        Else
            ' The row height of the item table is the setting × 15, so 2 lines give 30, the same
            ' as the default. It is a Byte, so only settings up to 17 fit (17 ×
            ' 15 = 255) and a larger one overflows the conversion. Non-numeric text makes Val
            ' return 0, which draws every row at the same y.
            nNrLiniiText = Val(appset.GetSetting("nNrLiniiText")) * 15
        End If

        ' pageTotal is 0 at the start of every run because the end of this method resets it. Each
        ' run therefore fixes one page, refreshes the page-count label and stores 1 in nNrOfPages
        ' for the navigation buttons.
        If pageTotal = 0 Then
            pageTotal = 1
            nNrOfPages = pageTotal

            ToolStripStatusLabel2.Text = "Număr de pagini: " & pageTotal
        End If
        Dim sBrush As SolidBrush
        ' Colours are stored as one packed ARGB integer. CInt turns the setting text into that
        ' integer and Color.FromArgb unpacks it. An empty setting falls back to black for text
        ' and, below, for lines.
        If appset.GetSetting("CuloareTextFac") = "" Then
            sBrush = New SolidBrush(Color.Black)
        Else
            sBrush = New SolidBrush(Color.FromArgb(CInt(appset.GetSetting("CuloareTextFac"))))
        End If
        Dim sPen As Pen
        If appset.GetSetting("CuloareLiniiFac") = "" Then
            sPen = New Pen(Color.Black)
        Else
            sPen = New Pen(Color.FromArgb(CInt(appset.GetSetting("CuloareLiniiFac"))))
        End If

        ' Outer frame of the header, 750 wide and 220 high from (35, 35). The supplier, title and
        ' buyer blocks are placed inside it.
        Dim rectF2 As New RectangleF(x, y, 750, 220)
        e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))

        ' NoClip lets text run past its rectangle instead of being cut off. HotkeyPrefix.None
        ' draws an ampersand as itself rather than as an underline marker, so names containing '&'
        ' print intact.
        Dim drawFormat As New StringFormat(StringFormatFlags.NoClip)
        Dim sText As String = ""
        drawFormat.Alignment = StringAlignment.Near
        drawFormat.HotkeyPrefix = Drawing.Text.HotkeyPrefix.None

        ' In demo mode the supplier name comes from the Denumire setting with DEMO appended;
        ' otherwise it comes from sDenumireFirma.
        If bDemoVersion Then
            sText = "Furnizor: " & appset.GetSetting("Denumire") & " DEMO"
        Else
            sText = "Furnizor: " & sDenumireFirma
        End If

        sText = sText & vbCrLf & "Nr. Reg. Com.: " & appset.GetSetting("NrRegCom")
        sText = sText & vbCrLf & "C.I.F.: " & appset.GetSetting("CIF")
        sText = sText & vbCrLf & "Sediul: " & appset.GetSetting("Sediul")
        sText = sText & vbCrLf & "Judeţul: " & appset.GetSetting("Judetul")

        ' The first account and bank lines are written even when IBAN1 is empty. The currency tag
        ' in parentheses appears only when Valuta1 is set.
        If appset.GetSetting("Valuta1") <> "" Then
            sText = sText & vbCrLf & "IBAN (" & appset.GetSetting("Valuta1") & "): " & appset.GetSetting("IBAN1")
        Else
            sText = sText & vbCrLf & "IBAN: " & appset.GetSetting("IBAN1")
        End If
        sText = sText & vbCrLf & "Banca: " & appset.GetSetting("Banca1")
        ' The second and third accounts, each with its bank line, are added only when their IBAN
        ' setting is non-empty.
        If appset.GetSetting("IBAN2") <> "" Then
            If appset.GetSetting("Valuta2") <> "" Then
                sText = sText & vbCrLf & "IBAN (" & appset.GetSetting("Valuta2") & "): " & appset.GetSetting("IBAN2")
            Else
                sText = sText & vbCrLf & "IBAN: " & appset.GetSetting("IBAN2")
            End If
            sText = sText & vbCrLf & "Banca: " & appset.GetSetting("Banca2")
        End If
        If appset.GetSetting("IBAN3") <> "" Then
            If appset.GetSetting("Valuta3") <> "" Then
                sText = sText & vbCrLf & "IBAN (" & appset.GetSetting("Valuta3") & "): " & appset.GetSetting("IBAN3")
            Else
                sText = sText & vbCrLf & "IBAN: " & appset.GetSetting("IBAN3")
            End If
            sText = sText & vbCrLf & "Banca: " & appset.GetSetting("Banca3")
        End If
        sText = sText & vbCrLf & "Capital social: " & appset.GetSetting("CapitalSocial")
        If appset.GetSetting("PunctDeLucru") <> "" Then
            sText = sText & vbCrLf & "Punct de lucru: " & appset.GetSetting("PunctDeLucru")
        End If
        ' AlteInformatii is appended without a label, so an empty setting still adds a blank last
        ' line.
        sText = sText & vbCrLf & appset.GetSetting("AlteInformatii")

        ' The supplier block uses the left 270 units of the header and can hold up to 14 lines.
        ' NoClip lets longer text run below the frame rather than be cut off.
        rectF2 = New RectangleF(x, y, 270, 220)
        e.Graphics.DrawString(sText, f3, sBrush, rectF2, drawFormat)

        Dim bPrintRON As Boolean
        Dim bPrintCurr As Boolean

        If appset.GetSetting("Logo") = "DA" Then
            ' logo.tmp is looked up in the folder of the running assembly. A missing file just
            ' leaves the logo out, and so does any Logo value other than DA.
            Dim sFilePath1 As String = Path.GetDirectoryName(Assembly.GetExecutingAssembly.Location) & "/logo.tmp"
            If File.Exists(sFilePath1) Then
                ' PBLogo's previous image is disposed before it is replaced, since this method
                ' runs again on every preview or print.
                If PBLogo.Image IsNot Nothing Then PBLogo.Image.Dispose()
                ' A Bitmap opened from a file keeps that file locked while it lives. Copying it
                ' into a new Bitmap and disposing the original at the end of Using frees the file,
                ' while PBLogo keeps the copy.
                Using bmpTmp As New Bitmap(sFilePath1)
                    PBLogo.Image = New Bitmap(bmpTmp)
                End Using
                ' The logo sits above the title in the middle column, from (305, 40), stretched to
                ' 210 × 80 whatever its own proportions.
                rectF2 = New RectangleF(x + 270, y + 5, 210, 80)
                e.Graphics.DrawImage(PBLogo.Image, rectF2)
            End If
        End If

        ' The background image is drawn before the item table, so the table lines and text are
        ' painted over it.
        If appset.GetSetting("Fundal") = "DA" Then
            Dim sFilePath2 As String = Path.GetDirectoryName(Assembly.GetExecutingAssembly.Location) & "/fundal.tmp"
            If File.Exists(sFilePath2) Then
                If PBFundal.Image IsNot Nothing Then PBFundal.Image.Dispose()
                Using bmpTmp As New Bitmap(sFilePath2)
                    PBFundal.Image = New Bitmap(bmpTmp)
                End Using
                ' Placed at (193, 505), 435 × 130. That lies inside the item-table body, which
                ' runs from page y 311 down to the footer at 884.
                rectF2 = New RectangleF(x + 158, y + 470, 435, 130)
                e.Graphics.DrawImage(PBFundal.Image, rectF2)
            End If
        End If

        drawFormat.Alignment = StringAlignment.Center
        If bDemoVersion Then
            ' The title is centred in the middle column under the logo; the demo text replaces the
            ' normal title.
            rectF2 = New RectangleF(x + 270, y + 90, 210, 55)
            e.Graphics.DrawString("PROFORMĂ DEMO", f2, sBrush, rectF2, drawFormat)
        Else
            rectF2 = New RectangleF(x + 270, y + 90, 210, 55)
            e.Graphics.DrawString("FACTURĂ PROFORMĂ", f2, sBrush, rectF2, drawFormat)
        End If

        drawFormat.Alignment = StringAlignment.Near
        ' Number and date box under the title, filled from SubItems 0 and 1 of the selected row.
        rectF2 = New RectangleF(x + 270, y + 155, 210, 30)
        e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))

        e.Graphics.DrawString("Număr: " & lstv1.SelectedItems(0).Text & vbCrLf & "Data (ziua, luna, anul): " & lstv1.SelectedItems(0).SubItems(1).Text, f3, sBrush, rectF2, drawFormat)

        drawFormat.Alignment = StringAlignment.Near
        ' Buyer block on the right. SubItems 3 to 9 give name, registry number, tax or personal
        ' id, seat, county, IBAN and bank. Demo mode only adds DEMO after the name.
        rectF2 = New RectangleF(x + 480, y, 250, 200)
        If bDemoVersion Then
            e.Graphics.DrawString("Cumpărător: " & lstv1.SelectedItems(0).SubItems(3).Text & " DEMO" & vbCrLf & "Nr. Reg. Com.: " & lstv1.SelectedItems(0).SubItems(4).Text & vbCrLf & "C.I.F./C.N.P.: " & lstv1.SelectedItems(0).SubItems(5).Text & vbCrLf & "Sediul: " & lstv1.SelectedItems(0).SubItems(6).Text & vbCrLf & "Judeţul: " & lstv1.SelectedItems(0).SubItems(7).Text & vbCrLf & "IBAN: " & lstv1.SelectedItems(0).SubItems(8).Text & vbCrLf & "Banca: " & lstv1.SelectedItems(0).SubItems(9).Text, f3, sBrush, rectF2, drawFormat)
        Else
            e.Graphics.DrawString("Cumpărător: " & lstv1.SelectedItems(0).SubItems(3).Text & vbCrLf & "Nr. Reg. Com.: " & lstv1.SelectedItems(0).SubItems(4).Text & vbCrLf & "C.I.F./C.N.P.: " & lstv1.SelectedItems(0).SubItems(5).Text & vbCrLf & "Sediul: " & lstv1.SelectedItems(0).SubItems(6).Text & vbCrLf & "Judeţul: " & lstv1.SelectedItems(0).SubItems(7).Text & vbCrLf & "IBAN: " & lstv1.SelectedItems(0).SubItems(8).Text & vbCrLf & "Banca: " & lstv1.SelectedItems(0).SubItems(9).Text, f3, sBrush, rectF2, drawFormat)
        End If

        ' Both print options are stored as text. An empty value means False; any other value goes
        ' through CBool, which accepts True/False or a number, where non-zero is True.
        If appset.GetSetting("bTipDoarLEI") = "" Then
            bPrintRON = False
        Else
            bPrintRON = CBool(appset.GetSetting("bTipDoarLEI"))
        End If
        If appset.GetSetting("bTipEchivLEI") = "" Then
            bPrintCurr = False
        Else
            bPrintCurr = CBool(appset.GetSetting("bTipEchivLEI"))
        End If

        ' Currency line, right-aligned along the bottom edge of the header frame at (545, 235).
        drawFormat.Alignment = StringAlignment.Far
        rectF2 = New RectangleF(x + 510, y + 200, 240, 20)
        ' bPrintRON prints every amount converted to LEI, so the line says LEI whatever the row's
        ' currency. Otherwise SubItems(14) is the currency code and SubItems(15) its rate. A rate
        ' of 1 needs no note. With bPrintCurr set, a rate of 4.975 for EUR prints "Monedă: EUR (1
        ' EUR = 4.975 LEI)".
        If bPrintRON Then
            e.Graphics.DrawString("Monedă: LEI", f3, sBrush, rectF2, drawFormat)
        Else
            ' Comparing the rate text with the number 1 converts the text to a number in the
            ' current culture. Any text whose value is 1 therefore counts as 1, and non-numeric
            ' text throws an InvalidCastException.
            If lstv1.SelectedItems(0).SubItems(15).Text = 1 Then
                e.Graphics.DrawString("Monedă: " & lstv1.SelectedItems(0).SubItems(14).Text, f3, sBrush, rectF2, drawFormat)
            Else
                If bPrintCurr Then
                    e.Graphics.DrawString("Monedă: " & lstv1.SelectedItems(0).SubItems(14).Text & " (1 " & lstv1.SelectedItems(0).SubItems(14).Text & " = " & lstv1.SelectedItems(0).SubItems(15).Text & " LEI)", f3, sBrush, rectF2, drawFormat)
                Else
                    e.Graphics.DrawString("Monedă: " & lstv1.SelectedItems(0).SubItems(14).Text, f3, sBrush, rectF2, drawFormat)
                End If
            End If
        End If

        ' sTextTMP collects the due-date line from SubItems 2 and the note in SubItems 12. If
        ' either is present, a 45-high note strip is drawn above the footer and the table body is
        ' shortened to make room.
        If lstv1.SelectedItems(0).SubItems(2).Text <> "" Then
            sTextTMP = "Data scadentă: " & lstv1.SelectedItems(0).SubItems(2).Text & vbCrLf
        End If

        If lstv1.SelectedItems(0).SubItems(12).Text <> "" Then
            sTextTMP = sTextTMP & lstv1.SelectedItems(0).SubItems(12).Text
        End If

        ' Running totals over the items. dTVAunitR sums the item values (column 6) in the row's
        ' currency, and dTVAunit sums the same values in LEI, only when the rate is not 1.
        ' dTVAtotal sums column 7. dTVAtotalR becomes the LEI grand total and dTOTALdePlata the
        ' currency grand total.
        Dim dTVAunit As Double = 0
        Dim dTVAunitR As Double = 0
        Dim dTVAtotal As Double = 0
        Dim dTVAtotalR As Double = 0
        Dim dTOTALdePlata As Double = 0


        ' nY is the top of the footer relative to y. It is 849 in both layouts, so the footer
        ' starts at page y 884, exactly where the full-height table body ends.
        Dim nY As Integer
        drawFormat.Alignment = StringAlignment.Center
        ' The layout depends on whether the item text in SubItems(11) contains the non-VAT-payer
        ' marker, matched without regard to case. No match gives the eight-column VAT table; a
        ' match gives the six-column table without VAT columns.
        If InStr(1, lstv1.SelectedItems(0).SubItems(11).Text, "Neplătitor T.V.A.", CompareMethod.Text) = 0 Then
            nY = 849
            ' Header row of the VAT table, 40 high at y + 220. The columns are 40, 142, 40, 80,
            ' 112, 112, 112 and 112 wide, which adds up to the 750 width of the header frame.
            rectF2 = New RectangleF(x, y + 220, 40, 40)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            e.Graphics.DrawString("Nr. crt.", f3, sBrush, rectF2, drawFormat)

            rectF2 = New RectangleF(x + 40, y + 220, 142, 40)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            e.Graphics.DrawString("Denumirea produselor" & vbCrLf & "sau a serviciilor", f3, sBrush, rectF2, drawFormat)

            rectF2 = New RectangleF(x + 182, y + 220, 40, 40)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            e.Graphics.DrawString("U.M.", f3, sBrush, rectF2, drawFormat)

            rectF2 = New RectangleF(x + 222, y + 220, 80, 40)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            e.Graphics.DrawString("Cantitatea", f3, sBrush, rectF2, drawFormat)

            rectF2 = New RectangleF(x + 302, y + 220, 112, 40)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            e.Graphics.DrawString("Preţ unitar" & vbCrLf & "(fără T.V.A.)", f3, sBrush, rectF2, drawFormat)

            rectF2 = New RectangleF(x + 414, y + 220, 112, 40)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            e.Graphics.DrawString("Cota T.V.A.", f3, sBrush, rectF2, drawFormat)

            rectF2 = New RectangleF(x + 526, y + 220, 112, 40)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            e.Graphics.DrawString("Valoarea", f3, sBrush, rectF2, drawFormat)

            rectF2 = New RectangleF(x + 638, y + 220, 112, 40)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            e.Graphics.DrawString("Valoarea T.V.A.", f3, sBrush, rectF2, drawFormat)

            ' Row of column numbers, 16 high, in the small font. Column 6 is labelled as column 3
            ' times column 4, quantity times unit price.
            rectF2 = New RectangleF(x, y + 260, 40, 16)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            e.Graphics.DrawString("0", f1, sBrush, rectF2, drawFormat)

            rectF2 = New RectangleF(x + 40, y + 260, 142, 16)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            e.Graphics.DrawString("1", f1, sBrush, rectF2, drawFormat)

            rectF2 = New RectangleF(x + 182, y + 260, 40, 16)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            e.Graphics.DrawString("2", f1, sBrush, rectF2, drawFormat)

            rectF2 = New RectangleF(x + 222, y + 260, 80, 16)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            e.Graphics.DrawString("3", f1, sBrush, rectF2, drawFormat)

            rectF2 = New RectangleF(x + 302, y + 260, 112, 16)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            e.Graphics.DrawString("4", f1, sBrush, rectF2, drawFormat)

            rectF2 = New RectangleF(x + 414, y + 260, 112, 16)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            e.Graphics.DrawString("5", f1, sBrush, rectF2, drawFormat)

            rectF2 = New RectangleF(x + 526, y + 260, 112, 16)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            e.Graphics.DrawString("6 (3x4)", f1, sBrush, rectF2, drawFormat)

            rectF2 = New RectangleF(x + 638, y + 260, 112, 16)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            e.Graphics.DrawString("7", f1, sBrush, rectF2, drawFormat)

            ' A body height of 573 brings the columns down to y + 849, the footer top. A height of
            ' 528 stops them 45 higher, so the note strip at y + nY - 45 fits between the table
            ' and the footer.
            Dim Y1 As Integer
            If sTextTMP <> "" Then
                Y1 = 528
            Else
                Y1 = 573
            End If

            ' Each column is outlined as one tall rectangle. The item rows are written inside
            ' without borders of their own, apart from the optional separator lines.
            rectF2 = New RectangleF(x, y + 276, 40, Y1)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            rectF2 = New RectangleF(x + 40, y + 276, 142, Y1)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            rectF2 = New RectangleF(x + 182, y + 276, 40, Y1)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            rectF2 = New RectangleF(x + 222, y + 276, 80, Y1)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            rectF2 = New RectangleF(x + 302, y + 276, 112, Y1)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            rectF2 = New RectangleF(x + 414, y + 276, 112, Y1)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            rectF2 = New RectangleF(x + 526, y + 276, 112, Y1)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            rectF2 = New RectangleF(x + 638, y + 276, 112, Y1)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))

            Dim sCtx1() As String
            ' SubItems(11) holds the items as pipe-separated fields, seven per item: name, unit,
            ' quantity, unit price, value, VAT rate and VAT value. The walk of nCounterCTX below
            ' reads them in that order.
            sCtx1 = Split(lstv1.SelectedItems(0).SubItems(11).Text, "|")
            Dim nNrPropCTX As Integer = 0
            Dim nCounterCTX As Integer = 0

            ' The item count is the number of pipes divided by 7. The division yields a Double
            ' that is rounded when stored in the Integer, so 14 pipes give 2 items and 10 pipes
            ' give 1.
            For j = 1 To Len(lstv1.SelectedItems(0).SubItems(11).Text)
                If Mid(lstv1.SelectedItems(0).SubItems(11).Text, j, 1) = "|" Then
                    nNrPropCTX = nNrPropCTX + 1
                End If
            Next j
            nNrPropCTX = nNrPropCTX / 7
            Dim sCtx() As String

            ' Row i is drawn at y + 276 + (i - 1) × nNrLiniiText, so with the default 30 the third
            ' item starts at 35 + 276 + 60 = 371. The position keeps growing with i, and nothing
            ' here moves items to another page.
            For i = 1 To nNrPropCTX
                ' The StringFormat is replaced for each group of cells. The item number is centred
                ' and the name left-aligned; every later cell in the row, amounts included, stays
                ' centred.
                drawFormat.Dispose()
                drawFormat = New StringFormat(StringFormatFlags.NoClip)
                drawFormat.Alignment = StringAlignment.Center
                rectF2 = New RectangleF(x, y + 276 + ((i - 1) * nNrLiniiText), 40, nNrLiniiText)
                e.Graphics.DrawString(i, f3, sBrush, rectF2, drawFormat)

                drawFormat.Dispose()
                drawFormat = New StringFormat(StringFormatFlags.NoClip)
                drawFormat.Alignment = StringAlignment.Near
                rectF2 = New RectangleF(x + 40, y + 276 + ((i - 1) * nNrLiniiText), 142, nNrLiniiText)
                ' Field 0, the item name. nCounterCTX points at 7 × (i - 1) when each item starts.
                e.Graphics.DrawString(sCtx1(nCounterCTX), f3, sBrush, rectF2, drawFormat)

                nCounterCTX = nCounterCTX + 1
                drawFormat.Dispose()
                drawFormat = New StringFormat(StringFormatFlags.NoClip)
                drawFormat.Alignment = StringAlignment.Center
                rectF2 = New RectangleF(x + 182, y + 276 + ((i - 1) * nNrLiniiText), 40, nNrLiniiText)
                e.Graphics.DrawString(sCtx1(nCounterCTX), f3, sBrush, rectF2, drawFormat)

                nCounterCTX = nCounterCTX + 1
                rectF2 = New RectangleF(x + 222, y + 276 + ((i - 1) * nNrLiniiText), 80, nNrLiniiText)
                e.Graphics.DrawString(sCtx1(nCounterCTX), f3, sBrush, rectF2, drawFormat)

                nCounterCTX = nCounterCTX + 1
                rectF2 = New RectangleF(x + 302, y + 276 + ((i - 1) * nNrLiniiText), 112, nNrLiniiText)
                ' Unit price, field 3. With a rate of 1 it prints as stored. Otherwise bPrintRON
                ' prints price × rate, and bPrintCurr prints the price with its currency code plus
                ' the LEI figure in brackets below. With neither option set it prints as stored.
                ' The text fields are multiplied as numbers through implicit conversion, and
                ' sZecimale supplies the number format.
                If lstv1.SelectedItems(0).SubItems(15).Text = 1 Then
                    e.Graphics.DrawString(CDbl(sCtx1(nCounterCTX)).ToString(sZecimale), f3, sBrush, rectF2, drawFormat)
                Else
                    If bPrintRON Then
                        e.Graphics.DrawString((sCtx1(nCounterCTX) * lstv1.SelectedItems(0).SubItems(15).Text).ToString(sZecimale), f3, sBrush, rectF2, drawFormat)
                    Else
                        If bPrintCurr Then
                            e.Graphics.DrawString(CDbl(sCtx1(nCounterCTX)).ToString(sZecimale) & " " & lstv1.SelectedItems(0).SubItems(14).Text & vbCrLf & "[" & (sCtx1(nCounterCTX) * lstv1.SelectedItems(0).SubItems(15).Text).ToString(sZecimale) & " LEI]", f3, sBrush, rectF2, drawFormat)
                        Else
                            e.Graphics.DrawString(CDbl(sCtx1(nCounterCTX)).ToString(sZecimale), f3, sBrush, rectF2, drawFormat)
                        End If
                    End If
                End If

                ' Jumps to field 5, the VAT rate, which prints as stored, then steps back to field
                ' 4 for the value.
                nCounterCTX = nCounterCTX + 2
                rectF2 = New RectangleF(x + 414, y + 276 + ((i - 1) * nNrLiniiText), 112, nNrLiniiText)
                e.Graphics.DrawString(sCtx1(nCounterCTX), f3, sBrush, rectF2, drawFormat)
                nCounterCTX = nCounterCTX - 1

                rectF2 = New RectangleF(x + 526, y + 276 + ((i - 1) * nNrLiniiText), 112, nNrLiniiText)
                ' In LEI mode this cell is not field 4 times the rate. It is the LEI unit price,
                ' rounded by the sZecimale format, times the quantity (fields 3 and 2). A price of
                ' 10.333 at rate 4.9 with a two-decimal format gives 50.63 × 3 = 151.89.
                If lstv1.SelectedItems(0).SubItems(15).Text = 1 Then
                    e.Graphics.DrawString(CDbl(sCtx1(nCounterCTX)).ToString(sZecimale), f3, sBrush, rectF2, drawFormat)
                Else
                    If bPrintRON Then
                        e.Graphics.DrawString(((sCtx1(nCounterCTX - 1) * lstv1.SelectedItems(0).SubItems(15).Text).ToString(sZecimale)) * sCtx1(nCounterCTX - 2), f3, sBrush, rectF2, drawFormat)
                    Else
                        If bPrintCurr Then
                            e.Graphics.DrawString(CDbl(sCtx1(nCounterCTX)).ToString(sZecimale) & " " & lstv1.SelectedItems(0).SubItems(14).Text & vbCrLf & "[" & ((sCtx1(nCounterCTX - 1) * lstv1.SelectedItems(0).SubItems(15).Text).ToString(sZecimale)) * sCtx1(nCounterCTX - 2) & " LEI]", f3, sBrush, rectF2, drawFormat)
                        Else
                            e.Graphics.DrawString(CDbl(sCtx1(nCounterCTX)).ToString(sZecimale), f3, sBrush, rectF2, drawFormat)
                        End If
                    End If
                End If

                ' dTVAunit adds exactly the LEI line value computed for the cell above, so the LEI
                ' total equals the sum of the printed lines. It stays 0 when the rate is 1.
                If lstv1.SelectedItems(0).SubItems(15).Text <> 1 Then
                    dTVAunit = dTVAunit + ((sCtx1(nCounterCTX - 1) * lstv1.SelectedItems(0).SubItems(15).Text).ToString(sZecimale)) * sCtx1(nCounterCTX - 2)
                End If

                ' dTVAunitR sums field 4 in the row's currency, whatever the print options.
                dTVAunitR = dTVAunitR + sCtx1(nCounterCTX)

                ' Field 6, the VAT value, converted the same way as the unit price. After it,
                ' nCounterCTX + 1 lands on field 0 of the next item.
                nCounterCTX = nCounterCTX + 2
                rectF2 = New RectangleF(x + 638, y + 276 + ((i - 1) * nNrLiniiText), 112, nNrLiniiText)
                If lstv1.SelectedItems(0).SubItems(15).Text <> 1 Then
                    If bPrintRON Then
                        e.Graphics.DrawString((sCtx1(nCounterCTX) * lstv1.SelectedItems(0).SubItems(15).Text).ToString(sZecimale), f3, sBrush, rectF2, drawFormat)
                    Else
                        If bPrintCurr Then
                            e.Graphics.DrawString(CDbl(sCtx1(nCounterCTX)).ToString(sZecimale) & " " & lstv1.SelectedItems(0).SubItems(14).Text & vbCrLf & "[" & (sCtx1(nCounterCTX) * lstv1.SelectedItems(0).SubItems(15).Text).ToString(sZecimale) & " LEI]", f3, sBrush, rectF2, drawFormat)
                        Else
                            e.Graphics.DrawString(CDbl(sCtx1(nCounterCTX)).ToString(sZecimale), f3, sBrush, rectF2, drawFormat)
                        End If
                    End If
                Else
                    e.Graphics.DrawString(CDbl(sCtx1(nCounterCTX)).ToString(sZecimale), f3, sBrush, rectF2, drawFormat)
                End If

                dTVAtotal = dTVAtotal + sCtx1(nCounterCTX)
                nCounterCTX = nCounterCTX + 1

                ' The optional separator runs along the top of each row across the full 750 width.
                ' For the first row it coincides with the top of the table body. An empty or False
                ' bLinieDesp setting leaves it out.
                If appset.GetSetting("bLinieDesp") <> "" Then
                    If CBool(appset.GetSetting("bLinieDesp")) Then
                        e.Graphics.DrawLine(sPen, x, y + 276 + ((i - 1) * nNrLiniiText), x + 750, y + 276 + ((i - 1) * nNrLiniiText))
                    End If
                End If
            Next i
            ' The currency grand total is the values plus the VAT. The LEI grand total adds the
            ' VAT total, converted and rounded once through sZecimale, to the already rounded LEI
            ' line values. LEI values of 151.89 and VAT of 28.86 at rate 4.9 give 151.89 + 141.41
            ' = 293.30. With a rate of 1 dTVAunit is 0, but dTVAtotalR is printed only for other
            ' rates.
            dTOTALdePlata = dTVAunitR + dTVAtotal
            dTVAtotalR = dTVAunit + ((dTVAtotal * lstv1.SelectedItems(0).SubItems(15).Text).ToString(sZecimale))

            drawFormat.Alignment = StringAlignment.Near
            If sTextTMP <> "" Then
                ' Note strip spanning the table width just above the footer, at y + 804, holding
                ' the due date and note text.
                rectF2 = New RectangleF(x, y + nY - 45, 750, 45)
                e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
                e.Graphics.DrawString(sTextTMP, f3, sBrush, rectF2, drawFormat)
            End If

            ' Supplier signature box at the left of the footer, 140 × 136.
            rectF2 = New RectangleF(x, y + nY, 140, 136)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            e.Graphics.DrawString("Semnătura şi ştampila furnizorului", f3, sBrush, rectF2, drawFormat)

            ' SubItems(16) holds five pipe-separated prepared-by fields. When the text is just
            ' four pipes, with every field empty, the note is left out. Otherwise at least five
            ' fields must be present; they print in the bottom 53 units of the signature box in
            ' the small font.
            If lstv1.SelectedItems(0).SubItems(16).Text <> "||||" Then
                rectF2 = New RectangleF(x, y + nY + 83, 140, 53)
                Dim sCtx3() As String
                sCtx3 = Split(lstv1.SelectedItems(0).SubItems(16).Text, "|")
                e.Graphics.DrawString("Întocmit de:" & vbCrLf & sCtx3(0) & vbCrLf & sCtx3(1) & " seria " & sCtx3(2) & " nr. " & sCtx3(3) & " CNP: " & sCtx3(4), f1, sBrush, rectF2, drawFormat)
            End If

            rectF2 = New RectangleF(x + 140, y + nY, 274, 136)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            ' SubItems(10) must split into at least eight fields. They fill the labelled blanks in
            ' order: delegate name, ID series and number, issuer, transport means and its number,
            ' date and hour.
            sCtx = Split(lstv1.SelectedItems(0).SubItems(10).Text, "|")

            e.Graphics.DrawString("Date privind expediţia" & vbCrLf & "Numele delegatului " & sCtx(0) & vbCrLf & "B.I./C.I. seria " & sCtx(1) & " nr. " & sCtx(2) & vbCrLf & "eliberat(ă) de " & sCtx(3) & vbCrLf & "Mijlocul de transport " & sCtx(4) & " nr. " & sCtx(5) & vbCrLf & "Expedierea s-a făcut în prezenţa noastră la" & vbCrLf & "data de " & sCtx(6) & " ora " & sCtx(7), f3, sBrush, rectF2, drawFormat)

            ' The Total caption and the receipt signature box are stacked in the VAT-rate column,
            ' each 112 × 68.
            rectF2 = New RectangleF(x + 414, y + nY, 112, 68)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            e.Graphics.DrawString("Total", f3, sBrush, rectF2, drawFormat)

            rectF2 = New RectangleF(x + 414, y + nY + 68, 112, 68)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            e.Graphics.DrawString("Semnătura de primire", f3, sBrush, rectF2, drawFormat)

            drawFormat.Alignment = StringAlignment.Center
            rectF2 = New RectangleF(x + 526, y + nY, 112, 68)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            ' Column 6 total. In LEI mode it is the sum of the printed LEI line values. With
            ' bPrintCurr it is the currency sum with the LEI sum in brackets; otherwise it is the
            ' currency sum.
            If lstv1.SelectedItems(0).SubItems(15).Text <> 1 Then
                If bPrintRON Then
                    e.Graphics.DrawString(dTVAunit.ToString(sZecimale), f3, sBrush, rectF2, drawFormat)
                Else
                    If bPrintCurr Then
                        e.Graphics.DrawString(dTVAunitR.ToString(sZecimale) & " " & lstv1.SelectedItems(0).SubItems(14).Text & vbCrLf & "[" & dTVAunit.ToString(sZecimale) & " LEI]", f3, sBrush, rectF2, drawFormat)
                    Else
                        e.Graphics.DrawString(dTVAunitR.ToString(sZecimale), f3, sBrush, rectF2, drawFormat)
                    End If
                End If
            Else
                e.Graphics.DrawString(dTVAunitR.ToString(sZecimale), f3, sBrush, rectF2, drawFormat)
            End If

            rectF2 = New RectangleF(x + 638, y + nY, 112, 68)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            ' Column 7 total. Its LEI figure is the VAT sum times the rate, formatted with
            ' sZecimale.
            If lstv1.SelectedItems(0).SubItems(15).Text <> 1 Then
                If bPrintRON Then
                    e.Graphics.DrawString((dTVAtotal * lstv1.SelectedItems(0).SubItems(15).Text).ToString(sZecimale), f3, sBrush, rectF2, drawFormat)
                Else
                    If bPrintCurr Then
                        e.Graphics.DrawString(dTVAtotal.ToString(sZecimale) & " " & lstv1.SelectedItems(0).SubItems(14).Text & vbCrLf & "[" & (dTVAtotal * lstv1.SelectedItems(0).SubItems(15).Text).ToString(sZecimale) & " LEI]", f3, sBrush, rectF2, drawFormat)
                    Else
                        e.Graphics.DrawString(dTVAtotal.ToString(sZecimale), f3, sBrush, rectF2, drawFormat)
                    End If
                End If
            Else
                e.Graphics.DrawString(dTVAtotal.ToString(sZecimale), f3, sBrush, rectF2, drawFormat)
            End If

            ' The grand-total box spans columns 6 and 7 below their totals. The caption sits at
            ' its top and the amount 20 units lower, in the bold 11-point font.
            rectF2 = New RectangleF(x + 526, y + nY + 68, 224, 68)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            e.Graphics.DrawString("Total de plată (col. 6 + col. 7)", f3, sBrush, rectF2, drawFormat)

            rectF2 = New RectangleF(x + 526, y + nY + 88, 224, 48)
            If lstv1.SelectedItems(0).SubItems(15).Text <> 1 Then
                If bPrintRON Then
                    ' Grand totals use the fixed format #,##0.00 with group separators, while item
                    ' cells follow sZecimale. 1234.5 prints as 1,234.50 in a culture with comma
                    ' grouping.
                    e.Graphics.DrawString(dTVAtotalR.ToString("#,##0.00"), f4, sBrush, rectF2, drawFormat)
                Else
                    If bPrintCurr Then
                        e.Graphics.DrawString(dTOTALdePlata.ToString("#,##0.00") & " " & lstv1.SelectedItems(0).SubItems(14).Text & vbCrLf & "[" & dTVAtotalR.ToString("#,##0.00") & " LEI]", f4, sBrush, rectF2, drawFormat)
                    Else
                        e.Graphics.DrawString(dTOTALdePlata.ToString("#,##0.00"), f4, sBrush, rectF2, drawFormat)
                    End If
                End If
            Else
                e.Graphics.DrawString(dTOTALdePlata.ToString("#,##0.00"), f4, sBrush, rectF2, drawFormat)
            End If
            drawFormat.Alignment = StringAlignment.Near
        Else
            ' Layout for a supplier not registered for VAT: six columns of 40, 362, 40, 84, 112
            ' and 112, still 750 in all. The name column takes the width freed by the two VAT
            ' columns.
            nY = 849
            rectF2 = New RectangleF(x, y + 220, 40, 40)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            e.Graphics.DrawString("Nr. crt.", f3, sBrush, rectF2, drawFormat)

            rectF2 = New RectangleF(x + 40, y + 220, 362, 40)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            e.Graphics.DrawString("Denumirea produselor" & vbCrLf & "sau a serviciilor", f3, sBrush, rectF2, drawFormat)

            rectF2 = New RectangleF(x + 402, y + 220, 40, 40)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            e.Graphics.DrawString("U.M.", f3, sBrush, rectF2, drawFormat)

            rectF2 = New RectangleF(x + 442, y + 220, 84, 40)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            e.Graphics.DrawString("Cantitatea", f3, sBrush, rectF2, drawFormat)

            rectF2 = New RectangleF(x + 526, y + 220, 112, 40)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            e.Graphics.DrawString("Preţ unitar", f3, sBrush, rectF2, drawFormat)

            rectF2 = New RectangleF(x + 638, y + 220, 112, 40)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            e.Graphics.DrawString("Valoarea", f3, sBrush, rectF2, drawFormat)

            rectF2 = New RectangleF(x, y + 260, 40, 16)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            e.Graphics.DrawString("0", f1, sBrush, rectF2, drawFormat)

            rectF2 = New RectangleF(x + 40, y + 260, 362, 16)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            e.Graphics.DrawString("1", f1, sBrush, rectF2, drawFormat)

            rectF2 = New RectangleF(x + 402, y + 260, 40, 16)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            e.Graphics.DrawString("2", f1, sBrush, rectF2, drawFormat)

            rectF2 = New RectangleF(x + 442, y + 260, 84, 16)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            e.Graphics.DrawString("3", f1, sBrush, rectF2, drawFormat)

            rectF2 = New RectangleF(x + 526, y + 260, 112, 16)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            e.Graphics.DrawString("4", f1, sBrush, rectF2, drawFormat)

            rectF2 = New RectangleF(x + 638, y + 260, 112, 16)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            e.Graphics.DrawString("5 (3x4)", f1, sBrush, rectF2, drawFormat)

            Dim Y1 As Integer
            If sTextTMP <> "" Then
                Y1 = 528
            Else
                Y1 = 573
            End If

            rectF2 = New RectangleF(x, y + 276, 40, Y1)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            rectF2 = New RectangleF(x + 40, y + 276, 362, Y1)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            rectF2 = New RectangleF(x + 402, y + 276, 40, Y1)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            rectF2 = New RectangleF(x + 442, y + 276, 84, Y1)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            rectF2 = New RectangleF(x + 526, y + 276, 112, Y1)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            rectF2 = New RectangleF(x + 638, y + 276, 112, Y1)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))

            Dim sCtx1() As String
            ' The item text uses the same seven-field records as in the VAT layout; fields 5 and 6
            ' are stepped over below.
            sCtx1 = Split(lstv1.SelectedItems(0).SubItems(11).Text, "|")
            Dim nNrPropCTX As Integer = 0
            Dim nCounterCTX As Integer = 0

            For j = 1 To Len(lstv1.SelectedItems(0).SubItems(11).Text)
                If Mid(lstv1.SelectedItems(0).SubItems(11).Text, j, 1) = "|" Then
                    nNrPropCTX = nNrPropCTX + 1
                End If
            Next j
            nNrPropCTX = nNrPropCTX / 7

            For i = 1 To nNrPropCTX
                drawFormat.Dispose()
                drawFormat = New StringFormat(StringFormatFlags.NoClip)
                drawFormat.Alignment = StringAlignment.Center
                rectF2 = New RectangleF(x, y + 276 + ((i - 1) * nNrLiniiText), 40, nNrLiniiText)
                e.Graphics.DrawString(i, f3, sBrush, rectF2, drawFormat)

                drawFormat.Dispose()
                drawFormat = New StringFormat(StringFormatFlags.NoClip)
                drawFormat.Alignment = StringAlignment.Near
                rectF2 = New RectangleF(x + 40, y + 276 + ((i - 1) * nNrLiniiText), 362, nNrLiniiText)
                e.Graphics.DrawString(sCtx1(nCounterCTX), f3, sBrush, rectF2, drawFormat)

                nCounterCTX = nCounterCTX + 1
                drawFormat.Dispose()
                drawFormat = New StringFormat(StringFormatFlags.NoClip)
                drawFormat.Alignment = StringAlignment.Center
                rectF2 = New RectangleF(x + 402, y + 276 + ((i - 1) * nNrLiniiText), 40, nNrLiniiText)
                e.Graphics.DrawString(sCtx1(nCounterCTX), f3, sBrush, rectF2, drawFormat)

                nCounterCTX = nCounterCTX + 1
                rectF2 = New RectangleF(x + 442, y + 276 + ((i - 1) * nNrLiniiText), 84, nNrLiniiText)
                e.Graphics.DrawString(sCtx1(nCounterCTX), f3, sBrush, rectF2, drawFormat)

                nCounterCTX = nCounterCTX + 1
                rectF2 = New RectangleF(x + 526, y + 276 + ((i - 1) * nNrLiniiText), 112, nNrLiniiText)
                ' Unit price, field 3, with the same currency handling as in the VAT layout.
                If lstv1.SelectedItems(0).SubItems(15).Text <> 1 Then
                    If bPrintRON Then
                        e.Graphics.DrawString((sCtx1(nCounterCTX) * lstv1.SelectedItems(0).SubItems(15).Text).ToString(sZecimale), f3, sBrush, rectF2, drawFormat)
                    Else
                        If bPrintCurr Then
                            e.Graphics.DrawString(CDbl(sCtx1(nCounterCTX)).ToString(sZecimale) & " " & lstv1.SelectedItems(0).SubItems(14).Text & vbCrLf & "[" & (sCtx1(nCounterCTX) * lstv1.SelectedItems(0).SubItems(15).Text).ToString(sZecimale) & " LEI]", f3, sBrush, rectF2, drawFormat)
                        Else
                            e.Graphics.DrawString(CDbl(sCtx1(nCounterCTX)).ToString(sZecimale), f3, sBrush, rectF2, drawFormat)
                        End If
                    End If
                Else
                    e.Graphics.DrawString(CDbl(sCtx1(nCounterCTX)).ToString(sZecimale), f3, sBrush, rectF2, drawFormat)
                End If

                nCounterCTX = nCounterCTX + 1
                rectF2 = New RectangleF(x + 638, y + 276 + ((i - 1) * nNrLiniiText), 112, nNrLiniiText)
                ' Value column, field 4. Its LEI figure is again the rounded LEI unit price times
                ' the quantity.
                If lstv1.SelectedItems(0).SubItems(15).Text <> 1 Then
                    If bPrintRON Then
                        e.Graphics.DrawString((sCtx1(nCounterCTX - 1) * lstv1.SelectedItems(0).SubItems(15).Text).ToString(sZecimale) * sCtx1(nCounterCTX - 2), f3, sBrush, rectF2, drawFormat)
                    Else
                        If bPrintCurr Then
                            e.Graphics.DrawString(CDbl(sCtx1(nCounterCTX)).ToString(sZecimale) & " " & lstv1.SelectedItems(0).SubItems(14).Text & vbCrLf & "[" & ((sCtx1(nCounterCTX - 1) * lstv1.SelectedItems(0).SubItems(15).Text).ToString(sZecimale)) * sCtx1(nCounterCTX - 2) & " LEI]", f3, sBrush, rectF2, drawFormat)
                        Else
                            e.Graphics.DrawString(CDbl(sCtx1(nCounterCTX)).ToString(sZecimale), f3, sBrush, rectF2, drawFormat)
                        End If
                    End If
                Else
                    e.Graphics.DrawString(CDbl(sCtx1(nCounterCTX)).ToString(sZecimale), f3, sBrush, rectF2, drawFormat)
                End If

                ' Same LEI accumulation as in the VAT layout, kept equal to the printed line
                ' values.
                If lstv1.SelectedItems(0).SubItems(15).Text <> 1 Then
                    dTVAunit = dTVAunit + ((sCtx1(nCounterCTX - 1) * lstv1.SelectedItems(0).SubItems(15).Text).ToString(sZecimale)) * sCtx1(nCounterCTX - 2)
                End If

                dTVAunitR = dTVAunitR + sCtx1(nCounterCTX)

                ' The two VAT fields are stepped over, +1 and then +2, so nCounterCTX ends on the
                ' next item's first field. dTVAtotal stays 0, so the grand total is just the sum
                ' of the values.
                nCounterCTX = nCounterCTX + 1
                dTVAtotal = dTVAtotal + 0
                nCounterCTX = nCounterCTX + 2

                If appset.GetSetting("bLinieDesp") <> "" Then
                    If CBool(appset.GetSetting("bLinieDesp")) Then
                        e.Graphics.DrawLine(sPen, x, y + 276 + ((i - 1) * nNrLiniiText), x + 750, y + 276 + ((i - 1) * nNrLiniiText))
                    End If
                End If
            Next i
            ' Unlike the VAT layout, the LEI grand total here is this currency total times the
            ' rate, not the sum of the printed LEI line values kept in dTVAunit.
            dTOTALdePlata = dTVAunitR + dTVAtotal

            drawFormat.Alignment = StringAlignment.Near
            If sTextTMP <> "" Then
                rectF2 = New RectangleF(x, y + nY - 45, 750, 45)
                e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
                e.Graphics.DrawString(sTextTMP, f3, sBrush, rectF2, drawFormat)
            End If

            rectF2 = New RectangleF(x, y + nY, 140, 136)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            e.Graphics.DrawString("Semnătura şi ştampila furnizorului", f3, sBrush, rectF2, drawFormat)

            If lstv1.SelectedItems(0).SubItems(16).Text <> "||||" Then
                rectF2 = New RectangleF(x, y + nY + 83, 140, 53)
                Dim sCtx3() As String
                sCtx3 = Split(lstv1.SelectedItems(0).SubItems(16).Text, "|")
                e.Graphics.DrawString("Întocmit de:" & vbCrLf & sCtx3(0) & vbCrLf & sCtx3(1) & " seria " & sCtx3(2) & " nr. " & sCtx3(3) & " CNP: " & sCtx3(4), f1, sBrush, rectF2, drawFormat)
            End If

            rectF2 = New RectangleF(x + 140, y + nY, 274, 136)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            Dim sCtx As String() = Split(lstv1.SelectedItems(0).SubItems(10).Text, "|")

            e.Graphics.DrawString("Date privind expediţia" & vbCrLf & "Numele delegatului " & sCtx(0) & vbCrLf & "B.I./C.I. seria " & sCtx(1) & " nr. " & sCtx(2) & vbCrLf & "eliberat(ă) de " & sCtx(3) & vbCrLf & "Mijlocul de transport " & sCtx(4) & " nr. " & sCtx(5) & vbCrLf & "Expedierea s-a făcut în prezenţa noastră la" & vbCrLf & "data de " & sCtx(6) & " ora " & sCtx(7), f3, sBrush, rectF2, drawFormat)

            ' With no column totals, the receipt signature box takes the width of columns 3 and 4
            ' and the full 136 footer height.
            rectF2 = New RectangleF(x + 414, y + nY, 224, 136)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            e.Graphics.DrawString("Semnătura de primire", f3, sBrush, rectF2, drawFormat)

            drawFormat.Alignment = StringAlignment.Center
            ' Grand-total box under column 5, with the amount placed 20 units below its top.
            rectF2 = New RectangleF(x + 638, y + nY, 112, 136)
            e.Graphics.DrawRectangle(sPen, Rectangle.Truncate(rectF2))
            e.Graphics.DrawString("Total de plată", f3, sBrush, rectF2, drawFormat)

            rectF2 = New RectangleF(x + 638, y + nY + 20, 112, 48)
            If lstv1.SelectedItems(0).SubItems(15).Text <> 1 Then
                If bPrintRON Then
                    ' The currency total times the rate, formatted once with #,##0.00.
                    e.Graphics.DrawString((dTOTALdePlata * lstv1.SelectedItems(0).SubItems(15).Text).ToString("#,##0.00"), f4, sBrush, rectF2, drawFormat)
                Else
                    If bPrintCurr Then
                        e.Graphics.DrawString(dTOTALdePlata.ToString("#,##0.00") & " " & lstv1.SelectedItems(0).SubItems(14).Text & vbCrLf & "[" & (dTOTALdePlata * lstv1.SelectedItems(0).SubItems(15).Text).ToString("#,##0.00") & " LEI]", f4, sBrush, rectF2, drawFormat)
                    Else
                        e.Graphics.DrawString(dTOTALdePlata.ToString("#,##0.00"), f4, sBrush, rectF2, drawFormat)
                    End If
                End If
            Else
                e.Graphics.DrawString(dTOTALdePlata.ToString("#,##0.00"), f4, sBrush, rectF2, drawFormat)
            End If
            drawFormat.Alignment = StringAlignment.Near
        End If
        drawFormat.Alignment = StringAlignment.Far
        ' Closing credit line, right-aligned under the footer at y + nY + 136, which is page y
        ' 1020.
        rectF2 = New RectangleF(x + 526, y + nY + 136, 224, 20)
        e.Graphics.DrawString("Tipărit cu invoiceXP", f1, sBrush, rectF2, drawFormat)

        ' The brush, pen, fonts and StringFormat are created anew on every call, so each is
        ' disposed before the method returns.
        sBrush.Dispose()
        sPen.Dispose()
        f1.Dispose()
        f2.Dispose()
        f3.Dispose()
        f4.Dispose()
        drawFormat.Dispose()

        ' pageTotal is 1, so the first call brings pageCount to 1 and ends the run with
        ' HasMorePages False. It also resets both counters to 0, so the next preview or print
        ' starts over and sets pageTotal again.
        pageCount += 1
        If pageCount < pageTotal Then
            e.HasMorePages = True
        Else
            pageCount = 0
            pageTotal = 0
            i = 1
            e.HasMorePages = False
        End If
    End Sub
End Class
