''' <summary>
''' Holds the state of one tournament: players, teams, their dummy counterparts, rounds, settings,
''' pool manager and which round and pool are shown. The general properties switch between the team
''' and individual variants based on settings.teamEvent, so settings must be assigned before they or
''' playerListByPeriod are used. Likewise, roundlist must be assigned before the shown-round setters
''' run. The constructor creates only the player and team lists.
''' </summary>
Public Class clTournament
    Dim _dirty As Boolean = False
    Dim _maxID As Integer = 0
    Dim _playerList As ArrayList
    Dim _teamList As ArrayList
    Dim _dummyPlayer As clDummyPlayer
    Dim _dummyTeam As clDummyTeam
    Dim _roundList As clRoundContainer
    Dim _tournamentName As String
    Dim _fileName As String
    Dim _settings As clTournamentSettingsContainer
    Dim _poolManager As clPoolManager


    Dim _shownRound As Integer = 1
    Dim _shownResultRound As Integer = 1
    Dim _shownPool As Integer = 1


    Public Sub New()
        _playerList = New ArrayList()
        _teamList = New ArrayList()

        _dirty = False
    End Sub

    Public Property dirty() As Boolean
        Get
            Return _dirty
        End Get
        Set(ByVal value As Boolean)
            _dirty = value
        End Set
    End Property

    Public Property maxID() As Integer
        Get
            Return _maxID
        End Get
        Set(ByVal value As Integer)
            _maxID = value
        End Set
    End Property

    Public Property fileName() As String
        Get
            Return _fileName

        End Get
        Set(ByVal value As String)

            _fileName = value

        End Set
    End Property


    Public Property playerlist() As ArrayList
        Get
            Return _playerList
        End Get
        Set(ByVal value As ArrayList)

            _playerList = value

        End Set
    End Property

    Public Property teamList() As ArrayList
        Get
            Return _teamList
        End Get
        Set(ByVal value As ArrayList)

            _teamList = value

        End Set
    End Property

    ''' <summary>
    ''' Returns teams in a team event and single players otherwise. The underlying list field itself
    ''' is returned, so changes made by callers affect the tournament.
    ''' </summary>
    Public ReadOnly Property generalPlayerList() As ArrayList
        Get
            If settings.teamEvent Then
                Return teamList
            Else
                Return playerlist
            End If

        End Get

    End Property

    ''' <summary>
    ''' Collects the member at one team position from every team, skipping empty slots. For example,
    ''' with team size 3, period 1 yields each team's second member. Outside team events, or when
    ''' period is not below the team size, the result is empty.
    ''' </summary>
    Public Function playerListByPeriod(ByVal period As Integer) As ArrayList
        Dim retVal As ArrayList = New ArrayList
        Dim tmpTeam As clTeam


        If settings.teamEvent And period < settings.teamSize Then

            For Each tmpTeam In _teamList
                If tmpTeam.playerList(period) IsNot Nothing Then
                    retVal.Add(tmpTeam.playerList(period))
                End If
            Next
        End If

        Return retVal

    End Function

    ''' <summary>
    ''' Returns the first player with the given ID, or Nothing. Every list entry must be a clPlayer
    ''' for the loop's conversion to succeed.
    ''' </summary>
    Public Function getPlayerById(ByVal id As Integer) As clPlayer
        Dim retVal As clPlayer = Nothing
        Dim retPlr As clPlayer
        For Each retPlr In _playerList
            If retPlr.id = id Then
                retVal = retPlr
                Exit For
            End If
        Next
        Return retVal
    End Function

    Public Property dummyPlayer() As clDummyPlayer
        Get
            Return _dummyPlayer
        End Get
        Set(ByVal value As clDummyPlayer)

            _dummyPlayer = value

        End Set
    End Property

    Public Property dummyTeam() As clDummyTeam
        Get
            Return _dummyTeam
        End Get
        Set(ByVal value As clDummyTeam)
            _dummyTeam = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the dummy opponent that matches generalPlayerList: the dummy team in team events,
    ''' otherwise the dummy player.
    ''' </summary>
    Public ReadOnly Property generalDummy() As clPlayerBase
        Get
            If settings.teamEvent Then
                Return _dummyTeam
            Else
                Return _dummyPlayer
            End If
        End Get
    End Property

    Public Property roundlist() As clRoundContainer
        Get
            Return _roundList
        End Get
        Set(ByVal value As clRoundContainer)

            _roundList = value

        End Set
    End Property
    Public Property tournamentName() As String
        Get
            Return _tournamentName
        End Get
        Set(ByVal value As String)

            _tournamentName = value

        End Set
    End Property

    Public Property settings() As clTournamentSettingsContainer
        Get
            Return _settings
        End Get
        Set(ByVal value As clTournamentSettingsContainer)

            _settings = value

        End Set
    End Property

    Public Property poolManager() As clPoolManager
        Get
            Return _poolManager
        End Get
        Set(ByVal value As clPoolManager)

            _poolManager = value

        End Set
    End Property


    Public Property shownRound As Integer
        Get
            Return _shownRound
        End Get
        Set(value As Integer)

            ' A value above the number of rounds falls back to 1, e.g. 5 with four rounds becomes
            ' 1. Smaller values are stored as given.
            If value <= roundlist.roundCount Then
                _shownRound = value
            Else
                _shownRound = 1
            End If
        End Set
    End Property

    Public Property shownResultRound As Integer
        Get
            Return _shownResultRound
        End Get
        Set(value As Integer)
            ' Same bound and fallback as shownRound.
            If value <= roundlist.roundCount Then
                _shownResultRound = value
            Else
                _shownResultRound = 1
            End If

        End Set
    End Property

    Public Property shownPool As Integer
        Get
            Return _shownPool
        End Get
        Set(value As Integer)

            ' Unlike the round setters, the pool number is stored without any bound check.
            _shownPool = value

        End Set
    End Property

    Public Overrides Function ToString() As String
        ' Returns tournamentName as set, which is Nothing until it is assigned.
        Return tournamentName

    End Function


End Class
