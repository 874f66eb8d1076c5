' Common base for anything that plays games: it holds an id, name, bonus or malus, pool and the
' list of games it takes part in. clGameBase fills and empties the game list through addGame and
' removeGame. Totals are summed from that list by taking the score of whichever side this object
' plays in each game. The two getTotalScore properties are default properties, so p(True) and
' p(round, True) read totals directly. CompareTo orders by the total without bonus.
Imports System.Xml

Public MustInherit Class clPlayerBase
    Implements IComparable

    Dim _id As Integer = 0
    Dim _name As String = ""
    Dim _bonusMalus As Double = 0
    Dim _pool As Integer
    ''' <summary>
    ''' Holds clGameBase entries; Add does not check for duplicates, and Remove takes out only the
    ''' first matching entry.
    ''' </summary>
    Dim _gameList As New ArrayList


    Public Sub addGame(ByVal game As clGameBase)
        _gameList.Add(game)
    End Sub

    Public Sub removeGame(ByVal game As clGameBase)
        _gameList.Remove(game)
    End Sub

    Public Function getGames() As ArrayList
        ' Returns a shallow copy: adding to or removing from the result leaves this player's list
        ' unchanged, but the game objects themselves are shared.
        Return CType(_gameList.Clone, ArrayList)
    End Function

    Public ReadOnly Property gameNumber() As Int32
        Get
            Return _gameList.Count
        End Get
    End Property

    Public MustOverride ReadOnly Property compName() As String

    Default Public Overridable ReadOnly Property getTotalScore(ByVal incBonus As Boolean) As Double
        Get
            Dim score As Double = 0
            Dim spiel As clGameBase
            Dim obj As Object


            For Each obj In getGames()
                If TypeOf obj Is clGameBase Then
                    spiel = CType(obj, clGameBase)

                    ' The side is chosen by reference: when this object is not player1, the game's
                    ' scorePlayer2 is counted. Example: 23 as player1 in one game and 2 as player2
                    ' in another give 25.
                    If spiel.player1 Is Me Then
                        score = score + spiel.scorePlayer1
                    Else
                        score = score + spiel.scorePlayer2
                    End If
                End If
            Next

            If incBonus Then
                score = score + bonusMalus
            End If

            Return score
        End Get
    End Property

    Default Public Overridable ReadOnly Property getTotalScore(ByVal round As Integer, ByVal incBonus As Boolean) As Double
        Get
            Dim score As Double = 0
            Dim spiel As clGameBase
            Dim obj As Object


            For Each obj In getGames()
                If TypeOf obj Is clGameBase Then
                    spiel = CType(obj, clGameBase)
                    ' Counts only games up to and including round; e.g. round 2 with games in
                    ' rounds 1, 2 and 3 sums the first two.
                    If spiel.round <= round Then
                        If spiel.player1 Is Me Then
                            score = score + spiel.scorePlayer1
                        Else
                            score = score + spiel.scorePlayer2
                        End If
                    End If

                End If
            Next

            If incBonus Then
                score = score + _bonusMalus
            End If

            Return score
        End Get
    End Property

    Public Function playedAgainst(ByVal opponent As clPlayerBase) As Boolean

        Dim spiel As clGameBase
        Dim back As Boolean = False
        Dim obj As Object


        For Each obj In _gameList
            spiel = CType(obj, clGameBase)
            ' Scans every game without stopping early; a match on either side is enough.
            If spiel.player1 Is opponent Or spiel.player2 Is opponent Then
                back = True
            End If
        Next

        Return back
    End Function

    Public Function playedInRound(ByVal round As Integer) As Boolean

        Dim spiel As clGameBase
        Dim back As Boolean = False
        Dim obj As Object


        For Each obj In _gameList
            spiel = CType(obj, clGameBase)
            If spiel.round = round Then
                back = True
            End If
        Next

        Return back
    End Function

    Public Overridable Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal Value As Integer)
            _id = Value
        End Set
    End Property

    Public Overridable Property name() As String
        Get
            Return _name
        End Get
        Set(ByVal Value As String)
            _name = Value
        End Set
    End Property

    Public Property bonusMalus() As Double
        Get
            Return _bonusMalus
        End Get
        Set(ByVal Value As Double)
            _bonusMalus = Value
        End Set
    End Property

    Public Property pool() As Integer
        Get
            Return _pool
        End Get
        Set(ByVal value As Integer)
            _pool = value
        End Set
    End Property

    Public Overrides MustOverride Function ToString() As String

    Public MustOverride Property army() As String

    Protected Sub anounceChangeToGames()
        Dim spiel As clGameBase
        Dim obj As Object

        For Each obj In _gameList
            spiel = CType(obj, clGameBase)
            ' Each game recomputes both of its players' scores, so the opponent's totals change
            ' too.
            spiel.calcScore()

        Next
    End Sub
    ''' <summary>
    ''' Compares this class to an clPlayer
    ''' </summary>
    ''' <param name="obj"></param>
    ''' <returns>-1, when this is lower than obj, 0 if equal, +1 if higher.</returns>
    ''' <remarks></remarks>
    Public Overridable Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        Dim k As Integer = 0

        If TypeOf obj Is clPlayerBase Then
            Dim p As clPlayerBase
            p = CType(obj, clPlayerBase)

            ' A higher total without bonus gives +1, so an ascending sort puts the lowest total
            ' first; equal totals give 0.
            If Me.getTotalScore(False) > p.getTotalScore(False) Then
                k = +1
            ElseIf Me.getTotalScore(False) < p.getTotalScore(False) Then
                k = -1
            End If

        Else
            ' Anything that is not a clPlayerBase throws instead of returning a value.
            Throw New Exception("Versuch, einen Spieler mit einer falschen Instanz zu vergleichen.")
        End If

        Return k
    End Function


    Public MustOverride Overloads Sub write2Xml(ByVal xmlWr As XmlTextWriter)

End Class
