Public Class DialogNewTournament

    Dim _tourSettings As clTournamentSettingsContainer

    Dim _tournamentName As String

    Dim _translator As clTranslator


    ''' <summary>
    ''' tourSettings must not be Nothing, because the properties and both handlers use it directly.
    ''' The dialog fills this same object in place instead of a copy.
    ''' </summary>
    Public Sub New(ByVal translator As clTranslator, ByVal tourSettings As clTournamentSettingsContainer)
        InitializeComponent()
        _translator = translator
        _tourSettings = tourSettings
        translate()
    End Sub

    'uebersetzt den dialog zum erzeugnen eines neuen turniers
    Private Sub translate()
        ' Without a translator, the German designer texts stay as they are.
        If _translator IsNot Nothing Then

            'uebersetzt den titel des dialogs
            Dim trans As String = _translator.getTranslation(userStrings.dialogNewTournamentTitel)
            ' An empty translation keeps the designer text, so a missing key never blanks a label.
            If (trans <> "") Then
                Me.Text = trans
            End If

            'uebersetzt die frage nach dem namen des turniers
            trans = _translator.getTranslation(userStrings.dialogNewTournamentName)
            If (trans <> "") Then
                lblTournamentName.Text = trans
            End If

            'uebersetzt den text der checkBox zum fuellen der battleGroups
            trans = _translator.getTranslation(userStrings.dialogNewTournamentBGNumberFixed)
            If (trans <> "") Then
                cBxBattleGroupsFixed.Text = trans
            End If

            'uebersetzt den text der checkbox, ob nachkommastellen verwand werden sollen
            trans = _translator.getTranslation(userStrings.dialogNewTournamentUseDigit)
            If (trans <> "") Then
                cbxUseDigit.Text = trans
            End If

            'uebersetzt den text im ok-button
            trans = _translator.getTranslation(userStrings.dialogNewTournamentOKButton)
            If (trans <> "") Then
                OK_Button.Text = trans
            End If

            'uebersetzt den text im abbrechen-button
            trans = _translator.getTranslation(userStrings.dialogNewTournamentAbortButton)
            If (trans <> "") Then
                Cancel_Button.Text = trans
            End If

            'uebersetzt die ueberschrift uber die einstellungsmoeglichkeiten bei ungeradzahliger spielerzahl
            trans = _translator.getTranslation(userStrings.dialogNewTournamentOddPlayerHeader)
            If (trans <> "") Then
                lblOddPlayerHeader.Text = trans
            End If

            'uebersetzt die ueberschrift uber die einstellungsmoeglichkeiten der punktwertung des Dummys
            trans = _translator.getTranslation(userStrings.dialogNewTournamentScoringText)
            If (trans <> "") Then
                lblScoringText.Text = trans
            End If

            'uebersetzt den punktwert fuer den Dummy, wenn der Dummy 0 punkte aus einem kampf erhalten soll
            trans = _translator.getTranslation(userStrings.dialogNewTournamentScoringZero)
            If (trans <> "") Then
                rbScoringZero.Text = trans
            End If

            'uebersetzt den punktwert fuer den Dummy, wenn der Dummy 10 punkte aus einem kampf erhalten soll
            trans = _translator.getTranslation(userStrings.dialogNewTournamentScoringTen)
            If (trans <> "") Then
                rbScoringTen.Text = trans
            End If

            'uebersetzt den punktwert fuer den Dummy, wenn der Dummy den Durchschnitt aller punkte der runde aus einem kampf erhalten soll
            trans = _translator.getTranslation(userStrings.dialogNewTournamentScoringAverage)
            If (trans <> "") Then
                rbScoringAverage.Text = trans
            End If

            'uebersetzt die ueberschrift der position, an der der Dummy bei ungerader anzahl der spieler gesetzt werden soll
            trans = _translator.getTranslation(userStrings.dialogNewTournamentPositionText)
            If (trans <> "") Then
                lblPositionText.Text = trans
            End If

            'uebersetzt die Position, an der das Freilos zufällig gesetzt wird
            trans = _translator.getTranslation(userStrings.dialogNewTournamentPositionRandom)
            If (trans <> "") Then
                rbPositionRandom.Text = trans
            End If

            'uebersetzt die position, an der das freilos vorzugsweise gesetzt wird
            trans = _translator.getTranslation(userStrings.dialogNewTournamentPositionBottom)
            If (trans <> "") Then
                rbPositionBottom.Text = trans
            End If

            'uebersetzt den text der beschreibt, an welcher tischnummer die kaempfe in dieser runde starten, bei uns ist das meist 1, aber es koennen auch andere starttischnummern verwendet weden
            trans = _translator.getTranslation(userStrings.dialogNewTournamentFirstTableNumber)
            If (trans <> "") Then
                lblFirstTableNumber.Text = trans
            End If

            'uebersetzt den text zum teamturnier
            trans = _translator.getTranslation(userStrings.teamTournament)
            If (trans <> "") Then
                cBxTeamEvent.Text = trans
            End If

            'uebersetzt den text zur teamsize
            trans = _translator.getTranslation(userStrings.teamSize)
            If (trans <> "") Then
                lblTeamSize.Text = trans
            End If
        End If
    End Sub



    ''' <summary>
    ''' This stays Nothing until OK is accepted with a non-empty name, so it is still Nothing after
    ''' a cancel.
    ''' </summary>
    Public ReadOnly Property tournamentName As String
        Get
            Return _tournamentName
        End Get
    End Property

    ''' <summary>
    ''' These properties read straight from the settings object. Before OK they return whatever the
    ''' caller passed in, apart from the team values that the checkbox handler writes.
    ''' </summary>
    Public ReadOnly Property bgNumberFixed As Boolean
        Get
            Return _tourSettings.bgNumberFixed
        End Get
    End Property

    Public ReadOnly Property useDigit As Boolean
        Get
            Return _tourSettings.useDigit
        End Get
    End Property

    Public ReadOnly Property teamEvent As Boolean
        Get
            Return _tourSettings.teamEvent
        End Get
    End Property

    Public ReadOnly Property teamSize As Integer
        Get
            Return _tourSettings.teamSize
        End Get
    End Property

    Public ReadOnly Property dummyGamescoring As tournamentFunction.dummyGameScoring
        Get
            Return _tourSettings.dummyGameScoring
        End Get
    End Property

    Public ReadOnly Property dummyGameposition As tournamentFunction.dummyGamePosition
        Get
            Return _tourSettings.dummyGamePosition
        End Get
    End Property

    Public ReadOnly Property firstTableNumber As Integer
        Get
            Return _tourSettings.firstTableNumber
        End Get
    End Property

    Public ReadOnly Property tournamentSettings As clTournamentSettingsContainer
        Get
            Return _tourSettings
        End Get
    End Property

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        ' Only an exactly empty name is refused, and the dialog stays open with no DialogResult
        ' set. A name of only spaces is accepted.
        If txtTurnierName.Text = "" Then
            MsgBox("Bitte gib einen Turniernamen an")
        Else
            _tournamentName = txtTurnierName.Text
            _tourSettings.bgNumberFixed = cBxBattleGroupsFixed.Checked
            _tourSettings.useDigit = cbxUseDigit.Checked
            If rbScoringZero.Checked Then
                _tourSettings.dummyGameScoring = tournamentFunction.dummyGameScoring.zero
            ElseIf rbScoringTen.Checked Then
                _tourSettings.dummyGameScoring = tournamentFunction.dummyGameScoring.ten
            Else
                _tourSettings.dummyGameScoring = tournamentFunction.dummyGameScoring.average
            End If
            If rbPositionRandom.Checked Then
                _tourSettings.dummyGamePosition = tournamentFunction.dummyGamePosition.random
            Else
                _tourSettings.dummyGamePosition = tournamentFunction.dummyGamePosition.bottom
            End If
            _tourSettings.teamEvent = cBxTeamEvent.Checked
            ' A teamSize of 0 stands for "no team event". Otherwise nudTeamSize limits it to the
            ' range 2 to 10.
            If cBxTeamEvent.Checked Then
                _tourSettings.teamSize = Convert.ToInt32(nudTeamSize.Value)
            Else
                _tourSettings.teamSize = 0
            End If
            ' CInt throws on an empty box or on text too big for an Integer, for example
            ' "99999999999", and the first table number then falls back to 1. A typed 0 is
            ' accepted as it stands.
            Try
                _tourSettings.firstTableNumber = CInt(txtFirstTableNumber.Text)
            Catch ex As Exception
                _tourSettings.firstTableNumber = 1
            End Try

            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If


    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        ' The designer already gives Cancel_Button DialogResult.Cancel, so this repeats that value
        ' when the dialog is closed.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub txtFirstTableNumber_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFirstTableNumber.KeyPress
        ' Control characters pass so that backspace still works. Ctrl+V is also a control
        ' character, so pasted text is not filtered here and can still reach the conversion in
        ' OK_Button_Click.
        If ((e.KeyChar < "0") Or (e.KeyChar > "9")) And Not Char.IsControl(e.KeyChar) Then

            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' This writes into the shared settings object as soon as the box is toggled, so the caller's
    ''' settings change even if the dialog is later cancelled. A later change to nudTeamSize is not
    ''' picked up here; OK_Button_Click reads it again.
    ''' </summary>
    Private Sub cBxTeamEvent_CheckedChanged(sender As Object, e As EventArgs) Handles cBxTeamEvent.CheckedChanged
        If cBxTeamEvent.Checked Then
            _tourSettings.teamSize = Convert.ToInt32(nudTeamSize.Value)
        Else
            _tourSettings.teamSize = 0
        End If
        _tourSettings.teamEvent = cBxTeamEvent.Checked
        lblTeamSize.Enabled = cBxTeamEvent.Checked
        nudTeamSize.Enabled = cBxTeamEvent.Checked
    End Sub
End Class
