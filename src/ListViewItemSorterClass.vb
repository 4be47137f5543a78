Imports System.Globalization

''' <summary>
''' Sorts the rows of a ListView by one column, as text, number or dd.MM.yyyy date.
''' </summary>
Public Class ListViewItemSorterClass
    Implements IComparer

    Public Column As Integer
    Public SortOrder As SortOrder = SortOrder.None
    Public ColumnType As ListViewColumnType = ListViewColumnType.Text
    ''' <summary>The culture the numbers and texts are compared in; "iv" is the invariant culture.</summary>
    Public CultureInfoName As String = "iv"
    Public CompareMethod As CompareMethod = CompareMethod.Binary
    ''' <summary>When True, texts are compared only over the length of the shorter one.</summary>
    Public CompareFromLeftToDiff As Boolean
    Private nLastColumn As Integer = -1

    Private Function Culture() As CultureInfo
        If CultureInfoName = "iv" Then Return CultureInfo.InvariantCulture
        Return New CultureInfo(CultureInfoName)
    End Function

    Private Shared Function ParseDate(ByVal s As String, ByRef d As Date) As Boolean
        Return Date.TryParseExact(s, "dd.MM.yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, d)
    End Function

    ''' <summary>Date when every non-empty cell of the column is a dd.MM.yyyy date, else Numeric when every one is a number, else Text.</summary>
    Public Function DetectColumnType(ByVal lv As ListView, ByVal nColumn As Integer) As ListViewColumnType
        Dim bDate As Boolean = True, bNumeric As Boolean = True
        Dim d As Date, n As Double
        For Each item As ListViewItem In lv.Items
            Dim s As String = item.SubItems(nColumn).Text
            If s = "" Then Continue For
            If Not ParseDate(s, d) Then bDate = False
            If Not Double.TryParse(s, NumberStyles.Any, Culture(), n) Then bNumeric = False
        Next
        If bDate Then Return ListViewColumnType.Date
        If bNumeric Then Return ListViewColumnType.Numeric
        Return ListViewColumnType.Text
    End Function

    ''' <summary>None → Ascending → Descending → Ascending; a new column starts again from None.</summary>
    Public Sub InvertSortOrder()
        If Column <> nLastColumn Then SortOrder = SortOrder.None
        nLastColumn = Column
        If SortOrder = SortOrder.Ascending Then
            SortOrder = SortOrder.Descending
        Else
            SortOrder = SortOrder.Ascending
        End If
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim s1 As String = CType(x, ListViewItem).SubItems(Column).Text
        Dim s2 As String = CType(y, ListViewItem).SubItems(Column).Text
        Dim result As CompareResult
        Select Case ColumnType
            Case ListViewColumnType.Date
                Dim d1, d2 As Date
                ParseDate(s1, d1)
                ParseDate(s2, d2)
                result = CType(Math.Sign(d1.CompareTo(d2)), CompareResult)
            Case ListViewColumnType.Numeric
                Dim n1, n2 As Double
                Double.TryParse(s1, NumberStyles.Any, Culture(), n1)
                Double.TryParse(s2, NumberStyles.Any, Culture(), n2)
                result = CType(Math.Sign(n1.CompareTo(n2)), CompareResult)
            Case Else
                If CompareFromLeftToDiff Then
                    Dim nLen As Integer = Math.Min(s1.Length, s2.Length)
                    s1 = s1.Substring(0, nLen)
                    s2 = s2.Substring(0, nLen)
                End If
                Dim options As CompareOptions = If(CompareMethod = CompareMethod.Text, CompareOptions.IgnoreCase, CompareOptions.Ordinal)
                result = CType(Math.Sign(String.Compare(s1, s2, Culture(), options)), CompareResult)
        End Select
        If SortOrder = SortOrder.Descending Then Return -result
        Return result
    End Function
End Class
