''' <summary>
''' Previews and prints the invoice selected in a list view. Page 1 is drawn as the invoice and page
''' 2 as a receipt for the same invoice; the PrintPage handler builds both from the selected
''' ListViewItem's subitems and from AppSettings values. Toolbar buttons move between pages and
''' change the zoom of PrintPreviewControl1, and the print button opens a PrintDialog and prints
''' PrintDocument1. The class fields carry state between events. BeginPrint sets pageCount from the
''' first page the user chose, PrintPage uses pageCount to pick the layout and to set HasMorePages,
''' and nNrOfPages, set while drawing, limits both page navigation and the dialog's page range.
''' bStartPrinting tells PrintPage whether a print job with a page range is running or a two-page
''' preview is being rendered.
''' </summary>
Public Class frmTipFC
    ''' <summary>
    ''' Zero-based index of the page PrintPage will draw next: 0 selects the invoice layout and any
    ''' other value the receipt. PrintPage advances it after every page and sets it back to 0 when
    ''' the document ends, so each new run starts at the invoice unless BeginPrint moves it first.
    ''' </summary>
    Dim pageCount As Integer = 0
    ''' <summary>
    ''' Page count of a preview run. 0 means the count is not known yet, so PrintPage sets it to 2
    ''' on its first page and clears it again when the document ends, which makes the next run set
    ''' it afresh.
    ''' </summary>
    Dim pageTotal As Integer = 0
    ''' <summary>
    ''' Zero-based page the preview control shows. The navigation buttons keep it equal to
    ''' PrintPreviewControl1.StartPage, and the status bar displays it plus one.
    ''' </summary>
    Dim DisplayPage As Integer = 0
    ''' <summary>
    ''' Page count copied from pageTotal while a page is drawn. It stays 0 until PrintPage has run
    ''' at least once. It sets the upper limit for the Next and Last buttons and for the page range
    ''' in the print dialog.
    ''' </summary>
    Dim nNrOfPages As Integer
    ''' <summary>
    ''' True from the print button until PrintPage finishes a print job. While it is set, BeginPrint
    ''' and PrintPage use the printer settings' FromPage and ToPage instead of pageTotal.
    ''' </summary>
    Dim bStartPrinting As Boolean = False

    ''' <summary>
    ''' Disposes the form as it closes, so this instance and the controls it owns cannot be shown
    ''' again after it is closed.
    ''' </summary>
    Private Sub frmTipFC_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dispose()
    End Sub

    ''' <summary>
    ''' Opens the preview at 100% zoom on page 1, with the status bar showing the same. The integer
    ''' 1 assigned to DocumentName is converted to the string "1".
    ''' </summary>
    Private Sub frmTipFC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PrintPreviewControl1.Zoom = 1
        ToolStripStatusLabel3.Text = "Zoom: 100%"
        ToolStripStatusLabel1.Text = "Pagina curentă: 1"
        PrintDocument1.DocumentName = 1
    End Sub

    ''' <summary>
    ''' Gives each of the three status labels 205/640 of the form width, so together they fill about
    ''' 96% of it. A 640-wide form gives 205 each (615 in total). A 1000-wide form gives 320.3125
    ''' each, rounded to 320 when stored in the Integer Width.
    ''' </summary>
    Private Sub frmTipFC_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ToolStripStatusLabel1.Width = Me.Width * 205 / 640
        ToolStripStatusLabel2.Width = Me.Width * 205 / 640
        ToolStripStatusLabel3.Width = Me.Width * 205 / 640
    End Sub

    ''' <summary>
    ''' Offers a page range from 1 to nNrOfPages, which is 2 once the preview has rendered: page 1
    ''' is the invoice, page 2 the receipt. If the user confirms, the document is printed with the
    ''' chosen settings.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        PrintDialog1.PrinterSettings.Collate = False
        PrintDialog1.AllowPrintToFile = False
        PrintDialog1.AllowSelection = False
        PrintDialog1.AllowCurrentPage = False
        PrintDialog1.AllowSomePages = True
        PrintDialog1.Document = PrintDocument1
        ' MinimumPage and MaximumPage limit what the user may type into the page range. FromPage
        ' and ToPage preselect the whole document.
        PrintDocument1.PrinterSettings.MinimumPage = 1
        PrintDocument1.PrinterSettings.MaximumPage = nNrOfPages
        PrintDocument1.PrinterSettings.FromPage = 1
        PrintDocument1.PrinterSettings.ToPage = nNrOfPages
        ' Set before the dialog opens so that PrintPage ends the job at ToPage rather than at
        ' pageTotal. PrintPage clears it when the job's last page is done.
        bStartPrinting = True

        If PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Copies the dialog's settings onto the document, including the FromPage and ToPage
            ' the user picked. BeginPrint and PrintPage read these values.
            PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
            ' StandardPrintController sends the pages to the printer without the progress dialog
            ' that PrintDocument shows by default.
            PrintDocument1.PrintController = New Printing.StandardPrintController
            PrintDocument1.Print()
        End If
    End Sub

    ''' <summary>
    ''' Goes to the first page. StartPage counts from zero, while the status text counts from one.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        PrintPreviewControl1.StartPage = 0
        DisplayPage = 0
        ToolStripStatusLabel1.Text = "Pagina curentă: 1"
    End Sub

    ''' <summary>
    ''' Goes back one page unless the preview is already on the first. For example, from DisplayPage
    ''' 1 the preview moves to StartPage 0 and the label reads page 1.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        If DisplayPage <> 0 Then
            DisplayPage = DisplayPage - 1
            PrintPreviewControl1.StartPage = DisplayPage
            ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
        End If
    End Sub

    ''' <summary>
    ''' Goes forward while DisplayPage is below the last zero-based index, nNrOfPages - 1. With two
    ''' pages it can only move from 0 to 1. Before PrintPage has set nNrOfPages, the limit is -1 and
    ''' the button has no effect.
    ''' </summary>
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        If DisplayPage < nNrOfPages - 1 Then
            DisplayPage = DisplayPage + 1
            PrintPreviewControl1.StartPage = DisplayPage
            ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
        End If
    End Sub

    ''' <summary>
    ''' Goes to the last page, index nNrOfPages - 1. For the usual two pages this is StartPage 1,
    ''' shown in the label as page 2.
    ''' </summary>
    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        PrintPreviewControl1.StartPage = nNrOfPages - 1
        DisplayPage = nNrOfPages - 1
        ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
    End Sub

    ''' <summary>
    ''' Lets the preview control choose the zoom that fits the page into its area; the status bar
    ''' shows "Auto" instead of a percentage.
    ''' </summary>
    Private Sub LătimeaPaginiiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LătimeaPaginiiToolStripMenuItem.Click
        PrintPreviewControl1.AutoZoom = True
        ToolStripStatusLabel3.Text = "Zoom: Auto"
    End Sub

    ''' <summary>
    ''' The fixed zoom items set Zoom as a scale factor (4 means 400%, 0.5 means 50%) and rewrite
    ''' the status text to match.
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
    ''' Opens the help named by HelpProvider1.HelpNamespace, with this form as its parent window.
    ''' </summary>
    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace)
    End Sub

    ''' <summary>
    ''' Closing the form raises FormClosing above, which disposes the form.
    ''' </summary>
    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        Close()
    End Sub

    ''' <summary>
    ''' Runs at the start of each print or preview run. For a print job it moves pageCount to the
    ''' zero-based index of the first requested page. Printing pages 2 to 2, for example, gives
    ''' pageCount 1, so PrintPage draws the receipt at once. For previews pageCount keeps the value
    ''' the last run reset it to, normally 0.
    ''' </summary>
    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        If bStartPrinting = True Then
            pageCount = PrintDocument1.PrinterSettings.FromPage - 1
        End If
    End Sub

    ''' <summary>
    ''' Draws one page per call. When pageCount is 0 it draws the invoice, otherwise the receipt;
    ''' both use the first selected item of the chosen list view and AppSettings values. At the end
    ''' it advances pageCount and sets HasMorePages: up to the printer settings' ToPage while
    ''' printing, or up to pageTotal in preview. Every box is placed at a fixed offset from the
    ''' 35,35 origin. Column headers, row cells, tall column frames and footer boxes share these
    ''' offsets, so a change to one must be matched in the others.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim x As Single = 35
        Dim y As Single = 35
        Dim FacTip As String = ""
        Dim i As Integer
        ' z numbers the item rows. On the receipt page it is reused to hold the position of the
        ' last comma in the amount text.
        Dim z As Integer = 1
        Dim c As Byte
        Dim TextFacPlus As String = ""
        Dim ListView1 As ListView
        ' Reads from the list the invoice was picked in: the search form's list when
        ' GeneralProc.bCautaTip is set, otherwise the main form's list. Every later read uses
        ' SelectedItems(0), so at least one item must be selected, or indexing it throws.
        If GeneralProc.bCautaTip Then
            ListView1 = frmFacCauta.ListView1
        Else
            ListView1 = frmMain.ListView1
        End If
        ' Settings are read again for every page. An empty string from GetSetting means the key is
        ' missing and selects the defaults below.
        Dim config As New AppSettings(AppSettings.Config.PrivateFile)
        Dim myFont5 As New Font("Arial", 18, FontStyle.Bold, GraphicsUnit.Point)
        Dim myFont4 As New Font("Arial", 11, FontStyle.Bold, GraphicsUnit.Point)
        Dim myFont3 As New Font("Arial", 9, FontStyle.Regular, GraphicsUnit.Point)
        Dim myFont2 As New Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Point)
        ' Row height for each item line is 15 units per configured text line, or 30 (two lines)
        ' when the setting is empty; a setting of 3 gives rows 45 high. c is a Byte, so the
        ' product must fit in 255 (a setting of 17 gives exactly 255), and a larger value raises
        ' an overflow on assignment.
        If config.GetSetting("nNrLiniiText") = "" Then
            c = 30
        Else
            c = Val(config.GetSetting("nNrLiniiText")) * 15
        End If

        ' The document always has two pages, the invoice and the receipt. The count is set on the
        ' first page drawn and copied to nNrOfPages and the status bar for navigation and the
        ' print dialog.
        If pageTotal = 0 Then
            pageTotal = 2
            nNrOfPages = pageTotal
            ToolStripStatusLabel2.Text = "Număr de pagini: " & pageTotal
        End If
        Dim brush As SolidBrush
        ' The colour settings store an ARGB value as text, which is converted to Integer
        ' implicitly before Color.FromArgb, so non-numeric text throws. Black is used when the key
        ' is empty. The same rule applies to the line colour below.
        If config.GetSetting("CuloareTextFac") = "" Then
            brush = New SolidBrush(Color.Black)
        Else
            brush = New SolidBrush(Color.FromArgb(config.GetSetting("CuloareTextFac")))
        End If
        Dim MyPen As Pen
        If config.GetSetting("CuloareLiniiFac") = "" Then
            MyPen = New Pen(Color.Black)
        Else
            MyPen = New Pen(Color.FromArgb(config.GetSetting("CuloareLiniiFac")))
        End If
        ' bTipDoarLEI shows foreign-currency amounts converted to LEI only. bTipEchivLEI shows the
        ' currency amount with its LEI equivalent in brackets. Both texts are converted to Boolean
        ' implicitly, so they must read as True or False.
        Dim bTipDoarLEI As Boolean
        If config.GetSetting("bTipDoarLEI") = "" Then
            bTipDoarLEI = False
        Else
            bTipDoarLEI = config.GetSetting("bTipDoarLEI")
        End If
        Dim bTipEchivLEI As Boolean
        If config.GetSetting("bTipEchivLEI") = "" Then
            bTipEchivLEI = False
        Else
            bTipEchivLEI = config.GetSetting("bTipEchivLEI")
        End If
        ' Page 1, the invoice. A 750 by 220 header frame holds the supplier details on the left,
        ' the logo, title and number in the middle and the buyer details on the right.
        If pageCount = 0 Then
            Dim rectf As RectangleF
            rectf = New RectangleF(x, y, 750, 220)
            e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
            Dim format As StringFormat
            format = New StringFormat(StringFormatFlags.NoClip)
            Dim str As String = ""
            format.Alignment = StringAlignment.Near
            format.HotkeyPrefix = Drawing.Text.HotkeyPrefix.None
            ' In the demo build the supplier name comes from the Denumire setting with " DEMO"
            ' appended. Otherwise sDenumireFirma is used.
            If bDemoVersion Then
                str = "Furnizor: " & config.GetSetting("Denumire") & " DEMO"
            Else
                str = "Furnizor: " & sDenumireFirma
            End If

            str = str & vbCrLf & "Nr. Reg. Com.: " & config.GetSetting("NrRegCom")
            str = str & vbCrLf & "C.I.F.: " & config.GetSetting("CIF")
            str = str & vbCrLf & "Sediul: " & config.GetSetting("Sediul")
            str = str & vbCrLf & "Judeţul: " & config.GetSetting("Judetul")
            ' Lists up to three bank accounts, each followed by its bank. Account 1 is always
            ' printed, as plain "IBAN:" when no currency is set for it. Accounts 2 and 3 are
            ' printed only when their IBAN setting is not empty.
            If config.GetSetting("Valuta1") <> "" Then
                str = str & vbCrLf & "IBAN (" & config.GetSetting("Valuta1") & "): " & config.GetSetting("IBAN1")
            Else
                str = str & vbCrLf & "IBAN: " & config.GetSetting("IBAN1")
            End If
            str = str & vbCrLf & "Banca: " & config.GetSetting("Banca1")
            If config.GetSetting("IBAN2") <> "" Then
                If config.GetSetting("Valuta2") <> "" Then
                    str = str & vbCrLf & "IBAN (" & config.GetSetting("Valuta2") & "): " & config.GetSetting("IBAN2")
                Else
                    str = str & vbCrLf & "IBAN: " & config.GetSetting("IBAN2")
                End If
                str = str & vbCrLf & "Banca: " & config.GetSetting("Banca2")
            End If
            If config.GetSetting("IBAN3") <> "" Then
                If config.GetSetting("Valuta3") <> "" Then
                    str = str & vbCrLf & "IBAN (" & config.GetSetting("Valuta3") & "): " & config.GetSetting("IBAN3")
                Else
                    str = str & vbCrLf & "IBAN: " & config.GetSetting("IBAN3")
                End If
                str = str & vbCrLf & "Banca: " & config.GetSetting("Banca3")
            End If
            str = str & vbCrLf & "Capital social: " & config.GetSetting("CapitalSocial")
            If config.GetSetting("PunctDeLucru") <> "" Then str = str & vbCrLf & "Punct de lucru: " & config.GetSetting("PunctDeLucru")
            str = str & vbCrLf & config.GetSetting("AlteInformatii")

            ' The supplier text is limited to the left 270 units of the header. Because the format
            ' has NoClip, lines past the box height are still drawn rather than cut off.
            rectf = New RectangleF(x, y, 270, 220)
            e.Graphics.DrawString(str, myFont3, brush, rectf, format)

            ' The logo is loaded from logo.tmp in the executable's folder, only when the Logo
            ' setting is "DA" and the file exists. The new bitmap is assigned to PBLogo before the
            ' old image is disposed, so the picture box never holds a disposed image while it is
            ' drawn. The image is scaled into a 210 by 80 box.
            If config.GetSetting("Logo") = "DA" Then
                Dim sTmpFile As String = System.IO.Path.GetDirectoryName _
                (System.Reflection.Assembly.GetExecutingAssembly.Location) & "/logo.tmp"
                If System.IO.File.Exists(sTmpFile) Then
                    Dim oldLogo As Image = PBLogo.Image
                    PBLogo.Image = New Bitmap(sTmpFile)
                    If oldLogo IsNot Nothing Then oldLogo.Dispose()
                    rectf = New RectangleF(x + 270, y + 5, 210, 80)
                    e.Graphics.DrawImage(PBLogo.Image, rectf)
                End If
            End If

            ' The background image fundal.tmp is drawn over the item area. It goes higher (y+359)
            ' when SubItems(17), the receipt number also printed on page 2, holds text, and lower
            ' (y+470) when it is empty.
            If config.GetSetting("Fundal") = "DA" Then
                Dim sTmpFile As String = System.IO.Path.GetDirectoryName _
                (System.Reflection.Assembly.GetExecutingAssembly.Location) & "/fundal.tmp"
                If System.IO.File.Exists(sTmpFile) Then
                    If PBFundal.Image IsNot Nothing Then PBFundal.Image.Dispose()
                    PBFundal.Image = New Bitmap(sTmpFile)
                    If ListView1.SelectedItems.Item(0).SubItems(17).Text <> "" Then
                        rectf = New RectangleF(x + 158, y + 359, 435, 130)
                    Else
                        rectf = New RectangleF(x + 158, y + 470, 435, 130)
                    End If
                    e.Graphics.DrawImage(PBFundal.Image, rectf)
                End If
            End If

            ' Title in the middle column: "FACTURĂ DEMO" in the demo build, "FACTURĂ FISCALĂ" when
            ' bPlatitorTVA is True, otherwise plain "FACTURĂ", drawn 20 units lower.
            format.Alignment = StringAlignment.Center
            If bDemoVersion Then
                rectf = New RectangleF(x + 270, y + 90, 210, 55)
                e.Graphics.DrawString("FACTURĂ DEMO", myFont5, brush, rectf, format)
            Else
                If bPlatitorTVA = True Then
                    rectf = New RectangleF(x + 270, y + 90, 210, 55)
                    e.Graphics.DrawString("FACTURĂ FISCALĂ", myFont5, brush, rectf, format)
                Else
                    rectf = New RectangleF(x + 270, y + 110, 210, 55)
                    e.Graphics.DrawString("FACTURĂ", myFont5, brush, rectf, format)
                End If
            End If

            format.Alignment = StringAlignment.Near
            ' A framed box under the title shows the series (SubItems(1)), the number (the item's
            ' Text) and the date (SubItems(2)).
            rectf = New RectangleF(x + 270, y + 155, 210, 45)
            e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
            e.Graphics.DrawString("Seria: " & ListView1.SelectedItems.Item(0).SubItems(1).Text _
                & vbCrLf & "Nr. facturii: " & ListView1.SelectedItems.Item(0).Text _
                & vbCrLf & "Data (ziua, luna, anul): " & ListView1.SelectedItems.Item(0).SubItems(2).Text, myFont3, brush, rectf, format)

            format.Alignment = StringAlignment.Near
            ' Buyer block from SubItems(4) to SubItems(10): name, registry number, tax id,
            ' address, county, IBAN and bank. The demo build only adds " DEMO" after the name.
            rectf = New RectangleF(x + 480, y, 250, 200)
            If bDemoVersion Then
                e.Graphics.DrawString("Cumpărător: " & ListView1.SelectedItems.Item(0).SubItems(4).Text _
                    & " DEMO" & vbCrLf & "Nr. Reg. Com.: " & ListView1.SelectedItems.Item(0).SubItems(5).Text _
                    & vbCrLf & "C.I.F./C.N.P.: " & ListView1.SelectedItems.Item(0).SubItems(6).Text _
                    & vbCrLf & "Sediul: " & ListView1.SelectedItems.Item(0).SubItems(7).Text _
                    & vbCrLf & "Judeţul: " & ListView1.SelectedItems.Item(0).SubItems(8).Text _
                    & vbCrLf & "IBAN: " & ListView1.SelectedItems.Item(0).SubItems(9).Text _
                    & vbCrLf & "Banca: " & ListView1.SelectedItems.Item(0).SubItems(10).Text, myFont3, brush, rectf, format)
            Else
                e.Graphics.DrawString("Cumpărător: " & ListView1.SelectedItems.Item(0).SubItems(4).Text _
                 & vbCrLf & "Nr. Reg. Com.: " & ListView1.SelectedItems.Item(0).SubItems(5).Text _
                 & vbCrLf & "C.I.F./C.N.P.: " & ListView1.SelectedItems.Item(0).SubItems(6).Text _
                 & vbCrLf & "Sediul: " & ListView1.SelectedItems.Item(0).SubItems(7).Text _
                 & vbCrLf & "Judeţul: " & ListView1.SelectedItems.Item(0).SubItems(8).Text _
                 & vbCrLf & "IBAN: " & ListView1.SelectedItems.Item(0).SubItems(9).Text _
                 & vbCrLf & "Banca: " & ListView1.SelectedItems.Item(0).SubItems(10).Text, myFont3, brush, rectf, format)
            End If

            ' bAfiseazaMonedaPeFactura puts the currency code (SubItems(15)) after the amounts
            ' when neither LEI mode applies. An empty setting means off.
            Dim bAfiseazaMonedaPeFactura As Boolean
            If config.GetSetting("bAfiseazaMonedaPeFactura") = "" Then
                bAfiseazaMonedaPeFactura = False
            Else
                bAfiseazaMonedaPeFactura = config.GetSetting("bAfiseazaMonedaPeFactura")
            End If

            ' Right-aligned currency line under the header. SubItems(16) is the exchange rate and
            ' SubItems(15) the currency. The equivalence, such as "(1 EUR = 4.97 LEI)", appears
            ' only when the rate is not 1 and bTipEchivLEI is on. CDbl parses the rate with the
            ' current culture and throws on non-numeric text.
            format.Alignment = StringAlignment.Far
            rectf = New RectangleF(x + 510, y + 200, 240, 20)
            If bTipDoarLEI = True Then
                e.Graphics.DrawString("Monedă: LEI", myFont3, brush, rectf, format)
            Else
                If CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text) <> 1 Then
                    If bTipEchivLEI = True Then
                        e.Graphics.DrawString("Monedă: " & ListView1.SelectedItems.Item(0).SubItems(15).Text & " (1 " & ListView1.SelectedItems.Item(0).SubItems(15).Text & " = " & ListView1.SelectedItems.Item(0).SubItems(16).Text & " LEI)", myFont3, brush, rectf, format)
                    Else
                        e.Graphics.DrawString("Monedă: " & ListView1.SelectedItems.Item(0).SubItems(15).Text, myFont3, brush, rectf, format)
                    End If
                Else
                    e.Graphics.DrawString("Monedă: " & ListView1.SelectedItems.Item(0).SubItems(15).Text, myFont3, brush, rectf, format)
                End If
            End If

            ' FacTip collects the optional text for the box above the footer: the due date
            ' (SubItems(3)) on its own line, then the mentions in SubItems(13). Whether it is
            ' empty decides how tall the item columns are.
            If ListView1.SelectedItems.Item(0).SubItems(3).Text <> "" Then
                FacTip = "Data scadentă: " & ListView1.SelectedItems.Item(0).SubItems(3).Text & vbCrLf
            End If

            If ListView1.SelectedItems.Item(0).SubItems(13).Text <> "" Then
                FacTip = FacTip & ListView1.SelectedItems.Item(0).SubItems(13).Text
            End If

            ' Running totals. The FaraTVA and TVAPreEchiv sums add amounts as stored in the
            ' invoice currency. The Echiv sums add them converted to LEI with the rate in
            ' SubItems(16).
            Dim dblSumaFaraTVA As Double = 0
            Dim dblSumaCuTVA As Double = 0
            Dim dblSumaFaraTVAEchiv As Double = 0
            Dim dblSumaCuTVAEchiv As Double = 0
            Dim dblSumaTVAEchiv As Double = 0
            Dim dblSumaTVAPreEchiv As Double = 0
            ' Vertical offset of the footer from y. Both layouts use 849, which is the column top
            ' 276 plus the largest column height, 573.
            Dim nInaltimeNeplatitorTVA As Integer
            format.Alignment = StringAlignment.Center
            ' Picks the layout by searching the line data in SubItems(12) for "Neplătitor T.V.A.",
            ' ignoring case. If the text is absent, the eight-column layout with VAT below is
            ' used; if present, the six-column layout without VAT in the Else branch.
            If InStr(1, ListView1.SelectedItems.Item(0).SubItems(12).Text, "Neplătitor T.V.A.", vbTextCompare) = 0 Then
                nInaltimeNeplatitorTVA = 849
                ' Column headers sit at y+220 and are 40 high, with a 16-high row of column
                ' numbers at y+260. The widths 40, 142, 40, 80, 112, 112, 112 and 112 add up to
                ' 750 and must match the row cells and tall column frames below.
                rectf = New RectangleF(x, y + 220, 40, 40)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                e.Graphics.DrawString("Nr. crt.", myFont3, brush, rectf, format)
                rectf = New RectangleF(x + 40, y + 220, 142, 40)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                e.Graphics.DrawString("Denumirea produselor" & vbCrLf & "sau a serviciilor", myFont3, brush, rectf, format)
                rectf = New RectangleF(x + 182, y + 220, 40, 40)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                e.Graphics.DrawString("U.M.", myFont3, brush, rectf, format)
                rectf = New RectangleF(x + 222, y + 220, 80, 40)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                e.Graphics.DrawString("Cantitatea", myFont3, brush, rectf, format)
                rectf = New RectangleF(x + 302, y + 220, 112, 40)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                e.Graphics.DrawString("Preţ unitar" & vbCrLf & "(fără T.V.A.)", myFont3, brush, rectf, format)
                rectf = New RectangleF(x + 414, y + 220, 112, 40)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                e.Graphics.DrawString("Cota T.V.A.", myFont3, brush, rectf, format)
                rectf = New RectangleF(x + 526, y + 220, 112, 40)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                e.Graphics.DrawString("Valoarea", myFont3, brush, rectf, format)
                rectf = New RectangleF(x + 638, y + 220, 112, 40)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                e.Graphics.DrawString("Valoarea T.V.A.", myFont3, brush, rectf, format)
                rectf = New RectangleF(x, y + 260, 40, 16)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                e.Graphics.DrawString("0", myFont2, brush, rectf, format)
                rectf = New RectangleF(x + 40, y + 260, 142, 16)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                e.Graphics.DrawString("1", myFont2, brush, rectf, format)
                rectf = New RectangleF(x + 182, y + 260, 40, 16)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                e.Graphics.DrawString("2", myFont2, brush, rectf, format)
                rectf = New RectangleF(x + 222, y + 260, 80, 16)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                e.Graphics.DrawString("3", myFont2, brush, rectf, format)
                rectf = New RectangleF(x + 302, y + 260, 112, 16)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                e.Graphics.DrawString("4", myFont2, brush, rectf, format)
                rectf = New RectangleF(x + 414, y + 260, 112, 16)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                e.Graphics.DrawString("5", myFont2, brush, rectf, format)
                rectf = New RectangleF(x + 526, y + 260, 112, 16)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                e.Graphics.DrawString("6 (3x4)", myFont2, brush, rectf, format)
                rectf = New RectangleF(x + 638, y + 260, 112, 16)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                e.Graphics.DrawString("7", myFont2, brush, rectf, format)

                Dim nInaltimeFac As Integer

                ' Height of the item columns, chosen so they end where the mentions box starts:
                ' 573 without FacTip, 528 when a 45-high box follows, 483 when bSpatiuDblMent is
                ' True and the box is 90 high. In every case 276 + column height + box height =
                ' 849, the footer offset.
                If FacTip <> "" Then
                    If config.GetSetting("bSpatiuDblMent") <> "" Then
                        If CBool(config.GetSetting("bSpatiuDblMent")) = True Then
                            nInaltimeFac = 483
                        Else
                            nInaltimeFac = 528
                        End If
                    Else
                        nInaltimeFac = 528
                    End If
                Else
                    nInaltimeFac = 573
                End If

                ' Tall frames for each column from y+276 down, using the same x offsets and widths
                ' as the headers.
                rectf = New RectangleF(x, y + 276, 40, nInaltimeFac)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                rectf = New RectangleF(x + 40, y + 276, 142, nInaltimeFac)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                rectf = New RectangleF(x + 182, y + 276, 40, nInaltimeFac)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                rectf = New RectangleF(x + 222, y + 276, 80, nInaltimeFac)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                rectf = New RectangleF(x + 302, y + 276, 112, nInaltimeFac)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                rectf = New RectangleF(x + 414, y + 276, 112, nInaltimeFac)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                rectf = New RectangleF(x + 526, y + 276, 112, nInaltimeFac)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                rectf = New RectangleF(x + 638, y + 276, 112, nInaltimeFac)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))

                Dim myChrFact As String()
                Dim nLinFact As Integer
                Dim nPozFact As Integer = 0
                ' SubItems(12) holds every invoice line in one pipe-separated string of seven
                ' fields per line, each field followed by "|": name, unit, quantity, unit price,
                ' value, VAT rate, VAT amount. Counting the pipes and dividing by 7 gives the
                ' number of lines. For example, 14 pipes give 2 lines, and Split then returns 15
                ' elements, the last one empty. A pipe count that is not a multiple of 7 is
                ' rounded when the quotient is stored in the Integer.
                myChrFact = Split(ListView1.SelectedItems.Item(0).SubItems(12).Text, "|")
                i = 0
                For nLinFact = 1 To Len(ListView1.SelectedItems.Item(0).SubItems(12).Text)
                    If Mid(ListView1.SelectedItems.Item(0).SubItems(12).Text, nLinFact, 1) = "|" Then
                        nPozFact = nPozFact + 1
                    End If
                Next
                nPozFact = nPozFact / 7

                ' Draws one row per invoice line, c units high, starting at y+276. i walks through
                ' myChrFact and ends each pass on the first field of the next line, seven fields
                ' further on.
                For z = 1 To nPozFact
                    format = New StringFormat(StringFormatFlags.NoClip)
                    format.Alignment = StringAlignment.Center
                    ' The row number goes in the first column; the Integer z is converted to text
                    ' for DrawString.
                    rectf = New RectangleF(x, y + 276 + ((z - 1) * c), 40, c)
                    e.Graphics.DrawString(z, myFont3, brush, rectf, format)
                    format = New StringFormat(StringFormatFlags.NoClip)
                    format.Alignment = StringAlignment.Near
                    rectf = New RectangleF(x + 40, y + 276 + ((z - 1) * c), 142, c)
                    e.Graphics.DrawString(myChrFact(i), myFont3, brush, rectf, format)
                    i = i + 1
                    format = New StringFormat(StringFormatFlags.NoClip)
                    format.Alignment = StringAlignment.Center
                    rectf = New RectangleF(x + 182, y + 276 + ((z - 1) * c), 40, c)
                    e.Graphics.DrawString(myChrFact(i), myFont3, brush, rectf, format)
                    i = i + 1
                    rectf = New RectangleF(x + 222, y + 276 + ((z - 1) * c), 80, c)
                    e.Graphics.DrawString(myChrFact(i), myFont3, brush, rectf, format)
                    i = i + 1
                    ' Unit price (field 3). When the rate is not 1, LEI-only mode shows price ×
                    ' rate, and equivalent mode shows the currency amount with the LEI amount in
                    ' brackets on a second line. Otherwise the plain amount is shown, with the
                    ' currency code when bAfiseazaMonedaPeFactura is set. sZecimale is the number
                    ' format used for amounts on the rows.
                    rectf = New RectangleF(x + 302, y + 276 + ((z - 1) * c), 112, c)
                    If CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text) <> 1 Then
                        If bTipDoarLEI Then
                            e.Graphics.DrawString((CDbl(myChrFact(i)) * CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text)).ToString(sZecimale), myFont3, brush, rectf, format)
                        Else
                            If bTipEchivLEI Then
                                e.Graphics.DrawString(CDbl(myChrFact(i)).ToString(sZecimale) & " " & ListView1.SelectedItems.Item(0).SubItems(15).Text & vbCrLf & "[" & (CDbl(myChrFact(i)) * CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text)).ToString(sZecimale) & " LEI]", myFont3, brush, rectf, format)
                            Else
                                If bAfiseazaMonedaPeFactura Then
                                    e.Graphics.DrawString(CDbl(myChrFact(i)).ToString(sZecimale) & " " & ListView1.SelectedItems.Item(0).SubItems(15).Text, myFont3, brush, rectf, format)
                                Else
                                    e.Graphics.DrawString(CDbl(myChrFact(i)).ToString(sZecimale), myFont3, brush, rectf, format)
                                End If
                            End If
                        End If
                    Else
                        If bAfiseazaMonedaPeFactura Then
                            e.Graphics.DrawString(CDbl(myChrFact(i)).ToString(sZecimale) & " " & ListView1.SelectedItems.Item(0).SubItems(15).Text, myFont3, brush, rectf, format)
                        Else
                            e.Graphics.DrawString(CDbl(myChrFact(i)).ToString(sZecimale), myFont3, brush, rectf, format)
                        End If
                    End If
                    ' i jumps from the price (field 3) to the VAT rate (field 5), which is printed
                    ' as stored. It then steps back to the value (field 4) for column 6.
                    i = i + 2
                    rectf = New RectangleF(x + 414, y + 276 + ((z - 1) * c), 112, c)
                    e.Graphics.DrawString(myChrFact(i), myFont3, brush, rectf, format)
                    i = i - 1
                    rectf = New RectangleF(x + 526, y + 276 + ((z - 1) * c), 112, c)
                    If CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text) <> 1 Then
                        If bTipDoarLEI Then
                            ' In LEI-only mode the line value is computed rather than read. The
                            ' converted unit price is formatted with sZecimale, parsed back, and
                            ' multiplied by the quantity (field 2). For example, price 10 at rate
                            ' 4.97 gives 49.7 per unit, and 3 units give 149.1.
                            e.Graphics.DrawString((CDbl((CDbl(myChrFact(i - 1)) * CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text)).ToString(sZecimale)) * CDbl(myChrFact(i - 2))).ToString(sZecimale), myFont3, brush, rectf, format)
                        Else
                            If bTipEchivLEI Then
                                e.Graphics.DrawString(CDbl(myChrFact(i)).ToString(sZecimale) & " " & ListView1.SelectedItems.Item(0).SubItems(15).Text & vbCrLf & "[" & (CDbl(myChrFact(i)) * CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text)).ToString(sZecimale) & " LEI]", myFont3, brush, rectf, format)
                            Else
                                If bAfiseazaMonedaPeFactura Then
                                    e.Graphics.DrawString(CDbl(myChrFact(i)).ToString(sZecimale) & " " & ListView1.SelectedItems.Item(0).SubItems(15).Text, myFont3, brush, rectf, format)
                                Else
                                    e.Graphics.DrawString(CDbl(myChrFact(i)).ToString(sZecimale), myFont3, brush, rectf, format)
                                End If
                            End If
                        End If
                    Else
                        If bAfiseazaMonedaPeFactura Then
                            e.Graphics.DrawString(CDbl(myChrFact(i)).ToString(sZecimale) & " " & ListView1.SelectedItems.Item(0).SubItems(15).Text, myFont3, brush, rectf, format)
                        Else
                            e.Graphics.DrawString(CDbl(myChrFact(i)).ToString(sZecimale), myFont3, brush, rectf, format)
                        End If
                    End If
                    ' The LEI sum of values adds each stored line value times the rate, formatted
                    ' with sZecimale and parsed back so the sum uses that precision. The currency
                    ' sum below adds the stored value as it is.
                    If CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text) <> 1 Then
                        dblSumaFaraTVAEchiv = dblSumaFaraTVAEchiv + CDbl((CDbl(myChrFact(i)) * CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text)).ToString(sZecimale))
                    End If
                    dblSumaFaraTVA = dblSumaFaraTVA + CDbl(myChrFact(i))
                    ' i moves to field 6, the VAT amount. i - 1 is then the VAT rate text and i -
                    ' 2 the line value.
                    i = i + 2
                    rectf = New RectangleF(x + 638, y + 276 + ((z - 1) * c), 112, c)
                    If CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text) <> 1 Then
                        If bTipDoarLEI Then
                            ' In LEI-only mode the VAT is computed as line value × rate × the
                            ' percentage named by the rate text, for the rates 20%, 24%, 19%, 9%
                            ' and 5%. For example, value 100 at rate 4.97 with "19%" gives 94.43
                            ' LEI. Any other rate text converts the stored VAT amount instead. The
                            ' same figure is added to the LEI VAT sum.
                            Select Case myChrFact(i - 1)
                                Case "20%"
                                    e.Graphics.DrawString((CDbl(myChrFact(i - 2)) * CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text) * 0.2).ToString(sZecimale), myFont3, brush, rectf, format)
                                    dblSumaTVAEchiv = dblSumaTVAEchiv + (CDbl(myChrFact(i - 2)) * CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text) * 0.2)
                                Case "24%"
                                    e.Graphics.DrawString((CDbl(myChrFact(i - 2)) * CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text) * 0.24).ToString(sZecimale), myFont3, brush, rectf, format)
                                    dblSumaTVAEchiv = dblSumaTVAEchiv + (CDbl(myChrFact(i - 2)) * CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text) * 0.24)
                                Case "19%"
                                    e.Graphics.DrawString((CDbl(myChrFact(i - 2)) * CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text) * 0.19).ToString(sZecimale), myFont3, brush, rectf, format)
                                    dblSumaTVAEchiv = dblSumaTVAEchiv + (CDbl(myChrFact(i - 2)) * CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text) * 0.19)
                                Case "9%"
                                    e.Graphics.DrawString((CDbl(myChrFact(i - 2)) * CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text) * 0.09).ToString(sZecimale), myFont3, brush, rectf, format)
                                    dblSumaTVAEchiv = dblSumaTVAEchiv + (CDbl(myChrFact(i - 2)) * CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text) * 0.09)
                                Case "5%"
                                    e.Graphics.DrawString((CDbl(myChrFact(i - 2)) * CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text) * 0.05).ToString(sZecimale), myFont3, brush, rectf, format)
                                    dblSumaTVAEchiv = dblSumaTVAEchiv + (CDbl(myChrFact(i - 2)) * CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text) * 0.05)
                                Case Else
                                    e.Graphics.DrawString((CDbl(myChrFact(i)) * CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text)).ToString(sZecimale), myFont3, brush, rectf, format)
                                    dblSumaTVAEchiv = dblSumaTVAEchiv + (CDbl(myChrFact(i)) * CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text))
                            End Select
                        Else
                            If bTipEchivLEI Then
                                ' Equivalent mode shows the stored VAT amount in the currency and,
                                ' in brackets below it, the LEI VAT computed by the same rate
                                ' rules as in LEI-only mode.
                                Select Case myChrFact(i - 1)
                                    Case "20%"
                                        e.Graphics.DrawString(CDbl(myChrFact(i)).ToString(sZecimale) & " " & ListView1.SelectedItems.Item(0).SubItems(15).Text & vbCrLf & "[" & (CDbl(myChrFact(i - 2)) * CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text) * 0.2).ToString(sZecimale) & " LEI]", myFont3, brush, rectf, format)
                                        dblSumaTVAEchiv = dblSumaTVAEchiv + CDbl(myChrFact(i - 2)) * CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text) * 0.2
                                    Case "24%"
                                        e.Graphics.DrawString(CDbl(myChrFact(i)).ToString(sZecimale) & " " & ListView1.SelectedItems.Item(0).SubItems(15).Text & vbCrLf & "[" & (CDbl(myChrFact(i - 2)) * CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text) * 0.24).ToString(sZecimale) & " LEI]", myFont3, brush, rectf, format)
                                        dblSumaTVAEchiv = dblSumaTVAEchiv + CDbl(myChrFact(i - 2)) * CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text) * 0.24
                                    Case "19%"
                                        e.Graphics.DrawString(CDbl(myChrFact(i)).ToString(sZecimale) & " " & ListView1.SelectedItems.Item(0).SubItems(15).Text & vbCrLf & "[" & (CDbl(myChrFact(i - 2)) * CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text) * 0.19).ToString(sZecimale) & " LEI]", myFont3, brush, rectf, format)
                                        dblSumaTVAEchiv = dblSumaTVAEchiv + CDbl(myChrFact(i - 2)) * CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text) * 0.19
                                    Case "9%"
                                        e.Graphics.DrawString(CDbl(myChrFact(i)).ToString(sZecimale) & " " & ListView1.SelectedItems.Item(0).SubItems(15).Text & vbCrLf & "[" & (CDbl(myChrFact(i - 2)) * CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text) * 0.09).ToString(sZecimale) & " LEI]", myFont3, brush, rectf, format)
                                        dblSumaTVAEchiv = dblSumaTVAEchiv + CDbl(myChrFact(i - 2)) * CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text) * 0.09
                                    Case "5%"
                                        e.Graphics.DrawString(CDbl(myChrFact(i)).ToString(sZecimale) & " " & ListView1.SelectedItems.Item(0).SubItems(15).Text & vbCrLf & "[" & (CDbl(myChrFact(i - 2)) * CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text) * 0.05).ToString(sZecimale) & " LEI]", myFont3, brush, rectf, format)
                                        dblSumaTVAEchiv = dblSumaTVAEchiv + CDbl(myChrFact(i - 2)) * CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text) * 0.05
                                    Case Else
                                        e.Graphics.DrawString(CDbl(myChrFact(i)).ToString(sZecimale) & " " & ListView1.SelectedItems.Item(0).SubItems(15).Text & vbCrLf & "[" & (CDbl(myChrFact(i)) * CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text)).ToString(sZecimale) & " LEI]", myFont3, brush, rectf, format)
                                        dblSumaTVAEchiv = dblSumaTVAEchiv + CDbl(myChrFact(i)) * CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text)
                                End Select
                            Else
                                If bAfiseazaMonedaPeFactura Then
                                    e.Graphics.DrawString(CDbl(myChrFact(i)).ToString(sZecimale) & " " & ListView1.SelectedItems.Item(0).SubItems(15).Text, myFont3, brush, rectf, format)
                                Else
                                    e.Graphics.DrawString(CDbl(myChrFact(i)).ToString(sZecimale), myFont3, brush, rectf, format)
                                End If
                            End If
                        End If
                    Else
                        If bAfiseazaMonedaPeFactura Then
                            e.Graphics.DrawString(CDbl(myChrFact(i)).ToString(sZecimale) & " " & ListView1.SelectedItems.Item(0).SubItems(15).Text, myFont3, brush, rectf, format)
                        Else
                            e.Graphics.DrawString(CDbl(myChrFact(i)).ToString(sZecimale), myFont3, brush, rectf, format)
                        End If
                    End If
                    ' The currency VAT sum always adds the stored VAT amount (field 6), whichever
                    ' mode decided what was shown.
                    dblSumaTVAPreEchiv = dblSumaTVAPreEchiv + CDbl(myChrFact(i))
                    ' Moves past field 6 to the first field of the next line.
                    i = i + 1
                    ' When bLinieDesp is True, a separator line is drawn along the top edge of
                    ' each row, across the full 750 width.
                    If config.GetSetting("bLinieDesp") <> "" Then
                        If CBool(config.GetSetting("bLinieDesp")) = True Then
                            e.Graphics.DrawLine(MyPen, x, y + 276 + ((z - 1) * c), x + 750, y + 276 + ((z - 1) * c))
                        End If
                    End If
                Next

                ' Grand totals are value plus VAT, in the currency and in LEI. For example, values
                ' 100 and 50 with VAT 19 and 9.5 give 150 + 28.5 = 178.5.
                dblSumaCuTVA = dblSumaFaraTVA + dblSumaTVAPreEchiv
                dblSumaCuTVAEchiv = dblSumaFaraTVAEchiv + dblSumaTVAEchiv

                format.Alignment = StringAlignment.Near
                ' The mentions box fills the gap that the shorter columns leave above the footer.
                ' It is 45 high, or 90 with bSpatiuDblMent, so it ends exactly at y+849.
                If FacTip <> "" Then
                    Dim nClearBoxH As Integer = 45
                    If config.GetSetting("bSpatiuDblMent") <> "" Then
                        If CBool(config.GetSetting("bSpatiuDblMent")) = True Then nClearBoxH = 90
                    End If
                    rectf = New RectangleF(x, y + nInaltimeNeplatitorTVA - nClearBoxH, 750, nClearBoxH)
                    e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                    e.Graphics.DrawString(FacTip, myFont3, brush, rectf, format)
                End If

                ' Footer row, 136 high, at y+849: the supplier signature box, the shipping
                ' details, the labels, and the column and grand totals.
                rectf = New RectangleF(x, y + nInaltimeNeplatitorTVA, 140, 136)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                e.Graphics.DrawString("Semnătura şi ştampila furnizorului", myFont3, brush, rectf, format)

                ' SubItems(20) holds five pipe-separated fields for the person who drew up the
                ' invoice, printed under "Întocmit de:" with the labels seria, nr. and CNP between
                ' them. The value "||||" means all five are empty, and the block is skipped.
                ' Otherwise the split must give at least five parts.
                If ListView1.SelectedItems.Item(0).SubItems(20).Text <> "||||" Then
                    rectf = New RectangleF(x, y + nInaltimeNeplatitorTVA + 83, 140, 53)
                    Dim mySplitInfo() As String
                    mySplitInfo = Split(ListView1.SelectedItems.Item(0).SubItems(20).Text, "|")
                    e.Graphics.DrawString("Întocmit de:" & vbCrLf _
                        & mySplitInfo(0) & vbCrLf _
                        & mySplitInfo(1) & " seria " & mySplitInfo(2) & " nr. " _
                        & mySplitInfo(3) & " CNP: " & mySplitInfo(4), myFont2, brush, rectf, format)
                End If
                rectf = New RectangleF(x + 140, y + nInaltimeNeplatitorTVA, 274, 136)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                Dim myExpInfo() As String
                ' SubItems(11) holds eight pipe-separated shipping fields, printed in the order of
                ' the labels: delegate name, ID series and number, issuer, transport means and its
                ' number, date and hour. A value with fewer than seven pipes makes the indexing
                ' throw.
                myExpInfo = Split(ListView1.SelectedItems.Item(0).SubItems(11).Text, "|")
                e.Graphics.DrawString("Date privind expediţia" & vbCrLf _
                    & "Numele delegatului " & myExpInfo(0) & vbCrLf _
                    & "B.I./C.I. seria " & myExpInfo(1) & " nr. " & myExpInfo(2) & vbCrLf _
                    & "eliberat(ă) de " & myExpInfo(3) & vbCrLf _
                    & "Mijlocul de transport " & myExpInfo(4) & " nr. " & myExpInfo(5) & vbCrLf _
                    & "Expedierea s-a făcut în prezenţa noastră la" & vbCrLf _
                    & "data de " & myExpInfo(6) & " ora " & myExpInfo(7), myFont3, brush, rectf, format)

                ' The "Total" label sits beside the column 6 and column 7 totals. The "Semnătura
                ' de primire" box is below it.
                rectf = New RectangleF(x + 414, y + nInaltimeNeplatitorTVA, 112, 68)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                e.Graphics.DrawString("Total", myFont3, brush, rectf, format)
                rectf = New RectangleF(x + 414, y + nInaltimeNeplatitorTVA + 68, 112, 68)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                e.Graphics.DrawString("Semnătura de primire", myFont3, brush, rectf, format)

                format.Alignment = StringAlignment.Center
                rectf = New RectangleF(x + 526, y + nInaltimeNeplatitorTVA, 112, 68)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                ' The value total follows the same currency modes as the rows: LEI-only shows the
                ' LEI sum, equivalent mode shows both, and otherwise the currency sum is shown.
                ' All totals use "#,##0.00" with group separators instead of sZecimale.
                If CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text) <> 1 Then
                    If bTipDoarLEI Then
                        e.Graphics.DrawString(dblSumaFaraTVAEchiv.ToString("#,##0.00"), myFont3, brush, rectf, format)
                    Else
                        If bTipEchivLEI Then
                            e.Graphics.DrawString(dblSumaFaraTVA.ToString("#,##0.00") & " " & ListView1.SelectedItems.Item(0).SubItems(15).Text & vbCrLf & "[" & dblSumaFaraTVAEchiv.ToString("#,##0.00") & " LEI]", myFont3, brush, rectf, format)
                        Else
                            If bAfiseazaMonedaPeFactura Then
                                e.Graphics.DrawString(dblSumaFaraTVA.ToString("#,##0.00") & " " & ListView1.SelectedItems.Item(0).SubItems(15).Text, myFont3, brush, rectf, format)
                            Else
                                e.Graphics.DrawString(dblSumaFaraTVA.ToString("#,##0.00"), myFont3, brush, rectf, format)
                            End If
                        End If
                    End If
                Else
                    If bAfiseazaMonedaPeFactura Then
                        e.Graphics.DrawString(dblSumaFaraTVA.ToString("#,##0.00") & " " & ListView1.SelectedItems.Item(0).SubItems(15).Text, myFont3, brush, rectf, format)
                    Else
                        e.Graphics.DrawString(dblSumaFaraTVA.ToString("#,##0.00"), myFont3, brush, rectf, format)
                    End If
                End If
                rectf = New RectangleF(x + 638, y + nInaltimeNeplatitorTVA, 112, 68)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                ' The VAT total under column 7 uses the same modes, with the stored currency VAT
                ' sum and the computed LEI VAT sum.
                If CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text) <> 1 Then
                    If bTipDoarLEI Then
                        e.Graphics.DrawString(dblSumaTVAEchiv.ToString("#,##0.00"), myFont3, brush, rectf, format)
                    Else
                        If bTipEchivLEI Then
                            e.Graphics.DrawString(dblSumaTVAPreEchiv.ToString("#,##0.00") & " " & ListView1.SelectedItems.Item(0).SubItems(15).Text & vbCrLf & "[" & dblSumaTVAEchiv.ToString("#,##0.00") & " LEI]", myFont3, brush, rectf, format)
                        Else
                            If bAfiseazaMonedaPeFactura Then
                                e.Graphics.DrawString(dblSumaTVAPreEchiv.ToString("#,##0.00") & " " & ListView1.SelectedItems.Item(0).SubItems(15).Text, myFont3, brush, rectf, format)
                            Else
                                e.Graphics.DrawString(dblSumaTVAPreEchiv.ToString("#,##0.00"), myFont3, brush, rectf, format)
                            End If
                        End If
                    End If
                Else
                    If bAfiseazaMonedaPeFactura Then
                        e.Graphics.DrawString(dblSumaTVAPreEchiv.ToString("#,##0.00") & " " & ListView1.SelectedItems.Item(0).SubItems(15).Text, myFont3, brush, rectf, format)
                    Else
                        e.Graphics.DrawString(dblSumaTVAPreEchiv.ToString("#,##0.00"), myFont3, brush, rectf, format)
                    End If
                End If

                ' The grand total box spans columns 6 and 7. Its amount is drawn 20 units lower,
                ' under the label, in the larger bold font.
                rectf = New RectangleF(x + 526, y + nInaltimeNeplatitorTVA + 68, 224, 68)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                e.Graphics.DrawString("Total de plată (col. 6 + col. 7)", myFont3, brush, rectf, format)
                rectf = New RectangleF(x + 526, y + nInaltimeNeplatitorTVA + 88, 224, 48)
                If CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text) <> 1 Then
                    If bTipDoarLEI Then
                        e.Graphics.DrawString(dblSumaCuTVAEchiv.ToString("#,##0.00"), myFont4, brush, rectf, format)
                    Else
                        If bTipEchivLEI Then
                            e.Graphics.DrawString(dblSumaCuTVA.ToString("#,##0.00") & " " & ListView1.SelectedItems.Item(0).SubItems(15).Text & vbCrLf & "[" & dblSumaCuTVAEchiv.ToString("#,##0.00") & " LEI]", myFont4, brush, rectf, format)
                        Else
                            If bAfiseazaMonedaPeFactura Then
                                e.Graphics.DrawString(dblSumaCuTVA.ToString("#,##0.00") & " " & ListView1.SelectedItems.Item(0).SubItems(15).Text, myFont4, brush, rectf, format)
                            Else
                                e.Graphics.DrawString(dblSumaCuTVA.ToString("#,##0.00"), myFont4, brush, rectf, format)
                            End If
                        End If
                    End If
                Else
                    If bAfiseazaMonedaPeFactura Then
                        e.Graphics.DrawString(dblSumaCuTVA.ToString("#,##0.00") & " " & ListView1.SelectedItems.Item(0).SubItems(15).Text, myFont4, brush, rectf, format)
                    Else
                        e.Graphics.DrawString(dblSumaCuTVA.ToString("#,##0.00"), myFont4, brush, rectf, format)
                    End If
                End If

                format.Alignment = StringAlignment.Near
            Else
                ' Layout without VAT: six columns, where a 362-wide description column takes the
                ' space of the two VAT columns. The widths 40, 362, 40, 84, 112 and 112 again add
                ' up to 750.
                nInaltimeNeplatitorTVA = 849
                rectf = New RectangleF(x, y + 220, 40, 40)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                e.Graphics.DrawString("Nr. crt.", myFont3, brush, rectf, format)
                rectf = New RectangleF(x + 40, y + 220, 362, 40)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                e.Graphics.DrawString("Denumirea produselor" & vbCrLf & "sau a serviciilor", myFont3, brush, rectf, format)
                rectf = New RectangleF(x + 402, y + 220, 40, 40)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                e.Graphics.DrawString("U.M.", myFont3, brush, rectf, format)
                rectf = New RectangleF(x + 442, y + 220, 84, 40)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                e.Graphics.DrawString("Cantitatea", myFont3, brush, rectf, format)
                rectf = New RectangleF(x + 526, y + 220, 112, 40)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                e.Graphics.DrawString("Preţ unitar", myFont3, brush, rectf, format)
                rectf = New RectangleF(x + 638, y + 220, 112, 40)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                e.Graphics.DrawString("Valoarea", myFont3, brush, rectf, format)
                rectf = New RectangleF(x, y + 260, 40, 16)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                e.Graphics.DrawString("0", myFont2, brush, rectf, format)
                rectf = New RectangleF(x + 40, y + 260, 362, 16)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                e.Graphics.DrawString("1", myFont2, brush, rectf, format)
                rectf = New RectangleF(x + 402, y + 260, 40, 16)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                e.Graphics.DrawString("2", myFont2, brush, rectf, format)
                rectf = New RectangleF(x + 442, y + 260, 84, 16)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                e.Graphics.DrawString("3", myFont2, brush, rectf, format)
                rectf = New RectangleF(x + 526, y + 260, 112, 16)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                e.Graphics.DrawString("4", myFont2, brush, rectf, format)
                rectf = New RectangleF(x + 638, y + 260, 112, 16)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                e.Graphics.DrawString("5 (3x4)", myFont2, brush, rectf, format)
                ' Column heights follow the same rule as the VAT layout, so the mentions box and
                ' footer line up at 849.
                Dim nInaltimeFac As Integer

                If FacTip <> "" Then
                    If config.GetSetting("bSpatiuDblMent") <> "" Then
                        If CBool(config.GetSetting("bSpatiuDblMent")) = True Then
                            nInaltimeFac = 483
                        Else
                            nInaltimeFac = 528
                        End If
                    Else
                        nInaltimeFac = 528
                    End If
                Else
                    nInaltimeFac = 573
                End If

                rectf = New RectangleF(x, y + 276, 40, nInaltimeFac)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                rectf = New RectangleF(x + 40, y + 276, 362, nInaltimeFac)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                rectf = New RectangleF(x + 402, y + 276, 40, nInaltimeFac)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                rectf = New RectangleF(x + 442, y + 276, 84, nInaltimeFac)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                rectf = New RectangleF(x + 526, y + 276, 112, nInaltimeFac)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                rectf = New RectangleF(x + 638, y + 276, 112, nInaltimeFac)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))

                Dim myChrFact As String()
                Dim nLinFact As Integer
                Dim nPozFact As Integer = 0
                ' Uses the same seven-field line format as the VAT layout. Only fields 0 to 4 are
                ' drawn; fields 5 and 6 are skipped.
                myChrFact = Split(ListView1.SelectedItems.Item(0).SubItems(12).Text, "|")
                i = 0
                For nLinFact = 1 To Len(ListView1.SelectedItems.Item(0).SubItems(12).Text)
                    If Mid(ListView1.SelectedItems.Item(0).SubItems(12).Text, nLinFact, 1) = "|" Then
                        nPozFact = nPozFact + 1
                    End If
                Next
                nPozFact = nPozFact / 7

                For z = 1 To nPozFact
                    format = New StringFormat(StringFormatFlags.NoClip)
                    format.Alignment = StringAlignment.Center
                    rectf = New RectangleF(x, y + 276 + ((z - 1) * c), 40, c)
                    e.Graphics.DrawString(z, myFont3, brush, rectf, format)
                    format = New StringFormat(StringFormatFlags.NoClip)
                    format.Alignment = StringAlignment.Near
                    rectf = New RectangleF(x + 40, y + 276 + ((z - 1) * c), 362, c)
                    e.Graphics.DrawString(myChrFact(i), myFont3, brush, rectf, format)
                    i = i + 1
                    format = New StringFormat(StringFormatFlags.NoClip)
                    format.Alignment = StringAlignment.Center
                    rectf = New RectangleF(x + 402, y + 276 + ((z - 1) * c), 40, c)
                    e.Graphics.DrawString(myChrFact(i), myFont3, brush, rectf, format)
                    i = i + 1
                    rectf = New RectangleF(x + 442, y + 276 + ((z - 1) * c), 84, c)
                    e.Graphics.DrawString(myChrFact(i), myFont3, brush, rectf, format)
                    i = i + 1
                    rectf = New RectangleF(x + 526, y + 276 + ((z - 1) * c), 112, c)
                    If CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text) <> 1 Then
                        If bTipDoarLEI Then
                            e.Graphics.DrawString((CDbl(myChrFact(i)) * CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text)).ToString(sZecimale), myFont3, brush, rectf, format)
                        Else
                            If bTipEchivLEI Then
                                e.Graphics.DrawString(CDbl(myChrFact(i)).ToString(sZecimale) & " " & ListView1.SelectedItems.Item(0).SubItems(15).Text & vbCrLf & "[" & (CDbl(myChrFact(i)) * CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text)).ToString(sZecimale) & " LEI]", myFont3, brush, rectf, format)
                            Else
                                If bAfiseazaMonedaPeFactura Then
                                    e.Graphics.DrawString(CDbl(myChrFact(i)).ToString(sZecimale) & " " & ListView1.SelectedItems.Item(0).SubItems(15).Text, myFont3, brush, rectf, format)
                                Else
                                    e.Graphics.DrawString(CDbl(myChrFact(i)).ToString(sZecimale), myFont3, brush, rectf, format)
                                End If
                            End If
                        End If
                    Else
                        If bAfiseazaMonedaPeFactura Then
                            e.Graphics.DrawString(CDbl(myChrFact(i)).ToString(sZecimale) & " " & ListView1.SelectedItems.Item(0).SubItems(15).Text, myFont3, brush, rectf, format)
                        Else
                            e.Graphics.DrawString(CDbl(myChrFact(i)).ToString(sZecimale), myFont3, brush, rectf, format)
                        End If
                    End If
                    i = i + 1
                    rectf = New RectangleF(x + 638, y + 276 + ((z - 1) * c), 112, c)
                    If CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text) <> 1 Then
                        If bTipDoarLEI Then
                            e.Graphics.DrawString((CDbl(myChrFact(i)) * CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text)).ToString(sZecimale), myFont3, brush, rectf, format)
                        Else
                            If bTipEchivLEI Then
                                e.Graphics.DrawString(CDbl(myChrFact(i)).ToString(sZecimale) & " " & ListView1.SelectedItems.Item(0).SubItems(15).Text & vbCrLf & "[" & (CDbl(myChrFact(i)) * CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text)).ToString(sZecimale) & " LEI]", myFont3, brush, rectf, format)
                            Else
                                If bAfiseazaMonedaPeFactura Then
                                    e.Graphics.DrawString(CDbl(myChrFact(i)).ToString(sZecimale) & " " & ListView1.SelectedItems.Item(0).SubItems(15).Text, myFont3, brush, rectf, format)
                                Else
                                    e.Graphics.DrawString(CDbl(myChrFact(i)).ToString(sZecimale), myFont3, brush, rectf, format)
                                End If
                            End If
                        End If
                    Else
                        If bAfiseazaMonedaPeFactura Then
                            e.Graphics.DrawString(CDbl(myChrFact(i)).ToString(sZecimale) & " " & ListView1.SelectedItems.Item(0).SubItems(15).Text, myFont3, brush, rectf, format)
                        Else
                            e.Graphics.DrawString(CDbl(myChrFact(i)).ToString(sZecimale), myFont3, brush, rectf, format)
                        End If
                    End If
                    ' The LEI sum of values goes straight into dblSumaCuTVAEchiv, because without
                    ' VAT the value total is also the amount due.
                    If CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text) <> 1 Then
                        dblSumaCuTVAEchiv = dblSumaCuTVAEchiv + CDbl((CDbl(myChrFact(i)) * CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text)).ToString(sZecimale))
                    End If
                    dblSumaFaraTVA = dblSumaFaraTVA + CDbl(myChrFact(i))
                    ' i moves past the value (field 4), then skips the VAT rate and amount (fields
                    ' 5 and 6) to end on the next line's name. Nothing is added to the VAT sum.
                    i = i + 1
                    dblSumaTVAPreEchiv = dblSumaTVAPreEchiv + 0
                    i = i + 2
                    If config.GetSetting("bLinieDesp") <> "" Then
                        If CBool(config.GetSetting("bLinieDesp")) = True Then
                            e.Graphics.DrawLine(MyPen, x, y + 276 + ((z - 1) * c), x + 750, y + 276 + ((z - 1) * c))
                        End If
                    End If
                Next

                ' Without VAT the amount due equals the value sum, since dblSumaTVAPreEchiv stays
                ' 0.
                dblSumaCuTVA = dblSumaFaraTVA + dblSumaTVAPreEchiv
                format.Alignment = StringAlignment.Near
                If FacTip <> "" Then
                    Dim nClearBoxH As Integer = 45
                    If config.GetSetting("bSpatiuDblMent") <> "" Then
                        If CBool(config.GetSetting("bSpatiuDblMent")) = True Then nClearBoxH = 90
                    End If
                    rectf = New RectangleF(x, y + nInaltimeNeplatitorTVA - nClearBoxH, 750, nClearBoxH)
                    e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                    e.Graphics.DrawString(FacTip, myFont3, brush, rectf, format)
                End If

                rectf = New RectangleF(x, y + nInaltimeNeplatitorTVA, 140, 136)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                e.Graphics.DrawString("Semnătura şi ştampila furnizorului", myFont3, brush, rectf, format)

                If ListView1.SelectedItems.Item(0).SubItems(20).Text <> "||||" Then
                    rectf = New RectangleF(x, y + nInaltimeNeplatitorTVA + 83, 140, 53)
                    Dim mySplitInfo() As String
                    mySplitInfo = Split(ListView1.SelectedItems.Item(0).SubItems(20).Text, "|")
                    e.Graphics.DrawString("Întocmit de:" & vbCrLf _
                        & mySplitInfo(0) & vbCrLf _
                        & mySplitInfo(1) & " seria " & mySplitInfo(2) & " nr. " _
                        & mySplitInfo(3) & " CNP: " & mySplitInfo(4), myFont2, brush, rectf, format)
                End If
                rectf = New RectangleF(x + 140, y + nInaltimeNeplatitorTVA, 274, 136)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                Dim myExpInfo() As String
                myExpInfo = Split(ListView1.SelectedItems.Item(0).SubItems(11).Text, "|")
                e.Graphics.DrawString("Date privind expediţia" & vbCrLf _
                    & "Numele delegatului " & myExpInfo(0) & vbCrLf _
                    & "B.I./C.I. seria " & myExpInfo(1) & " nr. " & myExpInfo(2) & vbCrLf _
                    & "eliberat(ă) de " & myExpInfo(3) & vbCrLf _
                    & "Mijlocul de transport " & myExpInfo(4) & " nr. " & myExpInfo(5) & vbCrLf _
                    & "Expedierea s-a făcut în prezenţa noastră la" & vbCrLf _
                    & "data de " & myExpInfo(6) & " ora " & myExpInfo(7), myFont3, brush, rectf, format)

                ' With no column totals here, the receipt-signature box widens to 224. Only the
                ' amount due is shown, at x+638.
                rectf = New RectangleF(x + 414, y + nInaltimeNeplatitorTVA, 224, 136)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                e.Graphics.DrawString("Semnătura de primire", myFont3, brush, rectf, format)

                format.Alignment = StringAlignment.Center
                rectf = New RectangleF(x + 638, y + nInaltimeNeplatitorTVA, 112, 136)
                e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
                e.Graphics.DrawString("Total de plată", myFont3, brush, rectf, format)
                rectf = New RectangleF(x + 638, y + nInaltimeNeplatitorTVA + 20, 112, 48)
                ' The amount due follows the usual currency modes and is drawn 20 units below the
                ' top of its box, under the "Total de plată" label.
                If CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text) <> 1 Then
                    If bTipDoarLEI Then
                        e.Graphics.DrawString(dblSumaCuTVAEchiv.ToString("#,##0.00"), myFont4, brush, rectf, format)
                    Else
                        If bTipEchivLEI Then
                            e.Graphics.DrawString(dblSumaCuTVA.ToString("#,##0.00") & " " & ListView1.SelectedItems.Item(0).SubItems(15).Text & vbCrLf & "[" & dblSumaCuTVAEchiv.ToString("#,##0.00") & " LEI]", myFont4, brush, rectf, format)
                        Else
                            If bAfiseazaMonedaPeFactura Then
                                e.Graphics.DrawString(dblSumaCuTVA.ToString("#,##0.00") & " " & ListView1.SelectedItems.Item(0).SubItems(15).Text, myFont4, brush, rectf, format)
                            Else
                                e.Graphics.DrawString(dblSumaCuTVA.ToString("#,##0.00"), myFont4, brush, rectf, format)
                            End If
                        End If
                    End If
                Else
                    If bAfiseazaMonedaPeFactura Then
                        e.Graphics.DrawString(dblSumaCuTVA.ToString("#,##0.00") & " " & ListView1.SelectedItems.Item(0).SubItems(15).Text, myFont4, brush, rectf, format)
                    Else
                        e.Graphics.DrawString(dblSumaCuTVA.ToString("#,##0.00"), myFont4, brush, rectf, format)
                    End If
                End If
            End If

            format.Alignment = StringAlignment.Near
            ' Right-aligned credit line under the footer, at y+849+136.
            format.Alignment = StringAlignment.Far
            rectf = New RectangleF(x + 526, y + nInaltimeNeplatitorTVA + 136, 224, 20)
            e.Graphics.DrawString("Tipărit cu invoiceXP", myFont2, brush, rectf, format)
        Else
            ' Display subsequent pages
            Dim rectf As RectangleF = New RectangleF(x, y, 750, 220)
            ' Any page after the first is the receipt for the same invoice, drawn in a 750 by 256
            ' frame.
            Dim format As StringFormat
            format = New StringFormat(StringFormatFlags.NoClip)
            Dim str As String = ""

            format.Alignment = StringAlignment.Near

            rectf = New RectangleF(x, y, 750, 256)
            e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))

            ' Only supplier fields with a value are listed, and the bank accounts are left out. An
            ' empty Denumire setting leaves out the supplier name line as well.
            If config.GetSetting("Denumire") <> "" Then
                If bDemoVersion Then
                    str = "Furnizor: " & config.GetSetting("Denumire") & " DEMO"
                Else
                    str = "Furnizor: " & sDenumireFirma
                End If
            End If

            If config.GetSetting("NrRegCom") <> "" Then str = str & vbCrLf & "Nr. Reg. Com.: " & config.GetSetting("NrRegCom")
            If config.GetSetting("CIF") <> "" Then str = str & vbCrLf & "C.I.F.: " & config.GetSetting("CIF")
            If config.GetSetting("Sediul") <> "" Then str = str & vbCrLf & "Sediul: " & config.GetSetting("Sediul")
            If config.GetSetting("Judetul") <> "" Then str = str & vbCrLf & "Judeţul: " & config.GetSetting("Judetul")
            If config.GetSetting("CapitalSocial") <> "" Then str = str & vbCrLf & "Capital social: " & config.GetSetting("CapitalSocial")
            If config.GetSetting("AlteInformatii") <> "" Then str = str & vbCrLf & config.GetSetting("AlteInformatii")

            ' The supplier text is kept in the top-left 270 by 170 area, above the receipt body
            ' that starts at y+170.
            rectf = New RectangleF(x, y, 270, 170)

            e.Graphics.DrawString(str, myFont3, brush, rectf, format)

            format.Alignment = StringAlignment.Center

            ' Receipt title. The demo title gets a wider box (230 wide from x+260) to fit the
            ' longer text.
            If bDemoVersion Then
                rectf = New RectangleF(x + 260, y + 20, 230, 40)
                e.Graphics.DrawString("CHITANŢĂ DEMO", myFont5, brush, rectf, format)
            Else
                rectf = New RectangleF(x + 270, y + 20, 210, 40)
                e.Graphics.DrawString("CHITANŢĂ", myFont5, brush, rectf, format)
            End If

            format.Alignment = StringAlignment.Near
            ' A framed box shows the receipt series, number and date from SubItems(18),
            ' SubItems(17) and SubItems(19).
            rectf = New RectangleF(x + 270, y + 60, 210, 45)
            e.Graphics.DrawRectangle(MyPen, Rectangle.Truncate(rectf))
            e.Graphics.DrawString("Serie: " & ListView1.SelectedItems.Item(0).SubItems(18).Text _
                & vbCrLf & "Nr.: " & ListView1.SelectedItems.Item(0).SubItems(17).Text _
                & vbCrLf & "Data (ziua, luna, anul): " & ListView1.SelectedItems.Item(0).SubItems(19).Text, myFont3, brush, rectf, format)

            Dim dblSumaFaraTVA As Double = 0
            Dim dblSumaCuTVA As Double = 0
            Dim myChrFact As String()
            Dim nLinFact, j As Integer
            Dim nPozFact As Integer = 0
            ' The receipt amount is summed from the same line data: the value (field 4) and the
            ' VAT amount (field 6) of each line. Here dblSumaCuTVA holds only the VAT sum. Both
            ' fields must be numeric text, even for lines without VAT.
            myChrFact = Split(ListView1.SelectedItems.Item(0).SubItems(12).Text, "|")
            i = 0
            For nLinFact = 1 To Len(ListView1.SelectedItems.Item(0).SubItems(12).Text)
                If Mid(ListView1.SelectedItems.Item(0).SubItems(12).Text, nLinFact, 1) = "|" Then
                    nPozFact = nPozFact + 1
                End If
            Next
            nPozFact = nPozFact / 7

            For z = 1 To nPozFact
                ' Steps from the line's first field to field 4, then to field 6, then to the next
                ' line: seven fields per pass.
                i = i + 1 : i = i + 1 : i = i + 1 : i = i + 1
                dblSumaFaraTVA = dblSumaFaraTVA + CDbl(myChrFact(i))
                i = i + 1 : i = i + 1
                dblSumaCuTVA = dblSumaCuTVA + CDbl(myChrFact(i))
                i = i + 1
            Next

            ' The amount received is values plus VAT; for example, 150 + 28.5 = 178.5 in the
            ' invoice currency.
            Dim dblTotalBaza As Double = dblSumaFaraTVA + dblSumaCuTVA

            z = 1
            Dim myTmpSuma As String
            ' In LEI-only mode with a rate other than 1, the amount is converted to LEI; otherwise
            ' it stays in the invoice currency. "#,##0.00" uses the current culture's group and
            ' decimal separators.
            If CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text) <> 1 Then
                If bTipDoarLEI Then
                    myTmpSuma = (dblTotalBaza * CDbl(ListView1.SelectedItems.Item(0).SubItems(16).Text)).ToString("#,##0.00")
                Else
                    myTmpSuma = dblTotalBaza.ToString("#,##0.00")
                End If
            Else
                myTmpSuma = dblTotalBaza.ToString("#,##0.00")
            End If
            Dim myLen As Integer = Len(myTmpSuma)

            ' z ends at the position of the last comma in the amount text, or stays 1 when there
            ' is no comma.
            For j = 1 To myLen
                If Mid(myTmpSuma, j, 1) = "," Then
                    z = j
                End If
            Next
            Dim curmon, CentStr As String
            ' curmon is the currency name that goes with the amount; CentStr names the fractional
            ' unit: "bani" for LEI or RON, "cenţi" for any other currency.
            If bTipDoarLEI = True Then
                curmon = "LEI"
                CentStr = "bani"
            Else
                curmon = ListView1.SelectedItems.Item(0).SubItems(15).Text
                If curmon = "LEI" Or curmon = "RON" Then
                    CentStr = "bani"
                Else
                    CentStr = "cenţi"
                End If
            End If
            Dim finalsuma, part1, part2 As String
            ' Splits the amount text at the last comma before passing it to GetAllLitera. With
            ' "1.234,56", z is 6, part1 is "1.234," and part2 is "56", so both parts are passed,
            ' followed by curmon and CentStr. With "1.234,00", Val(part2) is 0 and the whole text
            ' is passed once. When there is no comma (z = 1), the whole text is passed. With a "."
            ' decimal separator, the last comma is a thousands separator, so the split happens
            ' there.
            If z = 1 Then
                finalsuma = GetAllLitera(myTmpSuma) & " " & curmon
            Else
                part1 = Mid(myTmpSuma, 1, z)
                part2 = Mid(myTmpSuma, z + 1, Len(myTmpSuma) - z)
                If Val(part2) = 0 Then
                    finalsuma = GetAllLitera(myTmpSuma) & " " & curmon
                Else
                    finalsuma = GetAllLitera(part1) & " " & curmon & " si " & GetAllLitera(part2) & " " & CentStr
                End If
            End If

            ' Receipt body under the header: the payer details from SubItems(4), (6), (5) and (7),
            ' the amount in digits and as returned by GetAllLitera, and the invoice's series,
            ' number and date. The demo build adds " DEMO" after the payer name.
            rectf = New RectangleF(x, y + 170, 750, 60)
            If bDemoVersion Then
                e.Graphics.DrawString("Am primit de la: " & ListView1.SelectedItems.Item(0).SubItems(4).Text _
                    & " DEMO, CIF/CUI/CNP: " & ListView1.SelectedItems.Item(0).SubItems(6).Text _
                    & ", Nr. ORC: " & ListView1.SelectedItems.Item(0).SubItems(5).Text _
                    & vbCrLf & "Adresa: " & ListView1.SelectedItems.Item(0).SubItems(7).Text _
                    & vbCrLf & "Suma de: " & myTmpSuma & " adică " & finalsuma _
                    & vbCrLf & "Reprezentând contravaloarea facturii seria " & ListView1.SelectedItems.Item(0).SubItems(1).Text _
                    & " numărul " & ListView1.SelectedItems.Item(0).Text & "/" & ListView1.SelectedItems.Item(0).SubItems(2).Text, myFont3, brush, rectf, format)
            Else
                e.Graphics.DrawString("Am primit de la: " & ListView1.SelectedItems.Item(0).SubItems(4).Text _
                    & ", CIF/CUI/CNP: " & ListView1.SelectedItems.Item(0).SubItems(6).Text _
                    & ", Nr. ORC: " & ListView1.SelectedItems.Item(0).SubItems(5).Text _
                    & vbCrLf & "Adresa: " & ListView1.SelectedItems.Item(0).SubItems(7).Text _
                    & vbCrLf & "Suma de: " & myTmpSuma & " adică " & finalsuma _
                    & vbCrLf & "Reprezentând contravaloarea facturii seria " & ListView1.SelectedItems.Item(0).SubItems(1).Text _
                    & " numărul " & ListView1.SelectedItems.Item(0).Text & "/" & ListView1.SelectedItems.Item(0).SubItems(2).Text, myFont3, brush, rectf, format)
            End If

            ' Cashier label near the bottom right of the receipt frame.
            rectf = New RectangleF(x + 560, y + 230, 190, 20)
            e.Graphics.DrawString("Casier,", myFont3, brush, rectf, format)
            ' Loads the logo the same way as on the invoice, placed at the top right of the
            ' receipt.
            If config.GetSetting("Logo") = "DA" Then
                Dim sTmpFile As String = System.IO.Path.GetDirectoryName _
                (System.Reflection.Assembly.GetExecutingAssembly.Location) & "/logo.tmp"
                If System.IO.File.Exists(sTmpFile) Then
                    Dim oldLogo As Image = PBLogo.Image
                    PBLogo.Image = New Bitmap(sTmpFile)
                    If oldLogo IsNot Nothing Then oldLogo.Dispose()
                    rectf = New RectangleF(x + 530, y + 10, 210, 80)
                    e.Graphics.DrawImage(PBLogo.Image, rectf)
                End If
            End If
        End If

        ' Pens, brushes and fonts are created for each page and released here, before the
        ' page-count logic.
        brush.Dispose()
        MyPen.Dispose()
        myFont5.Dispose()
        myFont4.Dispose()
        myFont3.Dispose()
        myFont2.Dispose()
        ' Check whether more pages must be printed
        pageCount = pageCount + 1

        ' While printing, pages continue until pageCount reaches ToPage. Printing 1 to 2 draws the
        ' invoice (pageCount 1 < 2, more pages), then the receipt (2 = 2, stop). Printing 1 to 1
        ' stops after the invoice. At the end pageCount and pageTotal go back to 0 and
        ' bStartPrinting is cleared, so the next preview starts from the invoice with the page
        ' count set afresh.
        If bStartPrinting = True Then
            If pageCount < PrintDocument1.PrinterSettings.ToPage Then
                e.HasMorePages = True
            Else
                pageCount = 0
                pageTotal = 0
                z = 1
                bStartPrinting = False
                e.HasMorePages = False
            End If
        Else
            ' In preview both pages are drawn, and the counters are reset after the second
            ' (pageCount 2 = pageTotal 2), so the next render of the preview starts at the invoice
            ' again.
            If pageCount < pageTotal Then
                e.HasMorePages = True
            Else
                pageCount = 0
                pageTotal = 0
                z = 1
                e.HasMorePages = False
            End If
        End If
    End Sub

End Class
