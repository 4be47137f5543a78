''' <summary>
''' Answers the modal dialogs (message boxes, file dialogs, forms) that a job opens, from a timer on the test's
''' own thread, and keeps the text of each message box it answered.
''' </summary>
Public Class Dialogs
    Implements IDisposable

    Private ReadOnly oTimer As New Timer With {.Interval = 100}
    Private ReadOnly oAnswers As New List(Of Func(Of Form, Boolean))
    Public ReadOnly Messages As New List(Of String)

    Public Sub New()
        AddHandler oTimer.Tick, AddressOf Tick
        oTimer.Start()
    End Sub

    ''' <summary>The next modal form is answered by this action; it returns False to wait for a later tick.</summary>
    Public Function Answer(ByVal action As Func(Of Form, Boolean)) As Dialogs
        oAnswers.Add(action)
        Return Me
    End Function

    ''' <summary>The next message box is answered with this result.</summary>
    Public Function Reply(ByVal result As DialogResult) As Dialogs
        Return Answer(Function(f)
                          If MessageText(f) Is Nothing Then Return False
                          f.DialogResult = result
                          Return True
                      End Function)
    End Function

    ''' <summary>The next file dialog gets this file name and is accepted.</summary>
    Public Function File(ByVal sPath As String) As Dialogs
        Return Answer(Function(f)
                          Dim oBox As Control = FindControl(f, Function(c) TypeOf c Is ComboBox AndAlso CType(c, ComboBox).DropDownStyle <> ComboBoxStyle.DropDownList)
                          If oBox Is Nothing Then Return False
                          oBox.Text = sPath
                          CType(FindControl(f, Function(c) TypeOf c Is Button AndAlso (c.Text = "Open" OrElse c.Text = "Save")), Button).PerformClick()
                          Return True
                      End Function)
    End Function

    ''' <summary>The next modal form of this type runs the action and is closed.</summary>
    Public Function Shown(Of T As Form)(Optional ByVal action As Action(Of T) = Nothing) As Dialogs
        Return Answer(Function(f)
                          If Not TypeOf f Is T Then Return False
                          If action IsNot Nothing Then action(CType(f, T))
                          f.Close()
                          Return True
                      End Function)
    End Function

    ''' <summary>The next modal form of this type runs the action once this tick is over, so that the dialogs the
    ''' action opens are answered by the next answers; the form stays open.</summary>
    Public Function Later(Of T As Form)(ByVal action As Action(Of T)) As Dialogs
        Return Answer(Function(f)
                          If Not TypeOf f Is T Then Return False
                          f.BeginInvoke(New MethodInvoker(Sub() action(CType(f, T))))
                          Return True
                      End Function)
    End Function

    Public Shared Function FindControl(ByVal parent As Control, ByVal test As Func(Of Control, Boolean)) As Control
        For Each c As Control In parent.Controls
            If test(c) Then Return c
            Dim found As Control = FindControl(c, test)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ''' <summary>The text of a message box, Nothing for another form.</summary>
    Private Shared Function MessageText(ByVal f As Form) As String
        If Not f.GetType().Name.Contains("MessageBox") Then Return Nothing
        Return CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f))
    End Function

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs)
        If oAnswers.Count = 0 Then Return
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Modal OrElse Not f.Visible Then Continue For
            Dim sText As String = MessageText(f)
            ' Taken off the list while it runs, so that a dialog it opens is answered by the next one.
            Dim answer = oAnswers(0)
            oAnswers.RemoveAt(0)
            If answer(f) Then
                If sText IsNot Nothing Then Messages.Add(sText)
                Return
            End If
            oAnswers.Insert(0, answer)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        oTimer.Stop()
        oTimer.Dispose()
    End Sub
End Class
