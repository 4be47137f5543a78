Imports System.Drawing.Printing
Imports System.IO
Imports System.IO.Path
Imports System.Reflection.Assembly

''' <summary>
''' Print preview window for the selected invoice. Paging and zoom go through PrintPreviewControl1,
''' and all drawing happens in PrintDocument1_PrintPage.
''' </summary>
Public Class frmTipA7_1

    ''' <summary>
    ''' pageCount counts the pages drawn in the current pass. pageTotal is the page count for that
    ''' pass and is treated as 1 when left at 0.
    ''' </summary>
    Friend pageCount As Integer = 0
    ''' <summary>
    ''' Within this class pageTotal only moves between 0 and 1. PrintPage raises it to 1 when it
    ''' finds 0 and sets it back to 0 after the last page. Because it is Friend, other code in the
    ''' assembly can set it before a render, and PrintPage then keeps asking for pages until
    ''' pageCount reaches it.
    ''' </summary>
    Friend pageTotal As Integer = 0
    ''' <summary>
    ''' DisplayPage is the zero-based page on screen. nNrOfPages bounds the navigation buttons and
    ''' is set only during rendering.
    ''' </summary>
    Private DisplayPage As Integer = 0
    ''' <summary>
    ''' nNrOfPages stays 0 until PrintPage runs its pageTotal = 0 branch, which copies pageTotal
    ''' into it and gives 1 for a normal render. Next and Last read it, so their limits come from
    ''' the last render, not from the preview control. A pageTotal preset from elsewhere skips that
    ''' branch and leaves this value unchanged.
    ''' </summary>
    Private nNrOfPages As Integer

    ''' <summary>
    ''' Disposing on close releases the form and its print components, so this instance cannot be
    ''' shown again afterwards.
    ''' </summary>
    Private Sub frmTipA7_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Close from ToolStripButton7 and closing the window from its frame both raise
        ' FormClosing, so every way out of this form ends in this Dispose call.
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Load runs once before the form first appears. It puts the preview zoom and the status labels
    ''' into a matching starting state, and the zoom menu handlers and navigation buttons keep them
    ''' matched afterwards.
    ''' </summary>
    Private Sub frmTipA7_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The preview opens at 100% rather than the designer zoom, and the status labels are set
        ' to match.
        PrintPreviewControl1.Zoom = 1
        ' ToolStripStatusLabel3 is the zoom readout. Every zoom handler below rewrites it by hand,
        ' next to the Zoom or AutoZoom change it describes.
        ToolStripStatusLabel3.Text = "Zoom: 100%"
        ' ToolStripStatusLabel1 is the page readout and always shows DisplayPage plus one.
        ' DisplayPage is 0 here, so the text ends in 1.
        ToolStripStatusLabel1.Text = "Pagina curentă: " & 1
        ' Implicit conversion makes the document name the text "1".
        PrintDocument1.DocumentName = 1
    End Sub

    ''' <summary>
    ''' Keeps the three status labels at their designer proportion of 205 per 640 of form width. A
    ''' width of 1280 gives 410 each.
    ''' </summary>
    Private Sub frmTipA7_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Me.Width * 205 / 640 is a Double because "/" in VB always divides as floating point, and
        ' assigning it to the Integer Width rounds it. A form 1000 wide gives 320.3125, stored as
        ' 320. Me.Width is the outer width, borders included.
        ToolStripStatusLabel1.Width = Me.Width * 205 / 640
        ' All three labels use the same share, so together they take 615/640, about 96%, of the
        ' form width.
        ToolStripStatusLabel2.Width = Me.Width * 205 / 640
        ToolStripStatusLabel3.Width = Me.Width * 205 / 640
    End Sub

    ''' <summary>
    ''' This is the only place a real print starts. PrintDocument1.Print runs PrintPage again for
    ''' the printer, so the invoice is redrawn from the list selection and the settings file as they
    ''' stand at that moment, not copied from the preview.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ' Two uncollated copies are preset. The user can change them in the dialog.
        PrintDialog1.PrinterSettings.Copies = 2
        ' With Collate False and two copies, the printer is asked to keep the copies of each page
        ' together rather than print complete sets one after another.
        PrintDialog1.PrinterSettings.Collate = False
        PrintDialog1.AllowPrintToFile = False
        ' Only the whole document can be printed: there is no selection, no page range and no
        ' print to file.
        PrintDialog1.AllowSelection = False
        PrintDialog1.AllowSomePages = False
        ' Linking the document lets the dialog show and edit the printer settings that this
        ' document uses.
        PrintDialog1.Document = PrintDocument1
        ' Only an OK result prints. Cancel, or closing the dialog, sends nothing to the printer.
        If PrintDialog1.ShowDialog = DialogResult.OK Then
            ' The settings chosen in the dialog are copied to the document before printing.
            PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
            ' StandardPrintController prints without the page-progress window that PrintDocument
            ' shows by default.
            PrintDocument1.PrintController = New Printing.StandardPrintController
            ' Print raises PrintPage again for as long as it sets HasMorePages. PrintPage reset
            ' pageCount and pageTotal to 0 at the end of the preview pass, so this pass starts
            ' again at page one.
            PrintDocument1.Print()
        End If
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ' StartPage is zero-based, and the label shows it plus one.
        PrintPreviewControl1.StartPage = 0
        ' DisplayPage has to change together with StartPage, because Previous and Next step from
        ' DisplayPage and never read StartPage back. If only StartPage changed here, the next step
        ' would start from the old page.
        DisplayPage = 0
        ToolStripStatusLabel1.Text = "Pagina curentă: " & 1
    End Sub

    ''' <summary>
    ''' Steps one page back. From the third page, DisplayPage goes from 2 to 1 and the readout shows
    ''' 2.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        ' Already on the first page, so nothing changes.
        If DisplayPage = 0 Then Exit Sub
        DisplayPage -= 1
        ' StartPage takes the same zero-based index as DisplayPage, so the two stay equal after
        ' every navigation click.
        PrintPreviewControl1.StartPage = DisplayPage
        ' "+" binds tighter than "&", so DisplayPage + 1 is added as numbers first and then joined
        ' to the text. DisplayPage 1 shows "Pagina curentă: 2", not "11".
        ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
    End Sub

    ''' <summary>
    ''' Steps one page forward, bounded by nNrOfPages from the last render. With 3 pages,
    ''' DisplayPage 1 moves to 2 and the readout shows 3. A further click finds 2 &gt;= 2 and stops.
    ''' </summary>
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        ' Already on the last page, so nothing changes. Before the first render nNrOfPages is 0,
        ' so this always exits.
        If DisplayPage >= nNrOfPages - 1 Then Exit Sub
        DisplayPage += 1
        PrintPreviewControl1.StartPage = DisplayPage
        ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
    End Sub

    ''' <summary>
    ''' Jumps to the last page as counted by the last render. After a normal render nNrOfPages is 1,
    ''' so this lands on index 0, the same page that First shows.
    ''' </summary>
    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        PrintPreviewControl1.StartPage = nNrOfPages - 1
        DisplayPage = nNrOfPages - 1
        ' The readout uses the new DisplayPage, so with nNrOfPages 1 it shows 1.
        ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
    End Sub

    Private Sub LătimeaPaginiiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LătimeaPaginiiToolStripMenuItem.Click
        ' AutoZoom fits the page into the control, so the label shows "Auto" instead of a
        ' percentage.
        PrintPreviewControl1.AutoZoom = True
        ToolStripStatusLabel3.Text = "Zoom: Auto"
    End Sub

    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        ' Setting Zoom turns AutoZoom off, so picking a fixed level leaves Auto mode.
        PrintPreviewControl1.Zoom = 4
        ' The label text is written by hand next to each factor: a Zoom of 4 is shown as 400%.
        ' Changing one of the two without the other makes the readout disagree with the preview.
        ToolStripStatusLabel3.Text = "Zoom: 400%"
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        ' A factor of 2 draws the page at twice its size and is labelled 200%.
        PrintPreviewControl1.Zoom = 2
        ToolStripStatusLabel3.Text = "Zoom: 200%"
    End Sub

    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        ' A factor of 1 is the same starting zoom that Load sets, so this item returns to the
        ' opening view.
        PrintPreviewControl1.Zoom = 1
        ToolStripStatusLabel3.Text = "Zoom: 100%"
    End Sub

    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        ' "/" in VB always gives a Double, so 1 / 2 sets Zoom to 0.5 rather than the 0 an integer
        ' division would give. The label shows 50%.
        PrintPreviewControl1.Zoom = 1 / 2
        ToolStripStatusLabel3.Text = "Zoom: 50%"
    End Sub

    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click
        ' 1 / 4 is 0.25, shown as 25%, the smallest fixed zoom offered here.
        PrintPreviewControl1.Zoom = 1 / 4
        ToolStripStatusLabel3.Text = "Zoom: 25%"
    End Sub

    Private Sub ToolStripButton6_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton6.Click
        ' Opens the help file named in HelpProvider1.HelpNamespace.
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace)
    End Sub

    Private Sub ToolStripButton7_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton7.Click
        ' Close raises FormClosing, whose handler disposes this form.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Draws the whole invoice on one page from the selected list row and the private settings
    ''' file. It lays out the header, an optional background, the item table with or without VAT,
    ''' the footer with totals and, when a receipt number exists, a receipt on the right. Amounts
    ''' appear in the invoice currency, in LEI, or both, depending on bTipDoarLEI, bTipEchivLEI and
    ''' the exchange rate in SubItems(16).
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Every block is placed as an offset from this top-left point.
        Dim x As Single = 35, y As Single = 35
        ' row, col and i are shared by all four table layouts. row first counts "|" characters and
        ' then holds the item count. col is one running index into strToSplit across all items. i
        ' indexes characters, first of the items text and later of the receipt amount.
        Dim row, col, i As Integer
        Dim InvoiceNumber As String = ""
        ' j only matters in the receipt. There it is set to 1 again and then marks the position of
        ' the last comma in the formatted amount.
        Dim j As Integer = 1
        Dim nNrLiniiText As Byte
        ' sTipPlata stays empty when neither the due date nor the payment text is filled in. Both
        ' the item box height and the payment band below depend on whether it is empty.
        Dim sTipPlata As String = ""
        ' strTMP collects the supplier lines of the header. It is cleared and rebuilt later for
        ' the receipt's supplier block.
        Dim strTMP As String = ""
        ' bCautaTip chooses whether the invoice comes from the search window's list or the main
        ' list. Either way the first selected row is printed, so a row must be selected before
        ' rendering starts.
        Dim lstDate As ListView
        If bCautaTip Then
            ' lstDate refers to the list control on another form. Each SelectedItems(0) read below
            ' sees the selection as it is while this page renders, so changing the selection
            ' between preview and print changes what is printed.
            lstDate = frmFacCauta.ListView1
        Else
            lstDate = frmMain.ListView1
        End If

        ' Settings are read again on every page render, so changed settings apply to the next
        ' preview or print.
        Dim mySettings As New AppSettings(AppSettings.Config.PrivateFile)

        ' Four fonts are used. The 10 point bold one is for the invoice and receipt titles, 8
        ' point bold for the grand totals, 7 point for almost all other text, and 6 point for the
        ' column number row, the issuer note and the closing credit line. All four are disposed at
        ' the end of this handler.
        Dim invFont As Font = New Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Point)
        Dim invFontTitle2 As Font = New Font("Arial", 8, FontStyle.Bold, GraphicsUnit.Point)
        Dim invFontTitle1 As Font = New Font("Arial", 7, FontStyle.Regular, GraphicsUnit.Point)
        Dim invFontTitle As Font = New Font("Arial", 6, FontStyle.Regular, GraphicsUnit.Point)

        ' The item row height defaults to 24. Otherwise it is the setting times 12, so a setting
        ' of 3 gives 36. nNrLiniiText is a Byte: a setting of 22 or more gives 264 or more, which
        ' does not fit and throws. A non-numeric setting converts to 0, which stacks every row on
        ' the same line.
        If mySettings.GetSetting("nNrLiniiText") = "" Then
            ' 24 is what a setting of 2 gives under the formula below, which multiplies by 12.
            nNrLiniiText = 24
        Else
            ' Val reads the leading number and ignores what follows, so "3 rows" still gives 3 and
            ' a height of 36. Its Double result is rounded into the Byte, so "2.5" gives 30.
            nNrLiniiText = Val(mySettings.GetSetting("nNrLiniiText")) * 12
        End If

        ' pageTotal still at 0 means no page count was supplied before rendering. The document is
        ' then treated as one page, and nNrOfPages, which bounds page navigation, is set from it.
        If pageTotal = 0 Then
            pageTotal = 1
            nNrOfPages = pageTotal
            ' ToolStripStatusLabel2 shows the page count, and it is updated only when this branch
            ' runs at the start of a pass.
            ToolStripStatusLabel2.Text = "Număr de pagini: " & pageTotal
        End If

        Dim brush1 As SolidBrush
        ' The colour settings hold an ARGB integer as text. Empty means black.
        If mySettings.GetSetting("CuloareTextFac") = "" Then
            ' An empty colour setting falls back to black text.
            brush1 = New SolidBrush(Color.Black)
        Else
            ' The stored integer holds alpha, red, green and blue as bytes from high to low, so
            ' any fully opaque colour is a negative number. Text that CInt cannot read throws
            ' here, before anything has been drawn.
            brush1 = New SolidBrush(Color.FromArgb(CInt(mySettings.GetSetting("CuloareTextFac"))))
        End If

        Dim newPen As Pen
        If mySettings.GetSetting("CuloareLiniiFac") = "" Then
            newPen = New Pen(Color.Black)
        Else
            ' Lines and frames use the same encoding as the text colour but a separate setting, so
            ' text and rules can differ. The pen is one unit wide.
            newPen = New Pen(Color.FromArgb(CInt(mySettings.GetSetting("CuloareLiniiFac"))))
        End If

        Dim stringF As StringFormat
        ' NoClip lets text run past its rectangle instead of being cut off. HotkeyPrefix None
        ' prints "&" literally instead of as an underline marker.
        stringF = New StringFormat(StringFormatFlags.NoClip)
        stringF.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None

        ' bTipIntegralLEI converts every amount to LEI. bTipEchivalentLEI keeps the invoice
        ' currency and adds the LEI value in brackets. When both are set, the integral mode is
        ' checked first and wins.
        Dim bTipIntegralLEI As Boolean
        If mySettings.GetSetting("bTipDoarLEI") = "" Then
            bTipIntegralLEI = False
        Else
            ' The text must be something CType can turn into a Boolean, such as "True", "False" or
            ' a number. Empty means off.
            bTipIntegralLEI = CType(mySettings.GetSetting("bTipDoarLEI"), Boolean)
        End If

        ' bTipEchivLEI follows the same conversion rules as bTipDoarLEI above.
        Dim bTipEchivalentLEI As Boolean
        If mySettings.GetSetting("bTipEchivLEI") = "" Then
            bTipEchivalentLEI = False
        Else
            bTipEchivalentLEI = CType(mySettings.GetSetting("bTipEchivLEI"), Boolean)
        End If

        ' fRectWidth2 is 90 in both branches. It is the header height, and the item table starts
        ' at y + 90, just under it.
        Dim fRectWidth1, fRectWidth2 As Single
        ' A non-empty receipt number in SubItems(17) narrows the invoice to 580 wide and keeps x +
        ' 580 to x + 750 free for the receipt drawn at the end. Without a receipt number the
        ' invoice spans the full 750.
        If lstDate.SelectedItems(0).SubItems(17).Text <> "" Then
            fRectWidth1 = 580
            fRectWidth2 = 90
        Else
            fRectWidth1 = 750
            fRectWidth2 = 90
        End If

        ' rectF is reused for every box that follows. This first value is the frame around the
        ' whole header: from (35, 35), 580 or 750 wide and 90 high.
        Dim rectF As RectangleF = New RectangleF(x, y, fRectWidth1, fRectWidth2)

        ' The two header branches draw the same blocks (supplier, title, number box, buyer,
        ' currency line). They differ only in widths and offsets, for the 580 and the 750 layout.
        If lstDate.SelectedItems(0).SubItems(17).Text <> "" Then
            e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))

            ' Near alignment puts the supplier lines at the left of their box.
            stringF.Alignment = StringAlignment.Near
            ' Demo builds print the configured company name followed by " DEMO". Full builds print
            ' sDenumireFirma.
            If bDemoVersion Then
                strTMP = "Furnizor: " & mySettings.GetSetting("Denumire") & " DEMO"
            Else
                ' sDenumireFirma is not read from the settings file here, unlike every other
                ' supplier line.
                strTMP = "Furnizor: " & sDenumireFirma
            End If
            ' Each field goes on its own line with vbNewLine. The text is drawn once as a single
            ' block, so the order of these appends is the order on paper.
            strTMP = strTMP & vbNewLine & "Nr. Reg. Com.: " & mySettings.GetSetting("NrRegCom")
            strTMP = strTMP & vbNewLine & "C.I.F.: " & mySettings.GetSetting("CIF")
            strTMP = strTMP & vbNewLine & "Sediul: " & mySettings.GetSetting("Sediul")
            strTMP = strTMP & vbNewLine & "Judeţul: " & mySettings.GetSetting("Judetul")
            ' The first account is printed even when IBAN1 is empty, which leaves "IBAN: " with no
            ' value. Only the second and third accounts are left out when their IBAN is empty.
            If mySettings.GetSetting("Valuta1") <> "" Then
                strTMP = strTMP & vbNewLine & "IBAN (" & mySettings.GetSetting("Valuta1") & "): " & mySettings.GetSetting("IBAN1")
            Else
                strTMP = strTMP & vbNewLine & "IBAN: " & mySettings.GetSetting("IBAN1")
            End If
            strTMP = strTMP & vbNewLine & "Banca: " & mySettings.GetSetting("Banca1")

            ' The second and third bank accounts appear only when their IBAN is set. An account
            ' currency, when set, is shown in brackets after "IBAN".
            If mySettings.GetSetting("IBAN2") <> "" Then
                If mySettings.GetSetting("Valuta2") <> "" Then
                    strTMP = strTMP & vbNewLine & "IBAN (" & mySettings.GetSetting("Valuta2") & "): " & mySettings.GetSetting("IBAN2")
                Else
                    strTMP = strTMP & vbNewLine & "IBAN: " & mySettings.GetSetting("IBAN2")
                End If
                strTMP = strTMP & vbNewLine & "Banca: " & mySettings.GetSetting("Banca2")
            End If
            If mySettings.GetSetting("IBAN3") <> "" Then
                If mySettings.GetSetting("Valuta3") <> "" Then
                    strTMP = strTMP & vbNewLine & "IBAN (" & mySettings.GetSetting("Valuta3") & "): " & mySettings.GetSetting("IBAN3")
                Else
                    strTMP = strTMP & vbNewLine & "IBAN: " & mySettings.GetSetting("IBAN3")
                End If
                strTMP = strTMP & vbNewLine & "Banca: " & mySettings.GetSetting("Banca3")
            End If
            ' Capital social is always printed, empty or not. The receipt's supplier block, by
            ' contrast, skips it when the setting is empty.
            strTMP = strTMP & vbNewLine & "Capital social: " & mySettings.GetSetting("CapitalSocial")
            If mySettings.GetSetting("PunctDeLucru") <> "" Then
                strTMP = strTMP & vbNewLine & "Punct de lucru: " & mySettings.GetSetting("PunctDeLucru")
            End If
            ' AlteInformatii becomes the last line, without a label. When it is empty, the block
            ' simply ends with an empty line.
            strTMP = strTMP & vbNewLine & mySettings.GetSetting("AlteInformatii")

            ' The supplier block is 205 wide at the left of the header. With NoClip, lines beyond
            ' what 90 high can hold keep going down past y + 90, into the table headings.
            rectF = New RectangleF(x, y, 205, 90)
            e.Graphics.DrawString(strTMP, invFontTitle1, brush1, rectF, stringF)

            stringF.Alignment = StringAlignment.Center
            If bDemoVersion Then
                ' The title box runs from x + 210 to x + 370. It sits between the supplier block,
                ' which ends at x + 205, and the buyer block, which starts at x + 375, with a gap
                ' of 5 on each side.
                rectF = New RectangleF(x + 210, y + 10, 160, 20)
                e.Graphics.DrawString("FACTURĂ DEMO", invFont, brush1, rectF, stringF)
            Else
                ' Only VAT payers get the "FISCALĂ" title. Demo builds always get the demo title.
                If bPlatitorTVA Then
                    rectF = New RectangleF(x + 210, y + 10, 160, 20)
                    e.Graphics.DrawString("FACTURĂ FISCALĂ", invFont, brush1, rectF, stringF)
                Else
                    rectF = New RectangleF(x + 210, y + 10, 160, 20)
                    e.Graphics.DrawString("FACTURĂ", invFont, brush1, rectF, stringF)
                End If
            End If

            stringF.Alignment = StringAlignment.Near
            ' The number box runs from y + 35 to y + 70 under the title and holds three lines:
            ' series, number and date.
            rectF = New RectangleF(x + 210, y + 35, 160, 35)
            e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
            ' The invoice number is the list item's own text, while series and date come from
            ' SubItems 1 and 2.
            e.Graphics.DrawString("Seria: " & lstDate.SelectedItems(0).SubItems(1).Text & vbNewLine & "Nr. facturii: " & lstDate.SelectedItems(0).Text & vbNewLine & "Data (ziua, luna, anul): " & lstDate.SelectedItems(0).SubItems(2).Text, invFontTitle1, brush1, rectF, stringF)

            stringF.Alignment = StringAlignment.Near
            ' The buyer block starts at x + 375 and is 205 wide, so it ends at x + 580, the right
            ' edge of the narrow invoice.
            rectF = New RectangleF(x + 375, y, 205, 80)
            If bDemoVersion Then
                ' SubItems 4 to 10 fill the seven buyer lines in the order shown. The demo text
                ' differs from the full text only by " DEMO" after the first value.
                e.Graphics.DrawString("Cumpărător: " & lstDate.SelectedItems(0).SubItems(4).Text & " DEMO" & vbNewLine & "Nr. Reg. Com.: " & lstDate.SelectedItems(0).SubItems(5).Text & vbNewLine & "C.I.F./C.N.P.: " & lstDate.SelectedItems(0).SubItems(6).Text & vbNewLine & "Sediul: " & lstDate.SelectedItems(0).SubItems(7).Text & vbNewLine & "Judeţul: " & lstDate.SelectedItems(0).SubItems(8).Text & vbNewLine & "IBAN: " & lstDate.SelectedItems(0).SubItems(9).Text & vbNewLine & "Banca: " & lstDate.SelectedItems(0).SubItems(10).Text, invFontTitle1, brush1, rectF, stringF)
            Else
                e.Graphics.DrawString("Cumpărător: " & lstDate.SelectedItems(0).SubItems(4).Text & vbNewLine & "Nr. Reg. Com.: " & lstDate.SelectedItems(0).SubItems(5).Text & vbNewLine & "C.I.F./C.N.P.: " & lstDate.SelectedItems(0).SubItems(6).Text & vbNewLine & "Sediul: " & lstDate.SelectedItems(0).SubItems(7).Text & vbNewLine & "Judeţul: " & lstDate.SelectedItems(0).SubItems(8).Text & vbNewLine & "IBAN: " & lstDate.SelectedItems(0).SubItems(9).Text & vbNewLine & "Banca: " & lstDate.SelectedItems(0).SubItems(10).Text, invFontTitle1, brush1, rectF, stringF)
            End If

            stringF.Alignment = StringAlignment.Far
            ' The currency line is right-aligned in a 9-high strip under the buyer block, which
            ' ends at y + 80.
            rectF = New RectangleF(x + 375, y + 78, 203, 9)
            If bTipIntegralLEI Then
                ' Integral mode labels the currency LEI without reading SubItems(15) or the rate
                ' text.
                e.Graphics.DrawString("Monedă: LEI", invFontTitle1, brush1, rectF, stringF)
            Else
                ' The rate text is compared with the number 1 after converting the text to a
                ' number. Text that converts to 1 means the amounts are already in LEI and nothing
                ' is converted. Text that is not numeric makes the comparison throw.
                If lstDate.SelectedItems(0).SubItems(16).Text <> 1 Then
                    ' Equivalent mode adds the rate to the header only when the rate is not 1.
                    ' That is the same condition under which the cells below show bracketed LEI
                    ' values.
                    If bTipEchivalentLEI Then
                        ' In equivalent mode with a foreign rate, the header also states the
                        ' conversion, for example "1 EUR = 4.9 LEI", so the bracketed LEI amounts
                        ' can be checked.
                        e.Graphics.DrawString("Monedă: " & lstDate.SelectedItems(0).SubItems(15).Text & " (1 " & lstDate.SelectedItems(0).SubItems(15).Text & " = " & lstDate.SelectedItems(0).SubItems(16).Text & " LEI)", invFontTitle1, brush1, rectF, stringF)
                    Else
                        ' Without equivalent mode, a foreign-rate invoice shows only the currency
                        ' code from SubItems(15), with no rate.
                        e.Graphics.DrawString("Monedă: " & lstDate.SelectedItems(0).SubItems(15).Text, invFontTitle1, brush1, rectF, stringF)
                    End If
                Else
                    ' A rate of 1 shows the stored currency code in every mode except integral,
                    ' which was handled above.
                    e.Graphics.DrawString("Monedă: " & lstDate.SelectedItems(0).SubItems(15).Text, invFontTitle1, brush1, rectF, stringF)
                End If
            End If
        Else
            ' This is the frame of the full-width header, 750 wide and 90 high.
            e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))

            stringF.Alignment = StringAlignment.Near
            If bDemoVersion Then
                strTMP = "Furnizor: " & mySettings.GetSetting("Denumire") & " DEMO"
            Else
                strTMP = "Furnizor: " & sDenumireFirma
            End If
            strTMP = strTMP & vbNewLine & "Nr. Reg. Com.: " & mySettings.GetSetting("NrRegCom")
            strTMP = strTMP & vbNewLine & "C.I.F.: " & mySettings.GetSetting("CIF")
            strTMP = strTMP & vbNewLine & "Sediul: " & mySettings.GetSetting("Sediul")
            strTMP = strTMP & vbNewLine & "Judeţul: " & mySettings.GetSetting("Judetul")
            If mySettings.GetSetting("Valuta1") <> "" Then
                strTMP = strTMP & vbNewLine & "IBAN (" & mySettings.GetSetting("Valuta1") & "): " & mySettings.GetSetting("IBAN1")
            Else
                strTMP = strTMP & vbNewLine & "IBAN: " & mySettings.GetSetting("IBAN1")
            End If
            strTMP = strTMP & vbNewLine & "Banca: " & mySettings.GetSetting("Banca1")

            If mySettings.GetSetting("IBAN2") <> "" Then
                If mySettings.GetSetting("Valuta2") <> "" Then
                    strTMP = strTMP & vbNewLine & "IBAN (" & mySettings.GetSetting("Valuta2") & "): " & mySettings.GetSetting("IBAN2")
                Else
                    strTMP = strTMP & vbNewLine & "IBAN: " & mySettings.GetSetting("IBAN2")
                End If
                strTMP = strTMP & vbNewLine & "Banca: " & mySettings.GetSetting("Banca2")
            End If
            If mySettings.GetSetting("IBAN3") <> "" Then
                If mySettings.GetSetting("Valuta3") <> "" Then
                    strTMP = strTMP & vbNewLine & "IBAN (" & mySettings.GetSetting("Valuta3") & "): " & mySettings.GetSetting("IBAN3")
                Else
                    strTMP = strTMP & vbNewLine & "IBAN: " & mySettings.GetSetting("IBAN3")
                End If
                strTMP = strTMP & vbNewLine & "Banca: " & mySettings.GetSetting("Banca3")
            End If
            strTMP = strTMP & vbNewLine & "Capital social: " & mySettings.GetSetting("CapitalSocial")
            If mySettings.GetSetting("PunctDeLucru") <> "" Then
                strTMP = strTMP & vbNewLine & "Punct de lucru: " & mySettings.GetSetting("PunctDeLucru")
            End If
            strTMP = strTMP & vbNewLine & mySettings.GetSetting("AlteInformatii")

            ' In the full-width header the supplier block widens to 285. The title moves to x +
            ' 295 through x + 455 and the buyer block to x + 465 through x + 750, so the gaps grow
            ' to 10.
            rectF = New RectangleF(x, y, 285, 90)
            e.Graphics.DrawString(strTMP, invFontTitle1, brush1, rectF, stringF)

            stringF.Alignment = StringAlignment.Center
            If bDemoVersion Then
                rectF = New RectangleF(x + 295, y + 10, 160, 20)
                e.Graphics.DrawString("FACTURĂ DEMO", invFont, brush1, rectF, stringF)
            Else
                If bPlatitorTVA Then
                    rectF = New RectangleF(x + 295, y + 10, 160, 20)
                    e.Graphics.DrawString("FACTURĂ FISCALĂ", invFont, brush1, rectF, stringF)
                Else
                    rectF = New RectangleF(x + 295, y + 10, 160, 20)
                    e.Graphics.DrawString("FACTURĂ", invFont, brush1, rectF, stringF)
                End If
            End If

            stringF.Alignment = StringAlignment.Near
            rectF = New RectangleF(x + 295, y + 35, 160, 35)
            e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
            e.Graphics.DrawString("Seria: " & lstDate.SelectedItems(0).SubItems(1).Text & vbNewLine & "Nr. facturii: " & lstDate.SelectedItems(0).Text & vbNewLine & "Data (ziua, luna, anul): " & lstDate.SelectedItems(0).SubItems(2).Text, invFontTitle1, brush1, rectF, stringF)

            stringF.Alignment = StringAlignment.Near
            rectF = New RectangleF(x + 465, y, 285, 80)
            If bDemoVersion Then
                e.Graphics.DrawString("Cumpărător: " & lstDate.SelectedItems(0).SubItems(4).Text & " DEMO" & vbNewLine & "Nr. Reg. Com.: " & lstDate.SelectedItems(0).SubItems(5).Text & vbNewLine & "C.I.F./C.N.P.: " & lstDate.SelectedItems(0).SubItems(6).Text & vbNewLine & "Sediul: " & lstDate.SelectedItems(0).SubItems(7).Text & vbNewLine & "Judeţul: " & lstDate.SelectedItems(0).SubItems(8).Text & vbNewLine & "IBAN: " & lstDate.SelectedItems(0).SubItems(9).Text & vbNewLine & "Banca: " & lstDate.SelectedItems(0).SubItems(10).Text, invFontTitle1, brush1, rectF, stringF)
            Else
                e.Graphics.DrawString("Cumpărător: " & lstDate.SelectedItems(0).SubItems(4).Text & vbNewLine & "Nr. Reg. Com.: " & lstDate.SelectedItems(0).SubItems(5).Text & vbNewLine & "C.I.F./C.N.P.: " & lstDate.SelectedItems(0).SubItems(6).Text & vbNewLine & "Sediul: " & lstDate.SelectedItems(0).SubItems(7).Text & vbNewLine & "Judeţul: " & lstDate.SelectedItems(0).SubItems(8).Text & vbNewLine & "IBAN: " & lstDate.SelectedItems(0).SubItems(9).Text & vbNewLine & "Banca: " & lstDate.SelectedItems(0).SubItems(10).Text, invFontTitle1, brush1, rectF, stringF)
            End If

            stringF.Alignment = StringAlignment.Far
            ' The currency strip ends at x + 748, 2 short of the 750 edge, just as the narrow one
            ' ends at x + 578, 2 short of 580.
            rectF = New RectangleF(x + 465, y + 78, 283, 9)
            If bTipIntegralLEI Then
                e.Graphics.DrawString("Monedă: LEI", invFontTitle1, brush1, rectF, stringF)
            Else
                If lstDate.SelectedItems(0).SubItems(16).Text <> 1 Then
                    If bTipEchivalentLEI Then
                        e.Graphics.DrawString("Monedă: " & lstDate.SelectedItems(0).SubItems(15).Text & " (1 " & lstDate.SelectedItems(0).SubItems(15).Text & " = " & lstDate.SelectedItems(0).SubItems(16).Text & " LEI)", invFontTitle1, brush1, rectF, stringF)
                    Else
                        e.Graphics.DrawString("Monedă: " & lstDate.SelectedItems(0).SubItems(15).Text, invFontTitle1, brush1, rectF, stringF)
                    End If
                Else
                    e.Graphics.DrawString("Monedă: " & lstDate.SelectedItems(0).SubItems(15).Text, invFontTitle1, brush1, rectF, stringF)
                End If
            End If
        End If

        ' pageBreak1 is the top of the footer, measured from y. Every table layout sets it to 220,
        ' and it is set to 0 before the receipt so that the receipt offsets count from y alone.
        Dim pageBreak1 As Integer
        ' SubtotalFooter1 is the net sum in the invoice currency. SubtotalFooter2 is the LEI grand
        ' total: net plus VAT in the VAT layouts, and the LEI sum of line values in the layouts
        ' without VAT.
        Dim SubtotalFooter1, SubtotalFooter2 As Double
        ' TVAFooter1 adds the stored VAT values in the invoice currency. TVAFooter2 adds the LEI
        ' VAT and grows only when the rate is not 1 and integral or equivalent mode is on.
        Dim TVAFooter1, TVAFooter2 As Double
        ' totalPage1 is the grand total in the invoice currency. totalPage2 is the LEI net sum,
        ' filled only by the VAT layouts and only when the rate is not 1.
        Dim totalPage1, totalPage2 As Double
        Dim sFundalFileName As String

        ' The background image is drawn before the item table so that the table text lands on top
        ' of it. It is 435 by 130 and centred over the invoice width: (580 - 435) / 2 ≈ 72, or
        ' (750 - 435) / 2 ≈ 158.
        If mySettings.GetSetting("Fundal") = "DA" Then
            ' The image is looked up next to the running assembly, not in the working directory.
            ' Windows file functions accept the "/" before the file name.
            sFundalFileName = GetDirectoryName(GetExecutingAssembly.Location) & "/fundal.tmp"
            ' If fundal.tmp is missing next to the executable, the background is skipped and the
            ' invoice prints without it.
            If File.Exists(sFundalFileName) Then
                ' This handler runs for every preview and print, so the previous bitmap is
                ' disposed before a new one replaces it. A Bitmap built from a file keeps that
                ' file open until it is disposed.
                If PBFundal.Image IsNot Nothing Then PBFundal.Image.Dispose()
                PBFundal.Image = New Bitmap(sFundalFileName)
                If lstDate.SelectedItems(0).SubItems(17).Text <> "" Then
                    rectF = New RectangleF(x + 72, y + 90, 435, 130)
                Else
                    rectF = New RectangleF(x + 158, y + 90, 435, 130)
                End If
                ' DrawImage stretches the bitmap to the 435 by 130 rectangle, whatever its own
                ' size. The rectangle covers y + 90 to y + 220, the table area down to the footer.
                e.Graphics.DrawImage(PBFundal.Image, rectF)
            End If
        End If

        ' sTipPlata collects the due date and the payment text. When it is not empty, a 25-high
        ' band is drawn just above the footer and the item box is made shorter to make room.
        If lstDate.SelectedItems(0).SubItems(3).Text <> "" Then
            ' vbCrLf ends the due-date line, so the payment text from SubItems(13) appears on a
            ' second line of the 25-high band.
            sTipPlata = "Data scadentă: " & lstDate.SelectedItems(0).SubItems(3).Text & vbCrLf
        End If
        If lstDate.SelectedItems(0).SubItems(13).Text <> "" Then
            ' Payment text without a due date gives a one-line band.
            sTipPlata = sTipPlata & lstDate.SelectedItems(0).SubItems(13).Text
        End If

        ' These totals are locals, so each page render starts them from zero. They accumulate only
        ' the rows of this one invoice.
        SubtotalFooter1 = 0
        SubtotalFooter2 = 0
        totalPage2 = 0
        TVAFooter2 = 0
        TVAFooter1 = 0
        totalPage1 = 0
        ' Center alignment applies to the column headings and the number row that follow.
        stringF.Alignment = StringAlignment.Center
        Dim strToSplit() As String
        Dim LenPostariToate, N As Integer
        ' If the items text contains "Neplătitor T.V.A." (matched case-insensitively), the layouts
        ' without VAT columns are used. Otherwise the VAT layouts are drawn.
        If InStr(1, lstDate.SelectedItems(0).SubItems(12).Text, "Neplătitor T.V.A.", CompareMethod.Text) = 0 Then
            ' The receipt test on SubItems(17) is made again here to pick the 580 or the 750
            ' table, matching the header choice above.
            If lstDate.SelectedItems(0).SubItems(17).Text <> "" Then
                ' 220 is the sum of the stacked table parts: 90 for the header, 25 for the
                ' headings, 10 for the number row and 95 for the item box. The footer therefore
                ' starts exactly where the full-height box ends.
                pageBreak1 = 220
                ' The narrow VAT columns are 30, 220, 40, 50, 80, 80 and 80 wide, which add up to
                ' the 580 invoice width.
                rectF = New RectangleF(x, y + 90, 30, 25)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("Nr. crt.", invFontTitle1, brush1, rectF, stringF)
                rectF = New RectangleF(x + 30, y + 90, 220, 25)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("Denumirea produselor" & vbNewLine & "sau a serviciilor", invFontTitle1, brush1, rectF, stringF)
                rectF = New RectangleF(x + 250, y + 90, 40, 25)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("U.M.", invFontTitle1, brush1, rectF, stringF)
                rectF = New RectangleF(x + 290, y + 90, 50, 25)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("Cantitatea", invFontTitle1, brush1, rectF, stringF)
                rectF = New RectangleF(x + 340, y + 90, 80, 25)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("Preţ unitar" & vbNewLine & "(fără T.V.A.)", invFontTitle1, brush1, rectF, stringF)
                rectF = New RectangleF(x + 420, y + 90, 80, 25)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("Valoarea", invFontTitle1, brush1, rectF, stringF)
                rectF = New RectangleF(x + 500, y + 90, 80, 25)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("Valoarea T.V.A.", invFontTitle1, brush1, rectF, stringF)

                ' The number row, from y + 115 to y + 125, labels the columns in the 6 point font.
                rectF = New RectangleF(x, y + 115, 30, 10)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("0", invFontTitle, brush1, rectF, stringF)
                rectF = New RectangleF(x + 30, y + 115, 220, 10)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("1", invFontTitle, brush1, rectF, stringF)
                rectF = New RectangleF(x + 250, y + 115, 40, 10)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("2", invFontTitle, brush1, rectF, stringF)
                rectF = New RectangleF(x + 290, y + 115, 50, 10)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("3", invFontTitle, brush1, rectF, stringF)
                rectF = New RectangleF(x + 340, y + 115, 80, 10)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("4", invFontTitle, brush1, rectF, stringF)
                rectF = New RectangleF(x + 420, y + 115, 80, 10)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("5 (3x4)", invFontTitle, brush1, rectF, stringF)
                rectF = New RectangleF(x + 500, y + 115, 80, 10)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("6", invFontTitle, brush1, rectF, stringF)

                Dim LinieFooter As Integer
                ' With payment text, the item box is 70 high, from y + 125 to y + 195, which
                ' leaves the 25-high band from y + 195 up to the footer at y + 220 (pageBreak1).
                ' Without it, the 95-high box reaches y + 220 directly.
                If sTipPlata <> "" Then
                    LinieFooter = 70
                Else
                    LinieFooter = 95
                End If

                ' The item box is drawn as seven separate column rectangles starting at y + 125.
                ' The rows drawn later do not extend it, so the box height is fixed whatever the
                ' item count.
                rectF = New RectangleF(x, y + 125, 30, LinieFooter)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                rectF = New RectangleF(x + 30, y + 125, 220, LinieFooter)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                rectF = New RectangleF(x + 250, y + 125, 40, LinieFooter)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                rectF = New RectangleF(x + 290, y + 125, 50, LinieFooter)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                rectF = New RectangleF(x + 340, y + 125, 80, LinieFooter)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                rectF = New RectangleF(x + 420, y + 125, 80, LinieFooter)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                rectF = New RectangleF(x + 500, y + 125, 80, LinieFooter)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))

                ' Split keeps every field in order. Because each field is followed by "|", the
                ' element after the final separator is empty. Two items give 14 separators and 15
                ' elements.
                strToSplit = Split(lstDate.SelectedItems(0).SubItems(12).Text, "|")
                row = 0
                col = 0
                ' The item count comes from the separators, counted one character at a time with
                ' Mid, and not from the length of strToSplit.
                LenPostariToate = Len(lstDate.SelectedItems(0).SubItems(12).Text)
                i = 1
                While i <= LenPostariToate
                    If Mid(lstDate.SelectedItems(0).SubItems(12).Text, i, 1) = "|" Then
                        row = row + 1
                    End If
                    i = i + 1
                End While
                ' Each item is seven fields, each followed by "|": name, unit, quantity, unit
                ' price, value, VAT rate and VAT value. Dividing the separator count by seven
                ' gives the item count. For example, two items hold 14 separators, so row = 2. The
                ' Double result of "/" is rounded back into the Integer row.
                row = row / 7

                ' The rate label is 220 wide from x + 180, so its centre is x + 290, the middle of
                ' the 580 invoice.
                rectF = New RectangleF(x + 180, y + 75, 220, 20)
                ' Only the first item's rate (field 5) is shown as the invoice VAT rate. The items
                ' text must hold at least one full item, or this index is out of range.
                e.Graphics.DrawString("Cotă T.V.A.: " & strToSplit(5), invFontTitle1, brush1, rectF, stringF)

                ' The loop walks strToSplit with one running index, col. Every item must advance
                ' col by exactly seven, or every later item reads the wrong fields. Row N is drawn
                ' at y + 125 + (N - 1) * nNrLiniiText. With the default height of 24, the third
                ' item starts at y + 173.
                For N = 1 To row
                    ' A new StringFormat for each cell resets the alignment left over from the
                    ' previous cell. NoClip keeps long names from being cut at the row height.
                    stringF = New StringFormat(StringFormatFlags.NoClip)
                    stringF.Alignment = StringAlignment.Center
                    ' Every cell of row N has the same top, y + 125 + (N - 1) * nNrLiniiText, and
                    ' uses the row height as its own height.
                    rectF = New RectangleF(x, y + 125 + (N - 1) * nNrLiniiText, 30, nNrLiniiText)
                    ' N is an Integer. DrawString needs a String, and VB converts N implicitly.
                    e.Graphics.DrawString(N, invFontTitle1, brush1, rectF, stringF)
                    stringF = New StringFormat(StringFormatFlags.NoClip)
                    stringF.Alignment = StringAlignment.Near
                    rectF = New RectangleF(x + 30, y + 125 + (N - 1) * nNrLiniiText, 220, nNrLiniiText)
                    ' At the start of item N, col equals 7 * (N - 1), so the name of the second
                    ' item is strToSplit(7).
                    e.Graphics.DrawString(strToSplit(col), invFontTitle1, brush1, rectF, stringF)
                    col = col + 1
                    stringF = New StringFormat(StringFormatFlags.NoClip)
                    stringF.Alignment = StringAlignment.Center
                    rectF = New RectangleF(x + 250, y + 125 + (N - 1) * nNrLiniiText, 40, nNrLiniiText)
                    e.Graphics.DrawString(strToSplit(col), invFontTitle1, brush1, rectF, stringF)
                    col = col + 1

                    rectF = New RectangleF(x + 290, y + 125 + (N - 1) * nNrLiniiText, 50, nNrLiniiText)
                    ' Quantity is printed as stored, without sZecimale formatting, while prices
                    ' and values are reformatted.
                    e.Graphics.DrawString(strToSplit(col), invFontTitle1, brush1, rectF, stringF)
                    col = col + 1

                    rectF = New RectangleF(x + 340, y + 125 + (N - 1) * nNrLiniiText, 80, nNrLiniiText)
                    ' Like the header, this compares the rate text with 1 after converting it to a
                    ' number. The same test is repeated for every cell and sum of the row.
                    If lstDate.SelectedItems(0).SubItems(16).Text <> 1 Then
                        If bTipIntegralLEI Then
                            ' Multiplying by the rate text makes VB convert that text to a Double
                            ' using the current culture, so the rate must be written the way that
                            ' culture reads numbers. sZecimale is the format string applied to
                            ' every amount cell.
                            e.Graphics.DrawString(CDbl(CDbl(strToSplit(col)) * lstDate.SelectedItems(0).SubItems(16).Text).ToString(sZecimale), invFontTitle1, brush1, rectF, stringF)
                        Else
                            If bTipEchivalentLEI Then
                                ' Equivalent mode stacks two lines in the cell: the stored amount
                                ' with the currency code, and the LEI amount in square brackets.
                                e.Graphics.DrawString(CDbl(strToSplit(col)).ToString(sZecimale) & " " & lstDate.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & CDbl(CDbl(strToSplit(col)) * lstDate.SelectedItems(0).SubItems(16).Text).ToString(sZecimale) & " LEI]", invFontTitle1, brush1, rectF, stringF)
                            Else
                                e.Graphics.DrawString(CDbl(strToSplit(col)).ToString(sZecimale), invFontTitle1, brush1, rectF, stringF)
                            End If
                        End If
                    Else
                        e.Graphics.DrawString(CDbl(strToSplit(col)).ToString(sZecimale), invFontTitle1, brush1, rectF, stringF)
                    End If
                    ' After this step col points at the line value, the fifth field of the item.
                    col = col + 1
                    rectF = New RectangleF(x + 420, y + 125 + (N - 1) * nNrLiniiText, 80, nNrLiniiText)
                    If lstDate.SelectedItems(0).SubItems(16).Text <> 1 Then
                        If bTipIntegralLEI Then
                            ' Here col - 1 is the unit price and col - 2 the quantity. The LEI
                            ' value is the unit price converted and rounded with sZecimale, then
                            ' multiplied by the quantity. For example, price 12.50 at rate 4.9
                            ' gives 61.25 per unit, and 3 units give 183.75.
                            e.Graphics.DrawString(CDbl(CDbl(CDbl(CDbl(strToSplit(col - 1)) * lstDate.SelectedItems(0).SubItems(16).Text).ToString(sZecimale)) * CDbl(strToSplit(col - 2))).ToString(sZecimale), invFontTitle1, brush1, rectF, stringF)
                        Else
                            If bTipEchivalentLEI Then
                                ' In equivalent mode the bracketed LEI value converts the stored
                                ' line value directly, while integral mode builds it from the
                                ' rounded unit price. The two modes can therefore show slightly
                                ' different LEI values for the same line.
                                e.Graphics.DrawString(CDbl(strToSplit(col)).ToString(sZecimale) & " " & lstDate.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & CDbl(CDbl(strToSplit(col)) * lstDate.SelectedItems(0).SubItems(16).Text).ToString(sZecimale) & " LEI]", invFontTitle1, brush1, rectF, stringF)
                            Else
                                e.Graphics.DrawString(CDbl(strToSplit(col)).ToString(sZecimale), invFontTitle1, brush1, rectF, stringF)
                            End If
                        End If
                    Else
                        e.Graphics.DrawString(CDbl(strToSplit(col)).ToString(sZecimale), invFontTitle1, brush1, rectF, stringF)
                    End If

                    If lstDate.SelectedItems(0).SubItems(16).Text <> 1 Then
                        ' totalPage2 is the LEI net total. Each line value is converted and
                        ' rounded with sZecimale before it is added, so the total is a sum of
                        ' rounded lines, not one conversion of the invoice total.
                        totalPage2 = totalPage2 + CDbl(CDbl(CDbl(strToSplit(col)) * lstDate.SelectedItems(0).SubItems(16).Text).ToString(sZecimale))
                    End If
                    ' The currency net sum adds the stored line values as they are, without
                    ' rounding.
                    SubtotalFooter1 = SubtotalFooter1 + CDbl(strToSplit(col))
                    ' Jumping by two skips the VAT rate field. col now points at the VAT value,
                    ' col - 1 at the rate text and col - 2 at the net value of the same item.
                    col = col + 2
                    rectF = New RectangleF(x + 500, y + 125 + (N - 1) * nNrLiniiText, 80, nNrLiniiText)
                    If lstDate.SelectedItems(0).SubItems(16).Text <> 1 Then
                        If bTipIntegralLEI Then
                            ' For the listed rate texts, the LEI VAT is recomputed as net value
                            ' times exchange rate times the rate. Any other rate text falls back
                            ' to converting the stored VAT value with the exchange rate.
                            Select Case strToSplit(col - 1)
                                ' Case labels must match the rate text exactly. Text such as "20
                                ' %" or "20" falls through to Case Else.
                                Case "20%"
                                    e.Graphics.DrawString(CDbl(CDbl(strToSplit(col - 2)) * lstDate.SelectedItems(0).SubItems(16).Text * 0.2).ToString(sZecimale), invFontTitle1, brush1, rectF, stringF)
                                    TVAFooter2 = TVAFooter2 + CDbl(CDbl(strToSplit(col - 2)) * lstDate.SelectedItems(0).SubItems(16).Text * 0.2)
                                Case "24%"
                                    e.Graphics.DrawString(CDbl(CDbl(strToSplit(col - 2)) * lstDate.SelectedItems(0).SubItems(16).Text * 0.24).ToString(sZecimale), invFontTitle1, brush1, rectF, stringF)
                                    TVAFooter2 = TVAFooter2 + CDbl(CDbl(strToSplit(col - 2)) * lstDate.SelectedItems(0).SubItems(16).Text * 0.24)
                                Case "19%"
                                    ' With a net value of 100 at rate 4.9, a "19%" line shows 100
                                    ' * 4.9 * 0.19 = 93.10. TVAFooter2 adds the unrounded product,
                                    ' while totalPage2 above adds rounded line values.
                                    e.Graphics.DrawString(CDbl(CDbl(strToSplit(col - 2)) * lstDate.SelectedItems(0).SubItems(16).Text * 0.19).ToString(sZecimale), invFontTitle1, brush1, rectF, stringF)
                                    TVAFooter2 = TVAFooter2 + CDbl(CDbl(strToSplit(col - 2)) * lstDate.SelectedItems(0).SubItems(16).Text * 0.19)
                                Case "9%"
                                    e.Graphics.DrawString(CDbl(CDbl(strToSplit(col - 2)) * lstDate.SelectedItems(0).SubItems(16).Text * 0.09).ToString(sZecimale), invFontTitle1, brush1, rectF, stringF)
                                    TVAFooter2 = TVAFooter2 + CDbl(CDbl(strToSplit(col - 2)) * lstDate.SelectedItems(0).SubItems(16).Text * 0.09)
                                Case "5%"
                                    e.Graphics.DrawString(CDbl(CDbl(strToSplit(col - 2)) * lstDate.SelectedItems(0).SubItems(16).Text * 0.05).ToString(sZecimale), invFontTitle1, brush1, rectF, stringF)
                                    TVAFooter2 = TVAFooter2 + CDbl(CDbl(strToSplit(col - 2)) * lstDate.SelectedItems(0).SubItems(16).Text * 0.05)
                                Case Else
                                    e.Graphics.DrawString(CDbl(CDbl(strToSplit(col)) * lstDate.SelectedItems(0).SubItems(16).Text).ToString(sZecimale), invFontTitle1, brush1, rectF, stringF)
                                    TVAFooter2 = TVAFooter2 + CDbl(CDbl(strToSplit(col)) * lstDate.SelectedItems(0).SubItems(16).Text)
                            End Select
                        Else
                            If bTipEchivalentLEI Then
                                Select Case strToSplit(col - 1)
                                    Case "20%"
                                        ' The first line keeps the stored VAT in the invoice
                                        ' currency. The bracketed LEI value is recomputed from the
                                        ' net value and the rate, as in integral mode.
                                        e.Graphics.DrawString(CDbl(strToSplit(col)).ToString(sZecimale) & " " & lstDate.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & CDbl(CDbl(strToSplit(col - 2)) * lstDate.SelectedItems(0).SubItems(16).Text * 0.2).ToString(sZecimale) & " LEI]", invFontTitle1, brush1, rectF, stringF)
                                        TVAFooter2 = TVAFooter2 + CDbl(CDbl(strToSplit(col - 2)) * lstDate.SelectedItems(0).SubItems(16).Text * 0.2)
                                    Case "24%"
                                        e.Graphics.DrawString(CDbl(strToSplit(col)).ToString(sZecimale) & " " & lstDate.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & CDbl(CDbl(strToSplit(col - 2)) * lstDate.SelectedItems(0).SubItems(16).Text * 0.24).ToString(sZecimale) & " LEI]", invFontTitle1, brush1, rectF, stringF)
                                        TVAFooter2 = TVAFooter2 + CDbl(CDbl(strToSplit(col - 2)) * lstDate.SelectedItems(0).SubItems(16).Text * 0.24)
                                    Case "19%"
                                        e.Graphics.DrawString(CDbl(strToSplit(col)).ToString(sZecimale) & " " & lstDate.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & CDbl(CDbl(strToSplit(col - 2)) * lstDate.SelectedItems(0).SubItems(16).Text * 0.19).ToString(sZecimale) & " LEI]", invFontTitle1, brush1, rectF, stringF)
                                        TVAFooter2 = TVAFooter2 + CDbl(CDbl(strToSplit(col - 2)) * lstDate.SelectedItems(0).SubItems(16).Text * 0.19)
                                    Case "9%"
                                        e.Graphics.DrawString(CDbl(strToSplit(col)).ToString(sZecimale) & " " & lstDate.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & CDbl(CDbl(strToSplit(col - 2)) * lstDate.SelectedItems(0).SubItems(16).Text * 0.09).ToString(sZecimale) & " LEI]", invFontTitle1, brush1, rectF, stringF)
                                        TVAFooter2 = TVAFooter2 + CDbl(CDbl(strToSplit(col - 2)) * lstDate.SelectedItems(0).SubItems(16).Text * 0.09)
                                    Case "5%"
                                        e.Graphics.DrawString(CDbl(strToSplit(col)).ToString(sZecimale) & " " & lstDate.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & CDbl(CDbl(strToSplit(col - 2)) * lstDate.SelectedItems(0).SubItems(16).Text * 0.05).ToString(sZecimale) & " LEI]", invFontTitle1, brush1, rectF, stringF)
                                        TVAFooter2 = TVAFooter2 + CDbl(CDbl(strToSplit(col - 2)) * lstDate.SelectedItems(0).SubItems(16).Text * 0.05)
                                    Case Else
                                        e.Graphics.DrawString(CDbl(strToSplit(col)).ToString(sZecimale) & " " & lstDate.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & CDbl(CDbl(strToSplit(col)) * lstDate.SelectedItems(0).SubItems(16).Text).ToString(sZecimale) & " LEI]", invFontTitle1, brush1, rectF, stringF)
                                        TVAFooter2 = TVAFooter2 + CDbl(CDbl(strToSplit(col)) * lstDate.SelectedItems(0).SubItems(16).Text)
                                End Select
                            Else
                                ' Without integral or equivalent mode only the stored VAT is
                                ' shown, and TVAFooter2 does not change for this line.
                                e.Graphics.DrawString(CDbl(strToSplit(col)).ToString(sZecimale), invFontTitle1, brush1, rectF, stringF)
                            End If
                        End If
                    Else
                        ' With a rate of 1, nothing is ever added to TVAFooter2, so it stays 0 for
                        ' the whole invoice.
                        e.Graphics.DrawString(CDbl(strToSplit(col)).ToString(sZecimale), invFontTitle1, brush1, rectF, stringF)
                    End If

                    ' TVAFooter1 sums the stored VAT values in the invoice currency, whatever the
                    ' LEI display mode.
                    TVAFooter1 = TVAFooter1 + CDbl(strToSplit(col))
                    ' col now points at the first field of the next item, 7 * N, which keeps the
                    ' seven-field stride.
                    col = col + 1
                    ' The separator line is drawn along the top edge of each row. For the first
                    ' row it coincides with the top of the item box.
                    If mySettings.GetSetting("bLinieDesp") <> "" Then
                        If CType(mySettings.GetSetting("bLinieDesp"), Boolean) = True Then
                            e.Graphics.DrawLine(newPen, x, y + 125 + (N - 1) * nNrLiniiText, x + 580, y + 125 + (N - 1) * nNrLiniiText)
                        End If
                    End If
                Next N

                ' totalPage1 is net plus VAT in the invoice currency. SubtotalFooter2 is the same
                ' total in LEI. For example, net 100 and VAT 19 in a currency at rate 4.9 give
                ' totalPage1 = 119 and SubtotalFooter2 = 490 + 93.10 = 583.10.
                totalPage1 = SubtotalFooter1 + TVAFooter1
                SubtotalFooter2 = totalPage2 + TVAFooter2

                stringF.Alignment = StringAlignment.Near

                If sTipPlata <> "" Then
                    ' The payment band runs from y + 195 to y + 220 and fills the room left by the
                    ' shortened, 70-high item box.
                    rectF = New RectangleF(x, y + pageBreak1 - 25, 580, 25)
                    e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                    e.Graphics.DrawString(sTipPlata, invFontTitle1, brush1, rectF, stringF)
                End If

                ' The footer is 100 high, from y + 220 to y + 320. The supplier signature box
                ' takes its left 100.
                rectF = New RectangleF(x, y + pageBreak1, 100, 100)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("Semnătura şi ştampila furnizorului", invFontTitle1, brush1, rectF, stringF)
                ' "||||" is the value when all five issuer fields are empty. Any other value is
                ' split and must contain five fields: name, document, series, number and personal
                ' ID.
                If lstDate.SelectedItems(0).SubItems(20).Text <> "||||" Then
                    ' The issuer note fills the lower 40 of the signature box, from y + 280 to y +
                    ' 320, in the 6 point font.
                    rectF = New RectangleF(x, y + pageBreak1 + 60, 100, 40)
                    ' strToSplit is reused here, because the item fields are no longer needed once
                    ' the row loop is done.
                    strToSplit = Split(lstDate.SelectedItems(0).SubItems(20).Text, "|")
                    e.Graphics.DrawString("Întocmit de:" & vbNewLine & strToSplit(0) & vbNewLine & strToSplit(1) & " seria " & strToSplit(2) & " nr. " & strToSplit(3) & " CNP: " & strToSplit(4), invFontTitle, brush1, rectF, stringF)
                End If

                ' The shipping box runs from x + 100 to x + 340 and fills the whole footer height.
                rectF = New RectangleF(x + 100, y + pageBreak1, 240, 100)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                ' The shipping data must hold eight "|"-separated fields, in the order printed
                ' below, or the indexing throws.
                strToSplit = Split(lstDate.SelectedItems(0).SubItems(11).Text, "|")
                e.Graphics.DrawString("Date privind expediţia" & vbNewLine & "Numele delegatului " & strToSplit(0) & vbNewLine & "B.I./C.I. seria " & strToSplit(1) & " nr. " & strToSplit(2) & vbNewLine & "eliberat(ă) de " & strToSplit(3) & vbNewLine & "Mijlocul de transport " & strToSplit(4) & " nr. " & strToSplit(5) & vbNewLine & "Expedierea s-a făcut în prezenţa noastră la" & vbNewLine & "data de " & strToSplit(6) & " ora " & strToSplit(7), invFontTitle1, brush1, rectF, stringF)

                ' The "Total" label and the receipt signature box are stacked in the 80-wide
                ' column under column 4, each 50 high.
                rectF = New RectangleF(x + 340, y + pageBreak1, 80, 50)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("Total", invFontTitle1, brush1, rectF, stringF)
                rectF = New RectangleF(x + 340, y + pageBreak1 + 50, 80, 50)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("Semnătura de primire", invFontTitle1, brush1, rectF, stringF)

                stringF.Alignment = StringAlignment.Center
                ' The net total sits under column 5, in the upper half of the footer.
                rectF = New RectangleF(x + 420, y + pageBreak1, 80, 50)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                ' The net total shows the LEI sum in integral mode, and the currency sum with the
                ' LEI sum in brackets in equivalent mode. In every other case it shows the
                ' currency sum.
                If lstDate.SelectedItems(0).SubItems(16).Text <> 1 Then
                    If bTipIntegralLEI Then
                        ' Totals use the fixed format "#,##0.00" instead of sZecimale, so a total
                        ' can show a different number of decimals than the cells above it.
                        e.Graphics.DrawString(totalPage2.ToString("#,##0.00"), invFontTitle1, brush1, rectF, stringF)
                    Else
                        If bTipEchivalentLEI Then
                            e.Graphics.DrawString(SubtotalFooter1.ToString("#,##0.00") & " " & lstDate.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & totalPage2.ToString("#,##0.00") & " LEI" & "]", invFontTitle1, brush1, rectF, stringF)
                        Else
                            e.Graphics.DrawString(SubtotalFooter1.ToString("#,##0.00"), invFontTitle1, brush1, rectF, stringF)
                        End If
                    End If
                Else
                    e.Graphics.DrawString(SubtotalFooter1.ToString("#,##0.00"), invFontTitle1, brush1, rectF, stringF)
                End If

                ' The VAT total follows the same three display modes as the net total, using
                ' TVAFooter1 and TVAFooter2.
                rectF = New RectangleF(x + 500, y + pageBreak1, 80, 50)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                If lstDate.SelectedItems(0).SubItems(16).Text <> 1 Then
                    If bTipIntegralLEI Then
                        e.Graphics.DrawString(TVAFooter2.ToString("#,##0.00"), invFontTitle1, brush1, rectF, stringF)
                    Else
                        If bTipEchivalentLEI Then
                            e.Graphics.DrawString(TVAFooter1.ToString("#,##0.00") & " " & lstDate.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & TVAFooter2.ToString("#,##0.00") & " LEI" & "]", invFontTitle1, brush1, rectF, stringF)
                        Else
                            e.Graphics.DrawString(TVAFooter1.ToString("#,##0.00"), invFontTitle1, brush1, rectF, stringF)
                        End If
                    End If
                Else
                    e.Graphics.DrawString(TVAFooter1.ToString("#,##0.00"), invFontTitle1, brush1, rectF, stringF)
                End If

                ' This label box spans columns 5 and 6, 160 wide, in the lower half of the footer.
                rectF = New RectangleF(x + 420, y + pageBreak1 + 50, 160, 50)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("Total de plată (col. 5 + col. 6)", invFontTitle1, brush1, rectF, stringF)
                ' The grand total is drawn 18 below the box top, under the label, inside the same
                ' 50-high box.
                rectF = New RectangleF(x + 420, y + pageBreak1 + 68, 160, 30)
                If lstDate.SelectedItems(0).SubItems(16).Text <> 1 Then
                    If bTipIntegralLEI Then
                        ' In integral mode the grand total is SubtotalFooter2, the LEI net plus
                        ' the LEI VAT.
                        e.Graphics.DrawString(SubtotalFooter2.ToString("#,##0.00"), invFontTitle2, brush1, rectF, stringF)
                    Else
                        If bTipEchivalentLEI Then
                            ' Equivalent mode shows the currency grand total, with the LEI grand
                            ' total in brackets on a second line.
                            e.Graphics.DrawString(totalPage1.ToString("#,##0.00") & " " & lstDate.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & SubtotalFooter2.ToString("#,##0.00") & " LEI" & "]", invFontTitle2, brush1, rectF, stringF)
                        Else
                            e.Graphics.DrawString(totalPage1.ToString("#,##0.00"), invFontTitle2, brush1, rectF, stringF)
                        End If
                    End If
                Else
                    e.Graphics.DrawString(totalPage1.ToString("#,##0.00"), invFontTitle2, brush1, rectF, stringF)
                End If

                stringF.Alignment = StringAlignment.Near
            Else

                ' This is the full-width VAT layout. It has the same seven columns, widened to
                ' 750, with a 390-wide name column.
                pageBreak1 = 220
                rectF = New RectangleF(x, y + 90, 30, 25)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("Nr. crt.", invFontTitle1, brush1, rectF, stringF)
                ' The wide VAT columns are 30, 390, 40, 50, 80, 80 and 80, which add up to 750.
                ' Only the name column gains the extra 170.
                rectF = New RectangleF(x + 30, y + 90, 390, 25)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("Denumirea produselor" & vbNewLine & "sau a serviciilor", invFontTitle1, brush1, rectF, stringF)
                rectF = New RectangleF(x + 420, y + 90, 40, 25)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("U.M.", invFontTitle1, brush1, rectF, stringF)
                rectF = New RectangleF(x + 460, y + 90, 50, 25)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("Cantitatea", invFontTitle1, brush1, rectF, stringF)
                rectF = New RectangleF(x + 510, y + 90, 80, 25)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("Preţ unitar" & vbNewLine & "(fără T.V.A.)", invFontTitle1, brush1, rectF, stringF)
                rectF = New RectangleF(x + 590, y + 90, 80, 25)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("Valoarea", invFontTitle1, brush1, rectF, stringF)
                rectF = New RectangleF(x + 670, y + 90, 80, 25)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("Valoarea T.V.A.", invFontTitle1, brush1, rectF, stringF)

                rectF = New RectangleF(x, y + 115, 30, 10)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("0", invFontTitle, brush1, rectF, stringF)
                rectF = New RectangleF(x + 30, y + 115, 390, 10)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("1", invFontTitle, brush1, rectF, stringF)
                rectF = New RectangleF(x + 420, y + 115, 40, 10)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("2", invFontTitle, brush1, rectF, stringF)
                rectF = New RectangleF(x + 460, y + 115, 50, 10)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("3", invFontTitle, brush1, rectF, stringF)
                rectF = New RectangleF(x + 510, y + 115, 80, 10)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("4", invFontTitle, brush1, rectF, stringF)
                rectF = New RectangleF(x + 590, y + 115, 80, 10)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("5 (3x4)", invFontTitle, brush1, rectF, stringF)
                rectF = New RectangleF(x + 670, y + 115, 80, 10)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("6", invFontTitle, brush1, rectF, stringF)

                Dim LinieFooter As Integer
                If sTipPlata <> "" Then
                    LinieFooter = 70
                Else
                    LinieFooter = 95
                End If

                rectF = New RectangleF(x, y + 125, 30, LinieFooter)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                rectF = New RectangleF(x + 30, y + 125, 390, LinieFooter)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                rectF = New RectangleF(x + 420, y + 125, 40, LinieFooter)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                rectF = New RectangleF(x + 460, y + 125, 50, LinieFooter)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                rectF = New RectangleF(x + 510, y + 125, 80, LinieFooter)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                rectF = New RectangleF(x + 590, y + 125, 80, LinieFooter)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                rectF = New RectangleF(x + 670, y + 125, 80, LinieFooter)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))

                strToSplit = Split(lstDate.SelectedItems(0).SubItems(12).Text, "|")
                row = 0
                col = 0
                LenPostariToate = Len(lstDate.SelectedItems(0).SubItems(12).Text)
                i = 1
                While i <= LenPostariToate
                    If Mid(lstDate.SelectedItems(0).SubItems(12).Text, i, 1) = "|" Then
                        row = row + 1
                    End If
                    i = i + 1
                End While
                row = row / 7

                ' This rate label is centred at x + 375, the middle of 750, and is 15 high instead
                ' of 20.
                rectF = New RectangleF(x + 265, y + 75, 220, 15)
                e.Graphics.DrawString("Cotă T.V.A.: " & strToSplit(5), invFontTitle1, brush1, rectF, stringF)

                For N = 1 To row
                    stringF = New StringFormat(StringFormatFlags.NoClip)
                    stringF.Alignment = StringAlignment.Center
                    rectF = New RectangleF(x, y + 125 + (N - 1) * nNrLiniiText, 30, nNrLiniiText)
                    e.Graphics.DrawString(N, invFontTitle1, brush1, rectF, stringF)
                    stringF = New StringFormat(StringFormatFlags.NoClip)
                    stringF.Alignment = StringAlignment.Near
                    rectF = New RectangleF(x + 30, y + 125 + (N - 1) * nNrLiniiText, 390, nNrLiniiText)
                    e.Graphics.DrawString(strToSplit(col), invFontTitle1, brush1, rectF, stringF)
                    col = col + 1
                    stringF = New StringFormat(StringFormatFlags.NoClip)
                    stringF.Alignment = StringAlignment.Center
                    rectF = New RectangleF(x + 420, y + 125 + (N - 1) * nNrLiniiText, 40, nNrLiniiText)
                    e.Graphics.DrawString(strToSplit(col), invFontTitle1, brush1, rectF, stringF)
                    col = col + 1

                    rectF = New RectangleF(x + 460, y + 125 + (N - 1) * nNrLiniiText, 50, nNrLiniiText)
                    e.Graphics.DrawString(strToSplit(col), invFontTitle1, brush1, rectF, stringF)
                    col = col + 1

                    rectF = New RectangleF(x + 510, y + 125 + (N - 1) * nNrLiniiText, 80, nNrLiniiText)
                    If lstDate.SelectedItems(0).SubItems(16).Text <> 1 Then
                        If bTipIntegralLEI Then
                            e.Graphics.DrawString(CDbl(CDbl(strToSplit(col)) * lstDate.SelectedItems(0).SubItems(16).Text).ToString(sZecimale), invFontTitle1, brush1, rectF, stringF)
                        Else
                            If bTipEchivalentLEI Then
                                e.Graphics.DrawString(CDbl(strToSplit(col)).ToString(sZecimale) & " " & lstDate.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & CDbl(CDbl(strToSplit(col)) * lstDate.SelectedItems(0).SubItems(16).Text).ToString(sZecimale) & " LEI]", invFontTitle1, brush1, rectF, stringF)
                            Else
                                e.Graphics.DrawString(CDbl(strToSplit(col)).ToString(sZecimale), invFontTitle1, brush1, rectF, stringF)
                            End If
                        End If
                    Else
                        e.Graphics.DrawString(CDbl(strToSplit(col)).ToString(sZecimale), invFontTitle1, brush1, rectF, stringF)
                    End If
                    col = col + 1
                    rectF = New RectangleF(x + 590, y + 125 + (N - 1) * nNrLiniiText, 80, nNrLiniiText)
                    If lstDate.SelectedItems(0).SubItems(16).Text <> 1 Then
                        If bTipIntegralLEI Then
                            e.Graphics.DrawString(CDbl(CDbl(CDbl(CDbl(strToSplit(col - 1)) * lstDate.SelectedItems(0).SubItems(16).Text).ToString(sZecimale)) * CDbl(strToSplit(col - 2))).ToString(sZecimale), invFontTitle1, brush1, rectF, stringF)
                        Else
                            If bTipEchivalentLEI Then
                                e.Graphics.DrawString(CDbl(strToSplit(col)).ToString(sZecimale) & " " & lstDate.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & CDbl(CDbl(strToSplit(col)) * lstDate.SelectedItems(0).SubItems(16).Text).ToString(sZecimale) & " LEI]", invFontTitle1, brush1, rectF, stringF)
                            Else
                                e.Graphics.DrawString(CDbl(strToSplit(col)).ToString(sZecimale), invFontTitle1, brush1, rectF, stringF)
                            End If
                        End If
                    Else
                        e.Graphics.DrawString(CDbl(strToSplit(col)).ToString(sZecimale), invFontTitle1, brush1, rectF, stringF)
                    End If
                    If lstDate.SelectedItems(0).SubItems(16).Text <> 1 Then
                        totalPage2 = totalPage2 + CDbl(CDbl(CDbl(strToSplit(col)) * lstDate.SelectedItems(0).SubItems(16).Text).ToString(sZecimale))
                    End If
                    SubtotalFooter1 = SubtotalFooter1 + CDbl(strToSplit(col))
                    col = col + 2
                    rectF = New RectangleF(x + 670, y + 125 + (N - 1) * nNrLiniiText, 80, nNrLiniiText)
                    If lstDate.SelectedItems(0).SubItems(16).Text <> 1 Then
                        If bTipIntegralLEI Then
                            Select Case strToSplit(col - 1)
                                Case "20%"
                                    e.Graphics.DrawString(CDbl(CDbl(strToSplit(col - 2)) * lstDate.SelectedItems(0).SubItems(16).Text * 0.2).ToString(sZecimale), invFontTitle1, brush1, rectF, stringF)
                                    TVAFooter2 = TVAFooter2 + CDbl(CDbl(strToSplit(col - 2)) * lstDate.SelectedItems(0).SubItems(16).Text * 0.2)
                                Case "24%"
                                    e.Graphics.DrawString(CDbl(CDbl(strToSplit(col - 2)) * lstDate.SelectedItems(0).SubItems(16).Text * 0.24).ToString(sZecimale), invFontTitle1, brush1, rectF, stringF)
                                    TVAFooter2 = TVAFooter2 + CDbl(CDbl(strToSplit(col - 2)) * lstDate.SelectedItems(0).SubItems(16).Text * 0.24)
                                Case "19%"
                                    e.Graphics.DrawString(CDbl(CDbl(strToSplit(col - 2)) * lstDate.SelectedItems(0).SubItems(16).Text * 0.19).ToString(sZecimale), invFontTitle1, brush1, rectF, stringF)
                                    TVAFooter2 = TVAFooter2 + CDbl(CDbl(strToSplit(col - 2)) * lstDate.SelectedItems(0).SubItems(16).Text * 0.19)
                                Case "9%"
                                    e.Graphics.DrawString(CDbl(CDbl(strToSplit(col - 2)) * lstDate.SelectedItems(0).SubItems(16).Text * 0.09).ToString(sZecimale), invFontTitle1, brush1, rectF, stringF)
                                    TVAFooter2 = TVAFooter2 + CDbl(CDbl(strToSplit(col - 2)) * lstDate.SelectedItems(0).SubItems(16).Text * 0.09)
                                Case "5%"
                                    e.Graphics.DrawString(CDbl(CDbl(strToSplit(col - 2)) * lstDate.SelectedItems(0).SubItems(16).Text * 0.05).ToString(sZecimale), invFontTitle1, brush1, rectF, stringF)
                                    TVAFooter2 = TVAFooter2 + CDbl(CDbl(strToSplit(col - 2)) * lstDate.SelectedItems(0).SubItems(16).Text * 0.05)
                                Case Else
                                    e.Graphics.DrawString(CDbl(CDbl(strToSplit(col)) * lstDate.SelectedItems(0).SubItems(16).Text).ToString(sZecimale), invFontTitle1, brush1, rectF, stringF)
                                    TVAFooter2 = TVAFooter2 + CDbl(CDbl(strToSplit(col)) * lstDate.SelectedItems(0).SubItems(16).Text)
                            End Select
                        Else
                            If bTipEchivalentLEI Then
                                Select Case strToSplit(col - 1)
                                    Case "20%"
                                        e.Graphics.DrawString(CDbl(strToSplit(col)).ToString(sZecimale) & " " & lstDate.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & CDbl(CDbl(strToSplit(col - 2)) * lstDate.SelectedItems(0).SubItems(16).Text * 0.2).ToString(sZecimale) & " LEI]", invFontTitle1, brush1, rectF, stringF)
                                        TVAFooter2 = TVAFooter2 + CDbl(CDbl(strToSplit(col - 2)) * lstDate.SelectedItems(0).SubItems(16).Text * 0.2)
                                    Case "24%"
                                        e.Graphics.DrawString(CDbl(strToSplit(col)).ToString(sZecimale) & " " & lstDate.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & CDbl(CDbl(strToSplit(col - 2)) * lstDate.SelectedItems(0).SubItems(16).Text * 0.24).ToString(sZecimale) & " LEI]", invFontTitle1, brush1, rectF, stringF)
                                        TVAFooter2 = TVAFooter2 + CDbl(CDbl(strToSplit(col - 2)) * lstDate.SelectedItems(0).SubItems(16).Text * 0.24)
                                    Case "19%"
                                        e.Graphics.DrawString(CDbl(strToSplit(col)).ToString(sZecimale) & " " & lstDate.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & CDbl(CDbl(strToSplit(col - 2)) * lstDate.SelectedItems(0).SubItems(16).Text * 0.19).ToString(sZecimale) & " LEI]", invFontTitle1, brush1, rectF, stringF)
                                        TVAFooter2 = TVAFooter2 + CDbl(CDbl(strToSplit(col - 2)) * lstDate.SelectedItems(0).SubItems(16).Text * 0.19)
                                    Case "9%"
                                        e.Graphics.DrawString(CDbl(strToSplit(col)).ToString(sZecimale) & " " & lstDate.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & CDbl(CDbl(strToSplit(col - 2)) * lstDate.SelectedItems(0).SubItems(16).Text * 0.09).ToString(sZecimale) & " LEI]", invFontTitle1, brush1, rectF, stringF)
                                        TVAFooter2 = TVAFooter2 + CDbl(CDbl(strToSplit(col - 2)) * lstDate.SelectedItems(0).SubItems(16).Text * 0.09)
                                    Case "5%"
                                        e.Graphics.DrawString(CDbl(strToSplit(col)).ToString(sZecimale) & " " & lstDate.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & CDbl(CDbl(strToSplit(col - 2)) * lstDate.SelectedItems(0).SubItems(16).Text * 0.05).ToString(sZecimale) & " LEI]", invFontTitle1, brush1, rectF, stringF)
                                        TVAFooter2 = TVAFooter2 + CDbl(CDbl(strToSplit(col - 2)) * lstDate.SelectedItems(0).SubItems(16).Text * 0.05)
                                    Case Else
                                        e.Graphics.DrawString(CDbl(strToSplit(col)).ToString(sZecimale) & " " & lstDate.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & CDbl(CDbl(strToSplit(col)) * lstDate.SelectedItems(0).SubItems(16).Text).ToString(sZecimale) & " LEI]", invFontTitle1, brush1, rectF, stringF)
                                        TVAFooter2 = TVAFooter2 + CDbl(CDbl(strToSplit(col)) * lstDate.SelectedItems(0).SubItems(16).Text)
                                End Select
                            Else
                                e.Graphics.DrawString(CDbl(strToSplit(col)).ToString(sZecimale), invFontTitle1, brush1, rectF, stringF)
                            End If
                        End If
                    Else
                        e.Graphics.DrawString(CDbl(strToSplit(col)).ToString(sZecimale), invFontTitle1, brush1, rectF, stringF)
                    End If

                    TVAFooter1 = TVAFooter1 + CDbl(strToSplit(col))
                    col = col + 1
                    If mySettings.GetSetting("bLinieDesp") <> "" Then
                        If CType(mySettings.GetSetting("bLinieDesp"), Boolean) = True Then
                            ' Separator lines in this layout run the full 750 width.
                            e.Graphics.DrawLine(newPen, x, y + 125 + (N - 1) * nNrLiniiText, x + 750, y + 125 + (N - 1) * nNrLiniiText)
                        End If
                    End If
                Next N

                ' These are the same totals as in the narrow VAT layout.
                totalPage1 = SubtotalFooter1 + TVAFooter1
                SubtotalFooter2 = totalPage2 + TVAFooter2

                stringF.Alignment = StringAlignment.Near

                If sTipPlata <> "" Then
                    rectF = New RectangleF(x, y + pageBreak1 - 25, 750, 25)
                    e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                    e.Graphics.DrawString(sTipPlata, invFontTitle1, brush1, rectF, stringF)
                End If

                ' In the wide footer the signature box is 140 wide and the shipping box runs from
                ' x + 140 to x + 510. The "Total" column then sits under column 4, at x + 510.
                rectF = New RectangleF(x, y + pageBreak1, 140, 100)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("Semnătura şi ştampila furnizorului", invFontTitle1, brush1, rectF, stringF)
                If lstDate.SelectedItems(0).SubItems(20).Text <> "||||" Then
                    ' The issuer note stays 100 wide, so it fills only part of the 140-wide
                    ' signature box.
                    rectF = New RectangleF(x, y + pageBreak1 + 60, 100, 40)
                    strToSplit = Split(lstDate.SelectedItems(0).SubItems(20).Text, "|")
                    e.Graphics.DrawString("Întocmit de:" & vbNewLine & strToSplit(0) & vbNewLine & strToSplit(1) & " seria " & strToSplit(2) & " nr. " & strToSplit(3) & " CNP: " & strToSplit(4), invFontTitle, brush1, rectF, stringF)
                End If

                rectF = New RectangleF(x + 140, y + pageBreak1, 370, 100)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                strToSplit = Split(lstDate.SelectedItems(0).SubItems(11).Text, "|")
                e.Graphics.DrawString("Date privind expediţia" & vbNewLine & "Numele delegatului " & strToSplit(0) & vbNewLine & "B.I./C.I. seria " & strToSplit(1) & " nr. " & strToSplit(2) & vbNewLine & "eliberat(ă) de " & strToSplit(3) & vbNewLine & "Mijlocul de transport " & strToSplit(4) & " nr. " & strToSplit(5) & vbNewLine & "Expedierea s-a făcut în prezenţa noastră la" & vbNewLine & "data de " & strToSplit(6) & " ora " & strToSplit(7), invFontTitle1, brush1, rectF, stringF)

                rectF = New RectangleF(x + 510, y + pageBreak1, 80, 50)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("Total", invFontTitle1, brush1, rectF, stringF)
                rectF = New RectangleF(x + 510, y + pageBreak1 + 50, 80, 50)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("Semnătura de primire", invFontTitle1, brush1, rectF, stringF)

                stringF.Alignment = StringAlignment.Center
                ' Column 5 of the wide layout starts at x + 590, so its net total is drawn there.
                rectF = New RectangleF(x + 590, y + pageBreak1, 80, 50)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                If lstDate.SelectedItems(0).SubItems(16).Text <> 1 Then
                    If bTipIntegralLEI Then
                        e.Graphics.DrawString(totalPage2.ToString("#,##0.00"), invFontTitle1, brush1, rectF, stringF)
                    Else
                        If bTipEchivalentLEI Then
                            e.Graphics.DrawString(SubtotalFooter1.ToString("#,##0.00") & " " & lstDate.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & totalPage2.ToString("#,##0.00") & " LEI" & "]", invFontTitle1, brush1, rectF, stringF)
                        Else
                            e.Graphics.DrawString(SubtotalFooter1.ToString("#,##0.00"), invFontTitle1, brush1, rectF, stringF)
                        End If
                    End If
                Else
                    e.Graphics.DrawString(SubtotalFooter1.ToString("#,##0.00"), invFontTitle1, brush1, rectF, stringF)
                End If

                rectF = New RectangleF(x + 670, y + pageBreak1, 80, 50)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                If lstDate.SelectedItems(0).SubItems(16).Text <> 1 Then
                    If bTipIntegralLEI Then
                        e.Graphics.DrawString(TVAFooter2.ToString("#,##0.00"), invFontTitle1, brush1, rectF, stringF)
                    Else
                        If bTipEchivalentLEI Then
                            e.Graphics.DrawString(TVAFooter1.ToString("#,##0.00") & " " & lstDate.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & TVAFooter2.ToString("#,##0.00") & " LEI" & "]", invFontTitle1, brush1, rectF, stringF)
                        Else
                            e.Graphics.DrawString(TVAFooter1.ToString("#,##0.00"), invFontTitle1, brush1, rectF, stringF)
                        End If
                    End If
                Else
                    e.Graphics.DrawString(TVAFooter1.ToString("#,##0.00"), invFontTitle1, brush1, rectF, stringF)
                End If

                ' The grand-total label spans columns 5 and 6, from x + 590 to x + 750.
                rectF = New RectangleF(x + 590, y + pageBreak1 + 50, 160, 50)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("Total de plată (col. 5 + col. 6)", invFontTitle1, brush1, rectF, stringF)

                ' As in the narrow layout, the grand total starts at y + 288, 18 below the top of
                ' the label box at y + 270.
                rectF = New RectangleF(x + 590, y + pageBreak1 + 68, 160, 30)
                If lstDate.SelectedItems(0).SubItems(16).Text <> 1 Then
                    If bTipIntegralLEI Then
                        e.Graphics.DrawString(SubtotalFooter2.ToString("#,##0.00"), invFontTitle2, brush1, rectF, stringF)
                    Else
                        If bTipEchivalentLEI Then
                            e.Graphics.DrawString(totalPage1.ToString("#,##0.00") & " " & lstDate.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & SubtotalFooter2.ToString("#,##0.00") & " LEI" & "]", invFontTitle2, brush1, rectF, stringF)
                        Else
                            e.Graphics.DrawString(totalPage1.ToString("#,##0.00"), invFontTitle2, brush1, rectF, stringF)
                        End If
                    End If
                Else
                    e.Graphics.DrawString(totalPage1.ToString("#,##0.00"), invFontTitle2, brush1, rectF, stringF)
                End If

                stringF.Alignment = StringAlignment.Near

            End If
        Else
            ' These layouts have no VAT: five numbered columns, and the unit price header has no
            ' "(fără T.V.A.)". This one is 580 wide because a receipt follows.
            If lstDate.SelectedItems(0).SubItems(17).Text <> "" Then
                ' The narrow columns without VAT are 30, 300, 40, 50, 80 and 80, again 580 in
                ' total. The name column takes the 80 freed by the missing VAT column.
                pageBreak1 = 220
                rectF = New RectangleF(x, y + 90, 30, 25)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("Nr. crt.", invFontTitle1, brush1, rectF, stringF)
                rectF = New RectangleF(x + 30, y + 90, 300, 25)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("Denumirea produselor" & vbNewLine & "sau a serviciilor", invFontTitle1, brush1, rectF, stringF)
                rectF = New RectangleF(x + 330, y + 90, 40, 25)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("U.M.", invFontTitle1, brush1, rectF, stringF)
                rectF = New RectangleF(x + 370, y + 90, 50, 25)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("Cantitatea", invFontTitle1, brush1, rectF, stringF)
                rectF = New RectangleF(x + 420, y + 90, 80, 25)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("Preţ unitar", invFontTitle1, brush1, rectF, stringF)
                rectF = New RectangleF(x + 500, y + 90, 80, 25)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("Valoarea", invFontTitle1, brush1, rectF, stringF)

                rectF = New RectangleF(x, y + 115, 30, 10)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("0", invFontTitle, brush1, rectF, stringF)
                rectF = New RectangleF(x + 30, y + 115, 300, 10)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("1", invFontTitle, brush1, rectF, stringF)
                rectF = New RectangleF(x + 330, y + 115, 40, 10)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("2", invFontTitle, brush1, rectF, stringF)
                rectF = New RectangleF(x + 370, y + 115, 50, 10)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("3", invFontTitle, brush1, rectF, stringF)
                rectF = New RectangleF(x + 420, y + 115, 80, 10)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("4", invFontTitle, brush1, rectF, stringF)
                rectF = New RectangleF(x + 500, y + 115, 80, 10)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("5 (3x4)", invFontTitle, brush1, rectF, stringF)

                Dim LinieFooter As Integer
                If sTipPlata <> "" Then
                    LinieFooter = 70
                Else
                    LinieFooter = 95
                End If

                rectF = New RectangleF(x, y + 125, 30, LinieFooter)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                rectF = New RectangleF(x + 30, y + 125, 300, LinieFooter)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                rectF = New RectangleF(x + 330, y + 125, 40, LinieFooter)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                rectF = New RectangleF(x + 370, y + 125, 50, LinieFooter)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                rectF = New RectangleF(x + 420, y + 125, 80, LinieFooter)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                rectF = New RectangleF(x + 500, y + 125, 80, LinieFooter)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))

                strToSplit = Split(lstDate.SelectedItems(0).SubItems(12).Text, "|")
                row = 0
                col = 0
                LenPostariToate = Len(lstDate.SelectedItems(0).SubItems(12).Text)
                i = 1
                While i <= LenPostariToate
                    If Mid(lstDate.SelectedItems(0).SubItems(12).Text, i, 1) = "|" Then
                        row = row + 1
                    End If
                    i = i + 1
                End While
                ' The divisor stays 7 because each item still stores its VAT rate and VAT value.
                row = row / 7

                ' Rows use the same running col as in the VAT layouts. No cell in this layout
                ' reads the VAT value field.
                For N = 1 To row
                    stringF = New StringFormat(StringFormatFlags.NoClip)
                    stringF.Alignment = StringAlignment.Center
                    rectF = New RectangleF(x, y + 125 + (N - 1) * nNrLiniiText, 30, nNrLiniiText)
                    e.Graphics.DrawString(N, invFontTitle1, brush1, rectF, stringF)
                    stringF = New StringFormat(StringFormatFlags.NoClip)
                    stringF.Alignment = StringAlignment.Near
                    rectF = New RectangleF(x + 30, y + 125 + (N - 1) * nNrLiniiText, 300, nNrLiniiText)
                    e.Graphics.DrawString(strToSplit(col), invFontTitle1, brush1, rectF, stringF)
                    col = col + 1
                    stringF = New StringFormat(StringFormatFlags.NoClip)
                    stringF.Alignment = StringAlignment.Center
                    rectF = New RectangleF(x + 330, y + 125 + (N - 1) * nNrLiniiText, 40, nNrLiniiText)
                    e.Graphics.DrawString(strToSplit(col), invFontTitle1, brush1, rectF, stringF)
                    col = col + 1

                    rectF = New RectangleF(x + 370, y + 125 + (N - 1) * nNrLiniiText, 50, nNrLiniiText)
                    e.Graphics.DrawString(strToSplit(col), invFontTitle1, brush1, rectF, stringF)
                    col = col + 1

                    rectF = New RectangleF(x + 420, y + 125 + (N - 1) * nNrLiniiText, 80, nNrLiniiText)
                    If lstDate.SelectedItems(0).SubItems(16).Text <> 1 Then
                        If bTipIntegralLEI Then
                            e.Graphics.DrawString(CDbl(CDbl(strToSplit(col)) * lstDate.SelectedItems(0).SubItems(16).Text).ToString(sZecimale), invFontTitle1, brush1, rectF, stringF)
                        Else
                            If bTipEchivalentLEI Then
                                e.Graphics.DrawString(CDbl(strToSplit(col)).ToString(sZecimale) & " " & lstDate.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & CDbl(CDbl(strToSplit(col)) * lstDate.SelectedItems(0).SubItems(16).Text).ToString(sZecimale) & " LEI]", invFontTitle1, brush1, rectF, stringF)
                            Else
                                e.Graphics.DrawString(CDbl(strToSplit(col)).ToString(sZecimale), invFontTitle1, brush1, rectF, stringF)
                            End If
                        End If
                    Else
                        e.Graphics.DrawString(CDbl(strToSplit(col)).ToString(sZecimale), invFontTitle1, brush1, rectF, stringF)
                    End If
                    col = col + 1
                    rectF = New RectangleF(x + 500, y + 125 + (N - 1) * nNrLiniiText, 80, nNrLiniiText)
                    If lstDate.SelectedItems(0).SubItems(16).Text <> 1 Then
                        If bTipIntegralLEI Then
                            ' The value column converts the stored line value with the rate. It
                            ' does not rebuild the value from unit price times quantity as the
                            ' integral VAT layouts do.
                            e.Graphics.DrawString(CDbl(CDbl(strToSplit(col)) * lstDate.SelectedItems(0).SubItems(16).Text).ToString(sZecimale), invFontTitle1, brush1, rectF, stringF)
                        Else
                            If bTipEchivalentLEI Then
                                e.Graphics.DrawString(CDbl(strToSplit(col)).ToString(sZecimale) & " " & lstDate.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & CDbl(CDbl(strToSplit(col)) * lstDate.SelectedItems(0).SubItems(16).Text).ToString(sZecimale) & " LEI]", invFontTitle1, brush1, rectF, stringF)
                            Else
                                e.Graphics.DrawString(CDbl(strToSplit(col)).ToString(sZecimale), invFontTitle1, brush1, rectF, stringF)
                            End If
                        End If
                    Else
                        e.Graphics.DrawString(CDbl(strToSplit(col)).ToString(sZecimale), invFontTitle1, brush1, rectF, stringF)
                    End If

                    If lstDate.SelectedItems(0).SubItems(16).Text <> 1 Then
                        ' Without VAT, SubtotalFooter2 collects the LEI total directly from the
                        ' rounded line values. totalPage2 and TVAFooter2 stay at zero in this
                        ' layout.
                        SubtotalFooter2 = SubtotalFooter2 + CDbl(CDbl(CDbl(strToSplit(col)) * lstDate.SelectedItems(0).SubItems(16).Text).ToString(sZecimale))
                    End If
                    SubtotalFooter1 = SubtotalFooter1 + CDbl(strToSplit(col))
                    col = col + 1

                    ' Adding zero keeps TVAFooter1 at zero, so totalPage1 below equals the net
                    ' total.
                    TVAFooter1 = TVAFooter1 + 0
                    ' Each item still carries its VAT rate and VAT value even though this layout
                    ' does not print them. Skipping both keeps the seven-field stride.
                    col = col + 2

                    If mySettings.GetSetting("bLinieDesp") <> "" Then
                        If CType(mySettings.GetSetting("bLinieDesp"), Boolean) = True Then
                            e.Graphics.DrawLine(newPen, x, y + 125 + (N - 1) * nNrLiniiText, x + 580, y + 125 + (N - 1) * nNrLiniiText)
                        End If
                    End If
                Next N

                ' There is no VAT here, so the invoice-currency total equals the net sum.
                totalPage1 = SubtotalFooter1 + TVAFooter1

                stringF.Alignment = StringAlignment.Near

                If sTipPlata <> "" Then
                    rectF = New RectangleF(x, y + pageBreak1 - 25, 580, 25)
                    e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                    e.Graphics.DrawString(sTipPlata, invFontTitle1, brush1, rectF, stringF)
                End If

                rectF = New RectangleF(x, y + pageBreak1, 100, 100)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("Semnătura şi ştampila furnizorului", invFontTitle1, brush1, rectF, stringF)

                If lstDate.SelectedItems(0).SubItems(20).Text <> "||||" Then
                    rectF = New RectangleF(x, y + pageBreak1 + 60, 100, 40)
                    strToSplit = Split(lstDate.SelectedItems(0).SubItems(20).Text, "|")
                    e.Graphics.DrawString("Întocmit de:" & vbNewLine & strToSplit(0) & vbNewLine & strToSplit(1) & " seria " & strToSplit(2) & " nr. " & strToSplit(3) & " CNP: " & strToSplit(4), invFontTitle, brush1, rectF, stringF)
                End If

                rectF = New RectangleF(x + 100, y + pageBreak1, 240, 100)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                strToSplit = Split(lstDate.SelectedItems(0).SubItems(11).Text, "|")
                e.Graphics.DrawString("Date privind expediţia" & vbNewLine & "Numele delegatului " & strToSplit(0) & vbNewLine & "B.I./C.I. seria " & strToSplit(1) & " nr. " & strToSplit(2) & vbNewLine & "eliberat(ă) de " & strToSplit(3) & vbNewLine & "Mijlocul de transport " & strToSplit(4) & " nr. " & strToSplit(5) & vbNewLine & "Expedierea s-a făcut în prezenţa noastră la" & vbNewLine & "data de " & strToSplit(6) & " ora " & strToSplit(7), invFontTitle1, brush1, rectF, stringF)

                ' Without VAT totals, the receipt signature box runs from x + 340 to x + 500 over
                ' the full footer height, and there is no "Total" label box.
                rectF = New RectangleF(x + 340, y + pageBreak1, 160, 100)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("Semnătura de primire", invFontTitle1, brush1, rectF, stringF)

                stringF.Alignment = StringAlignment.Center

                ' The total column, from x + 500 to x + 580, is the full footer height, with its
                ' label at the top.
                rectF = New RectangleF(x + 500, y + pageBreak1, 80, 100)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("Total de plată", invFontTitle1, brush1, rectF, stringF)

                ' The amount sits 20 below the "Total de plată" label in the same column.
                rectF = New RectangleF(x + 500, y + pageBreak1 + 20, 80, 100)
                If lstDate.SelectedItems(0).SubItems(16).Text <> 1 Then
                    If bTipIntegralLEI Then
                        ' Here SubtotalFooter2 is the LEI sum of the rounded line values, since
                        ' there is no VAT to add.
                        e.Graphics.DrawString(SubtotalFooter2.ToString("#,##0.00"), invFontTitle2, brush1, rectF, stringF)
                    Else
                        If bTipEchivalentLEI Then
                            e.Graphics.DrawString(totalPage1.ToString("#,##0.00") & " " & lstDate.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & SubtotalFooter2.ToString("#,##0.00") & " LEI" & "]", invFontTitle2, brush1, rectF, stringF)
                        Else
                            e.Graphics.DrawString(totalPage1.ToString("#,##0.00"), invFontTitle2, brush1, rectF, stringF)
                        End If
                    End If
                Else
                    e.Graphics.DrawString(totalPage1.ToString("#,##0.00"), invFontTitle2, brush1, rectF, stringF)
                End If

                stringF.Alignment = StringAlignment.Near
            Else
                ' This is the full-width layout without VAT. The freed VAT space goes to wider
                ' quantity, price and value columns: 84, 112 and 112.
                pageBreak1 = 220
                rectF = New RectangleF(x, y + 90, 40, 25)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("Nr. crt.", invFontTitle1, brush1, rectF, stringF)
                rectF = New RectangleF(x + 40, y + 90, 362, 25)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("Denumirea produselor" & vbNewLine & "sau a serviciilor", invFontTitle1, brush1, rectF, stringF)
                rectF = New RectangleF(x + 402, y + 90, 40, 25)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("U.M.", invFontTitle1, brush1, rectF, stringF)
                rectF = New RectangleF(x + 442, y + 90, 84, 25)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("Cantitatea", invFontTitle1, brush1, rectF, stringF)
                rectF = New RectangleF(x + 526, y + 90, 112, 25)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("Preţ unitar", invFontTitle1, brush1, rectF, stringF)
                rectF = New RectangleF(x + 638, y + 90, 112, 25)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("Valoarea", invFontTitle1, brush1, rectF, stringF)

                rectF = New RectangleF(x, y + 115, 40, 10)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("0", invFontTitle, brush1, rectF, stringF)
                rectF = New RectangleF(x + 40, y + 115, 362, 10)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("1", invFontTitle, brush1, rectF, stringF)
                rectF = New RectangleF(x + 402, y + 115, 40, 10)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("2", invFontTitle, brush1, rectF, stringF)
                rectF = New RectangleF(x + 442, y + 115, 84, 10)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("3", invFontTitle, brush1, rectF, stringF)
                rectF = New RectangleF(x + 526, y + 115, 112, 10)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("4", invFontTitle, brush1, rectF, stringF)
                rectF = New RectangleF(x + 638, y + 115, 112, 10)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("5 (3x4)", invFontTitle, brush1, rectF, stringF)

                Dim LinieFooter As Integer
                If sTipPlata <> "" Then
                    LinieFooter = 70
                Else
                    LinieFooter = 95
                End If

                rectF = New RectangleF(x, y + 125, 40, LinieFooter)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                rectF = New RectangleF(x + 40, y + 125, 362, LinieFooter)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                rectF = New RectangleF(x + 402, y + 125, 40, LinieFooter)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                rectF = New RectangleF(x + 442, y + 125, 84, LinieFooter)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                rectF = New RectangleF(x + 526, y + 125, 112, LinieFooter)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                rectF = New RectangleF(x + 638, y + 125, 112, LinieFooter)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))

                strToSplit = Split(lstDate.SelectedItems(0).SubItems(12).Text, "|")
                row = 0
                col = 0
                LenPostariToate = Len(lstDate.SelectedItems(0).SubItems(12).Text)
                i = 1
                While i <= LenPostariToate
                    If Mid(lstDate.SelectedItems(0).SubItems(12).Text, i, 1) = "|" Then
                        row = row + 1
                    End If
                    i = i + 1
                End While
                row = row / 7

                ' This loop reads the same seven fields per item as the narrow layout without VAT.
                ' It differs only in column positions and widths.
                For N = 1 To row
                    stringF = New StringFormat(StringFormatFlags.NoClip)
                    stringF.Alignment = StringAlignment.Center
                    rectF = New RectangleF(x, y + 125 + (N - 1) * nNrLiniiText, 40, nNrLiniiText)
                    e.Graphics.DrawString(N, invFontTitle1, brush1, rectF, stringF)
                    stringF = New StringFormat(StringFormatFlags.NoClip)
                    stringF.Alignment = StringAlignment.Near
                    rectF = New RectangleF(x + 40, y + 125 + (N - 1) * nNrLiniiText, 362, nNrLiniiText)
                    e.Graphics.DrawString(strToSplit(col), invFontTitle1, brush1, rectF, stringF)
                    col = col + 1
                    stringF = New StringFormat(StringFormatFlags.NoClip)
                    stringF.Alignment = StringAlignment.Center
                    rectF = New RectangleF(x + 402, y + 125 + (N - 1) * nNrLiniiText, 40, nNrLiniiText)
                    e.Graphics.DrawString(strToSplit(col), invFontTitle1, brush1, rectF, stringF)
                    col = col + 1

                    rectF = New RectangleF(x + 442, y + 125 + (N - 1) * nNrLiniiText, 84, nNrLiniiText)
                    e.Graphics.DrawString(strToSplit(col), invFontTitle1, brush1, rectF, stringF)
                    col = col + 1

                    rectF = New RectangleF(x + 526, y + 125 + (N - 1) * nNrLiniiText, 112, nNrLiniiText)
                    If lstDate.SelectedItems(0).SubItems(16).Text <> 1 Then
                        If bTipIntegralLEI Then
                            e.Graphics.DrawString(CDbl(CDbl(strToSplit(col)) * lstDate.SelectedItems(0).SubItems(16).Text).ToString(sZecimale), invFontTitle1, brush1, rectF, stringF)
                        Else
                            If bTipEchivalentLEI Then
                                e.Graphics.DrawString(CDbl(strToSplit(col)).ToString(sZecimale) & " " & lstDate.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & CDbl(CDbl(strToSplit(col)) * lstDate.SelectedItems(0).SubItems(16).Text).ToString(sZecimale) & " LEI]", invFontTitle1, brush1, rectF, stringF)
                            Else
                                e.Graphics.DrawString(CDbl(strToSplit(col)).ToString(sZecimale), invFontTitle1, brush1, rectF, stringF)
                            End If
                        End If
                    Else
                        e.Graphics.DrawString(CDbl(strToSplit(col)).ToString(sZecimale), invFontTitle1, brush1, rectF, stringF)
                    End If
                    col = col + 1
                    rectF = New RectangleF(x + 638, y + 125 + (N - 1) * nNrLiniiText, 112, nNrLiniiText)
                    If lstDate.SelectedItems(0).SubItems(16).Text <> 1 Then
                        If bTipIntegralLEI Then
                            e.Graphics.DrawString(CDbl(CDbl(strToSplit(col)) * lstDate.SelectedItems(0).SubItems(16).Text).ToString(sZecimale), invFontTitle1, brush1, rectF, stringF)
                        Else
                            If bTipEchivalentLEI Then
                                e.Graphics.DrawString(CDbl(strToSplit(col)).ToString(sZecimale) & " " & lstDate.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & CDbl(CDbl(strToSplit(col)) * lstDate.SelectedItems(0).SubItems(16).Text).ToString(sZecimale) & " LEI]", invFontTitle1, brush1, rectF, stringF)
                            Else
                                e.Graphics.DrawString(CDbl(strToSplit(col)).ToString(sZecimale), invFontTitle1, brush1, rectF, stringF)
                            End If
                        End If
                    Else
                        e.Graphics.DrawString(CDbl(strToSplit(col)).ToString(sZecimale), invFontTitle1, brush1, rectF, stringF)
                    End If
                    If lstDate.SelectedItems(0).SubItems(16).Text <> 1 Then
                        SubtotalFooter2 = SubtotalFooter2 + CDbl(CDbl(CDbl(strToSplit(col)) * lstDate.SelectedItems(0).SubItems(16).Text).ToString(sZecimale))
                    End If
                    SubtotalFooter1 = SubtotalFooter1 + CDbl(strToSplit(col))
                    col = col + 1

                    TVAFooter1 = TVAFooter1 + 0
                    col = col + 2

                    If mySettings.GetSetting("bLinieDesp") <> "" Then
                        If CType(mySettings.GetSetting("bLinieDesp"), Boolean) = True Then
                            e.Graphics.DrawLine(newPen, x, y + 125 + (N - 1) * nNrLiniiText, x + 750, y + 125 + (N - 1) * nNrLiniiText)
                        End If
                    End If
                Next N

                ' As in the narrow layout, the total equals the net sum.
                totalPage1 = SubtotalFooter1 + TVAFooter1

                stringF.Alignment = StringAlignment.Near

                If sTipPlata <> "" Then
                    rectF = New RectangleF(x, y + pageBreak1 - 25, 750, 25)
                    e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                    e.Graphics.DrawString(sTipPlata, invFontTitle1, brush1, rectF, stringF)
                End If

                rectF = New RectangleF(x, y + pageBreak1, 140, 100)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("Semnătura şi ştampila furnizorului", invFontTitle1, brush1, rectF, stringF)
                If lstDate.SelectedItems(0).SubItems(20).Text <> "||||" Then
                    rectF = New RectangleF(x, y + pageBreak1 + 60, 100, 40)
                    strToSplit = Split(lstDate.SelectedItems(0).SubItems(20).Text, "|")
                    e.Graphics.DrawString("Întocmit de:" & vbNewLine & strToSplit(0) & vbNewLine & strToSplit(1) & " seria " & strToSplit(2) & " nr. " & strToSplit(3) & " CNP: " & strToSplit(4), invFontTitle, brush1, rectF, stringF)
                End If

                ' The wide footer without VAT splits 750 into 140 for the signature, 274 for
                ' shipping, 224 for the receipt signature and 112 for the total. The total box
                ' lines up with the value column at x + 638.
                rectF = New RectangleF(x + 140, y + pageBreak1, 274, 100)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                strToSplit = Split(lstDate.SelectedItems(0).SubItems(11).Text, "|")
                e.Graphics.DrawString("Date privind expediţia" & vbNewLine & "Numele delegatului " & strToSplit(0) & vbNewLine & "B.I./C.I. seria " & strToSplit(1) & " nr. " & strToSplit(2) & vbNewLine & "eliberat(ă) de " & strToSplit(3) & vbNewLine & "Mijlocul de transport " & strToSplit(4) & " nr. " & strToSplit(5) & vbNewLine & "Expedierea s-a făcut în prezenţa noastră la" & vbNewLine & "data de " & strToSplit(6) & " ora " & strToSplit(7), invFontTitle1, brush1, rectF, stringF)

                rectF = New RectangleF(x + 414, y + pageBreak1, 224, 100)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("Semnătura de primire", invFontTitle1, brush1, rectF, stringF)

                stringF.Alignment = StringAlignment.Center
                rectF = New RectangleF(x + 638, y + pageBreak1, 112, 100)
                e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
                e.Graphics.DrawString("Total de plată", invFontTitle1, brush1, rectF, stringF)

                ' The amount box starts 20 below the label and is 48 high, so it stays within the
                ' 100-high total box.
                rectF = New RectangleF(x + 638, y + pageBreak1 + 20, 112, 48)
                If lstDate.SelectedItems(0).SubItems(16).Text <> 1 Then
                    If bTipIntegralLEI Then
                        e.Graphics.DrawString(SubtotalFooter2.ToString("#,##0.00"), invFontTitle2, brush1, rectF, stringF)
                    Else
                        If bTipEchivalentLEI Then
                            e.Graphics.DrawString(totalPage1.ToString("#,##0.00") & " " & lstDate.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & SubtotalFooter2.ToString("#,##0.00") & " LEI" & "]", invFontTitle2, brush1, rectF, stringF)
                        Else
                            e.Graphics.DrawString(totalPage1.ToString("#,##0.00"), invFontTitle2, brush1, rectF, stringF)
                        End If
                    End If
                Else
                    e.Graphics.DrawString(totalPage1.ToString("#,##0.00"), invFontTitle2, brush1, rectF, stringF)
                End If

                stringF.Alignment = StringAlignment.Near
            End If
        End If

        ' Far alignment puts the credit line against the right edge of the 750-wide area,
        ' whichever layout was drawn.
        stringF.Alignment = StringAlignment.Far
        ' The credit line sits just under the footer, at y + pageBreak1 + 100. It must be drawn
        ' before pageBreak1 is reset for the receipt.
        rectF = New RectangleF(x + 580, y + pageBreak1 + 100, 170, 10)
        ' The credit line runs from y + 320 to y + 330, just below the footer, between x + 580 and
        ' x + 750.
        e.Graphics.DrawString("Tipărit cu invoiceXP", invFontTitle, brush1, rectF, stringF)
        ' A receipt is drawn only when SubItems(17) has a number. That is the same test that chose
        ' the narrow 580 layouts, so the receipt always gets the strip from x + 580 to x + 750
        ' that they leave free.
        If lstDate.SelectedItems(0).SubItems(17).Text <> "" Then
            stringF.Alignment = StringAlignment.Near
            ' The receipt is placed from the top of the page (y), not below the invoice footer.
            ' pageBreak1 is therefore zeroed before the receipt offsets add it.
            pageBreak1 = 0
            ' The receipt frame is 170 wide and 320 high. It ends at y + 320, where the invoice
            ' footer also ends (220 + 100).
            rectF = New RectangleF(x + 580, y, 170, 320)
            e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
            ' The receipt's supplier block lists only the settings that are not empty.
            strTMP = ""
            ' When Denumire is empty, no supplier name line is written, even in full builds.
            ' strTMP then starts with the line break of the next field, which leaves a blank first
            ' line.
            If mySettings.GetSetting("Denumire") <> "" Then
                If bDemoVersion Then
                    strTMP = "Furnizor: " & mySettings.GetSetting("Denumire") & " DEMO"
                Else
                    strTMP = "Furnizor: " & sDenumireFirma
                End If
            End If
            ' Each remaining supplier field is added only when its setting is not empty. Bank
            ' accounts and the working point are not part of the receipt.
            If mySettings.GetSetting("NrRegCom") <> "" Then
                strTMP = strTMP & vbNewLine & "Nr. Reg. Com.: " & mySettings.GetSetting("NrRegCom")
            End If
            If mySettings.GetSetting("CIF") <> "" Then
                strTMP = strTMP & vbNewLine & "C.I.F.: " & mySettings.GetSetting("CIF")
            End If
            If mySettings.GetSetting("Sediul") <> "" Then
                strTMP = strTMP & vbNewLine & "Sediul: " & mySettings.GetSetting("Sediul")
            End If
            If mySettings.GetSetting("Judetul") <> "" Then
                strTMP = strTMP & vbNewLine & "Judeţul: " & mySettings.GetSetting("Judetul")
            End If
            If mySettings.GetSetting("CapitalSocial") <> "" Then
                strTMP = strTMP & vbNewLine & "Capital social: " & mySettings.GetSetting("CapitalSocial")
            End If
            If mySettings.GetSetting("AlteInformatii") <> "" Then
                strTMP = strTMP & vbNewLine & mySettings.GetSetting("AlteInformatii")
            End If
            ' The supplier text is inset by 5 from the frame: from x + 585 to x + 745 and from y +
            ' 5 to y + 105.
            rectF = New RectangleF(x + 585, y + 5, 160, 100)
            e.Graphics.DrawString(strTMP, invFontTitle1, brush1, rectF, stringF)

            stringF.Alignment = StringAlignment.Center
            If bDemoVersion Then
                ' The receipt title sits at y + 110, below the supplier block, which starts at y +
                ' 5 and is 100 high.
                rectF = New RectangleF(x + 585, y + pageBreak1 + 110, 160, 20)
                ' pageBreak1 is 0 here, so the title box spans y + 110 to y + 130.
                e.Graphics.DrawString("CHITANŢĂ DEMO", invFont, brush1, rectF, stringF)
            Else
                rectF = New RectangleF(x + 585, y + pageBreak1 + 110, 160, 20)
                e.Graphics.DrawString("CHITANŢĂ", invFont, brush1, rectF, stringF)
            End If

            stringF.Alignment = StringAlignment.Near
            stringF.Alignment = StringAlignment.Near
            ' The number box runs from y + 130 to y + 165, right below the title.
            rectF = New RectangleF(x + 585, y + pageBreak1 + 130, 160, 35)
            e.Graphics.DrawRectangle(newPen, Rectangle.Truncate(rectF))
            ' The receipt series, number and date come from SubItems 18, 17 and 19.
            e.Graphics.DrawString("Serie: " & lstDate.SelectedItems(0).SubItems(18).Text & vbNewLine & "Nr.: " & lstDate.SelectedItems(0).SubItems(17).Text & vbNewLine & "Data: " & lstDate.SelectedItems(0).SubItems(19).Text, invFontTitle1, brush1, rectF, stringF)

            ' j is reset to 1 so that the comma scan below starts from "no comma found".
            j = 1
            ' InvCreditString holds the amount in figures. InvCreditString1 receives what
            ' Num2Words.GetAllLitera returns, followed by the currency words.
            Dim InvCreditString As String
            Dim InvCreditString1 As String
            ' In integral LEI mode with a rate other than 1, the receipt amount is the LEI grand
            ' total. In every other case it is the grand total in the invoice currency.
            If lstDate.SelectedItems(0).SubItems(16).Text <> 1 Then
                If bTipIntegralLEI Then
                    ' The receipt amount is always a grand total, never the net total:
                    ' SubtotalFooter2 in LEI, or totalPage1 in the invoice currency.
                    InvCreditString = SubtotalFooter2.ToString("#,##0.00")
                Else
                    InvCreditString = totalPage1.ToString("#,##0.00")
                End If
            Else
                InvCreditString = totalPage1.ToString("#,##0.00")
            End If
            ' j ends at the position of the last "," in the formatted amount. It stays 1 when the
            ' amount has no comma.
            For i = 1 To Len(InvCreditString)
                ' i is reused after the item-count loop. Here it walks the amount string, and each
                ' comma found moves j forward, so the last comma wins.
                If Mid(InvCreditString, i, 1) = "," Then
                    j = i
                End If
            Next i

            ' InvCreditString2 holds the digits after the last comma, InvCreditString3 the
            ' currency word and InvCreditString4 the subunit word.
            Dim InvCreditString2, InvCreditString3, InvCreditString4 As String
            ' In integral LEI mode the currency word is "LEI", whatever currency the invoice uses.
            ' Otherwise it is the invoice currency code.
            If bTipIntegralLEI Then
                InvCreditString3 = "LEI"
                InvCreditString4 = "bani"
            Else
                ' Outside integral mode the currency word is the invoice's own code from
                ' SubItems(15), even when the rate is 1.
                InvCreditString3 = lstDate.SelectedItems(0).SubItems(15).Text
                ' The subunit word is "bani" for LEI or RON and "cenţi" for any other currency
                ' code.
                If InvCreditString3 = "LEI" Or InvCreditString3 = "RON" Then
                    InvCreditString4 = "bani"
                Else
                    InvCreditString4 = "cenţi"
                End If
            End If

            If j = 1 Then
                ' With no comma, the whole formatted amount goes to Num2Words.GetAllLitera and
                ' only the currency word follows.
                InvCreditString1 = Num2Words.GetAllLitera(InvCreditString) & " " & InvCreditString3
            Else
                ' The split treats "," as the decimal separator, as in ro-RO formatting. For
                ' example, "1.234,50" gives j = 6, a whole part of "1.234," and a fraction of
                ' "50".
                InvCreditString1 = Mid(InvCreditString, 1, j)
                ' The fraction is everything after position j. For "1.234,50", which is 8 long,
                ' Mid starts at 7 and takes 2 characters, giving "50".
                InvCreditString2 = Mid(InvCreditString, j + 1, Len(InvCreditString) - j)
                ' A zero fraction such as "00" prints the whole formatted amount in words with
                ' only the currency name and no subunit part.
                If Val(InvCreditString2) = 0 Then
                    ' Val("00") is 0, so a round amount such as "1.234,00" is passed in full and
                    ' gets no subunit part.
                    InvCreditString1 = Num2Words.GetAllLitera(InvCreditString) & " " & InvCreditString3
                Else
                    ' The whole part passed here still ends with the comma, for example "1.234,".
                    ' The two word groups are joined by " si ", and the subunit word follows.
                    InvCreditString1 = Num2Words.GetAllLitera(InvCreditString1) & " " & InvCreditString3 & " si " & Num2Words.GetAllLitera(InvCreditString2) & " " & InvCreditString4
                End If
            End If

            ' The receipt states the payer, the amount in figures and words, and the invoice it
            ' settles, by series, number and date.
            rectF = New RectangleF(x + 585, y + pageBreak1 + 170, 160, 125)
            If bDemoVersion Then
                ' The payer lines read SubItems 4, 6, 5 and 7, so the value from SubItems(6) comes
                ' before the registration number, unlike in the invoice's buyer block. The settled
                ' invoice is given as series, then number and date joined with "/".
                e.Graphics.DrawString("Am primit de la: " & lstDate.SelectedItems(0).SubItems(4).Text & vbNewLine & "CIF/CUI/CNP: " & lstDate.SelectedItems(0).SubItems(6).Text & vbNewLine & "Nr. ORC: " & lstDate.SelectedItems(0).SubItems(5).Text & vbNewLine & "Adresa: " & lstDate.SelectedItems(0).SubItems(7).Text & vbNewLine & "Suma de: " & InvCreditString & " adică " & InvCreditString1 & vbNewLine & "Reprezentând contravaloarea facturii seria " & lstDate.SelectedItems(0).SubItems(1).Text & " numărul " & lstDate.SelectedItems(0).Text & "/" & lstDate.SelectedItems(0).SubItems(2).Text, invFontTitle1, brush1, rectF, stringF)
            Else
                e.Graphics.DrawString("Am primit de la: " & lstDate.SelectedItems(0).SubItems(4).Text & vbNewLine & "CIF/CUI/CNP: " & lstDate.SelectedItems(0).SubItems(6).Text & vbNewLine & "Nr. ORC: " & lstDate.SelectedItems(0).SubItems(5).Text & vbNewLine & "Adresa: " & lstDate.SelectedItems(0).SubItems(7).Text & vbNewLine & "Suma de: " & InvCreditString & " adică " & InvCreditString1 & vbNewLine & "Reprezentând contravaloarea facturii seria " & lstDate.SelectedItems(0).SubItems(1).Text & " numărul " & lstDate.SelectedItems(0).Text & "/" & lstDate.SelectedItems(0).SubItems(2).Text, invFontTitle1, brush1, rectF, stringF)
            End If

            ' "Casier," is placed at the bottom right of the receipt frame, which ends at y + 320.
            rectF = New RectangleF(x + 685, y + pageBreak1 + 300, 60, 10)
            ' The "Casier," box runs from x + 685 to x + 745 and from y + 300 to y + 310, inside
            ' the lower right corner of the frame.
            e.Graphics.DrawString("Casier,", invFontTitle1, brush1, rectF, stringF)
        End If

        ' The brush and pen are created anew for each page and released here once drawing is done.
        brush1.Dispose()
        ' The pen and fonts were created at the top of this handler, and nothing drawn later on
        ' this page needs them.
        newPen.Dispose()
        invFont.Dispose()
        invFontTitle2.Dispose()
        invFontTitle1.Dispose()
        invFontTitle.Dispose()

        'Pagina pe cale de a fi tiparita 
        pageCount = pageCount + 1

        ' Whether or not we need to Print again for another page 
        If pageCount < pageTotal Then
            ' Setting HasMorePages to True makes PrintDocument raise PrintPage again. Nothing
            ' above depends on pageCount, so each further page repeats the same invoice, and a
            ' pageTotal of 2 gives two identical pages.
            e.HasMorePages = True
        Else
            ' Resetting both counters lets the next preview or print start again at page one and
            ' re-evaluate pageTotal. Otherwise a later render would begin with pageCount already
            ' at the end.
            pageCount = 0
            ' pageTotal back at 0 makes the next pass take the pageTotal = 0 branch again. That
            ' branch sets it to 1 and refreshes nNrOfPages and the page-count label.
            pageTotal = 0
            j = 1
            ' Setting HasMorePages to False ends the pass, both for the preview and for Print.
            e.HasMorePages = False
        End If

    End Sub
End Class
