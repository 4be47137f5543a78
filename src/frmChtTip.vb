''' <summary>
''' Shows a print preview of one receipt (chitanţă) built from the row selected in one of two
''' ListViews, and prints it on demand. PrintDocument1_PrintPage does all the drawing. It reads
''' colours, company data and flags from the private AppSettings file, takes payer, amount and
''' currency from fixed sub-item columns of the selected row, and spells the amount out through
''' Num2Words. Toolbar handlers move PrintPreviewControl1.StartPage through DisplayPage, bounded by
''' nNrOfPages, which only the page handler sets. The print button sends the same PrintDocument1 to
''' a printer, so preview and printout share one page routine and its counters.
''' </summary>
Public Class frmChtTip
    ''' <summary>
    ''' pageCount and pageTotal track the current print run inside the page handler; DisplayPage is
    ''' the zero-based page shown in the preview.
    ''' </summary>
    Dim pageCount As Integer = 0, pageTotal As Integer = 0, DisplayPage As Integer = 0
    ''' <summary>
    ''' Page count used by the navigation buttons; it stays 0 until the page handler has run once.
    ''' </summary>
    Dim nNrOfPages As Integer

    Private Sub frmChtTip_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing releases the form itself, so the close button below ends in the same disposal.
        Me.Dispose()
    End Sub

    Private Sub frmChtTip_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        PrintPreviewControl1.Zoom = 1
        ToolStripStatusLabel3.Text = "Zoom: 100%"
        ToolStripStatusLabel1.Text = "Pagina curentă: 1"
        ' DocumentName is a String, so the integer 1 is converted to "1".
        PrintDocument1.DocumentName = 1
    End Sub

    Private Sub frmChtTip_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Each of the three labels gets 205/640 of the form width: 640 gives 205, and 800 gives
        ' 256.25, rounded to 256 when assigned to the Integer Width.
        ToolStripStatusLabel1.Width = Me.Width * 205 / 640
        ToolStripStatusLabel2.Width = Me.Width * 205 / 640
        ToolStripStatusLabel3.Width = Me.Width * 205 / 640
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ' The dialog opens preset to two uncollated copies; whatever the user confirms is copied
        ' onto the document before printing.
        PrintDialog1.PrinterSettings.Copies = 2
        PrintDialog1.PrinterSettings.Collate = False
        PrintDialog1.AllowPrintToFile = False
        PrintDialog1.AllowSelection = False
        PrintDialog1.AllowSomePages = False
        PrintDialog1.Document = PrintDocument1
        If PrintDialog1.ShowDialog() = DialogResult.OK Then
            PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
            ' StandardPrintController prints without the progress dialog a PrintDocument shows by
            ' default.
            PrintDocument1.PrintController = New Printing.StandardPrintController
            PrintDocument1.Print()
        End If
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ' DisplayPage is reset together with StartPage so Previous and Next continue from the
        ' first page.
        PrintPreviewControl1.StartPage = 0
        DisplayPage = 0
        ToolStripStatusLabel1.Text = "Pagina curentă: 1"
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        ' Nothing happens on the first page; the label shows DisplayPage + 1 as a one-based
        ' number.
        If DisplayPage = 0 Then
        Else
            DisplayPage = DisplayPage - 1
            PrintPreviewControl1.StartPage = DisplayPage
            ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
        End If
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        ' Next stops at the last page; with the single page the handler reports, it never
        ' advances.
        If DisplayPage >= nNrOfPages - 1 Then
        Else
            DisplayPage = DisplayPage + 1
            PrintPreviewControl1.StartPage = DisplayPage
            ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
        End If
    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        PrintPreviewControl1.StartPage = nNrOfPages - 1
        DisplayPage = nNrOfPages - 1
        ToolStripStatusLabel1.Text = "Pagina curentă: " & DisplayPage + 1
    End Sub

    Private Sub LătimeaPaginiiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LătimeaPaginiiToolStripMenuItem.Click
        ' Fits the whole page in the control; the fixed-zoom items below set Zoom, which turns
        ' AutoZoom off again.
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
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace)
    End Sub

    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        Me.Close()
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim x As Single = 35
        Dim intDataLineBottom As Single = 35
        Dim nNr As String = ""
        Dim nr As Integer = 1
        Dim x1 As Integer
        Dim far As String = ""
        Dim selectedListView As System.Windows.Forms.ListView

        ' Every field below is read from SelectedItems(0) of this list, so a row must be selected
        ' before previewing or printing.
        If bCautaTip = True Then selectedListView = frmChtCauta.ListView1 Else selectedListView = frmMain.ListView3

        ' Settings are reopened on each page call; throughout, an empty string from GetSetting
        ' means the setting is absent.
        Dim oSettings As New AppSettings(AppSettings.Config.PrivateFile)
        Dim fontHeading As New Font("Arial", 18, FontStyle.Bold, GraphicsUnit.Point)
        Dim fontAjutaruul As New Font("Arial", 11, FontStyle.Bold, GraphicsUnit.Point)
        Dim fontGeneral12 As New Font("Arial", 9, FontStyle.Regular, GraphicsUnit.Point)
        Dim fontGeneral10 As New Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Point)

        If oSettings.GetSetting("nNrLiniiText") = "" Then x1 = 30 Else x1 = Val(oSettings.GetSetting("nNrLiniiText")) * 15
        ' A pageTotal of 0 marks a fresh run; it is fixed at one page and copied to nNrOfPages for
        ' navigation and the status bar.
        If pageTotal = 0 Then
            pageTotal = 1
            nNrOfPages = pageTotal
            ToolStripStatusLabel2.Text = "Număr de pagini: " & pageTotal
        End If

        Dim mybrush As System.Drawing.SolidBrush
        If oSettings.GetSetting("CuloareTextFac") = "" Then
            mybrush = New SolidBrush(Color.Black)
        Else
            ' The stored colour string is converted implicitly to the Integer ARGB value that
            ' Color.FromArgb expects.
            mybrush = New SolidBrush(Color.FromArgb(oSettings.GetSetting("CuloareTextFac")))
        End If

        Dim myPen As Pen
        If oSettings.GetSetting("CuloareLiniiFac") = "" Then
            myPen = New Pen(Color.Black)
        Else
            myPen = New Pen(Color.FromArgb(oSettings.GetSetting("CuloareLiniiFac")))
        End If

        Dim bTipDoarLEI As Boolean
        If oSettings.GetSetting("bTipDoarLEI") = "" Then
            bTipDoarLEI = False
        Else
            ' The stored text is converted implicitly to Boolean.
            bTipDoarLEI = oSettings.GetSetting("bTipDoarLEI")
        End If
        Dim bTipEchivLEI As Boolean
        If oSettings.GetSetting("bTipEchivLEI") = "" Then
            bTipEchivLEI = False
        Else
            bTipEchivLEI = oSettings.GetSetting("bTipEchivLEI")
        End If

        Dim rectF1 As New RectangleF(x, intDataLineBottom, 750, 220)
        Dim printformat As New StringFormat(StringFormatFlags.NoClip)
        Dim str As String = ""

        printformat.Alignment = StringAlignment.Near
        ' This 750 by 256 frame from (35, 35) encloses the whole receipt; rectF1 is reused for
        ' every block after it.
        rectF1 = New RectangleF(x, intDataLineBottom, 750, 256)
        e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rectF1))
        ' If Denumire is empty, str stays empty, so the first field appended below begins with a
        ' line break.
        If oSettings.GetSetting("Denumire") = "" Then
        Else
            If bDemoVersion = True Then
                str = "Furnizor: " & oSettings.GetSetting("Denumire") & " DEMO"
            Else
                str = "Furnizor: " & sDenumireFirma
            End If
        End If
        ' Each optional field is added on its own line, only when its setting is non-empty, in
        ' this fixed order.
        If oSettings.GetSetting("NrRegCom") = "" Then Else str = str & vbCrLf & "Nr. Reg. Com.: " & oSettings.GetSetting("NrRegCom")
        If oSettings.GetSetting("CIF") = "" Then Else str = str & vbCrLf & "C.I.F.: " & oSettings.GetSetting("CIF")
        If oSettings.GetSetting("Sediul") = "" Then Else str = str & vbCrLf & "Sediul: " & oSettings.GetSetting("Sediul")
        If oSettings.GetSetting("Judetul") = "" Then Else str = str & vbCrLf & "Judeţul: " & oSettings.GetSetting("Judetul")
        If oSettings.GetSetting("CapitalSocial") = "" Then Else str = str & vbCrLf & "Capital social: " & oSettings.GetSetting("CapitalSocial")
        If oSettings.GetSetting("AlteInformatii") = "" Then Else str = str & vbCrLf & oSettings.GetSetting("AlteInformatii")
        rectF1 = New RectangleF(x, intDataLineBottom, 270, 170)
        e.Graphics.DrawString(str, fontGeneral12, mybrush, rectF1, printformat)

        printformat.Alignment = StringAlignment.Center
        If bDemoVersion = True Then
            ' Both title boxes are centred on x + 375 (260 + 230 / 2 = 270 + 210 / 2), so the
            ' wider demo title keeps the same centre.
            rectF1 = New RectangleF(x + 260, intDataLineBottom + 20, 230, 40)
            e.Graphics.DrawString("CHITANŢĂ DEMO", fontHeading, mybrush, rectF1, printformat)
        Else
            rectF1 = New RectangleF(x + 270, intDataLineBottom + 20, 210, 40)
            e.Graphics.DrawString("CHITANŢĂ", fontHeading, mybrush, rectF1, printformat)
        End If

        printformat.Alignment = StringAlignment.Near
        ' Framed box beside the supplier block: column 1 holds the series, the item text the
        ' number, column 2 the date.
        rectF1 = New RectangleF(x + 270, intDataLineBottom + 60, 210, 45)
        e.Graphics.DrawRectangle(myPen, Rectangle.Truncate(rectF1))

        e.Graphics.DrawString("Serie: " & selectedListView.SelectedItems(0).SubItems(1).Text & vbCrLf & "Nr.: " & selectedListView.SelectedItems(0).Text & vbCrLf & "Data (ziua, luna, anul): " & selectedListView.SelectedItems(0).SubItems(2).Text, fontGeneral12, mybrush, rectF1, printformat)

        'Tratam sumele fracţionare după necesităţi
        Dim fSuma As Double = CDbl(selectedListView.SelectedItems(0).SubItems(8).Text)
        ' A value of 1 means no comma was found in sSuma.
        Dim nPozVirgula As Integer = 1
        Dim i As Integer
        Dim TextExt1, TextExt2, sSuma As String
        ' SubItems(10) acts as a multiplier: at 1 the amount is used as is. Otherwise it is
        ' applied only when bTipDoarLEI is set, so the printed amount matches the LEI label chosen
        ' below. For example, 100 with a multiplier of 4.9 prints as 490, formatted by sZecimale.
        If CDbl(selectedListView.SelectedItems(0).SubItems(10).Text) = 1 Then
            sSuma = fSuma.ToString(sZecimale)
        Else
            If bTipDoarLEI = True Then
                sSuma = (fSuma * CDbl(selectedListView.SelectedItems(0).SubItems(10).Text)).ToString(sZecimale)
            Else
                sSuma = fSuma.ToString(sZecimale)
            End If
        End If

        Dim str1, strMoneda1, strMoneda2 As String
        ' The scan keeps the position of the last comma. Only a comma counts as the decimal
        ' separator, so a string written with a point stays at 1 and is spelled as a whole.
        For i = 1 To Len(sSuma)
            If Mid(sSuma, i, 1) = "," Then nPozVirgula = i
        Next
        If bTipDoarLEI = True Then
            strMoneda1 = "LEI"
            strMoneda2 = "bani"
        Else
            strMoneda1 = selectedListView.SelectedItems(0).SubItems(9).Text
            ' Any currency other than LEI or RON gets cenţi as its subunit.
            If strMoneda1 = "LEI" Or strMoneda1 = "RON" Then strMoneda2 = "bani" Else strMoneda2 = "cenţi"
        End If
        If nPozVirgula = 1 Then
            str1 = (Num2Words.GetAllLitera(sSuma)) & " " & strMoneda1
        Else
            ' For "125,50" the comma is at 4, so TextExt1 is "125," (comma kept) and TextExt2 is
            ' "50". Val gives 50, so the text reads the words for 125, then LEI si, then the words
            ' for 50, then bani. For "125,00" Val gives 0 and the whole string is spelled with no
            ' subunit.
            TextExt1 = Mid(sSuma, 1, nPozVirgula)
            TextExt2 = Mid(sSuma, nPozVirgula + 1, Len(sSuma) - nPozVirgula)
            If Val(TextExt2) = 0 Then
                str1 = (Num2Words.GetAllLitera(sSuma)) & " " & strMoneda1
            Else
                str1 = (Num2Words.GetAllLitera(TextExt1)) & " " & strMoneda1 & " si " & (Num2Words.GetAllLitera(TextExt2)) & " " & strMoneda2
            End If
        End If

        rectF1 = New RectangleF(x, intDataLineBottom + 170, 750, 60)
        If bDemoVersion = True Then
            ' Columns 3, 4, 5, 7, 6 and 11 give payer, tax id, ORC number, address, county and
            ' purpose. The demo branch differs only by " DEMO" after the payer name; both print
            ' sSuma followed by its words.
            e.Graphics.DrawString("Am primit de la: " & selectedListView.SelectedItems(0).SubItems(3).Text & " DEMO, CIF/CUI/CNP: " & selectedListView.SelectedItems(0).SubItems(4).Text & ", Nr. ORC: " & selectedListView.SelectedItems(0).SubItems(5).Text & vbCrLf & "Adresa: " & selectedListView.SelectedItems(0).SubItems(7).Text & ", Județ: " & selectedListView.SelectedItems(0).SubItems(6).Text & vbCrLf & "Suma de: " & sSuma & " adică " & str1 & vbCrLf & "Reprezentând " & selectedListView.SelectedItems(0).SubItems(11).Text, fontGeneral12, mybrush, rectF1, printformat)
        Else
            e.Graphics.DrawString("Am primit de la: " & selectedListView.SelectedItems(0).SubItems(3).Text & ", CIF/CUI/CNP: " & selectedListView.SelectedItems(0).SubItems(4).Text & ", Nr. ORC: " & selectedListView.SelectedItems(0).SubItems(5).Text & vbCrLf & "Adresa: " & selectedListView.SelectedItems(0).SubItems(7).Text & ", Județ: " & selectedListView.SelectedItems(0).SubItems(6).Text & vbCrLf & "Suma de: " & sSuma & " adică " & str1 & vbCrLf & "Reprezentând " & selectedListView.SelectedItems(0).SubItems(11).Text, fontGeneral12, mybrush, rectF1, printformat)
        End If

        ' The cashier caption sits at the bottom right, ending at y 285, inside the frame that
        ' ends at 291.
        rectF1 = New RectangleF(x + 560, intDataLineBottom + 230, 190, 20)
        e.Graphics.DrawString("Casier,", fontGeneral12, mybrush, rectF1, printformat)

        ' The logo is drawn only when the setting is exactly "DA" and logo.tmp exists beside the
        ' executing assembly. The previous image is disposed first, because every page call loads
        ' a new Bitmap, which keeps its file locked while loaded.
        If oSettings.GetSetting("Logo") = "DA" Then
            Dim imageFileName As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) & "/logo.tmp"
            If System.IO.File.Exists(imageFileName) Then
                If PBLogo.Image IsNot Nothing Then PBLogo.Image.Dispose()
                PBLogo.Image = New System.Drawing.Bitmap(imageFileName)
                rectF1 = New RectangleF(x + 530, intDataLineBottom + 10, 210, 80)
                e.Graphics.DrawImage(PBLogo.Image, rectF1)
            End If
        End If

        ' A new brush, pen, fonts and format are built on every page call, so they are released here.
        mybrush.Dispose()
        myPen.Dispose()
        fontHeading.Dispose()
        fontAjutaruul.Dispose()
        fontGeneral12.Dispose()
        fontGeneral10.Dispose()
        printformat.Dispose()

        ' With two increments pageCount reaches 2 after the first page, which is not below
        ' pageTotal 1, so every run ends after one page.
        pageCount += 1
        pageCount += 1
        If pageCount < pageTotal Then
            e.HasMorePages = True
        Else
            ' Resetting the counters sends the next preview or print back through the pageTotal =
            ' 0 check at the top of this handler.
            pageCount = 0
            pageTotal = 0
            nr = 1
            e.HasMorePages = False
        End If
    End Sub
End Class
