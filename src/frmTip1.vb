' Lays out one invoice, and a receipt under it when the invoice has one, on a single printed page,
' and lets the user preview, zoom, page through and print it. PrintDocument1's PrintPage handler
' does all the drawing. It reads the invoice from the selected row of a list view, reads layout
' and supplier data from AppSettings and some program-wide flags, and places every box at fixed
' offsets. On its first call of each render that handler sets pageTotal and nNrOfPages to 1. When
' it reports the last page it clears pageCount and pageTotal, so the next render starts from zero.
' The page buttons only move DisplayPage between 0 and nNrOfPages - 1 and copy it into the
' preview's StartPage, so they rely on PrintPage having run.
Option Explicit On

Public Class frmTip1

    ''' <summary>
    ''' Counts the pages PrintPage has emitted in the current render. Each PrintPage call adds one,
    ''' and the count goes back to 0 once PrintPage reports that no more pages follow.
    ''' </summary>
    Dim pageCount As Integer = 0
    ''' <summary>
    ''' Number of pages the current render will produce. Zero means no render is under way:
    ''' PrintPage then sets it to 1 and shows it in the status bar, and it returns to 0 on the last
    ''' page so the next render initialises again.
    ''' </summary>
    Dim pageTotal As Integer = 0
    ''' <summary>
    ''' Zero-based index of the page shown in the preview. The status label shows it plus one, so
    ''' index 0 appears as page 1.
    ''' </summary>
    Dim DisplayPage As Integer = 0
    ''' <summary>
    ''' Page count the next and last buttons work against. It is assigned only inside PrintPage, and
    ''' only the value 1, so before the first PrintPage call it is still 0.
    ''' </summary>
    Dim nNrOfPages As Integer

    ''' <summary>
    ''' Disposes the form while it closes, so this instance and its controls can't be shown again;
    ''' the next preview needs a new frmTip1.
    ''' </summary>
    Private Sub frmTip1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Puts the preview and the status bar into a known starting state: 100% zoom and page 1.
    ''' </summary>
    Private Sub frmTip1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Setez valorile initiale(100%) pentru toolstrip-ul cu zoom.
        PrintPreviewControl1.Zoom = 1
        ' The status labels are plain text that the preview control never updates, so every zoom
        ' or page change in this form writes its label by hand to keep the two in step.
        ToolStripStatusLabel3.Text = "Zoom: 100%"
        ToolStripStatusLabel1.Text = "Pagina curentă: 1"
        ' The integer 1 is converted to the string "1", which becomes the document name reported
        ' for the print job.
        PrintDocument1.DocumentName = 1
    End Sub

    ''' <summary>
    ''' Splits the status bar among three labels that grow and shrink with the form.
    ''' </summary>
    Private Sub frmTip1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Each label gets 205/640 of the form width, and the Double quotient is rounded when
        ' stored in the Integer Width. A 640-wide form gives 205 per label; a 1000-wide form gives
        ' 320.3125, stored as 320.
        ToolStripStatusLabel1.Width = Me.Width * 205 / 640
        ToolStripStatusLabel2.Width = Me.Width * 205 / 640
        ToolStripStatusLabel3.Width = Me.Width * 205 / 640
    End Sub

    ''' <summary>
    ''' Prints through the printer dialog. PrintDocument1.Print raises the same PrintPage handler,
    ''' so the printed page comes from the same drawing code as any other render of the document.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ' Setez parametrii dialogului de printare.
        PrintDialog1.PrinterSettings.Copies = 2
        ' Two uncollated copies are preset on every click, so a copy count chosen in an earlier
        ' dialog session is replaced each time.
        PrintDialog1.PrinterSettings.Collate = False
        ' Only printer and copy choices remain. The document produces one page per render, so a
        ' page range or a selection would have nothing to pick from.
        PrintDialog1.AllowPrintToFile = False
        PrintDialog1.AllowSelection = False
        PrintDialog1.AllowSomePages = False
        ' Linking the document lets the dialog read and edit PrintDocument1's printer settings.
        ' ShowDialog needs either a Document or PrinterSettings to be set before it is called.
        PrintDialog1.Document = PrintDocument1
        ' Daca valoarea primita prin ShowDialog este OK atunci
        If PrintDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' Copies the chosen printer, copy count and collation onto the document before
            ' printing; Cancel skips printing entirely.
            PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
            ' Tipareste factura.
            PrintDocument1.PrintController = New Printing.StandardPrintController
            ' The StandardPrintController set just above sends pages without the progress dialog
            ' that the default controller shows. Print raises PrintPage until HasMorePages is
            ' False, which here happens after the first call.
            PrintDocument1.Print()
        End If
    End Sub

    ''' <summary>
    ''' Jumps to the first page.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ' Previzualizez prima pagina.
        PrintPreviewControl1.StartPage = 0
        ' Kept in step with StartPage so that the previous and next buttons count from page 0.
        DisplayPage = 0
        ' Modific info (Pagina curenta:[nr.pag.]).
        ToolStripStatusLabel1.Text = "Pagina curentă: 1"
    End Sub

    ''' <summary>
    ''' Steps back one page. At page 0 nothing changes, so this button can never push DisplayPage
    ''' below zero.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        ' Daca pagina curenta este mai mare de 0.
        If DisplayPage <> 0 Then
            ' Il scad o unitate.
            DisplayPage -= 1
            ' Pornesc previzualizarea cu pagina DisplayPage.
            PrintPreviewControl1.StartPage = CInt(DisplayPage)
            ' Modific info (Pagina curenta:[nr.pag.]).
            ToolStripStatusLabel1.Text = "Pagina curentă: " & CStr(DisplayPage + 1)
        End If
    End Sub


    ''' <summary>
    ''' Steps forward while DisplayPage is below nNrOfPages - 1. With the single page PrintPage
    ''' reports, nNrOfPages is 1, the test is 0 &lt; 0, and the button does nothing.
    ''' </summary>
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        ' Daca pagina curenta (DisplayPage) este mai mica decat numarul total al paginilor (NrOfPages-1).
        If DisplayPage < nNrOfPages - 1 Then
            ' Ii maresc numarul paginii curente (DisplayPage) cu o unitate.
            DisplayPage += 1
            ' Pornesc previzualizarea cu pagina DisplayPage.
            PrintPreviewControl1.StartPage = CInt(DisplayPage)
            ' Modific info (Pagina curenta:[nr.pag.]).
            ToolStripStatusLabel1.Text = "Pagina curentă: " & CStr(DisplayPage + 1)
        End If
    End Sub

    ''' <summary>
    ''' Jumps to index nNrOfPages - 1. It needs a PrintPage call to have set nNrOfPages first; with
    ''' the value 1 that PrintPage assigns, the result is index 0, shown as page 1.
    ''' </summary>
    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        PrintPreviewControl1.StartPage = CInt(nNrOfPages - 1)
        DisplayPage = nNrOfPages - 1
        ' Modific info (Pagina curenta:[nr.pag.]).
        ToolStripStatusLabel1.Text = "Pagina curentă: " & CStr(DisplayPage + 1)
    End Sub

    ''' <summary>
    ''' Lets the control fit the page to its client area. AutoZoom then computes Zoom itself, which
    ''' is why the label shows Auto instead of a percentage.
    ''' </summary>
    Private Sub LătimeaPaginiiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LătimeaPaginiiToolStripMenuItem.Click
        ' Daca tiparesc zoom-ul pentru autosize.
        PrintPreviewControl1.AutoZoom = True
        ' Setez zoom-ul la auto.
        ToolStripStatusLabel3.Text = "Zoom: Auto"
    End Sub


    ''' <summary>
    ''' Fixed zoom levels. Zoom is a scale factor in which 1 means 100%, and setting it turns
    ''' AutoZoom off, so these items also leave auto-fit mode.
    ''' </summary>
    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        PrintPreviewControl1.Zoom = 4
        ToolStripStatusLabel3.Text = "Zoom: 400%"
    End Sub

    ''' <summary>
    ''' A factor of 2 draws the page twice its natural size.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        PrintPreviewControl1.Zoom = 2
        ToolStripStatusLabel3.Text = "Zoom: 200%"
    End Sub

    ''' <summary>
    ''' The same factor that Load sets at start-up.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        PrintPreviewControl1.Zoom = 1
        ToolStripStatusLabel3.Text = "Zoom: 100%"
    End Sub

    ''' <summary>
    ''' Factors below 1 shrink the page; 0.5 shows it at half size and 0.25 at a quarter.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        PrintPreviewControl1.Zoom = 0.5
        ToolStripStatusLabel3.Text = "Zoom: 50%"
    End Sub

    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click
        PrintPreviewControl1.Zoom = 0.25
        ToolStripStatusLabel3.Text = "Zoom: 25%"
    End Sub

    ''' <summary>
    ''' Opens the help file or URL held in HelpProvider1.HelpNamespace, with this form as its
    ''' parent.
    ''' </summary>
    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        ' Deschid fisierul help.
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace)
    End Sub

    ''' <summary>
    ''' Closing raises FormClosing, which disposes the form.
    ''' </summary>
    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Draws the whole invoice, and a receipt below it when the invoice has one, onto a single
    ''' page. The selected list-view row supplies the invoice data: the item text is the invoice
    ''' number, and the subitems hold the series, dates, buyer, products, delivery data, currency,
    ''' exchange rate and receipt data. A row must be selected in the chosen list, because every
    ''' field read goes through SelectedItems(0). Boxes sit at fixed offsets from a 35,35 origin, in
    ''' the hundredths of an inch that a printer Graphics uses by default. The method ends by
    ''' telling the caller whether more pages follow.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Every box is placed as an offset from this origin. A value of 35 gives a 0.35-inch
        ' margin, and the 750-wide boxes end at 785.
        Dim print_x As Single = 35, print_y As Single = 35
        ' LineNr numbers the product rows from 1. J and RowLen drive the character scan that
        ' counts products into NrLines.
        Dim LineNr As Integer, PaginaCurenta As Integer = 1
        Dim J As Integer, RowLen As Integer
        ' Reducere is the height of the product-table body and SonNr the height of the mention box
        ' above the footer. Each is chosen so that the two boxes end exactly at the footer offset
        ' NNrLin.
        Dim NrLines As Integer, SonNr As Integer, Reducere As Integer
        ' Y offset of the footer row: 628 when a receipt must fit below the invoice, 849 when
        ' there is no receipt. The receipt code later reuses it as 796 for the receipt's own top.
        Dim NNrLin As Integer
        Dim bTipDoarLEI As Boolean, bTipEchivLEI As Boolean, bAfiseazaMonedaPeFactura As Boolean
        ' Height of one product row, in the same hundredths of an inch as the rest of the layout.
        Dim nNrLiniiText As Byte
        ' Collects the due-date line and the mention text for the box above the footer. When it
        ' stays empty, no such box is drawn and the table body takes that height instead.
        Dim SimbolMoneda As String = ""

        ' Daca cautam o factura folosesc ListView-ul din frmFacCauta
        ' altfel, folosesc ListView-ul din frmMain.
        Dim lvFThis As ListView
        ' bCautaTip selects the source list: the search form's list when it is set, otherwise the
        ' main form's. Either way the chosen list must have a selected row.
        If bCautaTip = True Then
            lvFThis = frmFacCauta.ListView1
        Else
            lvFThis = frmMain.ListView1
        End If

        ' Layout and supplier data come from this settings object. Wherever the code tests a
        ' GetSetting result for empty text, it treats the setting as not configured and falls back
        ' to a default.
        Dim objAppSettings As New AppSettings(AppSettings.Config.PrivateFile)
        ' The fonts are sized in points, so they keep their physical size whatever the page unit.
        ' All four are disposed at the end of this method, which runs again on every render.
        Dim drawFontBld18 As New System.Drawing.Font("Arial", 18, FontStyle.Bold, GraphicsUnit.Point)
        Dim drawFontBld11 As New System.Drawing.Font("Arial", 11, FontStyle.Bold, GraphicsUnit.Point)
        Dim drawFontReg9 As New System.Drawing.Font("Arial", 9, FontStyle.Regular, GraphicsUnit.Point)
        Dim drawFontReg8 As New System.Drawing.Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Point)

        Dim Culoare As SolidBrush
        Dim CuloareL As Pen

        ' Row height is 30 when unset; otherwise the setting counts units of 15. A setting of 2
        ' gives 30, the same as the default, and 3 gives 45.
        If objAppSettings.GetSetting("nNrLiniiText") = "" Then
            nNrLiniiText = 30
        Else
            ' Val reads the leading number and ignores text after it, so "3x" counts as 3. The
            ' result goes into a Byte, so a setting of 18 or more (270 and up) overflows on
            ' assignment; 17 × 15 = 255 is the largest that fits.
            nNrLiniiText = Val(objAppSettings.GetSetting("nNrLiniiText")) * 15
        End If

        ' Initializez variabilele.
        If pageTotal = 0 Then
            ' Runs only on the first call of a render. It fixes the document at one page, which is
            ' also the range the navigation buttons allow.
            pageTotal = 1
            nNrOfPages = pageTotal
            ToolStripStatusLabel2.Text = "Număr de pagini: " & pageTotal
        End If

        ' Culoarea textului din factura.
        If objAppSettings.GetSetting("CuloareTextFac") = "" Then
            ' Text colour is black when unset; otherwise the setting is an ARGB integer passed to
            ' Color.FromArgb.
            Culoare = New SolidBrush(Color.Black)
        Else
            Culoare = New SolidBrush(Color.FromArgb(CInt(objAppSettings.GetSetting("CuloareTextFac"))))
        End If

        ' Culoarea liniilor din factura.
        If objAppSettings.GetSetting("CuloareLiniiFac") = "" Then
            ' Line colour follows the same rule with its own setting, so the text and the rules
            ' can differ.
            CuloareL = New Pen(Color.Black)
        Else
            CuloareL = New Pen(Color.FromArgb(CInt(objAppSettings.GetSetting("CuloareLiniiFac"))))
        End If

        ' Deseneaza rectangulul unde vor fi datele furnizorului.
        Dim drawRec As New RectangleF(print_x, print_y, 750, 220)
        ' Outer frame of the header band, 750 by 220. The supplier text, logo, title, series box
        ' and buyer block are all drawn inside it.
        e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))

        ' Deseneaza datele furnizorului.
        Dim drawFormat As New System.Drawing.StringFormat(StringFormatFlags.NoClip)
        ' The supplier block is built line by line with CRLF separators and then drawn as one
        ' string in the left column.
        Dim DateFurnizor As String = ""
        drawFormat.Alignment = StringAlignment.Near
        ' With no hotkey prefix, an ampersand in a name or address prints as itself.
        drawFormat.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
        ' Demo builds print the configured name with a DEMO suffix. Otherwise the name comes from
        ' sDenumireFirma, not from the settings.
        If bDemoVersion = True Then
            DateFurnizor = "Furnizor: " & objAppSettings.GetSetting("Denumire") & " DEMO"
        Else
            DateFurnizor = "Furnizor: " & sDenumireFirma
        End If
        ' The registration number, tax code, address and county lines are added whether or not
        ' they are set, so an unset one prints its label with nothing after it.
        DateFurnizor = DateFurnizor & vbCrLf & "Nr. Reg. Com.: " & objAppSettings.GetSetting("NrRegCom")
        DateFurnizor = DateFurnizor & vbCrLf & "C.I.F.: " & objAppSettings.GetSetting("CIF")
        DateFurnizor = DateFurnizor & vbCrLf & "Sediul: " & objAppSettings.GetSetting("Sediul")
        DateFurnizor = DateFurnizor & vbCrLf & "Judeţul: " & objAppSettings.GetSetting("Judetul")
        ' The first bank slot is always printed. Its currency label is added only when Valuta1 is
        ' set, giving for example "IBAN (EUR): ..." instead of "IBAN: ...".
        If objAppSettings.GetSetting("Valuta1") <> "" Then
            DateFurnizor = DateFurnizor & vbCrLf & "IBAN (" & objAppSettings.GetSetting("Valuta1") & "): " & objAppSettings.GetSetting("IBAN1")
        Else
            DateFurnizor = DateFurnizor & vbCrLf & "IBAN: " & objAppSettings.GetSetting("IBAN1")
        End If
        DateFurnizor = DateFurnizor & vbCrLf & "Banca: " & objAppSettings.GetSetting("Banca1")
        ' The second and third bank slots appear only when their IBAN is set, each followed by its
        ' bank line and labelled the same way as the first.
        If objAppSettings.GetSetting("IBAN2") <> "" Then
            If objAppSettings.GetSetting("Valuta2") <> "" Then
                DateFurnizor = DateFurnizor & vbCrLf & "IBAN (" & objAppSettings.GetSetting("Valuta2") & "): " & objAppSettings.GetSetting("IBAN2")
            Else
                DateFurnizor = DateFurnizor & vbCrLf & "IBAN: " & objAppSettings.GetSetting("IBAN2")
            End If
            DateFurnizor = DateFurnizor & vbCrLf & "Banca: " & objAppSettings.GetSetting("Banca2")
        End If
        If objAppSettings.GetSetting("IBAN3") <> "" Then
            If objAppSettings.GetSetting("Valuta3") <> "" Then
                DateFurnizor = DateFurnizor & vbCrLf & "IBAN (" & objAppSettings.GetSetting("Valuta3") & "): " & objAppSettings.GetSetting("IBAN3")
            Else
                DateFurnizor = DateFurnizor & vbCrLf & "IBAN: " & objAppSettings.GetSetting("IBAN3")
            End If
            DateFurnizor = DateFurnizor & vbCrLf & "Banca: " & objAppSettings.GetSetting("Banca3")
        End If
        ' The share-capital line is printed even when empty.
        DateFurnizor = DateFurnizor & vbCrLf & "Capital social: " & objAppSettings.GetSetting("CapitalSocial")
        ' The work-point line is skipped when empty. The free text after it is appended as a last,
        ' unlabelled line even when empty.
        If objAppSettings.GetSetting("PunctDeLucru") <> "" Then
            DateFurnizor = DateFurnizor & vbCrLf & "Punct de lucru: " & objAppSettings.GetSetting("PunctDeLucru")
        End If
        DateFurnizor = DateFurnizor & vbCrLf & objAppSettings.GetSetting("AlteInformatii")
        ' The text box is narrower than the frame, so the text wraps before the logo and title
        ' column that starts at offset 270. NoClip lets a long block run past the box bottom
        ' instead of being cut off.
        drawRec = New RectangleF(print_x, print_y, 270, 220)
        e.Graphics.DrawString(DateFurnizor, drawFontReg9, Culoare, drawRec, drawFormat)

        ' Denumire sigla.
        If objAppSettings.GetSetting("Logo") = "DA" Then
            Dim cFN As String
            ' Reads logo.tmp from the executable's folder. When that file is missing the logo is
            ' skipped without notice, even with Logo set to DA.
            cFN = IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) & "/logo.tmp"
            If IO.File.Exists(cFN) Then
                ' The picture box's image is swapped and the previous bitmap disposed, so repeated
                ' renders don't pile up bitmaps. A Bitmap loaded from a file keeps that file open
                ' until it is disposed.
                Dim oldImg As Image = PBLogo.Image
                PBLogo.Image = New Bitmap(cFN)
                If oldImg IsNot Nothing Then oldImg.Dispose()
                ' The logo sits in the middle column between the supplier text and the buyer
                ' block, stretched into 210 by 80.
                drawRec = New RectangleF(print_x + 270, print_y + 5, 210, 80)
                e.Graphics.DrawImage(PBLogo.Image, drawRec)
            End If
        End If

        ' Denumire fundal.
        If objAppSettings.GetSetting("Fundal") = "DA" Then
            Dim cFN As String
            ' The background image comes from fundal.tmp beside the executable and is loaded and
            ' swapped the same way as the logo.
            cFN = IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) & "/fundal.tmp"
            If IO.File.Exists(cFN) Then
                Dim oldImg As Image = PBFundal.Image
                PBFundal.Image = New Bitmap(cFN)
                If oldImg IsNot Nothing Then oldImg.Dispose()
                ' Its height on the page depends on whether the invoice has a receipt
                ' (SubItems(17) not empty): the invoice part is shorter then, so the image moves
                ' up from offset 470 to 359. It is drawn before the table, so the table's text and
                ' rules are painted over it.
                If lvFThis.SelectedItems(0).SubItems(17).Text <> "" Then
                    drawRec = New RectangleF(print_x + 168 - 10, print_y + 359, 435, 130)
                Else
                    drawRec = New RectangleF(print_x + 168 - 10, print_y + 470, 435, 130)
                End If
                e.Graphics.DrawImage(PBFundal.Image, drawRec)
            End If
        End If

        ' Denumire factura.
        drawFormat.Alignment = StringAlignment.Center
        ' Title choice: a DEMO title, a fiscal title for VAT payers (bPlatitorTVA), or a plain
        ' title drawn 20 lower in the same centred 210-wide box.
        If bDemoVersion = True Then
            drawRec = New RectangleF(print_x + 270, print_y + 90, 210, 55)
            e.Graphics.DrawString("FACTURĂ DEMO", drawFontBld18, Culoare, drawRec, drawFormat)
        Else
            If bPlatitorTVA Then
                drawRec = New RectangleF(print_x + 270, print_y + 90, 210, 55)
                e.Graphics.DrawString("FACTURĂ FISCALĂ", drawFontBld18, Culoare, drawRec, drawFormat)
            Else
                drawRec = New RectangleF(print_x + 270, print_y + 110, 210, 55)
                e.Graphics.DrawString("FACTURĂ", drawFontBld18, Culoare, drawRec, drawFormat)
            End If
        End If

        ' Seria si numarul facturii.
        drawFormat.Alignment = StringAlignment.Near
        ' Series, number and date box under the title. SubItems(1) is the series, the item text is
        ' the number and SubItems(2) is the date.
        drawRec = New RectangleF(print_x + 270, print_y + 155, 210, 45)
        e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
        e.Graphics.DrawString("Seria: " & lvFThis.SelectedItems(0).SubItems(1).Text & vbCrLf & "Nr. facturii: " & lvFThis.SelectedItems(0).Text & vbCrLf & "Data (ziua, luna, anul): " & lvFThis.SelectedItems(0).SubItems(2).Text, drawFontReg9, Culoare, drawRec, drawFormat)

        ' Datele cumparatorului.
        drawFormat.Alignment = StringAlignment.Near
        ' Buyer block in the right column, 250 wide. SubItems(4) to (10) supply the name,
        ' trade-register number, tax code, address, county, IBAN and bank.
        drawRec = New RectangleF(print_x + 480, print_y, 250, 200)
        ' Only the name line differs between demo and full builds.
        If bDemoVersion = True Then
            e.Graphics.DrawString("Cumpărător: " & lvFThis.SelectedItems(0).SubItems(4).Text & " DEMO" & vbCrLf & "Nr. Reg. Com.: " & lvFThis.SelectedItems(0).SubItems(5).Text & vbCrLf & "C.I.F./C.N.P.: " & lvFThis.SelectedItems(0).SubItems(6).Text & vbCrLf & "Sediul: " & lvFThis.SelectedItems(0).SubItems(7).Text & vbCrLf & "Judeţul: " & lvFThis.SelectedItems(0).SubItems(8).Text & vbCrLf & "IBAN: " & lvFThis.SelectedItems(0).SubItems(9).Text & vbCrLf & "Banca: " & lvFThis.SelectedItems(0).SubItems(10).Text, drawFontReg9, Culoare, drawRec, drawFormat)
        Else
            e.Graphics.DrawString("Cumpărător: " & lvFThis.SelectedItems(0).SubItems(4).Text & vbCrLf & "Nr. Reg. Com.: " & lvFThis.SelectedItems(0).SubItems(5).Text & vbCrLf & "C.I.F./C.N.P.: " & lvFThis.SelectedItems(0).SubItems(6).Text & vbCrLf & "Sediul: " & lvFThis.SelectedItems(0).SubItems(7).Text & vbCrLf & "Judeţul: " & lvFThis.SelectedItems(0).SubItems(8).Text & vbCrLf & "IBAN: " & lvFThis.SelectedItems(0).SubItems(9).Text & vbCrLf & "Banca: " & lvFThis.SelectedItems(0).SubItems(10).Text, drawFontReg9, Culoare, drawRec, drawFormat)
        End If

        ' Three display flags, each False when unset. A stored value converts implicitly to
        ' Boolean, so it must read as True, False or a number; any other text raises
        ' InvalidCastException.
        If objAppSettings.GetSetting("bTipDoarLEI") = "" Then
            bTipDoarLEI = False
        Else
            bTipDoarLEI = objAppSettings.GetSetting("bTipDoarLEI")
        End If

        If objAppSettings.GetSetting("bTipEchivLEI") = "" Then
            bTipEchivLEI = False
        Else
            bTipEchivLEI = objAppSettings.GetSetting("bTipEchivLEI")
        End If

        If objAppSettings.GetSetting("bAfiseazaMonedaPeFactura") = "" Then
            bAfiseazaMonedaPeFactura = False
        Else
            bAfiseazaMonedaPeFactura = objAppSettings.GetSetting("bAfiseazaMonedaPeFactura")
        End If

        ' Currency line, right-aligned just below the header frame at offset 200.
        drawFormat.Alignment = StringAlignment.Far
        drawRec = New RectangleF(print_x + 510, print_y + 200, 240, 20)
        ' bTipDoarLEI prints LEI as the currency whatever the invoice currency is.
        If bTipDoarLEI Then
            e.Graphics.DrawString("Monedă: LEI", drawFontReg9, Culoare, drawRec, drawFormat)
        Else
            ' SubItems(16) is the exchange rate shown in the "1 X = Y LEI" text. Its Text is
            ' compared with the number 1, so it is converted to a number first: "1" counts as one,
            ' and non-numeric text raises InvalidCastException. With rate 5, currency EUR and
            ' bTipEchivLEI set, the line reads "Monedă: EUR (1 EUR = 5 LEI)".
            If lvFThis.SelectedItems(0).SubItems(16).Text <> 1 Then
                If bTipEchivLEI Then
                    e.Graphics.DrawString("Monedă: " & lvFThis.SelectedItems(0).SubItems(15).Text & " (1 " & lvFThis.SelectedItems(0).SubItems(15).Text & " = " & lvFThis.SelectedItems(0).SubItems(16).Text & " LEI)", drawFontReg9, Culoare, drawRec, drawFormat)
                Else
                    e.Graphics.DrawString("Monedă: " & lvFThis.SelectedItems(0).SubItems(15).Text, drawFontReg9, Culoare, drawRec, drawFormat)
                End If
            Else
                e.Graphics.DrawString("Monedă: " & lvFThis.SelectedItems(0).SubItems(15).Text, drawFontReg9, Culoare, drawRec, drawFormat)
            End If
        End If

        ' SimbolMoneda takes the due-date line from SubItems(3) and then the text in SubItems(13).
        ' When both are empty it stays empty and no mention box is drawn.
        If lvFThis.SelectedItems(0).SubItems(3).Text <> "" Then SimbolMoneda = "Data scadentă: " & lvFThis.SelectedItems(0).SubItems(3).Text & vbCrLf
        If lvFThis.SelectedItems(0).SubItems(13).Text <> "" Then SimbolMoneda = SimbolMoneda & lvFThis.SelectedItems(0).SubItems(13).Text

        ' Declar si initializez variabilele care vor fi totalurile facturii.
        Dim TotalNetCol3 As Double = 0
        ' Running totals filled by the product loop. TotalNetCol3 and TotalTVACol3 sum columns 5
        ' and 6 in the invoice currency; TotalNetCol4 and TotalTVACol4 sum the same columns
        ' converted to LEI with the exchange rate. TotalNet and TotalTVA then hold net plus VAT,
        ' in the invoice currency and in LEI respectively.
        Dim TotalNetCol4 As Double = 0
        Dim TotalNet As Double = 0
        Dim TotalTVACol3 As Double = 0
        Dim TotalTVACol4 As Double = 0
        Dim TotalTVA As Double = 0

        ' Centred format for the table header cells.
        drawFormat.Alignment = StringAlignment.Center

        ' Tipareste tabelul cu cele sase coloane + liniile + linia tabel + linie desparticioare.
        If InStr(1, lvFThis.SelectedItems(0).SubItems(12).Text, "Neplătitor T.V.A.", vbTextCompare) = 0 Then
            ' Two separate tests pick one of four layouts. Product text without the "Neplătitor
            ' T.V.A." marker (the case-insensitive InStr just above) gets the seven-column VAT
            ' table; text containing it gets six columns and no VAT column. Within each, a receipt
            ' number in SubItems(17) shortens the invoice so the receipt fits below, putting the
            ' footer at 628 instead of 849.
            If lvFThis.SelectedItems(0).SubItems(17).Text <> "" Then
                ' The footer row starts 628 below the origin. With its height of 136 and the
                ' 20-high printed-by line it ends at 784, just above the receipt at 796.
                NNrLin = 628
                ' Prima coloana(nr. crt.).
                drawRec = New RectangleF(print_x, print_y + 220, 40, 40)
                ' Header cells are 40 high with widths 40, 254, 40, 80, 112, 112 and 112. These
                ' add up to 750, so the right edge lines up with the header frame.
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("Nr. crt.", drawFontReg9, Culoare, drawRec, drawFormat)
                ' A doua coloana(Denumirea produselor sau serviciilor).
                drawRec = New RectangleF(print_x + 40, print_y + 220, 254, 40)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("Denumirea produselor" & vbCrLf & "sau a serviciilor", drawFontReg9, Culoare, drawRec, drawFormat)
                ' O coloana(U.M.).
                drawRec = New RectangleF(print_x + 294, print_y + 220, 40, 40)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("U.M.", drawFontReg9, Culoare, drawRec, drawFormat)
                ' A treia coloana(cantit.).
                drawRec = New RectangleF(print_x + 334, print_y + 220, 80, 40)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("Cantitatea", drawFontReg9, Culoare, drawRec, drawFormat)
                ' A patra coloana(pret unit.).
                drawRec = New RectangleF(print_x + 414, print_y + 220, 112, 40)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("Preţ unitar" & vbCrLf & "(fără T.V.A.)", drawFontReg9, Culoare, drawRec, drawFormat)
                ' A cincea coloana(val. fara tva).
                drawRec = New RectangleF(print_x + 526, print_y + 220, 112, 40)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("Valoarea", drawFontReg9, Culoare, drawRec, drawFormat)
                ' A sasea coloana(val. tva).
                drawRec = New RectangleF(print_x + 638, print_y + 220, 112, 40)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("Valoarea T.V.A.", drawFontReg9, Culoare, drawRec, drawFormat)

                ' Linia intre coloane(0).
                drawRec = New RectangleF(print_x, print_y + 260, 40, 16)
                ' Column-number row, 16 high, under the header. The body therefore starts at 220 +
                ' 40 + 16 = 276, the offset every product row builds on.
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("0", drawFontReg8, Culoare, drawRec, drawFormat)
                ' Linia intre coloane(1).
                drawRec = New RectangleF(print_x + 40, print_y + 260, 254, 16)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("1", drawFontReg8, Culoare, drawRec, drawFormat)
                ' Linia intre coloane(2).
                drawRec = New RectangleF(print_x + 294, print_y + 260, 40, 16)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("2", drawFontReg8, Culoare, drawRec, drawFormat)
                ' Linia intre coloane(3).
                drawRec = New RectangleF(print_x + 334, print_y + 260, 80, 16)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("3", drawFontReg8, Culoare, drawRec, drawFormat)
                ' Linia intre coloane(4).
                drawRec = New RectangleF(print_x + 414, print_y + 260, 112, 16)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("4", drawFontReg8, Culoare, drawRec, drawFormat)
                ' Linia intre coloane(5).
                drawRec = New RectangleF(print_x + 526, print_y + 260, 112, 16)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                ' Column 5 is labelled as column 3 times column 4, quantity times unit price. In
                ' most display modes the loop prints the stored value field for it rather than
                ' multiplying.
                e.Graphics.DrawString("5 (3x4)", drawFontReg8, Culoare, drawRec, drawFormat)
                ' Linia intre coloane(6).
                drawRec = New RectangleF(print_x + 638, print_y + 260, 112, 16)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("6", drawFontReg8, Culoare, drawRec, drawFormat)

                ' The body height makes the body end where the mention box or the footer begins.
                ' From 276: 276 + 352 = 628 with no mention; 276 + 307 = 583 = 628 - 45 for a
                ' single-height mention box; 276 + 262 = 538 = 628 - 90 for a double-height one
                ' (bSpatiuDblMent true).
                If SimbolMoneda <> "" Then
                    If objAppSettings.GetSetting("bSpatiuDblMent") <> "" Then
                        If CBool(objAppSettings.GetSetting("bSpatiuDblMent")) Then
                            Reducere = 262
                        Else
                            Reducere = 307
                        End If
                    Else
                        Reducere = 307
                    End If
                Else
                    Reducere = 352
                End If

                ' Linia tabelului(doar primul patratel!).
                drawRec = New RectangleF(print_x, print_y + 220 + 56, 40, Reducere)
                ' Each body column is drawn as one full-height box, so the vertical rules reach
                ' the bottom even with few products. Horizontal rules between rows come only from
                ' the bLinieDesp option in the loop.
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                drawRec = New RectangleF(print_x + 40, print_y + 220 + 56, 254, Reducere)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                drawRec = New RectangleF(print_x + 40 + 254, print_y + 220 + 56, 40, Reducere)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                drawRec = New RectangleF(print_x + 40 + 254 + 40, print_y + 220 + 56, 80, Reducere)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                drawRec = New RectangleF(print_x + 40 + 254 + 40 + 80, print_y + 220 + 56, 112, Reducere)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                drawRec = New RectangleF(print_x + 40 + 254 + 40 + 80 + 112, print_y + 220 + 56, 112, Reducere)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                drawRec = New RectangleF(print_x + 40 + 254 + 40 + 80 + 112 + 112, print_y + 220 + 56, 112, Reducere)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))

                ' Separ P1 din BD prin '|'.
                Dim arrStringsSplit() As String = Split(lvFThis.SelectedItems(0).SubItems(12).Text, "|")
                Dim I As Integer

                NrLines = 0
                I = 0

                ' Calculez numarul de produse scrise in factura(P1).
                RowLen = Len(lvFThis.SelectedItems(0).SubItems(12).Text)

                ' Counts the pipe characters one at a time. The count is divided by seven below to
                ' give the number of products.
                For J = 1 To RowLen
                    If Mid(lvFThis.SelectedItems(0).SubItems(12).Text, J, 1) = "|" Then
                        NrLines = NrLines + 1
                    End If
                Next

                ' NrLines is an Integer, so the Double quotient is rounded on assignment: 14 pipes
                ' give 2 products, and 13 would also round to 2.
                NrLines = NrLines / 7

                ' Procentul TVA.
                drawRec = New RectangleF(print_x + 240, print_y + 202, 270, 20)
                ' Shows only the first product's rate (field 5), centred above the table. The read
                ' needs at least six fields, so an empty product string raises
                ' IndexOutOfRangeException here.
                e.Graphics.DrawString("Cotă T.V.A.: " & arrStringsSplit(5), drawFontReg9, Culoare, drawRec, drawFormat)

                ' Start loop.
                For LineNr = 1 To NrLines
                    ' Prima coloana(nr. crt.).
                    drawFormat.Dispose()
                    ' Each cell gets a newly created format so its alignment can change: centred
                    ' for the row number, near for the name, then centred again from the unit
                    ' column on. The old format is disposed before being replaced.
                    drawFormat = New System.Drawing.StringFormat(StringFormatFlags.NoClip)
                    drawFormat.Alignment = StringAlignment.Center
                    ' Row top is origin + 276 + (LineNr - 1) × row height, so with the default 30,
                    ' row 3 sits at 35 + 276 + 60 = 371. Nothing caps NrLines at what fits: at
                    ' height 30 the 352-high body holds eleven full rows, and further rows keep
                    ' going below it at the same step.
                    drawRec = New RectangleF(print_x, print_y + 276 + (LineNr - 1) * nNrLiniiText, 40, nNrLiniiText)
                    ' LineNr is converted to its decimal text for the row number.
                    e.Graphics.DrawString(LineNr, drawFontReg9, Culoare, drawRec, drawFormat)
                    ' A doua coloana(Denumirea produselor sau serviciilor).
                    drawFormat.Dispose()
                    drawFormat = New System.Drawing.StringFormat(StringFormatFlags.NoClip)
                    drawFormat.Alignment = StringAlignment.Near
                    drawRec = New RectangleF(print_x + 40, print_y + 276 + (LineNr - 1) * nNrLiniiText, 254, nNrLiniiText)
                    ' Field 0, the product name, is left-aligned and may wrap inside the 254-wide
                    ' cell.
                    e.Graphics.DrawString(arrStringsSplit(I), drawFontReg9, Culoare, drawRec, drawFormat)
                    I = I + 1
                    ' O coloana(U.M.).
                    drawFormat.Dispose()
                    drawFormat = New System.Drawing.StringFormat(StringFormatFlags.NoClip)
                    drawFormat.Alignment = StringAlignment.Center
                    drawRec = New RectangleF(print_x + 294, print_y + 276 + (LineNr - 1) * nNrLiniiText, 40, nNrLiniiText)
                    e.Graphics.DrawString(arrStringsSplit(I), drawFontReg9, Culoare, drawRec, drawFormat)
                    I = I + 1
                    ' A treia coloana(cantit.).
                    drawRec = New RectangleF(print_x + 334, print_y + 276 + (LineNr - 1) * nNrLiniiText, 80, nNrLiniiText)
                    ' Quantity is drawn as stored, using the centred format still active from the
                    ' unit column.
                    e.Graphics.DrawString(arrStringsSplit(I), drawFontReg9, Culoare, drawRec, drawFormat)
                    I = I + 1
                    ' A patra coloana(pret unit.)-fara TVA.
                    drawRec = New RectangleF(print_x + 414, print_y + 276 + (LineNr - 1) * nNrLiniiText, 112, nNrLiniiText)

                    ' Unit price (field 3) appears in one of four forms. With a rate other than 1:
                    ' bTipDoarLEI prints only price × rate in LEI; bTipEchivLEI prints the price
                    ' with its currency plus the LEI amount in brackets; bAfiseazaMonedaPeFactura
                    ' appends the currency code; otherwise the bare number is printed. With rate 1
                    ' only the last two forms apply. All amounts use the sZecimale format.
                    If lvFThis.SelectedItems(0).SubItems(16).Text <> 1 Then
                        If bTipDoarLEI Then
                            ' For example, price 10 at rate 5 prints 50.
                            e.Graphics.DrawString((CDbl(arrStringsSplit(I)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale), drawFontReg9, Culoare, drawRec, drawFormat)
                        Else
                            If bTipEchivLEI Then
                                ' Two lines: with price 10 and rate 5, the amount 10 followed by
                                ' the currency code, then 50 LEI in brackets.
                                e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale) & " " & lvFThis.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & (CDbl(arrStringsSplit(I)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale) & " LEI]", drawFontReg9, Culoare, drawRec, drawFormat)
                            Else
                                If bAfiseazaMonedaPeFactura Then
                                    e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale) & " " & lvFThis.SelectedItems(0).SubItems(15).Text, drawFontReg9, Culoare, drawRec, drawFormat)
                                Else
                                    e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale), drawFontReg9, Culoare, drawRec, drawFormat)
                                End If
                            End If
                        End If
                    Else
                        If bAfiseazaMonedaPeFactura Then
                            e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale) & " " & lvFThis.SelectedItems(0).SubItems(15).Text, drawFontReg9, Culoare, drawRec, drawFormat)
                        Else
                            e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale), drawFontReg9, Culoare, drawRec, drawFormat)
                        End If
                    End If

                    ' Moves from the price to the value field, index 4 within the product.
                    I = I + 1
                    ' A cincea coloana(val. fara TVA.).
                    drawRec = New RectangleF(print_x + 526, print_y + 276 + (LineNr - 1) * nNrLiniiText, 112, nNrLiniiText)

                    If lvFThis.SelectedItems(0).SubItems(16).Text <> 1 Then
                        If bTipDoarLEI Then
                            ' Here the all-LEI value is rebuilt from other fields. The price (I -
                            ' 1) times the rate is rounded to the sZecimale format and parsed
                            ' back, then multiplied by the quantity (I - 2). Price 10, rate 5 and
                            ' quantity 3 give 50 × 3 = 150.
                            e.Graphics.DrawString((CDbl((CDbl(arrStringsSplit(I - 1)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale)) * CDbl(arrStringsSplit(I - 2))).ToString(sZecimale), drawFontReg9, Culoare, drawRec, drawFormat)
                        Else
                            If bTipEchivLEI Then
                                ' The other modes print the stored value field; bTipEchivLEI adds
                                ' its LEI equivalent, value × rate, in brackets.
                                e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale) & " " & lvFThis.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & (CDbl(arrStringsSplit(I)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale) & " LEI]", drawFontReg9, Culoare, drawRec, drawFormat)
                            Else
                                If bAfiseazaMonedaPeFactura Then
                                    e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale) & " " & lvFThis.SelectedItems(0).SubItems(15).Text, drawFontReg9, Culoare, drawRec, drawFormat)
                                Else
                                    e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale), drawFontReg9, Culoare, drawRec, drawFormat)
                                End If
                            End If
                        End If
                    Else
                        If bAfiseazaMonedaPeFactura Then
                            e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale) & " " & lvFThis.SelectedItems(0).SubItems(15).Text, drawFontReg9, Culoare, drawRec, drawFormat)
                        Else
                            e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale), drawFontReg9, Culoare, drawRec, drawFormat)
                        End If
                    End If

                    If lvFThis.SelectedItems(0).SubItems(16).Text <> 1 Then
                        ' The LEI net total adds each converted value after rounding it to the
                        ' sZecimale format and parsing it back, so the sum is built from rounded
                        ' figures. It is accumulated only when the rate is not 1.
                        TotalNetCol4 += CDbl((CDbl(arrStringsSplit(I)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale))
                    End If

                    ' Net total in the invoice currency, taken from the stored value field.
                    TotalNetCol3 += CDbl(arrStringsSplit(I))
                    I = I + 2

                    ' A sasea coloana(val. TVA.).
                    drawRec = New RectangleF(print_x + 638, print_y + 276 + (LineNr - 1) * nNrLiniiText, 112, nNrLiniiText)

                    If lvFThis.SelectedItems(0).SubItems(16).Text <> 1 Then
                        If bTipDoarLEI Then
                            ' In all-LEI mode the VAT is recomputed instead of read: value × rate
                            ' × percentage for the five listed rate strings. Value 100 at rate 5
                            ' with "19%" gives 100 × 5 × 0.19 = 95. Rate text that matches none of
                            ' them exactly, e.g. "19 %", goes to Case Else, which converts the
                            ' stored VAT value with the exchange rate.
                            Select Case arrStringsSplit(I - 1)
                                Case "20%"
                                    e.Graphics.DrawString((CDbl(arrStringsSplit(I - 2)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text) * 0.2).ToString(sZecimale), drawFontReg9, Culoare, drawRec, drawFormat)
                                    TotalTVACol4 += CDbl(arrStringsSplit(I - 2)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text) * 0.2
                                Case "24%"
                                    e.Graphics.DrawString((CDbl(arrStringsSplit(I - 2)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text) * 0.24).ToString(sZecimale), drawFontReg9, Culoare, drawRec, drawFormat)
                                    TotalTVACol4 += CDbl(arrStringsSplit(I - 2)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text) * 0.24
                                Case "19%"
                                    e.Graphics.DrawString((CDbl(arrStringsSplit(I - 2)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text) * 0.19).ToString(sZecimale), drawFontReg9, Culoare, drawRec, drawFormat)
                                    TotalTVACol4 += CDbl(arrStringsSplit(I - 2)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text) * 0.19
                                Case "9%"
                                    e.Graphics.DrawString((CDbl(arrStringsSplit(I - 2)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text) * 0.09).ToString(sZecimale), drawFontReg9, Culoare, drawRec, drawFormat)
                                    TotalTVACol4 += CDbl(arrStringsSplit(I - 2)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text) * 0.09
                                Case "5%"
                                    e.Graphics.DrawString((CDbl(arrStringsSplit(I - 2)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text) * 0.05).ToString(sZecimale), drawFontReg9, Culoare, drawRec, drawFormat)
                                    TotalTVACol4 += CDbl(arrStringsSplit(I - 2)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text) * 0.05
                                Case Else
                                    e.Graphics.DrawString((CDbl(arrStringsSplit(I)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale), drawFontReg9, Culoare, drawRec, drawFormat)
                                    TotalTVACol4 += CDbl(arrStringsSplit(I)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text)
                            End Select
                        Else
                            If bTipEchivLEI Then
                                ' Equivalent-LEI mode prints the stored VAT value with its
                                ' currency and, in brackets, the same recomputed LEI amount.
                                ' TotalTVACol4 adds the unrounded products.
                                Select Case arrStringsSplit(I - 1)
                                    Case "20%"
                                        e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale) & " " & lvFThis.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & (CDbl(arrStringsSplit(I - 2)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text) * 0.2).ToString(sZecimale) & " LEI]", drawFontReg9, Culoare, drawRec, drawFormat)
                                        TotalTVACol4 += CDbl(arrStringsSplit(I - 2)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text) * 0.2
                                    Case "24%"
                                        e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale) & " " & lvFThis.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & (CDbl(arrStringsSplit(I - 2)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text) * 0.24).ToString(sZecimale) & " LEI]", drawFontReg9, Culoare, drawRec, drawFormat)
                                        TotalTVACol4 += CDbl(arrStringsSplit(I - 2)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text) * 0.24
                                    Case "19%"
                                        e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale) & " " & lvFThis.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & (CDbl(arrStringsSplit(I - 2)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text) * 0.19).ToString(sZecimale) & " LEI]", drawFontReg9, Culoare, drawRec, drawFormat)
                                        TotalTVACol4 += CDbl(arrStringsSplit(I - 2)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text) * 0.19
                                    Case "9%"
                                        e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale) & " " & lvFThis.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & (CDbl(arrStringsSplit(I - 2)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text) * 0.09).ToString(sZecimale) & " LEI]", drawFontReg9, Culoare, drawRec, drawFormat)
                                        TotalTVACol4 += CDbl(arrStringsSplit(I - 2)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text) * 0.09
                                    Case "5%"
                                        e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale) & " " & lvFThis.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & (CDbl(arrStringsSplit(I - 2)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text) * 0.05).ToString(sZecimale) & " LEI]", drawFontReg9, Culoare, drawRec, drawFormat)
                                        TotalTVACol4 += CDbl(arrStringsSplit(I - 2)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text) * 0.05
                                    Case Else
                                        e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale) & " " & lvFThis.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & (CDbl(arrStringsSplit(I)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale) & " LEI]", drawFontReg9, Culoare, drawRec, drawFormat)
                                        TotalTVACol4 += CDbl(arrStringsSplit(I)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text)
                                End Select

                            Else
                                If bAfiseazaMonedaPeFactura Then
                                    ' Without a LEI view only the stored VAT value is printed,
                                    ' with or without the currency code, and TotalTVACol4 is left
                                    ' unchanged.
                                    e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale) & " " & lvFThis.SelectedItems(0).SubItems(15).Text, drawFontReg9, Culoare, drawRec, drawFormat)
                                Else
                                    e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale), drawFontReg9, Culoare, drawRec, drawFormat)
                                End If
                            End If
                        End If
                    Else
                        If bAfiseazaMonedaPeFactura Then
                            e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale) & " " & lvFThis.SelectedItems(0).SubItems(15).Text, drawFontReg9, Culoare, drawRec, drawFormat)
                        Else
                            e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale), drawFontReg9, Culoare, drawRec, drawFormat)
                        End If
                    End If

                    ' VAT total in the invoice currency, always taken from the stored VAT field
                    ' whatever the display mode.
                    TotalTVACol3 += CDbl(arrStringsSplit(I))
                    I = I + 1
                    ' Optional rule at the top of each row, across the full table width. The first
                    ' one falls on the bottom edge of the column-number row at 276. The setting is
                    ' read and converted again on every row.
                    If objAppSettings.GetSetting("bLinieDesp") <> "" Then
                        If CBool(objAppSettings.GetSetting("bLinieDesp")) Then
                            ' Linia tabelului(urmatoarele patratele!).
                            e.Graphics.DrawLine(CuloareL, print_x, print_y + 276 + (LineNr - 1) * nNrLiniiText, print_x + 750, print_y + 276 + (LineNr - 1) * nNrLiniiText)
                        End If
                    End If
                Next

                ' Totalul facturii.
                TotalNet = TotalNetCol3 + TotalTVACol3
                ' TotalNet, just above, is net plus VAT in the invoice currency. TotalTVA is the
                ' LEI grand total; it stays 0 when the rate is 1, because neither LEI total is
                ' accumulated then.
                TotalTVA = TotalNetCol4 + TotalTVACol4

                ' Tipareste datele despre expeditie.
                drawFormat.Alignment = StringAlignment.Near

                ' Stringul pentru valuta.
                If SimbolMoneda <> "" Then
                    ' The mention box is 45 high, or 90 with bSpatiuDblMent, and its top is NNrLin
                    ' - SonNr, so it sits directly on the footer. These are the same 45 and 90
                    ' taken off the body height, so the box fills the gap under the table body.
                    SonNr = 45
                    If objAppSettings.GetSetting("bSpatiuDblMent") <> "" Then
                        If CBool(objAppSettings.GetSetting("bSpatiuDblMent")) Then
                            SonNr = 90
                        End If
                    End If
                    drawRec = New RectangleF(print_x, print_y + NNrLin - SonNr, 750, SonNr)
                    e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                    e.Graphics.DrawString(SimbolMoneda, drawFontReg9, Culoare, drawRec, drawFormat)
                End If

                ' Semnatura si stampila.
                drawRec = New RectangleF(print_x, print_y + NNrLin, 140, 136)
                ' Footer row, 136 high from NNrLin. The supplier's signature box takes the left
                ' 140.
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("Semnătura şi ştampila furnizorului", drawFontReg9, Culoare, drawRec, drawFormat)

                ' SubItems(20) holds five pipe-separated fields about who drew up the invoice.
                ' "||||" means all five are empty, and then this block is left out.
                If lvFThis.SelectedItems(0).SubItems(20).Text <> "||||" Then
                    drawRec = New RectangleF(print_x, print_y + NNrLin + 83, 140, 53)
                    ' Field 0 is printed on its own line; fields 1 to 4 share the next line with
                    ' the series, number and CNP labels. The block goes into the lower 53 of the
                    ' signature box, below its label. Fewer than five fields raise
                    ' IndexOutOfRangeException.
                    Dim FacturaIntocimitDe() As String = Split(lvFThis.SelectedItems(0).SubItems(20).Text, "|")
                    e.Graphics.DrawString("Întocmit de:" & vbCrLf & FacturaIntocimitDe(0) & vbCrLf & FacturaIntocimitDe(1) & " seria " & FacturaIntocimitDe(2) & " nr. " & FacturaIntocimitDe(3) & " CNP: " & FacturaIntocimitDe(4), drawFontReg8, Culoare, drawRec, drawFormat)
                End If

                ' Expeditia.
                drawRec = New RectangleF(print_x + 140, print_y + NNrLin, 274, 136)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                ' SubItems(11) is split into the delivery fields, and indices 0 to 7 are read, so
                ' it must contain at least seven pipes. They fill the delegate's name, ID series
                ' and number, issuer, vehicle and its number, and the date and time.
                Dim DateLivrare() As String = Split(lvFThis.SelectedItems(0).SubItems(11).Text, "|")
                e.Graphics.DrawString("Date privind expediţia" & vbCrLf & "Numele delegatului " & DateLivrare(0) & vbCrLf & "B.I./C.I. seria " & DateLivrare(1) & " nr. " & DateLivrare(2) & vbCrLf & "eliberat(ă) de " & DateLivrare(3) & vbCrLf & "Mijlocul de transport " & DateLivrare(4) & " nr. " & DateLivrare(5) & vbCrLf & "Expedierea s-a făcut în prezenţa noastră la" & vbCrLf & "data de " & DateLivrare(6) & " ora " & DateLivrare(7), drawFontReg9, Culoare, drawRec, drawFormat)

                ' Totalurile facturii.
                drawRec = New RectangleF(print_x + 414, print_y + NNrLin, 112, 136 / 2)
                ' The totals area runs from 414 to 750. On the left a "Total" label sits above the
                ' receiver's-signature label; net and VAT totals sit side by side in the top half,
                ' each 68 (136 / 2) high.
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("Total", drawFontReg9, Culoare, drawRec, drawFormat)

                drawRec = New RectangleF(print_x + 414, print_y + NNrLin + 136 / 2, 112, 136 / 2)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("Semnătura de primire", drawFontReg9, Culoare, drawRec, drawFormat)
                ' Centred for the amounts; the format is set back to Near at the end of this
                ' layout.
                drawFormat.Alignment = StringAlignment.Center
                drawRec = New RectangleF(print_x + 526, print_y + NNrLin, 112, 136 / 2)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))

                ' The net total follows the same mode choice as the rows: LEI only, currency with
                ' LEI in brackets, currency code, or a bare number. Totals use the fixed
                ' "#,##0.00" format, which groups thousands and keeps two decimals, so 1234.5
                ' prints as 1,234.50 under a culture with comma grouping.
                If lvFThis.SelectedItems(0).SubItems(16).Text <> 1 Then
                    If bTipDoarLEI Then
                        e.Graphics.DrawString(TotalNetCol4.ToString("#,##0.00"), drawFontReg9, Culoare, drawRec, drawFormat)
                    Else
                        If bTipEchivLEI Then
                            e.Graphics.DrawString(TotalNetCol3.ToString("#,##0.00") & " " & lvFThis.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & TotalNetCol4.ToString("#,##0.00") & " LEI]", drawFontReg9, Culoare, drawRec, drawFormat)
                        Else
                            If bAfiseazaMonedaPeFactura Then
                                e.Graphics.DrawString(TotalNetCol3.ToString("#,##0.00") & " " & lvFThis.SelectedItems(0).SubItems(15).Text, drawFontReg9, Culoare, drawRec, drawFormat)
                            Else
                                e.Graphics.DrawString(TotalNetCol3.ToString("#,##0.00"), drawFontReg9, Culoare, drawRec, drawFormat)
                            End If
                        End If
                    End If
                Else
                    If bAfiseazaMonedaPeFactura Then
                        e.Graphics.DrawString(TotalNetCol3.ToString("#,##0.00") & " " & lvFThis.SelectedItems(0).SubItems(15).Text, drawFontReg9, Culoare, drawRec, drawFormat)
                    Else
                        e.Graphics.DrawString(TotalNetCol3.ToString("#,##0.00"), drawFontReg9, Culoare, drawRec, drawFormat)
                    End If
                End If

                drawRec = New RectangleF(print_x + 638, print_y + NNrLin, 112, 136 / 2)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))

                ' VAT total, with the same mode choice as the net total.
                If lvFThis.SelectedItems(0).SubItems(16).Text <> 1 Then
                    If bTipDoarLEI Then
                        e.Graphics.DrawString(TotalTVACol4.ToString("#,##0.00"), drawFontReg9, Culoare, drawRec, drawFormat)
                    Else
                        If bTipEchivLEI Then
                            e.Graphics.DrawString(TotalTVACol3.ToString("#,##0.00") & " " & lvFThis.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & TotalTVACol4.ToString("#,##0.00") & " LEI]", drawFontReg9, Culoare, drawRec, drawFormat)
                        Else
                            If bAfiseazaMonedaPeFactura Then
                                e.Graphics.DrawString(TotalTVACol3.ToString("#,##0.00") & " " & lvFThis.SelectedItems(0).SubItems(15).Text, drawFontReg9, Culoare, drawRec, drawFormat)
                            Else
                                e.Graphics.DrawString(TotalTVACol3.ToString("#,##0.00"), drawFontReg9, Culoare, drawRec, drawFormat)
                            End If
                        End If
                    End If
                Else
                    If bAfiseazaMonedaPeFactura Then
                        e.Graphics.DrawString(TotalTVACol3.ToString("#,##0.00") & " " & lvFThis.SelectedItems(0).SubItems(15).Text, drawFontReg9, Culoare, drawRec, drawFormat)
                    Else
                        e.Graphics.DrawString(TotalTVACol3.ToString("#,##0.00"), drawFontReg9, Culoare, drawRec, drawFormat)
                    End If
                End If

                ' The bottom halves of columns 5 and 6 merge into one 224-wide box for the amount
                ' payable. The label sits at its top and the bold amount 20 lower, in a 48-high
                ' band (68 - 20).
                drawRec = New RectangleF(print_x + 526, print_y + NNrLin + 136 / 2, 224, 136 / 2)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("Total de plată (col. 5 + col. 6)", drawFontReg9, Culoare, drawRec, drawFormat)
                drawRec = New RectangleF(print_x + 526, print_y + NNrLin + 20 + 136 / 2, 224, 136 / 2 - 20)

                ' Amount payable: the LEI grand total TotalTVA in all-LEI mode, otherwise TotalNet
                ' in the invoice currency, with TotalTVA in brackets in equivalent mode.
                If lvFThis.SelectedItems(0).SubItems(16).Text <> 1 Then
                    If bTipDoarLEI Then
                        e.Graphics.DrawString(TotalTVA.ToString("#,##0.00"), drawFontBld11, Culoare, drawRec, drawFormat)
                    Else
                        If bTipEchivLEI Then
                            e.Graphics.DrawString(TotalNet.ToString("#,##0.00") & " " & lvFThis.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & TotalTVA.ToString("#,##0.00") & " LEI]", drawFontBld11, Culoare, drawRec, drawFormat)
                        Else
                            If bAfiseazaMonedaPeFactura Then
                                e.Graphics.DrawString(TotalNet.ToString("#,##0.00") & " " & lvFThis.SelectedItems(0).SubItems(15).Text, drawFontBld11, Culoare, drawRec, drawFormat)
                            Else
                                e.Graphics.DrawString(TotalNet.ToString("#,##0.00"), drawFontBld11, Culoare, drawRec, drawFormat)
                            End If
                        End If
                    End If
                Else
                    If bAfiseazaMonedaPeFactura Then
                        e.Graphics.DrawString(TotalNet.ToString("#,##0.00") & " " & lvFThis.SelectedItems(0).SubItems(15).Text, drawFontBld11, Culoare, drawRec, drawFormat)
                    Else
                        e.Graphics.DrawString(TotalNet.ToString("#,##0.00"), drawFontBld11, Culoare, drawRec, drawFormat)
                    End If
                End If
                drawFormat.Alignment = StringAlignment.Near

            Else
                ' No receipt, so the footer moves down to 849 and the table gets more room: 276 +
                ' 573 = 849 when there is no mention box.
                NNrLin = 849
                ' Prima coloana(nr. crt.).
                drawRec = New RectangleF(print_x, print_y + 220, 40, 40)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("Nr. crt.", drawFontReg9, Culoare, drawRec, drawFormat)
                ' A doua coloana(Denumirea produselor sau serviciilor).
                drawRec = New RectangleF(print_x + 40, print_y + 220, 254, 40)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("Denumirea produselor" & vbCrLf & "sau a serviciilor", drawFontReg9, Culoare, drawRec, drawFormat)
                ' O coloana(U.M.).
                drawRec = New RectangleF(print_x + 294, print_y + 220, 40, 40)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("U.M.", drawFontReg9, Culoare, drawRec, drawFormat)
                ' A treia coloana(cantit.).
                drawRec = New RectangleF(print_x + 334, print_y + 220, 80, 40)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("Cantitatea", drawFontReg9, Culoare, drawRec, drawFormat)
                ' A patra coloana(pret unit.).
                drawRec = New RectangleF(print_x + 414, print_y + 220, 112, 40)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("Preţ unitar" & vbCrLf & "(fără T.V.A.)", drawFontReg9, Culoare, drawRec, drawFormat)
                ' A cincea coloana(val. fara tva).
                drawRec = New RectangleF(print_x + 526, print_y + 220, 112, 40)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("Valoarea", drawFontReg9, Culoare, drawRec, drawFormat)
                ' A sasea coloana(val. tva).
                drawRec = New RectangleF(print_x + 638, print_y + 220, 112, 40)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("Valoarea T.V.A.", drawFontReg9, Culoare, drawRec, drawFormat)

                ' Linia intre coloane(0).
                drawRec = New RectangleF(print_x, print_y + 260, 40, 16)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("0", drawFontReg8, Culoare, drawRec, drawFormat)
                ' Linia intre coloane(1).
                drawRec = New RectangleF(print_x + 40, print_y + 260, 254, 16)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("1", drawFontReg8, Culoare, drawRec, drawFormat)
                ' Linia intre coloane(2).
                drawRec = New RectangleF(print_x + 294, print_y + 260, 40, 16)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("2", drawFontReg8, Culoare, drawRec, drawFormat)
                ' Linia intre coloane(3).
                drawRec = New RectangleF(print_x + 334, print_y + 260, 80, 16)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("3", drawFontReg8, Culoare, drawRec, drawFormat)
                ' Linia intre coloane(4).
                drawRec = New RectangleF(print_x + 414, print_y + 260, 112, 16)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("4", drawFontReg8, Culoare, drawRec, drawFormat)
                ' Linia intre coloane(5).
                drawRec = New RectangleF(print_x + 526, print_y + 260, 112, 16)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("5 (3x4)", drawFontReg8, Culoare, drawRec, drawFormat)
                ' Linia intre coloane(6).
                drawRec = New RectangleF(print_x + 638, print_y + 260, 112, 16)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("6", drawFontReg8, Culoare, drawRec, drawFormat)

                If SimbolMoneda <> "" Then
                    If objAppSettings.GetSetting("bSpatiuDblMent") <> "" Then
                        If CBool(objAppSettings.GetSetting("bSpatiuDblMent")) Then
                            ' The same rule as the short layout, measured from 849: 483 = 849 - 90
                            ' - 276 and 528 = 849 - 45 - 276.
                            Reducere = 483
                        Else
                            Reducere = 528
                        End If
                    Else
                        Reducere = 528
                    End If
                Else
                    Reducere = 573
                End If

                ' Linia tabelului(doar primul patratel!).
                drawRec = New RectangleF(print_x, print_y + 220 + 56, 40, Reducere)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                drawRec = New RectangleF(print_x + 40, print_y + 220 + 56, 254, Reducere)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                drawRec = New RectangleF(print_x + 40 + 254, print_y + 220 + 56, 40, Reducere)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                drawRec = New RectangleF(print_x + 40 + 254 + 40, print_y + 220 + 56, 80, Reducere)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                drawRec = New RectangleF(print_x + 40 + 254 + 40 + 80, print_y + 220 + 56, 112, Reducere)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                drawRec = New RectangleF(print_x + 40 + 254 + 40 + 80 + 112, print_y + 220 + 56, 112, Reducere)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                drawRec = New RectangleF(print_x + 40 + 254 + 40 + 80 + 112 + 112, print_y + 220 + 56, 112, Reducere)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))

                Dim arrStringsSplit() As String = Split(lvFThis.SelectedItems(0).SubItems(12).Text, "|")
                Dim I As Integer

                NrLines = 0
                I = 0

                ' Calculez numarul de produse scrise in factura(P1).
                RowLen = Len(lvFThis.SelectedItems(0).SubItems(12).Text)

                For J = 1 To RowLen
                    If Mid(lvFThis.SelectedItems(0).SubItems(12).Text, J, 1) = "|" Then
                        NrLines = NrLines + 1
                    End If
                Next

                ' Same pipe count divided by seven as in the short layout, with the same rounding.
                NrLines = NrLines / 7

                drawRec = New RectangleF(print_x + 240, print_y + 202, 270, 20)
                e.Graphics.DrawString("Cotă T.V.A.: " & arrStringsSplit(5), drawFontReg9, Culoare, drawRec, drawFormat)

                For LineNr = 1 To NrLines
                    ' Prima coloana(nr. crt.).
                    drawFormat.Dispose()
                    drawFormat = New System.Drawing.StringFormat(StringFormatFlags.NoClip)
                    drawFormat.Alignment = StringAlignment.Center
                    drawRec = New RectangleF(print_x, print_y + 276 + (LineNr - 1) * nNrLiniiText, 40, nNrLiniiText)
                    e.Graphics.DrawString(LineNr, drawFontReg9, Culoare, drawRec, drawFormat)
                    ' A doua coloana(Denumirea produselor sau serviciilor).
                    drawFormat.Dispose()
                    drawFormat = New System.Drawing.StringFormat(StringFormatFlags.NoClip)
                    drawFormat.Alignment = StringAlignment.Near
                    drawRec = New RectangleF(print_x + 40, print_y + 276 + (LineNr - 1) * nNrLiniiText, 254, nNrLiniiText)
                    e.Graphics.DrawString(arrStringsSplit(I), drawFontReg9, Culoare, drawRec, drawFormat)
                    I = I + 1
                    ' O coloana(U.M.).
                    drawFormat.Dispose()
                    drawFormat = New System.Drawing.StringFormat(StringFormatFlags.NoClip)
                    drawFormat.Alignment = StringAlignment.Center
                    drawRec = New RectangleF(print_x + 294, print_y + 276 + (LineNr - 1) * nNrLiniiText, 40, nNrLiniiText)
                    e.Graphics.DrawString(arrStringsSplit(I), drawFontReg9, Culoare, drawRec, drawFormat)
                    I = I + 1
                    ' A treia coloana(cantit.).
                    drawRec = New RectangleF(print_x + 334, print_y + 276 + (LineNr - 1) * nNrLiniiText, 80, nNrLiniiText)
                    e.Graphics.DrawString(arrStringsSplit(I), drawFontReg9, Culoare, drawRec, drawFormat)
                    I = I + 1
                    ' A patra coloana(pret unit.).
                    drawRec = New RectangleF(print_x + 414, print_y + 276 + (LineNr - 1) * nNrLiniiText, 112, nNrLiniiText)

                    If lvFThis.SelectedItems(0).SubItems(16).Text <> 1 Then
                        If bTipDoarLEI Then
                            e.Graphics.DrawString((CDbl(arrStringsSplit(I)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale), drawFontReg9, Culoare, drawRec, drawFormat)
                        Else
                            If bTipEchivLEI Then
                                e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale) & " " & lvFThis.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & (CDbl(arrStringsSplit(I)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale) & " LEI]", drawFontReg9, Culoare, drawRec, drawFormat)
                            Else
                                If bAfiseazaMonedaPeFactura Then
                                    e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale) & " " & lvFThis.SelectedItems(0).SubItems(15).Text, drawFontReg9, Culoare, drawRec, drawFormat)
                                Else
                                    e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale), drawFontReg9, Culoare, drawRec, drawFormat)
                                End If
                            End If
                        End If
                    Else
                        If bAfiseazaMonedaPeFactura Then
                            e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale) & " " & lvFThis.SelectedItems(0).SubItems(15).Text, drawFontReg9, Culoare, drawRec, drawFormat)
                        Else
                            e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale), drawFontReg9, Culoare, drawRec, drawFormat)
                        End If
                    End If

                    I = I + 1
                    ' A cincea coloana(val. fara tva).
                    drawRec = New RectangleF(print_x + 526, print_y + 276 + (LineNr - 1) * nNrLiniiText, 112, nNrLiniiText)

                    If lvFThis.SelectedItems(0).SubItems(16).Text <> 1 Then
                        If bTipDoarLEI Then
                            ' Here the all-LEI value is the stored value field times the rate, so
                            ' value 150 at rate 5 gives 750; it is not rebuilt from price and
                            ' quantity.
                            e.Graphics.DrawString((CDbl(arrStringsSplit(I)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale), drawFontReg9, Culoare, drawRec, drawFormat)
                        Else
                            If bTipEchivLEI Then
                                e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale) & " " & lvFThis.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & (CDbl(arrStringsSplit(I)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale) & " LEI]", drawFontReg9, Culoare, drawRec, drawFormat)
                            Else
                                If bAfiseazaMonedaPeFactura Then
                                    e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale) & " " & lvFThis.SelectedItems(0).SubItems(15).Text, drawFontReg9, Culoare, drawRec, drawFormat)
                                Else
                                    e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale), drawFontReg9, Culoare, drawRec, drawFormat)
                                End If
                            End If
                        End If
                    Else
                        If bAfiseazaMonedaPeFactura Then
                            e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale) & " " & lvFThis.SelectedItems(0).SubItems(15).Text, drawFontReg9, Culoare, drawRec, drawFormat)
                        Else
                            e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale), drawFontReg9, Culoare, drawRec, drawFormat)
                        End If
                    End If

                    If lvFThis.SelectedItems(0).SubItems(16).Text <> 1 Then
                        TotalNetCol4 += CDbl((CDbl(arrStringsSplit(I)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale))
                    End If

                    TotalNetCol3 += CDbl(arrStringsSplit(I))
                    I = I + 2
                    ' A sasea coloana(val. TVA.).
                    drawRec = New RectangleF(print_x + 638, print_y + 276 + (LineNr - 1) * nNrLiniiText, 112, nNrLiniiText)

                    If lvFThis.SelectedItems(0).SubItems(16).Text <> 1 Then
                        If bTipDoarLEI Then
                            Select Case arrStringsSplit(I - 1)
                                Case "20%"
                                    e.Graphics.DrawString((CDbl(arrStringsSplit(I - 2)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text) * 0.2).ToString(sZecimale), drawFontReg9, Culoare, drawRec, drawFormat)
                                    TotalTVACol4 += CDbl(arrStringsSplit(I - 2)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text) * 0.2
                                Case "24%"
                                    e.Graphics.DrawString((CDbl(arrStringsSplit(I - 2)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text) * 0.24).ToString(sZecimale), drawFontReg9, Culoare, drawRec, drawFormat)
                                    TotalTVACol4 += CDbl(arrStringsSplit(I - 2)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text) * 0.24
                                Case "19%"
                                    e.Graphics.DrawString((CDbl(arrStringsSplit(I - 2)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text) * 0.19).ToString(sZecimale), drawFontReg9, Culoare, drawRec, drawFormat)
                                    TotalTVACol4 += CDbl(arrStringsSplit(I - 2)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text) * 0.19
                                Case "9%"
                                    e.Graphics.DrawString((CDbl(arrStringsSplit(I - 2)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text) * 0.09).ToString(sZecimale), drawFontReg9, Culoare, drawRec, drawFormat)
                                    TotalTVACol4 += CDbl(arrStringsSplit(I - 2)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text) * 0.09
                                Case "5%"
                                    e.Graphics.DrawString((CDbl(arrStringsSplit(I - 2)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text) * 0.05).ToString(sZecimale), drawFontReg9, Culoare, drawRec, drawFormat)
                                    TotalTVACol4 += CDbl(arrStringsSplit(I - 2)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text) * 0.05
                                Case Else
                                    e.Graphics.DrawString((CDbl(arrStringsSplit(I)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale), drawFontReg9, Culoare, drawRec, drawFormat)
                                    TotalTVACol4 += CDbl(arrStringsSplit(I)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text)
                            End Select
                        Else
                            If bTipEchivLEI Then
                                Select Case arrStringsSplit(I - 1)
                                    Case "20%"
                                        e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale) & " " & lvFThis.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & (CDbl(arrStringsSplit(I - 2)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text) * 0.2).ToString(sZecimale) & " LEI]", drawFontReg9, Culoare, drawRec, drawFormat)
                                        TotalTVACol4 += CDbl(arrStringsSplit(I - 2)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text) * 0.2
                                    Case "24%"
                                        e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale) & " " & lvFThis.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & (CDbl(arrStringsSplit(I - 2)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text) * 0.24).ToString(sZecimale) & " LEI]", drawFontReg9, Culoare, drawRec, drawFormat)
                                        TotalTVACol4 += CDbl(arrStringsSplit(I - 2)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text) * 0.24
                                    Case "19%"
                                        e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale) & " " & lvFThis.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & (CDbl(arrStringsSplit(I - 2)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text) * 0.19).ToString(sZecimale) & " LEI]", drawFontReg9, Culoare, drawRec, drawFormat)
                                        TotalTVACol4 += CDbl(arrStringsSplit(I - 2)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text) * 0.19
                                    Case "9%"
                                        e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale) & " " & lvFThis.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & (CDbl(arrStringsSplit(I - 2)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text) * 0.09).ToString(sZecimale) & " LEI]", drawFontReg9, Culoare, drawRec, drawFormat)
                                        TotalTVACol4 += CDbl(arrStringsSplit(I - 2)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text) * 0.09
                                    Case "5%"
                                        e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale) & " " & lvFThis.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & (CDbl(arrStringsSplit(I - 2)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text) * 0.05).ToString(sZecimale) & " LEI]", drawFontReg9, Culoare, drawRec, drawFormat)
                                        TotalTVACol4 += CDbl(arrStringsSplit(I - 2)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text) * 0.05
                                    Case Else
                                        e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale) & " " & lvFThis.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & (CDbl(arrStringsSplit(I)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale) & " LEI]", drawFontReg9, Culoare, drawRec, drawFormat)
                                        TotalTVACol4 += CDbl(arrStringsSplit(I)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text)
                                End Select
                            Else
                                If bAfiseazaMonedaPeFactura Then
                                    e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale) & " " & lvFThis.SelectedItems(0).SubItems(15).Text, drawFontReg9, Culoare, drawRec, drawFormat)
                                Else
                                    e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale), drawFontReg9, Culoare, drawRec, drawFormat)
                                End If
                            End If
                        End If
                    Else
                        If bAfiseazaMonedaPeFactura Then
                            e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale) & " " & lvFThis.SelectedItems(0).SubItems(15).Text, drawFontReg9, Culoare, drawRec, drawFormat)
                        Else
                            e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale), drawFontReg9, Culoare, drawRec, drawFormat)
                        End If
                    End If

                    TotalTVACol3 += CDbl(arrStringsSplit(I))
                    I = I + 1
                    If objAppSettings.GetSetting("bLinieDesp") <> "" Then
                        If CBool(objAppSettings.GetSetting("bLinieDesp")) Then
                            ' Linia tabelului(urmatoarele patratele!).
                            e.Graphics.DrawLine(CuloareL, print_x, print_y + 276 + (LineNr - 1) * nNrLiniiText, print_x + 750, print_y + 276 + (LineNr - 1) * nNrLiniiText)
                        End If
                    End If
                Next

                ' Totalul facturii.
                TotalNet = TotalNetCol3 + TotalTVACol3
                ' Same grand totals as the short layout. From here the footer matches it, placed
                ' at 849.
                TotalTVA = TotalNetCol4 + TotalTVACol4

                ' Tipareste datele despre expeditie.
                drawFormat.Alignment = StringAlignment.Near

                ' Stringul pentru valuta.
                If SimbolMoneda <> "" Then
                    SonNr = 45
                    If objAppSettings.GetSetting("bSpatiuDblMent") <> "" Then
                        If CBool(objAppSettings.GetSetting("bSpatiuDblMent")) Then
                            SonNr = 90
                        End If
                    End If
                    ' With NNrLin 849 the mention box starts at 804 or 759 and again ends on the
                    ' footer.
                    drawRec = New RectangleF(print_x, print_y + NNrLin - SonNr, 750, SonNr)
                    e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                    e.Graphics.DrawString(SimbolMoneda, drawFontReg9, Culoare, drawRec, drawFormat)
                End If

                ' Semnatura si stampila.
                drawRec = New RectangleF(print_x, print_y + NNrLin, 140, 136)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("Semnătura şi ştampila furnizorului", drawFontReg9, Culoare, drawRec, drawFormat)

                If lvFThis.SelectedItems(0).SubItems(20).Text <> "||||" Then
                    drawRec = New RectangleF(print_x, print_y + NNrLin + 83, 140, 53)
                    Dim FacturaIntocimitDe() As String = Split(lvFThis.SelectedItems(0).SubItems(20).Text, "|")
                    e.Graphics.DrawString("Întocmit de:" & vbCrLf & FacturaIntocimitDe(0) & vbCrLf & FacturaIntocimitDe(1) & " seria " & FacturaIntocimitDe(2) & " nr. " & FacturaIntocimitDe(3) & " CNP: " & FacturaIntocimitDe(4), drawFontReg8, Culoare, drawRec, drawFormat)
                End If

                ' Expeditia.
                drawRec = New RectangleF(print_x + 140, print_y + NNrLin, 274, 136)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                Dim DateLivrare() As String = Split(lvFThis.SelectedItems(0).SubItems(11).Text, "|")
                e.Graphics.DrawString("Date privind expediţia" & vbCrLf & "Numele delegatului " & DateLivrare(0) & vbCrLf & "B.I./C.I. seria " & DateLivrare(1) & " nr. " & DateLivrare(2) & vbCrLf & "eliberat(ă) de " & DateLivrare(3) & vbCrLf & "Mijlocul de transport " & DateLivrare(4) & " nr. " & DateLivrare(5) & vbCrLf & "Expedierea s-a făcut în prezenţa noastră la" & vbCrLf & "data de " & DateLivrare(6) & " ora " & DateLivrare(7), drawFontReg9, Culoare, drawRec, drawFormat)

                ' Totalurile facturii.
                drawRec = New RectangleF(print_x + 414, print_y + NNrLin, 112, 136 / 2)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("Total", drawFontReg9, Culoare, drawRec, drawFormat)

                drawRec = New RectangleF(print_x + 414, print_y + NNrLin + 136 / 2, 112, 136 / 2)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("Semnătura de primire", drawFontReg9, Culoare, drawRec, drawFormat)
                drawFormat.Alignment = StringAlignment.Center
                drawRec = New RectangleF(print_x + 526, print_y + NNrLin, 112, 136 / 2)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))

                If lvFThis.SelectedItems(0).SubItems(16).Text <> 1 Then
                    If bTipDoarLEI Then
                        e.Graphics.DrawString(TotalNetCol4.ToString("#,##0.00"), drawFontReg9, Culoare, drawRec, drawFormat)
                    Else
                        If bTipEchivLEI Then
                            e.Graphics.DrawString(TotalNetCol3.ToString("#,##0.00") & " " & lvFThis.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & TotalNetCol4.ToString("#,##0.00") & " LEI]", drawFontReg9, Culoare, drawRec, drawFormat)
                        Else
                            If bAfiseazaMonedaPeFactura Then
                                e.Graphics.DrawString(TotalNetCol3.ToString("#,##0.00") & " " & lvFThis.SelectedItems(0).SubItems(15).Text, drawFontReg9, Culoare, drawRec, drawFormat)
                            Else
                                e.Graphics.DrawString(TotalNetCol3.ToString("#,##0.00"), drawFontReg9, Culoare, drawRec, drawFormat)
                            End If
                        End If
                    End If
                Else
                    If bAfiseazaMonedaPeFactura Then
                        e.Graphics.DrawString(TotalNetCol3.ToString("#,##0.00") & " " & lvFThis.SelectedItems(0).SubItems(15).Text, drawFontReg9, Culoare, drawRec, drawFormat)
                    Else
                        e.Graphics.DrawString(TotalNetCol3.ToString("#,##0.00"), drawFontReg9, Culoare, drawRec, drawFormat)
                    End If
                End If

                drawRec = New RectangleF(print_x + 638, print_y + NNrLin, 112, 136 / 2)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))

                If lvFThis.SelectedItems(0).SubItems(16).Text <> 1 Then
                    If bTipDoarLEI Then
                        e.Graphics.DrawString(TotalTVACol4.ToString("#,##0.00"), drawFontReg9, Culoare, drawRec, drawFormat)
                    Else
                        If bTipEchivLEI Then
                            e.Graphics.DrawString(TotalTVACol3.ToString("#,##0.00") & " " & lvFThis.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & TotalTVACol4.ToString("#,##0.00") & " LEI]", drawFontReg9, Culoare, drawRec, drawFormat)
                        Else
                            If bAfiseazaMonedaPeFactura Then
                                e.Graphics.DrawString(TotalTVACol3.ToString("#,##0.00") & " " & lvFThis.SelectedItems(0).SubItems(15).Text, drawFontReg9, Culoare, drawRec, drawFormat)
                            Else
                                e.Graphics.DrawString(TotalTVACol3.ToString("#,##0.00"), drawFontReg9, Culoare, drawRec, drawFormat)
                            End If
                        End If
                    End If
                Else
                    If bAfiseazaMonedaPeFactura Then
                        e.Graphics.DrawString(TotalTVACol3.ToString("#,##0.00") & " " & lvFThis.SelectedItems(0).SubItems(15).Text, drawFontReg9, Culoare, drawRec, drawFormat)
                    Else
                        e.Graphics.DrawString(TotalTVACol3.ToString("#,##0.00"), drawFontReg9, Culoare, drawRec, drawFormat)
                    End If
                End If

                drawRec = New RectangleF(print_x + 526, print_y + NNrLin + 136 / 2, 224, 136 / 2)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("Total de plată (col. 5 + col. 6)", drawFontReg9, Culoare, drawRec, drawFormat)
                drawRec = New RectangleF(print_x + 526, print_y + NNrLin + 20 + 136 / 2, 224, 136 / 2 - 20)

                If lvFThis.SelectedItems(0).SubItems(16).Text <> 1 Then
                    If bTipDoarLEI Then
                        e.Graphics.DrawString(TotalTVA.ToString("#,##0.00"), drawFontBld11, Culoare, drawRec, drawFormat)
                    Else
                        If bTipEchivLEI Then
                            e.Graphics.DrawString(TotalNet.ToString("#,##0.00") & " " & lvFThis.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & TotalTVA.ToString("#,##0.00") & " LEI]", drawFontBld11, Culoare, drawRec, drawFormat)
                        Else
                            If bAfiseazaMonedaPeFactura Then
                                e.Graphics.DrawString(TotalNet.ToString("#,##0.00") & " " & lvFThis.SelectedItems(0).SubItems(15).Text, drawFontBld11, Culoare, drawRec, drawFormat)
                            Else
                                e.Graphics.DrawString(TotalNet.ToString("#,##0.00"), drawFontBld11, Culoare, drawRec, drawFormat)
                            End If
                        End If
                    End If
                Else
                    If bAfiseazaMonedaPeFactura Then
                        e.Graphics.DrawString(TotalNet.ToString("#,##0.00") & " " & lvFThis.SelectedItems(0).SubItems(15).Text, drawFontBld11, Culoare, drawRec, drawFormat)
                    Else
                        e.Graphics.DrawString(TotalNet.ToString("#,##0.00"), drawFontBld11, Culoare, drawRec, drawFormat)
                    End If
                End If
                drawFormat.Alignment = StringAlignment.Near
            End If

        Else

            ' Layout for product text containing the non-VAT marker: six columns with no VAT
            ' column, and a footer that shows only the amount payable. Products keep the
            ' seven-field format, but the rate and VAT fields are skipped.
            If lvFThis.SelectedItems(0).SubItems(17).Text <> "" Then

                ' Receipt present, so the footer is at 628, as in the VAT layout.
                NNrLin = 628
                ' Prima coloana(nr. crt.).
                drawRec = New RectangleF(print_x, print_y + 220, 40, 40)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("Nr. crt.", drawFontReg9, Culoare, drawRec, drawFormat)
                ' A doua coloana(Denumirea produselor sau serviciilor).
                drawRec = New RectangleF(print_x + 40, print_y + 220, 362, 40)
                ' The name column widens to 362 and quantity to 84 to take up the dropped VAT
                ' column: 40 + 362 + 40 + 84 + 112 + 112 = 750.
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("Denumirea produselor" & vbCrLf & "sau a serviciilor", drawFontReg9, Culoare, drawRec, drawFormat)
                ' O coloana(U.M.).
                drawRec = New RectangleF(print_x + 402, print_y + 220, 40, 40)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("U.M.", drawFontReg9, Culoare, drawRec, drawFormat)
                ' A treia coloana(cantit.).
                drawRec = New RectangleF(print_x + 442, print_y + 220, 84, 40)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("Cantitatea", drawFontReg9, Culoare, drawRec, drawFormat)
                ' A patra coloana(pret unit.).
                drawRec = New RectangleF(print_x + 526, print_y + 220, 112, 40)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("Preţ unitar", drawFontReg9, Culoare, drawRec, drawFormat)
                ' A cincea coloana(valoarea).
                drawRec = New RectangleF(print_x + 638, print_y + 220, 112, 40)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("Valoarea", drawFontReg9, Culoare, drawRec, drawFormat)

                ' Linia intre coloane(0).
                drawRec = New RectangleF(print_x, print_y + 260, 40, 16)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("0", drawFontReg8, Culoare, drawRec, drawFormat)
                ' Linia intre coloane(1).
                drawRec = New RectangleF(print_x + 40, print_y + 260, 362, 16)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("1", drawFontReg8, Culoare, drawRec, drawFormat)
                ' Linia intre coloane(2).
                drawRec = New RectangleF(print_x + 402, print_y + 260, 40, 16)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("2", drawFontReg8, Culoare, drawRec, drawFormat)
                ' Linia intre coloane(3).
                drawRec = New RectangleF(print_x + 442, print_y + 260, 84, 16)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("3", drawFontReg8, Culoare, drawRec, drawFormat)
                ' Linia intre coloane(4).
                drawRec = New RectangleF(print_x + 526, print_y + 260, 112, 16)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("4", drawFontReg8, Culoare, drawRec, drawFormat)
                ' Linia intre coloane(5).
                drawRec = New RectangleF(print_x + 638, print_y + 260, 112, 16)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                ' Column 5 keeps the "5 (3x4)" label and is the last column here.
                e.Graphics.DrawString("5 (3x4)", drawFontReg8, Culoare, drawRec, drawFormat)

                If SimbolMoneda <> "" Then
                    If objAppSettings.GetSetting("bSpatiuDblMent") <> "" Then
                        If CBool(objAppSettings.GetSetting("bSpatiuDblMent")) Then
                            ' Body heights equal the VAT layout with a receipt, so the mention box
                            ' and the footer fall at the same offsets.
                            Reducere = 262
                        Else
                            Reducere = 307
                        End If
                    Else
                        Reducere = 307
                    End If
                Else
                    Reducere = 352
                End If

                ' Linia tabelului(doar primul patratel!).
                drawRec = New RectangleF(print_x, print_y + 220 + 56, 40, Reducere)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                ' Body boxes follow the six header widths, so the vertical rules continue the
                ' header's.
                drawRec = New RectangleF(print_x + 40, print_y + 220 + 56, 362, Reducere)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                drawRec = New RectangleF(print_x + 40 + 362, print_y + 220 + 56, 40, Reducere)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                drawRec = New RectangleF(print_x + 40 + 362 + 40, print_y + 220 + 56, 84, Reducere)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                drawRec = New RectangleF(print_x + 40 + 362 + 40 + 84, print_y + 220 + 56, 112, Reducere)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                drawRec = New RectangleF(print_x + 40 + 362 + 40 + 84 + 112, print_y + 220 + 56, 112, Reducere)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))

                Dim arrStringsSplit() As String = Split(lvFThis.SelectedItems(0).SubItems(12).Text, "|")
                Dim I As Integer

                NrLines = 0
                I = 0

                ' Calculez numarul de produse scrise in factura(P1).
                RowLen = Len(lvFThis.SelectedItems(0).SubItems(12).Text)

                For J = 1 To RowLen
                    If Mid(lvFThis.SelectedItems(0).SubItems(12).Text, J, 1) = "|" Then
                        NrLines = NrLines + 1
                    End If
                Next

                ' Same pipe count divided by seven. No VAT-rate line is printed in this layout.
                NrLines = NrLines / 7

                For LineNr = 1 To NrLines
                    ' Prima coloana(nr. crt.).
                    drawFormat.Dispose()
                    drawFormat = New System.Drawing.StringFormat(StringFormatFlags.NoClip)
                    drawFormat.Alignment = StringAlignment.Center
                    drawRec = New RectangleF(print_x, print_y + 276 + (LineNr - 1) * nNrLiniiText, 40, nNrLiniiText)
                    e.Graphics.DrawString(LineNr, drawFontReg9, Culoare, drawRec, drawFormat)
                    ' A doua coloana(Denumirea produselor sau serviciilor).
                    drawFormat.Dispose()
                    drawFormat = New System.Drawing.StringFormat(StringFormatFlags.NoClip)
                    drawFormat.Alignment = StringAlignment.Near
                    drawRec = New RectangleF(print_x + 40, print_y + 276 + (LineNr - 1) * nNrLiniiText, 362, nNrLiniiText)
                    e.Graphics.DrawString(arrStringsSplit(I), drawFontReg9, Culoare, drawRec, drawFormat)
                    I = I + 1
                    ' O coloana(U.M.).
                    drawFormat.Dispose()
                    drawFormat = New System.Drawing.StringFormat(StringFormatFlags.NoClip)
                    drawFormat.Alignment = StringAlignment.Center
                    drawRec = New RectangleF(print_x + 402, print_y + 276 + (LineNr - 1) * nNrLiniiText, 40, nNrLiniiText)
                    e.Graphics.DrawString(arrStringsSplit(I), drawFontReg9, Culoare, drawRec, drawFormat)
                    I = I + 1
                    ' A treia coloana(cantit.).
                    drawRec = New RectangleF(print_x + 442, print_y + 276 + (LineNr - 1) * nNrLiniiText, 84, nNrLiniiText)
                    e.Graphics.DrawString(arrStringsSplit(I), drawFontReg9, Culoare, drawRec, drawFormat)
                    I = I + 1
                    ' A patra coloana(pret unit.)-fara TVA.
                    drawRec = New RectangleF(print_x + 526, print_y + 276 + (LineNr - 1) * nNrLiniiText, 112, nNrLiniiText)

                    ' Unit price uses the same four display forms as the VAT layout.
                    If lvFThis.SelectedItems(0).SubItems(16).Text <> 1 Then
                        If bTipDoarLEI Then
                            e.Graphics.DrawString((CDbl(arrStringsSplit(I)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale), drawFontReg9, Culoare, drawRec, drawFormat)
                        Else
                            If bTipEchivLEI Then
                                e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale) & " " & lvFThis.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & (CDbl(arrStringsSplit(I)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale) & " LEI]", drawFontReg9, Culoare, drawRec, drawFormat)
                            Else
                                If bAfiseazaMonedaPeFactura Then
                                    e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale) & " " & lvFThis.SelectedItems(0).SubItems(15).Text, drawFontReg9, Culoare, drawRec, drawFormat)
                                Else
                                    e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale), drawFontReg9, Culoare, drawRec, drawFormat)
                                End If
                            End If
                        End If
                    Else
                        If bAfiseazaMonedaPeFactura Then
                            e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale) & " " & lvFThis.SelectedItems(0).SubItems(15).Text, drawFontReg9, Culoare, drawRec, drawFormat)
                        Else
                            e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale), drawFontReg9, Culoare, drawRec, drawFormat)
                        End If
                    End If

                    I = I + 1
                    ' A cincea coloana(valoarea).
                    drawRec = New RectangleF(print_x + 638, print_y + 276 + (LineNr - 1) * nNrLiniiText, 112, nNrLiniiText)

                    If lvFThis.SelectedItems(0).SubItems(16).Text <> 1 Then
                        If bTipDoarLEI Then
                            e.Graphics.DrawString((CDbl(arrStringsSplit(I)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale), drawFontReg9, Culoare, drawRec, drawFormat)
                        Else
                            If bTipEchivLEI Then
                                e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale) & " " & lvFThis.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & (CDbl(arrStringsSplit(I)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale) & " LEI]", drawFontReg9, Culoare, drawRec, drawFormat)
                            Else
                                If bAfiseazaMonedaPeFactura Then
                                    e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale) & " " & lvFThis.SelectedItems(0).SubItems(15).Text, drawFontReg9, Culoare, drawRec, drawFormat)
                                Else
                                    e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale), drawFontReg9, Culoare, drawRec, drawFormat)
                                End If
                            End If
                        End If
                    Else
                        If bAfiseazaMonedaPeFactura Then
                            e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale) & " " & lvFThis.SelectedItems(0).SubItems(15).Text, drawFontReg9, Culoare, drawRec, drawFormat)
                        Else
                            e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale), drawFontReg9, Culoare, drawRec, drawFormat)
                        End If
                    End If

                    If lvFThis.SelectedItems(0).SubItems(16).Text <> 1 Then
                        ' In this layout TotalTVA collects the LEI net total directly: each value
                        ' × rate, rounded to sZecimale and parsed back, and only when the rate is
                        ' not 1. With no VAT, that is already the LEI amount payable.
                        TotalTVA += CDbl((CDbl(arrStringsSplit(I)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale))
                    End If

                    TotalNetCol3 += CDbl(arrStringsSplit(I)) ' Pret fara TVA cu TVA in reducere
                    ' Steps past the value. The + 2 below then skips the rate and VAT fields,
                    ' reaching the next product seven fields on.
                    I = I + 1
                    ' Adding zero keeps TotalTVACol3 at 0, so TotalNet below equals the net total
                    ' alone.
                    TotalTVACol3 += 0
                    I = I + 2

                    If objAppSettings.GetSetting("bLinieDesp") <> "" Then
                        If CBool(objAppSettings.GetSetting("bLinieDesp")) Then
                            ' Linia tabelului(urmatoarele patratele!).
                            e.Graphics.DrawLine(CuloareL, print_x, print_y + 276 + (LineNr - 1) * nNrLiniiText, print_x + 750, print_y + 276 + (LineNr - 1) * nNrLiniiText)
                        End If
                    End If

                Next

                ' Totalul facturii.
                TotalNet = TotalNetCol3 + TotalTVACol3

                ' Tipareste datele despre expeditie.
                drawFormat.Alignment = StringAlignment.Near

                ' Stringul pentru valuta.
                If SimbolMoneda <> "" Then
                    ' TotalNet, set just above, is the net total alone. The mention box follows
                    ' the same 45-or-90 rule as in the VAT layout.
                    SonNr = 45
                    If objAppSettings.GetSetting("bSpatiuDblMent") <> "" Then
                        If CBool(objAppSettings.GetSetting("bSpatiuDblMent")) Then
                            SonNr = 90
                        End If
                    End If
                    drawRec = New RectangleF(print_x, print_y + NNrLin - SonNr, 750, SonNr)
                    e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                    e.Graphics.DrawString(SimbolMoneda, drawFontReg9, Culoare, drawRec, drawFormat)
                End If

                ' Semnatura si stampila.
                drawRec = New RectangleF(print_x, print_y + NNrLin, 140, 136)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("Semnătura şi ştampila furnizorului", drawFontReg9, Culoare, drawRec, drawFormat)

                If lvFThis.SelectedItems(0).SubItems(20).Text <> "||||" Then
                    drawRec = New RectangleF(print_x, print_y + NNrLin + 83, 140, 53)
                    Dim FacturaIntocimitDe() As String = Split(lvFThis.SelectedItems(0).SubItems(20).Text, "|")
                    e.Graphics.DrawString("Întocmit de:" & vbCrLf & FacturaIntocimitDe(0) & vbCrLf & FacturaIntocimitDe(1) & " seria " & FacturaIntocimitDe(2) & " nr. " & FacturaIntocimitDe(3) & " CNP: " & FacturaIntocimitDe(4), drawFontReg8, Culoare, drawRec, drawFormat)
                End If

                ' Expeditia.
                drawRec = New RectangleF(print_x + 140, print_y + NNrLin, 274, 136)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                Dim DateLivrare() As String = Split(lvFThis.SelectedItems(0).SubItems(11).Text, "|")
                e.Graphics.DrawString("Date privind expediţia" & vbCrLf & "Numele delegatului " & DateLivrare(0) & vbCrLf & "B.I./C.I. seria " & DateLivrare(1) & " nr. " & DateLivrare(2) & vbCrLf & "eliberat(ă) de " & DateLivrare(3) & vbCrLf & "Mijlocul de transport " & DateLivrare(4) & " nr. " & DateLivrare(5) & vbCrLf & "Expedierea s-a făcut în prezenţa noastră la" & vbCrLf & "data de " & DateLivrare(6) & " ora " & DateLivrare(7), drawFontReg9, Culoare, drawRec, drawFormat)

                ' Totalurile facturii.
                drawRec = New RectangleF(print_x + 414, print_y + NNrLin, 224, 136)
                ' With no VAT totals, the receiver's-signature box spans 414 to 638 at full footer
                ' height, and the amount-payable box takes 638 to 750.
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("Semnătura de primire", drawFontReg9, Culoare, drawRec, drawFormat)

                drawFormat.Alignment = StringAlignment.Center
                drawRec = New RectangleF(print_x + 638, print_y + NNrLin, 112, 136)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("Total de plată", drawFontReg9, Culoare, drawRec, drawFormat)

                ' The amount goes 20 below the label in a 48-high band (136 / 2 - 20), in the
                ' upper half of the tall box.
                drawRec = New RectangleF(print_x + 638, print_y + NNrLin + 20, 112, 136 / 2 - 20)

                ' Amount payable: TotalTVA, the LEI net total, in all-LEI mode; otherwise
                ' TotalNet, with TotalTVA in brackets in equivalent mode.
                If lvFThis.SelectedItems(0).SubItems(16).Text <> 1 Then
                    If bTipDoarLEI Then
                        e.Graphics.DrawString(TotalTVA.ToString("#,##0.00"), drawFontBld11, Culoare, drawRec, drawFormat)
                    Else
                        If bTipEchivLEI Then
                            e.Graphics.DrawString(TotalNet.ToString("#,##0.00") & " " & lvFThis.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & TotalTVA.ToString("#,##0.00") & " LEI]", drawFontBld11, Culoare, drawRec, drawFormat)
                        Else
                            If bAfiseazaMonedaPeFactura Then
                                e.Graphics.DrawString(TotalNet.ToString("#,##0.00") & " " & lvFThis.SelectedItems(0).SubItems(15).Text, drawFontBld11, Culoare, drawRec, drawFormat)
                            Else
                                e.Graphics.DrawString(TotalNet.ToString("#,##0.00"), drawFontBld11, Culoare, drawRec, drawFormat)
                            End If
                        End If
                    End If
                Else
                    If bAfiseazaMonedaPeFactura Then
                        e.Graphics.DrawString(TotalNet.ToString("#,##0.00") & " " & lvFThis.SelectedItems(0).SubItems(15).Text, drawFontBld11, Culoare, drawRec, drawFormat)
                    Else
                        e.Graphics.DrawString(TotalNet.ToString("#,##0.00"), drawFontBld11, Culoare, drawRec, drawFormat)
                    End If
                End If
                drawFormat.Alignment = StringAlignment.Near

            Else
                ' No receipt in the non-VAT layout: footer at 849 with the long body heights.
                NNrLin = 849
                ' Prima coloana(nr. crt.).
                drawRec = New RectangleF(print_x, print_y + 220, 40, 40)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("Nr. crt.", drawFontReg9, Culoare, drawRec, drawFormat)
                ' A doua coloana(Denumirea produselor sau serviciilor).
                drawRec = New RectangleF(print_x + 40, print_y + 220, 362, 40)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("Denumirea produselor" & vbCrLf & "sau a serviciilor", drawFontReg9, Culoare, drawRec, drawFormat)
                ' O coloana(U.M.).
                drawRec = New RectangleF(print_x + 402, print_y + 220, 40, 40)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("U.M.", drawFontReg9, Culoare, drawRec, drawFormat)
                ' A treia coloana(cantit.).
                drawRec = New RectangleF(print_x + 442, print_y + 220, 84, 40)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("Cantitatea", drawFontReg9, Culoare, drawRec, drawFormat)
                ' A patra coloana(pret unit.).
                drawRec = New RectangleF(print_x + 526, print_y + 220, 112, 40)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("Preţ unitar", drawFontReg9, Culoare, drawRec, drawFormat)
                ' A cincea coloana(valoarea).
                drawRec = New RectangleF(print_x + 638, print_y + 220, 112, 40)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("Valoarea", drawFontReg9, Culoare, drawRec, drawFormat)

                ' Linia intre coloane(0).
                drawRec = New RectangleF(print_x, print_y + 260, 40, 16)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("0", drawFontReg8, Culoare, drawRec, drawFormat)
                ' Linia intre coloane(1).
                drawRec = New RectangleF(print_x + 40, print_y + 260, 362, 16)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("1", drawFontReg8, Culoare, drawRec, drawFormat)
                ' Linia intre coloane(2).
                drawRec = New RectangleF(print_x + 402, print_y + 260, 40, 16)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("2", drawFontReg8, Culoare, drawRec, drawFormat)
                ' Linia intre coloane(3).
                drawRec = New RectangleF(print_x + 442, print_y + 260, 84, 16)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("3", drawFontReg8, Culoare, drawRec, drawFormat)
                ' Linia intre coloane(4).
                drawRec = New RectangleF(print_x + 526, print_y + 260, 112, 16)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("4", drawFontReg8, Culoare, drawRec, drawFormat)
                ' Linia intre coloane(5).
                drawRec = New RectangleF(print_x + 638, print_y + 260, 112, 16)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("5 (3x4)", drawFontReg8, Culoare, drawRec, drawFormat)

                If SimbolMoneda <> "" Then
                    If objAppSettings.GetSetting("bSpatiuDblMent") <> "" Then
                        If CBool(objAppSettings.GetSetting("bSpatiuDblMent")) Then
                            ' The long-layout heights 483, 528 or 573 make the body end at 759,
                            ' 804 or 849.
                            Reducere = 483
                        Else
                            Reducere = 528
                        End If
                    Else
                        Reducere = 528
                    End If
                Else
                    Reducere = 573
                End If

                ' Linia tabelului(doar primul patratel!).
                drawRec = New RectangleF(print_x, print_y + 220 + 56, 40, Reducere)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                drawRec = New RectangleF(print_x + 40, print_y + 220 + 56, 362, Reducere)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                drawRec = New RectangleF(print_x + 40 + 362, print_y + 220 + 56, 40, Reducere)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                drawRec = New RectangleF(print_x + 40 + 362 + 40, print_y + 220 + 56, 84, Reducere)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                drawRec = New RectangleF(print_x + 40 + 362 + 40 + 84, print_y + 220 + 56, 112, Reducere)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                drawRec = New RectangleF(print_x + 40 + 362 + 40 + 84 + 112, print_y + 220 + 56, 112, Reducere)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))

                Dim arrStringsSplit() As String = Split(lvFThis.SelectedItems(0).SubItems(12).Text, "|")
                Dim I As Integer

                NrLines = 0
                I = 0

                ' Calculez numarul de produse scrise in factura(P1).
                RowLen = Len(lvFThis.SelectedItems(0).SubItems(12).Text)

                For J = 1 To RowLen
                    If Mid(lvFThis.SelectedItems(0).SubItems(12).Text, J, 1) = "|" Then
                        NrLines = NrLines + 1
                    End If
                Next

                NrLines = NrLines / 7

                ' Same row loop as the non-VAT layout with a receipt, with the same widths and
                ' field steps.
                For LineNr = 1 To NrLines
                    ' Prima coloana(nr. crt.).
                    drawFormat.Dispose()
                    drawFormat = New System.Drawing.StringFormat(StringFormatFlags.NoClip)
                    drawFormat.Alignment = StringAlignment.Center
                    drawRec = New RectangleF(print_x, print_y + 276 + (LineNr - 1) * nNrLiniiText, 40, nNrLiniiText)
                    e.Graphics.DrawString(LineNr, drawFontReg9, Culoare, drawRec, drawFormat)
                    ' A doua coloana(Denumirea produselor sau serviciilor).
                    drawFormat.Dispose()
                    drawFormat = New System.Drawing.StringFormat(StringFormatFlags.NoClip)
                    drawFormat.Alignment = StringAlignment.Near
                    drawRec = New RectangleF(print_x + 40, print_y + 276 + (LineNr - 1) * nNrLiniiText, 362, nNrLiniiText)
                    e.Graphics.DrawString(arrStringsSplit(I), drawFontReg9, Culoare, drawRec, drawFormat)
                    I = I + 1
                    ' O coloana(U.M.).
                    drawFormat.Dispose()
                    drawFormat = New System.Drawing.StringFormat(StringFormatFlags.NoClip)
                    drawFormat.Alignment = StringAlignment.Center
                    drawRec = New RectangleF(print_x + 402, print_y + 276 + (LineNr - 1) * nNrLiniiText, 40, nNrLiniiText)
                    e.Graphics.DrawString(arrStringsSplit(I), drawFontReg9, Culoare, drawRec, drawFormat)
                    I = I + 1
                    ' A treia coloana(cantit.).
                    drawRec = New RectangleF(print_x + 442, print_y + 276 + (LineNr - 1) * nNrLiniiText, 84, nNrLiniiText)
                    e.Graphics.DrawString(arrStringsSplit(I), drawFontReg9, Culoare, drawRec, drawFormat)
                    I = I + 1
                    ' A patra coloana(pret unit.).
                    drawRec = New RectangleF(print_x + 526, print_y + 276 + (LineNr - 1) * nNrLiniiText, 112, nNrLiniiText)

                    If lvFThis.SelectedItems(0).SubItems(16).Text <> 1 Then
                        If bTipDoarLEI Then
                            e.Graphics.DrawString((CDbl(arrStringsSplit(I)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale), drawFontReg9, Culoare, drawRec, drawFormat)
                        Else
                            If bTipEchivLEI Then
                                e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale) & " " & lvFThis.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & (CDbl(arrStringsSplit(I)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale) & " LEI]", drawFontReg9, Culoare, drawRec, drawFormat)
                            Else
                                If bAfiseazaMonedaPeFactura Then
                                    e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale) & " " & lvFThis.SelectedItems(0).SubItems(15).Text, drawFontReg9, Culoare, drawRec, drawFormat)
                                Else
                                    e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale), drawFontReg9, Culoare, drawRec, drawFormat)
                                End If
                            End If
                        End If
                    Else
                        If bAfiseazaMonedaPeFactura Then
                            e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale) & " " & lvFThis.SelectedItems(0).SubItems(15).Text, drawFontReg9, Culoare, drawRec, drawFormat)
                        Else
                            e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale), drawFontReg9, Culoare, drawRec, drawFormat)
                        End If
                    End If

                    I = I + 1
                    ' A cincea coloana(valoarea).
                    drawRec = New RectangleF(print_x + 638, print_y + 276 + (LineNr - 1) * nNrLiniiText, 112, nNrLiniiText)

                    If lvFThis.SelectedItems(0).SubItems(16).Text <> 1 Then
                        If bTipDoarLEI Then
                            e.Graphics.DrawString((CDbl(arrStringsSplit(I)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale), drawFontReg9, Culoare, drawRec, drawFormat)
                        Else
                            If bTipEchivLEI Then
                                e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale) & " " & lvFThis.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & (CDbl(arrStringsSplit(I)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale) & " LEI]", drawFontReg9, Culoare, drawRec, drawFormat)
                            Else
                                If bAfiseazaMonedaPeFactura Then
                                    e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale) & " " & lvFThis.SelectedItems(0).SubItems(15).Text, drawFontReg9, Culoare, drawRec, drawFormat)
                                Else
                                    e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale), drawFontReg9, Culoare, drawRec, drawFormat)
                                End If
                            End If
                        End If
                    Else
                        If bAfiseazaMonedaPeFactura Then
                            e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale) & " " & lvFThis.SelectedItems(0).SubItems(15).Text, drawFontReg9, Culoare, drawRec, drawFormat)
                        Else
                            e.Graphics.DrawString(CDbl(arrStringsSplit(I)).ToString(sZecimale), drawFontReg9, Culoare, drawRec, drawFormat)
                        End If
                    End If

                    If lvFThis.SelectedItems(0).SubItems(16).Text <> 1 Then
                        ' LEI net total accumulated into TotalTVA, as in the non-VAT layout above.
                        TotalTVA += CDbl((CDbl(arrStringsSplit(I)) * CDbl(lvFThis.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale))
                    End If

                    TotalNetCol3 += CDbl(arrStringsSplit(I)) ' Pret fara TVA cu TVA in reducere
                    I = I + 1

                    TotalTVACol3 += 0
                    ' Skips the rate and VAT fields. TotalTVACol3 gains nothing, just above, so
                    ' TotalNet stays the net total.
                    I = I + 2

                    If objAppSettings.GetSetting("bLinieDesp") <> "" Then
                        If CBool(objAppSettings.GetSetting("bLinieDesp")) Then
                            ' Linia tabelului(urmatoarele patratele!).
                            e.Graphics.DrawLine(CuloareL, print_x, print_y + 276 + (LineNr - 1) * nNrLiniiText, print_x + 750, print_y + 276 + (LineNr - 1) * nNrLiniiText)
                        End If
                    End If

                Next

                ' Totalul facturii.
                TotalNet = TotalNetCol3 + TotalTVACol3

                ' Tipareste datele despre expeditie.
                drawFormat.Alignment = StringAlignment.Near

                ' Stringul pentru valuta.
                If SimbolMoneda <> "" Then
                    SonNr = 45
                    If objAppSettings.GetSetting("bSpatiuDblMent") <> "" Then
                        If CBool(objAppSettings.GetSetting("bSpatiuDblMent")) Then
                            SonNr = 90
                        End If
                    End If
                    drawRec = New RectangleF(print_x, print_y + NNrLin - SonNr, 750, SonNr)
                    e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                    ' The mention box ends on the footer at 849.
                    e.Graphics.DrawString(SimbolMoneda, drawFontReg9, Culoare, drawRec, drawFormat)
                End If

                ' Semnatura si stampila.
                drawRec = New RectangleF(print_x, print_y + NNrLin, 140, 136)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("Semnătura şi ştampila furnizorului", drawFontReg9, Culoare, drawRec, drawFormat)

                If lvFThis.SelectedItems(0).SubItems(20).Text <> "||||" Then
                    drawRec = New RectangleF(print_x, print_y + NNrLin + 83, 140, 53)
                    Dim FacturaIntocimitDe() As String = Split(lvFThis.SelectedItems(0).SubItems(20).Text, "|")
                    e.Graphics.DrawString("Întocmit de:" & vbCrLf & FacturaIntocimitDe(0) & vbCrLf & FacturaIntocimitDe(1) & " seria " & FacturaIntocimitDe(2) & " nr. " & FacturaIntocimitDe(3) & " CNP: " & FacturaIntocimitDe(4), drawFontReg8, Culoare, drawRec, drawFormat)
                End If

                ' Expeditia.
                drawRec = New RectangleF(print_x + 140, print_y + NNrLin, 274, 136)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                Dim DateLivrare() As String = Split(lvFThis.SelectedItems(0).SubItems(11).Text, "|")
                e.Graphics.DrawString("Date privind expediţia" & vbCrLf & "Numele delegatului " & DateLivrare(0) & vbCrLf & "B.I./C.I. seria " & DateLivrare(1) & " nr. " & DateLivrare(2) & vbCrLf & "eliberat(ă) de " & DateLivrare(3) & vbCrLf & "Mijlocul de transport " & DateLivrare(4) & " nr. " & DateLivrare(5) & vbCrLf & "Expedierea s-a făcut în prezenţa noastră la" & vbCrLf & "data de " & DateLivrare(6) & " ora " & DateLivrare(7), drawFontReg9, Culoare, drawRec, drawFormat)

                ' Totalurile facturii.
                drawRec = New RectangleF(print_x + 414, print_y + NNrLin, 224, 136)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("Semnătura de primire", drawFontReg9, Culoare, drawRec, drawFormat)

                drawFormat.Alignment = StringAlignment.Center
                ' Amount-payable column from 638 to 750, at full footer height.
                drawRec = New RectangleF(print_x + 638, print_y + NNrLin, 112, 136)
                e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
                e.Graphics.DrawString("Total de plată", drawFontReg9, Culoare, drawRec, drawFormat)

                drawRec = New RectangleF(print_x + 638, print_y + NNrLin + 20, 112, 136 / 2 - 20)

                ' Same choice of amount as the shorter non-VAT layout.
                If lvFThis.SelectedItems(0).SubItems(16).Text <> 1 Then
                    If bTipDoarLEI Then
                        e.Graphics.DrawString(TotalTVA.ToString("#,##0.00"), drawFontBld11, Culoare, drawRec, drawFormat)
                    Else
                        If bTipEchivLEI Then
                            e.Graphics.DrawString(TotalNet.ToString("#,##0.00") & " " & lvFThis.SelectedItems(0).SubItems(15).Text & vbCrLf & "[" & TotalTVA.ToString("#,##0.00") & " LEI]", drawFontBld11, Culoare, drawRec, drawFormat)
                        Else
                            If bAfiseazaMonedaPeFactura Then
                                e.Graphics.DrawString(TotalNet.ToString("#,##0.00") & " " & lvFThis.SelectedItems(0).SubItems(15).Text, drawFontBld11, Culoare, drawRec, drawFormat)
                            Else
                                e.Graphics.DrawString(TotalNet.ToString("#,##0.00"), drawFontBld11, Culoare, drawRec, drawFormat)
                            End If
                        End If
                    End If
                Else
                    If bAfiseazaMonedaPeFactura Then
                        e.Graphics.DrawString(TotalNet.ToString("#,##0.00") & " " & lvFThis.SelectedItems(0).SubItems(15).Text, drawFontBld11, Culoare, drawRec, drawFormat)
                    Else
                        e.Graphics.DrawString(TotalNet.ToString("#,##0.00"), drawFontBld11, Culoare, drawRec, drawFormat)
                    End If
                End If
                drawFormat.Alignment = StringAlignment.Near
            End If

        End If

        ' Printed-by text, right-aligned just under the footer row at NNrLin + 136: 764 with a
        ' receipt, 985 without. It must be drawn before the receipt code sets NNrLin to 796,
        ' because it depends on the footer offset of the layout just drawn.
        drawFormat.Alignment = StringAlignment.Far
        ' The box spans columns 5 and 6, from 526 to 750, and is 20 high.
        drawRec = New RectangleF(print_x + 526, print_y + NNrLin + 136, 224, 20)
        e.Graphics.DrawString("Tipărit cu invoiceXP", drawFontReg8, Culoare, drawRec, drawFormat)

        ' Tipareste chitanta daca factura a fost legata la chitanta.

        If lvFThis.SelectedItems(0).SubItems(17).Text <> "" Then

            ' Receipt block, drawn only when SubItems(17) holds a receipt number. Its position is
            ' fixed and does not depend on how many product rows were drawn.
            drawFormat.Alignment = StringAlignment.Near

            ' 796 clears the short layouts, whose footer and printed-by line end at 628 + 136 + 20
            ' = 784.
            NNrLin = 796

            ' Receipt frame, 750 by 206, ending 1002 below the origin.
            drawRec = New RectangleF(print_x, print_y + NNrLin, 750, 206)
            e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))

            ' Datele despre furnizor.
            DateFurnizor = ""
            If objAppSettings.GetSetting("Denumire") <> "" Then
                ' When the Denumire setting is empty, this block is skipped and DateFurnizor
                ' holds only the receipt lines below.
                If bDemoVersion = True Then
                    DateFurnizor = "Furnizor: " & objAppSettings.GetSetting("Denumire") & " DEMO"
                Else
                    DateFurnizor = "Furnizor: " & sDenumireFirma
                End If
            End If

            ' Each further supplier line is added only when its setting is set. The invoice
            ' header, by contrast, prints empty labels; the receipt also leaves out the bank data.
            If objAppSettings.GetSetting("NrRegCom") <> "" Then
                DateFurnizor = DateFurnizor & vbCrLf & "Nr. Reg. Com.: " & objAppSettings.GetSetting("NrRegCom")
            End If

            If objAppSettings.GetSetting("CIF") <> "" Then
                DateFurnizor = DateFurnizor & vbCrLf & "C.I.F.: " & objAppSettings.GetSetting("CIF")
            End If

            If objAppSettings.GetSetting("Sediul") <> "" Then
                DateFurnizor = DateFurnizor & vbCrLf & "Sediul: " & objAppSettings.GetSetting("Sediul")
            End If

            If objAppSettings.GetSetting("Judetul") <> "" Then
                DateFurnizor = DateFurnizor & vbCrLf & "Judeţul: " & objAppSettings.GetSetting("Judetul")
            End If

            If objAppSettings.GetSetting("CapitalSocial") <> "" Then
                DateFurnizor = DateFurnizor & vbCrLf & "Capital social: " & objAppSettings.GetSetting("CapitalSocial")
            End If

            If objAppSettings.GetSetting("AlteInformatii") <> "" Then
                DateFurnizor = DateFurnizor & vbCrLf & objAppSettings.GetSetting("AlteInformatii")
            End If
            ' Supplier text in the receipt's left area, 270 wide and 120 high.
            drawRec = New RectangleF(print_x, print_y + NNrLin, 270, 120)
            e.Graphics.DrawString(DateFurnizor, drawFontReg9, Culoare, drawRec, drawFormat)

            ' Denumire chitanta.
            drawFormat.Alignment = StringAlignment.Center
            ' The demo title box is 20 wider (230) and starts 10 further left, so both titles stay
            ' centred at offset 375.
            If bDemoVersion = True Then
                drawRec = New RectangleF(print_x + 260, print_y + NNrLin + 20, 230, 40)
                e.Graphics.DrawString("CHITANŢĂ DEMO", drawFontBld18, Culoare, drawRec, drawFormat)
            Else
                drawRec = New RectangleF(print_x + 270, print_y + NNrLin + 20, 210, 40)
                e.Graphics.DrawString("CHITANŢĂ", drawFontBld18, Culoare, drawRec, drawFormat)
            End If

            drawFormat.Alignment = StringAlignment.Near
            ' Receipt series box: SubItems(18) is the series, SubItems(17) the number and
            ' SubItems(19) the date.
            drawRec = New RectangleF(print_x + 270, print_y + NNrLin + 60, 210, 45)
            e.Graphics.DrawRectangle(CuloareL, Rectangle.Truncate(drawRec))
            e.Graphics.DrawString("Serie: " & lvFThis.SelectedItems(0).SubItems(18).Text & vbCrLf & "Nr.: " & lvFThis.SelectedItems(0).SubItems(17).Text & vbCrLf & "Data (ziua, luna, anul): " & lvFThis.SelectedItems(0).SubItems(19).Text, drawFontReg9, Culoare, drawRec, drawFormat)

            ' Totalul facturii in cuvinte.
            Dim NrLitere As Integer = 1
            ' NrLitere ends up as the position of the last comma in the formatted total, or stays
            ' 1 when there is none. It decides how the amount is split into whole and fractional
            ' parts for the words.
            Dim NrCifre As Integer
            Dim Litere As String
            Dim Zecimale As String
            Dim sValoriTotaleFact As String

            ' The amount in words is the LEI grand total TotalTVA in all-LEI mode with a rate
            ' other than 1; in every other case it is TotalNet. Both use the "#,##0.00" format.
            If lvFThis.SelectedItems(0).SubItems(16).Text <> 1 Then
                If bTipDoarLEI Then
                    sValoriTotaleFact = TotalTVA.ToString("#,##0.00")
                Else
                    sValoriTotaleFact = TotalNet.ToString("#,##0.00")
                End If
            Else
                sValoriTotaleFact = TotalNet.ToString("#,##0.00")
            End If

            ' Every character is scanned, so with several commas the last one wins. Whether that
            ' comma is the decimal separator depends on the current culture's number format.
            For NrCifre = 1 To Len(sValoriTotaleFact)
                If Mid(sValoriTotaleFact, NrCifre, 1) = "," Then
                    NrLitere = NrCifre
                End If
            Next

            Dim MonType As String
            ' The currency is LEI in all-LEI mode, otherwise the invoice's currency code. The
            ' fractional unit is bani for LEI or RON and cenţi for any other code.
            If bTipDoarLEI Then
                MonType = "LEI"
                Zecimale = "bani"
            Else
                MonType = lvFThis.SelectedItems(0).SubItems(15).Text
                If MonType = "LEI" Or MonType = "RON" Then
                    Zecimale = "bani"
                Else
                    Zecimale = "cenţi"
                End If
            End If

            ' With no comma found, the whole formatted string goes to Num2Words.GetAllLitera,
            ' followed by the currency.
            If NrLitere = 1 Then
                Litere = Num2Words.GetAllLitera(sValoriTotaleFact) & " " & MonType
            Else
                Dim nCif As String
                Dim nZec As String
                ' Under a culture with comma decimals, 1234.5 formats as 1.234,50. The last comma
                ' is at position 6, so nCif is "1.234," with the comma kept, and nZec is "50".
                nCif = Mid(sValoriTotaleFact, 1, NrLitere)
                nZec = Mid(sValoriTotaleFact, NrLitere + 1, Len(sValoriTotaleFact) - NrLitere)
                ' A zero fraction such as "00" sends the whole string to Num2Words.GetAllLitera
                ' unsplit. Otherwise the words give the whole part, the currency, "si", the
                ' fraction and the fractional unit.
                If Val(nZec) = 0 Then
                    Litere = Num2Words.GetAllLitera(sValoriTotaleFact) & " " & MonType
                Else
                    Litere = Num2Words.GetAllLitera(nCif) & " " & MonType & " si " & Num2Words.GetAllLitera(nZec) & " " & Zecimale
                End If
            End If

            ' Receipt text, 750 wide and 60 high, 120 below the receipt top. It holds the payer
            ' (SubItems(4)), tax code (6), register number (5), address (7), the formatted amount
            ' with its words, and the invoice series, number and date.
            drawRec = New RectangleF(print_x, print_y + NNrLin + 120, 750, 60)
            ' Only the payer name gains a DEMO suffix in demo builds.
            If bDemoVersion = True Then
                e.Graphics.DrawString("Am primit de la: " & lvFThis.SelectedItems(0).SubItems(4).Text & " DEMO, CIF/CUI/CNP: " & lvFThis.SelectedItems(0).SubItems(6).Text & ", Nr. ORC: " & lvFThis.SelectedItems(0).SubItems(5).Text & vbCrLf & "Adresa: " & lvFThis.SelectedItems(0).SubItems(7).Text & vbCrLf & "Suma de: " & sValoriTotaleFact & " adică " & Litere & vbCrLf & "Reprezentând contravaloarea facturii seria " & lvFThis.SelectedItems(0).SubItems(1).Text & " numărul " & lvFThis.SelectedItems(0).Text & "/" & lvFThis.SelectedItems(0).SubItems(2).Text, drawFontReg9, Culoare, drawRec, drawFormat)
            Else
                e.Graphics.DrawString("Am primit de la: " & lvFThis.SelectedItems(0).SubItems(4).Text & ", CIF/CUI/CNP: " & lvFThis.SelectedItems(0).SubItems(6).Text & ", Nr. ORC: " & lvFThis.SelectedItems(0).SubItems(5).Text & vbCrLf & "Adresa: " & lvFThis.SelectedItems(0).SubItems(7).Text & vbCrLf & "Suma de: " & sValoriTotaleFact & " adică " & Litere & vbCrLf & "Reprezentând contravaloarea facturii seria " & lvFThis.SelectedItems(0).SubItems(1).Text & " numărul " & lvFThis.SelectedItems(0).Text & "/" & lvFThis.SelectedItems(0).SubItems(2).Text, drawFontReg9, Culoare, drawRec, drawFormat)
            End If

            ' Cashier label at the lower right, 180 below the receipt top.
            drawRec = New RectangleF(print_x + 560, print_y + NNrLin + 180, 190, 20)
            e.Graphics.DrawString("Casier,", drawFontReg9, Culoare, drawRec, drawFormat)

            ' Objectul sigla.
            If objAppSettings.GetSetting("Logo") = "DA" Then
                Dim cFN As String
                ' The receipt reloads logo.tmp, replacing and disposing the bitmap set for the
                ' header, then draws it at the receipt's right, 10 below its top.
                cFN = IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) & "/logo.tmp"
                If IO.File.Exists(cFN) Then
                    Dim oldImg As Image = PBLogo.Image
                    PBLogo.Image = New Bitmap(cFN)
                    If oldImg IsNot Nothing Then oldImg.Dispose()
                    drawRec = New RectangleF(print_x + 530, print_y + NNrLin + 10, 210, 80)
                    e.Graphics.DrawImage(PBLogo.Image, drawRec)
                End If
            End If

        End If

        ' Eliberez spatiile utilizate de Brush-uri.

        Culoare.Dispose()
        ' The brush, pen, fonts and final string format made during this call are released here.
        ' drawFormat is the last instance the product loop created; the loop already disposed the
        ' earlier ones.
        CuloareL.Dispose()
        drawFontBld18.Dispose()
        drawFontBld11.Dispose()
        drawFontReg9.Dispose()
        drawFontReg8.Dispose()
        drawFormat.Dispose()

        ' Test pentru preview.
        pageCount = pageCount + 1

        ' One page per render: pageCount becomes 1, which is not below pageTotal 1, so the else
        ' branch reports no more pages.
        If pageCount < pageTotal Then
            e.HasMorePages = True
        Else
            ' Clearing both counters makes the next render, whether a preview refresh or a print,
            ' start with pageTotal 0, which triggers the one-page setup at the top of this method.
            pageCount = 0
            pageTotal = 0
            PaginaCurenta = 1
            e.HasMorePages = False
        End If

    End Sub

End Class
