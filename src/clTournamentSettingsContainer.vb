' Holds the tournament settings, which the first constructor fills with defaults and the second
' may overwrite from an XML settings element. write2Xml writes them back under the same German
' element names, so a saved file can be read back. Most properties simply pass values through, but
' teamSize also rebuilds the period name list, and resultFormat derives a number format from
' useDigit. Period names are read only when TeamEvent is true, but they are always written.
Imports System.Xml

Public Class clTournamentSettingsContainer

    ''' <summary>
    ''' These are the number format strings returned by resultFormat: with useDigit a score like
    ''' 12.34 shows as "12.3", and without it as "12".
    ''' </summary>
    Private Const _formStringWithDigit As String = "0.0"
    Private Const _formStringWithoutDigit As String = "0"

    Private _mainForm As MainForm
    Private _bgNumberFixed As Boolean
    Private _useDigit As Boolean
    Private _firstTableNumber As Integer
    Private _epoche As String
    Private _teamEvent As Boolean
    Private _teamSize As Integer
    Private _periodNameList As List(Of String)
    Private _lastUsedBook As Integer
    Private _dummyGameScoring As tournamentFunction.dummyGameScoring
    Private _dummyGamePosition As tournamentFunction.dummyGamePosition

    Public Property dummyGameScoring As tournamentFunction.dummyGameScoring
        Get
            Return _dummyGameScoring
        End Get
        Set(value As tournamentFunction.dummyGameScoring)
            _dummyGameScoring = value
        End Set
    End Property

    Public Property dummyGamePosition As tournamentFunction.dummyGamePosition
        Get
            Return _dummyGamePosition
        End Get
        Set(value As tournamentFunction.dummyGamePosition)
            _dummyGamePosition = value
        End Set
    End Property

    Public Property bgNumberFixed As Boolean
        Get
            Return _bgNumberFixed
        End Get
        Set(value As Boolean)
            _bgNumberFixed = value
        End Set
    End Property
    Public Property useDigit As Boolean
        Get
            Return _useDigit
        End Get
        Set(value As Boolean)
            _useDigit = value
        End Set
    End Property
    Public Property firstTableNumber As Integer
        Get
            Return _firstTableNumber
        End Get
        Set(value As Integer)
            ' Negative values are ignored and the old number stays, while zero is accepted. The
            ' XML constructor writes the field directly and skips this check.
            If value >= 0 Then _firstTableNumber = value
        End Set
    End Property
    Public Property epoche As String
        Get
            Return _epoche
        End Get
        Set(value As String)
            _epoche = value
        End Set
    End Property
    Public Property lastUsedBook As Integer
        Get
            Return _lastUsedBook
        End Get
        Set(value As Integer)
            _lastUsedBook = value
        End Set
    End Property
    Public Property teamEvent As Boolean
        Get
            Return _teamEvent
        End Get
        Set(value As Boolean)
            _teamEvent = value
        End Set
    End Property
    Public Property teamSize As Integer
        Get
            Return _teamSize
        End Get
        Set(value As Integer)
            _teamSize = value
            ' Replaces the list with value empty strings, discarding any names already set, e.g.
            ' teamSize = 3 gives three empty names, and zero or less gives an empty list. Set
            ' teamSize before filling periodNames.
            _periodNameList = New List(Of String)
            For i As Integer = 0 To value - 1
                _periodNameList.Add("")
            Next
        End Set
    End Property
    Public Property periodNames As List(Of String)
        Get
            ' Returns the stored list itself, so callers that edit it change the settings
            ' directly.
            Return _periodNameList
        End Get
        Set(value As List(Of String))
            _periodNameList = value
        End Set
    End Property

    Public ReadOnly Property resultFormat As String
        Get
            If useDigit Then
                Return _formStringWithDigit
            Else
                Return _formStringWithoutDigit
            End If
        End Get
    End Property

    ''' <summary>
    ''' These are the default settings used when nothing is loaded. The XML constructor starts from
    ''' them, so any missing element keeps its default.
    ''' </summary>
    Public Sub New(mainForm As MainForm)
        _mainForm = mainForm
        _bgNumberFixed = True
        _useDigit = True
        _firstTableNumber = 1
        _epoche = "AM"
        _teamEvent = False
        _teamSize = 0
        _periodNameList = New List(Of String)
        _lastUsedBook = 0
        _dummyGameScoring = dummyGameScoring.zero
        _dummyGamePosition = dummyGamePosition.bottom
    End Sub

    Public Sub New(settingsXmlElement As XmlElement, mainForm As MainForm)
        Me.New(mainForm)

        If settingsXmlElement IsNot Nothing Then
            Dim xmlNode As XmlNode

            xmlNode = settingsXmlElement.SelectSingleNode("BGAnzahlFix")
            ' XmlConvert.ToBoolean accepts only true, false, 1 or 0. Any other text throws a
            ' FormatException, which is not caught here.
            If xmlNode IsNot Nothing Then _bgNumberFixed = XmlConvert.ToBoolean(xmlNode.InnerText)
            xmlNode = settingsXmlElement.SelectSingleNode("nutzeNachkommaStelle")
            If xmlNode IsNot Nothing Then _useDigit = XmlConvert.ToBoolean(xmlNode.InnerText)
            xmlNode = settingsXmlElement.SelectSingleNode("dummySpielWertung")
            ' The stored integer is converted implicitly to the enum type without being checked
            ' against its defined values.
            If xmlNode IsNot Nothing Then _dummyGameScoring = XmlConvert.ToInt32(xmlNode.InnerText)
            xmlNode = settingsXmlElement.SelectSingleNode("dummySpielPosition")
            If xmlNode IsNot Nothing Then _dummyGamePosition = XmlConvert.ToInt32(xmlNode.InnerText)
            xmlNode = settingsXmlElement.SelectSingleNode("ersteTischNummer")
            If xmlNode IsNot Nothing Then _firstTableNumber = XmlConvert.ToInt32(xmlNode.InnerText)
            xmlNode = settingsXmlElement.SelectSingleNode("Epoche")
            If xmlNode IsNot Nothing Then _epoche = xmlNode.InnerText
            xmlNode = settingsXmlElement.SelectSingleNode("TeamEvent")
            If xmlNode IsNot Nothing Then _teamEvent = XmlConvert.ToBoolean(xmlNode.InnerText)
            xmlNode = settingsXmlElement.SelectSingleNode("TeamGroesse")
            If xmlNode IsNot Nothing Then _teamSize = XmlConvert.ToInt32(xmlNode.InnerText)

            ' The list is always rebuilt, and for non-team events it stays empty even if
            ' PeriodenName elements are present.
            _periodNameList = New List(Of String)
            If teamEvent Then
                Dim xmlNodeList As XmlNodeList
                Dim index As Integer

                ' GetElementsByTagName searches all descendants of the settings element, not only
                ' its direct children.
                xmlNodeList = settingsXmlElement.GetElementsByTagName("PeriodenName")

                ' Because the list is new here, this adds teamSize empty slots that the loop below
                ' fills by index.
                For index = _periodNameList.Count To teamSize - 1
                    _periodNameList.Add("")
                Next

                ' A Nummer attribute sets the slot, and an element without one goes to the slot
                ' after the previous one, e.g. Nummer=1 followed by an unnumbered element fills
                ' slots 1 and 2. Slots must lie between 0 and teamSize - 1, otherwise Item throws
                ' an ArgumentOutOfRangeException.
                index = 0
                For Each xmlNode In xmlNodeList
                    If CType(xmlNode, XmlElement).HasAttribute("Nummer") Then index = XmlConvert.ToInt32(CType(xmlNode, XmlElement).Attributes("Nummer").Value)
                    _periodNameList.Item(index) = xmlNode.InnerText
                    index += 1
                Next
            End If

            xmlNode = settingsXmlElement.SelectSingleNode("Epoche")
            If xmlNode IsNot Nothing Then _epoche = xmlNode.InnerText

            xmlNode = settingsXmlElement.SelectSingleNode("LetztesBuch")
            If xmlNode IsNot Nothing Then _lastUsedBook = XmlConvert.ToInt32(xmlNode.InnerText)
        End If
    End Sub

    ''' <summary>
    ''' Writes the settings as sibling elements into whatever element the caller has opened, so the
    ''' caller must start and end the enclosing element.
    ''' </summary>
    Public Sub write2Xml(xmlWr As XmlTextWriter)
        With xmlWr
            .WriteStartElement("BGAnzahlFix")
            .WriteValue(bgNumberFixed)
            .WriteEndElement()

            .WriteStartElement("nutzeNachkommaStelle")
            .WriteValue(useDigit)
            .WriteEndElement()

            .WriteStartElement("dummySpielWertung")
            .WriteValue(dummyGameScoring)
            .WriteEndElement()

            .WriteStartElement("dummySpielPosition")
            .WriteValue(dummyGamePosition)
            .WriteEndElement()

            .WriteStartElement("ersteTischNummer")
            .WriteValue(firstTableNumber)
            .WriteEndElement()

            .WriteStartElement("Epoche")
            .WriteValue(epoche)
            .WriteEndElement()

            .WriteStartElement("TeamEvent")
            .WriteValue(teamEvent)
            .WriteEndElement()

            .WriteStartElement("TeamGroesse")
            .WriteValue(teamSize)
            .WriteEndElement()

            .WriteStartElement("LetztesBuch")
            .WriteValue(lastUsedBook)
            .WriteEndElement()

            ' Each name carries its index in Nummer so the constructor puts it back in the same
            ' slot. Names are written even when teamEvent is false.
            For index = 0 To _periodNameList.Count - 1
                .WriteStartElement("PeriodenName")
                .WriteStartAttribute("Nummer")
                .WriteValue(index)
                .WriteEndAttribute()
                .WriteValue(_periodNameList.Item(index))
                .WriteEndElement()
            Next

        End With
    End Sub

End Class
