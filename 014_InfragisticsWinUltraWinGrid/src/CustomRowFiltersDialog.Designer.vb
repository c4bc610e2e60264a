Partial Class CustomRowFiltersDialog
    Inherits System.Windows.Forms.Form

    Private okButton As System.Windows.Forms.Button
    Private gridPanel As System.Windows.Forms.Panel
    Private cancelDialogButton As System.Windows.Forms.Button
    Private addConditionButton As System.Windows.Forms.Button

    Private andRadioButton As System.Windows.Forms.RadioButton
    Private orRadioButton As System.Windows.Forms.RadioButton
    Private conditionsLabel As System.Windows.Forms.Label

    Private components As System.ComponentModel.Container = Nothing

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)

        If (disposing) Then
            If Not Me.components Is Nothing Then
                Me.components.Dispose()
            End If

            ' Free up the grid and remove the event handlers from it.
            '
            If Not Me.filterGrid Is Nothing Then
                RemoveHandler Me.filterGrid.AfterRowInsert, New RowEventHandler(AddressOf Me.OnAfterRowInsert)
                RemoveHandler Me.filterGrid.AfterRowsDeleted, New EventHandler(AddressOf Me.OnAfterRowsDeleted)
                RemoveHandler Me.filterGrid.BeforeSelectChange, New BeforeSelectChangeEventHandler(AddressOf Me.OnBeforeSelectChange)
                RemoveHandler Me.filterGrid.BeforeRowsDeleted, New BeforeRowsDeletedEventHandler(AddressOf Me.OnBeforeRowsDeleted)
                RemoveHandler Me.filterGrid.CellListSelect, New CellEventHandler(AddressOf Me.OnCellListSelect)
                RemoveHandler Me.filterGrid.AfterRowUpdate, New RowEventHandler(AddressOf Me.OnAfterRowUpdate)
                RemoveHandler Me.filterGrid.BeforeCellListDropDown, New CancelableCellEventHandler(AddressOf Me.OnBeforeCellListDropDown)
                RemoveHandler Me.filterGrid.CellChange, New CellEventHandler(AddressOf Me.OnCellChange)

                Me.filterGrid.Dispose()
                Me.filterGrid = Nothing

                Me.dropDownImage.Dispose()
                Me.dropDownImage = Nothing
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private Sub InitializeComponent()

        Me.gridPanel = New System.Windows.Forms.Panel
        Me.addConditionButton = New System.Windows.Forms.Button
        Me.cancelDialogButton = New System.Windows.Forms.Button
        Me.okButton = New System.Windows.Forms.Button
        Me.andRadioButton = New System.Windows.Forms.RadioButton
        Me.orRadioButton = New System.Windows.Forms.RadioButton
        Me.conditionsLabel = New System.Windows.Forms.Label
        Me.SuspendLayout()
        ' 
        ' gridPanel
        ' 
        ' Anchor the grid so it's resizable.
        '
        Me.gridPanel.Anchor = (System.Windows.Forms.AnchorStyles.Top Or (System.Windows.Forms.AnchorStyles.Bottom Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)))
        Me.gridPanel.Location = New System.Drawing.Point(144, 8)
        Me.gridPanel.Name = "gridPanel"
        Me.gridPanel.Size = New System.Drawing.Size(400, 296)
        Me.gridPanel.TabIndex = 1
        Me.gridPanel.Tag = ""
        ' 
        ' addConditionButton
        ' 
        Me.addConditionButton.Location = New System.Drawing.Point(8, 80)
        Me.addConditionButton.Name = "addConditionButton"
        Me.addConditionButton.Size = New System.Drawing.Size(128, 32)
        Me.addConditionButton.TabIndex = 2
        AddHandler Me.addConditionButton.Click, New EventHandler(AddressOf Me.OnAddConditionClicked)
        ' 
        ' cancelButton
        ' 
        Me.cancelDialogButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cancelDialogButton.Location = New System.Drawing.Point(8, 160)
        Me.cancelDialogButton.Name = "cancelButton"
        Me.cancelDialogButton.Size = New System.Drawing.Size(128, 32)
        Me.cancelDialogButton.TabIndex = 3
        ' 
        ' okButton
        ' 
        Me.okButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.okButton.Enabled = False
        Me.okButton.Location = New System.Drawing.Point(8, 120)
        Me.okButton.Name = "okButton"
        Me.okButton.Size = New System.Drawing.Size(128, 32)
        Me.okButton.TabIndex = 4
        ' 
        ' andRadioButton
        ' 
        Me.andRadioButton.Checked = True
        Me.andRadioButton.Location = New System.Drawing.Point(8, 24)
        Me.andRadioButton.Name = "andRadioButton"
        Me.andRadioButton.Size = New System.Drawing.Size(128, 24)
        Me.andRadioButton.TabIndex = 5
        Me.andRadioButton.TabStop = True
        AddHandler Me.andRadioButton.CheckedChanged, New EventHandler(AddressOf Me.OnRadioButtonCheckedChanged)
        ' 
        ' orRadioButton
        ' 
        Me.orRadioButton.Location = New System.Drawing.Point(8, 48)
        Me.orRadioButton.Name = "orRadioButton"
        Me.orRadioButton.Size = New System.Drawing.Size(128, 24)
        Me.orRadioButton.TabIndex = 6
        AddHandler Me.orRadioButton.CheckedChanged, New EventHandler(AddressOf Me.OnRadioButtonCheckedChanged)
        ' 
        ' conditionsLabel
        ' 
        Me.conditionsLabel.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right))
        Me.conditionsLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.conditionsLabel.Location = New System.Drawing.Point(8, 312)
        Me.conditionsLabel.Name = "conditionsLabel"
        Me.conditionsLabel.Size = New System.Drawing.Size(536, 24)
        Me.conditionsLabel.TabIndex = 7
        ' 
        ' CustomRowFiltersDialog
        ' 
        Me.AcceptButton = Me.okButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cancelDialogButton
        Me.ClientSize = New System.Drawing.Size(554, 343)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.conditionsLabel, Me.okButton, Me.cancelDialogButton, Me.addConditionButton, Me.gridPanel, Me.andRadioButton, Me.orRadioButton})
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(360, 200)
        Me.Name = "CustomRowFiltersDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        AddHandler Me.Load, New EventHandler(AddressOf Me.CustomRowFiltersDialog_Load)
        Me.ResumeLayout(False)

    End Sub

End Class
