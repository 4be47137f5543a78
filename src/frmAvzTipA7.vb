' Defines a print-preview form that draws a delivery note ("aviz de însoţire a mărfii") for the
' row selected in a list view elsewhere in the program, and lets the user page, zoom, print or
' open help. All drawing happens in the PrintDocument1.PrintPage handler, which reads the seller's
' details from the app settings and the buyer, product, shipping and issuer data from subitems of
' the selected row. That handler also sets nNrOfPages, which the next/last navigation buttons use
' as their upper bound. pageCount and pageTotal carry state between PrintPage calls and are reset
' to 0 after the final page, so the next preview or print starts again from the first page.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Printing

Public Class frmAvzTipA7
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Counts the pages rendered in the current pass; it is incremented after each page and
    ''' compared with pageTotal to decide HasMorePages.
    ''' </summary>
    Dim pageCount As Integer = 0
    ''' <summary>
    ''' Number of pages in the current pass; 0 means no pass is running, so the next PrintPage call
    ''' sets it and publishes it to nNrOfPages and the status bar.
    ''' </summary>
    Dim pageTotal As Integer = 0
    ''' <summary>
    ''' Zero-based index of the page shown in the preview; the status label always shows DisplayPage
    ''' + 1.
    ''' </summary>
    Dim DisplayPage As Integer = 0
    '----------------------------------------------------------------------------------
    Dim nNrOfPages As Integer

    ''' <summary>
    ''' Disposes the form and its components as it closes.
    ''' </summary>
    Private Sub frmAvzTipA7_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Starts the preview at 100% zoom on page one, to match the zoom menu items and the
    ''' first/previous/next/last buttons.
    ''' </summary>
    Private Sub frmAvzTipA7_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PrintPreviewControl1.Zoom = 1
        ToolStripStatusLabel3.Text = "Zoom: 100%"
        ToolStripStatusLabel1.Text = "Pagina curentă: " & 1
        PrintDocument1.DocumentName = CStr(1)
    End Sub

    ''' <summary>
    ''' Gives each of the three status labels 205/640 of the form width, so together they fill
    ''' 615/640 of it. For example, a 1280-wide form gives each label 410.
    ''' </summary>
    Private Sub frmAvzTipA7_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        ToolStripStatusLabel1.Width = Me.Width * 205 / 640
        ToolStripStatusLabel2.Width = Me.Width * 205 / 640
        ToolStripStatusLabel3.Width = Me.Width * 205 / 640
    End Sub

    ''' <summary>
    ''' Prints the document on a printer the user picks. The dialog offers no page ranges, selection
    ''' or print-to-file, because the document is always rendered whole.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ' Collation is turned off before the dialog opens, so that is what the dialog shows by
        ' default.
        PrintDialog1.PrinterSettings.Collate = False
        PrintDialog1.AllowPrintToFile = False
        PrintDialog1.AllowSelection = False
        PrintDialog1.AllowSomePages = False
        PrintDialog1.Document = PrintDocument1

        If PrintDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            ' Copies the printer chosen in the dialog onto the document before printing.
            PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
            ' StandardPrintController prints without showing the default progress dialog that the
            ' framework uses.
            PrintDocument1.PrintController = New Printing.StandardPrintController
            PrintDocument1.Print()
        End If
    End Sub

    ''' <summary>
    ''' Jumps to the first page and keeps DisplayPage in step with the control's StartPage.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        PrintPreviewControl1.StartPage = 0
        DisplayPage = 0
        ToolStripStatusLabel1.Text = "Pagina curentă: " & 1
    End Sub

    ''' <summary>
    ''' Steps back one page; at page 0 nothing changes.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        If DisplayPage <> 0 Then
            DisplayPage -= 1
            PrintPreviewControl1.StartPage = DisplayPage
            ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
        End If
    End Sub

    ''' <summary>
    ''' Steps forward one page, bounded by nNrOfPages. That field is only set once PrintPage has
    ''' rendered, and with its current value of 1 the condition 0 &lt; 0 is false, so this button
    ''' stays on page one.
    ''' </summary>
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        If DisplayPage < nNrOfPages - 1 Then
            DisplayPage += 1
            PrintPreviewControl1.StartPage = DisplayPage
            ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
        End If
    End Sub

    ''' <summary>
    ''' Jumps to the last page, using the nNrOfPages value published by PrintPage. If no render has
    ''' run yet, nNrOfPages is still 0 and this sets -1.
    ''' </summary>
    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        PrintPreviewControl1.StartPage = nNrOfPages - 1
        DisplayPage = nNrOfPages - 1
        ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
    End Sub

    ''' <summary>
    ''' AutoZoom fits the page to the control's size, so the status bar shows "Auto" instead of a
    ''' percentage.
    ''' </summary>
    Private Sub LătimeaPaginiiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LătimeaPaginiiToolStripMenuItem.Click
        PrintPreviewControl1.AutoZoom = True
        ToolStripStatusLabel3.Text = "Zoom: Auto"
    End Sub

    ''' <summary>
    ''' Each zoom menu item sets a fixed factor, where 1 means 100%, and shows that factor as a
    ''' percentage in the third status label.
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
    ''' Opens the help file or URL set in HelpProvider1.HelpNamespace.
    ''' </summary>
    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace)
    End Sub

    ''' <summary>
    ''' Closing goes through FormClosing, which disposes the form.
    ''' </summary>
    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Draws one page of the delivery note. The parts are drawn in this order: the seller and buyer
    ''' header, the optional background image, the table headings, the product rows, then the
    ''' signature, shipping and total boxes. Coordinates are in the Graphics page units and are
    ''' measured from the page origin (nStart, nTop) = (35, 35). The whole table is 750 wide, split
    ''' into columns of 40, 362, 40, 84, 112 and 112, starting at offsets 0, 40, 402, 442, 526 and
    ''' 638. The handler needs at least one selected row in lv, because SelectedItems(0) throws on
    ''' an empty selection.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim i As Integer
        Dim nStart As Single = 35.0F
        Dim nTop As Single = 35.0F
        Dim DoublePrint As String = ""
        Dim NrItems As Integer
        Dim nNrLine As Integer = 1
        Dim nLineSpacing As Byte
        Dim sAtentie As String = ""
        Dim sFurnizor As String = ""
        Dim lv As ListView
        Dim fntContinut As System.Drawing.Font
        Dim fntContinutMic As System.Drawing.Font
        Dim fntData As System.Drawing.Font
        Dim NrHeight As Integer
        Dim Col As Integer
        Dim TextCol As Integer
        Dim Totaliz() As String
        '==================================================================================
        If GeneralProc.bCautaTip = True Then
            ' Chooses which list view supplies the data, based on the search flag in GeneralProc;
            ' every later SubItems index refers to that list's columns.
            lv = frmAvzCauta.ListView1
        Else
            lv = frmMain.ListView4
        End If
        ' Every seller detail, colour, the line spacing and the separator flag are read from this
        ' private settings file. An empty setting falls back to a default.
        Dim st As New AppSettings(AppSettings.Config.PrivateFile)
        ' The fonts, brush and pen created here are disposed at the end of the handler, after all
        ' drawing is done.
        fntContinut = New Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Point)
        fntContinutMic = New Font("Arial", 8, FontStyle.Bold, GraphicsUnit.Point)
        fntData = New Font("Arial", 7, FontStyle.Regular, GraphicsUnit.Point)
        Dim fnt As New Font("Arial", 6, FontStyle.Regular, GraphicsUnit.Point)

        ' Row height is 12 points for each text line set in nNrLiniiText. With no setting it is
        ' 24, which equals a setting of 2.
        If st.GetSetting("nNrLiniiText") = "" Then
            nLineSpacing = 24
        Else
            ' Val tolerates non-numeric text and returns 0 for it, which gives zero-height rows.
            ' Any result above 255 does not fit the Byte, so the setting must stay at 21 or below.
            nLineSpacing = Val(st.GetSetting("nNrLiniiText")) * 12
        End If
        ' Only the first PrintPage call of a pass gets here. It fixes the pass at one page and
        ' publishes that count to the navigation buttons and the status bar.
        If pageTotal = 0 Then
            pageTotal = 1

            nNrOfPages = pageTotal
            ToolStripStatusLabel2.Text = "Număr de pagini: " & pageTotal
        End If

        Dim br As SolidBrush
        ' Text and line colours are stored as ARGB integers. CInt requires a numeric string, and
        ' an empty one falls back to black.
        If st.GetSetting("CuloareTextFac") = "" Then
            br = New SolidBrush(Color.Black)
        Else

            br = New SolidBrush(Color.FromArgb(CInt(st.GetSetting("CuloareTextFac"))))
        End If
        Dim penframe As Pen
        If st.GetSetting("CuloareLiniiFac") = "" Then
            penframe = New Pen(Color.Black)
        Else
            penframe = New Pen(Color.FromArgb(CInt(st.GetSetting("CuloareLiniiFac"))))
        End If

        ' NoClip lets text run past its layout rectangle instead of being cut off.
        ' HotkeyPrefix.None draws "&" literally.
        Dim strfmt As New StringFormat(StringFormatFlags.NoClip)
        strfmt.HotkeyPrefix = Drawing.Text.HotkeyPrefix.None

        ' Outer frame of the header band: 750 wide by 90 high. The seller, title and buyer blocks
        ' are laid out inside it.
        Dim rect As New RectangleF(nStart, nTop, 750, 90)
        e.Graphics.DrawRectangle(penframe, Rectangle.Truncate(rect))
        strfmt.Alignment = StringAlignment.Near
        ' In the demo build, the seller name comes from the settings and is marked DEMO. Otherwise
        ' it comes from GeneralProc.sDenumireFirma.
        If GeneralProc.bDemoVersion Then
            sFurnizor = "Furnizor: " & st.GetSetting("Denumire") & " DEMO"

        Else
            sFurnizor = "Furnizor: " & GeneralProc.sDenumireFirma

        End If
        ' The seller block is built as one CRLF-separated string, so a single DrawString call lays
        ' it out top to bottom.
        sFurnizor = sFurnizor & vbCrLf & "Nr. Reg. Com.: " & st.GetSetting("NrRegCom")
        sFurnizor = sFurnizor & vbCrLf & "C.I.F.: " & st.GetSetting("CIF")
        sFurnizor = sFurnizor & vbCrLf & "Sediul: " & st.GetSetting("Sediul")
        sFurnizor = sFurnizor & vbCrLf & "Judeţul: " & st.GetSetting("Judetul")
        ' A currency code, when set, is shown in parentheses after "IBAN". The second and third
        ' accounts are only added when their IBAN is not empty.
        If st.GetSetting("Valuta1") <> "" Then
            sFurnizor = sFurnizor & vbCrLf & "IBAN (" & st.GetSetting("Valuta1") & "): " & st.GetSetting("IBAN1")
        Else
            sFurnizor = sFurnizor & vbCrLf & "IBAN: " & st.GetSetting("IBAN1")
        End If
        sFurnizor = sFurnizor & vbCrLf & "Banca: " & st.GetSetting("Banca1")
        If st.GetSetting("IBAN2") <> "" Then
            If st.GetSetting("Valuta2") <> "" Then
                sFurnizor = sFurnizor & vbCrLf & "IBAN (" & st.GetSetting("Valuta2") & "): " & st.GetSetting("IBAN2")
            Else
                sFurnizor = sFurnizor & vbCrLf & "IBAN: " & st.GetSetting("IBAN2")
            End If
            sFurnizor = sFurnizor & vbCrLf & "Banca: " & st.GetSetting("Banca2")
        End If
        If st.GetSetting("IBAN3") <> "" Then
            If st.GetSetting("Valuta3") <> "" Then
                sFurnizor = sFurnizor & vbCrLf & "IBAN (" & st.GetSetting("Valuta3") & "): " & st.GetSetting("IBAN3")
            Else
                sFurnizor = sFurnizor & vbCrLf & "IBAN: " & st.GetSetting("IBAN3")
            End If
            sFurnizor = sFurnizor & vbCrLf & "Banca: " & st.GetSetting("Banca3")
        End If
        sFurnizor = sFurnizor & vbCrLf & "Capital social: " & st.GetSetting("CapitalSocial")
        If st.GetSetting("PunctDeLucru") <> "" Then
            sFurnizor = sFurnizor & vbCrLf & "Punct de lucru: " & st.GetSetting("PunctDeLucru")
        End If
        ' Free-form extra text is appended last, even when it is empty.
        sFurnizor = sFurnizor & vbCrLf & st.GetSetting("AlteInformatii")
        ' The seller text goes in the left 285-wide column of the header.
        rect = New RectangleF(nStart, nTop, 285, 90)
        e.Graphics.DrawString(sFurnizor, fntData, br, rect, strfmt)
        ' The title is centred in a 160-wide box starting 295 points from the left, between the
        ' seller and buyer columns.
        strfmt.Alignment = StringAlignment.Center
        If GeneralProc.bDemoVersion = True Then
            rect = New RectangleF(nStart + 295, nTop + 8, 160, 20)
            e.Graphics.DrawString("AVIZ DE ÎNSOŢIRE A MĂRFII DEMO", fntContinut, br, rect, strfmt)
        Else
            rect = New RectangleF(nStart + 295, nTop + 8, 160, 20)
            e.Graphics.DrawString("AVIZ DE ÎNSOŢIRE A MĂRFII", fntContinut, br, rect, strfmt)
        End If
        strfmt.Alignment = StringAlignment.Near
        ' A framed box under the title holds the series, number and date.
        rect = New RectangleF(nStart + 295, nTop + 43, 160, 35)
        e.Graphics.DrawRectangle(penframe, Rectangle.Truncate(rect))
        ' Subitem 1 holds the series, the item's own Text holds the number, and subitem 2 holds
        ' the date.
        e.Graphics.DrawString("Seria: " + lv.SelectedItems(0).SubItems(1).Text + vbCrLf + "Număr: " + lv.SelectedItems(0).Text + vbCrLf + "Data (ziua, luna, anul): " + lv.SelectedItems(0).SubItems(2).Text, fntData, br, rect, strfmt)
        strfmt.Alignment = StringAlignment.Near
        ' The buyer block takes the right 285-wide column (offset 465), mirroring the seller
        ' column.
        rect = New RectangleF(nStart + 465, nTop, 285, 80)
        If GeneralProc.bDemoVersion = True Then
            ' Subitems 4 through 10 hold the buyer's name, registry number, tax ID, address,
            ' county, IBAN and bank, in that order.
            e.Graphics.DrawString("Cumpărător: " & lv.SelectedItems(0).SubItems(4).Text & " DEMO" + vbCrLf + "Nr. Reg. Com.: " & lv.SelectedItems(0).SubItems(5).Text & vbCrLf + "C.I.F./C.N.P.: " & lv.SelectedItems(0).SubItems(6).Text & vbCrLf + "Sediul: " & lv.SelectedItems(0).SubItems(7).Text & vbCrLf + "Judeţul: " & lv.SelectedItems(0).SubItems(8).Text & vbCrLf + "IBAN: " & lv.SelectedItems(0).SubItems(9).Text & vbCrLf + "Banca: " & lv.SelectedItems(0).SubItems(10).Text, fntData, br, rect, strfmt)
        Else
            e.Graphics.DrawString("Cumpărător: " & lv.SelectedItems(0).SubItems(4).Text + vbCrLf + "Nr. Reg. Com.: " & lv.SelectedItems(0).SubItems(5).Text + vbCrLf + "C.I.F./C.N.P.: " & lv.SelectedItems(0).SubItems(6).Text + vbCrLf + "Sediul: " & lv.SelectedItems(0).SubItems(7).Text + vbCrLf + "Judeţul: " & lv.SelectedItems(0).SubItems(8).Text + vbCrLf + "IBAN: " & lv.SelectedItems(0).SubItems(9).Text + vbCrLf + "Banca: " & lv.SelectedItems(0).SubItems(10).Text, fntData, br, rect, strfmt)
        End If
        ' The currency note is right-aligned along the bottom edge of the buyer column, just
        ' inside the frame.
        strfmt.Alignment = StringAlignment.Far
        rect = New RectangleF(nStart + 465, nTop + 78, 283, 9)
        e.Graphics.DrawString("Monedă: LEI", fntData, br, rect, strfmt)
        '=============================Fundal=========================================================
        Dim nPointer As Integer
        Dim sExpeditie() As String
        ' The optional background is drawn before the table, so the table's lines and text land on
        ' top of it. It is skipped silently when the setting is not "DA" or when the file does not
        ' exist.
        If st.GetSetting("Fundal") = "DA" Then
            ' The image file is looked for in the directory of the running assembly.
            Dim sPath As String = IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly.Location) & _
            "/fundal.tmp"
            If IO.File.Exists(sPath) Then
                ' A Bitmap loaded from a file keeps that file open while it lives. Each render
                ' copies it into a new image for PBFundal.Image and releases the previous one.
                Dim oldImg As Image = PBFundal.Image
                Using bmpFile As New Bitmap(sPath)
                    PBFundal.Image = New Bitmap(bmpFile)
                End Using
                ' The previous image is disposed only after PBFundal holds the new copy, so the
                ' control never refers to a disposed image.
                If oldImg IsNot Nothing Then oldImg.Dispose()
                ' The image is stretched to 435 by 130, starting 158 in and just below the header
                ' band.
                rect = New RectangleF(nStart + 158, nTop + 90, 435, 130)
                e.Graphics.DrawImage(PBFundal.Image, rect)
            End If
        End If
        '---------------------------------------------------------------------------------------
        If lv.SelectedItems(0).SubItems(3).Text <> "" Then
            ' Subitem 3 holds the due date, and subitem 13 holds a free-text note. When either is
            ' present, the table shrinks to make room for a note strip.
            sAtentie = "Data scadentă: " & lv.SelectedItems(0).SubItems(3).Text & vbCrLf
        End If
        If lv.SelectedItems(0).SubItems(13).Text <> "" Then
            sAtentie &= lv.SelectedItems(0).SubItems(13).Text
        End If
        ' The running sum of the value column feeds TotalDePlata. ValoareTaxa is not changed in
        ' this handler, so the total equals the sum of the values.
        Dim ValoareTotal As Double = 0
        Dim ValoareTaxa As Double = 0
        Dim TotalDePlata As Double = 0

        ' The heading and column-number rows below are centred in their cells.
        strfmt.Alignment = StringAlignment.Center

        'Tipar date produse
        nPointer = 220
        '=========================================================================================================================================================
        '=================================================Table Title=============================================================================================
        '-------------------------------------------------Nr. Crt.----------------------------------------------------------------------------------------------
        rect = New RectangleF(nStart, nTop + 90, 40, 25)
        ' Each heading cell is 25 high, starting at nTop + 90 directly under the header band.
        e.Graphics.DrawRectangle(penframe, Rectangle.Truncate(rect))
        e.Graphics.DrawString("Nr. crt.", fntData, br, rect, strfmt)
        '-----------------------------------------------Denumire------------------------------------------------------------------------------------------------
        rect = New RectangleF(nStart + 40, nTop + 90, 362, 25)
        e.Graphics.DrawRectangle(penframe, Rectangle.Truncate(rect))
        e.Graphics.DrawString("Specificaţia" & vbCrLf & "(produse, ambalaje, etc.)", fntData, br, rect, strfmt)
        '-----------------------------------------------U. M.----------------------------------------------------------------------------------------------------
        rect = New RectangleF(nStart + 402, nTop + 90, 40, 25)
        e.Graphics.DrawRectangle(penframe, Rectangle.Truncate(rect))
        e.Graphics.DrawString("U.M.", fntData, br, rect, strfmt)
        '-----------------------------------------------Cantitate------------------------------------------------------------------------------------------------
        rect = New RectangleF(nStart + 442, nTop + 90, 84, 25)
        e.Graphics.DrawRectangle(penframe, Rectangle.Truncate(rect))
        e.Graphics.DrawString("Cantitatea livrată", fntData, br, rect, strfmt)
        '-----------------------------------------------Preţ unitar fără TVA-------------------------------------------------------------------------------------
        rect = New RectangleF(nStart + 526, nTop + 90, 112, 25)
        e.Graphics.DrawRectangle(penframe, Rectangle.Truncate(rect))
        e.Graphics.DrawString("Preţ unitar" & vbCrLf & "(fără T.V.A.)", fntData, br, rect, strfmt)
        '-----------------------------------------------Valoarea-------------------------------------------------------------------------------------------------
        rect = New RectangleF(nStart + 638, nTop + 90, 112, 25)
        e.Graphics.DrawRectangle(penframe, Rectangle.Truncate(rect))
        e.Graphics.DrawString("Valoarea", fntData, br, rect, strfmt)
        '=========================================Nr. Cols=========================================================================================================================
        '-----------------------------------------Col 1-----------------------------------------------------------------------------------------------------------------------
        rect = New RectangleF(nStart, nTop + 115, 40, 10)
        ' A 10-high row of column numbers sits under the headings, at nTop + 115. The last label
        ' notes that column 5 is column 3 times column 4.
        e.Graphics.DrawRectangle(penframe, Rectangle.Truncate(rect))
        e.Graphics.DrawString("0", fnt, br, rect, strfmt)
        '-----------------------------------------Col 2-----------------------------------------------------------------------------------------------------------------------
        rect = New RectangleF(nStart + 40, nTop + 115, 362, 10)
        e.Graphics.DrawRectangle(penframe, Rectangle.Truncate(rect))
        e.Graphics.DrawString("1", fnt, br, rect, strfmt)
        rect = New RectangleF(nStart + 402, nTop + 115, 40, 10)
        e.Graphics.DrawRectangle(penframe, Rectangle.Truncate(rect))
        e.Graphics.DrawString("2", fnt, br, rect, strfmt)
        rect = New RectangleF(nStart + 442, nTop + 115, 84, 10)
        e.Graphics.DrawRectangle(penframe, Rectangle.Truncate(rect))
        e.Graphics.DrawString("3", fnt, br, rect, strfmt)
        rect = New RectangleF(nStart + 526, nTop + 115, 112, 10)
        e.Graphics.DrawRectangle(penframe, Rectangle.Truncate(rect))
        e.Graphics.DrawString("4", fnt, br, rect, strfmt)
        rect = New RectangleF(nStart + 638, nTop + 115, 112, 10)
        e.Graphics.DrawRectangle(penframe, Rectangle.Truncate(rect))
        e.Graphics.DrawString("5 (3x4)", fnt, br, rect, strfmt)
        '===============================Table=======================================================================================
        If sAtentie <> "" Then
            ' The body box runs from nTop + 125. With a note, a height of 70 ends it at 195, which
            ' leaves a 25-high strip before nPointer = 220. Without a note, a height of 95 ends it
            ' exactly at 220.
            NrHeight = 70
        Else
            NrHeight = 95
        End If
        rect = New RectangleF(nStart, nTop + 125, 40, NrHeight)
        e.Graphics.DrawRectangle(penframe, Rectangle.Truncate(rect))
        rect = New RectangleF(nStart + 40, nTop + 125, 362, NrHeight)
        e.Graphics.DrawRectangle(penframe, Rectangle.Truncate(rect))
        rect = New RectangleF(nStart + 402, nTop + 125, 40, NrHeight)
        e.Graphics.DrawRectangle(penframe, Rectangle.Truncate(rect))
        rect = New RectangleF(nStart + 442, nTop + 125, 84, NrHeight)
        e.Graphics.DrawRectangle(penframe, Rectangle.Truncate(rect))
        rect = New RectangleF(nStart + 526, nTop + 125, 112, NrHeight)
        e.Graphics.DrawRectangle(penframe, Rectangle.Truncate(rect))
        rect = New RectangleF(nStart + 638, nTop + 125, 112, NrHeight)
        e.Graphics.DrawRectangle(penframe, Rectangle.Truncate(rect))

        '=========================================================================================================================
        Totaliz = Split(lv.SelectedItems(0).SubItems(12).Text, "|")   'vin din ListView
        ' Col becomes the number of product rows, and TextCol is the running index into the flat
        ' field array Totaliz.
        Col = 0
        TextCol = 0
        ' Counts the "|" characters in subitem 12. Each product contributes five fields, each
        ' followed by "|".
        For i = 1 To Len(lv.SelectedItems(0).SubItems(12).Text)
            If Mid(lv.SelectedItems(0).SubItems(12).Text, i, 1) = "|" Then
                Col += 1
            End If
        Next i
        ' Five pipes make one product. For example, 10 pipes give 2 rows. CInt rounds to the
        ' nearest whole number, so 9 pipes (1.8) also give 2.
        Col = CInt(Col / 5)
        ' Each product fills one row, nLineSpacing high, in this field order: name, unit,
        ' quantity, unit price, value.
        For NrItems = 1 To Col
            'Nr. crt.
            strfmt = New StringFormat(StringFormatFlags.NoClip)
            ' Row n starts at nTop + 125 + (n - 1) * nLineSpacing. With spacing 24, row 3 starts
            ' at 35 + 125 + 48 = 208.
            strfmt.Alignment = StringAlignment.Center
            ' Rows are not limited to the body box height, so rows that extend past it are drawn
            ' below it.
            rect = New RectangleF(nStart, nTop + 125 + (NrItems - 1) * (nLineSpacing), 40, nLineSpacing)
            e.Graphics.DrawString(CStr(NrItems), fntData, br, rect, strfmt)

            '----------- Denumire ---------------------------------------------
            strfmt = New StringFormat(StringFormatFlags.NoClip)
            ' Product names are left-aligned; the other cells of the row stay centred.
            strfmt.Alignment = StringAlignment.Near
            rect = New RectangleF(nStart + 40, nTop + 125 + (NrItems - 1) * (nLineSpacing), 362, nLineSpacing)
            ' Each field read advances TextCol by one, so TextCol stays equal to 5 * (row - 1)
            ' plus the field's position in the row.
            e.Graphics.DrawString(Totaliz(TextCol), fntData, br, rect, strfmt)
            TextCol += 1
            '---------------------------------------------------------------------
            'U. M.
            strfmt = New StringFormat(StringFormatFlags.NoClip)
            strfmt.Alignment = StringAlignment.Center
            rect = New RectangleF(nStart + 402, nTop + 125 + (NrItems - 1) * (nLineSpacing), 40, nLineSpacing)
            e.Graphics.DrawString(Totaliz(TextCol), fntData, br, rect, strfmt)
            TextCol += 1
            'Cantitate
            rect = New RectangleF(nStart + 442, nTop + 125 + (NrItems - 1) * (nLineSpacing), 84, nLineSpacing)
            e.Graphics.DrawString(Totaliz(TextCol), fntData, br, rect, strfmt)
            TextCol += 1

            'Pret unitar
            rect = New RectangleF(nStart + 526, nTop + 125 + (NrItems - 1) * (nLineSpacing), 112, nLineSpacing)
            ' The price and value fields must parse as numbers for CDbl. They are shown with the
            ' program-wide format string in GeneralProc.sZecimale.
            e.Graphics.DrawString(CDbl(Totaliz(TextCol)).ToString(GeneralProc.sZecimale), fntData, br, rect, strfmt)
            TextCol += 1
            'Valoare 
            rect = New RectangleF(nStart + 638, nTop + 125 + (NrItems - 1) * (nLineSpacing), 112, nLineSpacing)
            e.Graphics.DrawString(CDbl(Totaliz(TextCol)).ToString(GeneralProc.sZecimale), fntData, br, rect, strfmt)
            ' Only the value column, field 5, is summed into the total. Quantity and price are not
            ' multiplied here.
            ValoareTotal += CDbl(Totaliz(TextCol))
            TextCol += 1
            '------------------------------------------------------------------------------------------
            'linie
            If st.GetSetting("bLinieDesp") <> "" Then
                ' When bLinieDesp parses as True, a full-width separator is drawn along the top
                ' edge of each row.
                If CBool(st.GetSetting("bLinieDesp")) Then
                    e.Graphics.DrawLine(penframe, nStart, nTop + 125 + (NrItems - 1) * (nLineSpacing), nStart + 750, nTop + 125 + (NrItems - 1) * (nLineSpacing))
                End If
            End If
        Next NrItems
        ' The total is computed once, after all rows are summed.
        TotalDePlata = (ValoareTotal + ValoareTaxa)
        '========================================================================================================================================
        strfmt.Alignment = StringAlignment.Near
        ' The note strip fills the 25-high gap left above nPointer when the body box was
        ' shortened.
        If sAtentie <> "" Then
            rect = New RectangleF(nStart, nTop + nPointer - 25, 750, 25)
            e.Graphics.DrawRectangle(penframe, Rectangle.Truncate(rect))
            e.Graphics.DrawString(sAtentie, fntData, br, rect, strfmt)
        End If
        ' The footer starts at nPointer and is 100 high. It is split into boxes of width 140, 274,
        ' 224 and 112, which together span the same 750 as the table.
        rect = New RectangleF(nStart, nTop + nPointer, 140, 100)
        e.Graphics.DrawRectangle(penframe, Rectangle.Truncate(rect))
        e.Graphics.DrawString("Semnătura şi ştampila furnizorului", fntData, br, rect, strfmt)
        ' Subitem 15 holds five "|"-separated issuer fields. "||||" means all five are empty, and
        ' in that case the issuer lines are left out.
        If lv.SelectedItems(0).SubItems(15).Text <> "||||" Then
            rect = New RectangleF(nStart, nTop + nPointer + 60, 100, 40)
            ' The issuer fields are, in order: name, ID document type, series, number and personal
            ' numeric code.
            Dim sAvizCautare As String() = Split(lv.SelectedItems(0).SubItems(15).Text, "|")
            ' These lines sit in the lower 40 points of the supplier signature box, in the small
            ' font.
            e.Graphics.DrawString("Întocmit de:" + vbCrLf + sAvizCautare(0) + vbCrLf + sAvizCautare(1) & " seria " & sAvizCautare(2) & " nr. " & sAvizCautare(3) & " CNP: " & sAvizCautare(4), fnt, br, rect, strfmt)
        End If
        rect = New RectangleF(nStart + 140, nTop + nPointer, 274, 100)
        e.Graphics.DrawRectangle(penframe, Rectangle.Truncate(rect))
        ' Subitem 11 must contain at least eight "|"-separated fields, because the indexes 0 to 7
        ' below are read without checking.
        sExpeditie = Split(lv.SelectedItems(0).SubItems(11).Text, "|")
        ' The shipping fields are, in order: delegate name, ID series, ID number, issuer,
        ' transport means, vehicle number, date and time.
        e.Graphics.DrawString("Date privind expediţia" & vbCrLf & "Numele delegatului " & sExpeditie(0) & vbCrLf & "B.I./C.I. seria " & sExpeditie(1) & " nr. " & sExpeditie(2) & vbCrLf & "eliberat(ă) de " & sExpeditie(3) & vbCrLf & "Mijlocul de transport " & sExpeditie(4) & " nr. " & sExpeditie(5) & vbCrLf & "Expedierea s-a făcut în prezenţa noastră la" & vbCrLf & "data de " & sExpeditie(6) & " ora " & sExpeditie(7), fntData, br, rect, strfmt)
        '---------------------------------------------write Semnatura de primire--------------------------------
        rect = New RectangleF(nStart + 414, nTop + nPointer, 224, 100)
        e.Graphics.DrawRectangle(penframe, Rectangle.Truncate(rect))
        e.Graphics.DrawString("Semnătura de primire", fntData, br, rect, strfmt)
        '------------------------------Total Platit----------------------
        strfmt.Alignment = StringAlignment.Center
        ' The last footer box lines up with the value column at offset 638, so the total sits
        ' under that column.
        rect = New RectangleF(nStart + 638, nTop + nPointer, 112, 100)
        e.Graphics.DrawRectangle(penframe, Rectangle.Truncate(rect))
        e.Graphics.DrawString("Total de plată", fntData, br, rect, strfmt)
        rect = New RectangleF(nStart + 638, nTop + nPointer + 20, 112, 48)
        ' The total uses a fixed two-decimal format with group separators, independent of
        ' sZecimale. For example, 1234.5 becomes "1,234.50" under a culture that uses "," and ".".
        e.Graphics.DrawString(TotalDePlata.ToString("#,##0.00"), fntContinutMic, br, rect, strfmt)
        strfmt.Alignment = StringAlignment.Near
        '----------------------Tipărit cu invoiceXP-------------------------------------------
        strfmt.Alignment = StringAlignment.Far
        ' The footer credit is right-aligned just below the footer, ending at the table's right
        ' edge.
        rect = New RectangleF(nStart + 580, nTop + nPointer + 100, 170, 10)
        e.Graphics.DrawString("Tipărit cu invoiceXP", fnt, br, rect, strfmt)
        ' The drawing objects are released only after the last draw call that uses them.
        br.Dispose()
        penframe.Dispose()
        fntContinut.Dispose()
        fntContinutMic.Dispose()
        fntData.Dispose()
        fnt.Dispose()

        ' Counts this page so the check below can end the pass.
        pageCount += 1 'increment the page counter
        '------------------------------------------------------------------------------------

        If pageCount < pageTotal Then
            ' The framework calls PrintPage again for the next page.
            e.HasMorePages = True
        Else
            ' The pass has ended, so the counters are reset. The next preview refresh or print
            ' then goes through the first-page branch again and starts at page one.
            pageCount = 0
            pageTotal = 0
            nNrLine = 1
            e.HasMorePages = False
        End If
    End Sub

End Class
