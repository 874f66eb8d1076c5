Imports System.Drawing.Printing

''' <summary>
''' Each list is printed page by page from state kept in fields: the working list, the page number
''' and the place counters. One instance therefore prints one job at a time. Captions use the
''' translator and fall back to German text when it is missing or returns an empty string.
''' </summary>
Public Class clPrintHandler

    Private printDG As PrintDialog = Nothing

    Private printFontHeader As New Font("Arial", 16, FontStyle.Bold)
    Private printFontSubHeader As New Font("Arial", 10, FontStyle.Bold)
    Private printFontNormal As New Font("Arial", 10, FontStyle.Regular)
    Private printFontTeam As New Font("Arial", 10, FontStyle.Bold Or FontStyle.Italic)
    Private printFontPageNumber As New Font("Arial", 8, FontStyle.Regular)

    Private _tournamentName As String = ""
    Private _maxYpos As Integer = 0
    Private _translator As clTranslator
    Private _settings As clTournamentSettingsContainer
    Private _errorMessage As String = "Fehler beim Drucken"

    Private _playerList As ArrayList
    Private _gameList As ArrayList
    Private _round As Integer
    Private _roundName As String
    Private _playerPosition As Integer = 0
    Private _playerShownPosition As Integer = 0
    Private _lastPoints As Double = 0.0
    Private _pageNum As Integer = 0
    Private _positionNumberSize As Integer
    Private _poolManager As clPoolManager
    Private _actPoolNumber As Integer = 0
    Private _printPoolHeadline As Boolean = False
    Private _resultheadline As String = ""
    Private _teamList As Boolean = False

    Public Property settings() As clTournamentSettingsContainer
        Get
            Return _settings
        End Get
        Set(ByVal Value As clTournamentSettingsContainer)
            _settings = Value
        End Set
    End Property

    Public Sub New(ByVal trans As clTranslator, ByVal settings As clTournamentSettingsContainer)
        _translator = trans
        _settings = settings

        If Not _translator Is Nothing Then
            ' Without a translator, or with an empty translation, the German default message
            ' stays.
            If Not _translator.getTranslation(userStrings.printerErrorMessage) = "" Then
                _errorMessage = _translator.getTranslation(userStrings.printerErrorMessage)
            End If
        End If
    End Sub

    Public Sub showPrinterDialog()
        If printDG Is Nothing Then
            printDG = New PrintDialog
        End If
        ' The dialog result is not checked, and the settings stay in printDG for all later jobs.
        printDG.ShowDialog()
    End Sub

    Private Sub getPrinterSettings()
        If printDG Is Nothing Then
            printDG = New PrintDialog
            ' On cancel printDG goes back to Nothing. The caller then skips printing, and the next
            ' job asks again.
            If Not printDG.ShowDialog() = Windows.Forms.DialogResult.OK Then
                printDG = Nothing
            End If
        End If
    End Sub

    Public Property tournamentName() As String
        Get
            Return _tournamentName
        End Get
        Set(ByVal Value As String)
            _tournamentName = Value
        End Set
    End Property

    'Druckt die übergebene Liste aus. Sie muss vom Typ Player sein
    Public Sub printPlayerList(ByVal playerList As ArrayList)
        Dim Doc As New PrintDocument
        Dim ICPlayerAlpha As IComparer = New clPlayerComparerAlpha

        Try
            _pageNum = 0
            'Druckauftrag erst dann starten, wenn der Druckdialog erfolgreich abgeschlossen wurde
            _playerList = playerList
            ' _playerList refers to the caller's list, so the caller's list is sorted in place and
            ' emptied as pages print.
            _playerList.Sort(ICPlayerAlpha)
            ' After the first successful dialog the printer choice is reused for every later job
            ' without asking again.
            getPrinterSettings()
            If Not printDG Is Nothing Then
                Doc.PrinterSettings = printDG.PrinterSettings
                ' Each job uses a new PrintDocument, so page handlers from earlier jobs are never
                ' attached twice.
                AddHandler Doc.PrintPage, AddressOf doPrintPlayerList
                ' Print runs every page before it returns. An exception in a page handler ends the
                ' job and shows the error message box.
                Doc.Print()
                _playerList = Nothing

            End If
        Catch ex As Exception
            MsgBox(_errorMessage, MsgBoxStyle.Critical)
        End Try
    End Sub

    'Druckt die übergebene Liste aus. Er muss vom Typ Team sein

    Public Sub printTeamList(ByVal teamList As ArrayList)
        Dim Doc As New PrintDocument
        Dim ICPlayerAlpha As IComparer = New clPlayerComparerAlpha

        Try
            _pageNum = 0
            'Druckauftrag erst dann starten, wenn der Druckdialog erfolgreich abgeschlossen wurde
            _playerList = teamList
            _playerList.Sort(ICPlayerAlpha)
            getPrinterSettings()
            If Not printDG Is Nothing Then
                Doc.PrinterSettings = printDG.PrinterSettings
                ' Teams are expanded into their players while printing, so the list mixes teams
                ' and players from then on.
                AddHandler Doc.PrintPage, AddressOf doPrintTeamList
                Doc.Print()
                _playerList = Nothing

            End If
        Catch ex As Exception
            MsgBox(_errorMessage, MsgBoxStyle.Critical)
        End Try
    End Sub

    'Methode zur Erstellung eines Seitengerüst
    'Als Rückgabe wird nochmal die Position für die nächste Druckzeile zurückgegeben
    Private Function generatePageFrame(ByVal pageHeader As String, ByVal pageSubHeader As String, ByVal ev As Printing.PrintPageEventArgs) As Integer
        Dim xPosStart, xPosEnd, yPosStart, yPosEnd, StringWidth, xPosPageNumber As Integer

        'Außenrahmen der Druckumsetzung bestimmen, ab dem Außenrand des Druckers
        'PageBounds stellen immer die komplette Seite dar
        'MarginBounds sind die eingestellen Seitenränder
        yPosStart = ev.MarginBounds.Top
        xPosStart = ev.MarginBounds.Left

        xPosEnd = ev.MarginBounds.Right
        yPosEnd = ev.MarginBounds.Bottom

        ' libgdiplus under Mono prints text in points but shapes in hundredths of an inch. In
        ' points scaled by 0.72 both land where the page's hundredths of an inch put them.
        If Type.GetType("Mono.Runtime") IsNot Nothing Then ev.Graphics.PageUnit = GraphicsUnit.Point : ev.Graphics.ScaleTransform(0.72F, 0.72F)

        ' Each call counts one page, so every page handler calls this exactly once per page. Every
        ' print method resets _pageNum to 0 first.
        _pageNum += 1

        ' The top rule sits at the top margin; the title goes one header height plus 2 below it.
        ev.Graphics.FillRectangle(Brushes.Black, xPosStart, yPosStart, xPosEnd - xPosStart, 2)
        yPosStart = yPosStart + (printFontHeader.Height + 2)

        ev.Graphics.DrawString(tournamentName & " - " & pageHeader, printFontHeader, Brushes.Black, xPosStart, yPosStart, New StringFormat())

        yPosStart = yPosStart + printFontHeader.Height * 2
        ev.Graphics.FillRectangle(Brushes.Black, xPosStart, yPosStart, xPosEnd - xPosStart, 2)

        yPosStart = yPosStart + printFontNormal.Height + 7
        If pageSubHeader <> "" Then
            yPosStart = yPosStart + (printFontSubHeader.Height + 2)
            ev.Graphics.DrawString(pageSubHeader, printFontSubHeader, Brushes.Black, xPosStart, yPosStart, New StringFormat())
            yPosStart = yPosStart + printFontSubHeader.Height
            ev.Graphics.FillRectangle(Brushes.Black, xPosStart, yPosStart, xPosEnd - xPosStart, 2)
            yPosStart = yPosStart + printFontNormal.Height + 7
        End If
        'erst nach den oberen Rahmen wird der untere Rand berechnet, für Page und Footer
        ev.Graphics.FillRectangle(Brushes.Black, xPosStart, yPosEnd - 2 - (printFontPageNumber.Height * 2), xPosEnd - xPosStart, 2)

        'Footer mit der Seitennummer und sonstigen Daten
        StringWidth = ev.Graphics.MeasureString(_pageNum, printFontPageNumber).Width
        xPosPageNumber = ((xPosStart + xPosEnd) - StringWidth) \ 2
        ' The page number sits one page-number height above the bottom margin, under the footer
        ' rule.
        ev.Graphics.DrawString(_pageNum, printFontPageNumber, Brushes.Black, xPosPageNumber, yPosEnd - printFontPageNumber.Height, New StringFormat)

        '_maxYpos ist DIE Zeile ab der nicht mehr gedruckt werden soll.
        _maxYpos = yPosEnd - 2 - printFontPageNumber.Height * 2 - printFontNormal.Height * 2


        ' Before returning, _maxYpos is set. It is the last start line for a row: the bottom margin
        ' minus the rule, two page-number heights and two normal lines. A row is checked before it is drawn, so those two lines hold a row that
        ' starts just above the limit.
        Return yPosStart

    End Function

    'Spielerliste endgültig drucken
    Private Sub doPrintPlayerList(ByVal sender As Object, ByVal ev As Printing.PrintPageEventArgs)
        Dim xPosStart, xPosEnd, yPosStart, xPosArmy As Integer 'Variablen mit dieser Position stellen den Anfang
        Dim resultheadline As String
        Dim actPlayer As clPlayer

        'Außenrahmen der Druckumsetzung bestimmen, ab dem Außenrand des Druckers
        'PageBounds stellen immer die komplette Seite dar
        'MarginBounds sind die eingestellen Seitenränder
        yPosStart = ev.MarginBounds.Top
        xPosStart = ev.MarginBounds.Left

        xPosEnd = ev.MarginBounds.Right

        xPosArmy = (xPosStart + xPosEnd) \ 2

        'Titel der Seite
        resultheadline = ""
        If Not _translator Is Nothing Then
            resultheadline = _translator.getTranslation(userStrings.printerPlayerlistTitel)
        End If
        If resultheadline = "" Then
            resultheadline = "Spielerliste"
        End If

        yPosStart = generatePageFrame(resultheadline, "", ev)

        'Anfang der eigentlichen Daten
        While yPosStart < _maxYpos And _playerList.Count > 0


            ' The head of the list is printed and removed, so the list that remains is exactly
            ' what is still to print.
            actPlayer = _playerList(0)

            ev.Graphics.DrawString(actPlayer.compName, printFontNormal, Brushes.Black, xPosStart, yPosStart, New StringFormat())

            ev.Graphics.DrawString(actPlayer.army, printFontNormal, Brushes.Black, xPosArmy, yPosStart, New StringFormat())

            yPosStart = yPosStart + printFontNormal.Height * 2

            _playerList.Remove(actPlayer)
        End While

        'Noch Daten auf dem ArrayList, dann gibt es noch weitere Seiten
        If Not _playerList.Count = 0 Then
            ' The handler is called again for the next page as long as entries remain.
            ev.HasMorePages = True
        Else
            ev.HasMorePages = False
        End If

    End Sub

    'Teamliste endgültig drucken
    Private Sub doPrintTeamList(ByVal sender As Object, ByVal ev As Printing.PrintPageEventArgs)
        Dim xPosStart, xPosEnd, yPosStart, xPosArmy As Integer 'Variablen mit dieser Position stellen den Anfang
        Dim resultheadline As String
        Dim actPlayer As clPlayer
        Dim actTeam As clTeam

        'Außenrahmen der Druckumsetzung bestimmen, ab dem Außenrand des Druckers
        'PageBounds stellen immer die komplette Seite dar
        'MarginBounds sind die eingestellen Seitenränder
        yPosStart = ev.MarginBounds.Top
        xPosStart = ev.MarginBounds.Left

        xPosEnd = ev.MarginBounds.Right

        xPosArmy = (xPosStart + xPosEnd) \ 2

        'Titel der Seite
        resultheadline = ""
        If Not _translator Is Nothing Then
            resultheadline = _translator.getTranslation(userStrings.teamlist)
        End If
        If resultheadline = "" Then
            resultheadline = "Teamliste"
        End If

        yPosStart = generatePageFrame(resultheadline, "", ev)

        'Anfang der eigentlichen Daten
        While yPosStart < _maxYpos And _playerList.Count > 0
            'Spieler und Team auf dem Array, es wird aber zuerst das Team und dann die Spieler geprintet 
            'Deshalb der Typumwandlung und die Reihenfolge der IF-Abfragen. 
            If TypeOf _playerList(0) Is clPlayer Then
                ' Teams and players share one list, and a team is replaced by its players below.
                ' The type test decides per entry whether a player row or a team row is drawn.
                actPlayer = _playerList(0)

                'Bei der Teamliste sehr seltsam, erst die Daten für den Spieler ausgeben...
                ev.Graphics.DrawString(actPlayer.compName, printFontNormal, Brushes.Black, xPosStart, yPosStart, New StringFormat())

                ev.Graphics.DrawString(actPlayer.army, printFontNormal, Brushes.Black, xPosArmy, yPosStart, New StringFormat())

                yPosStart = yPosStart + printFontNormal.Height * 2

                _playerList.Remove(actPlayer)
            ElseIf TypeOf _playerList(0) Is clTeam Then
                actTeam = _playerList(0)

                ev.Graphics.DrawString(actTeam.compName, printFontTeam, Brushes.Black, xPosStart, yPosStart, New StringFormat())

                yPosStart = yPosStart + printFontNormal.Height * 2

                'Die Spieler des Teams vor dem Team auf dem Array einfügen und das Team löschen
                _playerList.InsertRange(0, actTeam.playerList)
                ' InsertRange has put the team's players in front, so the team is no longer at
                ' index 0. Remove finds it further down, and its players print right under the
                ' team line. The team's own player list is not changed.
                _playerList.Remove(actTeam)
            Else
                ' Entries of any other type are dropped, so every pass removes or replaces the
                ' head and the loop advances.
                _playerList.RemoveAt(0)
            End If

        End While

        'Noch Daten auf dem ArrayList, dann gibt es noch weitere Seiten
        If Not _playerList.Count = 0 Then
            ev.HasMorePages = True
        Else
            ev.HasMorePages = False
        End If

    End Sub

    '--------------------------------------------------------------------------------------------------------------------------------------------
    'Druckt alle Ergebnisse der übergebenen Liste in der Turnierrunde round aus
    'Die Klasse muss im ArrayList vom Typ Game sein
    '--------------------------------------------------------------------------------------------------------------------------------------------
    Public Sub printGameResults(ByVal gamelist As ArrayList, ByVal round As Integer, ByVal roundName As String)
        Dim Doc As New PrintDocument

        Try
            _pageNum = 0
            'Druckauftrag erst dann starten, wenn der Druckdialog erfolgreich abgeschlossen wurde
            _round = round
            _gameList = gamelist
            _roundName = roundName

            getPrinterSettings()
            If Not printDG Is Nothing Then
                Doc.PrinterSettings = printDG.PrinterSettings
                AddHandler Doc.PrintPage, AddressOf doPrintGameResults
                Doc.Print()
                _playerList = Nothing

            End If
        Catch ex As Exception
            MsgBox(_errorMessage, MsgBoxStyle.Critical)
        End Try


    End Sub

    'Ergebnisliste endgültig drucken
    Private Sub doPrintGameResults(ByVal sender As Object, ByVal ev As Printing.PrintPageEventArgs)
        Dim xPosStart, xPosEnd, yPosStart, xPosPlayer, width, StringWidth As Integer
        Dim xPosPlayer2, xPosScore1, xPosScore2, xPosPoints1 As Integer
        Dim widthSum As Integer
        Dim resultheadline As String = ""
        Dim playerString As String = ""
        Dim attritionString As String = ""
        Dim scoreString As String = ""
        Dim actNumber As Object
        Dim actGame As clGame
        Dim actGameTeam As clTeamGame

        'Außenrahmen der Druckumsetzung bestimmen, ab dem Außenrand des Druckers
        'PageBounds stellen immer die komplette Seite dar
        'MarginBounds sind die eingestellen Seitenränder
        yPosStart = ev.MarginBounds.Top
        xPosStart = ev.MarginBounds.Left

        xPosEnd = ev.MarginBounds.Right

        'Drucktabelle bekommt drei Spalten: Name der Spielers, Attrition, Gesamtpunkte
        'Da es An und Aus geht, muss das Ganze doppelt ausgegeben werden

        'Breite aufteilung von 3 bis 2 bis 3 bis 2 bis 3.
        'Durch die 20 ist es quasi die Mitte der Spalte, die ersten beiden sehen aus wie Füßchen.
        width = 3 * (xPosEnd - xPosStart) \ 9
        ' With a print width of 650 (100 to 750), width = 3 * 650 \ 9 = 216. That gives player 2
        ' at 445, attrition ends at 316 and 661, and score ends at 405 and 750.
        xPosPlayer = xPosStart
        xPosPlayer2 = (xPosStart + xPosEnd) \ 2 + 20
        'Attrition und Punkte
        xPosScore1 = xPosPlayer + width
        xPosScore2 = xPosPlayer2 + width
        'Größe der Felder
        xPosPoints1 = (xPosStart + xPosEnd) \ 2 - 20
        widthSum = xPosEnd
        StringWidth = 0

        'Titel der Seite
        If Not _translator Is Nothing Then
            resultheadline = _translator.getTranslation(userStrings.printerResultlistTitel)
        End If
        If resultheadline = "" Then
            resultheadline = "Spielergebnisse"
        End If
        resultheadline = resultheadline & " " & _roundName

        If Not _translator Is Nothing Then
            playerString = _translator.getTranslation(userStrings.printerResultlistSpieler)
        End If
        If playerString = "" Then
            playerString = "Spieler"
        End If
        If Not _translator Is Nothing Then
            attritionString = _translator.getTranslation(userStrings.printerResultlistAttrition)
        End If
        If attritionString = "" Then
            attritionString = "Attrition"
        End If
        If Not _translator Is Nothing Then
            scoreString = _translator.getTranslation(userStrings.PrinterResultlistPunkte)
        End If
        If scoreString = "" Then
            scoreString = "Punkte"
        End If

        yPosStart = generatePageFrame(resultheadline, "", ev)

        ev.Graphics.DrawString(playerString & " 1", printFontSubHeader, Brushes.Black, xPosPlayer, yPosStart, New StringFormat())
        ev.Graphics.DrawString(playerString & " 2", printFontSubHeader, Brushes.Black, xPosPlayer2, yPosStart, New StringFormat())
        StringWidth = ev.Graphics.MeasureString(attritionString, printFontSubHeader).Width
        'Attrition auf der linken Seite
        ev.Graphics.DrawString(attritionString, printFontSubHeader, Brushes.Black, xPosScore1 - StringWidth, yPosStart, New StringFormat())
        ev.Graphics.DrawString(attritionString, printFontSubHeader, Brushes.Black, xPosScore2 - StringWidth, yPosStart, New StringFormat())
        StringWidth = ev.Graphics.MeasureString(scoreString, printFontSubHeader).Width
        'Punkte kommt rechts hin, deshalb die Position nach rechts schieben
        ev.Graphics.DrawString(scoreString, printFontSubHeader, Brushes.Black, xPosPoints1 - StringWidth, yPosStart, New StringFormat())
        ev.Graphics.DrawString(scoreString, printFontSubHeader, Brushes.Black, widthSum - StringWidth, yPosStart, New StringFormat())

        yPosStart = yPosStart + printFontSubHeader.Height * 2

        'Anfang der eigentlichen Daten
        While yPosStart < _maxYpos And _gameList.Count > 0
            ' Single games, team games and dummy games share one list, so each entry is tested by
            ' type.
            actNumber = _gameList(0)

            If TypeOf actNumber Is clGame Then
                actGame = actNumber

                'Pfui, dass ich das mit dem Typ nicht schaffe wie bei der Spielerliste
                ev.Graphics.DrawString(actGame.player1.compName, printFontNormal, Brushes.Black, xPosPlayer, yPosStart, New StringFormat())
                ev.Graphics.DrawString(actGame.player2.compName, printFontNormal, Brushes.Black, xPosPlayer2, yPosStart, New StringFormat())
                ' Score formatting uses _settings.resultFormat, so settings must be set before
                ' results or tables are printed.
                StringWidth = ev.Graphics.MeasureString(Format(actGame.scorePlayer1, _settings.resultFormat), printFontSubHeader).Width
                'Punkte kommt rechts hin, deshalb die Position nach rechts schieben
                ev.Graphics.DrawString(Format(actGame.scorePlayer1, _settings.resultFormat), printFontNormal, Brushes.Black, xPosPoints1 - StringWidth, yPosStart, New StringFormat())
                ' For a dummy game only player 1's score is printed; attrition and the second
                ' score stay blank.
                If Not (TypeOf actNumber Is clDummyGame) Then
                    StringWidth = ev.Graphics.MeasureString(actGame.ATplayer1, printFontSubHeader).Width
                    'Attrition auf der linken Seite
                    ev.Graphics.DrawString(actGame.ATplayer1, printFontNormal, Brushes.Black, xPosScore1 - StringWidth, yPosStart, New StringFormat())
                    StringWidth = ev.Graphics.MeasureString(actGame.ATplayer2, printFontSubHeader).Width
                    'Attrition auf der linken Seite
                    ev.Graphics.DrawString(actGame.ATplayer2, printFontNormal, Brushes.Black, xPosScore2 - StringWidth, yPosStart, New StringFormat())
                    StringWidth = ev.Graphics.MeasureString(Format(actGame.scorePlayer2, _settings.resultFormat), printFontSubHeader).Width
                    'Punkte kommt rechts hin, deshalb die Position nach rechts schieben
                    ev.Graphics.DrawString(Format(actGame.scorePlayer2, _settings.resultFormat), printFontNormal, Brushes.Black, widthSum - StringWidth, yPosStart, New StringFormat())
                End If
                yPosStart = yPosStart + printFontNormal.Height * 2

                _gameList.Remove(actNumber)
            ElseIf TypeOf actNumber Is clTeamGame Then
                actGameTeam = actNumber

                'Pfui, dass ich das mit dem Typ nicht schaffe wie bei der Spielerliste
                ev.Graphics.DrawString(actGameTeam.player1.ToString, printFontTeam, Brushes.Black, xPosPlayer, yPosStart, New StringFormat())
                ev.Graphics.DrawString(actGameTeam.player2.ToString, printFontTeam, Brushes.Black, xPosPlayer2, yPosStart, New StringFormat())
                StringWidth = ev.Graphics.MeasureString(Format(actGameTeam.scorePlayer1, _settings.resultFormat), printFontSubHeader).Width
                'Punkte kommt rechts hin, deshalb die Position nach rechts schieben
                ev.Graphics.DrawString(Format(actGameTeam.scorePlayer1, _settings.resultFormat), printFontTeam, Brushes.Black, xPosPoints1 - StringWidth, yPosStart, New StringFormat())
                If Not (TypeOf actNumber Is clDummyTeamGame) Then
                    StringWidth = ev.Graphics.MeasureString(Format(actGameTeam.scorePlayer2, _settings.resultFormat), printFontSubHeader).Width
                    'Punkte kommt rechts hin, deshalb die Position nach rechts schieben
                    ev.Graphics.DrawString(Format(actGameTeam.scorePlayer2, _settings.resultFormat), printFontTeam, Brushes.Black, widthSum - StringWidth, yPosStart, New StringFormat())
                End If

                'nach dem Eintrag sofort die Einzelspiele hinzufügen, wie in der Paarungsliste
                _gameList.InsertRange(0, actGameTeam.gameList)
                yPosStart = yPosStart + printFontNormal.Height * 2

                ' The single games were inserted at index 0 first, so Remove takes the team game
                ' from behind them. Its single games then print right after the team line.
                _gameList.Remove(actNumber)
            Else
                ' Entries of any other type are skipped so the loop always advances.
                _gameList.Remove(actNumber)
            End If
        End While

        'Noch Daten auf dem ArrayList, dann gibt es noch weitere Seiten
        If Not _gameList.Count = 0 Then
            ev.HasMorePages = True
        Else
            ev.HasMorePages = False
        End If

    End Sub

    '--------------------------------------------------------------------------------------------------------------------------------------------
    'Druckt alle Spiele der übergebenen Liste in der Turnierrunde round aus
    'Die Klasse muss Game sein
    '--------------------------------------------------------------------------------------------------------------------------------------------
    Public Sub printPairings(ByVal gamelist As ArrayList, ByVal round As Integer, ByVal roundname As String)
        Dim Doc As New PrintDocument

        Try
            _pageNum = 0
            'Druckauftrag erst dann starten, wenn der Druckdialog erfolgreich abgeschlossen wurde
            _round = round
            _gameList = gamelist
            _roundName = roundname

            getPrinterSettings()
            If Not printDG Is Nothing Then
                Doc.PrinterSettings = printDG.PrinterSettings
                AddHandler Doc.PrintPage, AddressOf doPrintPairings

                Doc.Print()
                _playerList = Nothing

            End If
        Catch ex As Exception
            MsgBox(_errorMessage, MsgBoxStyle.Critical)
        End Try

    End Sub

    'Paarungsliste endgültig drucken
    Private Sub doPrintPairings(ByVal sender As Object, ByVal ev As Printing.PrintPageEventArgs)
        Dim xPosStart, xPosEnd, yPosStart As Integer
        Dim width, xPosPlayer, xPosPlayer2, xPosTable, xPosTableNumber As Integer
        Dim resultheadline As String = ""
        Dim playerString As String = ""
        Dim tableString As String = ""
        Dim actGame As clGame
        Dim player1String As String = ""
        Dim player2String As String = ""
        Dim actGameTeam As clTeamGame

        'Außenrahmen der Druckumsetzung bestimmen, ab dem Außenrand des Druckers
        'PageBounds stellen immer die komplette Seite dar
        'MarginBounds sind die eingestellen Seitenränder
        yPosStart = ev.MarginBounds.Top
        xPosStart = ev.MarginBounds.Left

        xPosEnd = ev.MarginBounds.Right

        'Drucktabelle bekommt drei Spalten: Tisch, Name des einen Spielers, Name des zweiten Spielers
        'Die Tischspalte steht rechts, die Breite der beiden anderen Spalten wird dynamisch bestimmt
        xPosPlayer = xPosStart

        If Not _translator Is Nothing Then
            tableString = _translator.getTranslation(userStrings.printerPairinglistTisch)
        End If
        If tableString = "" Then
            tableString = "Tisch"
        End If

        ' The table column takes exactly the width of its header at the right margin. With xPosEnd
        ' 750 and a header 30 wide, xPosTable is 720, player 2 starts at 410, and names get 305
        ' units.
        xPosTable = xPosEnd - CInt(ev.Graphics.MeasureString(tableString, printFontSubHeader).Width)
        xPosPlayer2 = (xPosStart + xPosTable) \ 2
        'Namensbreite
        width = xPosPlayer2 - xPosPlayer - 5


        'Titel der Seite
        If Not _translator Is Nothing Then
            resultheadline = _translator.getTranslation(userStrings.printerPairinglistTitel)
        End If
        If resultheadline = "" Then
            resultheadline = "Paarungen"
        End If
        resultheadline = resultheadline & " " & _roundName

        If Not _translator Is Nothing Then
            playerString = _translator.getTranslation(userStrings.printerResultlistSpieler)
        End If
        If playerString = "" Then
            playerString = "Spieler"
        End If

        yPosStart = generatePageFrame(resultheadline, "", ev)

        ev.Graphics.DrawString(playerString & " 1", printFontSubHeader, Brushes.Black, xPosPlayer, yPosStart, New StringFormat())
        ev.Graphics.DrawString(playerString & " 2", printFontSubHeader, Brushes.Black, xPosPlayer2, yPosStart, New StringFormat())

        ev.Graphics.DrawString(tableString, printFontSubHeader, Brushes.Black, xPosTable, yPosStart, New StringFormat())

        yPosStart = yPosStart + printFontSubHeader.Height * 2

        'Anfang der eigentlichen Daten
        While yPosStart < _maxYpos And _gameList.Count > 0

            If TypeOf _gameList(0) Is clGame Then
                ' Team games are replaced by their single games below, so a single game can reach
                ' this point after its team line.
                actGame = _gameList(0)

                'der Size darf nicht größer als die Spaltenbreite sein,
                player1String = actGame.player1.compName & " (" & CType(actGame.player1, clPlayer).army & ")"
                ' A game against a dummy prints no table number, and the opponent is shown through
                ' ToString.
                If TypeOf (actGame) Is clDummyGame Then    'Es spielt gegen einen Dummy, kein Tisch angezeigt
                    player2String = actGame.player2.ToString
                Else
                    ' In a normal game both players must be clPlayer for the army cast. A failed
                    ' cast ends the job with the error message box.
                    player2String = actGame.player2.compName & " (" & CType(actGame.player2, clPlayer).army & ")"
                    'Tischnummer anzeigen, falls nicht Dummy 
                    'Tischnummer ist nicht im Spieler gespeichert, sondern wird indiziert über die Klasse Game erstellt
                    xPosTableNumber = xPosEnd - CInt(ev.Graphics.MeasureString(actGame.tableNumber, printFontNormal).Width)
                    ' Numbers are right-aligned to xPosEnd, which is the right edge of the table
                    ' header.
                    ev.Graphics.DrawString(actGame.tableNumber, printFontNormal, Brushes.Black, xPosTableNumber, yPosStart, New StringFormat())
                End If

                'Größe ist größer als das Feld, also die Armee verkürzen
                If CInt(ev.Graphics.MeasureString(player1String, printFontNormal).Width) > width Then
                    ' The first shortening keeps the surname, the first letter of the first name
                    ' and the full army. Only if that is still wider than the column is the army
                    ' cut down below.
                    player1String = actGame.player1.name & " " & CType(actGame.player1, clPlayer).firstname(0) & ". (" & CType(actGame.player1, clPlayer).army & ")"
                    'Da es immer noch größer als das Feld ist, weiter kürzen
                    While CInt(ev.Graphics.MeasureString(player1String, printFontNormal).Width) > width
                        ' Each pass cuts four characters and appends ".)", so the text shrinks by
                        ' two per pass and stays closed. For example, "Smith J. (Romans)" becomes
                        ' "Smith J. (Rom.)" and then "Smith J. (R.)".
                        player1String = player1String.Substring(0, player1String.Length - 4)
                        player1String = player1String & ".)"
                    End While
                End If
                If CInt(ev.Graphics.MeasureString(player2String, printFontNormal).Width) > width Then
                    player2String = actGame.player2.name & " " & CType(actGame.player2, clPlayer).firstname(0) & ". (" & CType(actGame.player2, clPlayer).army & ")"
                    'Da es immer noch größer als das Feld ist, weiter kürzen
                    While CInt(ev.Graphics.MeasureString(player2String, printFontNormal).Width) > width
                        player2String = player2String.Substring(0, player2String.Length - 4)
                        player2String = player2String & ".)"
                    End While
                End If
                ev.Graphics.DrawString(player1String, printFontNormal, Brushes.Black, xPosPlayer, yPosStart, New StringFormat())
                ev.Graphics.DrawString(player2String, printFontNormal, Brushes.Black, xPosPlayer2, yPosStart, New StringFormat())

                yPosStart = yPosStart + printFontNormal.Height * 2

                _gameList.Remove(actGame)

            ElseIf TypeOf _gameList(0) Is clTeamGame Then
                actGameTeam = _gameList(0)

                player1String = actGameTeam.player1.ToString
                player2String = actGameTeam.player2.ToString
                ev.Graphics.DrawString(player1String, printFontTeam, Brushes.Black, xPosPlayer, yPosStart, New StringFormat())
                ev.Graphics.DrawString(player2String, printFontTeam, Brushes.Black, xPosPlayer2, yPosStart, New StringFormat())

                yPosStart = yPosStart + printFontNormal.Height * 2

                ' The team game is removed before its single games are inserted at the front, so
                ' they print directly under the team line, possibly on the next page.
                _gameList.Remove(actGameTeam)

                'nach dem Eintrag sofort die Einzelspiele hinzufügen, auf der Paarungsliste sinnvoller
                _gameList.InsertRange(0, actGameTeam.gameList)
            Else
                ' Any other entry is dropped so the loop cannot stall on it.
                _gameList.RemoveAt(0) 'Alles andere wird gelöscht

            End If

        End While

        'Noch Daten auf dem ArrayList, dann gibt es noch weitere Seiten
        If Not _gameList.Count = 0 Then
            ev.HasMorePages = True
        Else
            ev.HasMorePages = False
        End If

    End Sub

    '--------------------------------------------------------------------------------------------------------------------------------------------
    'Druckt die Tabelle der übergebenen Liste nach der Turnierrunde round aus
    '--------------------------------------------------------------------------------------------------------------------------------------------
    Public Sub printTable(ByVal playerList As ArrayList, ByVal round As Integer, ByVal roundname As String, ByVal periodName As String, ByVal teamList As Boolean)
        Dim Doc As New PrintDocument
        Dim ICPlayerRound As IComparer = New clPlayerComparerSpecificRound(round)

        Try
            _pageNum = 0
            'Druckauftrag erst dann starten, wenn der Druckdialog erfolgreich abgeschlossen wurde
            _round = round
            _roundName = roundname
            _playerPosition = 1
            _playerList = playerList
            ' The order comes from the comparer for this round; shared places below rely on equal
            ' scores being next to each other.
            _playerList.Sort(ICPlayerRound)

            _playerPosition = 1 'Fangt immer mit Platz 1 an zu zählen
            ' _lastPoints and the counters are fields because places keep counting across pages.
            ' NaN equals no score, so the first row always opens place 1.
            _lastPoints = Double.NaN

            If Not _translator Is Nothing Then
                _resultheadline = _translator.getTranslation(userStrings.printerTabelleTitel)
            End If
            If _resultheadline = "" Then
                _resultheadline = "Tabelle"
            End If
            _resultheadline = _resultheadline & " " & _roundName
            If Not periodName = "" Then
                _resultheadline = _resultheadline & " - " & periodName
            End If
            _teamList = teamList

            getPrinterSettings()
            If Not printDG Is Nothing Then
                Doc.PrinterSettings = printDG.PrinterSettings
                AddHandler Doc.PrintPage, AddressOf doPrintTable
                Doc.Print()
                _playerList = Nothing

            End If
        Catch ex As Exception
            MsgBox(_errorMessage, MsgBoxStyle.Critical)
        End Try
    End Sub


    ''' <summary>
    ''' This is the page handler for printTable and needs the fields set there: the sorted list,
    ''' round, headline and team flag.
    ''' </summary>
    Public Sub doPrintTable(ByVal sender As Object, ByVal ev As Printing.PrintPageEventArgs)
        Dim xPosStart, xPosEnd, yPosStart, xPosPlayer, StringWidth As Integer
        Dim MaxNumber As Integer 'größte Zahl um die Größe des Platzes auszurechnen, ist immer der erste Spieler auf der Liste
        Dim TableString As String = ""
        Dim PlayerString As String = ""
        Dim Score As String = ""
        Dim actPlayer As clPlayerBase

        'Außenrahmen der Druckumsetzung bestimmen, ab dem Außenrand des Druckers
        'PageBounds stellen immer die komplette Seite dar
        'MarginBounds sind die eingestellen Seitenränder
        yPosStart = ev.MarginBounds.Top
        xPosStart = ev.MarginBounds.Left

        xPosEnd = ev.MarginBounds.Right

        'Größe der drei Spalten: Tischnummer, Name eines Spielers 100 Punkte für beide
        xPosPlayer = xPosStart + 100

        If Not _translator Is Nothing Then
            TableString = _translator.getTranslation(userStrings.printerTabellePosition)
        End If
        If TableString = "" Then
            TableString = "Platz"
        End If
        If _teamList Then
            If Not _translator Is Nothing Then
                PlayerString = _translator.getTranslation(userStrings.team)
            End If
            If PlayerString = "" Then
                PlayerString = "Team"
            End If
        Else

            If Not _translator Is Nothing Then
                PlayerString = _translator.getTranslation(userStrings.printerResultlistSpieler)
            End If
            If PlayerString = "" Then
                PlayerString = "Spieler"
            End If
        End If

        If Not _translator Is Nothing Then
            Score = _translator.getTranslation(userStrings.PrinterResultlistPunkte)
        End If
        If Score = "" Then
            Score = "Punkte"
        End If

        If _pageNum = 0 Then
            ' _pageNum is still 0 only on the first page, before generatePageFrame counts it up.
            ' The list then still holds every row, so its count is the widest place number. That
            ' width is kept in a field because later pages hold fewer rows.
            MaxNumber = _playerList.Count
            'Die Größe der freizuhaltenden Positionsspalte (für die behandschriftete Änderung) auf der Liste sichern
            _positionNumberSize = ev.Graphics.MeasureString(MaxNumber, printFontPageNumber).Width
        End If
        yPosStart = generatePageFrame(_resultheadline, "", ev)

        'Titel der Spalten
        ev.Graphics.DrawString(TableString, printFontSubHeader, Brushes.Black, xPosStart, yPosStart, New StringFormat())
        ev.Graphics.DrawString(PlayerString, printFontSubHeader, Brushes.Black, xPosPlayer, yPosStart, New StringFormat())

        StringWidth = ev.Graphics.MeasureString(Score, printFontNormal).Width
        ev.Graphics.DrawString(Score, printFontSubHeader, Brushes.Black, xPosEnd - StringWidth, yPosStart, New StringFormat())
        yPosStart = yPosStart + printFontSubHeader.Height * 2

        'Anfang der eigentlichen Daten
        While yPosStart < _maxYpos And _playerList.Count > 0
            actPlayer = _playerList(0)

            'Die Position der Spieler wird nur erhöht, wenn die Punkte sich unterscheiden!
            If Not actPlayer.getTotalScore(_round, True) = _lastPoints Then
                ' The shown place changes only when the score differs from the row before, while
                ' _playerPosition counts every row. Scores 10, 8, 8, 5 give places 1, 2, 2, 4. The
                ' fields keep their values between pages, so a tie across a page break keeps its
                ' shared place.
                _playerShownPosition = _playerPosition
                _lastPoints = actPlayer.getTotalScore(_round, True)
            End If

            ' The place is right-aligned against the kept width, so places of one and two digits
            ' line up.
            StringWidth = ev.Graphics.MeasureString(_playerShownPosition, printFontNormal).Width
            'Die Position muss rechtsbündig in die Spalte eingepasst werden
            ev.Graphics.DrawString(_playerShownPosition, printFontNormal, Brushes.Black, xPosStart + _positionNumberSize - StringWidth, yPosStart, New StringFormat())

            ev.Graphics.DrawString(actPlayer.compName, printFontNormal, Brushes.Black, xPosPlayer, yPosStart, New StringFormat())

            StringWidth = ev.Graphics.MeasureString(Format(actPlayer.getTotalScore(_round, True), _settings.resultFormat), printFontNormal).Width
            ev.Graphics.DrawString(Format(actPlayer.getTotalScore(_round, True), _settings.resultFormat), printFontNormal, Brushes.Black, xPosEnd - StringWidth, yPosStart, New StringFormat())


            yPosStart = yPosStart + printFontNormal.Height * 2

            _playerList.Remove(actPlayer)
            'die Spielerposition zählen
            _playerPosition = _playerPosition + 1
        End While

        'Noch Daten auf dem ArrayList, dann gibt es noch weitere Seiten
        If Not _playerList.Count = 0 Then
            ev.HasMorePages = True
        Else
            ev.HasMorePages = False
        End If

    End Sub

    '--------------------------------------------------------------------------------------------------------------------------------------------
    'Druckt alle Spielerpools des übergebenen poolManagers
    '--------------------------------------------------------------------------------------------------------------------------------------------
    Public Sub printPools(ByVal poolManager As clPoolManager)
        Dim Doc As New PrintDocument

        Try
            _pageNum = 0
            'Druckauftrag erst dann starten, wenn der Druckdialog erfolgreich abgeschlossen wurde

            _actPoolNumber = 1
            ' No header is pending until the first pool has been loaded into _playerList.
            _printPoolHeadline = False

            _poolManager = poolManager
            ' The list starts empty, so the first pass of the pool loop prints nothing and only
            ' loads a pool.
            _playerList = New ArrayList

            getPrinterSettings()
            If Not printDG Is Nothing Then
                Doc.PrinterSettings = printDG.PrinterSettings
                AddHandler Doc.PrintPage, AddressOf doPrintPools
                Doc.Print()
                ' Pools are read through the pool manager only while the job runs.
                _poolManager = Nothing
            End If
        Catch ex As Exception
            MsgBox(_errorMessage, MsgBoxStyle.Critical)
        End Try

    End Sub

    'Pools endgültig drucken
    Public Sub doPrintPools(ByVal sender As Object, ByVal ev As Printing.PrintPageEventArgs)
        Dim xPosStart, yPosStart, yPosAfterSubHeader As Integer
        Dim resultheadline As String = ""
        Dim actPlayer As clPlayerBase
        Dim poolHeader As String = ""
        Dim poolString As String = ""

        'Außenrahmen der Druckumsetzung bestimmen, ab dem Außenrand des Druckers
        'PageBounds stellen immer die komplette Seite dar
        'MarginBounds sind die eingestellen Seitenränder
        yPosStart = ev.MarginBounds.Top
        xPosStart = ev.MarginBounds.Left

        yPosAfterSubHeader = 0

        'Titel der Seite
        If Not _translator Is Nothing Then
            resultheadline = _translator.getTranslation(userStrings.printerPoolsTitel)
        End If
        If resultheadline = "" Then
            resultheadline = "Pools"
        End If

        ' _maxYpos is set by generatePageFrame, so the reserve below must be computed after this
        ' call. The reserve is seven subheader heights above the limit; with a height of 16 that
        ' is 112 units.
        yPosStart = generatePageFrame(resultheadline, "", ev)
        'Ab dieser Position, also (max Pos minus zweimal die Höhe der Subheader minus 5 Zeilen Abstand zwischen Poolende und neuem Pool
        '), wird mit dem Drucken auf einer neuen Seite begonnen
        yPosAfterSubHeader = _maxYpos - (2 * printFontSubHeader.Height + 5 * printFontSubHeader.Height)

        'Anfang der eigentlichen Daten
        While yPosStart < _maxYpos And _actPoolNumber <= _poolManager.poolCount

            'Muss am Anfang (also neu auf die Liste gemacht) den Poolheader drucken
            If _printPoolHeadline Then
                'Titel der Seite
                If Not _translator Is Nothing Then
                    poolHeader = _translator.getTranslation(userStrings.printerPoolsPool)
                End If
                If poolHeader = "" Then
                    poolHeader = "Pool"
                End If
                ' The counter has already moved past the pool whose players were loaded, so the
                ' header shows _actPoolNumber - 1.
                poolString = poolHeader & " " & _actPoolNumber - 1 & ": " & _poolManager.getPoolNameByNumber(_actPoolNumber - 1)
                ev.Graphics.DrawString(poolString, printFontSubHeader, Brushes.Black, xPosStart, yPosStart, New StringFormat())

                yPosStart = yPosStart + printFontSubHeader.Height + printFontNormal.Height


                'Print Pool Headline nur nach den Pool ausgeben wenn sich der Pool geändert hat
                _printPoolHeadline = False
            End If

            ' This stops either at the page limit, leaving the rest of the pool in _playerList for
            ' the next page, or when the pool is done.
            While yPosStart < _maxYpos And _playerList.Count > 0
                actPlayer = _playerList(0)

                ev.Graphics.DrawString(actPlayer.ToString, printFontNormal, Brushes.Black, xPosStart, yPosStart, New StringFormat())
                yPosStart = yPosStart + printFontNormal.Height * 2
                _playerList.Remove(actPlayer)

            End While

            ' Cloning the pool means printing empties the copy and not the pool held by the pool
            ' manager. The header for the new pool is printed on the next pass of the outer loop.
            ' Players left over at the page end keep the pool for the next page.
            If _playerList.Count > 0 Then Exit While
            If _actPoolNumber < _poolManager.poolCount Then
                'Anfang des neuen Pools vorbereiten, nach dem Ende des jetzt zu druckenden.
                _playerList = _poolManager.getPoolByNumber(_actPoolNumber).Clone
                _printPoolHeadline = True
                'Neue Seite erzeugen, falls es zu eng wird (größer als 2 Zeilen Subheader und 5 Zeilen Abstand
                If yPosStart > yPosAfterSubHeader Then
                    ' Setting y to the limit ends both loops. The new pool then starts on the next
                    ' page, header first, instead of leaving a lone header at the bottom.
                    yPosStart = _maxYpos
                End If
            End If

            ' This runs on every pass, including the first pass, which prints nothing and only
            ' loads a pool. The outer loop stops once the counter passes poolCount.
            _actPoolNumber = _actPoolNumber + 1 'Die Zählvariable erhöhen, da der alte Pool zu Ende gedruckt und der Header des neuen fertig ist.


        End While


        'Noch Daten auf dem ArrayList, dann gibt es noch weitere Seiten
        'Achtung: Der Zähler würde bis PoolCount hochgehen, deshalb Test kleiner gleich PoolCount
        If Not (_playerList.Count = 0 And _actPoolNumber >= _poolManager.poolCount) Then
            ' Another page is needed while players of the loaded pool remain or the counter has
            ' not reached poolCount.
            ev.HasMorePages = True
        Else
            ev.HasMorePages = False
        End If

    End Sub


End Class
