' Shows and prints an invoice for the row selected in a list view, and can add a receipt for that
' invoice on the same page. The PrintPage handler reads the invoice fields from the row's subitems
' and the supplier details and layout options from an AppSettings store. It then draws the boxes,
' labels and amounts with GDI+ at fixed coordinates. The toolbar and menu handlers only drive the
' preview control's zoom and start page and the print dialog; they share the page counters that
' PrintPage sets and then resets after each run. Amounts can be shown in the document currency,
' converted to lei with the row's exchange rate, or both, depending on two settings.
Imports System
Imports System.IO
Imports System.Reflection

Public Class frmTip
    ''' <summary>
    ''' Pages emitted so far in the current print or preview run. PrintPage increments it after
    ''' drawing a page, requests more pages while it stays below pageTotal, and then sets it back to
    ''' zero so the next run starts from the first page.
    ''' </summary>
    Dim pageCount As Integer = 0
    ''' <summary>
    ''' Page count of the current run, where zero means not set yet. The first PrintPage call of a
    ''' run sets it to 1, so a run produces a single page, and the end-of-page block clears it back
    ''' to zero.
    ''' </summary>
    Dim pageTotal As Integer = 0
    ''' <summary>
    ''' Zero-based index of the page shown in the preview. The navigation buttons keep it between 0
    ''' and nNrOfPages - 1 and copy it to StartPage, and the status label shows it plus one.
    ''' </summary>
    Dim DisplayPage As Integer = 0
    ''' <summary>
    ''' Number of pages that the navigation buttons may reach. It is assigned only in PrintPage,
    ''' which copies pageTotal into it when it first sets that to 1, so its value comes from the
    ''' last page render.
    ''' </summary>
    Dim nNrOfPages As Integer

    ''' <summary>
    ''' Disposing the base form here releases the form's resources while the close is in progress,
    ''' so a closed instance of this window is not reused.
    ''' </summary>
    Private Sub frmTip_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Starts the preview at actual size on the first page, so the zoom and page labels agree with
    ''' the control before any button is used.
    ''' </summary>
    Private Sub frmTip_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PrintPreviewControl1.Zoom = 1
        ToolStripStatusLabel3.Text = "Zoom: 100%"
        ToolStripStatusLabel1.Text = "Pagina curentă: " & 1
        ' The integer 1 is converted to the text "1" and becomes the name shown for the print job.
        PrintDocument1.DocumentName = 1
    End Sub

    ''' <summary>
    ''' Splits the status strip among its three labels, each taking 205/640 of the form width. For a
    ''' form 800 wide, each label gets 800 * 205 / 640 = 256.25, stored as 256, and the three
    ''' together use 615/640 of the width.
    ''' </summary>
    Private Sub frmTip_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ToolStripStatusLabel1.Width = Me.Width * 205 / 640
        ToolStripStatusLabel2.Width = Me.Width * 205 / 640
        ToolStripStatusLabel3.Width = Me.Width * 205 / 640
    End Sub

    ''' <summary>
    ''' Prints through the print dialog. The dialog is preset each time with two uncollated copies,
    ''' and with file output, selection and page ranges turned off, because PrintPage renders the
    ''' whole invoice as a single page.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        PrintDialog1.PrinterSettings.Copies = 2
        PrintDialog1.PrinterSettings.Collate = False
        PrintDialog1.AllowPrintToFile = False
        PrintDialog1.AllowSelection = False
        PrintDialog1.AllowSomePages = False
        ' Linking the document lets the dialog start from its printer settings. The chosen
        ' settings are copied back only on OK, so cancelling leaves the document unchanged.
        PrintDialog1.Document = PrintDocument1
        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
            ' StandardPrintController sends the pages to the printer without the status window
            ' that a PrintDocument shows by default; Print then raises PrintPage for each page.
            PrintDocument1.PrintController = New Printing.StandardPrintController
            PrintDocument1.Print()
        End If
    End Sub

    ''' <summary>
    ''' First-page button: sets both the preview's StartPage and DisplayPage to 0, so later previous
    ''' and next clicks count from the same place.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        PrintPreviewControl1.StartPage = 0
        DisplayPage = 0
        ToolStripStatusLabel1.Text = "Pagina curentă: " & 1
    End Sub

    ''' <summary>
    ''' Previous-page button: does nothing on page 0 and otherwise steps back one. For example,
    ''' index 2 becomes 1 and the label shows "Pagina curentă: 2".
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        If Not DisplayPage = 0 Then
            DisplayPage = DisplayPage - 1
            PrintPreviewControl1.StartPage = DisplayPage
            ' Arithmetic + binds tighter than &, so the zero-based index is incremented before it
            ' is joined to the label text.
            ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
        End If
    End Sub

    ''' <summary>
    ''' Next-page button: moves forward only while DisplayPage is below nNrOfPages - 1. With the
    ''' single page that PrintPage reports, nNrOfPages is 1, the test 0 &lt; 0 fails, and the click
    ''' changes nothing.
    ''' </summary>
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        If DisplayPage < nNrOfPages - 1 Then
            DisplayPage = DisplayPage + 1
            PrintPreviewControl1.StartPage = DisplayPage
            ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
        End If
    End Sub

    ''' <summary>
    ''' Last-page button: jumps straight to index nNrOfPages - 1, using the value PrintPage last
    ''' stored. With one page that index is 0.
    ''' </summary>
    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        PrintPreviewControl1.StartPage = nNrOfPages - 1
        DisplayPage = nNrOfPages - 1
        ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1

    End Sub

    ''' <summary>
    ''' Page-width item: AutoZoom lets the preview control choose a zoom that fits the page, so the
    ''' label shows "Auto" instead of a percentage. Choosing one of the fixed zooms below sets Zoom,
    ''' which turns AutoZoom off again.
    ''' </summary>
    Private Sub LătimeaPaginiiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LătimeaPaginiiToolStripMenuItem.Click
        PrintPreviewControl1.AutoZoom = True
        ToolStripStatusLabel3.Text = "Zoom: Auto"
    End Sub

    ''' <summary>
    ''' Fixed zoom items: Zoom is a scale factor where 1.0 is actual size, so 4 gives 400%, 0.5
    ''' gives 50% and 0.25 gives 25%. Each handler writes the matching percentage to the status
    ''' label.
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
    ''' Opens the help at the namespace configured on HelpProvider1, with this form as the parent
    ''' window.
    ''' </summary>
    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace)
    End Sub

    ''' <summary>
    ''' Close raises FormClosing, which disposes the form.
    ''' </summary>
    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Draws the complete invoice page for the selected list row. It picks the row's source list,
    ''' loads settings, fonts and colors, and draws the supplier, title and buyer header. It then
    ''' draws one of four body layouts, chosen by whether the products text holds the "Neplătitor
    ''' T.V.A." marker (no VAT columns) and whether a receipt number exists (a shorter body that
    ''' leaves room for the receipt). It ends with the footer credit line, the optional receipt and
    ''' the page-count bookkeeping. Coordinates are offsets from the fixed 35-unit margins.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Boxes are placed relative to these two margins. The header frame is 750 wide, so the
        ' drawing spans x = 35 to 785.
        Dim leftMargin As Single = 35
        Dim topMargin As Single = 35
        Dim sTextReplacement As String = ""
        Dim s As Integer
        Dim StrFrmt As StringFormat
        Dim CuloareLinii As Pen
        Dim CuloareText0 As SolidBrush

        'definiren parametrii
        Dim rctF As RectangleF
        Dim strFac As String = ""
        Dim Linii() As String

        'definiren pagina
        Dim nNr As Integer = 1                           'pagina curenta

        Dim lvwCurent As ListView

        ' The row comes from the search form's list when bCautaTip is set, otherwise from the main
        ' form's list. Every field below is read from SelectedItems(0), so a row must be selected
        ' before a render; with no selection, that index throws.
        If bCautaTip Then
            lvwCurent = frmFacCauta.ListView1
        Else
            lvwCurent = frmMain.ListView1
        End If

        'setarile din Options
        Dim oSettings As New AppSettings(AppSettings.Config.PrivateFile)

        'definiren fonturile
        Dim Font1 As Font
        Dim Font2 As Font
        Dim Font3 As Font
        Dim Font4 As Font

        'definiren lista de produse
        Dim cotaTVA As String
        ' Vertical offset, below topMargin, of the invoice footer row. It is 628 when a receipt is
        ' printed under the invoice and 849 when the invoice takes the whole page, and it is later
        ' reused as 796 for the receipt block.
        Dim nEch4 As Integer
        ' Height of one product row. A Byte holds 0 to 255, so a stored line count above 17 gives
        ' more than 255 (18 * 15 = 270), and the assignment throws an overflow.
        Dim nTextSpaceAdd As Byte

        'citesc fonturile
        Font1 = New Font("Arial", 18, FontStyle.Bold, GraphicsUnit.Point)
        ' Arial sizes in points: 18 bold for the titles, 11 bold for the amount due, 9 regular for
        ' body text, and 8 regular for the column numbers, the preparer block and the credit line.
        Font2 = New Font("Arial", 11, FontStyle.Bold, GraphicsUnit.Point)
        Font3 = New Font("Arial", 9, FontStyle.Regular, GraphicsUnit.Point)
        Font4 = New Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Point)

        ' Settings are read as strings, and an empty one means the setting was never stored. Rows
        ' take 15 units per text line: with no setting they are 30 tall (two lines), and a stored
        ' "3" gives 45. Val reads only the leading digits, so non-numeric text gives rows of zero
        ' height.
        If oSettings.GetSetting("nNrLiniiText") = "" Then
            nTextSpaceAdd = 30
        Else
            nTextSpaceAdd = Val(oSettings.GetSetting("nNrLiniiText")) * 15
        End If

        ' The first call of a run fixes the run at one page and publishes that count to the
        ' navigation buttons and the page-count label. pageTotal stays non-zero until the end of
        ' this handler clears it.
        If pageTotal = 0 Then
            pageTotal = 1
            nNrOfPages = pageTotal
            ToolStripStatusLabel2.Text = "Număr de pagini: " & pageTotal
        End If

        'facem setarile pentru liniile de hotar (culoare, grosime)
        If oSettings.GetSetting("CuloareTextFac") = "" Then
            ' Text and line colors come from settings as integer ARGB text, which is converted
            ' implicitly before Color.FromArgb receives it; an empty setting falls back to black.
            ' The brush and the pen are disposed at the end of the handler.
            CuloareText0 = New SolidBrush(Color.Black)
        Else
            CuloareText0 = New SolidBrush(Color.FromArgb(oSettings.GetSetting("CuloareTextFac")))
        End If
        If oSettings.GetSetting("CuloareLiniiFac") = "" Then
            CuloareLinii = New Pen(Color.Black)
        Else
            CuloareLinii = New Pen(Color.FromArgb(oSettings.GetSetting("CuloareLiniiFac")))
        End If

        'tiparesc chenarul principal
        rctF = New RectangleF(leftMargin, topMargin, 750, 220)
        ' Outer frame of the header, 750 wide and 220 tall. It spans the supplier block (x 0 to
        ' 270), the logo, title and number column (270 to 480), and the buyer block (480 to 730).
        e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))

        'afisez datele furnizorului
        StrFrmt = New StringFormat(StringFormatFlags.NoClip)
        ' NoClip lets text run past its layout rectangle instead of being cut off.
        ' HotkeyPrefix.None prints "&" characters as they are, instead of treating them as
        ' mnemonic markers. The header reuses this one format object and only switches its
        ' Alignment.
        strFac = ""
        StrFrmt.Alignment = StringAlignment.Near
        StrFrmt.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        ' The demo build prints the stored company name with a " DEMO" suffix, while the full
        ' build uses sDenumireFirma instead of the setting.
        If bDemoVersion Then
            strFac = "Furnizor: " + oSettings.GetSetting("Denumire") + " DEMO"
        Else
            strFac = "Furnizor: " + sDenumireFirma
        End If
        strFac = strFac + vbCrLf + "Nr. Reg. Com.: " + oSettings.GetSetting("NrRegCom")
        strFac = strFac + vbCrLf + "C.I.F.: " + oSettings.GetSetting("CIF")
        strFac = strFac + vbCrLf + "Sediul: " + oSettings.GetSetting("Sediul")
        strFac = strFac + vbCrLf + "Judeţul: " + oSettings.GetSetting("Judetul")
        ' The first bank account is printed unconditionally. Its IBAN label shows a currency in
        ' brackets only when Valuta1 is set; for example, "EUR" gives "IBAN (EUR): " followed by
        ' IBAN1.
        If Not oSettings.GetSetting("Valuta1") = "" Then
            strFac = strFac + vbCrLf + "IBAN (" & oSettings.GetSetting("Valuta1") & "): " + oSettings.GetSetting("IBAN1")
        Else
            strFac = strFac + vbCrLf + "IBAN: " + oSettings.GetSetting("IBAN1")
        End If
        strFac = strFac + vbCrLf + "Banca: " + oSettings.GetSetting("Banca1")
        ' The second and third accounts are printed only when their IBAN is not empty, each with
        ' the same optional currency label and its own bank line.
        If Not oSettings.GetSetting("IBAN2") = "" Then
            If Not oSettings.GetSetting("Valuta2") = "" Then
                strFac = strFac + vbCrLf + "IBAN (" & oSettings.GetSetting("Valuta2") & "): " + oSettings.GetSetting("IBAN2")
            Else
                strFac = strFac + vbCrLf + "IBAN: " + oSettings.GetSetting("IBAN2")
            End If
            strFac = strFac + vbCrLf + "Banca: " + oSettings.GetSetting("Banca2")
        End If
        If Not oSettings.GetSetting("IBAN3") = "" Then
            If Not oSettings.GetSetting("Valuta3") = "" Then
                strFac = strFac + vbCrLf + "IBAN (" & oSettings.GetSetting("Valuta3") & "): " + oSettings.GetSetting("IBAN3")
            Else
                strFac = strFac + vbCrLf + "IBAN: " + oSettings.GetSetting("IBAN3")
            End If
            strFac = strFac + vbCrLf + "Banca: " + oSettings.GetSetting("Banca3")
        End If
        strFac = strFac + vbCrLf + "Capital social: " + oSettings.GetSetting("CapitalSocial")
        If Not oSettings.GetSetting("PunctDeLucru") = "" Then
            strFac = strFac + vbCrLf + "Punct de lucru: " + oSettings.GetSetting("PunctDeLucru")
        End If
        ' AlteInformatii is appended even when empty, which then adds a blank final line. Because
        ' NoClip is set, long supplier text can run below the 220-tall rectangle.
        strFac = strFac + vbCrLf + oSettings.GetSetting("AlteInformatii")
        rctF = New RectangleF(leftMargin, topMargin, 270, 220)
        e.Graphics.DrawString(strFac, Font3, CuloareText0, rctF, StrFrmt)

        ' The logo is drawn only when the setting is exactly "DA" and logo.tmp exists in the
        ' folder of the executing assembly. It is scaled into a 210 x 80 box above the title.
        If oSettings.GetSetting("Logo") = "DA" Then
            Dim sLogoPath As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location) & "/logo.tmp"
            If File.Exists(sLogoPath) Then
                ' Every preview refresh or print calls this handler again. Disposing the previous
                ' image first keeps repeated renders from accumulating undisposed bitmaps.
                If PBLogo.Image IsNot Nothing Then PBLogo.Image.Dispose()
                PBLogo.Image = New Bitmap(sLogoPath)
                rctF = New RectangleF(leftMargin + 270, topMargin + 5, 210, 80)
                e.Graphics.DrawImage(PBLogo.Image, rctF)
            End If
        End If

        Dim sBackPath As String
        ' Optional background image from fundal.tmp, scaled to 435 x 130 over the product area. It
        ' is drawn before the table, so the table lines and text paint over it.
        If oSettings.GetSetting("Fundal") = "DA" Then
            sBackPath = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location) & "/fundal.tmp"
            If File.Exists(sBackPath) Then
                If PBFundal.Image IsNot Nothing Then PBFundal.Image.Dispose()
                PBFundal.Image = New Bitmap(sBackPath)
                ' With a receipt, the image sits at y 359, inside the shorter table body (276 to
                ' 628). Without one, it sits lower at 470, in the taller body that runs to 849.
                If Not lvwCurent.SelectedItems(0).SubItems(17).Text = "" Then
                    rctF = New RectangleF(leftMargin + 158, topMargin + 359, 435, 130)
                Else
                    rctF = New RectangleF(leftMargin + 158, topMargin + 470, 435, 130)
                End If
                e.Graphics.DrawImage(PBFundal.Image, rctF)
            End If
        End If

        'afisez titlul facturii / chitantei
        StrFrmt.Alignment = StringAlignment.Center
        ' Title: the demo build prints a demo title. Otherwise bPlatitorTVA selects the
        ' fiscal-invoice title, and the plain title is placed 20 units lower in the same 210-wide
        ' column.
        If bDemoVersion = True Then
            rctF = New RectangleF(leftMargin + 270, topMargin + 90, 210, 55)
            e.Graphics.DrawString("FACTURĂ DEMO", Font1, CuloareText0, rctF, StrFrmt)
        Else
            If bPlatitorTVA Then
                rctF = New RectangleF(leftMargin + 270, topMargin + 90, 210, 55)
                e.Graphics.DrawString("FACTURĂ FISCALĂ", Font1, CuloareText0, rctF, StrFrmt)
            Else
                rctF = New RectangleF(leftMargin + 270, topMargin + 110, 210, 55)
                e.Graphics.DrawString("FACTURĂ", Font1, CuloareText0, rctF, StrFrmt)
            End If
        End If
        StrFrmt.Alignment = StringAlignment.Near

        ' Boxed invoice identification under the title: the series comes from SubItems(1), the
        ' number from the row's own Text, and the date from SubItems(2).
        rctF = New RectangleF(leftMargin + 270, topMargin + 155, 210, 45)
        e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
        e.Graphics.DrawString("Seria: " + lvwCurent.SelectedItems(0).SubItems(1).Text + vbCrLf + "Nr. facturii: " + lvwCurent.SelectedItems(0).Text + vbCrLf + "Data (ziua, luna, anul): " + lvwCurent.SelectedItems(0).SubItems(2).Text, Font3, CuloareText0, rctF, StrFrmt)

        'afisez datele cumparatorului
        StrFrmt.Alignment = StringAlignment.Near
        ' The buyer block reads SubItems(4) to SubItems(10) in the order of its labels: name,
        ' register number, tax or personal code, address, county, IBAN and bank. The demo build
        ' only adds " DEMO" after the name.
        rctF = New RectangleF(leftMargin + 480, topMargin, 250, 200)
        If bDemoVersion Then
            e.Graphics.DrawString("Cumpărător: " + lvwCurent.SelectedItems(0).SubItems(4).Text + " DEMO" + vbCrLf + _
                                "Nr. Reg. Com.: " + lvwCurent.SelectedItems(0).SubItems(5).Text + vbCrLf + _
                                "C.I.F./C.N.P.: " + lvwCurent.SelectedItems(0).SubItems(6).Text + vbCrLf + _
                                "Sediul: " + lvwCurent.SelectedItems(0).SubItems(7).Text + vbCrLf + _
                                "Judeţul: " + lvwCurent.SelectedItems(0).SubItems(8).Text + vbCrLf + _
                                "IBAN: " + lvwCurent.SelectedItems(0).SubItems(9).Text + vbCrLf + _
                                "Banca: " + lvwCurent.SelectedItems(0).SubItems(10).Text, _
                                Font3, CuloareText0, rctF, StrFrmt)
        Else
            e.Graphics.DrawString("Cumpărător: " + lvwCurent.SelectedItems(0).SubItems(4).Text + vbCrLf + _
                                "Nr. Reg. Com.: " + lvwCurent.SelectedItems(0).SubItems(5).Text + vbCrLf + _
                                "C.I.F./C.N.P.: " + lvwCurent.SelectedItems(0).SubItems(6).Text + vbCrLf + _
                                "Sediul: " + lvwCurent.SelectedItems(0).SubItems(7).Text + vbCrLf + _
                                "Judeţul: " + lvwCurent.SelectedItems(0).SubItems(8).Text + vbCrLf + _
                                "IBAN: " + lvwCurent.SelectedItems(0).SubItems(9).Text + vbCrLf + _
                                "Banca: " + lvwCurent.SelectedItems(0).SubItems(10).Text, _
                                Font3, CuloareText0, rctF, StrFrmt)
        End If

        'tiparesc moneda, daca e cazul
        Dim bTipDoarLEI, bTipEchivLEI, bAfiseazaMonedaPeFactura As Boolean
        ' Three currency options. A stored value is converted from text to Boolean, so it must
        ' read as "True" or "False"; other text throws an InvalidCastException. bTipDoarLEI prints
        ' converted lei amounts, bTipEchivLEI adds lei equivalents in brackets, and
        ' bAfiseazaMonedaPeFactura is checked only in the unit-price column of the VAT table with
        ' a receipt.
        If oSettings.GetSetting("bTipDoarLEI") = "" Then
            bTipDoarLEI = False
        Else
            bTipDoarLEI = oSettings.GetSetting("bTipDoarLEI")
        End If
        If oSettings.GetSetting("bTipEchivLEI") = "" Then
            bTipEchivLEI = False
        Else
            bTipEchivLEI = oSettings.GetSetting("bTipEchivLEI")
        End If
        If oSettings.GetSetting("bAfiseazaMonedaPeFactura") = "" Then
            bAfiseazaMonedaPeFactura = False
        Else
            bAfiseazaMonedaPeFactura = oSettings.GetSetting("bAfiseazaMonedaPeFactura")
        End If
        ' The currency line is right-aligned in a 240-wide box along the bottom edge of the header
        ' (x 510 to 750, y 200 to 220).
        StrFrmt.Alignment = StringAlignment.Far
        rctF = New RectangleF(leftMargin + 270 + 240, topMargin + 200, 240, 20)
        If bTipDoarLEI Then
            e.Graphics.DrawString("Monedă: LEI", Font3, CuloareText0, rctF, StrFrmt)
        Else
            ' The exchange rate in SubItems(16) is compared numerically with 1, because the text
            ' is converted to Double, and non-numeric text throws. A rate of 1 prints only the
            ' currency code. With bTipEchivLEI, the rate "4.97" and the code "EUR" print "Monedă:
            ' EUR (1 EUR = 4.97 LEI)".
            If Not lvwCurent.SelectedItems(0).SubItems(16).Text = 1 Then
                If bTipEchivLEI Then
                    e.Graphics.DrawString("Monedă: " + lvwCurent.SelectedItems(0).SubItems(15).Text + " (1 " + lvwCurent.SelectedItems(0).SubItems(15).Text + " = " + lvwCurent.SelectedItems(0).SubItems(16).Text + " LEI)", Font3, CuloareText0, rctF, StrFrmt)
                Else
                    e.Graphics.DrawString("Monedă: " + lvwCurent.SelectedItems(0).SubItems(15).Text, Font3, CuloareText0, rctF, StrFrmt)
                End If
            Else
                e.Graphics.DrawString("Monedă: " + lvwCurent.SelectedItems(0).SubItems(15).Text, Font3, CuloareText0, rctF, StrFrmt)
            End If
        End If

        'tiparesc data scadenta + text liber, daca e cazul
        If Not lvwCurent.SelectedItems(0).SubItems(3).Text = "" Then
            ' The mentions text joins an optional due-date line from SubItems(3) with the free
            ' text in SubItems(13). When both are empty it stays empty, and the layouts below give
            ' the table the space of the mentions box.
            sTextReplacement = "Data scadentă: " + lvwCurent.SelectedItems(0).SubItems(3).Text + vbCrLf
        End If
        If Not lvwCurent.SelectedItems(0).SubItems(13).Text = "" Then
            sTextReplacement = sTextReplacement + lvwCurent.SelectedItems(0).SubItems(13).Text
        End If

        'procesez lista de produse
        Dim Total1 As Double = 0
        ' Running totals. TotalFaraTVA sums the row value field and TotalFaraTVA2 the row VAT
        ' field, both in the document currency. Total2 and TotalTVA collect lei amounts converted
        ' with the exchange rate, and TotalProduse and Total1 are their sums after the loop. The
        ' lei totals grow only when the rate differs from 1.
        Dim Total2 As Double = 0
        Dim TotalTVA As Double = 0
        Dim TotalProduse As Double = 0
        Dim TotalFaraTVA As Double = 0
        Dim TotalFaraTVA2 As Double = 0

        StrFrmt.Alignment = StringAlignment.Center
        ' Layout choice: products text without the "Neplătitor T.V.A." marker gets the
        ' eight-column VAT table, and text containing it gets the six-column table without VAT.
        ' InStr searches without regard to case and returns 0 when the marker is absent.
        If (InStr(1, lvwCurent.SelectedItems(0).SubItems(12).Text, "Neplătitor T.V.A.", CompareMethod.Text) = 0) Then

            'daca tiparesc cantitatea decontata
            If Not lvwCurent.SelectedItems(0).SubItems(17).Text = "" Then

                'imi setez valorile la care incep sa tratez pozitia liniei dreptunghiului (formularea exemplarului 1)
                nEch4 = 628
                'end setari

                'creez caseta Nr. crt.
                rctF = New RectangleF(leftMargin, topMargin + 220, 40, 40)
                ' A receipt number in SubItems(17) selects this short layout. The footer row
                ' starts at 628, and the lower part of the page is left for the receipt drawn at
                ' 796.
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("Nr. crt.", Font3, CuloareText0, rctF, StrFrmt)

                'creez caseta Denumirea produselor / serviciilor
                rctF = New RectangleF(leftMargin + 40, topMargin + 220, 142, 40)
                ' Header cells across the 750 width use x offsets 0, 40, 182, 222, 302, 414, 526
                ' and 638, with widths 40, 142, 40, 80, 112, 112, 112 and 112. The numbering row,
                ' the body boxes and the per-row rectangles below reuse the same offsets, so a
                ' column change must be made in each of them.
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("Denumirea produselor" + vbCrLf + "sau a serviciilor", Font3, CuloareText0, rctF, StrFrmt)

                'creez caseta Unitatea de masura
                rctF = New RectangleF(leftMargin + 182, topMargin + 220, 40, 40)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("U.M.", Font3, CuloareText0, rctF, StrFrmt)

                'creez caseta Cantitatea
                rctF = New RectangleF(leftMargin + 222, topMargin + 220, 80, 40)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("Cantitatea", Font3, CuloareText0, rctF, StrFrmt)

                'creez caseta Pret
                rctF = New RectangleF(leftMargin + 302, topMargin + 220, 112, 40)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("Preţ unitar" + vbCrLf + "(fără T.V.A.)", Font3, CuloareText0, rctF, StrFrmt)

                'creez caseta Cota T.V.A.
                rctF = New RectangleF(leftMargin + 414, topMargin + 220, 112, 40)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("Cota T.V.A.", Font3, CuloareText0, rctF, StrFrmt)

                'creez caseta Valoare
                rctF = New RectangleF(leftMargin + 526, topMargin + 220, 112, 40)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("Valoarea", Font3, CuloareText0, rctF, StrFrmt)

                'creez caseta TVA
                rctF = New RectangleF(leftMargin + 638, topMargin + 220, 112, 40)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("Valoarea T.V.A.", Font3, CuloareText0, rctF, StrFrmt)

                'subliniez zonele tip (matricea de tiparire)
                rctF = New RectangleF(leftMargin, topMargin + 260, 40, 16)
                ' A 16-tall row numbers the columns 0 to 7 under the titles. Column 6 is labelled
                ' as quantity (3) times unit price (4).
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("0", Font4, CuloareText0, rctF, StrFrmt)

                rctF = New RectangleF(leftMargin + 40, topMargin + 260, 142, 16)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("1", Font4, CuloareText0, rctF, StrFrmt)

                rctF = New RectangleF(leftMargin + 182, topMargin + 260, 40, 16)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("2", Font4, CuloareText0, rctF, StrFrmt)

                rctF = New RectangleF(leftMargin + 222, topMargin + 260, 80, 16)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("3", Font4, CuloareText0, rctF, StrFrmt)

                rctF = New RectangleF(leftMargin + 302, topMargin + 260, 112, 16)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("4", Font4, CuloareText0, rctF, StrFrmt)

                rctF = New RectangleF(leftMargin + 414, topMargin + 260, 112, 16)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("5", Font4, CuloareText0, rctF, StrFrmt)

                rctF = New RectangleF(leftMargin + 526, topMargin + 260, 112, 16)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("6 (3x4)", Font4, CuloareText0, rctF, StrFrmt)

                rctF = New RectangleF(leftMargin + 638, topMargin + 260, 112, 16)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("7", Font4, CuloareText0, rctF, StrFrmt)

                Dim nLinieV As Integer
                'imi setez valorile la care incep sa tratez pozitia liniei dreptunghiului (corp text)
                If Not sTextReplacement = "" Then
                    ' The body height makes the table end exactly where the next box starts. 262
                    ' and 307 stop at the top of a 90-tall (double-spaced) or 45-tall mentions
                    ' box, and 352 reaches the footer. The body starts at 276 (220 header + 40
                    ' titles + 16 numbers), so 276 + 307 = 583 = 628 - 45.
                    If Not oSettings.GetSetting("bSpatiuDblMent") = "" Then
                        If oSettings.GetSetting("bSpatiuDblMent") = True Then
                            nLinieV = 607 - 345
                        Else
                            nLinieV = 607 - 300
                        End If
                    Else
                        nLinieV = 607 - 300
                    End If
                Else
                    nLinieV = 701 - 349
                End If

                'creez casetele  corp text
                rctF = New RectangleF(leftMargin, topMargin + 220 + 56, 40, nLinieV)
                ' Eight column boxes of height nLinieV form the vertical grid of the table. Rows
                ' are drawn into them without horizontal lines of their own unless bLinieDesp is
                ' set.
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))

                rctF = New RectangleF(leftMargin + 40, topMargin + 220 + 56, 142, nLinieV)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))

                rctF = New RectangleF(leftMargin + 182, topMargin + 220 + 56, 40, nLinieV)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))

                rctF = New RectangleF(leftMargin + 222, topMargin + 220 + 56, 80, nLinieV)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))

                rctF = New RectangleF(leftMargin + 302, topMargin + 220 + 56, 112, nLinieV)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))

                rctF = New RectangleF(leftMargin + 414, topMargin + 220 + 56, 112, nLinieV)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))

                rctF = New RectangleF(leftMargin + 526, topMargin + 220 + 56, 112, nLinieV)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))

                rctF = New RectangleF(leftMargin + 638, topMargin + 220 + 56, 112, nLinieV)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))

                'preiau datele de pe produse
                Linii = Split(lvwCurent.SelectedItems(0).SubItems(12).Text, "|")
                ' Products come from SubItems(12) as a flat "|"-separated list. Each product uses
                ' seven fields, each ending in "|": name, unit, quantity, unit price, value, VAT
                ' rate and VAT value. cntA walks this array and must finish each row on the next
                ' product's name.
                Dim cnt As Integer = 0
                Dim cntA As Integer = 0
                Dim i As Integer
                ' Counts the "|" characters one by one. Split has already produced one more
                ' element than this count: the empty text after the last separator.
                For i = 1 To Len(lvwCurent.SelectedItems(0).SubItems(12).Text)
                    If Mid(lvwCurent.SelectedItems(0).SubItems(12).Text, i, 1) = "|" Then
                        cnt = cnt + 1
                    End If
                Next
                ' cnt / 7 is a Double division stored back into an Integer, which rounds to the
                ' nearest whole number with ties to even. 14 separators give 2 products, 10 give 1
                ' (1.43), and 11 give 2 (1.57).
                cnt = cnt / 7
                Dim nTextLine As Integer
                nTextLine = cnt
                ' One iteration per product; with no products nTextLine is 0 and the totals stay
                ' at zero. With 30-unit rows, the 352-tall body holds 11 full rows (352 / 30 =
                ' 11.7). Any further rows are still drawn, lower down the page.
                For s = 1 To nTextLine

                    'coloana 1: Nr crt.
                    StrFrmt = New StringFormat(StringFormatFlags.NoClip)
                    ' A new StringFormat is created for the first columns: the row number and unit
                    ' are centered and the name is left-aligned. The numeric columns after them
                    ' keep the centered format set for the unit.
                    StrFrmt.Alignment = StringAlignment.Center

                    ' Row s occupies y = topMargin + 276 + (s - 1) * nTextSpaceAdd, with height
                    ' nTextSpaceAdd. With 30-unit rows, the third product starts at 35 + 276 + 60
                    ' = 371.
                    rctF = New RectangleF(leftMargin, topMargin + 220 + 56 + (s - 1) * nTextSpaceAdd, 40, nTextSpaceAdd)
                    ' Passing the Integer s to DrawString converts it to text, which prints the
                    ' one-based row number.
                    e.Graphics.DrawString(s, Font3, CuloareText0, rctF, StrFrmt)

                    'coloana 2: denumirea produselor
                    StrFrmt = New StringFormat(StringFormatFlags.NoClip)
                    StrFrmt.Alignment = StringAlignment.Near
                    rctF = New RectangleF(leftMargin + 40, topMargin + 220 + 56 + (s - 1) * nTextSpaceAdd, 142, nTextSpaceAdd)
                    ' The name is at cntA (field 0); cntA then moves to the unit and then the
                    ' quantity. Both are printed as stored text, without number formatting.
                    e.Graphics.DrawString(Linii(cntA), Font3, CuloareText0, rctF, StrFrmt)
                    cntA = cntA + 1

                    'coloana 3: um
                    StrFrmt = New StringFormat(StringFormatFlags.NoClip)
                    StrFrmt.Alignment = StringAlignment.Center
                    rctF = New RectangleF(leftMargin + 182, topMargin + 220 + 56 + (s - 1) * nTextSpaceAdd, 40, nTextSpaceAdd)
                    e.Graphics.DrawString(Linii(cntA), Font3, CuloareText0, rctF, StrFrmt)
                    cntA = cntA + 1

                    'coloana 4: cantitatea
                    rctF = New RectangleF(leftMargin + 222, topMargin + 220 + 56 + (s - 1) * nTextSpaceAdd, 80, nTextSpaceAdd)
                    e.Graphics.DrawString(Linii(cntA), Font3, CuloareText0, rctF, StrFrmt)
                    cntA = cntA + 1

                    'coloana 5: pret unitar
                    rctF = New RectangleF(leftMargin + 302, topMargin + 220 + 56 + (s - 1) * nTextSpaceAdd, 112, nTextSpaceAdd)
                    ' Unit price (field 3), when the rate is not 1: bTipDoarLEI prints price times
                    ' rate, and bTipEchivLEI prints the original price with the code plus the lei
                    ' price in brackets on a second line. Otherwise the original price is printed,
                    ' with the code appended when bAfiseazaMonedaPeFactura is set.
                    If Not lvwCurent.SelectedItems(0).SubItems(16).Text = 1 Then
                        If bTipDoarLEI Then
                            ' The * operator converts both strings to Double before multiplying,
                            ' so the price "10" at rate "4.9" gives 49, which sZecimale then
                            ' formats.
                            e.Graphics.DrawString((Linii(cntA) * lvwCurent.SelectedItems(0).SubItems(16).Text).ToString(sZecimale), Font3, CuloareText0, rctF, StrFrmt)
                        Else
                            If bTipEchivLEI Then
                                e.Graphics.DrawString(CDbl(Linii(cntA)).ToString(sZecimale) + " " + lvwCurent.SelectedItems(0).SubItems(15).Text + vbCrLf + "[" + (Linii(cntA) * lvwCurent.SelectedItems(0).SubItems(16).Text).ToString(sZecimale) + " LEI]", Font3, CuloareText0, rctF, StrFrmt)
                            Else
                                If bAfiseazaMonedaPeFactura Then
                                    e.Graphics.DrawString(CDbl(Linii(cntA)).ToString(sZecimale) + lvwCurent.SelectedItems(0).SubItems(15).Text, Font3, CuloareText0, rctF, StrFrmt)
                                Else
                                    e.Graphics.DrawString(CDbl(Linii(cntA)).ToString(sZecimale), Font3, CuloareText0, rctF, StrFrmt)
                                End If
                            End If
                        End If
                    Else
                        If bAfiseazaMonedaPeFactura Then
                            e.Graphics.DrawString(CDbl(Linii(cntA)).ToString(sZecimale) + lvwCurent.SelectedItems(0).SubItems(15).Text, Font3, CuloareText0, rctF, StrFrmt)
                        Else
                            e.Graphics.DrawString(CDbl(Linii(cntA)).ToString(sZecimale), Font3, CuloareText0, rctF, StrFrmt)
                        End If
                    End If
                    ' Skips from the unit price (3) past the value (4) to the VAT rate (5), which
                    ' is printed as stored text.
                    cntA = cntA + 2

                    'coloana 6: cota TVA
                    rctF = New RectangleF(leftMargin + 414, topMargin + 220 + 56 + (s - 1) * nTextSpaceAdd, 112, nTextSpaceAdd)
                    e.Graphics.DrawString(Linii(cntA), Font3, CuloareText0, rctF, StrFrmt)
                    ' Steps back to the value field (4) for the value column; the VAT rate is now
                    ' at cntA + 1.
                    cntA = cntA - 1

                    'coloana 7: valoarea
                    rctF = New RectangleF(leftMargin + 526, topMargin + 220 + 56 + (s - 1) * nTextSpaceAdd, 112, nTextSpaceAdd)
                    If Not lvwCurent.SelectedItems(0).SubItems(16).Text = 1 Then
                        If bTipDoarLEI Then
                            ' With bTipDoarLEI, the value is rebuilt from the lei unit price
                            ' instead of read from field 4. The price (cntA - 1) times the rate is
                            ' formatted with sZecimale, then multiplied by the quantity (cntA - 2)
                            ' and formatted again. For example, price 10, rate 4.9 and quantity 3
                            ' give 49 * 3 = 147.
                            e.Graphics.DrawString(((Linii(cntA - 1) * lvwCurent.SelectedItems(0).SubItems(16).Text).ToString(sZecimale) * Linii(cntA - 2)).ToString(sZecimale), Font3, CuloareText0, rctF, StrFrmt)
                        Else
                            If bTipEchivLEI Then
                                e.Graphics.DrawString(CDbl(Linii(cntA)).ToString(sZecimale) + " " + lvwCurent.SelectedItems(0).SubItems(15).Text + vbCrLf + "[" + (Linii(cntA) * lvwCurent.SelectedItems(0).SubItems(16).Text).ToString(sZecimale) + " LEI]", Font3, CuloareText0, rctF, StrFrmt)
                            Else
                                e.Graphics.DrawString(CDbl(Linii(cntA)).ToString(sZecimale), Font3, CuloareText0, rctF, StrFrmt)
                            End If
                        End If
                    Else
                        e.Graphics.DrawString(CDbl(Linii(cntA)).ToString(sZecimale), Font3, CuloareText0, rctF, StrFrmt)
                    End If


                    'tiparesc toatalul curent (formularea exemplarului 2)
                    If Not lvwCurent.SelectedItems(0).SubItems(16).Text = 1 Then
                        ' Lei value total. Each row's value times the rate, rounded by the
                        ' sZecimale format, is added back as a number, because + between a Double
                        ' and a String converts the string. With a rate of 1 it stays at 0.
                        Total2 = Total2 + (Linii(cntA) * lvwCurent.SelectedItems(0).SubItems(16).Text).ToString(sZecimale)
                    End If
                    ' Document-currency value total, taken from the raw field text.
                    TotalFaraTVA = TotalFaraTVA + Linii(cntA)
                    ' Skips over the VAT rate to the VAT value field (6).
                    cntA = cntA + 2

                    'coloana 8: valoare TVA
                    rctF = New RectangleF(leftMargin + 638, topMargin + 220 + 56 + (s - 1) * nTextSpaceAdd, 112, nTextSpaceAdd)
                    ' VAT column in lei mode. The lei VAT is derived from the row value (cntA -
                    ' 2), the exchange rate and the rate text (cntA - 1); for example, value 100,
                    ' rate 4.9 and "19%" give 100 * 4.9 * 0.19 = 93.1. TotalTVA collects the same
                    ' amount. Only the five listed rate texts match, and only exactly.
                    If Not lvwCurent.SelectedItems(0).SubItems(16).Text = 1 Then
                        If bTipDoarLEI Then
                            cotaTVA = Linii(cntA - 1)
                            Select Case cotaTVA
                                Case "20%"
                                    e.Graphics.DrawString((Linii(cntA - 2) * lvwCurent.SelectedItems(0).SubItems(16).Text * 0.2).ToString(sZecimale), Font3, CuloareText0, rctF, StrFrmt)
                                    TotalTVA = TotalTVA + Linii(cntA - 2) * lvwCurent.SelectedItems(0).SubItems(16).Text * 0.2
                                Case "24%"
                                    e.Graphics.DrawString((Linii(cntA - 2) * lvwCurent.SelectedItems(0).SubItems(16).Text * 0.24).ToString(sZecimale), Font3, CuloareText0, rctF, StrFrmt)
                                    TotalTVA = TotalTVA + Linii(cntA - 2) * lvwCurent.SelectedItems(0).SubItems(16).Text * 0.24
                                Case "19%"
                                    e.Graphics.DrawString((Linii(cntA - 2) * lvwCurent.SelectedItems(0).SubItems(16).Text * 0.19).ToString(sZecimale), Font3, CuloareText0, rctF, StrFrmt)
                                    TotalTVA = TotalTVA + Linii(cntA - 2) * lvwCurent.SelectedItems(0).SubItems(16).Text * 0.19
                                Case "9%"
                                    e.Graphics.DrawString((Linii(cntA - 2) * lvwCurent.SelectedItems(0).SubItems(16).Text * 0.09).ToString(sZecimale), Font3, CuloareText0, rctF, StrFrmt)
                                    TotalTVA = TotalTVA + Linii(cntA - 2) * lvwCurent.SelectedItems(0).SubItems(16).Text * 0.09
                                Case "5%"
                                    e.Graphics.DrawString((Linii(cntA - 2) * lvwCurent.SelectedItems(0).SubItems(16).Text * 0.05).ToString(sZecimale), Font3, CuloareText0, rctF, StrFrmt)
                                    TotalTVA = TotalTVA + Linii(cntA - 2) * lvwCurent.SelectedItems(0).SubItems(16).Text * 0.05
                                ' Any other rate text falls back to the stored VAT value times the
                                ' exchange rate, so a rate written differently, such as "19 %",
                                ' still gets a lei amount, taken from field 6.
                                Case Else
                                    e.Graphics.DrawString((Linii(cntA) * lvwCurent.SelectedItems(0).SubItems(16).Text).ToString(sZecimale), Font3, CuloareText0, rctF, StrFrmt)
                                    TotalTVA = TotalTVA + Linii(cntA) * lvwCurent.SelectedItems(0).SubItems(16).Text
                            End Select
                        Else
                            ' The same rate table applies with bTipEchivLEI, but the cell shows
                            ' the stored VAT value with the currency code, and the computed lei
                            ' VAT in brackets beneath it.
                            If bTipEchivLEI Then
                                cotaTVA = Linii(cntA - 1)
                                Select Case cotaTVA
                                    Case "20%"
                                        e.Graphics.DrawString(CDbl(Linii(cntA)).ToString(sZecimale) + " " + lvwCurent.SelectedItems(0).SubItems(15).Text + vbCrLf + "[" + (Linii(cntA - 2) * lvwCurent.SelectedItems(0).SubItems(16).Text * 0.2).ToString(sZecimale) + " LEI]", Font3, CuloareText0, rctF, StrFrmt)
                                        TotalTVA = TotalTVA + Linii(cntA - 2) * lvwCurent.SelectedItems(0).SubItems(16).Text * 0.2
                                    Case "24%"
                                        e.Graphics.DrawString(CDbl(Linii(cntA)).ToString(sZecimale) + " " + lvwCurent.SelectedItems(0).SubItems(15).Text + vbCrLf + "[" + (Linii(cntA - 2) * lvwCurent.SelectedItems(0).SubItems(16).Text * 0.24).ToString(sZecimale) + " LEI]", Font3, CuloareText0, rctF, StrFrmt)
                                        TotalTVA = TotalTVA + Linii(cntA - 2) * lvwCurent.SelectedItems(0).SubItems(16).Text * 0.24
                                    Case "19%"
                                        e.Graphics.DrawString(CDbl(Linii(cntA)).ToString(sZecimale) + " " + lvwCurent.SelectedItems(0).SubItems(15).Text + vbCrLf + "[" + (Linii(cntA - 2) * lvwCurent.SelectedItems(0).SubItems(16).Text * 0.19).ToString(sZecimale) + " LEI]", Font3, CuloareText0, rctF, StrFrmt)
                                        TotalTVA = TotalTVA + Linii(cntA - 2) * lvwCurent.SelectedItems(0).SubItems(16).Text * 0.19
                                    Case "9%"
                                        e.Graphics.DrawString(CDbl(Linii(cntA)).ToString(sZecimale) + " " + lvwCurent.SelectedItems(0).SubItems(15).Text + vbCrLf + "[" + (Linii(cntA - 2) * lvwCurent.SelectedItems(0).SubItems(16).Text * 0.09).ToString(sZecimale) + " LEI]", Font3, CuloareText0, rctF, StrFrmt)
                                        TotalTVA = TotalTVA + Linii(cntA - 2) * lvwCurent.SelectedItems(0).SubItems(16).Text * 0.09
                                    Case "5%"
                                        e.Graphics.DrawString(CDbl(Linii(cntA)).ToString(sZecimale) + " " + lvwCurent.SelectedItems(0).SubItems(15).Text + vbCrLf + "[" + (Linii(cntA - 2) * lvwCurent.SelectedItems(0).SubItems(16).Text * 0.05).ToString(sZecimale) + " LEI]", Font3, CuloareText0, rctF, StrFrmt)
                                        TotalTVA = TotalTVA + Linii(cntA - 2) * lvwCurent.SelectedItems(0).SubItems(16).Text * 0.05
                                    Case Else
                                        e.Graphics.DrawString(CDbl(Linii(cntA)).ToString(sZecimale) + " " + lvwCurent.SelectedItems(0).SubItems(15).Text + vbCrLf + "[" + (Linii(cntA) * lvwCurent.SelectedItems(0).SubItems(16).Text).ToString(sZecimale) + " LEI]", Font3, CuloareText0, rctF, StrFrmt)
                                        TotalTVA = TotalTVA + Linii(cntA) * lvwCurent.SelectedItems(0).SubItems(16).Text
                                End Select

                            Else
                                ' Without either lei option, the stored VAT field is printed as it
                                ' is and TotalTVA does not grow.
                                e.Graphics.DrawString(CDbl(Linii(cntA)).ToString(sZecimale), Font3, CuloareText0, rctF, StrFrmt)
                            End If
                        End If
                    Else
                        e.Graphics.DrawString(CDbl(Linii(cntA)).ToString(sZecimale), Font3, CuloareText0, rctF, StrFrmt)
                    End If
                    ' Document-currency VAT total from field 6, summed whatever the currency
                    ' option.
                    TotalFaraTVA2 = TotalFaraTVA2 + Linii(cntA)
                    ' Moves past the VAT value to the next product's name. The steps per row are
                    ' +1, +1, +1, +2, -1, +2, +1, a net 7 that matches the seven fields per
                    ' product.
                    cntA = cntA + 1

                    'tiparesc linie despartitoare daca e cazul
                    If Not oSettings.GetSetting("bLinieDesp") = "" Then
                        If oSettings.GetSetting("bLinieDesp") = True Then
                            e.Graphics.DrawLine(CuloareLinii, leftMargin, topMargin + 220 + 56 + ((s - 1) * nTextSpaceAdd), leftMargin + 750, topMargin + 220 + 56 + ((s - 1) * nTextSpaceAdd))
                        End If
                    End If

                Next

                'calculez totalul
                TotalProduse = TotalFaraTVA + TotalFaraTVA2
                ' TotalProduse is value plus VAT in the document currency, and Total1 is the same
                ' in lei. For example, rows with values 100 and 50 and VAT 19 and 9.5 give
                ' TotalProduse 178.5.
                Total1 = Total2 + TotalTVA

                'tiparesc mentiunile din josul paginii
                StrFrmt.Alignment = StringAlignment.Near
                ' The mentions box sits directly above the footer row and grows from 45 to 90 with
                ' bSpatiuDblMent. It fills the gap left by the shorter body box, so its heights
                ' must change together with the nLinieV values.
                If Not sTextReplacement = "" Then
                    Dim poz As Integer = 45
                    If Not oSettings.GetSetting("bSpatiuDblMent") = "" Then
                        If oSettings.GetSetting("bSpatiuDblMent") = True Then
                            poz = 90
                        End If
                    End If
                    ' Example: nEch4 = 628 and poz = 45 put the box at y 35 + 628 - 45 = 618,
                    ' exactly where the 307-tall body box ends (35 + 276 + 307).
                    rctF = New RectangleF(leftMargin, topMargin + (nEch4) - poz, 750, poz)
                    e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                    e.Graphics.DrawString(sTextReplacement, Font3, CuloareText0, rctF, StrFrmt)
                End If
                ' Footer row, 136 tall: supplier signature (0 to 140), expedition details (140 to
                ' 414), the "Total" and receipt-signature cells (414 to 526), and the value and
                ' VAT totals with the amount due below them (526 to 750).
                rctF = New RectangleF(leftMargin, topMargin + (nEch4), 140, 136)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("Semnătura şi ştampila furnizorului", Font3, CuloareText0, rctF, StrFrmt)
                ' The preparer is printed only when SubItems(20) is not the empty record "||||".
                ' It is split into five parts (a name, a document text, its series and number, and
                ' a CNP, matching the labels), so fewer parts throw when a missing index is read.
                If Not lvwCurent.SelectedItems(0).SubItems(20).Text = "||||" Then
                    rctF = New RectangleF(leftMargin, topMargin + (nEch4) + 83, 140, 53)
                    Dim ItocmitDe() As String
                    ItocmitDe = Split(lvwCurent.SelectedItems(0).SubItems(20).Text, "|")
                    e.Graphics.DrawString("Întocmit de:" + vbCrLf + ItocmitDe(0) + vbCrLf + ItocmitDe(1) + " seria " + ItocmitDe(2) + " nr. " + ItocmitDe(3) + " CNP: " + ItocmitDe(4), Font4, CuloareText0, rctF, StrFrmt)
                End If

                rctF = New RectangleF(leftMargin + 140, topMargin + (nEch4), 274, 136)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                Dim Delegat() As String
                ' Delegate and transport details come from SubItems(11) split on "|". The label
                ' text reads indices 0 to 7, so a string with fewer than eight parts throws.
                Delegat = Split(lvwCurent.SelectedItems(0).SubItems(11).Text, "|")
                e.Graphics.DrawString("Date privind expediţia" + vbCrLf + _
                                        "Numele delegatului " + Delegat(0) + vbCrLf + _
                                        "B.I./C.I. seria " + Delegat(1) + " nr. " + Delegat(2) + vbCrLf + _
                                        "eliberat(ă) de " + Delegat(3) + vbCrLf + _
                                        "Mijlocul de transport " + Delegat(4) + " nr. " + Delegat(5) + vbCrLf + _
                                        "Expedierea s-a făcut în prezenţa noastră la" + vbCrLf + _
                                        "data de " + Delegat(6) + " ora " + Delegat(7), _
                                    Font3, CuloareText0, rctF, StrFrmt)

                ' The "Total" caption cell takes the upper half of the footer height (68), and the
                ' receipt signature takes the lower half.
                rctF = New RectangleF(leftMargin + 414, topMargin + (nEch4), 112, 68)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("Total", Font3, CuloareText0, rctF, StrFrmt)
                rctF = New RectangleF(leftMargin + 414, topMargin + (nEch4) + 68, 112, 68)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("Semnătura de primire", Font3, CuloareText0, rctF, StrFrmt)
                StrFrmt.Alignment = StringAlignment.Center

                rctF = New RectangleF(leftMargin + 526, topMargin + (nEch4), 112, 68)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                ' Value total: bTipDoarLEI shows the lei sum Total2, bTipEchivLEI shows the
                ' document sum with Total2 in brackets, and otherwise the document sum is shown.
                ' "#,##0.00" prints digit grouping and two decimals with the current culture's
                ' separators.
                If Not lvwCurent.SelectedItems(0).SubItems(16).Text = 1 Then
                    If bTipDoarLEI Then
                        e.Graphics.DrawString(Total2.ToString("#,##0.00"), Font3, CuloareText0, rctF, StrFrmt)
                    Else
                        If bTipEchivLEI Then
                            e.Graphics.DrawString(TotalFaraTVA.ToString("#,##0.00") + " " + lvwCurent.SelectedItems(0).SubItems(15).Text + vbCrLf + "[" + Total2.ToString("#,##0.00") + " LEI]", Font3, CuloareText0, rctF, StrFrmt)
                        Else
                            e.Graphics.DrawString(TotalFaraTVA.ToString("#,##0.00"), Font3, CuloareText0, rctF, StrFrmt)
                        End If
                    End If
                Else
                    e.Graphics.DrawString(TotalFaraTVA.ToString("#,##0.00"), Font3, CuloareText0, rctF, StrFrmt)
                End If

                ' The VAT total follows the same three cases, pairing TotalFaraTVA2 (document
                ' currency) with TotalTVA (lei).
                rctF = New RectangleF(leftMargin + 638, topMargin + (nEch4), 112, 68)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                If Not lvwCurent.SelectedItems(0).SubItems(16).Text = 1 Then
                    If bTipDoarLEI Then
                        e.Graphics.DrawString(TotalTVA.ToString("#,##0.00"), Font3, CuloareText0, rctF, StrFrmt)
                    Else
                        If bTipEchivLEI Then
                            e.Graphics.DrawString(TotalFaraTVA2.ToString("#,##0.00") + " " + lvwCurent.SelectedItems(0).SubItems(15).Text + vbCrLf + "[" + TotalTVA.ToString("#,##0.00") + " LEI]", Font3, CuloareText0, rctF, StrFrmt)
                        Else
                            e.Graphics.DrawString(TotalFaraTVA2.ToString("#,##0.00"), Font3, CuloareText0, rctF, StrFrmt)
                        End If
                    End If
                Else
                    e.Graphics.DrawString(TotalFaraTVA2.ToString("#,##0.00"), Font3, CuloareText0, rctF, StrFrmt)
                End If

                ' The amount-due cell spans both total columns (224 wide). Its caption sits at the
                ' top, and the amount is drawn in the bold 11-point font in an inner rectangle
                ' that is 20 lower and 20 shorter, so the two do not overlap.
                rctF = New RectangleF(leftMargin + 526, topMargin + (nEch4) + 68, 112 * 2, 68)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("Total de plată (col. 6 + col. 7)", Font3, CuloareText0, rctF, StrFrmt)
                rctF = New RectangleF(leftMargin + 526, topMargin + (nEch4) + 88, 112 * 2, 68 - 20)
                If Not lvwCurent.SelectedItems(0).SubItems(16).Text = 1 Then
                    If bTipDoarLEI Then
                        e.Graphics.DrawString(Total1.ToString("#,##0.00"), Font2, CuloareText0, rctF, StrFrmt)
                    Else
                        If bTipEchivLEI Then
                            e.Graphics.DrawString(TotalProduse.ToString("#,##0.00") + " " + lvwCurent.SelectedItems(0).SubItems(15).Text + vbCrLf + "[" + Total1.ToString("#,##0.00") + " LEI]", Font2, CuloareText0, rctF, StrFrmt)
                        Else
                            e.Graphics.DrawString(TotalProduse.ToString("#,##0.00"), Font2, CuloareText0, rctF, StrFrmt)
                        End If
                    End If
                Else
                    e.Graphics.DrawString(TotalProduse.ToString("#,##0.00"), Font2, CuloareText0, rctF, StrFrmt)
                End If

                StrFrmt.Alignment = StringAlignment.Near
            Else

                'imi setez valorile la care incep sa tratez pozitia liniei dreptunghiului (formularea exemplarului 1)
                nEch4 = 849
                'end setari

                'creez caseta Nr. crt.
                rctF = New RectangleF(leftMargin, topMargin + 220, 40, 40)
                ' Full-page VAT variant without a receipt. The header and columns are the same as
                ' above, but nEch4 = 849 moves the footer row far down, so the table can hold more
                ' rows.
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("Nr. crt.", Font3, CuloareText0, rctF, StrFrmt)

                'creez caseta Denumirea produselor / serviciilor
                rctF = New RectangleF(leftMargin + 40, topMargin + 220, 142, 40)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("Denumirea produselor" + vbCrLf + "sau a serviciilor", Font3, CuloareText0, rctF, StrFrmt)

                'creez caseta Unitatea de masura
                rctF = New RectangleF(leftMargin + 182, topMargin + 220, 40, 40)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("U.M.", Font3, CuloareText0, rctF, StrFrmt)

                'creez caseta Cantitatea
                rctF = New RectangleF(leftMargin + 222, topMargin + 220, 80, 40)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("Cantitatea", Font3, CuloareText0, rctF, StrFrmt)

                'creez caseta Pret
                rctF = New RectangleF(leftMargin + 302, topMargin + 220, 112, 40)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("Preţ unitar" + vbCrLf + "(fără T.V.A.)", Font3, CuloareText0, rctF, StrFrmt)

                'creez caseta Cota T.V.A.
                rctF = New RectangleF(leftMargin + 414, topMargin + 220, 112, 40)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("Cota T.V.A.", Font3, CuloareText0, rctF, StrFrmt)

                'creez caseta Valoare
                rctF = New RectangleF(leftMargin + 526, topMargin + 220, 112, 40)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("Valoarea", Font3, CuloareText0, rctF, StrFrmt)

                'creez caseta TVA
                rctF = New RectangleF(leftMargin + 638, topMargin + 220, 112, 40)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("Valoarea T.V.A.", Font3, CuloareText0, rctF, StrFrmt)

                'subliniez zonele tip (matricea de tiparire)
                rctF = New RectangleF(leftMargin, topMargin + 260, 40, 16)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("0", Font4, CuloareText0, rctF, StrFrmt)

                rctF = New RectangleF(leftMargin + 40, topMargin + 260, 142, 16)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("1", Font4, CuloareText0, rctF, StrFrmt)

                rctF = New RectangleF(leftMargin + 182, topMargin + 260, 40, 16)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("2", Font4, CuloareText0, rctF, StrFrmt)

                rctF = New RectangleF(leftMargin + 222, topMargin + 260, 80, 16)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("3", Font4, CuloareText0, rctF, StrFrmt)

                rctF = New RectangleF(leftMargin + 302, topMargin + 260, 112, 16)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("4", Font4, CuloareText0, rctF, StrFrmt)

                rctF = New RectangleF(leftMargin + 414, topMargin + 260, 112, 16)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("5", Font4, CuloareText0, rctF, StrFrmt)

                rctF = New RectangleF(leftMargin + 526, topMargin + 260, 112, 16)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("6 (3x4)", Font4, CuloareText0, rctF, StrFrmt)

                rctF = New RectangleF(leftMargin + 638, topMargin + 260, 112, 16)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("7", Font4, CuloareText0, rctF, StrFrmt)

                Dim nLinieV As Integer
                'imi setez valorile la care incep sa tratez pozitia liniei dreptunghiului (corp text)
                If Not sTextReplacement = "" Then
                    ' The heights 483, 528 and 573 keep the same rule for the taller page. For
                    ' example, 276 + 528 = 804 = 849 - 45, the top of a single-spaced mentions
                    ' box.
                    If Not oSettings.GetSetting("bSpatiuDblMent") = "" Then
                        If oSettings.GetSetting("bSpatiuDblMent") = True Then
                            nLinieV = 1109 - 626
                        Else
                            nLinieV = 1109 - 581
                        End If
                    Else
                        nLinieV = 1109 - 581
                    End If
                Else
                    nLinieV = 1109 - 536
                End If

                'creez casetele  corp text
                rctF = New RectangleF(leftMargin, topMargin + 220 + 56, 40, nLinieV)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))

                rctF = New RectangleF(leftMargin + 40, topMargin + 220 + 56, 142, nLinieV)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))

                rctF = New RectangleF(leftMargin + 182, topMargin + 220 + 56, 40, nLinieV)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))

                rctF = New RectangleF(leftMargin + 222, topMargin + 220 + 56, 80, nLinieV)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))

                rctF = New RectangleF(leftMargin + 302, topMargin + 220 + 56, 112, nLinieV)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))

                rctF = New RectangleF(leftMargin + 414, topMargin + 220 + 56, 112, nLinieV)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))

                rctF = New RectangleF(leftMargin + 526, topMargin + 220 + 56, 112, nLinieV)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))

                rctF = New RectangleF(leftMargin + 638, topMargin + 220 + 56, 112, nLinieV)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))

                'preiau datele de pe produse
                Linii = Split(lvwCurent.SelectedItems(0).SubItems(12).Text, "|")
                ' Products are read with the same seven-field walk as in the layout with a
                ' receipt.
                Dim cnt As Integer = 0
                Dim cntA As Integer = 0
                Dim i As Integer
                For i = 1 To Len(lvwCurent.SelectedItems(0).SubItems(12).Text)
                    If Mid(lvwCurent.SelectedItems(0).SubItems(12).Text, i, 1) = "|" Then
                        cnt = cnt + 1
                    End If
                Next
                cnt = cnt / 7
                Dim nTextLine As Integer
                nTextLine = cnt
                ' With 30-unit rows, the 573-tall body holds 19 full rows (573 / 30 = 19.1).
                ' Further rows are still drawn, lower down the page.
                For s = 1 To nTextLine

                    'coloana 1: Nr crt.
                    StrFrmt = New StringFormat(StringFormatFlags.NoClip)
                    StrFrmt.Alignment = StringAlignment.Center

                    rctF = New RectangleF(leftMargin, topMargin + 220 + 56 + (s - 1) * nTextSpaceAdd, 40, nTextSpaceAdd)
                    e.Graphics.DrawString(s, Font3, CuloareText0, rctF, StrFrmt)

                    'coloana 2: denumirea produselor
                    StrFrmt = New StringFormat(StringFormatFlags.NoClip)
                    StrFrmt.Alignment = StringAlignment.Near
                    rctF = New RectangleF(leftMargin + 40, topMargin + 220 + 56 + (s - 1) * nTextSpaceAdd, 142, nTextSpaceAdd)
                    e.Graphics.DrawString(Linii(cntA), Font3, CuloareText0, rctF, StrFrmt)
                    cntA = cntA + 1

                    'coloana 3: um
                    StrFrmt = New StringFormat(StringFormatFlags.NoClip)
                    StrFrmt.Alignment = StringAlignment.Center
                    rctF = New RectangleF(leftMargin + 182, topMargin + 220 + 56 + (s - 1) * nTextSpaceAdd, 40, nTextSpaceAdd)
                    e.Graphics.DrawString(Linii(cntA), Font3, CuloareText0, rctF, StrFrmt)
                    cntA = cntA + 1

                    'coloana 4: cantitatea
                    rctF = New RectangleF(leftMargin + 222, topMargin + 220 + 56 + (s - 1) * nTextSpaceAdd, 80, nTextSpaceAdd)
                    e.Graphics.DrawString(Linii(cntA), Font3, CuloareText0, rctF, StrFrmt)
                    cntA = cntA + 1

                    'coloana 5: pret unitar
                    rctF = New RectangleF(leftMargin + 302, topMargin + 220 + 56 + (s - 1) * nTextSpaceAdd, 112, nTextSpaceAdd)
                    If Not lvwCurent.SelectedItems(0).SubItems(16).Text = 1 Then
                        If bTipDoarLEI Then
                            e.Graphics.DrawString((Linii(cntA) * lvwCurent.SelectedItems(0).SubItems(16).Text).ToString(sZecimale), Font3, CuloareText0, rctF, StrFrmt)
                        Else
                            If bTipEchivLEI Then
                                e.Graphics.DrawString(CDbl(Linii(cntA)).ToString(sZecimale) + " " + lvwCurent.SelectedItems(0).SubItems(15).Text + vbCrLf + "[" + (Linii(cntA) * lvwCurent.SelectedItems(0).SubItems(16).Text).ToString(sZecimale) + " LEI]", Font3, CuloareText0, rctF, StrFrmt)
                            Else
                                e.Graphics.DrawString(CDbl(Linii(cntA)).ToString(sZecimale), Font3, CuloareText0, rctF, StrFrmt)
                            End If
                        End If
                    Else
                        e.Graphics.DrawString(CDbl(Linii(cntA)).ToString(sZecimale), Font3, CuloareText0, rctF, StrFrmt)
                    End If
                    cntA = cntA + 2

                    'coloana 6: cota TVA
                    rctF = New RectangleF(leftMargin + 414, topMargin + 220 + 56 + (s - 1) * nTextSpaceAdd, 112, nTextSpaceAdd)
                    e.Graphics.DrawString(Linii(cntA), Font3, CuloareText0, rctF, StrFrmt)
                    cntA = cntA - 1

                    'coloana 7: valoarea
                    rctF = New RectangleF(leftMargin + 526, topMargin + 220 + 56 + (s - 1) * nTextSpaceAdd, 112, nTextSpaceAdd)
                    If Not lvwCurent.SelectedItems(0).SubItems(16).Text = 1 Then
                        If bTipDoarLEI Then
                            ' In this layout, the bTipDoarLEI value is field 4 times the rate. The
                            ' short layout rebuilds the value from the lei unit price and the
                            ' quantity instead; both print in lei.
                            e.Graphics.DrawString((Linii(cntA) * lvwCurent.SelectedItems(0).SubItems(16).Text).ToString(sZecimale), Font3, CuloareText0, rctF, StrFrmt)
                        Else
                            If bTipEchivLEI Then
                                e.Graphics.DrawString(CDbl(Linii(cntA)).ToString(sZecimale) + " " + lvwCurent.SelectedItems(0).SubItems(15).Text + vbCrLf + "[" + (Linii(cntA) * lvwCurent.SelectedItems(0).SubItems(16).Text).ToString(sZecimale) + " LEI]", Font3, CuloareText0, rctF, StrFrmt)
                            Else
                                e.Graphics.DrawString(CDbl(Linii(cntA)).ToString(sZecimale), Font3, CuloareText0, rctF, StrFrmt)
                            End If
                        End If
                    Else
                        e.Graphics.DrawString(CDbl(Linii(cntA)).ToString(sZecimale), Font3, CuloareText0, rctF, StrFrmt)
                    End If

                    'tiparesc toatalul curent (formularea exemplarului 2)
                    If Not lvwCurent.SelectedItems(0).SubItems(16).Text = 1 Then
                        ' Total2 feeds the value total, and with TotalTVA it forms Total1, the
                        ' amount due printed in bTipDoarLEI mode.
                        Total2 = Total2 + (Linii(cntA) * lvwCurent.SelectedItems(0).SubItems(16).Text).ToString(sZecimale)
                    End If
                    TotalFaraTVA = TotalFaraTVA + Linii(cntA)
                    cntA = cntA + 2

                    'coloana 8: valoare TVA
                    rctF = New RectangleF(leftMargin + 638, topMargin + 220 + 56 + (s - 1) * nTextSpaceAdd, 112, nTextSpaceAdd)
                    If Not lvwCurent.SelectedItems(0).SubItems(16).Text = 1 Then
                        If bTipDoarLEI Then
                            cotaTVA = Linii(cntA - 1)
                            Select Case cotaTVA
                                Case "20%"
                                    e.Graphics.DrawString((Linii(cntA - 2) * lvwCurent.SelectedItems(0).SubItems(16).Text * 0.2).ToString(sZecimale), Font3, CuloareText0, rctF, StrFrmt)
                                    TotalTVA = TotalTVA + Linii(cntA - 2) * lvwCurent.SelectedItems(0).SubItems(16).Text * 0.2
                                Case "24%"
                                    e.Graphics.DrawString((Linii(cntA - 2) * lvwCurent.SelectedItems(0).SubItems(16).Text * 0.24).ToString(sZecimale), Font3, CuloareText0, rctF, StrFrmt)
                                    TotalTVA = TotalTVA + Linii(cntA - 2) * lvwCurent.SelectedItems(0).SubItems(16).Text * 0.24
                                Case "19%"
                                    e.Graphics.DrawString((Linii(cntA - 2) * lvwCurent.SelectedItems(0).SubItems(16).Text * 0.19).ToString(sZecimale), Font3, CuloareText0, rctF, StrFrmt)
                                    TotalTVA = TotalTVA + Linii(cntA - 2) * lvwCurent.SelectedItems(0).SubItems(16).Text * 0.19
                                Case "9%"
                                    e.Graphics.DrawString((Linii(cntA - 2) * lvwCurent.SelectedItems(0).SubItems(16).Text * 0.09).ToString(sZecimale), Font3, CuloareText0, rctF, StrFrmt)
                                    TotalTVA = TotalTVA + Linii(cntA - 2) * lvwCurent.SelectedItems(0).SubItems(16).Text * 0.09
                                Case "5%"
                                    e.Graphics.DrawString((Linii(cntA - 2) * lvwCurent.SelectedItems(0).SubItems(16).Text * 0.05).ToString(sZecimale), Font3, CuloareText0, rctF, StrFrmt)
                                    TotalTVA = TotalTVA + Linii(cntA - 2) * lvwCurent.SelectedItems(0).SubItems(16).Text * 0.05
                                Case Else
                                    e.Graphics.DrawString((Linii(cntA) * lvwCurent.SelectedItems(0).SubItems(16).Text).ToString(sZecimale), Font3, CuloareText0, rctF, StrFrmt)
                                    TotalTVA = TotalTVA + Linii(cntA) * lvwCurent.SelectedItems(0).SubItems(16).Text
                            End Select
                        Else
                            If bTipEchivLEI Then
                                cotaTVA = Linii(cntA - 1)
                                Select Case cotaTVA
                                    Case "20%"
                                        e.Graphics.DrawString(CDbl(Linii(cntA)).ToString(sZecimale) + " " + lvwCurent.SelectedItems(0).SubItems(15).Text + vbCrLf + "[" + (Linii(cntA - 2) * lvwCurent.SelectedItems(0).SubItems(16).Text * 0.2).ToString(sZecimale) + " LEI]", Font3, CuloareText0, rctF, StrFrmt)
                                        TotalTVA = TotalTVA + Linii(cntA - 2) * lvwCurent.SelectedItems(0).SubItems(16).Text * 0.2
                                    Case "24%"
                                        e.Graphics.DrawString(CDbl(Linii(cntA)).ToString(sZecimale) + " " + lvwCurent.SelectedItems(0).SubItems(15).Text + vbCrLf + "[" + (Linii(cntA - 2) * lvwCurent.SelectedItems(0).SubItems(16).Text * 0.24).ToString(sZecimale) + " LEI]", Font3, CuloareText0, rctF, StrFrmt)
                                        TotalTVA = TotalTVA + Linii(cntA - 2) * lvwCurent.SelectedItems(0).SubItems(16).Text * 0.24
                                    Case "19%"
                                        e.Graphics.DrawString(CDbl(Linii(cntA)).ToString(sZecimale) + " " + lvwCurent.SelectedItems(0).SubItems(15).Text + vbCrLf + "[" + (Linii(cntA - 2) * lvwCurent.SelectedItems(0).SubItems(16).Text * 0.19).ToString(sZecimale) + " LEI]", Font3, CuloareText0, rctF, StrFrmt)
                                        TotalTVA = TotalTVA + Linii(cntA - 2) * lvwCurent.SelectedItems(0).SubItems(16).Text * 0.19
                                    Case "9%"
                                        e.Graphics.DrawString(CDbl(Linii(cntA)).ToString(sZecimale) + " " + lvwCurent.SelectedItems(0).SubItems(15).Text + vbCrLf + "[" + (Linii(cntA - 2) * lvwCurent.SelectedItems(0).SubItems(16).Text * 0.09).ToString(sZecimale) + " LEI]", Font3, CuloareText0, rctF, StrFrmt)
                                        TotalTVA = TotalTVA + Linii(cntA - 2) * lvwCurent.SelectedItems(0).SubItems(16).Text * 0.09
                                    Case "5%"
                                        e.Graphics.DrawString(CDbl(Linii(cntA)).ToString(sZecimale) + " " + lvwCurent.SelectedItems(0).SubItems(15).Text + vbCrLf + "[" + (Linii(cntA - 2) * lvwCurent.SelectedItems(0).SubItems(16).Text * 0.05).ToString(sZecimale) + " LEI]", Font3, CuloareText0, rctF, StrFrmt)
                                        TotalTVA = TotalTVA + Linii(cntA - 2) * lvwCurent.SelectedItems(0).SubItems(16).Text * 0.05
                                    Case Else
                                        e.Graphics.DrawString(CDbl(Linii(cntA)).ToString(sZecimale) + " " + lvwCurent.SelectedItems(0).SubItems(15).Text + vbCrLf + "[" + (Linii(cntA) * lvwCurent.SelectedItems(0).SubItems(16).Text).ToString(sZecimale) + " LEI]", Font3, CuloareText0, rctF, StrFrmt)
                                        TotalTVA = TotalTVA + Linii(cntA) * lvwCurent.SelectedItems(0).SubItems(16).Text

                                End Select

                            Else
                                e.Graphics.DrawString(CDbl(Linii(cntA)).ToString(sZecimale), Font3, CuloareText0, rctF, StrFrmt)
                            End If
                        End If
                    Else
                        e.Graphics.DrawString(CDbl(Linii(cntA)).ToString(sZecimale), Font3, CuloareText0, rctF, StrFrmt)
                    End If
                    TotalFaraTVA2 = TotalFaraTVA2 + Linii(cntA)
                    cntA = cntA + 1

                    'tiparesc linie despartitoare daca e cazul
                    If Not oSettings.GetSetting("bLinieDesp") = "" Then
                        If oSettings.GetSetting("bLinieDesp") = True Then
                            e.Graphics.DrawLine(CuloareLinii, leftMargin, topMargin + 220 + 56 + ((s - 1) * nTextSpaceAdd), leftMargin + 750, topMargin + 220 + 56 + ((s - 1) * nTextSpaceAdd))
                        End If
                    End If

                Next

                'calculez totalul
                TotalProduse = TotalFaraTVA + TotalFaraTVA2
                Total1 = Total2 + TotalTVA

                'tiparesc mentiunile din josul paginii
                StrFrmt.Alignment = StringAlignment.Near
                If Not sTextReplacement = "" Then
                    Dim poz As Integer = 45
                    If Not oSettings.GetSetting("bSpatiuDblMent") = "" Then
                        If oSettings.GetSetting("bSpatiuDblMent") = True Then
                            poz = 90
                        End If
                    End If
                    ' With nEch4 = 849, a single-spaced box starts at y 35 + 849 - 45 = 839, where
                    ' the 528-tall body ends.
                    rctF = New RectangleF(leftMargin, topMargin + (nEch4) - poz, 750, poz)
                    e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                    e.Graphics.DrawString(sTextReplacement, Font3, CuloareText0, rctF, StrFrmt)
                End If
                rctF = New RectangleF(leftMargin, topMargin + (nEch4), 140, 136)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("Semnătura şi ştampila furnizorului", Font3, CuloareText0, rctF, StrFrmt)
                If Not lvwCurent.SelectedItems(0).SubItems(20).Text = "||||" Then
                    rctF = New RectangleF(leftMargin, topMargin + (nEch4) + 83, 140, 53)
                    Dim ItocmitDe() As String
                    ItocmitDe = Split(lvwCurent.SelectedItems(0).SubItems(20).Text, "|")
                    e.Graphics.DrawString("Întocmit de:" + vbCrLf + ItocmitDe(0) + vbCrLf + ItocmitDe(1) + " seria " + ItocmitDe(2) + " nr. " + ItocmitDe(3) + " CNP: " + ItocmitDe(4), Font4, CuloareText0, rctF, StrFrmt)
                End If
                rctF = New RectangleF(leftMargin + 140, topMargin + (nEch4), 274, 136)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                Dim Delegat() As String
                Delegat = Split(lvwCurent.SelectedItems(0).SubItems(11).Text, "|")
                e.Graphics.DrawString("Date privind expediţia" + vbCrLf + _
                                        "Numele delegatului " + Delegat(0) + vbCrLf + _
                                        "B.I./C.I. seria " + Delegat(1) + " nr. " + Delegat(2) + vbCrLf + _
                                        "eliberat(ă) de " + Delegat(3) + vbCrLf + _
                                        "Mijlocul de transport " + Delegat(4) + " nr. " + Delegat(5) + vbCrLf + _
                                        "Expedierea s-a făcut în prezenţa noastră la" + vbCrLf + _
                                        "data de " + Delegat(6) + " ora " + Delegat(7), _
                                    Font3, CuloareText0, rctF, StrFrmt)
                rctF = New RectangleF(leftMargin + 414, topMargin + (nEch4), 112, 68)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("Total", Font3, CuloareText0, rctF, StrFrmt)
                rctF = New RectangleF(leftMargin + 414, topMargin + (nEch4) + 68, 112, 68)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("Semnătura de primire", Font3, CuloareText0, rctF, StrFrmt)
                StrFrmt.Alignment = StringAlignment.Center
                rctF = New RectangleF(leftMargin + 526, topMargin + (nEch4), 112, 68)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                If Not lvwCurent.SelectedItems(0).SubItems(16).Text = 1 Then
                    If bTipDoarLEI Then
                        e.Graphics.DrawString(Total2.ToString("#,##0.00"), Font3, CuloareText0, rctF, StrFrmt)
                    Else
                        If bTipEchivLEI Then
                            e.Graphics.DrawString(TotalFaraTVA.ToString("#,##0.00") + " " + lvwCurent.SelectedItems(0).SubItems(15).Text + vbCrLf + "[" + Total2.ToString("#,##0.00") + " LEI]", Font3, CuloareText0, rctF, StrFrmt)
                        Else
                            e.Graphics.DrawString(TotalFaraTVA.ToString("#,##0.00"), Font3, CuloareText0, rctF, StrFrmt)
                        End If
                    End If
                Else
                    e.Graphics.DrawString(TotalFaraTVA.ToString("#,##0.00"), Font3, CuloareText0, rctF, StrFrmt)
                End If
                rctF = New RectangleF(leftMargin + 638, topMargin + (nEch4), 112, 68)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                If Not lvwCurent.SelectedItems(0).SubItems(16).Text = 1 Then
                    If bTipDoarLEI Then
                        e.Graphics.DrawString(TotalTVA.ToString("#,##0.00"), Font3, CuloareText0, rctF, StrFrmt)
                    Else
                        If bTipEchivLEI Then
                            e.Graphics.DrawString(TotalFaraTVA2.ToString("#,##0.00") + " " + lvwCurent.SelectedItems(0).SubItems(15).Text + vbCrLf + "[" + TotalTVA.ToString("#,##0.00") + " LEI]", Font3, CuloareText0, rctF, StrFrmt)
                        Else
                            e.Graphics.DrawString(TotalFaraTVA2.ToString("#,##0.00"), Font3, CuloareText0, rctF, StrFrmt)
                        End If
                    End If
                Else
                    e.Graphics.DrawString(TotalFaraTVA2.ToString("#,##0.00"), Font3, CuloareText0, rctF, StrFrmt)
                End If

                rctF = New RectangleF(leftMargin + 526, topMargin + (nEch4) + 68, 112 * 2, 68)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("Total de plată (col. 6 + col. 7)", Font3, CuloareText0, rctF, StrFrmt)
                rctF = New RectangleF(leftMargin + 526, topMargin + (nEch4) + 88, 112 * 2, 68 - 20)
                If Not lvwCurent.SelectedItems(0).SubItems(16).Text = 1 Then
                    If bTipDoarLEI Then
                        e.Graphics.DrawString(Total1.ToString("#,##0.00"), Font2, CuloareText0, rctF, StrFrmt)
                    Else
                        If bTipEchivLEI Then
                            e.Graphics.DrawString(TotalProduse.ToString("#,##0.00") + " " + lvwCurent.SelectedItems(0).SubItems(15).Text + vbCrLf + "[" + Total1.ToString("#,##0.00") + " LEI]", Font2, CuloareText0, rctF, StrFrmt)
                        Else
                            e.Graphics.DrawString(TotalProduse.ToString("#,##0.00"), Font2, CuloareText0, rctF, StrFrmt)
                        End If
                    End If
                Else
                    e.Graphics.DrawString(TotalProduse.ToString("#,##0.00"), Font2, CuloareText0, rctF, StrFrmt)
                End If

                StrFrmt.Alignment = StringAlignment.Near
            End If


        Else

            'daca tiparesc am primit marfa 
            If Not lvwCurent.SelectedItems(0).SubItems(17).Text = "" Then

                'imi setez valorile la care incep sa tratez pozitia liniei dreptunghiului (chitanta - formularea exemplarului 1)
                nEch4 = 628
                'end setari

                'creez caseta Nr. crt.
                rctF = New RectangleF(leftMargin, topMargin + 220, 40, 40)
                ' Table without VAT, with a receipt: the footer starts at 628 as in the VAT
                ' version, leaving room for the receipt at 796.
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("Nr. crt.", Font3, CuloareText0, rctF, StrFrmt)

                'creez caseta Denumirea produselor / serviciilor
                rctF = New RectangleF(leftMargin + 40, topMargin + 220, 362, 40)
                ' With no VAT columns, the name column widens from 142 to 362. The offsets 0, 40,
                ' 402, 442, 526, 638 with widths 40, 362, 40, 84, 112 and 112 still fill the 750
                ' frame, and the numbering row ends with "5 (3x4)".
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("Denumirea produselor" + vbCrLf + "sau a serviciilor", Font3, CuloareText0, rctF, StrFrmt)

                'creez caseta Unitatea de masura
                rctF = New RectangleF(leftMargin + 402, topMargin + 220, 40, 40)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("U.M.", Font3, CuloareText0, rctF, StrFrmt)

                'creez caseta Cantitatea
                rctF = New RectangleF(leftMargin + 442, topMargin + 220, 84, 40)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("Cantitatea", Font3, CuloareText0, rctF, StrFrmt)

                'creez caseta Pret
                rctF = New RectangleF(leftMargin + 526, topMargin + 220, 112, 40)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("Preţ unitar", Font3, CuloareText0, rctF, StrFrmt)

                'creez caseta Valoare
                rctF = New RectangleF(leftMargin + 638, topMargin + 220, 112, 40)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("Valoarea", Font3, CuloareText0, rctF, StrFrmt)

                'subliniez zonele tip (matricea de tiparire)
                rctF = New RectangleF(leftMargin, topMargin + 260, 40, 16)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("0", Font4, CuloareText0, rctF, StrFrmt)

                rctF = New RectangleF(leftMargin + 40, topMargin + 260, 362, 16)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("1", Font4, CuloareText0, rctF, StrFrmt)

                rctF = New RectangleF(leftMargin + 402, topMargin + 260, 40, 16)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("2", Font4, CuloareText0, rctF, StrFrmt)

                rctF = New RectangleF(leftMargin + 442, topMargin + 260, 84, 16)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("3", Font4, CuloareText0, rctF, StrFrmt)

                rctF = New RectangleF(leftMargin + 526, topMargin + 260, 112, 16)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("4", Font4, CuloareText0, rctF, StrFrmt)

                rctF = New RectangleF(leftMargin + 638, topMargin + 260, 112, 16)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("5 (3x4)", Font4, CuloareText0, rctF, StrFrmt)

                Dim nLinieV As Integer
                'imi setez valorile la care incep sa tratez pozitia liniei dreptunghiului (corp text)
                If Not sTextReplacement = "" Then
                    If Not oSettings.GetSetting("bSpatiuDblMent") = "" Then
                        If oSettings.GetSetting("bSpatiuDblMent") = True Then
                            ' The same 262, 307 and 352 heights as the VAT table with a receipt,
                            ' written here as plain numbers.
                            nLinieV = 262
                        Else
                            nLinieV = 307
                        End If
                    Else
                        nLinieV = 307

                    End If
                Else
                    nLinieV = 352
                End If

                'creez casetele  corp text
                rctF = New RectangleF(leftMargin, topMargin + 220 + 56, 40, nLinieV)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))

                rctF = New RectangleF(leftMargin + 40, topMargin + 220 + 56, 362, nLinieV)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))

                rctF = New RectangleF(leftMargin + 402, topMargin + 220 + 56, 40, nLinieV)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))

                rctF = New RectangleF(leftMargin + 442, topMargin + 220 + 56, 84, nLinieV)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))

                rctF = New RectangleF(leftMargin + 526, topMargin + 220 + 56, 112, nLinieV)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))

                rctF = New RectangleF(leftMargin + 638, topMargin + 220 + 56, 112, nLinieV)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))

                'preiau datele de pe produse
                Linii = Split(lvwCurent.SelectedItems(0).SubItems(12).Text, "|")
                Dim cnt As Integer = 0
                Dim cntA As Integer = 0
                Dim i As Integer
                For i = 1 To Len(lvwCurent.SelectedItems(0).SubItems(12).Text)
                    If Mid(lvwCurent.SelectedItems(0).SubItems(12).Text, i, 1) = "|" Then
                        cnt = cnt + 1
                    End If
                Next
                cnt = cnt / 7
                Dim nTextLine As Integer
                nTextLine = cnt
                For s = 1 To nTextLine

                    'Coloana 1: Nr. crt.
                    StrFrmt = New StringFormat(StringFormatFlags.NoClip)
                    StrFrmt.Alignment = StringAlignment.Center

                    rctF = New RectangleF(leftMargin, topMargin + 220 + 56 + (s - 1) * nTextSpaceAdd, 40, nTextSpaceAdd)
                    e.Graphics.DrawString(s, Font3, CuloareText0, rctF, StrFrmt)

                    'Coloana 2: denumirea produselor
                    StrFrmt = New StringFormat(StringFormatFlags.NoClip)
                    StrFrmt.Alignment = StringAlignment.Near

                    rctF = New RectangleF(leftMargin + 40, topMargin + 220 + 56 + (s - 1) * nTextSpaceAdd, 362, nTextSpaceAdd)
                    e.Graphics.DrawString(Linii(cntA), Font3, CuloareText0, rctF, StrFrmt)
                    cntA = cntA + 1

                    'Coloana 3: u.m.
                    StrFrmt = New StringFormat(StringFormatFlags.NoClip)
                    StrFrmt.Alignment = StringAlignment.Center

                    rctF = New RectangleF(leftMargin + 402, topMargin + 220 + 56 + (s - 1) * nTextSpaceAdd, 40, nTextSpaceAdd)
                    e.Graphics.DrawString(Linii(cntA), Font3, CuloareText0, rctF, StrFrmt)
                    cntA = cntA + 1

                    'Coloana 4: cantitatea
                    rctF = New RectangleF(leftMargin + 442, topMargin + 220 + 56 + (s - 1) * nTextSpaceAdd, 84, nTextSpaceAdd)
                    e.Graphics.DrawString(Linii(cntA), Font3, CuloareText0, rctF, StrFrmt)
                    cntA = cntA + 1

                    'Coloana 5: pretul unitar
                    rctF = New RectangleF(leftMargin + 526, topMargin + 220 + 56 + (s - 1) * nTextSpaceAdd, 112, nTextSpaceAdd)
                    If Not lvwCurent.SelectedItems(0).SubItems(16).Text = 1 Then
                        If bTipDoarLEI Then
                            e.Graphics.DrawString((Linii(cntA) * lvwCurent.SelectedItems(0).SubItems(16).Text).ToString(sZecimale), Font3, CuloareText0, rctF, StrFrmt)
                        Else
                            If bTipEchivLEI Then
                                e.Graphics.DrawString(CDbl(Linii(cntA)).ToString(sZecimale) + " " + lvwCurent.SelectedItems(0).SubItems(15).Text + vbCrLf + "[" + (Linii(cntA) * lvwCurent.SelectedItems(0).SubItems(16).Text).ToString(sZecimale) + " LEI]", Font3, CuloareText0, rctF, StrFrmt)
                            Else
                                e.Graphics.DrawString(CDbl(Linii(cntA)).ToString(sZecimale), Font3, CuloareText0, rctF, StrFrmt)
                            End If
                        End If
                    Else
                        e.Graphics.DrawString(CDbl(Linii(cntA)).ToString(sZecimale), Font3, CuloareText0, rctF, StrFrmt)
                    End If
                    ' Only one step from the price (3) to the value (4), because this table shows
                    ' no rate or VAT column.
                    cntA = cntA + 1

                    'Coloana 7: valoarea
                    rctF = New RectangleF(leftMargin + 638, topMargin + 220 + 56 + (s - 1) * nTextSpaceAdd, 112, nTextSpaceAdd)
                    If Not lvwCurent.SelectedItems(0).SubItems(16).Text = 1 Then
                        If bTipDoarLEI Then
                            e.Graphics.DrawString((Linii(cntA) * lvwCurent.SelectedItems(0).SubItems(16).Text).ToString(sZecimale), Font3, CuloareText0, rctF, StrFrmt)
                        Else
                            If bTipEchivLEI Then
                                e.Graphics.DrawString(CDbl(Linii(cntA)).ToString(sZecimale) + " " + lvwCurent.SelectedItems(0).SubItems(15).Text + vbCrLf + "[" + (Linii(cntA) * lvwCurent.SelectedItems(0).SubItems(16).Text).ToString(sZecimale) + " LEI]", Font3, CuloareText0, rctF, StrFrmt)
                            Else
                                e.Graphics.DrawString(CDbl(Linii(cntA)).ToString(sZecimale), Font3, CuloareText0, rctF, StrFrmt)
                            End If
                        End If
                    Else
                        e.Graphics.DrawString(CDbl(Linii(cntA)).ToString(sZecimale), Font3, CuloareText0, rctF, StrFrmt)
                    End If

                    'Calculeaza totalul ocupat
                    If Not lvwCurent.SelectedItems(0).SubItems(16).Text = 1 Then
                        ' Here Total1 collects the lei value directly, since there is no VAT to
                        ' add. It is the amount printed and spelled out in bTipDoarLEI mode.
                        Total1 = Total1 + (Linii(cntA) * lvwCurent.SelectedItems(0).SubItems(16).Text).ToString(sZecimale)
                    End If
                    TotalFaraTVA = TotalFaraTVA + Linii(cntA)
                    ' Moves to the VAT field, adds nothing for it, then skips to the next name.
                    ' The steps are +1, +1, +1, +1, +1, +2, a net 7 per product, so the
                    ' seven-field record is kept even though fields 5 and 6 are not shown.
                    cntA = cntA + 1
                    TotalFaraTVA2 = TotalFaraTVA2 + 0
                    cntA = cntA + 2

                    'tiparesc linie despartitoare daca e cazul
                    If Not oSettings.GetSetting("bLinieDesp") = "" Then
                        If oSettings.GetSetting("bLinieDesp") = True Then
                            e.Graphics.DrawLine(CuloareLinii, leftMargin, topMargin + 220 + 56 + ((s - 1) * nTextSpaceAdd), leftMargin + 750, topMargin + 220 + 56 + ((s - 1) * nTextSpaceAdd))
                        End If
                    End If

                Next

                ' TotalFaraTVA2 stays at zero, so TotalProduse equals the sum of the row values.
                TotalProduse = TotalFaraTVA + TotalFaraTVA2

                'Tipareste mentiunile din josul facturii
                StrFrmt.Alignment = StringAlignment.Near
                If Not sTextReplacement = "" Then
                    Dim poz As Integer = 45
                    If Not oSettings.GetSetting("bSpatiuDblMent") = "" Then
                        If oSettings.GetSetting("bSpatiuDblMent") = True Then
                            poz = 90
                        End If
                    End If
                    rctF = New RectangleF(leftMargin, topMargin + (nEch4) - poz, 750, poz)
                    e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                    e.Graphics.DrawString(sTextReplacement, Font3, CuloareText0, rctF, StrFrmt)
                End If
                rctF = New RectangleF(leftMargin, topMargin + (nEch4), 140, 136)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("Semnătura şi ştampila furnizorului", Font3, CuloareText0, rctF, StrFrmt)
                If Not lvwCurent.SelectedItems(0).SubItems(20).Text = "||||" Then
                    rctF = New RectangleF(leftMargin, topMargin + (nEch4) + 83, 140, 53)
                    Dim ItocmitDe() As String
                    ItocmitDe = Split(lvwCurent.SelectedItems(0).SubItems(20).Text, "|")
                    e.Graphics.DrawString("Întocmit de:" + vbCrLf + ItocmitDe(0) + vbCrLf + ItocmitDe(1) + " seria " + ItocmitDe(2) + " nr. " + ItocmitDe(3) + " CNP: " + ItocmitDe(4), Font4, CuloareText0, rctF, StrFrmt)
                End If

                rctF = New RectangleF(leftMargin + 140, topMargin + (nEch4), 274, 136)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                Dim Delegat() As String
                Delegat = Split(lvwCurent.SelectedItems(0).SubItems(11).Text, "|")
                e.Graphics.DrawString("Date privind expediţia" + vbCrLf + _
                                        "Numele delegatului " + Delegat(0) + vbCrLf + _
                                        "B.I./C.I. seria " + Delegat(1) + " nr. " + Delegat(2) + vbCrLf + _
                                        "eliberat(ă) de " + Delegat(3) + vbCrLf + _
                                        "Mijlocul de transport " + Delegat(4) + " nr. " + Delegat(5) + vbCrLf + _
                                        "Expedierea s-a făcut în prezenţa noastră la" + vbCrLf + _
                                        "data de " + Delegat(6) + " ora " + Delegat(7), _
                                    Font3, CuloareText0, rctF, StrFrmt)

                ' The receipt signature spans 414 to 638 at full footer height. The amount due
                ' takes the last 112-wide column, with its caption on top and the amount 20 units
                ' lower.
                rctF = New RectangleF(leftMargin + 414, topMargin + (nEch4), 224, 136)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("Semnătura de primire", Font3, CuloareText0, rctF, StrFrmt)
                StrFrmt.Alignment = StringAlignment.Center
                rctF = New RectangleF(leftMargin + 638, topMargin + (nEch4), 112, 136)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("Total de plată", Font3, CuloareText0, rctF, StrFrmt)
                rctF = New RectangleF(leftMargin + 638, topMargin + (nEch4) + 20, 112, 48)
                If Not lvwCurent.SelectedItems(0).SubItems(16).Text = 1 Then
                    If bTipDoarLEI Then
                        e.Graphics.DrawString(Total1.ToString("#,##0.00"), Font2, CuloareText0, rctF, StrFrmt)
                    Else
                        If bTipEchivLEI Then
                            e.Graphics.DrawString(TotalProduse.ToString("#,##0.00") + " " + lvwCurent.SelectedItems(0).SubItems(15).Text + vbCrLf + "[" + Total1.ToString("#,##0.00") + " LEI]", Font2, CuloareText0, rctF, StrFrmt)
                        Else
                            e.Graphics.DrawString(TotalProduse.ToString("#,##0.00"), Font2, CuloareText0, rctF, StrFrmt)
                        End If
                    End If
                Else
                    e.Graphics.DrawString(TotalProduse.ToString("#,##0.00"), Font2, CuloareText0, rctF, StrFrmt)
                End If

                StrFrmt.Alignment = StringAlignment.Near
            Else

                'imi setez valorile la care incep sa tratez pozitia liniei dreptunghiului (chitanta - formularea exemplarului 1)
                nEch4 = 849
                'end setari

                'creez caseta Nr. crt.
                rctF = New RectangleF(leftMargin, topMargin + 220, 40, 40)
                ' Full-page table without VAT: the footer is at 849 and no receipt follows.
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("Nr. crt.", Font3, CuloareText0, rctF, StrFrmt)

                'creez caseta Denumirea produselor / serviciilor
                rctF = New RectangleF(leftMargin + 40, topMargin + 220, 362, 40)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("Denumirea produselor" + vbCrLf + "sau a serviciilor", Font3, CuloareText0, rctF, StrFrmt)

                'creez caseta Unitatea de masura
                rctF = New RectangleF(leftMargin + 402, topMargin + 220, 40, 40)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("U.M.", Font3, CuloareText0, rctF, StrFrmt)

                'creez caseta Cantitatea
                rctF = New RectangleF(leftMargin + 442, topMargin + 220, 84, 40)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("Cantitatea", Font3, CuloareText0, rctF, StrFrmt)

                'creez caseta Pret
                rctF = New RectangleF(leftMargin + 526, topMargin + 220, 112, 40)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("Preţ unitar", Font3, CuloareText0, rctF, StrFrmt)

                'creez caseta Valoare
                rctF = New RectangleF(leftMargin + 638, topMargin + 220, 112, 40)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("Valoarea", Font3, CuloareText0, rctF, StrFrmt)

                'subliniez zonele tip (matricea de tiparire)
                rctF = New RectangleF(leftMargin, topMargin + 260, 40, 16)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("0", Font4, CuloareText0, rctF, StrFrmt)

                rctF = New RectangleF(leftMargin + 40, topMargin + 260, 362, 16)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("1", Font4, CuloareText0, rctF, StrFrmt)

                rctF = New RectangleF(leftMargin + 402, topMargin + 260, 40, 16)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("2", Font4, CuloareText0, rctF, StrFrmt)

                rctF = New RectangleF(leftMargin + 442, topMargin + 260, 84, 16)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("3", Font4, CuloareText0, rctF, StrFrmt)

                rctF = New RectangleF(leftMargin + 526, topMargin + 260, 112, 16)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("4", Font4, CuloareText0, rctF, StrFrmt)

                rctF = New RectangleF(leftMargin + 638, topMargin + 260, 112, 16)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("5 (3x4)", Font4, CuloareText0, rctF, StrFrmt)

                Dim nLinieV As Integer
                'imi setez valorile la care incep sa tratez pozitia liniei dreptunghiului (corp text)
                If Not sTextReplacement = "" Then
                    If Not oSettings.GetSetting("bSpatiuDblMent") = "" Then
                        If oSettings.GetSetting("bSpatiuDblMent") = True Then
                            ' 483, 528 and 573 repeat the full-page heights of the VAT table,
                            ' ending at 759, 804 and 849.
                            nLinieV = 483
                        Else
                            nLinieV = 528
                        End If
                    Else
                        nLinieV = 528
                    End If
                Else
                    nLinieV = 573
                End If

                'creez casetele  corp text
                rctF = New RectangleF(leftMargin, topMargin + 220 + 56, 40, nLinieV)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))

                rctF = New RectangleF(leftMargin + 40, topMargin + 220 + 56, 362, nLinieV)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))

                rctF = New RectangleF(leftMargin + 402, topMargin + 220 + 56, 40, nLinieV)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))

                rctF = New RectangleF(leftMargin + 442, topMargin + 220 + 56, 84, nLinieV)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))

                rctF = New RectangleF(leftMargin + 526, topMargin + 220 + 56, 112, nLinieV)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))

                rctF = New RectangleF(leftMargin + 638, topMargin + 220 + 56, 112, nLinieV)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))

                'preiau datele de pe produse
                Linii = Split(lvwCurent.SelectedItems(0).SubItems(12).Text, "|")
                Dim cnt As Integer = 0
                Dim cntA As Integer = 0
                Dim i As Integer
                For i = 1 To Len(lvwCurent.SelectedItems(0).SubItems(12).Text)
                    If Mid(lvwCurent.SelectedItems(0).SubItems(12).Text, i, 1) = "|" Then
                        cnt = cnt + 1
                    End If
                Next
                cnt = cnt / 7
                Dim nTextLine As Integer
                nTextLine = cnt
                ' The six-column rows use the same row height and the same y formula as the other
                ' three layouts.
                For s = 1 To nTextLine

                    'Coloana 1: Nr. crt.
                    StrFrmt = New StringFormat(StringFormatFlags.NoClip)
                    StrFrmt.Alignment = StringAlignment.Center

                    rctF = New RectangleF(leftMargin, topMargin + 220 + 56 + (s - 1) * nTextSpaceAdd, 40, nTextSpaceAdd)
                    e.Graphics.DrawString(s, Font3, CuloareText0, rctF, StrFrmt)

                    'Coloana 2: denumirea produselor
                    StrFrmt = New StringFormat(StringFormatFlags.NoClip)
                    StrFrmt.Alignment = StringAlignment.Near

                    rctF = New RectangleF(leftMargin + 40, topMargin + 220 + 56 + (s - 1) * nTextSpaceAdd, 362, nTextSpaceAdd)
                    e.Graphics.DrawString(Linii(cntA), Font3, CuloareText0, rctF, StrFrmt)
                    cntA = cntA + 1

                    'Coloana 3: u.m.
                    StrFrmt = New StringFormat(StringFormatFlags.NoClip)
                    StrFrmt.Alignment = StringAlignment.Center

                    rctF = New RectangleF(leftMargin + 402, topMargin + 220 + 56 + (s - 1) * nTextSpaceAdd, 40, nTextSpaceAdd)
                    e.Graphics.DrawString(Linii(cntA), Font3, CuloareText0, rctF, StrFrmt)
                    cntA = cntA + 1

                    'Coloana 4: cantitatea
                    rctF = New RectangleF(leftMargin + 442, topMargin + 220 + 56 + (s - 1) * nTextSpaceAdd, 84, nTextSpaceAdd)
                    e.Graphics.DrawString(Linii(cntA), Font3, CuloareText0, rctF, StrFrmt)
                    cntA = cntA + 1

                    'Coloana 5: pretul unitar
                    rctF = New RectangleF(leftMargin + 526, topMargin + 220 + 56 + (s - 1) * nTextSpaceAdd, 112, nTextSpaceAdd)
                    If Not lvwCurent.SelectedItems(0).SubItems(16).Text = 1 Then
                        If bTipDoarLEI Then
                            e.Graphics.DrawString((Linii(cntA) * lvwCurent.SelectedItems(0).SubItems(16).Text).ToString(sZecimale), Font3, CuloareText0, rctF, StrFrmt)
                        Else
                            If bTipEchivLEI Then
                                e.Graphics.DrawString(CDbl(Linii(cntA)).ToString(sZecimale) + " " + lvwCurent.SelectedItems(0).SubItems(15).Text + vbCrLf + "[" + (Linii(cntA) * lvwCurent.SelectedItems(0).SubItems(16).Text).ToString(sZecimale) + " LEI]", Font3, CuloareText0, rctF, StrFrmt)
                            Else
                                e.Graphics.DrawString(CDbl(Linii(cntA)).ToString(sZecimale), Font3, CuloareText0, rctF, StrFrmt)
                            End If
                        End If
                    Else
                        e.Graphics.DrawString(CDbl(Linii(cntA)).ToString(sZecimale), Font3, CuloareText0, rctF, StrFrmt)
                    End If
                    cntA = cntA + 1

                    'Coloana 7: valoarea
                    rctF = New RectangleF(leftMargin + 638, topMargin + 220 + 56 + (s - 1) * nTextSpaceAdd, 112, nTextSpaceAdd)
                    If Not lvwCurent.SelectedItems(0).SubItems(16).Text = 1 Then
                        If bTipDoarLEI Then
                            e.Graphics.DrawString((Linii(cntA) * lvwCurent.SelectedItems(0).SubItems(16).Text).ToString(sZecimale), Font3, CuloareText0, rctF, StrFrmt)
                        Else
                            If bTipEchivLEI Then
                                e.Graphics.DrawString(CDbl(Linii(cntA)).ToString(sZecimale) + " " + lvwCurent.SelectedItems(0).SubItems(15).Text + vbCrLf + "[" + (Linii(cntA) * lvwCurent.SelectedItems(0).SubItems(16).Text).ToString(sZecimale) + " LEI]", Font3, CuloareText0, rctF, StrFrmt)
                            Else
                                e.Graphics.DrawString(CDbl(Linii(cntA)).ToString(sZecimale), Font3, CuloareText0, rctF, StrFrmt)
                            End If
                        End If
                    Else
                        e.Graphics.DrawString(CDbl(Linii(cntA)).ToString(sZecimale), Font3, CuloareText0, rctF, StrFrmt)
                    End If

                    'Calculeaza totalul ocupat
                    If Not lvwCurent.SelectedItems(0).SubItems(16).Text = 1 Then
                        Total1 = Total1 + (Linii(cntA) * lvwCurent.SelectedItems(0).SubItems(16).Text).ToString(sZecimale)
                    End If
                    TotalFaraTVA = TotalFaraTVA + Linii(cntA)
                    cntA = cntA + 1
                    TotalFaraTVA2 = TotalFaraTVA2 + 0
                    cntA = cntA + 2

                    'tiparesc linie despartitoare daca e cazul
                    If Not oSettings.GetSetting("bLinieDesp") = "" Then
                        If oSettings.GetSetting("bLinieDesp") = True Then
                            e.Graphics.DrawLine(CuloareLinii, leftMargin, topMargin + 220 + 56 + ((s - 1) * nTextSpaceAdd), leftMargin + 750, topMargin + 220 + 56 + ((s - 1) * nTextSpaceAdd))
                        End If
                    End If

                Next

                TotalProduse = TotalFaraTVA + TotalFaraTVA2

                'Tipareste mentiunile din josul facturii
                StrFrmt.Alignment = StringAlignment.Near
                If Not sTextReplacement = "" Then
                    Dim poz As Integer = 45
                    If Not oSettings.GetSetting("bSpatiuDblMent") = "" Then
                        If oSettings.GetSetting("bSpatiuDblMent") = True Then
                            poz = 90
                        End If
                    End If
                    rctF = New RectangleF(leftMargin, topMargin + (nEch4) - poz, 750, poz)
                    e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                    e.Graphics.DrawString(sTextReplacement, Font3, CuloareText0, rctF, StrFrmt)
                End If
                rctF = New RectangleF(leftMargin, topMargin + (nEch4), 140, 136)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("Semnătura şi ştampila furnizorului", Font3, CuloareText0, rctF, StrFrmt)
                If Not lvwCurent.SelectedItems(0).SubItems(20).Text = "||||" Then
                    rctF = New RectangleF(leftMargin, topMargin + (nEch4) + 83, 140, 53)
                    Dim ItocmitDe() As String
                    ItocmitDe = Split(lvwCurent.SelectedItems(0).SubItems(20).Text, "|")
                    e.Graphics.DrawString("Întocmit de:" + vbCrLf + ItocmitDe(0) + vbCrLf + ItocmitDe(1) + " seria " + ItocmitDe(2) + " nr. " + ItocmitDe(3) + " CNP: " + ItocmitDe(4), Font4, CuloareText0, rctF, StrFrmt)
                End If
                rctF = New RectangleF(leftMargin + 140, topMargin + (nEch4), 274, 136)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                Dim Delegat() As String
                Delegat = Split(lvwCurent.SelectedItems(0).SubItems(11).Text, "|")
                e.Graphics.DrawString("Date privind expediţia" + vbCrLf + _
                                        "Numele delegatului " + Delegat(0) + vbCrLf + _
                                        "B.I./C.I. seria " + Delegat(1) + " nr. " + Delegat(2) + vbCrLf + _
                                        "eliberat(ă) de " + Delegat(3) + vbCrLf + _
                                        "Mijlocul de transport " + Delegat(4) + " nr. " + Delegat(5) + vbCrLf + _
                                        "Expedierea s-a făcut în prezenţa noastră la" + vbCrLf + _
                                        "data de " + Delegat(6) + " ora " + Delegat(7), _
                                    Font3, CuloareText0, rctF, StrFrmt)

                rctF = New RectangleF(leftMargin + 414, topMargin + (nEch4), 224, 136)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("Semnătura de primire", Font3, CuloareText0, rctF, StrFrmt)
                StrFrmt.Alignment = StringAlignment.Center
                rctF = New RectangleF(leftMargin + 638, topMargin + (nEch4), 112, 136)
                e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
                e.Graphics.DrawString("Total de plată", Font3, CuloareText0, rctF, StrFrmt)
                rctF = New RectangleF(leftMargin + 638, topMargin + (nEch4) + 20, 112, 48)
                If Not lvwCurent.SelectedItems(0).SubItems(16).Text = 1 Then
                    If bTipDoarLEI Then
                        e.Graphics.DrawString(Total1.ToString("#,##0.00"), Font2, CuloareText0, rctF, StrFrmt)
                    Else
                        If bTipEchivLEI Then
                            e.Graphics.DrawString(TotalProduse.ToString("#,##0.00") + " " + lvwCurent.SelectedItems(0).SubItems(15).Text + vbCrLf + "[" + Total1.ToString("#,##0.00") + " LEI]", Font2, CuloareText0, rctF, StrFrmt)
                        Else
                            e.Graphics.DrawString(TotalProduse.ToString("#,##0.00"), Font2, CuloareText0, rctF, StrFrmt)
                        End If
                    End If
                Else
                    e.Graphics.DrawString(TotalProduse.ToString("#,##0.00"), Font2, CuloareText0, rctF, StrFrmt)
                End If

                StrFrmt.Alignment = StringAlignment.Near
            End If
        End If

        'tiparesc copyright 
        StrFrmt.Alignment = StringAlignment.Far
        ' The credit line is right-aligned just under the footer row at nEch4 + 136, using the
        ' nEch4 set by the layout: y 764 in the short layouts and 985 in the full-page ones.
        rctF = New RectangleF(leftMargin + 526, topMargin + (nEch4) + 136, 112 * 2, 20)
        e.Graphics.DrawString("Tipărit cu invoiceXP", Font4, CuloareText0, rctF, StrFrmt)

        'tratez factura incasata
        If Not lvwCurent.SelectedItems(0).SubItems(17).Text = "" Then
            ' The receipt block is drawn only when a receipt number exists, which is exactly when
            ' a short layout was chosen above, so it lands in the space those layouts left free.
            StrFrmt.Alignment = StringAlignment.Near

            'imi setez valorile la care incep sa tratez pozitia liniei dreptunghiului (factura incasata)
            nEch4 = 796
            'end setari

            rctF = New RectangleF(leftMargin, topMargin + (nEch4), 750, 206)
            ' The receipt frame runs from y 796 to 1002 (206 tall) across the full 750 width,
            ' starting 12 units below the 20-tall credit line.
            e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
            ' Unlike the invoice header, each supplier line here is added only when its setting is
            ' not empty, and no bank accounts are listed. When Denumire is empty, the text starts
            ' with a blank line.
            strFac = ""
            If Not oSettings.GetSetting("Denumire") = "" Then
                If bDemoVersion Then
                    strFac = "Furnizor: " + oSettings.GetSetting("Denumire") + " DEMO"
                Else
                    strFac = "Furnizor: " + sDenumireFirma
                End If
            End If
            If Not oSettings.GetSetting("NrRegCom") = "" Then
                strFac = strFac + vbCrLf + "Nr. Reg. Com.: " + oSettings.GetSetting("NrRegCom")
            End If
            If Not oSettings.GetSetting("CIF") = "" Then
                strFac = strFac + vbCrLf + "C.I.F.: " + oSettings.GetSetting("CIF")
            End If
            If Not oSettings.GetSetting("Sediul") = "" Then
                strFac = strFac + vbCrLf + "Sediul: " + oSettings.GetSetting("Sediul")
            End If
            If Not oSettings.GetSetting("Judetul") = "" Then
                strFac = strFac + vbCrLf + "Judeţul: " + oSettings.GetSetting("Judetul")
            End If
            If Not oSettings.GetSetting("CapitalSocial") = "" Then
                strFac = strFac + vbCrLf + "Capital social: " + oSettings.GetSetting("CapitalSocial")
            End If
            If Not oSettings.GetSetting("AlteInformatii") = "" Then
                strFac = strFac + vbCrLf + oSettings.GetSetting("AlteInformatii")
            End If
            rctF = New RectangleF(leftMargin, topMargin + (nEch4), 270, 120)
            e.Graphics.DrawString(strFac, Font3, CuloareText0, rctF, StrFrmt)

            StrFrmt.Alignment = StringAlignment.Center

            ' The demo title gets a box 20 wider and shifted 10 to the left, to fit the longer
            ' text.
            If bDemoVersion Then
                rctF = New RectangleF(leftMargin + 270 - 10, topMargin + (nEch4) + 20, 230, 40)
                e.Graphics.DrawString("CHITANŢĂ DEMO", Font1, CuloareText0, rctF, StrFrmt)
            Else
                rctF = New RectangleF(leftMargin + 270, topMargin + (nEch4) + 20, 210, 40)
                e.Graphics.DrawString("CHITANŢĂ", Font1, CuloareText0, rctF, StrFrmt)
            End If

            StrFrmt.Alignment = StringAlignment.Near

            rctF = New RectangleF(leftMargin + 270, topMargin + (nEch4) + 60, 210, 45)
            e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(rctF))
            ' The receipt's series, number and date come from SubItems(18), SubItems(17) and
            ' SubItems(19).
            e.Graphics.DrawString("Serie: " + lvwCurent.SelectedItems(0).SubItems(18).Text + vbCrLf + _
                                    "Nr.: " + lvwCurent.SelectedItems(0).SubItems(17).Text + vbCrLf + _
                                    "Data (ziua, luna, anul): " + lvwCurent.SelectedItems(0).SubItems(19).Text, _
                                Font3, CuloareText0, rctF, StrFrmt)

            'transfer in cuvinte suma totala (ultima)
            Dim i As Integer = 1
            ' i starts at 1 as the "no comma found" marker. The scan below leaves it at the
            ' position of the last comma in the formatted total.
            Dim j As Integer
            Dim Intreg As String
            Dim Zecimale As String
            Dim sTotalCheck As String
            ' The amount text uses the lei total Total1 only for a foreign-currency document
            ' printed with bTipDoarLEI; in the other cases it uses the document-currency total
            ' TotalProduse.
            If Not lvwCurent.SelectedItems(0).SubItems(16).Text = 1 Then
                If bTipDoarLEI Then
                    sTotalCheck = Total1.ToString("#,##0.00")
                Else
                    sTotalCheck = TotalProduse.ToString("#,##0.00")
                End If
            Else
                sTotalCheck = TotalProduse.ToString("#,##0.00")
            End If
            ' The whole string is scanned, so i ends on the last comma. Which character that is
            ' depends on the separators that the current culture writes for "#,##0.00".
            For j = 1 To Len(sTotalCheck)
                If Mid(sTotalCheck, j, 1) = "," Then
                    i = j
                End If
            Next
            ' Currency name and subunit: lei mode prints "LEI" with "bani". Otherwise the row's
            ' currency code is used, with "bani" for "LEI" or "RON" and "cenţi" for any other
            ' code.
            Dim sValuta, sAlteValute, sBan As String
            If bTipDoarLEI Then
                sValuta = "LEI"
                sBan = "bani"
            Else
                sValuta = lvwCurent.SelectedItems(0).SubItems(15).Text
                If sValuta = "LEI" Or sValuta = "RON" Then
                    sBan = "bani"
                Else
                    sBan = "cenţi"
                End If

            End If
            ' When no comma was found, the whole formatted total goes to GetAllLitera, followed by
            ' the currency name.
            If i = 1 Then
                sAlteValute = GetAllLitera(sTotalCheck) + " " + sValuta
            Else
                ' Splits at the comma and keeps the comma in the whole-number part. For
                ' "1.234,50", i is 6, Intreg is "1.234," and Zecimale is "50".
                Intreg = Mid(sTotalCheck, 1, i)
                Zecimale = Mid(sTotalCheck, i + 1, Len(sTotalCheck) - i)
                ' Val("00") is 0, so for a whole amount the full string is passed once and no
                ' subunit is printed. Otherwise both parts are passed separately and joined with "
                ' si " and the subunit name.
                If Val(Zecimale) = 0 Then
                    sAlteValute = GetAllLitera(sTotalCheck) + " " + sValuta
                Else
                    sAlteValute = GetAllLitera(Intreg) + " " + sValuta + " si " + GetAllLitera(Zecimale) + " " + sBan
                End If
            End If

            'tiparesc legenda pentru factura incasata
            rctF = New RectangleF(leftMargin, topMargin + (nEch4) + 120, 750, 60)
            ' Receipt text: the payer's name, tax code, register number and address from
            ' SubItems(4), SubItems(6), SubItems(5) and SubItems(7). It then gives the amount as
            ' formatted digits and as GetAllLitera's text, and the series, number and date of the
            ' invoice being paid.
            If bDemoVersion Then
                e.Graphics.DrawString("Am primit de la: " + lvwCurent.SelectedItems(0).SubItems(4).Text + " DEMO" + _
                                    ", CIF/CUI/CNP: " + lvwCurent.SelectedItems(0).SubItems(6).Text + _
                                    ", Nr. ORC: " + lvwCurent.SelectedItems(0).SubItems(5).Text + _
                                    vbCrLf + "Adresa: " + lvwCurent.SelectedItems(0).SubItems(7).Text + vbCrLf + _
                                    "Suma de: " + sTotalCheck + " adică " + sAlteValute + vbCrLf + _
                                    "Reprezentând contravaloarea facturii seria " + lvwCurent.SelectedItems(0).SubItems(1).Text + " numărul " + lvwCurent.SelectedItems(0).Text + "/" + lvwCurent.SelectedItems(0).SubItems(2).Text, _
                                Font3, CuloareText0, rctF, StrFrmt)
            Else
                e.Graphics.DrawString("Am primit de la: " + lvwCurent.SelectedItems(0).SubItems(4).Text + _
                                    ", CIF/CUI/CNP: " + lvwCurent.SelectedItems(0).SubItems(6).Text + _
                                    ", Nr. ORC: " + lvwCurent.SelectedItems(0).SubItems(5).Text + _
                                    vbCrLf + "Adresa: " + lvwCurent.SelectedItems(0).SubItems(7).Text + vbCrLf + _
                                    "Suma de: " + sTotalCheck + " adică " + sAlteValute + vbCrLf + _
                                    "Reprezentând contravaloarea facturii seria " + lvwCurent.SelectedItems(0).SubItems(1).Text + " numărul " + lvwCurent.SelectedItems(0).Text + "/" + lvwCurent.SelectedItems(0).SubItems(2).Text, _
                                Font3, CuloareText0, rctF, StrFrmt)
            End If

            'tiparesc casier
            rctF = New RectangleF(leftMargin + 560, topMargin + (nEch4) + 180, 190, 20)
            ' The cashier caption sits at the lower right of the receipt frame, 180 below its top
            ' edge.
            e.Graphics.DrawString("Casier,", Font3, CuloareText0, rctF, StrFrmt)

            'tiparesc inca o data logo-ul, daca e cazul
            If oSettings.GetSetting("Logo") = "DA" Then
                ' The logo is loaded from disk again and replaces the image loaded for the header.
                ' It is placed at the top right of the receipt.
                Dim sLogoPath As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location) & "/logo.tmp"
                If File.Exists(sLogoPath) Then
                    If PBLogo.Image IsNot Nothing Then PBLogo.Image.Dispose()
                    PBLogo.Image = New Bitmap(sLogoPath)
                    rctF = New RectangleF(leftMargin + 530, topMargin + (nEch4) + 10, 210, 80)
                    e.Graphics.DrawImage(PBLogo.Image, rctF)
                End If
            End If
        End If

        'dispose obiectele grafice
        CuloareText0.Dispose()
        ' The brush, pen and four fonts are created on each call, so they are disposed before the
        ' handler returns.
        CuloareLinii.Dispose()
        Font1.Dispose()
        Font2.Dispose()
        Font3.Dispose()
        Font4.Dispose()


        ' End-of-page bookkeeping. With pageTotal = 1, the first page makes pageCount 1 and the
        ' test 1 < 1 fails. The counters then return to zero with HasMorePages set to False, so
        ' the next preview refresh or print starts a new one-page run.
        pageCount = pageCount + 1
        If pageCount < pageTotal Then
            e.HasMorePages = True
        Else
            pageCount = 0
            pageTotal = 0
            nNr = 1
            e.HasMorePages = False
        End If

    End Sub
End Class
