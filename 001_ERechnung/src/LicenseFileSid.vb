' A serializable license record. XmlSerializer writes its code list as an array of elements named
' Lizenzcode, each one a LizenzcodeSidModel.
Imports System.Xml.Serialization

<Serializable()>
Public Class LicenseFileSid
    Public Property Lizenznehmer As String
    Public Property Ort As String
    Public Property Produkt As String
    Public Property Version As Integer

    <XmlArrayItem("Lizenzcode")>
    Public Property Lizenzcodes As List(Of LizenzcodeSidModel)


    ''' <summary>
    ''' XmlSerializer needs this parameterless constructor to rebuild the object.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Version is not set here and stays 0.
    ''' </summary>
    Public Sub New(Lizenznehmer As String, Ort As String, Produkt As String, Lizenzcode As List(Of LizenzcodeSidModel))
        Me.Lizenznehmer = Lizenznehmer
        Me.Ort = Ort
        Me.Produkt = Produkt
        ' The caller's list is stored by reference, not copied.
        Me.Lizenzcodes = Lizenzcode
    End Sub

End Class
