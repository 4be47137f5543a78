''' <summary>
''' Shows a print preview of the invoice selected in a list view and prints it, with toolbar and
''' menu handlers for page navigation, zoom, help and closing the form. The PrintPage handler reads
''' the selected row of either frmFacCauta.ListView1 or frmMain.ListView1, together with values from
''' AppSettings. It draws a supplier and buyer header, an item table with totals, footer boxes and,
''' when the row carries a receipt number, a receipt panel on the right. PrintPage and the
''' navigation buttons share the fields pageCount, pageTotal and nNrOfPages. PrintPage publishes the
''' page count that the buttons use as their upper bound. It then resets its own counters after the
''' last page, so the next render or print starts again from page one.
''' </summary>
Public Class frmTipA5
    ''' <summary>
    ''' Pages rendered so far in the current pass. PrintPage compares it with pageTotal after
    ''' drawing each page and sets it back to 0 when the pass ends, so a later preview refresh or
    ''' print counts from zero again.
    ''' </summary>
    Dim pageCount As Integer = 0
    ''' <summary>
    ''' Page count of the current pass. The value 0 means no pass is running, which makes PrintPage
    ''' set it to 1 on its first call and publish the count. PrintPage resets it to 0 after the last
    ''' page, so the count is worked out afresh on every pass.
    ''' </summary>
    Dim pageTotal As Integer = 0
    ''' <summary>
    ''' Zero-based index of the page shown in the preview. The navigation buttons keep it equal to
    ''' PrintPreviewControl1.StartPage, and the status label always shows DisplayPage + 1, so index
    ''' 0 is displayed as page 1.
    ''' </summary>
    Dim DisplayPage As Integer = 0
    ''' <summary>
    ''' Copy of the page count that survives PrintPage resetting pageTotal to 0, so the next and
    ''' last buttons still know the final index, nNrOfPages - 1. It stays 0 until PrintPage has run
    ''' at least once.
    ''' </summary>
    Dim nNrOfPages As Integer

    ''' <summary>
    ''' Disposes the form while it closes, so the form and its controls are released as soon as the
    ''' user closes the window instead of lingering until collection. The close button below ends up
    ''' here too, because Me.Close raises this event.
    ''' </summary>
    Private Sub frmTipA5_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Starts the preview at 100% with the first page current. The status texts are written here by
    ''' hand because the zoom and navigation handlers only update them when they change something,
    ''' so these initial texts must match the Zoom value and the DisplayPage value of 0.
    ''' </summary>
    Private Sub frmTipA5_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PrintPreviewControl1.Zoom = 1
        ToolStripStatusLabel3.Text = "Zoom: 100%"
        ToolStripStatusLabel1.Text = "Pagina curentă: 1"
        ' DocumentName is the job name that the printing system shows for this document. It is a
        ' fixed value here and does not depend on the invoice being printed.
        Me.PrintDocument1.DocumentName = "1"
    End Sub

    ''' <summary>
    ''' Gives each of the three status labels the same share of the form width, 205/640 of it, so
    ''' together they take 615/640 of the width and grow with the form. Example: a width of 800
    ''' gives 800 × 205 / 640 = 256.25, which becomes 256 when it is stored in the Integer Width
    ''' property, so the three labels use 768 of the 800.
    ''' </summary>
    Private Sub frmTipA5_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ToolStripStatusLabel1.Width = (Me.Width * 205) / 640
        ToolStripStatusLabel2.Width = (Me.Width * 205) / 640
        ToolStripStatusLabel3.Width = (Me.Width * 205) / 640
    End Sub

    ''' <summary>
    ''' Print button. Sets two uncollated copies on the dialog's printer settings, turns off
    ''' print-to-file, selection and page ranges, and links the dialog to PrintDocument1. After OK,
    ''' the document takes the dialog's settings and prints. Cancel or closing the dialog prints
    ''' nothing.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        PrintDialog1.PrinterSettings.Copies = 2
        PrintDialog1.PrinterSettings.Collate = False
        PrintDialog1.AllowPrintToFile = False
        PrintDialog1.AllowSelection = False
        PrintDialog1.AllowSomePages = False
        PrintDialog1.Document = PrintDocument1

        If (PrintDialog1.ShowDialog = _
            Windows.Forms.DialogResult.OK) Then
            ' The document takes the PrinterSettings object chosen in the dialog, so the printer
            ' picked by the user is the one Print sends the pages to.
            PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
            ' StandardPrintController sends the pages to the printer without the page-progress
            ' status window that PrintDocument shows by default.
            PrintDocument1.PrintController = New Printing.StandardPrintController
            ' Print raises PrintPage, which runs the same drawing code as the preview. The
            ' previous pass reset pageCount and pageTotal to 0 at its end, so the printout starts
            ' at page one again.
            PrintDocument1.Print()
        End If

    End Sub

    ''' <summary>
    ''' Jumps to the first page. StartPage and DisplayPage are both zero-based and are set together,
    ''' so the label text, which is built from DisplayPage + 1, stays in step with the page the
    ''' control shows.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        PrintPreviewControl1.StartPage = 0
        DisplayPage = 0
        ToolStripStatusLabel1.Text = "Pagina curentă: 1"
    End Sub

    ''' <summary>
    ''' Steps back one page. At the first page, where DisplayPage is 0, the click does nothing, so
    ''' StartPage never goes below zero from this button.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        If DisplayPage <> 0 Then
            DisplayPage = DisplayPage - 1
            PrintPreviewControl1.StartPage = DisplayPage
            ToolStripStatusLabel1.Text = "Pagina curentă: " & CStr(DisplayPage + 1)
        End If
    End Sub

    ''' <summary>
    ''' Steps forward only while a later page exists. With nNrOfPages = 1 the limit is 0, so the
    ''' test fails on the only page. Before PrintPage has run, nNrOfPages is 0 and the test 0 &lt;
    ''' -1 fails as well, so the click is ignored.
    ''' </summary>
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        If DisplayPage < nNrOfPages - 1 Then
            DisplayPage = DisplayPage + 1
            PrintPreviewControl1.StartPage = DisplayPage
            ToolStripStatusLabel1.Text = "Pagina curentă: " & CStr(DisplayPage + 1)
        End If
    End Sub

    ''' <summary>
    ''' Jumps to the last index, nNrOfPages - 1, taken from the count that PrintPage published. With
    ''' one page this gives index 0, and the label reads page 1.
    ''' </summary>
    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        PrintPreviewControl1.StartPage = nNrOfPages - 1
        DisplayPage = nNrOfPages - 1
        ToolStripStatusLabel1.Text = "Pagina curentă: " & CStr(DisplayPage + 1)
    End Sub

    ''' <summary>
    ''' Lets the preview control choose the zoom that fits the page in the window. The label shows
    ''' Auto instead of a percentage, since no fixed factor applies.
    ''' </summary>
    Private Sub LătimeaPaginiiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LătimeaPaginiiToolStripMenuItem.Click
        PrintPreviewControl1.AutoZoom = True
        ToolStripStatusLabel3.Text = "Zoom: Auto"
    End Sub

    ''' <summary>
    ''' The fixed zoom entries each set Zoom as a plain factor (4 for 400%, 0.25 for 25%) and write
    ''' the matching text by hand, because nothing derives the label from Zoom. On
    ''' PrintPreviewControl, setting Zoom also turns AutoZoom off, which is how these entries leave
    ''' the Auto mode.
    ''' </summary>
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

    ''' <summary>
    ''' Opens the help source named in HelpProvider1.HelpNamespace, with this form as the parent
    ''' window.
    ''' </summary>
    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace)
    End Sub

    ''' <summary>
    ''' Closing goes through the FormClosing handler above, which disposes the form.
    ''' </summary>
    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Draws one whole invoice page from the selected list-view row. Every value comes from
    ''' SelectedItems(0), so an item must be selected, and the code reads sub-items by fixed
    ''' position up to index 20. When sub-item 17 is non-empty the invoice is drawn 580 wide and a
    ''' receipt panel fills x+580 to x+750. Otherwise the invoice spans the full 750. Within each
    ''' width, the item text picks a layout with VAT columns or one without them. Totals, footer,
    ''' receipt and the page counters follow in that order.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Every position on the page is an offset from this 35,35 origin. All rectangles below add
        ' constants to x and y, so moving the whole layout only takes a change to these two
        ' values.
        Dim x As Single = 35
        Dim y As Single = 35
        Dim ddbT As String = ""
        Dim nLin As Integer
        Dim nRec As Integer = 1
        ' Vertical offset of the footer boxes from y. Each table branch sets it to 345. The
        ' receipt panel later sets it to 0 and uses it as a plain offset from the top margin.
        Dim nNrMaxRowPrint As Integer
        ' Height of one item row, taken from settings below. It also sets the row-to-row spacing
        ' in the item loops.
        Dim nNrTotalRowPrint As Byte
        Dim sTipStr As String = ""
        Dim sDeLa As String = ""
        Dim lv As ListView
        ' The row to print comes from the search form's list when GeneralProc.bCautaTip is set,
        ' otherwise from the main form's list. Whichever list is chosen must have the invoice
        ' selected when the preview or print renders, because the handler reads SelectedItems(0)
        ' without checking.
        If GeneralProc.bCautaTip Then
            lv = frmFacCauta.ListView1
        Else
            lv = frmMain.ListView1
        End If
        ' One AppSettings object over the private config file serves every GetSetting call in this
        ' handler. Throughout the page, an empty setting is treated as not set and a fixed default
        ' is used instead.
        Dim oSettings As New AppSettings(AppSettings.Config.PrivateFile)
        ' Four Arial sizes, given in points: 10 bold for the titles, 8 bold for the amounts to
        ' pay, 7 regular for the body text and 6 regular for the column numbers and small print.
        ' All four are created on each call and disposed at the end.
        Dim pfont As New System.Drawing.Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Point)
        Dim pfontT As New System.Drawing.Font("Arial", 8, FontStyle.Bold, GraphicsUnit.Point)
        Dim pfontD As New System.Drawing.Font("Arial", 7, FontStyle.Regular, GraphicsUnit.Point)
        Dim pfontD6 As New System.Drawing.Font("Arial", 6, FontStyle.Regular, GraphicsUnit.Point)

        ' Row height for the item table is 24 when the setting is empty, otherwise the setting
        ' times 12. A setting of 2 gives 24 and 3 gives 36. The result is stored in a Byte, so the
        ' setting must stay at 21 or below (21 × 12 = 252). Non-numeric text gives 0 through Val,
        ' which stacks every row at the same height.
        If oSettings.GetSetting("nNrLiniiText") = "" Then
            nNrTotalRowPrint = 24
        Else
            nNrTotalRowPrint = Val(oSettings.GetSetting("nNrLiniiText")) * 12
        End If

        ' Only one page is produced: on the first call of a pass pageTotal goes from 0 to 1. The
        ' same count is copied to nNrOfPages for the navigation buttons and written to the status
        ' bar. Because pageTotal is reset after the last page, this block runs again at the start
        ' of every pass.
        If pageTotal = 0 Then
            pageTotal = 1
            nNrOfPages = pageTotal
            ToolStripStatusLabel2.Text = "Număr de pagini: " & pageTotal
        End If

        Dim sbColor As SolidBrush
        ' Colours are stored as a packed ARGB integer. CInt turns the setting back into that
        ' integer, and Color.FromArgb splits it into alpha, red, green and blue. An unset text
        ' colour means black.
        If oSettings.GetSetting("CuloareTextFac") = "" Then
            sbColor = New SolidBrush(Color.Black)
        Else
            sbColor = New SolidBrush(Color.FromArgb(CInt(oSettings.GetSetting("CuloareTextFac"))))
        End If

        'Drawing line code
        Dim pLine As Pen
        ' Borders and separator lines use their own colour setting, independent of the text
        ' colour, with the same packed ARGB format and black as the default.
        If oSettings.GetSetting("CuloareLiniiFac") = "" Then
            pLine = New Pen(Color.Black)
        Else
            pLine = New Pen(Color.FromArgb(CInt(oSettings.GetSetting("CuloareLiniiFac"))))
        End If

        ' NoClip lets text run past its layout rectangle instead of being cut at the edge.
        ' HotkeyPrefix.None prints an ampersand in a name or address as a literal character rather
        ' than treating it as a keyboard-mnemonic marker.
        Dim format As New System.Drawing.StringFormat(Drawing.StringFormatFlags.NoClip)
        format.HotkeyPrefix = Drawing.Text.HotkeyPrefix.None

        'drawing header

        Dim myRectangelTva As RectangleF
        Dim bTipDoarLEI As Boolean
        ' Two currency switches steer every amount below. bTipDoarLEI prints amounts converted to
        ' lei. bTipEchivLEI prints the invoice currency with the lei amount in brackets. DoarLEI
        ' is always tested first, so it wins when both are set. Unset means False; a set value
        ' must be text that CBool accepts.
        If oSettings.GetSetting("bTipDoarLEI") = "" Then
            bTipDoarLEI = False
        Else
            bTipDoarLEI = CBool(oSettings.GetSetting("bTipDoarLEI"))
        End If
        Dim bTipEchivLEI As Boolean
        If oSettings.GetSetting("bTipEchivLEI") = "" Then
            bTipEchivLEI = False
        Else
            bTipEchivLEI = CBool(oSettings.GetSetting("bTipEchivLEI"))
        End If


        Dim latime As Single
        Dim latimedes As Single
        ' A non-empty sub-item 17, printed later as the receipt number, selects the narrow
        ' 580-wide invoice, so the receipt panel fits in the 170 left at the right. Otherwise the
        ' invoice uses the full 750. The header box is 170 tall in both cases.
        If lv.SelectedItems(0).SubItems(17).Text <> "" Then
            latime = 580
            latimedes = 170
        Else
            latime = 750
            latimedes = 170
        End If
        myRectangelTva = New RectangleF(x, y, latime, latimedes)

        If lv.SelectedItems(0).SubItems(17).Text <> "" Then
            ' Narrow header: supplier text in the first 180, logo, title and number box in a
            ' 210-wide middle column starting at x+185, and buyer text in the last 180 starting at
            ' x+400. The three columns add up to 580 with 5-unit gaps.
            e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))

            format.Alignment = Drawing.StringAlignment.Near
            ' In demo mode the supplier name comes from the Denumire setting with " DEMO"
            ' appended. Otherwise it comes from GeneralProc.sDenumireFirma, so the two modes can
            ' print different names.
            If GeneralProc.bDemoVersion Then
                ddbT = "Furnizor: " & oSettings.GetSetting("Denumire") & " DEMO"
            Else
                ddbT = "Furnizor: " & GeneralProc.sDenumireFirma
            End If
            ddbT = ddbT & vbCrLf & "Nr. Reg. Com.: " & oSettings.GetSetting("NrRegCom")
            ddbT = ddbT & vbCrLf & "C.I.F.: " & oSettings.GetSetting("CIF")
            ddbT = ddbT & vbCrLf & "Sediul: " & oSettings.GetSetting("Sediul")
            ddbT = ddbT & vbCrLf & "Judeţul: " & oSettings.GetSetting("Judetul")
            ' The first bank account is always printed, labelled with its currency when Valuta1 is
            ' set. Accounts 2 and 3 appear only when their IBAN setting is non-empty, each
            ' followed by its own bank line. An empty Banca setting still prints its label.
            If oSettings.GetSetting("Valuta1") <> "" Then
                ddbT = ddbT & vbCrLf & "IBAN (" & oSettings.GetSetting("Valuta1") & "): " & oSettings.GetSetting("IBAN1")
            Else
                ddbT = ddbT & vbCrLf & "IBAN: " & oSettings.GetSetting("IBAN1")
            End If
            ddbT = ddbT & vbCrLf & "Banca: " & oSettings.GetSetting("Banca1")
            If oSettings.GetSetting("IBAN2") <> "" Then
                If oSettings.GetSetting("Valuta2") <> "" Then
                    ddbT = ddbT & vbCrLf & "IBAN (" & oSettings.GetSetting("Valuta2") & "): " & oSettings.GetSetting("IBAN2")
                Else
                    ddbT = ddbT & vbCrLf & "IBAN: " & oSettings.GetSetting("IBAN2")
                End If
                ddbT = ddbT & vbCrLf & "Banca: " & oSettings.GetSetting("Banca2")
            End If
            If oSettings.GetSetting("IBAN3") <> "" Then
                If oSettings.GetSetting("Valuta3") <> "" Then
                    ddbT = ddbT & vbCrLf & "IBAN (" & oSettings.GetSetting("Valuta3") & "): " & oSettings.GetSetting("IBAN3")
                Else
                    ddbT = ddbT & vbCrLf & "IBAN: " & oSettings.GetSetting("IBAN3")
                End If
                ddbT = ddbT & vbCrLf & "Banca: " & oSettings.GetSetting("Banca3")
            End If
            ' The capital line is always printed, even when empty. The work-point line appears
            ' only when set. AlteInformatii is added as a last free-text line without a label.
            ddbT = ddbT & vbCrLf & "Capital social: " & oSettings.GetSetting("CapitalSocial")
            If oSettings.GetSetting("PunctDeLucru") <> "" Then
                ddbT = ddbT & vbCrLf & "Punct de lucru: " & oSettings.GetSetting("PunctDeLucru")
            End If
            ddbT = ddbT & vbCrLf & oSettings.GetSetting("AlteInformatii")
            ' Before drawing, the rectangle is narrowed from the whole header to the 180-wide
            ' supplier column. Because of NoClip, a long block can still spill below the 170
            ' height rather than being cut.
            myRectangelTva = New RectangleF(x, y, 180, 170)
            e.Graphics.DrawString(ddbT, pfontD, sbColor, myRectangelTva, format)

            ' The logo is drawn only when the Logo setting is exactly "DA" and logo.tmp exists
            ' next to the executing assembly. The previous PBLogo bitmap is disposed before the
            ' new one is loaded, because this runs on every render and a Bitmap built from a file
            ' keeps that file open until disposed. The image is stretched into 210 × 80 whatever
            ' its proportions.
            If oSettings.GetSetting("Logo") = "DA" Then
                'need to check the image path
                Dim stmp As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) & "/logo.tmp"
                If System.IO.File.Exists(stmp) Then
                    If PBLogo.Image IsNot Nothing Then PBLogo.Image.Dispose()
                    PBLogo.Image = New Bitmap(stmp)
                    myRectangelTva = New RectangleF(x + 185, y + 5, 210, 80)
                    e.Graphics.DrawImage(PBLogo.Image, myRectangelTva)
                End If
            End If

            ' Title, centred in the middle column: the demo title whenever bDemoVersion is set.
            ' Otherwise GeneralProc.bPlatitorTVA chooses between the fiscal title and the plain
            ' one.
            format.Alignment = Drawing.StringAlignment.Center
            If GeneralProc.bDemoVersion Then
                myRectangelTva = New RectangleF(x + 185, y + 90, 210, 20)
                e.Graphics.DrawString("FACTURĂ DEMO", pfont, sbColor, myRectangelTva, format)
            Else
                If GeneralProc.bPlatitorTVA Then
                    myRectangelTva = New RectangleF(x + 185, y + 90, 210, 20)
                    e.Graphics.DrawString("FACTURĂ FISCALĂ", pfont, sbColor, myRectangelTva, format)
                Else
                    myRectangelTva = New RectangleF(x + 185, y + 90, 210, 20)
                    e.Graphics.DrawString("FACTURĂ", pfont, sbColor, myRectangelTva, format)
                End If
            End If
            format.Alignment = Drawing.StringAlignment.Near

            ' Boxed identifiers under the title: the series from sub-item 1, the invoice number,
            ' which is the item's own Text (column 0), and the date from sub-item 2.
            myRectangelTva = New RectangleF(x + 185, y + 120, 210, 35)
            e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
            e.Graphics.DrawString("Seria: " & lv.SelectedItems(0).SubItems(1).Text & vbCrLf & _
            "Nr. facturii: " & lv.SelectedItems(0).Text & vbCrLf & _
            "Data (ziua, luna, anul): " & lv.SelectedItems(0).SubItems(2).Text, pfontD, sbColor, myRectangelTva, format)

            format.Alignment = Drawing.StringAlignment.Near
            ' Buyer block from sub-items 4 to 10 in this order: name, register number, tax id,
            ' address, county, IBAN, bank. The demo and normal branches differ only in the " DEMO"
            ' suffix after the name.
            myRectangelTva = New RectangleF(x + 400, y, 180, 160)
            If GeneralProc.bDemoVersion Then
                e.Graphics.DrawString("Cumpărător: " & lv.SelectedItems(0).SubItems(4).Text & " DEMO" & vbCrLf & _
                           "Nr. Reg. Com.: " & lv.SelectedItems(0).SubItems(5).Text & vbCrLf & _
                           "C.I.F./C.N.P.: " & lv.SelectedItems(0).SubItems(6).Text & vbCrLf & _
                           "Sediul: " & lv.SelectedItems(0).SubItems(7).Text & vbCrLf & _
                           "Judeţul: " & lv.SelectedItems(0).SubItems(8).Text & vbCrLf & _
                           "IBAN: " & lv.SelectedItems(0).SubItems(9).Text & vbCrLf & _
                           "Banca: " & lv.SelectedItems(0).SubItems(10).Text, pfontD, sbColor, myRectangelTva, format)
            Else
                e.Graphics.DrawString("Cumpărător: " & lv.SelectedItems(0).SubItems(4).Text & vbCrLf & _
                           "Nr. Reg. Com.: " & lv.SelectedItems(0).SubItems(5).Text & vbCrLf & _
                           "C.I.F./C.N.P.: " & lv.SelectedItems(0).SubItems(6).Text & vbCrLf & _
                           "Sediul: " & lv.SelectedItems(0).SubItems(7).Text & vbCrLf & _
                           "Judeţul: " & lv.SelectedItems(0).SubItems(8).Text & vbCrLf & _
                           "IBAN: " & lv.SelectedItems(0).SubItems(9).Text & vbCrLf & _
                           "Banca: " & lv.SelectedItems(0).SubItems(10).Text, pfontD, sbColor, myRectangelTva, format)
            End If

            ' Right-aligned currency line at the foot of the buyer column. Sub-item 16 is the
            ' exchange rate and must parse with CDbl. A rate of exactly 1 prints only the currency
            ' code, even with bTipEchivLEI set. Example: currency EUR, rate 4.97 and EchivLEI give
            ' "Monedă: EUR (1 EUR = 4.97 LEI)".
            format.Alignment = Drawing.StringAlignment.Far
            myRectangelTva = New RectangleF(x + 400, y + 158, 178, 9)
            If bTipDoarLEI = True Then
                e.Graphics.DrawString("Monedă: LEI", pfontD, sbColor, myRectangelTva, format)
            Else
                If CDbl(lv.SelectedItems(0).SubItems(16).Text) <> 1 Then
                    If bTipEchivLEI = True Then
                        e.Graphics.DrawString("Monedă: " & lv.SelectedItems(0).SubItems(15).Text & " (1 " & lv.SelectedItems(0).SubItems(15).Text & " = " & lv.SelectedItems(0).SubItems(16).Text & " LEI)", pfontD, sbColor, myRectangelTva, format)
                    Else
                        e.Graphics.DrawString("Monedă: " & lv.SelectedItems(0).SubItems(15).Text, pfontD, sbColor, myRectangelTva, format)
                    End If
                Else
                    e.Graphics.DrawString("Monedă: " & lv.SelectedItems(0).SubItems(15).Text, pfontD, sbColor, myRectangelTva, format)
                End If

            End If
        Else
            ' Wide header without a receipt: the content is the same as the narrow header, but the
            ' three columns are 260, 210 and 260 wide at x, x+270 and x+490, ending at x+750.
            e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))

            format.Alignment = Drawing.StringAlignment.Near
            If GeneralProc.bDemoVersion Then
                ddbT = "Furnizor: " & oSettings.GetSetting("Denumire") & " DEMO"
            Else
                ddbT = "Furnizor: " & GeneralProc.sDenumireFirma
            End If
            ddbT = ddbT & vbCrLf & "Nr. Reg. Com.: " & oSettings.GetSetting("NrRegCom")
            ddbT = ddbT & vbCrLf & "C.I.F.: " & oSettings.GetSetting("CIF")
            ddbT = ddbT & vbCrLf & "Sediul: " & oSettings.GetSetting("Sediul")
            ddbT = ddbT & vbCrLf & "Judeţul: " & oSettings.GetSetting("Judetul")
            If oSettings.GetSetting("Valuta1") <> "" Then
                ddbT = ddbT & vbCrLf & "IBAN (" & oSettings.GetSetting("Valuta1") & "): " & oSettings.GetSetting("IBAN1")
            Else
                ddbT = ddbT & vbCrLf & "IBAN: " & oSettings.GetSetting("IBAN1")
            End If
            ddbT = ddbT & vbCrLf & "Banca: " & oSettings.GetSetting("Banca1")
            If oSettings.GetSetting("IBAN2") <> "" Then
                If oSettings.GetSetting("Valuta2") <> "" Then
                    ddbT = ddbT & vbCrLf & "IBAN (" & oSettings.GetSetting("Valuta2") & "): " & oSettings.GetSetting("IBAN2")
                Else
                    ddbT = ddbT & vbCrLf & "IBAN: " & oSettings.GetSetting("IBAN2")
                End If
                ddbT = ddbT & vbCrLf & "Banca: " & oSettings.GetSetting("Banca2")
            End If
            If oSettings.GetSetting("IBAN3") <> "" Then
                If oSettings.GetSetting("Valuta3") <> "" Then
                    ddbT = ddbT & vbCrLf & "IBAN (" & oSettings.GetSetting("Valuta3") & "): " & oSettings.GetSetting("IBAN3")
                Else
                    ddbT = ddbT & vbCrLf & "IBAN: " & oSettings.GetSetting("IBAN3")
                End If
                ddbT = ddbT & vbCrLf & "Banca: " & oSettings.GetSetting("Banca3")
            End If
            ddbT = ddbT & vbCrLf & "Capital social: " & oSettings.GetSetting("CapitalSocial")
            If oSettings.GetSetting("PunctDeLucru") <> "" Then
                ddbT = ddbT & vbCrLf & "Punct de lucru: " & oSettings.GetSetting("PunctDeLucru")
            End If
            ddbT = ddbT & vbCrLf & oSettings.GetSetting("AlteInformatii")
            myRectangelTva = New RectangleF(x, y, 260, 170)
            e.Graphics.DrawString(ddbT, pfontD, sbColor, myRectangelTva, format)

            ' Same logo rule and disposal as in the narrow header. Only the position moves, to the
            ' wide middle column at x+270.
            If oSettings.GetSetting("Logo") = "DA" Then
                'need to check the image path
                Dim stmp As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) & "/logo.tmp"
                If System.IO.File.Exists(stmp) Then
                    If PBLogo.Image IsNot Nothing Then PBLogo.Image.Dispose()
                    PBLogo.Image = New Bitmap(stmp)
                    myRectangelTva = New RectangleF(x + 270, y + 5, 210, 80)
                    e.Graphics.DrawImage(PBLogo.Image, myRectangelTva)
                End If
            End If

            format.Alignment = Drawing.StringAlignment.Center
            If GeneralProc.bDemoVersion Then
                myRectangelTva = New RectangleF(x + 270, y + 90, 210, 20)
                e.Graphics.DrawString("FACTURĂ DEMO", pfont, sbColor, myRectangelTva, format)
            Else
                If GeneralProc.bPlatitorTVA Then
                    myRectangelTva = New RectangleF(x + 270, y + 90, 210, 20)
                    e.Graphics.DrawString("FACTURĂ FISCALĂ", pfont, sbColor, myRectangelTva, format)
                Else
                    myRectangelTva = New RectangleF(x + 270, y + 90, 210, 20)
                    e.Graphics.DrawString("FACTURĂ", pfont, sbColor, myRectangelTva, format)
                End If
            End If
            format.Alignment = Drawing.StringAlignment.Near

            myRectangelTva = New RectangleF(x + 270, y + 120, 210, 35)
            e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
            e.Graphics.DrawString("Seria: " & lv.SelectedItems(0).SubItems(1).Text & vbCrLf & _
            "Nr. facturii: " & lv.SelectedItems(0).Text & vbCrLf & _
            "Data (ziua, luna, anul): " & lv.SelectedItems(0).SubItems(2).Text, pfontD, sbColor, myRectangelTva, format)

            format.Alignment = Drawing.StringAlignment.Near
            ' Buyer block in the wide layout, taken from the same sub-items 4 to 10, in a 260-wide
            ' column that ends at x+750.
            myRectangelTva = New RectangleF(x + 490, y, 260, 160)
            If GeneralProc.bDemoVersion Then
                e.Graphics.DrawString("Cumpărător: " & lv.SelectedItems(0).SubItems(4).Text & " DEMO" & vbCrLf & _
                           "Nr. Reg. Com.: " & lv.SelectedItems(0).SubItems(5).Text & vbCrLf & _
                           "C.I.F./C.N.P.: " & lv.SelectedItems(0).SubItems(6).Text & vbCrLf & _
                           "Sediul: " & lv.SelectedItems(0).SubItems(7).Text & vbCrLf & _
                           "Judeţul: " & lv.SelectedItems(0).SubItems(8).Text & vbCrLf & _
                           "IBAN: " & lv.SelectedItems(0).SubItems(9).Text & vbCrLf & _
                           "Banca: " & lv.SelectedItems(0).SubItems(10).Text, pfontD, sbColor, myRectangelTva, format)
            Else
                e.Graphics.DrawString("Cumpărător: " & lv.SelectedItems(0).SubItems(4).Text & vbCrLf & _
                           "Nr. Reg. Com.: " & lv.SelectedItems(0).SubItems(5).Text & vbCrLf & _
                           "C.I.F./C.N.P.: " & lv.SelectedItems(0).SubItems(6).Text & vbCrLf & _
                           "Sediul: " & lv.SelectedItems(0).SubItems(7).Text & vbCrLf & _
                           "Judeţul: " & lv.SelectedItems(0).SubItems(8).Text & vbCrLf & _
                           "IBAN: " & lv.SelectedItems(0).SubItems(9).Text & vbCrLf & _
                           "Banca: " & lv.SelectedItems(0).SubItems(10).Text, pfontD, sbColor, myRectangelTva, format)
            End If

            format.Alignment = Drawing.StringAlignment.Far
            ' The currency line starts at x+572 and is 178 wide, so its right-aligned text ends at
            ' x+750, the right edge of the wide invoice.
            myRectangelTva = New RectangleF(x + 572, y + 158, 178, 9)
            If bTipDoarLEI = True Then
                e.Graphics.DrawString("Monedă: LEI", pfontD, sbColor, myRectangelTva, format)
            Else
                If CDbl(lv.SelectedItems(0).SubItems(16).Text) <> 1 Then
                    If bTipEchivLEI = True Then
                        e.Graphics.DrawString("Monedă: " & lv.SelectedItems(0).SubItems(15).Text & " (1 " & lv.SelectedItems(0).SubItems(15).Text & " = " & lv.SelectedItems(0).SubItems(16).Text & " LEI)", pfontD, sbColor, myRectangelTva, format)
                    Else
                        e.Graphics.DrawString("Monedă: " & lv.SelectedItems(0).SubItems(15).Text, pfontD, sbColor, myRectangelTva, format)
                    End If
                Else
                    e.Graphics.DrawString("Monedă: " & lv.SelectedItems(0).SubItems(15).Text, pfontD, sbColor, myRectangelTva, format)
                End If
            End If


        End If


        'background picture
        If oSettings.GetSetting("Fundal") = "DA" Then
            'need to check the image path
            Dim stmp As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) & "/fundal.tmp"
            ' fundal.tmp is loaded into PBFundal with the same disposal rule as the logo. It is
            ' stretched to 435 × 130 from y+210, just under the table header. The left offsets
            ' place it about centred: (580 − 435) / 2 ≈ 72 for the narrow table and (750 − 435) /
            ' 2 ≈ 158 for the wide one. It is drawn before the table, so the item text prints over
            ' it.
            If System.IO.File.Exists(stmp) Then
                If PBFundal.Image IsNot Nothing Then PBFundal.Image.Dispose()
                PBFundal.Image = New Bitmap(stmp)
                If lv.SelectedItems(0).SubItems(17).Text <> "" Then
                    myRectangelTva = New RectangleF(x + 72, y + 210, 435, 130)
                Else
                    myRectangelTva = New RectangleF(x + 158, y + 210, 435, 130)
                End If
                e.Graphics.DrawImage(PBFundal.Image, myRectangelTva)
            End If
        End If

        'drawing body

        If lv.SelectedItems(0).SubItems(3).Text <> "" Then
            ' sDeLa collects the due-date line from sub-item 3 and a free text from sub-item 13.
            ' When either is present, the tables below shorten their column boxes by 25 and print
            ' this text in a strip just above the footer.
            sDeLa = "Data scadentă: " & lv.SelectedItems(0).SubItems(3).Text & vbCrLf
        End If

        If lv.SelectedItems(0).SubItems(13).Text <> "" Then
            sDeLa = sDeLa & lv.SelectedItems(0).SubItems(13).Text
        End If

        ' Running totals across the item rows. totaldd sums the row values and totaltvadd the row
        ' VAT amounts as stored, in the invoice currency. valcutva and valtva hold the same sums
        ' in lei and only grow when the rate is not 1. trevaldol and valutf are the grand totals
        ' of each pair.
        Dim totaldd, totaltvadd, valcutva, valtva, valutf, trevaldol As Double
        totaldd = 0 : totaltvadd = 0 : valcutva = 0 : valtva = 0 : valutf = 0 : trevaldol = 0

        format.Alignment = Drawing.StringAlignment.Center

        ' The layout without VAT columns is chosen when the item text in sub-item 12 contains
        ' "Neplătitor T.V.A." anywhere. The comparison ignores case. InStr returns 0 when the
        ' marker is absent, which selects the VAT layout with rate and VAT columns.
        If InStr(1, lv.SelectedItems(0).SubItems(12).Text, "Neplătitor T.V.A.", CompareMethod.Text) = 0 Then
            'Pentru platitorii de TVA
            If lv.SelectedItems(0).SubItems(17).Text <> "" Then
                'vertical rectangel
                nNrMaxRowPrint = 345
                'column nr. crt.
                myRectangelTva = New RectangleF(x, y + 170, 30, 25)
                ' Narrow VAT table: eight columns 30, 140, 40, 50, 80, 80, 80 and 80 wide, which
                ' add up to the 580 of the narrow invoice. The header row is 25 tall at y+170, and
                ' the column-number row is 10 tall at y+195.
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("Nr. crt.", pfontD, sbColor, myRectangelTva, format)
                'column name
                myRectangelTva = New RectangleF(x + 30, y + 170, 140, 25)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("Denumirea produselor" & vbCrLf & "sau a serviciilor", pfontD, sbColor, myRectangelTva, format)
                'column UM
                myRectangelTva = New RectangleF(x + 170, y + 170, 40, 25)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("U.M.", pfontD, sbColor, myRectangelTva, format)
                'column quantity
                myRectangelTva = New RectangleF(x + 210, y + 170, 50, 25)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("Cantitatea", pfontD, sbColor, myRectangelTva, format)
                'column unit price
                myRectangelTva = New RectangleF(x + 260, y + 170, 80, 25)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("Preţ unitar" & vbCrLf & "(fără T.V.A.)", pfontD, sbColor, myRectangelTva, format)
                'column quota tva
                myRectangelTva = New RectangleF(x + 340, y + 170, 80, 25)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("Cota T.V.A.", pfontD, sbColor, myRectangelTva, format)
                'column valoare
                myRectangelTva = New RectangleF(x + 420, y + 170, 80, 25)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("Valoarea", pfontD, sbColor, myRectangelTva, format)
                'column valoare tva
                myRectangelTva = New RectangleF(x + 500, y + 170, 80, 25)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("Valoarea T.V.A.", pfontD, sbColor, myRectangelTva, format)
                'numerotare coloane
                'Column nr crt.
                myRectangelTva = New RectangleF(x, y + 195, 30, 10)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("0", pfontD6, sbColor, myRectangelTva, format)
                'Column name
                myRectangelTva = New RectangleF(x + 30, y + 195, 140, 10)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("1", pfontD6, sbColor, myRectangelTva, format)
                'Column UM
                myRectangelTva = New RectangleF(x + 170, y + 195, 40, 10)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("2", pfontD6, sbColor, myRectangelTva, format)
                'Column cantitate
                myRectangelTva = New RectangleF(x + 210, y + 195, 50, 10)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("3", pfontD6, sbColor, myRectangelTva, format)
                'Column pret unitar
                myRectangelTva = New RectangleF(x + 260, y + 195, 80, 10)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("4", pfontD6, sbColor, myRectangelTva, format)
                'Column quota TVA
                myRectangelTva = New RectangleF(x + 340, y + 195, 80, 10)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("5", pfontD6, sbColor, myRectangelTva, format)
                'Column valoare
                myRectangelTva = New RectangleF(x + 420, y + 195, 80, 10)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                ' Column 6 is labelled as column 3 times column 4, but the row loop reads each
                ' row's value from the stored item text, except in the lei-only mode, where it
                ' multiplies.
                e.Graphics.DrawString("6 (3x4)", pfontD6, sbColor, myRectangelTva, format)
                'Column valoare TVA
                myRectangelTva = New RectangleF(x + 500, y + 195, 80, 10)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("7", pfontD6, sbColor, myRectangelTva, format)
                ' The column boxes run from y+205 down to the footer at y+345 (205 + 140). When
                ' sDeLa needs its strip they stop 25 higher, at y+320 (205 + 115), and the strip
                ' fills y+320 to y+345.
                Dim nDeLa As Integer
                If sDeLa <> "" Then
                    nDeLa = 115
                Else
                    nDeLa = 140
                End If
                myRectangelTva = New RectangleF(x, y + 205, 30, nDeLa)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                'Column name
                myRectangelTva = New RectangleF(x + 30, y + 205, 140, nDeLa)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                'Column UM
                myRectangelTva = New RectangleF(x + 170, y + 205, 40, nDeLa)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                'Column cantitate
                myRectangelTva = New RectangleF(x + 210, y + 205, 50, nDeLa)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                'Column pret unitar
                myRectangelTva = New RectangleF(x + 260, y + 205, 80, nDeLa)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                'Column quota TVA
                myRectangelTva = New RectangleF(x + 340, y + 205, 80, nDeLa)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                'Column valoare
                myRectangelTva = New RectangleF(x + 420, y + 205, 80, nDeLa)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                'Column valoare TVA
                myRectangelTva = New RectangleF(x + 500, y + 205, 80, nDeLa)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))

                'set text 

                Dim aStr_msg() As String
                ' Each item row is stored as seven "|"-separated fields in this order: name, unit,
                ' quantity, unit price, value, VAT rate text and VAT amount. The running index a
                ' walks through this array row after row.
                aStr_msg = Split(lv.SelectedItems(0).SubItems(12).Text, "|", , CompareMethod.Binary)

                Dim nloop As Integer = 0
                Dim a As Integer = 0

                'nr of figure
                Dim nNr As Integer
                ' The row count is the number of "|" characters divided by seven, so every field
                ' must be followed by a separator. Example: two items give 14 separators and nloop
                ' 2. The division is done in floating point, and the result is rounded when it is
                ' stored back into the Integer.
                For nNr = 1 To Len(lv.SelectedItems(0).SubItems(12).Text)
                    If Mid(lv.SelectedItems(0).SubItems(12).Text, nNr, 1) = "|" Then
                        nloop = nloop + 1
                    End If
                Next nNr

                nloop = nloop / 7

                ' Row nLin starts at y + 205 + (nLin − 1) × row height. With the default 24, row 1
                ' starts at y+205 and row 3 at y+253. The loop draws every row whatever the box
                ' height, so with 24 the 140-tall box holds five full rows.
                For nLin = 1 To nloop
                    ' A fresh StringFormat is built for each change of alignment, disposing the
                    ' one before. The row number and unit are centred, and the product name is
                    ' left-aligned. The last one created is disposed at the end of the handler.
                    format.Dispose()
                    format = New System.Drawing.StringFormat(Drawing.StringFormatFlags.NoClip)
                    format.Alignment = Drawing.StringAlignment.Center
                    myRectangelTva = New RectangleF(x, y + 205 + ((nLin - 1) * nNrTotalRowPrint), 30, nNrTotalRowPrint)
                    ' The Integer row number is converted to text by late binding when it is
                    ' passed to DrawString.
                    e.Graphics.DrawString(nLin, pfontD, sbColor, myRectangelTva, format)

                    format.Dispose()
                    format = New System.Drawing.StringFormat(Drawing.StringFormatFlags.NoClip)
                    format.Alignment = Drawing.StringAlignment.Near
                    myRectangelTva = New RectangleF(x + 30, y + 205 + ((nLin - 1) * nNrTotalRowPrint), 140, nNrTotalRowPrint)
                    e.Graphics.DrawString(aStr_msg(a), pfontD, sbColor, myRectangelTva, format)
                    a = a + 1

                    format.Dispose()
                    format = New System.Drawing.StringFormat(Drawing.StringFormatFlags.NoClip)
                    format.Alignment = Drawing.StringAlignment.Center
                    myRectangelTva = New RectangleF(x + 170, y + 205 + ((nLin - 1) * nNrTotalRowPrint), 40, nNrTotalRowPrint)
                    e.Graphics.DrawString(aStr_msg(a), pfontD, sbColor, myRectangelTva, format)
                    a = a + 1

                    ' The quantity is printed exactly as stored, without number formatting, and it
                    ' reuses the centred format of the unit column.
                    myRectangelTva = New RectangleF(x + 210, y + 205 + ((nLin - 1) * nNrTotalRowPrint), 50, nNrTotalRowPrint)
                    e.Graphics.DrawString(aStr_msg(a), pfontD, sbColor, myRectangelTva, format)
                    a = a + 1

                    ' Unit price is field 3. With a rate other than 1, DoarLEI prints price ×
                    ' rate, and EchivLEI prints the price plus the lei amount in brackets.
                    ' Otherwise, and always when the rate is 1, only the price is printed.
                    ' Example: price 10 at rate 4.9 gives 49. Every number uses the
                    ' GeneralProc.sZecimale format string.
                    myRectangelTva = New RectangleF(x + 260, y + 205 + ((nLin - 1) * nNrTotalRowPrint), 80, nNrTotalRowPrint)
                    If CDbl(lv.SelectedItems(0).SubItems(16).Text) <> 1 Then
                        If bTipDoarLEI = True Then
                            e.Graphics.DrawString((CDbl(aStr_msg(a)) * CDbl(lv.SelectedItems(0).SubItems(16).Text)).ToString(GeneralProc.sZecimale), pfontD, sbColor, myRectangelTva, format)
                        Else
                            If bTipEchivLEI = True Then
                                e.Graphics.DrawString(CDbl(aStr_msg(a)).ToString(GeneralProc.sZecimale) & " " & lv.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & (CDbl(aStr_msg(a)) * CDbl(lv.SelectedItems(0).SubItems(16).Text)).ToString(GeneralProc.sZecimale) & " LEI]", pfontD, sbColor, myRectangelTva, format)
                            Else
                                e.Graphics.DrawString(CDbl(aStr_msg(a)).ToString(GeneralProc.sZecimale), pfontD, sbColor, myRectangelTva, format)
                            End If
                        End If
                    Else
                        e.Graphics.DrawString(CDbl(aStr_msg(a)).ToString(GeneralProc.sZecimale), pfontD, sbColor, myRectangelTva, format)
                    End If

                    ' a skips forward two places to the VAT rate text (field 5), prints it as
                    ' stored, then steps back one to the value field (field 4). From there a−1 is
                    ' the unit price and a−2 the quantity.
                    a = a + 2

                    myRectangelTva = New RectangleF(x + 340, y + 205 + ((nLin - 1) * nNrTotalRowPrint), 80, nNrTotalRowPrint)
                    e.Graphics.DrawString(aStr_msg(a), pfontD, sbColor, myRectangelTva, format)
                    a = a - 1

                    myRectangelTva = New RectangleF(x + 420, y + 205 + ((nLin - 1) * nNrTotalRowPrint), 80, nNrTotalRowPrint)
                    If CDbl(lv.SelectedItems(0).SubItems(16).Text) <> 1 Then
                        If bTipDoarLEI = True Then
                            ' In lei-only mode the value is recomputed: the lei unit price is
                            ' rounded through the sZecimale format and parsed back, then
                            ' multiplied by the quantity and formatted again. Example: price 10,
                            ' rate 4.9 and quantity 3 give 49 × 3 = 147.
                            e.Graphics.DrawString((CDbl((CDbl(aStr_msg(a - 1)) * CDbl(lv.SelectedItems(0).SubItems(16).Text)).ToString(GeneralProc.sZecimale)) * CDbl(aStr_msg(a - 2))).ToString(GeneralProc.sZecimale), pfontD, sbColor, myRectangelTva, format)
                        Else
                            If bTipEchivLEI = True Then
                                ' In equivalent mode the stored value is printed in the invoice
                                ' currency with value × rate in lei in brackets on a second line.
                                ' The bracketed figure is not rounded through the price first.
                                e.Graphics.DrawString(CDbl(aStr_msg(a)).ToString(GeneralProc.sZecimale) & " " & lv.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & (CDbl(aStr_msg(a)) * CDbl(lv.SelectedItems(0).SubItems(16).Text)).ToString(GeneralProc.sZecimale) & " LEI]", pfontD, sbColor, myRectangelTva, format)
                            Else
                                e.Graphics.DrawString(CDbl(aStr_msg(a)).ToString(GeneralProc.sZecimale), pfontD, sbColor, myRectangelTva, format)
                            End If
                        End If
                    Else
                        e.Graphics.DrawString(CDbl(aStr_msg(a)).ToString(GeneralProc.sZecimale), pfontD, sbColor, myRectangelTva, format)
                    End If

                    'total valoare
                    If CDbl(lv.SelectedItems(0).SubItems(16).Text) <> 1 Then
                        ' The lei value is formatted with sZecimale and parsed back before it is
                        ' added, so valcutva is a sum of rounded amounts rather than of the raw
                        ' products. It grows whenever the rate is not 1, whichever switch is set.
                        valcutva = valcutva + CDbl((CDbl(aStr_msg(a)) * CDbl(lv.SelectedItems(0).SubItems(16).Text)).ToString(GeneralProc.sZecimale))
                    End If

                    ' totaldd always adds the stored value, so the currency total exists in every
                    ' mode, even when only the lei figures are printed.
                    totaldd = totaldd + CDbl(aStr_msg(a))

                    'total tva
                    a = a + 2
                    ' After a moves on two, it points at the stored VAT amount (field 6). a−1 is
                    ' the rate text and a−2 the value, which the VAT branches below use.
                    myRectangelTva = New RectangleF(x + 500, y + 205 + ((nLin - 1) * nNrTotalRowPrint), 80, nNrTotalRowPrint)
                    If CDbl(lv.SelectedItems(0).SubItems(16).Text) <> 1 Then
                        If bTipDoarLEI = True Then
                            ' In lei-only mode the VAT is recomputed as value × rate × the
                            ' percentage matched from the rate text. The strings are multiplied
                            ' directly, and late binding converts them to Double. Example: value
                            ' 100, rate 4.9 and "19%" give 100 × 4.9 × 0.19 = 93.1. A rate text
                            ' not in the list falls back to the stored VAT × rate. valtva gets the
                            ' same figure unrounded.
                            Select Case aStr_msg(a - 1)
                                Case "20%"
                                    e.Graphics.DrawString(CDbl(aStr_msg(a - 2) * lv.SelectedItems(0).SubItems(16).Text * 0.2).ToString(GeneralProc.sZecimale), pfontD, sbColor, myRectangelTva, format)
                                    valtva = valtva + (CDbl(aStr_msg(a - 2) * lv.SelectedItems(0).SubItems(16).Text * 0.2))
                                Case "24%"
                                    e.Graphics.DrawString(CDbl(aStr_msg(a - 2) * lv.SelectedItems(0).SubItems(16).Text * 0.24).ToString(GeneralProc.sZecimale), pfontD, sbColor, myRectangelTva, format)
                                    valtva = valtva + (CDbl(aStr_msg(a - 2) * lv.SelectedItems(0).SubItems(16).Text * 0.24))
                                Case "19%"
                                    e.Graphics.DrawString(CDbl(aStr_msg(a - 2) * lv.SelectedItems(0).SubItems(16).Text * 0.19).ToString(GeneralProc.sZecimale), pfontD, sbColor, myRectangelTva, format)
                                    valtva = valtva + (CDbl(aStr_msg(a - 2) * lv.SelectedItems(0).SubItems(16).Text * 0.19))
                                Case "9%"
                                    e.Graphics.DrawString(CDbl(aStr_msg(a - 2) * lv.SelectedItems(0).SubItems(16).Text * 0.09).ToString(GeneralProc.sZecimale), pfontD, sbColor, myRectangelTva, format)
                                    valtva = valtva + (CDbl(aStr_msg(a - 2) * lv.SelectedItems(0).SubItems(16).Text * 0.09))
                                Case "5%"
                                    e.Graphics.DrawString(CDbl(aStr_msg(a - 2) * lv.SelectedItems(0).SubItems(16).Text * 0.05).ToString(GeneralProc.sZecimale), pfontD, sbColor, myRectangelTva, format)
                                    valtva = valtva + (CDbl(aStr_msg(a - 2) * lv.SelectedItems(0).SubItems(16).Text * 0.05))
                                Case Else
                                    e.Graphics.DrawString(CDbl(aStr_msg(a) * lv.SelectedItems(0).SubItems(16).Text).ToString(GeneralProc.sZecimale), pfontD, sbColor, myRectangelTva, format)
                                    valtva = valtva + (CDbl(aStr_msg(a) * lv.SelectedItems(0).SubItems(16).Text))
                            End Select
                        Else
                            If bTipEchivLEI = True Then
                                ' Equivalent mode uses the same percentage table, but the cell
                                ' shows the stored VAT in the invoice currency with the recomputed
                                ' lei VAT in brackets. Only the bracketed lei figure is added to
                                ' valtva.
                                Select Case aStr_msg(a - 1)
                                    Case "20%"
                                        e.Graphics.DrawString(CDbl(aStr_msg(a)).ToString(GeneralProc.sZecimale) & " " & lv.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & CDbl(aStr_msg(a - 2) * lv.SelectedItems(0).SubItems(16).Text * 0.2).ToString(GeneralProc.sZecimale) & " LEI]", pfontD, sbColor, myRectangelTva, format)
                                        valtva = valtva + (CDbl(aStr_msg(a - 2) * lv.SelectedItems(0).SubItems(16).Text * 0.2))
                                    Case "24%"
                                        e.Graphics.DrawString(CDbl(aStr_msg(a)).ToString(GeneralProc.sZecimale) & " " & lv.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & CDbl(aStr_msg(a - 2) * lv.SelectedItems(0).SubItems(16).Text * 0.24).ToString(GeneralProc.sZecimale) & " LEI]", pfontD, sbColor, myRectangelTva, format)
                                        valtva = valtva + (CDbl(aStr_msg(a - 2) * lv.SelectedItems(0).SubItems(16).Text * 0.24))
                                    Case "19%"
                                        e.Graphics.DrawString(CDbl(aStr_msg(a)).ToString(GeneralProc.sZecimale) & " " & lv.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & CDbl(aStr_msg(a - 2) * lv.SelectedItems(0).SubItems(16).Text * 0.19).ToString(GeneralProc.sZecimale) & " LEI]", pfontD, sbColor, myRectangelTva, format)
                                        valtva = valtva + (CDbl(aStr_msg(a - 2) * lv.SelectedItems(0).SubItems(16).Text * 0.19))
                                    Case "9%"
                                        e.Graphics.DrawString(CDbl(aStr_msg(a)).ToString(GeneralProc.sZecimale) & " " & lv.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & CDbl(aStr_msg(a - 2) * lv.SelectedItems(0).SubItems(16).Text * 0.09).ToString(GeneralProc.sZecimale) & " LEI]", pfontD, sbColor, myRectangelTva, format)
                                        valtva = valtva + (CDbl(aStr_msg(a - 2) * lv.SelectedItems(0).SubItems(16).Text * 0.09))
                                    Case "5%"
                                        e.Graphics.DrawString(CDbl(aStr_msg(a)).ToString(GeneralProc.sZecimale) & " " & lv.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & CDbl(aStr_msg(a - 2) * lv.SelectedItems(0).SubItems(16).Text * 0.05).ToString(GeneralProc.sZecimale) & " LEI]", pfontD, sbColor, myRectangelTva, format)
                                        valtva = valtva + (CDbl(aStr_msg(a - 2) * lv.SelectedItems(0).SubItems(16).Text * 0.05))
                                    Case Else
                                        e.Graphics.DrawString(CDbl(aStr_msg(a)).ToString(GeneralProc.sZecimale) & " " & lv.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & CDbl(aStr_msg(a) * lv.SelectedItems(0).SubItems(16).Text).ToString(GeneralProc.sZecimale) & " LEI]", pfontD, sbColor, myRectangelTva, format)
                                        valtva = valtva + (CDbl(aStr_msg(a) * lv.SelectedItems(0).SubItems(16).Text))
                                End Select
                            Else
                                ' With a rate other than 1 but neither switch set, or with a rate
                                ' of 1 in the branch below, the stored VAT is printed as it is and
                                ' valtva does not change.
                                e.Graphics.DrawString(CDbl(aStr_msg(a)).ToString(GeneralProc.sZecimale), pfontD, sbColor, myRectangelTva, format)
                            End If
                        End If
                    Else
                        e.Graphics.DrawString(CDbl(aStr_msg(a)).ToString(GeneralProc.sZecimale), pfontD, sbColor, myRectangelTva, format)
                    End If
                    'total tva
                    totaltvadd = totaltvadd + CDbl(aStr_msg(a))

                    ' a moves past field 6 to field 0 of the next row. Each row consumes exactly
                    ' seven fields, which keeps the running index in step with the division by
                    ' seven above.
                    a = a + 1

                    ' When bLinieDesp holds a true value, a horizontal rule is drawn at the top
                    ' edge of each row across the whole 580 width. An unset or false value draws
                    ' no rule.
                    If oSettings.GetSetting("bLinieDesp") <> "" Then
                        If CBool(oSettings.GetSetting("bLinieDesp")) = True Then
                            e.Graphics.DrawLine(pLine, x, y + 205 + ((nLin - 1) * nNrTotalRowPrint), x + 580, y + 205 + ((nLin - 1) * nNrTotalRowPrint))
                        End If
                    End If

                Next nLin

                'total
                trevaldol = totaldd + totaltvadd
                ' valutf is the lei grand total, and trevaldol on the line before is the grand
                ' total in the invoice currency. In lei-only mode valutf holds the rounded values
                ' plus the unrounded recomputed VAT.
                valutf = valcutva + valtva
                format.Alignment = Drawing.StringAlignment.Near

                ' The sDeLa strip fills the 25 that the shortened column boxes left free, from
                ' y+320 to y+345, just above the footer.
                If sDeLa <> "" Then
                    myRectangelTva = New RectangleF(x, y + nNrMaxRowPrint - 25, 580, 25)
                    e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                    e.Graphics.DrawString(sDeLa, pfontD, sbColor, myRectangelTva, format)
                End If

                'firma furnizor
                myRectangelTva = New RectangleF(x, y + nNrMaxRowPrint, 100, 100)
                ' Footer row from y+345 to y+445, 100 tall. It holds the supplier signature box
                ' (100 wide), the expedition box (240), a stack of the Total and
                ' receiving-signature labels (80), and the two total columns under columns 6 and 7
                ' (80 each).
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("Semnătura şi ştampila furnizorului", pfontD, sbColor, myRectangelTva, format)
                ' Sub-item 20 holds five "|"-separated fields: a name line, then values printed
                ' after "seria", "nr." and "CNP:". The exact text "||||" means all five are empty,
                ' and the block is skipped. Any other value must split into at least five parts.
                If lv.SelectedItems(0).SubItems(20).Text <> "||||" Then
                    myRectangelTva = New RectangleF(x, y + nNrMaxRowPrint + 60, 100, 40)
                    Dim aStr_totp() As String = Split(lv.SelectedItems(0).SubItems(20).Text, "|", , CompareMethod.Binary)
                    e.Graphics.DrawString("Întocmit de:" & vbCrLf & aStr_totp(0) & vbCrLf & aStr_totp(1) & " seria " & aStr_totp(2) & " nr. " & aStr_totp(3) & " CNP: " & aStr_totp(4), pfontD6, sbColor, myRectangelTva, format)
                End If

                'expeditor
                myRectangelTva = New RectangleF(x + 100, y + nNrMaxRowPrint, 240, 100)

                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                ' Sub-item 11 must split into at least eight "|"-separated fields. They are
                ' printed in order after the labels Numele delegatului, seria, nr., eliberat(ă)
                ' de, Mijlocul de transport, nr., data de and ora.
                Dim aStr() As String = Split(lv.SelectedItems(0).SubItems(11).Text, "|", , CompareMethod.Binary)
                e.Graphics.DrawString("Date privind expediţia" & vbCrLf & "Numele delegatului " & aStr(0) & vbCrLf & "B.I./C.I. seria " & aStr(1) & " nr. " & aStr(2) & vbCrLf & "eliberat(ă) de " & aStr(3) & vbCrLf & _
                "Mijlocul de transport " & aStr(4) & " nr. " & aStr(5) & vbCrLf & "Expedierea s-a făcut în prezenţa noastră la" & vbCrLf & _
                "data de " & aStr(6) & " ora " & aStr(7), pfontD, sbColor, myRectangelTva, format)

                'Total
                myRectangelTva = New RectangleF(x + 340, y + nNrMaxRowPrint, 80, 50)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("Total", pfontD, sbColor, myRectangelTva, format)

                'semnatura primire
                myRectangelTva = New RectangleF(x + 340, y + nNrMaxRowPrint + 50, 80, 50)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("Semnătura de primire", pfontD, sbColor, myRectangelTva, format)

                'set values for total
                format.Alignment = Drawing.StringAlignment.Center
                ' Column-6 total. With a rate other than 1, DoarLEI shows valcutva, and EchivLEI
                ' shows totaldd with valcutva in brackets. Otherwise totaldd is shown. All totals
                ' use the fixed "#,##0.00" format rather than sZecimale.
                myRectangelTva = New RectangleF(x + 420, y + nNrMaxRowPrint, 80, 50)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                If CDbl(lv.SelectedItems(0).SubItems(16).Text) <> 1 Then
                    If bTipDoarLEI = True Then
                        e.Graphics.DrawString(valcutva.ToString("#,##0.00"), pfontD, sbColor, myRectangelTva, format)
                    Else
                        If bTipEchivLEI = True Then
                            e.Graphics.DrawString(totaldd.ToString("#,##0.00") & " " & lv.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & valcutva.ToString("#,##0.00") & " LEI]", pfontD, sbColor, myRectangelTva, format)
                        Else
                            e.Graphics.DrawString(totaldd.ToString("#,##0.00"), pfontD, sbColor, myRectangelTva, format)
                        End If
                    End If
                Else
                    e.Graphics.DrawString(totaldd.ToString("#,##0.00"), pfontD, sbColor, myRectangelTva, format)
                End If

                ' Column-7 total follows the same choice: valtva in lei-only mode, totaltvadd with
                ' valtva in brackets in equivalent mode, otherwise totaltvadd.
                myRectangelTva = New RectangleF(x + 500, y + nNrMaxRowPrint, 80, 50)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                If CDbl(lv.SelectedItems(0).SubItems(16).Text) <> 1 Then
                    If bTipDoarLEI = True Then
                        e.Graphics.DrawString(valtva.ToString("#,##0.00"), pfontD, sbColor, myRectangelTva, format)
                    Else
                        If bTipEchivLEI = True Then
                            e.Graphics.DrawString(totaltvadd.ToString("#,##0.00") & " " & lv.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & valtva.ToString("#,##0.00") & " LEI]", pfontD, sbColor, myRectangelTva, format)
                        Else
                            e.Graphics.DrawString(totaltvadd.ToString("#,##0.00"), pfontD, sbColor, myRectangelTva, format)
                        End If
                    End If
                Else
                    e.Graphics.DrawString(totaltvadd.ToString("#,##0.00"), pfontD, sbColor, myRectangelTva, format)
                End If

                'Total de plata (col 6 + col 7)
                myRectangelTva = New RectangleF(x + 420, y + nNrMaxRowPrint + 50, 160, 50)
                ' The grand-total box spans both total columns (160 wide). The label sits at its
                ' top, and the amount, in the bold 8-point font, is drawn 18 lower inside a
                ' 30-tall rectangle.
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("Total de plată (col. 6 + col. 7)", pfontD, sbColor, myRectangelTva, format)

                'set values for total de plata col 6 + col 7
                myRectangelTva = New RectangleF(x + 420, y + nNrMaxRowPrint + 68, 160, 30)
                ' Example for the grand total: values 100 and 50 with stored VAT 19 and 9.5 give
                ' trevaldol 178.50. In equivalent mode the valutf lei figure follows in brackets,
                ' and lei-only mode prints only valutf.
                If CDbl(lv.SelectedItems(0).SubItems(16).Text) <> 1 Then
                    If bTipDoarLEI = True Then
                        e.Graphics.DrawString(valutf.ToString("#,##0.00"), pfontT, sbColor, myRectangelTva, format)
                    Else
                        If bTipEchivLEI = True Then
                            e.Graphics.DrawString(trevaldol.ToString("#,##0.00") & " " & lv.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & valutf.ToString("#,##0.00") & " LEI]", pfontT, sbColor, myRectangelTva, format)
                        Else
                            e.Graphics.DrawString(trevaldol.ToString("#,##0.00"), pfontT, sbColor, myRectangelTva, format)
                        End If
                    End If
                Else
                    e.Graphics.DrawString(trevaldol.ToString("#,##0.00"), pfontT, sbColor, myRectangelTva, format)
                End If
                format.Alignment = Drawing.StringAlignment.Near
            Else
                'vertical rectangel
                nNrMaxRowPrint = 345
                'column nr. crt.
                myRectangelTva = New RectangleF(x, y + 170, 40, 25)
                ' Wide VAT table: columns 40, 142, 40 and 80, then four of 112, adding up to 750.
                ' Parsing, row stepping and totals work as in the narrow table; only the x offsets
                ' and widths differ.
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("Nr. crt.", pfontD, sbColor, myRectangelTva, format)
                'column name
                myRectangelTva = New RectangleF(x + 40, y + 170, 142, 25)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("Denumirea produselor" & vbCrLf & "sau a serviciilor", pfontD, sbColor, myRectangelTva, format)
                'column UM
                myRectangelTva = New RectangleF(x + 182, y + 170, 40, 25)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("U.M.", pfontD, sbColor, myRectangelTva, format)
                'column quantity
                myRectangelTva = New RectangleF(x + 222, y + 170, 80, 25)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("Cantitatea", pfontD, sbColor, myRectangelTva, format)
                'column unit price
                myRectangelTva = New RectangleF(x + 302, y + 170, 112, 25)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("Preţ unitar" & vbCrLf & "(fără T.V.A.)", pfontD, sbColor, myRectangelTva, format)
                'column quota tva
                myRectangelTva = New RectangleF(x + 414, y + 170, 112, 25)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("Cota T.V.A.", pfontD, sbColor, myRectangelTva, format)
                'column valoare
                myRectangelTva = New RectangleF(x + 526, y + 170, 112, 25)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("Valoarea", pfontD, sbColor, myRectangelTva, format)
                'column valoare tva
                myRectangelTva = New RectangleF(x + 638, y + 170, 112, 25)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("Valoarea T.V.A.", pfontD, sbColor, myRectangelTva, format)

                'numerotare coloane
                'Column nr crt.
                myRectangelTva = New RectangleF(x, y + 195, 40, 10)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("0", pfontD6, sbColor, myRectangelTva, format)
                'Column name
                myRectangelTva = New RectangleF(x + 40, y + 195, 142, 10)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("1", pfontD6, sbColor, myRectangelTva, format)
                'Column UM
                myRectangelTva = New RectangleF(x + 182, y + 195, 40, 10)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("2", pfontD6, sbColor, myRectangelTva, format)
                'Column cantitate
                myRectangelTva = New RectangleF(x + 222, y + 195, 80, 10)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("3", pfontD6, sbColor, myRectangelTva, format)
                'Column pret unitar
                myRectangelTva = New RectangleF(x + 302, y + 195, 112, 10)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("4", pfontD6, sbColor, myRectangelTva, format)
                'Column quota TVA
                myRectangelTva = New RectangleF(x + 414, y + 195, 112, 10)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("5", pfontD6, sbColor, myRectangelTva, format)
                'Column valoare
                myRectangelTva = New RectangleF(x + 526, y + 195, 112, 10)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("6 (3x4)", pfontD6, sbColor, myRectangelTva, format)
                'Column valoare TVA
                myRectangelTva = New RectangleF(x + 638, y + 195, 112, 10)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("7", pfontD6, sbColor, myRectangelTva, format)
                Dim nDeLa As Integer
                If sDeLa <> "" Then
                    nDeLa = 115
                Else
                    nDeLa = 140
                End If
                myRectangelTva = New RectangleF(x, y + 205, 40, nDeLa)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                'Column name
                myRectangelTva = New RectangleF(x + 40, y + 205, 142, nDeLa)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                'Column UM
                myRectangelTva = New RectangleF(x + 182, y + 205, 40, nDeLa)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                'Column cantitate
                myRectangelTva = New RectangleF(x + 222, y + 205, 80, nDeLa)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                'Column pret unitar
                myRectangelTva = New RectangleF(x + 302, y + 205, 112, nDeLa)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                'Column quota TVA
                myRectangelTva = New RectangleF(x + 414, y + 205, 112, nDeLa)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                'Column valoare
                myRectangelTva = New RectangleF(x + 526, y + 205, 112, nDeLa)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                'Column valoare TVA
                myRectangelTva = New RectangleF(x + 638, y + 205, 112, nDeLa)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))

                'set text 

                Dim aStr_msg() As String = Split(lv.SelectedItems(0).SubItems(12).Text, "|", , CompareMethod.Binary)
                Dim nloop, a As Integer
                nloop = 0 : a = 0

                'nr of figure
                Dim nNr As Integer
                ' Separators are counted one character at a time with Mid, which is 1-based, so
                ' the loop runs from 1 to Len. An empty item text gives 0 rows, and only the table
                ' frame is drawn.
                For nNr = 1 To Len(lv.SelectedItems(0).SubItems(12).Text)
                    If Mid(lv.SelectedItems(0).SubItems(12).Text, nNr, 1) = "|" Then
                        nloop = nloop + 1
                    End If
                Next nNr

                nloop = nloop / 7

                For nLin = 1 To nloop
                    format.Dispose()
                    format = New System.Drawing.StringFormat(Drawing.StringFormatFlags.NoClip)
                    format.Alignment = Drawing.StringAlignment.Center
                    myRectangelTva = New RectangleF(x, y + 205 + ((nLin - 1) * nNrTotalRowPrint), 40, nNrTotalRowPrint)
                    e.Graphics.DrawString(nLin, pfontD, sbColor, myRectangelTva, format)

                    format.Dispose()
                    format = New System.Drawing.StringFormat(Drawing.StringFormatFlags.NoClip)
                    format.Alignment = Drawing.StringAlignment.Near
                    myRectangelTva = New RectangleF(x + 40, y + 205 + ((nLin - 1) * nNrTotalRowPrint), 142, nNrTotalRowPrint)
                    e.Graphics.DrawString(aStr_msg(a), pfontD, sbColor, myRectangelTva, format)
                    a = a + 1

                    format.Dispose()
                    format = New System.Drawing.StringFormat(Drawing.StringFormatFlags.NoClip)
                    format.Alignment = Drawing.StringAlignment.Center
                    myRectangelTva = New RectangleF(x + 182, y + 205 + ((nLin - 1) * nNrTotalRowPrint), 40, nNrTotalRowPrint)
                    e.Graphics.DrawString(aStr_msg(a), pfontD, sbColor, myRectangelTva, format)
                    a = a + 1

                    myRectangelTva = New RectangleF(x + 222, y + 205 + ((nLin - 1) * nNrTotalRowPrint), 80, nNrTotalRowPrint)
                    e.Graphics.DrawString(aStr_msg(a), pfontD, sbColor, myRectangelTva, format)
                    a = a + 1

                    myRectangelTva = New RectangleF(x + 302, y + 205 + ((nLin - 1) * nNrTotalRowPrint), 112, nNrTotalRowPrint)
                    If CDbl(lv.SelectedItems(0).SubItems(16).Text) <> 1 Then
                        If bTipDoarLEI = True Then
                            e.Graphics.DrawString((CDbl(aStr_msg(a)) * CDbl(lv.SelectedItems(0).SubItems(16).Text)).ToString(GeneralProc.sZecimale), pfontD, sbColor, myRectangelTva, format)

                        Else
                            If bTipEchivLEI = True Then
                                e.Graphics.DrawString(CDbl(aStr_msg(a)).ToString(GeneralProc.sZecimale) & " " & lv.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & (CDbl(aStr_msg(a)) * CDbl(lv.SelectedItems(0).SubItems(16).Text)).ToString(GeneralProc.sZecimale) & " LEI]", pfontD, sbColor, myRectangelTva, format)

                            Else
                                e.Graphics.DrawString(CDbl(aStr_msg(a)).ToString(GeneralProc.sZecimale), pfontD, sbColor, myRectangelTva, format)
                            End If
                        End If
                    Else
                        e.Graphics.DrawString(CDbl(aStr_msg(a)).ToString(GeneralProc.sZecimale), pfontD, sbColor, myRectangelTva, format)
                    End If
                    ' The same stepping as in the narrow table: forward two to the rate text, then
                    ' back one to the value, so the index arithmetic below matches the seven-field
                    ' order.
                    a = a + 2

                    myRectangelTva = New RectangleF(x + 414, y + 205 + ((nLin - 1) * nNrTotalRowPrint), 112, nNrTotalRowPrint)
                    e.Graphics.DrawString(aStr_msg(a), pfontD, sbColor, myRectangelTva, format)
                    a = a - 1

                    myRectangelTva = New RectangleF(x + 526, y + 205 + ((nLin - 1) * nNrTotalRowPrint), 112, nNrTotalRowPrint)
                    If CDbl(lv.SelectedItems(0).SubItems(16).Text) <> 1 Then
                        If bTipDoarLEI = True Then
                            ' Lei-only value in the wide table: the lei unit price is rounded
                            ' first and then multiplied by the quantity (field a−2), which can
                            ' differ by rounding from the stored value × rate.
                            e.Graphics.DrawString((CDbl((CDbl(aStr_msg(a - 1)) * CDbl(lv.SelectedItems(0).SubItems(16).Text)).ToString(GeneralProc.sZecimale)) * CDbl(aStr_msg(a - 2))).ToString(GeneralProc.sZecimale), pfontD, sbColor, myRectangelTva, format)
                        Else
                            If bTipEchivLEI = True Then
                                e.Graphics.DrawString(CDbl(aStr_msg(a)).ToString(GeneralProc.sZecimale) & " " & lv.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & (CDbl(aStr_msg(a)) * CDbl(lv.SelectedItems(0).SubItems(16).Text)).ToString(GeneralProc.sZecimale) & " LEI]", pfontD, sbColor, myRectangelTva, format)

                            Else
                                e.Graphics.DrawString(CDbl(aStr_msg(a)).ToString(GeneralProc.sZecimale), pfontD, sbColor, myRectangelTva, format)
                            End If
                        End If
                    Else
                        e.Graphics.DrawString(CDbl(aStr_msg(a)).ToString(GeneralProc.sZecimale), pfontD, sbColor, myRectangelTva, format)
                    End If
                    ' valcutva grows whenever the rate is not 1, even with neither switch set, but
                    ' it is printed only in lei-only or equivalent mode.
                    If CDbl(lv.SelectedItems(0).SubItems(16).Text) <> 1 Then
                        valcutva = valcutva + CDbl((CDbl(aStr_msg(a)) * CDbl(lv.SelectedItems(0).SubItems(16).Text)).ToString(GeneralProc.sZecimale))
                    End If

                    totaldd = totaldd + CDbl(aStr_msg(a))

                    'total tva
                    a = a + 2
                    'add tva
                    myRectangelTva = New RectangleF(x + 638, y + 205 + ((nLin - 1) * nNrTotalRowPrint), 112, nNrTotalRowPrint)
                    ' The VAT cell occupies the last 112 of the 750 width. The percentage table
                    ' and the fallback for unlisted rate texts are the same as in the narrow
                    ' layout.
                    If CDbl(lv.SelectedItems(0).SubItems(16).Text) <> 1 Then
                        If bTipDoarLEI = True Then
                            Select Case aStr_msg(a - 1)
                                Case "20%"
                                    e.Graphics.DrawString(CDbl(aStr_msg(a - 2) * lv.SelectedItems(0).SubItems(16).Text * 0.2).ToString(GeneralProc.sZecimale), pfontD, sbColor, myRectangelTva, format)
                                    valtva = valtva + (CDbl(aStr_msg(a - 2) * lv.SelectedItems(0).SubItems(16).Text * 0.2))
                                Case "24%"
                                    e.Graphics.DrawString(CDbl(aStr_msg(a - 2) * lv.SelectedItems(0).SubItems(16).Text * 0.24).ToString(GeneralProc.sZecimale), pfontD, sbColor, myRectangelTva, format)
                                    valtva = valtva + (CDbl(aStr_msg(a - 2) * lv.SelectedItems(0).SubItems(16).Text * 0.24))
                                Case "19%"
                                    e.Graphics.DrawString(CDbl(aStr_msg(a - 2) * lv.SelectedItems(0).SubItems(16).Text * 0.19).ToString(GeneralProc.sZecimale), pfontD, sbColor, myRectangelTva, format)
                                    valtva = valtva + (CDbl(aStr_msg(a - 2) * lv.SelectedItems(0).SubItems(16).Text * 0.19))
                                Case "9%"
                                    e.Graphics.DrawString(CDbl(aStr_msg(a - 2) * lv.SelectedItems(0).SubItems(16).Text * 0.09).ToString(GeneralProc.sZecimale), pfontD, sbColor, myRectangelTva, format)
                                    valtva = valtva + (CDbl(aStr_msg(a - 2) * lv.SelectedItems(0).SubItems(16).Text * 0.09))
                                Case "5%"
                                    e.Graphics.DrawString(CDbl(aStr_msg(a - 2) * lv.SelectedItems(0).SubItems(16).Text * 0.05).ToString(GeneralProc.sZecimale), pfontD, sbColor, myRectangelTva, format)
                                    valtva = valtva + (CDbl(aStr_msg(a - 2) * lv.SelectedItems(0).SubItems(16).Text * 0.05))
                                Case Else
                                    e.Graphics.DrawString(CDbl(aStr_msg(a) * lv.SelectedItems(0).SubItems(16).Text).ToString(GeneralProc.sZecimale), pfontD, sbColor, myRectangelTva, format)
                                    valtva = valtva + (CDbl(aStr_msg(a) * lv.SelectedItems(0).SubItems(16).Text))
                            End Select
                        Else
                            If bTipEchivLEI = True Then
                                Select Case aStr_msg(a - 1)
                                    Case "20%"
                                        e.Graphics.DrawString(CDbl(aStr_msg(a)).ToString(GeneralProc.sZecimale) & " " & lv.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & CDbl(aStr_msg(a - 2) * lv.SelectedItems(0).SubItems(16).Text * 0.2).ToString(GeneralProc.sZecimale) & " LEI]", pfontD, sbColor, myRectangelTva, format)
                                        valtva = valtva + (CDbl(aStr_msg(a - 2) * lv.SelectedItems(0).SubItems(16).Text * 0.2))
                                    Case "24%"
                                        e.Graphics.DrawString(CDbl(aStr_msg(a)).ToString(GeneralProc.sZecimale) & " " & lv.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & CDbl(aStr_msg(a - 2) * lv.SelectedItems(0).SubItems(16).Text * 0.24).ToString(GeneralProc.sZecimale) & " LEI]", pfontD, sbColor, myRectangelTva, format)
                                        valtva = valtva + (CDbl(aStr_msg(a - 2) * lv.SelectedItems(0).SubItems(16).Text * 0.24))
                                    Case "19%"
                                        e.Graphics.DrawString(CDbl(aStr_msg(a)).ToString(GeneralProc.sZecimale) & " " & lv.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & CDbl(aStr_msg(a - 2) * lv.SelectedItems(0).SubItems(16).Text * 0.19).ToString(GeneralProc.sZecimale) & " LEI]", pfontD, sbColor, myRectangelTva, format)
                                        valtva = valtva + (CDbl(aStr_msg(a - 2) * lv.SelectedItems(0).SubItems(16).Text * 0.19))
                                    Case "9%"
                                        e.Graphics.DrawString(CDbl(aStr_msg(a)).ToString(GeneralProc.sZecimale) & " " & lv.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & CDbl(aStr_msg(a - 2) * lv.SelectedItems(0).SubItems(16).Text * 0.09).ToString(GeneralProc.sZecimale) & " LEI]", pfontD, sbColor, myRectangelTva, format)
                                        valtva = valtva + (CDbl(aStr_msg(a - 2) * lv.SelectedItems(0).SubItems(16).Text * 0.09))
                                    Case "5%"
                                        e.Graphics.DrawString(CDbl(aStr_msg(a)).ToString(GeneralProc.sZecimale) & " " & lv.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & CDbl(aStr_msg(a - 2) * lv.SelectedItems(0).SubItems(16).Text * 0.05).ToString(GeneralProc.sZecimale) & " LEI]", pfontD, sbColor, myRectangelTva, format)
                                        valtva = valtva + (CDbl(aStr_msg(a - 2) * lv.SelectedItems(0).SubItems(16).Text * 0.05))
                                    Case Else
                                        e.Graphics.DrawString(CDbl(aStr_msg(a)).ToString(GeneralProc.sZecimale) & " " & lv.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & CDbl(aStr_msg(a) * lv.SelectedItems(0).SubItems(16).Text).ToString(GeneralProc.sZecimale) & " LEI]", pfontD, sbColor, myRectangelTva, format)
                                        valtva = valtva + (CDbl(aStr_msg(a) * lv.SelectedItems(0).SubItems(16).Text))
                                End Select
                            Else
                                e.Graphics.DrawString(CDbl(aStr_msg(a)).ToString(GeneralProc.sZecimale), pfontD, sbColor, myRectangelTva, format)
                            End If
                        End If
                    Else
                        e.Graphics.DrawString(CDbl(aStr_msg(a)).ToString(GeneralProc.sZecimale), pfontD, sbColor, myRectangelTva, format)
                    End If

                    'total tva
                    totaltvadd = totaltvadd + CDbl(aStr_msg(a))

                    a = a + 1

                    If oSettings.GetSetting("bLinieDesp") <> "" Then
                        If CBool(oSettings.GetSetting("bLinieDesp")) = True Then
                            ' The row separator spans the full 750 here, matching the wide table.
                            e.Graphics.DrawLine(pLine, x, y + 205 + ((nLin - 1) * nNrTotalRowPrint), x + 750, y + 205 + ((nLin - 1) * nNrTotalRowPrint))
                        End If
                    End If

                Next nLin

                'total
                trevaldol = totaldd + totaltvadd
                valutf = valcutva + valtva
                format.Alignment = Drawing.StringAlignment.Near

                If sDeLa <> "" Then
                    myRectangelTva = New RectangleF(x, y + nNrMaxRowPrint - 25, 750, 25)
                    e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                    e.Graphics.DrawString(sDeLa, pfontD, sbColor, myRectangelTva, format)
                End If

                'firma furnizor
                myRectangelTva = New RectangleF(x, y + nNrMaxRowPrint, 140, 100)
                ' Wide footer: supplier box 140, expedition 274, label column 112, then the two
                ' total columns of 112 under columns 6 and 7; 140 + 274 + 112 + 112 + 112 = 750.
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("Semnătura şi ştampila furnizorului", pfontD, sbColor, myRectangelTva, format)
                If lv.SelectedItems(0).SubItems(20).Text <> "||||" Then
                    ' The prepared-by text stays 100 wide at x even though the supplier box is 140
                    ' wide in this layout.
                    myRectangelTva = New RectangleF(x, y + nNrMaxRowPrint + 60, 100, 40)
                    Dim aStr_totp() As String = Split(lv.SelectedItems(0).SubItems(20).Text, "|", , CompareMethod.Binary)
                    e.Graphics.DrawString("Întocmit de:" & vbCrLf & aStr_totp(0) & vbCrLf & aStr_totp(1) & " seria " & aStr_totp(2) & " nr. " & aStr_totp(3) & " CNP: " & aStr_totp(4), pfontD6, sbColor, myRectangelTva, format)
                End If

                'expeditor
                myRectangelTva = New RectangleF(x + 140, y + nNrMaxRowPrint, 274, 100)

                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                Dim aStr() As String = Split(lv.SelectedItems(0).SubItems(11).Text, "|", , CompareMethod.Binary)
                e.Graphics.DrawString("Date privind expediţia" & vbCrLf & "Numele delegatului " & aStr(0) & vbCrLf & "B.I./C.I. seria " & aStr(1) & " nr. " & aStr(2) & vbCrLf & "eliberat(ă) de " & aStr(3) & vbCrLf & _
                                      "Mijlocul de transport " & aStr(4) & " nr. " & aStr(5) & vbCrLf & "Expedierea s-a făcut în prezenţa noastră la" & vbCrLf & _
                                      "data de " & aStr(6) & " ora " & aStr(7), pfontD, sbColor, myRectangelTva, format)

                'total
                myRectangelTva = New RectangleF(x + 414, y + nNrMaxRowPrint, 112, 50)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("Total", pfontD, sbColor, myRectangelTva, format)

                'semnatura primire
                myRectangelTva = New RectangleF(x + 414, y + nNrMaxRowPrint + 50, 112, 50)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("Semnătura de primire", pfontD, sbColor, myRectangelTva, format)

                'set values for total
                format.Alignment = Drawing.StringAlignment.Center
                myRectangelTva = New RectangleF(x + 526, y + nNrMaxRowPrint, 112, 50)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                If CDbl(lv.SelectedItems(0).SubItems(16).Text) <> 1 Then
                    If bTipDoarLEI = True Then
                        e.Graphics.DrawString(valcutva.ToString("#,##0.00"), pfontD, sbColor, myRectangelTva, format)
                    Else
                        If bTipEchivLEI = True Then
                            e.Graphics.DrawString(totaldd.ToString("#,##0.00") & " " & lv.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & valcutva.ToString("#,##0.00") & " LEI]", pfontD, sbColor, myRectangelTva, format)
                        Else
                            e.Graphics.DrawString(totaldd.ToString("#,##0.00"), pfontD, sbColor, myRectangelTva, format)
                        End If
                    End If
                Else
                    e.Graphics.DrawString(totaldd.ToString("#,##0.00"), pfontD, sbColor, myRectangelTva, format)
                End If
                myRectangelTva = New RectangleF(x + 638, y + nNrMaxRowPrint, 112, 50)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                If CDbl(lv.SelectedItems(0).SubItems(16).Text) <> 1 Then
                    If bTipDoarLEI = True Then
                        e.Graphics.DrawString(valtva.ToString("#,##0.00"), pfontD, sbColor, myRectangelTva, format)
                    Else
                        If bTipEchivLEI = True Then
                            e.Graphics.DrawString(totaltvadd.ToString("#,##0.00") & " " & lv.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & valtva.ToString("#,##0.00") & " LEI]", pfontD, sbColor, myRectangelTva, format)
                        Else
                            e.Graphics.DrawString(totaltvadd.ToString("#,##0.00"), pfontD, sbColor, myRectangelTva, format)
                        End If
                    End If
                Else
                    e.Graphics.DrawString(totaltvadd.ToString("#,##0.00"), pfontD, sbColor, myRectangelTva, format)
                End If

                'Total de plata(col 6 + col 7)
                myRectangelTva = New RectangleF(x + 526, y + nNrMaxRowPrint + 50, 224, 50)
                ' The grand-total box here is 224 wide, spanning the two 112-wide total columns,
                ' with the amount drawn 18 below the label as in the narrow footer.
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("Total de plată (col. 6 + col. 7)", pfontD, sbColor, myRectangelTva, format)

                'set values for total de plata col 6 + col 7
                myRectangelTva = New RectangleF(x + 526, y + nNrMaxRowPrint + 68, 224, 30)
                If CDbl(lv.SelectedItems(0).SubItems(16).Text) <> 1 Then
                    If bTipDoarLEI = True Then
                        e.Graphics.DrawString(valutf.ToString("#,##0.00"), pfontT, sbColor, myRectangelTva, format)
                    Else
                        If bTipEchivLEI = True Then
                            e.Graphics.DrawString(trevaldol.ToString("#,##0.00") & " " & lv.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & valutf.ToString("#,##0.00") & " LEI]", pfontT, sbColor, myRectangelTva, format)
                        Else
                            e.Graphics.DrawString(trevaldol.ToString("#,##0.00"), pfontT, sbColor, myRectangelTva, format)
                        End If
                    End If
                Else
                    e.Graphics.DrawString(trevaldol.ToString("#,##0.00"), pfontT, sbColor, myRectangelTva, format)
                End If
                format.Alignment = Drawing.StringAlignment.Near
            End If
        Else
            'Pentru neplatitorii de TVA
            If lv.SelectedItems(0).SubItems(17).Text <> "" Then
                'vertical rectangel
                nNrMaxRowPrint = 345
                'column nr. crt.
                myRectangelTva = New RectangleF(x, y + 170, 30, 25)
                ' Narrow table without VAT: six columns 30, 300, 40, 50, 80 and 80, which add up
                ' to 580. The name column takes the width the rate and VAT columns had, and the
                ' value column is numbered 5.
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("Nr. crt.", pfontD, sbColor, myRectangelTva, format)
                'column name
                myRectangelTva = New RectangleF(x + 30, y + 170, 300, 25)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("Denumirea produselor" & vbCrLf & "sau a serviciilor", pfontD, sbColor, myRectangelTva, format)
                'column UM
                myRectangelTva = New RectangleF(x + 330, y + 170, 40, 25)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("U.M.", pfontD, sbColor, myRectangelTva, format)
                'column quantity
                myRectangelTva = New RectangleF(x + 370, y + 170, 50, 25)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("Cantitatea", pfontD, sbColor, myRectangelTva, format)
                'column unit price
                myRectangelTva = New RectangleF(x + 420, y + 170, 80, 25)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("Preţ unitar", pfontD, sbColor, myRectangelTva, format)
                'column valoare
                myRectangelTva = New RectangleF(x + 500, y + 170, 80, 25)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("Valoarea", pfontD, sbColor, myRectangelTva, format)
                'numerotare coloane
                'Column nr crt.
                myRectangelTva = New RectangleF(x, y + 195, 30, 10)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("0", pfontD6, sbColor, myRectangelTva, format)
                'Column name
                myRectangelTva = New RectangleF(x + 30, y + 195, 300, 10)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("1", pfontD6, sbColor, myRectangelTva, format)
                'Column UM
                myRectangelTva = New RectangleF(x + 330, y + 195, 40, 10)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("2", pfontD6, sbColor, myRectangelTva, format)
                'Column cantitate
                myRectangelTva = New RectangleF(x + 370, y + 195, 50, 10)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("3", pfontD6, sbColor, myRectangelTva, format)
                'Column pret unitar
                myRectangelTva = New RectangleF(x + 420, y + 195, 80, 10)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("4", pfontD6, sbColor, myRectangelTva, format)
                'Column valoare
                myRectangelTva = New RectangleF(x + 500, y + 195, 80, 10)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("5 (3x4)", pfontD6, sbColor, myRectangelTva, format)

                Dim nDeLa As Integer
                If sDeLa <> "" Then
                    nDeLa = 115
                Else
                    nDeLa = 140
                End If
                myRectangelTva = New RectangleF(x, y + 205, 30, nDeLa)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                'Column name
                myRectangelTva = New RectangleF(x + 30, y + 205, 300, nDeLa)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                'Column UM
                myRectangelTva = New RectangleF(x + 330, y + 205, 40, nDeLa)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                'Column cantitate
                myRectangelTva = New RectangleF(x + 370, y + 205, 50, nDeLa)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                'Column pret unitar
                myRectangelTva = New RectangleF(x + 420, y + 205, 80, nDeLa)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                'Column valoare
                myRectangelTva = New RectangleF(x + 500, y + 205, 80, nDeLa)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))

                'set text 

                Dim aStr_msg() As String = Split(lv.SelectedItems(0).SubItems(12).Text, "|", , CompareMethod.Binary)
                Dim nloop, a As Integer
                nloop = 0 : a = 0

                'nr of figure
                Dim nNr As Integer
                ' Rows are still counted as separators divided by seven, so items in this layout
                ' keep all seven fields even though the rate and VAT fields are not printed.
                For nNr = 1 To Len(lv.SelectedItems(0).SubItems(12).Text)
                    If Mid(lv.SelectedItems(0).SubItems(12).Text, nNr, 1) = "|" Then
                        nloop = nloop + 1
                    End If
                Next nNr

                nloop = nloop / 7

                For nLin = 1 To nloop
                    format.Dispose()
                    format = New System.Drawing.StringFormat(Drawing.StringFormatFlags.NoClip)
                    format.Alignment = Drawing.StringAlignment.Center
                    myRectangelTva = New RectangleF(x, y + 205 + ((nLin - 1) * nNrTotalRowPrint), 30, nNrTotalRowPrint)
                    e.Graphics.DrawString(nLin, pfontD, sbColor, myRectangelTva, format)

                    format.Dispose()
                    format = New System.Drawing.StringFormat(Drawing.StringFormatFlags.NoClip)
                    format.Alignment = Drawing.StringAlignment.Near
                    myRectangelTva = New RectangleF(x + 30, y + 205 + ((nLin - 1) * nNrTotalRowPrint), 300, nNrTotalRowPrint)
                    e.Graphics.DrawString(aStr_msg(a), pfontD, sbColor, myRectangelTva, format)
                    a = a + 1

                    format.Dispose()
                    format = New System.Drawing.StringFormat(Drawing.StringFormatFlags.NoClip)
                    format.Alignment = Drawing.StringAlignment.Center
                    myRectangelTva = New RectangleF(x + 330, y + 205 + ((nLin - 1) * nNrTotalRowPrint), 40, nNrTotalRowPrint)
                    e.Graphics.DrawString(aStr_msg(a), pfontD, sbColor, myRectangelTva, format)
                    a = a + 1

                    myRectangelTva = New RectangleF(x + 370, y + 205 + ((nLin - 1) * nNrTotalRowPrint), 50, nNrTotalRowPrint)
                    e.Graphics.DrawString(aStr_msg(a), pfontD, sbColor, myRectangelTva, format)
                    a = a + 1

                    myRectangelTva = New RectangleF(x + 420, y + 205 + ((nLin - 1) * nNrTotalRowPrint), 80, nNrTotalRowPrint)
                    If CDbl(lv.SelectedItems(0).SubItems(16).Text) <> 1 Then
                        If bTipDoarLEI = True Then
                            e.Graphics.DrawString((CDbl(aStr_msg(a)) * CDbl(lv.SelectedItems(0).SubItems(16).Text)).ToString(GeneralProc.sZecimale), pfontD, sbColor, myRectangelTva, format)
                        Else
                            If bTipEchivLEI = True Then
                                e.Graphics.DrawString(CDbl(aStr_msg(a)).ToString(GeneralProc.sZecimale) & " " & lv.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & (CDbl(aStr_msg(a)) * CDbl(lv.SelectedItems(0).SubItems(16).Text)).ToString(GeneralProc.sZecimale) & " LEI]", pfontD, sbColor, myRectangelTva, format)
                            Else
                                e.Graphics.DrawString(CDbl(aStr_msg(a)).ToString(GeneralProc.sZecimale), pfontD, sbColor, myRectangelTva, format)
                            End If
                        End If
                    Else
                        e.Graphics.DrawString(CDbl(aStr_msg(a)).ToString(GeneralProc.sZecimale), pfontD, sbColor, myRectangelTva, format)
                    End If

                    ' a moves to the value field (4). Unlike in the VAT layout, lei-only mode
                    ' prints value × rate directly instead of rebuilding it from the rounded price
                    ' and the quantity.
                    a = a + 1

                    myRectangelTva = New RectangleF(x + 500, y + 205 + ((nLin - 1) * nNrTotalRowPrint), 80, nNrTotalRowPrint)
                    If CDbl(lv.SelectedItems(0).SubItems(16).Text) <> 1 Then
                        If bTipDoarLEI = True Then
                            e.Graphics.DrawString((CDbl(aStr_msg(a)) * CDbl(lv.SelectedItems(0).SubItems(16).Text)).ToString(GeneralProc.sZecimale), pfontD, sbColor, myRectangelTva, format)
                        Else
                            If bTipEchivLEI = True Then
                                e.Graphics.DrawString(CDbl(aStr_msg(a)).ToString(GeneralProc.sZecimale) & " " & lv.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & (CDbl(aStr_msg(a)) * CDbl(lv.SelectedItems(0).SubItems(16).Text)).ToString(GeneralProc.sZecimale) & " LEI]", pfontD, sbColor, myRectangelTva, format)
                            Else
                                e.Graphics.DrawString(CDbl(aStr_msg(a)).ToString(GeneralProc.sZecimale), pfontD, sbColor, myRectangelTva, format)
                            End If
                        End If
                    Else
                        e.Graphics.DrawString(CDbl(aStr_msg(a)).ToString(GeneralProc.sZecimale), pfontD, sbColor, myRectangelTva, format)
                    End If
                    'total valoare
                    If CDbl(lv.SelectedItems(0).SubItems(16).Text) <> 1 Then
                        ' valutf itself accumulates the rounded lei values here, because there is
                        ' no VAT sum to add to them; it becomes the lei grand total directly.
                        valutf = valutf + CDbl((CDbl(aStr_msg(a)) * CDbl(lv.SelectedItems(0).SubItems(16).Text)).ToString(GeneralProc.sZecimale))
                    End If

                    totaldd = totaldd + CDbl(aStr_msg(a))

                    ' Fields 5 and 6 are skipped: a moves on by one and then by two, from field 4
                    ' to the next row's field 0, which keeps the seven-field stride. totaltvadd
                    ' stays 0, so trevaldol equals totaldd.
                    a = a + 1
                    totaltvadd = totaltvadd + 0

                    'total tva
                    a = a + 2

                    If oSettings.GetSetting("bLinieDesp") <> "" Then
                        If CBool(oSettings.GetSetting("bLinieDesp")) = True Then
                            e.Graphics.DrawLine(pLine, x, y + 205 + ((nLin - 1) * nNrTotalRowPrint), x + 580, y + 205 + ((nLin - 1) * nNrTotalRowPrint))
                        End If
                    End If

                Next nLin

                'total
                trevaldol = totaldd + totaltvadd

                format.Alignment = Drawing.StringAlignment.Near

                If sDeLa <> "" Then
                    myRectangelTva = New RectangleF(x, y + nNrMaxRowPrint - 25, 580, 25)
                    e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                    e.Graphics.DrawString(sDeLa, pfontD, sbColor, myRectangelTva, format)
                End If

                'firma furnizor
                myRectangelTva = New RectangleF(x, y + nNrMaxRowPrint, 100, 100)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("Semnătura şi ştampila furnizorului", pfontD, sbColor, myRectangelTva, format)
                If lv.SelectedItems(0).SubItems(20).Text <> "||||" Then
                    myRectangelTva = New RectangleF(x, y + nNrMaxRowPrint + 60, 100, 40)
                    Dim aStr_totp() As String = Split(lv.SelectedItems(0).SubItems(20).Text, "|", , CompareMethod.Binary)
                    e.Graphics.DrawString("Întocmit de:" & vbCrLf & aStr_totp(0) & vbCrLf & aStr_totp(1) & " seria " & aStr_totp(2) & " nr. " & aStr_totp(3) & " CNP: " & aStr_totp(4), pfontD6, sbColor, myRectangelTva, format)
                End If

                'expeditor
                myRectangelTva = New RectangleF(x + 100, y + nNrMaxRowPrint, 240, 100)

                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                Dim aStr() As String = Split(lv.SelectedItems(0).SubItems(11).Text, "|", , CompareMethod.Binary)
                e.Graphics.DrawString("Date privind expediţia" & vbCrLf & "Numele delegatului " & aStr(0) & vbCrLf & "B.I./C.I. seria " & aStr(1) & " nr. " & aStr(2) & vbCrLf & "eliberat(ă) de " & aStr(3) & vbCrLf & _
                "Mijlocul de transport " & aStr(4) & " nr. " & aStr(5) & vbCrLf & "Expedierea s-a făcut în prezenţa noastră la" & vbCrLf & _
                "data de " & aStr(6) & " ora " & aStr(7), pfontD, sbColor, myRectangelTva, format)


                'semnatura primire
                myRectangelTva = New RectangleF(x + 340, y + nNrMaxRowPrint, 160, 100)
                ' The footer without VAT has no separate VAT total. The receiving-signature box
                ' takes 160, and one 80-wide box holds the label with the amount 20 below it; 100
                ' + 240 + 160 + 80 = 580.
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("Semnătura de primire", pfontD, sbColor, myRectangelTva, format)

                'set values for total
                format.Alignment = Drawing.StringAlignment.Center
                myRectangelTva = New RectangleF(x + 500, y + nNrMaxRowPrint, 80, 100)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("Total de plată", pfontD, sbColor, myRectangelTva, format)
                myRectangelTva = New RectangleF(x + 500, y + nNrMaxRowPrint + 20, 80, 100)
                ' The amount follows the same choice as the VAT layout: valutf in lei-only mode,
                ' trevaldol with valutf in brackets in equivalent mode, otherwise trevaldol.
                If CDbl(lv.SelectedItems(0).SubItems(16).Text) <> 1 Then
                    If bTipDoarLEI = True Then
                        e.Graphics.DrawString(valutf.ToString("#,##0.00"), pfontT, sbColor, myRectangelTva, format)
                    Else
                        If bTipEchivLEI = True Then
                            e.Graphics.DrawString(trevaldol.ToString("#,##0.00") & " " & lv.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & valutf.ToString("#,##0.00") & " LEI]", pfontT, sbColor, myRectangelTva, format)
                        Else
                            e.Graphics.DrawString(trevaldol.ToString("#,##0.00"), pfontT, sbColor, myRectangelTva, format)
                        End If
                    End If
                Else
                    e.Graphics.DrawString(trevaldol.ToString("#,##0.00"), pfontT, sbColor, myRectangelTva, format)
                End If
                format.Alignment = Drawing.StringAlignment.Near
            Else
                'vertical rectangel
                nNrMaxRowPrint = 345
                'column nr. crt.
                myRectangelTva = New RectangleF(x, y + 170, 40, 25)
                ' Wide table without VAT: columns 40, 362, 40, 84, 112 and 112, adding up to 750.
                ' The name column again takes the room of the dropped VAT columns.
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("Nr. crt.", pfontD, sbColor, myRectangelTva, format)
                'column name
                myRectangelTva = New RectangleF(x + 40, y + 170, 362, 25)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("Denumirea produselor" & vbCrLf & "sau a serviciilor", pfontD, sbColor, myRectangelTva, format)
                'column UM
                myRectangelTva = New RectangleF(x + 402, y + 170, 40, 25)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("U.M.", pfontD, sbColor, myRectangelTva, format)
                'column quantity
                myRectangelTva = New RectangleF(x + 442, y + 170, 84, 25)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("Cantitatea", pfontD, sbColor, myRectangelTva, format)
                'column unit price
                myRectangelTva = New RectangleF(x + 526, y + 170, 112, 25)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("Preţ unitar", pfontD, sbColor, myRectangelTva, format)
                'column valoare
                myRectangelTva = New RectangleF(x + 638, y + 170, 112, 25)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("Valoarea", pfontD, sbColor, myRectangelTva, format)
                'numerotare coloane
                'Column nr crt.
                myRectangelTva = New RectangleF(x, y + 195, 40, 10)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("0", pfontD6, sbColor, myRectangelTva, format)
                'Column name
                myRectangelTva = New RectangleF(x + 40, y + 195, 362, 10)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("1", pfontD6, sbColor, myRectangelTva, format)
                'Column UM
                myRectangelTva = New RectangleF(x + 402, y + 195, 40, 10)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("2", pfontD6, sbColor, myRectangelTva, format)
                'Column cantitate
                myRectangelTva = New RectangleF(x + 442, y + 195, 84, 10)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("3", pfontD6, sbColor, myRectangelTva, format)
                'Column pret unitar
                myRectangelTva = New RectangleF(x + 526, y + 195, 112, 10)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("4", pfontD6, sbColor, myRectangelTva, format)
                'Column valoare
                myRectangelTva = New RectangleF(x + 638, y + 195, 112, 10)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("5 (3x4)", pfontD6, sbColor, myRectangelTva, format)
                Dim nDeLa As Integer
                If sDeLa <> "" Then
                    nDeLa = 115
                Else
                    nDeLa = 140
                End If
                myRectangelTva = New RectangleF(x, y + 205, 40, nDeLa)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                'Column name
                myRectangelTva = New RectangleF(x + 40, y + 205, 362, nDeLa)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                'Column UM
                myRectangelTva = New RectangleF(x + 402, y + 205, 40, nDeLa)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                'Column cantitate
                myRectangelTva = New RectangleF(x + 442, y + 205, 84, nDeLa)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                'Column pret unitar
                myRectangelTva = New RectangleF(x + 526, y + 205, 112, nDeLa)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                'Column valoare
                myRectangelTva = New RectangleF(x + 638, y + 205, 112, nDeLa)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))

                'set text 

                Dim aStr_msg() As String = Split(lv.SelectedItems(0).SubItems(12).Text, "|", , CompareMethod.Binary)
                Dim nloop, a As Integer
                nloop = 0 : a = 0

                'nr of figure
                Dim nNr As Integer
                For nNr = 1 To Len(lv.SelectedItems(0).SubItems(12).Text)
                    If Mid(lv.SelectedItems(0).SubItems(12).Text, nNr, 1) = "|" Then
                        nloop = nloop + 1
                    End If
                Next nNr

                ' Same count rule as the other tables. Example: three items give 21 separators,
                ' and 21 / 7 = 3 rows.
                nloop = nloop / 7

                For nLin = 1 To nloop
                    format.Dispose()
                    format = New System.Drawing.StringFormat(Drawing.StringFormatFlags.NoClip)
                    format.Alignment = Drawing.StringAlignment.Center
                    myRectangelTva = New RectangleF(x, y + 205 + ((nLin - 1) * nNrTotalRowPrint), 40, nNrTotalRowPrint)
                    e.Graphics.DrawString(nLin, pfontD, sbColor, myRectangelTva, format)

                    format.Dispose()
                    format = New System.Drawing.StringFormat(Drawing.StringFormatFlags.NoClip)
                    format.Alignment = Drawing.StringAlignment.Near
                    myRectangelTva = New RectangleF(x + 40, y + 205 + ((nLin - 1) * nNrTotalRowPrint), 362, nNrTotalRowPrint)
                    e.Graphics.DrawString(aStr_msg(a), pfontD, sbColor, myRectangelTva, format)
                    a = a + 1

                    format.Dispose()
                    format = New System.Drawing.StringFormat(Drawing.StringFormatFlags.NoClip)
                    format.Alignment = Drawing.StringAlignment.Center
                    myRectangelTva = New RectangleF(x + 402, y + 205 + ((nLin - 1) * nNrTotalRowPrint), 40, nNrTotalRowPrint)
                    e.Graphics.DrawString(aStr_msg(a), pfontD, sbColor, myRectangelTva, format)
                    a = a + 1

                    myRectangelTva = New RectangleF(x + 442, y + 205 + ((nLin - 1) * nNrTotalRowPrint), 84, nNrTotalRowPrint)
                    e.Graphics.DrawString(aStr_msg(a), pfontD, sbColor, myRectangelTva, format)
                    a = a + 1

                    myRectangelTva = New RectangleF(x + 526, y + 205 + ((nLin - 1) * nNrTotalRowPrint), 112, nNrTotalRowPrint)
                    If CDbl(lv.SelectedItems(0).SubItems(16).Text) <> 1 Then
                        If bTipDoarLEI = True Then
                            e.Graphics.DrawString((CDbl(aStr_msg(a)) * CDbl(lv.SelectedItems(0).SubItems(16).Text)).ToString(GeneralProc.sZecimale), pfontD, sbColor, myRectangelTva, format)
                        Else
                            If bTipEchivLEI = True Then
                                e.Graphics.DrawString(CDbl(aStr_msg(a)).ToString(GeneralProc.sZecimale) & " " & lv.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & (CDbl(aStr_msg(a)) * CDbl(lv.SelectedItems(0).SubItems(16).Text)).ToString(GeneralProc.sZecimale) & " LEI]", pfontD, sbColor, myRectangelTva, format)
                            Else
                                e.Graphics.DrawString(CDbl(aStr_msg(a)).ToString(GeneralProc.sZecimale), pfontD, sbColor, myRectangelTva, format)
                            End If
                        End If
                    Else
                        e.Graphics.DrawString(CDbl(aStr_msg(a)).ToString(GeneralProc.sZecimale), pfontD, sbColor, myRectangelTva, format)
                    End If

                    a = a + 1

                    myRectangelTva = New RectangleF(x + 638, y + 205 + ((nLin - 1) * nNrTotalRowPrint), 112, nNrTotalRowPrint)
                    If CDbl(lv.SelectedItems(0).SubItems(16).Text) <> 1 Then
                        If bTipDoarLEI = True Then
                            e.Graphics.DrawString((CDbl(aStr_msg(a)) * CDbl(lv.SelectedItems(0).SubItems(16).Text)).ToString(GeneralProc.sZecimale), pfontD, sbColor, myRectangelTva, format)
                        Else
                            If bTipEchivLEI = True Then
                                e.Graphics.DrawString(CDbl(aStr_msg(a)).ToString(GeneralProc.sZecimale) & " " & lv.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & (CDbl(aStr_msg(a)) * CDbl(lv.SelectedItems(0).SubItems(16).Text)).ToString(GeneralProc.sZecimale) & " LEI]", pfontD, sbColor, myRectangelTva, format)
                            Else
                                e.Graphics.DrawString(CDbl(aStr_msg(a)).ToString(GeneralProc.sZecimale), pfontD, sbColor, myRectangelTva, format)
                            End If
                        End If
                    Else
                        e.Graphics.DrawString(CDbl(aStr_msg(a)).ToString(GeneralProc.sZecimale), pfontD, sbColor, myRectangelTva, format)
                    End If
                    'total valoare
                    If CDbl(lv.SelectedItems(0).SubItems(16).Text) <> 1 Then
                        ' As in the narrow layout without VAT, valutf collects the rounded lei
                        ' values directly when the rate is not 1, and it is printed as the lei
                        ' amount to pay.
                        valutf = valutf + CDbl((CDbl(aStr_msg(a)) * CDbl(lv.SelectedItems(0).SubItems(16).Text)).ToString(GeneralProc.sZecimale))
                    End If

                    totaldd = totaldd + CDbl(aStr_msg(a))

                    a = a + 1
                    totaltvadd = totaltvadd + 0

                    'total tva
                    a = a + 2

                    If oSettings.GetSetting("bLinieDesp") <> "" Then
                        If CBool(oSettings.GetSetting("bLinieDesp")) = True Then
                            e.Graphics.DrawLine(pLine, x, y + 205 + ((nLin - 1) * nNrTotalRowPrint), x + 750, y + 205 + ((nLin - 1) * nNrTotalRowPrint))
                        End If
                    End If

                Next nLin

                'total
                trevaldol = totaldd + totaltvadd

                format.Alignment = Drawing.StringAlignment.Near

                If sDeLa <> "" Then
                    myRectangelTva = New RectangleF(x, y + nNrMaxRowPrint - 25, 750, 25)
                    e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                    e.Graphics.DrawString(sDeLa, pfontD, sbColor, myRectangelTva, format)
                End If

                'firma furnizor
                myRectangelTva = New RectangleF(x, y + nNrMaxRowPrint, 140, 100)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("Semnătura şi ştampila furnizorului", pfontD, sbColor, myRectangelTva, format)
                If lv.SelectedItems(0).SubItems(20).Text <> "||||" Then
                    myRectangelTva = New RectangleF(x, y + nNrMaxRowPrint + 60, 100, 40)
                    Dim aStr_totp() As String = Split(lv.SelectedItems(0).SubItems(20).Text, "|", , CompareMethod.Binary)
                    e.Graphics.DrawString("Întocmit de:" & vbCrLf & aStr_totp(0) & vbCrLf & aStr_totp(1) & " seria " & aStr_totp(2) & " nr. " & aStr_totp(3) & " CNP: " & aStr_totp(4), pfontD6, sbColor, myRectangelTva, format)
                End If

                'expeditor
                myRectangelTva = New RectangleF(x + 140, y + nNrMaxRowPrint, 274, 100)

                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                Dim aStr() As String = Split(lv.SelectedItems(0).SubItems(11).Text, "|", , CompareMethod.Binary)
                e.Graphics.DrawString("Date privind expediţia" & vbCrLf & "Numele delegatului " & aStr(0) & vbCrLf & "B.I./C.I. seria " & aStr(1) & " nr. " & aStr(2) & vbCrLf & "eliberat(ă) de " & aStr(3) & vbCrLf & _
                                      "Mijlocul de transport " & aStr(4) & " nr. " & aStr(5) & vbCrLf & "Expedierea s-a făcut în prezenţa noastră la" & vbCrLf & _
                                      "data de " & aStr(6) & " ora " & aStr(7), pfontD, sbColor, myRectangelTva, format)

                'semnatura primire
                myRectangelTva = New RectangleF(x + 414, y + nNrMaxRowPrint, 224, 100)
                ' Wide footer without VAT: supplier 140, expedition 274, receiving signature 224,
                ' and the 112-wide total box; 140 + 274 + 224 + 112 = 750.
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("Semnătura de primire", pfontD, sbColor, myRectangelTva, format)

                'set values for total
                format.Alignment = Drawing.StringAlignment.Center
                myRectangelTva = New RectangleF(x + 638, y + nNrMaxRowPrint, 112, 100)
                e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
                e.Graphics.DrawString("Total de plată", pfontD, sbColor, myRectangelTva, format)
                ' The amount rectangle is 48 tall, starting 20 below the label, so it stays inside
                ' the 100-tall footer box.
                myRectangelTva = New RectangleF(x + 638, y + nNrMaxRowPrint + 20, 112, 48)
                If CDbl(lv.SelectedItems(0).SubItems(16).Text) <> 1 Then
                    If bTipDoarLEI = True Then
                        e.Graphics.DrawString(valutf.ToString("#,##0.00"), pfontT, sbColor, myRectangelTva, format)
                    Else
                        If bTipEchivLEI = True Then
                            e.Graphics.DrawString(trevaldol.ToString("#,##0.00") & " " & lv.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & valutf.ToString("#,##0.00") & " LEI]", pfontT, sbColor, myRectangelTva, format)
                        Else
                            e.Graphics.DrawString(trevaldol.ToString("#,##0.00"), pfontT, sbColor, myRectangelTva, format)
                        End If
                    End If
                Else
                    e.Graphics.DrawString(trevaldol.ToString("#,##0.00"), pfontT, sbColor, myRectangelTva, format)
                End If
                format.Alignment = Drawing.StringAlignment.Near
            End If
        End If

        ' A right-aligned credit line in 6-point text sits just under the footer, from y+445, and
        ' ends at x+750 (x+580 plus 170) in every layout.
        format.Alignment = Drawing.StringAlignment.Far

        myRectangelTva = New RectangleF(x + 580, y + nNrMaxRowPrint + 100, 170, 10)
        e.Graphics.DrawString("Tipărit cu invoiceXP", pfontD6, sbColor, myRectangelTva, format)

        ' Receipt panel, drawn only when sub-item 17 holds a receipt number. It is a 170 × 445 box
        ' at x+580, as tall as the header, table and footer together (345 + 100). nNrMaxRowPrint
        ' is set to 0 here, so the offsets below count from the top margin.
        If lv.SelectedItems(0).SubItems(17).Text <> "" Then
            format.Alignment = Drawing.StringAlignment.Near
            nNrMaxRowPrint = 0

            myRectangelTva = New RectangleF(x + 580, y, 170, 445)
            e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))

            ddbT = ""
            ' Unlike the invoice header, each supplier line here is added only when its setting is
            ' non-empty, and no bank accounts are listed. When Denumire is empty the name line is
            ' left out, so the text can begin with a line break.
            If oSettings.GetSetting("Denumire") <> "" Then
                If GeneralProc.bDemoVersion Then
                    ddbT = "Furnizor: " & oSettings.GetSetting("Denumire") & " DEMO"
                Else
                    ddbT = "Furnizor: " & GeneralProc.sDenumireFirma
                End If
            End If
            If oSettings.GetSetting("NrRegCom") <> "" Then ddbT = ddbT & vbCrLf & "Nr. Reg. Com.: " & oSettings.GetSetting("NrRegCom")
            If oSettings.GetSetting("CIF") <> "" Then ddbT = ddbT & vbCrLf & "C.I.F.: " & oSettings.GetSetting("CIF")
            If oSettings.GetSetting("Sediul") <> "" Then ddbT = ddbT & vbCrLf & "Sediul: " & oSettings.GetSetting("Sediul")
            If oSettings.GetSetting("Judetul") <> "" Then ddbT = ddbT & vbCrLf & "Judeţul: " & oSettings.GetSetting("Judetul")
            If oSettings.GetSetting("CapitalSocial") <> "" Then ddbT = ddbT & vbCrLf & "Capital social: " & oSettings.GetSetting("CapitalSocial")
            If oSettings.GetSetting("AlteInformatii") <> "" Then ddbT = ddbT & vbCrLf & oSettings.GetSetting("AlteInformatii")
            myRectangelTva = New RectangleF(x + 585, y + 5, 160, 135)
            e.Graphics.DrawString(ddbT, pfontD, sbColor, myRectangelTva, format)

            format.Alignment = Drawing.StringAlignment.Center
            If GeneralProc.bDemoVersion Then
                ' Receipt title, centred 145 below the top: the demo wording in demo mode, the
                ' plain wording otherwise.
                myRectangelTva = New RectangleF(x + 585, y + nNrMaxRowPrint + 145, 160, 20)
                e.Graphics.DrawString("CHITANŢĂ DEMO", pfont, sbColor, myRectangelTva, format)
            Else
                myRectangelTva = New RectangleF(x + 585, y + nNrMaxRowPrint + 145, 160, 20)
                e.Graphics.DrawString("CHITANŢĂ", pfont, sbColor, myRectangelTva, format)
            End If


            format.Alignment = Drawing.StringAlignment.Near
            format.Alignment = Drawing.StringAlignment.Near
            myRectangelTva = New RectangleF(x + 585, y + nNrMaxRowPrint + 170, 160, 35)
            e.Graphics.DrawRectangle(pLine, Rectangle.Truncate(myRectangelTva))
            ' Receipt identifiers: the series from sub-item 18, the number from sub-item 17 and
            ' the date from sub-item 19.
            e.Graphics.DrawString("Serie: " & lv.SelectedItems(0).SubItems(18).Text & vbCrLf & _
            "Nr.: " & lv.SelectedItems(0).SubItems(17).Text & vbCrLf & _
            "Data: " & lv.SelectedItems(0).SubItems(19).Text, pfontD, sbColor, myRectangelTva, format)


            Dim c, nNumaricol As Integer
            Dim cStrLei, cStrBani, cstr2 As String
            ' c will hold the 1-based position of the last "," in the formatted amount. The
            ' starting value 1 serves as the marker for no comma found.
            c = 1
            'get dot
            If CDbl(lv.SelectedItems(0).SubItems(16).Text) <> 1 Then
                If bTipDoarLEI = True Then
                    cstr2 = valutf.ToString("#,##0.00")
                Else
                    cstr2 = trevaldol.ToString("#,##0.00")
                End If
            Else
                cstr2 = trevaldol.ToString("#,##0.00")
            End If
            ' The scan keeps overwriting c, so a formatted text with several commas leaves c at
            ' the last one.
            For nNumaricol = 1 To Len(cstr2)
                If Mid(cstr2, nNumaricol, 1) = "," Then
                    c = nNumaricol
                End If
            Next nNumaricol
            Dim sMoneda, sBani As String
            ' Currency word and subunit word. Lei-only mode forces LEI and bani. Otherwise the
            ' row's currency code is used, with bani for LEI or RON and cenţi for any other code.
            If bTipDoarLEI = True Then
                sMoneda = "LEI"
                sBani = "bani"
            Else
                sMoneda = lv.SelectedItems(0).SubItems(15).Text
                If sMoneda = "LEI" Or sMoneda = "RON" Then
                    sBani = "bani"
                Else
                    sBani = "cenţi"
                End If
            End If
            Dim cnumwords As String
            ' The amount in words comes from Num2Words.GetAllLitera. With no comma the whole
            ' amount is passed. Otherwise the text is cut at the comma. Example: "1234,50" gives c
            ' = 5, "1234," and "50"; as Val("50") is not 0, both parts are joined with " si " and
            ' the subunit word. "1234,00" has a zero tail, so the whole amount is passed.
            If c = 1 Then
                cnumwords = Num2Words.GetAllLitera(CDbl(cstr2)) & " " & sMoneda
            Else
                cStrLei = Mid(cstr2, 1, c)
                cStrBani = Mid(cstr2, (c + 1), Len(cstr2) - c)
                If Val(cStrBani) = 0 Then
                    cnumwords = Num2Words.GetAllLitera(CDbl(cstr2)) & " " & sMoneda
                Else
                    cnumwords = Num2Words.GetAllLitera(CDbl(cStrLei)) & " " & sMoneda & " si " & Num2Words.GetAllLitera(CDbl(cStrBani)) & " " & sBani
                End If
            End If

            ' Receipt body: payer name, tax id, register number and address from sub-items 4, 6, 5
            ' and 7, the amount in digits and in words, and the invoice reference as series,
            ' number and date.
            myRectangelTva = New RectangleF(x + 585, y + nNrMaxRowPrint + 220, 160, 170)
            If GeneralProc.bDemoVersion Then
                e.Graphics.DrawString("Am primit de la: " & lv.SelectedItems(0).SubItems(4).Text & " DEMO" & vbCrLf & _
                     "CIF/CUI/CNP: " & lv.SelectedItems(0).SubItems(6).Text & vbCrLf & _
                     "Nr. ORC: " & lv.SelectedItems(0).SubItems(5).Text & vbCrLf & _
                     "Adresa: " & lv.SelectedItems(0).SubItems(7).Text & vbCrLf & _
                     "Suma de: " & cstr2 & " adică " & cnumwords & vbCrLf & _
                     "Reprezentând contravaloarea facturii seria " & lv.SelectedItems(0).SubItems(1).Text & " numărul " & _
                     lv.SelectedItems(0).Text & "/" & lv.SelectedItems(0).SubItems(2).Text, pfontD, sbColor, myRectangelTva, format)
            Else
                e.Graphics.DrawString("Am primit de la: " & lv.SelectedItems(0).SubItems(4).Text & vbCrLf & _
                       "CIF/CUI/CNP: " & lv.SelectedItems(0).SubItems(6).Text & vbCrLf & _
                       "Nr. ORC: " & lv.SelectedItems(0).SubItems(5).Text & vbCrLf & _
                       "Adresa: " & lv.SelectedItems(0).SubItems(7).Text & vbCrLf & _
                       "Suma de: " & cstr2 & " adică " & cnumwords & vbCrLf & _
                       "Reprezentând contravaloarea facturii seria " & lv.SelectedItems(0).SubItems(1).Text & " numărul " & _
                       lv.SelectedItems(0).Text & "/" & lv.SelectedItems(0).SubItems(2).Text, pfontD, sbColor, myRectangelTva, format)
            End If

            ' The cashier label sits in the lower right of the panel, 395 below the top margin,
            ' inside the 445-tall box.
            myRectangelTva = New RectangleF(x + 685, y + nNrMaxRowPrint + 395, 60, 20)
            e.Graphics.DrawString("Casier,", pfontD, sbColor, myRectangelTva, format)

        End If
        ' The brush, pen, fonts and format are created on every page, so they are released on
        ' every page.
        sbColor.Dispose()
        ' Each of these objects is created anew on every call, so disposing them here releases
        ' them once per page.
        pLine.Dispose()
        pfont.Dispose()
        pfontT.Dispose()
        pfontD.Dispose()
        pfontD6.Dispose()
        format.Dispose()

        ' With pageTotal always 1, the first call sets pageCount to 1, which is not below
        ' pageTotal. HasMorePages is then False and the counters return to 0, so the next preview
        ' refresh or print starts a new pass and runs the page-count block at the top again.
        pageCount = pageCount + 1
        If pageCount < pageTotal Then
            e.HasMorePages = True
        Else
            pageCount = 0
            pageTotal = 0
            nRec = 1

            e.HasMorePages = False
        End If
    End Sub
End Class
