Imports System.Xml

''' <summary>
''' Common part of a pairing of two players or two teams in one round. A new game starts with 10
''' points for each side.
''' </summary>
Public MustInherit Class clGameBase
    Implements IComparable

    Dim _settings As clTournamentSettingsContainer
    Dim _round As Integer = 0
    Dim _player1 As clPlayerBase
    Dim _player2 As clPlayerBase
    Dim _scorePlayer1 As Double = 10
    Dim _scorePlayer2 As Double = 10
    Dim _scoreChanged As Boolean = False

    ''' <summary>
    ''' Classes clGameBase represents the general part of the games that are scheduled and played on the tables.
    ''' </summary>
    ''' <param name="player1">First player in a game</param>
    ''' <param name="player2">The players algready have to be defined when defining a game.</param>
    ''' <param name="settings">Should be the instance which is used in the clTournament object. The object is passed through to the player.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal player1 As clPlayerBase, ByVal player2 As clPlayerBase, ByVal settings As clTournamentSettingsContainer)
        Me.player1 = player1
        Me.player2 = player2
        _settings = settings
    End Sub

    ''' <summary>
    ''' Unregisters the game from both sides so it no longer counts in their totals.
    ''' </summary>
    Public Overridable Sub dispose()
        'entferne das Spiel von Spieler1 und Spieler2
        If _player1 IsNot Nothing Then
            _player1.removeGame(Me)
        End If
        If _player2 IsNot Nothing Then
            _player2.removeGame(Me)
        End If
    End Sub


    ''' <summary>
    ''' Returns Nothing when the two sides are not both clPlayer or both clTeam.
    ''' </summary>
    Public Shared Function generateGame(ByVal player1 As clPlayerBase, ByVal player2 As clPlayerBase, ByVal settings As clTournamentSettingsContainer) As clGameBase

        Dim game As clGameBase = Nothing

        If (TypeOf player1 Is clPlayer And TypeOf player2 Is clPlayer) Then
            game = New clGame(CType(player1, clPlayer), CType(player2, clPlayer), settings)
        ElseIf (TypeOf player1 Is clTeam And TypeOf player2 Is clTeam) Then
            game = New clTeamGame(CType(player1, clTeam), CType(player2, clTeam), settings)
        End If


        Return game
    End Function


    Protected ReadOnly Property settings() As clTournamentSettingsContainer
        Get
            Return _settings
        End Get
    End Property

    Public Overridable Property round() As Integer
        Get
            Return _round
        End Get
        Set(ByVal Value As Integer)
            _round = Value
        End Set
    End Property


    Public Overridable Property player1() As clPlayerBase
        Get
            Return _player1
        End Get
        Set(ByVal Value As clPlayerBase)
            ' The game moves from the old player's list to the new one. Value must not be Nothing,
            ' as addGame is called on it.
            If _player1 IsNot Nothing Then
                _player1.removeGame(Me)
            End If
            _player1 = Value
            _player1.addGame(Me)
        End Set
    End Property


    Public Property player2() As clPlayerBase
        Get
            Return _player2
        End Get
        Set(ByVal Value As clPlayerBase)
            ' Same move between player lists as for player1; Value must not be Nothing.
            If _player2 IsNot Nothing Then
                _player2.removeGame(Me)
            End If
            _player2 = Value
            _player2.addGame(Me)
        End Set
    End Property

    Public Overridable Property scorePlayer1() As Double
        Get
            Return _scorePlayer1
        End Get
        Set(ByVal Value As Double)
            ' Any assignment, including the one made by calcScore, marks the score as changed;
            ' calcScore clears the mark afterwards.
            _scorePlayer1 = Value
            _scoreChanged = True
        End Set
    End Property

    Public Overridable Property scorePlayer2() As Double
        Get
            Return _scorePlayer2
        End Get
        Set(ByVal Value As Double)
            _scorePlayer2 = Value
            _scoreChanged = True
        End Set
    End Property

    Public Overridable Property scoreChanged() As Boolean
        Get
            Return _scoreChanged
        End Get
        Protected Set(ByVal Value As Boolean)
            _scoreChanged = Value
        End Set
    End Property

    Public MustOverride Property ATplayer1() As Integer

    Public MustOverride Property ATplayer2() As Integer

    Public MustOverride Sub calcScore()


    ''' <summary>
    ''' Order: lower round first. Within a round a dummy team game goes last, team games before
    ''' other games, dummy games after real ones, then the game whose better side had more points
    ''' after the previous round comes first.
    ''' </summary>
    Public Overridable Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        'Spiele werden nach der Reihenfolge verglichen
        'zunächst wird geprüft, ob einer der beiden Partner gegeneinder ein Dummy ist
        'dann wird geprüft, ob einer von beiden ein Teamspiel ist (dafür mus das Dummy-Teamspiel rausgeworfen sein)
        'und weiter wird nach Rundennummer verglichen.
        Dim k As Integer = 0
        Dim vorRunde As Integer = round - 1

        ' Any object that is not a game compares as equal.
        If TypeOf obj Is clGameBase Then
            Dim compGame As clGameBase = CType(obj, clGameBase)

            If round > compGame.round Then
                k = 1
            ElseIf round < compGame.round Then
                k = -1
            ElseIf round = compGame.round Then
                'Dummy wird immer an letzter Stelle gereiht.
                If TypeOf Me Is clDummyTeamGame And Not (TypeOf compGame Is clDummyTeamGame) Then
                    k = 1
                ElseIf Not (TypeOf Me Is clDummyTeamGame) And TypeOf compGame Is clDummyTeamGame Then
                    k = -1
                ElseIf TypeOf Me Is clTeamGame And Not (TypeOf compGame Is clTeamGame) Then
                    k = -1
                ElseIf Not (TypeOf Me Is clTeamGame) And TypeOf compGame Is clTeamGame Then
                    k = 1
                ElseIf TypeOf Me Is clDummyGame And Not (TypeOf compGame Is clDummyGame) Then
                    k = 1
                ElseIf Not (TypeOf Me Is clDummyGame) And TypeOf compGame Is clDummyGame Then
                    k = -1
                Else
                    'vergleicht die besten bisherigen Score
                    If round > 1 Then
                        ' player1(vorRunde, True) is the default property getTotalScore(round,
                        ' incBonus), so bonus points are included. Equal bests leave 0, and in
                        ' round 1 no score is compared.
                        If Math.Max(player1(vorRunde, True), player2(vorRunde, True)) > _
                        Math.Max(compGame.player1(vorRunde, True), compGame.player2(vorRunde, True)) Then
                            k = -1
                        End If
                        If Math.Max(player1(vorRunde, True), player2(vorRunde, True)) < _
                        Math.Max(compGame.player1(vorRunde, True), compGame.player2(vorRunde, True)) Then
                            k = 1
                        End If
                    End If
                End If
            End If
        End If

        Return k

    End Function

    Public MustOverride Sub write2Xml(ByVal xmlWr As XmlTextWriter)

    ''' <summary>
    ''' Writes a bye game under the element name given, with the flag that player 1's score was set
    ''' by hand.
    ''' </summary>
    Protected Sub writeDummyGame2Xml(ByVal xmlWr As XmlTextWriter, ByVal elementName As String, ByVal scorePlayer1Changed As Boolean)
        With xmlWr
            .WriteStartElement(elementName)
            .WriteStartElement("Runde")
            .WriteValue(round)
            .WriteEndElement()
            .WriteStartElement("Spieler1ID")
            .WriteValue(player1.id)
            .WriteEndElement()
            .WriteStartElement("Score-Spieler1")
            .WriteValue(scorePlayer1)
            .WriteEndElement()
            .WriteStartElement("Score-Spieler2")
            .WriteValue(scorePlayer2)
            .WriteEndElement()
            ' Element name must match the one read in the XML constructor.
            .WriteStartElement("scorePlayer1Changed")
            .WriteValue(scorePlayer1Changed)
            .WriteEndElement()
            .WriteEndElement()
        End With
    End Sub

End Class
