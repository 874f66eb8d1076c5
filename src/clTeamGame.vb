' Represents a match between two teams as a set of player games, one slot per team position, with
' the team result derived from those games. The first constructor pairs members at equal
' positions. The XML constructor rebuilds the sub-games and places each one by its first player's
' position. Reading scorePlayer1 or scorePlayer2 recalculates both sums from the sub-games, round
' changes are pushed to every sub-game, and dispose releases the sub-games before unlinking the
' match from both teams.
Imports System.Xml
Public Class clTeamGame
    Inherits clGameBase

    ''' <summary>
    ''' Holds settings.teamSize entries; Nothing marks a position where no game exists.
    ''' </summary>
    Dim _gameList As List(Of clGame)

    ''' <summary>
    ''' Builds a game only where both teams fill position i. Since the list holds exactly i entries
    ''' at that point, Insert(i) appends just like the Add in the other branch.
    ''' </summary>
    Public Sub New(ByVal player1 As clTeam, ByVal player2 As clTeam, ByVal settings As clTournamentSettingsContainer)
        MyBase.New(player1, player2, settings)
        _gameList = New List(Of clGame)

        For i As Integer = 0 To settings.teamSize - 1
            If (Not player1.playerList(i) Is Nothing) And (Not player2.playerList(i) Is Nothing) Then
                _gameList.Insert(i, New clGame(player1.playerList(i), player2.playerList(i), settings))
                _gameList(i).teamGame = Me
                _gameList(i).teamGame.round = Me.round
            Else
                _gameList.Add(Nothing)
            End If
        Next

    End Sub

    ''' <summary>
    ''' The scores read here are replaced by calcScore on the next score read, so the sub-games
    ''' decide the result.
    ''' </summary>
    Public Sub New(ByVal element As XmlElement, ByVal team1 As clTeam, ByVal team2 As clTeam, ByVal settings As clTournamentSettingsContainer)
        MyBase.New(team1, team2, settings)

        _gameList = New List(Of clGame)
        For i As Integer = 0 To settings.teamSize - 1
            _gameList.Add(Nothing)
        Next
        If Not element Is Nothing Then
            Dim xmlNode As XmlNode = element.SelectSingleNode("Runde")
            If xmlNode IsNot Nothing Then Me.round = XmlConvert.ToInt32(xmlNode.InnerText)

            xmlNode = element.SelectSingleNode("Score-Spieler1")
            If xmlNode IsNot Nothing Then Me.scorePlayer1 = XmlConvert.ToDouble(xmlNode.InnerText)
            xmlNode = element.SelectSingleNode("Score-Spieler2")
            If xmlNode IsNot Nothing Then Me.scorePlayer2 = XmlConvert.ToDouble(xmlNode.InnerText)
            xmlNode = element.SelectSingleNode("ScoreGeaendert")
            If xmlNode IsNot Nothing Then Me.scoreChanged = XmlConvert.ToBoolean(xmlNode.InnerText)


            Dim tmpGame As clGame
            ' Each descendant Spiel element becomes a clGame whose players are looked up among
            ' both teams' members. The game goes into the slot given by its first player's
            ' position in either team, e.g. index 2 in team 1 gives slot 2.
            Dim xmlNodeList As XmlNodeList = element.GetElementsByTagName("Spiel")
            Dim plr1 As clPlayer
            Dim plr2 As clPlayer
            Dim posNr As Integer
            Dim tmpID As Integer

            For Each xmlNode In xmlNodeList
                tmpID = getValueFromSingleXmlNode(DirectCast(xmlNode, XmlElement), "Spieler1ID")
                plr1 = Me.getPlayerById(tmpID)
                tmpID = getValueFromSingleXmlNode(DirectCast(xmlNode, XmlElement), "Spieler2ID")
                plr2 = Me.getPlayerById(tmpID)

                tmpGame = New clGame(DirectCast(xmlNode, XmlElement), plr1, plr2, settings)
                tmpGame.teamGame = Me
                posNr = Me.getPlayerPosition(plr1)
                ' The Nothing check stops a game whose first player was not found from taking an
                ' empty slot that IndexOf(Nothing) would match.
                If posNr >= 0 And plr1 IsNot Nothing Then
                    Me.gameList(posNr) = tmpGame
                End If
            Next



        End If

    End Sub

    ''' <summary>
    ''' Disposes each sub-game and clears its slot, then unregisters the match from both teams.
    ''' </summary>
    Public Overrides Sub dispose()
        For i As Integer = 0 To Me.settings.teamSize - 1
            If Me._gameList(i) IsNot Nothing Then
                Me._gameList(i).dispose()
                Me._gameList(i) = Nothing
            End If
        Next

        Me.player1.removeGame(Me)
        Me.player2.removeGame(Me)
    End Sub

    ''' <summary>
    ''' Searches team 1 and then team 2, so with duplicate IDs the last match, from team 2, wins.
    ''' Returns Nothing when no member has the ID.
    ''' </summary>
    Private Function getPlayerById(ByVal id As Integer) As clPlayer
        Dim retVal As clPlayer = Nothing
        Dim tmpPlr As clPlayer
        ' prüfen ob Spieler1 derjenige mit der gesuchten ID ist
        For Each tmpPlr In CType(Me.player1, clTeam).playerList
            If tmpPlr IsNot Nothing Then
                If tmpPlr.id = id Then
                    retVal = tmpPlr
                End If
            End If
        Next
        ' prüfen ob Spieler2 derjenige mit der gesuchten ID ist
        For Each tmpPlr In CType(Me.player2, clTeam).playerList
            If tmpPlr IsNot Nothing Then
                If tmpPlr.id = id Then
                    retVal = tmpPlr
                End If
            End If
        Next


        Return retVal

    End Function

    ''' <summary>
    ''' Returns the player's index in team 1, otherwise in team 2, or -1 when the player is in
    ''' neither team.
    ''' </summary>
    Private Function getPlayerPosition(ByVal player As clPlayer) As Integer
        Dim retVal As Integer = -1
        retVal = CType(Me.player1, clTeam).playerList.IndexOf(player)
        If retVal < 0 Then
            retVal = CType(Me.player2, clTeam).playerList.IndexOf(player)
        End If

        Return retVal

    End Function
    Public Overridable Property gameList As List(Of clGame)
        Get
            Return _gameList
        End Get
        Set(value As List(Of clGame))
            _gameList = value
        End Set
    End Property

    Public Overrides Property round As Integer
        Get
            Return MyBase.round
        End Get
        Set(value As Integer)
            ' Sub-games are updated before the base value, so every filled position carries the
            ' same round as the match.
            For Each game In _gameList
                If Not game Is Nothing Then
                    game.round = value
                End If
            Next
            MyBase.round = value
        End Set
    End Property

    ''' <summary>
    ''' Team games keep no AT values: reads give 0 and writes are dropped, for both players.
    ''' </summary>
    Public Overrides Property ATplayer1() As Integer
        Set(value As Integer)

        End Set

        Get
            Return 0
        End Get
    End Property

    Public Overrides Property ATplayer2() As Integer
        Set(value As Integer)
        End Set

        Get
            Return 0
        End Get

    End Property

    ''' <summary>
    ''' Each read first recomputes both sides, so a value set directly lasts only until the next
    ''' read.
    ''' </summary>
    Public Overrides Property scorePlayer1() As Double

        Get
            Me.calcScore()
            Return MyBase.scorePlayer1
        End Get

        Set(ByVal value As Double)
            MyBase.scorePlayer1 = value
        End Set

    End Property

    Public Overrides Property scorePlayer2() As Double

        Get
            Me.calcScore()
            Return MyBase.scorePlayer2


        End Get

        Set(ByVal value As Double)
            MyBase.scorePlayer2 = value

        End Set

    End Property

    ''' <summary>
    ''' Adds up each filled sub-game per side, e.g. sub-games 3:1 and 2:2 give 5:3. It stores the
    ''' sums and clears scoreChanged.
    ''' </summary>
    Public Overrides Sub calcScore()
        Dim y As Double = 0
        Dim z As Double = 0
        For i As Integer = 0 To Me.settings.teamSize - 1
            If Me._gameList.Item(i) IsNot Nothing Then
                y += Me._gameList.Item(i).scorePlayer1
                z += Me._gameList.Item(i).scorePlayer2

            End If
        Next

        MyBase.scorePlayer1 = y
        MyBase.scorePlayer2 = z
        scoreChanged = False
    End Sub

    Public Overrides Sub write2Xml(ByVal xmlWr As XmlTextWriter)

        With xmlWr
            .WriteStartElement("TeamSpiel")
            .WriteStartElement("Runde")
            .WriteValue(Me.round)
            .WriteEndElement()


            .WriteStartElement("Spieler1ID")
            .WriteValue(player1.id)
            .WriteEndElement()
            .WriteStartElement("Spieler2ID")
            .WriteValue(player2.id)
            .WriteEndElement()

            .WriteStartElement("Score-Spieler1")
            ' Reads the property, so the saved score is the freshly recomputed sum.
            .WriteValue(scorePlayer1)
            .WriteEndElement()
            .WriteStartElement("Score-Spieler2")
            .WriteValue(scorePlayer2)
            .WriteEndElement()

            .WriteStartElement("ScoreGeaendert")
            .WriteValue(scoreChanged)
            .WriteEndElement()

            For Each g As clGame In Me.gameList
                If g IsNot Nothing Then
                    g.write2Xml(xmlWr)
                End If
            Next


            .WriteEndElement()

        End With

    End Sub

End Class
