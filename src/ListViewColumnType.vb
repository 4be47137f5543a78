''' <summary>
''' Kinds of column content, numbered from 1, including an automatic-detection choice.
''' </summary>
Public Enum ListViewColumnType As Integer
    Text = 1
    Numeric = 2
    [Date] = 3
    AutoDetect = 4
End Enum
