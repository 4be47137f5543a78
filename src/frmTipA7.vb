' Renders one invoice, with an optional cash receipt beside it, onto a print page, and hosts the
' preview window with page navigation, zoom, help and print buttons. PrintDocument1_PrintPage does
' all the drawing. It takes the selected row of either the search list or the main list, reads
' layout, colour and currency options from an AppSettings private file, and draws the header, the
' item table, the totals footer and, when the row has a receipt number, the receipt strip. Item
' rows come from one "|"-separated text field holding seven values per item, and the totals are
' summed while the rows are drawn. The preview control and the print button both drive that
' handler. It shares pageCount, pageTotal and nNrOfPages with the navigation buttons and resets
' the page counters after the last page, so each new render starts from zero.
Imports System.IO
''' <summary>
''' Holds only page-tracking state between calls. Every font, brush, pen and string format is
''' created and disposed inside each PrintPage call, so only the counters carry over from one render
''' to the next.
''' </summary>
Public Class frmTipA7
    ''' <summary>
    ''' Pages already rendered in the current print or preview run. PrintPage increments it at its
    ''' end and sets it back to 0 after the last page, so a later preview or print begins again from
    ''' page one.
    ''' </summary>
    Private pageCount As Integer = 0
    ''' <summary>
    ''' Page count of the current run, where 0 means not computed yet. The next PrintPage call then
    ''' sets it, here always to 1, and refreshes the page-count label. It is reset to 0 together
    ''' with pageCount after the last page.
    ''' </summary>
    Private pageTotal As Integer = 0
    ''' <summary>
    ''' Zero-based, matching PrintPreviewControl1.StartPage; the status label shows it plus one.
    ''' </summary>
    Private DisplayPage As Integer = 0	' DisplayPage is an updated number of the page
    ''' <summary>
    ''' Copied from pageTotal only when PrintPage computes the total, and never reset, so it keeps
    ''' the last computed value and is 0 before the first render. The Next and Last buttons use it
    ''' as their bound.
    ''' </summary>
    Private nNrOfPages As Integer	' The total number of pages

    ''' <summary>
    ''' Disposes the form while it is closing, so this instance cannot be shown again and its
    ''' controls release their resources.
    ''' </summary>
    Private Sub frmTipA7_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Starts the preview at 100% zoom on the first page and sets the two status labels to match
    ''' that state. The page-count label is filled later, by the first PrintPage call.
    ''' </summary>
    Private Sub frmTipA7_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PrintPreviewControl1.Zoom = 1.0#
        ToolStripStatusLabel3.Text = "Zoom: 100%"
        ToolStripStatusLabel1.Text = "Pagina curentă: 1"

        ' DocumentName is a String, so the number is converted to the text "1"; this is the name
        ' the print job carries.
        PrintDocument1.DocumentName = 1
    End Sub

    ''' <summary>
    ''' Gives each of the three status labels 205/640 of the form width. At 1280 pixels each label
    ''' is 410 wide, and together they use 615/640 of the width. The Double result is rounded into
    ''' the Integer Width.
    ''' </summary>
    Private Sub frmTipA7_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        ToolStripStatusLabel1.Width = Me.Width * 205 / 640
        ToolStripStatusLabel2.Width = Me.Width * 205 / 640
        ToolStripStatusLabel3.Width = Me.Width * 205 / 640
    End Sub

    ''' <summary>
    ''' Prints straight to a printer chosen in PrintDialog1. It presets two uncollated copies and
    ''' turns off print-to-file, selection and page ranges, so the dialog offers the printer, its
    ''' settings and the copy count. Print() then raises PrintDocument1_PrintPage, which shares its
    ''' page counters with the preview.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        PrintDialog1.PrinterSettings.Copies = 2
        PrintDialog1.PrinterSettings.Collate = False
        PrintDialog1.AllowPrintToFile = False
        PrintDialog1.AllowSelection = False
        PrintDialog1.AllowSomePages = False
        ' Linking the document makes the dialog start from PrintDocument1's settings. The chosen
        ' settings are copied back below only if the user confirms with OK.
        PrintDialog1.Document = PrintDocument1
        If (PrintDialog1.ShowDialog = DialogResult.OK) Then
            PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
            ' StandardPrintController sends the pages without the progress window that the default
            ' WinForms controller shows during printing.
            PrintDocument1.PrintController = New Printing.StandardPrintController
            PrintDocument1.Print()
        End If
    End Sub

    ''' <summary>
    ''' Jumps to the first page. StartPage and DisplayPage are kept equal so that the bound checks
    ''' in Previous and Next stay valid.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        PrintPreviewControl1.StartPage = 0
        DisplayPage = 0
        ToolStripStatusLabel1.Text = "Pagina curentă: 1"
    End Sub

    ''' <summary>
    ''' Steps back one page and does nothing on page 0. Example: on the third page DisplayPage is 2;
    ''' it becomes 1 and the label reads 2.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        If DisplayPage <> 0 Then
            DisplayPage = DisplayPage - 1
            PrintPreviewControl1.StartPage = DisplayPage
            ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
        End If
    End Sub

    ''' <summary>
    ''' Steps forward while DisplayPage is below the last index, nNrOfPages - 1. With the single
    ''' page PrintPage reports, nNrOfPages is 1 and the bound is 0, so this button leaves the view
    ''' unchanged.
    ''' </summary>
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        If DisplayPage < nNrOfPages - 1 Then
            DisplayPage = DisplayPage + 1
            PrintPreviewControl1.StartPage = DisplayPage
            ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
        End If
    End Sub

    ''' <summary>
    ''' Moves to the last index, nNrOfPages - 1, without a bound check. It relies on a PrintPage
    ''' render having set nNrOfPages: a value of 1 gives index 0 and label text 1.
    ''' </summary>
    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        PrintPreviewControl1.StartPage = nNrOfPages - 1
        DisplayPage = nNrOfPages - 1
        ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
    End Sub

    ''' <summary>
    ''' Lets the preview control size the page to fit the control; the label shows Auto instead of a
    ''' percentage.
    ''' </summary>
    Private Sub LătimeaPaginiiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LătimeaPaginiiToolStripMenuItem.Click
        PrintPreviewControl1.AutoZoom = True
        ToolStripStatusLabel3.Text = "Zoom: Auto"
    End Sub

    ''' <summary>
    ''' Each fixed-zoom item sets a Zoom factor where 1.0 means 100% and writes the matching
    ''' percentage to the third status label. Here 4.0 shows the page at four times its natural
    ''' size.
    ''' </summary>
    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        PrintPreviewControl1.Zoom = 4.0#
        ToolStripStatusLabel3.Text = "Zoom: 400%"
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        ' 2.0 doubles each page dimension on screen.
        PrintPreviewControl1.Zoom = 2.0#
        ToolStripStatusLabel3.Text = "Zoom: 200%"
    End Sub

    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        PrintPreviewControl1.Zoom = 1.0#
        ToolStripStatusLabel3.Text = "Zoom: 100%"
    End Sub

    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        ' 0.5 halves each page dimension, so a larger part of the page fits on screen at once.
        PrintPreviewControl1.Zoom = 0.5
        ToolStripStatusLabel3.Text = "Zoom: 50%"
    End Sub

    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click
        ' 0.25 is the smallest fixed zoom offered.
        PrintPreviewControl1.Zoom = 0.25
        ToolStripStatusLabel3.Text = "Zoom: 25%"
    End Sub

    ''' <summary>
    ''' Opens the help source configured in HelpProvider1.HelpNamespace, with this form as the
    ''' parent window.
    ''' </summary>
    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace)
    End Sub

    ''' <summary>
    ''' Closing raises FormClosing, which disposes the form.
    ''' </summary>
    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        Me.Close() ' Închide fereastra
    End Sub

    ''' <summary>
    ''' Draws the whole single-page document for the selected invoice. The order is: pick the list,
    ''' load settings and drawing objects, fix the page total, draw the header, optionally the
    ''' background image, then one of four table layouts chosen by VAT status and by whether a
    ''' receipt exists, the credit line and the receipt, and finally dispose the objects and set
    ''' HasMorePages. Totals are summed while rows are drawn, so every footer must come after its
    ''' row loop. Coordinates are in the printer's default unit of hundredths of an inch, measured
    ''' from g and t.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' 35 hundredths of an inch. Every x below is g plus an offset, so this one value moves the
        ' whole layout sideways.
        Dim g As Single = 35.0!             'Marginea din stânga
        ' Same unit as g; every y below is t plus an offset.
        Dim t As Single = 35.0!             'Marginea de sus
        Dim sDeLa As String = ""
        ' Also serves as the row loop counter, so the number printed in the first column of each
        ' row is this value.
        Dim s As Int32                      'Numărul de înregistrări

        Dim pg As Int32 = 1
        ' Height of each item row. As a Byte it can only hold 0 to 255.
        Dim nNrLiniiText As Byte
        ' Text for the note band above the footer: a due-date line followed by a free note. While
        ' it stays empty no band is drawn and the column boxes run their full 95-unit height.
        Dim deseori As String = ""
        ' Supplier text block. It is built once for the invoice header and rebuilt, with fewer
        ' lines, for the receipt.
        Dim sFurnizor As String = ""
        ' Every invoice value is read from SelectedItems(0) of this list, so a row must be
        ' selected before the page is drawn.
        Dim LVFact As ListView              'Listview-ul de unde preiau datele

        ' GeneralProc.bCautaTip selects the search form's list, otherwise the main form's list.
        ' The same sub-item indexes are read from either list, so their column layouts must match.
        If (GeneralProc.bCautaTip = True) Then
            LVFact = frmFacCauta.ListView1
        Else
            LVFact = frmMain.ListView1
        End If

        ' Every GetSetting result below is handled as text, and an empty string is taken to mean
        ' the option is not set.
        Dim Config1 As New AppSettings(AppSettings.Config.PrivateFile)

        ' Sizes in points: f1 (10 bold) for the titles, f2 (8 bold) for the amounts to pay, f3 (7)
        ' for most text, and fMic (6) for column numbers, the prepared-by block and the credit
        ' line. All four are disposed at the end of the page.
        Dim f1 As Font = New Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Point)
        Dim f2 As Font = New Font("Arial", 8, FontStyle.Bold, GraphicsUnit.Point)
        Dim f3 As Font = New Font("Arial", 7, FontStyle.Regular, GraphicsUnit.Point)
        Dim fMic As Font = New Font("Arial", 6, FontStyle.Regular, GraphicsUnit.Point)
        ' Row height defaults to 24. A set value is a line count multiplied by 12: "2" gives 24
        ' and "3" gives 36. Val always reads a period as the decimal point, so "1.5" gives 18, and
        ' it gives 0 for text with no leading number, which puts every row on the same line.
        ' Because the result goes into a Byte, values up to 21 (252) fit.
        If Config1.GetSetting("nNrLiniiText") = "" Then
            nNrLiniiText = 24
        Else
            nNrLiniiText = Val(Config1.GetSetting("nNrLiniiText")) * 12
        End If

        ' Runs only on the first page of a run. The total is fixed at 1, so the document never
        ' spans more pages, whatever the item count. The copy into nNrOfPages drives the
        ' navigation buttons.
        If pageTotal = 0 Then   'Calculează numărul total de pagini
            pageTotal = 1
            nNrOfPages = pageTotal
            ToolStripStatusLabel2.Text = "Număr de pagini: " & pageTotal
        End If

        'Culoarea textului
        Dim myBrush As SolidBrush
        ' An empty setting means black. Otherwise the text is converted to the Integer that
        ' Color.FromArgb expects, a packed 32-bit ARGB value; for example, -16777216 is opaque
        ' black.
        If Config1.GetSetting("CuloareTextFac") = "" Then
            myBrush = New SolidBrush(Color.Black)
        Else
            myBrush = New SolidBrush(Color.FromArgb(Config1.GetSetting("CuloareTextFac")))
        End If

        'Culoarea liniilor
        Dim myPen As Pen
        ' The same rule sets the pen used for every border and separator line.
        If Config1.GetSetting("CuloareLiniiFac") = "" Then
            myPen = New Pen(Color.Black)
        Else
            myPen = New Pen(Color.FromArgb(Config1.GetSetting("CuloareLiniiFac")))
        End If

        ' NoClip lets text run past its layout rectangle instead of being cut off, so a long name
        ' stays visible beyond its cell. HotkeyPrefix None makes an "&" in a name print as itself
        ' instead of underlining the next character.
        Dim sf As New StringFormat(StringFormatFlags.NoClip)
        sf.HotkeyPrefix = Drawing.Text.HotkeyPrefix.None

        Dim bTipDoarLEI As Boolean      'tipărire în LEI
        Dim bTipEchivLEI As Boolean     'tipărire echivalent LEI

        ' Both currency options are stored as text that VB converts to Boolean, for example True
        ' or False; an empty value means False. bTipDoarLEI shows amounts converted to LEI only.
        ' bTipEchivLEI, when bTipDoarLEI is off, shows the invoice currency with the LEI value in
        ' brackets underneath. In the item rows and totals both options take effect only when the
        ' row's exchange rate is not 1.
        If Config1.GetSetting("bTipDoarLEI") = "" Then
            bTipDoarLEI = False
        Else
            bTipDoarLEI = Config1.GetSetting("bTipDoarLEI")
        End If
        If Config1.GetSetting("bTipEchivLEI") = "" Then
            bTipEchivLEI = False
        Else
            bTipEchivLEI = Config1.GetSetting("bTipEchivLEI")
        End If
        Dim w, h As Single      'Dimensiuni dreptunghi
        ' A non-empty receipt number in sub-item 17 reserves the right 170 units for the receipt,
        ' so the invoice is 580 wide; without one it spans 750. The same test chooses the header
        ' layout, the table layout and whether the receipt is drawn at all.
        If LVFact.SelectedItems(0).SubItems(17).Text <> "" Then
            w = 580
            h = 90
        Else
            w = 750
            h = 90
        End If

        Dim PosiţieLinie As Int32
        Dim Sl1, Sl2, Template As String

        ' Outer header box: 90 high and w wide, at the top-left margin.
        Dim rect As New RectangleF(g, t, w, h)

        'Dreptunghi 1
        If LVFact.SelectedItems(0).SubItems(17).Text <> "" Then
            ' Narrow header: the supplier block 205 wide at the left, the title and number box in
            ' the middle from g + 210, and the buyer block 205 wide from g + 375, ending at g +
            ' 580 where the receipt strip begins.
            e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
            'Selectează multi-line text alignment
            sf.Alignment = StringAlignment.Near

            ' bDemoVersion is read from outside this class. In demo mode the supplier name comes
            ' from the Denumire setting with DEMO appended; otherwise it is
            ' GeneralProc.sDenumireFirma.
            If bDemoVersion = True Then
                sFurnizor = "Furnizor: " & Config1.GetSetting("Denumire") & " DEMO"
            Else
                sFurnizor = "Furnizor: " & GeneralProc.sDenumireFirma
            End If
            ' Each line is appended after vbNewLine. These labels print even when their setting is
            ' empty; the receipt's supplier block, by contrast, skips empty values.
            sFurnizor = sFurnizor & vbNewLine & "Nr. Reg. Com.: " & Config1.GetSetting("NrRegCom")
            sFurnizor = sFurnizor & vbNewLine & "C.I.F.: " & Config1.GetSetting("CIF")
            sFurnizor = sFurnizor & vbNewLine & "Sediul: " & Config1.GetSetting("Sediul")
            sFurnizor = sFurnizor & vbNewLine & "Judeţul: " & Config1.GetSetting("Judetul")
            ' The first bank account is always listed, tagged with its currency when Valuta1 is
            ' set. Accounts 2 and 3 appear only when their IBAN setting is non-empty, each
            ' followed by its bank line.
            If Config1.GetSetting("Valuta1") <> "" Then
                sFurnizor = sFurnizor & vbNewLine & "IBAN (" & Config1.GetSetting("Valuta1") & "): " & Config1.GetSetting("IBAN1")
            Else
                sFurnizor = sFurnizor & vbNewLine & "IBAN: " & Config1.GetSetting("IBAN1")
            End If
            sFurnizor = sFurnizor & vbNewLine & "Banca: " & Config1.GetSetting("Banca1")
            If Config1.GetSetting("IBAN2") <> "" Then
                If Config1.GetSetting("Valuta2") <> "" Then
                    sFurnizor = sFurnizor & vbNewLine & "IBAN (" & Config1.GetSetting("Valuta2") & "): " & Config1.GetSetting("IBAN2")
                Else
                    sFurnizor = sFurnizor & vbNewLine & "IBAN: " & Config1.GetSetting("IBAN2")
                End If
                sFurnizor = sFurnizor & vbNewLine & "Banca: " & Config1.GetSetting("Banca2")
            End If
            If Config1.GetSetting("IBAN3") <> "" Then
                If Config1.GetSetting("Valuta3") <> "" Then
                    sFurnizor = sFurnizor & vbNewLine & "IBAN (" & Config1.GetSetting("Valuta3") & "): " & Config1.GetSetting("IBAN3")
                Else
                    sFurnizor = sFurnizor & vbNewLine & "IBAN: " & Config1.GetSetting("IBAN3")
                End If
                sFurnizor = sFurnizor & vbNewLine & "Banca: " & Config1.GetSetting("Banca3")
            End If
            ' The share-capital line always prints, the work-point line only when set, and
            ' AlteInformatii goes on a free last line that stays blank when the setting is empty.
            sFurnizor = sFurnizor & vbNewLine & "Capital social: " & Config1.GetSetting("CapitalSocial")
            If Config1.GetSetting("PunctDeLucru") <> "" Then
                sFurnizor = sFurnizor & vbNewLine & "Punct de lucru: " & Config1.GetSetting("PunctDeLucru")
            End If
            sFurnizor = sFurnizor & vbNewLine & Config1.GetSetting("AlteInformatii")
            ' The block gets 205 by 90. With NoClip set, lines beyond the 90-unit height are not
            ' cut off.
            rect = New RectangleF(g, t, 205, 90)
            e.Graphics.DrawString(sFurnizor, f3, myBrush, rect, sf)

            'Centrează textul
            sf.Alignment = StringAlignment.Center
            ' Title choice: the demo flag wins, then bPlatitorTVA selects the fiscal title. That
            ' flag is independent of the marker in the item text that selects the table layout
            ' further down.
            If bDemoVersion = True Then
                rect = New RectangleF(g + 210, t + 10, 160, 20)
                e.Graphics.DrawString("FACTURĂ DEMO", f1, myBrush, rect, sf)
            Else
                If bPlatitorTVA Then
                    rect = New RectangleF(g + 210, t + 10, 160, 20)
                    e.Graphics.DrawString("FACTURĂ FISCALĂ", f1, myBrush, rect, sf)
                Else
                    rect = New RectangleF(g + 210, t + 10, 160, 20)
                    e.Graphics.DrawString("FACTURĂ", f1, myBrush, rect, sf)
                End If
            End If
            'Reselectează multi-line text alignment
            sf.Alignment = StringAlignment.Near

            'Seria, Nr. facturii şi Data(ziua, luna, anul)
            rect = New RectangleF(g + 210, t + 35, 160, 35)
            e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
            ' Series from sub-item 1, invoice number from the item's own Text, issue date from
            ' sub-item 2. The receipt text names the invoice again with the same three values.
            e.Graphics.DrawString("Seria: " & LVFact.SelectedItems(0).SubItems(1).Text & vbNewLine & "Nr. facturii: " & LVFact.SelectedItems(0).Text & vbNewLine & "Data (ziua, luna, anul): " & LVFact.SelectedItems(0).SubItems(2).Text, f3, myBrush, rect, sf)

            'Cumpărator
            'Reselectează multi-line text alignment
            sf.Alignment = StringAlignment.Near
            ' The buyer block reads sub-items 4 to 10 in order: name, trade-register number, tax
            ' or personal code, address, county, IBAN and bank. The demo variant only adds DEMO
            ' after the name. Its 80-unit height leaves the bottom 10 of the header for the
            ' currency line.
            rect = New RectangleF(g + 375, t, 205, 80)
            If bDemoVersion = True Then
                e.Graphics.DrawString("Cumpărător: " & LVFact.SelectedItems(0).SubItems(4).Text & " DEMO" & vbNewLine & "Nr. Reg. Com.: " & LVFact.SelectedItems(0).SubItems(5).Text & vbNewLine & "C.I.F./C.N.P.: " & LVFact.SelectedItems(0).SubItems(6).Text & vbNewLine & "Sediul: " & LVFact.SelectedItems(0).SubItems(7).Text & vbNewLine & "Judeţul: " & LVFact.SelectedItems(0).SubItems(8).Text & vbNewLine & "IBAN: " & LVFact.SelectedItems(0).SubItems(9).Text & vbNewLine & "Banca: " & LVFact.SelectedItems(0).SubItems(10).Text, f3, myBrush, rect, sf)
            Else
                e.Graphics.DrawString("Cumpărător: " & LVFact.SelectedItems(0).SubItems(4).Text & vbNewLine & "Nr. Reg. Com.: " & LVFact.SelectedItems(0).SubItems(5).Text & vbNewLine & "C.I.F./C.N.P.: " & LVFact.SelectedItems(0).SubItems(6).Text & vbNewLine & "Sediul: " & LVFact.SelectedItems(0).SubItems(7).Text & vbNewLine & "Judeţul: " & LVFact.SelectedItems(0).SubItems(8).Text & vbNewLine & "IBAN: " & LVFact.SelectedItems(0).SubItems(9).Text & vbNewLine & "Banca: " & LVFact.SelectedItems(0).SubItems(10).Text, f3, myBrush, rect, sf)
            End If
            ' The currency line is right-aligned in a 9-high strip at the foot of the buyer block,
            ' 203 wide, so it ends 2 units inside the right border.
            sf.Alignment = StringAlignment.Far
            rect = New RectangleF(g + 375, t + 78, 203, 9)
            ' With bTipDoarLEI the header says LEI whatever the rate. Otherwise sub-item 15 names
            ' the currency. When the rate in sub-item 16 is not 1 and bTipEchivLEI is on, the rate
            ' is spelled out as stored; EUR with rate 4.9 reads "(1 EUR = 4.9 LEI)".
            If bTipDoarLEI = True Then
                e.Graphics.DrawString("Monedă: LEI", f3, myBrush, rect, sf)
            Else
                ' The rate text is converted to a number for the comparison with the Double 1.0,
                ' so "1" and "1.00" both count as no conversion. The text must therefore parse as
                ' a number.
                If LVFact.SelectedItems(0).SubItems(16).Text <> 1.0# Then
                    If bTipEchivLEI = True Then
                        e.Graphics.DrawString("Monedă: " & LVFact.SelectedItems(0).SubItems(15).Text & " (1 " & LVFact.SelectedItems(0).SubItems(15).Text & " = " & LVFact.SelectedItems(0).SubItems(16).Text & " LEI)", f3, myBrush, rect, sf)
                    Else
                        e.Graphics.DrawString("Monedă: " & LVFact.SelectedItems(0).SubItems(15).Text, f3, myBrush, rect, sf)
                    End If
                Else
                    e.Graphics.DrawString("Monedă: " & LVFact.SelectedItems(0).SubItems(15).Text, f3, myBrush, rect, sf)
                End If
            End If
            'Dreptunghi 1
        Else
            'Dreptunghi 2
            e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))

            'Selectează multi-line text alignment
            sf.Alignment = StringAlignment.Near

            ' The wide header repeats the narrow one with more room: the supplier block 285 wide,
            ' the title and number box from g + 295, and the buyer block 285 wide from g + 465 to
            ' g + 750.
            If bDemoVersion = True Then
                sFurnizor = "Furnizor: " & Config1.GetSetting("Denumire") & " DEMO"
            Else
                sFurnizor = "Furnizor: " & GeneralProc.sDenumireFirma
            End If
            sFurnizor = sFurnizor & vbNewLine & "Nr. Reg. Com.: " & Config1.GetSetting("NrRegCom")
            sFurnizor = sFurnizor & vbNewLine & "C.I.F.: " & Config1.GetSetting("CIF")
            sFurnizor = sFurnizor & vbNewLine & "Sediul: " & Config1.GetSetting("Sediul")
            sFurnizor = sFurnizor & vbNewLine & "Judeţul: " & Config1.GetSetting("Judetul")
            If Config1.GetSetting("Valuta1") <> "" Then
                sFurnizor = sFurnizor & vbNewLine & "IBAN (" & Config1.GetSetting("Valuta1") & "): " & Config1.GetSetting("IBAN1")
            Else
                sFurnizor = sFurnizor & vbNewLine & "IBAN: " & Config1.GetSetting("IBAN1")
            End If
            sFurnizor = sFurnizor & vbNewLine & "Banca: " & Config1.GetSetting("Banca1")
            If Config1.GetSetting("IBAN2") <> "" Then
                If Config1.GetSetting("Valuta2") <> "" Then
                    sFurnizor = sFurnizor & vbNewLine & "IBAN (" & Config1.GetSetting("Valuta2") & "): " & Config1.GetSetting("IBAN2")
                Else
                    sFurnizor = sFurnizor & vbNewLine & "IBAN: " & Config1.GetSetting("IBAN2")
                End If
                sFurnizor = sFurnizor & vbNewLine & "Banca: " & Config1.GetSetting("Banca2")
            End If
            If Config1.GetSetting("IBAN3") <> "" Then
                If Config1.GetSetting("Valuta3") <> "" Then
                    sFurnizor = sFurnizor & vbNewLine & "IBAN (" & Config1.GetSetting("Valuta3") & "): " & Config1.GetSetting("IBAN3")
                Else
                    sFurnizor = sFurnizor & vbNewLine & "IBAN: " & Config1.GetSetting("IBAN3")
                End If
                sFurnizor = sFurnizor & vbNewLine & "Banca: " & Config1.GetSetting("Banca3")
            End If
            sFurnizor = sFurnizor & vbNewLine & "Capital social: " & Config1.GetSetting("CapitalSocial")
            If Config1.GetSetting("PunctDeLucru") <> "" Then
                sFurnizor = sFurnizor & vbNewLine & "Punct de lucru: " & Config1.GetSetting("PunctDeLucru")
            End If
            sFurnizor = sFurnizor & vbNewLine & Config1.GetSetting("AlteInformatii")
            ' With 285 units of width the supplier lines wrap less often than in the 205-unit
            ' narrow header.
            rect = New RectangleF(g, t, 285, 90)
            e.Graphics.DrawString(sFurnizor, f3, myBrush, rect, sf)

            'Centrează textul
            sf.Alignment = StringAlignment.Center
            If bDemoVersion = True Then
                rect = New RectangleF(g + 295, t + 10, 160, 20)
                e.Graphics.DrawString("FACTURĂ DEMO", f1, myBrush, rect, sf)
            Else
                If bPlatitorTVA Then
                    rect = New RectangleF(g + 295, t + 10, 160, 20)
                    e.Graphics.DrawString("FACTURĂ FISCALĂ", f1, myBrush, rect, sf)
                Else
                    rect = New RectangleF(g + 295, t + 10, 160, 20)
                    e.Graphics.DrawString("FACTURĂ", f1, myBrush, rect, sf)
                End If
            End If

            'Reselectează multi-line text alignment
            sf.Alignment = StringAlignment.Near

            'Seria, Nr. facturii şi Data(ziua, luna, anul)
            rect = New RectangleF(g + 295, t + 35, 160, 35)
            e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))

            e.Graphics.DrawString("Seria: " & LVFact.SelectedItems(0).SubItems(1).Text & vbNewLine & "Nr. facturii: " & LVFact.SelectedItems(0).Text & vbNewLine & "Data (ziua, luna, anul): " & LVFact.SelectedItems(0).SubItems(2).Text, f3, myBrush, rect, sf)

            'Cumpărator
            ' Reselectează multi-line text alignment
            sf.Alignment = StringAlignment.Near

            rect = New RectangleF(g + 465, t, 285, 80)
            If bDemoVersion = True Then
                e.Graphics.DrawString("Cumpărător: " & LVFact.SelectedItems(0).SubItems(4).Text & " DEMO" & vbNewLine & "Nr. Reg. Com.: " & LVFact.SelectedItems(0).SubItems(5).Text & vbNewLine & "C.I.F./C.N.P.: " & LVFact.SelectedItems(0).SubItems(6).Text & vbNewLine & "Sediul: " & LVFact.SelectedItems(0).SubItems(7).Text & vbNewLine & "Judeţul: " & LVFact.SelectedItems(0).SubItems(8).Text & vbNewLine & "IBAN: " & LVFact.SelectedItems(0).SubItems(9).Text & vbNewLine & "Banca: " & LVFact.SelectedItems(0).SubItems(10).Text, f3, myBrush, rect, sf)
            Else
                e.Graphics.DrawString("Cumpărător: " & LVFact.SelectedItems(0).SubItems(4).Text & vbNewLine & "Nr. Reg. Com.: " & LVFact.SelectedItems(0).SubItems(5).Text & vbNewLine & "C.I.F./C.N.P.: " & LVFact.SelectedItems(0).SubItems(6).Text & vbNewLine & "Sediul: " & LVFact.SelectedItems(0).SubItems(7).Text & vbNewLine & "Judeţul: " & LVFact.SelectedItems(0).SubItems(8).Text & vbNewLine & "IBAN: " & LVFact.SelectedItems(0).SubItems(9).Text & vbNewLine & "Banca: " & LVFact.SelectedItems(0).SubItems(10).Text, f3, myBrush, rect, sf)
            End If
            sf.Alignment = StringAlignment.Far
            ' 283 wide, 2 less than the buyer block, so the right-aligned currency text ends just
            ' inside the header border.
            rect = New RectangleF(g + 465, t + 78, 283, 9)
            If bTipDoarLEI = True Then
                e.Graphics.DrawString("Monedă: LEI", f3, myBrush, rect, sf)
            Else
                ' Same rate test and currency wording as in the narrow header.
                If LVFact.SelectedItems(0).SubItems(16).Text <> 1.0# Then
                    If bTipEchivLEI = True Then
                        e.Graphics.DrawString("Monedă: " & LVFact.SelectedItems(0).SubItems(15).Text & " (1 " & LVFact.SelectedItems(0).SubItems(15).Text & " = " & LVFact.SelectedItems(0).SubItems(16).Text & " LEI)", f3, myBrush, rect, sf)
                    Else
                        e.Graphics.DrawString("Monedă: " & LVFact.SelectedItems(0).SubItems(15).Text, f3, myBrush, rect, sf)
                    End If
                Else
                    e.Graphics.DrawString("Monedă: " & LVFact.SelectedItems(0).SubItems(15).Text, f3, myBrush, rect, sf)
                End If
            End If
            'Dreptunghi 2
        End If

        ' nRows first counts "|" characters and then holds the item count. nField is the running
        ' index into the split item fields and advances by exactly seven per item.
        Dim nRows, nField As Integer
        ' Running totals filled by the row loops: IData1 holds line values in the invoice currency
        ' and CData1 VAT amounts. SData1 holds values converted to LEI (only when the rate is not
        ' 1), TVAData1 VAT converted to LEI, RData1 the LEI total and j27A the invoice-currency
        ' total.
        Dim IData1, RData1, SData1, TVAData1, CData1, j27A As Double
        ' With Fundal set to DA, fundal.tmp next to the running assembly is drawn as a background
        ' over the table area. The file is opened in a Using block and copied into a new Bitmap,
        ' so the file is released at once while PBFundal keeps the copy. The previous image is
        ' disposed first, so repeated renders do not accumulate images.
        If Config1.GetSetting("Fundal") = "DA" Then
            Dim destFile As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location) & "/fundal.tmp"
            If File.Exists(destFile) Then
                If Me.PBFundal.Image IsNot Nothing Then Me.PBFundal.Image.Dispose()
                Using bmpFundal As New Bitmap(destFile)
                    Me.PBFundal.Image = New Bitmap(bmpFundal)
                End Using
                ' Centred on the invoice width: (580 - 435) / 2 = 72.5, written as 72 when there
                ' is a receipt, and (750 - 435) / 2 = 157.5, written as 158 without one.
                If LVFact.SelectedItems(0).SubItems(17).Text <> "" Then
                    rect = New RectangleF(g + 72, t + 90, 435, 130)
                Else
                    rect = New RectangleF(g + 158, t + 90, 435, 130)
                End If
                ' DrawImage stretches the picture to 435 by 130 whatever its own proportions.
                ' Drawn before the table, it ends up under the grid lines and text.
                e.Graphics.DrawImage(Me.PBFundal.Image, rect)
            End If
        End If

        ' Note band text: a due-date line from sub-item 3, then the free note from sub-item 13.
        ' Either part may be empty.
        If LVFact.SelectedItems(0).SubItems(3).Text <> "" Then
            deseori = "Data scadentă: " & LVFact.SelectedItems(0).SubItems(3).Text & vbNewLine
        End If
        If LVFact.SelectedItems(0).SubItems(13).Text <> "" Then
            deseori = deseori & LVFact.SelectedItems(0).SubItems(13).Text
        End If

        ' Set to zero before the layouts so every branch starts its totals from 0.
        IData1 = 0
        RData1 = 0
        SData1 = 0
        TVAData1 = 0
        CData1 = 0
        j27A = 0
        'Centrează textul
        sf.Alignment = StringAlignment.Center
        ' The VAT layout is used unless sub-item 12 contains "Neplătitor T.V.A."; vbTextCompare
        ' ignores case, and InStr returns 0 when the text is absent. The same sub-item also holds
        ' the item fields split below.
        If InStr(1, LVFact.SelectedItems(0).SubItems(12).Text, "Neplătitor T.V.A.", vbTextCompare) = 0 Then   'Verifică dacă cel care tipăreşte este plătitor de T.V.A. sau nu
            ' With a receipt there are eight columns, 30, 140, 40, 50, 80, 80, 80 and 80 wide,
            ' adding up to 580. PosiţieLinie 220 is where the footer starts, 125 + 95 below t.
            If LVFact.SelectedItems(0).SubItems(17).Text <> "" Then
                'Dreptunghi 3
                PosiţieLinie = 220
                'Înscrisuri Header 1
                rect = New RectangleF(g, t + 90, 30, 25)
                ' Header row one is 25 high at t + 90, just below the 90-high header box. Row two,
                ' at t + 115 and 10 high, holds the column numbers, and item rows start at t +
                ' 125.
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Nr. crt.", f3, myBrush, rect, sf)

                rect = New RectangleF(g + 30, t + 90, 140, 25)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Denumirea produselor" & vbNewLine & "sau a serviciilor", f3, myBrush, rect, sf)

                rect = New RectangleF(g + 170, t + 90, 40, 25)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("U.M.", f3, myBrush, rect, sf)

                rect = New RectangleF(g + 210, t + 90, 50, 25)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Cantitatea", f3, myBrush, rect, sf)

                rect = New RectangleF(g + 260, t + 90, 80, 25)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Preţ unitar" & vbNewLine & "(fără T.V.A.)", f3, myBrush, rect, sf)

                rect = New RectangleF(g + 340, t + 90, 80, 25)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Cota T.V.A.", f3, myBrush, rect, sf)

                rect = New RectangleF(g + 420, t + 90, 80, 25)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Valoarea", f3, myBrush, rect, sf)

                rect = New RectangleF(g + 500, t + 90, 80, 25)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Valoarea T.V.A.", f3, myBrush, rect, sf)
                'Înscrisuri Header 2
                rect = New RectangleF(g, t + 115, 30, 10)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                ' Column numbers in fMic, counted from 0 for the row-number column.
                e.Graphics.DrawString("0", fMic, myBrush, rect, sf)

                rect = New RectangleF(g + 30, t + 115, 140, 10)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("1", fMic, myBrush, rect, sf)

                rect = New RectangleF(g + 170, t + 115, 40, 10)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("2", fMic, myBrush, rect, sf)

                rect = New RectangleF(g + 210, t + 115, 50, 10)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("3", fMic, myBrush, rect, sf)

                rect = New RectangleF(g + 260, t + 115, 80, 10)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("4", fMic, myBrush, rect, sf)

                rect = New RectangleF(g + 340, t + 115, 80, 10)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("5", fMic, myBrush, rect, sf)

                rect = New RectangleF(g + 420, t + 115, 80, 10)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                ' Value column 6 is labelled as quantity (3) times unit price (4), which is what
                ' the LEI-only mode computes for each row.
                e.Graphics.DrawString("6 (3x4)", fMic, myBrush, rect, sf)

                rect = New RectangleF(g + 500, t + 115, 80, 10)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("7", fMic, myBrush, rect, sf)

                'Dreptunghi 3
                If deseori <> "" Then
                    'Dreptunghi 4
                    Dim PozFooter As Integer = 70
                    ' With a note, the column boxes are 70 high, so the 25-high note band drawn
                    ' after the rows fits between t + 195 and PosiţieLinie. Without a note they
                    ' reach PosiţieLinie directly.
                    rect = New RectangleF(g, t + 125, 30, PozFooter)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 30, t + 125, 140, PozFooter)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 170, t + 125, 40, PozFooter)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 210, t + 125, 50, PozFooter)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 260, t + 125, 80, PozFooter)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 340, t + 125, 80, PozFooter)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 420, t + 125, 80, PozFooter)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 500, t + 125, 80, PozFooter)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    'Dreptunghi 4

                Else
                    'Dreptunghi 5
                    rect = New RectangleF(g, t + 125, 30, 95)
                    ' No note: every column box runs the full 95 units down to PosiţieLinie.
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 30, t + 125, 140, 95)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 170, t + 125, 40, 95)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 210, t + 125, 50, 95)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 260, t + 125, 80, 95)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 340, t + 125, 80, 95)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 420, t + 125, 80, 95)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 500, t + 125, 80, 95)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    'Dreptunghi 5
                End If

                ' Field order per item, as the indexes below read it: 0 name, 1 unit, 2 quantity,
                ' 3 unit price, 4 value, 5 VAT rate, 6 VAT amount. The next item starts at index
                ' 7. The last "|" leaves one empty element at the end of sItemFields, which the loop never
                ' reads.
                Dim sItemFields As String() = Split(LVFact.SelectedItems(0).SubItems(12).Text, "|", -1, CompareMethod.Binary)    'Împarte stringul cu datele în fiecare element al array-ului
                ' Both counters restart here. nField must start at 0 so the first item's name is
                ' sItemFields(0).
                nRows = 0
                nField = 0
                ' Mid is 1-based, so i runs from 1 to the length and each "|" is counted once.
                For i As Integer = 1 To Len(LVFact.SelectedItems(0).SubItems(12).Text)
                    If Mid(LVFact.SelectedItems(0).SubItems(12).Text, i, 1) = "|" Then
                        nRows = nRows + 1
                    End If
                Next
                ' Each item fills 7 fields, each ended by "|", so the item count is the number of
                ' "|" divided by 7. Two items give 14 separators and nRows = 2. The Double result
                ' is rounded into the Integer, so the field count must be a multiple of 7. A "|"
                ' typed inside a product name shifts every later field.
                nRows = nRows / 7
                ' Each pass draws one row at y = t + 125 + (s - 1) × row height; with the default
                ' 24, rows start at 125, 149, 173 and 197 below t. No row limit applies, so the
                ' fourth row already begins inside the note band's area and later rows continue
                ' down the page.
                For s = 1 To nRows    'Parcurge numărul total de înregistrări

                    ' The format is recreated for each cell group and its alignment set fresh:
                    ' centred for the number, left for the name, centred for the rest. The last
                    ' one created stays in sf after the loop and is disposed at the end of the
                    ' page.
                    sf.Dispose()
                    sf = New StringFormat(StringFormatFlags.NoClip)
                    sf.Alignment = StringAlignment.Center
                    'Inserează în pagină datele 1. Nr. de ordine
                    rect = New RectangleF(g, t + 125 + (s - 1) * nNrLiniiText, 30, nNrLiniiText)
                    ' s is an Int32 converted to text here, so the first column shows the 1-based
                    ' row number.
                    e.Graphics.DrawString(s, f3, myBrush, rect, sf)

                    sf.Dispose()
                    sf = New StringFormat(StringFormatFlags.NoClip)
                    sf.Alignment = StringAlignment.Near
                    'Inserează în pagină datele 2. Denumirea produsului 
                    rect = New RectangleF(g + 30, t + 125 + (s - 1) * nNrLiniiText, 140, nNrLiniiText)
                    ' Field 0, the name, left-aligned in the 140-wide cell.
                    e.Graphics.DrawString(sItemFields(nField), f3, myBrush, rect, sf)

                    nField = nField + 1

                    sf.Dispose()
                    sf = New StringFormat(StringFormatFlags.NoClip)
                    sf.Alignment = StringAlignment.Center
                    'Inserează în pagină datele 3. U.M.
                    rect = New RectangleF(g + 170, t + 125 + (s - 1) * nNrLiniiText, 40, nNrLiniiText)
                    ' Field 1, the unit of measure, centred.
                    e.Graphics.DrawString(sItemFields(nField), f3, myBrush, rect, sf)

                    nField = nField + 1
                    'Inserează în pagină datele 4. Cantitatea 
                    rect = New RectangleF(g + 210, t + 125 + (s - 1) * nNrLiniiText, 50, nNrLiniiText)
                    ' Field 2, the quantity, printed exactly as stored, without number formatting.
                    e.Graphics.DrawString(sItemFields(nField), f3, myBrush, rect, sf)

                    nField = nField + 1
                    'Inserează în pagină datele 5. Preţul unitar
                    rect = New RectangleF(g + 260, t + 125 + (s - 1) * nNrLiniiText, 80, nNrLiniiText)
                    ' Field 3, the unit price. When the rate is not 1, LEI-only mode prints the
                    ' price times the rate, so 10 × 4.9 = 49, formatted with
                    ' GeneralProc.sZecimale. Equivalent mode prints the price with its currency
                    ' and the LEI value in brackets on a second line, and otherwise only the price
                    ' is printed. With rate 1 the formatted price prints.
                    If LVFact.SelectedItems(0).SubItems(16).Text <> 1.0# Then
                        If bTipDoarLEI = True Then
                            ' Both the field and the rate are text. Multiplying them converts each
                            ' to a Double, so both must parse as numbers in the current culture.
                            e.Graphics.DrawString((sItemFields(nField) * LVFact.SelectedItems(0).SubItems(16).Text).ToString(GeneralProc.sZecimale), f3, myBrush, rect, sf)
                        Else
                            If bTipEchivLEI = True Then
                                e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString(GeneralProc.sZecimale) & " " & LVFact.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & (sItemFields(nField) * LVFact.SelectedItems(0).SubItems(16).Text).ToString(GeneralProc.sZecimale) & " LEI]", f3, myBrush, rect, sf)
                            Else
                                e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString(GeneralProc.sZecimale), f3, myBrush, rect, sf)
                            End If
                        End If
                    Else
                        e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString(GeneralProc.sZecimale), f3, myBrush, rect, sf)
                    End If
                    ' Skips ahead to field 5, the VAT rate, which prints as stored, for example
                    ' "19%". The next step backs up to field 4.
                    nField += 2
                    'Inserează în pagină datele 6. Cota T.V.A.
                    rect = New RectangleF(g + 340, t + 125 + (s - 1) * nNrLiniiText, 80, nNrLiniiText)
                    e.Graphics.DrawString(sItemFields(nField), f3, myBrush, rect, sf)

                    ' Back to field 4, the line value. From here, unit price is nField - 1 and
                    ' quantity is nField - 2.
                    nField = nField - 1
                    'Inserează în pagină datele 7. Valoarea
                    rect = New RectangleF(g + 420, t + 125 + (s - 1) * nNrLiniiText, 80, nNrLiniiText)
                    If LVFact.SelectedItems(0).SubItems(16).Text <> 1.0# Then
                        If bTipDoarLEI = True Then
                            ' In LEI-only mode the value is recomputed rather than read: the unit
                            ' price times the rate is formatted and parsed back, then multiplied
                            ' by the quantity. Price 10, rate 4.9 and quantity 3 give 49 × 3 =
                            ' 147.
                            e.Graphics.DrawString(((sItemFields(nField - 1) * LVFact.SelectedItems(0).SubItems(16).Text).ToString(GeneralProc.sZecimale) * sItemFields(nField - 2)).ToString(GeneralProc.sZecimale), f3, myBrush, rect, sf)
                        Else
                            If bTipEchivLEI = True Then
                                e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString(GeneralProc.sZecimale) & " " & LVFact.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & (sItemFields(nField) * LVFact.SelectedItems(0).SubItems(16).Text).ToString(GeneralProc.sZecimale) & " LEI]", f3, myBrush, rect, sf)
                            Else
                                e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString(GeneralProc.sZecimale), f3, myBrush, rect, sf)
                            End If
                        End If
                    Else
                        e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString(GeneralProc.sZecimale), f3, myBrush, rect, sf)
                    End If
                    ' Each converted value is formatted with GeneralProc.sZecimale before it is
                    ' added, so SData1 sums values rounded to that format. The addition turns the
                    ' formatted text back into a Double.
                    If LVFact.SelectedItems(0).SubItems(16).Text <> 1.0# Then
                        SData1 = SData1 + (sItemFields(nField) * LVFact.SelectedItems(0).SubItems(16).Text).ToString(GeneralProc.sZecimale)
                    End If
                    ' IData1 adds the stored value, converted from text to Double, in every
                    ' display mode.
                    IData1 = IData1 + sItemFields(nField)
                    ' Two steps forward to field 6, the VAT amount. Field 5, the rate, is now
                    ' nField - 1 and field 4, the value, is nField - 2.
                    nField = nField + 2
                    'Inserează în pagină datele 8. Valoarea T.V.A.
                    rect = New RectangleF(g + 500, t + 125 + (s - 1) * nNrLiniiText, 80, nNrLiniiText)

                    ' VAT cell. When the rate is not 1 and a LEI mode is on, the rate text picks a
                    ' percentage, and the LEI VAT is value × exchange rate × percentage, added to
                    ' TVAData1; value 100 at rate 4.9 and 19% gives 93.10. Otherwise the stored
                    ' VAT amount prints and TVAData1 does not change.
                    If LVFact.SelectedItems(0).SubItems(16).Text <> 1.0# Then
                        If bTipDoarLEI = True Then
                            ' Only the exact texts 20%, 24%, 19%, 9% and 5% are matched. Any other
                            ' rate text, such as 0% or one containing a space, falls to Case Else.
                            Select Case sItemFields(nField - 1)
                                Case "20%"
                                    'Continuă procesul pentru TVA 20%
                                    e.Graphics.DrawString((sItemFields(nField - 2) * LVFact.SelectedItems(0).SubItems(16).Text * 0.2).ToString(GeneralProc.sZecimale), f3, myBrush, rect, sf)
                                    TVAData1 = TVAData1 + (sItemFields(nField - 2) * LVFact.SelectedItems(0).SubItems(16).Text * 0.2)

                                Case "24%"
                                    'Continuă procesul pentru TVA 24%
                                    e.Graphics.DrawString((sItemFields(nField - 2) * LVFact.SelectedItems(0).SubItems(16).Text * 0.24).ToString(GeneralProc.sZecimale), f3, myBrush, rect, sf)
                                    TVAData1 = TVAData1 + (sItemFields(nField - 2) * LVFact.SelectedItems(0).SubItems(16).Text * 0.24)

                                Case "19%"
                                    'Continuă procesul pentru TVA 19%
                                    e.Graphics.DrawString((sItemFields(nField - 2) * LVFact.SelectedItems(0).SubItems(16).Text * 0.19).ToString(GeneralProc.sZecimale), f3, myBrush, rect, sf)
                                    TVAData1 = TVAData1 + (sItemFields(nField - 2) * LVFact.SelectedItems(0).SubItems(16).Text * 0.19)

                                Case "9%"
                                    'Continuă procesul pentru TVA 9%
                                    e.Graphics.DrawString((sItemFields(nField - 2) * LVFact.SelectedItems(0).SubItems(16).Text * 0.09).ToString(GeneralProc.sZecimale), f3, myBrush, rect, sf)
                                    TVAData1 = TVAData1 + (sItemFields(nField - 2) * LVFact.SelectedItems(0).SubItems(16).Text * 0.09)

                                Case "5%"
                                    'Continuă procesul pentru TVA 5%
                                    e.Graphics.DrawString((sItemFields(nField - 2) * LVFact.SelectedItems(0).SubItems(16).Text * 0.05).ToString(GeneralProc.sZecimale), f3, myBrush, rect, sf)
                                    TVAData1 = TVAData1 + (sItemFields(nField - 2) * LVFact.SelectedItems(0).SubItems(16).Text * 0.05)

                                ' For an unmatched rate, the stored VAT amount (field 6) is
                                ' converted with the exchange rate instead of being computed from
                                ' a percentage.
                                Case Else
                                    'Vezi ce se întâmplă dacă nu e bifată cota T.V.A
                                    e.Graphics.DrawString((sItemFields(nField) * LVFact.SelectedItems(0).SubItems(16).Text).ToString(GeneralProc.sZecimale), f3, myBrush, rect, sf)
                                    TVAData1 = TVAData1 + (sItemFields(nField) * LVFact.SelectedItems(0).SubItems(16).Text)

                            End Select
                        Else
                            If bTipEchivLEI = True Then
                                ' Same percentage choice as above. The cell shows the stored VAT
                                ' amount in the invoice currency and, in brackets below, the LEI
                                ' VAT computed from the value, so its two lines come from
                                ' different sources.
                                Select Case sItemFields(nField - 1)
                                    Case "20%"
                                        'Continuă procesul pentru TVA 20%
                                        e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString(GeneralProc.sZecimale) & " " & LVFact.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & (sItemFields(nField - 2) * LVFact.SelectedItems(0).SubItems(16).Text * 0.2).ToString(GeneralProc.sZecimale) & " LEI]", f3, myBrush, rect, sf)
                                        TVAData1 = TVAData1 + (sItemFields(nField - 2) * LVFact.SelectedItems(0).SubItems(16).Text * 0.2)
                                    Case "24%"
                                        'Continuă procesul pentru TVA 24%
                                        e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString(GeneralProc.sZecimale) & " " & LVFact.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & (sItemFields(nField - 2) * LVFact.SelectedItems(0).SubItems(16).Text * 0.24).ToString(GeneralProc.sZecimale) & " LEI]", f3, myBrush, rect, sf)
                                        TVAData1 = TVAData1 + (sItemFields(nField - 2) * LVFact.SelectedItems(0).SubItems(16).Text * 0.24)
                                    Case "19%"
                                        'Continuă procesul pentru TVA 19%
                                        e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString(GeneralProc.sZecimale) & " " & LVFact.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & (sItemFields(nField - 2) * LVFact.SelectedItems(0).SubItems(16).Text * 0.19).ToString(GeneralProc.sZecimale) & " LEI]", f3, myBrush, rect, sf)
                                        TVAData1 = TVAData1 + (sItemFields(nField - 2) * LVFact.SelectedItems(0).SubItems(16).Text * 0.19)
                                    Case "9%"
                                        'Continuă procesul pentru TVA 9%
                                        e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString(GeneralProc.sZecimale) & " " & LVFact.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & (sItemFields(nField - 2) * LVFact.SelectedItems(0).SubItems(16).Text * 0.09).ToString(GeneralProc.sZecimale) & " LEI]", f3, myBrush, rect, sf)
                                        TVAData1 = TVAData1 + (sItemFields(nField - 2) * LVFact.SelectedItems(0).SubItems(16).Text * 0.09)
                                    Case "5%"
                                        'Continuă procesul pentru TVA 5%
                                        e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString(GeneralProc.sZecimale) & " " & LVFact.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & (sItemFields(nField - 2) * LVFact.SelectedItems(0).SubItems(16).Text * 0.05).ToString(GeneralProc.sZecimale) & " LEI]", f3, myBrush, rect, sf)
                                        TVAData1 = TVAData1 + (sItemFields(nField - 2) * LVFact.SelectedItems(0).SubItems(16).Text * 0.05)
                                    Case Else
                                        'Vezi ce se întâmplă dacă nu e bifată cota T.V.A
                                        e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString(GeneralProc.sZecimale) & " " & LVFact.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & (sItemFields(nField) * LVFact.SelectedItems(0).SubItems(16).Text).ToString(GeneralProc.sZecimale) & " LEI]", f3, myBrush, rect, sf)
                                        TVAData1 = TVAData1 + (sItemFields(nField) * LVFact.SelectedItems(0).SubItems(16).Text)

                                End Select
                            Else
                                ' A rate other than 1 with neither LEI option: only the stored VAT
                                ' amount prints.
                                e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString(GeneralProc.sZecimale), f3, myBrush, rect, sf)
                            End If
                        End If


                    Else
                        e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString(GeneralProc.sZecimale), f3, myBrush, rect, sf)
                    End If

                    ' CData1 adds the stored VAT amount in every mode. nField then moves to field
                    ' 7, the first field of the next item, keeping the seven-field step.
                    CData1 = CData1 + sItemFields(nField)
                    nField = nField + 1

                    ' Optional separator line across the table width, drawn at the top of each
                    ' row, so for the first row it falls on the header's lower edge. The empty
                    ' check comes first because an empty string cannot be converted to Boolean.
                    If Config1.GetSetting("bLinieDesp") <> "" Then
                        If Config1.GetSetting("bLinieDesp") = True Then
                            e.Graphics.DrawLine(myPen, g, t + 125 + (s - 1) * nNrLiniiText, g + 580, t + 125 + (s - 1) * nNrLiniiText)
                        End If

                    End If
                Next

                ' Invoice-currency total is values plus VAT; items with values 100 and 50 and VAT
                ' 19 and 9.50 give 150 + 28.50 = 178.50. RData1 is the LEI counterpart, built from
                ' SData1 and TVAData1.
                j27A = IData1 + CData1
                RData1 = SData1 + TVAData1

                'Dreptunghi 8
                sf.Alignment = StringAlignment.Near
                ' The note band is 25 high, directly above PosiţieLinie, across the full 580
                ' width, in the space the 70-high column boxes left free.
                If deseori <> "" Then
                    rect = New RectangleF(g, t + PosiţieLinie - 25, 580, 25)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    e.Graphics.DrawString(deseori, f3, myBrush, rect, sf)
                End If

                ' Footer, 100 high from PosiţieLinie: supplier signature box 100 wide, expedition
                ' box 240 wide, the Total and receipt-signature labels stacked from g + 340, and
                ' the total amounts under columns 6 and 7.
                rect = New RectangleF(g, t + PosiţieLinie, 100, 100)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Semnătura şi ştampila furnizorului", f3, myBrush, rect, sf)

                ' Sub-item 20 holds five "|"-separated values for the person who drew up the
                ' invoice; "||||" is the form with all five empty, and then nothing prints.
                ' Otherwise fields 0 to 4 are printed as name, then field 1 with series field 2,
                ' number field 3 and CNP field 4, so at least five fields must be present.
                If LVFact.SelectedItems(0).SubItems(20).Text <> "||||" Then
                    'Pun în deseori datele privind persoana care a întocmit factura
                    rect = New RectangleF(g, t + PosiţieLinie + 60, 100, 40)
                    ' Drawn in fMic in the lower 40 units of the supplier signature box, which
                    ' leaves the top 60 units for the label and the stamp.
                    Dim CorectaArray() As String = Split(LVFact.SelectedItems(0).SubItems(20).Text, "|", -1, CompareMethod.Binary)
                    e.Graphics.DrawString("Întocmit de:" & vbNewLine & CorectaArray(0) & vbNewLine & CorectaArray(1) & " seria " & CorectaArray(2) & " nr. " & CorectaArray(3) & " CNP: " & CorectaArray(4), fMic, myBrush, rect, sf)
                End If

                rect = New RectangleF(g + 100, t + PosiţieLinie, 240, 100)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                ' Sub-item 11 holds the expedition data as "|"-separated values read as indexes 0
                ' to 7: delegate name, ID series, ID number, issuer, transport means, its number,
                ' date and hour. At least seven "|" must be present for index 7 to exist.
                Template = LVFact.SelectedItems(0).SubItems(11).Text          ' preia din listview
                Sl1 = "Date privind expediţia" & vbNewLine & "Numele delegatului "
                Sl2 = ""
                Dim CorectaArrayEXP() As String = Split(Template, "|", -1, CompareMethod.Binary)
                Sl2 = Sl2 + CorectaArrayEXP(0) & vbNewLine & "B.I./C.I. seria " & CorectaArrayEXP(1) & " nr. " & CorectaArrayEXP(2) & vbNewLine & "eliberat(ă) de " & CorectaArrayEXP(3) & vbNewLine & "Mijlocul de transport " & CorectaArrayEXP(4) & " nr. " & CorectaArrayEXP(5) & vbNewLine & "Expedierea s-a făcut în prezenţa noastră la" & vbNewLine & "data de " & CorectaArrayEXP(6) & " ora " & CorectaArrayEXP(7)
                e.Graphics.DrawString(Sl1 & Sl2, f3, myBrush, rect, sf)

                ' Label column for the totals: Total above the receipt signature, both 80 wide
                ' from g + 340.
                rect = New RectangleF(g + 340, t + PosiţieLinie, 80, 50)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Total", f3, myBrush, rect, sf)

                rect = New RectangleF(g + 340, t + PosiţieLinie + 50, 80, 50)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Semnătura de primire", f3, myBrush, rect, sf)

                'Centrează textul
                sf.Alignment = StringAlignment.Center
                ' Sum of values under column 6: SData1 in LEI-only mode, IData1 with SData1 in
                ' brackets in equivalent mode, and IData1 otherwise. Totals use the fixed
                ' "#,##0.00" pattern, not GeneralProc.sZecimale, so they always show two decimals
                ' and group separators; 1234.5 shows as 1,234.50 in a culture that groups with
                ' commas.
                rect = New RectangleF(g + 420, t + PosiţieLinie, 80, 50)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                If LVFact.SelectedItems(0).SubItems(16).Text <> 1.0# Then
                    If bTipDoarLEI = True Then
                        e.Graphics.DrawString((SData1).ToString("#,##0.00"), f3, myBrush, rect, sf)
                    Else
                        If bTipEchivLEI = True Then
                            e.Graphics.DrawString((IData1).ToString("#,##0.00") & " " & LVFact.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & (SData1).ToString("#,##0.00") & " LEI]", f3, myBrush, rect, sf)
                        Else
                            e.Graphics.DrawString((IData1).ToString("#,##0.00"), f3, myBrush, rect, sf)
                        End If
                    End If
                Else
                    e.Graphics.DrawString((IData1).ToString("#,##0.00"), f3, myBrush, rect, sf)
                End If

                ' Sum of VAT under column 7, with the same choice between TVAData1 and CData1.
                rect = New RectangleF(g + 500, t + PosiţieLinie, 80, 50)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))

                If LVFact.SelectedItems(0).SubItems(16).Text <> 1.0# Then
                    If bTipDoarLEI = True Then
                        e.Graphics.DrawString((TVAData1).ToString("#,##0.00"), f3, myBrush, rect, sf)
                    Else
                        If bTipEchivLEI = True Then
                            e.Graphics.DrawString((CData1).ToString("#,##0.00") & " " & LVFact.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & (TVAData1).ToString("#,##0.00") & " LEI]", f3, myBrush, rect, sf)
                        Else
                            e.Graphics.DrawString((CData1).ToString("#,##0.00"), f3, myBrush, rect, sf)
                        End If
                    End If
                Else
                    e.Graphics.DrawString((CData1).ToString("#,##0.00"), f3, myBrush, rect, sf)
                End If

                ' Total to pay spans columns 6 and 7, 160 wide. Its label sits at the top of the
                ' box and the amount, in bold f2, 18 units lower.
                rect = New RectangleF(g + 420, t + PosiţieLinie + 50, 160, 50)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Total de plată (col. 6 + col. 7)", f3, myBrush, rect, sf)

                ' RData1 in LEI-only mode; otherwise j27A, with RData1 in brackets in equivalent
                ' mode.
                rect = New RectangleF(g + 420, t + PosiţieLinie + 68, 160, 30)

                If LVFact.SelectedItems(0).SubItems(16).Text <> 1.0# Then
                    If bTipDoarLEI = True Then
                        e.Graphics.DrawString((RData1).ToString("#,##0.00"), f2, myBrush, rect, sf)
                    Else
                        If bTipEchivLEI = True Then
                            e.Graphics.DrawString((j27A).ToString("#,##0.00") & " " & LVFact.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & (RData1).ToString("#,##0.00") & " LEI]", f2, myBrush, rect, sf)
                        Else
                            e.Graphics.DrawString((j27A).ToString("#,##0.00"), f2, myBrush, rect, sf)
                        End If
                    End If
                Else
                    e.Graphics.DrawString((j27A).ToString("#,##0.00"), f2, myBrush, rect, sf)
                End If
                'Dreptunghi 8
                sf.Alignment = StringAlignment.Near

            Else
                'Dreptunghi A
                PosiţieLinie = 220
                'Înscrisuri Header 1
                rect = New RectangleF(g, t + 90, 40, 25)
                ' Full-width VAT table: columns 40, 142, 40, 80, 112, 112, 112 and 112 wide,
                ' adding up to 750. The drawing order and the two header rows match the narrow
                ' table.
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Nr. crt.", f3, myBrush, rect, sf)

                rect = New RectangleF(g + 40, t + 90, 142, 25)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Denumirea produselor" & vbNewLine & "sau a serviciilor", f3, myBrush, rect, sf)

                rect = New RectangleF(g + 182, t + 90, 40, 25)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("U.M.", f3, myBrush, rect, sf)

                rect = New RectangleF(g + 222, t + 90, 80, 25)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Cantitatea", f3, myBrush, rect, sf)

                rect = New RectangleF(g + 302, t + 90, 112, 25)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Preţ unitar" & vbNewLine & "(fără T.V.A.)", f3, myBrush, rect, sf)

                rect = New RectangleF(g + 414, t + 90, 112, 25)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Cota T.V.A.", f3, myBrush, rect, sf)

                rect = New RectangleF(g + 526, t + 90, 112, 25)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Valoarea", f3, myBrush, rect, sf)

                rect = New RectangleF(g + 638, t + 90, 112, 25)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Valoarea T.V.A.", f3, myBrush, rect, sf)
                'Înscrisuri Header 2
                rect = New RectangleF(g, t + 115, 40, 10)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("0", fMic, myBrush, rect, sf)

                rect = New RectangleF(g + 40, t + 115, 142, 10)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("1", fMic, myBrush, rect, sf)

                rect = New RectangleF(g + 182, t + 115, 40, 10)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("2", fMic, myBrush, rect, sf)

                rect = New RectangleF(g + 222, t + 115, 80, 10)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("3", fMic, myBrush, rect, sf)

                rect = New RectangleF(g + 302, t + 115, 112, 10)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("4", fMic, myBrush, rect, sf)

                rect = New RectangleF(g + 414, t + 115, 112, 10)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("5", fMic, myBrush, rect, sf)

                rect = New RectangleF(g + 526, t + 115, 112, 10)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("6 (3x4)", fMic, myBrush, rect, sf)

                rect = New RectangleF(g + 638, t + 115, 112, 10)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("7", fMic, myBrush, rect, sf)

                'Dreptunghi A
                If deseori <> "" Then
                    'Dreptunghi B
                    Dim PozFooter As Integer = 70
                    ' Column boxes 70 high with a note or 95 without, as in the narrow table.
                    rect = New RectangleF(g, t + 125, 40, PozFooter)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 40, t + 125, 142, PozFooter)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 182, t + 125, 40, PozFooter)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 222, t + 125, 80, PozFooter)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 302, t + 125, 112, PozFooter)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 414, t + 125, 112, PozFooter)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 526, t + 125, 112, PozFooter)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 638, t + 125, 112, PozFooter)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    'Dreptunghi B

                Else
                    'Dreptunghi C
                    rect = New RectangleF(g, t + 125, 40, 95)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 40, t + 125, 142, 95)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 182, t + 125, 40, 95)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 222, t + 125, 80, 95)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 302, t + 125, 112, 95)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 414, t + 125, 112, 95)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 526, t + 125, 112, 95)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 638, t + 125, 112, 95)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    'Dreptunghi C
                End If

                ' The full-width table reads the same seven-field records; only x positions and
                ' widths differ. The field arithmetic in this loop must therefore stay identical
                ' to the narrow table's.
                Dim sItemFields As String() = Split(LVFact.SelectedItems(0).SubItems(12).Text, "|", -1, CompareMethod.Binary)    'Împarte stringul cu datele în fiecare element al array-ului
                nRows = 0
                nField = 0
                For i As Integer = 1 To Len(LVFact.SelectedItems(0).SubItems(12).Text)
                    If Mid(LVFact.SelectedItems(0).SubItems(12).Text, i, 1) = "|" Then
                        nRows = nRows + 1
                    End If
                Next
                ' Integer item count, from the same division by seven as in the narrow table.
                nRows = nRows / 7
                ' Rows are laid out as in the narrow table, using the wider cells.
                For s = 1 To nRows    'Parcurge numărul total de înregistrări

                    sf.Dispose()
                    sf = New StringFormat(StringFormatFlags.NoClip)
                    sf.Alignment = StringAlignment.Center
                    'Inserează în pagină datele 1. Nr. de ordine
                    'Dreptunghi D
                    rect = New RectangleF(g, t + 125 + (s - 1) * nNrLiniiText, 40, nNrLiniiText)
                    e.Graphics.DrawString(s, f3, myBrush, rect, sf)
                    'Dreptunghi D

                    sf.Dispose()
                    sf = New StringFormat(StringFormatFlags.NoClip)
                    sf.Alignment = StringAlignment.Near
                    'Inserează în pagină datele 2. Denumirea produsului 
                    rect = New RectangleF(g + 40, t + 125 + (s - 1) * nNrLiniiText, 142, nNrLiniiText)
                    e.Graphics.DrawString(sItemFields(nField), f3, myBrush, rect, sf)

                    nField = nField + 1

                    sf.Dispose()
                    sf = New StringFormat(StringFormatFlags.NoClip)
                    sf.Alignment = StringAlignment.Center
                    'Inserează în pagină datele 3. U.M.
                    rect = New RectangleF(g + 182, t + 125 + (s - 1) * nNrLiniiText, 40, nNrLiniiText)
                    e.Graphics.DrawString(sItemFields(nField), f3, myBrush, rect, sf)

                    nField = nField + 1
                    'Inserează în pagină datele 4. Cantitatea 
                    rect = New RectangleF(g + 222, t + 125 + (s - 1) * nNrLiniiText, 80, nNrLiniiText)
                    e.Graphics.DrawString(sItemFields(nField), f3, myBrush, rect, sf)

                    nField = nField + 1
                    'Inserează în pagină datele 5. Preţul unitar
                    rect = New RectangleF(g + 302, t + 125 + (s - 1) * nNrLiniiText, 112, nNrLiniiText)
                    If LVFact.SelectedItems(0).SubItems(16).Text <> 1.0# Then
                        If bTipDoarLEI = True Then
                            e.Graphics.DrawString((sItemFields(nField) * LVFact.SelectedItems(0).SubItems(16).Text).ToString(GeneralProc.sZecimale), f3, myBrush, rect, sf)
                        Else
                            If bTipEchivLEI = True Then
                                e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString(GeneralProc.sZecimale) & " " & LVFact.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & (sItemFields(nField) * LVFact.SelectedItems(0).SubItems(16).Text).ToString(GeneralProc.sZecimale) & " LEI]", f3, myBrush, rect, sf)
                            Else
                                e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString(GeneralProc.sZecimale), f3, myBrush, rect, sf)
                            End If
                        End If
                    Else
                        e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString(GeneralProc.sZecimale), f3, myBrush, rect, sf)
                    End If
                    nField += 2
                    'Inserează în pagină datele 6. Cota T.V.A.
                    rect = New RectangleF(g + 414, t + 125 + (s - 1) * nNrLiniiText, 112, nNrLiniiText)
                    e.Graphics.DrawString(sItemFields(nField), f3, myBrush, rect, sf)

                    nField = nField - 1
                    'Inserează în pagină datele 7. Valoarea
                    rect = New RectangleF(g + 526, t + 125 + (s - 1) * nNrLiniiText, 112, nNrLiniiText)
                    If LVFact.SelectedItems(0).SubItems(16).Text <> 1.0# Then
                        If bTipDoarLEI = True Then
                            ' LEI-only value recomputed from unit price, rate and quantity, as in
                            ' the narrow table.
                            e.Graphics.DrawString(((sItemFields(nField - 1) * LVFact.SelectedItems(0).SubItems(16).Text).ToString(GeneralProc.sZecimale) * sItemFields(nField - 2)).ToString(GeneralProc.sZecimale), f3, myBrush, rect, sf)
                        Else
                            If bTipEchivLEI = True Then
                                e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString(GeneralProc.sZecimale) & " " & LVFact.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & (sItemFields(nField) * LVFact.SelectedItems(0).SubItems(16).Text).ToString(GeneralProc.sZecimale) & " LEI]", f3, myBrush, rect, sf)
                            Else
                                e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString(GeneralProc.sZecimale), f3, myBrush, rect, sf)
                            End If
                        End If
                    Else
                        e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString(GeneralProc.sZecimale), f3, myBrush, rect, sf)
                    End If
                    If LVFact.SelectedItems(0).SubItems(16).Text <> 1.0# Then
                        SData1 = SData1 + (sItemFields(nField) * LVFact.SelectedItems(0).SubItems(16).Text).ToString(GeneralProc.sZecimale)
                    End If
                    IData1 = IData1 + sItemFields(nField)
                    nField = nField + 2
                    'Inserează în pagină datele 8. Valoarea T.V.A.
                    rect = New RectangleF(g + 638, t + 125 + (s - 1) * nNrLiniiText, 112, nNrLiniiText)

                    ' VAT cell logic is identical to the narrow table. Both copies must be changed
                    ' together when a percentage is added or changed.
                    If LVFact.SelectedItems(0).SubItems(16).Text <> 1.0# Then
                        If bTipDoarLEI = True Then
                            Select Case sItemFields(nField - 1)
                                Case "20%"
                                    'Continuă procesul pentru TVA 20%
                                    e.Graphics.DrawString((sItemFields(nField - 2) * LVFact.SelectedItems(0).SubItems(16).Text * 0.2).ToString(GeneralProc.sZecimale), f3, myBrush, rect, sf)
                                    TVAData1 = TVAData1 + (sItemFields(nField - 2) * LVFact.SelectedItems(0).SubItems(16).Text * 0.2)

                                Case "24%"
                                    'Continuă procesul pentru TVA 24%
                                    e.Graphics.DrawString((sItemFields(nField - 2) * LVFact.SelectedItems(0).SubItems(16).Text * 0.24).ToString(GeneralProc.sZecimale), f3, myBrush, rect, sf)
                                    TVAData1 = TVAData1 + (sItemFields(nField - 2) * LVFact.SelectedItems(0).SubItems(16).Text * 0.24)

                                Case "19%"
                                    'Continuă procesul pentru TVA 19%
                                    e.Graphics.DrawString((sItemFields(nField - 2) * LVFact.SelectedItems(0).SubItems(16).Text * 0.19).ToString(GeneralProc.sZecimale), f3, myBrush, rect, sf)
                                    TVAData1 = TVAData1 + (sItemFields(nField - 2) * LVFact.SelectedItems(0).SubItems(16).Text * 0.19)

                                Case "9%"
                                    'Continuă procesul pentru TVA 9%
                                    e.Graphics.DrawString((sItemFields(nField - 2) * LVFact.SelectedItems(0).SubItems(16).Text * 0.09).ToString(GeneralProc.sZecimale), f3, myBrush, rect, sf)
                                    TVAData1 = TVAData1 + (sItemFields(nField - 2) * LVFact.SelectedItems(0).SubItems(16).Text * 0.09)

                                Case "5%"
                                    'Continuă procesul pentru TVA 5%
                                    e.Graphics.DrawString((sItemFields(nField - 2) * LVFact.SelectedItems(0).SubItems(16).Text * 0.05).ToString(GeneralProc.sZecimale), f3, myBrush, rect, sf)
                                    TVAData1 = TVAData1 + (sItemFields(nField - 2) * LVFact.SelectedItems(0).SubItems(16).Text * 0.05)

                                Case Else
                                    'Vezi ce se întâmplă dacă nu e bifată cota T.V.A
                                    e.Graphics.DrawString((sItemFields(nField) * LVFact.SelectedItems(0).SubItems(16).Text).ToString(GeneralProc.sZecimale), f3, myBrush, rect, sf)
                                    TVAData1 = TVAData1 + (sItemFields(nField) * LVFact.SelectedItems(0).SubItems(16).Text)

                            End Select
                        Else
                            If bTipEchivLEI = True Then
                                Select Case sItemFields(nField - 1)
                                    Case "20%"
                                        'Continuă procesul pentru TVA 20%
                                        e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString(GeneralProc.sZecimale) & " " & LVFact.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & (sItemFields(nField - 2) * LVFact.SelectedItems(0).SubItems(16).Text * 0.2).ToString(GeneralProc.sZecimale) & " LEI]", f3, myBrush, rect, sf)
                                        TVAData1 = TVAData1 + (sItemFields(nField - 2) * LVFact.SelectedItems(0).SubItems(16).Text * 0.2)
                                    Case "24%"
                                        'Continuă procesul pentru TVA 24%
                                        e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString(GeneralProc.sZecimale) & " " & LVFact.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & (sItemFields(nField - 2) * LVFact.SelectedItems(0).SubItems(16).Text * 0.24).ToString(GeneralProc.sZecimale) & " LEI]", f3, myBrush, rect, sf)
                                        TVAData1 = TVAData1 + (sItemFields(nField - 2) * LVFact.SelectedItems(0).SubItems(16).Text * 0.24)
                                    Case "19%"
                                        'Continuă procesul pentru TVA 19%
                                        e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString(GeneralProc.sZecimale) & " " & LVFact.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & (sItemFields(nField - 2) * LVFact.SelectedItems(0).SubItems(16).Text * 0.19).ToString(GeneralProc.sZecimale) & " LEI]", f3, myBrush, rect, sf)
                                        TVAData1 = TVAData1 + (sItemFields(nField - 2) * LVFact.SelectedItems(0).SubItems(16).Text * 0.19)
                                    Case "9%"
                                        'Continuă procesul pentru TVA 9%
                                        e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString(GeneralProc.sZecimale) & " " & LVFact.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & (sItemFields(nField - 2) * LVFact.SelectedItems(0).SubItems(16).Text * 0.09).ToString(GeneralProc.sZecimale) & " LEI]", f3, myBrush, rect, sf)
                                        TVAData1 = TVAData1 + (sItemFields(nField - 2) * LVFact.SelectedItems(0).SubItems(16).Text * 0.09)
                                    Case "5%"
                                        'Continuă procesul pentru TVA 5%
                                        e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString(GeneralProc.sZecimale) & " " & LVFact.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & (sItemFields(nField - 2) * LVFact.SelectedItems(0).SubItems(16).Text * 0.05).ToString(GeneralProc.sZecimale) & " LEI]", f3, myBrush, rect, sf)
                                        TVAData1 = TVAData1 + (sItemFields(nField - 2) * LVFact.SelectedItems(0).SubItems(16).Text * 0.05)
                                    Case Else
                                        'Vezi ce se întâmplă dacă nu e bifată cota T.V.A
                                        e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString(GeneralProc.sZecimale) & " " & LVFact.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & (sItemFields(nField) * LVFact.SelectedItems(0).SubItems(16).Text).ToString(GeneralProc.sZecimale) & " LEI]", f3, myBrush, rect, sf)
                                        TVAData1 = TVAData1 + (sItemFields(nField) * LVFact.SelectedItems(0).SubItems(16).Text)

                                End Select
                            Else
                                e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString(GeneralProc.sZecimale), f3, myBrush, rect, sf)
                            End If
                        End If


                    Else
                        e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString(GeneralProc.sZecimale), f3, myBrush, rect, sf)
                    End If

                    ' Stored VAT is added to CData1, then nField moves to the next item's first
                    ' field.
                    CData1 = CData1 + sItemFields(nField)
                    nField = nField + 1

                    If Config1.GetSetting("bLinieDesp") <> "" Then
                        If Config1.GetSetting("bLinieDesp") = True Then
                            ' The separator spans the full 750 width.
                            e.Graphics.DrawLine(myPen, g, t + 125 + (s - 1) * nNrLiniiText, g + 750, t + 125 + (s - 1) * nNrLiniiText)
                        End If

                    End If
                Next

                ' Totals are combined as in the narrow table.
                j27A = IData1 + CData1
                RData1 = SData1 + TVAData1

                'Dreptunghi E
                sf.Alignment = StringAlignment.Near
                If deseori <> "" Then
                    ' Full-width note band, 750 wide.
                    rect = New RectangleF(g, t + PosiţieLinie - 25, 750, 25)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    e.Graphics.DrawString(deseori, f3, myBrush, rect, sf)
                End If

                ' Wide footer: signature box 140, expedition box 274, label column 112 wide at g +
                ' 414, and total columns 112 each at g + 526 and g + 638.
                rect = New RectangleF(g, t + PosiţieLinie, 140, 100)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Semnătura şi ştampila furnizorului", f3, myBrush, rect, sf)

                ' The prepared-by block keeps the same 100 by 40 area as in the narrow layout, so
                ' it uses only part of the 140-wide signature box.
                If LVFact.SelectedItems(0).SubItems(20).Text <> "||||" Then
                    'Pun în deseori datele privind persoana care a întocmit factura
                    rect = New RectangleF(g, t + PosiţieLinie + 60, 100, 40)
                    Dim CorectaArray() As String = Split(LVFact.SelectedItems(0).SubItems(20).Text, "|", -1, CompareMethod.Binary)
                    e.Graphics.DrawString("Întocmit de:" & vbNewLine & CorectaArray(0) & vbNewLine & CorectaArray(1) & " seria " & CorectaArray(2) & " nr. " & CorectaArray(3) & " CNP: " & CorectaArray(4), fMic, myBrush, rect, sf)
                End If

                rect = New RectangleF(g + 140, t + PosiţieLinie, 274, 100)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                Template = LVFact.SelectedItems(0).SubItems(11).Text          ' preia din listview
                Sl1 = "Date privind expediţia" & vbNewLine & "Numele delegatului "
                Sl2 = ""
                ' The expedition text needs at least eight fields here too.
                Dim CorectaArrayEXP() As String = Split(Template, "|", -1, CompareMethod.Binary)
                Sl2 = Sl2 + CorectaArrayEXP(0) & vbNewLine & "B.I./C.I. seria " & CorectaArrayEXP(1) & " nr. " & CorectaArrayEXP(2) & vbNewLine & "eliberat(ă) de " & CorectaArrayEXP(3) & vbNewLine & "Mijlocul de transport " & CorectaArrayEXP(4) & " nr. " & CorectaArrayEXP(5) & vbNewLine & "Expedierea s-a făcut în prezenţa noastră la" & vbNewLine & "data de " & CorectaArrayEXP(6) & " ora " & CorectaArrayEXP(7)
                e.Graphics.DrawString(Sl1 & Sl2, f3, myBrush, rect, sf)


                rect = New RectangleF(g + 414, t + PosiţieLinie, 112, 50)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Total", f3, myBrush, rect, sf)

                rect = New RectangleF(g + 414, t + PosiţieLinie + 50, 112, 50)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Semnătura de primire", f3, myBrush, rect, sf)

                'Centrează textul
                sf.Alignment = StringAlignment.Center
                rect = New RectangleF(g + 526, t + PosiţieLinie, 112, 50)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                If LVFact.SelectedItems(0).SubItems(16).Text <> 1.0# Then
                    If bTipDoarLEI = True Then
                        e.Graphics.DrawString((SData1).ToString("#,##0.00"), f3, myBrush, rect, sf)
                    Else
                        If bTipEchivLEI = True Then
                            e.Graphics.DrawString((IData1).ToString("#,##0.00") & " " & LVFact.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & (SData1).ToString("#,##0.00") & " LEI]", f3, myBrush, rect, sf)
                        Else
                            e.Graphics.DrawString((IData1).ToString("#,##0.00"), f3, myBrush, rect, sf)
                        End If
                    End If
                Else
                    e.Graphics.DrawString((IData1).ToString("#,##0.00"), f3, myBrush, rect, sf)
                End If

                rect = New RectangleF(g + 638, t + PosiţieLinie, 112, 50)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))

                If LVFact.SelectedItems(0).SubItems(16).Text <> 1.0# Then
                    If bTipDoarLEI = True Then
                        e.Graphics.DrawString((TVAData1).ToString("#,##0.00"), f3, myBrush, rect, sf)
                    Else
                        If bTipEchivLEI = True Then
                            e.Graphics.DrawString((CData1).ToString("#,##0.00") & " " & LVFact.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & (TVAData1).ToString("#,##0.00") & " LEI]", f3, myBrush, rect, sf)
                        Else
                            e.Graphics.DrawString((CData1).ToString("#,##0.00"), f3, myBrush, rect, sf)
                        End If
                    End If
                Else
                    e.Graphics.DrawString((CData1).ToString("#,##0.00"), f3, myBrush, rect, sf)
                End If

                ' Total to pay spans the two 112-wide columns, 224 units in all.
                rect = New RectangleF(g + 526, t + PosiţieLinie + 50, 224, 50)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Total de plată (col. 6 + col. 7)", f3, myBrush, rect, sf)

                rect = New RectangleF(g + 526, t + PosiţieLinie + 68, 224, 30)

                If LVFact.SelectedItems(0).SubItems(16).Text <> 1.0# Then
                    If bTipDoarLEI = True Then
                        e.Graphics.DrawString((RData1).ToString("#,##0.00"), f2, myBrush, rect, sf)
                    Else
                        If bTipEchivLEI = True Then
                            e.Graphics.DrawString((j27A).ToString("#,##0.00") & " " & LVFact.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & (RData1).ToString("#,##0.00") & " LEI]", f2, myBrush, rect, sf)
                        Else
                            e.Graphics.DrawString((j27A).ToString("#,##0.00"), f2, myBrush, rect, sf)
                        End If
                    End If
                Else
                    e.Graphics.DrawString((j27A).ToString("#,##0.00"), f2, myBrush, rect, sf)
                End If
                'Dreptunghi E
                sf.Alignment = StringAlignment.Near
            End If

        Else    'Neplătitor de T.V.A.
            ' Non-VAT table with a receipt: six columns 30, 300, 40, 50, 80 and 80 wide, adding up
            ' to 580. The rate and VAT columns are dropped and the name column takes their width.
            If LVFact.SelectedItems(0).SubItems(17).Text <> "" Then
                'Dreptunghi F
                PosiţieLinie = 220
                'Înscrisuri Header 1
                rect = New RectangleF(g, t + 90, 30, 25)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Nr. crt.", f3, myBrush, rect, sf)

                rect = New RectangleF(g + 30, t + 90, 300, 25)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Denumirea produselor" & vbNewLine & "sau a serviciilor", f3, myBrush, rect, sf)

                rect = New RectangleF(g + 330, t + 90, 40, 25)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("U.M.", f3, myBrush, rect, sf)

                rect = New RectangleF(g + 370, t + 90, 50, 25)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Cantitatea", f3, myBrush, rect, sf)

                rect = New RectangleF(g + 420, t + 90, 80, 25)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                ' The unit price heading has no without-VAT note here, since this table shows no
                ' VAT.
                e.Graphics.DrawString("Preţ unitar", f3, myBrush, rect, sf)

                rect = New RectangleF(g + 500, t + 90, 80, 25)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Valoarea", f3, myBrush, rect, sf)
                'Înscrisuri Header 2
                rect = New RectangleF(g, t + 115, 30, 10)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("0", fMic, myBrush, rect, sf)

                rect = New RectangleF(g + 30, t + 115, 300, 10)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("1", fMic, myBrush, rect, sf)

                rect = New RectangleF(g + 330, t + 115, 40, 10)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("2", fMic, myBrush, rect, sf)

                rect = New RectangleF(g + 370, t + 115, 50, 10)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("3", fMic, myBrush, rect, sf)

                rect = New RectangleF(g + 420, t + 115, 80, 10)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("4", fMic, myBrush, rect, sf)

                rect = New RectangleF(g + 500, t + 115, 80, 10)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                ' The value column is numbered 5 here and is still quantity times price.
                e.Graphics.DrawString("5 (3x4)", fMic, myBrush, rect, sf)

                'Dreptunghi F
                If deseori <> "" Then
                    'Dreptunghi G
                    Dim PozFooter As Integer = 70
                    ' Column boxes 70 or 95 high depending on the note, as in the VAT tables.
                    rect = New RectangleF(g, t + 125, 30, PozFooter)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 30, t + 125, 300, PozFooter)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 330, t + 125, 40, PozFooter)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 370, t + 125, 50, PozFooter)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 420, t + 125, 80, PozFooter)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 500, t + 125, 80, PozFooter)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    'Dreptunghi G

                Else
                    'Dreptunghi H
                    rect = New RectangleF(g, t + 125, 30, 95)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 30, t + 125, 300, 95)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 330, t + 125, 40, 95)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 370, t + 125, 50, 95)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 420, t + 125, 80, 95)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 500, t + 125, 80, 95)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    'Dreptunghi H
                End If

                ' The non-VAT tables still expect seven fields per item. The rate and VAT fields
                ' stay in the string, and the loop steps over them.
                Dim sItemFields As String() = Split(LVFact.SelectedItems(0).SubItems(12).Text, "|", -1, CompareMethod.Binary)    'Împarte stringul cu datele în fiecare element al array-ului
                nRows = 0
                nField = 0
                For i As Integer = 1 To Len(LVFact.SelectedItems(0).SubItems(12).Text)
                    If Mid(LVFact.SelectedItems(0).SubItems(12).Text, i, 1) = "|" Then
                        nRows = nRows + 1
                    End If
                Next
                ' Item count is the "|" count divided by seven, as in the VAT tables.
                nRows = nRows / 7
                For s = 1 To nRows    'Parcurge numărul total de înregistrări

                    sf.Dispose()
                    sf = New StringFormat(StringFormatFlags.NoClip)
                    sf.Alignment = StringAlignment.Center
                    'Inserează în pagină datele 1. Nr. de ordine
                    'Dreptunghi I
                    rect = New RectangleF(g, t + 125 + (s - 1) * nNrLiniiText, 30, nNrLiniiText)
                    e.Graphics.DrawString(s, f3, myBrush, rect, sf)
                    'Dreptunghi I

                    sf.Dispose()
                    sf = New StringFormat(StringFormatFlags.NoClip)
                    sf.Alignment = StringAlignment.Near
                    'Inserează în pagină datele 2. Denumirea produsului 
                    rect = New RectangleF(g + 30, t + 125 + (s - 1) * nNrLiniiText, 300, nNrLiniiText)
                    e.Graphics.DrawString(sItemFields(nField), f3, myBrush, rect, sf)

                    nField = nField + 1

                    sf.Dispose()
                    sf = New StringFormat(StringFormatFlags.NoClip)
                    sf.Alignment = StringAlignment.Center
                    'Inserează în pagină datele 3. U.M.
                    rect = New RectangleF(g + 330, t + 125 + (s - 1) * nNrLiniiText, 40, nNrLiniiText)
                    e.Graphics.DrawString(sItemFields(nField), f3, myBrush, rect, sf)

                    nField = nField + 1
                    'Inserează în pagină datele 4. Cantitatea 
                    rect = New RectangleF(g + 370, t + 125 + (s - 1) * nNrLiniiText, 50, nNrLiniiText)
                    e.Graphics.DrawString(sItemFields(nField), f3, myBrush, rect, sf)

                    nField = nField + 1
                    'Inserează în pagină datele 5. Preţul unitar
                    rect = New RectangleF(g + 420, t + 125 + (s - 1) * nNrLiniiText, 80, nNrLiniiText)
                    If LVFact.SelectedItems(0).SubItems(16).Text <> 1.0# Then
                        If bTipDoarLEI = True Then
                            e.Graphics.DrawString((sItemFields(nField) * LVFact.SelectedItems(0).SubItems(16).Text).ToString(GeneralProc.sZecimale), f3, myBrush, rect, sf)
                        Else
                            If bTipEchivLEI = True Then
                                e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString(GeneralProc.sZecimale) & " " & LVFact.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & (sItemFields(nField) * LVFact.SelectedItems(0).SubItems(16).Text).ToString(GeneralProc.sZecimale) & " LEI]", f3, myBrush, rect, sf)
                            Else
                                e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString(GeneralProc.sZecimale), f3, myBrush, rect, sf)
                            End If
                        End If
                    Else
                        e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString(GeneralProc.sZecimale), f3, myBrush, rect, sf)
                    End If
                    ' One step to field 4, the line value.
                    nField = nField + 1
                    'Inserează în pagină datele 6. Valoarea
                    rect = New RectangleF(g + 500, t + 125 + (s - 1) * nNrLiniiText, 80, nNrLiniiText)
                    ' Value cell: converted to LEI in LEI-only mode, shown with its LEI equivalent
                    ' in brackets in equivalent mode, or printed as stored.
                    If LVFact.SelectedItems(0).SubItems(16).Text <> 1.0# Then
                        If bTipDoarLEI = True Then
                            e.Graphics.DrawString((sItemFields(nField) * LVFact.SelectedItems(0).SubItems(16).Text).ToString(GeneralProc.sZecimale), f3, myBrush, rect, sf)
                        Else
                            If bTipEchivLEI = True Then
                                e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString(GeneralProc.sZecimale) & " " & LVFact.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & (sItemFields(nField) * LVFact.SelectedItems(0).SubItems(16).Text).ToString(GeneralProc.sZecimale) & " LEI]", f3, myBrush, rect, sf)
                            Else
                                e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString(GeneralProc.sZecimale), f3, myBrush, rect, sf)
                            End If
                        End If
                    Else
                        e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString(GeneralProc.sZecimale), f3, myBrush, rect, sf)
                    End If

                    ' With no VAT, RData1 is built directly from the converted values instead of
                    ' from SData1 and TVAData1; values 100 and 50 at rate 4.9 give 735.
                    If LVFact.SelectedItems(0).SubItems(16).Text <> 1.0# Then
                        RData1 = RData1 + (sItemFields(nField) * LVFact.SelectedItems(0).SubItems(16).Text).ToString(GeneralProc.sZecimale)
                    End If
                    IData1 = IData1 + sItemFields(nField)
                    ' Steps over field 5 (rate) and field 6 (VAT) to the next item's field 0.
                    ' CData1 gains nothing, so j27A equals IData1.
                    nField = nField + 1
                    CData1 = CData1 + 0
                    nField = nField + 2

                    If Config1.GetSetting("bLinieDesp") <> "" Then
                        If Config1.GetSetting("bLinieDesp") = True Then
                            e.Graphics.DrawLine(myPen, g, t + 125 + (s - 1) * nNrLiniiText, g + 580, t + 125 + (s - 1) * nNrLiniiText)
                        End If

                    End If
                Next

                ' The invoice-currency total to pay is just the sum of values.
                j27A = IData1 + CData1

                'Dreptunghi J
                sf.Alignment = StringAlignment.Near
                If deseori <> "" Then
                    rect = New RectangleF(g, t + PosiţieLinie - 25, 580, 25)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    e.Graphics.DrawString(deseori, f3, myBrush, rect, sf)
                End If

                ' Non-VAT footer, all boxes 100 high: signature 100 wide, expedition 240, receipt
                ' signature 160 wide from g + 340, and total to pay 80 wide at g + 500.
                rect = New RectangleF(g, t + PosiţieLinie, 100, 100)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Semnătura şi ştampila furnizorului", f3, myBrush, rect, sf)

                If LVFact.SelectedItems(0).SubItems(20).Text <> "||||" Then
                    'Pun în deseori datele privind persoana care a întocmit factura
                    rect = New RectangleF(g, t + PosiţieLinie + 60, 100, 40)
                    Dim CorectaArray() As String = Split(LVFact.SelectedItems(0).SubItems(20).Text, "|", -1, CompareMethod.Binary)
                    e.Graphics.DrawString("Întocmit de:" & vbNewLine & CorectaArray(0) & vbNewLine & CorectaArray(1) & " seria " & CorectaArray(2) & " nr. " & CorectaArray(3) & " CNP: " & CorectaArray(4), fMic, myBrush, rect, sf)
                End If

                rect = New RectangleF(g + 100, t + PosiţieLinie, 240, 100)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                Template = LVFact.SelectedItems(0).SubItems(11).Text          ' preia din listview
                Sl1 = "Date privind expediţia" & vbNewLine & "Numele delegatului "
                Sl2 = ""
                Dim CorectaArrayEXP() As String = Split(Template, "|", -1, CompareMethod.Binary)
                Sl2 = Sl2 + CorectaArrayEXP(0) & vbNewLine & "B.I./C.I. seria " & CorectaArrayEXP(1) & " nr. " & CorectaArrayEXP(2) & vbNewLine & "eliberat(ă) de " & CorectaArrayEXP(3) & vbNewLine & "Mijlocul de transport " & CorectaArrayEXP(4) & " nr. " & CorectaArrayEXP(5) & vbNewLine & "Expedierea s-a făcut în prezenţa noastră la" & vbNewLine & "data de " & CorectaArrayEXP(6) & " ora " & CorectaArrayEXP(7)
                e.Graphics.DrawString(Sl1 & Sl2, f3, myBrush, rect, sf)

                rect = New RectangleF(g + 340, t + PosiţieLinie, 160, 100)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Semnătura de primire", f3, myBrush, rect, sf)

                'Centrează textul
                sf.Alignment = StringAlignment.Center
                rect = New RectangleF(g + 500, t + PosiţieLinie, 80, 100)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Total de plată", f3, myBrush, rect, sf)

                ' Amount 20 units below the label, in bold f2: RData1 in LEI-only mode; otherwise
                ' j27A, with RData1 in brackets in equivalent mode.
                rect = New RectangleF(g + 500, t + PosiţieLinie + 20, 80, 100)
                If LVFact.SelectedItems(0).SubItems(16).Text <> 1.0# Then
                    If bTipDoarLEI = True Then
                        e.Graphics.DrawString((RData1).ToString("#,##0.00"), f2, myBrush, rect, sf)
                    Else
                        If bTipEchivLEI = True Then
                            e.Graphics.DrawString((j27A).ToString("#,##0.00") & " " & LVFact.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & (RData1).ToString("#,##0.00") & " LEI]", f2, myBrush, rect, sf)
                        Else
                            e.Graphics.DrawString((j27A).ToString("#,##0.00"), f2, myBrush, rect, sf)
                        End If
                    End If
                Else
                    e.Graphics.DrawString((j27A).ToString("#,##0.00"), f2, myBrush, rect, sf)
                End If
                sf.Alignment = StringAlignment.Near
            Else
                'Dreptunghi K            
                PosiţieLinie = 220
                'Înscrisuri Header 1
                rect = New RectangleF(g, t + 90, 40, 25)
                ' Full-width non-VAT table: columns 40, 362, 40, 84, 112 and 112 wide, adding up
                ' to 750.
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Nr. crt.", f3, myBrush, rect, sf)

                rect = New RectangleF(g + 40, t + 90, 362, 25)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Denumirea produselor" & vbNewLine & "sau a serviciilor", f3, myBrush, rect, sf)

                rect = New RectangleF(g + 402, t + 90, 40, 25)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("U.M.", f3, myBrush, rect, sf)

                rect = New RectangleF(g + 442, t + 90, 84, 25)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Cantitatea", f3, myBrush, rect, sf)

                rect = New RectangleF(g + 526, t + 90, 112, 25)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Preţ unitar", f3, myBrush, rect, sf)

                rect = New RectangleF(g + 638, t + 90, 112, 25)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Valoarea", f3, myBrush, rect, sf)
                'Înscrisuri Header 2
                rect = New RectangleF(g, t + 115, 40, 10)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("0", fMic, myBrush, rect, sf)

                rect = New RectangleF(g + 40, t + 115, 362, 10)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("1", fMic, myBrush, rect, sf)

                rect = New RectangleF(g + 402, t + 115, 40, 10)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("2", fMic, myBrush, rect, sf)

                rect = New RectangleF(g + 442, t + 115, 84, 10)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("3", fMic, myBrush, rect, sf)

                rect = New RectangleF(g + 526, t + 115, 112, 10)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("4", fMic, myBrush, rect, sf)

                rect = New RectangleF(g + 638, t + 115, 112, 10)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("5 (3x4)", fMic, myBrush, rect, sf)

                'Dreptunghi K
                If deseori <> "" Then
                    'Dreptunghi L
                    Dim PozFooter As Integer = 70
                    rect = New RectangleF(g, t + 125, 40, PozFooter)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 40, t + 125, 362, PozFooter)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 402, t + 125, 40, PozFooter)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 442, t + 125, 84, PozFooter)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 526, t + 125, 112, PozFooter)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 638, t + 125, 112, PozFooter)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    'Dreptunghi L

                Else
                    'Dreptunghi M
                    rect = New RectangleF(g, t + 125, 40, 95)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 40, t + 125, 362, 95)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 402, t + 125, 40, 95)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 442, t + 125, 84, 95)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 526, t + 125, 112, 95)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    rect = New RectangleF(g + 638, t + 125, 112, 95)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    'Dreptunghi M
                End If

                ' Same seven-field records as every other layout.
                Dim sItemFields As String() = Split(LVFact.SelectedItems(0).SubItems(12).Text, "|", -1, CompareMethod.Binary)    'Împarte stringul cu datele în fiecare element al array-ului
                nRows = 0
                nField = 0
                For i As Integer = 1 To Len(LVFact.SelectedItems(0).SubItems(12).Text)
                    If Mid(LVFact.SelectedItems(0).SubItems(12).Text, i, 1) = "|" Then
                        nRows = nRows + 1
                    End If
                Next
                nRows = nRows / 7
                For s = 1 To nRows    'Parcurge numărul total de înregistrări

                    sf.Dispose()
                    sf = New StringFormat(StringFormatFlags.NoClip)
                    sf.Alignment = StringAlignment.Center
                    'Inserează în pagină datele 1. Nr. de ordine
                    'Dreptunghi N
                    rect = New RectangleF(g, t + 125 + (s - 1) * nNrLiniiText, 40, nNrLiniiText)
                    e.Graphics.DrawString(s, f3, myBrush, rect, sf)
                    'Dreptunghi N

                    sf.Dispose()
                    sf = New StringFormat(StringFormatFlags.NoClip)
                    sf.Alignment = StringAlignment.Near
                    'Inserează în pagină datele 2. Denumirea produsului 
                    rect = New RectangleF(g + 40, t + 125 + (s - 1) * nNrLiniiText, 362, nNrLiniiText)
                    e.Graphics.DrawString(sItemFields(nField), f3, myBrush, rect, sf)

                    nField = nField + 1

                    sf.Dispose()
                    sf = New StringFormat(StringFormatFlags.NoClip)
                    sf.Alignment = StringAlignment.Center
                    'Inserează în pagină datele 3. U.M.
                    rect = New RectangleF(g + 402, t + 125 + (s - 1) * nNrLiniiText, 40, nNrLiniiText)
                    e.Graphics.DrawString(sItemFields(nField), f3, myBrush, rect, sf)

                    nField = nField + 1
                    'Inserează în pagină datele 4. Cantitatea 
                    rect = New RectangleF(g + 442, t + 125 + (s - 1) * nNrLiniiText, 84, nNrLiniiText)
                    e.Graphics.DrawString(sItemFields(nField), f3, myBrush, rect, sf)

                    nField = nField + 1
                    'Inserează în pagină datele 5. Preţul unitar
                    rect = New RectangleF(g + 526, t + 125 + (s - 1) * nNrLiniiText, 112, nNrLiniiText)
                    If LVFact.SelectedItems(0).SubItems(16).Text <> 1.0# Then
                        If bTipDoarLEI = True Then
                            e.Graphics.DrawString((sItemFields(nField) * LVFact.SelectedItems(0).SubItems(16).Text).ToString(GeneralProc.sZecimale), f3, myBrush, rect, sf)
                        Else
                            If bTipEchivLEI = True Then
                                e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString(GeneralProc.sZecimale) & " " & LVFact.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & (sItemFields(nField) * LVFact.SelectedItems(0).SubItems(16).Text).ToString(GeneralProc.sZecimale) & " LEI]", f3, myBrush, rect, sf)
                            Else
                                e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString(GeneralProc.sZecimale), f3, myBrush, rect, sf)
                            End If
                        End If
                    Else
                        e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString(GeneralProc.sZecimale), f3, myBrush, rect, sf)
                    End If

                    ' Field 4, the line value, follows the unit price.
                    nField = nField + 1
                    'Inserează în pagină datele 6. Valoarea
                    rect = New RectangleF(g + 638, t + 125 + (s - 1) * nNrLiniiText, 112, nNrLiniiText)
                    If LVFact.SelectedItems(0).SubItems(16).Text <> 1.0# Then
                        If bTipDoarLEI = True Then
                            e.Graphics.DrawString((sItemFields(nField) * LVFact.SelectedItems(0).SubItems(16).Text).ToString(GeneralProc.sZecimale), f3, myBrush, rect, sf)
                        Else
                            If bTipEchivLEI = True Then
                                e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString(GeneralProc.sZecimale) & " " & LVFact.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & (sItemFields(nField) * LVFact.SelectedItems(0).SubItems(16).Text).ToString(GeneralProc.sZecimale) & " LEI]", f3, myBrush, rect, sf)
                            Else
                                e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString(GeneralProc.sZecimale), f3, myBrush, rect, sf)
                            End If
                        End If
                    Else
                        e.Graphics.DrawString(CDbl(sItemFields(nField)).ToString(GeneralProc.sZecimale), f3, myBrush, rect, sf)
                    End If

                    If LVFact.SelectedItems(0).SubItems(16).Text <> 1.0# Then
                        RData1 = RData1 + (sItemFields(nField) * LVFact.SelectedItems(0).SubItems(16).Text).ToString(GeneralProc.sZecimale)
                    End If
                    IData1 = IData1 + sItemFields(nField)
                    ' Skips the rate and VAT fields, as in the narrow non-VAT table.
                    nField = nField + 1
                    CData1 = CData1 + 0
                    nField = nField + 2

                    If Config1.GetSetting("bLinieDesp") <> "" Then
                        If Config1.GetSetting("bLinieDesp") = True Then
                            ' The separator spans the full 750 width.
                            e.Graphics.DrawLine(myPen, g, t + 125 + (s - 1) * nNrLiniiText, g + 750, t + 125 + (s - 1) * nNrLiniiText)
                        End If

                    End If
                Next

                j27A = IData1 + CData1

                'Dreptunghi O
                sf.Alignment = StringAlignment.Near
                If deseori <> "" Then
                    rect = New RectangleF(g, t + PosiţieLinie - 25, 750, 25)
                    e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                    e.Graphics.DrawString(deseori, f3, myBrush, rect, sf)
                End If

                ' Wide non-VAT footer: signature 140, expedition 274, receipt signature 224 wide
                ' from g + 414, and the total box 112 wide at g + 638.
                rect = New RectangleF(g, t + PosiţieLinie, 140, 100)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Semnătura şi ştampila furnizorului", f3, myBrush, rect, sf)

                If LVFact.SelectedItems(0).SubItems(20).Text <> "||||" Then
                    'Pun în deseori datele privind persoana care a întocmit factura
                    rect = New RectangleF(g, t + PosiţieLinie + 60, 100, 40)
                    Dim CorectaArray() As String = Split(LVFact.SelectedItems(0).SubItems(20).Text, "|", -1, CompareMethod.Binary)
                    e.Graphics.DrawString("Întocmit de:" & vbNewLine & CorectaArray(0) & vbNewLine & CorectaArray(1) & " seria " & CorectaArray(2) & " nr. " & CorectaArray(3) & " CNP: " & CorectaArray(4), fMic, myBrush, rect, sf)
                End If

                rect = New RectangleF(g + 140, t + PosiţieLinie, 274, 100)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                Template = LVFact.SelectedItems(0).SubItems(11).Text          ' preia din listview
                Sl1 = "Date privind expediţia" & vbNewLine & "Numele delegatului "
                Sl2 = ""
                Dim CorectaArrayEXP() As String = Split(Template, "|", -1, CompareMethod.Binary)
                Sl2 = Sl2 + CorectaArrayEXP(0) & vbNewLine & "B.I./C.I. seria " & CorectaArrayEXP(1) & " nr. " & CorectaArrayEXP(2) & vbNewLine & "eliberat(ă) de " & CorectaArrayEXP(3) & vbNewLine & "Mijlocul de transport " & CorectaArrayEXP(4) & " nr. " & CorectaArrayEXP(5) & vbNewLine & "Expedierea s-a făcut în prezenţa noastră la" & vbNewLine & "data de " & CorectaArrayEXP(6) & " ora " & CorectaArrayEXP(7)
                e.Graphics.DrawString(Sl1 & Sl2, f3, myBrush, rect, sf)

                rect = New RectangleF(g + 414, t + PosiţieLinie, 224, 100)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Semnătura de primire", f3, myBrush, rect, sf)

                'Centrează textul
                sf.Alignment = StringAlignment.Center
                rect = New RectangleF(g + 638, t + PosiţieLinie, 112, 100)
                e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
                e.Graphics.DrawString("Total de plată", f3, myBrush, rect, sf)

                ' Here the amount rectangle is 48 high, inside the 100-high total box.
                rect = New RectangleF(g + 638, t + PosiţieLinie + 20, 112, 48)
                If LVFact.SelectedItems(0).SubItems(16).Text <> 1.0# Then
                    If bTipDoarLEI = True Then
                        e.Graphics.DrawString((RData1).ToString("#,##0.00"), f2, myBrush, rect, sf)
                    Else
                        If bTipEchivLEI = True Then
                            e.Graphics.DrawString((j27A).ToString("#,##0.00") & " " & LVFact.SelectedItems(0).SubItems(15).Text & vbNewLine & "[" & (RData1).ToString("#,##0.00") & " LEI]", f2, myBrush, rect, sf)
                        Else
                            e.Graphics.DrawString((j27A).ToString("#,##0.00"), f2, myBrush, rect, sf)
                        End If
                    End If
                Else
                    e.Graphics.DrawString((j27A).ToString("#,##0.00"), f2, myBrush, rect, sf)
                End If
                sf.Alignment = StringAlignment.Near
                'Dreptunghi O
            End If

        End If

        ' Credit line, right-aligned in a strip from g + 580 to g + 750, 10 high, just below the
        ' footer's bottom at PosiţieLinie + 100.
        sf.Alignment = StringAlignment.Far
        rect = New RectangleF(g + 580, t + PosiţieLinie + 100, 170, 10)
        e.Graphics.DrawString("Tipărit cu invoiceXP", fMic, myBrush, rect, sf)

        'Tipărirea chitanţei
        If LVFact.SelectedItems(0).SubItems(17).Text <> "" Then
            'Dreptunghi 9        
            sf.Alignment = StringAlignment.Near

            Dim OffsetChitanta As Integer = 0

            ' Receipt strip: 170 wide from g + 580 and 320 high, so its bottom lines up with the
            ' invoice footer at PosiţieLinie + 100.
            rect = New RectangleF(g + 580, t, 170, 320)
            e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))

            ' The receipt supplier block is rebuilt from scratch and includes each line only when
            ' its setting is non-empty, and it has no bank lines. If Denumire is empty no name
            ' line is added, even outside demo mode, and the block then begins with a blank line.
            sFurnizor = ""
            If Config1.GetSetting("Denumire") <> "" Then
                If bDemoVersion = True Then
                    sFurnizor = "Furnizor: " & Config1.GetSetting("Denumire") & " DEMO"
                Else
                    sFurnizor = "Furnizor: " & GeneralProc.sDenumireFirma
                End If
            End If
            If Config1.GetSetting("NrRegCom") <> "" Then
                sFurnizor = sFurnizor & vbNewLine & "Nr. Reg. Com.: " & Config1.GetSetting("NrRegCom")
            End If
            If Config1.GetSetting("CIF") <> "" Then
                sFurnizor = sFurnizor & vbNewLine & "C.I.F.: " & Config1.GetSetting("CIF")
            End If
            If Config1.GetSetting("Sediul") <> "" Then
                sFurnizor = sFurnizor & vbNewLine & "Sediul: " & Config1.GetSetting("Sediul")
            End If
            If Config1.GetSetting("Judetul") <> "" Then
                sFurnizor = sFurnizor & vbNewLine & "Judeţul: " & Config1.GetSetting("Judetul")
            End If
            If Config1.GetSetting("CapitalSocial") <> "" Then
                sFurnizor = sFurnizor & vbNewLine & "Capital social: " & Config1.GetSetting("CapitalSocial")
            End If
            If Config1.GetSetting("AlteInformatii") <> "" Then
                sFurnizor = sFurnizor & vbNewLine & Config1.GetSetting("AlteInformatii")
            End If
            ' Drawn into 160 by 100 with a 5-unit inset inside the strip.
            rect = New RectangleF(g + 585, t + 5, 160, 100)
            e.Graphics.DrawString(sFurnizor, f3, myBrush, rect, sf)

            'Centrează textul
            sf.Alignment = StringAlignment.Center
            ' OffsetChitanta is 0. Every y below adds it, so changing it shifts the receipt body
            ' down as one piece.
            If bDemoVersion = True Then
                rect = New RectangleF(g + 585, t + OffsetChitanta + 110, 160, 20)
                e.Graphics.DrawString("CHITANŢĂ DEMO", f1, myBrush, rect, sf)
            Else
                rect = New RectangleF(g + 585, t + OffsetChitanta + 110, 160, 20)
                e.Graphics.DrawString("CHITANŢĂ", f1, myBrush, rect, sf)
            End If
            'Reselectează multi-line text alignment
            sf.Alignment = StringAlignment.Near
            sf.Alignment = StringAlignment.Near

            rect = New RectangleF(g + 585, t + OffsetChitanta + 130, 160, 35)
            e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rect))
            ' Receipt series, number and date come from sub-items 18, 17 and 19; a non-empty 17 is
            ' what made the receipt print at all.
            e.Graphics.DrawString("Serie: " & LVFact.SelectedItems(0).SubItems(18).Text & vbNewLine & "Nr.: " & LVFact.SelectedItems(0).SubItems(17).Text & vbNewLine & "Data: " & LVFact.SelectedItems(0).SubItems(19).Text, f3, myBrush, rect, sf)

            Dim iPozLitera As Integer = 1
            Dim iLitera1, sBani, sLeuData1, sLeu As String
            Dim iLungimeS1 As Integer
            ' The amount received is the LEI total RData1 in LEI-only mode with a rate other than
            ' 1, otherwise the invoice-currency total j27A, formatted with "#,##0.00".
            If LVFact.SelectedItems(0).SubItems(16).Text <> 1.0# Then
                If bTipDoarLEI = True Then
                    sLeuData1 = (RData1).ToString("#,##0.00")
                Else
                    sLeuData1 = (j27A).ToString("#,##0.00")
                End If
            Else
                sLeuData1 = (j27A).ToString("#,##0.00")
            End If

            ' Finds the last comma in the formatted amount. iPozLitera keeps 1 when there is none,
            ' and 1 is then read as no comma. In a culture with a decimal comma, 1234.5 formats as
            ' "1.234,50" and the last comma is at position 6. The split therefore depends on the
            ' current culture's separators.
            For iLungimeS1 = 1 To Len(sLeuData1)
                If Mid(sLeuData1, iLungimeS1, 1) = "," Then iPozLitera = iLungimeS1
            Next

            ' Unit words: LEI-only mode uses LEI and bani. Otherwise the currency text from
            ' sub-item 15 is used, with bani for LEI or RON and cenţi for anything else.
            If bTipDoarLEI = True Then
                sLeu = "LEI"
                sBani = "bani"
            Else
                sLeu = LVFact.SelectedItems(0).SubItems(15).Text
                If sLeu = "LEI" Or sLeu = "RON" Then
                    sBani = "bani"
                Else
                    sBani = "cenţi"
                End If
            End If

            ' Amount in words through Num2Words.GetAllLitera. With a comma, the text up to and
            ' including it is the whole part and the rest the fraction, so "1.234,50" gives
            ' "1.234," and "50". A zero fraction such as "00" passes the whole text in one call
            ' with only the main unit; otherwise both parts are joined, the main unit first.
            If iPozLitera = 1 Then
                iLitera1 = Num2Words.GetAllLitera(sLeuData1) & " " & sLeu

            Else
                Dim sLeuD1, sLeuD2 As String
                sLeuD1 = Mid(sLeuData1, 1, iPozLitera)
                sLeuD2 = Mid(sLeuData1, iPozLitera + 1, Len(sLeuData1) - iPozLitera)
                If Val(sLeuD2) = 0 Then
                    iLitera1 = Num2Words.GetAllLitera(sLeuData1) & " " & sLeu
                Else
                    iLitera1 = Num2Words.GetAllLitera(sLeuD1) & " " & sLeu & " si " & Num2Words.GetAllLitera(sLeuD2) & " " & sBani
                End If
            End If

            ' Receipt body, 160 by 125 from t + 170: the payer from sub-items 4, 6, 5 and 7, the
            ' amount in figures and in words, and the invoice it pays by series, number and date.
            rect = New RectangleF(g + 585, t + OffsetChitanta + 170, 160, 125)
            If bDemoVersion = True Then
                e.Graphics.DrawString("Am primit de la: " & LVFact.SelectedItems(0).SubItems(4).Text & vbNewLine & "CIF/CUI/CNP: " & LVFact.SelectedItems(0).SubItems(6).Text & vbNewLine & "Nr. ORC: " & LVFact.SelectedItems(0).SubItems(5).Text & vbNewLine & "Adresa: " & LVFact.SelectedItems(0).SubItems(7).Text & vbNewLine & "Suma de: " & sLeuData1 & " adică " & iLitera1 & vbNewLine & "Reprezentând contravaloarea facturii seria " & LVFact.SelectedItems(0).SubItems(1).Text & " numărul " & LVFact.SelectedItems(0).Text & "/" & LVFact.SelectedItems(0).SubItems(2).Text, f3, myBrush, rect, sf)
            Else
                e.Graphics.DrawString("Am primit de la: " & LVFact.SelectedItems(0).SubItems(4).Text & vbNewLine & "CIF/CUI/CNP: " & LVFact.SelectedItems(0).SubItems(6).Text & vbNewLine & "Nr. ORC: " & LVFact.SelectedItems(0).SubItems(5).Text & vbNewLine & "Adresa: " & LVFact.SelectedItems(0).SubItems(7).Text & vbNewLine & "Suma de: " & sLeuData1 & " adică " & iLitera1 & vbNewLine & "Reprezentând contravaloarea facturii seria " & LVFact.SelectedItems(0).SubItems(1).Text & " numărul " & LVFact.SelectedItems(0).Text & "/" & LVFact.SelectedItems(0).SubItems(2).Text, f3, myBrush, rect, sf)
            End If

            'Casier
            rect = New RectangleF(g + 685, t + OffsetChitanta + 300, 60, 10)
            ' Cashier label at the bottom right of the strip, at t + 300.
            e.Graphics.DrawString("Casier,", f3, myBrush, rect, sf)
        End If
        'Dreptunghi 9

        myBrush.Dispose()
        ' Every font, brush, pen and string format was created for this page, so each is disposed
        ' before returning; the next page or render creates new ones.
        myPen.Dispose()
        f1.Dispose()
        f2.Dispose()
        f3.Dispose()
        fMic.Dispose()
        sf.Dispose()

        ' With pageTotal at 1, the first call already reaches the Else branch: both counters
        ' return to 0 and HasMorePages is False, so a later preview refresh or Print() recomputes
        ' pageTotal and starts at page one.
        pageCount += 1
        ' e.HasMorePages determine dacă mai sunt foi viitoare pentru listare
        If pageCount < pageTotal Then
            ' Makes the print system call PrintPage again for the next page.
            e.HasMorePages = True           'Verificarea mai multor pagini
        Else
            pageCount = 0
            pageTotal = 0
            pg = 1
            e.HasMorePages = False          'Foaia directivă de imprimare curentă e ultima
        End If
    End Sub
End Class
