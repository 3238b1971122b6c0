' Serializes as one element carrying SID as an attribute and the code as its text.
Imports System.Xml.Serialization

Public Class LizenzcodeSidModel
    <XmlAttribute>
    Public SID As String

    <XmlText>
    Public Lizenzcode As String

    Public Sub New()
    End Sub
End Class
