''' <summary>
''' Three-way comparison outcome, numbered -1, 0 and 1 like a sign.
''' </summary>
Public Enum CompareResult As Integer
    FirstIsSmallerThanSecond = -1
    FirstIsEqualToSecond = 0
    FirstIsBiggerThanSecond = 1
End Enum
