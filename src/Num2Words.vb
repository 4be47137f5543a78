''' <summary>
''' Spells a non-negative number as Romanian words run together without spaces. GetAllLitera cuts
''' the whole part into trillions, billions, millions, thousands and a remainder. It writes the
''' words for one and two of each scale itself and hands larger groups under a thousand to GetLitera
''' with the scale's plural suffix. GetLitera breaks a group into hundreds, tens and units and asks
''' GetDigit for each digit word, choosing between the unu/doi and una/doua forms.
''' </summary>
Module Num2Words
    Public Function GetAllLitera(ByVal pNr As Double) As String
        ' A runtime error skips the failing statement, and the text built so far is still
        ' returned.
        On Error Resume Next
        GetAllLitera = ""
        Dim iTrilion, iMiliard, iMilion, iMii As Double
        ' Zero and negative input both give "zero".
        If pNr > 0 Then
            ' Each scale is peeled off by integer division and subtraction. For 2005013 this gives
            ' iMilion 2, iMii 5 and a remainder of 13, which become
            ' "douamilionecincimiitreisprezece".
            iTrilion = Int(pNr / 1000000000000)
            pNr = pNr - iTrilion * 1000000000000
            iMiliard = Int(pNr / 1000000000)
            pNr = pNr - iMiliard * 1000000000
            iMilion = Int(pNr / 1000000)
            pNr = pNr - iMilion * 1000000
            iMii = Int(pNr / 1000)
            pNr = pNr - iMii * 1000
            If iTrilion = 1 Then
                GetAllLitera = GetAllLitera & "untrilion"
            ElseIf iTrilion = 2 Then
                GetAllLitera = GetAllLitera & "douatrilione"
            ElseIf iTrilion > 2 Then
                GetAllLitera = GetAllLitera & GetLitera(Int(iTrilion), "trilioane")
            End If
            If iMiliard = 1 Then
                GetAllLitera = GetAllLitera & "unmiliard"
            ElseIf iMiliard = 2 Then
                GetAllLitera = GetAllLitera & "douamiliarde"
            ElseIf iMiliard > 2 Then
                GetAllLitera = GetAllLitera & GetLitera(Int(iMiliard), "miliarde")
            End If
            If iMilion = 1 Then
                GetAllLitera = GetAllLitera & "unmilion"
            ElseIf iMilion = 2 Then
                GetAllLitera = GetAllLitera & "douamilione"
            ElseIf iMilion > 2 Then
                GetAllLitera = GetAllLitera & GetLitera(Int(iMilion), "milioane")
            End If
            If iMii = 1 Then
                GetAllLitera = GetAllLitera & "unamie"
            ElseIf iMii = 2 Then
                GetAllLitera = GetAllLitera & "douamii"
            ElseIf iMii > 1 Then
                GetAllLitera = GetAllLitera & GetLitera(Int(iMii), "mii")
            End If
            ' Int drops any fraction, and a remainder of zero appends nothing.
            GetAllLitera = GetAllLitera & GetLitera(Int(pNr), "")
        Else
            GetAllLitera = "zero"
        End If
    End Function
    ''' <summary>
    ''' Only 0 through 9 get a word; any other value returns an empty string.
    ''' </summary>
    Public Function GetDigit(ByVal i As Byte, ByVal tip As Boolean) As String
        'tip=True===> unu, doi, trei ...
        'tip=False==> una, doua, trei ...
        Dim RezDigit As String = ""
        If tip = True Then
            If i = 0 Then
                RezDigit = ""
            ElseIf i = 1 Then
                RezDigit = "unu"
            ElseIf i = 2 Then
                RezDigit = "doi"
            End If
        Else
            If i = 0 Then
                RezDigit = "zero"
            ElseIf i = 1 Then
                RezDigit = "una"
            ElseIf i = 2 Then
                RezDigit = "doua"
            End If
        End If
        ' Digits 3 to 9 are the same in both forms, so they override whatever the branch above
        ' set.
        Select Case i
            Case 3
                RezDigit = "trei"
            Case 4
                RezDigit = "patru"
            Case 5
                RezDigit = "cinci"
            Case 6
                RezDigit = "sase"
            Case 7
                RezDigit = "sapte"
            Case 8
                RezDigit = "opt"
            Case 9
                RezDigit = "noua"
        End Select
        Return RezDigit
    End Function
    ''' <summary>
    ''' Spells one group, expected as 0 to 999 since its digits are held in Byte variables, then
    ''' appends mesaj even when the group is zero. For 347 this yields hundreds 3, tens 4, units 7
    ''' and "treisutepatruzecisisapte".
    ''' </summary>
    Public Function GetLitera(ByVal pNr As Integer, ByVal mesaj As String) As String
        Dim RezultatLiteral As String = ""
        Dim [IS] As Byte
        If pNr > 0 Then
            [IS] = Int(pNr / 100)
            pNr = pNr - [IS] * 100
            Dim iz As Byte = Int(pNr / 10)
            pNr = pNr - iz * 10
            Dim u As Byte = pNr
            If [IS] = 1 Then
                RezultatLiteral = GetDigit(1, False) & "suta"
            ElseIf [IS] > 1 Then
                RezultatLiteral = GetDigit(CByte([IS]), False) & "sute"
            End If
            If iz > 1 Then
                RezultatLiteral = RezultatLiteral & GetDigit(iz, False) & "zeci"
                If iz > 0 And u > 0 Then
                    RezultatLiteral = RezultatLiteral & "si"
                End If
                If u > 0 Then
                    RezultatLiteral = RezultatLiteral & GetDigit(u, True)
                End If
            ElseIf iz = 1 Then
                ' Eleven to nineteen use the sprezece forms, with 11 spelled out whole.
                If u = 0 Then
                    RezultatLiteral = RezultatLiteral & "zece"
                ElseIf u = 1 Then
                    RezultatLiteral = RezultatLiteral & "unsprezece"
                ElseIf u > 1 Then
                    RezultatLiteral = RezultatLiteral & GetDigit(u, True) & "sprezece"
                End If
            ElseIf iz = 0 Then
                ' With no tens, a zero units digit adds nothing, so 300 is just "treisute".
                If u > 0 Then
                    RezultatLiteral = RezultatLiteral & GetDigit(u, True)
                End If
            End If
        End If
        RezultatLiteral = RezultatLiteral & mesaj
        Return RezultatLiteral
    End Function
End Module
