' Shared helpers and module-wide flags for a Windows Forms invoicing screen. The helpers total
' ListView rows into labels, split and compare dates, check bank account and personal ID check
' digits, reorder list rows, flash controls, and load an exchange rate into a NumericUpDown. The
' total and filter routines read ListView cells by fixed column index, so callers must fill
' columns in the layout each routine expects. The public fields are global state visible to every
' form. The total routines format part of their output with sZecimale, so it should be set before
' they run.
Imports System.Drawing.Imaging

Module GeneralProc

    Public bEmiteDinNou As Boolean = False
    Public bStorn As Boolean = False
    Public bEmtFac As Boolean = False
    Public bCautaTip As Boolean = False
    Public bModif As Boolean = False
    Public bCancel As Boolean = False
    Public bEmailRap As Boolean = False

    Public sDenumireFirma As String
    Public bDemoVersion As Boolean = True
    Public nProdServForm As Byte
    Public nFrmID As Byte
    Public bSelectButt As Boolean
    Public bPlatitorTVA As Boolean
    Public bTipCauta As Boolean
    Public nRapNum As Byte
    ''' <summary>
    ''' Format string applied by CalcTotalInv and CalculeazaTotaluri to sub-totals and tax. If it is
    ''' left Nothing, Double.ToString falls back to general formatting.
    ''' </summary>
    Public sZecimale As String


    ''' <summary>
    ''' Sums column 3 of every row, adds a percentage tax from nudTax, then adds nudHS as a flat
    ''' amount. For example, a sub-total of 100 with tax 19 and nudHS 5 gives tax 19 and a total of
    ''' 124. A non-numeric cell makes CType throw.
    ''' </summary>
    Sub CalcTotalInv(ByRef lv As System.Windows.Forms.ListView, ByRef labSubTotal As System.Windows.Forms.Label, ByRef labTOTAL As System.Windows.Forms.Label, ByRef nudTax As System.Windows.Forms.NumericUpDown, _
                ByRef labSalesTax As System.Windows.Forms.Label, ByRef nudHS As System.Windows.Forms.NumericUpDown)

        Dim nIndex As Integer
        Dim dblSubTotal As Double = 0
        Dim dblTax As Double = 0
        Dim dblTOTAL As Double = 0

        For nIndex = 0 To lv.Items.Count - 1
            dblSubTotal = dblSubTotal + CType(lv.Items(nIndex).SubItems(3).Text, Double)
        Next

        dblTax = dblSubTotal * Convert.ToDouble(nudTax.Value) / 100
        dblTOTAL = dblSubTotal + dblTax + Convert.ToDouble(nudHS.Value)

        labSalesTax.Text = dblTax.ToString(sZecimale)
        labSubTotal.Text = dblSubTotal.ToString(sZecimale)
        ' The grand total uses a fixed two-decimal pattern with thousands separators, unlike the
        ' two labels above it, which follow sZecimale.
        labTOTAL.Text = dblTOTAL.ToString("#,##0.00")

    End Sub

    ''' <summary>
    ''' Totals the net value in column 4 and the VAT in column 6. The cbox parameter is not read
    ''' here.
    ''' </summary>
    Sub CalculeazaTotaluri(ByRef cbox As System.Windows.Forms.ComboBox, ByRef lv As System.Windows.Forms.ListView, ByRef labTotalValoare As System.Windows.Forms.Label, _
                 ByRef labTotalValoareTVA As System.Windows.Forms.Label, ByRef labTOTAL As System.Windows.Forms.Label)

        Dim i As Integer
        Dim dblValoare As Double = 0
        Dim dblValoareTVA As Double = 0
        Dim dblTOTAL As Double = 0

        For i = 0 To lv.Items.Count - 1
            dblValoare = dblValoare + CType(lv.Items(i).SubItems(4).Text, Double)
            ' VAT from column 6 is added only when column 5 holds one of the listed percentage
            ' rates. Exemption labels and any unlisted text add nothing. For example, a row of 100
            ' at "19%" with VAT 19, plus a row of 50 at "Taxare inversă", gives a value of 150,
            ' VAT of 19 and a total of 169.
            Select Case lv.Items(i).SubItems(5).Text
                Case "0%"
                    dblValoareTVA = dblValoareTVA + 0
                Case "5%"
                    ' Column 6 is text added to a Double, so it relies on implicit
                    ' string-to-number conversion.
                    dblValoareTVA = dblValoareTVA + lv.Items(i).SubItems(6).Text
                Case "9%"
                    dblValoareTVA = dblValoareTVA + lv.Items(i).SubItems(6).Text
                Case "19%"
                    dblValoareTVA = dblValoareTVA + lv.Items(i).SubItems(6).Text
                Case "20%"
                    dblValoareTVA = dblValoareTVA + lv.Items(i).SubItems(6).Text
                Case "24%"
                    dblValoareTVA = dblValoareTVA + lv.Items(i).SubItems(6).Text
                Case "Scutit cu drept de deducere"
                    dblValoareTVA = dblValoareTVA + 0
                Case "Scutit fără drept de deducere"
                    dblValoareTVA = dblValoareTVA + 0
                Case "Neimpozabil în RO"
                    dblValoareTVA = dblValoareTVA + 0
                Case "Taxare inversă"
                    dblValoareTVA = dblValoareTVA + 0
                Case "T.V.A. inclus"
                    dblValoareTVA = dblValoareTVA + 0
            End Select
        Next

        dblTOTAL = dblValoare + dblValoareTVA

        labTotalValoare.Text = dblValoare.ToString(sZecimale)
        labTotalValoareTVA.Text = dblValoareTVA.ToString(sZecimale)
        labTOTAL.Text = dblTOTAL.ToString("#,##0.00")

    End Sub

    ''' <summary>
    ''' Same summing of column 4 as CalculeazaTotaluri, but without any VAT, and it writes only the
    ''' grand total.
    ''' </summary>
    Sub CalculeazaTotaluriAvz(ByRef lv As System.Windows.Forms.ListView, ByRef labTOTAL As System.Windows.Forms.Label)
        Dim nIndex As Integer
        Dim dblValoare As Double = 0

        For nIndex = 0 To lv.Items.Count - 1
            dblValoare = dblValoare + CType(lv.Items(nIndex).SubItems(4).Text, Double)
        Next

        labTOTAL.Text = dblValoare.ToString("#,##0.00")

    End Sub

    ''' <summary>
    ''' Moves a row by swapping the text of each subitem with its neighbour, rather than moving the
    ''' ListViewItem itself. Properties other than the text stay with their positions. A row must be
    ''' selected, because SelectedItems(0) is read unconditionally.
    ''' </summary>
    Sub MoveListViewItem(ByRef lv As System.Windows.Forms.ListView, ByVal moveUp As Boolean)

        Dim i As Integer
        Dim tempStr As String
        Dim selIndex As Integer

        With lv
            selIndex = .SelectedItems(0).Index
            If moveUp Then
                ' The first row cannot move up, and the last row cannot move down (see below);
                ' either case returns without change.
                If selIndex = 0 Then Exit Sub
                ' Loops over the selected row's subitem count, so the neighbour needs at least as
                ' many subitems.
                For i = 0 To .Items(selIndex).SubItems.Count - 1
                    tempStr = .Items(selIndex - 1).SubItems(i).Text
                    .Items(selIndex - 1).SubItems(i).Text = .Items(selIndex).SubItems(i).Text
                    .Items(selIndex).SubItems(i).Text = tempStr
                Next i
                ' Selecting the neighbour makes the highlight follow the text that just moved.
                .Items(selIndex - 1).Selected = True
                .Refresh()
                .Focus()
            Else
                If selIndex = .Items.Count - 1 Then Exit Sub
                For i = 0 To .Items(selIndex).SubItems.Count - 1
                    tempStr = .Items(selIndex + 1).SubItems(i).Text
                    .Items(selIndex + 1).SubItems(i).Text = .Items(selIndex).SubItems(i).Text
                    .Items(selIndex).SubItems(i).Text = tempStr
                Next i
                .Items(selIndex + 1).Selected = True
                .Refresh()
                .Focus()
            End If

        End With

    End Sub

    ''' <summary>
    ''' Splits a dotted date string and returns the text before the first dot. ScoateLuna and
    ''' ScoateAnul run the identical parse and return the other two parts. For input "1.2.3", the
    ''' results are "1", "2" and "3". With no dot, the whole string counts as the day and the other
    ''' parts are empty.
    ''' </summary>
    Function ScoateZiua(ByVal DataCompleta As String) As String

        Dim i As Integer = 0
        Dim x As Integer = 0
        Dim z As Integer = 0
        Dim sZiua As String = ""
        Dim sLuna As String = ""
        Dim sAnu As String = ""

        For i = 1 To CShort(Len(DataCompleta))

            If Mid(DataCompleta, i, 1) = "." Then
                ' After the first dot, characters go to the month until a second dot, and
                ' everything after that dot becomes the year.
                For x = i + 1 To Len(DataCompleta)
                    If Mid(DataCompleta, x, 1) = "." Then
                        For z = x + 1 To Len(DataCompleta)
                            sAnu = sAnu & Mid(DataCompleta, z, 1)
                        Next
                        Exit For
                    Else
                        sLuna = sLuna & Mid(DataCompleta, x, 1)
                    End If
                Next
                Exit For
            Else
                sZiua = sZiua & Mid(DataCompleta, i, 1)
            End If

        Next

        Return sZiua

    End Function

    ''' <summary>
    ''' Returns the text between the first and second dots, using the same scan as ScoateZiua.
    ''' </summary>
    Function ScoateLuna(ByVal DataCompleta As String) As String

        Dim i As Integer = 0
        Dim x As Integer = 0
        Dim z As Integer = 0
        Dim sZiua As String = ""
        Dim sLuna As String = ""
        Dim sAnu As String = ""

        For i = 1 To CShort(Len(DataCompleta))

            If Mid(DataCompleta, i, 1) = "." Then
                For x = i + 1 To Len(DataCompleta)
                    If Mid(DataCompleta, x, 1) = "." Then
                        For z = x + 1 To Len(DataCompleta)
                            sAnu = sAnu & Mid(DataCompleta, z, 1)
                        Next
                        Exit For
                    Else
                        sLuna = sLuna & Mid(DataCompleta, x, 1)
                    End If
                Next
                Exit For
            Else
                sZiua = sZiua & Mid(DataCompleta, i, 1)
            End If

        Next

        Return sLuna

    End Function

    ''' <summary>
    ''' Returns the text after the second dot, using the same scan as ScoateZiua.
    ''' </summary>
    Function ScoateAnul(ByVal DataCompleta As String) As String

        Dim i As Integer = 0
        Dim x As Integer = 0
        Dim z As Integer = 0
        Dim sZiua As String = ""
        Dim sLuna As String = ""
        Dim sAnu As String = ""

        For i = 1 To CShort(Len(DataCompleta))

            If Mid(DataCompleta, i, 1) = "." Then
                For x = i + 1 To Len(DataCompleta)
                    If Mid(DataCompleta, x, 1) = "." Then
                        For z = x + 1 To Len(DataCompleta)
                            sAnu = sAnu & Mid(DataCompleta, z, 1)
                        Next
                        Exit For
                    Else
                        sLuna = sLuna & Mid(DataCompleta, x, 1)
                    End If
                Next
                Exit For
            Else
                sZiua = sZiua & Mid(DataCompleta, i, 1)
            End If

        Next

        Return sAnu

    End Function

    ''' <summary>
    ''' Counts rows whose column 2 text ends with the four-character year and has the month at
    ''' characters 4 to 5. This matches text laid out as dd.mm.yyyy, so a single-digit day without a
    ''' leading zero shifts the month position and the row is missed.
    ''' </summary>
    Function NumaraInreg(ByVal sLuna As String, ByVal sAnul As String, ByVal lstListView As System.Windows.Forms.ListView) As Integer

        Dim n, a As Integer

        For n = 0 To lstListView.Items.Count - 1
            If Right(lstListView.Items(n).SubItems(2).Text, 4) = sAnul Then
                If Mid(lstListView.Items(n).SubItems(2).Text, 4, 2) = sLuna Then
                    a = a + 1
                End If
            End If
        Next

        Return a

    End Function

    ''' <summary>
    ''' Sums column 14 over rows that match the same year and month test as NumaraInreg and whose
    ''' column 15 equals sValuta.
    ''' </summary>
    Function CalcVal(ByVal sLuna As String, ByVal sAnul As String, ByVal sValuta As String, ByVal lstListView As System.Windows.Forms.ListView) As Integer

        Dim i As Integer
        Dim dblVal As Double = 0

        For i = 0 To lstListView.Items.Count - 1
            If Right(lstListView.Items(i).SubItems(2).Text, 4) = sAnul Then
                If Mid(lstListView.Items(i).SubItems(2).Text, 4, 2) = sLuna Then
                    If lstListView.Items(i).SubItems(15).Text = sValuta Then
                        dblVal = dblVal + CType(lstListView.Items(i).SubItems(14).Text, Double)
                    End If
                End If
            End If
        Next

        ' The sum is narrowed to Single and then rounded to Integer by CInt, which uses banker's
        ' rounding, so 12.5 becomes 12 and 13.5 becomes 14.
        Return CInt(CSng(dblVal))

    End Function

    ''' <summary>
    ''' Picks an ImageFormat from the file extension, ignoring case because the path is lower-cased
    ''' first. Unknown or missing extensions fall back to Gif.
    ''' </summary>
    Function GetImageFormat(ByVal imgPath As String) As ImageFormat
        imgPath = imgPath.ToLower
        If imgPath.EndsWith(".bmp") Then
            Return ImageFormat.Bmp
        ElseIf imgPath.EndsWith(".emf") Then
            Return ImageFormat.Emf
        ElseIf imgPath.EndsWith(".gif") Then
            Return ImageFormat.Gif
        ElseIf imgPath.EndsWith(".ico") Then
            Return ImageFormat.Icon
        ElseIf imgPath.EndsWith(".jpg") OrElse imgPath.EndsWith(".jpeg") Then
            Return ImageFormat.Jpeg
        ElseIf imgPath.EndsWith(".png") Then
            Return ImageFormat.Png
        ElseIf imgPath.EndsWith(".tif") OrElse imgPath.EndsWith(".tiff") Then
            Return ImageFormat.Tiff
        ElseIf imgPath.EndsWith(".wmf") Then
            Return ImageFormat.Wmf
        Else
            Return ImageFormat.Gif
        End If
    End Function

    ''' <summary>
    ''' Blinks the control orange twice over about 600 ms. Each 200 ms pause busy-waits while
    ''' calling DoEvents, so the colour change repaints. Other UI events, including clicks, can run
    ''' during the blink.
    ''' </summary>
    Sub FlashTextBox(ByVal theTextBox As System.Windows.Forms.TextBox)
        theTextBox.BackColor = System.Drawing.Color.Orange
        Dim [Then] As DateTime = Now.AddMilliseconds(200)
        Do
            Application.DoEvents()
        Loop Until Now > [Then]
        ' Assigning Nothing sets Color.Empty, which returns the control to its default background
        ' colour.
        theTextBox.BackColor = Nothing
        [Then] = Now.AddMilliseconds(200)
        Do
            Application.DoEvents()
        Loop Until Now > [Then]
        theTextBox.BackColor = System.Drawing.Color.Orange
        [Then] = Now.AddMilliseconds(200)
        Do
            Application.DoEvents()
        Loop Until Now > [Then]
        theTextBox.BackColor = Nothing
    End Sub
    ''' <summary>
    ''' Same orange blink as FlashTextBox, applied to a ListBox.
    ''' </summary>
    Sub FlashListBox(ByVal theListBox As System.Windows.Forms.ListBox)
        theListBox.BackColor = System.Drawing.Color.Orange
        Dim [Then] As DateTime = Now.AddMilliseconds(200)
        Do
            Application.DoEvents()
        Loop Until Now > [Then]
        theListBox.BackColor = Nothing
        [Then] = Now.AddMilliseconds(200)
        Do
            Application.DoEvents()
        Loop Until Now > [Then]
        theListBox.BackColor = System.Drawing.Color.Orange
        [Then] = Now.AddMilliseconds(200)
        Do
            Application.DoEvents()
        Loop Until Now > [Then]
        theListBox.BackColor = Nothing
    End Sub
    ''' <summary>
    ''' Same orange blink as FlashTextBox, applied to a ComboBox.
    ''' </summary>
    Sub FlashComboBox(ByVal theComboBox As System.Windows.Forms.ComboBox)
        theComboBox.BackColor = System.Drawing.Color.Orange
        Dim [Then] As DateTime = Now.AddMilliseconds(200)
        Do
            Application.DoEvents()
        Loop Until Now > [Then]
        theComboBox.BackColor = Nothing
        [Then] = Now.AddMilliseconds(200)
        Do
            Application.DoEvents()
        Loop Until Now > [Then]
        theComboBox.BackColor = System.Drawing.Color.Orange
        [Then] = Now.AddMilliseconds(200)
        Do
            Application.DoEvents()
        Loop Until Now > [Then]
        theComboBox.BackColor = Nothing
    End Sub
    ''' <summary>
    ''' Same orange blink as FlashTextBox, applied to a NumericUpDown.
    ''' </summary>
    Sub FlashNumericUpDown(ByVal theNumericUpDown As System.Windows.Forms.NumericUpDown)
        theNumericUpDown.BackColor = System.Drawing.Color.Orange
        Dim [Then] As DateTime = Now.AddMilliseconds(200)
        Do
            Application.DoEvents()
        Loop Until Now > [Then]
        theNumericUpDown.BackColor = Nothing
        [Then] = Now.AddMilliseconds(200)
        Do
            Application.DoEvents()
        Loop Until Now > [Then]
        theNumericUpDown.BackColor = System.Drawing.Color.Orange
        [Then] = Now.AddMilliseconds(200)
        Do
            Application.DoEvents()
        Loop Until Now > [Then]
        theNumericUpDown.BackColor = Nothing
    End Sub
    ''' <summary>
    ''' Same orange blink as FlashTextBox, applied to a ListView.
    ''' </summary>
    Sub FlashListView(ByVal theListView As System.Windows.Forms.ListView)
        theListView.BackColor = System.Drawing.Color.Orange
        Dim [Then] As DateTime = Now.AddMilliseconds(200)
        Do
            Application.DoEvents()
        Loop Until Now > [Then]
        theListView.BackColor = Nothing
        [Then] = Now.AddMilliseconds(200)
        Do
            Application.DoEvents()
        Loop Until Now > [Then]
        theListView.BackColor = System.Drawing.Color.Orange
        [Then] = Now.AddMilliseconds(200)
        Do
            Application.DoEvents()
        Loop Until Now > [Then]
        theListView.BackColor = Nothing
    End Sub

    ''' <summary>
    ''' Returns 1 when Date1 is later, 2 when it is earlier, and 0 when the two are equal.
    ''' </summary>
    Function compareDates(ByVal Date1 As Date, ByVal Date2 As Date) As Integer
        Select Case (Date1)
            Case Is > Date2
                Return 1
            Case Is < Date2
                Return 2
            Case Else
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Streams a remote XML rate feed and scans each Rate element's attributes for a value equal to
    ''' the currency shown in cbox. On a match, it reads the element's text into nud and returns at
    ''' once. Exit Sub inside Using still disposes the reader.
    ''' </summary>
    Sub GetCurs(ByVal theForm As System.Windows.Forms.Form, ByVal nud As System.Windows.Forms.NumericUpDown, ByVal cbox As System.Windows.Forms.ComboBox)
        Try
            theForm.Cursor = Cursors.WaitCursor

            Using objReader As New Xml.XmlTextReader("http://www.bnro.ro/nbrfxrates.xml")
                objReader.DtdProcessing = Xml.DtdProcessing.Ignore

                While objReader.Read()
                    Select Case objReader.NodeType
                        Case Xml.XmlNodeType.Element
                            If objReader.Name = "Rate" Then

                                While objReader.MoveToNextAttribute()
                                    If objReader.Value = cbox.Text Then
                                        ' HUF and JPY values are divided by a larger factor than
                                        ' the other currencies before being stored.
                                        If objReader.Value = "HUF" Then
                                            nud.Value = Convert.ToDecimal(CType(objReader.ReadString(), Double) / 1000000)
                                        ElseIf objReader.Value = "JPY" Then
                                            nud.Value = Convert.ToDecimal(CType(objReader.ReadString(), Double) / 1000000)
                                        Else
                                            nud.Value = Convert.ToDecimal(CType(objReader.ReadString(), Double) / 10000)
                                        End If
                                        theForm.Cursor = Cursors.Arrow
                                        Exit Sub
                                    End If
                                End While

                            End If

                    End Select
                End While
            End Using

            ' Reached only when no attribute matched. "LEI" is then set to 1, and any other
            ' unmatched currency leaves nud unchanged.
            If cbox.Text = "LEI" Then nud.Value = 1
            theForm.Cursor = Cursors.Arrow
        Catch
            theForm.Cursor = Cursors.Arrow
            MsgBox("A apărut o eroare în timp ce actualizam echivalenta LEI!", MsgBoxStyle.Exclamation, "invoiceXP")
        End Try
    End Sub

    Public nCont As Byte

    ''' <summary>
    ''' Checks an IBAN with the mod-97 rule: spaces are removed, the first four characters move to
    ''' the end, and letters become two-digit numbers. The resulting digit string must leave
    ''' remainder 1. Input shorter than five characters returns False.
    ''' </summary>
    Function IBANOK(ByVal IBAN As String) As Boolean
        Dim teststring As String
        Dim char_value As Long
        teststring = Replace(IBAN, " ", "")
        If Len(teststring) < 5 Then Return 0
        teststring = Mid(teststring, 5) & Mid(teststring, 1, 4)
        For char_value = 65 To 90 'A..Z
            ' Maps each letter to its code minus 55, so A becomes 10 and Z becomes 35.
            ' CompareMethod.Text makes lower-case letters match too.
            teststring = Replace(teststring, Chr(char_value), char_value - 64 + 9, 1, -1, CompareMethod.Text)
        Next char_value
        Return (ModuloBig(teststring, 97) = 1)
    End Function

    ''' <summary>
    ''' Computes the remainder of a decimal digit string of any length by long division. This avoids
    ''' converting the whole string to a number, which would overflow Long. The remainder of each
    ''' step is prefixed to the next digits. For example, "200" mod 97 grows the window to "200",
    ''' takes 2 times 97 and leaves 6, which is returned.
    ''' </summary>
    Function ModuloBig(ByVal ZahlString As String, ByVal Divisor As Long) As Long
        Dim pos_beg, pos_end, div_int As Long, div_save As Long
        Dim result_string As String
        result_string = ""
        pos_beg = 1
        pos_end = 1
        'Start the loop to go through the string with a high accuracy. 
        While pos_end <= Len(ZahlString)
            Dim div_total As Long
            'The interval of the substring is defined
            div_total = Val(div_save & Mid(ZahlString, pos_beg, pos_end - pos_beg + 1))
            Select Case div_total
                ' Once the window reaches the divisor, the remainder is kept in div_save and the
                ' window restarts after the consumed digits.
                Case Is >= Divisor 'If substring is greater than the divisor or equal
                    div_int = Int(div_total / Divisor)
                    div_save = div_total - div_int * Divisor
                    result_string = result_string & div_int 'The integer part of the division is stored in result_string
                    pos_beg = pos_end + 1 'This is the interval for the next step
                    pos_end = pos_beg
                Case Else 'If substring is smaller than the divisor
                    If result_string <> "" Then result_string = result_string & "0" 'Add a zero to the result if a digit has already been stored
                    pos_end = pos_end + 1  'Raise the sub-string by one digit
            End Select
        End While
        'If no more digits in string
        If pos_beg <= Len(ZahlString) Then div_save = Val(div_save & Mid(ZahlString, pos_beg))
        Return div_save
    End Function

    ''' <summary>
    ''' Checks a 13-digit personal code. Each of the first 12 digits is multiplied by the matching
    ''' digit of the constant string, the products are summed and taken mod 11, and a result of 10
    ''' becomes 1. That result must equal the 13th digit. For example, a sum of 230 gives 10, so the
    ''' expected check digit is 1. An empty string counts as valid, and non-digit characters count
    ''' as 0 through Val.
    ''' </summary>
    Function ValidCNP(ByVal sCNPdeValidat As String) As Boolean
        If sCNPdeValidat = "" Then
            Return True
        End If
        Dim sVal As Integer = Val(Mid("279146358279", 1, 1)) * Val(Mid(sCNPdeValidat, 1, 1)) + Val(Mid("279146358279", 2, 1)) * Val(Mid(sCNPdeValidat, 2, 1)) + Val(Mid("279146358279", 3, 1)) * Val(Mid(sCNPdeValidat, 3, 1)) + Val(Mid("279146358279", 4, 1)) * Val(Mid(sCNPdeValidat, 4, 1)) +
        Val(Mid("279146358279", 5, 1)) * Val(Mid(sCNPdeValidat, 5, 1)) + Val(Mid("279146358279", 6, 1)) * Val(Mid(sCNPdeValidat, 6, 1)) + Val(Mid("279146358279", 7, 1)) * Val(Mid(sCNPdeValidat, 7, 1)) + Val(Mid("279146358279", 8, 1)) * Val(Mid(sCNPdeValidat, 8, 1)) +
        Val(Mid("279146358279", 9, 1)) * Val(Mid(sCNPdeValidat, 9, 1)) + Val(Mid("279146358279", 10, 1)) * Val(Mid(sCNPdeValidat, 10, 1)) + Val(Mid("279146358279", 11, 1)) * Val(Mid(sCNPdeValidat, 11, 1)) + Val(Mid("279146358279", 12, 1)) * Val(Mid(sCNPdeValidat, 12, 1))
        sVal = sVal Mod 11
        If sVal = 10 Then
            sVal = 1
        End If
        If sVal = Val(Mid(sCNPdeValidat, 13, 1)) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Takes pipe-separated records of seven fields each and reports whether every record has the
    ''' same VAT rate in its sixth field.
    ''' </summary>
    Function EsteOSinguraCotaTVA(ByVal sProduseServicii As String) As Boolean

        Dim aLista As String()
        Dim i, n, j As Integer
        Dim s As Integer = 0
        Dim sLastCotaTva As String
        Dim bRetVal As Boolean

        aLista = Split(sProduseServicii, "|")

        For j = 1 To Len(sProduseServicii)
            If Mid(sProduseServicii, j, 1) = "|" Then
                s = s + 1
            End If
        Next
        ' The record count is the number of pipes divided by 7, rounded on assignment to Integer.
        ' For example, 21 pipes give 3 records.
        s = s / 7
        sLastCotaTva = aLista(5)
        bRetVal = True

        ' Compares indices 5, 12, 19 and so on against the first record's rate, stepping 5 then 2
        ' to land seven fields later each time. The first pass compares the first record with
        ' itself, and the first mismatch ends the loop with False.
        For n = 1 To s
            i = i + 5
            If sLastCotaTva = aLista(i) Then
                bRetVal = True
            Else
                bRetVal = False
                Exit For
            End If
            i = i + 2
        Next

        Return bRetVal

    End Function

End Module
