Imports System.Runtime.Serialization

''' <summary>
''' Lets a list file (the five document lists and the administration lists) bring back only what the
''' program writes into it: the list of rows, their subitems, colours and fonts. Any other type named
''' in the file is refused before an object of it is built, and Deserialize throws SerializationException.
''' </summary>
Public Class ListFileBinder
    Inherits SerializationBinder

    Private Shared ReadOnly sTipuri() As String = {"System.Collections.ArrayList", "System.Windows.Forms.ListViewItem", _
        "System.Windows.Forms.ListViewItem+ListViewSubItem", "System.Windows.Forms.ListViewItem+ListViewSubItem+SubItemStyle", _
        "System.Drawing.Color", "System.Drawing.Font", "System.Drawing.FontStyle", "System.Drawing.GraphicsUnit"}

    Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
        If Array.IndexOf(sTipuri, typeName) < 0 Then Throw New SerializationException(typeName)
        ' Nothing lets the formatter load the listed type as it always has.
        Return Nothing
    End Function
End Class
