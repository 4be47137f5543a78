' Print-preview window that draws one invoice, with an optional receipt beside it, for the row
' currently selected in one of two list views, and can send that page to a printer.
' PrintDocument1_PrintPage does all the drawing: it reads the selected row's sub-items and the
' private AppSettings file, picks one of four table layouts (VAT or non-VAT, each with or without
' a receipt column), sums the line amounts and prints totals in the invoice currency, in LEI, or
' in both. The toolbar and menu handlers only move PrintPreviewControl1 between pages, change the
' zoom, print through PrintDialog1 or close the form, and each redraw or print calls PrintPage
' again. pageCount and pageTotal persist between PrintPage calls and are reset to zero after the
' last page. nNrOfPages, which the navigation buttons depend on, is set only once PrintPage has
' run. The selected row must carry the pipe-separated item, shipping and issuer strings at the
' sub-item positions read in PrintPage.
Imports System.IO
Imports System.Reflection.Assembly
Imports System.Drawing.Printing

Public Class frmTipA5_1

  ''' <summary>
  ''' Counts the pages already produced in the current print or preview pass. PrintPage increments
  ''' it after drawing and compares it with pageTotal to set HasMorePages, then sets it back to 0 so
  ''' the next pass starts again from its first page.
  ''' </summary>
  Private pageCount As Integer = 0    'Used for printing purposes
  ''' <summary>
  ''' Number of pages expected in the current pass. It is 0 between passes, and the first PrintPage
  ''' call of a pass sets it to 1. Because both counters are reset after that page, a pass that
  ''' starts from the reset state yields exactly one page.
  ''' </summary>
  Private pageTotal As Integer = 0    'Used for printing purposes
  ''' <summary>
  ''' Zero-based index of the page shown in the preview. The navigation buttons keep it equal to
  ''' PrintPreviewControl1.StartPage, and the status label shows it plus one.
  ''' </summary>
  Private DisplayPage As Integer = 0
  ''' <summary>
  ''' Upper bound used by the Next and Last buttons. It stays 0 until the first PrintPage call
  ''' copies pageTotal into it, and is 1 after that.
  ''' </summary>
  Private nNrOfPages As Integer
  '********************************************************************************************************
  Private Sub frmTipA5_1_FormClosing(ByVal sender As Object, _
                      ByVal e As System.Windows.Forms.FormClosingEventArgs) _
                      Handles MyBase.FormClosing

    ' Disposing the form while it closes releases its controls and components along with it, so
    ' this instance cannot be shown again afterwards.
    Me.Dispose()
  End Sub
  '*******************************************************************************************************
  Private Sub frmTipA5_1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    ' The preview starts at 100% zoom. Every zoom handler sets the zoom label by hand and never
    ' reads it back from the control, so the label text has to match the value set here.
    PrintPreviewControl1.Zoom = 1
    ToolStripStatusLabel3.Text = "Zoom: 100%"
    ToolStripStatusLabel1.Text = "Pagina curentă: 1"
    ' DocumentName is a String, so the integer 1 is converted to the text "1". This name is what a
    ' print status dialog or the printer queue shows for the job.
    PrintDocument1.DocumentName = 1
  End Sub

  ''' <summary>
  ''' Gives each of the three status labels 205/640 of the form width. At a width of 640 pixels each
  ''' label is 205 wide, so together they take 615 and leave 25. At 800 pixels the result 256.25 is
  ''' rounded to 256 when it is assigned to the integer Width.
  ''' </summary>
  Private Sub frmTipA5_1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    ToolStripStatusLabel1.Width = Me.Width * 205 / 640
    ToolStripStatusLabel2.Width = Me.Width * 205 / 640
    ToolStripStatusLabel3.Width = Me.Width * 205 / 640
  End Sub


  'Printer Button
  Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click

    ' Copies and Collate are set again on every click, so the dialog always opens offering 2
    ' uncollated copies, even if the user picked something else last time. The Allow flags hide
    ' the print-to-file, selection and page-range choices.
    PrintDialog1.PrinterSettings.Copies = 2
    PrintDialog1.PrinterSettings.Collate = False
    PrintDialog1.AllowPrintToFile = False
    PrintDialog1.AllowSelection = False
    PrintDialog1.AllowSomePages = False
    ' Linking the document lets the dialog show and change the printer that PrintDocument1 will
    ' use.
    PrintDialog1.Document = PrintDocument1

    ' If the dialog is cancelled nothing is printed and the document's printer settings stay as
    ' they were.
    If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
      ' The settings chosen in the dialog, including the copy count, are copied back to the
      ' document before printing starts.
      PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
      ' StandardPrintController prints without the progress dialog that PrintDocument shows by
      ' default. Print then calls PrintDocument1_PrintPage again, starting from the counters that
      ' the previous pass reset to 0.
      PrintDocument1.PrintController = New Printing.StandardPrintController
      PrintDocument1.Print()
    End If
  End Sub

  ''' <summary>
  ''' First page: StartPage and DisplayPage are both zero-based, so index 0 appears in the label as
  ''' page 1.
  ''' </summary>
  Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
    PrintPreviewControl1.StartPage = 0
    DisplayPage = 0
    ToolStripStatusLabel1.Text = "Pagina curentă: 1"
  End Sub

  ''' <summary>
  ''' Previous page: moves back one page unless the index is already 0, and updates DisplayPage,
  ''' StartPage and the label together.
  ''' </summary>
  Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
    If DisplayPage <> 0 Then
      DisplayPage = DisplayPage - 1
      PrintPreviewControl1.StartPage = DisplayPage
      ' In VB, & binds more loosely than +, so DisplayPage + 1 is computed first. Index 2
      ' therefore shows as "Pagina curentă: 3".
      ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
    End If
  End Sub

  ''' <summary>
  ''' Next page: moves forward only while DisplayPage is below the last index, nNrOfPages - 1. With
  ''' one page (nNrOfPages = 1) the test is 0 &lt; 0 and nothing happens. Before PrintPage has run,
  ''' nNrOfPages is 0 and the test is also false.
  ''' </summary>
  Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
    If DisplayPage < (nNrOfPages - 1) Then
      DisplayPage = DisplayPage + 1
      PrintPreviewControl1.StartPage = DisplayPage
      ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
    End If
  End Sub

  ''' <summary>
  ''' Last page: jumps to index nNrOfPages - 1, which is 0 once PrintPage has set nNrOfPages to 1.
  ''' Before PrintPage has run, nNrOfPages is 0 and the index computed here is -1.
  ''' </summary>
  Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
    PrintPreviewControl1.StartPage = nNrOfPages - 1
    DisplayPage = nNrOfPages - 1
    ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1

  End Sub

  ''' <summary>
  ''' Page-width mode: AutoZoom lets the control choose a zoom that fits the window, so the label
  ''' shows Auto instead of a percentage.
  ''' </summary>
  Private Sub LătimeaPaginiiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LătimeaPaginiiToolStripMenuItem.Click
    PrintPreviewControl1.AutoZoom = True
    ToolStripStatusLabel3.Text = "Zoom: Auto"
  End Sub

  ''' <summary>
  ''' Each fixed-zoom menu item sets Zoom, where 1 means 100%, and updates the label to match.
  ''' Assigning Zoom also switches AutoZoom off, which cancels the page-width mode.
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
    ' Fractions below 1 shrink the page: 0.5 shows it at 50% and 0.25 at 25%. The preview control
    ' accepts only positive zoom values.
    PrintPreviewControl1.Zoom = 0.5
    ToolStripStatusLabel3.Text = "Zoom: 50%"
  End Sub

  Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click
    PrintPreviewControl1.Zoom = 0.25
    ToolStripStatusLabel3.Text = "Zoom: 25%"
  End Sub

  Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
    ' Opens the help file or URL held in HelpProvider1.HelpNamespace, with this form as its
    ' parent.
    Help.ShowHelp(Me, HelpProvider1.HelpNamespace)
  End Sub

  Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
    ' Closing raises FormClosing, whose handler disposes the form.
    Me.Close()
  End Sub
  '******************************************************************************************************************
  Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
    ' Draws the whole page in a single call. Coordinates are offsets from LeftMargin and TopMargin
    ' (35 each) in the printer graphics' default unit, hundredths of an inch. The header takes
    ' 0–170, the column titles 170–205, item rows start at 205, an optional notes strip ends at
    ' Top, and the footer runs from Top to Top + 100. Every layout sets Top to 345, and the
    ' receipt section later sets it to 0 for its own offsets.
    Dim Top As Integer
    Dim LeftMargin As Single = 35
    Dim TopMargin As Single = 35
    Dim rectF1 As RectangleF
    Dim sHolder As String = ""
    Dim sLeftAdress As String = ""
    ' Height of one item row. Row i starts at TopMargin + 205 + (i - 1) * nNrLiniiText in every
    ' layout.
    Dim nNrLiniiText As Byte
    Dim font As Font
    Dim font1 As Font
    Dim font2 As Font
    Dim font3 As Font
    '**************************************************************************
    Dim ListView1 As ListView
    ' Rows come from the search form's list when GeneralProc.bCautaTip is set, and from the main
    ' form's list otherwise. Every later read uses SelectedItems(0), so the chosen list must have
    ' a selected row whenever a page is drawn; otherwise that indexer fails.
    If GeneralProc.bCautaTip Then
      ListView1 = frmFacCauta.ListView1
    Else
      ListView1 = frmMain.ListView1
    End If
    '***************************************************************************
    Dim ASet As New AppSettings(AppSettings.Config.PrivateFile)
    '*********************************************************************************
    font = New Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Point)
    ' font is the 10 pt bold title font, font1 the 8 pt bold grand-total font, font2 the 7 pt body
    ' font and font3 the 6 pt font for column numbers and small print. All four are disposed at
    ' the end of this call.
    font1 = New Font("Arial", 8, FontStyle.Bold, GraphicsUnit.Point)
    font2 = New Font("Arial", 7, FontStyle.Regular, GraphicsUnit.Point)
    font3 = New Font("Arial", 6, FontStyle.Regular, GraphicsUnit.Point)
    ' The nNrLiniiText setting gives the number of text lines per item row, at 12 units per line.
    ' An empty setting gives 24 (two lines) and "3" gives 36. The product is stored in a Byte, so
    ' the setting must stay at 21 or below (21 * 12 = 252). Val returns 0 for text that does not
    ' start with a number, which would make every row 0 high.
    If ASet.GetSetting("nNrLiniiText") = "" Then
      nNrLiniiText = 24
    Else
      nNrLiniiText = Val(ASet.GetSetting("nNrLiniiText")) * 12
    End If
    '***************************************************************************
    If pageTotal = 0 Then
      pageTotal = 1
      nNrOfPages = pageTotal
      ToolStripStatusLabel2.Text = "Număr de pagini: " & pageTotal
    End If

    Dim brush As SolidBrush
    ' The colour settings hold an ARGB integer as text. The String is converted implicitly to the
    ' Integer that Color.FromArgb takes, and an empty setting falls back to black. All text is
    ' drawn with brush, and all borders and separator lines with pen.
    If ASet.GetSetting("CuloareTextFac") = "" Then
      brush = New SolidBrush(Color.Black)
    Else
      brush = New SolidBrush(Color.FromArgb(ASet.GetSetting("CuloareTextFac")))
    End If
    Dim pen As Pen
    If ASet.GetSetting("CuloareLiniiFac") = "" Then
      pen = New Pen(Color.Black)
    Else
      pen = New Pen(Color.FromArgb(ASet.GetSetting("CuloareLiniiFac")))
    End If
    ' NoClip lets text spill past its layout rectangle instead of being cut off. HotkeyPrefix None
    ' prints "&" as a literal character instead of treating it as an underline marker. The
    ' Alignment of this one object is changed before each block, so every DrawString uses
    ' whichever alignment was set last.
    Dim sf As New StringFormat(StringFormatFlags.NoClip)
    sf.HotkeyPrefix = Drawing.Text.HotkeyPrefix.None

    '**********************
    Dim bTipDoarLEI As Boolean
    ' When bTipDoarLEI is set, every amount is printed converted to LEI. The stored text is
    ' converted implicitly to Boolean, so it must read as True or False; an empty setting means
    ' False.
    If ASet.GetSetting("bTipDoarLEI") = "" Then
      bTipDoarLEI = False
    Else
      bTipDoarLEI = ASet.GetSetting("bTipDoarLEI")
    End If
    '**********************
    Dim bTipEchivLEI As Boolean
    ' When bTipEchivLEI is set, foreign amounts are printed with their LEI equivalent in brackets.
    ' bTipDoarLEI is always tested first, so it takes precedence when both are set. Apart from the
    ' currency label and the receipt's unit names, the two flags change the output only when the
    ' exchange rate in SubItems(16) is not 1.
    If ASet.GetSetting("bTipEchivLEI") = "" Then
      bTipEchivLEI = False
    Else
      bTipEchivLEI = ASet.GetSetting("bTipEchivLEI")
    End If
    '**********************
    Dim Width As Single
    Dim Height As Single
    ' A non-empty SubItems(17), which the receipt later prints as its number, selects the narrow
    ' 580-wide invoice so that the receipt fits in the strip from 580 to 750. Otherwise the
    ' invoice spans the full 750.
    If ListView1.SelectedItems(0).SubItems(17).Text <> "" Then
      Width = 580
      Height = 170
    Else
      Width = 750
      Height = 170
    End If
    ' This rectangle serves only as the outer header frame drawn just below. rectF1 is then reused
    ' for every later box.
    rectF1 = New RectangleF(LeftMargin, TopMargin, Width, Height)
    '**********************
    If ListView1.SelectedItems(0).SubItems(17).Text <> "" Then
      ' Narrow header layout: supplier block 0–180, logo and title 185–395, buyer block 400–580.
      e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
      sf.Alignment = StringAlignment.Near
      ' In demo mode the supplier name comes from the Denumire setting with a DEMO suffix;
      ' otherwise it comes from sDenumireFirma. Every label in this header is printed even when
      ' its setting is empty.
      If bDemoVersion Then
        sLeftAdress = "Furnizor: " & ASet.GetSetting("Denumire") & " DEMO"
      Else
        sLeftAdress = "Furnizor: " & sDenumireFirma
      End If
      sLeftAdress = sLeftAdress & vbNewLine & "Nr. Reg. Com.: " & ASet.GetSetting("NrRegCom")
      sLeftAdress = sLeftAdress & vbNewLine & "C.I.F.: " & ASet.GetSetting("CIF")
      sLeftAdress = sLeftAdress & vbNewLine & "Sediul: " & ASet.GetSetting("Sediul")
      sLeftAdress = sLeftAdress & vbNewLine & "Judeţul: " & ASet.GetSetting("Judetul")
      ' Bank account 1 is always listed, with its currency in brackets when Valuta1 is set, for
      ' example "IBAN (EUR): …". Accounts 2 and 3 are added only when their IBAN setting is
      ' non-empty, and each gets its own bank line.
      If ASet.GetSetting("Valuta1") <> "" Then
        sLeftAdress = sLeftAdress & vbNewLine & "IBAN (" & ASet.GetSetting("Valuta1") & "): " & ASet.GetSetting("IBAN1")
      Else
        sLeftAdress = sLeftAdress & vbNewLine & "IBAN: " & ASet.GetSetting("IBAN1")
      End If
      sLeftAdress = sLeftAdress & vbNewLine & "Banca: " & ASet.GetSetting("Banca1")
      If ASet.GetSetting("IBAN2") <> "" Then
        If ASet.GetSetting("Valuta2") <> "" Then
          sLeftAdress = sLeftAdress & vbNewLine & "IBAN (" & ASet.GetSetting("Valuta2") & "): " & ASet.GetSetting("IBAN2")
        Else
          sLeftAdress = sLeftAdress & vbNewLine & "IBAN: " & ASet.GetSetting("IBAN2")
        End If
        sLeftAdress = sLeftAdress & vbNewLine & "Banca: " & ASet.GetSetting("Banca2")
      End If
      If ASet.GetSetting("IBAN3") <> "" Then
        If ASet.GetSetting("Valuta3") <> "" Then
          sLeftAdress = sLeftAdress & vbNewLine & "IBAN (" & ASet.GetSetting("Valuta3") & "): " & ASet.GetSetting("IBAN3")
        Else
          sLeftAdress = sLeftAdress & vbNewLine & "IBAN: " & ASet.GetSetting("IBAN3")
        End If
        sLeftAdress = sLeftAdress & vbNewLine & "Banca: " & ASet.GetSetting("Banca3")
      End If
      sLeftAdress = sLeftAdress & vbNewLine & "Capital social: " & ASet.GetSetting("CapitalSocial")
      If ASet.GetSetting("PunctDeLucru") <> "" Then
        sLeftAdress = sLeftAdress & vbNewLine & "Punct de lucru: " & ASet.GetSetting("PunctDeLucru")
      End If
      ' AlteInformatii is added without a label as the last free-form line of the supplier block.
      sLeftAdress = sLeftAdress & vbNewLine & ASet.GetSetting("AlteInformatii")
      ' Because of NoClip, supplier text longer than the 180 x 170 block is not cut off and may
      ' run into the logo area beside it.
      rectF1 = New RectangleF(LeftMargin, TopMargin, 180, 170)
      e.Graphics.DrawString(sLeftAdress, font2, brush, rectF1, sf)
      ' The logo is shown only when the setting is exactly "DA" and logo.tmp exists next to the
      ' running assembly. The file is loaded into a temporary Bitmap and copied, so the Using
      ' block can dispose the file-backed bitmap and release the file straight away. The previous
      ' copy in PBLogo is disposed first because every page draw replaces it.
      If ASet.GetSetting("Logo") = "DA" Then
        Dim logoPath As String
        logoPath = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) & _
        "/" & "logo.tmp"
        If File.Exists(logoPath) Then
          If Me.PBLogo.Image IsNot Nothing Then Me.PBLogo.Image.Dispose()
          Using bmpFile As New Bitmap(logoPath)
            Me.PBLogo.Image = New Bitmap(bmpFile)
          End Using
          ' The logo is stretched to fill 210 x 80, whatever its own proportions are.
          rectF1 = New RectangleF(LeftMargin + 185, TopMargin + 5, 210, 80)
          e.Graphics.DrawImage(PBLogo.Image, rectF1)
        End If
      End If
      ' The title is centred in the 210-wide column under the logo. Demo mode prints the demo
      ' title, VAT payers (bPlatitorTVA) get FACTURĂ FISCALĂ, and everyone else gets plain
      ' FACTURĂ.
      sf.Alignment = StringAlignment.Center
      '*********************************************************************
      If bDemoVersion Then
        rectF1 = New RectangleF(LeftMargin + 185, TopMargin + 90, 210, 20)
        e.Graphics.DrawString("FACTURĂ DEMO", font, brush, rectF1, sf)
      Else
        If bPlatitorTVA Then
          rectF1 = New RectangleF(LeftMargin + 185, TopMargin + 90, 210, 20)
          e.Graphics.DrawString("FACTURĂ FISCALĂ", font, brush, rectF1, sf)
        Else
          rectF1 = New RectangleF(LeftMargin + 185, TopMargin + 90, 210, 20)
          e.Graphics.DrawString("FACTURĂ", font, brush, rectF1, sf)
        End If
      End If
      '***************************************************************************** 
      sf.Alignment = StringAlignment.Near
      ' Boxed invoice identity: SubItems(1) is the series, the item's own Text is the number and
      ' SubItems(2) is the date.
      rectF1 = New RectangleF(LeftMargin + 185, TopMargin + 120, 210, 35)
      e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
      e.Graphics.DrawString("Seria: " & ListView1.SelectedItems(0).SubItems(1).Text & vbNewLine & _
      "Nr. facturii: " & ListView1.SelectedItems(0).Text & vbNewLine & _
      "Data (ziua, luna, anul): " & ListView1.SelectedItems(0).SubItems(2).Text, font2, brush, rectF1, sf)
      sf.Alignment = StringAlignment.Near
      ' The buyer block reads SubItems(4) to SubItems(10) in this order: name, trade-register
      ' number, tax ID, address, county, IBAN and bank. Only the name gets the DEMO suffix.
      rectF1 = New RectangleF(LeftMargin + 400, TopMargin, 180, 160)
      If bDemoVersion Then
        e.Graphics.DrawString("Cumpărător: " & ListView1.SelectedItems(0).SubItems(4).Text & " DEMO" & vbNewLine & _
      "Nr. Reg. Com.: " & ListView1.SelectedItems(0).SubItems(5).Text & vbNewLine & _
      "C.I.F./C.N.P.: " & ListView1.SelectedItems(0).SubItems(6).Text & vbNewLine & _
      "Sediul: " & ListView1.SelectedItems(0).SubItems(7).Text & vbNewLine & _
      "Judeţul: " & ListView1.SelectedItems(0).SubItems(8).Text & vbNewLine & _
      "IBAN: " & ListView1.SelectedItems(0).SubItems(9).Text & vbNewLine & _
      "Banca: " & ListView1.SelectedItems(0).SubItems(10).Text, _
      font2, brush, rectF1, sf)
      Else
        e.Graphics.DrawString("Cumpărător: " & ListView1.SelectedItems(0).SubItems(4).Text & vbNewLine & _
        "Nr. Reg. Com.: " & ListView1.SelectedItems(0).SubItems(5).Text & vbNewLine & _
        "C.I.F./C.N.P.: " & ListView1.SelectedItems(0).SubItems(6).Text & vbNewLine & _
        "Sediul: " & ListView1.SelectedItems(0).SubItems(7).Text & vbNewLine & _
        "Judeţul: " & ListView1.SelectedItems(0).SubItems(8).Text & vbNewLine & _
        "IBAN: " & ListView1.SelectedItems(0).SubItems(9).Text & vbNewLine & _
        "Banca: " & ListView1.SelectedItems(0).SubItems(10).Text, _
        font2, brush, rectF1, sf)
      End If
      sf.Alignment = StringAlignment.Far
      ' The currency line is right-aligned along the bottom of the header (y 158, 9 high) and ends
      ' at x 578, just inside the 580-wide frame. With bTipEchivLEI, EUR and a rate of 5 it reads
      ' "Monedă: EUR (1 EUR = 5 LEI)"; the rate is printed exactly as stored in SubItems(16).
      rectF1 = New RectangleF(LeftMargin + 400, TopMargin + 158, 178, 9)
      If bTipDoarLEI Then
        e.Graphics.DrawString("Monedă: LEI", font2, brush, rectF1, sf)
      Else
        ' CDbl parses the rate using the current culture, so SubItems(16) must hold numeric text
        ' in that culture's format. The LEI equivalent is shown only for rates other than 1.
        If CDbl(ListView1.SelectedItems(0).SubItems(16).Text) <> 1 Then
          If bTipEchivLEI Then
            e.Graphics.DrawString("Monedă: " & ListView1.SelectedItems(0).SubItems(15).Text & _
            " (1 " & ListView1.SelectedItems(0).SubItems(15).Text & " = " & ListView1.SelectedItems(0).SubItems(16).Text & " LEI)", font2, brush, rectF1, sf)
          Else
            e.Graphics.DrawString("Monedă: " & ListView1.SelectedItems(0).SubItems(15).Text, font2, brush, rectF1, sf)
          End If
        Else
          e.Graphics.DrawString("Monedă: " & ListView1.SelectedItems(0).SubItems(15).Text, font2, brush, rectF1, sf)

        End If
      End If
    Else
      ' Wide header with the same content as above, shifted to use 750 units: supplier 0–260, logo
      ' and title 270–480, buyer 490–750, and the currency line ending at 750.
      e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
      sf.Alignment = StringAlignment.Near
      If bDemoVersion Then
        sLeftAdress = "Furnizor: " & ASet.GetSetting("Denumire") & " DEMO"
      Else
        sLeftAdress = "Furnizor: " & sDenumireFirma
      End If
      sLeftAdress = sLeftAdress & vbNewLine & "Nr. Reg. Com.: " & ASet.GetSetting("NrRegCom")
      sLeftAdress = sLeftAdress & vbNewLine & "C.I.F.: " & ASet.GetSetting("CIF")
      sLeftAdress = sLeftAdress & vbNewLine & "Sediul: " & ASet.GetSetting("Sediul")
      sLeftAdress = sLeftAdress & vbNewLine & "Judeţul: " & ASet.GetSetting("Judetul")
      If ASet.GetSetting("Valuta1") <> "" Then
        sLeftAdress = sLeftAdress & vbNewLine & "IBAN (" & ASet.GetSetting("Valuta1") & "): " & ASet.GetSetting("IBAN1")
      Else
        sLeftAdress = sLeftAdress & vbNewLine & "IBAN: " & ASet.GetSetting("IBAN1")
      End If
      sLeftAdress = sLeftAdress & vbNewLine & "Banca: " & ASet.GetSetting("Banca1")
      If ASet.GetSetting("IBAN2") <> "" Then
        If ASet.GetSetting("Valuta2") <> "" Then
          sLeftAdress = sLeftAdress & vbNewLine & "IBAN (" & ASet.GetSetting("Valuta2") & "): " & ASet.GetSetting("IBAN2")
        Else
          sLeftAdress = sLeftAdress & vbNewLine & "IBAN: " & ASet.GetSetting("IBAN2")
        End If
        sLeftAdress = sLeftAdress & vbNewLine & "Banca: " & ASet.GetSetting("Banca2")
      End If
      If ASet.GetSetting("IBAN3") <> "" Then
        If ASet.GetSetting("Valuta3") <> "" Then
          sLeftAdress = sLeftAdress & vbNewLine & "IBAN (" & ASet.GetSetting("Valuta3") & "): " & ASet.GetSetting("IBAN3")
        Else
          sLeftAdress = sLeftAdress & vbNewLine & "IBAN: " & ASet.GetSetting("IBAN3")
        End If
        sLeftAdress = sLeftAdress & vbNewLine & "Banca: " & ASet.GetSetting("Banca3")
      End If
      sLeftAdress = sLeftAdress & vbNewLine & "Capital social: " & ASet.GetSetting("CapitalSocial")
      If ASet.GetSetting("PunctDeLucru") <> "" Then
        sLeftAdress = sLeftAdress & vbNewLine & "Punct de lucru: " & ASet.GetSetting("PunctDeLucru")
      End If
      sLeftAdress = sLeftAdress & vbNewLine & ASet.GetSetting("AlteInformatii")
      ' In this layout the supplier text gets a block 260 wide, compared with 180 in the narrow
      ' header.
      rectF1 = New RectangleF(LeftMargin, TopMargin, 260, 170)
      e.Graphics.DrawString(sLeftAdress, font2, brush, rectF1, sf)
      If ASet.GetSetting("Logo") = "DA" Then
        Dim logoPath As String
        logoPath = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) & _
        "/" & "logo.tmp"
        If File.Exists(logoPath) Then
          If Me.PBLogo.Image IsNot Nothing Then Me.PBLogo.Image.Dispose()
          Using bmpFile As New Bitmap(logoPath)
            Me.PBLogo.Image = New Bitmap(bmpFile)
          End Using
          rectF1 = New RectangleF(LeftMargin + 270, TopMargin + 5, 210, 80)
          e.Graphics.DrawImage(PBLogo.Image, rectF1)
        End If
      End If
      sf.Alignment = StringAlignment.Center
      '*********************************************************************
      If bDemoVersion Then
        rectF1 = New RectangleF(LeftMargin + 270, TopMargin + 90, 210, 20)
        e.Graphics.DrawString("FACTURĂ DEMO", font, brush, rectF1, sf)
      Else
        If bPlatitorTVA Then
          rectF1 = New RectangleF(LeftMargin + 270, TopMargin + 90, 210, 20)
          e.Graphics.DrawString("FACTURĂ FISCALĂ", font, brush, rectF1, sf)
        Else
          rectF1 = New RectangleF(LeftMargin + 270, TopMargin + 90, 210, 20)
          e.Graphics.DrawString("FACTURĂ", font, brush, rectF1, sf)
        End If
      End If
      '***************************************************************************** 
      sf.Alignment = StringAlignment.Near
      rectF1 = New RectangleF(LeftMargin + 270, TopMargin + 120, 210, 35)
      e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
      e.Graphics.DrawString("Seria: " & ListView1.SelectedItems(0).SubItems(1).Text & vbNewLine & _
      "Nr. facturii: " & ListView1.SelectedItems(0).Text & vbNewLine & _
      "Data (ziua, luna, anul): " & ListView1.SelectedItems(0).SubItems(2).Text, font2, brush, rectF1, sf)
      sf.Alignment = StringAlignment.Near
      rectF1 = New RectangleF(LeftMargin + 490, TopMargin, 260, 160)
      If bDemoVersion Then
        e.Graphics.DrawString("Cumpărător: " & ListView1.SelectedItems(0).SubItems(4).Text & " DEMO" & vbNewLine & _
      "Nr. Reg. Com.: " & ListView1.SelectedItems(0).SubItems(5).Text & vbNewLine & _
      "C.I.F./C.N.P.: " & ListView1.SelectedItems(0).SubItems(6).Text & vbNewLine & _
      "Sediul: " & ListView1.SelectedItems(0).SubItems(7).Text & vbNewLine & _
      "Judeţul: " & ListView1.SelectedItems(0).SubItems(8).Text & vbNewLine & _
      "IBAN: " & ListView1.SelectedItems(0).SubItems(9).Text & vbNewLine & _
      "Banca: " & ListView1.SelectedItems(0).SubItems(10).Text, _
      font2, brush, rectF1, sf)
      Else
        e.Graphics.DrawString("Cumpărător: " & ListView1.SelectedItems(0).SubItems(4).Text & vbNewLine & _
        "Nr. Reg. Com.: " & ListView1.SelectedItems(0).SubItems(5).Text & vbNewLine & _
        "C.I.F./C.N.P.: " & ListView1.SelectedItems(0).SubItems(6).Text & vbNewLine & _
        "Sediul: " & ListView1.SelectedItems(0).SubItems(7).Text & vbNewLine & _
        "Judeţul: " & ListView1.SelectedItems(0).SubItems(8).Text & vbNewLine & _
        "IBAN: " & ListView1.SelectedItems(0).SubItems(9).Text & vbNewLine & _
        "Banca: " & ListView1.SelectedItems(0).SubItems(10).Text, _
        font2, brush, rectF1, sf)
      End If
      sf.Alignment = StringAlignment.Far
      rectF1 = New RectangleF(LeftMargin + 572, TopMargin + 158, 178, 9)
      If bTipDoarLEI Then
        e.Graphics.DrawString("Monedă: LEI", font2, brush, rectF1, sf)
      Else
        If CDbl(ListView1.SelectedItems(0).SubItems(16).Text) <> 1 Then
          If bTipEchivLEI Then
            e.Graphics.DrawString("Monedă: " & ListView1.SelectedItems(0).SubItems(15).Text & _
            " (1 " & ListView1.SelectedItems(0).SubItems(15).Text & " = " & ListView1.SelectedItems(0).SubItems(16).Text & " LEI)", font2, brush, rectF1, sf)
          Else
            e.Graphics.DrawString("Monedă: " & ListView1.SelectedItems(0).SubItems(15).Text, font2, brush, rectF1, sf)
          End If
        Else
          e.Graphics.DrawString("Monedă: " & ListView1.SelectedItems(0).SubItems(15).Text, font2, brush, rectF1, sf)

        End If
      End If
    End If
    '**************************************************************************
    If ASet.GetSetting("Fundal") = "DA" Then
      ' Background image, enabled by Fundal = "DA" and a fundal.tmp next to the assembly, loaded
      ' the same way as the logo. It is drawn before the item table, so borders and text appear on
      ' top of it. The 435 x 130 box starts at y 210 and is centred on the table width: 72 + 217.5
      ' ≈ 290 = 580/2, and 158 + 217.5 ≈ 375 = 750/2.
      Dim fundalPath As String
      fundalPath = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) & _
      "/" & "fundal.tmp"
      If File.Exists(fundalPath) Then
        If Me.PBFundal.Image IsNot Nothing Then Me.PBFundal.Image.Dispose()
        Using bmpFile As New Bitmap(fundalPath)
          Me.PBFundal.Image = New Bitmap(bmpFile)
        End Using
        If ListView1.SelectedItems(0).SubItems(17).Text <> "" Then
          rectF1 = New RectangleF(LeftMargin + 72, TopMargin + 210, 435, 130)
        Else
          rectF1 = New RectangleF(LeftMargin + 158, TopMargin + 210, 435, 130)
        End If
        e.Graphics.DrawImage(PBFundal.Image, rectF1)
      End If
    End If

    '****************************************************************************
    If ListView1.SelectedItems(0).SubItems(3).Text <> "" Then
      ' sHolder collects the due date from SubItems(3) and the free text in SubItems(13). When
      ' either is present, the item columns shrink from 140 to 115 high, and a 25-high strip above
      ' the footer shows this text.
      sHolder = "Data scadentă: " & ListView1.SelectedItems(0).SubItems(3).Text & vbNewLine
    End If
    If ListView1.SelectedItems(0).SubItems(13).Text <> "" Then
      sHolder = sHolder & ListView1.SelectedItems(0).SubItems(13).Text
    End If
    '*****************************************************************************
    Dim DblPretTot As Double = 0
    Dim DblPretTotLEI As Double = 0
    Dim DblValoare As Double = 0
    Dim DblValoareLEI As Double = 0
    Dim DblValoareTVA As Double = 0
    Dim DblValoareTVALEI As Double = 0
    '*****************************************************************************
    sf.Alignment = StringAlignment.Center
    ' aBucat is reused: it first holds the item fields and later the issuer and shipping fields.
    ' NrCrt is the running index into the item fields, and NrR is the number of items.
    Dim aBucat() As String
    Dim NrR, NrCrt As Integer
    '*****************************************************************************

    If InStr(1, ListView1.SelectedItems(0).SubItems(12).Text, "Neplătitor T.V.A.", CompareMethod.Text) = 0 Then
      ' The outer test chooses the VAT table when the items text does not contain "Neplătitor
      ' T.V.A."; InStr with CompareMethod.Text ignores case and returns 0 when the text is absent.
      ' The non-VAT table has no VAT column. This inner test chooses the narrow (with receipt) or
      ' wide widths, giving four layouts that differ mainly in column positions and widths.
      If ListView1.SelectedItems(0).SubItems(17).Text <> "" Then
        'Table borders
        ' Rectangle
        Top = 345
        ' Narrow VAT table, 580 wide: Nr. crt. 0–30, name 30–250, U.M. 250–290, quantity 290–340,
        ' unit price 340–420, value 420–500, VAT 500–580. The same x positions are reused for the
        ' row cells and for the totals boxes in the footer.
        rectF1 = New RectangleF(LeftMargin, TopMargin + 170, 30, 25)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("Nr. crt.", font2, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 30, TopMargin + 170, 220, 25)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("Denumirea produselor" & vbNewLine & "sau a serviciilor", font2, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 250, TopMargin + 170, 40, 25)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("U.M.", font2, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 290, TopMargin + 170, 50, 25)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("Cantitatea", font2, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 340, TopMargin + 170, 80, 25)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("Preţ unitar" & vbNewLine & "(fără T.V.A.)", font2, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 420, TopMargin + 170, 80, 25)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("Valoarea", font2, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 500, TopMargin + 170, 80, 25)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("Valoarea T.V.A.", font2, brush, rectF1, sf)
        ' Row of column numbers, 10 high at y 195. Column 5 is marked 3x4 because it holds
        ' quantity times unit price.
        rectF1 = New RectangleF(LeftMargin, TopMargin + 195, 30, 10)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("0", font3, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 30, TopMargin + 195, 220, 10)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("1", font3, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 250, TopMargin + 195, 40, 10)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("2", font3, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 290, TopMargin + 195, 50, 10)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("3", font3, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 340, TopMargin + 195, 80, 10)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("4", font3, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 420, TopMargin + 195, 80, 10)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("5 (3x4)", font3, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 500, TopMargin + 195, 80, 10)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("6", font3, brush, rectF1, sf)
        ' The column frames run from y 205 down to 345 (Height 140), or down to 320 (Height 115)
        ' when sHolder needs the 25-high strip that ends at Top = 345. The frame height does not
        ' depend on the number of items.
        If sHolder <> "" Then
          Height = 115
        Else
          Height = 140
        End If
        rectF1 = New RectangleF(LeftMargin, TopMargin + 205, 30, Height)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        rectF1 = New RectangleF(LeftMargin + 30, TopMargin + 205, 220, Height)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        rectF1 = New RectangleF(LeftMargin + 250, TopMargin + 205, 40, Height)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        rectF1 = New RectangleF(LeftMargin + 290, TopMargin + 205, 50, Height)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        rectF1 = New RectangleF(LeftMargin + 340, TopMargin + 205, 80, Height)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        rectF1 = New RectangleF(LeftMargin + 420, TopMargin + 205, 80, Height)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        rectF1 = New RectangleF(LeftMargin + 500, TopMargin + 205, 80, Height)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        ' SubItems(12) holds seven |-terminated fields per item, in this order: name, U.M.,
        ' quantity, unit price, value, VAT rate text such as "20%", and VAT amount. Counting the |
        ' characters and dividing by 7 gives the item count, so 14 separators mean 2 items. The
        ' quotient is rounded to the nearest integer when it is assigned to NrR, not truncated.
        aBucat = Split(ListView1.SelectedItems(0).SubItems(12).Text, "|")
        NrR = 0
        NrCrt = 0
        For r = 1 To Len(ListView1.SelectedItems(0).SubItems(12).Text)
          If Mid(ListView1.SelectedItems(0).SubItems(12).Text, r, 1) = "|" Then
            NrR = NrR + 1
          End If
        Next
        NrR = NrR / 7
        '**********************************************************************************************************
        rectF1 = New RectangleF(LeftMargin + 155, TopMargin + 157, 270, 15)
        ' Prints only the first item's VAT rate (field 5) on the header's bottom line. An items
        ' string with fewer than six fields makes this index fail.
        e.Graphics.DrawString("Cotă T.V.A.: " & aBucat(5), font2, brush, rectF1, sf)
        '**********************************************************************************************************
        For cLine = 1 To NrR
          ' Each row disposes and replaces sf to reset its alignment, and the object left after
          ' the loop is the one disposed at the end of the method. With NrR = 0 the loop body
          ' never runs and all totals stay 0.
          sf.Dispose()
          sf = New StringFormat(StringFormatFlags.NoClip)
          sf.Alignment = StringAlignment.Center
          ' Every cell in a row uses the row's top y and a height of nNrLiniiText. With the
          ' default height of 24, row 3 starts at 35 + 205 + 2 * 24 = 288.
          rectF1 = New RectangleF(LeftMargin, TopMargin + 205 + (cLine - 1) * nNrLiniiText, 30, nNrLiniiText)
          ' cLine is an Integer passed where DrawString expects a String, and the implicit
          ' conversion prints the row number.
          e.Graphics.DrawString(cLine, font2, brush, rectF1, sf)
          sf.Dispose()
          sf = New StringFormat(StringFormatFlags.NoClip)
          sf.Alignment = StringAlignment.Near
          rectF1 = New RectangleF(LeftMargin + 30, TopMargin + 205 + (cLine - 1) * nNrLiniiText, 220, nNrLiniiText)
          e.Graphics.DrawString(aBucat(NrCrt), font2, brush, rectF1, sf)
          NrCrt = NrCrt + 1
          '**********************************************************************************************************
          sf.Dispose()
          sf = New StringFormat(StringFormatFlags.NoClip)
          sf.Alignment = StringAlignment.Center
          rectF1 = New RectangleF(LeftMargin + 250, TopMargin + 205 + (cLine - 1) * nNrLiniiText, 40, nNrLiniiText)
          e.Graphics.DrawString(aBucat(NrCrt), font2, brush, rectF1, sf)
          NrCrt = NrCrt + 1
          rectF1 = New RectangleF(LeftMargin + 290, TopMargin + 205 + (cLine - 1) * nNrLiniiText, 50, nNrLiniiText)
          e.Graphics.DrawString(aBucat(NrCrt), font2, brush, rectF1, sf)
          NrCrt = NrCrt + 1
          rectF1 = New RectangleF(LeftMargin + 340, TopMargin + 205 + (cLine - 1) * nNrLiniiText, 80, nNrLiniiText)
          ' Unit price cell. When the rate is not 1, bTipDoarLEI prints price * rate. bTipEchivLEI
          ' prints the price and the currency code, then the LEI amount in brackets on a second
          ' line. Otherwise the price is printed alone. Per-row amounts use the sZecimale format
          ' string, while the footer totals use the fixed format #,##0.00.
          If CDbl(ListView1.SelectedItems(0).SubItems(16).Text) <> 1 Then
            If bTipDoarLEI Then
              e.Graphics.DrawString((CDbl(aBucat(NrCrt)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale), font2, brush, rectF1, sf)
            Else
              If bTipEchivLEI Then
                e.Graphics.DrawString(CDbl(aBucat(NrCrt)).ToString(sZecimale) & " " & ListView1.SelectedItems(0).SubItems(15).Text & _
                vbNewLine & "[" & (CDbl(aBucat(NrCrt)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale) & " LEI]", font2, brush, rectF1, sf)
              Else
                e.Graphics.DrawString(CDbl(aBucat(NrCrt)).ToString(sZecimale), font2, brush, rectF1, sf)
              End If
            End If
          Else
            e.Graphics.DrawString(CDbl(aBucat(NrCrt)).ToString(sZecimale), font2, brush, rectF1, sf)
          End If
          NrCrt = NrCrt + 1
          rectF1 = New RectangleF(LeftMargin + 420, TopMargin + 205 + (cLine - 1) * nNrLiniiText, 80, nNrLiniiText)
          ' The value cell normally shows the stored value (field 4). Under bTipDoarLEI it is
          ' rebuilt instead: the LEI unit price (NrCrt - 1) is formatted with sZecimale, parsed
          ' back with CDbl and multiplied by the quantity (NrCrt - 2). For example, price 10 at
          ' rate 5 with quantity 3 gives 50 * 3 = 150.
          If CDbl(ListView1.SelectedItems(0).SubItems(16).Text) <> 1 Then
            If bTipDoarLEI Then
              e.Graphics.DrawString((CDbl((CDbl(aBucat(NrCrt - 1)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale)) * CDbl(aBucat(NrCrt - 2))).ToString(sZecimale), font2, brush, rectF1, sf)
            Else
              If bTipEchivLEI Then
                e.Graphics.DrawString(CDbl(aBucat(NrCrt)).ToString(sZecimale) & " " & ListView1.SelectedItems(0).SubItems(15).Text & _
                vbNewLine & "[" & (CDbl(aBucat(NrCrt)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale) & " LEI]", font2, brush, rectF1, sf)
              Else
                e.Graphics.DrawString(CDbl(aBucat(NrCrt)).ToString(sZecimale), font2, brush, rectF1, sf)
              End If
            End If
          Else
            e.Graphics.DrawString(CDbl(aBucat(NrCrt)).ToString(sZecimale), font2, brush, rectF1, sf)
          End If
          '******************************
          If CDbl(ListView1.SelectedItems(0).SubItems(16).Text) <> 1 Then
            ' The LEI value is rounded through sZecimale text before it is added, so DblValoare
            ' sums the same figures that the bracketed bTipEchivLEI cells show. For example, value
            ' 20 at rate 5 adds 100.
            DblValoare = DblValoare + CDbl((CDbl(aBucat(NrCrt)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale))
          End If
          ' DblPretTot always adds the stored value, whatever the rate or mode.
          DblPretTot = DblPretTot + CDbl(aBucat(NrCrt))
          ' Skips over the VAT rate field. After this step NrCrt points at the VAT amount (field
          ' 6), NrCrt - 1 at the rate text and NrCrt - 2 at the value.
          NrCrt = NrCrt + 2
          rectF1 = New RectangleF(LeftMargin + 500, TopMargin + 205 + (cLine - 1) * nNrLiniiText, 80, nNrLiniiText)
          If CDbl(ListView1.SelectedItems(0).SubItems(16).Text) <> 1 Then
            If bTipDoarLEI Then
              ' The VAT in LEI is recomputed as value * rate * percentage for the five rate texts
              ' listed; any other text uses the stored VAT amount * rate. For example, value 20 at
              ' rate 5 with "20%" prints 20 * 5 * 0.2 = 20 and adds 20 to DblValoareTVA. The match
              ' is on exact text, so "20 %" falls through to Case Else.
              Select Case aBucat(NrCrt - 1)
                Case "20%"
                  e.Graphics.DrawString((CDbl(aBucat(NrCrt - 2)) * _
                  CDbl(ListView1.SelectedItems(0).SubItems(16).Text) * 0.2).ToString(sZecimale), font2, brush, rectF1, sf)
                  DblValoareTVA = DblValoareTVA + (CDbl(aBucat(NrCrt - 2)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text) * 0.2)
                Case "24%"
                  e.Graphics.DrawString((CDbl(aBucat(NrCrt - 2)) * _
                  CDbl(ListView1.SelectedItems(0).SubItems(16).Text) * 0.24).ToString(sZecimale), font2, brush, rectF1, sf)
                  DblValoareTVA = DblValoareTVA + (CDbl(aBucat(NrCrt - 2)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text) * 0.24)
                Case "19%"
                  e.Graphics.DrawString((CDbl(aBucat(NrCrt - 2)) * _
                  CDbl(ListView1.SelectedItems(0).SubItems(16).Text) * 0.19).ToString(sZecimale), font2, brush, rectF1, sf)
                  DblValoareTVA = DblValoareTVA + (CDbl(aBucat(NrCrt - 2)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text) * 0.19)
                Case "9%"
                  e.Graphics.DrawString((CDbl(aBucat(NrCrt - 2)) * _
                  CDbl(ListView1.SelectedItems(0).SubItems(16).Text) * 0.09).ToString(sZecimale), font2, brush, rectF1, sf)
                  DblValoareTVA = DblValoareTVA + (CDbl(aBucat(NrCrt - 2)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text) * 0.09)
                Case "5%"
                  e.Graphics.DrawString((CDbl(aBucat(NrCrt - 2)) * _
                  CDbl(ListView1.SelectedItems(0).SubItems(16).Text) * 0.05).ToString(sZecimale), font2, brush, rectF1, sf)
                  DblValoareTVA = DblValoareTVA + (CDbl(aBucat(NrCrt - 2)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text) * 0.05)
                Case Else
                  e.Graphics.DrawString((CDbl(aBucat(NrCrt)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale), font2, brush, rectF1, sf)
                  DblValoareTVA = DblValoareTVA + (CDbl(aBucat(NrCrt)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text))
              End Select
            Else
              ' Equivalent mode prints the stored VAT amount in the invoice currency, followed on
              ' a second line by the LEI VAT in brackets, computed as in the bTipDoarLEI branch.
              ' Only the bracketed LEI figure is added to DblValoareTVA.
              If bTipEchivLEI Then
                Select Case aBucat(NrCrt - 1)
                  Case "20%"
                    e.Graphics.DrawString(CDbl(aBucat(NrCrt)).ToString(sZecimale) & " " & ListView1.SelectedItems(0).SubItems(15).Text & _
                    vbNewLine & "[" & (CDbl(aBucat(NrCrt - 2)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text) * 0.2).ToString(sZecimale) & " LEI]", _
                    font2, brush, rectF1, sf)
                    DblValoareTVA = DblValoareTVA + (CDbl(aBucat(NrCrt - 2)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text) * 0.2)
                  Case "24%"
                    e.Graphics.DrawString(CDbl(aBucat(NrCrt)).ToString(sZecimale) & " " & ListView1.SelectedItems(0).SubItems(15).Text & _
                    vbNewLine & "[" & (CDbl(aBucat(NrCrt - 2)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text) * 0.24).ToString(sZecimale) & " LEI]", _
                    font2, brush, rectF1, sf)
                    DblValoareTVA = DblValoareTVA + (CDbl(aBucat(NrCrt - 2)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text) * 0.24)
                  Case "19%"
                    e.Graphics.DrawString(CDbl(aBucat(NrCrt)).ToString(sZecimale) & " " & ListView1.SelectedItems(0).SubItems(15).Text & _
                    vbNewLine & "[" & (CDbl(aBucat(NrCrt - 2)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text) * 0.19).ToString(sZecimale) & " LEI]", _
                    font2, brush, rectF1, sf)
                    DblValoareTVA = DblValoareTVA + (CDbl(aBucat(NrCrt - 2)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text) * 0.19)
                  Case "9%"
                    e.Graphics.DrawString(CDbl(aBucat(NrCrt)).ToString(sZecimale) & " " & ListView1.SelectedItems(0).SubItems(15).Text & _
                    vbNewLine & "[" & (CDbl(aBucat(NrCrt - 2)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text) * 0.09).ToString(sZecimale) & " LEI]", _
                    font2, brush, rectF1, sf)
                    DblValoareTVA = DblValoareTVA + (CDbl(aBucat(NrCrt - 2)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text) * 0.09)
                  Case "5%"
                    e.Graphics.DrawString(CDbl(aBucat(NrCrt)).ToString(sZecimale) & " " & ListView1.SelectedItems(0).SubItems(15).Text & _
                    vbNewLine & "[" & (CDbl(aBucat(NrCrt - 2)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text) * 0.05).ToString(sZecimale) & " LEI]", _
                    font2, brush, rectF1, sf)
                    DblValoareTVA = DblValoareTVA + (CDbl(aBucat(NrCrt - 2)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text) * 0.05)
                  Case Else
                    e.Graphics.DrawString(CDbl(aBucat(NrCrt)).ToString(sZecimale) & " " & ListView1.SelectedItems(0).SubItems(15).Text & _
                    vbNewLine & "[" & (CDbl(aBucat(NrCrt)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale) & " LEI]", _
                    font2, brush, rectF1, sf)
                    DblValoareTVA = DblValoareTVA + (CDbl(aBucat(NrCrt)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text))
                End Select
              Else
                e.Graphics.DrawString(CDbl(aBucat(NrCrt)).ToString(sZecimale), font2, brush, rectF1, sf)
              End If
            End If
          Else
            e.Graphics.DrawString(CDbl(aBucat(NrCrt)).ToString(sZecimale), font2, brush, rectF1, sf)
          End If
          ' DblValoareLEI adds the stored VAT amount in the invoice currency for every rate and
          ' mode. With a VAT of 4 on each of two rows it reaches 8.
          DblValoareLEI = DblValoareLEI + CDbl(aBucat(NrCrt))
          ' Moves on to the next item's name field. Each row uses exactly seven fields, so NrCrt
          ' equals 7 * cLine at the end of row cLine.
          NrCrt = NrCrt + 1
          '**********************************************************************************************************
          If ASet.GetSetting("bLinieDesp") <> "" Then
            ' Optional separator line along the top edge of each row, across the full table width.
            ' An empty bLinieDesp means no lines; a non-empty value must convert with CBool.
            If CBool(ASet.GetSetting("bLinieDesp")) Then
              e.Graphics.DrawLine(pen, LeftMargin, TopMargin + 205 + (cLine - 1) * nNrLiniiText, LeftMargin + 580, _
                                        TopMargin + 205 + (cLine - 1) * nNrLiniiText)
            End If
          End If
        Next
        ' Grand totals in both currencies. Worked example with one row (value 20, VAT 4, rate 5,
        ' "20%") and bTipEchivLEI: DblPretTot is 20, DblValoareLEI 4, DblValoare 100 and
        ' DblValoareTVA 20, so DblPretTotLEI = 24 and DblValoareTVALEI = 120.
        DblPretTotLEI = DblPretTot + DblValoareLEI
        DblValoareTVALEI = DblValoare + DblValoareTVA
        sf.Alignment = StringAlignment.Near
        ' The notes strip fills the 25 units between the shortened column frames, which end at
        ' 320, and the footer at Top = 345.
        If sHolder <> "" Then
          rectF1 = New RectangleF(LeftMargin, TopMargin + Top - 25, 580, 25)
          e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
          e.Graphics.DrawString(sHolder, font2, brush, rectF1, sf)
        End If
        ' Footer row, 100 high starting at Top: supplier signature box, shipping data, total
        ' labels and the amount cells.
        rectF1 = New RectangleF(LeftMargin, TopMargin + Top, 100, 100)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("Semnătura şi ştampila furnizorului", font2, brush, rectF1, sf)
        ' SubItems(20) holds five |-separated fields, printed as a name and then the values after
        ' the type, seria, nr. and CNP labels. The value "||||" means all five are empty, so the
        ' block is skipped. Otherwise it is printed in 6 pt in the lower 40 units of the signature
        ' box.
        If ListView1.SelectedItems(0).SubItems(20).Text <> "||||" Then
          rectF1 = New RectangleF(LeftMargin, TopMargin + Top + 60, 100, 40)
          aBucat = Split(ListView1.SelectedItems(0).SubItems(20).Text, "|")
          e.Graphics.DrawString("Întocmit de:" & vbNewLine & aBucat(0) & _
          vbNewLine & aBucat(1) & " seria " & aBucat(2) & " nr. " & aBucat(3) & " CNP: " & aBucat(4), _
          font3, brush, rectF1, sf)
        End If
        rectF1 = New RectangleF(LeftMargin + 100, TopMargin + Top, 240, 100)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        ' SubItems(11) must split into at least eight fields: delegate name, ID series, ID number,
        ' issuing authority, means of transport, its number, date and hour. There is no empty
        ' check here, unlike the issuer block, so the string must always carry all eight.
        aBucat = Split(ListView1.SelectedItems(0).SubItems(11).Text, "|")
        e.Graphics.DrawString("Date privind expediţia" & vbNewLine & "Numele delegatului " & aBucat(0) & vbNewLine & _
        "B.I./C.I. seria " & aBucat(1) & " nr. " & aBucat(2) & vbNewLine & _
        "eliberat(ă) de " & aBucat(3) & vbNewLine & "Mijlocul de transport " & aBucat(4) & _
        " nr. " & aBucat(5) & vbNewLine & "Expedierea s-a făcut în prezenţa noastră la" & vbNewLine & "data de " & aBucat(6) & " ora " & _
        aBucat(7), font2, brush, rectF1, sf)
        ' Label boxes stacked in the unit-price column: "Total" in the upper half beside the
        ' column 5 and 6 totals, and the receipt signature in the lower half beside the grand
        ' total.
        rectF1 = New RectangleF(LeftMargin + 340, TopMargin + Top, 80, 50)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("Total", font2, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 340, TopMargin + Top + 50, 80, 50)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("Semnătura de primire", font2, brush, rectF1, sf)
        sf.Alignment = StringAlignment.Center
        rectF1 = New RectangleF(LeftMargin + 420, TopMargin + Top, 80, 50)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        ' Column 5 total. Under bTipDoarLEI it shows the LEI sum DblValoare; under bTipEchivLEI
        ' the currency sum with the LEI sum in brackets. Otherwise, and always at rate 1, it shows
        ' DblPretTot.
        If CDbl(ListView1.SelectedItems(0).SubItems(16).Text) <> 1 Then
          If bTipDoarLEI Then
            e.Graphics.DrawString(DblValoare.ToString("#,##0.00"), font2, brush, rectF1, sf)
          Else
            If bTipEchivLEI Then
              e.Graphics.DrawString(DblPretTot.ToString("#,##0.00") & " " & ListView1.SelectedItems(0).SubItems(15).Text & vbNewLine & _
              "[" & DblValoare.ToString("#,##0.00") & " LEI]", font2, brush, rectF1, sf)
            Else
              e.Graphics.DrawString(DblPretTot.ToString("#,##0.00"), font2, brush, rectF1, sf)
            End If
          End If
        Else
          e.Graphics.DrawString(DblPretTot.ToString("#,##0.00"), font2, brush, rectF1, sf)
        End If

        rectF1 = New RectangleF(LeftMargin + 500, TopMargin + Top, 80, 50)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        ' The column 6 total follows the same pattern, with DblValoareLEI for the currency figure
        ' and DblValoareTVA for the LEI figure.
        If CDbl(ListView1.SelectedItems(0).SubItems(16).Text) <> 1 Then
          If bTipDoarLEI Then
            e.Graphics.DrawString(DblValoareTVA.ToString("#,##0.00"), font2, brush, rectF1, sf)
          Else
            If bTipEchivLEI Then
              e.Graphics.DrawString(DblValoareLEI.ToString("#,##0.00") & " " & ListView1.SelectedItems(0).SubItems(15).Text & vbNewLine & _
              "[" & DblValoareTVA.ToString("#,##0.00") & " LEI]", font2, brush, rectF1, sf)
            Else
              e.Graphics.DrawString(DblValoareLEI.ToString("#,##0.00"), font2, brush, rectF1, sf)
            End If
          End If
        Else
          e.Graphics.DrawString(DblValoareLEI.ToString("#,##0.00"), font2, brush, rectF1, sf)
        End If

        ' The grand-total box spans columns 5 and 6 (160 wide). The amount is drawn 18 units lower
        ' in the bold 8 pt font so that it sits below the caption.
        rectF1 = New RectangleF(LeftMargin + 420, TopMargin + Top + 50, 160, 50)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("Total de plată (col. 5 + col. 6)", font2, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 420, TopMargin + Top + 68, 160, 30)
        ' Grand total: DblValoareTVALEI in LEI, DblPretTotLEI in the invoice currency, or both in
        ' equivalent mode. With the earlier example this gives 24 and [120 LEI].
        If CDbl(ListView1.SelectedItems(0).SubItems(16).Text) <> 1 Then
          If bTipDoarLEI Then
            e.Graphics.DrawString(DblValoareTVALEI.ToString("#,##0.00"), font1, brush, rectF1, sf)
          Else
            If bTipEchivLEI Then
              e.Graphics.DrawString(DblPretTotLEI.ToString("#,##0.00") & " " & ListView1.SelectedItems(0).SubItems(15).Text & vbNewLine & _
              "[" & DblValoareTVALEI.ToString("#,##0.00") & " LEI]", font1, brush, rectF1, sf)
            Else
              e.Graphics.DrawString(DblPretTotLEI.ToString("#,##0.00"), font1, brush, rectF1, sf)
            End If
          End If
        Else
          e.Graphics.DrawString(DblPretTotLEI.ToString("#,##0.00"), font1, brush, rectF1, sf)
        End If
        sf.Alignment = StringAlignment.Near
      Else
        'Table borders
        ' Rectangle
        Top = 345
        ' Wide VAT table, 750 wide: Nr. crt. 0–30, name 30–420, U.M. 420–460, quantity 460–510,
        ' unit price 510–590, value 590–670, VAT 670–750. The row logic below matches the narrow
        ' table field for field; only the x positions and widths differ.
        rectF1 = New RectangleF(LeftMargin, TopMargin + 170, 30, 25)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("Nr. crt.", font2, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 30, TopMargin + 170, 390, 25)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("Denumirea produselor" & vbNewLine & "sau a serviciilor", font2, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 420, TopMargin + 170, 40, 25)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("U.M.", font2, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 460, TopMargin + 170, 50, 25)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("Cantitatea", font2, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 510, TopMargin + 170, 80, 25)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("Preţ unitar" & vbNewLine & "(fără T.V.A.)", font2, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 590, TopMargin + 170, 80, 25)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("Valoarea", font2, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 670, TopMargin + 170, 80, 25)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("Valoarea T.V.A.", font2, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin, TopMargin + 195, 30, 10)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("0", font3, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 30, TopMargin + 195, 390, 10)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("1", font3, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 420, TopMargin + 195, 40, 10)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("2", font3, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 460, TopMargin + 195, 50, 10)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("3", font3, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 510, TopMargin + 195, 80, 10)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("4", font3, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 590, TopMargin + 195, 80, 10)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("5 (3x4)", font3, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 670, TopMargin + 195, 80, 10)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("6", font3, brush, rectF1, sf)
        If sHolder <> "" Then
          Height = 115
        Else
          Height = 140
        End If
        rectF1 = New RectangleF(LeftMargin, TopMargin + 205, 30, Height)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        rectF1 = New RectangleF(LeftMargin + 30, TopMargin + 205, 390, Height)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        rectF1 = New RectangleF(LeftMargin + 420, TopMargin + 205, 40, Height)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        rectF1 = New RectangleF(LeftMargin + 460, TopMargin + 205, 50, Height)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        rectF1 = New RectangleF(LeftMargin + 510, TopMargin + 205, 80, Height)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        rectF1 = New RectangleF(LeftMargin + 590, TopMargin + 205, 80, Height)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        rectF1 = New RectangleF(LeftMargin + 670, TopMargin + 205, 80, Height)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        aBucat = Split(ListView1.SelectedItems(0).SubItems(12).Text, "|")
        NrR = 0
        NrCrt = 0
        For r = 1 To Len(ListView1.SelectedItems(0).SubItems(12).Text)
          If Mid(ListView1.SelectedItems(0).SubItems(12).Text, r, 1) = "|" Then
            NrR = NrR + 1
          End If
        Next
        NrR = NrR / 7
        '**********************************************************************************************************
        rectF1 = New RectangleF(LeftMargin + 240, TopMargin + 157, 270, 15)
        ' The VAT rate label sits 85 units further right than in the narrow layout, following the
        ' wider name column.
        e.Graphics.DrawString("Cotă T.V.A.: " & aBucat(5), font2, brush, rectF1, sf)
        '**********************************************************************************************************
        For cLine = 1 To NrR
          sf.Dispose()
          sf = New StringFormat(StringFormatFlags.NoClip)
          sf.Alignment = StringAlignment.Center
          rectF1 = New RectangleF(LeftMargin, TopMargin + 205 + (cLine - 1) * nNrLiniiText, 30, nNrLiniiText)
          e.Graphics.DrawString(cLine, font2, brush, rectF1, sf)
          sf.Dispose()
          sf = New StringFormat(StringFormatFlags.NoClip)
          sf.Alignment = StringAlignment.Near
          ' In this layout the name cell is 390 wide, compared with 220 in the narrow VAT table.
          rectF1 = New RectangleF(LeftMargin + 30, TopMargin + 205 + (cLine - 1) * nNrLiniiText, 390, nNrLiniiText)
          e.Graphics.DrawString(aBucat(NrCrt), font2, brush, rectF1, sf)
          NrCrt = NrCrt + 1
          '**********************************************************************************************************
          sf.Dispose()
          sf = New StringFormat(StringFormatFlags.NoClip)
          sf.Alignment = StringAlignment.Center
          rectF1 = New RectangleF(LeftMargin + 420, TopMargin + 205 + (cLine - 1) * nNrLiniiText, 40, nNrLiniiText)
          e.Graphics.DrawString(aBucat(NrCrt), font2, brush, rectF1, sf)
          NrCrt = NrCrt + 1
          rectF1 = New RectangleF(LeftMargin + 460, TopMargin + 205 + (cLine - 1) * nNrLiniiText, 50, nNrLiniiText)
          e.Graphics.DrawString(aBucat(NrCrt), font2, brush, rectF1, sf)
          NrCrt = NrCrt + 1
          rectF1 = New RectangleF(LeftMargin + 510, TopMargin + 205 + (cLine - 1) * nNrLiniiText, 80, nNrLiniiText)
          If CDbl(ListView1.SelectedItems(0).SubItems(16).Text) <> 1 Then
            If bTipDoarLEI Then
              e.Graphics.DrawString((CDbl(aBucat(NrCrt)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale), font2, brush, rectF1, sf)
            Else
              If bTipEchivLEI Then
                e.Graphics.DrawString(CDbl(aBucat(NrCrt)).ToString(sZecimale) & " " & ListView1.SelectedItems(0).SubItems(15).Text & _
                vbNewLine & "[" & (CDbl(aBucat(NrCrt)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale) & " LEI]", font2, brush, rectF1, sf)
              Else
                e.Graphics.DrawString(CDbl(aBucat(NrCrt)).ToString(sZecimale), font2, brush, rectF1, sf)
              End If
            End If
          Else
            e.Graphics.DrawString(CDbl(aBucat(NrCrt)).ToString(sZecimale), font2, brush, rectF1, sf)
          End If
          NrCrt = NrCrt + 1
          rectF1 = New RectangleF(LeftMargin + 590, TopMargin + 205 + (cLine - 1) * nNrLiniiText, 80, nNrLiniiText)
          If CDbl(ListView1.SelectedItems(0).SubItems(16).Text) <> 1 Then
            If bTipDoarLEI Then
              e.Graphics.DrawString((CDbl((CDbl(aBucat(NrCrt - 1)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale)) * CDbl(aBucat(NrCrt - 2))).ToString(sZecimale), font2, brush, rectF1, sf)
            Else
              If bTipEchivLEI Then
                e.Graphics.DrawString(CDbl(aBucat(NrCrt)).ToString(sZecimale) & " " & ListView1.SelectedItems(0).SubItems(15).Text & _
                vbNewLine & "[" & (CDbl(aBucat(NrCrt)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale) & " LEI]", font2, brush, rectF1, sf)
              Else
                e.Graphics.DrawString(CDbl(aBucat(NrCrt)).ToString(sZecimale), font2, brush, rectF1, sf)
              End If
            End If
          Else
            e.Graphics.DrawString(CDbl(aBucat(NrCrt)).ToString(sZecimale), font2, brush, rectF1, sf)
          End If
          '******************************
          If CDbl(ListView1.SelectedItems(0).SubItems(16).Text) <> 1 Then
            DblValoare = DblValoare + CDbl((CDbl(aBucat(NrCrt)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale))
          End If
          DblPretTot = DblPretTot + CDbl(aBucat(NrCrt))
          NrCrt = NrCrt + 2
          rectF1 = New RectangleF(LeftMargin + 670, TopMargin + 205 + (cLine - 1) * nNrLiniiText, 80, nNrLiniiText)
          If CDbl(ListView1.SelectedItems(0).SubItems(16).Text) <> 1 Then
            If bTipDoarLEI Then
              Select Case aBucat(NrCrt - 1)
                Case "20%"
                  e.Graphics.DrawString((CDbl(aBucat(NrCrt - 2)) * _
                  CDbl(ListView1.SelectedItems(0).SubItems(16).Text) * 0.2).ToString(sZecimale), font2, brush, rectF1, sf)
                  DblValoareTVA = DblValoareTVA + (CDbl(aBucat(NrCrt - 2)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text) * 0.2)
                Case "24%"
                  e.Graphics.DrawString((CDbl(aBucat(NrCrt - 2)) * _
                  CDbl(ListView1.SelectedItems(0).SubItems(16).Text) * 0.24).ToString(sZecimale), font2, brush, rectF1, sf)
                  DblValoareTVA = DblValoareTVA + (CDbl(aBucat(NrCrt - 2)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text) * 0.24)
                Case "19%"
                  e.Graphics.DrawString((CDbl(aBucat(NrCrt - 2)) * _
                  CDbl(ListView1.SelectedItems(0).SubItems(16).Text) * 0.19).ToString(sZecimale), font2, brush, rectF1, sf)
                  DblValoareTVA = DblValoareTVA + (CDbl(aBucat(NrCrt - 2)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text) * 0.19)
                Case "9%"
                  e.Graphics.DrawString((CDbl(aBucat(NrCrt - 2)) * _
                  CDbl(ListView1.SelectedItems(0).SubItems(16).Text) * 0.09).ToString(sZecimale), font2, brush, rectF1, sf)
                  DblValoareTVA = DblValoareTVA + (CDbl(aBucat(NrCrt - 2)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text) * 0.09)
                Case "5%"
                  e.Graphics.DrawString((CDbl(aBucat(NrCrt - 2)) * _
                  CDbl(ListView1.SelectedItems(0).SubItems(16).Text) * 0.05).ToString(sZecimale), font2, brush, rectF1, sf)
                  DblValoareTVA = DblValoareTVA + (CDbl(aBucat(NrCrt - 2)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text) * 0.05)
                Case Else
                  e.Graphics.DrawString((CDbl(aBucat(NrCrt)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale), font2, brush, rectF1, sf)
                  DblValoareTVA = DblValoareTVA + (CDbl(aBucat(NrCrt)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text))
              End Select
            Else
              If bTipEchivLEI Then
                Select Case aBucat(NrCrt - 1)
                  Case "20%"
                    e.Graphics.DrawString(CDbl(aBucat(NrCrt)).ToString(sZecimale) & " " & ListView1.SelectedItems(0).SubItems(15).Text & _
                    vbNewLine & "[" & (CDbl(aBucat(NrCrt - 2)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text) * 0.2).ToString(sZecimale) & " LEI]", _
                    font2, brush, rectF1, sf)
                    DblValoareTVA = DblValoareTVA + (CDbl(aBucat(NrCrt - 2)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text) * 0.2)
                  Case "24%"
                    e.Graphics.DrawString(CDbl(aBucat(NrCrt)).ToString(sZecimale) & " " & ListView1.SelectedItems(0).SubItems(15).Text & _
                    vbNewLine & "[" & (CDbl(aBucat(NrCrt - 2)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text) * 0.24).ToString(sZecimale) & " LEI]", _
                    font2, brush, rectF1, sf)
                    DblValoareTVA = DblValoareTVA + (CDbl(aBucat(NrCrt - 2)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text) * 0.24)
                  Case "19%"
                    e.Graphics.DrawString(CDbl(aBucat(NrCrt)).ToString(sZecimale) & " " & ListView1.SelectedItems(0).SubItems(15).Text & _
                    vbNewLine & "[" & (CDbl(aBucat(NrCrt - 2)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text) * 0.19).ToString(sZecimale) & " LEI]", _
                    font2, brush, rectF1, sf)
                    DblValoareTVA = DblValoareTVA + (CDbl(aBucat(NrCrt - 2)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text) * 0.19)
                  Case "9%"
                    e.Graphics.DrawString(CDbl(aBucat(NrCrt)).ToString(sZecimale) & " " & ListView1.SelectedItems(0).SubItems(15).Text & _
                    vbNewLine & "[" & (CDbl(aBucat(NrCrt - 2)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text) * 0.09).ToString(sZecimale) & " LEI]", _
                    font2, brush, rectF1, sf)
                    DblValoareTVA = DblValoareTVA + (CDbl(aBucat(NrCrt - 2)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text) * 0.09)
                  Case "5%"
                    e.Graphics.DrawString(CDbl(aBucat(NrCrt)).ToString(sZecimale) & " " & ListView1.SelectedItems(0).SubItems(15).Text & _
                    vbNewLine & "[" & (CDbl(aBucat(NrCrt - 2)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text) * 0.05).ToString(sZecimale) & " LEI]", _
                    font2, brush, rectF1, sf)
                    DblValoareTVA = DblValoareTVA + (CDbl(aBucat(NrCrt - 2)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text) * 0.05)
                  Case Else
                    e.Graphics.DrawString(CDbl(aBucat(NrCrt)).ToString(sZecimale) & " " & ListView1.SelectedItems(0).SubItems(15).Text & _
                    vbNewLine & "[" & (CDbl(aBucat(NrCrt)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale) & " LEI]", _
                    font2, brush, rectF1, sf)
                    DblValoareTVA = DblValoareTVA + (CDbl(aBucat(NrCrt)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text))
                End Select
              Else
                e.Graphics.DrawString(CDbl(aBucat(NrCrt)).ToString(sZecimale), font2, brush, rectF1, sf)
              End If
            End If
          Else
            e.Graphics.DrawString(CDbl(aBucat(NrCrt)).ToString(sZecimale), font2, brush, rectF1, sf)
          End If
          DblValoareLEI = DblValoareLEI + CDbl(aBucat(NrCrt))
          NrCrt = NrCrt + 1
          '**********************************************************************************************************
          If ASet.GetSetting("bLinieDesp") <> "" Then
            If CBool(ASet.GetSetting("bLinieDesp")) Then
              e.Graphics.DrawLine(pen, LeftMargin, TopMargin + 205 + (cLine - 1) * nNrLiniiText, LeftMargin + 750, _
                                        TopMargin + 205 + (cLine - 1) * nNrLiniiText)
            End If
          End If
        Next
        DblPretTotLEI = DblPretTot + DblValoareLEI
        DblValoareTVALEI = DblValoare + DblValoareTVA
        sf.Alignment = StringAlignment.Near
        If sHolder <> "" Then
          rectF1 = New RectangleF(LeftMargin, TopMargin + Top - 25, 750, 25)
          e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
          e.Graphics.DrawString(sHolder, font2, brush, rectF1, sf)
        End If
        ' In this layout the signature box is 140 wide and the shipping data 370 wide, compared
        ' with 100 and 240 in the narrow layout.
        rectF1 = New RectangleF(LeftMargin, TopMargin + Top, 140, 100)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("Semnătura şi ştampila furnizorului", font2, brush, rectF1, sf)
        If ListView1.SelectedItems(0).SubItems(20).Text <> "||||" Then
          rectF1 = New RectangleF(LeftMargin, TopMargin + Top + 60, 100, 40)
          aBucat = Split(ListView1.SelectedItems(0).SubItems(20).Text, "|")
          e.Graphics.DrawString("Întocmit de:" & vbNewLine & aBucat(0) & _
          vbNewLine & aBucat(1) & " seria " & aBucat(2) & " nr. " & aBucat(3) & " CNP: " & aBucat(4), _
          font3, brush, rectF1, sf)
        End If
        rectF1 = New RectangleF(LeftMargin + 140, TopMargin + Top, 370, 100)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        aBucat = Split(ListView1.SelectedItems(0).SubItems(11).Text, "|")
        e.Graphics.DrawString("Date privind expediţia" & vbNewLine & "Numele delegatului " & aBucat(0) & vbNewLine & _
        "B.I./C.I. seria " & aBucat(1) & " nr. " & aBucat(2) & vbNewLine & _
        "eliberat(ă) de " & aBucat(3) & vbNewLine & "Mijlocul de transport " & aBucat(4) & _
        " nr. " & aBucat(5) & vbNewLine & "Expedierea s-a făcut în prezenţa noastră la" & vbNewLine & "data de " & aBucat(6) & " ora " & _
        aBucat(7), font2, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 510, TopMargin + Top, 80, 50)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("Total", font2, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 510, TopMargin + Top + 50, 80, 50)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("Semnătura de primire", font2, brush, rectF1, sf)
        sf.Alignment = StringAlignment.Center
        rectF1 = New RectangleF(LeftMargin + 590, TopMargin + Top, 80, 50)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        If CDbl(ListView1.SelectedItems(0).SubItems(16).Text) <> 1 Then
          If bTipDoarLEI Then
            e.Graphics.DrawString(DblValoare.ToString("#,##0.00"), font2, brush, rectF1, sf)
          Else
            If bTipEchivLEI Then
              e.Graphics.DrawString(DblPretTot.ToString("#,##0.00") & " " & ListView1.SelectedItems(0).SubItems(15).Text & vbNewLine & _
              "[" & DblValoare.ToString("#,##0.00") & " LEI]", font2, brush, rectF1, sf)
            Else
              e.Graphics.DrawString(DblPretTot.ToString("#,##0.00"), font2, brush, rectF1, sf)
            End If
          End If
        Else
          e.Graphics.DrawString(DblPretTot.ToString("#,##0.00"), font2, brush, rectF1, sf)
        End If

        rectF1 = New RectangleF(LeftMargin + 670, TopMargin + Top, 80, 50)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        If CDbl(ListView1.SelectedItems(0).SubItems(16).Text) <> 1 Then
          If bTipDoarLEI Then
            e.Graphics.DrawString(DblValoareTVA.ToString("#,##0.00"), font2, brush, rectF1, sf)
          Else
            If bTipEchivLEI Then
              e.Graphics.DrawString(DblValoareLEI.ToString("#,##0.00") & " " & ListView1.SelectedItems(0).SubItems(15).Text & vbNewLine & _
              "[" & DblValoareTVA.ToString("#,##0.00") & " LEI]", font2, brush, rectF1, sf)
            Else
              e.Graphics.DrawString(DblValoareLEI.ToString("#,##0.00"), font2, brush, rectF1, sf)
            End If
          End If
        Else
          e.Graphics.DrawString(DblValoareLEI.ToString("#,##0.00"), font2, brush, rectF1, sf)
        End If

        rectF1 = New RectangleF(LeftMargin + 590, TopMargin + Top + 50, 160, 50)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("Total de plată (col. 5 + col. 6)", font2, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 590, TopMargin + Top + 68, 160, 30)
        If CDbl(ListView1.SelectedItems(0).SubItems(16).Text) <> 1 Then
          If bTipDoarLEI Then
            e.Graphics.DrawString(DblValoareTVALEI.ToString("#,##0.00"), font1, brush, rectF1, sf)
          Else
            If bTipEchivLEI Then
              e.Graphics.DrawString(DblPretTotLEI.ToString("#,##0.00") & " " & ListView1.SelectedItems(0).SubItems(15).Text & vbNewLine & _
              "[" & DblValoareTVALEI.ToString("#,##0.00") & " LEI]", font1, brush, rectF1, sf)
            Else
              e.Graphics.DrawString(DblPretTotLEI.ToString("#,##0.00"), font1, brush, rectF1, sf)
            End If
          End If
        Else
          e.Graphics.DrawString(DblPretTotLEI.ToString("#,##0.00"), font1, brush, rectF1, sf)
        End If
        sf.Alignment = StringAlignment.Near
      End If
    Else
      ' Layouts for suppliers outside VAT: five data columns, no VAT column and no rate line in
      ' the header. Narrow widths: Nr. crt. 0–30, name 30–330, U.M. 330–370, quantity 370–420,
      ' unit price 420–500, value 500–580.
      If ListView1.SelectedItems(0).SubItems(17).Text <> "" Then
        'Table borders
        ' Rectangle
        Top = 345
        rectF1 = New RectangleF(LeftMargin, TopMargin + 170, 30, 25)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("Nr. crt.", font2, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 30, TopMargin + 170, 300, 25)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("Denumirea produselor" & vbNewLine & "sau a serviciilor", font2, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 330, TopMargin + 170, 40, 25)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("U.M.", font2, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 370, TopMargin + 170, 50, 25)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("Cantitatea", font2, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 420, TopMargin + 170, 80, 25)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        ' The unit-price heading leaves out the "(fără T.V.A.)" note used in the VAT tables.
        e.Graphics.DrawString("Preţ unitar", font2, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 500, TopMargin + 170, 80, 25)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("Valoarea", font2, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin, TopMargin + 195, 30, 10)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("0", font3, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 30, TopMargin + 195, 300, 10)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("1", font3, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 330, TopMargin + 195, 40, 10)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("2", font3, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 370, TopMargin + 195, 50, 10)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("3", font3, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 420, TopMargin + 195, 80, 10)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("4", font3, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 500, TopMargin + 195, 80, 10)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("5 (3x4)", font3, brush, rectF1, sf)
        If sHolder <> "" Then
          Height = 115
        Else
          Height = 140
        End If
        rectF1 = New RectangleF(LeftMargin, TopMargin + 205, 30, Height)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        rectF1 = New RectangleF(LeftMargin + 30, TopMargin + 205, 300, Height)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        rectF1 = New RectangleF(LeftMargin + 330, TopMargin + 205, 40, Height)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        rectF1 = New RectangleF(LeftMargin + 370, TopMargin + 205, 50, Height)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        rectF1 = New RectangleF(LeftMargin + 420, TopMargin + 205, 80, Height)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        rectF1 = New RectangleF(LeftMargin + 500, TopMargin + 205, 80, Height)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        aBucat = Split(ListView1.SelectedItems(0).SubItems(12).Text, "|")
        NrR = 0
        NrCrt = 0
        For r = 1 To Len(ListView1.SelectedItems(0).SubItems(12).Text)
          If Mid(ListView1.SelectedItems(0).SubItems(12).Text, r, 1) = "|" Then
            NrR = NrR + 1
          End If
        Next
        NrR = NrR / 7
        For cLine = 1 To NrR
          sf.Dispose()
          sf = New StringFormat(StringFormatFlags.NoClip)
          sf.Alignment = StringAlignment.Center
          rectF1 = New RectangleF(LeftMargin, TopMargin + 205 + (cLine - 1) * nNrLiniiText, 30, nNrLiniiText)
          e.Graphics.DrawString(cLine, font2, brush, rectF1, sf)
          sf.Dispose()
          sf = New StringFormat(StringFormatFlags.NoClip)
          sf.Alignment = StringAlignment.Near
          rectF1 = New RectangleF(LeftMargin + 30, TopMargin + 205 + (cLine - 1) * nNrLiniiText, 300, nNrLiniiText)
          e.Graphics.DrawString(aBucat(NrCrt), font2, brush, rectF1, sf)
          NrCrt = NrCrt + 1
          '**********************************************************************************************************
          sf.Dispose()
          sf = New StringFormat(StringFormatFlags.NoClip)
          sf.Alignment = StringAlignment.Center
          rectF1 = New RectangleF(LeftMargin + 330, TopMargin + 205 + (cLine - 1) * nNrLiniiText, 40, nNrLiniiText)
          e.Graphics.DrawString(aBucat(NrCrt), font2, brush, rectF1, sf)
          NrCrt = NrCrt + 1
          rectF1 = New RectangleF(LeftMargin + 370, TopMargin + 205 + (cLine - 1) * nNrLiniiText, 50, nNrLiniiText)
          e.Graphics.DrawString(aBucat(NrCrt), font2, brush, rectF1, sf)
          NrCrt = NrCrt + 1
          rectF1 = New RectangleF(LeftMargin + 420, TopMargin + 205 + (cLine - 1) * nNrLiniiText, 80, nNrLiniiText)
          If CDbl(ListView1.SelectedItems(0).SubItems(16).Text) <> 1 Then
            If bTipDoarLEI Then
              e.Graphics.DrawString((CDbl(aBucat(NrCrt)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale), font2, brush, rectF1, sf)
            Else
              If bTipEchivLEI Then
                e.Graphics.DrawString(CDbl(aBucat(NrCrt)).ToString(sZecimale) & " " & ListView1.SelectedItems(0).SubItems(15).Text & _
                vbNewLine & "[" & (CDbl(aBucat(NrCrt)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale) & " LEI]", font2, brush, rectF1, sf)
              Else
                e.Graphics.DrawString(CDbl(aBucat(NrCrt)).ToString(sZecimale), font2, brush, rectF1, sf)
              End If
            End If
          Else
            e.Graphics.DrawString(CDbl(aBucat(NrCrt)).ToString(sZecimale), font2, brush, rectF1, sf)
          End If
          NrCrt = NrCrt + 1
          rectF1 = New RectangleF(LeftMargin + 500, TopMargin + 205 + (cLine - 1) * nNrLiniiText, 80, nNrLiniiText)
          ' Here bTipDoarLEI prints the stored value times the rate directly, instead of the
          ' rounded unit price times quantity used in the VAT tables.
          If CDbl(ListView1.SelectedItems(0).SubItems(16).Text) <> 1 Then
            If bTipDoarLEI Then
              e.Graphics.DrawString((CDbl(aBucat(NrCrt)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale), font2, brush, rectF1, sf)
            Else
              If bTipEchivLEI Then
                e.Graphics.DrawString(CDbl(aBucat(NrCrt)).ToString(sZecimale) & " " & ListView1.SelectedItems(0).SubItems(15).Text & _
                vbNewLine & "[" & (CDbl(aBucat(NrCrt)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale) & " LEI]", font2, brush, rectF1, sf)
              Else
                e.Graphics.DrawString(CDbl(aBucat(NrCrt)).ToString(sZecimale), font2, brush, rectF1, sf)
              End If
            End If
          Else
            e.Graphics.DrawString(CDbl(aBucat(NrCrt)).ToString(sZecimale), font2, brush, rectF1, sf)
          End If
          '******************************
          If CDbl(ListView1.SelectedItems(0).SubItems(16).Text) <> 1 Then
            ' Converted values go straight into DblValoareTVALEI, the figure printed as the LEI
            ' total. DblValoare and DblValoareTVA stay 0 in these layouts.
            DblValoareTVALEI = DblValoareTVALEI + CDbl((CDbl(aBucat(NrCrt)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale))
          End If
          DblPretTot = DblPretTot + CDbl(aBucat(NrCrt))
          NrCrt = NrCrt + 1
          '******************************
          DblValoareLEI = DblValoareLEI + 0
          ' Only five fields are read in each row, so this +2 skips the remaining two. Each item
          ' still uses seven fields, leaving NrCrt = 7 * cLine after every row.
          NrCrt = NrCrt + 2
          '*******************************************************************************************************
          If ASet.GetSetting("bLinieDesp") <> "" Then
            If CBool(ASet.GetSetting("bLinieDesp")) Then
              e.Graphics.DrawLine(pen, LeftMargin, TopMargin + 205 + (cLine - 1) * nNrLiniiText, LeftMargin + 580, _
                                        TopMargin + 205 + (cLine - 1) * nNrLiniiText)
            End If
          End If
        Next
        ' With no VAT, DblValoareLEI stays 0, so DblPretTotLEI equals DblPretTot, the sum of the
        ' stored values.
        DblPretTotLEI = DblPretTot + DblValoareLEI
        sf.Alignment = StringAlignment.Near
        If sHolder <> "" Then
          rectF1 = New RectangleF(LeftMargin, TopMargin + Top - 25, 580, 25)
          e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
          e.Graphics.DrawString(sHolder, font2, brush, rectF1, sf)
        End If
        rectF1 = New RectangleF(LeftMargin, TopMargin + Top, 100, 100)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("Semnătura şi ştampila furnizorului", font2, brush, rectF1, sf)
        If ListView1.SelectedItems(0).SubItems(20).Text <> "||||" Then
          rectF1 = New RectangleF(LeftMargin, TopMargin + Top + 60, 100, 40)
          aBucat = Split(ListView1.SelectedItems(0).SubItems(20).Text, "|")
          e.Graphics.DrawString("Întocmit de:" & vbNewLine & aBucat(0) & _
          vbNewLine & aBucat(1) & " seria " & aBucat(2) & " nr. " & aBucat(3) & " CNP: " & aBucat(4), _
          font3, brush, rectF1, sf)
        End If
        rectF1 = New RectangleF(LeftMargin + 100, TopMargin + Top, 240, 100)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        aBucat = Split(ListView1.SelectedItems(0).SubItems(11).Text, "|")
        e.Graphics.DrawString("Date privind expediţia" & vbNewLine & "Numele delegatului " & aBucat(0) & vbNewLine & _
        "B.I./C.I. seria " & aBucat(1) & " nr. " & aBucat(2) & vbNewLine & _
        "eliberat(ă) de " & aBucat(3) & vbNewLine & "Mijlocul de transport " & aBucat(4) & _
        " nr. " & aBucat(5) & vbNewLine & "Expedierea s-a făcut în prezenţa noastră la" & vbNewLine & "data de " & aBucat(6) & " ora " & _
        aBucat(7), font2, brush, rectF1, sf)
        ' There is no Total row here: the receipt-signature box takes 340–500, and the amount
        ' payable sits alone in the value column.
        rectF1 = New RectangleF(LeftMargin + 340, TopMargin + Top, 160, 100)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("Semnătura de primire", font2, brush, rectF1, sf)
        sf.Alignment = StringAlignment.Center
        rectF1 = New RectangleF(LeftMargin + 500, TopMargin + Top, 80, 100)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("Total de plată", font2, brush, rectF1, sf)
        ' The amount is drawn 20 units below the "Total de plată" caption, in the bold 8 pt font.
        rectF1 = New RectangleF(LeftMargin + 500, TopMargin + Top + 20, 80, 100)
        If CDbl(ListView1.SelectedItems(0).SubItems(16).Text) <> 1 Then
          If bTipDoarLEI Then
            e.Graphics.DrawString(DblValoareTVALEI.ToString("#,##0.00"), font1, brush, rectF1, sf)
          Else
            If bTipEchivLEI Then
              e.Graphics.DrawString(DblPretTotLEI.ToString("#,##0.00") & " " & ListView1.SelectedItems(0).SubItems(15).Text & vbNewLine & _
              "[" & DblValoareTVALEI.ToString("#,##0.00") & " LEI]", font1, brush, rectF1, sf)
            Else
              e.Graphics.DrawString(DblPretTotLEI.ToString("#,##0.00"), font1, brush, rectF1, sf)
            End If
          End If
        Else
          e.Graphics.DrawString(DblPretTotLEI.ToString("#,##0.00"), font1, brush, rectF1, sf)
        End If

        sf.Alignment = StringAlignment.Near
      Else
        'Table borders
        ' Rectangle
        Top = 345
        ' The wide non-VAT table uses its own widths: Nr. crt. 0–40, name 40–402, U.M. 402–442,
        ' quantity 442–526, unit price 526–638, value 638–750.
        rectF1 = New RectangleF(LeftMargin, TopMargin + 170, 40, 25)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("Nr. crt.", font2, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 40, TopMargin + 170, 362, 25)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("Denumirea produselor" & vbNewLine & "sau a serviciilor", font2, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 402, TopMargin + 170, 40, 25)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("U.M.", font2, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 442, TopMargin + 170, 84, 25)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("Cantitatea", font2, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 526, TopMargin + 170, 112, 25)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("Preţ unitar", font2, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 638, TopMargin + 170, 112, 25)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("Valoarea", font2, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin, TopMargin + 195, 40, 10)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("0", font3, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 40, TopMargin + 195, 362, 10)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("1", font3, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 402, TopMargin + 195, 40, 10)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("2", font3, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 442, TopMargin + 195, 84, 10)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("3", font3, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 526, TopMargin + 195, 112, 10)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("4", font3, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 638, TopMargin + 195, 112, 10)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("5 (3x4)", font3, brush, rectF1, sf)
        If sHolder <> "" Then
          Height = 115
        Else
          Height = 140
        End If
        rectF1 = New RectangleF(LeftMargin, TopMargin + 205, 40, Height)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        rectF1 = New RectangleF(LeftMargin + 40, TopMargin + 205, 362, Height)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        rectF1 = New RectangleF(LeftMargin + 402, TopMargin + 205, 40, Height)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        rectF1 = New RectangleF(LeftMargin + 442, TopMargin + 205, 84, Height)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        rectF1 = New RectangleF(LeftMargin + 526, TopMargin + 205, 112, Height)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        rectF1 = New RectangleF(LeftMargin + 638, TopMargin + 205, 112, Height)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        aBucat = Split(ListView1.SelectedItems(0).SubItems(12).Text, "|")
        NrR = 0
        NrCrt = 0
        For r = 1 To Len(ListView1.SelectedItems(0).SubItems(12).Text)
          If Mid(ListView1.SelectedItems(0).SubItems(12).Text, r, 1) = "|" Then
            NrR = NrR + 1
          End If
        Next
        NrR = NrR / 7
        For cLine = 1 To NrR
          sf.Dispose()
          sf = New StringFormat(StringFormatFlags.NoClip)
          sf.Alignment = StringAlignment.Center
          rectF1 = New RectangleF(LeftMargin, TopMargin + 205 + (cLine - 1) * nNrLiniiText, 40, nNrLiniiText)
          e.Graphics.DrawString(cLine, font2, brush, rectF1, sf)
          sf.Dispose()
          sf = New StringFormat(StringFormatFlags.NoClip)
          sf.Alignment = StringAlignment.Near
          rectF1 = New RectangleF(LeftMargin + 40, TopMargin + 205 + (cLine - 1) * nNrLiniiText, 362, nNrLiniiText)
          e.Graphics.DrawString(aBucat(NrCrt), font2, brush, rectF1, sf)
          NrCrt = NrCrt + 1
          sf.Dispose()
          sf = New StringFormat(StringFormatFlags.NoClip)
          sf.Alignment = StringAlignment.Center
          rectF1 = New RectangleF(LeftMargin + 402, TopMargin + 205 + (cLine - 1) * nNrLiniiText, 40, nNrLiniiText)
          e.Graphics.DrawString(aBucat(NrCrt), font2, brush, rectF1, sf)
          NrCrt = NrCrt + 1
          '**********************************************************************************************************
          rectF1 = New RectangleF(LeftMargin + 442, TopMargin + 205 + (cLine - 1) * nNrLiniiText, 84, nNrLiniiText)
          e.Graphics.DrawString(aBucat(NrCrt), font2, brush, rectF1, sf)
          NrCrt = NrCrt + 1
          rectF1 = New RectangleF(LeftMargin + 526, TopMargin + 205 + (cLine - 1) * nNrLiniiText, 112, nNrLiniiText)
          If CDbl(ListView1.SelectedItems(0).SubItems(16).Text) <> 1 Then
            If bTipDoarLEI Then
              e.Graphics.DrawString((CDbl(aBucat(NrCrt)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale), font2, brush, rectF1, sf)
            Else
              If bTipEchivLEI Then
                e.Graphics.DrawString(CDbl(aBucat(NrCrt)).ToString(sZecimale) & " " & ListView1.SelectedItems(0).SubItems(15).Text & _
                vbNewLine & "[" & (CDbl(aBucat(NrCrt)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale) & " LEI]", font2, brush, rectF1, sf)
              Else
                e.Graphics.DrawString(CDbl(aBucat(NrCrt)).ToString(sZecimale), font2, brush, rectF1, sf)
              End If
            End If
          Else
            e.Graphics.DrawString(CDbl(aBucat(NrCrt)).ToString(sZecimale), font2, brush, rectF1, sf)
          End If
          NrCrt = NrCrt + 1
          rectF1 = New RectangleF(LeftMargin + 638, TopMargin + 205 + (cLine - 1) * nNrLiniiText, 112, nNrLiniiText)
          If CDbl(ListView1.SelectedItems(0).SubItems(16).Text) <> 1 Then
            If bTipDoarLEI Then
              e.Graphics.DrawString((CDbl(aBucat(NrCrt)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale), font2, brush, rectF1, sf)
            Else
              If bTipEchivLEI Then
                e.Graphics.DrawString(CDbl(aBucat(NrCrt)).ToString(sZecimale) & " " & ListView1.SelectedItems(0).SubItems(15).Text & _
                vbNewLine & "[" & (CDbl(aBucat(NrCrt)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale) & " LEI]", font2, brush, rectF1, sf)
              Else
                e.Graphics.DrawString(CDbl(aBucat(NrCrt)).ToString(sZecimale), font2, brush, rectF1, sf)
              End If
            End If
          Else
            e.Graphics.DrawString(CDbl(aBucat(NrCrt)).ToString(sZecimale), font2, brush, rectF1, sf)
          End If
          '******************************
          If CDbl(ListView1.SelectedItems(0).SubItems(16).Text) <> 1 Then
            DblValoareTVALEI = DblValoareTVALEI + CDbl((CDbl(aBucat(NrCrt)) * CDbl(ListView1.SelectedItems(0).SubItems(16).Text)).ToString(sZecimale))
          End If
          DblPretTot = DblPretTot + CDbl(aBucat(NrCrt))
          NrCrt = NrCrt + 1
          '******************************
          DblValoareLEI = DblValoareLEI + 0
          NrCrt = NrCrt + 2
          '*******************************************************************************************************
          If ASet.GetSetting("bLinieDesp") <> "" Then
            If CBool(ASet.GetSetting("bLinieDesp")) Then
              e.Graphics.DrawLine(pen, LeftMargin, TopMargin + 205 + (cLine - 1) * nNrLiniiText, LeftMargin + 750, _
                                        TopMargin + 205 + (cLine - 1) * nNrLiniiText)
            End If
          End If
        Next
        DblPretTotLEI = DblPretTot + DblValoareLEI
        sf.Alignment = StringAlignment.Near
        If sHolder <> "" Then
          rectF1 = New RectangleF(LeftMargin, TopMargin + Top - 25, 750, 25)
          e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
          e.Graphics.DrawString(sHolder, font2, brush, rectF1, sf)
        End If
        ' Footer widths for this layout: signature 0–140, shipping 140–414, receipt signature
        ' 414–638, total 638–750.
        rectF1 = New RectangleF(LeftMargin, TopMargin + Top, 140, 100)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("Semnătura şi ştampila furnizorului", font2, brush, rectF1, sf)
        If ListView1.SelectedItems(0).SubItems(20).Text <> "||||" Then
          rectF1 = New RectangleF(LeftMargin, TopMargin + Top + 60, 100, 40)
          aBucat = Split(ListView1.SelectedItems(0).SubItems(20).Text, "|")
          e.Graphics.DrawString("Întocmit de:" & vbNewLine & aBucat(0) & _
          vbNewLine & aBucat(1) & " seria " & aBucat(2) & " nr. " & aBucat(3) & " CNP: " & aBucat(4), _
          font3, brush, rectF1, sf)
        End If
        rectF1 = New RectangleF(LeftMargin + 140, TopMargin + Top, 274, 100)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        aBucat = Split(ListView1.SelectedItems(0).SubItems(11).Text, "|")
        e.Graphics.DrawString("Date privind expediţia" & vbNewLine & "Numele delegatului " & aBucat(0) & vbNewLine & _
        "B.I./C.I. seria " & aBucat(1) & " nr. " & aBucat(2) & vbNewLine & _
        "eliberat(ă) de " & aBucat(3) & vbNewLine & "Mijlocul de transport " & aBucat(4) & _
        " nr. " & aBucat(5) & vbNewLine & "Expedierea s-a făcut în prezenţa noastră la" & vbNewLine & "data de " & aBucat(6) & " ora " & _
        aBucat(7), font2, brush, rectF1, sf)
        rectF1 = New RectangleF(LeftMargin + 414, TopMargin + Top, 224, 100)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("Semnătura de primire", font2, brush, rectF1, sf)
        sf.Alignment = StringAlignment.Center
        rectF1 = New RectangleF(LeftMargin + 638, TopMargin + Top, 112, 100)
        e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
        e.Graphics.DrawString("Total de plată", font2, brush, rectF1, sf)
        ' The amount box is 112 x 48 and starts 20 units below the caption.
        rectF1 = New RectangleF(LeftMargin + 638, TopMargin + Top + 20, 112, 48)
        If CDbl(ListView1.SelectedItems(0).SubItems(16).Text) <> 1 Then
          If bTipDoarLEI Then
            e.Graphics.DrawString(DblValoareTVALEI.ToString("#,##0.00"), font1, brush, rectF1, sf)
          Else
            If bTipEchivLEI Then
              e.Graphics.DrawString(DblPretTotLEI.ToString("#,##0.00") & " " & ListView1.SelectedItems(0).SubItems(15).Text & vbNewLine & _
              "[" & DblValoareTVALEI.ToString("#,##0.00") & " LEI]", font1, brush, rectF1, sf)
            Else
              e.Graphics.DrawString(DblPretTotLEI.ToString("#,##0.00"), font1, brush, rectF1, sf)
            End If
          End If
        Else
          e.Graphics.DrawString(DblPretTotLEI.ToString("#,##0.00"), font1, brush, rectF1, sf)
        End If
        sf.Alignment = StringAlignment.Near
      End If
    End If
    ' Fixed footer line, right-aligned to x 750 just below the footer at y = TopMargin + Top + 100
    ' = 480. It is printed in every layout.
    sf.Alignment = StringAlignment.Far
    rectF1 = New RectangleF(LeftMargin + 580, TopMargin + Top + 100, 170, 10)
    e.Graphics.DrawString("Tipărit cu invoiceXP", font3, brush, rectF1, sf)
    ' The receipt column is drawn only when SubItems(17) holds a receipt number. It occupies x
    ' 580–750, the strip that the narrow invoice leaves free, and its frame runs from y 35 to 480,
    ' level with the bottom of the invoice footer. Top is set to 0 so that the offsets below are
    ' measured from TopMargin.
    If ListView1.SelectedItems(0).SubItems(17).Text <> "" Then
      sf.Alignment = StringAlignment.Near
      'CHITANTA
      Top = 0
      rectF1 = New RectangleF(LeftMargin + 580, TopMargin, 170, 445)
      e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
      ' Unlike the invoice header, empty settings are skipped here. When Denumire is empty, the
      ' supplier text holds only the lines below.
      sLeftAdress = ""
      If ASet.GetSetting("Denumire") <> "" Then
        If bDemoVersion Then
          sLeftAdress = "Furnizor: " & ASet.GetSetting("Denumire") & " DEMO"
        Else
          sLeftAdress = "Furnizor: " & sDenumireFirma
        End If
      End If
      ' Each optional line starts with vbNewLine, so when Denumire is empty the text begins with a
      ' blank line.
      If ASet.GetSetting("NrRegCom") <> "" Then
        sLeftAdress = sLeftAdress & vbNewLine & "Nr. Reg. Com.: " & ASet.GetSetting("NrRegCom")
      End If
      If ASet.GetSetting("CIF") <> "" Then
        sLeftAdress = sLeftAdress & vbNewLine & "C.I.F.: " & ASet.GetSetting("CIF")
      End If
      If ASet.GetSetting("Sediul") <> "" Then
        sLeftAdress = sLeftAdress & vbNewLine & "Sediul: " & ASet.GetSetting("Sediul")
      End If
      If ASet.GetSetting("Judetul") <> "" Then
        sLeftAdress = sLeftAdress & vbNewLine & "Judeţul: " & ASet.GetSetting("Judetul")
      End If
      If ASet.GetSetting("CapitalSocial") <> "" Then
        sLeftAdress = sLeftAdress & vbNewLine & "Capital social: " & ASet.GetSetting("CapitalSocial")
      End If
      If ASet.GetSetting("AlteInformatii") <> "" Then
        sLeftAdress = sLeftAdress & vbNewLine & ASet.GetSetting("AlteInformatii")
      End If
      ' Unlike the invoice header, this block lists no bank accounts and no work point.
      rectF1 = New RectangleF(LeftMargin + 585, TopMargin + 5, 160, 135)
      e.Graphics.DrawString(sLeftAdress, font2, brush, rectF1, sf)
      sf.Alignment = StringAlignment.Center
      If bDemoVersion Then
        rectF1 = New RectangleF(LeftMargin + 585, TopMargin + Top + 145, 160, 20)
        e.Graphics.DrawString("CHITANŢĂ DEMO", font, brush, rectF1, sf)
      Else
        rectF1 = New RectangleF(LeftMargin + 585, TopMargin + Top + 145, 160, 20)
        e.Graphics.DrawString("CHITANŢĂ", font, brush, rectF1, sf)
      End If
      sf.Alignment = StringAlignment.Near
      sf.Alignment = StringAlignment.Near
      ' Boxed receipt identity: series from SubItems(18), number from SubItems(17) and date from
      ' SubItems(19).
      rectF1 = New RectangleF(LeftMargin + 585, TopMargin + Top + 170, 160, 35)
      e.Graphics.DrawRectangle(pen, Rectangle.Truncate(rectF1))
      e.Graphics.DrawString("Serie: " & ListView1.SelectedItems(0).SubItems(18).Text & vbNewLine & _
      "Nr.: " & ListView1.SelectedItems(0).SubItems(17).Text & vbNewLine & _
      "Data: " & ListView1.SelectedItems(0).SubItems(19).Text, font2, brush, rectF1, sf)
      ' After the loop below, nrPlaces holds the 1-based position of the last comma in the
      ' formatted amount. It stays 1 when there is no comma, because the formatted amount never
      ' starts with a comma.
      Dim nrPlaces As Integer = 1
      Dim nCnt As Integer
      Dim strLeft, strRight As String
      Dim DblValLei As String
      ' Amount shown on the receipt: the LEI grand total DblValoareTVALEI when bTipDoarLEI applies
      ' at a rate other than 1, and DblPretTotLEI otherwise. It is text in #,##0.00 form, whose
      ' separators come from the current culture.
      If CDbl(ListView1.SelectedItems(0).SubItems(16).Text) <> 1 Then
        If bTipDoarLEI Then
          DblValLei = DblValoareTVALEI.ToString("#,##0.00")
        Else
          DblValLei = DblPretTotLEI.ToString("#,##0.00")
        End If
      Else
        DblValLei = DblPretTotLEI.ToString("#,##0.00")
      End If
      ' For example, "1.234,56" gives nrPlaces 6 and "120,50" gives 4.
      For nCnt = 1 To Len(DblValLei)
        If Mid(DblValLei, nCnt, 1) = "," Then
          nrPlaces = nCnt
        End If
      Next
      Dim sFinal, sBani, sBaniMan As String
      ' Unit names for the amount in words: LEI and bani in LEI-only mode. Otherwise the currency
      ' code is used, with bani for LEI or RON and cenţi for any other code.
      If bTipDoarLEI Then
        sBaniMan = "LEI"
        sBani = "bani"
      Else
        sBaniMan = ListView1.SelectedItems(0).SubItems(15).Text
        If sBaniMan = "LEI" Or sBaniMan = "RON" Then
          sBani = "bani"
        Else
          sBani = "cenţi"
        End If
      End If
      ' With no comma, the whole amount text goes to Num2Words.GetAllLitera. Otherwise the text is
      ' split after the comma: "120,50" gives strLeft "120," (comma included) and strRight "50",
      ' and since Val("50") is not 0 the two parts are passed separately and joined with the unit
      ' names. For "120,00", Val("00") = 0 and the whole text is passed once.
      If nrPlaces = 1 Then
        sFinal = Num2Words.GetAllLitera(DblValLei) & " " & sBaniMan
      Else
        strLeft = (Mid(DblValLei, 1, nrPlaces))
        strRight = (Mid(DblValLei, nrPlaces + 1, Len(DblValLei) - nrPlaces))
        If Val(strRight) = 0 Then
          sFinal = Num2Words.GetAllLitera(DblValLei) & " " & sBaniMan
        Else
          sFinal = Num2Words.GetAllLitera(strLeft) & " " & sBaniMan & " si " & Num2Words.GetAllLitera(strRight) & " " & sBani
        End If
      End If
      ' Payer, tax ID, register number and address come from the same sub-items as the invoice
      ' buyer block (4, 6, 5, 7). The sum is shown both as a figure and as the text built above,
      ' followed by the invoice series, number and date.
      rectF1 = New RectangleF(LeftMargin + 585, TopMargin + Top + 220, 160, 170)
      If bDemoVersion Then
        e.Graphics.DrawString("Am primit de la: " & ListView1.SelectedItems(0).SubItems(4).Text & " DEMO" & vbNewLine & _
        "CIF/CUI/CNP: " & ListView1.SelectedItems(0).SubItems(6).Text & vbNewLine & _
        "Nr. ORC: " & ListView1.SelectedItems(0).SubItems(5).Text & vbNewLine & _
        "Adresa: " & ListView1.SelectedItems(0).SubItems(7).Text & vbNewLine & _
        "Suma de: " & DblValLei & " adică " & sFinal & vbNewLine & _
        "Reprezentând contravaloarea facturii seria " & ListView1.SelectedItems(0).SubItems(1).Text & _
        " numărul " & ListView1.SelectedItems(0).Text & "/" & ListView1.SelectedItems(0).SubItems(2).Text, font2, brush, rectF1, sf)
      Else
        e.Graphics.DrawString("Am primit de la: " & ListView1.SelectedItems(0).SubItems(4).Text & vbNewLine & _
        "CIF/CUI/CNP: " & ListView1.SelectedItems(0).SubItems(6).Text & vbNewLine & _
        "Nr. ORC: " & ListView1.SelectedItems(0).SubItems(5).Text & vbNewLine & _
        "Adresa: " & ListView1.SelectedItems(0).SubItems(7).Text & vbNewLine & _
        "Suma de: " & DblValLei & " adică " & sFinal & vbNewLine & _
        "Reprezentând contravaloarea facturii seria " & ListView1.SelectedItems(0).SubItems(1).Text & _
        " numărul " & ListView1.SelectedItems(0).Text & "/" & ListView1.SelectedItems(0).SubItems(2).Text, font2, brush, rectF1, sf)
      End If
      ' Cashier label in the lower right of the receipt frame, at y 35 + 395.
      rectF1 = New RectangleF(LeftMargin + 685, TopMargin + Top + 395, 60, 20)
      e.Graphics.DrawString("Casier,", font2, brush, rectF1, sf)
    End If
    ' The brush, pen, sf and fonts are created on every PrintPage call and released here. sf is
    ' whichever object the loops or the setup code assigned last.
    brush.Dispose()
    pen.Dispose()
    sf.Dispose()
    font.Dispose()
    font1.Dispose()
    font2.Dispose()
    font3.Dispose()

    '*******************************************************************************************************************
    'Counting the pages
    pageCount = pageCount + 1

    ' With pageTotal at 1, pageCount reaches 1 on the first page, so HasMorePages is False and
    ' both counters go back to 0; the next preview refresh or Print call then starts a fresh pass.
    ' Nothing drawn above depends on pageCount, so every page of a pass would show the same
    ' content.
    If pageCount < pageTotal Then
      e.HasMorePages = True
    Else
      pageCount = 0       'Reseting the variables..
      pageTotal = 0
      e.HasMorePages = False

    End If
    '*******************************************************************************************************************

  End Sub
End Class
