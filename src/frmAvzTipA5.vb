' Draws a goods accompanying notice ("aviz") for the row selected in one of two list views and
' hosts the preview window that shows it, with zoom, page navigation, help and printing. The print
' preview control and the print button both drive PrintDocument1, whose PrintPage handler reads
' the row's sub-items and the private settings file and draws the whole form. That handler also
' sets the page counters that the navigation buttons read, so navigation only has sensible limits
' after the preview has rendered at least once. The zoom menu items and the navigation buttons
' keep the three status labels in step with what the preview control shows.
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports System.IO
Imports System.Reflection

Public Class frmAvzTipA5
    ''' <summary>
    ''' Pages already emitted in the current print or preview pass. PrintPage increments it and
    ''' resets it to zero when the last page is done.
    ''' </summary>
    Dim pageCount As Integer = 0
    ''' <summary>
    ''' Page count for the current pass. Zero means no pass is in progress, so PrintPage sets it to
    ''' 1 on its first call.
    ''' </summary>
    Dim pageTotal As Integer = 0
    ''' <summary>
    ''' Zero-based index of the page shown in the preview. The status label shows it plus one.
    ''' </summary>
    Dim DisplayPage As Integer = 0
    ''' <summary>
    ''' Copy of pageTotal kept for the navigation buttons. PrintPage resets pageTotal after each
    ''' pass but leaves this value alone, so the last page number stays known.
    ''' </summary>
    Dim nNrOfPages As Integer
    Private Sub frmAvzTipA5_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MyBase.Dispose()
    End Sub
    Private Sub frmAvzTipA5_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Zoom 1 is 100%, which matches the initial status label text.
        PrintPreviewControl1.Zoom = 1

        ToolStripStatusLabel3.Text = "Zoom: 100%"
        ToolStripStatusLabel1.Text = "Pagina curentă: 1"

        PrintDocument1.DocumentName = CStr(1)
    End Sub
    Private Sub frmAvzTipA5_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        ' Each of the three status labels gets 205/640 of the form width. For example, a 640-pixel
        ' form gives 205-pixel labels, and a 1280-pixel form gives 410.
        ToolStripStatusLabel1.Width = (Me.Width) * 205 / 640
        ToolStripStatusLabel2.Width = (Me.Width) * 205 / 640
        ToolStripStatusLabel3.Width = (Me.Width) * 205 / 640
    End Sub
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ' Printing is always the whole document, so collation, print-to-file, selection and page
        ' ranges are turned off in the dialog.
        PrintDialog1.PrinterSettings.Collate = False
        PrintDialog1.AllowPrintToFile = False
        PrintDialog1.AllowSelection = False
        PrintDialog1.AllowSomePages = False

        PrintDialog1.Document = PrintDocument1

        If PrintDialog1.ShowDialog = DialogResult.OK Then
            ' The settings chosen in the dialog, such as printer and copies, are copied back onto
            ' the document before printing.
            PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings

            ' StandardPrintController prints without the default progress dialog that
            ' PrintDocument otherwise shows.
            PrintDocument1.PrintController = New Printing.StandardPrintController
            PrintDocument1.Print()
        End If
    End Sub
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ' Jumps to the first page. StartPage and DisplayPage are both zero-based.
        PrintPreviewControl1.StartPage = 0

        DisplayPage = 0

        ToolStripStatusLabel1.Text = "Pagina curentă: 1"
    End Sub
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        ' Already on the first page, so there is nothing earlier to show.
        If DisplayPage = 0 Then
            Exit Sub
        End If

        DisplayPage -= 1
        PrintPreviewControl1.StartPage = DisplayPage

        ToolStripStatusLabel1.Text = "Pagina curentă: " & CStr(DisplayPage + 1)
    End Sub
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        ' Stops at the last page index, nNrOfPages - 1. For example, with 1 page the button does
        ' nothing from index 0.
        If DisplayPage >= nNrOfPages - 1 Then
            Exit Sub
        End If

        DisplayPage += 1
        PrintPreviewControl1.StartPage = DisplayPage

        ToolStripStatusLabel1.Text = "Pagina curentă: " & CStr(DisplayPage + 1)
    End Sub
    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        ' Relies on nNrOfPages having been set by a PrintPage pass. With 1 page this goes to index
        ' 0 and the label shows 1.
        PrintPreviewControl1.StartPage = nNrOfPages - 1

        DisplayPage = nNrOfPages - 1

        ToolStripStatusLabel1.Text = "Pagina curentă: " & CStr(DisplayPage + 1)
    End Sub
    Private Sub LătimeaPaginiiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LătimeaPaginiiToolStripMenuItem.Click
        ' AutoZoom lets the preview control choose the scale to fit the window, so no fixed
        ' percentage is shown.
        PrintPreviewControl1.AutoZoom = True
        ToolStripStatusLabel3.Text = "Zoom: Auto"
    End Sub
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
    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        ' Opens the help file configured on HelpProvider1, with this form as the owner.
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace)
    End Sub
    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Draws one complete notice for the first selected row of the chosen list view. All layout is
    ''' in absolute offsets from the margin (x, y) = (35, 35): the header occupies 170 units, the
    ''' item table starts at y+170, and the footer starts at y+nTop. Every sub-item read below uses
    ''' SelectedItems(0), so a row must be selected before preview or print.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim x As Single = 35
        Dim y As Single = 35

        Dim sAntet As String = ""
        Dim nNrColumns As Integer = 1
        Dim nSpatiereLinii As Byte
        Dim sSpecificatii As String = ""
        Dim sDenumire As String = ""

        ' Determinăm ce anume listview de Avize se tipăreste.
        Dim lvAvize As ListView
        ' The flag bCautaTip decides the data source: the search form's list when set, otherwise
        ' the main form's list. Both must share the same column layout, because the indices below
        ' are fixed.
        If bCautaTip = True Then
            lvAvize = frmAvzCauta.ListView1
        Else
            lvAvize = frmMain.ListView4
        End If

        ' Citim opţiunile de configurare pentru formularul avizului de însoţire a mărfii.
        Dim oSettings As New AppSettings(AppSettings.Config.PrivateFile)

        Dim fontNormalBold10 As New Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Point)
        Dim fontNormalBold8 As New Font("Arial", 8, FontStyle.Bold, GraphicsUnit.Point)
        Dim fontNormal7 As New Font("Arial", 7, FontStyle.Regular, GraphicsUnit.Point)
        Dim fontNormal6 As New Font("Arial", 6, FontStyle.Regular, GraphicsUnit.Point)

        ' Setăm spaţierea liniilor facturii
        If oSettings.GetSetting("nNrLiniiText") = "" Then
            nSpatiereLinii = 24
        Else
            ' The setting is a line count that is scaled by 12. For example, "2" gives 24 (the
            ' same as the default), and "1.5" gives 18. A product above 255 makes CByte throw.
            nSpatiereLinii = CByte(Val(oSettings.GetSetting("nNrLiniiText")) * 12)
        End If

        ' There is only ever one page. The first call of a pass fixes the total at 1, publishes it
        ' to the navigation field and updates the page-count label.
        If pageTotal = 0 Then
            pageTotal = 1
            nNrOfPages = pageTotal
            ToolStripStatusLabel2.Text = "Număr de pagini: " & pageTotal
        End If

        Dim CuloareText As SolidBrush

        ' Culoarea textului facturii
        If oSettings.GetSetting("CuloareTextFac") = "" Then
            CuloareText = New SolidBrush(Color.Black)
        Else
            ' The colour is stored as the integer form of an ARGB value. CInt throws if the stored
            ' text is not numeric.
            CuloareText = New SolidBrush(Color.FromArgb(CInt(oSettings.GetSetting("CuloareTextFac"))))
        End If

        Dim CuloareLinii As Pen

        ' Culoarea liniilor facturii
        If oSettings.GetSetting("CuloareLiniiFac") = "" Then
            CuloareLinii = New Pen(Color.Black)
        Else
            CuloareLinii = New Pen(Color.FromArgb(CInt(oSettings.GetSetting("CuloareLiniiFac"))))
        End If

        Dim myFormat As StringFormat
        ' NoClip lets text run past its layout rectangle. With HotkeyPrefix None, an "&" in
        ' company or product names prints literally instead of becoming an underline marker.
        myFormat = New StringFormat(StringFormatFlags.NoClip)
        ' Turn off prefix interpretation.
        myFormat.HotkeyPrefix = Drawing.Text.HotkeyPrefix.None

        ' Outer frame of the header band, 750 wide by 170 high. The supplier, logo, title, number
        ' and buyer blocks all sit inside it.
        e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(New RectangleF(x, y, 750, 170)))

        myFormat.Alignment = StringAlignment.Near
        If bDemoVersion = True Then
            ' In demo mode, the supplier name comes from the settings file with a marker appended.
            ' Otherwise it uses the shared company name variable.
            sDenumire = "Furnizor: " & oSettings.GetSetting("Denumire") & " DEMO"
        Else
            sDenumire = "Furnizor: " & sDenumireFirma
        End If
        sDenumire = sDenumire & vbNewLine & "Nr. Reg. Com.: " & oSettings.GetSetting("NrRegCom")
        sDenumire = sDenumire & vbNewLine & "C.I.F.: " & oSettings.GetSetting("CIF")
        sDenumire = sDenumire & vbNewLine & "Sediul: " & oSettings.GetSetting("Sediul")
        sDenumire = sDenumire & vbNewLine & "Judeţul: " & oSettings.GetSetting("Judetul")
        ' The first bank account is always printed, with its currency in brackets only when a
        ' currency is configured.
        If oSettings.GetSetting("Valuta1") <> "" Then
            sDenumire = sDenumire & vbNewLine & "IBAN (" & oSettings.GetSetting("Valuta1") & "): " & oSettings.GetSetting("IBAN1")
        Else
            sDenumire = sDenumire & vbNewLine & "IBAN: " & oSettings.GetSetting("IBAN1")
        End If
        sDenumire = sDenumire & vbNewLine & "Banca: " & oSettings.GetSetting("Banca1")
        ' The second and third accounts, including their bank lines, appear only when their IBAN
        ' is set. Their currency is optional in the same way as the first.
        If oSettings.GetSetting("IBAN2") <> "" Then
            If oSettings.GetSetting("Valuta2") <> "" Then
                sDenumire = sDenumire & vbNewLine & "IBAN (" & oSettings.GetSetting("Valuta2") & "): " & oSettings.GetSetting("IBAN2")
            Else
                sDenumire = sDenumire & vbNewLine & "IBAN: " & oSettings.GetSetting("IBAN2")
            End If
            sDenumire = sDenumire & vbNewLine & "Banca: " & oSettings.GetSetting("Banca2")
        End If
        If oSettings.GetSetting("IBAN3") <> "" Then
            If oSettings.GetSetting("Valuta3") <> "" Then
                sDenumire = sDenumire & vbNewLine & "IBAN (" & oSettings.GetSetting("Valuta3") & "): " & oSettings.GetSetting("IBAN3")
            Else
                sDenumire = sDenumire & vbNewLine & "IBAN: " & oSettings.GetSetting("IBAN3")
            End If
            sDenumire = sDenumire & vbNewLine & "Banca: " & oSettings.GetSetting("Banca3")
        End If
        sDenumire = sDenumire & vbNewLine & "Capital social: " & oSettings.GetSetting("CapitalSocial")
        If oSettings.GetSetting("PunctDeLucru") <> "" Then
            sDenumire = sDenumire & vbNewLine & "Punct de lucru: " & oSettings.GetSetting("PunctDeLucru")
        End If
        sDenumire = sDenumire & vbNewLine & oSettings.GetSetting("AlteInformatii")
        ' The supplier block takes the left 260 units of the header. Lines beyond its height still
        ' draw because of NoClip.
        e.Graphics.DrawString(sDenumire, fontNormal7, CuloareText, New RectangleF(x, y, 260, 170), myFormat)

        If oSettings.GetSetting("Logo") = "DA" Then
            ' The logo is read from "logo.tmp" in the folder of the running assembly. If the file
            ' is missing, nothing is drawn.
            Dim sLogo As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) _
                                                                    & "/" & "logo" & ".tmp"

            If File.Exists(sLogo) = True Then
                ' The previous image is disposed before replacing it, because PrintPage runs again
                ' on every preview refresh or print.
                If PBLogo.Image IsNot Nothing Then PBLogo.Image.Dispose()
                ' The file bitmap is copied and the original disposed at End Using, so the file is
                ' not kept locked between renders.
                Using bmpLogo As New Bitmap(sLogo)
                    PBLogo.Image = New Bitmap(bmpLogo)
                End Using

                e.Graphics.DrawImage(PBLogo.Image, New RectangleF(x + 270, y + 5, 210, 80))

            End If
        End If

        myFormat.Alignment = StringAlignment.Center

        If bDemoVersion = True Then
            e.Graphics.DrawString("AVIZ DE ÎNSOŢIRE A MĂRFII DEMO", fontNormalBold10, CuloareText, New RectangleF(x + 270, y + 90, 210, 20), myFormat)
        Else
            e.Graphics.DrawString("AVIZ DE ÎNSOŢIRE A MĂRFII", fontNormalBold10, CuloareText, New RectangleF(x + 270, y + 90, 210, 20), myFormat)
        End If
        myFormat.Alignment = StringAlignment.Near

        e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(New RectangleF(x + 270, y + 120, 210, 35)))
        ' Column map of the list row: Text is the number, sub-item 1 is the series and sub-item 2
        ' is the date. Later reads use 3 for the due date, 4–10 for buyer details, 11 for
        ' expedition, 12 for items, 13 for specifications and 15 for the preparer.
        e.Graphics.DrawString("Seria: " & lvAvize.SelectedItems(0).SubItems(1).Text & vbNewLine & _
                              "Număr: " & lvAvize.SelectedItems(0).Text & vbNewLine & _
                              "Data (ziua, luna, anul): " & lvAvize.SelectedItems(0).SubItems(2).Text, fontNormal7, CuloareText, New RectangleF(x + 270, y + 120, 210, 35), myFormat)


        ' Date despre cumpărător.
        myFormat.Alignment = StringAlignment.Near

        ' The buyer block takes the right 260 units of the header (x+490 to x+750). Demo mode only
        ' appends the marker to the buyer name.
        If bDemoVersion = True Then
            e.Graphics.DrawString("Cumpărător: " & lvAvize.SelectedItems(0).SubItems(4).Text & " DEMO" & vbNewLine & _
                                  "Nr. Reg. Com.: " & lvAvize.SelectedItems(0).SubItems(5).Text & vbNewLine & _
                                  "C.I.F./C.N.P.: " & lvAvize.SelectedItems(0).SubItems(6).Text & vbNewLine & _
                                  "Sediul: " & lvAvize.SelectedItems(0).SubItems(7).Text & vbNewLine & _
                                  "Judeţul: " & lvAvize.SelectedItems(0).SubItems(8).Text & vbNewLine & _
                                  "IBAN: " & lvAvize.SelectedItems(0).SubItems(9).Text & vbNewLine & _
                                  "Banca: " & lvAvize.SelectedItems(0).SubItems(10).Text, fontNormal7, CuloareText, New RectangleF(x + 490, y, 260, 160), myFormat)
        Else
            e.Graphics.DrawString("Cumpărător: " & lvAvize.SelectedItems(0).SubItems(4).Text & vbNewLine & _
                                  "Nr. Reg. Com.: " & lvAvize.SelectedItems(0).SubItems(5).Text & vbNewLine & _
                                  "C.I.F./C.N.P.: " & lvAvize.SelectedItems(0).SubItems(6).Text & vbNewLine & _
                                  "Sediul: " & lvAvize.SelectedItems(0).SubItems(7).Text & vbNewLine & _
                                  "Judeţul: " & lvAvize.SelectedItems(0).SubItems(8).Text & vbNewLine & _
                                  "IBAN: " & lvAvize.SelectedItems(0).SubItems(9).Text & vbNewLine & _
                                  "Banca: " & lvAvize.SelectedItems(0).SubItems(10).Text, fontNormal7, CuloareText, New RectangleF(x + 490, y, 260, 160), myFormat)
        End If

        myFormat.Alignment = StringAlignment.Far
        ' Right-aligned in a strip ending at x+750, just above the table header at y+170.
        e.Graphics.DrawString("Monedă: LEI", fontNormal7, CuloareText, New RectangleF(x + 572, y + 158, 178, 9), myFormat)

        ' Adăugăm un fundal dacă este cazul.
        If oSettings.GetSetting("Fundal") = "DA" Then
            Dim sFundal As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) _
                                                                & "/" & "fundal" & ".tmp"

            If File.Exists(sFundal) = True Then
                If PBFundal.Image IsNot Nothing Then PBFundal.Image.Dispose()
                Using bmpFundal As New Bitmap(sFundal)
                    PBFundal.Image = New Bitmap(bmpFundal)
                End Using

                ' The optional background image is placed over the item table area, starting at
                ' y+210. It is loaded the same way as the logo, from "fundal.tmp".
                e.Graphics.DrawImage(PBFundal.Image, New RectangleF(x + 158, y + 210, 435, 130))
            End If
        End If

        'Data Scadentei şi specificatii
        If lvAvize.SelectedItems(0).SubItems(3).Text <> "" Then
            ' The specification text combines the due date line, if any, with free text from
            ' sub-item 13. It stays empty when both are empty, which later decides whether the
            ' specification box is drawn.
            sSpecificatii = "Data scadentă: " & lvAvize.SelectedItems(0).SubItems(3).Text & vbNewLine
        End If
        If lvAvize.SelectedItems(0).SubItems(13).Text <> "" Then
            sSpecificatii &= lvAvize.SelectedItems(0).SubItems(13).Text
        End If

        ' nSuma1 collects the value column. nSuma2 is never added to, so the total equals nSuma1.
        Dim nSuma1, nSuma2, nSuma3 As Double
        nSuma1 = 0
        nSuma2 = 0
        nSuma3 = 0

        myFormat.Alignment = StringAlignment.Center
        ' Top of the footer band relative to y, giving 35 + 345 = 380 on the page. The item table
        ' area above it is 205 + 140.
        Dim nTop As Integer = 345
        e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(New RectangleF(x, y + 170, 40, 25)))
        e.Graphics.DrawString("Nr. crt.", fontNormal7, CuloareText, New RectangleF(x, y + 170, 40, 25), myFormat)
        e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(New RectangleF(x + 40, y + 170, 362, 25)))
        e.Graphics.DrawString("Specificaţia" & vbNewLine & "(produse, ambalaje, etc.)", fontNormal7, CuloareText, New RectangleF(x + 40, y + 170, 362, 25), myFormat)
        e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(New RectangleF(x + 402, y + 170, 40, 25)))
        e.Graphics.DrawString("U.M.", fontNormal7, CuloareText, New RectangleF(x + 402, y + 170, 40, 25), myFormat)
        e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(New RectangleF(x + 442, y + 170, 84, 25)))
        e.Graphics.DrawString("Cantitatea livrată", fontNormal7, CuloareText, New RectangleF(x + 442, y + 170, 84, 25), myFormat)
        e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(New RectangleF(x + 526, y + 170, 112, 25)))
        e.Graphics.DrawString("Preţ unitar" & vbNewLine & "(fără T.V.A.)", fontNormal7, CuloareText, New RectangleF(x + 526, y + 170, 112, 25), myFormat)
        e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(New RectangleF(x + 638, y + 170, 112, 25)))
        e.Graphics.DrawString("Valoarea", fontNormal7, CuloareText, New RectangleF(x + 638, y + 170, 112, 25), myFormat)

        ' Afişăm coloanele cu numere ordinale.
        e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(New RectangleF(x, y + 195, 40, 10)))
        ' The column number row under the headers. The "5 (3x4)" label marks the value column as
        ' quantity times unit price, but the code prints the stored value rather than multiplying.
        e.Graphics.DrawString("0", fontNormal6, CuloareText, New RectangleF(x, y + 195, 40, 10), myFormat)
        e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(New RectangleF(x + 40, y + 195, 362, 10)))
        e.Graphics.DrawString("1", fontNormal6, CuloareText, New RectangleF(x + 40, y + 195, 362, 10), myFormat)
        e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(New RectangleF(x + 402, y + 195, 40, 10)))
        e.Graphics.DrawString("2", fontNormal6, CuloareText, New RectangleF(x + 402, y + 195, 40, 10), myFormat)
        e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(New RectangleF(x + 442, y + 195, 84, 10)))
        e.Graphics.DrawString("3", fontNormal6, CuloareText, New RectangleF(x + 442, y + 195, 84, 10), myFormat)
        e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(New RectangleF(x + 526, y + 195, 112, 10)))
        e.Graphics.DrawString("4", fontNormal6, CuloareText, New RectangleF(x + 526, y + 195, 112, 10), myFormat)
        e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(New RectangleF(x + 638, y + 195, 112, 10)))
        e.Graphics.DrawString("5 (3x4)", fontNormal6, CuloareText, New RectangleF(x + 638, y + 195, 112, 10), myFormat)

        'Detalii privind produsele.
        Dim nInaltimeCasuta As Integer
        ' When a specification line is present, the item boxes lose 25 units so that the
        ' specification box fits before the footer. Example: 35 + 205 + 115 = 355, which is
        ' exactly where that box starts.
        If sSpecificatii <> "" Then
            nInaltimeCasuta = 140 - 25
        Else
            nInaltimeCasuta = 140
        End If
        e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(New RectangleF(x, y + 205, 40, nInaltimeCasuta)))
        e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(New RectangleF(x + 40, y + 205, 362, nInaltimeCasuta)))
        e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(New RectangleF(x + 402, y + 205, 40, nInaltimeCasuta)))
        e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(New RectangleF(x + 442, y + 205, 84, nInaltimeCasuta)))
        e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(New RectangleF(x + 526, y + 205, 112, nInaltimeCasuta)))
        e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(New RectangleF(x + 638, y + 205, 112, nInaltimeCasuta)))

        'Detalii privind produsele.
        Dim str() As String = Split(lvAvize.SelectedItems(0).SubItems(12).Text, Chr(124) & "")
        Dim j, k As Integer
        j = 0
        k = 0
        Dim iPozitie, iNumar As Integer
        iPozitie = 1
        iNumar = 0
        ' Sub-item 12 holds item rows as pipe-separated fields, five per row. The row count is the
        ' number of pipe characters divided by 5.
        Dim sLinieOrig As Integer = Len(lvAvize.SelectedItems(0).SubItems(12).Text)
        For iPozitie = 1 To sLinieOrig
            If Mid(lvAvize.SelectedItems(0).SubItems(12).Text, iPozitie, 1) = Chr(124) & "" Then
                iNumar += 1
            End If
        Next
        ' "/" gives a Double that is rounded on assignment to Integer. For example,
        ' "A|buc|2|10|20|B|kg|1|5|5|" has 10 pipes and gives 2 rows, and 9 pipes gives 1.8, which
        ' also rounds to 2.
        iNumar = iNumar / 5

        For k = 1 To iNumar
            myFormat.Dispose()
            myFormat = New StringFormat(StringFormatFlags.NoClip)
            myFormat.Alignment = StringAlignment.Center
            ' Row k is drawn at y + 205 + (k-1) × line spacing. With spacing 24, row 3 starts at
            ' 35 + 205 + 48 = 288.
            e.Graphics.DrawString(k, fontNormal7, CuloareText, New RectangleF(x, y + 205 + (k - 1) * nSpatiereLinii, 40, nSpatiereLinii), myFormat)

            myFormat.Dispose()
            myFormat = New StringFormat(StringFormatFlags.NoClip)
            myFormat.Alignment = StringAlignment.Near
            ' j walks the split array in order: description, unit, quantity, unit price and value.
            ' Each row advances j by exactly five.
            e.Graphics.DrawString(str(j), fontNormal7, CuloareText, New RectangleF(x + 40, y + 205 + (k - 1) * nSpatiereLinii, 362, nSpatiereLinii), myFormat)
            j += 1

            myFormat.Dispose()
            myFormat = New StringFormat(StringFormatFlags.NoClip)
            myFormat.Alignment = StringAlignment.Center
            e.Graphics.DrawString(str(j), fontNormal7, CuloareText, New RectangleF(x + 402, y + 205 + (k - 1) * nSpatiereLinii, 40, nSpatiereLinii), myFormat)
            j += 1
            e.Graphics.DrawString(str(j), fontNormal7, CuloareText, New RectangleF(x + 442, y + 205 + (k - 1) * nSpatiereLinii, 84, nSpatiereLinii), myFormat)
            j += 1
            ' Price and value are parsed with CDbl, which follows the current culture, and then
            ' formatted with the shared sZecimale pattern. Non-numeric fields throw.
            e.Graphics.DrawString(CDbl(str(j)).ToString(sZecimale), fontNormal7, CuloareText, New RectangleF(x + 526, y + 205 + (k - 1) * nSpatiereLinii, 112, nSpatiereLinii), myFormat)
            j += 1
            e.Graphics.DrawString(CDbl(str(j)).ToString(sZecimale), fontNormal7, CuloareText, New RectangleF(x + 638, y + 205 + (k - 1) * nSpatiereLinii, 112, nSpatiereLinii), myFormat)
            ' Only the value field is summed. Quantity times price is never recomputed here.
            nSuma1 += CDbl(str(j))
            j += 1
            ' Optional separator drawn along the top edge of each row across the full 750-unit
            ' width, controlled by a stored setting.
            If oSettings.GetSetting("bLinieDesp") <> "" Then
                If oSettings.GetSetting("bLinieDesp") = True Then
                    e.Graphics.DrawLine(CuloareLinii, x, y + 205 + ((k - 1) * nSpatiereLinii), x + 750, y + 205 + ((k - 1) * nSpatiereLinii))
                End If
            End If
        Next k

        nSuma3 = nSuma1 + nSuma2

        ' Tipărim data scadentei şi specificaţia.
        myFormat.Alignment = StringAlignment.Near
        ' Placed 25 units above the footer, in the space freed when the item boxes were shortened.
        If sSpecificatii <> "" Then
            e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(New RectangleF(x, y + nTop - 25, 750, 25)))
            e.Graphics.DrawString(sSpecificatii, fontNormal7, CuloareText, New RectangleF(x, y + nTop - 25, 750, 25), myFormat)
        End If

        e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(New RectangleF(x, y + nTop, 140, 100)))
        e.Graphics.DrawString("Semnătura şi ştampila furnizorului", fontNormal7, CuloareText, New RectangleF(x, y + nTop, 140, 100), myFormat)

        ' "||||" is five empty fields, meaning no preparer. Otherwise, sub-item 15 splits into
        ' name, document type, series, number and personal code, all five of which are read.
        If lvAvize.SelectedItems(0).SubItems(15).Text <> "||||" Then
            Dim sIntocmit() As String = Split(lvAvize.SelectedItems(0).SubItems(15).Text, Chr(124) & "")
            e.Graphics.DrawString("Întocmit de:" & vbNewLine & sIntocmit(0) & vbNewLine _
                                  & sIntocmit(1) & " seria " & sIntocmit(2) & " nr. " & sIntocmit(3) & " CNP: " & sIntocmit(4), fontNormal6, CuloareText, New RectangleF(x, y + nTop + 60, 100, 40), myFormat)
        End If

        e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(New RectangleF(x + 140, y + nTop, 274, 100)))
        ' The same array is reused for the expedition sub-item. It must split into at least eight
        ' fields: delegate, ID series, number, issuer, transport, vehicle number, date and time.
        str = Split(lvAvize.SelectedItems(0).SubItems(11).Text, Chr(124) & "")
        e.Graphics.DrawString("Date privind expediţia" & vbNewLine & "Numele delegatului " & str(0) & vbNewLine _
                              & "B.I./C.I. seria " & str(1) & " nr. " & str(2) & vbNewLine & "eliberat(ă) de " & str(3) & vbNewLine _
                              & "Mijlocul de transport " & str(4) & " nr. " & str(5) & vbNewLine _
                              & "Expedierea s-a făcut în prezenţa noastră la" & vbNewLine & "data de " & str(6) & " ora " & str(7), fontNormal7, CuloareText, New RectangleF(x + 140, y + nTop, 274, 100), myFormat)

        e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(New RectangleF(x + 414, y + nTop, 224, 100)))
        e.Graphics.DrawString("Semnătura de primire", fontNormal7, CuloareText, New RectangleF(x + 414, y + nTop, 224, 100), myFormat)

        myFormat.Alignment = StringAlignment.Center
        e.Graphics.DrawRectangle(CuloareLinii, Rectangle.Truncate(New RectangleF(x + 638, y + nTop, 112, 100)))
        ' The total box repeats the value column's right edge. The sum is formatted with thousands
        ' separators and two decimals, for example 1234.5 becomes "1,234.50" in an English
        ' culture.
        e.Graphics.DrawString("Total de plată", fontNormal7, CuloareText, New RectangleF(x + 638, y + nTop, 112, 100), myFormat)
        ' Suma finală de plată
        e.Graphics.DrawString(nSuma3.ToString("#,##0.00"), fontNormalBold8, CuloareText, New RectangleF(x + 638, y + nTop + 20, 112, 48), myFormat)
        myFormat.Alignment = StringAlignment.Near

        ' Tipăreşte semnătura.
        myFormat.Alignment = StringAlignment.Far
        e.Graphics.DrawString("Tipărit cu invoiceXP", fontNormal6, CuloareText, New RectangleF(x + 580, y + nTop + 100, 170, 10), myFormat)

        ' The brushes, pen, format and fonts are created per page, so they are released at the end
        ' of each call.
        CuloareText.Dispose()
        CuloareLinii.Dispose()
        myFormat.Dispose()
        fontNormalBold10.Dispose()
        fontNormalBold8.Dispose()
        fontNormal7.Dispose()
        fontNormal6.Dispose()


        ' With pageTotal fixed at 1, the first call makes pageCount 1. That is not below 1, so the
        ' else branch always ends the document.
        pageCount += 1

        If pageCount < pageTotal Then
            e.HasMorePages = True
        Else
            ' The counters reset so that the next preview refresh or print starts a new pass, and
            ' sets pageTotal again on its first page.
            pageCount = 0
            pageTotal = 0
            nNrColumns = 1
            e.HasMorePages = False
        End If
    End Sub
End Class
