''' <summary>
''' Checks a key against an application name by multiplying a sum of the name's character codes by a
''' signed sum over the key. The key's fifth " - " field is blanked for that sum, then compared with
''' the product.
''' </summary>
Module Serial
    '/// this function will return a true if the key is valid, false if not
    Public Function authKey(ByVal key, ByVal appName) As Boolean
        Dim authkey1 As Long '1
        Dim authkey2 As Long '2
        Dim authkey3 As Long '3
        Dim authkey5 As String '5
        authKey = False
        On Error GoTo errg
        key = UCase(key)
        For i = 1 To Len(appName) - 0
            authkey1 = authkey1 + Val(Asc(Mid(appName, i, 1)))
        Next i
        Dim keys() As String
        keys = Split(key, " - ")
        keys(4) = ""
        authkey5 = Join(keys, " - ")
        For i = 1 To Len(authkey5) - 0
            ' Before the name's last character, the sign comes from getPlusMinus; from there on,
            ' even positions subtract and odd positions add.
            If i < Len(appName) Then
                If Not getPlusMinus(Mid(appName, i, 1)) Then
                    authkey2 = authkey2 + Val(Asc(Mid(authkey5, i, 1)))
                Else
                    authkey2 = authkey2 - Val(Asc(Mid(authkey5, i, 1)))
                End If
            Else
                If (Int(i / 2) = i / 2) Then
                    authkey2 = authkey2 - Val(Asc(Mid(authkey5, i, 1)))
                Else
                    authkey2 = authkey2 + Val(Asc(Mid(authkey5, i, 1)))
                End If
            End If
        Next i
        If authkey2 < 0 Then authkey2 = -authkey2
        keys = Split(key, " - ")
        If (authkey2 = Val(keys(4)) / authkey1) Then
            authKey = True
        Else
            authKey = False
        End If
        ' The product's first five characters are padded with "MNDBX", so a name sum of 131 and a
        ' key sum of 40 give 5240 and "5240M".
        If Mid(CStr(authkey1 * authkey2) & "MNDBX", 1, 5) = keys(4) Then
            Return True
        End If
        Return False
errg:
    End Function
    Private Function getPlusMinus(ByVal chrr) As Boolean
        chrr = UCase(chrr)
        ' Codes below 77, which covers A through L as well as digits and spaces, count as
        ' subtracting.
        If Asc(chrr) - 65 < 12 Then
            Return True
        Else
            Return False
        End If
    End Function
End Module
