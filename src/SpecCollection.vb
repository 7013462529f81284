Imports System.Xml.Serialization

''' <summary>
''' The item's specs. The WebData setter reads only an ArrayOfClsSpec element, so that is the XML root.
''' </summary>
<XmlRoot("ArrayOfClsSpec")> Public Class SpecCollection
    Inherits List(Of clsSpec)
End Class

<XmlInclude(GetType(clsSpecValue)), XmlInclude(GetType(clsSpecMinMax))> Public MustInherit Class clsSpec
    Public Property Name As String = ""
End Class

Public Class clsSpecValue
    Inherits clsSpec
    Public Property Value As String = ""
End Class

Public Class clsSpecMinMax
    Inherits clsSpec
    Public Property Min As String = ""
    Public Property Max As String = ""
End Class
