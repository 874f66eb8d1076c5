' Models a team as a fixed number of player slots, linked both ways to its members: each
' occupant's team property points back at the team. The slot count comes from the constructor
' argument or the tournament's teamSize setting, and empty slots hold Nothing. The XML constructor
' rebuilds a team from the Team element that write2Xml produces, resolving member IDs through the
' tournament. The score properties add up member totals, dummy team game scores and the bonus.
Imports System.Xml
Public Class clTeam
    Inherits clPlayerBase

    Dim _teamSize As Integer = 0
    ''' <summary>
    ''' One entry per position, with the length fixed at the team size; Nothing marks an empty
    ''' position.
    ''' </summary>
    Dim _playerList As List(Of clPlayer)


    Public Sub New(ByVal teamsize As Integer)
        _teamSize = teamsize
        _playerList = New List(Of clPlayer)

        For i As Integer = 0 To teamsize - 1
            _playerList.Add(Nothing)
        Next
    End Sub

    ''' <summary>
    ''' Fills member slots from TeamMitgliedID elements using their TeamPosition attribute. An ID
    ''' that matches no tournament player leaves its slot Nothing, which is also what happens to the
    ''' 0 written for empty slots when no player has ID 0. A non-empty element also adds the team to
    ''' tournament.teamList.
    ''' </summary>
    Public Sub New(ByVal element As XmlElement, ByVal tournament As clTournament)
        Me.New(tournament.settings.teamSize)

        If Not element Is Nothing Then
            Dim xmlNode As XmlNode
            Dim posNr As Integer
            Dim idPlayer As Integer


            xmlNode = element.SelectSingleNode("TeamID")
            If xmlNode IsNot Nothing Then
                Me.id = XmlConvert.ToInt32(xmlNode.InnerText)
            End If
            xmlNode = element.SelectSingleNode("Name")
            If xmlNode IsNot Nothing Then
                Me.name = xmlNode.InnerText
            End If
            xmlNode = element.SelectSingleNode("BonusMalus")
            If xmlNode IsNot Nothing Then
                Me.bonusMalus = XmlConvert.ToDouble(xmlNode.InnerText)
            End If
            xmlNode = element.SelectSingleNode("Pool")
            If xmlNode IsNot Nothing Then
                Me.pool = XmlConvert.ToInt32(xmlNode.InnerText)
            End If

            ' auslesen aller Mitgleider
            Dim xmlNodeList As XmlNodeList = element.GetElementsByTagName("TeamMitgliedID")
            ' GetElementsByTagName searches all descendants, so it finds member IDs nested inside
            ' TeamMitglieder. Entries without a TeamPosition attribute are skipped.
            For Each xmlNode In xmlNodeList
                If xmlNode.Attributes.GetNamedItem("TeamPosition") IsNot Nothing Then

                    posNr = XmlConvert.ToInt32(xmlNode.Attributes.GetNamedItem("TeamPosition").Value)
                    idPlayer = XmlConvert.ToInt32(xmlNode.InnerText)

                    _playerList(posNr) = tournament.getPlayerById(idPlayer)
                    If _playerList(posNr) IsNot Nothing Then
                        _playerList(posNr).team = Me
                    End If
                End If
            Next

            tournament.teamList.Add(Me)

        End If
    End Sub

    ''' <summary>
    ''' Positions at or above the team size are ignored. Any previous occupant is detached before
    ''' the new player is placed and linked to this team.
    ''' </summary>
    Public Overridable Sub addPlayer(ByVal player As clPlayer, ByVal pos As Integer)

        If pos < _teamSize Then
            If _playerList(pos) IsNot Nothing Then
                _playerList(pos).team = Nothing
            End If

            _playerList(pos) = player
            player.team = Me
        End If

    End Sub

    ''' <summary>
    ''' Clears every slot holding this player and detaches the player. A player who is not in the
    ''' team leaves everything unchanged.
    ''' </summary>
    Public Sub removePlayer(ByVal player As clPlayer)
        For i As Integer = 0 To _playerList.Count - 1
            If _playerList(i) Is player Then
                _playerList(i) = Nothing
                player.team = Nothing
            End If
        Next

    End Sub

    Public ReadOnly Property playerList() As List(Of clPlayer)
        Get
            Return _playerList
        End Get
    End Property

    ''' <summary>
    ''' Returns the one-based position, e.g. index 2 gives 3, and 0 when the player is not a member.
    ''' </summary>
    Public Function getPos4Player(ByVal player As clPlayer) As Integer
        Return _playerList.IndexOf(player) + 1
    End Function

    ''' <summary>
    ''' Adds each member's total, the scorePlayer1 of this team's dummy team games and, if
    ''' requested, bonusMalus. The TypeOf test also skips empty slots, because Nothing is never of
    ''' any type.
    ''' </summary>
    Public Overloads Overrides ReadOnly Property getTotalScore(ByVal incBonus As Boolean) As Double
        Get

            Dim tmpSum As Double = 0
            Dim tmpPlayer As clPlayer

            For Each item In playerList
                If TypeOf item Is clPlayer Then
                    tmpPlayer = item
                    tmpSum += tmpPlayer.getTotalScore(incBonus)
                End If

            Next

            For Each g As clGameBase In getGames()
                If TypeOf g Is clDummyTeamGame Then
                    tmpSum += g.scorePlayer1
                End If
            Next

            If incBonus Then
                tmpSum += bonusMalus
            End If

            Return tmpSum

        End Get

    End Property

    ''' <summary>
    ''' Cumulative variant: members' totals up to the given round, plus dummy team game scores from
    ''' rounds at or below it. For example, round 2 counts the dummy games of rounds 1 and 2.
    ''' </summary>
    Public Overloads Overrides ReadOnly Property getTotalScore(ByVal round As Integer, ByVal incBonus As Boolean) As Double
        Get

            Dim tmpSum As Double = 0
            Dim tmpPlayer As clPlayer

            For Each item In playerList
                If TypeOf item Is clPlayer Then
                    tmpPlayer = item
                    tmpSum += tmpPlayer.getTotalScore(round, incBonus)
                End If

            Next

            For Each g As clGameBase In getGames()
                If TypeOf g Is clDummyTeamGame And g.round <= round Then
                    tmpSum += g.scorePlayer1
                End If
            Next

            If incBonus Then
                tmpSum += bonusMalus
            End If

            Return tmpSum

        End Get

    End Property


    Public Overrides ReadOnly Property compName() As String
        Get
            Return Me.name
        End Get
    End Property

    ''' <summary>
    ''' Teams have no army: the getter always returns an empty string and assignments are discarded.
    ''' </summary>
    Public Overrides Property army() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)

        End Set
    End Property


    Public Overrides Function toString() As String
        Return Me.name
    End Function


    Public Overrides Sub write2Xml(ByVal xmlWr As XmlTextWriter)
        With xmlWr
            .WriteStartElement("Team")

            .WriteStartElement("TeamID")
            .WriteValue(Me.id)
            .WriteEndElement()

            .WriteStartElement("Name")
            .WriteValue(Me.name)
            .WriteEndElement()

            .WriteStartElement("BonusMalus")
            .WriteValue(Me.bonusMalus)
            .WriteEndElement()

            .WriteStartElement("Pool")
            .WriteValue(Me.pool)
            .WriteEndElement()


            .WriteStartElement("TeamMitglieder")
            ' Every slot is written, with its index i as the position attribute and 0 for an empty
            ' slot, so the reading constructor restores the same layout.
            For i As Integer = 0 To _playerList.Count - 1
                .WriteStartElement("TeamMitgliedID")
                .WriteStartAttribute("TeamPosition")
                .WriteValue(i)
                .WriteEndAttribute()
                If _playerList.Item(i) IsNot Nothing Then
                    .WriteValue(_playerList.Item(i).id)
                Else
                    .WriteValue(0)
                End If
                .WriteEndElement()
            Next
            .WriteEndElement()


            .WriteEndElement()

        End With
    End Sub


End Class
