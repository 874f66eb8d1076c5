Imports System.Xml

''' <summary>
''' Each pool sits at the list index equal to its number; index 0 is the dummy pool for unassigned
''' players and is never renamed or deleted.
''' </summary>
Public Class clPoolManager

    Private _poolList As New List(Of clPool)
    Private _playerList As ArrayList
    Private _maxAltDistance As Integer = -1
    Private _settings As clTournamentSettingsContainer
    Private _dummy As clPlayerBase
    Private _round As Integer

    ''' <summary>
    ''' Kontruktor
    ''' </summary>
    Sub New(ByVal playerList As ArrayList, ByVal settings As clTournamentSettingsContainer, ByVal dummyPlayer As clPlayerBase)

        _settings = settings
        _dummy = dummyPlayer

        If playerList IsNot Nothing Then
            ' Clone makes a shallow copy: list changes here leave the caller's list alone, but the
            ' player objects, including their pool field, are shared.
            _playerList = playerList.Clone
        Else
            _playerList = New ArrayList
        End If


        _poolList.Insert(0, New clPool)

        Dim p As clPlayerBase
        For Each p In _playerList
            If getPoolByNumber(p.pool) IsNot Nothing Then
                _poolList.Item(p.pool).pool.Add(p)
            Else
                p.pool = 0
                _poolList.Item(0).pool.Add(p)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Kontruktor
    ''' </summary>
    ''' <param name="xmlDoc">XmlDocument mit dem Knoten &lt;Poolliste&gt;</param>
    ''' <param name="playerList">ArrayList mit den Spielern</param>
    Sub New(ByVal xmlDoc As XmlDocument, ByVal playerList As arraylist, ByVal settings As clTournamentSettingsContainer, byval dummyPlayer as clPlayerBase)

        _settings = settings
        _dummy = dummyPlayer

        If playerList IsNot Nothing Then
            _playerList = playerList.Clone
        Else
            _playerList = New ArrayList
        End If

        ' The dummy pool goes in first so that loaded pools land at index 1 and up.
        _poolList.Insert(0, New clPool)

        Dim poolList As XmlNodeList = xmlDoc.GetElementsByTagName("MaxAltDistanz")
        Dim p As clPlayerBase
        If poolList.Count > 0 Then
            Dim xmlPool As XmlElement = poolList.Item(0)
            _maxAltDistance = XmlConvert.ToInt32(xmlPool.innerText)
        End If

        poolList = xmlDoc.GetElementsByTagName("Poolliste")
        If poolList.Count > 0 Then
            Dim xmlPool As XmlElement = poolList.Item(0)
            poolList = xmlPool.GetElementsByTagName("Pool")

            Dim xmlNode As XmlNode
            Dim pool As clPool
            For Each xmlNode In poolList
                pool = New clPool(xmlNode)
                If pool.number > 0 Then
                    ' Inserting at position number needs the XML pools in ascending order without
                    ' gaps (1, 2, 3…); number 0 is skipped because index 0 already holds the fresh
                    ' dummy pool.
                    _poolList.Insert(pool.number, pool)
                End If
            Next
        End If

        ' Players are sorted in only after all pools exist, since their pool field indexes the
        ' list.
        For Each p In _playerList
            If getPoolByNumber(p.pool) IsNot Nothing Then
                _poolList.Item(p.pool).pool.Add(p)
            Else
                p.pool = 0
                _poolList.Item(0).pool.Add(p)
            End If
        Next

    End Sub


    ''' <summary>
    ''' Anzahl Pools in der Turnierklasse
    ''' </summary>
    ReadOnly Property poolCount As Integer
        Get
            Return _poolList.Count
        End Get
    End Property

    Property round As Integer
        Get
            Return _round
        End Get
        Set(ByVal value As Integer)
            _round = value
        End Set
    End Property

    ''' <summary>
    ''' Rückgabe der aktuell eingestellten maximalen Altersdistanz, -1 = nicht gesetzt
    ''' </summary>
    Property maxAltDistance As Integer
        Get
            Return _maxAltDistance
        End Get
        Set(ByVal value As Integer)
            _maxAltDistance = value
        End Set
    End Property

    Public Sub addPlayer(ByVal player As clPlayerBase)

        _playerList.Add(player)
        If getPoolByNumber(player.pool) IsNot Nothing Then
            _poolList.Item(player.pool).pool.Add(player)
        Else
            player.pool = 0
            _poolList.Item(0).pool.Add(player)
        End If

    End Sub

    ''' <summary>
    ''' Löschen des angegebenen Spieler aus dem Turnier
    ''' </summary>
    Public Sub deletePlayer(ByVal player As clPlayer)
        _playerList.Remove(player)
        ' player.pool must still hold the player's current pool, or the wrong list is searched.
        _poolList.Item(player.pool).pool.Remove(player)

    End Sub

    ''' <summary>
    ''' Verschieben des angegebenen Spieler
    ''' </summary>
    Public Sub moveToPool(ByVal player As clPlayerBase, ByVal pool As Integer)
        If getPoolByNumber(pool) IsNot Nothing Then
            ' Remove before reassigning player.pool, because the old pool is found through it.
            _poolList.Item(player.pool).pool.Remove(player)

            player.pool = pool
            _poolList.Item(player.pool).pool.Add(player)
        End If
    End Sub

    ''' <summary>
    ''' Rückgabe des Name eines Pools in der Turnierklasse, der angegebene Pool wird über seinen Nummer adressiert
    ''' </summary>
    ''' <param name="i">i=0 Dummy poolname ""</param>
    Public Function getPoolNameByNumber(ByVal i As Integer) As String
        If i > 0 And i < poolCount Then
            Return _poolList.Item(i).name
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Rückgabe eines Pools in der Turnierklasse, der angegebene Pool wird über seinen Nummer adressiert
    ''' </summary>
    ''' <param name="i">i=0 Dummypool</param>
    Public Function getPoolByNumber(ByVal i As Integer) As ArrayList
        ' Unlike the name lookup, pool 0 is returned here; out-of-range numbers give Nothing.
        If i >= 0 And i < poolCount Then
            Return _poolList.Item(i).pool
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Erstellung eines Pools in der Turnierklasse
    ''' </summary>
    ''' <returns>Pool Index</returns>
    Public Function createPool(ByVal name As String) As Integer

        ' Count before Add is the index the new pool takes, keeping number equal to index.
        Dim i As Integer = _poolList.Count
        Dim pool As New clPool
        pool.number = i
        pool.name = name
        _poolList.Add(pool)

        Return i
    End Function

    Public Sub changePoolName(ByVal name As String, ByVal i As Integer)
        If i > 0 And i < poolCount Then
            _poolList.Item(i).name = name
        End If
    End Sub

    ''' <summary>
    ''' Löschen eines Pool in der Turnierklasse, der angegebene Pool wird über seine Nummer adressiert
    ''' die Spieler des gelöschten Pool kommen in den Dummypool Pool 0
    ''' </summary>
    ''' <param name="i">i=0 kein Löschen!</param>
    Public Sub deletePool(ByVal i As Integer)
        If i > 0 And i < poolCount Then
            Dim delPool As clPool = _poolList.Item(i)

            Dim p As clPlayer
            ' Players go to pool 0 before renumbering, so they end up with number 0 rather than a
            ' shifted number.
            For Each p In delPool.pool
                p.pool = 0
                _poolList.Item(0).pool.Add(p)
            Next

            delPool.pool.Clear()

            ' Renumbering runs while delPool is still listed; its number stays i and its list is
            ' already empty. Example: deleting pool 2 from pools 0 to 4 turns pools 3 and 4 into 2
            ' and 3, and their players follow.
            For Each pool As clPool In _poolList
                If pool.number > i Then
                    pool.number -= 1
                End If
                For Each p In pool.pool
                    p.pool = pool.number
                Next
            Next

            ' After removal, list indexes match pool numbers again.
            _poolList.Remove(delPool)

        End If
    End Sub

    ''' <summary>
    ''' Speichern der Pools aus der Turnierklasse
    ''' </summary>
    Public Sub write2Xml(ByVal xmlWr As XmlTextWriter)
        With xmlWr
            .WriteStartElement("Poolliste")
            ' Written inside Poolliste; the loader finds it by tag name anywhere in the document.
            xmlWr.WriteStartElement("MaxAltDistanz")
            xmlWr.WriteValue(_maxAltDistance)
            xmlWr.WriteEndElement()

            ' Written in index order, which the loader needs to insert pools by number.
            For i As Integer = 0 To _poolList.Count - 1
                _poolList.Item(i).write2Xml(xmlWr)
            Next
            .WriteEndElement()
        End With
    End Sub

End Class
