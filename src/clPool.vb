' A named, numbered pool holding an ArrayList. It saves and loads only the number, as the
' attribute Nummer, and the name, as the element text; the list contents are not written.
Imports System.Xml

Public Class clPool

    Dim _number As Integer = 0
    Dim _name As String = "Default"
    Dim _pool As New ArrayList

    Public Sub New()

    End Sub

    Public Sub New(ByVal poolXmlElement As XmlElement)
        Me.New()
        If poolXmlElement IsNot Nothing Then
            ' The element's inner text replaces the name Default, and a missing Nummer attribute
            ' leaves the number at 0.
            _name = poolXmlElement.InnerText
            If poolXmlElement.HasAttribute("Nummer") Then
                _number = XmlConvert.ToInt32(poolXmlElement.Attributes("Nummer").Value)
            End If
        End If
    End Sub

    Public Property pool() As ArrayList
        Get
            Return _pool
        End Get
        Set(ByVal Value As ArrayList)
            _pool = Value
        End Set
    End Property

    Public Property name() As String
        Get
            Return _name
        End Get
        Set(ByVal Value As String)
            _name = Value
        End Set
    End Property

    Public Property number() As Integer
        Get
            Return _number
        End Get
        Set(ByVal Value As Integer)
            _number = Value
        End Set
    End Property

    Public Sub write2Xml(ByVal xmlWr As XmlTextWriter)
        With xmlWr
            .WriteStartElement("Pool")
            ' The attribute is written before the text value, because XmlTextWriter accepts
            ' attributes only before element content.
            .WriteStartAttribute("Nummer")
            .WriteValue(number)
            .WriteEndAttribute()
            .WriteValue(name)
            .WriteEndElement()
        End With
    End Sub

End Class
