<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class clArmyListSelector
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(clArmyListSelector))
        Me.cmbArmyBook = New System.Windows.Forms.ComboBox()
        Me.dgvArmyLists = New System.Windows.Forms.DataGridView()
        Me.colArmyList = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.gbEpocheSelection = New System.Windows.Forms.GroupBox()
        Me.rbEpocheSelectionN = New System.Windows.Forms.RadioButton()
        Me.rbEpocheSelectionR = New System.Windows.Forms.RadioButton()
        Me.rbEpocheSelectionAM = New System.Windows.Forms.RadioButton()
        CType(Me.dgvArmyLists, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.gbEpocheSelection.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmbArmyBook
        '
        Me.cmbArmyBook.DropDownHeight = 300
        Me.cmbArmyBook.DropDownWidth = 211
        Me.cmbArmyBook.FormattingEnabled = True
        Me.cmbArmyBook.IntegralHeight = False
        Me.cmbArmyBook.Location = New System.Drawing.Point(0, 41)
        Me.cmbArmyBook.Name = "cmbArmyBook"
        Me.cmbArmyBook.Size = New System.Drawing.Size(211, 21)
        Me.cmbArmyBook.TabIndex = 0
        '
        'dgvArmyLists
        '
        Me.dgvArmyLists.AllowUserToAddRows = False
        Me.dgvArmyLists.AllowUserToDeleteRows = False
        Me.dgvArmyLists.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvArmyLists.ColumnHeadersVisible = False
        Me.dgvArmyLists.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colArmyList})
        Me.dgvArmyLists.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvArmyLists.Location = New System.Drawing.Point(0, 0)
        Me.dgvArmyLists.MultiSelect = False
        Me.dgvArmyLists.Name = "dgvArmyLists"
        Me.dgvArmyLists.ReadOnly = True
        Me.dgvArmyLists.RowHeadersVisible = False
        Me.dgvArmyLists.Size = New System.Drawing.Size(211, 549)
        Me.dgvArmyLists.TabIndex = 1
        '
        'colArmyList
        '
        Me.colArmyList.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.colArmyList.DefaultCellStyle = DataGridViewCellStyle1
        Me.colArmyList.HeaderText = "Column1"
        Me.colArmyList.Name = "colArmyList"
        Me.colArmyList.ReadOnly = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.gbEpocheSelection)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cmbArmyBook)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgvArmyLists)
        Me.SplitContainer1.Size = New System.Drawing.Size(211, 618)
        Me.SplitContainer1.SplitterDistance = 65
        Me.SplitContainer1.TabIndex = 2
        '
        'gbEpocheSelection
        '
        Me.gbEpocheSelection.Controls.Add(Me.rbEpocheSelectionN)
        Me.gbEpocheSelection.Controls.Add(Me.rbEpocheSelectionR)
        Me.gbEpocheSelection.Controls.Add(Me.rbEpocheSelectionAM)
        Me.gbEpocheSelection.Location = New System.Drawing.Point(0, 3)
        Me.gbEpocheSelection.Name = "gbEpocheSelection"
        Me.gbEpocheSelection.Size = New System.Drawing.Size(211, 33)
        Me.gbEpocheSelection.TabIndex = 1
        Me.gbEpocheSelection.TabStop = False
        '
        'rbEpocheSelectionN
        '
        Me.rbEpocheSelectionN.AutoSize = True
        Me.rbEpocheSelectionN.Enabled = False
        Me.rbEpocheSelectionN.Location = New System.Drawing.Point(92, 9)
        Me.rbEpocheSelectionN.Name = "rbEpocheSelectionN"
        Me.rbEpocheSelectionN.Size = New System.Drawing.Size(33, 17)
        Me.rbEpocheSelectionN.TabIndex = 3
        Me.rbEpocheSelectionN.Text = "N"
        Me.rbEpocheSelectionN.UseVisualStyleBackColor = True
        '
        'rbEpocheSelectionR
        '
        Me.rbEpocheSelectionR.AutoSize = True
        Me.rbEpocheSelectionR.Location = New System.Drawing.Point(53, 9)
        Me.rbEpocheSelectionR.Name = "rbEpocheSelectionR"
        Me.rbEpocheSelectionR.Size = New System.Drawing.Size(33, 17)
        Me.rbEpocheSelectionR.TabIndex = 1
        Me.rbEpocheSelectionR.Text = "R"
        Me.rbEpocheSelectionR.UseVisualStyleBackColor = True
        '
        'rbEpocheSelectionAM
        '
        Me.rbEpocheSelectionAM.AutoSize = True
        Me.rbEpocheSelectionAM.Checked = True
        Me.rbEpocheSelectionAM.Location = New System.Drawing.Point(6, 9)
        Me.rbEpocheSelectionAM.Name = "rbEpocheSelectionAM"
        Me.rbEpocheSelectionAM.Size = New System.Drawing.Size(41, 17)
        Me.rbEpocheSelectionAM.TabIndex = 0
        Me.rbEpocheSelectionAM.TabStop = True
        Me.rbEpocheSelectionAM.Text = "AM"
        Me.rbEpocheSelectionAM.UseVisualStyleBackColor = True
        '
        'clArmyListSelector
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.ClientSize = New System.Drawing.Size(211, 618)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "clArmyListSelector"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        CType(Me.dgvArmyLists, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.gbEpocheSelection.ResumeLayout(False)
        Me.gbEpocheSelection.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents cmbArmyBook As System.Windows.Forms.ComboBox
    Friend WithEvents dgvArmyLists As System.Windows.Forms.DataGridView
    Friend WithEvents colArmyList As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents gbEpocheSelection As System.Windows.Forms.GroupBox
    Friend WithEvents rbEpocheSelectionAM As System.Windows.Forms.RadioButton
    Friend WithEvents rbEpocheSelectionN As System.Windows.Forms.RadioButton
    Friend WithEvents rbEpocheSelectionR As System.Windows.Forms.RadioButton
End Class
