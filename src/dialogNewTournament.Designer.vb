<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogNewTournament
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.lblTournamentName = New System.Windows.Forms.Label()
        Me.txtTurnierName = New System.Windows.Forms.TextBox()
        Me.cBxBattleGroupsFixed = New System.Windows.Forms.CheckBox()
        Me.cbxUseDigit = New System.Windows.Forms.CheckBox()
        Me.GroupBoxDummyGameScoring = New System.Windows.Forms.GroupBox()
        Me.lblScoringText = New System.Windows.Forms.Label()
        Me.rbScoringAverage = New System.Windows.Forms.RadioButton()
        Me.rbScoringTen = New System.Windows.Forms.RadioButton()
        Me.rbScoringZero = New System.Windows.Forms.RadioButton()
        Me.lblOddPlayerHeader = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblPositionText = New System.Windows.Forms.Label()
        Me.rbPositionBottom = New System.Windows.Forms.RadioButton()
        Me.rbPositionRandom = New System.Windows.Forms.RadioButton()
        Me.lblFirstTableNumber = New System.Windows.Forms.Label()
        Me.txtFirstTableNumber = New System.Windows.Forms.TextBox()
        Me.lblTeamSize = New System.Windows.Forms.Label()
        Me.cBxTeamEvent = New System.Windows.Forms.CheckBox()
        Me.nudTeamSize = New System.Windows.Forms.NumericUpDown()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBoxDummyGameScoring.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.nudTeamSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(294, 394)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Abbrechen"
        '
        'lblTournamentName
        '
        Me.lblTournamentName.AutoSize = True
        Me.lblTournamentName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTournamentName.Location = New System.Drawing.Point(12, 12)
        Me.lblTournamentName.Name = "lblTournamentName"
        Me.lblTournamentName.Size = New System.Drawing.Size(102, 20)
        Me.lblTournamentName.TabIndex = 1
        Me.lblTournamentName.Text = "Turniername:"
        '
        'txtTurnierName
        '
        Me.txtTurnierName.Location = New System.Drawing.Point(178, 12)
        Me.txtTurnierName.Name = "txtTurnierName"
        Me.txtTurnierName.Size = New System.Drawing.Size(259, 20)
        Me.txtTurnierName.TabIndex = 2
        '
        'cBxBattleGroupsFixed
        '
        Me.cBxBattleGroupsFixed.AutoSize = True
        Me.cBxBattleGroupsFixed.Checked = True
        Me.cBxBattleGroupsFixed.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cBxBattleGroupsFixed.Location = New System.Drawing.Point(178, 47)
        Me.cBxBattleGroupsFixed.Name = "cBxBattleGroupsFixed"
        Me.cBxBattleGroupsFixed.Size = New System.Drawing.Size(119, 17)
        Me.cBxBattleGroupsFixed.TabIndex = 4
        Me.cBxBattleGroupsFixed.Text = "Battlegroupzahl fest"
        Me.cBxBattleGroupsFixed.UseVisualStyleBackColor = True
        '
        'cbxUseDigit
        '
        Me.cbxUseDigit.AutoSize = True
        Me.cbxUseDigit.Checked = True
        Me.cbxUseDigit.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxUseDigit.Location = New System.Drawing.Point(178, 70)
        Me.cbxUseDigit.Name = "cbxUseDigit"
        Me.cbxUseDigit.Size = New System.Drawing.Size(166, 17)
        Me.cbxUseDigit.TabIndex = 5
        Me.cbxUseDigit.Text = "Nachkommastelle verwenden"
        Me.cbxUseDigit.UseVisualStyleBackColor = True
        '
        'GroupBoxDummyGameScoring
        '
        Me.GroupBoxDummyGameScoring.Controls.Add(Me.lblScoringText)
        Me.GroupBoxDummyGameScoring.Controls.Add(Me.rbScoringAverage)
        Me.GroupBoxDummyGameScoring.Controls.Add(Me.rbScoringTen)
        Me.GroupBoxDummyGameScoring.Controls.Add(Me.rbScoringZero)
        Me.GroupBoxDummyGameScoring.Location = New System.Drawing.Point(16, 238)
        Me.GroupBoxDummyGameScoring.Name = "GroupBoxDummyGameScoring"
        Me.GroupBoxDummyGameScoring.Size = New System.Drawing.Size(208, 147)
        Me.GroupBoxDummyGameScoring.TabIndex = 6
        Me.GroupBoxDummyGameScoring.TabStop = False
        '
        'lblScoringText
        '
        Me.lblScoringText.AutoSize = True
        Me.lblScoringText.Location = New System.Drawing.Point(3, 16)
        Me.lblScoringText.Name = "lblScoringText"
        Me.lblScoringText.Size = New System.Drawing.Size(113, 39)
        Me.lblScoringText.TabIndex = 3
        Me.lblScoringText.Text = "Punkte, die ein Spieler" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "erhält, wenn er nicht" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "in einer Runde spielt:"
        '
        'rbScoringAverage
        '
        Me.rbScoringAverage.AutoSize = True
        Me.rbScoringAverage.Location = New System.Drawing.Point(6, 122)
        Me.rbScoringAverage.Name = "rbScoringAverage"
        Me.rbScoringAverage.Size = New System.Drawing.Size(138, 17)
        Me.rbScoringAverage.TabIndex = 2
        Me.rbScoringAverage.Text = "Durchschnitt der Runde"
        Me.rbScoringAverage.UseVisualStyleBackColor = True
        '
        'rbScoringTen
        '
        Me.rbScoringTen.AutoSize = True
        Me.rbScoringTen.Location = New System.Drawing.Point(6, 99)
        Me.rbScoringTen.Name = "rbScoringTen"
        Me.rbScoringTen.Size = New System.Drawing.Size(74, 17)
        Me.rbScoringTen.TabIndex = 1
        Me.rbScoringTen.Text = "10 Punkte"
        Me.rbScoringTen.UseVisualStyleBackColor = True
        '
        'rbScoringZero
        '
        Me.rbScoringZero.AutoSize = True
        Me.rbScoringZero.Checked = True
        Me.rbScoringZero.Location = New System.Drawing.Point(6, 76)
        Me.rbScoringZero.Name = "rbScoringZero"
        Me.rbScoringZero.Size = New System.Drawing.Size(68, 17)
        Me.rbScoringZero.TabIndex = 0
        Me.rbScoringZero.TabStop = True
        Me.rbScoringZero.Text = "0 Punkte"
        Me.rbScoringZero.UseVisualStyleBackColor = True
        '
        'lblOddPlayerHeader
        '
        Me.lblOddPlayerHeader.AutoSize = True
        Me.lblOddPlayerHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOddPlayerHeader.Location = New System.Drawing.Point(13, 222)
        Me.lblOddPlayerHeader.Name = "lblOddPlayerHeader"
        Me.lblOddPlayerHeader.Size = New System.Drawing.Size(152, 13)
        Me.lblOddPlayerHeader.TabIndex = 7
        Me.lblOddPlayerHeader.Text = "Bei ungerade Spielerzahl:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblPositionText)
        Me.GroupBox1.Controls.Add(Me.rbPositionBottom)
        Me.GroupBox1.Controls.Add(Me.rbPositionRandom)
        Me.GroupBox1.Location = New System.Drawing.Point(230, 238)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(207, 147)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        '
        'lblPositionText
        '
        Me.lblPositionText.AutoSize = True
        Me.lblPositionText.Location = New System.Drawing.Point(3, 16)
        Me.lblPositionText.Name = "lblPositionText"
        Me.lblPositionText.Size = New System.Drawing.Size(132, 26)
        Me.lblPositionText.TabIndex = 3
        Me.lblPositionText.Text = "Position, an die das Freilos" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "bevorzugt gesetzt wird:"
        '
        'rbPositionBottom
        '
        Me.rbPositionBottom.AutoSize = True
        Me.rbPositionBottom.Location = New System.Drawing.Point(6, 122)
        Me.rbPositionBottom.Name = "rbPositionBottom"
        Me.rbPositionBottom.Size = New System.Drawing.Size(125, 17)
        Me.rbPositionBottom.TabIndex = 2
        Me.rbPositionBottom.Text = "Schlechtester Spieler"
        Me.rbPositionBottom.UseVisualStyleBackColor = True
        '
        'rbPositionRandom
        '
        Me.rbPositionRandom.AutoSize = True
        Me.rbPositionRandom.Checked = True
        Me.rbPositionRandom.Location = New System.Drawing.Point(6, 99)
        Me.rbPositionRandom.Name = "rbPositionRandom"
        Me.rbPositionRandom.Size = New System.Drawing.Size(59, 17)
        Me.rbPositionRandom.TabIndex = 1
        Me.rbPositionRandom.TabStop = True
        Me.rbPositionRandom.Text = "Zufällig"
        Me.rbPositionRandom.UseVisualStyleBackColor = True
        '
        'lblFirstTableNumber
        '
        Me.lblFirstTableNumber.AutoSize = True
        Me.lblFirstTableNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFirstTableNumber.Location = New System.Drawing.Point(12, 190)
        Me.lblFirstTableNumber.Name = "lblFirstTableNumber"
        Me.lblFirstTableNumber.Size = New System.Drawing.Size(150, 20)
        Me.lblFirstTableNumber.TabIndex = 9
        Me.lblFirstTableNumber.Text = "Erste Tischnummer:"
        '
        'txtFirstTableNumber
        '
        Me.txtFirstTableNumber.Location = New System.Drawing.Point(370, 190)
        Me.txtFirstTableNumber.Name = "txtFirstTableNumber"
        Me.txtFirstTableNumber.Size = New System.Drawing.Size(67, 20)
        Me.txtFirstTableNumber.TabIndex = 10
        Me.txtFirstTableNumber.Text = "1"
        Me.txtFirstTableNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTeamSize
        '
        Me.lblTeamSize.AutoSize = True
        Me.lblTeamSize.Enabled = False
        Me.lblTeamSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTeamSize.Location = New System.Drawing.Point(174, 104)
        Me.lblTeamSize.Name = "lblTeamSize"
        Me.lblTeamSize.Size = New System.Drawing.Size(95, 20)
        Me.lblTeamSize.TabIndex = 11
        Me.lblTeamSize.Text = "Teamgröße:"
        '
        'cBxTeamEvent
        '
        Me.cBxTeamEvent.AutoSize = True
        Me.cBxTeamEvent.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cBxTeamEvent.Location = New System.Drawing.Point(16, 103)
        Me.cBxTeamEvent.Name = "cBxTeamEvent"
        Me.cBxTeamEvent.Size = New System.Drawing.Size(113, 24)
        Me.cBxTeamEvent.TabIndex = 12
        Me.cBxTeamEvent.Text = "Teamturnier"
        Me.cBxTeamEvent.UseVisualStyleBackColor = True
        '
        'nudTeamSize
        '
        Me.nudTeamSize.Enabled = False
        Me.nudTeamSize.Location = New System.Drawing.Point(370, 103)
        Me.nudTeamSize.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudTeamSize.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.nudTeamSize.Name = "nudTeamSize"
        Me.nudTeamSize.Size = New System.Drawing.Size(67, 20)
        Me.nudTeamSize.TabIndex = 14
        Me.nudTeamSize.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'DialogNewTournament
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(450, 425)
        Me.Controls.Add(Me.nudTeamSize)
        Me.Controls.Add(Me.cBxTeamEvent)
        Me.Controls.Add(Me.lblTeamSize)
        Me.Controls.Add(Me.txtFirstTableNumber)
        Me.Controls.Add(Me.lblFirstTableNumber)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblOddPlayerHeader)
        Me.Controls.Add(Me.GroupBoxDummyGameScoring)
        Me.Controls.Add(Me.cbxUseDigit)
        Me.Controls.Add(Me.cBxBattleGroupsFixed)
        Me.Controls.Add(Me.txtTurnierName)
        Me.Controls.Add(Me.lblTournamentName)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogNewTournament"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Neues Turnier erzeugen"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBoxDummyGameScoring.ResumeLayout(False)
        Me.GroupBoxDummyGameScoring.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.nudTeamSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents lblTournamentName As System.Windows.Forms.Label
    Friend WithEvents txtTurnierName As System.Windows.Forms.TextBox
    Friend WithEvents cBxBattleGroupsFixed As System.Windows.Forms.CheckBox
    Friend WithEvents cbxUseDigit As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxDummyGameScoring As System.Windows.Forms.GroupBox
    Friend WithEvents rbScoringAverage As System.Windows.Forms.RadioButton
    Friend WithEvents rbScoringTen As System.Windows.Forms.RadioButton
    Friend WithEvents rbScoringZero As System.Windows.Forms.RadioButton
    Friend WithEvents lblOddPlayerHeader As System.Windows.Forms.Label
    Friend WithEvents lblScoringText As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblPositionText As System.Windows.Forms.Label
    Friend WithEvents rbPositionBottom As System.Windows.Forms.RadioButton
    Friend WithEvents rbPositionRandom As System.Windows.Forms.RadioButton
    Friend WithEvents lblFirstTableNumber As System.Windows.Forms.Label
    Friend WithEvents txtFirstTableNumber As System.Windows.Forms.TextBox
    Friend WithEvents lblTeamSize As System.Windows.Forms.Label
    Friend WithEvents cBxTeamEvent As System.Windows.Forms.CheckBox
    Friend WithEvents nudTeamSize As System.Windows.Forms.NumericUpDown

End Class
