' Keeps the tournament's rounds and, for each round, the games played in it, and writes both to
' XML. clRoundContainer creates, finds, deletes and renumbers clRoundGameContainer objects and
' tracks the highest round number in _maxRound, which roundCount reports. Each
' clRoundGameContainer owns its game list and pushes its round number into every game. It derives
' the round's display name, average score and table numbers from those games and writes itself as
' a Rundenspiele element. Loading goes through clRoundContainer.createNewRound(element), which
' reads back the Rundennummer that write2Xml emits.
Imports System.Xml
Public Class clRoundContainer

    ' Liste um die Runden zu verwalten. z.B Spielergruppe Gruppe 1 spielt in Runde 2.
    ' jedes Subelement beinhaltet die List der Spiele in der Runde.

    Dim _roundList As ArrayList
    ''' <summary>
    ''' Highest round number known. The create methods raise it and each deleted round lowers it by
    ''' one, so it can exceed the list length when round numbers have gaps.
    ''' </summary>
    Dim _maxRound As Integer = 0
    Dim _translator As clTranslator

    Public Sub New(translator As clTranslator)

        _roundList = New ArrayList()
        _translator = translator

    End Sub


    Public ReadOnly Property roundCount() As Integer
        Get
            Return _maxRound
        End Get

    End Property

    ''' <summary>
    ''' Scans every round and returns the last one whose number matches, or Nothing when none does.
    ''' The create overloads use a Nothing result to decide whether to add a round.
    ''' </summary>
    Public Function getRound(ByVal number As Integer) As clRoundGameContainer
        Dim tmpRGC As clRoundGameContainer
        Dim retVal As clRoundGameContainer

        retVal = Nothing
        For Each tmpRGC In _roundList
            If tmpRGC.roundNumber = number Then
                retVal = tmpRGC
            End If
        Next

        Return retVal
    End Function


    ''' <summary>
    ''' Appends a round numbered one past the current maximum, e.g. with rounds 1 to 3 the new round
    ''' is 4. It does not look for an existing round of that number.
    ''' </summary>
    Public Function createNewRound() As clRoundGameContainer
        _maxRound = _maxRound + 1
        Dim newContainer As New clRoundGameContainer(_maxRound, _translator)
        _roundList.Add(newContainer)

        Return newContainer

    End Function

    ''' <summary>
    ''' Throws when the element has no Rundennummer. If a round of that number already exists, that
    ''' round is returned unchanged and the element's name is ignored. Loading only rounds 1 and 3
    ''' leaves roundCount at 3.
    ''' </summary>
    Public Function createNewRound(ByVal element As XmlElement) As clRoundGameContainer
        Dim xmlNode As XmlNode
        Dim roundNr As Integer = 0

        xmlNode = element.SelectSingleNode("Rundennummer")
        If xmlNode IsNot Nothing Then
            roundNr = XmlConvert.ToInt32(xmlNode.InnerText)
        Else
            Throw New System.Exception("Rundennummer im Rundenelement nicht gefunden")
        End If

        Dim newContainer As clRoundGameContainer = getRound(roundNr)
        If newContainer Is Nothing Then
            newContainer = New clRoundGameContainer(roundNr, _translator, element)
            _roundList.Add(newContainer)
            If roundNr > _maxRound Then
                _maxRound = roundNr
            End If
        End If


        Return newContainer

    End Function

    ''' <summary>
    ''' Same find-or-add rule as the XML overload, but a new round gets no stored name and so shows
    ''' the default one.
    ''' </summary>
    Public Function createNewRound(ByVal number As Integer) As clRoundGameContainer
        Dim newContainer As clRoundGameContainer = getRound(number)
        If newContainer Is Nothing Then
            newContainer = New clRoundGameContainer(number, _translator)
            _roundList.Add(newContainer)
            If number > _maxRound Then
                _maxRound = number
            End If
        End If

        Return newContainer

    End Function


    ''' <summary>
    ''' Removes a round and closes the gap: with rounds 1 to 4, deleting 2 renumbers 3 to 2 and 4 to
    ''' 3, and _maxRound drops from 4 to 3. The renumbering goes through the roundNumber setter,
    ''' which also rewrites each game's round. The deleted round's games are disposed before the
    ''' round leaves the list.
    ''' </summary>
    Public Sub deleteRound(ByVal number As Integer)
        Dim toBeDeletedRound As clRoundGameContainer = Nothing
        Dim game As clGameBase
        For Each rc As clRoundGameContainer In _roundList
            If rc.roundNumber > number Then
                rc.roundNumber -= 1
            ElseIf rc.roundNumber = number Then
                toBeDeletedRound = rc
                _maxRound -= 1
            End If
        Next

        If toBeDeletedRound IsNot Nothing Then
            For Each game In toBeDeletedRound.gameList
                game.dispose()
            Next

        End If
        _roundList.Remove(toBeDeletedRound)

    End Sub

    Public Sub announceChangeToGames()
        Dim RC2Upd As clRoundGameContainer

        For Each RC2Upd In _roundList
            RC2Upd.announceChangeToGames()
        Next

    End Sub

    Public Sub write2Xml(ByVal xmlWr As XmlTextWriter)
        Dim roundCont As clRoundGameContainer
        For Each roundCont In _roundList
            roundCont.write2Xml(xmlWr)
        Next
    End Sub

End Class

Public Class clRoundGameContainer

    Dim _gameList As ArrayList       ' Gamelist for whole round. Type class clGame
    Dim _number As Integer           ' Nummer der Runde
    Dim _name As String = ""
    Dim _translator As clTranslator

    Public Sub New(ByVal round As Integer, translator As clTranslator)
        _gameList = New ArrayList()
        _number = round
        _translator = translator
    End Sub

    Public Sub New(ByVal round As Integer, translator As clTranslator, element As XmlElement)
        Me.New(round, translator)

        If element IsNot Nothing Then
            Dim xmlNode As XmlNode = element.SelectSingleNode("Rundenname")
            If xmlNode IsNot Nothing Then
                _name = xmlNode.InnerText
            End If


        End If

    End Sub

    ''' <summary>
    ''' Dummy games also get this container assigned as their roundGameContainer; other game types
    ''' are only appended.
    ''' </summary>
    Public Sub addGame(game As clGameBase)
        _gameList.Add(game)
        If TypeOf game Is clDummyGame Then
            CType(game, clDummyGame).roundGameContainer = Me
        End If
    End Sub

    Public Sub removeGame(game As clGameBase)
        _gameList.Remove(game)
    End Sub


    ''' <summary>
    ''' Returns the stored name when one is set. Otherwise it builds one from the translated round
    ''' title and the number, e.g. title "Round" and number 3 give "Round 3". It falls back to
    ''' "Runde 3" when there is no translator or the translation is empty.
    ''' </summary>
    Public Property name As String
        Get
            Dim roundText As String = ""
            If _name <> "" Then
                Return _name
            Else
                If _translator IsNot Nothing Then
                    roundText = _translator.getTranslation(userStrings.gridViewRundeTitel)
                End If
                If Not roundText = "" Then
                    Return roundText & " " & _number
                Else
                    Return "Runde " & _number
                End If
            End If
        End Get

        Set(value As String)
            _name = value
        End Set
    End Property


    ' Beschreibung:     Gamelist for whole round. Type class clGame
    Public Property gameList() As ArrayList

        Get
            Return _gameList
        End Get

        Set(value As ArrayList)
            _gameList = value
        End Set

    End Property

    Public Property roundNumber() As Integer
        Get
            Return _number
        End Get
        Set(value As Integer)
            ' Assigning a number also rewrites the round of every game in the list, so the games
            ' and their round stay in step.
            _number = value
            changeRoundNumberInGames(value)
        End Set
    End Property

    Private Sub changeRoundNumberInGames(ByVal number As Integer)
        For Each game As clGameBase In _gameList
            game.round = number
        Next
    End Sub

    Public ReadOnly Property gameCount() As Integer
        Get
            Return _gameList.Count()
        End Get
    End Property

    ''' <summary>
    ''' Mean score per side over real games only, with dummy games excluded. Games 10:6 and 8:4 give
    ''' (16 + 12) / (2 * 2) = 7. With no real games it returns 0 rather than dividing by zero.
    ''' </summary>
    Public ReadOnly Property averageScore As Double
        Get
            Dim dblSum As Double = 0
            Dim gameCounter As Integer = 0

            For Each game As clGameBase In _gameList
                If Not TypeOf game Is clDummyGame And Not TypeOf game Is clDummyTeamGame Then
                    dblSum += game.scorePlayer1 + game.scorePlayer2
                    gameCounter += 1
                End If
            Next

            If gameCounter > 0 Then
                Return dblSum / (gameCounter * 2)
            Else
                Return 0
            End If

        End Get

    End Property

    ''' <summary>
    ''' Only dummy games are recalculated here; all other games keep their scores.
    ''' </summary>
    Public Sub announceChangeToGames()
        For Each game As clGameBase In _gameList
            If TypeOf game Is clDummyGame Then
                CType(game, clDummyGame).calcScore()
            End If
        Next

    End Sub

    Public Sub sortGames()

        _gameList.Sort()

    End Sub


    Public Sub sortGames(ByVal comp As IComparer)

        _gameList.Sort(comp)

    End Sub

    ''' <summary>
    ''' Numbers tables one after another from startTable, which is clamped to at least 1. A clGame
    ''' takes one table, and each non-empty sub-game of a clTeamGame takes one. For example, start 0
    ''' with a clGame followed by a team game holding three sub-games, one of them empty, yields
    ''' tables 1, 2 and 3. Games of any other type take none.
    ''' </summary>
    Public Sub asignTableNumbers(ByVal startTable As Integer)
        Dim table As Integer = Math.Max(startTable, 1)


        For Each game As clGameBase In _gameList
            If TypeOf game Is clGame Then
                CType(game, clGame).tableNumber = table
                table += 1
            ElseIf TypeOf game Is clTeamGame Then
                For Each g As clGame In CType(game, clTeamGame).gameList
                    If g IsNot Nothing Then
                        g.tableNumber = table
                        table += 1
                    End If
                Next

            End If
        Next

    End Sub

    Public Sub write2Xml(ByVal xmlWr As XmlTextWriter)
        Dim game As clGameBase
        With xmlWr
            .WriteStartElement("Rundenspiele")

            .WriteStartElement("Rundenname")
            ' Writes the stored name, not the name property, so an unnamed round stays unnamed
            ' after reload and keeps showing the default text.
            .WriteValue(_name)
            .WriteEndElement()

            .WriteStartElement("Rundennummer")
            .WriteValue(roundNumber)
            .WriteEndElement()

            For Each game In _gameList
                game.write2Xml(xmlWr)
            Next

            .WriteEndElement()


        End With


    End Sub
End Class
