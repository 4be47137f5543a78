''' <summary>
''' Shows a print preview of one proforma invoice and sends it to a printer on request. The
''' PrintPage handler reads the selected row of one of two list views, plus settings from the
''' private config file, and draws the supplier header, buyer block, product table and totals with
''' GDI+. Toolbar and menu handlers only move the preview's StartPage and Zoom and mirror them in
''' the status labels. The page counters are set by the first render of a pass and reset when its
''' last page finishes, so each preview or print pass starts again from page one.
''' </summary>
Public Class frmPrfTipA5

    ''' <summary>
    ''' Pages already rendered in the current pass; PrintPage increments it and sets it back to 0
    ''' after the last page, so a later preview refresh or Print() starts from the beginning.
    ''' </summary>
    Private pageCount As Integer = 0
    ''' <summary>
    ''' Pages in the current pass; 0 means not yet set, and PrintPage then sets it to 1, so every
    ''' pass yields a single page.
    ''' </summary>
    Private pageTotal As Integer = 0
    ''' <summary>
    ''' Zero-based page shown in the preview, kept in step with PrintPreviewControl1.StartPage by
    ''' the navigation buttons; the status label adds 1 for display.
    ''' </summary>
    Private DisplayPage As Integer = 0
    ''' <summary>
    ''' Upper bound for page navigation, copied from pageTotal on the first render; it stays 0 until
    ''' PrintPage has run once.
    ''' </summary>
    Private nNrOfPages As Integer

    ''' <summary>
    ''' Disposes the form as it closes, releasing its controls and components together with it.
    ''' </summary>
    Private Sub frmPrfTipA5_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Starts the preview at 100% zoom on page one, matching the default of DisplayPage and the
    ''' 100% zoom item; the document name is the text 1, which the print spooler shows as the job
    ''' name.
    ''' </summary>
    Private Sub frmPrfTipA5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PrintPreviewControl1.Zoom = 1
        ToolStripStatusLabel3.Text = "Zoom: 100%"
        ToolStripStatusLabel1.Text = "Pagina curentă: 1"
        PrintDocument1.DocumentName = CType(1, String)
    End Sub
    ''' <summary>
    ''' Splits the form width across the three status labels at 205/640 each, so a 640-wide form
    ''' gives 205 per label and a 1280-wide form gives 410; CType rounds the Double result to
    ''' Integer.
    ''' </summary>
    Private Sub frmPrfTipA5_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ToolStripStatusLabel1.Width = CType(Me.Width * 205 / 640, Integer)
        ToolStripStatusLabel2.Width = CType(Me.Width * 205 / 640, Integer)
        ToolStripStatusLabel3.Width = CType(Me.Width * 205 / 640, Integer)
    End Sub
    ''' <summary>
    ''' Prints through the print dialog with collation, print-to-file, selection and page ranges
    ''' turned off; on OK the chosen printer settings are copied to PrintDocument1 and Print() runs
    ''' PrintPage again, this time for the real printer.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        PrintDialog1.PrinterSettings.Collate = False
        PrintDialog1.AllowPrintToFile = False
        PrintDialog1.AllowSelection = False
        PrintDialog1.AllowSomePages = False
        PrintDialog1.Document = PrintDocument1
        If PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
            ' StandardPrintController prints without the progress dialog that WinForms shows by
            ' default.
            PrintDocument1.PrintController = New Printing.StandardPrintController
            PrintDocument1.Print()
        End If
    End Sub
    ''' <summary>
    ''' Jumps to the first page by resetting both the preview's StartPage and DisplayPage, so the
    ''' two stay in step.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        PrintPreviewControl1.StartPage = 0
        DisplayPage = 0
        ToolStripStatusLabel1.Text = "Pagina curentă: 1"
    End Sub
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        ' Keeps the index from going below page 0; on the first page the click does nothing.
        If DisplayPage <> 0 Then
            DisplayPage -= 1
            PrintPreviewControl1.StartPage = DisplayPage
            ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
        End If
    End Sub
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        ' Advances only while another page exists; since nNrOfPages is 1 after a render and 0
        ' before one, DisplayPage 0 fails the test and the click leaves the view unchanged.
        If DisplayPage < nNrOfPages - 1 Then
            DisplayPage += 1
            PrintPreviewControl1.StartPage = DisplayPage
            ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
        End If
    End Sub
    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        ' Moves to the last page, index nNrOfPages - 1, which is 0 once a render has set
        ' nNrOfPages to 1.
        PrintPreviewControl1.StartPage = nNrOfPages - 1
        DisplayPage = nNrOfPages - 1
        ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
    End Sub
    Private Sub LătimeaPaginiiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LătimeaPaginiiToolStripMenuItem.Click
        ' AutoZoom lets the preview control pick a scale that fits the page into the control, so
        ' the label shows Auto instead of a percentage.
        PrintPreviewControl1.AutoZoom = True
        ToolStripStatusLabel3.Text = "Zoom: Auto"
    End Sub
    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        ' Zoom is a scale factor, 4 meaning 400%; assigning it also turns AutoZoom off, so
        ' choosing any percentage undoes the fit-page setting.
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
        ' Opens the help file named by HelpProvider1.HelpNamespace, with this form as the parent
        ' window.
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace)
    End Sub
    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        ' Close raises FormClosing, which disposes the form.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Draws the whole invoice for the row selected in the source list view. Every field comes from
    ''' SelectedItems(0), so an item must be selected or the first access throws
    ''' ArgumentOutOfRangeException. Positions are page units measured from a 35,35 origin, and each
    ''' table spans 750 units wide. The handler runs once per preview refresh and once per Print(),
    ''' reloading settings and images each time, and sets HasMorePages from the page counters at the
    ''' end.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Top-left origin of the layout; all rectangles below are offsets from these two values,
        ' so the whole invoice moves by changing them.
        Dim fx1 As Single = 35
        Dim fy1 As Single = 35
        Dim nNrItems As Integer
        Dim strProduse, strCategTVA, x As Integer
        Dim strPrint As String = ""
        Dim NrRand As Integer = 1
        Dim nNrLiniiTxtNou As Byte
        Dim strFoot As String = ""
        Dim lvInvoice As ListView
        ' GeneralProc.bCautaTip selects the search form's list or the main form's list as the
        ' source; the code below reads the same subitem indexes from either, so both lists need
        ' the same column layout.
        If GeneralProc.bCautaTip Then
            lvInvoice = frmPrfCauta.ListView1
        Else
            lvInvoice = frmMain.ListView2
        End If
        ' Each setting is compared with an empty string below, and the empty case picks that
        ' setting's default.
        Dim CFG As New AppSettings(AppSettings.Config.PrivateFile)
        ' The font names do not match their sizes: TextFont12B is 10 pt bold, TextFont10B 8 pt
        ' bold, TextFont9 7 pt and TextFont8 6 pt. All four are disposed at the end of the
        ' handler.
        Dim TextFont12B As New Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Point)
        Dim TextFont10B As New Font("Arial", 8, FontStyle.Bold, GraphicsUnit.Point)
        Dim TextFont9 As New Font("Arial", 7, FontStyle.Regular, GraphicsUnit.Point)
        Dim TextFont8 As New Font("Arial", 6, FontStyle.Regular, GraphicsUnit.Point)
        ' Row height for the product table is the nNrLiniiText setting times 12, with 24 as the
        ' default; a setting of 3 gives 36. Val returns 0 for non-numeric text, which gives
        ' zero-height rows, and a product over 255 (a setting of 22 or more) makes the Byte
        ' conversion throw OverflowException.
        If CFG.GetSetting("nNrLiniiText") = "" Then
            nNrLiniiTxtNou = 24
        Else
            nNrLiniiTxtNou = CType(Val(CFG.GetSetting("nNrLiniiText")) * 12, Byte)
        End If

        ' On the first render of a pass the page total is fixed at 1, copied to nNrOfPages for the
        ' navigation buttons and shown in the second status label. Later calls in the same pass
        ' skip this because pageTotal stays non-zero until the reset at the end.
        If pageTotal = 0 Then
            pageTotal = 1
            nNrOfPages = pageTotal
            'Modificat in v2.7.1.2
            ToolStripStatusLabel2.Text = "Număr de pagini: " & pageTotal
        End If
        'Se determina culoarea textului:
        Dim pBrush As SolidBrush
        ' The text colour is stored as a 32-bit ARGB integer; black is used when the setting is
        ' empty, and CInt throws InvalidCastException if it is not numeric.
        If CFG.GetSetting("CuloareTextFac") = "" Then
            pBrush = New SolidBrush(Color.Black)
        Else
            pBrush = New SolidBrush(System.Drawing.Color.FromArgb(CInt(CFG.GetSetting("CuloareTextFac"))))
        End If
        'Se determina culoarea liniilor:
        Dim pPen As Pen
        ' Frame and line colour uses the same encoding as the text colour, again with black as the
        ' fallback.
        If CFG.GetSetting("CuloareLiniiFac") = "" Then
            pPen = New Pen(Color.Black)
        Else
            pPen = New Pen(System.Drawing.Color.FromArgb(CInt(CFG.GetSetting("CuloareLiniiFac"))))
        End If
        ' NoClip lets text spill past its layout rectangle instead of being cut off, and
        ' HotkeyPrefix None makes an ampersand in a name print as itself instead of turning into
        ' an underline marker.
        Dim PrintPoz As New StringFormat(StringFormatFlags.NoClip)
        PrintPoz.HotkeyPrefix = Drawing.Text.HotkeyPrefix.None
        'Daca facturarea se face numai in LEI (fara alte valute):
        Dim bTextLeiSingular As Boolean
        ' bTextLeiSingular makes every amount print converted to LEI at the rate in subitem 15,
        ' and it takes precedence wherever both flags are tested. CType accepts True/False or
        ' numeric text and throws InvalidCastException on anything else.
        If CFG.GetSetting("bTipDoarLEI") = "" Then
            bTextLeiSingular = False
        Else
            bTextLeiSingular = CType(CFG.GetSetting("bTipDoarLEI"), Boolean)
        End If
        'Daca facturarea se face cu echivalent in LEI:
        Dim bTextLeiDublu As Boolean
        ' bTextLeiDublu prints each amount in the invoice currency followed by its LEI equivalent
        ' in brackets, but only when the rate is not 1 and bTextLeiSingular is off.
        If CFG.GetSetting("bTipEchivLEI") = "" Then
            bTextLeiDublu = False
        Else
            bTextLeiDublu = CType(CFG.GetSetting("bTipEchivLEI"), Boolean)
        End If
        '-------------------------------------------------------------------------------------
        Dim PDim As New RectangleF(fx1, fy1, 750, 170)
        ' Outer frame of the header band, 750 wide and 170 high; the supplier text, logo, title
        ' and buyer block all sit inside it. DrawRectangle receives an integer Rectangle here, so
        ' the float rectangle is truncated.
        e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))

        PrintPoz.Alignment = StringAlignment.Near
        ' The supplier block is built as one multi-line string and drawn in a 260-wide column at
        ' the left of the header; demo builds use the configured name with DEMO appended,
        ' otherwise the global sDenumireFirma.
        If bDemoVersion Then
            strFoot = "Furnizor: " & CFG.GetSetting("Denumire") & " DEMO"
        Else
            strFoot = "Furnizor: " & sDenumireFirma
        End If
        strFoot = strFoot & vbCrLf & "Nr. Reg. Com.: " & CFG.GetSetting("NrRegCom")
        strFoot = strFoot & vbCrLf & "C.I.F.: " & CFG.GetSetting("CIF")
        strFoot = strFoot & vbCrLf & "Sediul: " & CFG.GetSetting("Sediul")
        strFoot = strFoot & vbCrLf & "Judeţul: " & CFG.GetSetting("Judetul")
        ' The first bank account is always printed, with its currency in parentheses when Valuta1
        ' is set; accounts 2 and 3 appear only when their IBAN setting is non-empty.
        If CFG.GetSetting("Valuta1") <> "" Then
            strFoot = strFoot & vbCrLf & "IBAN (" & CFG.GetSetting("Valuta1") & "): " & CFG.GetSetting("IBAN1")
        Else
            strFoot = strFoot & vbCrLf & "IBAN: " & CFG.GetSetting("IBAN1")
        End If
        strFoot = strFoot & vbCrLf & "Banca: " & CFG.GetSetting("Banca1")
        If CFG.GetSetting("IBAN2") <> "" Then
            If CFG.GetSetting("Valuta2") <> "" Then
                strFoot = strFoot & vbCrLf & "IBAN (" & CFG.GetSetting("Valuta2") & "): " & CFG.GetSetting("IBAN2")
            Else
                strFoot = strFoot & vbCrLf & "IBAN: " & CFG.GetSetting("IBAN2")
            End If
            strFoot = strFoot & vbCrLf & "Banca: " & CFG.GetSetting("Banca2")
        End If
        If CFG.GetSetting("IBAN3") <> "" Then
            If CFG.GetSetting("Valuta3") <> "" Then
                strFoot = strFoot & vbCrLf & "IBAN (" & CFG.GetSetting("Valuta3") & "): " & CFG.GetSetting("IBAN3")
            Else
                strFoot = strFoot & vbCrLf & "IBAN: " & CFG.GetSetting("IBAN3")
            End If
            strFoot = strFoot & vbCrLf & "Banca: " & CFG.GetSetting("Banca3")
        End If
        strFoot = strFoot & vbCrLf & "Capital social: " & CFG.GetSetting("CapitalSocial")
        ' The working-point line is optional, while AlteInformatii is always appended as a final
        ' free-text line, even when empty.
        If CFG.GetSetting("PunctDeLucru") <> "" Then
            strFoot = strFoot & vbCrLf & "Punct de lucru: " & CFG.GetSetting("PunctDeLucru")
        End If
        strFoot = strFoot & vbCrLf & CFG.GetSetting("AlteInformatii")
        PDim = New RectangleF(fx1, fy1, 260, 170)
        e.Graphics.DrawString(strFoot, TextFont9, pBrush, PDim, PrintPoz)

        ' The logo is drawn only when the setting is DA and logo.tmp exists in the executable's
        ' folder. The file is copied into a new Bitmap inside Using, so the file is released
        ' before drawing, and the previous image is disposed only after PBLogo holds the new one.
        ' It is stretched into a 210 by 80 box between the supplier and buyer blocks.
        If CFG.GetSetting("Logo") = "DA" Then
            Dim LogoFileName As String = IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly.Location) & "/logo.tmp"
            If IO.File.Exists(LogoFileName) Then
                Dim oldLogo As Image = PBLogo.Image
                Using bmpLogo As New Bitmap(LogoFileName)
                    PBLogo.Image = New Bitmap(bmpLogo)
                End Using
                If oldLogo IsNot Nothing Then oldLogo.Dispose()
                PDim = New RectangleF(fx1 + 270, fy1 + 5, 210, 80)
                e.Graphics.DrawImage(PBLogo.Image, PDim)
            End If
        End If

        ' The title is centred in the same 210-wide column as the logo, 90 units below the header
        ' top.
        PrintPoz.Alignment = StringAlignment.Center
        If bDemoVersion Then
            PDim = New RectangleF(fx1 + 270, fy1 + 90, 210, 20)
            e.Graphics.DrawString("PROFORMĂ DEMO", TextFont12B, pBrush, PDim, PrintPoz)
        Else
            PDim = New RectangleF(fx1 + 270, fy1 + 90, 210, 20)
            e.Graphics.DrawString("FACTURĂ PROFORMĂ", TextFont12B, pBrush, PDim, PrintPoz)
        End If

        PrintPoz.Alignment = StringAlignment.Near
        ' Boxed invoice number and date, taken from the item text and subitem 1, placed under the
        ' title.
        PDim = New RectangleF(fx1 + 270, fy1 + 120, 210, 30)
        e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
        e.Graphics.DrawString("Număr: " & lvInvoice.SelectedItems(0).Text & vbCrLf & "Data (ziua, luna, anul): " & lvInvoice.SelectedItems(0).SubItems(1).Text, TextFont9, pBrush, PDim, PrintPoz)

        PrintPoz.Alignment = StringAlignment.Near
        ' The buyer block takes the right-hand 260 units (490 + 260 = 750, the header's right
        ' edge) and reads subitems 3 to 9 in a fixed order; the demo variant only appends DEMO to
        ' the buyer name.
        PDim = New RectangleF(fx1 + 490, fy1, 260, 160)
        If bDemoVersion Then
            e.Graphics.DrawString("Cumpărător: " & lvInvoice.SelectedItems(0).SubItems(3).Text & " DEMO" & vbCrLf & "Nr. Reg. Com.: " & lvInvoice.SelectedItems(0).SubItems(4).Text & vbCrLf & "C.I.F./C.N.P.: " & lvInvoice.SelectedItems(0).SubItems(5).Text & vbCrLf & "Sediul: " & lvInvoice.SelectedItems(0).SubItems(6).Text & vbCrLf & "Judeţul: " & lvInvoice.SelectedItems(0).SubItems(7).Text & vbCrLf & "IBAN: " & lvInvoice.SelectedItems(0).SubItems(8).Text & vbCrLf & "Banca: " & lvInvoice.SelectedItems(0).SubItems(9).Text, TextFont9, pBrush, PDim, PrintPoz)
        Else
            e.Graphics.DrawString("Cumpărător: " & lvInvoice.SelectedItems(0).SubItems(3).Text & vbCrLf & "Nr. Reg. Com.: " & lvInvoice.SelectedItems(0).SubItems(4).Text & vbCrLf & "C.I.F./C.N.P.: " & lvInvoice.SelectedItems(0).SubItems(5).Text & vbCrLf & "Sediul: " & lvInvoice.SelectedItems(0).SubItems(6).Text & vbCrLf & "Judeţul: " & lvInvoice.SelectedItems(0).SubItems(7).Text & vbCrLf & "IBAN: " & lvInvoice.SelectedItems(0).SubItems(8).Text & vbCrLf & "Banca: " & lvInvoice.SelectedItems(0).SubItems(9).Text, TextFont9, pBrush, PDim, PrintPoz)
        End If
        ' The currency line is right-aligned along the bottom of the header. With bTextLeiSingular
        ' it reads LEI whatever subitem 14 holds, matching the converted amounts drawn below.
        PrintPoz.Alignment = StringAlignment.Far
        PDim = New RectangleF(fx1 + 572, fy1 + 158, 178, 9)
        If bTextLeiSingular Then
            e.Graphics.DrawString("Monedă: LEI", TextFont9, pBrush, PDim, PrintPoz)
        Else
            ' The label shows "(1 <currency> = <col. 15> LEI)" only when the rate in column 15 is
            ' not 1 and bTextLeiDublu is set.
            If CDbl(lvInvoice.SelectedItems(0).SubItems(15).Text) <> 1 Then
                If bTextLeiDublu Then
                    e.Graphics.DrawString("Monedă: " & lvInvoice.SelectedItems(0).SubItems(14).Text & " (1 " & lvInvoice.SelectedItems(0).SubItems(14).Text & " = " & lvInvoice.SelectedItems(0).SubItems(15).Text & " LEI)", TextFont9, pBrush, PDim, PrintPoz)
                Else
                    e.Graphics.DrawString("Monedă: " & lvInvoice.SelectedItems(0).SubItems(14).Text, TextFont9, pBrush, PDim, PrintPoz)
                End If
            Else
                e.Graphics.DrawString("Monedă: " & lvInvoice.SelectedItems(0).SubItems(14).Text, TextFont9, pBrush, PDim, PrintPoz)
            End If
        End If

        ' Optional background from fundal.tmp, loaded the same way as the logo and stretched to
        ' 435 by 130 over the product area starting 210 below the origin; it is drawn before the
        ' table so the rows print on top of it.
        If CFG.GetSetting("Fundal") = "DA" Then
            Dim FundalFileName As String = IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly.Location) & "/fundal.tmp"
            If IO.File.Exists(FundalFileName) Then
                Dim oldFundal As Image = PBFundal.Image
                Using bmpFundal As New Bitmap(FundalFileName)
                    PBFundal.Image = New Bitmap(bmpFundal)
                End Using
                If oldFundal IsNot Nothing Then oldFundal.Dispose()

                PDim = New RectangleF(fx1 + 158, fy1 + 210, 435, 130)
                e.Graphics.DrawImage(PBFundal.Image, PDim)

            End If
        End If

        ' strPrint collects an optional note: the due date from subitem 2 and free text from
        ' subitem 12. A non-empty note shrinks the table body to make room for a 25-high note box
        ' above the footer.
        If lvInvoice.SelectedItems(0).SubItems(2).Text <> "" Then
            strPrint = "Data scadentă: " & lvInvoice.SelectedItems(0).SubItems(2).Text & vbCrLf
        End If
        If lvInvoice.SelectedItems(0).SubItems(12).Text <> "" Then
            strPrint = strPrint & lvInvoice.SelectedItems(0).SubItems(12).Text
        End If

        ' Totals are summed in the invoice currency; conversion to LEI happens only when each
        ' total is drawn.
        Dim fTotalFaraTVA As Double = 0
        Dim fTotalTVA As Double = 0
        Dim fTotalCuTVA As Double = 0

        PrintPoz.Alignment = StringAlignment.Center
        ' The layout depends on whether the product text in subitem 11 contains Neplătitor T.V.A.,
        ' compared without regard to case. InStr returns 0 when the text is absent, which selects
        ' the eight-column table with VAT rate and VAT value; otherwise the six-column table
        ' without VAT is drawn.
        If InStr(1, lvInvoice.SelectedItems(0).SubItems(11).Text, "Neplătitor T.V.A.", vbTextCompare) = 0 Then
            ' The footer starts 345 below the origin in both layouts: 170 header + 25 column
            ' titles + 10 column numbers + 140 body.
            nNrItems = 345

            ' Column headings; the eight widths 40, 142, 40, 80, 112, 112, 112 and 112 add up to
            ' 750, and each x offset is the running sum of the widths before it.
            PDim = New RectangleF(fx1, fy1 + 170, 40, 25)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            e.Graphics.DrawString("Nr. crt.", TextFont9, pBrush, PDim, PrintPoz)
            PDim = New RectangleF(fx1 + 40, fy1 + 170, 142, 25)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            e.Graphics.DrawString("Denumirea produselor" & vbCrLf & "sau a serviciilor", TextFont9, pBrush, PDim, PrintPoz)
            PDim = New RectangleF(fx1 + 182, fy1 + 170, 40, 25)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            e.Graphics.DrawString("U.M.", TextFont9, pBrush, PDim, PrintPoz)
            PDim = New RectangleF(fx1 + 222, fy1 + 170, 80, 25)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            e.Graphics.DrawString("Cantitatea", TextFont9, pBrush, PDim, PrintPoz)
            PDim = New RectangleF(fx1 + 302, fy1 + 170, 112, 25)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            e.Graphics.DrawString("Preţ unitar" & vbCrLf & "(fără T.V.A.)", TextFont9, pBrush, PDim, PrintPoz)
            PDim = New RectangleF(fx1 + 414, fy1 + 170, 112, 25)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            e.Graphics.DrawString("Cota T.V.A.", TextFont9, pBrush, PDim, PrintPoz)
            PDim = New RectangleF(fx1 + 526, fy1 + 170, 112, 25)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            e.Graphics.DrawString("Valoarea", TextFont9, pBrush, PDim, PrintPoz)
            PDim = New RectangleF(fx1 + 638, fy1 + 170, 112, 25)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            e.Graphics.DrawString("Valoarea T.V.A.", TextFont9, pBrush, PDim, PrintPoz)

            ' A 10-high row of column numbers, where column 6 is labelled as the product of
            ' columns 3 and 4.
            PDim = New RectangleF(fx1, fy1 + 195, 40, 10)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            e.Graphics.DrawString("0", TextFont8, pBrush, PDim, PrintPoz)
            PDim = New RectangleF(fx1 + 40, fy1 + 195, 142, 10)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            e.Graphics.DrawString("1", TextFont8, pBrush, PDim, PrintPoz)
            PDim = New RectangleF(fx1 + 182, fy1 + 195, 40, 10)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            e.Graphics.DrawString("2", TextFont8, pBrush, PDim, PrintPoz)
            PDim = New RectangleF(fx1 + 222, fy1 + 195, 80, 10)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            e.Graphics.DrawString("3", TextFont8, pBrush, PDim, PrintPoz)
            PDim = New RectangleF(fx1 + 302, fy1 + 195, 112, 10)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            e.Graphics.DrawString("4", TextFont8, pBrush, PDim, PrintPoz)
            PDim = New RectangleF(fx1 + 414, fy1 + 195, 112, 10)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            e.Graphics.DrawString("5", TextFont8, pBrush, PDim, PrintPoz)
            PDim = New RectangleF(fx1 + 526, fy1 + 195, 112, 10)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            e.Graphics.DrawString("6 (3x4)", TextFont8, pBrush, PDim, PrintPoz)
            PDim = New RectangleF(fx1 + 638, fy1 + 195, 112, 10)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            e.Graphics.DrawString("7", TextFont8, pBrush, PDim, PrintPoz)

            Dim nNrLinii1a As Integer
            ' The body is 140 high without a note; with a note it is 115, so the body ends at 205
            ' + 115 = 320, exactly where the 25-high note box at 345 - 25 begins.
            If strPrint <> "" Then
                nNrLinii1a = 115
            Else
                nNrLinii1a = 140
            End If

            ' Column frames for the whole body; rows are written into them with no horizontal
            ' borders unless bLinieDesp is set.
            PDim = New RectangleF(fx1, fy1 + 205, 40, nNrLinii1a)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            PDim = New RectangleF(fx1 + 40, fy1 + 205, 142, nNrLinii1a)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            PDim = New RectangleF(fx1 + 182, fy1 + 205, 40, nNrLinii1a)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            PDim = New RectangleF(fx1 + 222, fy1 + 205, 80, nNrLinii1a)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            PDim = New RectangleF(fx1 + 302, fy1 + 205, 112, nNrLinii1a)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            PDim = New RectangleF(fx1 + 414, fy1 + 205, 112, nNrLinii1a)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            PDim = New RectangleF(fx1 + 526, fy1 + 205, 112, nNrLinii1a)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            PDim = New RectangleF(fx1 + 638, fy1 + 205, 112, nNrLinii1a)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))

            ' Subitem 11 holds the products as one pipe-separated list with seven fields per
            ' product. The product count is the number of pipes divided by 7: 14 pipes give 2, and
            ' 15 pipes give 2.14, which is rounded back to 2 when assigned to the Integer.
            Dim NumeLinie() As String = Split(lvInvoice.SelectedItems(0).SubItems(11).Text, "|")
            strProduse = 0
            strCategTVA = 0
            For x = 1 To Len(lvInvoice.SelectedItems(0).SubItems(11).Text)
                If Mid(lvInvoice.SelectedItems(0).SubItems(11).Text, x, 1) = "|" Then
                    strProduse += 1
                End If
            Next
            strProduse /= 7

            ' strCategTVA is a running index into NumeLinie. For a product starting at k the loop
            ' reads name k, unit k+1, quantity k+2, unit price k+3, VAT rate k+5, value k+4 and
            ' VAT value k+6, and ends at k+7, the next product's first field; the += 2, -= 1, += 2
            ' steps produce this out-of-order visit.
            For s As Integer = 1 To strProduse
                ' Each cell builds a fresh StringFormat, so the row number is centred, the name
                ' left-aligned and the other cells centred. Row s starts 205 + (s - 1) * row
                ' height below the origin; with a height of 24 the third row starts at 205 + 48 =
                ' 253.
                PrintPoz = New StringFormat(StringFormatFlags.NoClip)
                PrintPoz.Alignment = StringAlignment.Center
                PDim = New RectangleF(fx1, fy1 + 205 + (s - 1) * nNrLiniiTxtNou, 40, nNrLiniiTxtNou)
                e.Graphics.DrawString(CType(s, String), TextFont9, pBrush, PDim, PrintPoz)
                PrintPoz = New StringFormat(StringFormatFlags.NoClip)
                PrintPoz.Alignment = StringAlignment.Near
                PDim = New RectangleF(fx1 + 40, fy1 + 205 + (s - 1) * nNrLiniiTxtNou, 142, nNrLiniiTxtNou)
                e.Graphics.DrawString(NumeLinie(strCategTVA), TextFont9, pBrush, PDim, PrintPoz)
                strCategTVA += 1
                PrintPoz = New StringFormat(StringFormatFlags.NoClip)
                PrintPoz.Alignment = StringAlignment.Center
                PDim = New RectangleF(fx1 + 182, fy1 + 205 + (s - 1) * nNrLiniiTxtNou, 40, nNrLiniiTxtNou)
                e.Graphics.DrawString(NumeLinie(strCategTVA), TextFont9, pBrush, PDim, PrintPoz)
                strCategTVA += 1
                PDim = New RectangleF(fx1 + 222, fy1 + 205 + (s - 1) * nNrLiniiTxtNou, 80, nNrLiniiTxtNou)
                e.Graphics.DrawString(NumeLinie(strCategTVA), TextFont9, pBrush, PDim, PrintPoz)
                strCategTVA += 1
                PDim = New RectangleF(fx1 + 302, fy1 + 205 + (s - 1) * nNrLiniiTxtNou, 112, nNrLiniiTxtNou)
                ' Every amount cell follows one rule: with a rate in subitem 15 other than 1,
                ' bTextLeiSingular prints amount × rate; bTextLeiDublu prints the amount, the
                ' currency from subitem 14 and the LEI value in brackets; otherwise the plain
                ' amount is printed. With price 100 and rate 4.9 the LEI figure is 490. Values use
                ' the sZecimale format, and CDbl throws if the rate or the field is not numeric.
                If CDbl(lvInvoice.SelectedItems(0).SubItems(15).Text) <> 1 Then
                    If bTextLeiSingular Then
                        e.Graphics.DrawString((CDbl(NumeLinie(strCategTVA)) * CDbl(lvInvoice.SelectedItems(0).SubItems(15).Text)).ToString(sZecimale), TextFont9, pBrush, PDim, PrintPoz)
                    Else
                        If bTextLeiDublu Then
                            e.Graphics.DrawString(CDbl(NumeLinie(strCategTVA)).ToString(sZecimale) & " " & lvInvoice.SelectedItems(0).SubItems(14).Text & vbCrLf & "[" & (CDbl(NumeLinie(strCategTVA)) * CDbl(lvInvoice.SelectedItems(0).SubItems(15).Text)).ToString(sZecimale) & " LEI]", TextFont9, pBrush, PDim, PrintPoz)
                        Else
                            e.Graphics.DrawString(CDbl(NumeLinie(strCategTVA)).ToString(sZecimale), TextFont9, pBrush, PDim, PrintPoz)
                        End If
                    End If
                Else
                    e.Graphics.DrawString(CDbl(NumeLinie(strCategTVA)).ToString(sZecimale), TextFont9, pBrush, PDim, PrintPoz)
                End If
                ' Jumps past the value to the VAT rate at +5, which is drawn as text and never
                ' parsed.
                strCategTVA += 2
                PDim = New RectangleF(fx1 + 414, fy1 + 205 + (s - 1) * nNrLiniiTxtNou, 112, nNrLiniiTxtNou)
                e.Graphics.DrawString(NumeLinie(strCategTVA), TextFont9, pBrush, PDim, PrintPoz)
                ' Steps back to the line value at +4.
                strCategTVA -= 1
                PDim = New RectangleF(fx1 + 526, fy1 + 205 + (s - 1) * nNrLiniiTxtNou, 112, nNrLiniiTxtNou)
                If CDbl(lvInvoice.SelectedItems(0).SubItems(15).Text) <> 1 Then
                    If bTextLeiSingular Then
                        e.Graphics.DrawString((CDbl(NumeLinie(strCategTVA)) * CDbl(lvInvoice.SelectedItems(0).SubItems(15).Text)).ToString(sZecimale), TextFont9, pBrush, PDim, PrintPoz)
                    Else
                        If bTextLeiDublu Then
                            e.Graphics.DrawString(CDbl(NumeLinie(strCategTVA)).ToString(sZecimale) & " " & lvInvoice.SelectedItems(0).SubItems(14).Text & vbCrLf & "[" & (CDbl(NumeLinie(strCategTVA)) * CDbl(lvInvoice.SelectedItems(0).SubItems(15).Text)).ToString(sZecimale) & " LEI]", TextFont9, pBrush, PDim, PrintPoz)
                        Else
                            e.Graphics.DrawString(CDbl(NumeLinie(strCategTVA)).ToString(sZecimale), TextFont9, pBrush, PDim, PrintPoz)
                        End If
                    End If
                Else
                    e.Graphics.DrawString(CDbl(NumeLinie(strCategTVA)).ToString(sZecimale), TextFont9, pBrush, PDim, PrintPoz)
                End If
                ' The unconverted value is summed, whatever form was displayed.
                fTotalFaraTVA += CDbl(NumeLinie(strCategTVA))
                ' Moves forward to the VAT value at +6.
                strCategTVA += 2
                PDim = New RectangleF(fx1 + 638, fy1 + 205 + (s - 1) * nNrLiniiTxtNou, 112, nNrLiniiTxtNou)
                If CDbl(lvInvoice.SelectedItems(0).SubItems(15).Text) <> 1 Then
                    If bTextLeiSingular Then
                        e.Graphics.DrawString((CDbl(NumeLinie(strCategTVA)) * CDbl(lvInvoice.SelectedItems(0).SubItems(15).Text)).ToString(sZecimale), TextFont9, pBrush, PDim, PrintPoz)
                    Else
                        If bTextLeiDublu Then
                            e.Graphics.DrawString(CDbl(NumeLinie(strCategTVA)).ToString(sZecimale) & " " & lvInvoice.SelectedItems(0).SubItems(14).Text & vbCrLf & "[" & (CDbl(NumeLinie(strCategTVA)) * CDbl(lvInvoice.SelectedItems(0).SubItems(15).Text)).ToString(sZecimale) & " LEI]", TextFont9, pBrush, PDim, PrintPoz)
                        Else
                            e.Graphics.DrawString(CDbl(NumeLinie(strCategTVA)).ToString(sZecimale), TextFont9, pBrush, PDim, PrintPoz)
                        End If
                    End If
                Else
                    e.Graphics.DrawString(CDbl(NumeLinie(strCategTVA)).ToString(sZecimale), TextFont9, pBrush, PDim, PrintPoz)
                End If
                fTotalTVA += CDbl(NumeLinie(strCategTVA))
                ' Leaves the index at +7, the first field of the next product.
                strCategTVA += 1

                ' Optional separator drawn along the top edge of each row, so the first one
                ' coincides with the top of the body frame; nothing is drawn when the setting is
                ' empty.
                If CFG.GetSetting("bLinieDesp") <> "" Then
                    If CType(CFG.GetSetting("bLinieDesp"), Boolean) Then
                        e.Graphics.DrawLine(pPen, fx1, fy1 + 205 + (s - 1) * nNrLiniiTxtNou, fx1 + 750, fy1 + 205 + (s - 1) * nNrLiniiTxtNou)
                    End If
                End If

            Next s
            ' The amount due is the sum of both column totals; with no products all three totals
            ' stay 0.
            fTotalCuTVA = fTotalFaraTVA + fTotalTVA

            ' The loop left PrintPoz centred, so the note and footer captions are set back to left
            ' alignment.
            PrintPoz.Alignment = StringAlignment.Near
            If strPrint <> "" Then
                PDim = New RectangleF(fx1, fy1 + nNrItems - 25, 750, 25)
                e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
                e.Graphics.DrawString(strPrint, TextFont9, pBrush, PDim, PrintPoz)
            End If

            PDim = New RectangleF(fx1, fy1 + nNrItems, 140, 100)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            e.Graphics.DrawString("Semnătura şi ştampila furnizorului", TextFont9, pBrush, PDim, PrintPoz)
            ' Subitem 16 holds five pipe-separated fields about who drew up the invoice; the
            ' literal ||||, five empty fields, suppresses the block. With fewer than five fields,
            ' strFurnizor(4) throws IndexOutOfRangeException.
            If lvInvoice.SelectedItems(0).SubItems(16).Text <> "||||" Then
                PDim = New RectangleF(fx1, fy1 + nNrItems + 60, 100, 40)
                Dim strFurnizor() As String = Split(lvInvoice.SelectedItems(0).SubItems(16).Text, "|")
                e.Graphics.DrawString("Întocmit de:" & vbCrLf & strFurnizor(0) & vbCrLf & strFurnizor(1) & " seria " & strFurnizor(2) & " nr. " & strFurnizor(3) & " CNP: " & strFurnizor(4), TextFont8, pBrush, PDim, PrintPoz)
            End If
            PDim = New RectangleF(fx1 + 140, fy1 + nNrItems, 274, 100)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            ' Subitem 10 must split into at least eight pipe-separated fields for the expedition
            ' text, or the indexing throws IndexOutOfRangeException.
            Dim strExpeditionSupplier() As String = Split(lvInvoice.SelectedItems(0).SubItems(10).Text, "|")
            e.Graphics.DrawString("Date privind expediţia" & vbCrLf & _
                "Numele delegatului " & strExpeditionSupplier(0) & vbCrLf & _
                "B.I./C.I. seria " & strExpeditionSupplier(1) & " nr. " & strExpeditionSupplier(2) & vbCrLf & _
                "eliberat(ă) de " & strExpeditionSupplier(3) & vbCrLf & _
                "Mijlocul de transport " & strExpeditionSupplier(4) & " nr. " & strExpeditionSupplier(5) & vbCrLf & _
                "Expedierea s-a făcut în prezenţa noastră la" & vbCrLf & _
                "data de " & strExpeditionSupplier(6) & " ora " & strExpeditionSupplier(7), TextFont9, pBrush, PDim, PrintPoz)

            ' The totals row sits under the last three columns: the Total caption under the
            ' VAT-rate column, the net total under Valoarea and the VAT total under Valoarea
            ' T.V.A.
            PDim = New RectangleF(fx1 + 414, fy1 + nNrItems, 112, 50)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            e.Graphics.DrawString("Total", TextFont9, pBrush, PDim, PrintPoz)
            PDim = New RectangleF(fx1 + 414, fy1 + nNrItems + 50, 112, 50)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            e.Graphics.DrawString("Semnătura de primire", TextFont9, pBrush, PDim, PrintPoz)

            PrintPoz.Alignment = StringAlignment.Center
            PDim = New RectangleF(fx1 + 526, fy1 + nNrItems, 112, 50)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            ' The net total follows the same rate and flag rule as the row amounts.
            If CDbl(lvInvoice.SelectedItems(0).SubItems(15).Text) <> 1 Then
                If bTextLeiSingular Then
                    e.Graphics.DrawString((fTotalFaraTVA * CDbl(lvInvoice.SelectedItems(0).SubItems(15).Text)).ToString(sZecimale), TextFont9, pBrush, PDim, PrintPoz)
                Else
                    If bTextLeiDublu Then
                        e.Graphics.DrawString(fTotalFaraTVA.ToString(sZecimale) & " " & lvInvoice.SelectedItems(0).SubItems(14).Text & vbCrLf & "[" & (fTotalFaraTVA * CDbl(lvInvoice.SelectedItems(0).SubItems(15).Text)).ToString(sZecimale) & " LEI]", TextFont9, pBrush, PDim, PrintPoz)
                    Else
                        e.Graphics.DrawString(fTotalFaraTVA.ToString(sZecimale), TextFont9, pBrush, PDim, PrintPoz)
                    End If
                End If
            Else
                e.Graphics.DrawString(fTotalFaraTVA.ToString(sZecimale), TextFont9, pBrush, PDim, PrintPoz)
            End If

            PDim = New RectangleF(fx1 + 638, fy1 + nNrItems, 112, 50)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            If CDbl(lvInvoice.SelectedItems(0).SubItems(15).Text) <> 1 Then
                If bTextLeiSingular Then
                    e.Graphics.DrawString((fTotalTVA * CDbl(lvInvoice.SelectedItems(0).SubItems(15).Text)).ToString(sZecimale), TextFont9, pBrush, PDim, PrintPoz)
                Else
                    If bTextLeiDublu Then
                        e.Graphics.DrawString(fTotalTVA.ToString(sZecimale) & " " & lvInvoice.SelectedItems(0).SubItems(14).Text & vbCrLf & "[" & (fTotalTVA * CDbl(lvInvoice.SelectedItems(0).SubItems(15).Text)).ToString(sZecimale) & " LEI]", TextFont9, pBrush, PDim, PrintPoz)
                    Else
                        e.Graphics.DrawString(fTotalTVA.ToString(sZecimale), TextFont9, pBrush, PDim, PrintPoz)
                    End If
                End If
            Else
                e.Graphics.DrawString(fTotalTVA.ToString(sZecimale), TextFont9, pBrush, PDim, PrintPoz)
            End If

            ' The amount due spans both value columns (112 + 112 = 224) and uses the bold font
            ' with the fixed #,##0.00 format, so 1234.5 prints as 1,234.50 where the culture
            ' groups thousands with commas.
            PDim = New RectangleF(fx1 + 526, fy1 + nNrItems + 50, 224, 50)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            e.Graphics.DrawString("Total de plată (col. 6 + col. 7)", TextFont9, pBrush, PDim, PrintPoz)

            ' The amount is placed 68 below the footer top, in the lower part of the box whose
            ' caption sits at its top.
            PDim = New RectangleF(fx1 + 526, fy1 + nNrItems + 68, 224, 30)
            If CDbl(lvInvoice.SelectedItems(0).SubItems(15).Text) <> 1 Then
                If bTextLeiSingular Then
                    e.Graphics.DrawString((fTotalCuTVA * CDbl(lvInvoice.SelectedItems(0).SubItems(15).Text)).ToString("#,##0.00"), TextFont10B, pBrush, PDim, PrintPoz)
                Else
                    If bTextLeiDublu Then
                        e.Graphics.DrawString((fTotalCuTVA).ToString("#,##0.00") & " " & lvInvoice.SelectedItems(0).SubItems(14).Text & vbCrLf & "[" & (fTotalCuTVA * CDbl(lvInvoice.SelectedItems(0).SubItems(15).Text)).ToString("#,##0.00") & " LEI]", TextFont10B, pBrush, PDim, PrintPoz)
                    Else
                        e.Graphics.DrawString((fTotalCuTVA).ToString("#,##0.00"), TextFont10B, pBrush, PDim, PrintPoz)
                    End If
                End If
            Else
                e.Graphics.DrawString((fTotalCuTVA).ToString("#,##0.00"), TextFont10B, pBrush, PDim, PrintPoz)
            End If
            PrintPoz.Alignment = StringAlignment.Near
        Else
            ' Non-VAT layout: the same footer start of 345, but six columns 40, 362, 40, 84, 112
            ' and 112, which again add up to 750; the name column takes the width left by the two
            ' VAT columns.
            nNrItems = 345

            PDim = New RectangleF(fx1, fy1 + 170, 40, 25)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            e.Graphics.DrawString("Nr. crt.", TextFont9, pBrush, PDim, PrintPoz)
            PDim = New RectangleF(fx1 + 40, fy1 + 170, 362, 25)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            e.Graphics.DrawString("Denumirea produselor" & vbCrLf & "sau a serviciilor", TextFont9, pBrush, PDim, PrintPoz)
            PDim = New RectangleF(fx1 + 402, fy1 + 170, 40, 25)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            e.Graphics.DrawString("U.M.", TextFont9, pBrush, PDim, PrintPoz)
            PDim = New RectangleF(fx1 + 442, fy1 + 170, 84, 25)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            e.Graphics.DrawString("Cantitatea", TextFont9, pBrush, PDim, PrintPoz)
            PDim = New RectangleF(fx1 + 526, fy1 + 170, 112, 25)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            e.Graphics.DrawString("Preţ unitar", TextFont9, pBrush, PDim, PrintPoz)
            PDim = New RectangleF(fx1 + 638, fy1 + 170, 112, 25)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            e.Graphics.DrawString("Valoarea", TextFont9, pBrush, PDim, PrintPoz)

            PDim = New RectangleF(fx1, fy1 + 195, 40, 10)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            e.Graphics.DrawString("0", TextFont8, pBrush, PDim, PrintPoz)
            PDim = New RectangleF(fx1 + 40, fy1 + 195, 362, 10)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            e.Graphics.DrawString("1", TextFont8, pBrush, PDim, PrintPoz)
            PDim = New RectangleF(fx1 + 402, fy1 + 195, 40, 10)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            e.Graphics.DrawString("2", TextFont8, pBrush, PDim, PrintPoz)
            PDim = New RectangleF(fx1 + 442, fy1 + 195, 84, 10)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            e.Graphics.DrawString("3", TextFont8, pBrush, PDim, PrintPoz)
            PDim = New RectangleF(fx1 + 526, fy1 + 195, 112, 10)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            e.Graphics.DrawString("4", TextFont8, pBrush, PDim, PrintPoz)
            PDim = New RectangleF(fx1 + 638, fy1 + 195, 112, 10)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            ' Column 5 is the line value, labelled as quantity times unit price.
            e.Graphics.DrawString("5 (3x4)", TextFont8, pBrush, PDim, PrintPoz)

            Dim nNrLinii1a As Integer
            If strPrint <> "" Then
                nNrLinii1a = 115
            Else
                nNrLinii1a = 140
            End If

            PDim = New RectangleF(fx1, fy1 + 205, 40, nNrLinii1a)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            PDim = New RectangleF(fx1 + 40, fy1 + 205, 362, nNrLinii1a)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            PDim = New RectangleF(fx1 + 402, fy1 + 205, 40, nNrLinii1a)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            PDim = New RectangleF(fx1 + 442, fy1 + 205, 84, nNrLinii1a)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            PDim = New RectangleF(fx1 + 526, fy1 + 205, 112, nNrLinii1a)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            PDim = New RectangleF(fx1 + 638, fy1 + 205, 112, nNrLinii1a)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))

            ' Uses the same seven-field product records as the VAT layout, but prints only name,
            ' unit, quantity, price and value.
            Dim NumeLinie() As String = Split(lvInvoice.SelectedItems(0).SubItems(11).Text, "|")
            strProduse = 0
            strCategTVA = 0
            For x = 1 To Len(lvInvoice.SelectedItems(0).SubItems(11).Text)
                If Mid(lvInvoice.SelectedItems(0).SubItems(11).Text, x, 1) = "|" Then
                    strProduse += 1
                End If
            Next
            strProduse /= 7

            For s As Integer = 1 To strProduse
                PrintPoz = New StringFormat(StringFormatFlags.NoClip)
                PrintPoz.Alignment = StringAlignment.Center
                PDim = New RectangleF(fx1, fy1 + 205 + (s - 1) * nNrLiniiTxtNou, 40, nNrLiniiTxtNou)
                e.Graphics.DrawString(CType(s, String), TextFont9, pBrush, PDim, PrintPoz)
                PrintPoz = New StringFormat(StringFormatFlags.NoClip)
                PrintPoz.Alignment = StringAlignment.Near
                PDim = New RectangleF(fx1 + 40, fy1 + 205 + (s - 1) * nNrLiniiTxtNou, 362, nNrLiniiTxtNou)
                e.Graphics.DrawString(NumeLinie(strCategTVA), TextFont9, pBrush, PDim, PrintPoz)
                strCategTVA += 1
                PrintPoz = New StringFormat(StringFormatFlags.NoClip)
                PrintPoz.Alignment = StringAlignment.Center
                PDim = New RectangleF(fx1 + 402, fy1 + 205 + (s - 1) * nNrLiniiTxtNou, 40, nNrLiniiTxtNou)
                e.Graphics.DrawString(NumeLinie(strCategTVA), TextFont9, pBrush, PDim, PrintPoz)
                strCategTVA += 1
                PDim = New RectangleF(fx1 + 442, fy1 + 205 + (s - 1) * nNrLiniiTxtNou, 84, nNrLiniiTxtNou)
                e.Graphics.DrawString(NumeLinie(strCategTVA), TextFont9, pBrush, PDim, PrintPoz)
                strCategTVA += 1
                PDim = New RectangleF(fx1 + 526, fy1 + 205 + (s - 1) * nNrLiniiTxtNou, 112, nNrLiniiTxtNou)
                If CDbl(lvInvoice.SelectedItems(0).SubItems(15).Text) <> 1 Then
                    If bTextLeiSingular Then
                        e.Graphics.DrawString((CDbl(NumeLinie(strCategTVA)) * CDbl(lvInvoice.SelectedItems(0).SubItems(15).Text)).ToString(sZecimale), TextFont9, pBrush, PDim, PrintPoz)
                    Else
                        If bTextLeiDublu Then
                            e.Graphics.DrawString(CDbl(NumeLinie(strCategTVA)).ToString(sZecimale) & " " & lvInvoice.SelectedItems(0).SubItems(14).Text & vbCrLf & "[" & (CDbl(NumeLinie(strCategTVA)) * CDbl(lvInvoice.SelectedItems(0).SubItems(15).Text)).ToString(sZecimale) & " LEI]", TextFont9, pBrush, PDim, PrintPoz)
                        Else
                            e.Graphics.DrawString(CDbl(NumeLinie(strCategTVA)).ToString(sZecimale), TextFont9, pBrush, PDim, PrintPoz)
                        End If
                    End If
                Else
                    e.Graphics.DrawString(CDbl(NumeLinie(strCategTVA)).ToString(sZecimale), TextFont9, pBrush, PDim, PrintPoz)
                End If
                ' Moves to the line value at +4.
                strCategTVA += 1
                PDim = New RectangleF(fx1 + 638, fy1 + 205 + (s - 1) * nNrLiniiTxtNou, 112, nNrLiniiTxtNou)
                If CDbl(lvInvoice.SelectedItems(0).SubItems(15).Text) <> 1 Then
                    If bTextLeiSingular Then
                        e.Graphics.DrawString((CDbl(NumeLinie(strCategTVA)) * CDbl(lvInvoice.SelectedItems(0).SubItems(15).Text)).ToString(sZecimale), TextFont9, pBrush, PDim, PrintPoz)
                    Else
                        If bTextLeiDublu Then
                            e.Graphics.DrawString(CDbl(NumeLinie(strCategTVA)).ToString(sZecimale) & " " & lvInvoice.SelectedItems(0).SubItems(14).Text & vbCrLf & "[" & (CDbl(NumeLinie(strCategTVA)) * CDbl(lvInvoice.SelectedItems(0).SubItems(15).Text)).ToString(sZecimale) & " LEI]", TextFont9, pBrush, PDim, PrintPoz)
                        Else
                            e.Graphics.DrawString(CDbl(NumeLinie(strCategTVA)).ToString(sZecimale), TextFont9, pBrush, PDim, PrintPoz)
                        End If
                    End If
                Else
                    e.Graphics.DrawString(CDbl(NumeLinie(strCategTVA)).ToString(sZecimale), TextFont9, pBrush, PDim, PrintPoz)
                End If
                ' After the value at +4 the index skips the VAT fields at +5 and +6 and lands on
                ' +7, the next product, while the VAT total stays 0.
                fTotalFaraTVA += CDbl(NumeLinie(strCategTVA))
                strCategTVA += 1
                fTotalTVA += 0
                strCategTVA += 2

                If CFG.GetSetting("bLinieDesp") <> "" Then
                    If CType(CFG.GetSetting("bLinieDesp"), Boolean) Then
                        e.Graphics.DrawLine(pPen, fx1, fy1 + 205 + (s - 1) * nNrLiniiTxtNou, fx1 + 750, fy1 + 205 + (s - 1) * nNrLiniiTxtNou)
                    End If
                End If

            Next s
            fTotalCuTVA = fTotalFaraTVA + fTotalTVA

            PrintPoz.Alignment = StringAlignment.Near
            If strPrint <> "" Then
                PDim = New RectangleF(fx1, fy1 + nNrItems - 25, 750, 25)
                e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
                e.Graphics.DrawString(strPrint, TextFont9, pBrush, PDim, PrintPoz)
            End If

            PDim = New RectangleF(fx1, fy1 + nNrItems, 140, 100)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            e.Graphics.DrawString("Semnătura şi ştampila furnizorului", TextFont9, pBrush, PDim, PrintPoz)
            If lvInvoice.SelectedItems(0).SubItems(16).Text <> "||||" Then
                PDim = New RectangleF(fx1, fy1 + nNrItems + 60, 100, 40)
                Dim strFurnizor() As String = Split(lvInvoice.SelectedItems(0).SubItems(16).Text, "|")
                e.Graphics.DrawString("Întocmit de:" & vbCrLf & strFurnizor(0) & vbCrLf & strFurnizor(1) & " seria " & strFurnizor(2) & " nr. " & strFurnizor(3) & " CNP: " & strFurnizor(4), TextFont8, pBrush, PDim, PrintPoz)
            End If
            PDim = New RectangleF(fx1 + 140, fy1 + nNrItems, 274, 100)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            Dim strExpeditionSupplier() As String = Split(lvInvoice.SelectedItems(0).SubItems(10).Text, "|")
            e.Graphics.DrawString("Date privind expediţia" & vbCrLf & _
                "Numele delegatului " & strExpeditionSupplier(0) & vbCrLf & _
                "B.I./C.I. seria " & strExpeditionSupplier(1) & " nr. " & strExpeditionSupplier(2) & vbCrLf & _
                "eliberat(ă) de " & strExpeditionSupplier(3) & vbCrLf & _
                "Mijlocul de transport " & strExpeditionSupplier(4) & " nr. " & strExpeditionSupplier(5) & vbCrLf & _
                "Expedierea s-a făcut în prezenţa noastră la" & vbCrLf & _
                "data de " & strExpeditionSupplier(6) & " ora " & strExpeditionSupplier(7), TextFont9, pBrush, PDim, PrintPoz)

            ' With no VAT total box, the receipt signature box spans 224 wide and the full
            ' 100-high footer.
            PDim = New RectangleF(fx1 + 414, fy1 + nNrItems, 224, 100)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            e.Graphics.DrawString("Semnătura de primire", TextFont9, pBrush, PDim, PrintPoz)

            PrintPoz.Alignment = StringAlignment.Center
            ' The amount due takes only the last column, with the caption at the top and the bold
            ' amount 20 below it.
            PDim = New RectangleF(fx1 + 638, fy1 + nNrItems, 112, 100)
            e.Graphics.DrawRectangle(pPen, System.Drawing.Rectangle.Truncate(PDim))
            e.Graphics.DrawString("Total de plată", TextFont9, pBrush, PDim, PrintPoz)
            PDim = New RectangleF(fx1 + 638, fy1 + nNrItems + 20, 112, 48)
            If CDbl(lvInvoice.SelectedItems(0).SubItems(15).Text) <> 1 Then
                If bTextLeiSingular Then
                    e.Graphics.DrawString((fTotalCuTVA * CDbl(lvInvoice.SelectedItems(0).SubItems(15).Text)).ToString("#,##0.00"), TextFont10B, pBrush, PDim, PrintPoz)
                Else
                    If bTextLeiDublu Then
                        e.Graphics.DrawString((fTotalCuTVA).ToString("#,##0.00") & " " & lvInvoice.SelectedItems(0).SubItems(14).Text & vbCrLf & "[" & (fTotalCuTVA * CDbl(lvInvoice.SelectedItems(0).SubItems(15).Text)).ToString("#,##0.00") & " LEI]", TextFont10B, pBrush, PDim, PrintPoz)
                    Else
                        e.Graphics.DrawString((fTotalCuTVA).ToString("#,##0.00"), TextFont10B, pBrush, PDim, PrintPoz)
                    End If
                End If
            Else
                e.Graphics.DrawString((fTotalCuTVA).ToString("#,##0.00"), TextFont10B, pBrush, PDim, PrintPoz)
            End If
            PrintPoz.Alignment = StringAlignment.Near
        End If

        ' A right-aligned credit line sits just under the 100-high footer, at 345 + 100 below the
        ' origin, in both layouts.
        PrintPoz.Alignment = StringAlignment.Far
        PDim = New RectangleF(fx1 + 580, fy1 + nNrItems + 100, 170, 10)
        e.Graphics.DrawString("Tipărit cu invoiceXP", TextFont8, pBrush, PDim, PrintPoz)

        ' The brush, pen and fonts are created on every call, so they are released here before the
        ' page-count logic runs.
        pBrush.Dispose()
        pPen.Dispose()
        TextFont12B.Dispose()
        TextFont10B.Dispose()
        TextFont9.Dispose()
        TextFont8.Dispose()

        ' With pageTotal fixed at 1, pageCount becomes 1, which is not below 1, so HasMorePages is
        ' False and the counters return to 0; the next preview or Print() then sets pageTotal
        ' again on its first call.
        pageCount += 1
        If pageCount < pageTotal Then
            e.HasMorePages = True
        Else
            pageCount = 0
            pageTotal = 0
            NrRand = 1
            e.HasMorePages = False
        End If
    End Sub

End Class
