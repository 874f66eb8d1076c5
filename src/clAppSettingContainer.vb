' Holds the application's user settings (language, window state, size, position and the list of
' open files), loading them from appSettings.fml in the given folder when constructed and writing
' them back with save. The constructor parses the file through loadFromXml. save first replaces
' the file list with the tournaments' file names and then serializes every field through
' write2Xml. If the file is missing or unreadable, the field defaults stay in place for any value
' not yet read.
Imports System.Xml

Public Class clAppSettingContainer
    ''' <summary>
    ''' Joined to the folder by plain concatenation, so "dir\" gives "dir\appSettings.fml" while
    ''' "dir" gives "dirappSettings.fml".
    ''' </summary>
    Private Const settingsFile As String = "appSettings.fml"

    Private _language As String = ""
    Private _path As String = ""
    Private _appSettings As XmlDocument
    Private _fileList As New List(Of String)
    ''' <summary>
    ''' These defaults apply when the settings file lacks a value; 1000 x 645 is also the floor that
    ''' the width and height setters enforce.
    ''' </summary>
    Private _windowState As Integer = 0
    Private _windowWidth As Integer = 1000
    Private _windowHeight As Integer = 645
    Private _windowLocation As Point

    Public Sub New(path As String)
        _path = path

        'Öffnen der xml-Datei
        _appSettings = New XmlDocument
        ' Without a resolver, no external DTDs or entities are fetched while the file loads.
        _appSettings.XmlResolver = Nothing
        ' Any failure drops the document: a missing file, malformed XML, a missing root element or
        ' a non-numeric value. Fields that loadFromXml read before the failure keep their loaded
        ' values, and the rest keep their defaults.
        Try
            _appSettings.Load(_path & settingsFile)
            loadFromXml(_appSettings)
        Catch ex As Exception
            _appSettings = Nothing
        End Try
    End Sub

    Public Property language As String
        Get
            Return _language
        End Get
        Set(value As String)
            _language = value
        End Set
    End Property

    Public Property fileList As List(Of String)
        Get
            Return _fileList
        End Get
        Set(value As List(Of String))
            ' An assignment of Nothing is ignored, so fileList never returns Nothing.
            If value IsNot Nothing Then
                _fileList = value
            End If
        End Set
    End Property

    Public Property windowState As Integer
        Get
            Return _windowState
        End Get
        Set(value As Integer)
            _windowState = value
        End Set
    End Property

    Public Property windowWidth As Integer
        Get
            Return _windowWidth
        End Get
        Set(value As Integer)
            ' Clamped to at least 1000: setting 800 stores 1000, while 1200 stays 1200.
            _windowWidth = Math.Max(1000, value)
        End Set
    End Property

    Public Property windowHeight As Integer
        Get
            Return _windowHeight
        End Get
        Set(value As Integer)
            ' Clamped to at least 645 in the same way as the width.
            _windowHeight = Math.Max(645, value)
        End Set
    End Property

    Public Property windowLocation As Point
        Get
            Return _windowLocation
        End Get
        Set(value As Point)
            ' Each axis is clamped to 0 separately, so (-8, 120) becomes (0, 120).
            _windowLocation = value
            If _windowLocation.X < 0 Then
                _windowLocation.X = 0
            End If
            If _windowLocation.Y < 0 Then
                _windowLocation.Y = 0
            End If
        End Set
    End Property

    Public Sub save(tournamentList As List(Of clTournament))
        Dim xtw As XmlTextWriter

        Try
            ' The file list is rebuilt from the tournaments passed in, replacing whatever was
            ' loaded, so the saved list holds exactly their file names in their order.
            _fileList = New List(Of String)
            For Each t As clTournament In tournamentList
                _fileList.Add(t.fileName)
            Next
            ' Overwrites the settings file as UTF-8. Any exception while building the list or
            ' writing is shown in a message box instead of being thrown.
            xtw = New XmlTextWriter(_path & settingsFile, System.Text.Encoding.UTF8)
            write2Xml(xtw)
        Catch ex As Exception
            MsgBox("Einstellungen konnten nicht gespeichert werden!")
        End Try

    End Sub

    ''' <summary>
    ''' Each element missing under the root OBREREX-Einstellungen leaves its field unchanged. Values
    ''' go straight into the fields, so the size minimums and non-negative location that the setters
    ''' enforce are not applied here.
    ''' </summary>
    Private Sub loadFromXml(xmlDoc As XmlDocument)
        Dim baseNode As XmlNode
        Dim node As XmlNode
        baseNode = xmlDoc.SelectSingleNode("OBREREX-Einstellungen")
        node = baseNode.SelectSingleNode("Sprache")
        If node IsNot Nothing Then _language = node.InnerText
        node = baseNode.SelectSingleNode("FensterStatus")
        If node IsNot Nothing Then _windowState = XmlConvert.ToInt32(node.InnerText)
        node = baseNode.SelectSingleNode("FensterHoehe")
        If node IsNot Nothing Then _windowHeight = XmlConvert.ToInt32(node.InnerText)
        node = baseNode.SelectSingleNode("FensterBreite")
        If node IsNot Nothing Then _windowWidth = XmlConvert.ToInt32(node.InnerText)
        node = baseNode.SelectSingleNode("FensterX")
        If node IsNot Nothing Then _windowLocation.X = XmlConvert.ToInt32(node.InnerText)
        node = baseNode.SelectSingleNode("FensterY")
        If node IsNot Nothing Then _windowLocation.Y = XmlConvert.ToInt32(node.InnerText)

        Dim children As XmlNodeList
        Dim child As XmlElement
        ' Datei elements are collected from anywhere in the document, not only under Dateiliste,
        ' and appended to the existing list.
        children = xmlDoc.GetElementsByTagName("Datei")
        For Each child In children
            _fileList.Add(child.InnerText)
        Next


    End Sub

    ''' <summary>
    ''' Writes the same element names that loadFromXml reads, in a fixed order, and then closes the
    ''' writer passed in.
    ''' </summary>
    Private Sub write2Xml(xmlWr As XmlTextWriter)

        With xmlWr
            ' Writes the XML declaration with standalone set to yes.
            .WriteStartDocument(True)
            .WriteStartElement("OBREREX-Einstellungen")
            .WriteStartElement("Sprache")
            .WriteValue(language)
            .WriteEndElement()
            .WriteStartElement("FensterStatus")
            .WriteValue(windowState)
            .WriteEndElement()
            .WriteStartElement("FensterHoehe")
            .WriteValue(windowHeight)
            .WriteEndElement()
            .WriteStartElement("FensterBreite")
            .WriteValue(windowWidth)
            .WriteEndElement()
            .WriteStartElement("FensterX")
            .WriteValue(windowLocation.X)
            .WriteEndElement()
            .WriteStartElement("FensterY")
            .WriteValue(windowLocation.Y)
            .WriteEndElement()
            ' Dateiliste holds one Datei element per file name; the two WriteEndElement calls
            ' after the loop close Dateiliste and then the root.
            .WriteStartElement("Dateiliste")

            For Each f As String In _fileList
                .WriteStartElement("Datei")
                .WriteValue(f)
                .WriteEndElement()
            Next

            .WriteEndElement()
            .WriteEndElement()
            .WriteEndDocument()
            .Close()
            xmlWr = Nothing

        End With

    End Sub

End Class
