''' <summary>
''' Builds a one-page goods-accompanying notice from the row selected in a list view, for on-screen
''' preview and for printing. Either frmAvzCauta.ListView1 or frmMain.ListView4 supplies the row,
''' chosen by GeneralProc.bCautaTip. PrintDocument1_PrintPage draws the whole page from that row's
''' subitems and from values read through AppSettings. PrintPage also sets pageTotal and nNrOfPages,
''' which the toolstrip buttons then use to move PrintPreviewControl1 between pages while
''' DisplayPage tracks the shown page. The zoom menu items set the control's zoom factor and echo it
''' in a status label. pageCount and pageTotal persist across PrintPage calls and are reset after
''' the last page, so a preview and a later Print each start a fresh job.
''' </summary>
Public Class frmAvzTipA4
    ''' <summary>
    ''' Pages rendered so far in the current job; PrintPage compares it with pageTotal and puts it
    ''' back to zero after the last page.
    ''' </summary>
    Private pageCount As Integer = 0
    ''' <summary>
    ''' Zero means no job is in progress; the first PrintPage call of a job sets it to 1, the fixed
    ''' page count of this document.
    ''' </summary>
    Private pageTotal As Integer = 0
    ''' <summary>
    ''' Zero-based index of the page shown in the preview; the status label always shows it plus
    ''' one.
    ''' </summary>
    Private DisplayPage As Integer = 0
    ''' <summary>
    ''' Page count used to bound navigation; it is only set once PrintPage has run, so the next and
    ''' last buttons depend on a preview having been rendered.
    ''' </summary>
    Private nNrOfPages As Integer
    Private Sub frmAvzTipA4_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Disposing here releases the form together with its preview control, picture boxes and
        ' print components as soon as it closes.
        Me.Dispose()
    End Sub

    Private Sub frmAvzTipA4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A zoom factor of 1 is 100%, matching the label text set next.
        PrintPreviewControl1.Zoom = 1
        ToolStripStatusLabel3.Text = "Zoom: 100%"
        ToolStripStatusLabel1.Text = "Pagina curentă: 1"
        ' The integer is converted implicitly to the text "1", which becomes the job name in the
        ' print queue.
        PrintDocument1.DocumentName = 1
    End Sub

    Private Sub frmAvzTipA4_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Each of the three status labels gets 205/640 of the form width. For example, a 640-wide
        ' form gives 205 each and a 1280-wide form gives 410; the Double result is rounded into
        ' the Integer width.
        ToolStripStatusLabel1.Width = (Me.Width * 205) / 640
        ToolStripStatusLabel2.Width = (Me.Width * 205) / 640
        ToolStripStatusLabel3.Width = (Me.Width * 205) / 640
    End Sub

    '////////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    'Toolstrip
    '////////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        'Tipareste
        'Take the Print option chosen from the PrintDialog and assign it 
        'to the PrintDocument.
        PrintDialog1.PrinterSettings.Collate = False
        ' Only whole-document printing to a real printer is offered; there are no page ranges,
        ' selection or file output.
        PrintDialog1.AllowPrintToFile = False
        PrintDialog1.AllowSelection = False
        PrintDialog1.AllowSomePages = False
        ' Linking the document lets the dialog start from, and edit, the printer settings of
        ' PrintDocument1.
        PrintDialog1.Document = PrintDocument1

        If PrintDialog1.ShowDialog() = DialogResult.OK Then
            PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
            ' StandardPrintController sends pages to the printer without the default progress
            ' dialog.
            PrintDocument1.PrintController = New Printing.StandardPrintController
            ' Print raises the same PrintPage handler as the preview; the counters were reset at
            ' the end of the previous job, so the page is drawn from the start.
            PrintDocument1.Print()
        End If

    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        'Prima pagina
        PrintPreviewControl1.StartPage = 0
        ' DisplayPage is kept in step with StartPage so the previous and next buttons count from
        ' the first page.
        DisplayPage = 0
        ToolStripStatusLabel1.Text = "Pagina curentă: 1"
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        'Pagina anterioara
        If DisplayPage <> 0 Then
            DisplayPage = DisplayPage - 1
            PrintPreviewControl1.StartPage = DisplayPage
            ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
        End If

    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        'Pagina urmatoare
        If DisplayPage < (nNrOfPages - 1) Then
            DisplayPage = DisplayPage + 1
            PrintPreviewControl1.StartPage = DisplayPage
            ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
        End If

    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        'Ultima pagina
        PrintPreviewControl1.StartPage = nNrOfPages - 1
        DisplayPage = nNrOfPages - 1
        ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
    End Sub

    'Zoom
    Private Sub LătimeaPaginiiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LătimeaPaginiiToolStripMenuItem.Click
        ' AutoZoom lets the control scale the page to fit its area, so no fixed percentage can be
        ' shown.
        PrintPreviewControl1.AutoZoom = True
        ToolStripStatusLabel3.Text = "Zoom: Auto"
    End Sub

    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        ' Zoom is a plain factor: 4 shows 400%, 0.5 shows 50%, and so on for the items below.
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
        'Ajutor
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace)
    End Sub

    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        ' Close raises FormClosing, which disposes the form.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Called once per page by both preview and printing. Each call draws the header, item table
    ''' and footer with absolute offsets from mLeft and mTop, then reports through HasMorePages
    ''' whether another page follows.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Origin of the whole layout; every box below is offset from these two values, so changing
        ' them moves the entire page.
        Dim mTop As Single = 35
        Dim mLeft As Single = 35

        Dim cumparator As String = ""
        Dim i As Integer
        Dim iPage As Integer = 1
        ' Height of each item row. As a Byte it holds 0 to 255, so the settings value, multiplied
        ' by 15, must stay at 17 or less.
        Dim nNrLiniiText As Byte
        Dim Mesaj As String = ""
        Dim LW As ListView 'Se foloseste pentru a sti daca se face tipar sau preview pentru aviz

        ' All document data comes from LW.SelectedItems(0), so a row must be selected in the
        ' chosen list before preview or printing, or indexing item 0 fails.
        If GeneralProc.bCautaTip = True Then LW = frmAvzCauta.ListView1 Else LW = frmMain.ListView4

        ' Settings are read from the private config file; an empty result is treated throughout as
        ' "not set".
        Dim SettingsXML As New AppSettings(AppSettings.Config.PrivateFile)

        ' sTexts and styles: **********************************************************************************************************
        Dim fontTitleTitle As New Font("Arial", 15, FontStyle.Bold, GraphicsUnit.Point)
        Dim fontTitle1 As New Font("Arial", 11, FontStyle.Bold, GraphicsUnit.Point)
        Dim fontTitle2 As New Font("Arial", 9, FontStyle.Regular, GraphicsUnit.Point)
        Dim fontTitle3 As New Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Point)

        'Setări imprimare
        If SettingsXML.GetSetting("nNrLiniiText") = "" Then
            nNrLiniiText = 30
        Else
            nNrLiniiText = (Val(SettingsXML.GetSetting("nNrLiniiText")) * 15)
        End If

        ' A zero total marks the first call of a job. The page count is fixed at one, copied to
        ' nNrOfPages for navigation and shown in the status bar.
        If pageTotal = 0 Then
            pageTotal = 1 'doar pagina 1 pentru aviz
            nNrOfPages = pageTotal
            ToolStripStatusLabel2.Text = "Număr de pagini: " & pageTotal
        End If

        'Culori si peniti
        Dim myBrush As SolidBrush
        ' The colour setting holds an ARGB integer as text, converted for Color.FromArgb; e.g.
        ' "-16777216" is opaque black.
        If SettingsXML.GetSetting("CuloareTextFac") = "" Then
            myBrush = New SolidBrush(Color.Black) 'Avem text negru
        Else
            myBrush = New SolidBrush(Color.FromArgb(SettingsXML.GetSetting("CuloareTextFac"))) 'Avem text cu alta culoare
        End If

        Dim myPen2 As Pen
        If SettingsXML.GetSetting("CuloareLiniiFac") = "" Then
            myPen2 = New Pen(Color.Black) 'Avem linie neagra
        Else
            myPen2 = New Pen(Color.FromArgb(SettingsXML.GetSetting("CuloareLiniiFac"))) 'Avem linie alta
        End If

        'Partea introductiva pentan la tablul principal
        Dim rect10 As RectangleF = New RectangleF(mLeft, mTop, 750, 220) 'Ramasorul general pentru antet
        e.Graphics.DrawRectangle(myPen2, Rectangle.Truncate(rect10))
        ' NoClip lets long text run past the bottom of its rectangle instead of being cut off.
        Dim Sf As New StringFormat(StringFormatFlags.NoClip)
        Dim myString As String = ""

        Sf.Alignment = StringAlignment.Near
        ' With no hotkey prefix, an '&' in a company name prints literally instead of being hidden
        ' as an underline marker.
        Sf.HotkeyPrefix = Drawing.Text.HotkeyPrefix.None

        ' Demo mode prints the name from settings with " DEMO" appended; otherwise the global
        ' sDenumireFirma is used.
        If bDemoVersion = True Then
            myString = "Furnizor: " & SettingsXML.GetSetting("Denumire") & " DEMO"
        Else
            myString = "Furnizor: " & sDenumireFirma
        End If
        myString = myString & vbCrLf & "Nr. Reg. Com.: " & SettingsXML.GetSetting("NrRegCom")
        myString = myString & vbCrLf & "C.I.F.: " & SettingsXML.GetSetting("CIF")
        myString = myString & vbCrLf & "Sediul: " & SettingsXML.GetSetting("Sediul")
        myString = myString & vbCrLf & "Judeţul: " & SettingsXML.GetSetting("Judetul")
        ' The first account is always printed, labelled with its currency when Valuta1 is set; the
        ' second and third appear only when their IBAN is set.
        If SettingsXML.GetSetting("Valuta1") <> "" Then
            myString = myString & vbCrLf & "IBAN (" & SettingsXML.GetSetting("Valuta1") & "): " & SettingsXML.GetSetting("IBAN1")
        Else
            myString = myString & vbCrLf & "IBAN: " & SettingsXML.GetSetting("IBAN1")
        End If

        myString = myString & vbCrLf & "Banca: " & SettingsXML.GetSetting("Banca1")
        If SettingsXML.GetSetting("IBAN2") <> "" Then
            If SettingsXML.GetSetting("Valuta2") <> "" Then
                myString = myString & vbCrLf & "IBAN (" & SettingsXML.GetSetting("Valuta2") & "): " & SettingsXML.GetSetting("IBAN2")
            Else
                myString = myString & vbCrLf & "IBAN: " & SettingsXML.GetSetting("IBAN2")
            End If
            myString = myString & vbCrLf & "Banca: " & SettingsXML.GetSetting("Banca2")
        End If
        If SettingsXML.GetSetting("IBAN3") <> "" Then
            If SettingsXML.GetSetting("Valuta3") <> "" Then
                myString = myString & vbCrLf & "IBAN (" & SettingsXML.GetSetting("Valuta3") & "): " & SettingsXML.GetSetting("IBAN3")
            Else
                myString = myString & vbCrLf & "IBAN: " & SettingsXML.GetSetting("IBAN3")
            End If

            myString = myString & vbCrLf & "Banca: " & SettingsXML.GetSetting("Banca3")
        End If

        myString = myString & vbCrLf & "Capital social: " & SettingsXML.GetSetting("CapitalSocial")
        If SettingsXML.GetSetting("PunctDeLucru") <> "" Then
            myString = myString & vbCrLf & "Punct de lucru: " & SettingsXML.GetSetting("PunctDeLucru")
        End If

        ' AlteInformatii is always appended after a line break, so an empty value just leaves a
        ' blank last line.
        myString = myString & vbCrLf & SettingsXML.GetSetting("AlteInformatii")

        ' The supplier block is limited to the left 270-wide column of the header frame.
        rect10 = New RectangleF(mLeft, mTop, 270, 220) 'Ramasorul pentru primul text
        e.Graphics.DrawString(myString, fontTitle2, myBrush, rect10, Sf)

        'Logo, sloganul si fundalul sunt doar pentru FACTURI
        If SettingsXML.GetSetting("Logo") = "DA" Then
            Dim sFile As String = System.IO.Path.GetDirectoryName _
                    (System.Reflection.Assembly.GetExecutingAssembly.Location) & "/logo.tmp"
            If System.IO.File.Exists(sFile) Then 'Exista imaginea logo-ului
                ' The previous bitmap is disposed first because it keeps its source file open, and
                ' a new one is loaded on every page render.
                If PBLogo.Image IsNot Nothing Then PBLogo.Image.Dispose()
                PBLogo.Image = New Bitmap(sFile)
                rect10 = New RectangleF(mLeft + 270, mTop + 5, 210, 80) 'Ramasorul pentru imaginea logo-ului
                e.Graphics.DrawImage(PBLogo.Image, rect10)
            End If
        End If

        ' The background image is drawn before the table, so the grid and item text are painted on
        ' top of it.
        If SettingsXML.GetSetting("Fundal") = "DA" Then
            Dim sFile As String = System.IO.Path.GetDirectoryName _
                    (System.Reflection.Assembly.GetExecutingAssembly.Location) & "/fundal.tmp"
            If System.IO.File.Exists(sFile) Then 'Exista imaginea fundalului
                If PBFundal.Image IsNot Nothing Then PBFundal.Image.Dispose()
                PBFundal.Image = New Bitmap(sFile)
                rect10 = New RectangleF(mLeft + 158, mTop + 470, 435, 130) 'Ramasorul pentru imaginea fundalului
                e.Graphics.DrawImage(PBFundal.Image, rect10)
            End If
        End If

        Sf.Alignment = StringAlignment.Center

        'Al treilea element este doar pentru aviz SERIA SI NUMARUL DE FACTURA
        rect10 = New RectangleF(mLeft + 270, mTop + 90, 210, 55) 'Ramasorul pentru titlu1 si 2
        If bDemoVersion = True Then
            e.Graphics.DrawString("AVIZ DE ÎNSOŢIRE A MĂRFII DEMO", fontTitleTitle, myBrush, rect10, Sf)
        Else
            e.Graphics.DrawString("AVIZ DE ÎNSOŢIRE A MĂRFII", fontTitleTitle, myBrush, rect10, Sf)
        End If
        Sf.Alignment = StringAlignment.Near

        'Al patrulea element este doar pentru aviz DATELE AVIZUlUI
        rect10 = New RectangleF(mLeft + 270, mTop + 155, 210, 45) 'Ramasorul pentru titlu1 si 2
        e.Graphics.DrawRectangle(myPen2, Rectangle.Truncate(rect10))
        ' Series comes from subitem 1, the number from the item text, and the date from subitem 2.
        e.Graphics.DrawString("Seria: " & LW.SelectedItems(0).SubItems(1).Text & vbCrLf & "Numãr: " & _
        LW.SelectedItems(0).Text & vbCrLf & "Data (ziua, luna, anul): " & LW.SelectedItems(0).SubItems(2).Text, fontTitle2, myBrush, rect10, Sf)
        Sf.Alignment = StringAlignment.Near

        'Al cincilea este pentru denumirea cumparatorului
        rect10 = New RectangleF(mLeft + 480, mTop, 250, 200) 'Ramasorul pentru denumirea cumparatorului
        ' Buyer data occupies subitems 4 to 10 in the order printed; demo mode only appends "
        ' DEMO" to the buyer name.
        If bDemoVersion = True Then
            e.Graphics.DrawString("Cumpărător: " & LW.SelectedItems(0).SubItems(4).Text & " DEMO" & vbCrLf & _
            "Nr. Reg. Com.: " & LW.SelectedItems(0).SubItems(5).Text & vbCrLf & _
             "C.I.F./C.N.P.: " & LW.SelectedItems(0).SubItems(6).Text & vbCrLf & _
             "Sediul: " & LW.SelectedItems(0).SubItems(7).Text & vbCrLf & _
             "Judeţul: " & LW.SelectedItems(0).SubItems(8).Text & vbCrLf & _
             "IBAN: " & LW.SelectedItems(0).SubItems(9).Text & vbCrLf & _
             "Banca: " & LW.SelectedItems(0).SubItems(10).Text, fontTitle2, myBrush, rect10, Sf)
        Else
            e.Graphics.DrawString("Cumpărător: " & LW.SelectedItems(0).SubItems(4).Text & vbCrLf & _
            "Nr. Reg. Com.: " & LW.SelectedItems(0).SubItems(5).Text & vbCrLf & _
             "C.I.F./C.N.P.: " & LW.SelectedItems(0).SubItems(6).Text & vbCrLf & _
             "Sediul: " & LW.SelectedItems(0).SubItems(7).Text & vbCrLf & _
             "Judeţul: " & LW.SelectedItems(0).SubItems(8).Text & vbCrLf & _
             "IBAN: " & LW.SelectedItems(0).SubItems(9).Text & vbCrLf & _
             "Banca: " & LW.SelectedItems(0).SubItems(10).Text, fontTitle2, myBrush, rect10, Sf)
        End If

        ' Far alignment right-aligns the currency text; 510 + 240 ends at the frame's right edge,
        ' 750.
        Sf.Alignment = StringAlignment.Far

        'doar moneda
        rect10 = New RectangleF(mLeft + 510, mTop + 200, 240, 20) 'Ramasorul pentru denumirea cumparatorului
        e.Graphics.DrawString("Monedă: LEI", fontTitle2, myBrush, rect10, Sf)

        ' Mesaj collects the due date (subitem 3) and the amount in words (subitem 13). When
        ' either is present, the table is shortened to make room for a message box.
        If LW.SelectedItems(0).SubItems(3).Text <> "" Then ' Aviz
            'data scadeta
            Mesaj = "Data scadentă: " & LW.SelectedItems(0).SubItems(3).Text & vbCrLf
        End If


        If LW.SelectedItems(0).SubItems(13).Text <> "" Then ' Total de plata in litere, doar pentru facturi
            Mesaj = Mesaj & LW.SelectedItems(0).SubItems(13).Text
        End If

        '***********************************************************************************************
        Sf.Alignment = StringAlignment.Center

        ' TVATotal stays zero here, so Total equals the sum of the value column.
        Dim TVATotal As Double = 0
        Dim TotalProduse As Double = 0
        Dim Total As Double = 0

        ' Top offset of the footer band. The table body starts at 276 and 276 + 573 = 849; with a
        ' message it is 276 + 528 = 804, leaving exactly 45 for the message box.
        Dim nr As Integer = 849

        'Antet
        rect10 = New RectangleF(mLeft, mTop + 220, 40, 40)
        e.Graphics.DrawRectangle(myPen2, Rectangle.Truncate(rect10))
        e.Graphics.DrawString("Nr. crt.", fontTitle2, myBrush, rect10, Sf)
        rect10 = New RectangleF(mLeft + 40, mTop + 220, 362, 40)
        e.Graphics.DrawRectangle(myPen2, Rectangle.Truncate(rect10))
        e.Graphics.DrawString("Specificaţia" & vbCrLf & "(produse, ambalaje, etc.)", fontTitle2, myBrush, rect10, Sf)
        rect10 = New RectangleF(mLeft + 402, mTop + 220, 40, 40)
        e.Graphics.DrawRectangle(myPen2, Rectangle.Truncate(rect10))
        e.Graphics.DrawString("U.M.", fontTitle2, myBrush, rect10, Sf)
        rect10 = New RectangleF(mLeft + 442, mTop + 220, 84, 40)
        e.Graphics.DrawRectangle(myPen2, Rectangle.Truncate(rect10))
        e.Graphics.DrawString("Cantitatea", fontTitle2, myBrush, rect10, Sf)
        rect10 = New RectangleF(mLeft + 526, mTop + 220, 112, 40)
        e.Graphics.DrawRectangle(myPen2, Rectangle.Truncate(rect10))
        e.Graphics.DrawString("Preţ unitar" & vbCrLf & "(fără T.V.A.)", fontTitle2, myBrush, rect10, Sf)
        rect10 = New RectangleF(mLeft + 638, mTop + 220, 112, 40)
        e.Graphics.DrawRectangle(myPen2, Rectangle.Truncate(rect10))
        e.Graphics.DrawString("Valoarea", fontTitle2, myBrush, rect10, Sf)
        ' A 16-high row numbers the columns 0 to 5; the last cell notes that value is quantity
        ' times price.
        rect10 = New RectangleF(mLeft, mTop + 260, 40, 16)
        e.Graphics.DrawRectangle(myPen2, Rectangle.Truncate(rect10))
        e.Graphics.DrawString("0", fontTitle3, myBrush, rect10, Sf)
        rect10 = New RectangleF(mLeft + 40, mTop + 260, 362, 16)
        e.Graphics.DrawRectangle(myPen2, Rectangle.Truncate(rect10))
        e.Graphics.DrawString("1", fontTitle3, myBrush, rect10, Sf)
        rect10 = New RectangleF(mLeft + 402, mTop + 260, 40, 16)
        e.Graphics.DrawRectangle(myPen2, Rectangle.Truncate(rect10))
        e.Graphics.DrawString("2", fontTitle3, myBrush, rect10, Sf)
        rect10 = New RectangleF(mLeft + 442, mTop + 260, 84, 16)
        e.Graphics.DrawRectangle(myPen2, Rectangle.Truncate(rect10))
        e.Graphics.DrawString("3", fontTitle3, myBrush, rect10, Sf)
        rect10 = New RectangleF(mLeft + 526, mTop + 260, 112, 16)
        e.Graphics.DrawRectangle(myPen2, Rectangle.Truncate(rect10))
        e.Graphics.DrawString("4", fontTitle3, myBrush, rect10, Sf)
        rect10 = New RectangleF(mLeft + 638, mTop + 260, 112, 16)
        e.Graphics.DrawRectangle(myPen2, Rectangle.Truncate(rect10))
        e.Graphics.DrawString("5 (3x4)", fontTitle3, myBrush, rect10, Sf)

        'Randurites
        Dim iPoz As Integer
        ' The column height shrinks by 45 when there is a message to print.
        If Mesaj <> "" Then
            iPoz = 528
        Else
            iPoz = 573
        End If

        ' Six full-height column boxes form the grid; item text is drawn over them afterwards
        ' without per-row boxes.
        rect10 = New RectangleF(mLeft, mTop + 276, 40, iPoz)
        e.Graphics.DrawRectangle(myPen2, Rectangle.Truncate(rect10))
        rect10 = New RectangleF(mLeft + 40, mTop + 276, 362, iPoz)
        e.Graphics.DrawRectangle(myPen2, Rectangle.Truncate(rect10))
        rect10 = New RectangleF(mLeft + 402, mTop + 276, 40, iPoz)
        e.Graphics.DrawRectangle(myPen2, Rectangle.Truncate(rect10))
        rect10 = New RectangleF(mLeft + 442, mTop + 276, 84, iPoz)
        e.Graphics.DrawRectangle(myPen2, Rectangle.Truncate(rect10))
        rect10 = New RectangleF(mLeft + 526, mTop + 276, 112, iPoz)
        e.Graphics.DrawRectangle(myPen2, Rectangle.Truncate(rect10))
        rect10 = New RectangleF(mLeft + 638, mTop + 276, 112, iPoz)
        e.Graphics.DrawRectangle(myPen2, Rectangle.Truncate(rect10))

        ' Subitem 12 holds the items as "|"-separated fields, five per item: description, unit,
        ' quantity, unit price and value. Y walks through them in that order.
        Dim lines As String() = Split(LW.SelectedItems(0).SubItems(12).Text, "|")

        Dim X As Integer = 0
        Dim Y As Integer = 0
        ' Counts the "|" characters one by one; Mid is 1-based, so i runs from 1 to the length.
        For i = 1 To (Len(LW.SelectedItems(0).SubItems(12).Text))
            If Mid(LW.SelectedItems(0).SubItems(12).Text, i, 1) = "|" Then X += 1
        Next

        ' The division gives a Double that is rounded back into the Integer. Ten pipes give 2
        ' rows, and so do nine (1.8 rounds to 2), so two items give 2 rows with or without a
        ' trailing separator.
        X = (X / 5)

        ' Row i starts at mTop + 276 + (i - 1) * nNrLiniiText; with a height of 30, row 3 starts
        ' at 35 + 276 + 60 = 371.
        For i = 1 To X
            'Numar curent nu este pentru avize deoarece se va iei direct din baza de date
            Sf.Dispose()
            Sf = New StringFormat(StringFormatFlags.NoClip)
            Sf.Alignment = StringAlignment.Center
            rect10 = New RectangleF(mLeft, mTop + 276 + ((i - 1) * nNrLiniiText), 40, nNrLiniiText)
            ' The row number printed is the loop counter, not a value from the data.
            e.Graphics.DrawString(i, fontTitle2, myBrush, rect10, Sf)

            Sf.Dispose()
            Sf = New StringFormat(StringFormatFlags.NoClip)
            Sf.Alignment = StringAlignment.Near
            rect10 = New RectangleF(mLeft + 40, mTop + 276 + ((i - 1) * nNrLiniiText), 362, nNrLiniiText)
            e.Graphics.DrawString(lines(Y), fontTitle2, myBrush, rect10, Sf)
            Y += 1

            Sf.Dispose()
            Sf = New StringFormat(StringFormatFlags.NoClip)
            Sf.Alignment = StringAlignment.Center
            rect10 = New RectangleF(mLeft + 402, mTop + 276 + ((i - 1) * nNrLiniiText), 40, nNrLiniiText)
            ' Unit and quantity share the centred format created just above.
            e.Graphics.DrawString(lines(Y), fontTitle2, myBrush, rect10, Sf)
            Y += 1

            rect10 = New RectangleF(mLeft + 442, mTop + 276 + ((i - 1) * nNrLiniiText), 84, nNrLiniiText)
            e.Graphics.DrawString(lines(Y), fontTitle2, myBrush, rect10, Sf)
            Y += 1

            rect10 = New RectangleF(mLeft + 526, mTop + 276 + ((i - 1) * nNrLiniiText), 112, nNrLiniiText)
            ' CDbl parses using the current culture and fails on non-numeric text; sZecimale sets
            ' the number of decimals shown.
            e.Graphics.DrawString(CDbl(lines(Y)).ToString(sZecimale), fontTitle2, myBrush, rect10, Sf)
            Y += 1

            rect10 = New RectangleF(mLeft + 638, mTop + 276 + ((i - 1) * nNrLiniiText), 112, nNrLiniiText)
            e.Graphics.DrawString(CDbl(lines(Y)).ToString(sZecimale), fontTitle2, myBrush, rect10, Sf)
            ' Only the value column feeds the total; price and quantity are printed but not
            ' multiplied here.
            TotalProduse += CDbl(lines(Y))
            Y += 1

            ' When the setting parses as True, a separator is drawn along the top edge of each row
            ' across the full 750 width. An empty setting skips it, and text that is not a Boolean
            ' makes CBool fail.
            If SettingsXML.GetSetting("bLinieDesp") <> "" Then
                If CBool(SettingsXML.GetSetting("bLinieDesp")) Then
                    e.Graphics.DrawLine(myPen2, mLeft, mTop + 276 + ((i - 1) * nNrLiniiText), _
                        mLeft + 750, mTop + 276 + ((i - 1) * nNrLiniiText))
                End If
            End If
        Next

        Total = TotalProduse + TVATotal

        ' The footer texts below are top-left aligned.
        Sf.Alignment = StringAlignment.Near

        If Mesaj <> "" Then
            ' The message box fills the 45 units freed above the footer by the shorter columns.
            rect10 = New RectangleF(mLeft, mTop + nr - 45, 750, 45) 'Text suplimentar
            e.Graphics.DrawRectangle(myPen2, Rectangle.Truncate(rect10))
            e.Graphics.DrawString(Mesaj, fontTitle2, myBrush, rect10, Sf)
        End If

        'Semnatura si stampila furnizorului
        rect10 = New RectangleF(mLeft, mTop + nr, 140, 136)
        e.Graphics.DrawRectangle(myPen2, Rectangle.Truncate(rect10))
        e.Graphics.DrawString("Semnătura şi ştampila furnizorului", fontTitle2, myBrush, rect10, Sf)
        'Date privind prepararea documentului
        If LW.SelectedItems(0).SubItems(15).Text <> "||||" Then 'nu mai sunt cesionar sau discouturi
            rect10 = New RectangleF(mLeft, mTop + nr + 83, 140, 53)
            Dim lines8 As String() = Split(LW.SelectedItems(0).SubItems(15).Text, "|")
            e.Graphics.DrawString("Întocmit de:" & vbCrLf & lines8(0) & vbCrLf & lines8(1) & " seria " & lines8(2) & " nr. " & lines8(3) & " CNP: " & lines8(4), fontTitle3, myBrush, rect10, Sf)
        End If
        'Date privind expeditia
        rect10 = New RectangleF(mLeft + 140, mTop + nr, 274, 136)
        e.Graphics.DrawRectangle(myPen2, Rectangle.Truncate(rect10))
        ' Subitem 11 must split into at least eight fields: delegate name, ID series, ID number,
        ' issuer, transport means, vehicle number, date and hour. Fewer fields make the indexing
        ' below fail.
        Dim linesAvz As String() = Split(LW.SelectedItems(0).SubItems(11).Text, "|") 'Date despre expeditie
        e.Graphics.DrawString("Date privind expediţia" & vbCrLf & _
        "Numele delegatului " & linesAvz(0) & vbCrLf & _
        "B.I./C.I. seria " & linesAvz(1) & " nr. " & linesAvz(2) & vbCrLf & _
        "eliberat(ă) de " & linesAvz(3) & vbCrLf & _
        "Mijlocul de transport " & linesAvz(4) & " nr. " & linesAvz(5) & vbCrLf & _
        "Expedierea s-a făcut în prezenţa noastră la" & vbCrLf & _
        "data de " & linesAvz(6) & " ora " & linesAvz(7), fontTitle2, myBrush, rect10, Sf)

        rect10 = New RectangleF(mLeft + 414, mTop + nr, 224, 136)
        e.Graphics.DrawRectangle(myPen2, Rectangle.Truncate(rect10))
        e.Graphics.DrawString("Semnătura de primire", fontTitle2, myBrush, rect10, Sf)
        Sf.Alignment = StringAlignment.Center

        'partea cu totalurile
        rect10 = New RectangleF(mLeft + 638, mTop + nr, 112, 136)
        e.Graphics.DrawRectangle(myPen2, Rectangle.Truncate(rect10))
        ' The label sits at the top of the total box, and the amount is printed 20 lower in the
        ' larger bold font.
        e.Graphics.DrawString("Total de plată", fontTitle2, myBrush, rect10, Sf)
        rect10 = New RectangleF(mLeft + 638, mTop + nr + 20, 112, 48)
        ' "#,##0.00" groups thousands and keeps two decimals, e.g. 1234.5 prints as 1,234.50, with
        ' separators taken from the current culture.
        e.Graphics.DrawString(Total.ToString("#,##0.00"), fontTitle1, myBrush, rect10, Sf)
        Sf.Alignment = StringAlignment.Near

        ' Brushes, pens, formats and fonts are created anew on every call, so they are released
        ' before it returns.
        myBrush.Dispose()
        myPen2.Dispose()
        Sf.Dispose()
        fontTitleTitle.Dispose()
        fontTitle1.Dispose()
        fontTitle2.Dispose()
        fontTitle3.Dispose()

        ' With pageTotal at 1, the first call makes pageCount 1, which is not below 1. The job
        ' therefore ends, and both counters return to zero so the next preview refresh or Print
        ' recomputes them.
        pageCount += 1
        If pageCount < pageTotal Then 'Exista pagini noi
            e.HasMorePages = True
        Else 'Am ajuns la sfatsitul listei
            pageCount = 0
            pageTotal = 0
            iPage = 1
            e.HasMorePages = False
        End If
    End Sub
End Class
