' Renders a one-page proforma invoice for the item selected in one of two list views, and lets the
' user preview, step through, zoom and print it. PrintDocument1_PrintPage does all the drawing. It
' reads company details, colours and layout switches from an AppSettings private file, reads the
' invoice's own data from the selected ListViewItem's sub-items, and draws the header, item table,
' totals and footer with GDI+ at fixed coordinates. The toolbar and menu handlers only move
' PrintPreviewControl1.StartPage, change the zoom and keep three status labels in step. They share
' DisplayPage and nNrOfPages with the print handler, and nNrOfPages gets its value only when a
' page is rendered. pageCount and pageTotal persist between PrintPage calls and are reset after
' the last page, so the next preview or print run starts again at page one.
Imports System.Drawing.Printing
Imports System.IO
Imports System.Reflection

Public Class frmPrfTipA7

    ''' <summary>
    ''' Pages emitted so far in the current print run; PrintPage increments it after each page and
    ''' sets it back to 0 once the last page is out.
    ''' </summary>
    Dim pageCount As Integer = 0
    ''' <summary>
    ''' Number of pages in the current run. 0 means not yet determined: the first PrintPage call
    ''' sets it to 1, and it returns to 0 after the last page so every new run determines it again.
    ''' </summary>
    Dim pageTotal As Integer = 0
    ''' <summary>
    ''' Zero-based index of the page shown in the preview; the status label always shows this value
    ''' plus one.
    ''' </summary>
    Dim DisplayPage As Integer = 0
    ''' <summary>
    ''' Page count used as the upper bound by the navigation buttons. It is assigned only inside
    ''' PrintDocument1_PrintPage, so it stays 0 until a page has been rendered.
    ''' </summary>
    Dim nNrOfPages As Integer

    ''' <summary>
    ''' Disposing on close releases the form's components, including the print document, the preview
    ''' control and any background image held by PBFundal.
    ''' </summary>
    Private Sub frmPrfTipA7_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()

    End Sub


    ''' <summary>
    ''' Starts at 100% zoom and page 1 so that the status labels match the preview's initial state.
    ''' </summary>
    Private Sub frmPrfTipA7_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.PrintPreviewControl1.Zoom = 1.0
        Me.ToolStripStatusLabel3.Text = "Zoom: 100%"
        Me.ToolStripStatusLabel1.Text = "Pagina curentă: 1"
        ' The Integer 1 is converted implicitly to the string "1", which becomes the document name
        ' used for the print job.
        Me.PrintDocument1.DocumentName = 1

    End Sub


    ''' <summary>
    ''' Each of the three labels gets 205/640 of the form width, so together they take 615/640 of
    ''' it. For a 960-pixel form each label gets 307.5, which the Integer Width assignment rounds to
    ''' 308.
    ''' </summary>
    Private Sub frmPrfTipA7_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.ToolStripStatusLabel1.Width = Me.Width * 205 / 640
        Me.ToolStripStatusLabel2.Width = Me.Width * 205 / 640
        Me.ToolStripStatusLabel3.Width = Me.Width * 205 / 640

    End Sub


    ''' <summary>
    ''' Prints the whole document to a printer chosen by the user; the options below switch off
    ''' print-to-file, selection and page ranges in the dialog.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ' sets some print dialog options
        Me.PrintDialog1.PrinterSettings.Collate = False
        Me.PrintDialog1.AllowPrintToFile = False
        Me.PrintDialog1.AllowSelection = False
        Me.PrintDialog1.AllowSomePages = False
        Me.PrintDialog1.Document = Me.PrintDocument1
        If Me.PrintDialog1.ShowDialog() = DialogResult.OK Then
            ' Copies the printer and copies chosen in the dialog back to the document before
            ' printing.
            Me.PrintDocument1.PrinterSettings = Me.PrintDialog1.PrinterSettings
            ' StandardPrintController prints without the page-progress dialog that Windows Forms
            ' shows with its default controller.
            PrintDocument1.PrintController = New Printing.StandardPrintController
            ' Print raises PrintDocument1_PrintPage, the same handler that draws the preview, so
            ' paper output matches what was previewed.
            Me.PrintDocument1.Print()
        End If

    End Sub


    ''' <summary>
    ''' Jumps to the first page; DisplayPage and StartPage are both zero-based.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        Me.PrintPreviewControl1.StartPage = 0
        DisplayPage = 0
        Me.ToolStripStatusLabel1.Text = "Pagina curentă: 1"

    End Sub


    ''' <summary>
    ''' Steps back one page; the guard keeps DisplayPage from going below 0, so on page 1 nothing
    ''' changes.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        If DisplayPage <> 0 Then
            DisplayPage = DisplayPage - 1
            Me.PrintPreviewControl1.StartPage = DisplayPage
            Me.ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
        End If

    End Sub


    ''' <summary>
    ''' Steps forward only while a later page exists. With nNrOfPages at 1 (or 0 before any render)
    ''' the condition is false and the button does nothing.
    ''' </summary>
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        If DisplayPage < nNrOfPages - 1 Then
            DisplayPage = DisplayPage + 1
            Me.PrintPreviewControl1.StartPage = DisplayPage
            Me.ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
        End If

    End Sub


    ''' <summary>
    ''' Jumps to the last page, index nNrOfPages - 1. With the single page PrintPage reports, that
    ''' is index 0, shown as page 1.
    ''' </summary>
    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        Me.PrintPreviewControl1.StartPage = nNrOfPages - 1
        DisplayPage = nNrOfPages - 1
        Me.ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1

    End Sub


    ''' <summary>
    ''' AutoZoom lets the preview control pick a zoom that fits the page into its area, so the label
    ''' shows "Auto" instead of a percentage.
    ''' </summary>
    Private Sub LătimeaPaginiiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LătimeaPaginiiToolStripMenuItem.Click
        Me.PrintPreviewControl1.AutoZoom = True
        Me.ToolStripStatusLabel3.Text = "Zoom: Auto"

    End Sub


    ''' <summary>
    ''' Each fixed zoom item sets Zoom as a factor (4.0 = 400%, 0.25 = 25%) and writes the matching
    ''' percentage into ToolStripStatusLabel3.
    ''' </summary>
    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        Me.PrintPreviewControl1.Zoom = 4.0
        Me.ToolStripStatusLabel3.Text = "Zoom: 400%"

    End Sub


    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Me.PrintPreviewControl1.Zoom = 2.0
        Me.ToolStripStatusLabel3.Text = "Zoom: 200%"

    End Sub


    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        Me.PrintPreviewControl1.Zoom = 1.0
        Me.ToolStripStatusLabel3.Text = "Zoom: 100%"

    End Sub


    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        Me.PrintPreviewControl1.Zoom = 0.5
        Me.ToolStripStatusLabel3.Text = "Zoom: 50%"

    End Sub


    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click
        Me.PrintPreviewControl1.Zoom = 0.25
        Me.ToolStripStatusLabel3.Text = "Zoom: 25%"

    End Sub


    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        ' Opens the help file named by HelpProvider1's HelpNamespace, with this form as the
        ' parent.
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace)

    End Sub


    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        ' Closing goes through FormClosing, which disposes the form.
        Me.Close()

    End Sub


    ''' <summary>
    ''' Draws the complete invoice on one page. Every field comes from lstView.SelectedItems(0), so
    ''' a selected item must exist before preview or print, otherwise the first SelectedItems(0)
    ''' access throws. Sub-items 0 to 16 are read by index, so the item needs at least 17 of them.
    ''' Coordinates are in the page's default hundredths of an inch, and the table spans 750 units
    ''' starting at (35, 35).
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim xRectStart As Single = 35
        Dim yRectStart As Single = 35
        Dim rect3 As RectangleF
        Dim x As Integer
        Dim nLineCount As Integer = 1
        Dim lstView As ListView
        Dim temp As String = ""
        Dim nLineSpaceText As Byte
        Dim sNota As String = ""
        Dim sFurnizor As String = ""

        ' The same invoice can come from the search form or the main form; GeneralProc.bCautaTip
        ' decides which list view supplies the selected row.
        If GeneralProc.bCautaTip Then
            lstView = frmPrfCauta.ListView1
        Else
            lstView = frmMain.ListView2
        End If

        ' All company and layout settings are read fresh from the private settings file on every
        ' page, so changes apply on the next preview refresh.
        Dim oSettings As New AppSettings(AppSettings.Config.PrivateFile)

        ' Fonts, brush, pen and StringFormat are created per page and disposed at the end of this
        ' handler.
        Dim newFontTextBold As New Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Point)
        Dim newFontTextBold8 As New Font("Arial", 8, FontStyle.Bold, GraphicsUnit.Point)
        Dim newFontTextReg As New Font("Arial", 7, FontStyle.Regular, GraphicsUnit.Point)
        Dim newFontTextReg6 As New Font("Arial", 6, FontStyle.Regular, GraphicsUnit.Point)


        ' Row height for the item table is 12 units per configured line, with 2 lines (24) as the
        ' default. A setting of 3 gives 36. nLineSpaceText is a Byte, so any setting above 21 (22
        ' × 12 = 264) overflows it and throws.
        If oSettings.GetSetting("nNrLiniiText") = "" Then
            nLineSpaceText = 24
        Else
            nLineSpaceText = Val(oSettings.GetSetting("nNrLiniiText")) * 12
        End If

        ' The page count is fixed at one; the status label and the navigation bound are set only
        ' on the first page of a run.
        If pageTotal = 0 Then
            pageTotal = 1
            'Determine paging and number of pages
            nNrOfPages = pageTotal
            Me.ToolStripStatusLabel2.Text = "Număr de pagini: " & pageTotal
        End If

        Dim cBrush As SolidBrush
        ' Colours are stored as ARGB integers in the settings; an empty value falls back to black
        ' for both the text brush and the line pen.
        If oSettings.GetSetting("CuloareTextFac") = "" Then
            cBrush = New SolidBrush(Color.Black)
        Else
            cBrush = New SolidBrush(Color.FromArgb(CInt(oSettings.GetSetting("CuloareTextFac"))))
        End If

        Dim cPen As Pen
        If oSettings.GetSetting("CuloareLiniiFac") = "" Then
            cPen = New Pen(Color.Black)
        Else
            cPen = New Pen(Color.FromArgb(CInt(oSettings.GetSetting("CuloareLiniiFac"))))
        End If

        '**** letter head ****
        Dim format1 As New StringFormat(StringFormatFlags.NoClip)
        ' With HotkeyPrefix.None an '&' in a company or product name is printed as-is instead of
        ' being taken as a mnemonic marker.
        format1.HotkeyPrefix = Drawing.Text.HotkeyPrefix.None

        ' An empty setting means False. Otherwise the text goes through CBool, so it must be a
        ' Boolean or numeric string or the conversion throws. Where both flags are True,
        ' bTipDoarLEI is tested first everywhere and wins.
        Dim bTipDoarLEI As Boolean
        If oSettings.GetSetting("bTipDoarLEI") = "" Then
            bTipDoarLEI = 0
        Else
            bTipDoarLEI = CBool(oSettings.GetSetting("bTipDoarLEI"))
        End If

        Dim bTipEchivLEI As Boolean
        If oSettings.GetSetting("bTipEchivLEI") = "" Then
            bTipEchivLEI = 0
        Else
            bTipEchivLEI = CBool(oSettings.GetSetting("bTipEchivLEI"))
        End If

        ' Outer header frame, 750 wide and 90 high, holding the supplier, title, number/date and
        ' buyer blocks.
        rect3 = New RectangleF(xRectStart, yRectStart, 750, 90)
        e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))

        format1.Alignment = StringAlignment.Near
        ' In demo mode the supplier name comes from the settings file with " DEMO" appended;
        ' otherwise it comes from the global sDenumireFirma.
        If bDemoVersion Then
            sFurnizor = "Furnizor: " & oSettings.GetSetting("Denumire") & " DEMO"
        Else
            sFurnizor = "Furnizor: " & sDenumireFirma
        End If
        sFurnizor = sFurnizor & vbCrLf & "Nr. Reg. Com.: " & oSettings.GetSetting("NrRegCom")
        sFurnizor = sFurnizor & vbCrLf & "C.I.F.: " & oSettings.GetSetting("CIF")
        sFurnizor = sFurnizor & vbCrLf & "Sediul: " & oSettings.GetSetting("Sediul")
        sFurnizor = sFurnizor & vbCrLf & "Judeţul: " & oSettings.GetSetting("Judetul")
        ' The first bank account is always listed, even when empty. The second and third are added
        ' only when their IBAN is set. A currency code, when present, goes in parentheses after
        ' "IBAN".
        If oSettings.GetSetting("Valuta1") <> "" Then
            sFurnizor = sFurnizor & vbCrLf & "IBAN (" & oSettings.GetSetting("Valuta1") & "): " & oSettings.GetSetting("IBAN1")
        Else
            sFurnizor = sFurnizor & vbCrLf & "IBAN: " & oSettings.GetSetting("IBAN1")
        End If
        sFurnizor = sFurnizor & vbCrLf & "Banca: " & oSettings.GetSetting("Banca1")
        If oSettings.GetSetting("IBAN2") <> "" Then
            If oSettings.GetSetting("Valuta2") <> "" Then
                sFurnizor = sFurnizor & vbCrLf & "IBAN (" & oSettings.GetSetting("Valuta2") & "): " & oSettings.GetSetting("IBAN2")
            Else
                sFurnizor = sFurnizor & vbCrLf & "IBAN: " & oSettings.GetSetting("IBAN2")
            End If
            sFurnizor = sFurnizor & vbCrLf & "Banca: " & oSettings.GetSetting("Banca2")
        End If
        If oSettings.GetSetting("IBAN3") <> "" Then
            If oSettings.GetSetting("Valuta3") <> "" Then
                sFurnizor = sFurnizor & vbCrLf & "IBAN (" & oSettings.GetSetting("Valuta3") & "): " & oSettings.GetSetting("IBAN3")
            Else
                sFurnizor = sFurnizor & vbCrLf & "IBAN: " & oSettings.GetSetting("IBAN3")
            End If
            sFurnizor = sFurnizor & vbCrLf & "Banca: " & oSettings.GetSetting("Banca3")
        End If
        sFurnizor = sFurnizor & vbCrLf & "Capital social: " & oSettings.GetSetting("CapitalSocial")
        If oSettings.GetSetting("PunctDeLucru") <> "" Then
            sFurnizor = sFurnizor & vbCrLf & "Punct de lucru: " & oSettings.GetSetting("PunctDeLucru")
        End If
        ' Free-form extra text closes the supplier block. Because the format uses NoClip, lines
        ' beyond the 90-unit height are not cut off.
        sFurnizor = sFurnizor & vbCrLf & oSettings.GetSetting("AlteInformatii")

        ' Supplier block occupies the left 285 units of the header.
        rect3 = New RectangleF(xRectStart, yRectStart, 285, 90)
        e.Graphics.DrawString(sFurnizor, newFontTextReg, cBrush, rect3, format1)

        ' Title is centred in a strip that starts about 290 units in; the demo title uses a
        ' slightly narrower rectangle.
        format1.Alignment = StringAlignment.Center
        If bDemoVersion Then
            rect3 = New RectangleF(xRectStart + 295, yRectStart + 10, 160, 20)
            e.Graphics.DrawString("PROFORMĂ DEMO", newFontTextBold, cBrush, rect3, format1)
        Else
            rect3 = New RectangleF(xRectStart + 290, yRectStart + 10, 170, 20)
            e.Graphics.DrawString("FACTURĂ PROFORMĂ", newFontTextBold, cBrush, rect3, format1)
        End If

        format1.Alignment = StringAlignment.Near

        ' Boxed area under the title for the proforma number (the item's Text) and its date
        ' (SubItems(1)).
        rect3 = New RectangleF(xRectStart + 295, yRectStart + 35, 160, 35)
        e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
        ' The item's own Text holds the proforma number and SubItems(1) the date.
        e.Graphics.DrawString("Număr: " & lstView.SelectedItems(0).Text & vbCrLf & "Data (ziua, luna, anul): " & lstView.SelectedItems(0).SubItems(1).Text, newFontTextReg, cBrush, rect3, format1)

        format1.Alignment = StringAlignment.Near

        ' Buyer block in the right 285 units, built from sub-items 3 to 9: name, registration
        ' number, fiscal code, address, county, IBAN and bank.
        rect3 = New RectangleF(xRectStart + 465, yRectStart, 285, 80)
        If bDemoVersion Then
            e.Graphics.DrawString("Cumpărător: " & lstView.SelectedItems(0).SubItems(3).Text & " DEMO" & vbCrLf & "Nr. Reg. Com.: " & lstView.SelectedItems(0).SubItems(4).Text & vbCrLf & "C.I.F./C.N.P.: " & lstView.SelectedItems(0).SubItems(5).Text & vbCrLf & "Sediul: " & lstView.SelectedItems(0).SubItems(6).Text & vbCrLf & "Judeţul: " & lstView.SelectedItems(0).SubItems(7).Text & vbCrLf & "IBAN: " & lstView.SelectedItems(0).SubItems(8).Text & vbCrLf & "Banca: " & lstView.SelectedItems(0).SubItems(9).Text, newFontTextReg, cBrush, rect3, format1)
        Else
            e.Graphics.DrawString("Cumpărător: " & lstView.SelectedItems(0).SubItems(3).Text & vbCrLf & "Nr. Reg. Com.: " & lstView.SelectedItems(0).SubItems(4).Text & vbCrLf & "C.I.F./C.N.P.: " & lstView.SelectedItems(0).SubItems(5).Text & vbCrLf & "Sediul: " & lstView.SelectedItems(0).SubItems(6).Text & vbCrLf & "Judeţul: " & lstView.SelectedItems(0).SubItems(7).Text & vbCrLf & "IBAN: " & lstView.SelectedItems(0).SubItems(8).Text & vbCrLf & "Banca: " & lstView.SelectedItems(0).SubItems(9).Text, newFontTextReg, cBrush, rect3, format1)
        End If

        ' Right-aligned currency line under the buyer block. Only LEI is printed when bTipDoarLEI
        ' is set. A rate (SubItems(15)) other than 1 with bTipEchivLEI also prints the conversion,
        ' e.g. rate 4.9 gives "(1 X = 4.9 LEI)" with X from SubItems(14).
        format1.Alignment = StringAlignment.Far
        rect3 = New RectangleF(xRectStart + 465, yRectStart + 78, 283, 9)
        If bTipDoarLEI Then
            e.Graphics.DrawString("Monedă: LEI", newFontTextReg, cBrush, rect3, format1)
        Else
            If CDbl(lstView.SelectedItems(0).SubItems(15).Text) <> 1 Then
                If bTipEchivLEI Then
                    e.Graphics.DrawString("Monedă: " & lstView.SelectedItems(0).SubItems(14).Text & " (1 " & lstView.SelectedItems(0).SubItems(14).Text & " = " & lstView.SelectedItems(0).SubItems(15).Text & " LEI)", newFontTextReg, cBrush, rect3, format1)
                Else
                    e.Graphics.DrawString("Monedă: " & lstView.SelectedItems(0).SubItems(14).Text, newFontTextReg, cBrush, rect3, format1)
                End If
            Else
                e.Graphics.DrawString("Monedă: " & lstView.SelectedItems(0).SubItems(14).Text, newFontTextReg, cBrush, rect3, format1)
            End If
        End If

        Dim NrCrt, i, yH As Integer
        Dim SubTotalFaraTVA, SubTVA, SubTotalCuTVA As Double

        ' STAMPA FUNDAL
        If oSettings.GetSetting("Fundal") = "DA" Then
            ' The background image is read from fundal.tmp in the directory of the running
            ' assembly, and only when the "Fundal" setting is exactly "DA".
            Dim tmpFile As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location) & "/" & "fundal" & ".tmp"
            If File.Exists(tmpFile) Then
                ' The previous bitmap is disposed before a new one is loaded, because this handler
                ' runs again on every preview refresh and print.
                If Me.PBFundal.Image IsNot Nothing Then Me.PBFundal.Image.Dispose()
                Me.PBFundal.Image = New System.Drawing.Bitmap(tmpFile)
                ' Drawn before the table grid and text, so those are painted on top of the image.
                rect3 = New RectangleF(xRectStart + 158, yRectStart + 90, 435, 130)
                e.Graphics.DrawImage(Me.PBFundal.Image, rect3)
            End If
        End If

        ' The note combines the due date (SubItems(2)) and free text (SubItems(12)). When it is
        ' non-empty, a 25-unit strip is reserved above the footer and the item area shrinks to
        ' match.
        If lstView.SelectedItems(0).SubItems(2).Text <> "" Then
            sNota = "Data scadentă: " & lstView.SelectedItems(0).SubItems(2).Text & vbCrLf
        End If
        If lstView.SelectedItems(0).SubItems(12).Text <> "" Then
            sNota = sNota & lstView.SelectedItems(0).SubItems(12).Text
        End If

        SubTotalFaraTVA = 0
        SubTVA = 0
        SubTotalCuTVA = 0

        format1.Alignment = StringAlignment.Center
        ' SubItems(11) holds the item lines. The text "Neplătitor T.V.A." anywhere in it, matched
        ' case-insensitively, selects the six-column layout without VAT; otherwise the
        ' eight-column VAT layout below is drawn.
        If InStr(1, lstView.SelectedItems(0).SubItems(11).Text, "Neplătitor T.V.A.", CompareMethod.Text) = 0 Then
            'continut
            yH = 220
            ' Header cells of the VAT layout. Widths 40, 142, 40, 80, 112, 112, 112, 112 add up to
            ' the full 750 so the grid lines meet the outer frame.
            rect3 = New RectangleF(xRectStart, yRectStart + 90, 40, 25)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            e.Graphics.DrawString("Nr. crt.", newFontTextReg, cBrush, rect3, format1)

            rect3 = New RectangleF(xRectStart + 40, yRectStart + 90, 142, 25)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            e.Graphics.DrawString("Denumirea produselor" & vbCrLf & "sau a serviciilor", newFontTextReg, cBrush, rect3, format1)

            rect3 = New RectangleF(xRectStart + 182, yRectStart + 90, 40, 25)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            e.Graphics.DrawString("U.M.", newFontTextReg, cBrush, rect3, format1)

            rect3 = New RectangleF(xRectStart + 222, yRectStart + 90, 80, 25)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            e.Graphics.DrawString("Cantitatea", newFontTextReg, cBrush, rect3, format1)

            rect3 = New RectangleF(xRectStart + 302, yRectStart + 90, 112, 25)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            e.Graphics.DrawString("Preţ unitar" & vbCrLf & "(fără T.V.A.)", newFontTextReg, cBrush, rect3, format1)

            rect3 = New RectangleF(xRectStart + 414, yRectStart + 90, 112, 25)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            e.Graphics.DrawString("Cota T.V.A.", newFontTextReg, cBrush, rect3, format1)

            rect3 = New RectangleF(xRectStart + 526, yRectStart + 90, 112, 25)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            e.Graphics.DrawString("Valoarea", newFontTextReg, cBrush, rect3, format1)

            rect3 = New RectangleF(xRectStart + 638, yRectStart + 90, 112, 25)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            e.Graphics.DrawString("Valoarea T.V.A.", newFontTextReg, cBrush, rect3, format1)

            ' Column-number row, 10 units high. "6 (3x4)" states that the value column is quantity
            ' times unit price.
            rect3 = New RectangleF(xRectStart, yRectStart + 115, 40, 10)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            e.Graphics.DrawString("0", newFontTextReg6, cBrush, rect3, format1)

            rect3 = New RectangleF(xRectStart + 40, yRectStart + 115, 142, 10)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            e.Graphics.DrawString("1", newFontTextReg6, cBrush, rect3, format1)

            rect3 = New RectangleF(xRectStart + 182, yRectStart + 115, 40, 10)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            e.Graphics.DrawString("2", newFontTextReg6, cBrush, rect3, format1)

            rect3 = New RectangleF(xRectStart + 222, yRectStart + 115, 80, 10)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            e.Graphics.DrawString("3", newFontTextReg6, cBrush, rect3, format1)

            rect3 = New RectangleF(xRectStart + 302, yRectStart + 115, 112, 10)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            e.Graphics.DrawString("4", newFontTextReg6, cBrush, rect3, format1)

            rect3 = New RectangleF(xRectStart + 414, yRectStart + 115, 112, 10)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            e.Graphics.DrawString("5", newFontTextReg6, cBrush, rect3, format1)

            rect3 = New RectangleF(xRectStart + 526, yRectStart + 115, 112, 10)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            e.Graphics.DrawString("6 (3x4)", newFontTextReg6, cBrush, rect3, format1)

            rect3 = New RectangleF(xRectStart + 638, yRectStart + 115, 112, 10)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            e.Graphics.DrawString("7", newFontTextReg6, cBrush, rect3, format1)

            ' Item area height: 70 with a note (125 + 70 ends at 195 + 35 = 230, the note's top)
            ' or 95 without (ending at the footer top, 255). The height does not depend on the
            ' number of rows.
            Dim yHex As Integer
            If sNota <> "" Then
                yHex = 70
            Else
                yHex = 95
            End If
            ' Empty column boxes of the item area; row text is drawn inside them afterwards.
            rect3 = New RectangleF(xRectStart, yRectStart + 125, 40, yHex)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            rect3 = New RectangleF(xRectStart + 40, yRectStart + 125, 142, yHex)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            rect3 = New RectangleF(xRectStart + 182, yRectStart + 125, 40, yHex)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            rect3 = New RectangleF(xRectStart + 222, yRectStart + 125, 80, yHex)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            rect3 = New RectangleF(xRectStart + 302, yRectStart + 125, 112, yHex)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            rect3 = New RectangleF(xRectStart + 414, yRectStart + 125, 112, yHex)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            rect3 = New RectangleF(xRectStart + 526, yRectStart + 125, 112, yHex)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            rect3 = New RectangleF(xRectStart + 638, yRectStart + 125, 112, yHex)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))

            ' Item data is a flat "|"-separated list with seven fields per row: name, unit,
            ' quantity, unit price, value, VAT rate, VAT value.
            Dim texty() As String
            texty = Split(lstView.SelectedItems(0).SubItems(11).Text, "|")
            x = 0
            i = 0

            Dim textu() As String

            ' Counts the "|" characters; each row's seven fields are each followed by a pipe, so
            ' one row contributes seven.
            Dim lenNew As Integer = Len(lstView.SelectedItems(0).SubItems(11).Text)
            Dim con As Integer = 1
            Do While con <= lenNew
                If Mid(lstView.SelectedItems(0).SubItems(11).Text, con, 1) = "|" Then
                    x = x + 1
                End If
                con = con + 1
            Loop

            ' Converts the pipe count to a row count. x is an Integer, so the Double result is
            ' rounded: 14 pipes give 2 rows and 7 give 1.
            x = x / 7

            ' For each row, i walks through texty from that row's first field and leaves the loop
            ' pointing at the next row's first field (seven fields further on).
            For NrCrt = 1 To x
                ' A fresh StringFormat is created for each cell group so the alignment can switch
                ' between centred number, left-aligned name and centred remaining columns.
                format1.Dispose()
                format1 = New StringFormat(StringFormatFlags.NoClip)
                format1.Alignment = StringAlignment.Center
                ' Row top = 160 + (NrCrt - 1) × nLineSpaceText; with the default 24 the second row
                ' starts at 184.
                rect3 = New RectangleF(xRectStart, yRectStart + 125 + ((NrCrt - 1) * nLineSpaceText), 40, nLineSpaceText)
                e.Graphics.DrawString(NrCrt, newFontTextReg, cBrush, rect3, format1)

                format1.Dispose()
                format1 = New StringFormat(StringFormatFlags.NoClip)
                format1.Alignment = StringAlignment.Near
                rect3 = New RectangleF(xRectStart + 40, yRectStart + 125 + ((NrCrt - 1) * nLineSpaceText), 142, nLineSpaceText)
                ' Field 0 of the row: product or service name, left-aligned.
                e.Graphics.DrawString(texty(i), newFontTextReg, cBrush, rect3, format1)

                i = i + 1

                format1.Dispose()
                format1 = New StringFormat(StringFormatFlags.NoClip)
                format1.Alignment = StringAlignment.Center
                rect3 = New RectangleF(xRectStart + 182, yRectStart + 125 + ((NrCrt - 1) * nLineSpaceText), 40, nLineSpaceText)
                e.Graphics.DrawString(texty(i), newFontTextReg, cBrush, rect3, format1)

                i = i + 1

                rect3 = New RectangleF(xRectStart + 222, yRectStart + 125 + ((NrCrt - 1) * nLineSpaceText), 80, nLineSpaceText)
                e.Graphics.DrawString(texty(i), newFontTextReg, cBrush, rect3, format1)

                i = i + 1

                rect3 = New RectangleF(xRectStart + 302, yRectStart + 125 + ((NrCrt - 1) * nLineSpaceText), 112, nLineSpaceText)
                ' Amounts are stored in the invoice currency. If the rate in SubItems(15) is not
                ' 1, they are either converted to LEI (rate 4.9 turns 10 into 49), shown with the
                ' LEI equivalent in brackets on a second line, or shown unconverted, depending on
                ' the two flags.
                If CDbl(lstView.SelectedItems(0).SubItems(15).Text) <> 1 Then
                    If bTipDoarLEI Then
                        e.Graphics.DrawString((CDbl(texty(i)) * CDbl(lstView.SelectedItems(0).SubItems(15).Text)).ToString(sZecimale), newFontTextReg, cBrush, rect3, format1)
                    Else
                        If bTipEchivLEI Then
                            e.Graphics.DrawString((CDbl(texty(i))).ToString(sZecimale) & " " & lstView.SelectedItems(0).SubItems(14).Text & vbCrLf & "[" & (CDbl(texty(i)) * CDbl(lstView.SelectedItems(0).SubItems(15).Text)).ToString(sZecimale) & " LEI]", newFontTextReg, cBrush, rect3, format1)
                        Else
                            e.Graphics.DrawString((CDbl(texty(i))).ToString(sZecimale), newFontTextReg, cBrush, rect3, format1)
                        End If
                    End If
                Else
                    e.Graphics.DrawString((CDbl(texty(i))).ToString(sZecimale), newFontTextReg, cBrush, rect3, format1)
                End If

                ' Jumps from the unit price (field 3) to the VAT rate (field 5) so the rate column
                ' is filled before the value.
                i = i + 2

                rect3 = New RectangleF(xRectStart + 414, yRectStart + 125 + ((NrCrt - 1) * nLineSpaceText), 112, nLineSpaceText)
                e.Graphics.DrawString(texty(i), newFontTextReg, cBrush, rect3, format1)

                ' Steps back to field 4, the line value.
                i = i - 1

                rect3 = New RectangleF(xRectStart + 526, yRectStart + 125 + ((NrCrt - 1) * nLineSpaceText), 112, nLineSpaceText)
                If CDbl(lstView.SelectedItems(0).SubItems(15).Text) <> 1 Then
                    If bTipDoarLEI Then
                        e.Graphics.DrawString((CDbl(texty(i)) * CDbl(lstView.SelectedItems(0).SubItems(15).Text)).ToString(sZecimale), newFontTextReg, cBrush, rect3, format1)
                    Else
                        If bTipEchivLEI Then
                            e.Graphics.DrawString((CDbl(texty(i))).ToString(sZecimale) & " " & lstView.SelectedItems(0).SubItems(14).Text & vbCrLf & "[" & (CDbl(texty(i)) * CDbl(lstView.SelectedItems(0).SubItems(15).Text)).ToString(sZecimale) & " LEI]", newFontTextReg, cBrush, rect3, format1)
                        Else
                            e.Graphics.DrawString((CDbl(texty(i))).ToString(sZecimale), newFontTextReg, cBrush, rect3, format1)
                        End If
                    End If
                Else
                    e.Graphics.DrawString((CDbl(texty(i))).ToString(sZecimale), newFontTextReg, cBrush, rect3, format1)
                End If

                ' Totals add the stored values before any LEI conversion; conversion is applied
                ' only when they are printed.
                SubTotalFaraTVA = SubTotalFaraTVA + CDbl(texty(i))

                ' Moves from field 4 to field 6, the VAT amount.
                i = i + 2

                rect3 = New RectangleF(xRectStart + 638, yRectStart + 125 + ((NrCrt - 1) * nLineSpaceText), 112, nLineSpaceText)
                If CDbl(lstView.SelectedItems(0).SubItems(15).Text) <> 1 Then
                    If bTipDoarLEI Then
                        e.Graphics.DrawString((CDbl(texty(i)) * CDbl(lstView.SelectedItems(0).SubItems(15).Text)).ToString(sZecimale), newFontTextReg, cBrush, rect3, format1)
                    Else
                        If bTipEchivLEI Then
                            e.Graphics.DrawString((CDbl(texty(i))).ToString(sZecimale) & " " & lstView.SelectedItems(0).SubItems(14).Text & vbCrLf & "[" & (CDbl(texty(i)) * CDbl(lstView.SelectedItems(0).SubItems(15).Text)).ToString(sZecimale) & " LEI]", newFontTextReg, cBrush, rect3, format1)
                        Else
                            e.Graphics.DrawString((CDbl(texty(i))).ToString(sZecimale), newFontTextReg, cBrush, rect3, format1)
                        End If
                    End If
                Else
                    e.Graphics.DrawString((CDbl(texty(i))).ToString(sZecimale), newFontTextReg, cBrush, rect3, format1)
                End If

                ' VAT total accumulates unconverted amounts, like the value total.
                SubTVA = SubTVA + CDbl(texty(i))

                ' Advances to field 7, the next row's name, keeping the seven-field stride.
                i = i + 1

                'fine print line
                If oSettings.GetSetting("bLinieDesp") <> "" Then
                    If CBool(oSettings.GetSetting("bLinieDesp")) Then
                        e.Graphics.DrawLine(cPen, xRectStart, yRectStart + 125 + ((NrCrt - 1) * nLineSpaceText), xRectStart + 750, yRectStart + 125 + ((NrCrt - 1) * nLineSpaceText))
                    End If
                End If
            Next

            ' Grand total is value plus VAT; with values 20 and 30 and VAT 3.8 and 5.7 it is 50 +
            ' 9.5 = 59.5.
            SubTotalCuTVA = SubTotalFaraTVA + SubTVA

            format1.Alignment = StringAlignment.Near

            ' The note strip sits directly above the footer at yH - 25.
            If sNota <> "" Then
                rect3 = New RectangleF(xRectStart, yRectStart + yH - 25, 750, 25)
                e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
                e.Graphics.DrawString(sNota, newFontTextReg, cBrush, rect3, format1)
            End If

            ' Supplier signature box in the leftmost 140 units of the footer.
            rect3 = New RectangleF(xRectStart, yRectStart + yH, 140, 100)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            e.Graphics.DrawString("Semnătura şi ştampila furnizorului", newFontTextReg, cBrush, rect3, format1)

            ' SubItems(16) holds five "|"-separated fields for the preparer. Four pipes alone mean
            ' all five are empty, so the block is skipped; otherwise each of the five is printed
            ' in the lower part of the signature box.
            If lstView.SelectedItems(0).SubItems(16).Text <> "||||" Then
                rect3 = New RectangleF(xRectStart, yRectStart + yH + 60, 100, 40)
                Dim datePrep() As String
                datePrep = Split(lstView.SelectedItems(0).SubItems(16).Text, "|")
                e.Graphics.DrawString("Întocmit de:" & vbCrLf & datePrep(0) & vbCrLf & datePrep(1) & " seria " & datePrep(2) & " nr. " & datePrep(3) & " CNP: " & datePrep(4), newFontTextReg6, cBrush, rect3, format1)
            End If

            rect3 = New RectangleF(xRectStart + 140, yRectStart + yH, 274, 100)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            ' Shipping details come from eight "|"-separated fields in SubItems(10), printed in
            ' order: delegate name, ID series, ID number, issuer, transport, vehicle number, date,
            ' time. Fewer than eight fields makes textu(n) throw.
            textu = Split(lstView.SelectedItems(0).SubItems(10).Text, "|")
            e.Graphics.DrawString("Date privind expediţia" & vbCrLf & "Numele delegatului " & textu(0) & vbCrLf & "B.I./C.I. seria " & textu(1) & " nr. " & textu(2) & vbCrLf & "eliberat(ă) de " & textu(3) & vbCrLf & "Mijlocul de transport " & textu(4) & " nr. " & textu(5) & vbCrLf & "Expedierea s-a făcut în prezenţa noastră la" & vbCrLf & "data de " & textu(6) & " ora " & textu(7), newFontTextReg, cBrush, rect3, format1)

            ' "Total" label and receipt signature share the column under the unit-price and
            ' VAT-rate headers, stacked in two 50-unit halves.
            rect3 = New RectangleF(xRectStart + 414, yRectStart + yH, 112, 50)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            e.Graphics.DrawString("Total", newFontTextReg, cBrush, rect3, format1)
            rect3 = New RectangleF(xRectStart + 414, yRectStart + yH + 50, 112, 50)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            e.Graphics.DrawString("Semnătura de primire", newFontTextReg, cBrush, rect3, format1)

            format1.Alignment = StringAlignment.Center

            ' Value total under column 6 and VAT total under column 7, converted or annotated the
            ' same way as the row amounts.
            rect3 = New RectangleF(xRectStart + 526, yRectStart + yH, 112, 50)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            If CDbl(lstView.SelectedItems(0).SubItems(15).Text) <> 1 Then
                If bTipDoarLEI Then
                    e.Graphics.DrawString((SubTotalFaraTVA * CDbl(lstView.SelectedItems(0).SubItems(15).Text)).ToString(sZecimale), newFontTextReg, cBrush, rect3, format1)
                Else
                    If bTipEchivLEI Then
                        e.Graphics.DrawString((SubTotalFaraTVA).ToString(sZecimale) & " " & lstView.SelectedItems(0).SubItems(14).Text & vbCrLf & "[" & (SubTotalFaraTVA * CDbl(lstView.SelectedItems(0).SubItems(15).Text)).ToString(sZecimale) & " LEI]", newFontTextReg, cBrush, rect3, format1)
                    Else
                        e.Graphics.DrawString((SubTotalFaraTVA).ToString(sZecimale), newFontTextReg, cBrush, rect3, format1)
                    End If
                End If
            Else
                e.Graphics.DrawString((SubTotalFaraTVA).ToString(sZecimale), newFontTextReg, cBrush, rect3, format1)
            End If
            rect3 = New RectangleF(xRectStart + 638, yRectStart + yH, 112, 50)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            If CDbl(lstView.SelectedItems(0).SubItems(15).Text) <> 1 Then
                If bTipDoarLEI Then
                    e.Graphics.DrawString((SubTVA * CDbl(lstView.SelectedItems(0).SubItems(15).Text)).ToString(sZecimale), newFontTextReg, cBrush, rect3, format1)
                Else
                    If bTipEchivLEI Then
                        e.Graphics.DrawString((SubTVA).ToString(sZecimale) & " " & lstView.SelectedItems(0).SubItems(14).Text & vbCrLf & "[" & (SubTVA * CDbl(lstView.SelectedItems(0).SubItems(15).Text)).ToString(sZecimale) & " LEI]", newFontTextReg, cBrush, rect3, format1)
                    Else
                        e.Graphics.DrawString((SubTVA).ToString(sZecimale), newFontTextReg, cBrush, rect3, format1)
                    End If
                End If
            Else
                e.Graphics.DrawString((SubTVA).ToString(sZecimale), newFontTextReg, cBrush, rect3, format1)
            End If

            ' Box for the amount to pay, spanning columns 6 and 7 (224 units).
            rect3 = New RectangleF(xRectStart + 526, yRectStart + yH + 50, 224, 50)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            e.Graphics.DrawString("Total de plată (col. 6 + col. 7)", newFontTextReg, cBrush, rect3, format1)

            ' The amount to pay always uses the fixed "#,##0.00" format instead of sZecimale, so
            ' 59.5 prints as 59.50 with thousands separators.
            rect3 = New RectangleF(xRectStart + 526, yRectStart + yH + 68, 224, 30)
            If CDbl(lstView.SelectedItems(0).SubItems(15).Text) <> 1 Then
                If bTipDoarLEI Then
                    e.Graphics.DrawString((SubTotalCuTVA * CDbl(lstView.SelectedItems(0).SubItems(15).Text)).ToString("#,##0.00"), newFontTextBold8, cBrush, rect3, format1)
                Else
                    If bTipEchivLEI Then
                        e.Graphics.DrawString((SubTotalCuTVA).ToString("#,##0.00") & " " & lstView.SelectedItems(0).SubItems(14).Text & vbCrLf & "[" & (SubTotalCuTVA * CDbl(lstView.SelectedItems(0).SubItems(15).Text)).ToString("#,##0.00") & " LEI]", newFontTextBold8, cBrush, rect3, format1)
                    Else
                        e.Graphics.DrawString((SubTotalCuTVA).ToString("#,##0.00"), newFontTextBold8, cBrush, rect3, format1)
                    End If
                End If
            Else
                e.Graphics.DrawString((SubTotalCuTVA).ToString("#,##0.00"), newFontTextBold8, cBrush, rect3, format1)
            End If
            '**************************

            format1.Alignment = StringAlignment.Near
        Else

            'continut
            yH = 220
            ' Header cells of the layout without VAT. The name column widens to 362 and quantity
            ' to 84 so the six widths still add up to 750.
            rect3 = New RectangleF(xRectStart, yRectStart + 90, 40, 25)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            e.Graphics.DrawString("Nr. crt.", newFontTextReg, cBrush, rect3, format1)

            rect3 = New RectangleF(xRectStart + 40, yRectStart + 90, 362, 25)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            e.Graphics.DrawString("Denumirea produselor" & vbCrLf & "sau a serviciilor", newFontTextReg, cBrush, rect3, format1)

            rect3 = New RectangleF(xRectStart + 402, yRectStart + 90, 40, 25)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            e.Graphics.DrawString("U.M.", newFontTextReg, cBrush, rect3, format1)

            rect3 = New RectangleF(xRectStart + 442, yRectStart + 90, 84, 25)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            e.Graphics.DrawString("Cantitatea", newFontTextReg, cBrush, rect3, format1)

            rect3 = New RectangleF(xRectStart + 526, yRectStart + 90, 112, 25)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            e.Graphics.DrawString("Preţ unitar", newFontTextReg, cBrush, rect3, format1)

            rect3 = New RectangleF(xRectStart + 638, yRectStart + 90, 112, 25)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            e.Graphics.DrawString("Valoarea", newFontTextReg, cBrush, rect3, format1)

            ' Column-number row; column 5 is the value, quantity times unit price.
            rect3 = New RectangleF(xRectStart, yRectStart + 115, 40, 10)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            e.Graphics.DrawString("0", newFontTextReg6, cBrush, rect3, format1)

            rect3 = New RectangleF(xRectStart + 40, yRectStart + 115, 362, 10)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            e.Graphics.DrawString("1", newFontTextReg6, cBrush, rect3, format1)

            rect3 = New RectangleF(xRectStart + 402, yRectStart + 115, 40, 10)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            e.Graphics.DrawString("2", newFontTextReg6, cBrush, rect3, format1)

            rect3 = New RectangleF(xRectStart + 442, yRectStart + 115, 84, 10)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            e.Graphics.DrawString("3", newFontTextReg6, cBrush, rect3, format1)

            rect3 = New RectangleF(xRectStart + 526, yRectStart + 115, 112, 10)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            e.Graphics.DrawString("4", newFontTextReg6, cBrush, rect3, format1)

            rect3 = New RectangleF(xRectStart + 638, yRectStart + 115, 112, 10)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            e.Graphics.DrawString("5 (3x4)", newFontTextReg6, cBrush, rect3, format1)

            ' Same item-area heights as in the VAT layout, so the note strip and footer positions
            ' do not change between layouts.
            Dim yHex As Integer
            If sNota <> "" Then
                yHex = 70
            Else
                yHex = 95
            End If
            rect3 = New RectangleF(xRectStart, yRectStart + 125, 40, yHex)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            rect3 = New RectangleF(xRectStart + 40, yRectStart + 125, 362, yHex)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            rect3 = New RectangleF(xRectStart + 402, yRectStart + 125, 40, yHex)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            rect3 = New RectangleF(xRectStart + 442, yRectStart + 125, 84, yHex)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            rect3 = New RectangleF(xRectStart + 526, yRectStart + 125, 112, yHex)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            rect3 = New RectangleF(xRectStart + 638, yRectStart + 125, 112, yHex)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))

            ' The same seven-field row layout is parsed here; only the VAT rate and VAT value are
            ' left unprinted.
            Dim texty() As String
            texty = Split(lstView.SelectedItems(0).SubItems(11).Text, "|")
            x = 0
            i = 0

            Dim textu() As String

            Dim lenNew As Integer = Len(lstView.SelectedItems(0).SubItems(11).Text)
            Dim con As Integer = 1
            Do While con <= lenNew
                If Mid(lstView.SelectedItems(0).SubItems(11).Text, con, 1) = "|" Then
                    x = x + 1
                End If
                con = con + 1
            Loop

            ' Row count from pipe count, rounded to an Integer as in the VAT layout.
            x = x / 7

            ' Same row stride as the VAT layout: fields 0 to 4 are printed, and i then skips
            ' fields 5 and 6.
            For NrCrt = 1 To x
                format1.Dispose()
                format1 = New StringFormat(StringFormatFlags.NoClip)
                format1.Alignment = StringAlignment.Center
                rect3 = New RectangleF(xRectStart, yRectStart + 125 + ((NrCrt - 1) * nLineSpaceText), 40, nLineSpaceText)
                e.Graphics.DrawString(NrCrt, newFontTextReg, cBrush, rect3, format1)

                format1.Dispose()
                format1 = New StringFormat(StringFormatFlags.NoClip)
                format1.Alignment = StringAlignment.Near
                rect3 = New RectangleF(xRectStart + 40, yRectStart + 125 + ((NrCrt - 1) * nLineSpaceText), 362, nLineSpaceText)
                ' Name column is 362 wide here, so longer names fit on fewer lines.
                e.Graphics.DrawString(texty(i), newFontTextReg, cBrush, rect3, format1)

                i = i + 1

                format1.Dispose()
                format1 = New StringFormat(StringFormatFlags.NoClip)
                format1.Alignment = StringAlignment.Center
                rect3 = New RectangleF(xRectStart + 402, yRectStart + 125 + ((NrCrt - 1) * nLineSpaceText), 40, nLineSpaceText)
                e.Graphics.DrawString(texty(i), newFontTextReg, cBrush, rect3, format1)

                i = i + 1

                rect3 = New RectangleF(xRectStart + 442, yRectStart + 125 + ((NrCrt - 1) * nLineSpaceText), 84, nLineSpaceText)
                e.Graphics.DrawString(texty(i), newFontTextReg, cBrush, rect3, format1)

                i = i + 1

                ' Unit price (field 3), converted or annotated according to the rate and the two
                ' flags.
                rect3 = New RectangleF(xRectStart + 526, yRectStart + 125 + ((NrCrt - 1) * nLineSpaceText), 112, nLineSpaceText)
                If CDbl(lstView.SelectedItems(0).SubItems(15).Text) <> 1 Then
                    If bTipDoarLEI Then
                        e.Graphics.DrawString((CDbl(texty(i)) * CDbl(lstView.SelectedItems(0).SubItems(15).Text)).ToString(sZecimale), newFontTextReg, cBrush, rect3, format1)
                    Else
                        If bTipEchivLEI Then
                            e.Graphics.DrawString((CDbl(texty(i))).ToString(sZecimale) & " " & lstView.SelectedItems(0).SubItems(14).Text & vbCrLf & "[" & (CDbl(texty(i)) * CDbl(lstView.SelectedItems(0).SubItems(15).Text)).ToString(sZecimale) & " LEI]", newFontTextReg, cBrush, rect3, format1)
                        Else
                            e.Graphics.DrawString((CDbl(texty(i))).ToString(sZecimale), newFontTextReg, cBrush, rect3, format1)
                        End If
                    End If
                Else
                    e.Graphics.DrawString((CDbl(texty(i))).ToString(sZecimale), newFontTextReg, cBrush, rect3, format1)
                End If

                i = i + 1

                ' Line value (field 4), added to the total below in unconverted form.
                rect3 = New RectangleF(xRectStart + 638, yRectStart + 125 + ((NrCrt - 1) * nLineSpaceText), 112, nLineSpaceText)
                If CDbl(lstView.SelectedItems(0).SubItems(15).Text) <> 1 Then
                    If bTipDoarLEI Then
                        e.Graphics.DrawString((CDbl(texty(i)) * CDbl(lstView.SelectedItems(0).SubItems(15).Text)).ToString(sZecimale), newFontTextReg, cBrush, rect3, format1)
                    Else
                        If bTipEchivLEI Then
                            e.Graphics.DrawString((CDbl(texty(i))).ToString(sZecimale) & " " & lstView.SelectedItems(0).SubItems(14).Text & vbCrLf & "[" & (CDbl(texty(i)) * CDbl(lstView.SelectedItems(0).SubItems(15).Text)).ToString(sZecimale) & " LEI]", newFontTextReg, cBrush, rect3, format1)
                        Else
                            e.Graphics.DrawString((CDbl(texty(i))).ToString(sZecimale), newFontTextReg, cBrush, rect3, format1)
                        End If
                    End If
                Else
                    e.Graphics.DrawString((CDbl(texty(i))).ToString(sZecimale), newFontTextReg, cBrush, rect3, format1)
                End If

                SubTotalFaraTVA = SubTotalFaraTVA + CDbl(texty(i))

                i = i + 1

                ' SubTVA stays 0 in this layout, so the amount to pay equals the value total.
                SubTVA = SubTVA + 0

                ' Skips the VAT rate and VAT value (fields 5 and 6) to reach the next row's name.
                i = i + 2

                'fine print line
                If oSettings.GetSetting("bLinieDesp") <> "" Then
                    If CBool(oSettings.GetSetting("bLinieDesp")) Then
                        e.Graphics.DrawLine(cPen, xRectStart, yRectStart + 125 + ((NrCrt - 1) * nLineSpaceText), xRectStart + 750, yRectStart + 125 + ((NrCrt - 1) * nLineSpaceText))
                    End If
                End If
            Next

            ' Grand total equals the value sum here, since no VAT is added.
            SubTotalCuTVA = SubTotalFaraTVA + SubTVA

            format1.Alignment = StringAlignment.Near

            If sNota <> "" Then
                rect3 = New RectangleF(xRectStart, yRectStart + yH - 25, 750, 25)
                e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
                e.Graphics.DrawString(sNota, newFontTextReg, cBrush, rect3, format1)
            End If

            rect3 = New RectangleF(xRectStart, yRectStart + yH, 140, 100)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            e.Graphics.DrawString("Semnătura şi ştampila furnizorului", newFontTextReg, cBrush, rect3, format1)

            If lstView.SelectedItems(0).SubItems(16).Text <> "||||" Then
                rect3 = New RectangleF(xRectStart, yRectStart + yH + 60, 100, 40)
                Dim datePrep() As String
                datePrep = Split(lstView.SelectedItems(0).SubItems(16).Text, "|")
                e.Graphics.DrawString("Întocmit de:" & vbCrLf & datePrep(0) & vbCrLf & datePrep(1) & " seria " & datePrep(2) & " nr. " & datePrep(3) & " CNP: " & datePrep(4), newFontTextReg6, cBrush, rect3, format1)
            End If

            rect3 = New RectangleF(xRectStart + 140, yRectStart + yH, 274, 100)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            textu = Split(lstView.SelectedItems(0).SubItems(10).Text, "|")
            e.Graphics.DrawString("Date privind expediţia" & vbCrLf & "Numele delegatului " & textu(0) & vbCrLf & "B.I./C.I. seria " & textu(1) & " nr. " & textu(2) & vbCrLf & "eliberat(ă) de " & textu(3) & vbCrLf & "Mijlocul de transport " & textu(4) & " nr. " & textu(5) & vbCrLf & "Expedierea s-a făcut în prezenţa noastră la" & vbCrLf & "data de " & textu(6) & " ora " & textu(7), newFontTextReg, cBrush, rect3, format1)

            ' Without the VAT columns, the receipt signature box widens to 224 units and takes the
            ' full 100-unit footer height.
            rect3 = New RectangleF(xRectStart + 414, yRectStart + yH, 224, 100)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            e.Graphics.DrawString("Semnătura de primire", newFontTextReg, cBrush, rect3, format1)

            format1.Alignment = StringAlignment.Center

            ' "Total de plată" label at the top of the last column, with the bold total drawn 20
            ' units lower in the same box.
            rect3 = New RectangleF(xRectStart + 638, yRectStart + yH, 112, 100)
            e.Graphics.DrawRectangle(cPen, Rectangle.Truncate(rect3))
            e.Graphics.DrawString("Total de plată", newFontTextReg, cBrush, rect3, format1)
            rect3 = New RectangleF(xRectStart + 638, yRectStart + yH + 20, 112, 48)
            If CDbl(lstView.SelectedItems(0).SubItems(15).Text) <> 1 Then
                If bTipDoarLEI Then
                    e.Graphics.DrawString((SubTotalCuTVA * CDbl(lstView.SelectedItems(0).SubItems(15).Text)).ToString("#,##0.00"), newFontTextBold8, cBrush, rect3, format1)
                Else
                    If bTipEchivLEI Then
                        e.Graphics.DrawString((SubTotalCuTVA).ToString("#,##0.00") & " " & lstView.SelectedItems(0).SubItems(14).Text & vbCrLf & "[" & (SubTotalCuTVA * CDbl(lstView.SelectedItems(0).SubItems(15).Text)).ToString("#,##0.00") & " LEI]", newFontTextBold8, cBrush, rect3, format1)
                    Else
                        e.Graphics.DrawString((SubTotalCuTVA).ToString("#,##0.00"), newFontTextBold8, cBrush, rect3, format1)
                    End If
                End If
            Else
                e.Graphics.DrawString((SubTotalCuTVA).ToString("#,##0.00"), newFontTextBold8, cBrush, rect3, format1)
            End If

            format1.Alignment = StringAlignment.Near

        End If

        ' Right-aligned footer text just below the footer boxes, at yRectStart + yH + 100 = 355.
        format1.Alignment = StringAlignment.Far

        rect3 = New RectangleF(xRectStart + 580, yRectStart + yH + 100, 170, 10)
        e.Graphics.DrawString("Tipărit cu invoiceXP", newFontTextReg6, cBrush, rect3, format1)

        ' Releases the per-page GDI objects; the format1 disposed here is the last one created in
        ' the row loop or the one from the start.
        cBrush.Dispose()
        cPen.Dispose()
        newFontTextBold.Dispose()
        newFontTextBold8.Dispose()
        newFontTextReg.Dispose()
        newFontTextReg6.Dispose()
        format1.Dispose()

        ' determine whether to print more pages
        pageCount = pageCount + 1
        ' With pageTotal fixed at 1, the first page already reaches the end. The counters are then
        ' reset so the next preview refresh or print run starts from page one and sets the page
        ' count again.
        If pageCount < pageTotal Then
            e.HasMorePages = True
        Else
            pageCount = 0
            pageTotal = 0

            nLineCount = 1

            e.HasMorePages = False
        End If
    End Sub


End Class
