' Stand-in for the helpers of the host's J2 assembly, which is not to be had here.
Imports System.Runtime.CompilerServices

Namespace J2

    Public Module J2Library

        ''' <summary>The host's application object: Nothing until a host sets it at start.</summary>
        Public oApp As Object = Nothing

        Public Function SerializeToXML(Of T)(ByVal obj As T) As String
            Using sw As New IO.StringWriter()
                Call New Xml.Serialization.XmlSerializer(GetType(T)).Serialize(sw, obj)
                Return sw.ToString()
            End Using
        End Function

        Public Function DeserializeFromXML(Of T)(ByVal xml As String) As T
            Using sr As New IO.StringReader(xml)
                Return CType(New Xml.Serialization.XmlSerializer(GetType(T)).Deserialize(sr), T)
            End Using
        End Function

        <Extension()>
        Public Function IsNullOrEmpty(ByVal value As String) As Boolean
            Return String.IsNullOrEmpty(value)
        End Function

        <Extension()>
        Public Function SortableDateFormat(ByVal value As Date) As String
            Return value.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture)
        End Function

        ''' <summary>The message, followed by its inner exceptions' messages when IncludeInner is True.</summary>
        <Extension()>
        Public Function GetFullErrorMessage(ByVal ex As Exception, ByVal IncludeInner As Boolean) As String
            Dim sMessage As String = ex.Message
            Dim oInner As Exception = ex.InnerException
            While IncludeInner AndAlso oInner IsNot Nothing
                sMessage &= Environment.NewLine & oInner.Message
                oInner = oInner.InnerException
            End While
            Return sMessage
        End Function

        <Extension()>
        Public Function LastWriteTime(ByVal asm As Reflection.Assembly) As Date
            Return IO.File.GetLastWriteTime(asm.Location)
        End Function

        <Extension()>
        Public Function AssemblyVersion(ByVal asm As Reflection.Assembly) As Version
            Return asm.GetName().Version
        End Function

    End Module

End Namespace
