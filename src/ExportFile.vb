Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.IO
Imports System.IO.StreamReader
Imports System.Text.Encoding


''' <summary>
''' Turns the contents of WinForms ListView controls into files for export or printing.
''' ListviewToCSV and ExportXML dump a whole list as CSV or as an Excel XML spreadsheet, and
''' ExportaHTML and ExportaHTMLRapFactEmise dump a whole list as an HTML table. ExportaFacHTML,
''' ExportaPrfHTML, ExportaChtHTML, ExportaAvzHTML and ExportaInvHTML lay out the first selected
''' item as a tax invoice with an optional receipt, a proforma, a standalone receipt, a delivery
''' note or an English invoice. These document writers take supplier details from AppSettings and
''' GeneralProc and read buyer and document data from fixed subitem positions; they split
''' pipe-delimited subitems into item rows, expedition fields and drawn-up-by fields. Each method
''' opens, fills and closes its own file in a single call and keeps its totals in locals, so calls
''' share no state beyond the settings and GeneralProc values they read, and within this module
''' DropChar is called only by ListviewToCSV.
''' </summary>
Module ExportFile

    ''' <summary>
    ''' Writes the list as CSV: a header row of column captions with spaces removed, then one row
    ''' per item made of its Tag followed by its subitems. Columns of width 0 are left out unless
    ''' bIncludeHidden is True. Numeric text without a comma is written bare and all other text is
    ''' wrapped in double quotes, with its own quotes doubled. Data rows carry the Tag as an extra
    ''' leading field with no header caption.
    ''' </summary>
    Public Sub ListviewToCSV(ByVal oLV As ListView, ByVal sFile As String, _
                    ByVal bIncludeHidden As Boolean)
        'export ListView content to CSV file
        Dim iCol As Integer
        Dim oRow As ListViewItem

        'create strings to be exported to CSV file
        Dim sFileExport As String = ""
        ' sRow is reused for every output line. It first collects the header fields, then at the
        ' start of each data row it is reassigned rather than appended to, so no header text
        ' carries into the first record. sFileExport builds the whole file in memory, line by
        ' line, and nothing touches the disk until every line has been formatted.
        Dim sRow As String = ""
        ' Each quoted field is written as quote, text, quote, comma, for example "NrCrt", and
        ' DropChar removes the comma after the last field.
        Dim sTextDelimiter As String = Chr(34)
        Dim sFieldDelimiter As String = Chr(34) & ","

        ' Columns are visited by collection index, not by DisplayIndex, so if the user has dragged
        ' columns into a new order on screen, the export still follows the order in which they
        ' were added. Captions only lose their spaces on the way out; they do not go through the
        ' quote doubling that the data cells get.
        For iCol = 0 To oLV.Columns.Count - 1
            ' A width of 0 is the test for a hidden column. The same test is repeated for the data
            ' rows, so header and rows skip the same columns.
            If bIncludeHidden = True Or oLV.Columns.Item(iCol).Width > 0 Then
                'add column headers
                sRow &= sTextDelimiter & Replace(oLV.Columns.Item(iCol).Text, " ", "") & sFieldDelimiter
            End If
        Next
        'add to content + drop last comma + new line
        sFileExport &= DropChar(sRow) & vbCrLf

        ' IIf evaluates both of its value arguments before choosing, so both the quoted and the
        ' bare form of Tag are built for every row.
        For Each oRow In oLV.Items
            'create customized ID and text delimitator
            sRow = IIf(IsNumeric(oRow.Tag) = True, oRow.Tag + ",", _
                    sTextDelimiter + oRow.Tag + sFieldDelimiter)
            ' SubItems(0) of a ListViewItem is the item's own Text, so each record reads Tag, then
            ' Text, then the remaining subitems. Worked row: Tag "7", Text Pix, subitem 12.5 in a
            ' culture with a dot decimal separator, and subitem 1,5 give 7,"Pix",12.5,"1,5" once
            ' DropChar removes the trailing comma. 1,5 is quoted even though it may read as
            ' numeric, because it contains a comma. A cell holding Say "hi" is written as "Say
            ' ""hi""". An item with fewer subitems than the list has columns simply gives a
            ' shorter record.
            For iCol = 0 To oRow.SubItems.Count - 1
                ' The subitem index doubles as the column index, so an item with more subitems
                ' than the list has columns makes Columns.Item throw ArgumentOutOfRangeException.
                If bIncludeHidden = True Or oLV.Columns.Item(iCol).Width > 0 Then
                    'create the record
                    sRow += IIf(IsNumeric(oRow.SubItems(iCol).Text) And InStr(oRow.SubItems(iCol).Text, ",") = 0, _
                            oRow.SubItems(iCol).Text & ",", _
                            sTextDelimiter & Replace(oRow.SubItems(iCol).Text, Chr(34), Chr(34) & Chr(34)) & sFieldDelimiter)
                End If
            Next
            'add to content + drop last comma + new line
            sFileExport &= DropChar(sRow) & vbCrLf
        Next

        ' The header and every record are formatted before the existing file is touched. An
        ' exception while building the text, including one passed on from DropChar, therefore
        ' leaves any earlier file at sFile exactly as it was; only from here on is the old file
        ' deleted and replaced.
        Dim oFile As FileInfo = New FileInfo(sFile)
        ' FileMode.CreateNew below throws IOException if the file exists, so the old file has to
        ' be deleted first.
        If oFile.Exists Then
            'delete existing file
            oFile.Delete()
        End If

        Dim FileStream As System.IO.FileStream = New System.IO.FileStream(sFile, System.IO.FileMode.CreateNew, System.IO.FileAccess.Write)

        ' A StreamWriter over a stream writes UTF-8 without a byte order mark.
        Dim StreamWriter As StreamWriter = New StreamWriter(FileStream)
        ' The whole CSV text goes out in a single Write. Flush then moves whatever the writer
        ' still holds in its buffer into FileStream before the writer is closed, so the file holds
        ' the complete text by the time both objects are closed.
        StreamWriter.Write(sFileExport)
        StreamWriter.Flush()
        ' Closing the writer also closes FileStream, so the FileStream.Close that follows has
        ' nothing left to do.
        StreamWriter.Close()
        FileStream.Close()
    End Sub

    ''' <summary>
    ''' Trims spaces at both ends, then removes the last iCharToDrop characters: "a","b", followed
    ''' by spaces becomes "a","b". If the trimmed text is shorter than iCharToDrop, Left gets a
    ''' negative length and throws ArgumentException, which is passed on. This happens in
    ''' ListviewToCSV when no column is visible and the header row is empty.
    ''' </summary>
    Public Function DropChar(ByVal sText As String, _
                    Optional ByVal iCharToDrop As Integer = 1) As String
        'drop last N characters
        Dim sNew As String
        Try
            ' VB's Trim and LTrim remove only space characters, so a trailing tab or line break is
            ' not trimmed; it would count toward iCharToDrop and be dropped in place of a real
            ' character. Records built by ListviewToCSV end in the field delimiter's comma and
            ' contain no trailing spaces, so there the comma is what gets dropped.
            sNew = Trim(LTrim(sText))
            ' Trailing spaces were removed before counting, so they never take up part of
            ' iCharToDrop. A value of 0 returns the trimmed text.
            sNew = Microsoft.VisualBasic.Left(sNew, (sNew.Length - iCharToDrop))
            DropChar = sNew
        Catch exp As Exception
            ' The exception goes back to the caller unchanged. In ListviewToCSV the header row is
            ' trimmed before any file work, so an empty header stops the export before the
            ' existing file is deleted or a new one is created.
            Throw exp
        End Try
    End Function

    ''' <summary>
    ''' Writes the list as an Excel XML spreadsheet with a single sheet, Sheet1. Only item rows are
    ''' written, with no header row, and every cell is typed String, so Excel does no number or date
    ''' conversion.
    ''' </summary>
    Public Sub ExportXML(ByVal sFileName As String, ByVal theList As ListView)
        'might not work for all versions of Excel

        Dim sHeader As String
        Dim sBody As String
        Dim sFooter As String

        ' The single Column element has no index, so it applies only to the first column, giving
        ' it the text format "@" from style s21.
        sHeader = "<?xml version=""1.0""?><?mso-application progid=""Excel.Sheet""?>" & _
        "<Workbook xmlns=""urn:schemas-microsoft-com:office:spreadsheet""" & _
        " xmlns:o=""urn:schemas-microsoft-com:office:office""" & _
        " xmlns:x=""urn:schemas-microsoft-com:office:excel""" & _
        " xmlns:ss=""urn:schemas-microsoft-com:office:spreadsheet""" & _
        " xmlns:html=""http://www.w3.org/TR/REC-html40""><DocumentProperties " & _
        "xmlns=""urn:schemas-microsoft-com:office:office""></DocumentProperties> " & _
    "<ExcelWorkbook xmlns=""urn:schemas-microsoft-com:office:excel""> " & _
    "<ProtectStructure>False</ProtectStructure><ProtectWindows>False</ProtectWindows>" & _
    " </ExcelWorkbook> <Styles> <Style ss:ID=""Default"" ss:Name=""Normal""><Alignment " & _
    "ss:Vertical=""Bottom""/> <Borders/> <Font/> <Interior/> <NumberFormat/> <Protection/> " & _
    "</Style><Style ss:ID=""s21""> <NumberFormat ss:Format=""@""/> </Style> </Styles> " & _
    "<Worksheet ss:Name=""Sheet1""><Table> " & _
    "<Column ss:StyleID=""s21""/>"

        ' The header leaves the Table element open so that the rows can be written straight to the
        ' file between it and this footer. The footer then closes Table, Worksheet and Workbook in
        ' the reverse of the order in which the header opened them, which the XML needs in order
        ' to be well formed.
        sFooter = "</Table></Worksheet></Workbook>"

        ' Append is False, so an existing file is replaced.
        Dim writer As System.IO.StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(sFileName, False)
        ' Nothing is collected in a string first: the header, each row and then the footer go to
        ' the writer as they are produced. The file becomes a complete workbook only after the
        ' footer has been written and the writer closed.
        writer.Write(sHeader)
        Dim r As Integer
        Dim c As Integer

        ' Items are visited by index in list order, and each becomes one Row element. An empty
        ' list skips the loop and produces a workbook whose Table has no rows, which is still well
        ' formed because the header and footer are balanced on their own.
        For r = 0 To theList.Items.Count - 1
            'write the master list
            writer.Write("<Row>")
            ' The loop runs to Columns.Count, so every item needs at least that many subitems or
            ' SubItems(c) throws ArgumentOutOfRangeException. Zero-width columns are exported too.
            For c = 0 To theList.Columns.Count - 1
                ' <, >, & and quotes in the cell text are written as XML entities.
                writer.Write("<Cell><Data ss:Type=""String"">" & System.Security.SecurityElement.Escape(theList.Items(r).SubItems(c).Text) & "</Data></Cell>")
            Next
            writer.Write("</Row>")
        Next

        writer.Write(sFooter)
        ' Close flushes the writer's buffer and releases the file. Until this call the end of the
        ' document, including the footer, may still be held in memory rather than written to disk.
        writer.Close()
    End Sub

    ''' <summary>
    ''' Writes the first selected item as a tax invoice, plus a receipt when one is recorded. At
    ''' least one item must be selected, or SelectedItems(0) throws ArgumentOutOfRangeException.
    ''' Subitems used: 1 series, 2 date, 3 due date, 4 to 10 buyer name, trade register number, CIF,
    ''' address, county, IBAN and bank, 11 expedition data, 12 line items, 13 note, 15 currency, 16
    ''' rate, 17 to 19 receipt number, series and date, 20 drawn-up-by data.
    ''' </summary>
    Public Sub ExportaFacHTML(ByVal sFileName As String, _
                                ByVal lvTheListView As ListView)
        'export an invoice in HTML format
        Dim iLoop As Integer
        ' Every supplier field below comes from this one AppSettings instance, built from
        ' AppSettings.Config.PrivateFile. Buyer and document fields come only from the first
        ' selected item, so the output depends on both the stored settings and the current
        ' selection.
        Dim oSettings As New AppSettings(AppSettings.Config.PrivateFile)
        ' An empty bTipDoarLEI setting keeps the invoice currency. Any other value goes through
        ' CBool, so it must be True, False or a number, or InvalidCastException is thrown before
        ' the file is opened.
        Dim bExportInLei As Boolean

        'initialize export in other currency
        If oSettings.GetSetting("bTipDoarLEI") = "" Then
            bExportInLei = False
        Else
            bExportInLei = CBool(oSettings.GetSetting("bTipDoarLEI"))
        End If


        ' dTotal collects the line values and dTotalTVA the line VAT amounts; dTotalPlata is set
        ' to their sum once the items are done. They are filled only inside whichever item-table
        ' branch runs, and they are read again by the totals rows and by the receipt section
        ' further down.
        Dim dTotal As Double = 0
        Dim dTotalTVA As Double = 0
        Dim dTotalPlata As Double = 0

        ' A StreamWriter opened on a path replaces any existing file and writes UTF-8, which
        ' matches the charset in the meta tag.
        Using writer As New System.IO.StreamWriter(sFileName)
            ' The page is an XHTML Transitional document laid out entirely with nested tables and
            ' inline styles, with no separate style sheet. Each WriteLine call puts one fragment
            ' of markup on its own line, so the file stays readable when it is opened as text.
            writer.WriteLine("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
            writer.WriteLine("<html xmlns=""http://www.w3.org/1999/xhtml"">")
            writer.WriteLine("<head>")
            writer.WriteLine("<meta http-equiv=""Content-Type"" content=""text/html; charset=utf-8"">")
            ' VAT status is found by searching the item text in SubItems(12) for "Neplătitor
            ' T.V.A.", ignoring case because of CompareMethod.Text. A match selects the plain
            ' title and heading and the six-column table. The same test is repeated for the
            ' heading and for the item table, so all three must stay alike.
            If InStr(1, lvTheListView.SelectedItems.Item(0).SubItems(12).Text, "Neplătitor T.V.A.", CompareMethod.Text) = 0 Then
                writer.WriteLine("<title>Factură fiscală numărul " & _
                    lvTheListView.SelectedItems.Item(0).Text & " seria " & _
                    lvTheListView.SelectedItems.Item(0).SubItems(1).Text & " din " & _
                    lvTheListView.SelectedItems.Item(0).SubItems(2).Text & "</title>")
            Else
                ' The title takes the item Text as the number, SubItems(1) as the series and
                ' SubItems(2) as the date. The two titles differ only in the word fiscală, which
                ' the non-VAT title leaves out.
                writer.WriteLine("<title>Factură numărul " & _
                    lvTheListView.SelectedItems.Item(0).Text & " seria " & _
                    lvTheListView.SelectedItems.Item(0).SubItems(1).Text & " din " & _
                    lvTheListView.SelectedItems.Item(0).SubItems(2).Text & "</title>")
            End If
            writer.WriteLine("</head>")
            writer.WriteLine("")
            writer.WriteLine("<body>")
            ' The outer frame is a one-column table with a thin black border. Its first row holds
            ' the document header built below, and its second row holds the item table, which is
            ' opened and closed inside the VAT branch further down.
            writer.WriteLine("<table cellspacing=""0"" cellpadding=""0"" width=""100%"" style=""border:1px solid #000;font-size:12px;font-family:Arial, sans-serif;"">")
            writer.WriteLine("	<tr>")
            writer.WriteLine("		<td valign=""top"" height=""100"">")
            writer.WriteLine("			<table cellspacing=""2"" cellpadding=""5"" width=""100%"" style=""vertical-align:top;font-size:12px;"">")
            writer.WriteLine("				<tr>")
            ' The header row splits into three cells of 35%, 30% and 35%: the supplier block, the
            ' document heading and the buyer block. The widths add up to the full 100%, and the
            ' same split is used by the other document writers.
            writer.WriteLine("				  <td width=""35%"" style=""vertical-align:top;"">")
            writer.WriteLine("					  <table width=""100%"" border=""0"" cellspacing=""0"" cellpadding=""0"" style=""font-size:11px;vertical-align:top;"">")
            writer.WriteLine("						  <tr style=""font-size:14px;"">")
            ' In demo mode the supplier name comes from the Denumire setting with " DEMO"
            ' appended; otherwise it comes from GeneralProc.sDenumireFirma.
            If GeneralProc.bDemoVersion Then
                writer.WriteLine("							  <td width=""400"" colspan=""3""><strong>Furnizor:</strong> " & oSettings.GetSetting("Denumire") & " DEMO</td>")
            Else
                writer.WriteLine("							  <td width=""400"" colspan=""3""><strong>Furnizor:</strong> " & GeneralProc.sDenumireFirma & "</td>")
            End If
            writer.WriteLine("						  </tr>")
            writer.WriteLine("						  <tr style=""vertical-align:top;"">")
            ' Each supplier row is a three-cell grid of label, zero-width spacer and value. Here
            ' the widths are 100, 0 and 300, adding up to the 400 given to the name cell above,
            ' which spans all three columns. The value cells start with a space, so an empty
            ' setting gives a cell holding only that space.
            writer.WriteLine("							  <td width=""100""><strong>Nr. Reg. Com.:</strong> </td>")
            writer.WriteLine("							  <td width=""0"">&nbsp;</td>")
            writer.WriteLine("							  <td width=""300""> " & oSettings.GetSetting("NrRegCom") & "</td>")
            writer.WriteLine("						  </tr>")
            writer.WriteLine("						  <tr style=""vertical-align:top;"">")
            writer.WriteLine("							  <td><strong>C.I.F.:</strong></td>")
            writer.WriteLine("							  <td>&nbsp;</td>")
            writer.WriteLine("							  <td> " & oSettings.GetSetting("CIF") & "</td>")
            writer.WriteLine("						  </tr>")
            writer.WriteLine("						  <tr style=""vertical-align:top;"">")
            writer.WriteLine("							  <td><strong>Sediul:</strong></td>")
            writer.WriteLine("							  <td>&nbsp;</td>")
            writer.WriteLine("							  <td> " & oSettings.GetSetting("Sediul") & "</td>")
            writer.WriteLine("						  </tr>")
            writer.WriteLine("						  <tr style=""vertical-align:top;"">")
            writer.WriteLine("							  <td><strong>Judeţul:</strong></td>")
            writer.WriteLine("							  <td>&nbsp;</td>")
            writer.WriteLine("							  <td> " & oSettings.GetSetting("Judetul") & "</td>")
            writer.WriteLine("						  </tr>")
            ' The first IBAN row and its bank row are always written, even when IBAN1 is empty.
            ' The currency in parentheses is added only when Valuta1 is set.
            If oSettings.GetSetting("Valuta1") <> "" Then
                writer.WriteLine("						  <tr style=""vertical-align:top;"">")
                writer.WriteLine("							  <td><strong>IBAN (" & oSettings.GetSetting("Valuta1") & "): </strong></td>")
                writer.WriteLine("							  <td>&nbsp;</td>")
                writer.WriteLine("							  <td> " & oSettings.GetSetting("IBAN1") & "</td>")
                writer.WriteLine("						  </tr>")
            Else
                writer.WriteLine("						  <tr style=""vertical-align:top;"">")
                writer.WriteLine("							  <td><strong>IBAN:</strong></td>")
                writer.WriteLine("							  <td>&nbsp;</td>")
                writer.WriteLine("							  <td> " & oSettings.GetSetting("IBAN1") & "</td>")
                writer.WriteLine("						  </tr>")
            End If
            writer.WriteLine("						  <tr style=""vertical-align:top;"">")
            writer.WriteLine("							  <td><strong>Banca:</strong></td>")
            writer.WriteLine("							  <td>&nbsp;</td>")
            writer.WriteLine("							  <td> " & oSettings.GetSetting("Banca1") & "</td>")
            writer.WriteLine("						  </tr>")
            ' The second and third accounts, each with its bank row, appear only when their IBAN
            ' is set. A Valuta value without an IBAN is never shown.
            If oSettings.GetSetting("IBAN2") <> "" Then
                ' Accounts 2 and 3 are tested separately, so IBAN3 and Banca3 still appear when
                ' IBAN2 is empty. Inside each test, Valuta2 only decides whether the IBAN label
                ' carries a currency in parentheses; it never decides whether the rows exist.
                If oSettings.GetSetting("Valuta2") <> "" Then
                    writer.WriteLine("						  <tr style=""vertical-align:top;"">")
                    writer.WriteLine("							  <td><strong>IBAN (" & oSettings.GetSetting("Valuta2") & "): </strong></td>")
                    writer.WriteLine("							  <td>&nbsp;</td>")
                    writer.WriteLine("							  <td> " & oSettings.GetSetting("IBAN2") & "</td>")
                    writer.WriteLine("						  </tr>")
                Else
                    writer.WriteLine("						  <tr style=""vertical-align:top;"">")
                    writer.WriteLine("							  <td><strong>IBAN:</strong></td>")
                    writer.WriteLine("							  <td>&nbsp;</td>")
                    writer.WriteLine("							  <td> " & oSettings.GetSetting("IBAN2") & "</td>")
                    writer.WriteLine("						  </tr>")
                End If
                writer.WriteLine("						  <tr style=""vertical-align:top;"">")
                writer.WriteLine("							  <td><strong>Banca:</strong></td>")
                writer.WriteLine("							  <td>&nbsp;</td>")
                writer.WriteLine("							  <td> " & oSettings.GetSetting("Banca2") & "</td>")
                writer.WriteLine("						  </tr>")
            End If
            ' The third account follows the same two-level rule as the second: IBAN3 decides
            ' whether the IBAN and bank rows are written at all, and Valuta3 only whether the
            ' label carries a currency.
            If oSettings.GetSetting("IBAN3") <> "" Then
                If oSettings.GetSetting("Valuta3") <> "" Then
                    writer.WriteLine("						  <tr style=""vertical-align:top;"">")
                    writer.WriteLine("							  <td><strong>IBAN (" & oSettings.GetSetting("Valuta3") & "): </strong></td>")
                    writer.WriteLine("							  <td>&nbsp;</td>")
                    writer.WriteLine("							  <td> " & oSettings.GetSetting("IBAN3") & "</td>")
                    writer.WriteLine("						  </tr>")
                Else
                    writer.WriteLine("						  <tr style=""vertical-align:top;"">")
                    writer.WriteLine("							  <td><strong>IBAN:</strong></td>")
                    writer.WriteLine("							  <td>&nbsp;</td>")
                    writer.WriteLine("							  <td> " & oSettings.GetSetting("IBAN3") & "</td>")
                    writer.WriteLine("						  </tr>")
                End If
                writer.WriteLine("						  <tr style=""vertical-align:top;"">")
                writer.WriteLine("							  <td><strong>Banca:</strong></td>")
                writer.WriteLine("							  <td>&nbsp;</td>")
                writer.WriteLine("							  <td> " & oSettings.GetSetting("Banca3") & "</td>")
                writer.WriteLine("						  </tr>")
            End If
            writer.WriteLine("						  <tr style=""vertical-align:top;"">")
            ' The Capital social row and the free-text AlteInformatii row are written whether or
            ' not the settings hold values. AlteInformatii spans all three cells with no label and
            ' is inserted as stored, so any markup in the setting is rendered by the browser.
            writer.WriteLine("							  <td><strong>Capital social:</strong></td>")
            writer.WriteLine("							  <td>&nbsp;</td>")
            writer.WriteLine("							  <td> " & oSettings.GetSetting("CapitalSocial") & "</td>")
            writer.WriteLine("						  </tr>")
            writer.WriteLine("						  <tr style=""vertical-align:top;"">")
            writer.WriteLine("							  <td width=""400"" colspan=""3"">" & oSettings.GetSetting("AlteInformatii") & "</td>")
            writer.WriteLine("						  </tr>")
            writer.WriteLine("						</table>")
            writer.WriteLine("					</td>")
            If GeneralProc.bDemoVersion Then
                writer.WriteLine("				  	<td width=""30%"" style=""text-align:center; font-weight:bold; font-size:20px;"">FACTURÃ DEMO</td>")
            Else
                ' In demo mode the DEMO heading replaces both headings, whatever the VAT status.
                If InStr(1, lvTheListView.SelectedItems.Item(0).SubItems(12).Text, "Neplătitor T.V.A.", CompareMethod.Text) = 0 Then
                    writer.WriteLine("				  	<td width=""30%"" style=""text-align:center; font-weight:bold; font-size:20px;"">FACTURÃ FISCALÃ</td>")
                Else
                    writer.WriteLine("				  	<td width=""30%"" style=""text-align:center; font-weight:bold; font-size:20px;"">FACTURÃ</td>")
                End If
            End If
            ' The right-hand 35% cell holds the buyer block. It is a nested table whose rows
            ' follow the same label, spacer and value pattern as the supplier block, but its
            ' values come from the selected item instead of from settings.
            writer.WriteLine("				    <td width=""35%"" style=""vertical-align:top;"">")
            writer.WriteLine("				  		<table style=""font-size:11px; vertical-align:top;"" cellpadding=""0"" cellspacing=""0"">")
            writer.WriteLine("							<tr style=""font-size:14px; vertical-align:top;"">")
            If GeneralProc.bDemoVersion Then
                ' Demo mode marks the buyer name as well as the supplier name, so in a demo build
                ' both parties on the page carry the DEMO suffix.
                writer.WriteLine("								<td colspan=""3""><strong>Cumpărător:</strong> " & lvTheListView.SelectedItems(0).SubItems.Item(4).Text & " DEMO</td>")
            Else
                writer.WriteLine("								<td colspan=""3""><strong>Cumpărător:</strong> " & lvTheListView.SelectedItems(0).SubItems.Item(4).Text & "</td>")
            End If
            writer.WriteLine("							</tr>")
            writer.WriteLine("							<tr style=""vertical-align:top;"">")
            writer.WriteLine("								<td width=""100""><strong>Nr. Reg. Com.:</strong></td>")
            writer.WriteLine("								<td width=""0"">&nbsp;</td>")
            writer.WriteLine("								<td width=""300"">" & lvTheListView.SelectedItems(0).SubItems.Item(5).Text & "</td>")
            writer.WriteLine("							</tr>")
            writer.WriteLine("							<tr style=""vertical-align:top;"">")
            writer.WriteLine("								<td><strong>CIF/CNP:</strong></td>")
            writer.WriteLine("								<td>&nbsp;</td>")
            writer.WriteLine("								<td> " & lvTheListView.SelectedItems(0).SubItems.Item(6).Text & "</td>")
            writer.WriteLine("							</tr>")
            writer.WriteLine("							<tr style=""vertical-align:top;"">")
            writer.WriteLine("								<td><strong>Sediul:</strong></td>")
            writer.WriteLine("								<td>&nbsp;</td>")
            writer.WriteLine("								<td> " & lvTheListView.SelectedItems(0).SubItems.Item(7).Text & "</td>")
            writer.WriteLine("							</tr>")
            writer.WriteLine("							<tr style=""vertical-align:top;"">")
            writer.WriteLine("								<td><strong>Judeţul:</strong></td>")
            writer.WriteLine("								<td>&nbsp;</td>")
            writer.WriteLine("								<td> " & lvTheListView.SelectedItems(0).SubItems.Item(8).Text & "</td>")
            writer.WriteLine("							</tr>")
            writer.WriteLine("							<tr style=""vertical-align:top;"">")
            ' The buyer has a single IBAN and bank, read from SubItems(9) and SubItems(10), with
            ' no currency label. Unlike the supplier block, there are no second or third accounts.
            writer.WriteLine("								<td><strong>IBAN:</strong></td>")
            writer.WriteLine("								<td>&nbsp;</td>")
            writer.WriteLine("								<td> " & lvTheListView.SelectedItems(0).SubItems.Item(9).Text & "</td>")
            writer.WriteLine("							</tr>")
            writer.WriteLine("							<tr style=""vertical-align:top;"">")
            writer.WriteLine("								<td><strong>Banca:</strong></td>")
            writer.WriteLine("								<td>&nbsp;</td>")
            writer.WriteLine("								<td> " & lvTheListView.SelectedItems(0).SubItems.Item(10).Text & "</td>")
            writer.WriteLine("							</tr>")
            writer.WriteLine("						</table>")
            writer.WriteLine("					</td>")
            writer.WriteLine("				</tr>")
            ' This second header row has an empty left cell that keeps the three-cell alignment,
            ' the bordered box with series, number and date in the middle, and the currency note
            ' on the right.
            writer.WriteLine("				<tr>")
            writer.WriteLine("				  <td width=""35%"" style=""vertical-align:bottom;""></td>")
            writer.WriteLine("					<td style=""padding-bottom:2px;"">")
            writer.WriteLine("						<table width=""100%"" cellpadding=""2"" cellspacing=""0"" style=""border:1px solid #000;font-size:12px"">")
            writer.WriteLine("						<tr>")
            ' Series, number and date repeat the values used in the page title. If the subitem
            ' positions for these fields change, the title and this box have to be changed
            ' together.
            writer.WriteLine("							<td><strong>Serie:</strong>&nbsp;" & lvTheListView.SelectedItems(0).SubItems.Item(1).Text & "</td>")
            writer.WriteLine("						</tr>")
            writer.WriteLine("						<tr>")
            writer.WriteLine("						  <td align=""left""><strong>Numar:</strong>&nbsp;" & lvTheListView.SelectedItems(0).Text & "&nbsp;</td>")
            writer.WriteLine("						  </tr>")
            writer.WriteLine("						<tr>")
            writer.WriteLine("						  <td align=""left""><strong>Data (ziua, luna, anul):&nbsp;</strong>" & lvTheListView.SelectedItems(0).SubItems.Item(2).Text & "</td>")
            writer.WriteLine("						  </tr>")
            writer.WriteLine("						</table>")
            writer.WriteLine("					</td>")
            writer.WriteLine("					<td style=""text-align:right; vertical-align:bottom; "">")
            ' bExportInLei only changes the label and which amounts are shown. The stored values
            ' and the running totals stay in the invoice currency.
            If bExportInLei = True Then
                writer.WriteLine("						<strong>Moneda: </strong>LEI")
            Else
                ' CDbl reads the rate in SubItems(16) with the current culture's number format.
                ' Empty text throws InvalidCastException. The rate is parsed again at every cell,
                ' so a bad value fails on the first one.
                If CDbl(lvTheListView.SelectedItems(0).SubItems.Item(16).Text) <> 1 Then
                    ' The rate is shown as its stored text, not reformatted. With currency code
                    ' EUR and a rate of 5, the label reads EUR (1 EUR = 5 LEI). The CDbl in the
                    ' test above only decides whether the note appears.
                    writer.WriteLine("						<strong>Moneda: </strong>" & lvTheListView.SelectedItems(0).SubItems.Item(15).Text & " (1 " & lvTheListView.SelectedItems(0).SubItems.Item(15).Text & " = " & lvTheListView.SelectedItems(0).SubItems.Item(16).Text & " LEI)")
                Else
                    ' When the rate is exactly 1, only the currency code is shown, with no
                    ' conversion note. The comparison uses the parsed Double, so any rate text
                    ' that the current culture parses to 1 counts as 1.
                    writer.WriteLine("						<strong>Moneda: </strong>" & lvTheListView.SelectedItems(0).SubItems.Item(15).Text)
                End If
            End If
            writer.WriteLine("				</tr>")
            writer.WriteLine("			</table>	")
            writer.WriteLine("		</td>")
            ' Ends the header row of the outer frame. The next outer row holds the item table, its
            ' totals and the signature and expedition block.
            writer.WriteLine("	</tr>")
            ' A match on the marker chooses the six-column table without VAT. Otherwise the
            ' eight-column table with VAT rate and VAT amount is written.
            If InStr(1, lvTheListView.SelectedItems.Item(0).SubItems(12).Text, "Neplătitor T.V.A.", CompareMethod.Text) = 0 Then
                'factura fiscala
                writer.WriteLine("	<tr >")
                writer.WriteLine("		<td valign=""top"">")
                ' The item table drops its own left, right and bottom borders so that it sits
                ' flush inside the outer frame, and border-collapse makes neighbouring cells share
                ' one line. The 100% width and height let it fill the outer cell.
                writer.WriteLine("			<table cellspacing=""0"" cellpadding=""2"" width=""100%"" height=""100%"" border =""1"" bordercolor=""#000"" style=""border-left:0px;border-right:0px;border-bottom:0;border-collapse: collapse;font-size:12px;margin-top:0px;margin-bottom:0px;"">")
                writer.WriteLine("				<tr align=""center"" style=""font-weight:bold;"">")
                writer.WriteLine("					<td width=""4%"" style=""border-left:0;"">Nr. crt.</td>")
                writer.WriteLine("					<td >Denumirea produselor<br />sau a serviciilor </td>")
                writer.WriteLine("					<td width=""5%"">U.M.</td>")
                writer.WriteLine("					<td width=""9%"">Cantitatea</td>")
                writer.WriteLine("					<td width=""11%"">Pret unitar<br />(fără T.V.A.)</td>")
                writer.WriteLine("					<td width=""12%"">Cota T.V.A.</td>")
                writer.WriteLine("					<td width=""11%"">Valoarea</td>")
                writer.WriteLine("					<td width=""11%"" style=""border-right:0;"">Valoarea T.V.A.</td>")
                writer.WriteLine("				</tr>")
                writer.WriteLine("				<tr align=""center"" style=""height:10px; font-style:italic; font-size:70%"">")
                ' In the numbering row, column 6 is captioned 3x4, meaning quantity times unit
                ' price. The cell below it shows the stored value field, not a product worked out
                ' here, so the two agree only if the stored item was saved that way.
                writer.WriteLine("					<td style=""border-left:0;"">0</td><td>1</td><td>2</td><td>3</td><td>4</td><td>5</td><td>6 (3x4)</td><td style=""border-right:0;"">7</td>")
                writer.WriteLine("				</tr>")

                'initialize & add to content
                Dim saValues As String() = Split(lvTheListView.SelectedItems.Item(0).SubItems(12).Text, "|")
                ' iValues becomes the number of items. iLoopValues is a single running index into
                ' saValues across all items and is never reset between rows, so every pass has to
                ' move it exactly seven places.
                Dim iValues As Integer = 0
                Dim iLoopValues As Integer = 0

                'find number of iLetters (these are "columns" separators) and divide
                'for number of values
                Dim iVals As Integer = 0
                ' The item count is the number of pipes in SubItems(12) divided by 7 and rounded
                ' by CInt, so 13 or 14 pipes both give 2 items. Split must then yield seven fields
                ' per item, or saValues throws IndexOutOfRangeException. An empty string has no
                ' pipes, so no rows are written and every total stays 0.
                For iVals = 1 To Len(lvTheListView.SelectedItems.Item(0).SubItems(12).Text)
                    ' Mid with length 1 reads one character at the 1-based position iVals, so the
                    ' loop runs from 1 to Len and visits every character once, counting each pipe.
                    If Mid(lvTheListView.SelectedItems.Item(0).SubItems(12).Text, iVals, 1) = "|" Then iValues += 1
                Next
                'divide for number of "columns"
                iValues = CInt(iValues / 7)

                'dynamically add rows
                For iLoop = 1 To (iValues)
                    ' Each item is seven consecutive fields of saValues, in this order: name, unit
                    ' of measure, quantity, unit price, value, VAT rate, VAT value. The index
                    ' moves out of order inside the pass but must end it exactly seven fields
                    ' further on.
                    writer.WriteLine("        <tr style="""">")
                    ' iLoop starts at 1 and is printed as the row number in the Nr. crt. column.
                    ' It counts items, not fields.
                    writer.WriteLine("          <td align=""center"" style=""border-left:0;"">" & iLoop & "</td>")
                    ' Name, unit and quantity are printed exactly as stored. They are never
                    ' parsed, so the quantity may hold any text, and any HTML in these fields is
                    ' rendered as markup.
                    writer.WriteLine("          <td align=""left"">" & saValues(iLoopValues) & "</td>")
                    iLoopValues += 1
                    writer.WriteLine("          <td align=""center"">" & saValues(iLoopValues) & "</td>")
                    iLoopValues += 1
                    writer.WriteLine("          <td align=""center"">" & saValues(iLoopValues) & "</td>")
                    iLoopValues += 1
                    ' A rate of exactly 1 means the stored amounts already are lei, so the plain
                    ' value is printed. Any other rate prints either the lei amount alone, when
                    ' bExportInLei is True, or the currency amount followed by its lei equivalent
                    ' in brackets. Example: 20 at rate 5 prints 20 and the code from SubItems(15),
                    ' then [100 LEI], each formatted with sZecimale.
                    If CDbl(lvTheListView.SelectedItems(0).SubItems.Item(16).Text) <> 1 Then
                        If bExportInLei = True Then
                            'cost unitar
                            writer.WriteLine("          <td align=""center"">" & _
                                (CDbl(saValues(iLoopValues)) * _
                                CDbl(lvTheListView.SelectedItems(0).SubItems.Item(16).Text)).ToString(sZecimale) & _
                                "</td>")
                        Else
                            writer.WriteLine("          <td align=""center"">" & _
                                CDbl(saValues(iLoopValues)).ToString(sZecimale) & " " & _
                                lvTheListView.SelectedItems(0).SubItems.Item(15).Text & "<br />[" & _
                                (CDbl(saValues(iLoopValues)) * _
                                CDbl(lvTheListView.SelectedItems(0).SubItems.Item(16).Text)).ToString(sZecimale) & " LEI]" & _
                                "</td>")
                        End If
                    Else
                        ' With a rate of 1, only the figure is printed, formatted with sZecimale.
                        ' The currency code from SubItems(15) is left out, because no conversion
                        ' note is needed.
                        writer.WriteLine("          <td align=""center"">" & _
                            CDbl(saValues(iLoopValues)).ToString(sZecimale) & _
                            "</td>")
                    End If
                    ' Jumps from the unit price at field 3 to the VAT rate at field 5. The printed
                    ' columns show the rate before the value, but the stored item keeps the value
                    ' at field 4, so the next step goes back one.
                    iLoopValues += 2
                    ' The VAT rate is printed as stored, without parsing or reformatting, so a
                    ' percent sign or any other suffix must already be part of the stored text.
                    writer.WriteLine("          <td align=""center"">" & saValues(iLoopValues) & "</td>")
                    ' Steps back to field 4, the line value. It fills column 6 and is added to
                    ' dTotal. Field 5 was already printed just above.
                    iLoopValues -= 1
                    ' This is the same three-way choice as for the unit price, now applied to the
                    ' line value in field 4: lei only, currency plus bracketed lei, or the plain
                    ' figure when the rate is 1.
                    If CDbl(lvTheListView.SelectedItems(0).SubItems.Item(16).Text) <> 1 Then
                        If bExportInLei = True Then
                            'cost unitar
                            writer.WriteLine("          <td align=""center"">" & _
                                (CDbl(saValues(iLoopValues)) * _
                                CDbl(lvTheListView.SelectedItems(0).SubItems.Item(16).Text)).ToString(sZecimale) & _
                                "</td>")
                        Else
                            writer.WriteLine("          <td align=""center"">" & _
                                CDbl(saValues(iLoopValues)).ToString(sZecimale) & " " & _
                                lvTheListView.SelectedItems(0).SubItems.Item(15).Text & "<br />[" & _
                                (CDbl(saValues(iLoopValues)) * _
                                CDbl(lvTheListView.SelectedItems(0).SubItems.Item(16).Text)).ToString(sZecimale) & " LEI]" & _
                                "</td>")
                        End If
                    Else
                        writer.WriteLine("          <td align=""center"">" & _
                            CDbl(saValues(iLoopValues)).ToString(sZecimale) & _
                            "</td>")
                    End If
                    'add to subtotal
                    dTotal += CDbl(saValues(iLoopValues))
                    ' Skips field 5, already printed, to reach field 6, the VAT amount. It fills
                    ' column 7 and is added to dTotalTVA.
                    iLoopValues += 2
                    ' The same three forms again, this time for the VAT amount in field 6. In the
                    ' bracketed form, both the currency figure and the lei figure are formatted
                    ' with sZecimale.
                    If CDbl(lvTheListView.SelectedItems(0).SubItems.Item(16).Text) <> 1 Then
                        If bExportInLei = True Then
                            'cost unitar
                            writer.WriteLine("          <td align=""center"">" & _
                                (CDbl(saValues(iLoopValues)) * _
                                CDbl(lvTheListView.SelectedItems(0).SubItems.Item(16).Text)).ToString(sZecimale) & _
                                "</td>")
                        Else
                            writer.WriteLine("          <td align=""center"">" & _
                                CDbl(saValues(iLoopValues)).ToString(sZecimale) & " " & _
                                lvTheListView.SelectedItems(0).SubItems.Item(15).Text & "<br />[" & _
                                (CDbl(saValues(iLoopValues)) * _
                                CDbl(lvTheListView.SelectedItems(0).SubItems.Item(16).Text)).ToString(sZecimale) & " LEI]" & _
                                "</td>")
                        End If
                    Else
                        writer.WriteLine("          <td align=""center"">" & _
                            CDbl(saValues(iLoopValues)).ToString(sZecimale) & _
                            "</td>")
                    End If
                    'add to TVA total
                    dTotalTVA += CDbl(saValues(iLoopValues))
                    ' Leaves the index on field 0 of the next item. Each pass consumes fields 0 to
                    ' 6, so item k starts at saValues(7 × k).
                    iLoopValues += 1
                    writer.WriteLine("        </tr>")
                Next

                ' Both totals are summed in the invoice currency from the unconverted field
                ' values. Conversion to lei happens only when they are printed. Example: two lines
                ' of 100 with VAT of 19 each give dTotal 200, dTotalTVA 38 and dTotalPlata 238,
                ' which shows as 1190 LEI at a rate of 5.
                dTotalPlata = dTotal + dTotalTVA

                ' The spacer row needs one cell per table column, eight here. Its 90% height
                ' pushes the totals toward the bottom. The due date and note row is written only
                ' when SubItems(3) or SubItems(13) has text.
                If lvTheListView.SelectedItems.Item(0).SubItems(3).Text <> "" Or lvTheListView.SelectedItems.Item(0).SubItems(13).Text <> "" Then
                    writer.WriteLine("<tr height=""90%"" style=""font-size:1px""><td style=""border-left:0px;"">&nbsp;</td><td>&nbsp;</td><td>&nbsp;</td><td>&nbsp;</td><td>&nbsp;</td><td>&nbsp;</td><td>&nbsp;</td><td style=""border-right:0px;"">&nbsp;</td></tr>")
                    writer.WriteLine("	            <tr>")
                    ' Here a colspan of 8 stretches the due date and note cell across all eight
                    ' columns of the VAT table.
                    writer.WriteLine("		            <td style=""padding:2px;border-left:0;border-right:0"" colspan=""8"">")
                    If lvTheListView.SelectedItems.Item(0).SubItems(3).Text <> "" Then
                        ' The due date is printed as stored after its label and followed by a line
                        ' break, so a note that comes after it starts on a new line.
                        writer.WriteLine("		            Data scadentă: " & lvTheListView.SelectedItems(0).SubItems.Item(3).Text & "<br />")
                    End If
                    If lvTheListView.SelectedItems.Item(0).SubItems(13).Text <> "" Then
                        ' The note from SubItems(13) is written as stored. Plain line breaks in it
                        ' collapse to spaces in the browser unless the text already carries its
                        ' own markup.
                        writer.WriteLine(lvTheListView.SelectedItems(0).SubItems.Item(13).Text)
                    End If
                    writer.WriteLine("		            </td>")
                    writer.WriteLine("	            </tr>")
                End If
                ' The signature block spans five columns and two rows, so this row adds three
                ' cells to make up the table's eight columns: the label, the value total and the
                ' VAT total. The next row adds one cell plus one with a colspan of 3.
                writer.WriteLine("        <tr style=""vertical-align:top;"">")
                writer.WriteLine("          <td align=""left"" colspan=""5"" rowspan=""2"" style=""vertical-align:top;border-left:0px;border-bottom:0px;padding:0""><table cellspacing=""0"" cellpadding=""2"" border=""0"" width=""100%"" style=""border-collapse: collapse;font-size:12px;height:100%"">")
                writer.WriteLine("              <tr style=""vertical-align:top;"">")
                ' This is the left half of the signature block: the caption for the supplier's
                ' signature and stamp, followed by the drawn-up-by paragraph when one is stored.
                writer.WriteLine("                <td style=""border-right:1px #000 solid;""><p>Semnătura si stampila furnizorului</p>")

                ' The drawn-up-by data is five pipe-separated fields: a name, then the values
                ' printed before " seria ", after it, after " nr. " and after "CNP:". "||||" is
                ' the all-empty form and suppresses the block. Any other text must split into at
                ' least five parts; an empty string gives one part, and asIntocmit(1) throws
                ' IndexOutOfRangeException.
                If lvTheListView.SelectedItems.Item(0).SubItems(20).Text <> "||||" Then
                    Dim asIntocmit() As String = Split(lvTheListView.SelectedItems.Item(0).SubItems(20).Text, "|")
                    writer.WriteLine("                  <p>&nbsp;</p>")
                    ' Worked split: stored text N|A|B|C|D prints N, then A seria B nr. C, then
                    ' CNP: D, each on its own line. Empty fields between the pipes just print
                    ' nothing next to their labels.
                    writer.WriteLine("                <p class=""style2"">Intocmit de:<br />" & _
                        asIntocmit(0) & "<br />" & _
                        asIntocmit(1) & " seria " & asIntocmit(2) & " nr. " & _
                        asIntocmit(3) & "<br /> CNP: " & asIntocmit(4) & "</p>")
                End If

                ' The expedition cell after this reads SubItems(11), split on pipes into at least
                ' eight fields in this order: delegate name, ID series, ID number, issuer, means
                ' of transport, its number, date and hour. Fewer fields throw
                ' IndexOutOfRangeException.
                writer.WriteLine("				</td>")

                'initialize & add to content
                Dim saValuesExpd As String() = Split(lvTheListView.SelectedItems.Item(0).SubItems(11).Text, "|")

                'dynamically add rows
                writer.WriteLine("                <td style=""width:65%"">Date privind expeditia<br />Numele delegatului " & _
                            saValuesExpd(0) & "<br />B.I./C.I. seria " & _
                            saValuesExpd(1) & " nr. " & saValuesExpd(2) & "<br />eliberat(ă) de " & saValuesExpd(3) & "<br />Mijlocul de transport " & _
                            saValuesExpd(4) & " nr. " & saValuesExpd(5) & "<br />Expedierea s-a făcut în prezenţa noastră la<br />data de " & _
                            saValuesExpd(6) & " ora " & saValuesExpd(7) & "<br />Semnăturile .....................................................</td>")
                writer.WriteLine("              </tr>")
                ' Closes the inner table that holds the signature and expedition cells, and then
                ' the five-column cell that contains it.
                writer.WriteLine("            </table></td>")
                ' The signature block takes columns 1 to 5, so the Total label lands under Cota
                ' T.V.A. That puts dTotal under Valoarea and dTotalTVA under Valoarea T.V.A., the
                ' columns whose lines they sum.
                writer.WriteLine("          <td align=""left"" style="""">Total</td>")
                ' dTotal is printed in the same three forms as the row amounts. The rate is
                ' applied only at print time; the stored sum itself stays in the invoice currency.
                If CDbl(lvTheListView.SelectedItems(0).SubItems.Item(16).Text) <> 1 Then
                    If bExportInLei = True Then
                        writer.WriteLine("          <td align=""right"" style=""border-left:0;border-right:1px;font-size:13px;""><div align=""center"">" & _
                            (dTotal * _
                            CDbl(lvTheListView.SelectedItems(0).SubItems.Item(16).Text)).ToString(sZecimale) & "</td>")
                    Else
                        ' Example: dTotal 200 with code EUR and rate 5 prints 200 EUR and, on the
                        ' next line, [1000 LEI]. Both figures are formatted with sZecimale.
                        writer.WriteLine("          <td align=""right"" style=""border-left:0;border-right:1px;font-size:13px;""><div align=""center"">" & _
                            dTotal.ToString(sZecimale) & " " & _
                            lvTheListView.SelectedItems(0).SubItems.Item(15).Text & "<br />[" & _
                            (dTotal * _
                                CDbl(lvTheListView.SelectedItems(0).SubItems.Item(16).Text)).ToString(sZecimale) & " LEI]</td>")
                    End If
                Else
                    writer.WriteLine("          <td align=""right"" style=""border-left:0;border-right:1px;font-size:13px;""><div align=""center"">" & _
                        dTotal.ToString(sZecimale) & "</td>")
                End If
                ' The VAT total follows the same rule: a VAT sum of 38 at rate 5 appears as 38 in
                ' the invoice currency, followed by [190 LEI].
                If CDbl(lvTheListView.SelectedItems(0).SubItems.Item(16).Text) <> 1 Then
                    If bExportInLei = True Then
                        writer.WriteLine("          <td align=""right"" style=""border-left:0;border-right:1px;font-size:13px;""><div align=""center"">" & _
                            (dTotalTVA * _
                                CDbl(lvTheListView.SelectedItems(0).SubItems.Item(16).Text)).ToString(sZecimale) & "</td>")
                    Else
                        writer.WriteLine("          <td align=""right"" style=""border-left:0;border-right:1px;font-size:13px;""><div align=""center"">" & _
                            dTotalTVA.ToString(sZecimale) & " " & _
                            lvTheListView.SelectedItems(0).SubItems.Item(15).Text & "<br />[" & _
                        (dTotalTVA * _
                            CDbl(lvTheListView.SelectedItems(0).SubItems.Item(16).Text)).ToString(sZecimale) & " LEI]</td>")
                    End If
                Else
                    writer.WriteLine("          <td align=""right"" style=""border-left:0;border-right:1px;font-size:13px;""><div align=""center"">" & _
                            dTotalTVA.ToString(sZecimale) & "</td>")
                End If
                writer.WriteLine("        </tr>")

                ' This is the second totals row. The signature block still covers columns 1 to 5
                ' through its rowspan, so the cells written here start at column 6.
                writer.WriteLine("        <tr style=""vertical-align:top;"">")
                writer.WriteLine("          <td align=""left"" style=""border-bottom:0;"">Semnătura de primire</td>")
                writer.WriteLine("          <td colspan=""3"" align=""left"" style=""border-bottom:0;border-right:0;vertical-align:top""><table cellspacing=""0"" cellpadding=""0"" border=""0"" width=""100%"" style=""border-collapse: collapse;font-size:14px;"">")
                writer.WriteLine("              <tr style=""font-size:14px"">")
                ' The caption refers to the numbering row above the items: column 6 is the line
                ' value and column 7 the VAT, so the figure below it is exactly dTotal plus
                ' dTotalTVA.
                writer.WriteLine("                <td style=""width:1%;vertical-align:top"">Total de plata (col. 6 + col. 7)</td>")
                writer.WriteLine("              </tr>")
                writer.WriteLine("              <tr style=""font-size:14px"">")
                writer.WriteLine("                <td style=""width:1%;vertical-align:top"">&nbsp;</td>")
                writer.WriteLine("              </tr>")
                writer.WriteLine("              <tr style=""font-size:14px"">")
                ' The grand total takes the same three forms as every other amount. It is the last
                ' figure in the invoice table, and the same dTotalPlata is the source of the
                ' receipt amount further down.
                If CDbl(lvTheListView.SelectedItems(0).SubItems.Item(16).Text) <> 1 Then
                    If bExportInLei = True Then
                        writer.WriteLine("            <td style=""width:1%;vertical-align:top""><strong>" & _
                            (dTotalPlata * _
                                CDbl(lvTheListView.SelectedItems(0).SubItems.Item(16).Text)).ToString(sZecimale) & "<strong></td>")
                    Else
                        writer.WriteLine("            <td style=""width:1%;vertical-align:top""><strong>" & _
                            dTotalPlata.ToString(sZecimale) & " " & _
                            lvTheListView.SelectedItems(0).SubItems.Item(15).Text & "<br />[" & _
                            (dTotalPlata * _
                                CDbl(lvTheListView.SelectedItems(0).SubItems.Item(16).Text)).ToString(sZecimale) & " LEI]<strong></td>")
                    End If
                Else
                    writer.WriteLine("            <td style=""width:1%;vertical-align:top""><strong>" & _
                        dTotalPlata.ToString(sZecimale) & "<strong></td>")
                End If
                writer.WriteLine("              </tr>")
                writer.WriteLine("            </table></td>")
                writer.WriteLine("        </tr>")
                ' Closes the item table, then the outer cell and row that hold it, and finally the
                ' outer frame opened just after the body tag.
                writer.WriteLine("      </table>")
                writer.WriteLine("    </td>")
                writer.WriteLine("  </tr>")
                writer.WriteLine("</table>")
            Else
                'factura fara TVA
                writer.WriteLine("	<tr >")
                writer.WriteLine("		<td valign=""top"">")
                ' Same table style as the VAT layout, with the flush edges, but with six columns.
                ' The width freed by the two VAT columns goes to wider price and value columns of
                ' 15% each.
                writer.WriteLine("			<table cellspacing=""0"" cellpadding=""2"" width=""100%"" height=""100%"" border =""1"" bordercolor=""#000"" style=""border-left:0px;border-right:0px;border-bottom:0;border-collapse: collapse;font-size:12px;margin-top:0px;margin-bottom:0px;"">")
                writer.WriteLine("				<tr align=""center"" style=""font-weight:bold;"">")
                writer.WriteLine("					<td width=""4%"" style=""border-left:0;"">Nr. crt.</td>")
                writer.WriteLine("					<td >Denumirea produselor<br />sau a serviciilor </td>")
                writer.WriteLine("					<td width=""5%"">U.M.</td>")
                writer.WriteLine("					<td width=""9%"">Cantitatea</td>")
                writer.WriteLine("					<td width=""15%"">Pret unitar</td>")
                writer.WriteLine("					<td width=""15%"" style=""border-right:0;"">Valoare</td>")
                writer.WriteLine("				</tr>")
                writer.WriteLine("				<tr align=""center"" style=""height:10px; font-style:italic; font-size:70%"">")
                ' In the numbering row, column 5 is captioned 3x4, and as in the VAT layout the
                ' cell shows the stored value field rather than a computed product.
                writer.WriteLine("					<td style=""border-left:0;"">0</td><td>1</td><td>2</td><td>3</td><td>4</td><td style=""border-right:0;"">5 (3x4)</td>")
                writer.WriteLine("				</tr>")

                'initialize & add to content
                Dim saValues As String() = Split(lvTheListView.SelectedItems.Item(0).SubItems(12).Text, "|")
                ' The item count and the running index work as in the VAT layout: the count comes
                ' from the pipes in SubItems(12), and items still occupy seven fields each.
                Dim iValues As Integer = 0
                Dim iLoopValues As Integer = 0

                'find number of iLetters (these are "columns" separators) and divide
                'for number of values
                Dim iVals As Integer = 0
                ' The count uses the same divisor of 7 as the VAT layout, because non-VAT items
                ' are stored with the same seven fields.
                For iVals = 1 To Len(lvTheListView.SelectedItems.Item(0).SubItems(12).Text)
                    If Mid(lvTheListView.SelectedItems.Item(0).SubItems(12).Text, iVals, 1) = "|" Then iValues += 1
                Next
                'divide for number of "columns"
                iValues = CInt(iValues / 7)

                'dynamically add rows
                For iLoop = 1 To (iValues)
                    writer.WriteLine("        <tr style="""">")
                    ' The row number, then name, unit and quantity, printed as stored, exactly as
                    ' in the VAT layout.
                    writer.WriteLine("          <td align=""center"" style=""border-left:0;"">" & iLoop & "</td>")
                    writer.WriteLine("          <td align=""left"">" & saValues(iLoopValues) & "</td>")
                    iLoopValues += 1
                    writer.WriteLine("          <td align=""center"">" & saValues(iLoopValues) & "</td>")
                    iLoopValues += 1
                    writer.WriteLine("          <td align=""center"">" & saValues(iLoopValues) & "</td>")
                    iLoopValues += 1
                    ' The unit price from field 3, in the same three forms, chosen by whether the
                    ' rate is 1 and by bExportInLei.
                    If CDbl(lvTheListView.SelectedItems(0).SubItems.Item(16).Text) <> 1 Then
                        If bExportInLei = True Then
                            'cost unitar
                            writer.WriteLine("          <td align=""center"">" & _
                                (CDbl(saValues(iLoopValues)) * _
                                CDbl(lvTheListView.SelectedItems(0).SubItems.Item(16).Text)).ToString(sZecimale) & _
                                "</td>")
                        Else
                            writer.WriteLine("          <td align=""center"">" & _
                                CDbl(saValues(iLoopValues)).ToString(sZecimale) & " " & _
                                lvTheListView.SelectedItems(0).SubItems.Item(15).Text & "<br />[" & _
                                (CDbl(saValues(iLoopValues)) * _
                                CDbl(lvTheListView.SelectedItems(0).SubItems.Item(16).Text)).ToString(sZecimale) & " LEI]" & _
                                "</td>")
                        End If
                    Else
                        writer.WriteLine("          <td align=""center"">" & _
                            CDbl(saValues(iLoopValues)).ToString(sZecimale) & _
                            "</td>")
                    End If
                    ' Moves from the unit price at field 3 to the value at field 4. The non-VAT
                    ' table prints the value straight after the price.
                    iLoopValues += 1
                    ' The line value in field 4 takes the same forms and is the only figure added
                    ' to a total in this layout.
                    If CDbl(lvTheListView.SelectedItems(0).SubItems.Item(16).Text) <> 1 Then
                        If bExportInLei = True Then
                            writer.WriteLine("          <td align=""center"">" & _
                                (CDbl(saValues(iLoopValues)) * _
                                CDbl(lvTheListView.SelectedItems(0).SubItems.Item(16).Text)).ToString(sZecimale) & _
                                "</td>")
                        Else
                            writer.WriteLine("          <td align=""center"">" & _
                                CDbl(saValues(iLoopValues)).ToString(sZecimale) & " " & _
                                lvTheListView.SelectedItems(0).SubItems.Item(15).Text & "<br />[" & _
                                (CDbl(saValues(iLoopValues)) * _
                                CDbl(lvTheListView.SelectedItems(0).SubItems.Item(16).Text)).ToString(sZecimale) & " LEI]" & _
                                "</td>")
                        End If
                    Else
                        writer.WriteLine("          <td align=""center"">" & _
                            CDbl(saValues(iLoopValues)).ToString(sZecimale) & _
                            "</td>")
                    End If
                    'add to subtotal
                    dTotal += CDbl(saValues(iLoopValues))
                    ' Together with the += 2 below, this moves from field 4 to field 7, the start
                    ' of the next item. The VAT rate and VAT value in fields 5 and 6 are never
                    ' read here, but the stored item still has to carry them.
                    iLoopValues += 1
                    'no TVA --> add 0 to TVA total
                    dTotalTVA += 0
                    iLoopValues += 2
                    writer.WriteLine("        </tr>")
                Next

                ' dTotalTVA is still 0 here, so the amount due equals dTotal: line values of 100
                ' and 50 give an amount due of 150.
                dTotalPlata = dTotal + dTotalTVA

                ' The spacer row here has six cells to match the six columns of the non-VAT table.
                If lvTheListView.SelectedItems.Item(0).SubItems(3).Text <> "" Or lvTheListView.SelectedItems.Item(0).SubItems(13).Text <> "" Then
                    writer.WriteLine("<tr height=""90%"" style=""font-size:1px""><td style=""border-left:0px;"">&nbsp;</td><td>&nbsp;</td><td>&nbsp;</td><td>&nbsp;</td><td>&nbsp;</td><td style=""border-right:0px;"">&nbsp;</td></tr>")
                    writer.WriteLine("	            <tr>")
                    writer.WriteLine("		            <td style=""padding:2px;border-left:0;border-right:0"" colspan=""8"">")
                    If lvTheListView.SelectedItems.Item(0).SubItems(3).Text <> "" Then
                        writer.WriteLine("		            Data scadentă: " & lvTheListView.SelectedItems(0).SubItems.Item(3).Text & "<br />")
                    End If
                    If lvTheListView.SelectedItems.Item(0).SubItems(13).Text <> "" Then
                        writer.WriteLine(lvTheListView.SelectedItems(0).SubItems.Item(13).Text)
                    End If
                    writer.WriteLine("		            </td>")
                    writer.WriteLine("	            </tr>")
                End If
                writer.WriteLine("        <tr style=""vertical-align:top;"">")
                ' Here the signature block spans two columns, so a cell with a colspan of 3 and
                ' the total cell fill out the six columns of the non-VAT table.
                writer.WriteLine("          <td align=""left"" colspan=""2"" rowspan=""2"" style=""vertical-align:top;border-left:0px;border-bottom:0px;padding:0""><table cellspacing=""0"" cellpadding=""2"" border=""0"" width=""100%"" style=""border-collapse: collapse;font-size:12px;height:100%"">")
                writer.WriteLine("              <tr style=""vertical-align:top;"">")
                ' The caption for the supplier's signature and stamp, with the drawn-up-by block
                ' added below it when one is stored.
                writer.WriteLine("                <td style=""border-right:1px #000 solid;""><p>Semnătura si stampila furnizorului</p>")

                ' The drawn-up-by rule is the same as in the VAT layout: SubItems(20) holds five
                ' pipe-separated fields, and "||||" means there is nothing to print.
                If lvTheListView.SelectedItems.Item(0).SubItems(20).Text <> "||||" Then
                    Dim asIntocmit() As String = Split(lvTheListView.SelectedItems.Item(0).SubItems(20).Text, "|")
                    writer.WriteLine("                  <p>&nbsp;</p>")
                    writer.WriteLine("                <p class=""style2"">Intocmit de:<br />" & _
                        asIntocmit(0) & "<br />" & _
                        asIntocmit(1) & " seria " & asIntocmit(2) & " nr. " & _
                        asIntocmit(3) & "<br /> CNP: " & asIntocmit(4) & "</p>")
                End If

                ' Ends the signature cell. The expedition cell follows in the same inner row,
                ' reading SubItems(11) under the same rule of at least eight fields.
                writer.WriteLine("				</td>")

                'initialize & add to content
                Dim saValuesExpd As String() = Split(lvTheListView.SelectedItems.Item(0).SubItems(11).Text, "|")

                'dynamically add rows
                writer.WriteLine("                <td style=""width:65%"">Date privind expeditia<br />Numele delegatului " & _
                            saValuesExpd(0) & "<br />B.I./C.I. seria " & _
                            saValuesExpd(1) & " nr. " & saValuesExpd(2) & "<br />eliberat(ă) de " & saValuesExpd(3) & "<br />Mijlocul de transport " & _
                            saValuesExpd(4) & " nr. " & saValuesExpd(5) & "<br />Expedierea s-a făcut în prezenţa noastră la<br />data de " & _
                            saValuesExpd(6) & " ora " & saValuesExpd(7) & "<br />Semnăturile .....................................................</td>")
                writer.WriteLine("              </tr>")
                writer.WriteLine("            </table></td>")
                ' The two-column signature block covers columns 1 and 2, and this caption for the
                ' receipt signature covers columns 3 to 5. The total table that follows therefore
                ' lands in column 6, under Valoare.
                writer.WriteLine("<td align=""left"" colspan=""3"" style="""">Semnătura de primire </td>")
                writer.WriteLine("          <td align=""left"" style=""""><table cellspacing=""0"" cellpadding=""0"" border=""0"" width=""100%"" style=""border-collapse: collapse;font-size:14px;"">")
                writer.WriteLine("            <tr style=""font-size:14px"">")
                ' Only the amount due is shown in this layout. There are no separate cells for the
                ' value total and the VAT total.
                writer.WriteLine("              <td style=""width:1%;vertical-align:top"">Total de plata</td>")
                writer.WriteLine("            </tr>")
                writer.WriteLine("            <tr style=""font-size:14px"">")
                writer.WriteLine("              <td style=""width:1%;vertical-align:top"">&nbsp;</td>")
                writer.WriteLine("            </tr>")
                writer.WriteLine("            <tr style=""font-size:14px"">")
                ' The amount due is printed in the same three forms; with no VAT it is simply the
                ' sum of the printed line values.
                If CDbl(lvTheListView.SelectedItems(0).SubItems.Item(16).Text) <> 1 Then
                    If bExportInLei = True Then
                        writer.WriteLine("            <td style=""width:1%;vertical-align:top""><strong>" & _
                            (dTotalPlata * _
                                CDbl(lvTheListView.SelectedItems(0).SubItems.Item(16).Text)).ToString(sZecimale) & "<strong></td>")
                    Else
                        writer.WriteLine("            <td style=""width:1%;vertical-align:top""><strong>" & _
                            dTotalPlata.ToString(sZecimale) & " " & _
                            lvTheListView.SelectedItems(0).SubItems.Item(15).Text & "<br />[" & _
                            (dTotalPlata * _
                                CDbl(lvTheListView.SelectedItems(0).SubItems.Item(16).Text)).ToString(sZecimale) & " LEI]<strong></td>")
                    End If
                Else
                    writer.WriteLine("            <td style=""width:1%;vertical-align:top""><strong>" & _
                        dTotalPlata.ToString(sZecimale) & "<strong></td>")
                End If
                writer.WriteLine("            </tr>")
                writer.WriteLine("          </table></td>")
                writer.WriteLine("        </tr>")
                writer.WriteLine("      </table>")
                writer.WriteLine("    </td>")
                writer.WriteLine("  </tr>")
                ' Closes the item table, its outer row and the outer frame, as at the end of the
                ' VAT branch.
                writer.WriteLine("</table>")
            End If

            ' A receipt is appended to the same file only when the invoice has a receipt number in
            ' SubItems(17). Its series and date come from SubItems(18) and SubItems(19).
            If lvTheListView.SelectedItems.Item(0).SubItems(17).Text <> "" Then
                'chitanta
                writer.WriteLine("<p>&nbsp; </p>")
                ' The receipt is a second bordered table, placed after a spacer paragraph and
                ' written into the same HTML file below the invoice.
                writer.WriteLine("<table width=""100%"" border=""1"" cellpadding=""0"" cellspacing=""0"" style=""border-collapse:collapse; border-color:#000000; font-size:12px; font-family:Arial, sans-serif;"">")
                writer.WriteLine("  <tr>")
                writer.WriteLine("    <td style=""border-bottom:0;""><table width=""100%"" border=""0"" cellpadding=""0"" cellspacing=""0"">")
                writer.WriteLine("        <tr>")
                ' The left 35% cell holds the supplier block of the receipt. It uses the same
                ' settings as the invoice header but shows no bank accounts.
                writer.WriteLine("          <td width=""35%"" height=""38"" valign=""top"" style=""padding:5px; font-size:12px;""><table width=""100%"" border=""0"" cellspacing=""0"" cellpadding=""0"" style=""font-size:12px;"">")
                writer.WriteLine("              <tr style=""font-size:14px;"">")
                writer.WriteLine("                <td width=""5%"" style=""vertical-align:top;""><strong>Furnizor:</strong></td>")
                writer.WriteLine("                <td width=""1%"">&nbsp;</td>")
                ' In demo mode an empty Denumire leaves the name cell blank instead of printing
                ' DEMO on its own. Outside demo mode, GeneralProc.sDenumireFirma is used, as in
                ' the invoice header.
                If GeneralProc.bDemoVersion Then
                    If oSettings.GetSetting("Denumire") <> "" Then
                        writer.WriteLine("                <td width=""94%"">" & oSettings.GetSetting("Denumire") & " DEMO</td>")
                    Else
                        writer.WriteLine("                <td width=""94%""></td>")
                    End If
                Else
                    writer.WriteLine("                <td width=""94%"">" & GeneralProc.sDenumireFirma & "</td>")
                End If
                writer.WriteLine("              </tr>")
                writer.WriteLine("              <tr>")
                writer.WriteLine("                <td><strong>Nr.&nbsp;Reg.&nbsp;Com.:</strong></td>")
                writer.WriteLine("                <td>&nbsp;</td>")
                ' On the receipt, each supplier setting writes an empty cell when it has no value,
                ' while the row and its label are still written.
                If oSettings.GetSetting("NrRegCom") <> "" Then
                    writer.WriteLine("                <td>" & oSettings.GetSetting("NrRegCom") & "</td>")
                Else
                    writer.WriteLine("                <td></td>")
                End If
                writer.WriteLine("              </tr>")
                writer.WriteLine("              <tr>")
                writer.WriteLine("                <td><strong>C.I.F.:</strong></td>")
                writer.WriteLine("                <td>&nbsp;</td>")
                If oSettings.GetSetting("CIF") <> "" Then
                    writer.WriteLine("                <td>" & oSettings.GetSetting("CIF") & "</td>")
                Else
                    writer.WriteLine("                <td></td>")
                End If
                writer.WriteLine("              </tr>")
                writer.WriteLine("              <tr>")
                writer.WriteLine("                <td style=""vertical-align:top;""><strong>Sediul:</strong></td>")
                writer.WriteLine("                <td>&nbsp;</td>")
                If oSettings.GetSetting("Sediul") <> "" Then
                    writer.WriteLine("                <td>" & oSettings.GetSetting("Sediul") & "</td>")
                Else
                    writer.WriteLine("                <td></td>")
                End If
                writer.WriteLine("              </tr>")
                writer.WriteLine("              <tr>")
                writer.WriteLine("                <td><strong>Judeţul:</strong></td>")
                writer.WriteLine("                <td>&nbsp;</td>")
                If oSettings.GetSetting("Judetul") <> "" Then
                    writer.WriteLine("                <td>" & oSettings.GetSetting("Judetul") & "</td>")
                Else
                    writer.WriteLine("                <td></td>")
                End If
                writer.WriteLine("              </tr>")
                writer.WriteLine("              <tr>")
                writer.WriteLine("                <td><strong>Capital&nbsp;Social:</strong></td>")
                writer.WriteLine("                <td>&nbsp;</td>")
                If oSettings.GetSetting("CapitalSocial") <> "" Then
                    writer.WriteLine("                <td>" & oSettings.GetSetting("CapitalSocial") & "</td>")
                Else
                    writer.WriteLine("                <td></td>")
                End If
                writer.WriteLine("              </tr>")
                ' Unlike the invoice header, where this row is always written, the AlteInformatii
                ' row is added here only when the setting has text.
                If oSettings.GetSetting("AlteInformatii") <> "" Then
                    writer.WriteLine("              <tr>")
                    writer.WriteLine("                    <td colspan=""3"" style=""vertical-align:top;"">" & oSettings.GetSetting("AlteInformatii") & "</td>")
                    writer.WriteLine("              </tr>")
                End If
                writer.WriteLine("              <tr>")
                writer.WriteLine("                <td>&nbsp;</td>")
                writer.WriteLine("              </tr>")
                writer.WriteLine("            </table></td>")
                ' The middle 30% cell holds a small spacer row, the receipt heading, and the
                ' bordered box with the receipt's number, series and date.
                writer.WriteLine("          <td width=""30%"" style=""text-align:center""><table width=""100%"" border=""0"" cellspacing=""0"" cellpadding=""0"" style=""font-size:12px;"">")
                writer.WriteLine("              <tr>")
                writer.WriteLine("                <td height=""10"" style=""text-align:center; vertical-align:middle;"">&nbsp;</td>")
                writer.WriteLine("              </tr>")
                writer.WriteLine("              <tr>")
                If GeneralProc.bDemoVersion Then
                    writer.WriteLine("                <td><div align=""center"" class=""style1"" style=""font-size:20px;""><strong>CHITANTÃ DEMO</strong></div></td>")
                Else
                    writer.WriteLine("                <td><div align=""center"" class=""style1"" style=""font-size:20px;""><strong>CHITANTÃ</strong></div></td>")
                End If
                writer.WriteLine("              </tr>")
                writer.WriteLine("              <tr>")
                writer.WriteLine("                <td height=""77""><table width=""100%"" cellspacing=""0"" cellpadding=""0"" style=""border:1px solid #000; border-color:#000000; font-size:12px;text-align:left"">")
                writer.WriteLine("                    <tr>")
                writer.WriteLine("                      <td style=""padding:3px;""><strong>Numar:</strong>&nbsp;" & lvTheListView.SelectedItems.Item(0).SubItems.Item(17).Text & "</td>")
                writer.WriteLine("                    </tr>")
                writer.WriteLine("                    <tr>")
                writer.WriteLine("                      <td style=""padding:3px;""><strong>Serie:</strong>&nbsp;&nbsp;" & lvTheListView.SelectedItems.Item(0).SubItems.Item(18).Text & "</td>")
                writer.WriteLine("                    </tr>")
                writer.WriteLine("                    <tr>")
                writer.WriteLine("                      <td style=""padding:3px;""><strong>Data:</strong>&nbsp;&nbsp;" & lvTheListView.SelectedItems.Item(0).SubItems.Item(19).Text & "</td>")
                writer.WriteLine("                    </tr>")
                writer.WriteLine("                  </table></td>")
                writer.WriteLine("              </tr>")
                writer.WriteLine("            </table></td>")
                ' An empty right-hand 35% cell keeps the same three-cell split as the invoice
                ' header.
                writer.WriteLine("          <td width=""35%"" style=""padding:5px;"" valign=""middle"" align=""center"">&nbsp;</td>")
                writer.WriteLine("        </tr>")
                writer.WriteLine("      </table></td>")
                ' Ends the receipt's header row. The payer details and the amount go into a second
                ' row of the same table.
                writer.WriteLine("  </tr>")

                ' An iPoint of 1 marks that no comma was found. The scan below overwrites it with
                ' the position of the last comma, if there is one.
                Dim iPoint As Integer = 1
                Dim iPointLoop As Integer

                Dim sCur1 As String
                Dim sCur2 As String
                Dim sAmount As String

                ' The receipt amount is always in lei: whenever the rate is not 1, the total is
                ' multiplied by it, whatever bExportInLei says. Example: 238 at rate 5 gives 1190.
                If CDbl(lvTheListView.SelectedItems(0).SubItems.Item(16).Text) <> 1 Then
                    sAmount = (dTotalPlata * _
                        CDbl(lvTheListView.SelectedItems(0).SubItems.Item(16).Text)).ToString(sZecimale)
                Else
                    ' With a rate of 1 the amount due is used as it is, only formatted with
                    ' sZecimale, so both branches produce text in the same format for the comma
                    ' scan.
                    sAmount = dTotalPlata.ToString(sZecimale)
                End If

                Dim sLiteraRON As String

                ' Takes the position of the last comma in the formatted amount as the decimal
                ' separator. iPoint stays 1 when there is no comma. This depends on ToString
                ' producing a comma for decimals; with a dot, the whole amount goes through the
                ' first branch.
                For iPointLoop = 1 To Len(sAmount)
                    If Mid(sAmount, iPointLoop, 1) = "," Then
                        iPoint = iPointLoop
                    End If
                Next
                If iPoint = 1 Then
                    ' With no comma found, the whole amount is turned back into a number with
                    ' CDbl, spelled once by Num2Words.GetAllLitera, and lei is appended directly.
                    sLiteraRON = Num2Words.GetAllLitera(CDbl(sAmount)) & "lei"
                Else
                    ' Example: "238,50" gives iPoint 4, sCur1 "238," with the comma kept, and
                    ' sCur2 "50".
                    sCur1 = Mid(sAmount, 1, iPoint)
                    sCur2 = Mid(sAmount, iPoint + 1, Len(sAmount) - iPoint)
                    ' When the fractional digits are all zero, as in "238,00", the amount is
                    ' spelled as whole lei only. Otherwise lei and bani are spelled separately,
                    ' for example 238 lei and 50 bani.
                    If Val(sCur2) = 0 Then
                        ' CDbl(sAmount) turns the formatted text back into a number, so in a
                        ' culture whose decimal separator is the comma, 238,00 is spelled as 238.
                        sLiteraRON = Num2Words.GetAllLitera(CDbl(sAmount)) & "lei"
                    Else
                        ' Nothing is inserted between GetAllLitera's output and "leisi" or "bani",
                        ' so any spacing has to come from that function.
                        sLiteraRON = Num2Words.GetAllLitera(CDbl(sCur1)) & "leisi" & _
                                        Num2Words.GetAllLitera(CDbl(sCur2)) & "bani"
                    End If
                End If

                ' The second row of the receipt table lists who paid, the address, the amount in
                ' figures and in words, and what the payment is for.
                writer.WriteLine("  <tr>")
                writer.WriteLine("    <td style=""border:0; padding:5px;""><table width=""100%"" style=""font-size:12px;"">")
                writer.WriteLine("        <tr>")
                writer.WriteLine("          <td width=""9%""><strong>Am&nbsp;primit&nbsp;de&nbsp;la:</strong></td>")
                writer.WriteLine("          <td width=""1%"">&nbsp;</td>")
                ' The payer on the receipt is the invoice buyer: name from SubItems(4), CIF from
                ' SubItems(6), trade register number from SubItems(5), and address from
                ' SubItems(7) below.
                If GeneralProc.bDemoVersion Then
                    writer.WriteLine("          <td width=""90%"">" & lvTheListView.SelectedItems.Item(0).SubItems.Item(4).Text & " DEMO, CIF/CUI/CNP: " & lvTheListView.SelectedItems.Item(0).SubItems.Item(6).Text & ", Nr. ORC: " & lvTheListView.SelectedItems.Item(0).SubItems.Item(5).Text & "</td>")
                Else
                    writer.WriteLine("          <td width=""90%"">" & lvTheListView.SelectedItems.Item(0).SubItems.Item(4).Text & " CIF/CUI/CNP: " & lvTheListView.SelectedItems.Item(0).SubItems.Item(6).Text & ", Nr. ORC: " & lvTheListView.SelectedItems.Item(0).SubItems.Item(5).Text & "</td>")
                End If
                writer.WriteLine("        </tr>")
                writer.WriteLine("        <tr>")
                writer.WriteLine("          <td style=""vertical-align:top;""><strong>Adresa:</strong></td>")
                writer.WriteLine("          <td>&nbsp;</td>")
                ' The payer address comes from SubItems(7), the same field shown as Sediul in the
                ' invoice's buyer block.
                writer.WriteLine("          <td>" & lvTheListView.SelectedItems.Item(0).SubItems.Item(7).Text & "</td>")
                writer.WriteLine("        </tr>")
                writer.WriteLine("        <tr>")
                writer.WriteLine("          <td colspan=""2"" style=""vertical-align:top;""><strong>Suma de:</strong></td>")
                ' The figure and the words both come from sAmount, so the printed amount and its
                ' spelling match. The figure is printed as formatted, including its comma.
                writer.WriteLine("          <td>" & sAmount & ",<strong> adică:</strong> " & sLiteraRON & "</td>")
                writer.WriteLine("        </tr>")
                writer.WriteLine("        <tr>")
                writer.WriteLine("          <td style=""vertical-align:top;""><strong>Reprezentând:</strong></td>")
                writer.WriteLine("          <td>&nbsp;</td>")
                ' The payment reason names this invoice by its number, taken from the item Text,
                ' and its series, taken from SubItems(1).
                writer.WriteLine("          <td>contravaloarea facturii numărul " & lvTheListView.SelectedItems.Item(0).Text & " seria " & lvTheListView.SelectedItems.Item(0).SubItems.Item(1).Text & "</td>")
                writer.WriteLine("        </tr>")
                writer.WriteLine("      </table>")
                ' The cashier caption is right-aligned, and its bottom padding leaves room for a
                ' signature.
                writer.WriteLine("      <p style=""text-align:right; padding-bottom:40px; padding-right:90px;""> Casier, </p></td>")
                writer.WriteLine("  </tr>")
                writer.WriteLine("</table>")
            End If
            writer.WriteLine("</body>")
            writer.WriteLine("</html>")
            ' Close ends the file here. End Using then disposes the writer that is already closed,
            ' which is harmless, and it also closes the file on the path where an exception skips
            ' this line.
            writer.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Writes the first selected item as a proforma invoice, with no series and no receipt. The
    ''' subitems sit one place lower than on the tax invoice: 1 date, 2 due date, 3 to 9 buyer data,
    ''' 10 expedition data, 11 line items, 12 note, 14 currency, 15 rate, 16 drawn-up-by data. At
    ''' least one item must be selected.
    ''' </summary>
    Public Sub ExportaPrfHTML(ByVal sFileName As String, _
                                ByVal lvTheListView As ListView)
        'export an invoice in HTML format
        Dim iLoop As Integer
        ' Same settings source as the tax invoice; the supplier block below reads the same keys
        ' from it.
        Dim oSettings As New AppSettings(AppSettings.Config.PrivateFile)
        ' The bTipDoarLEI rule is the same as for the tax invoice: empty means the invoice
        ' currency, and anything else must convert with CBool.
        Dim bExportInLei As Boolean

        'initialize export in other currency
        If oSettings.GetSetting("bTipDoarLEI") = "" Then
            bExportInLei = False
        Else
            bExportInLei = CBool(oSettings.GetSetting("bTipDoarLEI"))
        End If


        ' The totals are kept in the proforma currency and are filled only by the item loop of the
        ' chosen layout. A proforma has no receipt, so only the totals rows read them.
        Dim dTotal As Double = 0
        Dim dTotalTVA As Double = 0
        Dim dTotalPlata As Double = 0

        ' Opening the writer on a path replaces any existing file. The Using block disposes the
        ' writer even if a subitem lookup or a CDbl conversion throws partway through.
        Using writer As New System.IO.StreamWriter(sFileName)
            writer.WriteLine("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
            writer.WriteLine("<html xmlns=""http://www.w3.org/1999/xhtml"">")
            writer.WriteLine("<head>")
            writer.WriteLine("<meta http-equiv=""Content-Type"" content=""text/html; charset=utf-8"">")
            ' The title has a number and a date only. A proforma carries no series, so SubItems(1)
            ' here is the date, not a series as on the tax invoice.
            writer.WriteLine("<title>Factură proformă numărul " & _
                lvTheListView.SelectedItems.Item(0).Text & " din " & _
                lvTheListView.SelectedItems.Item(0).SubItems(1).Text & "</title>")
            writer.WriteLine("</head>")
            writer.WriteLine("")
            writer.WriteLine("<body>")
            writer.WriteLine("<table cellspacing=""0"" cellpadding=""0"" width=""100%"" style=""border:1px solid #000;font-size:12px;font-family:Arial, sans-serif;"">")
            writer.WriteLine("	<tr>")
            writer.WriteLine("		<td valign=""top"" height=""100"">")
            writer.WriteLine("			<table cellspacing=""2"" cellpadding=""5"" width=""100%"" style=""vertical-align:top;font-size:12px;"">")
            writer.WriteLine("				<tr>")
            writer.WriteLine("				  <td width=""35%"" style=""vertical-align:top;"">")
            writer.WriteLine("					  <table width=""100%"" border=""0"" cellspacing=""0"" cellpadding=""0"" style=""font-size:11px;vertical-align:top;"">")
            writer.WriteLine("						  <tr style=""font-size:14px;"">")
            ' From here down to the AlteInformatii row, the supplier block uses the same markup
            ' and the same settings as in ExportaFacHTML, including the demo-mode name rule.
            If GeneralProc.bDemoVersion Then
                writer.WriteLine("							  <td width=""400"" colspan=""3""><strong>Furnizor:</strong> " & oSettings.GetSetting("Denumire") & " DEMO</td>")
            Else
                writer.WriteLine("							  <td width=""400"" colspan=""3""><strong>Furnizor:</strong> " & GeneralProc.sDenumireFirma & "</td>")
            End If
            writer.WriteLine("						  </tr>")
            writer.WriteLine("						  <tr style=""vertical-align:top;"">")
            writer.WriteLine("							  <td width=""100""><strong>Nr. Reg. Com.:</strong> </td>")
            writer.WriteLine("							  <td width=""0"">&nbsp;</td>")
            writer.WriteLine("							  <td width=""300""> " & oSettings.GetSetting("NrRegCom") & "</td>")
            writer.WriteLine("						  </tr>")
            writer.WriteLine("						  <tr style=""vertical-align:top;"">")
            writer.WriteLine("							  <td><strong>C.I.F.:</strong></td>")
            writer.WriteLine("							  <td>&nbsp;</td>")
            writer.WriteLine("							  <td> " & oSettings.GetSetting("CIF") & "</td>")
            writer.WriteLine("						  </tr>")
            writer.WriteLine("						  <tr style=""vertical-align:top;"">")
            writer.WriteLine("							  <td><strong>Sediul:</strong></td>")
            writer.WriteLine("							  <td>&nbsp;</td>")
            writer.WriteLine("							  <td> " & oSettings.GetSetting("Sediul") & "</td>")
            writer.WriteLine("						  </tr>")
            writer.WriteLine("						  <tr style=""vertical-align:top;"">")
            writer.WriteLine("							  <td><strong>Judeţul:</strong></td>")
            writer.WriteLine("							  <td>&nbsp;</td>")
            writer.WriteLine("							  <td> " & oSettings.GetSetting("Judetul") & "</td>")
            writer.WriteLine("						  </tr>")
            If oSettings.GetSetting("Valuta1") <> "" Then
                writer.WriteLine("						  <tr style=""vertical-align:top;"">")
                writer.WriteLine("							  <td><strong>IBAN (" & oSettings.GetSetting("Valuta1") & "): </strong></td>")
                writer.WriteLine("							  <td>&nbsp;</td>")
                writer.WriteLine("							  <td> " & oSettings.GetSetting("IBAN1") & "</td>")
                writer.WriteLine("						  </tr>")
            Else
                writer.WriteLine("						  <tr style=""vertical-align:top;"">")
                writer.WriteLine("							  <td><strong>IBAN:</strong></td>")
                writer.WriteLine("							  <td>&nbsp;</td>")
                writer.WriteLine("							  <td> " & oSettings.GetSetting("IBAN1") & "</td>")
                writer.WriteLine("						  </tr>")
            End If
            writer.WriteLine("						  <tr style=""vertical-align:top;"">")
            writer.WriteLine("							  <td><strong>Banca:</strong></td>")
            writer.WriteLine("							  <td>&nbsp;</td>")
            writer.WriteLine("							  <td> " & oSettings.GetSetting("Banca1") & "</td>")
            writer.WriteLine("						  </tr>")
            ' As on the tax invoice, accounts 2 and 3 each appear only when their own IBAN setting
            ' is filled in.
            If oSettings.GetSetting("IBAN2") <> "" Then
                If oSettings.GetSetting("Valuta2") <> "" Then
                    writer.WriteLine("						  <tr style=""vertical-align:top;"">")
                    writer.WriteLine("							  <td><strong>IBAN (" & oSettings.GetSetting("Valuta2") & "): </strong></td>")
                    writer.WriteLine("							  <td>&nbsp;</td>")
                    writer.WriteLine("							  <td> " & oSettings.GetSetting("IBAN2") & "</td>")
                    writer.WriteLine("						  </tr>")
                Else
                    writer.WriteLine("						  <tr style=""vertical-align:top;"">")
                    writer.WriteLine("							  <td><strong>IBAN:</strong></td>")
                    writer.WriteLine("							  <td>&nbsp;</td>")
                    writer.WriteLine("							  <td> " & oSettings.GetSetting("IBAN2") & "</td>")
                    writer.WriteLine("						  </tr>")
                End If
                writer.WriteLine("						  <tr style=""vertical-align:top;"">")
                writer.WriteLine("							  <td><strong>Banca:</strong></td>")
                writer.WriteLine("							  <td>&nbsp;</td>")
                writer.WriteLine("							  <td> " & oSettings.GetSetting("Banca2") & "</td>")
                writer.WriteLine("						  </tr>")
            End If
            If oSettings.GetSetting("IBAN3") <> "" Then
                If oSettings.GetSetting("Valuta3") <> "" Then
                    writer.WriteLine("						  <tr style=""vertical-align:top;"">")
                    writer.WriteLine("							  <td><strong>IBAN (" & oSettings.GetSetting("Valuta3") & "): </strong></td>")
                    writer.WriteLine("							  <td>&nbsp;</td>")
                    writer.WriteLine("							  <td> " & oSettings.GetSetting("IBAN3") & "</td>")
                    writer.WriteLine("						  </tr>")
                Else
                    writer.WriteLine("						  <tr style=""vertical-align:top;"">")
                    writer.WriteLine("							  <td><strong>IBAN:</strong></td>")
                    writer.WriteLine("							  <td>&nbsp;</td>")
                    writer.WriteLine("							  <td> " & oSettings.GetSetting("IBAN3") & "</td>")
                    writer.WriteLine("						  </tr>")
                End If
                writer.WriteLine("						  <tr style=""vertical-align:top;"">")
                writer.WriteLine("							  <td><strong>Banca:</strong></td>")
                writer.WriteLine("							  <td>&nbsp;</td>")
                writer.WriteLine("							  <td> " & oSettings.GetSetting("Banca3") & "</td>")
                writer.WriteLine("						  </tr>")
            End If
            writer.WriteLine("						  <tr style=""vertical-align:top;"">")
            writer.WriteLine("							  <td><strong>Capital social:</strong></td>")
            writer.WriteLine("							  <td>&nbsp;</td>")
            writer.WriteLine("							  <td> " & oSettings.GetSetting("CapitalSocial") & "</td>")
            writer.WriteLine("						  </tr>")
            writer.WriteLine("						  <tr style=""vertical-align:top;"">")
            writer.WriteLine("							  <td width=""400"" colspan=""3"">" & oSettings.GetSetting("AlteInformatii") & "</td>")
            writer.WriteLine("						  </tr>")
            writer.WriteLine("						</table>")
            writer.WriteLine("					</td>")
            ' The proforma heading does not depend on the VAT marker; only the item table below
            ' switches between the two layouts.
            If GeneralProc.bDemoVersion Then
                writer.WriteLine("				  	<td width=""30%"" style=""text-align:center; font-weight:bold; font-size:20px;"">FACTURĂ PROFORMĂ DEMO</td>")
            Else
                writer.WriteLine("				  	<td width=""30%"" style=""text-align:center; font-weight:bold; font-size:20px;"">FACTURĂ PROFORMĂ</td>")
            End If
            writer.WriteLine("				    <td width=""35%"" style=""vertical-align:top;"">")
            writer.WriteLine("				  		<table style=""font-size:11px; vertical-align:top;"" cellpadding=""0"" cellspacing=""0"">")
            writer.WriteLine("							<tr style=""font-size:14px; vertical-align:top;"">")
            If GeneralProc.bDemoVersion Then
                ' The buyer name comes from SubItems(3), one position lower than on the tax
                ' invoice, with DEMO appended in demo mode.
                writer.WriteLine("								<td colspan=""3""><strong>Cumpărător:</strong> " & lvTheListView.SelectedItems(0).SubItems.Item(3).Text & " DEMO</td>")
            Else
                writer.WriteLine("								<td colspan=""3""><strong>Cumpărător:</strong> " & lvTheListView.SelectedItems(0).SubItems.Item(3).Text & "</td>")
            End If
            writer.WriteLine("							</tr>")
            writer.WriteLine("							<tr style=""vertical-align:top;"">")
            writer.WriteLine("								<td width=""100""><strong>Nr. Reg. Com.:</strong></td>")
            writer.WriteLine("								<td width=""0"">&nbsp;</td>")
            ' The buyer's trade register number, CIF, address, county, IBAN and bank follow in
            ' SubItems(4) to SubItems(9).
            writer.WriteLine("								<td width=""300"">" & lvTheListView.SelectedItems(0).SubItems.Item(4).Text & "</td>")
            writer.WriteLine("							</tr>")
            writer.WriteLine("							<tr style=""vertical-align:top;"">")
            writer.WriteLine("								<td><strong>CIF/CNP:</strong></td>")
            writer.WriteLine("								<td>&nbsp;</td>")
            writer.WriteLine("								<td> " & lvTheListView.SelectedItems(0).SubItems.Item(5).Text & "</td>")
            writer.WriteLine("							</tr>")
            writer.WriteLine("							<tr style=""vertical-align:top;"">")
            writer.WriteLine("								<td><strong>Sediul:</strong></td>")
            writer.WriteLine("								<td>&nbsp;</td>")
            writer.WriteLine("								<td> " & lvTheListView.SelectedItems(0).SubItems.Item(6).Text & "</td>")
            writer.WriteLine("							</tr>")
            writer.WriteLine("							<tr style=""vertical-align:top;"">")
            writer.WriteLine("								<td><strong>Judeţul:</strong></td>")
            writer.WriteLine("								<td>&nbsp;</td>")
            writer.WriteLine("								<td> " & lvTheListView.SelectedItems(0).SubItems.Item(7).Text & "</td>")
            writer.WriteLine("							</tr>")
            writer.WriteLine("							<tr style=""vertical-align:top;"">")
            writer.WriteLine("								<td><strong>IBAN:</strong></td>")
            writer.WriteLine("								<td>&nbsp;</td>")
            writer.WriteLine("								<td> " & lvTheListView.SelectedItems(0).SubItems.Item(8).Text & "</td>")
            writer.WriteLine("							</tr>")
            writer.WriteLine("							<tr style=""vertical-align:top;"">")
            writer.WriteLine("								<td><strong>Banca:</strong></td>")
            writer.WriteLine("								<td>&nbsp;</td>")
            writer.WriteLine("								<td> " & lvTheListView.SelectedItems(0).SubItems.Item(9).Text & "</td>")
            writer.WriteLine("							</tr>")
            writer.WriteLine("						</table>")
            writer.WriteLine("					</td>")
            writer.WriteLine("				</tr>")
            writer.WriteLine("				<tr>")
            writer.WriteLine("				  <td width=""35%"" style=""vertical-align:bottom;""></td>")
            writer.WriteLine("					<td style=""padding-bottom:2px;"">")
            writer.WriteLine("						<table width=""100%"" cellpadding=""2"" cellspacing=""0"" style=""border:1px solid #000;font-size:12px"">")
            writer.WriteLine("						<tr>")
            ' The number box has no Serie row: the number is the item Text and the date is
            ' SubItems(1).
            writer.WriteLine("						  <td align=""left""><strong>Numar:</strong>&nbsp;" & lvTheListView.SelectedItems(0).Text & "&nbsp;</td>")
            writer.WriteLine("						  </tr>")
            writer.WriteLine("						<tr>")
            writer.WriteLine("						  <td align=""left""><strong>Data (ziua, luna, anul):&nbsp;</strong>" & lvTheListView.SelectedItems(0).SubItems.Item(1).Text & "</td>")
            writer.WriteLine("						  </tr>")
            writer.WriteLine("						</table>")
            writer.WriteLine("					</td>")
            writer.WriteLine("					<td style=""text-align:right; vertical-align:bottom; "">")
            ' The currency note reads LEI when bExportInLei is set. Otherwise it shows the code
            ' from SubItems(14) and adds the rate from SubItems(15) unless that rate is 1.
            If bExportInLei = True Then
                writer.WriteLine("						<strong>Moneda: </strong>LEI")
            Else
                ' The rate is read from SubItems(15) and the currency code from SubItems(14). A
                ' rate of 1 shows only the code.
                If CDbl(lvTheListView.SelectedItems(0).SubItems.Item(15).Text) <> 1 Then
                    writer.WriteLine("						<strong>Moneda: </strong>" & lvTheListView.SelectedItems(0).SubItems.Item(14).Text & " (1 " & lvTheListView.SelectedItems(0).SubItems.Item(14).Text & " = " & lvTheListView.SelectedItems(0).SubItems.Item(15).Text & " LEI)")
                Else
                    writer.WriteLine("						<strong>Moneda: </strong>" & lvTheListView.SelectedItems(0).SubItems.Item(14).Text)
                End If
            End If
            writer.WriteLine("				</tr>")
            writer.WriteLine("			</table>	")
            writer.WriteLine("		</td>")
            writer.WriteLine("	</tr>")
            ' The VAT marker is searched for in SubItems(11), which holds the items in this
            ' layout.
            If InStr(1, lvTheListView.SelectedItems.Item(0).SubItems(11).Text, "Neplătitor T.V.A.", CompareMethod.Text) = 0 Then
                'factura fiscala
                writer.WriteLine("	<tr >")
                writer.WriteLine("		<td valign=""top"">")
                ' The eight-column VAT item table, with the same markup as on the tax invoice.
                writer.WriteLine("			<table cellspacing=""0"" cellpadding=""2"" width=""100%"" height=""100%"" border =""1"" bordercolor=""#000"" style=""border-left:0px;border-right:0px;border-bottom:0;border-collapse: collapse;font-size:12px;margin-top:0px;margin-bottom:0px;"">")
                writer.WriteLine("				<tr align=""center"" style=""font-weight:bold;"">")
                writer.WriteLine("					<td width=""4%"" style=""border-left:0;"">Nr. crt.</td>")
                writer.WriteLine("					<td >Denumirea produselor<br />sau a serviciilor </td>")
                writer.WriteLine("					<td width=""5%"">U.M.</td>")
                writer.WriteLine("					<td width=""9%"">Cantitatea</td>")
                writer.WriteLine("					<td width=""11%"">Pret unitar<br />(fără T.V.A.)</td>")
                writer.WriteLine("					<td width=""12%"">Cota T.V.A.</td>")
                writer.WriteLine("					<td width=""11%"">Valoarea</td>")
                writer.WriteLine("					<td width=""11%"" style=""border-right:0;"">Valoarea T.V.A.</td>")
                writer.WriteLine("				</tr>")
                writer.WriteLine("				<tr align=""center"" style=""height:10px; font-style:italic; font-size:70%"">")
                writer.WriteLine("					<td style=""border-left:0;"">0</td><td>1</td><td>2</td><td>3</td><td>4</td><td>5</td><td>6 (3x4)</td><td style=""border-right:0;"">7</td>")
                writer.WriteLine("				</tr>")

                'initialize & add to content
                Dim saValues As String() = Split(lvTheListView.SelectedItems.Item(0).SubItems(11).Text, "|")
                ' The item count comes from the pipes in SubItems(11), and one running index
                ' serves all items.
                Dim iValues As Integer = 0
                Dim iLoopValues As Integer = 0

                'find number of iLetters (these are "columns" separators) and divide
                'for number of values
                Dim iVals As Integer = 0
                ' Same count rule as the tax invoice: pipes in SubItems(11) divided by 7 and
                ' rounded, with seven fields needed per item.
                For iVals = 1 To Len(lvTheListView.SelectedItems.Item(0).SubItems(11).Text)
                    If Mid(lvTheListView.SelectedItems.Item(0).SubItems(11).Text, iVals, 1) = "|" Then iValues += 1
                Next
                'divide for number of "columns"
                iValues = CInt(iValues / 7)

                'dynamically add rows
                For iLoop = 1 To (iValues)
                    ' Seven fields per item, in the same order as on the tax invoice: name, unit,
                    ' quantity, unit price, value, VAT rate, VAT value.
                    writer.WriteLine("        <tr style="""">")
                    ' The row number, then the three text fields, name, unit and quantity, printed
                    ' as stored.
                    writer.WriteLine("          <td align=""center"" style=""border-left:0;"">" & iLoop & "</td>")
                    writer.WriteLine("          <td align=""left"">" & saValues(iLoopValues) & "</td>")
                    iLoopValues += 1
                    writer.WriteLine("          <td align=""center"">" & saValues(iLoopValues) & "</td>")
                    iLoopValues += 1
                    writer.WriteLine("          <td align=""center"">" & saValues(iLoopValues) & "</td>")
                    iLoopValues += 1
                    ' The unit price in its three forms, using the proforma's rate in SubItems(15)
                    ' and its currency code in SubItems(14).
                    If CDbl(lvTheListView.SelectedItems(0).SubItems.Item(15).Text) <> 1 Then
                        If bExportInLei = True Then
                            'cost unitar
                            writer.WriteLine("          <td align=""center"">" & _
                                (CDbl(saValues(iLoopValues)) * _
                                CDbl(lvTheListView.SelectedItems(0).SubItems.Item(15).Text)).ToString(sZecimale) & _
                                "</td>")
                        Else
                            writer.WriteLine("          <td align=""center"">" & _
                                CDbl(saValues(iLoopValues)).ToString(sZecimale) & " " & _
                                lvTheListView.SelectedItems(0).SubItems.Item(14).Text & "<br />[" & _
                                (CDbl(saValues(iLoopValues)) * _
                                CDbl(lvTheListView.SelectedItems(0).SubItems.Item(15).Text)).ToString(sZecimale) & " LEI]" & _
                                "</td>")
                        End If
                    Else
                        writer.WriteLine("          <td align=""center"">" & _
                            CDbl(saValues(iLoopValues)).ToString(sZecimale) & _
                            "</td>")
                    End If
                    ' Same out-of-order walk as the tax invoice: 3 to 5 for the rate, back to 4
                    ' for the value, then on to 6 for the VAT amount.
                    iLoopValues += 2
                    writer.WriteLine("          <td align=""center"">" & saValues(iLoopValues) & "</td>")
                    iLoopValues -= 1
                    ' The line value in field 4, in the same forms, which is then added to dTotal
                    ' in the proforma currency.
                    If CDbl(lvTheListView.SelectedItems(0).SubItems.Item(15).Text) <> 1 Then
                        If bExportInLei = True Then
                            'cost unitar
                            writer.WriteLine("          <td align=""center"">" & _
                                (CDbl(saValues(iLoopValues)) * _
                                CDbl(lvTheListView.SelectedItems(0).SubItems.Item(15).Text)).ToString(sZecimale) & _
                                "</td>")
                        Else
                            writer.WriteLine("          <td align=""center"">" & _
                                CDbl(saValues(iLoopValues)).ToString(sZecimale) & " " & _
                                lvTheListView.SelectedItems(0).SubItems.Item(14).Text & "<br />[" & _
                                (CDbl(saValues(iLoopValues)) * _
                                CDbl(lvTheListView.SelectedItems(0).SubItems.Item(15).Text)).ToString(sZecimale) & " LEI]" & _
                                "</td>")
                        End If
                    Else
                        writer.WriteLine("          <td align=""center"">" & _
                            CDbl(saValues(iLoopValues)).ToString(sZecimale) & _
                            "</td>")
                    End If
                    'add to subtotal
                    dTotal += CDbl(saValues(iLoopValues))
                    ' Skips the rate at field 5, already printed, to reach the VAT amount at field
                    ' 6.
                    iLoopValues += 2
                    ' The VAT amount in field 6, in the same forms, which is then added to
                    ' dTotalTVA.
                    If CDbl(lvTheListView.SelectedItems(0).SubItems.Item(15).Text) <> 1 Then
                        If bExportInLei = True Then
                            'cost unitar
                            writer.WriteLine("          <td align=""center"">" & _
                                (CDbl(saValues(iLoopValues)) * _
                                CDbl(lvTheListView.SelectedItems(0).SubItems.Item(15).Text)).ToString(sZecimale) & _
                                "</td>")
                        Else
                            writer.WriteLine("          <td align=""center"">" & _
                                CDbl(saValues(iLoopValues)).ToString(sZecimale) & " " & _
                                lvTheListView.SelectedItems(0).SubItems.Item(14).Text & "<br />[" & _
                                (CDbl(saValues(iLoopValues)) * _
                                CDbl(lvTheListView.SelectedItems(0).SubItems.Item(15).Text)).ToString(sZecimale) & " LEI]" & _
                                "</td>")
                        End If
                    Else
                        writer.WriteLine("          <td align=""center"">" & _
                            CDbl(saValues(iLoopValues)).ToString(sZecimale) & _
                            "</td>")
                    End If
                    'add to TVA total
                    dTotalTVA += CDbl(saValues(iLoopValues))
                    ' Ends the pass on field 0 of the next item, seven fields after this one
                    ' started.
                    iLoopValues += 1
                    writer.WriteLine("        </tr>")
                Next

                ' Totals are in the proforma currency. The rate in SubItems(15) is applied only
                ' when they are printed.
                dTotalPlata = dTotal + dTotalTVA

                ' The due date comes from SubItems(2) and the note from SubItems(12) in this
                ' layout.
                If lvTheListView.SelectedItems.Item(0).SubItems(2).Text <> "" Or lvTheListView.SelectedItems.Item(0).SubItems(12).Text <> "" Then
                    ' An eight-cell spacer row to match the eight-column table. It is written only
                    ' when a due date or a note exists.
                    writer.WriteLine("<tr height=""90%"" style=""font-size:1px""><td style=""border-left:0px;"">&nbsp;</td><td>&nbsp;</td><td>&nbsp;</td><td>&nbsp;</td><td>&nbsp;</td><td>&nbsp;</td><td>&nbsp;</td><td style=""border-right:0px;"">&nbsp;</td></tr>")
                    writer.WriteLine("	            <tr>")
                    writer.WriteLine("		            <td style=""padding:2px;border-left:0;border-right:0"" colspan=""8"">")
                    If lvTheListView.SelectedItems.Item(0).SubItems(2).Text <> "" Then
                        writer.WriteLine("		            Data scadentă: " & lvTheListView.SelectedItems(0).SubItems.Item(2).Text & "<br />")
                    End If
                    If lvTheListView.SelectedItems.Item(0).SubItems(12).Text <> "" Then
                        writer.WriteLine(lvTheListView.SelectedItems(0).SubItems.Item(12).Text)
                    End If
                    writer.WriteLine("		            </td>")
                    writer.WriteLine("	            </tr>")
                End If
                writer.WriteLine("        <tr style=""vertical-align:top;"">")
                ' A signature block five columns wide and two rows tall, so the totals cells land
                ' under the value and VAT columns, as on the tax invoice.
                writer.WriteLine("          <td align=""left"" colspan=""5"" rowspan=""2"" style=""vertical-align:top;border-left:0px;border-bottom:0px;padding:0""><table cellspacing=""0"" cellpadding=""2"" border=""0"" width=""100%"" style=""border-collapse: collapse;font-size:12px;height:100%"">")
                writer.WriteLine("              <tr style=""vertical-align:top;"">")
                writer.WriteLine("                <td style=""border-right:1px #000 solid;""><p>Semnătura si stampila furnizorului</p>")

                ' The drawn-up-by data comes from SubItems(16) here. It is the same five-field
                ' format, with "||||" meaning empty.
                If lvTheListView.SelectedItems.Item(0).SubItems(16).Text <> "||||" Then
                    Dim asIntocmit() As String = Split(lvTheListView.SelectedItems.Item(0).SubItems(16).Text, "|")
                    writer.WriteLine("                  <p>&nbsp;</p>")
                    writer.WriteLine("                <p class=""style2"">Intocmit de:<br />" & _
                        asIntocmit(0) & "<br />" & _
                        asIntocmit(1) & " seria " & asIntocmit(2) & " nr. " & _
                        asIntocmit(3) & "<br /> CNP: " & asIntocmit(4) & "</p>")
                End If

                ' The expedition cell after this reads SubItems(10) and needs at least eight
                ' pipe-separated fields.
                writer.WriteLine("				</td>")

                'initialize & add to content
                Dim saValuesExpd As String() = Split(lvTheListView.SelectedItems.Item(0).SubItems(10).Text, "|")

                'dynamically add rows
                writer.WriteLine("                <td style=""width:65%"">Date privind expeditia<br />Numele delegatului " & _
                            saValuesExpd(0) & "<br />B.I./C.I. seria " & _
                            saValuesExpd(1) & " nr. " & saValuesExpd(2) & "<br />eliberat(ă) de " & saValuesExpd(3) & "<br />Mijlocul de transport " & _
                            saValuesExpd(4) & " nr. " & saValuesExpd(5) & "<br />Expedierea s-a făcut în prezenţa noastră la<br />data de " & _
                            saValuesExpd(6) & " ora " & saValuesExpd(7) & "<br />Semnăturile .....................................................</td>")
                writer.WriteLine("              </tr>")
                writer.WriteLine("            </table></td>")
                ' The Total label sits under the VAT rate column, with dTotal and dTotalTVA
                ' following under their own columns.
                writer.WriteLine("          <td align=""left"" style="""">Total</td>")
                If CDbl(lvTheListView.SelectedItems(0).SubItems.Item(15).Text) <> 1 Then
                    If bExportInLei = True Then
                        ' When bExportInLei is set, the totals are multiplied by the rate in
                        ' SubItems(15). Otherwise both the currency figure and its lei equivalent
                        ' are shown.
                        writer.WriteLine("          <td align=""right"" style=""border-left:0;border-right:1px;font-size:13px;""><div align=""center"">" & _
                            (dTotal * CDbl(lvTheListView.SelectedItems(0).SubItems.Item(15).Text)).ToString(sZecimale) & "</td>")
                    Else
                        writer.WriteLine("          <td align=""right"" style=""border-left:0;border-right:1px;font-size:13px;""><div align=""center"">" & _
                            dTotal.ToString(sZecimale) & " " & _
                            lvTheListView.SelectedItems(0).SubItems.Item(14).Text & "<br />[" & _
                            (dTotal * _
                                CDbl(lvTheListView.SelectedItems(0).SubItems.Item(15).Text)).ToString(sZecimale) & " LEI]</td>")
                    End If
                Else
                    writer.WriteLine("          <td align=""right"" style=""border-left:0;border-right:1px;font-size:13px;""><div align=""center"">" & _
                        dTotal.ToString(sZecimale) & "</td>")
                End If
                If CDbl(lvTheListView.SelectedItems(0).SubItems.Item(15).Text) <> 1 Then
                    If bExportInLei = True Then
                        writer.WriteLine("          <td align=""right"" style=""border-left:0;border-right:1px;font-size:13px;""><div align=""center"">" & _
                            (dTotalTVA * CDbl(lvTheListView.SelectedItems(0).SubItems.Item(15).Text)).ToString(sZecimale) & "</td>")
                    Else
                        writer.WriteLine("          <td align=""right"" style=""border-left:0;border-right:1px;font-size:13px;""><div align=""center"">" & _
                            dTotalTVA.ToString(sZecimale) & " " & _
                            lvTheListView.SelectedItems(0).SubItems.Item(14).Text & "<br />[" & _
                        (dTotalTVA * _
                            CDbl(lvTheListView.SelectedItems(0).SubItems.Item(15).Text)).ToString(sZecimale) & " LEI]</td>")
                    End If
                Else
                    writer.WriteLine("          <td align=""right"" style=""border-left:0;border-right:1px;font-size:13px;""><div align=""center"">" & _
                            dTotalTVA.ToString(sZecimale) & "</td>")
                End If
                writer.WriteLine("        </tr>")
                writer.WriteLine("        <tr style=""vertical-align:top;"">")
                writer.WriteLine("          <td align=""left"" style=""border-bottom:0;"">Semnătura de primire</td>")
                writer.WriteLine("          <td colspan=""3"" align=""left"" style=""border-bottom:0;border-right:0;vertical-align:top""><table cellspacing=""0"" cellpadding=""0"" border=""0"" width=""100%"" style=""border-collapse: collapse;font-size:14px;"">")
                writer.WriteLine("              <tr style=""font-size:14px"">")
                ' The caption ties the amount due to columns 6 and 7 of the numbering row, the
                ' value and the VAT.
                writer.WriteLine("                <td style=""width:1%;vertical-align:top"">Total de plata (col. 6 + col. 7)</td>")
                writer.WriteLine("              </tr>")
                writer.WriteLine("              <tr style=""font-size:14px"">")
                writer.WriteLine("                <td style=""width:1%;vertical-align:top"">&nbsp;</td>")
                writer.WriteLine("              </tr>")
                writer.WriteLine("              <tr style=""font-size:14px"">")
                ' The amount due is printed in the same three forms. It is the last figure written
                ' for a proforma.
                If CDbl(lvTheListView.SelectedItems(0).SubItems.Item(15).Text) <> 1 Then
                    If bExportInLei = True Then
                        writer.WriteLine("            <td style=""width:1%;vertical-align:top""><strong>" & _
                            (dTotalPlata * _
                                CDbl(lvTheListView.SelectedItems(0).SubItems.Item(15).Text)).ToString(sZecimale) & "<strong></td>")
                    Else
                        writer.WriteLine("            <td style=""width:1%;vertical-align:top""><strong>" & _
                            dTotalPlata.ToString(sZecimale) & " " & _
                            lvTheListView.SelectedItems(0).SubItems.Item(14).Text & "<br />[" & _
                            (dTotalPlata * _
                                CDbl(lvTheListView.SelectedItems(0).SubItems.Item(15).Text)).ToString(sZecimale) & " LEI]<strong></td>")
                    End If
                Else
                    writer.WriteLine("            <td style=""width:1%;vertical-align:top""><strong>" & _
                        dTotalPlata.ToString(sZecimale) & "<strong></td>")
                End If
                writer.WriteLine("              </tr>")
                writer.WriteLine("            </table></td>")
                writer.WriteLine("        </tr>")
                writer.WriteLine("      </table>")
                writer.WriteLine("    </td>")
                writer.WriteLine("  </tr>")
                ' The VAT branch closes the outer frame here. Unlike the tax invoice, no receipt
                ' section follows in either branch.
                writer.WriteLine("</table>")
            Else
                'factura fara TVA
                writer.WriteLine("	<tr >")
                writer.WriteLine("		<td valign=""top"">")
                ' A six-column table without VAT columns, the same as the non-VAT layout on the
                ' tax invoice.
                writer.WriteLine("			<table cellspacing=""0"" cellpadding=""2"" width=""100%"" height=""100%"" border =""1"" bordercolor=""#000"" style=""border-left:0px;border-right:0px;border-bottom:0;border-collapse: collapse;font-size:12px;margin-top:0px;margin-bottom:0px;"">")
                writer.WriteLine("				<tr align=""center"" style=""font-weight:bold;"">")
                writer.WriteLine("					<td width=""4%"" style=""border-left:0;"">Nr. crt.</td>")
                writer.WriteLine("					<td >Denumirea produselor<br />sau a serviciilor </td>")
                writer.WriteLine("					<td width=""5%"">U.M.</td>")
                writer.WriteLine("					<td width=""9%"">Cantitatea</td>")
                writer.WriteLine("					<td width=""15%"">Pret unitar</td>")
                writer.WriteLine("					<td width=""15%"" style=""border-right:0;"">Valoare</td>")
                writer.WriteLine("				</tr>")
                writer.WriteLine("				<tr align=""center"" style=""height:10px; font-style:italic; font-size:70%"">")
                writer.WriteLine("					<td style=""border-left:0;"">0</td><td>1</td><td>2</td><td>3</td><td>4</td><td style=""border-right:0;"">5 (3x4)</td>")
                writer.WriteLine("				</tr>")

                'initialize & add to content
                Dim saValues As String() = Split(lvTheListView.SelectedItems.Item(0).SubItems(11).Text, "|")
                Dim iValues As Integer = 0
                Dim iLoopValues As Integer = 0

                'find number of iLetters (these are "columns" separators) and divide
                'for number of values
                Dim iVals As Integer = 0
                ' The pipes in SubItems(11) are divided by 7, because non-VAT items keep all seven
                ' fields.
                For iVals = 1 To Len(lvTheListView.SelectedItems.Item(0).SubItems(11).Text)
                    If Mid(lvTheListView.SelectedItems.Item(0).SubItems(11).Text, iVals, 1) = "|" Then iValues += 1
                Next
                'divide for number of "columns"
                iValues = CInt(iValues / 7)

                'dynamically add rows
                For iLoop = 1 To (iValues)
                    writer.WriteLine("        <tr style="""">")
                    writer.WriteLine("          <td align=""center"" style=""border-left:0;"">" & iLoop & "</td>")
                    writer.WriteLine("          <td align=""left"">" & saValues(iLoopValues) & "</td>")
                    iLoopValues += 1
                    writer.WriteLine("          <td align=""center"">" & saValues(iLoopValues) & "</td>")
                    iLoopValues += 1
                    writer.WriteLine("          <td align=""center"">" & saValues(iLoopValues) & "</td>")
                    iLoopValues += 1
                    ' The unit price from field 3, with the rate taken from SubItems(15).
                    If CDbl(lvTheListView.SelectedItems(0).SubItems.Item(15).Text) <> 1 Then
                        If bExportInLei = True Then
                            'cost unitar
                            writer.WriteLine("          <td align=""center"">" & _
                                (CDbl(saValues(iLoopValues)) * _
                                CDbl(lvTheListView.SelectedItems(0).SubItems.Item(15).Text)).ToString(sZecimale) & _
                                "</td>")
                        Else
                            writer.WriteLine("          <td align=""center"">" & _
                                CDbl(saValues(iLoopValues)).ToString(sZecimale) & " " & _
                                lvTheListView.SelectedItems(0).SubItems.Item(14).Text & "<br />[" & _
                                (CDbl(saValues(iLoopValues)) * _
                                CDbl(lvTheListView.SelectedItems(0).SubItems.Item(15).Text)).ToString(sZecimale) & " LEI]" & _
                                "</td>")
                        End If
                    Else
                        writer.WriteLine("          <td align=""center"">" & _
                            CDbl(saValues(iLoopValues)).ToString(sZecimale) & _
                            "</td>")
                    End If
                    ' Moves from the unit price at field 3 to the value at field 4, which is
                    ' printed and added to dTotal.
                    iLoopValues += 1
                    If CDbl(lvTheListView.SelectedItems(0).SubItems.Item(15).Text) <> 1 Then
                        If bExportInLei = True Then
                            'cost unitar
                            writer.WriteLine("          <td align=""center"">" & _
                                (CDbl(saValues(iLoopValues)) * _
                                CDbl(lvTheListView.SelectedItems(0).SubItems.Item(15).Text)).ToString(sZecimale) & _
                                "</td>")
                        Else
                            writer.WriteLine("          <td align=""center"">" & _
                                CDbl(saValues(iLoopValues)).ToString(sZecimale) & " " & _
                                lvTheListView.SelectedItems(0).SubItems.Item(14).Text & "<br />[" & _
                                (CDbl(saValues(iLoopValues)) * _
                                CDbl(lvTheListView.SelectedItems(0).SubItems.Item(15).Text)).ToString(sZecimale) & " LEI]" & _
                                "</td>")
                        End If
                    Else
                        writer.WriteLine("          <td align=""center"">" & _
                            CDbl(saValues(iLoopValues)).ToString(sZecimale) & _
                            "</td>")
                    End If
                    'add to subtotal
                    dTotal += CDbl(saValues(iLoopValues))
                    ' With the += 2 below this reaches field 7, the next item. The VAT fields 5
                    ' and 6 are skipped but must still be stored.
                    iLoopValues += 1
                    'no TVA --> add 0 to TVA total
                    dTotalTVA += 0
                    ' Ends on field 0 of the next item, seven fields after this one started.
                    iLoopValues += 2
                    writer.WriteLine("        </tr>")
                Next

                ' With dTotalTVA at 0, the amount due is the sum of the line values.
                dTotalPlata = dTotal + dTotalTVA

                If lvTheListView.SelectedItems.Item(0).SubItems(2).Text <> "" Or lvTheListView.SelectedItems.Item(0).SubItems(12).Text <> "" Then
                    ' A six-cell spacer row to match the six-column table.
                    writer.WriteLine("<tr height=""90%"" style=""font-size:1px""><td style=""border-left:0px;"">&nbsp;</td><td>&nbsp;</td><td>&nbsp;</td><td>&nbsp;</td><td>&nbsp;</td><td style=""border-right:0px;"">&nbsp;</td></tr>")
                    writer.WriteLine("	            <tr>")
                    writer.WriteLine("		            <td style=""padding:2px;border-left:0;border-right:0"" colspan=""8"">")
                    If lvTheListView.SelectedItems.Item(0).SubItems(2).Text <> "" Then
                        writer.WriteLine("		            Data scadentă: " & lvTheListView.SelectedItems(0).SubItems.Item(2).Text & "<br />")
                    End If
                    If lvTheListView.SelectedItems.Item(0).SubItems(12).Text <> "" Then
                        writer.WriteLine(lvTheListView.SelectedItems(0).SubItems.Item(12).Text)
                    End If
                    writer.WriteLine("		            </td>")
                    writer.WriteLine("	            </tr>")
                End If
                writer.WriteLine("        <tr style=""vertical-align:top;"">")
                ' A two-column signature block; together with the three-column caption and the
                ' total cell, the row covers all six columns.
                writer.WriteLine("          <td align=""left"" colspan=""2"" rowspan=""2"" style=""vertical-align:top;border-left:0px;border-bottom:0px;padding:0""><table cellspacing=""0"" cellpadding=""2"" border=""0"" width=""100%"" style=""border-collapse: collapse;font-size:12px;height:100%"">")
                writer.WriteLine("              <tr style=""vertical-align:top;"">")
                writer.WriteLine("                <td style=""border-right:1px #000 solid;""><p>Semnătura si stampila furnizorului</p>")

                ' The drawn-up-by data comes from SubItems(16) and is skipped only when it is
                ' exactly "||||".
                If lvTheListView.SelectedItems.Item(0).SubItems(16).Text <> "||||" Then
                    Dim asIntocmit() As String = Split(lvTheListView.SelectedItems.Item(0).SubItems(16).Text, "|")
                    writer.WriteLine("                  <p>&nbsp;</p>")
                    writer.WriteLine("                <p class=""style2"">Intocmit de:<br />" & _
                        asIntocmit(0) & "<br />" & _
                        asIntocmit(1) & " seria " & asIntocmit(2) & " nr. " & _
                        asIntocmit(3) & "<br /> CNP: " & asIntocmit(4) & "</p>")
                End If

                writer.WriteLine("				</td>")

                'initialize & add to content
                Dim saValuesExpd As String() = Split(lvTheListView.SelectedItems.Item(0).SubItems(10).Text, "|")

                'dynamically add rows
                writer.WriteLine("                <td style=""width:65%"">Date privind expeditia<br />Numele delegatului " & _
                            saValuesExpd(0) & "<br />B.I./C.I. seria " & _
                            saValuesExpd(1) & " nr. " & saValuesExpd(2) & "<br />eliberat(ă) de " & saValuesExpd(3) & "<br />Mijlocul de transport " & _
                            saValuesExpd(4) & " nr. " & saValuesExpd(5) & "<br />Expedierea s-a făcut în prezenţa noastră la<br />data de " & _
                            saValuesExpd(6) & " ora " & saValuesExpd(7) & "<br />Semnăturile .....................................................</td>")
                writer.WriteLine("              </tr>")
                writer.WriteLine("            </table></td>")
                ' The caption for the receipt signature covers columns 3 to 5, and the total table
                ' follows in column 6.
                writer.WriteLine("<td align=""left"" colspan=""3"" style="""">Semnătura de primire </td>")
                writer.WriteLine("          <td align=""left"" style=""""><table cellspacing=""0"" cellpadding=""0"" border=""0"" width=""100%"" style=""border-collapse: collapse;font-size:14px;"">")
                writer.WriteLine("            <tr style=""font-size:14px"">")
                writer.WriteLine("              <td style=""width:1%;vertical-align:top"">Total de plata</td>")
                writer.WriteLine("            </tr>")
                writer.WriteLine("            <tr style=""font-size:14px"">")
                writer.WriteLine("              <td style=""width:1%;vertical-align:top"">&nbsp;</td>")
                writer.WriteLine("            </tr>")
                writer.WriteLine("            <tr style=""font-size:14px"">")
                ' The amount due, printed in the same three forms.
                If CDbl(lvTheListView.SelectedItems(0).SubItems.Item(15).Text) <> 1 Then
                    If bExportInLei = True Then
                        writer.WriteLine("            <td style=""width:1%;vertical-align:top""><strong>" & _
                            (dTotalPlata * _
                                CDbl(lvTheListView.SelectedItems(0).SubItems.Item(15).Text)).ToString(sZecimale) & "<strong></td>")
                    Else
                        writer.WriteLine("            <td style=""width:1%;vertical-align:top""><strong>" & _
                            dTotalPlata.ToString(sZecimale) & " " & _
                            lvTheListView.SelectedItems(0).SubItems.Item(14).Text & "<br />[" & _
                            (dTotalPlata * _
                                CDbl(lvTheListView.SelectedItems(0).SubItems.Item(15).Text)).ToString(sZecimale) & " LEI]<strong></td>")
                    End If
                Else
                    writer.WriteLine("            <td style=""width:1%;vertical-align:top""><strong>" & _
                        dTotalPlata.ToString(sZecimale) & "<strong></td>")
                End If
                writer.WriteLine("            </tr>")
                writer.WriteLine("          </table></td>")
                writer.WriteLine("        </tr>")
                writer.WriteLine("      </table>")
                writer.WriteLine("    </td>")
                writer.WriteLine("  </tr>")
                writer.WriteLine("</table>")
            End If

            writer.WriteLine("</body>")
            writer.WriteLine("</html>")
            writer.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Writes a standalone receipt for the first selected item. Subitems used: 0 number, 1 series,
    ''' 2 date, 3 payer name, 4 CIF, 5 trade register number, 7 address, 8 amount, 10 rate, 11 text
    ''' printed after "Reprezentând". At least one item must be selected, or SelectedItems(0) throws
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Public Sub ExportaChtHTML(ByVal sFileName As String, _
                                ByVal lvTheListView As ListView)
        'export a Chitanta in HTML format
        Dim oSettings As New AppSettings(AppSettings.Config.PrivateFile)
        Dim bExportInLei As Boolean

        'initialize export in other currency
        If oSettings.GetSetting("bTipDoarLEI") = "" Then
            bExportInLei = False
        Else
            ' A setting value that CBool cannot convert throws InvalidCastException here, before
            ' the output file is opened.
            bExportInLei = CBool(oSettings.GetSetting("bTipDoarLEI"))
        End If

        ' The file is replaced if it exists and is written as UTF-8.
        Using writer As New System.IO.StreamWriter(sFileName)
            writer.WriteLine("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
            writer.WriteLine("<html xmlns=""http://www.w3.org/1999/xhtml"">")
            writer.WriteLine("<head>")
            writer.WriteLine("<meta http-equiv=""Content-Type"" content=""text/html; charset=utf-8"">")
            ' The title uses the item Text as the number, SubItems(1) as the series and
            ' SubItems(2) as the date.
            writer.WriteLine("<title>Chitanţă numărul " & _
                lvTheListView.SelectedItems(0).Text & " seria " & _
                lvTheListView.SelectedItems(0).SubItems.Item(1).Text & " din " & _
                lvTheListView.SelectedItems.Item(0).SubItems(2).Text & "</title>")
            writer.WriteLine("</head>")
            writer.WriteLine("")
            writer.WriteLine("<body>")
            ' From here to the closing table, the markup follows the receipt that is appended to a
            ' tax invoice; only the data sources differ.
            writer.WriteLine("<p>&nbsp; </p>")
            writer.WriteLine("<table width=""100%"" border=""1"" cellpadding=""0"" cellspacing=""0"" style=""border-collapse:collapse; border-color:#000000; font-size:12px; font-family:Arial, sans-serif;"">")
            writer.WriteLine("  <tr>")
            writer.WriteLine("    <td style=""border-bottom:0;""><table width=""100%"" border=""0"" cellpadding=""0"" cellspacing=""0"">")
            writer.WriteLine("        <tr>")
            writer.WriteLine("          <td width=""35%"" height=""38"" valign=""top"" style=""padding:5px; font-size:12px;""><table width=""100%"" border=""0"" cellspacing=""0"" cellpadding=""0"" style=""font-size:12px;"">")
            writer.WriteLine("              <tr style=""font-size:14px;"">")
            writer.WriteLine("                <td width=""5%"" style=""vertical-align:top;""><strong>Furnizor:</strong></td>")
            writer.WriteLine("                <td width=""1%"">&nbsp;</td>")
            ' In demo mode an empty Denumire leaves the name cell empty instead of printing DEMO
            ' on its own.
            If GeneralProc.bDemoVersion Then
                If oSettings.GetSetting("Denumire") <> "" Then
                    writer.WriteLine("                <td width=""94%"">" & oSettings.GetSetting("Denumire") & " DEMO</td>")
                Else
                    writer.WriteLine("                <td width=""94%""></td>")
                End If
            Else
                writer.WriteLine("                <td width=""94%"">" & GeneralProc.sDenumireFirma & "</td>")
            End If
            writer.WriteLine("              </tr>")
            writer.WriteLine("              <tr>")
            writer.WriteLine("                <td><strong>Nr.&nbsp;Reg.&nbsp;Com.:</strong></td>")
            writer.WriteLine("                <td>&nbsp;</td>")
            ' Each supplier field writes an empty cell when its setting is empty, while the row
            ' and its label are kept.
            If oSettings.GetSetting("NrRegCom") <> "" Then
                writer.WriteLine("                <td>" & oSettings.GetSetting("NrRegCom") & "</td>")
            Else
                writer.WriteLine("                <td></td>")
            End If
            writer.WriteLine("              </tr>")
            writer.WriteLine("              <tr>")
            writer.WriteLine("                <td><strong>C.I.F.:</strong></td>")
            writer.WriteLine("                <td>&nbsp;</td>")
            If oSettings.GetSetting("CIF") <> "" Then
                writer.WriteLine("                <td>" & oSettings.GetSetting("CIF") & "</td>")
            Else
                writer.WriteLine("                <td></td>")
            End If
            writer.WriteLine("              </tr>")
            writer.WriteLine("              <tr>")
            writer.WriteLine("                <td style=""vertical-align:top;""><strong>Sediul:</strong></td>")
            writer.WriteLine("                <td>&nbsp;</td>")
            If oSettings.GetSetting("Sediul") <> "" Then
                writer.WriteLine("                <td>" & oSettings.GetSetting("Sediul") & "</td>")
            Else
                writer.WriteLine("                <td></td>")
            End If
            writer.WriteLine("              </tr>")
            writer.WriteLine("              <tr>")
            writer.WriteLine("                <td><strong>Judeţul:</strong></td>")
            writer.WriteLine("                <td>&nbsp;</td>")
            If oSettings.GetSetting("Judetul") <> "" Then
                writer.WriteLine("                <td>" & oSettings.GetSetting("Judetul") & "</td>")
            Else
                writer.WriteLine("                <td></td>")
            End If
            writer.WriteLine("              </tr>")
            writer.WriteLine("              <tr>")
            writer.WriteLine("                <td><strong>Capital&nbsp;Social:</strong></td>")
            writer.WriteLine("                <td>&nbsp;</td>")
            If oSettings.GetSetting("CapitalSocial") <> "" Then
                writer.WriteLine("                <td>" & oSettings.GetSetting("CapitalSocial") & "</td>")
            Else
                writer.WriteLine("                <td></td>")
            End If
            writer.WriteLine("              </tr>")
            ' AlteInformatii gets its own full-width row, but only when the setting has text.
            If oSettings.GetSetting("AlteInformatii") <> "" Then
                writer.WriteLine("              <tr>")
                writer.WriteLine("                    <td colspan=""3"" style=""vertical-align:top;"">" & oSettings.GetSetting("AlteInformatii") & "</td>")
                writer.WriteLine("              </tr>")
            End If
            writer.WriteLine("              <tr>")
            writer.WriteLine("                <td>&nbsp;</td>")
            writer.WriteLine("              </tr>")
            writer.WriteLine("            </table></td>")
            writer.WriteLine("          <td width=""30%"" style=""text-align:center""><table width=""100%"" border=""0"" cellspacing=""0"" cellpadding=""0"" style=""font-size:12px;"">")
            writer.WriteLine("              <tr>")
            writer.WriteLine("                <td height=""10"" style=""text-align:center; vertical-align:middle;"">&nbsp;</td>")
            writer.WriteLine("              </tr>")
            writer.WriteLine("              <tr>")
            If GeneralProc.bDemoVersion Then
                writer.WriteLine("                <td><div align=""center"" class=""style1"" style=""font-size:20px;""><strong>CHITANTÃ DEMO</strong></div></td>")
            Else
                writer.WriteLine("                <td><div align=""center"" class=""style1"" style=""font-size:20px;""><strong>CHITANTÃ</strong></div></td>")
            End If
            writer.WriteLine("              </tr>")
            writer.WriteLine("              <tr>")
            writer.WriteLine("                <td height=""77""><table width=""100%"" cellspacing=""0"" cellpadding=""0"" style=""border:1px solid #000; border-color:#000000; font-size:12px;text-align:left"">")
            writer.WriteLine("                    <tr>")
            ' The receipt number comes from the item Text, the series from SubItems(1) and the
            ' date from SubItems(2).
            writer.WriteLine("                      <td style=""padding:3px;""><strong>Numar:</strong>&nbsp;" & lvTheListView.SelectedItems.Item(0).Text & "</td>")
            writer.WriteLine("                    </tr>")
            writer.WriteLine("                    <tr>")
            writer.WriteLine("                      <td style=""padding:3px;""><strong>Serie:</strong>&nbsp;&nbsp;" & lvTheListView.SelectedItems.Item(0).SubItems.Item(1).Text & "</td>")
            writer.WriteLine("                    </tr>")
            writer.WriteLine("                    <tr>")
            writer.WriteLine("                      <td style=""padding:3px;""><strong>Data:</strong>&nbsp;&nbsp;" & lvTheListView.SelectedItems.Item(0).SubItems.Item(2).Text & "</td>")
            writer.WriteLine("                    </tr>")
            writer.WriteLine("                  </table></td>")
            writer.WriteLine("              </tr>")
            writer.WriteLine("            </table></td>")
            writer.WriteLine("          <td width=""35%"" style=""padding:5px;"" valign=""middle"" align=""center"">&nbsp;</td>")
            writer.WriteLine("        </tr>")
            writer.WriteLine("      </table></td>")
            writer.WriteLine("  </tr>")

            ' An iPoint of 1 marks that no comma was found.
            Dim iPoint As Integer = 1
            Dim iPointLoop As Integer

            Dim sCur1 As String
            Dim sCur2 As String
            Dim sAmount As String

            ' The amount comes from SubItems(8) and is converted to lei whenever the rate in
            ' SubItems(10) is not 1. Example: 200 at rate 5 gives 1000. Both values are read with
            ' CDbl, so empty text throws InvalidCastException.
            If CDbl(lvTheListView.SelectedItems(0).SubItems.Item(10).Text) <> 1 Then
                sAmount = (CDbl(lvTheListView.SelectedItems(0).SubItems.Item(8).Text) * _
                    CDbl(lvTheListView.SelectedItems(0).SubItems.Item(10).Text)).ToString(sZecimale)
            Else
                ' With a rate of 1, the stored amount is parsed and formatted with sZecimale, so
                ' both branches give text in the same format for the comma scan below.
                sAmount = CDbl(lvTheListView.SelectedItems(0).SubItems.Item(8).Text).ToString(sZecimale)
            End If

            Dim sLiteraRON As String

            ' Same comma split as on the tax invoice's receipt: the last comma separates lei from
            ' bani, and iPoint staying 1 means no decimal part was found.
            For iPointLoop = 1 To Len(sAmount)
                ' Each comma found overwrites iPoint, so the split below uses the last comma in
                ' the text.
                If Mid(sAmount, iPointLoop, 1) = "," Then
                    iPoint = iPointLoop
                End If
            Next
            If iPoint = 1 Then
                ' With no decimal part found, the whole amount is spelled and lei is appended.
                sLiteraRON = Num2Words.GetAllLitera(CDbl(sAmount)) & "lei"
            Else
                ' With sAmount 1000,50, iPoint is 5, sCur1 is "1000," with its comma kept, and
                ' sCur2 is "50".
                sCur1 = Mid(sAmount, 1, iPoint)
                sCur2 = Mid(sAmount, iPoint + 1, Len(sAmount) - iPoint)
                ' A fraction of zero, as in "1000,00", is spelled as whole lei. Otherwise sCur1
                ' keeps its trailing comma and sCur2 is spelled as bani.
                If Val(sCur2) = 0 Then
                    sLiteraRON = Num2Words.GetAllLitera(CDbl(sAmount)) & "lei"
                Else
                    sLiteraRON = Num2Words.GetAllLitera(CDbl(sCur1)) & "leisi" & _
                                    Num2Words.GetAllLitera(CDbl(sCur2)) & "bani"
                End If
            End If

            writer.WriteLine("  <tr>")
            writer.WriteLine("    <td style=""border:0; padding:5px;""><table width=""100%"" style=""font-size:12px;"">")
            writer.WriteLine("        <tr>")
            writer.WriteLine("          <td width=""9%""><strong>Am&nbsp;primit&nbsp;de&nbsp;la:</strong></td>")
            writer.WriteLine("          <td width=""1%"">&nbsp;</td>")
            If GeneralProc.bDemoVersion Then
                ' The payer name comes from SubItems(3), the CIF from SubItems(4) and the trade
                ' register number from SubItems(5). In demo mode, DEMO follows the name.
                writer.WriteLine("          <td width=""90%"">" & lvTheListView.SelectedItems.Item(0).SubItems.Item(3).Text & " DEMO, CIF/CUI/CNP: " & lvTheListView.SelectedItems.Item(0).SubItems.Item(4).Text & ", Nr. ORC: " & lvTheListView.SelectedItems.Item(0).SubItems.Item(5).Text & "</td>")
            Else
                writer.WriteLine("          <td width=""90%"">" & lvTheListView.SelectedItems.Item(0).SubItems.Item(3).Text & ", CIF/CUI/CNP: " & lvTheListView.SelectedItems.Item(0).SubItems.Item(4).Text & ", Nr. ORC: " & lvTheListView.SelectedItems.Item(0).SubItems.Item(5).Text & "</td>")
            End If
            writer.WriteLine("        </tr>")
            writer.WriteLine("        <tr>")
            writer.WriteLine("          <td style=""vertical-align:top;""><strong>Adresa:</strong></td>")
            writer.WriteLine("          <td>&nbsp;</td>")
            ' The payer address comes from SubItems(7).
            writer.WriteLine("          <td>" & lvTheListView.SelectedItems.Item(0).SubItems.Item(7).Text & "</td>")
            writer.WriteLine("        </tr>")
            writer.WriteLine("        <tr>")
            writer.WriteLine("          <td colspan=""2"" style=""vertical-align:top;""><strong>Suma de:</strong></td>")
            ' The amount in figures, exactly as formatted into sAmount, is followed by its spelled
            ' form.
            writer.WriteLine("          <td>" & sAmount & ",<strong> adică:</strong> " & sLiteraRON & "</td>")
            writer.WriteLine("        </tr>")
            writer.WriteLine("        <tr>")
            writer.WriteLine("          <td style=""vertical-align:top;""><strong>Reprezentând:</strong></td>")
            writer.WriteLine("          <td>&nbsp;</td>")
            ' SubItems(11) is printed as the reason for the payment, in place of the invoice
            ' reference used on an invoice's own receipt.
            writer.WriteLine("          <td>" & lvTheListView.SelectedItems.Item(0).SubItems.Item(11).Text & "</td>")
            writer.WriteLine("        </tr>")
            writer.WriteLine("      </table>")
            writer.WriteLine("      <p style=""text-align:right; padding-bottom:40px; padding-right:90px;""> Casier, </p></td>")
            writer.WriteLine("  </tr>")
            writer.WriteLine("</table>")

            writer.WriteLine("</body>")
            writer.WriteLine("</html>")
            writer.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Writes the first selected item as a goods delivery note. It is always in lei, reads no rate
    ''' and has no VAT columns. The buyer, expedition, items and note use the same subitems as the
    ''' tax invoice (4 to 13), and the drawn-up-by data is in SubItems(15).
    ''' </summary>
    Public Sub ExportaAvzHTML(ByVal sFileName As String, _
                                ByVal lvTheListView As ListView)
        'export an Aviz de Insotire in HTML format
        Dim iLoop As Integer
        ' Settings feed only the supplier block here. No bTipDoarLEI setting is read, since
        ' nothing in this writer depends on it.
        Dim oSettings As New AppSettings(AppSettings.Config.PrivateFile)


        ' dTotal collects the item values, and the final total is printed without any rate
        ' applied.
        Dim dTotal As Double = 0
        Dim dTotalTVA As Double = 0
        Dim dTotalPlata As Double = 0

        ' The file is replaced if it exists and is written as UTF-8, as with the other HTML
        ' writers.
        Using writer As New System.IO.StreamWriter(sFileName)
            writer.WriteLine("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
            writer.WriteLine("<html xmlns=""http://www.w3.org/1999/xhtml"">")
            writer.WriteLine("<head>")
            writer.WriteLine("<meta http-equiv=""Content-Type"" content=""text/html; charset=utf-8"">")
            ' The title uses the item Text as the number, SubItems(1) as the series and
            ' SubItems(2) as the date.
            writer.WriteLine("<title>Aviz de însoţire a mărfii numărul " & _
                lvTheListView.SelectedItems.Item(0).Text & " seria " & _
                lvTheListView.SelectedItems.Item(0).SubItems(1).Text & " din " & _
                lvTheListView.SelectedItems.Item(0).SubItems(2).Text & "</title>")
            writer.WriteLine("</head>")
            writer.WriteLine("")
            writer.WriteLine("<body>")
            writer.WriteLine("<table cellspacing=""0"" cellpadding=""0"" width=""100%"" style=""border:1px solid #000;font-size:12px;font-family:Arial, sans-serif;"">")
            writer.WriteLine("	<tr>")
            writer.WriteLine("		<td valign=""top"" height=""100"">")
            writer.WriteLine("			<table cellspacing=""2"" cellpadding=""5"" width=""100%"" style=""vertical-align:top;font-size:12px;"">")
            writer.WriteLine("				<tr>")
            writer.WriteLine("				  <td width=""35%"" style=""vertical-align:top;"">")
            writer.WriteLine("					  <table width=""100%"" border=""0"" cellspacing=""0"" cellpadding=""0"" style=""font-size:11px;vertical-align:top;"">")
            writer.WriteLine("						  <tr style=""font-size:14px;"">")
            ' The supplier block is the same as on the tax invoice, including the optional second
            ' and third accounts.
            If GeneralProc.bDemoVersion Then
                writer.WriteLine("							  <td width=""400"" colspan=""3""><strong>Furnizor:</strong> " & oSettings.GetSetting("Denumire") & " DEMO</td>")
            Else
                writer.WriteLine("							  <td width=""400"" colspan=""3""><strong>Furnizor:</strong> " & GeneralProc.sDenumireFirma & "</td>")
            End If
            writer.WriteLine("						  </tr>")
            writer.WriteLine("						  <tr style=""vertical-align:top;"">")
            writer.WriteLine("							  <td width=""100""><strong>Nr. Reg. Com.:</strong> </td>")
            writer.WriteLine("							  <td width=""0"">&nbsp;</td>")
            writer.WriteLine("							  <td width=""300""> " & oSettings.GetSetting("NrRegCom") & "</td>")
            writer.WriteLine("						  </tr>")
            writer.WriteLine("						  <tr style=""vertical-align:top;"">")
            writer.WriteLine("							  <td><strong>C.I.F.:</strong></td>")
            writer.WriteLine("							  <td>&nbsp;</td>")
            writer.WriteLine("							  <td> " & oSettings.GetSetting("CIF") & "</td>")
            writer.WriteLine("						  </tr>")
            writer.WriteLine("						  <tr style=""vertical-align:top;"">")
            writer.WriteLine("							  <td><strong>Sediul:</strong></td>")
            writer.WriteLine("							  <td>&nbsp;</td>")
            writer.WriteLine("							  <td> " & oSettings.GetSetting("Sediul") & "</td>")
            writer.WriteLine("						  </tr>")
            writer.WriteLine("						  <tr style=""vertical-align:top;"">")
            writer.WriteLine("							  <td><strong>Judeţul:</strong></td>")
            writer.WriteLine("							  <td>&nbsp;</td>")
            writer.WriteLine("							  <td> " & oSettings.GetSetting("Judetul") & "</td>")
            writer.WriteLine("						  </tr>")
            If oSettings.GetSetting("Valuta1") <> "" Then
                writer.WriteLine("						  <tr style=""vertical-align:top;"">")
                writer.WriteLine("							  <td><strong>IBAN (" & oSettings.GetSetting("Valuta1") & "): </strong></td>")
                writer.WriteLine("							  <td>&nbsp;</td>")
                writer.WriteLine("							  <td> " & oSettings.GetSetting("IBAN1") & "</td>")
                writer.WriteLine("						  </tr>")
            Else
                writer.WriteLine("						  <tr style=""vertical-align:top;"">")
                writer.WriteLine("							  <td><strong>IBAN:</strong></td>")
                writer.WriteLine("							  <td>&nbsp;</td>")
                writer.WriteLine("							  <td> " & oSettings.GetSetting("IBAN1") & "</td>")
                writer.WriteLine("						  </tr>")
            End If
            writer.WriteLine("						  <tr style=""vertical-align:top;"">")
            writer.WriteLine("							  <td><strong>Banca:</strong></td>")
            writer.WriteLine("							  <td>&nbsp;</td>")
            writer.WriteLine("							  <td> " & oSettings.GetSetting("Banca1") & "</td>")
            writer.WriteLine("						  </tr>")
            If oSettings.GetSetting("IBAN2") <> "" Then
                If oSettings.GetSetting("Valuta2") <> "" Then
                    writer.WriteLine("						  <tr style=""vertical-align:top;"">")
                    writer.WriteLine("							  <td><strong>IBAN (" & oSettings.GetSetting("Valuta2") & "): </strong></td>")
                    writer.WriteLine("							  <td>&nbsp;</td>")
                    writer.WriteLine("							  <td> " & oSettings.GetSetting("IBAN2") & "</td>")
                    writer.WriteLine("						  </tr>")
                Else
                    writer.WriteLine("						  <tr style=""vertical-align:top;"">")
                    writer.WriteLine("							  <td><strong>IBAN:</strong></td>")
                    writer.WriteLine("							  <td>&nbsp;</td>")
                    writer.WriteLine("							  <td> " & oSettings.GetSetting("IBAN2") & "</td>")
                    writer.WriteLine("						  </tr>")
                End If
                writer.WriteLine("						  <tr style=""vertical-align:top;"">")
                writer.WriteLine("							  <td><strong>Banca:</strong></td>")
                writer.WriteLine("							  <td>&nbsp;</td>")
                writer.WriteLine("							  <td> " & oSettings.GetSetting("Banca2") & "</td>")
                writer.WriteLine("						  </tr>")
            End If
            If oSettings.GetSetting("IBAN3") <> "" Then
                If oSettings.GetSetting("Valuta3") <> "" Then
                    writer.WriteLine("						  <tr style=""vertical-align:top;"">")
                    writer.WriteLine("							  <td><strong>IBAN (" & oSettings.GetSetting("Valuta3") & "): </strong></td>")
                    writer.WriteLine("							  <td>&nbsp;</td>")
                    writer.WriteLine("							  <td> " & oSettings.GetSetting("IBAN3") & "</td>")
                    writer.WriteLine("						  </tr>")
                Else
                    writer.WriteLine("						  <tr style=""vertical-align:top;"">")
                    writer.WriteLine("							  <td><strong>IBAN:</strong></td>")
                    writer.WriteLine("							  <td>&nbsp;</td>")
                    writer.WriteLine("							  <td> " & oSettings.GetSetting("IBAN3") & "</td>")
                    writer.WriteLine("						  </tr>")
                End If
                writer.WriteLine("						  <tr style=""vertical-align:top;"">")
                writer.WriteLine("							  <td><strong>Banca:</strong></td>")
                writer.WriteLine("							  <td>&nbsp;</td>")
                writer.WriteLine("							  <td> " & oSettings.GetSetting("Banca3") & "</td>")
                writer.WriteLine("						  </tr>")
            End If
            writer.WriteLine("						  <tr style=""vertical-align:top;"">")
            writer.WriteLine("							  <td><strong>Capital social:</strong></td>")
            writer.WriteLine("							  <td>&nbsp;</td>")
            writer.WriteLine("							  <td> " & oSettings.GetSetting("CapitalSocial") & "</td>")
            writer.WriteLine("						  </tr>")
            writer.WriteLine("						  <tr style=""vertical-align:top;"">")
            writer.WriteLine("							  <td width=""400"" colspan=""3"">" & oSettings.GetSetting("AlteInformatii") & "</td>")
            writer.WriteLine("						  </tr>")
            writer.WriteLine("						</table>")
            writer.WriteLine("					</td>")
            If GeneralProc.bDemoVersion Then
                ' The heading is fixed and, unlike on the invoices, does not depend on any VAT
                ' marker.
                writer.WriteLine("				  	<td width=""30%"" style=""text-align:center; font-weight:bold; font-size:20px;"">AVIZ DE ÎNSOŢIRE A MĂRFII DEMO</td>")
            Else
                writer.WriteLine("				  	<td width=""30%"" style=""text-align:center; font-weight:bold; font-size:20px;"">AVIZ DE ÎNSOŢIRE A MĂRFII</td>")
            End If
            writer.WriteLine("				    <td width=""35%"" style=""vertical-align:top;"">")
            writer.WriteLine("				  		<table style=""font-size:11px; vertical-align:top;"" cellpadding=""0"" cellspacing=""0"">")
            writer.WriteLine("							<tr style=""font-size:14px; vertical-align:top;"">")
            If GeneralProc.bDemoVersion Then
                ' The buyer block reads SubItems(4) to SubItems(10), the same positions as on the
                ' tax invoice.
                writer.WriteLine("								<td colspan=""3""><strong>Cumpărător:</strong> " & lvTheListView.SelectedItems(0).SubItems.Item(4).Text & " DEMO</td>")
            Else
                writer.WriteLine("								<td colspan=""3""><strong>Cumpărător:</strong> " & lvTheListView.SelectedItems(0).SubItems.Item(4).Text & "</td>")
            End If
            writer.WriteLine("							</tr>")
            writer.WriteLine("							<tr style=""vertical-align:top;"">")
            writer.WriteLine("								<td width=""100""><strong>Nr. Reg. Com.:</strong></td>")
            writer.WriteLine("								<td width=""0"">&nbsp;</td>")
            writer.WriteLine("								<td width=""300"">" & lvTheListView.SelectedItems(0).SubItems.Item(5).Text & "</td>")
            writer.WriteLine("							</tr>")
            writer.WriteLine("							<tr style=""vertical-align:top;"">")
            writer.WriteLine("								<td><strong>CIF/CNP:</strong></td>")
            writer.WriteLine("								<td>&nbsp;</td>")
            writer.WriteLine("								<td> " & lvTheListView.SelectedItems(0).SubItems.Item(6).Text & "</td>")
            writer.WriteLine("							</tr>")
            writer.WriteLine("							<tr style=""vertical-align:top;"">")
            writer.WriteLine("								<td><strong>Sediul:</strong></td>")
            writer.WriteLine("								<td>&nbsp;</td>")
            writer.WriteLine("								<td> " & lvTheListView.SelectedItems(0).SubItems.Item(7).Text & "</td>")
            writer.WriteLine("							</tr>")
            writer.WriteLine("							<tr style=""vertical-align:top;"">")
            writer.WriteLine("								<td><strong>Judeţul:</strong></td>")
            writer.WriteLine("								<td>&nbsp;</td>")
            writer.WriteLine("								<td> " & lvTheListView.SelectedItems(0).SubItems.Item(8).Text & "</td>")
            writer.WriteLine("							</tr>")
            writer.WriteLine("							<tr style=""vertical-align:top;"">")
            writer.WriteLine("								<td><strong>IBAN:</strong></td>")
            writer.WriteLine("								<td>&nbsp;</td>")
            writer.WriteLine("								<td> " & lvTheListView.SelectedItems(0).SubItems.Item(9).Text & "</td>")
            writer.WriteLine("							</tr>")
            writer.WriteLine("							<tr style=""vertical-align:top;"">")
            writer.WriteLine("								<td><strong>Banca:</strong></td>")
            writer.WriteLine("								<td>&nbsp;</td>")
            writer.WriteLine("								<td> " & lvTheListView.SelectedItems(0).SubItems.Item(10).Text & "</td>")
            writer.WriteLine("							</tr>")
            writer.WriteLine("						</table>")
            writer.WriteLine("					</td>")
            writer.WriteLine("				</tr>")
            writer.WriteLine("				<tr>")
            writer.WriteLine("				  <td width=""35%"" style=""vertical-align:bottom;""></td>")
            writer.WriteLine("					<td style=""padding-bottom:2px;"">")
            writer.WriteLine("						<table width=""100%"" cellpadding=""2"" cellspacing=""0"" style=""border:1px solid #000;font-size:12px"">")
            writer.WriteLine("						<tr>")
            ' Series, number and date, in the same order as on the tax invoice.
            writer.WriteLine("							<td><strong>Serie:</strong>&nbsp;" & lvTheListView.SelectedItems(0).SubItems.Item(1).Text & "</td>")
            writer.WriteLine("						</tr>")
            writer.WriteLine("						<tr>")
            writer.WriteLine("						  <td align=""left""><strong>Numar:</strong>&nbsp;" & lvTheListView.SelectedItems(0).Text & "&nbsp;</td>")
            writer.WriteLine("						  </tr>")
            writer.WriteLine("						<tr>")
            writer.WriteLine("						  <td align=""left""><strong>Data (ziua, luna, anul):&nbsp;</strong>" & lvTheListView.SelectedItems(0).SubItems.Item(2).Text & "</td>")
            writer.WriteLine("						  </tr>")
            writer.WriteLine("						</table>")
            writer.WriteLine("					</td>")
            writer.WriteLine("					<td style=""text-align:right; vertical-align:bottom; "">")
            ' The currency is fixed as LEI, and values are printed as stored, with no rate
            ' applied.
            writer.WriteLine("						<strong>Moneda: </strong>LEI")
            writer.WriteLine("				</tr>")
            writer.WriteLine("			</table>	")
            writer.WriteLine("		</td>")
            writer.WriteLine("	</tr>")
            writer.WriteLine("	<tr >")
            writer.WriteLine("		<td valign=""top"">")
            ' A six-column item table, which never has VAT columns.
            writer.WriteLine("			<table cellspacing=""0"" cellpadding=""2"" width=""100%"" height=""100%"" border =""1"" bordercolor=""#000"" style=""border-left:0px;border-right:0px;border-bottom:0;border-collapse: collapse;font-size:12px;margin-top:0px;margin-bottom:0px;"">")
            writer.WriteLine("				<tr align=""center"" style=""font-weight:bold;"">")
            writer.WriteLine("					<td width=""4%"" style=""border-left:0;"">Nr. crt.</td>")
            writer.WriteLine("					<td >Specificaţia<br />(produse, ambalaje, etc.)</td>")
            writer.WriteLine("					<td width=""5%"">U.M.</td>")
            writer.WriteLine("					<td width=""9%"">Cantitatea livrată</td>")
            writer.WriteLine("					<td width=""15%"">Pret unitar<br />(fără T.V.A.)</td>")
            writer.WriteLine("					<td width=""15%"" style=""border-right:0;"">Valoare</td>")
            writer.WriteLine("				</tr>")
            writer.WriteLine("				<tr align=""center"" style=""height:10px; font-style:italic; font-size:70%"">")
            ' In the numbering row, column 5 is captioned 3x4, and the cell shows the stored value
            ' field.
            writer.WriteLine("					<td style=""border-left:0;"">0</td><td>1</td><td>2</td><td>3</td><td>4</td><td style=""border-right:0;"">5 (3x4)</td>")
            writer.WriteLine("				</tr>")

            'initialize & add to content
            Dim saValues As String() = Split(lvTheListView.SelectedItems.Item(0).SubItems(12).Text, "|")
            ' iValues becomes the item count and iLoopValues the running index, as in the invoice
            ' writers but with five fields per item.
            Dim iValues As Integer = 0
            Dim iLoopValues As Integer = 0

            'find number of iLetters (these are "columns" separators) and divide
            'for number of values
            Dim iVals As Integer = 0
            ' Items here have five fields, so the pipe count is divided by 5 and rounded. Example:
            ' 10 pipes give 2 rows.
            For iVals = 1 To Len(lvTheListView.SelectedItems.Item(0).SubItems(12).Text)
                If Mid(lvTheListView.SelectedItems.Item(0).SubItems(12).Text, iVals, 1) = "|" Then iValues += 1
            Next
            'divide for number of "columns"
            iValues = CInt(iValues / 5)

            'dynamically add rows
            For iLoop = 1 To (iValues)
                ' Each item is five consecutive fields: name, unit of measure, quantity delivered,
                ' unit price and value. Only the value at field 4 is added to dTotal.
                writer.WriteLine("        <tr style="""">")
                ' The row number, then the name, unit and quantity delivered, printed as stored.
                writer.WriteLine("          <td align=""center"" style=""border-left:0;"">" & iLoop & "</td>")
                writer.WriteLine("          <td align=""left"">" & saValues(iLoopValues) & "</td>")
                iLoopValues += 1
                writer.WriteLine("          <td align=""center"">" & saValues(iLoopValues) & "</td>")
                iLoopValues += 1
                writer.WriteLine("          <td align=""center"">" & saValues(iLoopValues) & "</td>")
                iLoopValues += 1
                ' The unit price goes through CDbl, so it must be numeric in the current culture,
                ' unlike the three text fields before it.
                writer.WriteLine("          <td align=""center"">" & CDbl(saValues(iLoopValues)).ToString(sZecimale) & "</td>")
                iLoopValues += 1
                ' The value in field 4 is parsed, printed with sZecimale and added to dTotal.
                writer.WriteLine("          <td align=""center"">" & _
                    CDbl(saValues(iLoopValues)).ToString(sZecimale) & _
                    "</td>")
                'add to subtotal
                dTotal += CDbl(saValues(iLoopValues))
                ' Ends on field 0 of the next item, so item k starts at saValues(5 × k).
                iLoopValues += 1
                writer.WriteLine("        </tr>")
            Next

            ' dTotalTVA is never changed in this method, so the total to pay is exactly the sum of
            ' the item values.
            dTotalPlata = dTotal + dTotalTVA

            ' The due date comes from SubItems(3) and the note from SubItems(13). The spacer row
            ' has six cells to match the six-column table.
            If lvTheListView.SelectedItems.Item(0).SubItems(3).Text <> "" Or lvTheListView.SelectedItems.Item(0).SubItems(13).Text <> "" Then
                writer.WriteLine("<tr height=""90%"" style=""font-size:1px""><td style=""border-left:0px;"">&nbsp;</td><td>&nbsp;</td><td>&nbsp;</td><td>&nbsp;</td><td>&nbsp;</td><td style=""border-right:0px;"">&nbsp;</td></tr>")
                writer.WriteLine("	            <tr>")
                writer.WriteLine("		            <td style=""padding:2px;border-left:0;border-right:0"" colspan=""8"">")
                If lvTheListView.SelectedItems.Item(0).SubItems(3).Text <> "" Then
                    writer.WriteLine("		            Data scadentă: " & lvTheListView.SelectedItems(0).SubItems.Item(3).Text & "<br />")
                End If
                If lvTheListView.SelectedItems.Item(0).SubItems(13).Text <> "" Then
                    writer.WriteLine(lvTheListView.SelectedItems(0).SubItems.Item(13).Text)
                End If
                writer.WriteLine("		            </td>")
                writer.WriteLine("	            </tr>")
            End If
            writer.WriteLine("        <tr style=""vertical-align:top;"">")
            ' The signature block spans two columns, so with the colspan of 3 and the total cell
            ' the row covers the six columns.
            writer.WriteLine("          <td align=""left"" colspan=""2"" rowspan=""2"" style=""vertical-align:top;border-left:0px;border-bottom:0px;padding:0""><table cellspacing=""0"" cellpadding=""2"" border=""0"" width=""100%"" style=""border-collapse: collapse;font-size:12px;height:100%"">")
            writer.WriteLine("              <tr style=""vertical-align:top;"">")
            writer.WriteLine("                <td style=""border-right:1px #000 solid;""><p>Semnătura si stampila furnizorului</p>")

            ' An empty string here splits into one part and throws at asIntocmit(1). Only "||||"
            ' skips the block.
            If lvTheListView.SelectedItems.Item(0).SubItems(15).Text <> "||||" Then
                Dim asIntocmit() As String = Split(lvTheListView.SelectedItems.Item(0).SubItems(15).Text, "|")
                writer.WriteLine("                  <p>&nbsp;</p>")
                writer.WriteLine("                <p class=""style2"">Intocmit de:<br />" & _
                    asIntocmit(0) & "<br />" & _
                    asIntocmit(1) & " seria " & asIntocmit(2) & " nr. " & _
                    asIntocmit(3) & "<br /> CNP: " & asIntocmit(4) & "</p>")
            End If

            ' The expedition cell reads SubItems(11) and needs at least eight pipe-separated
            ' fields, as on the tax invoice.
            writer.WriteLine("				</td>")

            'initialize & add to content
            Dim saValuesExpd As String() = Split(lvTheListView.SelectedItems.Item(0).SubItems(11).Text, "|")

            'dynamically add rows
            writer.WriteLine("                <td style=""width:65%"">Date privind expeditia<br />Numele delegatului " & _
                        saValuesExpd(0) & "<br />B.I./C.I. seria " & _
                        saValuesExpd(1) & " nr. " & saValuesExpd(2) & "<br />eliberat(ă) de " & saValuesExpd(3) & "<br />Mijlocul de transport " & _
                        saValuesExpd(4) & " nr. " & saValuesExpd(5) & "<br />Expedierea s-a făcut în prezenţa noastră la<br />data de " & _
                        saValuesExpd(6) & " ora " & saValuesExpd(7) & "<br />Semnăturile .....................................................</td>")
            writer.WriteLine("              </tr>")
            writer.WriteLine("            </table></td>")
            ' The caption for the receipt signature covers columns 3 to 5, and the total table
            ' follows in column 6, under Valoare.
            writer.WriteLine("<td align=""left"" colspan=""3"" style="""">Semnătura de primire </td>")
            writer.WriteLine("          <td align=""left"" style=""""><table cellspacing=""0"" cellpadding=""0"" border=""0"" width=""100%"" style=""border-collapse: collapse;font-size:14px;"">")
            writer.WriteLine("            <tr style=""font-size:14px"">")
            writer.WriteLine("              <td style=""width:1%;vertical-align:top"">Total de plata</td>")
            writer.WriteLine("            </tr>")
            writer.WriteLine("            <tr style=""font-size:14px"">")
            writer.WriteLine("              <td style=""width:1%;vertical-align:top"">&nbsp;</td>")
            writer.WriteLine("            </tr>")
            writer.WriteLine("            <tr style=""font-size:14px"">")
            ' The total is printed as a plain figure formatted with sZecimale, with no currency
            ' code and no lei note.
            writer.WriteLine("            <td style=""width:1%;vertical-align:top""><strong>" & _
                dTotalPlata.ToString(sZecimale) & "<strong></td>")
            writer.WriteLine("            </tr>")
            writer.WriteLine("          </table></td>")
            writer.WriteLine("        </tr>")
            writer.WriteLine("      </table>")
            writer.WriteLine("    </td>")
            writer.WriteLine("  </tr>")
            writer.WriteLine("</table>")
            writer.WriteLine("</body>")
            writer.WriteLine("</html>")
            writer.Close()
        End Using
    End Sub

    ''' <summary>
    ''' True when the report's file name ends in ".html", in any letter case; otherwise says that the
    ''' file was not exported.
    ''' </summary>
    Public Function NumeHTML(ByVal sFileName As String) As Boolean
        ' OrdinalIgnoreCase compares characters without regard to letter case, so Raport.HTML
        ' passes while raport.htm does not.
        If sFileName.EndsWith(".html", StringComparison.OrdinalIgnoreCase) Then Return True
        ' The message box is modal, so the function returns False only after the user has closed
        ' it.
        MessageBox.Show("Fişierul nu a fost exportat: numele trebuie să se termine cu extensia .html.", "Eroare la export", MessageBoxButtons.OK, MessageBoxIcon.Error, _
            MessageBoxDefaultButton.Button1)
        Return False
    End Function

    ''' <summary>
    ''' Writes every column and item of any list as an HTML table, including zero-width columns.
    ''' Each item needs at least Columns.Count subitems, or SubItems.Item throws
    ''' ArgumentOutOfRangeException. Cell text is inserted as it stands.
    ''' </summary>
    Public Sub ExportaHTML(ByVal sFileName As String, _
                                ByVal lvTheListView As ListView, _
                                ByVal sTitluTabel As String)
        'export any table to HTML output
        Dim iLoop, iLoopRow As Integer

        ' Opening the writer on a path replaces any existing file.
        Using writer As New System.IO.StreamWriter(sFileName)
            writer.WriteLine("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
            writer.WriteLine("<html xmlns=""http://www.w3.org/1999/xhtml"">")
            writer.WriteLine("<head>")
            writer.WriteLine("<meta http-equiv=""Content-Type"" content=""text/html; charset=utf-8"">")
            ' sTitluTabel is written into the page title exactly as given.
            writer.WriteLine("<title>" & sTitluTabel & "</title>")
            writer.WriteLine("</head>")
            writer.WriteLine("")
            writer.WriteLine("<body>")
            ' A plain bordered table with a grey header row. No column widths are set, so the
            ' browser sizes the columns.
            writer.WriteLine("<table width=""100%"" border=""1"">")
            writer.WriteLine("  <tr bgcolor=""#CCCCCC"">")

            ' One header cell is written for each column, including zero-width ones, using the
            ' caption text as it stands.
            For iLoop = 0 To lvTheListView.Columns.Count - 1
                'add column headers
                writer.WriteLine("    <th scope=""col"">" & lvTheListView.Columns(iLoop).Text & "</th>")
            Next
            writer.WriteLine("  </tr>")

            ' One table row per item, in list order. An empty list gives a table with only the
            ' header row.
            For iLoopRow = 0 To lvTheListView.Items.Count - 1
                'add rows
                writer.WriteLine("  <tr>")
                For iLoop = 0 To lvTheListView.Columns.Count - 1
                    ' The column index doubles as the subitem index, so cell iLoop shows
                    ' SubItems(iLoop), and SubItems(0) is the item's own Text.
                    writer.WriteLine("    <td>" & lvTheListView.Items(iLoopRow).SubItems.Item(iLoop).Text & "</td>")
                Next
                writer.WriteLine("  </tr>")
            Next
            writer.WriteLine("  </table>")
            ' A fixed footer paragraph follows the table.
            writer.WriteLine("<p> Document generat de invoiceXP</p>")
            ' Now() is written with the current culture's date and time format at export time.
            writer.WriteLine("<p>" & Now() & "</p>")
            writer.WriteLine("</body>")
            writer.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Same table as ExportaHTML, with the title repeated above it and a totals row at the end. It
    ''' expects the line value in column 6 and the VAT in column 7.
    ''' </summary>
    Public Sub ExportaHTMLRapFactEmise(ByVal sFileName As String, _
                                ByVal lvTheListView As ListView, _
                                ByVal sTitluTabel As String)
        'export any table to HTML output
        Dim iLoop, iLoopRow As Integer

        ' The file is handled as in ExportaHTML: any existing file is replaced, and it is written
        ' as UTF-8.
        Using writer As New System.IO.StreamWriter(sFileName)
            writer.WriteLine("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
            writer.WriteLine("<html xmlns=""http://www.w3.org/1999/xhtml"">")
            writer.WriteLine("<head>")
            writer.WriteLine("<meta http-equiv=""Content-Type"" content=""text/html; charset=utf-8"">")
            writer.WriteLine("<title>" & sTitluTabel & "</title>")
            writer.WriteLine("</head>")
            writer.WriteLine("")
            writer.WriteLine("<body>")
            ' The title appears both in the page title and as a visible paragraph above the table.
            writer.WriteLine("<p>" & sTitluTabel & "</p>")
            writer.WriteLine("<table width=""100%"" border=""1"">")
            writer.WriteLine("  <tr bgcolor=""#CCCCCC"">")
            For iLoop = 0 To lvTheListView.Columns.Count - 1
                'add column headers
                writer.WriteLine("    <th scope=""col"">" & lvTheListView.Columns(iLoop).Text & "</th>")
            Next
            writer.WriteLine("  </tr>")

            ' Item rows are written exactly as in ExportaHTML; the totals are worked out in a
            ' second pass over the items.
            For iLoopRow = 0 To lvTheListView.Items.Count - 1
                'add rows
                writer.WriteLine("  <tr>")
                For iLoop = 0 To lvTheListView.Columns.Count - 1
                    writer.WriteLine("    <td>" & lvTheListView.Items(iLoopRow).SubItems.Item(iLoop).Text & "</td>")
                Next
                writer.WriteLine("  </tr>")
            Next
            'calculate and add total
            Dim iCount As Integer
            ' Both totals start at 0, so an empty list prints 0 in the totals row, formatted with
            ' sZecimale.
            Dim dTotal, dTotalTVA As Double
            dTotal = 0
            dTotalTVA = 0

            ' Sums subitems 6 and 7 as stored, with no currency conversion, so rows in different
            ' currencies are added as they stand. CDbl uses the current culture and throws
            ' InvalidCastException on empty text.
            For iCount = 0 To lvTheListView.Items.Count - 1
                ' Example: rows holding 100 and 50 in subitem 6, and 19 and 10 in subitem 7, give
                ' a dTotal of 150 and a dTotalTVA of 29.
                dTotal += CDbl(lvTheListView.Items(iCount).SubItems(6).Text)
                dTotalTVA += CDbl(lvTheListView.Items(iCount).SubItems(7).Text)
            Next
            writer.WriteLine("  <tr>")
            ' The colspan of 6 puts the two total cells under columns 6 and 7. This matches a list
            ' of eight columns.
            writer.WriteLine("    <td colspan=""6"">&nbsp;</td>")
            ' The TOTAL label and its figure share one cell, separated by a line break.
            writer.WriteLine("    <td><strong>TOTAL:<br/>")
            writer.WriteLine("    " & dTotal.ToString(sZecimale) & "</strong></td>")
            writer.WriteLine("    <td><strong>TOTAL T.V.A.:<br/>")
            writer.WriteLine("    " & dTotalTVA.ToString(sZecimale) & "</strong></td>")
            writer.WriteLine("  </tr>")
            writer.WriteLine("  </table>")
            writer.WriteLine("<p> Document generat de invoiceXP</p>")
            ' A timestamp in the current culture's format, as in ExportaHTML.
            writer.WriteLine("<p>" & Now() & "</p>")
            writer.WriteLine("</body>")
            writer.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Writes the first selected item as an English-language invoice. Subitems used: 0 number, 1
    ''' date, 2 currency symbol put before every amount, 3 to 8 bill-to, 9 to 14 ship-to, 15 to 20
    ''' sold by, order number, date shipped, F.O.B., shipped via and terms, 21 items, 22 to 26
    ''' subtotal, tax rate, sales rate, shipping and total, 27 comments.
    ''' </summary>
    Public Sub ExportaInvHTML(ByVal sFileName As String, _
                                ByVal lvTheListView As ListView)
        'export an order/invoice in HTML format
        Dim iLoop As Integer
        ' Settings supply the seller's name, address, county and extra text.
        Dim oSettings As New AppSettings(AppSettings.Config.PrivateFile)

        Dim dTotal As Double = 0
        Dim dTotalTVA As Double = 0
        Dim dTotalPlata As Double = 0

        Using writer As New System.IO.StreamWriter(sFileName)
            writer.WriteLine("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
            writer.WriteLine("<html xmlns=""http://www.w3.org/1999/xhtml"">")
            writer.WriteLine("<head>")
            writer.WriteLine("<meta http-equiv=""Content-Type"" content=""text/html; charset=utf-8"">")
            ' The title shows the number from the item Text and the date from SubItems(1),
            ' separated by a slash.
            writer.WriteLine("<title>Invoice no. " & lvTheListView.SelectedItems.Item(0).Text & " / " & lvTheListView.SelectedItems.Item(0).SubItems(1).Text & "</title>")
            writer.WriteLine("</head>")
            writer.WriteLine("")
            ' The first layout table holds the seller block and the INVOICE heading, then the
            ' bill-to and ship-to blocks, then the comments.
            writer.WriteLine("<table cellspacing=""0"" cellpadding=""0"" width=""100%"" style=""font-size:12px;font-family:Arial, sans-serif;"">")
            writer.WriteLine("  <tr>")
            ' Here the supplier name comes from the Denumire setting in both modes. The Romanian
            ' documents use GeneralProc.sDenumireFirma outside demo mode.
            If GeneralProc.bDemoVersion Then
                ' The seller name comes from the Denumire setting in both modes, with DEMO
                ' appended in demo mode.
                writer.WriteLine("    <td width=""50%"" rowspan=""2""><p>" & oSettings.GetSetting("Denumire") & " DEMO</p>")
            Else
                writer.WriteLine("    <td width=""50%"" rowspan=""2""><p>" & oSettings.GetSetting("Denumire") & "</p>")
            End If
            ' The seller's address, county and extra text come from settings, one per line.
            writer.WriteLine("      <p>" & oSettings.GetSetting("Sediul") & "<br />")
            writer.WriteLine("        " & oSettings.GetSetting("Judetul") & "<br />")
            writer.WriteLine("        " & oSettings.GetSetting("AlteInformatii") & "<br />")
            writer.WriteLine("    </p></td>")
            writer.WriteLine("    <td width=""50%""><h1 align=""right""><strong>INVOICE</strong></h1></td>")
            writer.WriteLine("  </tr>")
            writer.WriteLine("  <tr>")
            ' The invoice number and date sit under the heading, right-aligned.
            writer.WriteLine("    <td><div align=""right"">Invoice no. " & lvTheListView.SelectedItems.Item(0).Text & "<br />")
            writer.WriteLine("    Date: " & lvTheListView.SelectedItems.Item(0).SubItems(1).Text & "</div></td>")
            writer.WriteLine("  </tr>")
            writer.WriteLine("  <tr>")
            writer.WriteLine("    <td colspan=""3"">&nbsp;</td>")
            writer.WriteLine("  </tr>")
            writer.WriteLine("  <tr>")
            writer.WriteLine("    <td>TO:<br />")
            ' The bill-to block prints SubItems(3) and SubItems(4) on lines of their own, then one
            ' line made of 5, a comma, 6, two spaces and 7, then SubItems(8).
            writer.WriteLine("      " & lvTheListView.SelectedItems.Item(0).SubItems(3).Text & "<br />")
            writer.WriteLine("      " & lvTheListView.SelectedItems.Item(0).SubItems(4).Text & "<br />")
            writer.WriteLine("      " & lvTheListView.SelectedItems.Item(0).SubItems(5).Text & ", " & lvTheListView.SelectedItems.Item(0).SubItems(6).Text & "  " & lvTheListView.SelectedItems.Item(0).SubItems(7).Text & "<br />")
            writer.WriteLine("    " & lvTheListView.SelectedItems.Item(0).SubItems(8).Text & "</td>")
            ' The ship-to block follows the bill-to layout, using SubItems(9) to SubItems(14).
            writer.WriteLine("    <td>SHIP TO:<br />")
            writer.WriteLine("      " & lvTheListView.SelectedItems.Item(0).SubItems(9).Text & "<br />")
            writer.WriteLine("      " & lvTheListView.SelectedItems.Item(0).SubItems(10).Text & "<br />")
            writer.WriteLine("      " & lvTheListView.SelectedItems.Item(0).SubItems(11).Text & ", " & lvTheListView.SelectedItems.Item(0).SubItems(12).Text & "  " & lvTheListView.SelectedItems.Item(0).SubItems(13).Text & "<br />")
            writer.WriteLine("    " & lvTheListView.SelectedItems.Item(0).SubItems(14).Text & "</td>")
            writer.WriteLine("  </tr>")
            writer.WriteLine("  <tr>")
            writer.WriteLine("    <td colspan=""3"">&nbsp;</td>")
            writer.WriteLine("  </tr>")
            writer.WriteLine("  <tr>")
            writer.WriteLine("    <td colspan=""3"">Comments or special instructions:<br />")
            ' The comments come from SubItems(27) and are printed as stored.
            writer.WriteLine("    " & lvTheListView.SelectedItems.Item(0).SubItems(27).Text & "</td>")
            writer.WriteLine("  </tr>")
            writer.WriteLine("  <tr>")
            writer.WriteLine("    <td colspan=""3"">&nbsp;</td>")
            writer.WriteLine("  </tr>")
            writer.WriteLine("</table>")
            writer.WriteLine("<p>&nbsp;</p>")
            ' A table of order details with six cells whose widths, 16 + 17 + 16 + 17 + 17 + 17,
            ' add up to 100%.
            writer.WriteLine("<table cellspacing=""0"" cellpadding=""0"" width=""100%"" style=""border:1px solid #000;font-size:12px;font-family:Arial, sans-serif;"">")
            writer.WriteLine("  <tr>")
            writer.WriteLine("    <td width=""16%""><div align=""center"">Sold by:<br />")
            ' Sold by, order number, date shipped, F.O.B., shipped via and terms come from
            ' SubItems(15) to SubItems(20), in that order.
            writer.WriteLine("    " & lvTheListView.SelectedItems.Item(0).SubItems(15).Text & "</div></td>")
            writer.WriteLine("    <td width=""17%""><div align=""center"">Order no:<br />")
            writer.WriteLine(lvTheListView.SelectedItems.Item(0).SubItems(16).Text & "</div></td>")
            writer.WriteLine("    <td width=""16%""><div align=""center"">Date shipped:<br />")
            writer.WriteLine(lvTheListView.SelectedItems.Item(0).SubItems(17).Text & "</div></td>")
            writer.WriteLine("    <td width=""17%""><div align=""center"">F.O.B.<br />")
            writer.WriteLine(lvTheListView.SelectedItems.Item(0).SubItems(18).Text & "</div></td>")
            writer.WriteLine("    <td width=""17%""><div align=""center"">Shipped via:<br />")
            writer.WriteLine(lvTheListView.SelectedItems.Item(0).SubItems(19).Text & "</div></td>")
            writer.WriteLine("    <td width=""17%""><div align=""center"">Terms:<br />")
            writer.WriteLine(lvTheListView.SelectedItems.Item(0).SubItems(20).Text & "</div></td>")
            writer.WriteLine("  </tr>")
            writer.WriteLine("</table>")
            writer.WriteLine("<p>&nbsp;</p>")
            ' The item table has the quantity in column 1, the description across columns 2 to 4,
            ' the unit price in column 5 and the line total in column 6.
            writer.WriteLine("<table cellspacing=""0"" cellpadding=""2"" width=""100%"" height=""100%"" border =""1"" bordercolor=""#000"" style=""border-left:0px;border-right:0px;border-bottom:0px;border-collapse: collapse;font-size:12px;"">")
            writer.WriteLine("  <tr>")
            writer.WriteLine("    <td width=""16%"" height=""21""><div align=""center"">Quantity<br />")
            writer.WriteLine("    </div></td>")
            writer.WriteLine("    <td colspan=""3""><div align=""center"">      Description<br />")
            writer.WriteLine("    </div></td>")
            writer.WriteLine("    <td width=""17%""><div align=""center"">      Unit price<br />")
            writer.WriteLine("    </div></td>")
            writer.WriteLine("    <td width=""17%""><div align=""center"">      Total</div></td>")
            writer.WriteLine("  </tr>")

            'initialize & add to content
            Dim saValues As String() = Split(lvTheListView.SelectedItems.Item(0).SubItems(21).Text, "|")
            ' The item count and running index work as in the other writers, but with four fields
            ' per item.
            Dim iValues As Integer = 0
            Dim iLoopValues As Integer = 0

            'find number of iLetters (these are "columns" separators) and divide
            'for number of values
            Dim iVals As Integer = 0
            ' Items here have four fields, so the pipe count is divided by 4 and rounded.
            For iVals = 1 To Len(lvTheListView.SelectedItems.Item(0).SubItems(21).Text)
                If Mid(lvTheListView.SelectedItems.Item(0).SubItems(21).Text, iVals, 1) = "|" Then iValues += 1
            Next
            'divide for number of "columns"
            iValues = CInt(iValues / 4)

            'dynamically add rows
            For iLoop = 1 To (iValues)
                ' Each item is quantity, description, unit price and line total, printed as
                ' stored. Nothing is multiplied or summed here.
                writer.WriteLine("  <tr>")
                ' The quantity is printed as stored and never parsed.
                writer.WriteLine("    <td height=""21""><div align=""center"">" & saValues(iLoopValues) & "</div></td>")
                iLoopValues += 1
                writer.WriteLine("    <td colspan=""3""><div align=""left"">" & saValues(iLoopValues) & "</div></td>")
                iLoopValues += 1
                ' The currency symbol from SubItems(2) and a space are put before the stored unit
                ' price: symbol $ and price 12.50 print as $ 12.50.
                writer.WriteLine("    <td><div align=""center"">" & _
                    lvTheListView.SelectedItems.Item(0).SubItems(2).Text & " " & saValues(iLoopValues) & "</div></td>")
                iLoopValues += 1
                writer.WriteLine("    <td><div align=""center"">" & _
                    lvTheListView.SelectedItems.Item(0).SubItems(2).Text & " " & saValues(iLoopValues) & "</div></td>")
                ' Ends on field 0 of the next item, so item k starts at saValues(4 × k).
                iLoopValues += 1
                writer.WriteLine("  </tr>")
            Next
            ' The subtotal, rates, shipping and total are taken straight from SubItems(22) to
            ' SubItems(26), not derived from the rows, so they agree with the rows only if they
            ' were stored that way.
            writer.WriteLine("  <tr>")
            ' A blank cell four columns wide and five rows tall fills the space beside the five
            ' summary rows, so each label falls in column 5 and each figure in column 6.
            writer.WriteLine("    <td colspan=""4"" rowspan=""5"">&nbsp;</td>")
            writer.WriteLine("    <td height=""21"">Subtotal:</td>")
            writer.WriteLine("    <td><div align=""center"">" & _
                lvTheListView.SelectedItems.Item(0).SubItems(2).Text & " " & _
                lvTheListView.SelectedItems.Item(0).SubItems(22).Text & "</div></td>")
            writer.WriteLine("  </tr>")
            writer.WriteLine("  <tr>")
            writer.WriteLine("    <td height=""21"">TAX Rate:</td>")
            ' A % sign is appended, so SubItems(23) holds the bare number: "19" prints as "19%".
            writer.WriteLine("    <td><div align=""center"">" & _
                lvTheListView.SelectedItems.Item(0).SubItems(23).Text & "%</div></td>")
            writer.WriteLine("  </tr>")
            writer.WriteLine("  <tr>")
            ' The Sales Rate is printed with the currency symbol in front, whereas the TAX Rate
            ' gets a percent sign after it.
            writer.WriteLine("    <td height=""21"">Sales Rate:</td>")
            writer.WriteLine("    <td><div align=""center"">" & _
                lvTheListView.SelectedItems.Item(0).SubItems(2).Text & " " & _
                lvTheListView.SelectedItems.Item(0).SubItems(24).Text & "</div></td>")
            writer.WriteLine("  </tr>")
            writer.WriteLine("  <tr>")
            writer.WriteLine("    <td height=""21"">Shipping and handling:</td>")
            writer.WriteLine("    <td><div align=""center"">" & _
                lvTheListView.SelectedItems.Item(0).SubItems(2).Text & " " & _
                lvTheListView.SelectedItems.Item(0).SubItems(25).Text & "</div></td>")
            writer.WriteLine("  </tr>")
            writer.WriteLine("  <tr>")
            writer.WriteLine("    <td height=""21"">TOTAL:</td>")
            ' The total comes from SubItems(26) as stored, with the currency symbol in front.
            writer.WriteLine("    <td><div align=""center"">" & _
                lvTheListView.SelectedItems.Item(0).SubItems(2).Text & " " & _
                lvTheListView.SelectedItems.Item(0).SubItems(26).Text & "</div></td>")
            writer.WriteLine("  </tr>")
            writer.WriteLine("</table>")
            writer.WriteLine("</body>")
            writer.WriteLine("</html>")
            writer.Close()
        End Using
    End Sub

End Module
