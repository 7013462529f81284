''' <summary>
''' The plug-in's "General" settings, kept by the host as XML.
''' </summary>
Public Class clsPluginSettings
    Public Property SortOrder As Byte = 0
    Public Property Enabled As Boolean = True

    Public Shared Function DeserializeFromXML(ByVal xml As String) As clsPluginSettings
        Return J2.DeserializeFromXML(Of clsPluginSettings)(xml)
    End Function

    Public Function SerializeToXML() As String
        Return J2.SerializeToXML(Of clsPluginSettings)(Me)
    End Function
End Class
