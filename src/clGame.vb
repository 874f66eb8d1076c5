' Models one game between two individual players. It stores per-game BG counts, AT values and a
' table number, turns the BG counts and AT values into both players' scores, and saves and loads
' itself as a German-named XML element. Each setter of a BG count or AT value calls calcScore,
' which falls back to the players' own BG counts when needed and calls calcScoreInt once per side
' with the arguments swapped. Construction goes through the base constructor, which registers the
' game with both players, so their totals include it at once. CompareTo orders games by round,
' then dummy status, then previous totals, then army years.
Imports System.Xml

Public Class clGame
    Inherits clGameBase

    ''' <summary>
    ''' The player height number of Battle Groups, which played the game.
    ''' The number of battle groups and the points calculation would differ from this number.
    ''' </summary>
    ''' <remarks>The values are stored here, because they are used to calculate the score</remarks>
    Dim _bg_number1 As Integer = 0
    ''' <summary>
    ''' The player height number of Battle Groups, which played the game.
    ''' The number of battle groups and the points calculation would differ from this number.
    ''' </summary>
    ''' <remarks>The values are stored here, because they are used to calculate the score</remarks>
    Dim _bg_number2 As Integer = 0
    ''' <summary>
    ''' Stored exactly as set; calcScoreInt clips them to the BG count only inside the calculation,
    ''' so write2Xml saves the unclipped value.
    ''' </summary>
    Dim _atPlayer1 As Integer = 0
    Dim _atPlayer2 As Integer = 0
    ''' <summary>
    ''' Only stored, loaded and saved; it takes no part in scoring or ordering.
    ''' </summary>
    Dim _tableNumber As Integer = 0
    ''' <summary>
    ''' Set from outside through teamGame; when present, dispose blanks this game's entry in that
    ''' team game's gameList.
    ''' </summary>
    Dim _teamGame As clTeamGame = Nothing

    Public Sub New(ByVal player1 As clPlayer, ByVal player2 As clPlayer, ByVal settings As clTournamentSettingsContainer)
        MyBase.new(player1, player2, settings)
    End Sub

    Public Sub New(ByVal element As XmlElement, ByVal player1 As clPlayer, ByVal player2 As clPlayer, ByVal settings As clTournamentSettingsContainer)
        ' The base constructor runs first and sets both players through their setters, which adds
        ' this game to each player's game list before any XML value is read.
        Me.New(player1, player2, settings)
        If (element IsNot Nothing) Then
            Dim xn As XmlNode

            xn = element.SelectSingleNode("Runde")
            If xn IsNot Nothing Then
                round = XmlConvert.ToInt32(xn.InnerText)
            End If
            xn = element.SelectSingleNode("BG-Anzahl-Spieler1")
            If xn IsNot Nothing Then
                ' Fields are assigned directly rather than through the properties, so loading
                ' triggers no calcScore and the scores read further down stay as saved.
                _bg_number1 = XmlConvert.ToInt32(xn.InnerText)
            End If
            xn = element.SelectSingleNode("BG-Anzahl-Spieler2")
            If xn IsNot Nothing Then
                _bg_number2 = XmlConvert.ToInt32(xn.InnerText)
            End If
            xn = element.SelectSingleNode("AT-Spieler1")
            If xn IsNot Nothing Then
                _atPlayer1 = XmlConvert.ToInt32(xn.InnerText)
            End If
            xn = element.SelectSingleNode("AT-Spieler2")
            If xn IsNot Nothing Then
                _atPlayer2 = XmlConvert.ToInt32(xn.InnerText)
            End If
            xn = element.SelectSingleNode("Score-Spieler1")
            If xn IsNot Nothing Then
                ' The score setters set scoreChanged to True; the ScoreGeaendert element read next
                ' restores the saved flag, and if it is absent the flag stays True whenever a
                ' score was read.
                scorePlayer1 = XmlConvert.ToDouble(xn.InnerText)
            End If
            xn = element.SelectSingleNode("Score-Spieler2")
            If xn IsNot Nothing Then
                scorePlayer2 = XmlConvert.ToDouble(xn.InnerText)
            End If
            xn = element.SelectSingleNode("ScoreGeaendert")
            If xn IsNot Nothing Then
                scoreChanged = XmlConvert.ToBoolean(xn.InnerText)
            End If
            xn = element.SelectSingleNode("TischNummer")
            If xn IsNot Nothing Then
                _tableNumber = XmlConvert.ToInt32(xn.InnerText)
            End If
        End If
    End Sub

    Public Overrides Sub dispose()
        If teamGame IsNot Nothing Then
            ' The entry is overwritten with Nothing rather than removed, so the other games keep
            ' their positions in gameList; the base dispose then takes the game out of both
            ' players' lists.
            teamGame.gameList(teamGame.gameList.IndexOf(Me)) = Nothing
        End If
        MyBase.dispose()
    End Sub

    Public Property bg_number1() As Integer
        Get
            Return _bg_number1
        End Get
        Set(ByVal value As Integer)
            _bg_number1 = value
            ' Every change recomputes both scores at once, and calcScore leaves scoreChanged False
            ' afterwards.
            calcScore()
        End Set
    End Property

    Public Property bg_number2() As Integer
        Get
            Return _bg_number2
        End Get
        Set(ByVal value As Integer)
            _bg_number2 = value
            calcScore()
        End Set
    End Property

    Public Overrides Property ATplayer1() As Integer
        Get
            Return _atPlayer1
        End Get
        Set(ByVal Value As Integer)
            _atPlayer1 = Value
            calcScore()
        End Set
    End Property

    Public Overrides Property ATplayer2() As Integer
        Get
            Return _atPlayer2
        End Get
        Set(ByVal Value As Integer)
            _atPlayer2 = Value
            calcScore()
        End Set
    End Property

    Public Overridable Property tableNumber() As Integer
        Get
            Return _tableNumber
        End Get
        Set(ByVal value As Integer)
            _tableNumber = value
        End Set
    End Property

    Public Property teamGame() As clTeamGame
        Get
            Return _teamGame
        End Get
        Set(ByVal Value As clTeamGame)
            _teamGame = Value
        End Set
    End Property

    Public Overrides Sub calcScore()
        'This is the number of bg at time of game
        Dim bg1 As Integer = bg_number1    'BGs of player 1
        Dim bg2 As Integer = bg_number2 'BGs of player 2
        Dim player1, player2 As clPlayer

        Try
            ' Both casts need clPlayer objects; any other clPlayerBase ends in the Catch below.
            player1 = CType(Me.player1, clPlayer)
            player2 = CType(Me.player2, clPlayer)

            ' A per-game BG count of 0 falls back to the player's current bg_number; e.g.
            ' bg_number1 = 0 and player1.bg_number = 12 gives bg1 = 12.
            If bg1 = 0 Then
                bg1 = player1.bg_number
            End If
            If bg2 = 0 Then
                bg2 = player2.bg_number
            End If

            If player1 IsNot Nothing And player2 IsNot Nothing Then
                ' Both sides use the same formula with own and opponent arguments swapped. Example
                ' without decimals: bg1 = 12, AT1 = 3, bg2 = 10, AT2 = 10 gives 10 + 8 - 0 + 5 =
                ' 23 for player 1 and 10 + 0 - 8 + 0 = 2 for player 2.
                Me.scorePlayer1 = calcScoreInt(bg1, ATplayer1, bg2, ATplayer2)
                Me.scorePlayer2 = calcScoreInt(bg2, ATplayer2, bg1, ATplayer1)
            End If
            ' The score setters above set scoreChanged to True, so it is reset to mark the stored
            ' scores as the calculated ones.
            Me.scoreChanged = False
        Catch ex As Exception
            ' After the message box, both scores are set to 0 instead of keeping their old values.
            MsgBox("Fehler bei der Typkonvertierung in clGame.calcscore.")
            Me.scorePlayer1 = 0
            Me.scorePlayer2 = 0
            Me.scoreChanged = False
        End Try

    End Sub

    ''' <summary>
    ''' Scores one side as 10 base points, plus this side's share, minus the opponent's share, plus
    ''' 5 bonus points. With non-negative BG and AT values each share lies between 0 and 10, so a
    ''' result runs from 0 to 25. settings.useDigit rounds the shares to one decimal instead of
    ''' whole numbers.
    ''' </summary>
    Private Function calcScoreInt(ByVal ownBG As Integer, ByVal ownAT As Integer, ByVal oppBG As Integer, ByVal oppAT As Integer) As Double

        Dim score As Double
        Dim digit As Integer = 0

        If settings.useDigit Then
            digit = 1
        End If

        'die angetretenen Truppen sind nie höher als die Anzahl BGs
        If ownAT > ownBG Then
            ' Clipping keeps the share from going negative: 12 BG with an AT of 14 is treated as
            ' 12, giving a share of 0.
            ownAT = ownBG
        End If
        If oppAT > oppBG Then
            oppAT = oppBG
        End If

        '10 Punkt sind die Basis
        Dim own10 As Double
        Dim opp10 As Double
        If ownBG > 0 Then
            ' Math.Round uses its default half-to-even rule. With 12 BG and 3 AT the share is 7.5
            ' and is stored as 8; with 4 BG and 3 AT it is 2.5 and is stored as 2. A BG count of 0
            ' gives a share of 0 and avoids the division.
            own10 = Math.Round((1 - (ownAT / ownBG)) * 10, digit)
        Else
            own10 = 0
        End If
        If oppBG > 0 Then
            opp10 = Math.Round((1 - (oppAT / oppBG)) * 10, digit)
        Else
            opp10 = 0
        End If

        'ggf. einen Siegpunkt hinzu.
        Dim plus5 As Double
        ' The 5 points go only to a side still below its own BG count while the opponent has
        ' reached its count. When both sides or neither have reached their counts, no side gets
        ' them.
        If ownAT < ownBG And oppAT >= oppBG Then
            plus5 = 5
        Else
            plus5 = 0
        End If

        score = 10 + own10 - opp10 + plus5

        Return score

    End Function

    ''' <summary>
    ''' Overrides the base ordering for single games. A lower round comes first, and within a round
    ''' a clDummyGame sorts after any other game. From round 2 on, the game whose better player had
    ''' the higher total after the previous round comes first. A remaining tie is settled by the
    ''' lower minimum signed army year. Any obj that is not a clGame, or a full tie, gives 0.
    ''' </summary>
    Public Overrides Function CompareTo(ByVal obj As Object) As Integer
        'Spiele werden nach der Reihenfolge verglichen
        'zunächst wird geprüft, ob einer der beiden Partner gegeneinder ein Dummy ist
        'und weiter wird nach Rundennummer verglichen.
        Dim k As Integer = 0
        ' Totals are taken up to the previous round, so scores already entered in this round do
        ' not change the order.
        Dim vorRunde As Integer = round - 1
        Dim p1 As clPlayer = Nothing, p2 As clPlayer = Nothing, p11 As clPlayer = Nothing, p22 As clPlayer = Nothing

        If TypeOf obj Is clGame Then
            Dim compGame As clGame = CType(obj, clGame)

            If round > compGame.round Then
                k = 1
            ElseIf round < compGame.round Then
                k = -1
            ElseIf round = compGame.round Then
                'Dummy wird immer an letzter Stelle gereiht.
                If TypeOf Me Is clDummyGame And Not (TypeOf compGame Is clDummyGame) Then
                    k = 1
                ElseIf Not (TypeOf Me Is clDummyGame) And TypeOf compGame Is clDummyGame Then
                    k = -1
                Else
                    'vergleicht die besten bisherigen Score
                    If round > 1 Then
                        ' player1(vorRunde, True) is the default property getTotalScore up to
                        ' vorRunde, including bonusMalus. For example, best totals of 45 against
                        ' 38 put the 45 game first (k = -1).
                        If Math.Max(player1(vorRunde, True), player2(vorRunde, True)) > _
                        Math.Max(compGame.player1(vorRunde, True), compGame.player2(vorRunde, True)) Then
                            k = -1
                        End If
                        If Math.Max(player1(vorRunde, True), player2(vorRunde, True)) < _
                        Math.Max(compGame.player1(vorRunde, True), compGame.player2(vorRunde, True)) Then
                            k = 1
                        End If
                    End If
                    If k = 0 Then
                        Try
                            'vergleicht das "Bessere" Alter.
                            'von dem beiden besseren nimmt man das ältere
                            p1 = CType(player1, clPlayer)
                            ' signedArmyYear exists only on clPlayer; a failed cast shows a
                            ' message and leaves k at 0.
                            p2 = CType(player2, clPlayer)
                            p11 = CType(compGame.player1, clPlayer)
                            p22 = CType(compGame.player2, clPlayer)

                            ' Each game counts with its lower signed year, so negative years rank
                            ' early: players at -300 and 1200 give -300, which sorts before a game
                            ' whose minimum is 500.
                            If Math.Min(p1.signedArmyYear, p2.signedArmyYear) < Math.Min(p11.signedArmyYear, p22.signedArmyYear) Then
                                k = -1
                            End If
                            If Math.Min(p1.signedArmyYear, p2.signedArmyYear) > Math.Min(p11.signedArmyYear, p22.signedArmyYear) Then
                                k = 1
                            End If
                        Catch ex As Exception
                            MsgBox("Fehler bei Typumwandlung in clGame.CompareTo")
                        End Try
                    End If

                End If
            End If
        End If

        Return k

    End Function

    Public Overloads Overrides Sub write2Xml(ByVal xmlWr As XmlTextWriter)
        With xmlWr
            ' The element names match those the XML constructor reads. Spieler1ID and Spieler2ID
            ' are not read there, because that constructor receives the players as arguments.
            .WriteStartElement("Spiel")
            .WriteStartElement("Runde")
            .WriteValue(round)
            .WriteEndElement()
            .WriteStartElement("Spieler1ID")
            .WriteValue(player1.id)
            .WriteEndElement()
            .WriteStartElement("Spieler2ID")
            .WriteValue(player2.id)
            .WriteEndElement()
            .WriteStartElement("BG-Anzahl-Spieler1")
            .WriteValue(bg_number1)
            .WriteEndElement()
            .WriteStartElement("BG-Anzahl-Spieler2")
            .WriteValue(bg_number2)
            .WriteEndElement()
            .WriteStartElement("AT-Spieler1")
            .WriteValue(ATplayer1)
            .WriteEndElement()
            .WriteStartElement("AT-Spieler2")
            .WriteValue(ATplayer2)
            .WriteEndElement()
            .WriteStartElement("Score-Spieler1")
            .WriteValue(scorePlayer1)
            .WriteEndElement()
            .WriteStartElement("Score-Spieler2")
            .WriteValue(scorePlayer2)
            .WriteEndElement()
            .WriteStartElement("ScoreGeaendert")
            .WriteValue(scoreChanged)
            .WriteEndElement()
            .WriteStartElement("TischNummer")
            .WriteValue(tableNumber)
            .WriteEndElement()
            .WriteEndElement()
        End With
    End Sub
End Class
