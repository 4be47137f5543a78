' Previews and prints a one-page invoice. The page is drawn with fixed coordinates from the row
' selected in frmMain.ListView5 and from values in the private AppSettings file. The PrintPage
' handler redraws the whole page each time the document is rendered, whether for the preview or
' for a print started from the print button. That handler also sets nNrOfPages, which the
' navigation buttons use to keep PrintPreviewControl1.StartPage in range. pageCount and pageTotal
' are cleared at the end of every render, so the next preview or print starts counting from the
' first page.
Imports System.IO
Imports System.Reflection
Imports System.Drawing.Printing

Public Class frmInvTipA4
    ''' <summary>
    ''' Number of pages already drawn in the current render; PrintPage adds one per call and sets it
    ''' back to 0 when the render ends.
    ''' </summary>
    Private pageCount As Integer = 0
    ''' <summary>
    ''' Pages expected in the current render; 0 means a render has not started yet, so the first
    ''' PrintPage call sets it to 1.
    ''' </summary>
    Private pageTotal As Integer = 0
    ''' <summary>
    ''' Zero-based index of the page shown in the preview; the status bar shows this value plus one.
    ''' </summary>
    Private DisplayPage As Integer = 0
    ''' <summary>
    ''' Upper bound for the navigation buttons; it stays 0 until PrintPage has run once, and after
    ''' that it is set to 1.
    ''' </summary>
    Private nNrOfPages As Integer

    Private Sub frmInvTipA4_FormClosing(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MyBase.Dispose()
    End Sub

    Private Sub frmInvTipA4_Load(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles MyBase.Load

        PrintPreviewControl1.Zoom = 1
        ToolStripStatusLabel3.Text = "Zoom: 100%"
        ToolStripStatusLabel1.Text = "Pagina curentă: 1"
        ' The integer 1 is converted to the string "1", and that string becomes the name under
        ' which the document is spooled.
        PrintDocument1.DocumentName = 1

    End Sub

    Private Sub frmInvTipA4_Resize(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles Me.Resize

        ' Each of the three labels gets 205/640 of the form width, so together they fill about 96%
        ' of it; for example, an 800-wide form gives 800 * 205 / 640 = 256.25, which rounds to 256
        ' per label.
        ToolStripStatusLabel1.Width = Me.Width * 205 / 640
        ToolStripStatusLabel2.Width = Me.Width * 205 / 640
        ToolStripStatusLabel3.Width = Me.Width * 205 / 640

    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        '2 COPII
        PrintDialog1.PrinterSettings.Copies = 2

        ' With Collate off and two copies, each page is printed twice in a row; because the
        ' invoice is always one page, the output is the same either way.
        PrintDialog1.PrinterSettings.Collate = False
        PrintDialog1.AllowPrintToFile = False
        PrintDialog1.AllowSelection = False
        ' Page ranges and selection are disabled because the document always has exactly one page.
        PrintDialog1.AllowSomePages = False
        PrintDialog1.Document = PrintDocument1
        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The dialog's settings are copied back so that Print uses the printer and copy count
            ' the user chose.
            PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
            ' StandardPrintController sends the pages straight to the printer without the default
            ' printing-status dialog.
            PrintDocument1.PrintController = New Printing.StandardPrintController
            ' Print raises PrintPage again; the counters were cleared at the end of the last
            ' render, so this run starts at the first page.
            PrintDocument1.Print()
        End If
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ' Jumps to the first page.
        PrintPreviewControl1.StartPage = 0
        DisplayPage = 0
        ToolStripStatusLabel1.Text = "Pagina curentă: 1"
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        ' Stops at index 0 so the preview never moves before the first page.
        If DisplayPage <> 0 Then
            DisplayPage = DisplayPage - 1
            PrintPreviewControl1.StartPage = DisplayPage
            ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
        End If
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        ' After a render nNrOfPages is 1, so the test 0 < 0 is false and the button leaves the
        ' single page in place.
        If DisplayPage < nNrOfPages - 1 Then
            DisplayPage = DisplayPage + 1
            PrintPreviewControl1.StartPage = DisplayPage
            ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
        End If
    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        ' The last page index is nNrOfPages - 1, which is 0 for the one-page invoice after a
        ' render.
        PrintPreviewControl1.StartPage = nNrOfPages - 1
        DisplayPage = nNrOfPages - 1
        ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
    End Sub

    Private Sub LătimeaPaginiiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LătimeaPaginiiToolStripMenuItem.Click
        ' AutoZoom lets the preview control choose the scale so that the page fits its client
        ' area.
        PrintPreviewControl1.AutoZoom = True
        ToolStripStatusLabel3.Text = "Zoom: Auto"
    End Sub

    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        ' Zoom is a plain scale factor: 4 means 400%, 0.5 means 50%.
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
        ' Opens the help file named in HelpProvider1's HelpNamespace.
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace)
    End Sub

    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Draws the entire invoice in one call, from top to bottom: company header, logo, background
    ''' image, title, addresses, shipping boxes, item table, totals and footer. All positions are
    ''' offsets from the two margin values, and every value comes from
    ''' frmMain.ListView5.SelectedItems(0), so that list must have a selected row.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        'from here code the printing logic

        Dim leftMargin As Single = 35
        ' This value is used as the top offset in every rectangle below, not as a right margin.
        Dim rightMargin As Single = 35

        Dim nRows As Integer
        Dim i As Integer, k As Integer = 1
        Dim tab As String = ""

        Dim oAS As New AppSettings(AppSettings.Config.PrivateFile)
        Dim sItemFields() As String
        Dim nField As Integer

        ' Height of each item row. It is a Byte, so a setting of 17 gives 17 * 15 = 255, the
        ' largest that fits; 18 would give 270 and the conversion overflows.
        Dim nManualRowHeight As Byte

        Dim p1Font As New Font("Arial", 18, FontStyle.Bold, GraphicsUnit.Point)
        Dim p2Font As New Font("Arial", 11, FontStyle.Bold, GraphicsUnit.Point)
        Dim p3Font As New Font("Arial", 9, FontStyle.Regular, GraphicsUnit.Point)
        Dim p4Font As New Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Point)
        Dim sFundal As String, sLogo As String


        If oAS.GetSetting("nNrLiniiText") = "" Then
            ' With no setting, rows are 30 high, the same as a setting of 2.
            nManualRowHeight = 30
        Else
            nManualRowHeight = (Val(oAS.GetSetting("nNrLiniiText"))) * 15
        End If


        ' On the first call of a render, the run is fixed at one page and the page count is
        ' published for the navigation buttons and the status bar.
        If pageTotal = 0 Then
            pageTotal = 1
            nNrOfPages = pageTotal
            ToolStripStatusLabel2.Text = "Număr de pagini: " + pageTotal.ToString
        End If

        Dim p As SolidBrush
        ' The text colour is stored as the text of an ARGB integer; an empty setting falls back to
        ' black. The line colour below follows the same rule.
        If oAS.GetSetting("CuloareTextFac") = "" Then
            p = New SolidBrush(Color.Black)
        Else
            p = New SolidBrush(Color.FromArgb(oAS.GetSetting("CuloareTextFac")))
        End If

        Dim c As Pen
        If oAS.GetSetting("CuloareLiniiFac") = "" Then
            c = New Pen(Color.Black)
        Else
            c = New Pen(Color.FromArgb(oAS.GetSetting("CuloareLiniiFac")))
        End If

        ' This first rectangle is replaced before anything is drawn.
        Dim pRect As New RectangleF(leftMargin, rightMargin, 750, 1000)
        ' NoClip lets text run past its rectangle instead of being cut off, which matters for long
        ' item rows and addresses.
        Dim drawFormat As New StringFormat(StringFormatFlags.NoClip)
        Dim s As String = ""


        drawFormat.Alignment = StringAlignment.Near
        ' With no hotkey prefix, an ampersand is drawn literally, as in "Shipping & handling"
        ' below, rather than being treated as an underline marker.
        drawFormat.HotkeyPrefix = Drawing.Text.HotkeyPrefix.None

        '******************************************* TEXTUL HEADER **********************************************************************

        If GeneralProc.bDemoVersion = True Then
            ' The demo build prints the configured company name with " DEMO" appended; the full
            ' build uses GeneralProc.sDenumireFirma instead.
            s = oAS.GetSetting("Denumire") + " DEMO"
        Else
            s = GeneralProc.sDenumireFirma
        End If
        s += ControlChars.NewLine + "Nr. Reg. Com.: " + oAS.GetSetting("NrRegCom") + ", C.I.F.: " + oAS.GetSetting("CIF")
        s += ControlChars.NewLine + oAS.GetSetting("Sediul")
        s += ", " + oAS.GetSetting("Judetul")
        s += ControlChars.NewLine + oAS.GetSetting("AlteInformatii")

        ' The header starts 85 units down, just below the 80-high logo box that occupies the
        ' top-left corner.
        pRect = New RectangleF(leftMargin, rightMargin + 85, 500, 60)
        e.Graphics.DrawString(s, p3Font, p, pRect, drawFormat)

        '*************************LOGO ******************************************************************************

        If oAS.GetSetting("Logo") = "DA" Then
            ' The logo is drawn only when the setting is "DA" and logo.tmp exists beside the
            ' executable.
            sLogo = (Path.GetDirectoryName([Assembly].GetExecutingAssembly.Location)) + "/logo.tmp"
            If File.Exists(sLogo) Then
                ' The file is copied into a new Bitmap inside Using, so the file is released at
                ' once. The previous image is disposed only after it has been replaced, so the
                ' PictureBox never holds a disposed image.
                Dim oldLogo As Image = PBLogo.Image
                Using bmpLogo As New Bitmap(sLogo)
                    PBLogo.Image = New Bitmap(bmpLogo)
                End Using
                If oldLogo IsNot Nothing Then oldLogo.Dispose()
                pRect = New RectangleF(leftMargin, rightMargin, 210, 80)
                ' The logo is stretched to 210 by 80 whatever its own size.
                e.Graphics.DrawImage(PBLogo.Image, pRect)
            End If
        End If

        '*************************FUNDAL ******************************************************************************

        If oAS.GetSetting("Fundal") = "DA" Then
            ' The background image follows the same rule as the logo: the setting must be "DA" and
            ' fundal.tmp must exist beside the executable.
            sFundal = (Path.GetDirectoryName([Assembly].GetExecutingAssembly.Location)) + "/fundal.tmp"
            If File.Exists(sFundal) Then
                Dim oldFundal As Image = PBFundal.Image
                Using bmpFundal As New Bitmap(sFundal)
                    PBFundal.Image = New Bitmap(bmpFundal)
                End Using
                If oldFundal IsNot Nothing Then oldFundal.Dispose()
                ' The image spans y 505 to 635, inside the item table body (400 to 835). It is
                ' drawn before the item text, so the rows print over it.
                pRect = New RectangleF(leftMargin + 158, rightMargin + 470, 435, 130)
                e.Graphics.DrawImage(PBFundal.Image, pRect)
            End If
        End If

        '************************TIP FACTURA *******************************************************************************
        drawFormat.Alignment = StringAlignment.Far
        If GeneralProc.bDemoVersion = True Then
            ' The title is right-aligned in a box whose right edge is at x 735.
            pRect = New RectangleF(leftMargin + 500, rightMargin + 10, 200, 30)
            e.Graphics.DrawString("INVOICE DEMO", p1Font, p, pRect, drawFormat)

        Else
            pRect = New RectangleF(leftMargin + 500, rightMargin + 10, 200, 30)
            e.Graphics.DrawString("INVOICE", p1Font, p, pRect, drawFormat)
        End If

        '************************INVOICE # SI CALENDARISTIC *********************************************************************************************

        pRect = New RectangleF(leftMargin + 500, rightMargin + 60, 200, 30)
        ' The invoice number comes from the item text and the date from subitem 1; both are
        ' right-aligned under the title.
        e.Graphics.DrawString("Invoice No. " + _
            frmMain.ListView5.SelectedItems(0).Text + ControlChars.NewLine + _
            "Date: " + frmMain.ListView5.SelectedItems(0).SubItems(1).Text, p3Font, p, pRect, drawFormat)

        '************************************** 1ST ROW, ROW OF THE BORDER *******************************************************************************
        drawFormat.Alignment = StringAlignment.Near


        '******************** Titlu TO ****************************************************************************************
        pRect = New RectangleF(leftMargin, rightMargin + 155, 370, 75)

        ' The bill-to block reads subitems 3 to 8; the demo branch differs only by the " DEMO"
        ' suffix on the name.
        If GeneralProc.bDemoVersion = True Then
            e.Graphics.DrawString("TO: " + ControlChars.NewLine + _
                    "Name: " + frmMain.ListView5.SelectedItems(0).SubItems(3).Text + " DEMO" + ControlChars.NewLine + _
                    "Address: " + frmMain.ListView5.SelectedItems(0).SubItems(4).Text + ControlChars.NewLine + _
                    "City: " + frmMain.ListView5.SelectedItems(0).SubItems(5).Text + _
                    ", State: " + frmMain.ListView5.SelectedItems(0).SubItems(6).Text + _
                    ", Zip code: " + frmMain.ListView5.SelectedItems(0).SubItems(7).Text + ControlChars.NewLine + _
                    "Phone: " + frmMain.ListView5.SelectedItems(0).SubItems(8).Text, _
                    p3Font, p, pRect, drawFormat)
        Else
            e.Graphics.DrawString("TO: " + ControlChars.NewLine + _
                   "Name: " + frmMain.ListView5.SelectedItems(0).SubItems(3).Text + ControlChars.NewLine + _
                   "Address: " + frmMain.ListView5.SelectedItems(0).SubItems(4).Text + ControlChars.NewLine + _
                   "City: " + frmMain.ListView5.SelectedItems(0).SubItems(5).Text + _
                   ", State: " + frmMain.ListView5.SelectedItems(0).SubItems(6).Text + _
                   ", Zip code: " + frmMain.ListView5.SelectedItems(0).SubItems(7).Text + ControlChars.NewLine + _
                   "Phone: " + frmMain.ListView5.SelectedItems(0).SubItems(8).Text, _
                   p3Font, p, pRect, drawFormat)

        End If

        '*********************Titlu SHIPTO ****************************************************************************************
        drawFormat.Alignment = StringAlignment.Near
        ' The ship-to block sits 380 units to the right, beside the bill-to block, and reads
        ' subitems 9 to 14.
        pRect = New RectangleF(leftMargin + 380, rightMargin + 155, 370, 75)

        If GeneralProc.bDemoVersion = True Then
            e.Graphics.DrawString("SHIP TO: " + ControlChars.NewLine + _
                    frmMain.ListView5.SelectedItems(0).SubItems(9).Text + " DEMO" + ControlChars.NewLine + _
                    "Address: " + frmMain.ListView5.SelectedItems(0).SubItems(10).Text + ControlChars.NewLine + _
                    "City: " + frmMain.ListView5.SelectedItems(0).SubItems(11).Text + _
                    ", State: " + frmMain.ListView5.SelectedItems(0).SubItems(12).Text + _
                    ", Zip code: " + frmMain.ListView5.SelectedItems(0).SubItems(13).Text + ControlChars.NewLine + _
                    "Phone: " + frmMain.ListView5.SelectedItems(0).SubItems(14).Text, _
                    p3Font, p, pRect, drawFormat)
        Else
            e.Graphics.DrawString("SHIP TO: " + ControlChars.NewLine + _
                    frmMain.ListView5.SelectedItems(0).SubItems(9).Text + ControlChars.NewLine + _
                    "Address: " + frmMain.ListView5.SelectedItems(0).SubItems(10).Text + ControlChars.NewLine + _
                    "City: " + frmMain.ListView5.SelectedItems(0).SubItems(11).Text + _
                    ", State: " + frmMain.ListView5.SelectedItems(0).SubItems(12).Text + _
                    ", Zip code: " + frmMain.ListView5.SelectedItems(0).SubItems(13).Text + ControlChars.NewLine + _
                    "Phone: " + frmMain.ListView5.SelectedItems(0).SubItems(14).Text, _
                    p3Font, p, pRect, drawFormat)
        End If

        '************************************** 3RD ROW, "COMMENTS OR SPEC INSTRUCTIONS" ************************************************
        pRect = New RectangleF(leftMargin, rightMargin + 240, 750, 45)
        ' Subitem 27 holds the comments; the text starts on the line after the label.
        e.Graphics.DrawString("Comments or special instructions: " + ControlChars.NewLine + _
            frmMain.ListView5.SelectedItems(0).SubItems(27).Text, p3Font, p, pRect, drawFormat)

        '************************************** 4TH ROW *******************************************************************************
        '*************************************sold by si restu**************************************************************************
        drawFormat.Alignment = StringAlignment.Center
        ' Six boxes 125 wide run from x 35 to 785, showing subitems 15 to 20 in order. The centred
        ' alignment set above applies to all six.
        pRect = New RectangleF(leftMargin, rightMargin + 295, 125, 30)
        ' Truncate drops fractions; all these coordinates are whole numbers, so the box matches
        ' the text rectangle exactly.
        e.Graphics.DrawRectangle(c, Rectangle.Truncate(pRect))
        e.Graphics.DrawString("Sold by:" + ControlChars.NewLine + _
            frmMain.ListView5.SelectedItems(0).SubItems(15).Text, p3Font, p, pRect, drawFormat)
        '**********************************************************************************************
        pRect = New RectangleF(leftMargin + 125, rightMargin + 295, 125, 30)
        e.Graphics.DrawRectangle(c, Rectangle.Truncate(pRect))

        e.Graphics.DrawString("Order no:" + ControlChars.NewLine + _
            frmMain.ListView5.SelectedItems(0).SubItems(16).Text, p3Font, p, pRect, drawFormat)
        '***********************************************************************************************************
        pRect = New RectangleF(leftMargin + 250, rightMargin + 295, 125, 30)
        e.Graphics.DrawRectangle(c, Rectangle.Truncate(pRect))

        e.Graphics.DrawString("Date shipped:" + ControlChars.NewLine + _
            frmMain.ListView5.SelectedItems(0).SubItems(17).Text, p3Font, p, pRect, drawFormat)
        '***********************************************************************************************************
        pRect = New RectangleF(leftMargin + 375, rightMargin + 295, 125, 30)
        e.Graphics.DrawRectangle(c, Rectangle.Truncate(pRect))

        e.Graphics.DrawString("F.O.B." + ControlChars.NewLine + _
            frmMain.ListView5.SelectedItems(0).SubItems(18).Text, p3Font, p, pRect, drawFormat)
        '***************************MODALIT SPEDITIE*****************************************************************
        pRect = New RectangleF(leftMargin + 500, rightMargin + 295, 125, 30)
        e.Graphics.DrawRectangle(c, Rectangle.Truncate(pRect))

        e.Graphics.DrawString("Shipped via:" + ControlChars.NewLine + _
            frmMain.ListView5.SelectedItems(0).SubItems(19).Text, p3Font, p, pRect, drawFormat)
        '********************************************************************************************************************************
        pRect = New RectangleF(leftMargin + 625, rightMargin + 295, 125, 30)

        e.Graphics.DrawRectangle(c, Rectangle.Truncate(pRect))

        e.Graphics.DrawString("Terms:" + ControlChars.NewLine + _
            frmMain.ListView5.SelectedItems(0).SubItems(20).Text, p3Font, p, pRect, drawFormat)

        '********************************LINIA A 5A *************************************************************************************************************************************
        drawFormat.Alignment = StringAlignment.Center
        '******************************TITLURI*************************************
        pRect = New RectangleF(leftMargin, rightMargin + 345, 125, 20)
        e.Graphics.DrawRectangle(c, Rectangle.Truncate(pRect))

        ' The column headers use the bold 11-point font. Their widths of 125, 375, 125 and 125 add
        ' up to the full 750.
        e.Graphics.DrawString("Quantity", p2Font, p, pRect, drawFormat)
        pRect = New RectangleF(leftMargin + 125, rightMargin + 345, 375, 20)
        e.Graphics.DrawRectangle(c, Rectangle.Truncate(pRect))

        e.Graphics.DrawString("Description", p2Font, p, pRect, drawFormat)
        pRect = New RectangleF(leftMargin + 500, rightMargin + 345, 125, 20)
        e.Graphics.DrawRectangle(c, Rectangle.Truncate(pRect))

        e.Graphics.DrawString("Unit price", p2Font, p, pRect, drawFormat)
        pRect = New RectangleF(leftMargin + 625, rightMargin + 345, 125, 20)
        e.Graphics.DrawRectangle(c, Rectangle.Truncate(pRect))

        e.Graphics.DrawString("Total", p2Font, p, pRect, drawFormat)

        '********************************* AICI NRLINIID ************************************************************************************************************************
        Dim nManualHeight As Integer

        ' The four frames run from y 400 to 835, where the totals block begins. With the default
        ' row height of 30 they hold 14 full rows (435 / 30 = 14.5); nothing stops later rows from
        ' drawing past the frame.
        nManualHeight = 435
        pRect = New RectangleF(leftMargin, rightMargin + 365, 125, nManualHeight)

        e.Graphics.DrawRectangle(c, Rectangle.Truncate(pRect))

        pRect = New RectangleF(leftMargin + 125, rightMargin + 365, 375, nManualHeight)

        e.Graphics.DrawRectangle(c, Rectangle.Truncate(pRect))
        pRect = New RectangleF(leftMargin + 500, rightMargin + 365, 125, nManualHeight)

        e.Graphics.DrawRectangle(c, Rectangle.Truncate(pRect))
        pRect = New RectangleF(leftMargin + 625, rightMargin + 365, 125, nManualHeight)

        e.Graphics.DrawRectangle(c, Rectangle.Truncate(pRect))


        ' The item fields are read in order through nField. Row i uses the elements from (i
        ' - 1) * 4 up to (i - 1) * 4 + 3.
        sItemFields = Split(frmMain.ListView5.SelectedItems(0).SubItems(21).Text, "|")

        ' nRows first counts the pipe separators and is then turned into a row count.
        nRows = 0
        nField = 0


        ' Each character of subitem 21 is checked, and every pipe is counted.
        For i = 1 To Len(frmMain.ListView5.SelectedItems(0).SubItems(21).Text)
            If Mid(frmMain.ListView5.SelectedItems(0).SubItems(21).Text, i, 1) = "|" Then
                nRows = nRows + 1

            End If
        Next i
        ' Dividing by 4 gives a Double that rounds when stored. For example, "5|Bolt|2.00|10.00|"
        ' has 4 pipes and gives 1 row, 8 pipes give 2 rows, and four fields without a trailing
        ' pipe (3 pipes) give 0.75, which rounds to 1.
        nRows = nRows / 4
        For i = 1 To nRows
            ' Each column gets a new StringFormat with its own alignment: quantity centred,
            ' description left-aligned, prices centred. The fourth column reuses the centred
            ' format from the third.
            drawFormat.Dispose()
            drawFormat = New StringFormat(StringFormatFlags.NoClip)
            drawFormat.Alignment = StringAlignment.Center
            ' Row i starts at 400 + (i - 1) * row height; with height 30, row 3 starts at 460.
            pRect = New RectangleF(leftMargin, rightMargin + 365 + ((i - 1) * nManualRowHeight), 125, nManualRowHeight)
            e.Graphics.DrawString(sItemFields(nField), p3Font, p, pRect, drawFormat)
            nField = nField + 1

            drawFormat.Dispose()
            drawFormat = New StringFormat(StringFormatFlags.NoClip)
            drawFormat.Alignment = StringAlignment.Near
            pRect = New RectangleF(leftMargin + 125, rightMargin + 365 + ((i - 1) * nManualRowHeight), 375, nManualRowHeight)
            e.Graphics.DrawString(sItemFields(nField), p3Font, p, pRect, drawFormat)
            nField = nField + 1

            drawFormat.Dispose()
            drawFormat = New StringFormat(StringFormatFlags.NoClip)
            drawFormat.Alignment = StringAlignment.Center
            'Exchange Units + String
            pRect = New RectangleF(leftMargin + 500, rightMargin + 365 + ((i - 1) * nManualRowHeight), 125, nManualRowHeight)
            ' Subitem 2 is printed before every money amount, here the unit price and below the
            ' line total.
            e.Graphics.DrawString(frmMain.ListView5.SelectedItems(0).SubItems(2).Text + " " + sItemFields(nField), p3Font, p, pRect, drawFormat)
            nField = nField + 1
            '**************************************************************************************************************************************************************************
            pRect = New RectangleF(leftMargin + 625, rightMargin + 365 + ((i - 1) * nManualRowHeight), 125, nManualRowHeight)
            e.Graphics.DrawString(frmMain.ListView5.SelectedItems(0).SubItems(2).Text + " " + sItemFields(nField), p3Font, p, pRect, drawFormat)
            nField = nField + 1

            ' An empty setting means no separators. Otherwise the text must convert to a Boolean.
            If oAS.GetSetting("bLinieDesp") <> "" Then
                If CType(oAS.GetSetting("bLinieDesp"), Boolean) = True Then
                    ' The line is drawn at the top edge of each row, so the first one lies on the
                    ' header's bottom border and no line is drawn below the last row.
                    e.Graphics.DrawLine(c, leftMargin, rightMargin + 365 + ((i - 1) * nManualRowHeight), leftMargin + 750, rightMargin + 365 + ((i - 1) * nManualRowHeight))
                End If

            End If
        Next i

        '******************************************  AICI VINE PARTEA DIN JOS ********************************************************************************************************************
        Dim nNrVerticalMovement As Integer

        ' 35 + 800 = 835, the bottom of the item frames, so the totals start exactly where the
        ' table ends.
        nNrVerticalMovement = 800

        '1st row 
        drawFormat.Alignment = StringAlignment.Far

        ' The labels are right-aligned across the first 625 units, so they end at the left edge of
        ' the value column.
        pRect = New RectangleF(leftMargin, rightMargin + nNrVerticalMovement, 625, 30)

        e.Graphics.DrawString("Subtotal:", p3Font, p, pRect, drawFormat)
        drawFormat.Alignment = StringAlignment.Center
        pRect = New RectangleF(leftMargin + 625, rightMargin + nNrVerticalMovement, 125, 30)
        e.Graphics.DrawRectangle(c, Rectangle.Truncate(pRect))
        ' Subitem 22 is the subtotal, shown with the same prefix as the item amounts.
        e.Graphics.DrawString(frmMain.ListView5.SelectedItems(0).SubItems(2).Text + " " + frmMain.ListView5.SelectedItems(0).SubItems(22).Text, p3Font, p, pRect, drawFormat)

        '2nd Row
        drawFormat.Alignment = StringAlignment.Far

        pRect = New RectangleF(leftMargin, rightMargin + nNrVerticalMovement + 30, 625, 30)
        e.Graphics.DrawString("TAX Rate:", p3Font, p, pRect, drawFormat)
        drawFormat.Alignment = StringAlignment.Center
        pRect = New RectangleF(leftMargin + 625, rightMargin + nNrVerticalMovement + 30, 125, 30)
        e.Graphics.DrawRectangle(c, Rectangle.Truncate(pRect))
        ' The tax rate from subitem 23 gets a percent sign and no money prefix.
        e.Graphics.DrawString(frmMain.ListView5.SelectedItems(0).SubItems(23).Text + "%", p3Font, p, pRect, drawFormat)

        '3rd Row
        drawFormat.Alignment = StringAlignment.Far

        pRect = New RectangleF(leftMargin, rightMargin + nNrVerticalMovement + 60, 625, 30)

        e.Graphics.DrawString("Sales TAX:", p3Font, p, pRect, drawFormat)
        drawFormat.Alignment = StringAlignment.Center
        pRect = New RectangleF(leftMargin + 625, rightMargin + nNrVerticalMovement + 60, 125, 30)
        e.Graphics.DrawRectangle(c, Rectangle.Truncate(pRect))
        ' Subitems 24, 25 and 26 fill the sales tax, shipping and total rows, each 30 units below
        ' the one before; the block ends at y 985.
        e.Graphics.DrawString(frmMain.ListView5.SelectedItems(0).SubItems(2).Text + " " + frmMain.ListView5.SelectedItems(0).SubItems(24).Text, p3Font, p, pRect, drawFormat)

        '4th row

        drawFormat.Alignment = StringAlignment.Far

        pRect = New RectangleF(leftMargin, rightMargin + nNrVerticalMovement + 90, 625, 30)

        e.Graphics.DrawString("Shipping & handling:", p3Font, p, pRect, drawFormat)
        drawFormat.Alignment = StringAlignment.Center

        pRect = New RectangleF(leftMargin + 625, rightMargin + nNrVerticalMovement + 90, 125, 30)
        e.Graphics.DrawRectangle(c, Rectangle.Truncate(pRect))
        e.Graphics.DrawString(frmMain.ListView5.SelectedItems(0).SubItems(2).Text + " " + frmMain.ListView5.SelectedItems(0).SubItems(25).Text, p3Font, p, pRect, drawFormat)

        '5th row
        drawFormat.Alignment = StringAlignment.Far
        pRect = New RectangleF(leftMargin, rightMargin + nNrVerticalMovement + 120, 625, 30)
        e.Graphics.DrawString("TOTAL:", p3Font, p, pRect, drawFormat)
        drawFormat.Alignment = StringAlignment.Center
        pRect = New RectangleF(leftMargin + 625, rightMargin + nNrVerticalMovement + 120, 125, 30)
        e.Graphics.DrawRectangle(c, Rectangle.Truncate(pRect))
        e.Graphics.DrawString(frmMain.ListView5.SelectedItems(0).SubItems(2).Text + " " + frmMain.ListView5.SelectedItems(0).SubItems(26).Text, p3Font, p, pRect, drawFormat)


        '************************************************************************************************************************ 

        pRect = New RectangleF(leftMargin, rightMargin + 950, 300, 50)

        ' The alignment is still centred from the TOTAL row, so this text is centred in a 300-wide
        ' box starting at y 985.
        e.Graphics.DrawString("Provider signature & stamp", p3Font, p, pRect, drawFormat)

        drawFormat.Alignment = StringAlignment.Far

        pRect = New RectangleF(leftMargin, rightMargin + 985, 750, 15)
        ' The footer uses the smallest font, right-aligned across the full width at y 1020.
        e.Graphics.DrawString("Printed with invoiceXP", p4Font, p, pRect, drawFormat)

        ' Brushes, pens, fonts and the format are created on every call, so they are disposed on
        ' every call.
        p.Dispose()
        c.Dispose()
        p1Font.Dispose()
        p2Font.Dispose()
        p3Font.Dispose()
        p4Font.Dispose()
        drawFormat.Dispose()


        ' pageTotal is 1, so the first call ends the run. The counters are cleared so that the
        ' next preview refresh or print starts again at page one.
        pageCount = pageCount + 1
        If pageCount < pageTotal Then
            e.HasMorePages = True
        Else
            pageCount = 0
            pageTotal = 0
            k = 1

            e.HasMorePages = False
        End If
    End Sub
End Class
