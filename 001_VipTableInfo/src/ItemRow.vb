' Holds one name paired with an untyped value, both readable and writable; the one-argument
' constructor leaves the value Nothing and the parameterless one leaves both unset.
Imports System
Imports System.Xml.Serialization
''' <summary>
''' Inherits XmlSerializer but overrides none of its members.
''' </summary>
<Serializable()> Public Class ItemRow
    Inherits XmlSerializer

    Public Sub New()

    End Sub
    Public Sub New(ByVal sName As String)
        _Value = Nothing
        _Name = sName

    End Sub
    Public Sub New(ByVal sName As String, ByVal Value As Object)
        _Value = Value
        _Name = sName
    End Sub
    Private _Value As Object
    Private _Name As String

    Public Property Value() As Object
        Get
            Return _Value
        End Get
        Set(ByVal value As Object)
            _Value = value
        End Set
    End Property
    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property

End Class
