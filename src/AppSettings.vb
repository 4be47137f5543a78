Imports System.IO
Imports System.Xml

''' <summary>
''' The program's settings: one XML file, settings.xml, in the invoiceXP folder of the user's application data.
''' </summary>
Public Class AppSettings
    Public Enum Config As Integer
        PrivateFile = 0
    End Enum

    Private ReadOnly sFile As String
    Private ReadOnly oDoc As New XmlDocument

    Public Sub New(ByVal eConfig As Config)
        Dim sFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "invoiceXP")
        sFile = Path.Combine(sFolder, "settings.xml")
        If File.Exists(sFile) Then
            oDoc.Load(sFile)
        Else
            oDoc.AppendChild(oDoc.CreateElement("settings"))
        End If
    End Sub

    Private Function FindSetting(ByVal sKey As String) As XmlElement
        For Each oNode As XmlElement In oDoc.DocumentElement.ChildNodes
            If oNode.GetAttribute("key") = sKey Then Return oNode
        Next
        Return Nothing
    End Function

    ''' <summary>The value of the key, "" when it is not set.</summary>
    Public Function GetSetting(ByVal sKey As String) As String
        Dim oNode As XmlElement = FindSetting(sKey)
        If oNode Is Nothing Then Return ""
        Return oNode.InnerText
    End Function

    Public Sub SaveSetting(ByVal sKey As String, ByVal sValue As String)
        Dim oNode As XmlElement = FindSetting(sKey)
        If oNode Is Nothing Then
            oNode = oDoc.CreateElement("setting")
            oNode.SetAttribute("key", sKey)
            oDoc.DocumentElement.AppendChild(oNode)
        End If
        oNode.InnerText = sValue
        Directory.CreateDirectory(Path.GetDirectoryName(sFile))
        oDoc.Save(sFile)
    End Sub
End Class
