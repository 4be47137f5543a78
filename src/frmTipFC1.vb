' Previews and prints a two-page document for the invoice selected in a list view. Page one is the
' invoice, with supplier, buyer, item table and totals; page two is a receipt for the same
' invoice, with the amount written out in words. All data comes from the selected row of either
' the search form's list or the main form's list, plus supplier and layout settings read through
' AppSettings on every page. The toolbar buttons move a zero-based page index through the preview,
' set the zoom, open help or start printing, while PrintPage uses pageCount to decide which page
' to draw. pageCount, pageTotal and bStartPrinting carry state between BeginPrint, successive
' PrintPage calls and the print button, and PrintPage resets them after the last page so the next
' preview or print starts over.
Imports System.Drawing.Printing

Public Class frmTipFC1
    ''' <summary>
    ''' Zero-based index of the page PrintPage is about to draw: 0 draws the invoice and any other
    ''' value draws the receipt. PrintPage increments it after each page and sets it back to 0 after
    ''' the last one. BeginPrint moves it to the first page of the range chosen in the print dialog.
    ''' </summary>
    Private pageCount As Integer = 0
    ''' <summary>
    ''' Page count of the current render. 0 means not yet known. The first PrintPage call of a
    ''' render sets it to 2, and the last page resets it to 0, so each new render sets it again and
    ''' refreshes the page-count label.
    ''' </summary>
    Private pageTotal As Integer = 0
    ''' <summary>
    ''' Zero-based page shown in the preview control. The navigation buttons keep it in step with
    ''' PrintPreviewControl1.StartPage, and the status label shows it plus one.
    ''' </summary>
    Private DisplayPage As Integer = 0
    ''' <summary>
    ''' Copy of pageTotal that survives PrintPage resetting pageTotal. It bounds the preview
    ''' navigation and the print dialog's page range, and it stays 0 until PrintPage has run once.
    ''' </summary>
    Private nNrOfPages As Integer
    ''' <summary>
    ''' True from the moment the print button opens the dialog until the last printed page. While it
    ''' is set, BeginPrint and the end of PrintPage use the dialog's FromPage and ToPage instead of
    ''' pageTotal.
    ''' </summary>
    Private bStartPrinting As Boolean = False

    ''' <summary>
    ''' Disposes the form as it closes; this also runs when the close button calls Me.Close.
    ''' </summary>
    Private Sub frmTipFC1_FormClosing(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Me.Dispose()

    End Sub

    ''' <summary>
    ''' Opens the preview at 100% zoom on the first page, with the labels matching that state.
    ''' </summary>
    Private Sub frmTipFC1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        PrintPreviewControl1.Zoom = 1
        ToolStripStatusLabel3.Text = "Zoom: 100%"
        ToolStripStatusLabel1.Text = "Pagina curentă: 1"
        PrintDocument1.DocumentName = CStr(1)

    End Sub

    ''' <summary>
    ''' Gives each of the three status labels the same share of the form width, 205/640, so together
    ''' they take 615/640 of it. For example, a 960-wide form gives 960 × 205 / 640 = 307.5, which
    ''' CInt rounds to 308 for each label.
    ''' </summary>
    Private Sub frmTipFC1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        ToolStripStatusLabel1.Width = CInt(Me.Width * 205 / 640)
        ToolStripStatusLabel2.Width = CInt(Me.Width * 205 / 640)
        ToolStripStatusLabel3.Width = CInt(Me.Width * 205 / 640)

    End Sub

    ''' <summary>
    ''' Prints through the standard dialog, which offers only a page range (no selection, current
    ''' page or print to file). The range defaults to all pages, 1 to nNrOfPages. With the usual 2
    ''' pages the user can pick 1 to 1 for the invoice, 2 to 2 for the receipt, or 1 to 2 for both.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click

        PrintDialog1.PrinterSettings.Collate = False
        PrintDialog1.AllowPrintToFile = False
        PrintDialog1.AllowSelection = False
        PrintDialog1.AllowCurrentPage = False
        PrintDialog1.AllowSomePages = True
        PrintDialog1.Document = PrintDocument1

        ' nNrOfPages is taken from the last render, so the bounds match the pages the preview
        ' drew.
        PrintDocument1.PrinterSettings.MinimumPage = 1
        PrintDocument1.PrinterSettings.MaximumPage = nNrOfPages
        PrintDocument1.PrinterSettings.FromPage = 1
        PrintDocument1.PrinterSettings.ToPage = nNrOfPages

        ' Set before the dialog opens so that BeginPrint, which Print raises, starts at FromPage
        ' and PrintPage stops at ToPage. The last printed page clears it again.
        bStartPrinting = True

        If PrintDialog1.ShowDialog = DialogResult.OK Then

            ' Copies the dialog's settings, including the chosen FromPage and ToPage, back to the
            ' document. StandardPrintController sends the pages to the printer without the
            ' progress window that the default controller shows.
            PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
            PrintDocument1.PrintController = New Printing.StandardPrintController
            PrintDocument1.Print()

        End If

    End Sub

    ''' <summary>
    ''' Jumps the preview to the first page and resets the shared index to match.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click

        PrintPreviewControl1.StartPage = 0
        DisplayPage = 0
        ToolStripStatusLabel1.Text = "Pagina curentă: 1"

    End Sub

    ''' <summary>
    ''' Moves one page back. On the first page (index 0) it does nothing, so the index never goes
    ''' below 0.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click

        If DisplayPage <> 0 Then

            DisplayPage = DisplayPage - 1
            PrintPreviewControl1.StartPage = DisplayPage
            ToolStripStatusLabel1.Text = "Pagina curentă: " & (DisplayPage + 1)

        End If

    End Sub

    ''' <summary>
    ''' Moves one page forward while a later page exists, so with 2 pages the index stops at 1.
    ''' While nNrOfPages is still 0 the test 0 &lt; -1 fails and nothing moves.
    ''' </summary>
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click

        If DisplayPage < nNrOfPages - 1 Then

            DisplayPage = DisplayPage + 1
            PrintPreviewControl1.StartPage = DisplayPage
            ToolStripStatusLabel1.Text = "Pagina curentă: " & (DisplayPage + 1)

        End If

    End Sub

    ''' <summary>
    ''' Jumps to the last page, index nNrOfPages - 1, which is 1 for the usual 2 pages.
    ''' </summary>
    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click

        PrintPreviewControl1.StartPage = nNrOfPages - 1
        DisplayPage = nNrOfPages - 1
        ToolStripStatusLabel1.Text = "Pagina curentă: " & (DisplayPage + 1)

    End Sub

    ''' <summary>
    ''' Lets the preview control pick the zoom that fits the page into the control.
    ''' </summary>
    Private Sub LătimeaPaginiiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LătimeaPaginiiToolStripMenuItem.Click

        PrintPreviewControl1.AutoZoom = True
        ToolStripStatusLabel3.Text = "Zoom: Auto"

    End Sub

    ''' <summary>
    ''' Each fixed zoom item sets Zoom, which also turns AutoZoom off in the preview control, and
    ''' writes the matching percentage to the zoom label: 4 is 400%, 2 is 200%, 1 is 100%, 0.5 is
    ''' 50% and 0.25 is 25%.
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
    ''' Opens the help file or address held in HelpProvider1.HelpNamespace, owned by this form.
    ''' </summary>
    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click

        Help.ShowHelp(Me, HelpProvider1.HelpNamespace)

    End Sub

    ''' <summary>
    ''' Closes the form; the FormClosing handler then disposes it.
    ''' </summary>
    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Runs once at the start of each print or preview render. When printing, it sets the page
    ''' index to FromPage - 1, so a range of 2 to 2 starts at index 1 and only the receipt is drawn.
    ''' For preview renders pageCount keeps the value left by the last page, which is normally 0.
    ''' </summary>
    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, _
    ByVal e As System.Drawing.Printing.PrintEventArgs) _
    Handles PrintDocument1.BeginPrint

        If bStartPrinting = True Then
            pageCount = PrintDocument1.PrinterSettings.FromPage - 1
        End If

    End Sub

    ''' <summary>
    ''' Draws one page per call and tells the print system whether another follows. Index 0 draws
    ''' the invoice and any other index the receipt. Both pages read the first selected item of the
    ''' chosen list, so a list with nothing selected makes SelectedItems(0) throw. Fonts, brush and
    ''' pen are created on every call and disposed at the end, and settings are read again each
    ''' time, so a changed setting shows on the next render.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        Dim yLoc As Single = 35
        Dim xLoc As Single = 35

        Dim sTextPagina As String = ""

        ' Row counter of the item loops, also printed as the row number in the first column.
        Dim ctr As Integer
        Dim ctrXX As Integer = 1

        ' Top edge, measured from yLoc, of the signature and totals block. Both invoice layouts
        ' set it to 849, and the item frames and the mentions box are sized to end there.
        Dim nFooterTop As Integer

        ' Row height of the item table: 30 by default, or the nNrLiniiText setting times 15, so a
        ' setting of 2 gives 30 and 3 gives 45. The result must fit in a Byte. A setting of 17
        ' gives 255, while 18 gives 270 and the conversion throws an OverflowException.
        Dim nNrLiniiText As Byte
        ' Text of the mentions box: the due date line from column 3 followed by the text in column
        ' 13, either of which may be absent. An empty result means no mentions box is drawn.
        Dim sDataScad As String = ""

        Dim GPListView As ListView

        ' Chooses the list the selected invoice is read from: the search form's list when
        ' GeneralProc.bCautaTip is set, otherwise the main form's list. The column indices used
        ' below apply to either list.
        If GeneralProc.bCautaTip = True Then
            GPListView = frmFacCauta.ListView1
        Else
            GPListView = frmMain.ListView1
        End If

        ' GetSetting returns text. Throughout this method an empty string is taken as unset and
        ' replaced by the default written next to it.
        Dim AppS As New AppSettings(AppSettings.Config.PrivateFile)

        ' Four Arial faces: 18 bold for the document title, 11 bold for the amount to pay, 9
        ' regular for body text, and 8 regular for the column numbers and small footer text.
        Dim stringFont1 As System.Drawing.Font = _
            New System.Drawing.Font("Arial", _
            18, FontStyle.Bold, GraphicsUnit.Point)

        Dim stringFont1a As System.Drawing.Font = _
            New System.Drawing.Font("Arial", _
            11, FontStyle.Bold, GraphicsUnit.Point)

        Dim stringFont2 As System.Drawing.Font = _
            New System.Drawing.Font("Arial", _
            9, FontStyle.Regular, GraphicsUnit.Point)

        Dim stringFont3 As System.Drawing.Font = _
            New System.Drawing.Font("Arial", _
            8, FontStyle.Regular, GraphicsUnit.Point)

        If AppS.GetSetting("nNrLiniiText") = "" Then
            nNrLiniiText = 30
        Else
            nNrLiniiText = CType(Val(AppS.GetSetting("nNrLiniiText")) * 15, Byte)
        End If

        '--------------------------------------------------

        If pageTotal = 0 Then
            ' The document always has two pages, invoice and receipt. The count is set only while
            ' pageTotal is 0, which holds on the first page of each render because the last page
            ' resets it. nNrOfPages keeps the value for navigation and the print dialog.
            pageTotal = 2
            nNrOfPages = pageTotal
            ToolStripStatusLabel2.Text = "Număr de pagini: " & pageTotal
        End If

        Dim FDarkBrush As SolidBrush
        Dim VPen As Pen

        ' Text and line colours are stored as ARGB integers. CInt turns the stored text into the
        ' Int32 that Color.FromArgb expects, and an unset value falls back to black.
        If AppS.GetSetting("CuloareTextFac") = "" Then
            FDarkBrush = New SolidBrush(Color.Black)
        Else
            FDarkBrush = New SolidBrush(Color.FromArgb(CInt(AppS.GetSetting("CuloareTextFac"))))
        End If

        If AppS.GetSetting("CuloareLiniiFac") = "" Then
            VPen = New Pen(Color.Black)
        Else
            VPen = New Pen(Color.FromArgb(CInt(AppS.GetSetting("CuloareLiniiFac"))))
        End If

        ' When the exchange rate in column 16 is not 1, bTipDoarLEI prints every amount converted
        ' to lei. Both flags are stored as Boolean text and converted implicitly, and an unset
        ' flag means False.
        Dim bTipDoarLEI As Boolean

        If AppS.GetSetting("bTipDoarLEI") = "" Then
            bTipDoarLEI = False
        Else
            bTipDoarLEI = AppS.GetSetting("bTipDoarLEI")
        End If

        ' bTipEchivLEI prints a foreign-currency amount followed by its lei equivalent in
        ' brackets. bTipDoarLEI wins when both are set, because every branch tests it first.
        Dim bTipEchivLEI As Boolean

        If AppS.GetSetting("bTipEchivLEI") = "" Then
            bTipEchivLEI = False
        Else
            bTipEchivLEI = AppS.GetSetting("bTipEchivLEI")
        End If

        '--------------------------------------------------

        If pageCount = 0 Then

            ' Page index 0 is the invoice. The 750 × 220 header box at (35, 35) holds three parts:
            ' the supplier block on the left, 270 wide; the logo, title and number box in the
            ' middle, from x + 270 and 210 wide; and the buyer block on the right, from x + 480.
            Dim rect As New RectangleF(xLoc, yLoc, 750, 220)
            e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))

            Dim format1 As New StringFormat(StringFormatFlags.NoClip)
            Dim sText As String = ""

            format1.Alignment = StringAlignment.Near
            format1.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None

            ' The demo build prints the Denumire setting tagged DEMO; otherwise it prints the name
            ' held in GeneralProc.sDenumireFirma. Most lines below are added even when their
            ' setting is empty, so their labels always appear.
            If GeneralProc.bDemoVersion = True Then
                sText = "Furnizor: " & AppS.GetSetting("Denumire") & " DEMO"
            Else
                sText = "Furnizor: " & GeneralProc.sDenumireFirma
            End If

            sText = sText & vbNewLine & "Nr. Reg. Com.: " & AppS.GetSetting("NrRegCom")
            sText = sText & vbNewLine & "C.I.F.: " & AppS.GetSetting("CIF")
            sText = sText & vbNewLine & "Sediul: " & AppS.GetSetting("Sediul")
            sText = sText & vbNewLine & "Judeţul: " & AppS.GetSetting("Judetul")

            ' The first bank account is always printed, with its currency in brackets after IBAN
            ' when one is set. Accounts 2 and 3 follow only when their IBAN is set.
            If AppS.GetSetting("Valuta1") <> "" Then
                sText = sText & vbNewLine & "IBAN (" & AppS.GetSetting("Valuta1") & "): " & AppS.GetSetting("IBAN1")
            Else
                sText = sText & vbNewLine & "IBAN: " & AppS.GetSetting("IBAN1")
            End If

            sText = sText & vbNewLine & "Banca: " & AppS.GetSetting("Banca1")

            If AppS.GetSetting("IBAN2") <> "" Then
                If AppS.GetSetting("Valuta2") <> "" Then
                    sText = sText & vbNewLine & "IBAN (" & AppS.GetSetting("Valuta2") & "): " & AppS.GetSetting("IBAN2")
                Else
                    sText = sText & vbNewLine & "IBAN: " & AppS.GetSetting("IBAN2")
                End If
                sText = sText & vbNewLine & "Banca: " & AppS.GetSetting("Banca2")
            End If

            If AppS.GetSetting("IBAN3") <> "" Then
                If AppS.GetSetting("Valuta3") <> "" Then
                    sText = sText & vbNewLine & "IBAN (" & AppS.GetSetting("Valuta3") & "): " & AppS.GetSetting("IBAN3")
                Else
                    sText = sText & vbNewLine & "IBAN: " & AppS.GetSetting("IBAN3")
                End If
                sText = sText & vbNewLine & "Banca: " & AppS.GetSetting("Banca3")
            End If

            sText = sText & vbNewLine & "Capital social: " & AppS.GetSetting("CapitalSocial")

            If AppS.GetSetting("PunctDeLucru") <> "" Then
                sText = sText & vbNewLine & "Punct de lucru: " & AppS.GetSetting("PunctDeLucru")
            End If

            ' The free-text setting is appended with no label and may hold several lines. NoClip
            ' draws text that runs past the 220 height instead of cutting it off.
            sText = sText & vbNewLine & AppS.GetSetting("AlteInformatii")

            rect = New RectangleF(xLoc, yLoc, 270, 220)
            e.Graphics.DrawString(sText, stringFont2, FDarkBrush, rect, format1)

            ' The logo is read from logo.tmp in the program's folder into the picture box. The
            ' previous image is disposed first because every page loads the file again, and a
            ' Bitmap built from a file keeps that file open until it is disposed.
            If AppS.GetSetting("Logo") = "DA" Then

                Dim sLogoPath As String = IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) & "/logo.tmp"

                If IO.File.Exists(sLogoPath) = True Then
                    If PBLogo.Image IsNot Nothing Then PBLogo.Image.Dispose()
                    PBLogo.Image = New System.Drawing.Bitmap(sLogoPath)
                    rect = New RectangleF(xLoc + 270, yLoc + 5, 210, 80)
                    e.Graphics.DrawImage(PBLogo.Image, rect)
                End If

            End If

            ' The background image, fundal.tmp in the same folder, is drawn 435 × 130 across the
            ' item area. Its top is 359 below yLoc when column 17 (the receipt number) holds text,
            ' and 470 below it otherwise.
            If AppS.GetSetting("Fundal") = "DA" Then

                Dim sFundalPath As String = IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) & "/fundal.tmp"

                If IO.File.Exists(sFundalPath) = True Then
                    If PBFundal.Image IsNot Nothing Then PBFundal.Image.Dispose()
                    PBFundal.Image = New System.Drawing.Bitmap(sFundalPath)

                    If GPListView.SelectedItems(0).SubItems(17).Text <> "" Then
                        rect = New RectangleF(xLoc + 158, yLoc + 359, 435, 130)
                    Else
                        rect = New RectangleF(xLoc + 158, yLoc + 470, 435, 130)
                    End If

                    e.Graphics.DrawImage(PBFundal.Image, rect)
                End If

            End If

            ' DATe factura

            format1.Alignment = StringAlignment.Center

            ' The title box starts 90 below the top for demo and VAT-payer invoices and 110 below
            ' it for others, so the single word FACTURĂ sits lower. In every case it ends above
            ' the number box, which starts at 155.
            If GeneralProc.bDemoVersion = True Then
                rect = New RectangleF(xLoc + 270, yLoc + 90, 210, 55)
                e.Graphics.DrawString("FACTURĂ DEMO", stringFont1, FDarkBrush, rect, format1)
            Else
                If GeneralProc.bPlatitorTVA = True Then
                    rect = New RectangleF(xLoc + 270, yLoc + 90, 210, 55)
                    e.Graphics.DrawString("FACTURĂ FISCALĂ", stringFont1, FDarkBrush, rect, format1)
                Else
                    rect = New RectangleF(xLoc + 270, yLoc + 110, 210, 55)
                    e.Graphics.DrawString("FACTURĂ", stringFont1, FDarkBrush, rect, format1)
                End If
            End If

            format1.Alignment = StringAlignment.Near
            ' The box holds the series from column 1, the invoice number (the item's own text) and
            ' the date from column 2.
            rect = New RectangleF(xLoc + 270, yLoc + 155, 210, 45)
            e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))
            e.Graphics.DrawString("Seria: " & GPListView.SelectedItems(0).SubItems(1).Text & vbNewLine & "Nr. facturii: " & GPListView.SelectedItems(0).Text & vbNewLine & "Data (ziua, luna, anul): " & GPListView.SelectedItems(0).SubItems(2).Text, stringFont2, FDarkBrush, rect, format1)

            format1.Alignment = StringAlignment.Near
            ' Buyer block from columns 4 to 10: name, trade register number, tax or personal code,
            ' address, county, IBAN and bank. The demo build tags the name with DEMO.
            rect = New RectangleF(xLoc + 480, yLoc, 250, 200)

            If GeneralProc.bDemoVersion = True Then
                e.Graphics.DrawString("Cumpărător: " & GPListView.SelectedItems(0).SubItems(4).Text & " DEMO" & vbNewLine & "Nr. Reg. Com.: " & GPListView.SelectedItems(0).SubItems(5).Text & vbNewLine & "C.I.F./C.N.P.: " & GPListView.SelectedItems(0).SubItems(6).Text & vbNewLine & "Sediul: " & GPListView.SelectedItems(0).SubItems(7).Text & vbNewLine & "Judeţul: " & GPListView.SelectedItems(0).SubItems(8).Text & vbNewLine & "IBAN: " & GPListView.SelectedItems(0).SubItems(9).Text & vbNewLine & "Banca: " & GPListView.SelectedItems(0).SubItems(10).Text, stringFont2, FDarkBrush, rect, format1)
            Else
                e.Graphics.DrawString("Cumpărător: " & GPListView.SelectedItems(0).SubItems(4).Text & vbNewLine & "Nr. Reg. Com.: " & GPListView.SelectedItems(0).SubItems(5).Text & vbNewLine & "C.I.F./C.N.P.: " & GPListView.SelectedItems(0).SubItems(6).Text & vbNewLine & "Sediul: " & GPListView.SelectedItems(0).SubItems(7).Text & vbNewLine & "Judeţul: " & GPListView.SelectedItems(0).SubItems(8).Text & vbNewLine & "IBAN: " & GPListView.SelectedItems(0).SubItems(9).Text & vbNewLine & "Banca: " & GPListView.SelectedItems(0).SubItems(10).Text, stringFont2, FDarkBrush, rect, format1)
            End If

            ' When this flag is set, amounts are followed by the currency code from column 15. It
            ' applies only where neither lei mode has already chosen the format.
            Dim bAfiseazaMonedaPeFactura As Boolean

            If AppS.GetSetting("bAfiseazaMonedaPeFactura") = "" Then
                bAfiseazaMonedaPeFactura = False
            Else
                bAfiseazaMonedaPeFactura = AppS.GetSetting("bAfiseazaMonedaPeFactura")
            End If

            ' Currency line, right-aligned just under the header box. In lei-only mode it always
            ' reads LEI. Otherwise column 16 is compared with 1 as a number, its text converted
            ' under the current culture, and text that is not a number makes the comparison throw.
            ' A rate of 1 prints only the currency. Any other rate prints the currency and, in
            ' equivalent mode, the rate too, for example "Monedă: EUR (1 EUR = 4.9 LEI)".
            format1.Alignment = StringAlignment.Far
            rect = New RectangleF(xLoc + 510, yLoc + 200, 240, 20)

            If bTipDoarLEI = True Then
                e.Graphics.DrawString("Monedă: LEI", stringFont2, FDarkBrush, rect, format1)
            Else
                If GPListView.SelectedItems(0).SubItems(16).Text <> 1 Then
                    If bTipEchivLEI = True Then
                        e.Graphics.DrawString("Monedă: " & GPListView.SelectedItems(0).SubItems(15).Text & " (1 " & GPListView.SelectedItems(0).SubItems(15).Text & " = " & GPListView.SelectedItems(0).SubItems(16).Text & " LEI)", stringFont2, FDarkBrush, rect, format1)
                    Else
                        e.Graphics.DrawString("Monedă: " & GPListView.SelectedItems(0).SubItems(15).Text, stringFont2, FDarkBrush, rect, format1)
                    End If
                Else
                    e.Graphics.DrawString("Monedă: " & GPListView.SelectedItems(0).SubItems(15).Text, stringFont2, FDarkBrush, rect, format1)
                End If
            End If

            ' The due date line is used only when column 3 is set. The text of column 13 is then
            ' appended with no label, so when the due date is missing the mentions text stands
            ' alone.
            If GPListView.SelectedItems(0).SubItems(3).Text <> "" Then
                sDataScad = "Data scadentă: " & GPListView.SelectedItems(0).SubItems(3).Text & vbNewLine
            End If

            If GPListView.SelectedItems(0).SubItems(13).Text <> "" Then
                sDataScad &= GPListView.SelectedItems(0).SubItems(13).Text
            End If

            ' Running sums over the items: net value and VAT in the invoice currency, the same two
            ' in lei for rates other than 1, and the two amounts to pay. The lei sums stay 0 when
            ' the rate is 1, and only the branches for rates other than 1 print them.
            Dim nPretFaraTVA As Double = 0
            Dim nValTVA As Double = 0
            Dim nPretFaraTVARON As Double = 0
            Dim nValTVARON As Double = 0
            Dim nTotalFaraTVA As Double = 0
            Dim nTotalFaraTVARON As Double = 0

            format1.Alignment = StringAlignment.Center

            ' Column 12 holds all items. If the marker text "Neplătitor T.V.A." appears anywhere
            ' in it (case-insensitive), the six-column non-VAT layout is used; otherwise the
            ' seven-column VAT layout below is used.
            If InStr(1, GPListView.SelectedItems(0).SubItems(12).Text, "Neplătitor T.V.A.", CompareMethod.Text) = 0 Then

                'format cu TVA

                nFooterTop = 849

                ' Seven column headers at y + 220, 40 high, directly under the header box. The
                ' widths 40, 254, 40, 80, 112, 112 and 112 add up to the full 750, so each x
                ' offset is the sum of the widths before it, for example 40 + 254 = 294 for U.M.
                rect = New RectangleF(xLoc, yLoc + 220, 40, 40)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Nr. crt.", stringFont2, FDarkBrush, rect, format1)

                rect = New RectangleF(xLoc + 40, yLoc + 220, 254, 40)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Denumirea produselor" & vbNewLine & "sau a serviciilor", stringFont2, FDarkBrush, rect, format1)

                rect = New RectangleF(xLoc + 294, yLoc + 220, 40, 40)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("U.M.", stringFont2, FDarkBrush, rect, format1)

                rect = New RectangleF(xLoc + 334, yLoc + 220, 80, 40)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Cantitatea", stringFont2, FDarkBrush, rect, format1)

                rect = New RectangleF(xLoc + 414, yLoc + 220, 112, 40)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Preţ unitar" & vbNewLine & "(fără T.V.A.)", stringFont2, FDarkBrush, rect, format1)

                rect = New RectangleF(xLoc + 526, yLoc + 220, 112, 40)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Valoarea", stringFont2, FDarkBrush, rect, format1)

                rect = New RectangleF(xLoc + 638, yLoc + 220, 112, 40)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Valoarea T.V.A.", stringFont2, FDarkBrush, rect, format1)

                '0
                rect = New RectangleF(xLoc, yLoc + 260, 40, 16)
                ' A 16-high row of column numbers at y + 260, ending where the item frames start
                ' at y + 276. Column 5 is labelled as column 3 times column 4.
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("0", stringFont3, FDarkBrush, rect, format1)

                '1
                rect = New RectangleF(xLoc + 40, yLoc + 260, 254, 16)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("1", stringFont3, FDarkBrush, rect, format1)

                '2
                rect = New RectangleF(xLoc + 294, yLoc + 260, 40, 16)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("2", stringFont3, FDarkBrush, rect, format1)

                '3
                rect = New RectangleF(xLoc + 334, yLoc + 260, 80, 16)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("3", stringFont3, FDarkBrush, rect, format1)

                '4
                rect = New RectangleF(xLoc + 414, yLoc + 260, 112, 16)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("4", stringFont3, FDarkBrush, rect, format1)

                '5
                rect = New RectangleF(xLoc + 526, yLoc + 260, 112, 16)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("5 (3x4)", stringFont3, FDarkBrush, rect, format1)

                '6
                rect = New RectangleF(xLoc + 638, yLoc + 260, 112, 16)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("6", stringFont3, FDarkBrush, rect, format1)

                Dim nHFrame As Integer

                ' The column frames run from yLoc + 276 down to the box for the due date and
                ' mentions. 573 reaches nFooterTop (276 + 573 = 849). 528 and 483 leave room for a 45
                ' or 90 high box. These values must stay in step with nHMinus below.
                If sDataScad <> "" Then
                    If AppS.GetSetting("bSpatiuDblMent") <> "" Then
                        If AppS.GetSetting("bSpatiuDblMent") = True Then
                            nHFrame = 483
                        Else
                            nHFrame = 528
                        End If
                    Else
                        nHFrame = 528
                    End If
                Else
                    nHFrame = 573
                End If

                ' Empty column frames from y + 276 down. They are drawn before the rows so the
                ' item text sits inside them.
                rect = New RectangleF(xLoc, yLoc + 276, 40, nHFrame)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))

                rect = New RectangleF(xLoc + 40, yLoc + 276, 254, nHFrame)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))

                rect = New RectangleF(xLoc + 294, yLoc + 276, 40, nHFrame)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))

                rect = New RectangleF(xLoc + 334, yLoc + 276, 80, nHFrame)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))

                rect = New RectangleF(xLoc + 414, yLoc + 276, 112, nHFrame)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))

                rect = New RectangleF(xLoc + 526, yLoc + 276, 112, nHFrame)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))

                rect = New RectangleF(xLoc + 638, yLoc + 276, 112, nHFrame)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))

                ' Each item takes seven "|"-separated fields: name, unit, quantity, unit price,
                ' value, VAT rate text and VAT amount. Field k of item n is at index 7 × (n - 1) +
                ' k of sItemFields.
                Dim sItemFields() As String = Split(GPListView.SelectedItems(0).SubItems(12).Text, "|")
                Dim nRows As Integer = 0
                Dim nField As Integer = 0

                Dim i1 As Integer

                ' Counts the "|" characters to find the number of items. p / 7 is a Double that
                ' the implicit conversion rounds to the nearest Integer, so 14 and 13 separators
                ' (two items with or without a closing "|") both give 2.
                For i1 = 1 To Len(GPListView.SelectedItems(0).SubItems(12).Text)
                    If Mid(GPListView.SelectedItems(0).SubItems(12).Text, i1, 1) = "|" Then
                        nRows = nRows + 1
                    End If
                Next

                nRows = nRows / 7

                '************
                rect = New RectangleF(xLoc + 240, yLoc + 202, 270, 20)
                ' Prints the rate of the first item (field 5) as the invoice's rate, just under
                ' the header box; the other items' rates are not shown here.
                e.Graphics.DrawString("Cotă T.V.A.: " & sItemFields(5), stringFont2, FDarkBrush, rect, format1)
                '************

                For ctr = 1 To nRows
                    ' Row ctr starts at yLoc + 276 + (ctr - 1) × row height, so with the default
                    ' 30, row 3 starts at 35 + 276 + 60 = 371. A fresh StringFormat is made at
                    ' each alignment change and the old one disposed.
                    format1.Dispose()
                    format1 = New StringFormat(StringFormatFlags.NoClip)
                    format1.Alignment = StringAlignment.Center

                    rect = New RectangleF(xLoc, yLoc + 276 + (ctr - 1) * nNrLiniiText, 40, nNrLiniiText)
                    e.Graphics.DrawString(ctr, stringFont2, FDarkBrush, rect, format1)

                    format1.Dispose()
                    format1 = New StringFormat(StringFormatFlags.NoClip)
                    format1.Alignment = StringAlignment.Near

                    ' Name, unit and quantity are printed as stored, and nField moves on by one
                    ' after each.
                    rect = New RectangleF(xLoc + 40, yLoc + 276 + (ctr - 1) * nNrLiniiText, 254, nNrLiniiText)
                    e.Graphics.DrawString(sItemFields(nField), stringFont2, FDarkBrush, rect, format1)
                    nField = nField + 1

                    format1.Dispose()
                    format1 = New StringFormat(StringFormatFlags.NoClip)
                    format1.Alignment = StringAlignment.Center

                    rect = New RectangleF(xLoc + 294, yLoc + 276 + (ctr - 1) * nNrLiniiText, 40, nNrLiniiText)
                    e.Graphics.DrawString(sItemFields(nField), stringFont2, FDarkBrush, rect, format1)
                    nField = nField + 1

                    rect = New RectangleF(xLoc + 334, yLoc + 276 + (ctr - 1) * nNrLiniiText, 80, nNrLiniiText)
                    e.Graphics.DrawString(sItemFields(nField), stringFont2, FDarkBrush, rect, format1)
                    nField = nField + 1

                    ' Unit price (field 3) has four formats. With a rate other than 1, lei-only
                    ' mode prints price × rate (10 at 4.9 prints 49 in the sZecimale format).
                    ' Equivalent mode prints the price and currency with the lei value in brackets
                    ' beneath it. Otherwise the price prints with or without the currency code,
                    ' and with a rate of 1 only that last choice applies.
                    rect = New RectangleF(xLoc + 414, yLoc + 276 + (ctr - 1) * nNrLiniiText, 112, nNrLiniiText)

                    If GPListView.SelectedItems(0).SubItems(16).Text <> 1 Then
                        If bTipDoarLEI = True Then
                            e.Graphics.DrawString((CDbl(sItemFields(nField)) * CDbl(GPListView.SelectedItems(0).SubItems(16).Text)).ToString((GeneralProc.sZecimale)), stringFont2, FDarkBrush, rect, format1)
                        Else
                            If bTipEchivLEI = True Then
                                e.Graphics.DrawString((CDbl(sItemFields(nField)).ToString((GeneralProc.sZecimale))) & " " & GPListView.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & (CDbl(sItemFields(nField)) * CDbl(GPListView.SelectedItems(0).SubItems(16).Text)).ToString((GeneralProc.sZecimale)) & " LEI]", stringFont2, FDarkBrush, rect, format1)
                            Else
                                If bAfiseazaMonedaPeFactura = True Then
                                    e.Graphics.DrawString((CDbl(sItemFields(nField)).ToString((GeneralProc.sZecimale))) & " " & GPListView.SelectedItems(0).SubItems(15).Text, stringFont2, FDarkBrush, rect, format1)
                                Else
                                    e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString((GeneralProc.sZecimale)), stringFont2, FDarkBrush, rect, format1)
                                End If
                            End If
                        End If
                    Else
                        If bAfiseazaMonedaPeFactura = True Then
                            e.Graphics.DrawString((CDbl(sItemFields(nField)).ToString((GeneralProc.sZecimale))) & " " & GPListView.SelectedItems(0).SubItems(15).Text, stringFont2, FDarkBrush, rect, format1)
                        Else
                            e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString((GeneralProc.sZecimale)), stringFont2, FDarkBrush, rect, format1)
                        End If
                    End If

                    nField = nField + 1

                    ' The value (field 4) uses the same four formats as the unit price.
                    rect = New RectangleF(xLoc + 526, yLoc + 276 + (ctr - 1) * nNrLiniiText, 112, nNrLiniiText)

                    If GPListView.SelectedItems(0).SubItems(16).Text <> 1 Then
                        If bTipDoarLEI = True Then
                            e.Graphics.DrawString((CDbl(sItemFields(nField)) * CDbl(GPListView.SelectedItems(0).SubItems(16).Text)).ToString((GeneralProc.sZecimale)), stringFont2, FDarkBrush, rect, format1)
                        Else
                            If bTipEchivLEI = True Then
                                e.Graphics.DrawString((CDbl(sItemFields(nField)).ToString((GeneralProc.sZecimale))) & " " & GPListView.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & (CDbl(sItemFields(nField)) * CDbl(GPListView.SelectedItems(0).SubItems(16).Text)).ToString((GeneralProc.sZecimale)) & " LEI]", stringFont2, FDarkBrush, rect, format1)
                            Else
                                If bAfiseazaMonedaPeFactura = True Then
                                    e.Graphics.DrawString((CDbl(sItemFields(nField)).ToString((GeneralProc.sZecimale))) & " " & GPListView.SelectedItems(0).SubItems(15).Text, stringFont2, FDarkBrush, rect, format1)
                                Else
                                    e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString((GeneralProc.sZecimale)), stringFont2, FDarkBrush, rect, format1)
                                End If
                            End If
                        End If
                    Else
                        If bAfiseazaMonedaPeFactura = True Then
                            e.Graphics.DrawString((CDbl(sItemFields(nField)).ToString((GeneralProc.sZecimale))) & " " & GPListView.SelectedItems(0).SubItems(15).Text, stringFont2, FDarkBrush, rect, format1)
                        Else
                            e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString((GeneralProc.sZecimale)), stringFont2, FDarkBrush, rect, format1)
                        End If
                    End If

                    ' The lei net total adds each line's lei value after formatting it with
                    ' sZecimale and parsing it back, so it is the sum of the printed, rounded
                    ' lines. With a two-decimal format, 10.111 at a rate of 1.5 gives 15.1665,
                    ' which is printed and added as 15.17. The invoice-currency total adds the
                    ' stored value unrounded.
                    If GPListView.SelectedItems(0).SubItems(16).Text <> 1 Then
                        nPretFaraTVARON = nPretFaraTVARON + CDbl((CDbl(sItemFields(nField)) * CDbl(GPListView.SelectedItems(0).SubItems(16).Text)).ToString((GeneralProc.sZecimale)))
                    End If

                    nPretFaraTVA = nPretFaraTVA + CDbl(sItemFields(nField))
                    ' Skips the rate text (field 5), so nField points at the stored VAT amount
                    ' (field 6) for the VAT column.
                    nField = nField + 2

                    ' VAT column. For a rate other than 1, both lei modes compute the lei VAT from
                    ' the value and the rate text when the rate text is one of the listed
                    ' percentages, instead of converting field 6.
                    rect = New RectangleF(xLoc + 638, yLoc + 276 + (ctr - 1) * nNrLiniiText, 112, nNrLiniiText)

                    If GPListView.SelectedItems(0).SubItems(16).Text <> 1 Then
                        If bTipDoarLEI = True Then
                            ' Field 5 (nField - 1) holds the rate text and field 4 (nField - 2)
                            ' the value. The lei VAT is value × exchange rate × rate. For example,
                            ' 100 at 4.9 lei with "19%" gives 93.10. Any other rate text falls to
                            ' Case Else, which converts the stored VAT field instead.
                            Select Case sItemFields(nField - 1)
                                Case "20%"
                                    e.Graphics.DrawString((CDbl(sItemFields(nField - 2)) * CDbl(GPListView.SelectedItems(0).SubItems(16).Text) * 0.2).ToString((GeneralProc.sZecimale)), stringFont2, FDarkBrush, rect, format1)
                                    nValTVARON = nValTVARON + CDbl(sItemFields(nField - 2)) * CDbl(GPListView.SelectedItems(0).SubItems(16).Text) * 0.2
                                Case "24%"
                                    e.Graphics.DrawString((CDbl(sItemFields(nField - 2)) * CDbl(GPListView.SelectedItems(0).SubItems(16).Text) * 0.24).ToString((GeneralProc.sZecimale)), stringFont2, FDarkBrush, rect, format1)
                                    nValTVARON = nValTVARON + CDbl(sItemFields(nField - 2)) * CDbl(GPListView.SelectedItems(0).SubItems(16).Text) * 0.24
                                Case "19%"
                                    e.Graphics.DrawString((CDbl(sItemFields(nField - 2)) * CDbl(GPListView.SelectedItems(0).SubItems(16).Text) * 0.19).ToString((GeneralProc.sZecimale)), stringFont2, FDarkBrush, rect, format1)
                                    nValTVARON = nValTVARON + CDbl(sItemFields(nField - 2)) * CDbl(GPListView.SelectedItems(0).SubItems(16).Text) * 0.19
                                Case "9%"
                                    e.Graphics.DrawString((CDbl(sItemFields(nField - 2)) * CDbl(GPListView.SelectedItems(0).SubItems(16).Text) * 0.09).ToString((GeneralProc.sZecimale)), stringFont2, FDarkBrush, rect, format1)
                                    nValTVARON = nValTVARON + CDbl(sItemFields(nField - 2)) * CDbl(GPListView.SelectedItems(0).SubItems(16).Text) * 0.09
                                Case "5%"
                                    e.Graphics.DrawString((CDbl(sItemFields(nField - 2)) * CDbl(GPListView.SelectedItems(0).SubItems(16).Text) * 0.05).ToString((GeneralProc.sZecimale)), stringFont2, FDarkBrush, rect, format1)
                                    nValTVARON = nValTVARON + CDbl(sItemFields(nField - 2)) * CDbl(GPListView.SelectedItems(0).SubItems(16).Text) * 0.05
                                Case Else
                                    e.Graphics.DrawString((CDbl(sItemFields(nField)) * CDbl(GPListView.SelectedItems(0).SubItems(16).Text)).ToString((GeneralProc.sZecimale)), stringFont2, FDarkBrush, rect, format1)
                                    nValTVARON = nValTVARON + CDbl(sItemFields(nField)) * CDbl(GPListView.SelectedItems(0).SubItems(16).Text)
                            End Select
                        Else
                            ' Equivalent mode prints the stored VAT in the invoice currency and,
                            ' in brackets, the lei VAT recomputed from field 4, the exchange rate
                            ' and the percentage named by field 5. A value of 100 with stored VAT
                            ' 19 at 4.9 lei and "19%" prints 19, then [93.10 LEI]. Any other rate
                            ' text converts field 6 instead.
                            If bTipEchivLEI = True Then
                                Select Case sItemFields(nField - 1)
                                    Case "20%"
                                        e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString((GeneralProc.sZecimale)) & " " & GPListView.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & (CDbl(sItemFields(nField - 2)) * CDbl(GPListView.SelectedItems(0).SubItems(16).Text) * 0.2).ToString((GeneralProc.sZecimale)) & " LEI]", stringFont2, FDarkBrush, rect, format1)
                                        nValTVARON = nValTVARON + CDbl(sItemFields(nField - 2)) * CDbl(GPListView.SelectedItems(0).SubItems(16).Text) * 0.2
                                    Case "24%"
                                        e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString((GeneralProc.sZecimale)) & " " & GPListView.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & (CDbl(sItemFields(nField - 2)) * CDbl(GPListView.SelectedItems(0).SubItems(16).Text) * 0.24).ToString((GeneralProc.sZecimale)) & " LEI]", stringFont2, FDarkBrush, rect, format1)
                                        nValTVARON = nValTVARON + CDbl(sItemFields(nField - 2)) * CDbl(GPListView.SelectedItems(0).SubItems(16).Text) * 0.24
                                    Case "19%"
                                        e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString((GeneralProc.sZecimale)) & " " & GPListView.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & (CDbl(sItemFields(nField - 2)) * CDbl(GPListView.SelectedItems(0).SubItems(16).Text) * 0.19).ToString((GeneralProc.sZecimale)) & " LEI]", stringFont2, FDarkBrush, rect, format1)
                                        nValTVARON = nValTVARON + CDbl(sItemFields(nField - 2)) * CDbl(GPListView.SelectedItems(0).SubItems(16).Text) * 0.19
                                    Case "9%"
                                        e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString((GeneralProc.sZecimale)) & " " & GPListView.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & (CDbl(sItemFields(nField - 2)) * CDbl(GPListView.SelectedItems(0).SubItems(16).Text) * 0.09).ToString((GeneralProc.sZecimale)) & " LEI]", stringFont2, FDarkBrush, rect, format1)
                                        nValTVARON = nValTVARON + CDbl(sItemFields(nField - 2)) * CDbl(GPListView.SelectedItems(0).SubItems(16).Text) * 0.09
                                    Case "5%"
                                        e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString((GeneralProc.sZecimale)) & " " & GPListView.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & (CDbl(sItemFields(nField - 2)) * CDbl(GPListView.SelectedItems(0).SubItems(16).Text) * 0.05).ToString((GeneralProc.sZecimale)) & " LEI]", stringFont2, FDarkBrush, rect, format1)
                                        nValTVARON = nValTVARON + CDbl(sItemFields(nField - 2)) * CDbl(GPListView.SelectedItems(0).SubItems(16).Text) * 0.05
                                    Case Else
                                        e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString((GeneralProc.sZecimale)) & " " & GPListView.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & (CDbl(sItemFields(nField)) * CDbl(GPListView.SelectedItems(0).SubItems(16).Text)).ToString((GeneralProc.sZecimale)) & " LEI]", stringFont2, FDarkBrush, rect, format1)
                                        nValTVARON = nValTVARON + CDbl(sItemFields(nField)) * CDbl(GPListView.SelectedItems(0).SubItems(16).Text)
                                End Select
                            Else
                                If bAfiseazaMonedaPeFactura = True Then
                                    e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString((GeneralProc.sZecimale)) & " " & GPListView.SelectedItems(0).SubItems(15).Text, stringFont2, FDarkBrush, rect, format1)
                                Else
                                    e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString((GeneralProc.sZecimale)), stringFont2, FDarkBrush, rect, format1)
                                End If
                            End If
                        End If
                    Else
                        If bAfiseazaMonedaPeFactura = True Then
                            e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString((GeneralProc.sZecimale)) & " " & GPListView.SelectedItems(0).SubItems(15).Text, stringFont2, FDarkBrush, rect, format1)
                        Else
                            e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString((GeneralProc.sZecimale)), stringFont2, FDarkBrush, rect, format1)
                        End If
                    End If

                    ' The invoice-currency VAT total adds the stored field 6 for every item,
                    ' whatever the mode. nField then moves to the first field of the next item.
                    nValTVA = nValTVA + CDbl(sItemFields(nField))
                    nField = nField + 1

                    ' Optional separator across all 750 units at the top edge of each row. For the
                    ' first row it lies on the frames' top edge.
                    If AppS.GetSetting("bLinieDesp") <> "" Then
                        If AppS.GetSetting("bLinieDesp") = True Then
                            e.Graphics.DrawLine(VPen, xLoc, yLoc + 276 + (ctr - 1) * nNrLiniiText, xLoc + 750, yLoc + 276 + (ctr - 1) * nNrLiniiText)
                        End If
                    End If

                Next

                ' Amount to pay as net plus VAT, in the invoice currency and in lei. The lei net
                ' part is a sum of rounded lines, while the lei VAT part sums unrounded products;
                ' both are rounded only when printed.
                nTotalFaraTVA = nPretFaraTVA + nValTVA
                nTotalFaraTVARON = nPretFaraTVARON + nValTVARON

                format1.Alignment = StringAlignment.Near

                If sDataScad <> "" Then

                    Dim nHMinus As Integer = 45

                    If AppS.GetSetting("bSpatiuDblMent") <> "" Then
                        If AppS.GetSetting("bSpatiuDblMent") = True Then
                            nHMinus = 90
                        End If
                    End If

                    ' The mentions box ends exactly at nFooterTop, where the footer starts. Its height
                    ' of 45 or 90 matches the space taken off nHFrame above, so the two always
                    ' meet.
                    rect = New RectangleF(xLoc, yLoc + nFooterTop - nHMinus, 750, nHMinus)
                    e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))
                    e.Graphics.DrawString(sDataScad, stringFont2, FDarkBrush, rect, format1)
                End If

                ' Footer row: a 140 × 136 supplier signature box at nFooterTop, 849 below yLoc.
                rect = New RectangleF(xLoc, yLoc + nFooterTop, 140, 136)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Semnătura şi ştampila furnizorului", stringFont2, FDarkBrush, rect, format1)

                ' Intocmit DE
                If GPListView.SelectedItems(0).SubItems(20).Text <> "||||" Then
                    ' Column 20 holds five "|"-separated fields about who drew up the invoice, and
                    ' "||||" (all five empty) means there is none. The text fills the bottom 53 of
                    ' the signature box, since 83 + 53 = 136.
                    rect = New RectangleF(xLoc, yLoc + nFooterTop + 83, 140, 53)
                    Dim sInt() As String = Split(GPListView.SelectedItems(0).SubItems(20).Text, "|")
                    e.Graphics.DrawString("Întocmit de:" & vbNewLine & sInt(0) & vbNewLine & sInt(1) & " seria " & sInt(2) & " nr. " & sInt(3) & " CNP: " & sInt(4), stringFont3, FDarkBrush, rect, format1)
                End If

                ' Shipping box, 274 wide, filled from column 11's eight "|"-separated fields:
                ' delegate name, ID series and number, issuer, means of transport and its number,
                ' date and hour. Fewer than eight fields make the indexing throw.
                rect = New RectangleF(xLoc + 140, yLoc + nFooterTop, 274, 136)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))

                Dim sExped() As String
                sExped = Split(GPListView.SelectedItems(0).SubItems(11).Text, "|")

                e.Graphics.DrawString("Date privind expediţia" & vbNewLine & "Numele delegatului " & sExped(0) & vbNewLine & "B.I./C.I. seria " & sExped(1) & " nr. " & sExped(2) & vbNewLine & "eliberat(ă) de " & sExped(3) & vbNewLine & "Mijlocul de transport " & sExped(4) & " nr. " & sExped(5) & vbNewLine & "Expedierea s-a făcut în prezenţa noastră la" & vbNewLine & "data de " & sExped(6) & " ora " & sExped(7), stringFont2, FDarkBrush, rect, format1)

                ' Left of the totals: "Total" above "Semnătura de primire", each 112 × 68, under
                ' the unit price column.
                rect = New RectangleF(xLoc + 414, yLoc + nFooterTop, 112, 68)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Total", stringFont2, FDarkBrush, rect, format1)

                rect = New RectangleF(xLoc + 414, yLoc + nFooterTop + 68, 112, 68)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Semnătura de primire", stringFont2, FDarkBrush, rect, format1)

                format1.Alignment = StringAlignment.Center

                ' The net total goes under the value column and the VAT total under the VAT
                ' column, in the same modes as the rows but formatted "#,##0.00" rather than
                ' sZecimale.
                rect = New RectangleF(xLoc + 526, yLoc + nFooterTop, 112, 68)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))

                If GPListView.SelectedItems(0).SubItems(16).Text <> 1 Then
                    If bTipDoarLEI = True Then
                        e.Graphics.DrawString(nPretFaraTVARON.ToString("#,##0.00"), stringFont2, FDarkBrush, rect, format1)
                    Else
                        If bTipEchivLEI = True Then
                            e.Graphics.DrawString(nPretFaraTVA.ToString("#,##0.00") & " " & GPListView.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & nPretFaraTVARON.ToString("#,##0.00") & " LEI]", stringFont2, FDarkBrush, rect, format1)
                        Else
                            If bAfiseazaMonedaPeFactura = True Then
                                e.Graphics.DrawString(nPretFaraTVA.ToString("#,##0.00") & " " & GPListView.SelectedItems(0).SubItems(15).Text, stringFont2, FDarkBrush, rect, format1)
                            Else
                                e.Graphics.DrawString(nPretFaraTVA.ToString("#,##0.00"), stringFont2, FDarkBrush, rect, format1)
                            End If
                        End If
                    End If
                Else
                    If bAfiseazaMonedaPeFactura = True Then
                        e.Graphics.DrawString(nPretFaraTVA.ToString("#,##0.00") & " " & GPListView.SelectedItems(0).SubItems(15).Text, stringFont2, FDarkBrush, rect, format1)
                    Else
                        e.Graphics.DrawString(nPretFaraTVA.ToString("#,##0.00"), stringFont2, FDarkBrush, rect, format1)
                    End If
                End If

                rect = New RectangleF(xLoc + 638, yLoc + nFooterTop, 112, 68)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))

                If GPListView.SelectedItems(0).SubItems(16).Text <> 1 Then
                    If bTipDoarLEI = True Then
                        e.Graphics.DrawString(nValTVARON.ToString("#,##0.00"), stringFont2, FDarkBrush, rect, format1)
                    Else
                        If bTipEchivLEI = True Then
                            e.Graphics.DrawString(nValTVA.ToString("#,##0.00") & " " & GPListView.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & nValTVARON.ToString("#,##0.00") & " LEI]", stringFont2, FDarkBrush, rect, format1)
                        Else
                            If bAfiseazaMonedaPeFactura = True Then
                                e.Graphics.DrawString(nValTVA.ToString("#,##0.00") & " " & GPListView.SelectedItems(0).SubItems(15).Text, stringFont2, FDarkBrush, rect, format1)
                            Else
                                e.Graphics.DrawString(nValTVA.ToString("#,##0.00"), stringFont2, FDarkBrush, rect, format1)
                            End If
                        End If
                    End If
                Else
                    If bAfiseazaMonedaPeFactura = True Then
                        e.Graphics.DrawString(nValTVA.ToString("#,##0.00") & " " & GPListView.SelectedItems(0).SubItems(15).Text, stringFont2, FDarkBrush, rect, format1)
                    Else
                        e.Graphics.DrawString(nValTVA.ToString("#,##0.00"), stringFont2, FDarkBrush, rect, format1)
                    End If
                End If

                ' The amount-to-pay box spans columns 5 and 6 (224 wide) in the lower half. The
                ' amount is drawn in the 11-point bold font, 20 below its label.
                rect = New RectangleF(xLoc + 526, yLoc + nFooterTop + 68, 224, 68)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Total de plată (col. 5 + col. 6)", stringFont2, FDarkBrush, rect, format1)

                rect = New RectangleF(xLoc + 526, yLoc + nFooterTop + 88, 224, 48)

                If GPListView.SelectedItems(0).SubItems(16).Text <> 1 Then
                    If bTipDoarLEI = True Then
                        e.Graphics.DrawString((nTotalFaraTVARON).ToString("#,##0.00"), stringFont1a, FDarkBrush, rect, format1)
                    Else
                        If bTipEchivLEI = True Then
                            e.Graphics.DrawString(nTotalFaraTVA.ToString("#,##0.00") & " " & GPListView.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & (nTotalFaraTVARON).ToString("#,##0.00") & " LEI]", stringFont1a, FDarkBrush, rect, format1)
                        Else
                            If bAfiseazaMonedaPeFactura = True Then
                                e.Graphics.DrawString(nTotalFaraTVA.ToString("#,##0.00") & " " & GPListView.SelectedItems(0).SubItems(15).Text, stringFont1a, FDarkBrush, rect, format1)
                            Else
                                e.Graphics.DrawString(nTotalFaraTVA.ToString("#,##0.00"), stringFont1a, FDarkBrush, rect, format1)
                            End If
                        End If
                    End If
                Else
                    If bAfiseazaMonedaPeFactura = True Then
                        e.Graphics.DrawString(nTotalFaraTVA.ToString("#,##0.00") & " " & GPListView.SelectedItems(0).SubItems(15).Text, stringFont1a, FDarkBrush, rect, format1)
                    Else
                        e.Graphics.DrawString(nTotalFaraTVA.ToString("#,##0.00"), stringFont1a, FDarkBrush, rect, format1)
                    End If
                End If

                format1.Alignment = StringAlignment.Near

            Else

                ' Format neplatitori TVA

                nFooterTop = 849

                ' VAT-exempt layout: six columns with no VAT column. The name column widens to
                ' 362, so the widths 40, 362, 40, 84, 112 and 112 still add up to 750.
                rect = New RectangleF(xLoc, yLoc + 220, 40, 40)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Nr. crt.", stringFont2, FDarkBrush, rect, format1)

                rect = New RectangleF(xLoc + 40, yLoc + 220, 362, 40)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Denumirea produselor" & vbNewLine & "sau a serviciilor", stringFont2, FDarkBrush, rect, format1)

                rect = New RectangleF(xLoc + 402, yLoc + 220, 40, 40)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("U.M.", stringFont2, FDarkBrush, rect, format1)

                rect = New RectangleF(xLoc + 442, yLoc + 220, 84, 40)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Cantitatea", stringFont2, FDarkBrush, rect, format1)

                rect = New RectangleF(xLoc + 526, yLoc + 220, 112, 40)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Preţ unitar", stringFont2, FDarkBrush, rect, format1)

                rect = New RectangleF(xLoc + 638, yLoc + 220, 112, 40)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Valoarea", stringFont2, FDarkBrush, rect, format1)

                '0
                rect = New RectangleF(xLoc, yLoc + 260, 40, 16)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("0", stringFont3, FDarkBrush, rect, format1)

                '1
                rect = New RectangleF(xLoc + 40, yLoc + 260, 362, 16)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("1", stringFont3, FDarkBrush, rect, format1)

                '2
                rect = New RectangleF(xLoc + 402, yLoc + 260, 40, 16)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("2", stringFont3, FDarkBrush, rect, format1)

                '3
                rect = New RectangleF(xLoc + 442, yLoc + 260, 84, 16)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("3", stringFont3, FDarkBrush, rect, format1)

                '4
                rect = New RectangleF(xLoc + 526, yLoc + 260, 112, 16)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("4", stringFont3, FDarkBrush, rect, format1)

                '5
                rect = New RectangleF(xLoc + 638, yLoc + 260, 112, 16)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("5 (3x4)", stringFont3, FDarkBrush, rect, format1)

                ' Frame heights match the VAT layout, so the frames end at nFooterTop or at the
                ' top of the mentions box.
                Dim nHFrame As Integer

                If sDataScad <> "" Then
                    If AppS.GetSetting("bSpatiuDblMent") <> "" Then
                        If AppS.GetSetting("bSpatiuDblMent") = True Then
                            nHFrame = 483
                        Else
                            nHFrame = 528
                        End If
                    Else
                        nHFrame = 528
                    End If
                Else
                    nHFrame = 573
                End If

                rect = New RectangleF(xLoc, yLoc + 276, 40, nHFrame)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))

                rect = New RectangleF(xLoc + 40, yLoc + 276, 362, nHFrame)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))

                rect = New RectangleF(xLoc + 402, yLoc + 276, 40, nHFrame)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))

                rect = New RectangleF(xLoc + 442, yLoc + 276, 84, nHFrame)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))

                rect = New RectangleF(xLoc + 526, yLoc + 276, 112, nHFrame)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))

                rect = New RectangleF(xLoc + 638, yLoc + 276, 112, nHFrame)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))

                ' Items keep the same seven-field records. This layout reads fields 0 to 4 and
                ' skips the rate and VAT fields.
                Dim sItemFields() As String = Split(GPListView.SelectedItems(0).SubItems(12).Text, "|")
                Dim nRows As Integer = 0
                Dim nField As Integer = 0

                Dim i1 As Integer

                For i1 = 1 To Len(GPListView.SelectedItems(0).SubItems(12).Text)
                    If Mid(GPListView.SelectedItems(0).SubItems(12).Text, i1, 1) = "|" Then
                        nRows = nRows + 1
                    End If
                Next

                nRows = nRows / 7

                For ctr = 1 To nRows
                    format1.Dispose()
                    format1 = New StringFormat(StringFormatFlags.NoClip)
                    format1.Alignment = StringAlignment.Center

                    rect = New RectangleF(xLoc, yLoc + 276 + (ctr - 1) * nNrLiniiText, 40, nNrLiniiText)
                    e.Graphics.DrawString(ctr, stringFont2, FDarkBrush, rect, format1)

                    format1.Dispose()
                    format1 = New StringFormat(StringFormatFlags.NoClip)
                    format1.Alignment = StringAlignment.Near

                    rect = New RectangleF(xLoc + 40, yLoc + 276 + (ctr - 1) * nNrLiniiText, 362, nNrLiniiText)
                    e.Graphics.DrawString(sItemFields(nField), stringFont2, FDarkBrush, rect, format1)
                    nField = nField + 1

                    format1.Dispose()
                    format1 = New StringFormat(StringFormatFlags.NoClip)
                    format1.Alignment = StringAlignment.Center

                    rect = New RectangleF(xLoc + 402, yLoc + 276 + (ctr - 1) * nNrLiniiText, 40, nNrLiniiText)
                    e.Graphics.DrawString(sItemFields(nField), stringFont2, FDarkBrush, rect, format1)
                    nField = nField + 1

                    rect = New RectangleF(xLoc + 442, yLoc + 276 + (ctr - 1) * nNrLiniiText, 84, nNrLiniiText)
                    e.Graphics.DrawString(sItemFields(nField), stringFont2, FDarkBrush, rect, format1)
                    nField = nField + 1

                    ' The unit price sits at x + 526 in this layout, in the same four formats as
                    ' before.
                    rect = New RectangleF(xLoc + 526, yLoc + 276 + (ctr - 1) * nNrLiniiText, 112, nNrLiniiText)

                    If GPListView.SelectedItems(0).SubItems(16).Text <> 1 Then
                        If bTipDoarLEI = True Then
                            e.Graphics.DrawString((CDbl(sItemFields(nField)) * CDbl(GPListView.SelectedItems(0).SubItems(16).Text)).ToString((GeneralProc.sZecimale)), stringFont2, FDarkBrush, rect, format1)
                        Else
                            If bTipEchivLEI = True Then
                                e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString((GeneralProc.sZecimale)) & " " & GPListView.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & (CDbl(sItemFields(nField)) * CDbl(GPListView.SelectedItems(0).SubItems(16).Text)).ToString((GeneralProc.sZecimale)) & " LEI]", stringFont2, FDarkBrush, rect, format1)
                            Else
                                If bAfiseazaMonedaPeFactura = True Then
                                    e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString((GeneralProc.sZecimale)) & " " & GPListView.SelectedItems(0).SubItems(15).Text, stringFont2, FDarkBrush, rect, format1)
                                Else
                                    e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString((GeneralProc.sZecimale)), stringFont2, FDarkBrush, rect, format1)
                                End If
                            End If
                        End If
                    Else
                        If bAfiseazaMonedaPeFactura = True Then
                            e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString((GeneralProc.sZecimale)) & " " & GPListView.SelectedItems(0).SubItems(15).Text, stringFont2, FDarkBrush, rect, format1)
                        Else
                            e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString((GeneralProc.sZecimale)), stringFont2, FDarkBrush, rect, format1)
                        End If
                    End If

                    nField = nField + 1

                    ' The value column sits at x + 638, the last column here.
                    rect = New RectangleF(xLoc + 638, yLoc + 276 + (ctr - 1) * nNrLiniiText, 112, nNrLiniiText)

                    If GPListView.SelectedItems(0).SubItems(16).Text <> 1 Then
                        If bTipDoarLEI = True Then
                            e.Graphics.DrawString((CDbl(sItemFields(nField)) * CDbl(GPListView.SelectedItems(0).SubItems(16).Text)).ToString((GeneralProc.sZecimale)), stringFont2, FDarkBrush, rect, format1)
                        Else
                            If bTipEchivLEI = True Then
                                e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString((GeneralProc.sZecimale)) & " " & GPListView.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & (CDbl(sItemFields(nField)) * CDbl(GPListView.SelectedItems(0).SubItems(16).Text)).ToString((GeneralProc.sZecimale)) & " LEI]", stringFont2, FDarkBrush, rect, format1)
                            Else
                                If bAfiseazaMonedaPeFactura = True Then
                                    e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString((GeneralProc.sZecimale)) & " " & GPListView.SelectedItems(0).SubItems(15).Text, stringFont2, FDarkBrush, rect, format1)
                                Else
                                    e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString((GeneralProc.sZecimale)), stringFont2, FDarkBrush, rect, format1)
                                End If
                            End If
                        End If
                    Else
                        If bAfiseazaMonedaPeFactura = True Then
                            e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString((GeneralProc.sZecimale)) & " " & GPListView.SelectedItems(0).SubItems(15).Text, stringFont2, FDarkBrush, rect, format1)
                        Else
                            e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString((GeneralProc.sZecimale)), stringFont2, FDarkBrush, rect, format1)
                        End If
                    End If

                    ' Lei total of the rounded line values, as in the VAT layout. With no VAT it
                    ' is directly the lei amount to pay.
                    If GPListView.SelectedItems(0).SubItems(16).Text <> 1 Then
                        nTotalFaraTVARON = nTotalFaraTVARON + CDbl((CDbl(sItemFields(nField)) * CDbl(GPListView.SelectedItems(0).SubItems(16).Text)).ToString((GeneralProc.sZecimale)))
                    End If

                    ' After field 4 the index moves on 1 and then 2 more, reaching field 7, the
                    ' next item's name. nValTVA stays 0 in this layout.
                    nPretFaraTVA = nPretFaraTVA + CDbl(sItemFields(nField))
                    nField = nField + 1
                    nValTVA = nValTVA + 0
                    nField = nField + 2

                    If AppS.GetSetting("bLinieDesp") <> "" Then
                        If AppS.GetSetting("bLinieDesp") = True Then
                            e.Graphics.DrawLine(VPen, xLoc, yLoc + 276 + (ctr - 1) * nNrLiniiText, xLoc + 750, yLoc + 276 + (ctr - 1) * nNrLiniiText)
                        End If
                    End If
                Next

                nTotalFaraTVA = nPretFaraTVA + nValTVA

                format1.Alignment = StringAlignment.Near

                ' Mentions box, 45 or 90 high, ending at nFooterTop as in the VAT layout.
                If sDataScad <> "" Then
                    Dim nHMinus As Integer = 45

                    If AppS.GetSetting("bSpatiuDblMent") <> "" Then
                        If AppS.GetSetting("bSpatiuDblMent") = True Then
                            nHMinus = 90
                        End If
                    End If

                    rect = New RectangleF(xLoc, yLoc + nFooterTop - nHMinus, 750, nHMinus)
                    e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))
                    e.Graphics.DrawString(sDataScad, stringFont2, FDarkBrush, rect, format1)
                End If

                rect = New RectangleF(xLoc, yLoc + nFooterTop, 140, 136)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Semnătura şi ştampila furnizorului", stringFont2, FDarkBrush, rect, format1)

                ' Intocmit DE
                If GPListView.SelectedItems(0).SubItems(20).Text <> "||||" Then
                    rect = New RectangleF(xLoc, yLoc + nFooterTop + 83, 140, 53)
                    Dim sInt() As String = Split(GPListView.SelectedItems(0).SubItems(20).Text, "|")
                    e.Graphics.DrawString("Întocmit de:" & vbNewLine & sInt(0) & vbNewLine & sInt(1) & " seria " & sInt(2) & " nr. " & sInt(3) & " CNP: " & sInt(4), stringFont3, FDarkBrush, rect, format1)
                End If

                rect = New RectangleF(xLoc + 140, yLoc + nFooterTop, 274, 136)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))

                Dim sExped() As String
                sExped = Split(GPListView.SelectedItems(0).SubItems(11).Text, "|")
                e.Graphics.DrawString("Date privind expediţia" & vbNewLine & "Numele delegatului " & sExped(0) & vbNewLine & "B.I./C.I. seria " & sExped(1) & " nr. " & sExped(2) & vbNewLine & "eliberat(ă) de " & sExped(3) & vbNewLine & "Mijlocul de transport " & sExped(4) & " nr. " & sExped(5) & vbNewLine & "Expedierea s-a făcut în prezenţa noastră la" & vbNewLine & "data de " & sExped(6) & " ora " & sExped(7), stringFont2, FDarkBrush, rect, format1)

                ' The receipt signature takes one 224-wide, full-height box here; the VAT layout
                ' splits that space with the Total label.
                rect = New RectangleF(xLoc + 414, yLoc + nFooterTop, 224, 136)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Semnătura de primire", stringFont2, FDarkBrush, rect, format1)

                format1.Alignment = StringAlignment.Center

                ' The amount to pay sits under the value column; with no VAT it equals the net
                ' total.
                rect = New RectangleF(xLoc + 638, yLoc + nFooterTop, 112, 136)
                e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Total de plată", stringFont2, FDarkBrush, rect, format1)

                rect = New RectangleF(xLoc + 638, yLoc + nFooterTop + 20, 112, 48)

                If GPListView.SelectedItems(0).SubItems(16).Text <> 1 Then
                    If bTipDoarLEI = True Then
                        e.Graphics.DrawString((nTotalFaraTVARON).ToString("#,##0.00"), stringFont1a, FDarkBrush, rect, format1)
                    Else
                        If bTipEchivLEI = True Then
                            e.Graphics.DrawString(nTotalFaraTVA.ToString("#,##0.00") & " " & GPListView.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & (nTotalFaraTVARON).ToString("#,##0.00") & " LEI]", stringFont1a, FDarkBrush, rect, format1)
                        Else
                            If bAfiseazaMonedaPeFactura = True Then
                                e.Graphics.DrawString(nTotalFaraTVA.ToString("#,##0.00") & " " & GPListView.SelectedItems(0).SubItems(15).Text, stringFont1a, FDarkBrush, rect, format1)
                            Else
                                e.Graphics.DrawString(nTotalFaraTVA.ToString("#,##0.00"), stringFont1a, FDarkBrush, rect, format1)
                            End If
                        End If
                    End If
                Else
                    If bAfiseazaMonedaPeFactura = True Then
                        e.Graphics.DrawString(nTotalFaraTVA.ToString("#,##0.00") & " " & GPListView.SelectedItems(0).SubItems(15).Text, stringFont1a, FDarkBrush, rect, format1)
                    Else
                        e.Graphics.DrawString(nTotalFaraTVA.ToString("#,##0.00"), stringFont1a, FDarkBrush, rect, format1)
                    End If
                End If

            End If

            format1.Alignment = StringAlignment.Near

            ' Footer line right below the signature block, which is 136 high and starts at nFooterTop.
            rect = New RectangleF(xLoc + 526, yLoc + nFooterTop + 136, 224, 20)
            format1.Alignment = StringAlignment.Far
            e.Graphics.DrawString("Tipărit cu invoiceXP", stringFont3, FDarkBrush, rect, format1)
            ' format1 belongs to the invoice branch and is disposed before leaving it; the receipt
            ' branch makes and disposes its own.
            format1.Dispose()

        Else

            'incepe chitante

            ' Decoration
            '--------------------------------------------------
            ' Outline

            Dim rect As New RectangleF(xLoc, yLoc, 750, 220)

            ' Any page index other than 0 is the receipt. Its header box is 750 × 256, replacing
            ' the 750 × 220 rectangle set just above.
            Dim format1 As New StringFormat(StringFormatFlags.NoClip)
            Dim sText As String = ""

            format1.Alignment = StringAlignment.Near

            rect = New RectangleF(xLoc, yLoc, 750, 256)
            e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))

            ' Unlike the invoice, each supplier line is added only when its setting is set, and no
            ' bank data is printed. Every added line starts with a line break, so when Denumire is
            ' empty the text begins with a blank line.
            If AppS.GetSetting("Denumire") <> "" Then

                If GeneralProc.bDemoVersion = True Then
                    sText = "Furnizor: " & AppS.GetSetting("Denumire") & " DEMO"
                Else
                    sText = "Furnizor: " & GeneralProc.sDenumireFirma
                End If

            End If

            If AppS.GetSetting("NrRegCom") <> "" Then
                sText = sText & vbNewLine & "Nr. Reg. Com.: " & AppS.GetSetting("NrRegCom")
            End If

            If AppS.GetSetting("CIF") <> "" Then
                sText = sText & vbNewLine & "C.I.F.: " & AppS.GetSetting("CIF")
            End If

            If AppS.GetSetting("Sediul") <> "" Then
                sText = sText & vbNewLine & "Sediul: " & AppS.GetSetting("Sediul")
            End If

            If AppS.GetSetting("Judetul") <> "" Then
                sText = sText & vbNewLine & "Judeţul: " & AppS.GetSetting("Judetul")
            End If

            If AppS.GetSetting("CapitalSocial") <> "" Then
                sText = sText & vbNewLine & "Capital social: " & AppS.GetSetting("CapitalSocial")
            End If

            If AppS.GetSetting("AlteInformatii") <> "" Then
                sText = sText & vbNewLine & AppS.GetSetting("AlteInformatii")
            End If

            rect = New RectangleF(xLoc, yLoc, 270, 170)
            e.Graphics.DrawString(sText, stringFont2, FDarkBrush, rect, format1)

            ' DATe factura

            format1.Alignment = StringAlignment.Center

            ' The demo title box is 230 wide from x + 260 and the normal one 210 wide from x +
            ' 270, so both are centred on x + 375.
            If GeneralProc.bDemoVersion = True Then
                rect = New RectangleF(xLoc + 260, yLoc + 20, 230, 40)
                e.Graphics.DrawString("CHITANŢĂ DEMO", stringFont1, FDarkBrush, rect, format1)
            Else
                rect = New RectangleF(xLoc + 270, yLoc + 20, 210, 40)
                e.Graphics.DrawString("CHITANŢĂ", stringFont1, FDarkBrush, rect, format1)
            End If

            format1.Alignment = StringAlignment.Near
            ' Receipt series, number and date come from columns 18, 17 and 19.
            rect = New RectangleF(xLoc + 270, yLoc + 60, 210, 45)
            e.Graphics.DrawRectangle(VPen, Rectangle.Truncate(rect))
            e.Graphics.DrawString("Serie: " & GPListView.SelectedItems(0).SubItems(18).Text & vbNewLine & "Nr.: " & GPListView.SelectedItems(0).SubItems(17).Text & vbNewLine & "Data (ziua, luna, anul): " & GPListView.SelectedItems(0).SubItems(19).Text, stringFont2, FDarkBrush, rect, format1)

            Dim i As Integer

            Dim nTotal As Double = 0

            ' Sums the value (field 4) and VAT (field 6) of each seven-field item, with the same
            ' row count as the invoice. The four single steps of nField reach field 4, the next
            ' two reach field 6, and the last moves on to the next item.
            Dim sItemFields() As String = Split(GPListView.SelectedItems(0).SubItems(12).Text, "|")

            Dim nRows As Integer = 0
            Dim nField As Integer = 0
            Dim nTotalFaraTVA As Double = 0
            Dim nTotalTVA As Double = 0

            For i = 1 To Len(GPListView.SelectedItems(0).SubItems(12).Text)
                If Mid(GPListView.SelectedItems(0).SubItems(12).Text, i, 1) = "|" Then
                    nRows = nRows + 1
                End If
            Next

            nRows = nRows / 7

            For ctr = 1 To nRows
                nField = nField + 1
                nField = nField + 1
                nField = nField + 1
                nField = nField + 1

                nTotalFaraTVA = nTotalFaraTVA + CDbl(sItemFields(nField))

                nField = nField + 1
                nField = nField + 1

                nTotalTVA = nTotalTVA + CDbl(sItemFields(nField))

                nField = nField + 1
            Next

            nTotal = nTotalFaraTVA + nTotalTVA

            Dim nCheie As Integer = 1
            Dim sTextSuma As String
            Dim sNrLei As String
            Dim sZeci As String
            Dim sTotal As String
            Dim sMoneda As String
            Dim sLeiBani As String

            ' sTotal is the amount as printed, always formatted "#,##0.00" in the current culture.
            ' In lei-only mode with a rate other than 1 it is converted with the column 16 rate;
            ' otherwise it stays in the invoice currency. For example, 120 at 4.9 gives 588,
            ' printed as 588.00 or 588,00 depending on the culture.
            If GPListView.SelectedItems(0).SubItems(16).Text <> 1 Then
                If bTipDoarLEI = True Then
                    sTotal = (nTotal * GPListView.SelectedItems(0).SubItems(16).Text).ToString("#,##0.00")
                Else
                    sTotal = nTotal.ToString("#,##0.00")
                End If
            Else
                sTotal = nTotal.ToString("#,##0.00")
            End If

            Dim j1 As Integer

            ' nCheie ends at the position of the last "," in sTotal, or stays 1 when there is
            ' none. The formatted amount never starts with a comma, so 1 never marks a real comma.
            For j1 = 1 To Len(sTotal)
                If Mid(sTotal, j1, 1) = "," Then
                    nCheie = j1
                End If
            Next

            ' Lei-only mode names LEI with "bani". Otherwise the currency comes from column 15,
            ' with "bani" for LEI or RON and "cenţi" for any other code.
            If bTipDoarLEI = True Then
                sMoneda = "LEI"
                sLeiBani = "bani"
            Else
                sMoneda = GPListView.SelectedItems(0).SubItems(15).Text
                If sMoneda = "LEI" Or sMoneda = "RON" Then
                    sLeiBani = "bani"
                Else
                    sLeiBani = "cenţi"
                End If
            End If

            ' With no comma, the whole value goes to GetAllLitera. Otherwise sNrLei is the text up
            ' to and including the last comma, and sZeci is the text after it. Where the comma is
            ' the decimal separator, "25,50" gives nCheie 3, sNrLei "25," and sZeci "50", so both
            ' parts are written in words joined by "si". "25,00" gives sZeci 0, so the whole
            ' amount is written in words with no sub-unit part.
            If nCheie = 1 Then
                sTextSuma = Num2Words.GetAllLitera(CDbl(sTotal)) & " " & sMoneda
            Else
                sNrLei = Mid(sTotal, 1, nCheie)
                sZeci = Mid(sTotal, nCheie + 1, Len(sTotal) - nCheie)
                If (Val(sZeci)) = 0 Then
                    sTextSuma = Num2Words.GetAllLitera(CDbl(sTotal)) & " " & sMoneda
                Else
                    sTextSuma = Num2Words.GetAllLitera(CDbl(sNrLei)) & " " & sMoneda & " si " & Num2Words.GetAllLitera(CDbl(sZeci)) & " " & sLeiBani
                End If
            End If

            ' Receipt body: the payer from columns 4, 6, 5 and 7, the amount in digits and in
            ' words, and the series, number and date of the invoice it settles. The demo build
            ' tags the payer's name with DEMO.
            rect = New RectangleF(xLoc, yLoc + 170, 750, 60)

            If GeneralProc.bDemoVersion = True Then
                e.Graphics.DrawString("Am primit de la: " & GPListView.SelectedItems(0).SubItems(4).Text & " DEMO, CIF/CUI/CNP: " & GPListView.SelectedItems(0).SubItems(6).Text & ", Nr. ORC: " & GPListView.SelectedItems(0).SubItems(5).Text & vbNewLine & "Adresa: " & GPListView.SelectedItems(0).SubItems(7).Text & vbNewLine & "Suma de: " & sTotal & " adică " & sTextSuma & vbNewLine & "Reprezentând contravaloarea facturii seria " & GPListView.SelectedItems(0).SubItems(1).Text & " numărul " & GPListView.SelectedItems(0).Text & "/" & GPListView.SelectedItems(0).SubItems(2).Text, stringFont2, FDarkBrush, rect, format1)
            Else
                e.Graphics.DrawString("Am primit de la: " & GPListView.SelectedItems(0).SubItems(4).Text & ", CIF/CUI/CNP: " & GPListView.SelectedItems(0).SubItems(6).Text & ", Nr. ORC: " & GPListView.SelectedItems(0).SubItems(5).Text & vbNewLine & "Adresa: " & GPListView.SelectedItems(0).SubItems(7).Text & vbNewLine & "Suma de: " & sTotal & " adică " & sTextSuma & vbNewLine & "Reprezentând contravaloarea facturii seria " & GPListView.SelectedItems(0).SubItems(1).Text & " numărul " & GPListView.SelectedItems(0).Text & "/" & GPListView.SelectedItems(0).SubItems(2).Text, stringFont2, FDarkBrush, rect, format1)
            End If

            ' Cashier label at the bottom right of the 256-high box.
            rect = New RectangleF(xLoc + 560, yLoc + 230, 190, 20)
            e.Graphics.DrawString("Casier,", stringFont2, FDarkBrush, rect, format1)

            ' Uses the same logo file as the invoice, drawn at the top right of the receipt rather
            ' than in the middle column.
            If AppS.GetSetting("Logo") = "DA" Then

                Dim sLogoPath As String = IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) & "/logo.tmp"

                If IO.File.Exists(sLogoPath) = True Then
                    If PBLogo.Image IsNot Nothing Then PBLogo.Image.Dispose()
                    PBLogo.Image = New System.Drawing.Bitmap(sLogoPath)
                    rect = New RectangleF(xLoc + 530, yLoc + 10, 210, 80)
                    e.Graphics.DrawImage(PBLogo.Image, rect)
                End If

            End If

            format1.Dispose()

        End If

        ' Released on every page, since the next call creates them again.
        FDarkBrush.Dispose()
        VPen.Dispose()
        stringFont1.Dispose()
        stringFont1a.Dispose()
        stringFont2.Dispose()
        stringFont3.Dispose()

        ' Advances the page index, then decides whether another page follows.
        pageCount += 1

        If bStartPrinting Then

            ' Printing stops after ToPage. For a range of 1 to 2, index 0 becomes 1, which is
            ' below 2, so another page follows; index 1 then becomes 2 and printing stops. The
            ' stop resets the index, the page total and the print flag, so the next preview
            ' renders both pages from the invoice.
            If (pageCount < PrintDocument1.PrinterSettings.ToPage) Then
                e.HasMorePages = True
            Else
                pageCount = 0
                pageTotal = 0
                ctrXX = 1
                bStartPrinting = False
                e.HasMorePages = False
            End If

        Else

            ' Preview renders run through pageTotal pages, so 2 pages give indices 0 and 1. After
            ' the last page the index and the total go back to 0, and the next render sets
            ' pageTotal again on its first page.
            If (pageCount < pageTotal) Then
                e.HasMorePages = True
            Else
                pageCount = 0
                pageTotal = 0
                ctrXX = 1
                e.HasMorePages = False
            End If

        End If

    End Sub

End Class
