Partial Public Class frmCorCoefBetweenUnits
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart4()
        Me.PnlCh06.Controls.Add(Me.txtbcCorCoefCh06Ch02)
        Me.PnlCh06.Controls.Add(Me.txtbcCorCoefCh06Ch01)
        Me.PnlCh06.Controls.Add(Me.lbl_Ch06)
        Me.PnlCh06.Controls.Add(Me.lblCh06)
        Me.PnlCh06.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PnlCh06.Location = New System.Drawing.Point(0, 112)
        Me.PnlCh06.Name = "PnlCh06"
        Me.PnlCh06.Size = New System.Drawing.Size(344, 24)
        Me.PnlCh06.TabIndex = 5
        '
        'txtbcCorCoefCh06Ch05
        '
        Me.txtbcCorCoefCh06Ch05.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.FloatingpointNumber
        Me.txtbcCorCoefCh06Ch05.Location = New System.Drawing.Point(248, 0)
        Me.txtbcCorCoefCh06Ch05.MaxVals = Nothing
        Me.txtbcCorCoefCh06Ch05.MinVals = Nothing
        Me.txtbcCorCoefCh06Ch05.Name = "txtbcCorCoefCh06Ch05"
        Me.txtbcCorCoefCh06Ch05.ParmID = Nothing
        Me.txtbcCorCoefCh06Ch05.ParmName = Nothing
        Me.txtbcCorCoefCh06Ch05.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh06Ch05.TabIndex = 4
        Me.txtbcCorCoefCh06Ch05.Text = ""
        Me.txtbcCorCoefCh06Ch05.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbcCorCoefCh06Ch04
        '
        Me.txtbcCorCoefCh06Ch04.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.FloatingpointNumber
        Me.txtbcCorCoefCh06Ch04.Location = New System.Drawing.Point(200, 0)
        Me.txtbcCorCoefCh06Ch04.MaxVals = Nothing
        Me.txtbcCorCoefCh06Ch04.MinVals = Nothing
        Me.txtbcCorCoefCh06Ch04.Name = "txtbcCorCoefCh06Ch04"
        Me.txtbcCorCoefCh06Ch04.ParmID = Nothing
        Me.txtbcCorCoefCh06Ch04.ParmName = Nothing
        Me.txtbcCorCoefCh06Ch04.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh06Ch04.TabIndex = 3
        Me.txtbcCorCoefCh06Ch04.Text = ""
        Me.txtbcCorCoefCh06Ch04.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbcCorCoefCh06Ch03
        '
        Me.txtbcCorCoefCh06Ch03.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.FloatingpointNumber
        Me.txtbcCorCoefCh06Ch03.Location = New System.Drawing.Point(152, 0)
        Me.txtbcCorCoefCh06Ch03.MaxVals = Nothing
        Me.txtbcCorCoefCh06Ch03.MinVals = Nothing
        Me.txtbcCorCoefCh06Ch03.Name = "txtbcCorCoefCh06Ch03"
        Me.txtbcCorCoefCh06Ch03.ParmID = Nothing
        Me.txtbcCorCoefCh06Ch03.ParmName = Nothing
        Me.txtbcCorCoefCh06Ch03.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh06Ch03.TabIndex = 2
        Me.txtbcCorCoefCh06Ch03.Text = ""
        Me.txtbcCorCoefCh06Ch03.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbcCorCoefCh06Ch02
        '
        Me.txtbcCorCoefCh06Ch02.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.FloatingpointNumber
        Me.txtbcCorCoefCh06Ch02.Location = New System.Drawing.Point(104, 0)
        Me.txtbcCorCoefCh06Ch02.MaxVals = Nothing
        Me.txtbcCorCoefCh06Ch02.MinVals = Nothing
        Me.txtbcCorCoefCh06Ch02.Name = "txtbcCorCoefCh06Ch02"
        Me.txtbcCorCoefCh06Ch02.ParmID = Nothing
        Me.txtbcCorCoefCh06Ch02.ParmName = Nothing
        Me.txtbcCorCoefCh06Ch02.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh06Ch02.TabIndex = 1
        Me.txtbcCorCoefCh06Ch02.Text = ""
        Me.txtbcCorCoefCh06Ch02.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbcCorCoefCh06Ch01
        '
        Me.txtbcCorCoefCh06Ch01.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.FloatingpointNumber
        Me.txtbcCorCoefCh06Ch01.Location = New System.Drawing.Point(56, 0)
        Me.txtbcCorCoefCh06Ch01.MaxVals = Nothing
        Me.txtbcCorCoefCh06Ch01.MinVals = Nothing
        Me.txtbcCorCoefCh06Ch01.Name = "txtbcCorCoefCh06Ch01"
        Me.txtbcCorCoefCh06Ch01.ParmID = Nothing
        Me.txtbcCorCoefCh06Ch01.ParmName = Nothing
        Me.txtbcCorCoefCh06Ch01.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh06Ch01.TabIndex = 0
        Me.txtbcCorCoefCh06Ch01.Text = ""
        Me.txtbcCorCoefCh06Ch01.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Ch06
        '
        Me.lbl_Ch06.BackColor = System.Drawing.Color.Blue
        Me.lbl_Ch06.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lbl_Ch06.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Ch06.ForeColor = System.Drawing.Color.White
        Me.lbl_Ch06.Location = New System.Drawing.Point(8, 0)
        Me.lbl_Ch06.Name = "lbl_Ch06"
        Me.lbl_Ch06.Size = New System.Drawing.Size(48, 20)
        Me.lbl_Ch06.TabIndex = 27
        Me.lbl_Ch06.Text = "U3 Ch2"
        Me.lbl_Ch06.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCh06
        '
        Me.lblCh06.BackColor = System.Drawing.Color.Lime
        Me.lblCh06.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCh06.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblCh06.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCh06.Location = New System.Drawing.Point(296, 0)
        Me.lblCh06.Name = "lblCh06"
        Me.lblCh06.Size = New System.Drawing.Size(48, 20)
        Me.lblCh06.TabIndex = 32
        Me.lblCh06.Text = "U3 Ch2"
        Me.lblCh06.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PnlCh05
        '
        Me.PnlCh05.BackColor = System.Drawing.SystemColors.Control
        Me.PnlCh05.Controls.Add(Me.txtbcCorCoefCh05Ch04)
        Me.PnlCh05.Controls.Add(Me.txtbcCorCoefCh05Ch03)
        Me.PnlCh05.Controls.Add(Me.txtbcCorCoefCh05Ch02)
        Me.PnlCh05.Controls.Add(Me.txtbcCorCoefCh05Ch01)
        Me.PnlCh05.Controls.Add(Me.lbl_Ch05)
        Me.PnlCh05.Controls.Add(Me.lblCh05)
        Me.PnlCh05.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PnlCh05.Location = New System.Drawing.Point(0, 88)
        Me.PnlCh05.Name = "PnlCh05"
        Me.PnlCh05.Size = New System.Drawing.Size(296, 24)
        Me.PnlCh05.TabIndex = 4
        '
        'txtbcCorCoefCh05Ch04
        '
        Me.txtbcCorCoefCh05Ch04.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.FloatingpointNumber
        Me.txtbcCorCoefCh05Ch04.Location = New System.Drawing.Point(200, 2)
        Me.txtbcCorCoefCh05Ch04.MaxVals = Nothing
        Me.txtbcCorCoefCh05Ch04.MinVals = Nothing
        Me.txtbcCorCoefCh05Ch04.Name = "txtbcCorCoefCh05Ch04"
        Me.txtbcCorCoefCh05Ch04.ParmID = Nothing
        Me.txtbcCorCoefCh05Ch04.ParmName = Nothing
        Me.txtbcCorCoefCh05Ch04.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh05Ch04.TabIndex = 35
        Me.txtbcCorCoefCh05Ch04.Text = ""
        Me.txtbcCorCoefCh05Ch04.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbcCorCoefCh05Ch03
        '
        Me.txtbcCorCoefCh05Ch03.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.FloatingpointNumber
        Me.txtbcCorCoefCh05Ch03.Location = New System.Drawing.Point(152, 2)
        Me.txtbcCorCoefCh05Ch03.MaxVals = Nothing
        Me.txtbcCorCoefCh05Ch03.MinVals = Nothing
        Me.txtbcCorCoefCh05Ch03.Name = "txtbcCorCoefCh05Ch03"
        Me.txtbcCorCoefCh05Ch03.ParmID = Nothing
        Me.txtbcCorCoefCh05Ch03.ParmName = Nothing
        Me.txtbcCorCoefCh05Ch03.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh05Ch03.TabIndex = 34
        Me.txtbcCorCoefCh05Ch03.Text = ""
        Me.txtbcCorCoefCh05Ch03.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbcCorCoefCh05Ch02
        '
        Me.txtbcCorCoefCh05Ch02.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.FloatingpointNumber
        Me.txtbcCorCoefCh05Ch02.Location = New System.Drawing.Point(104, 2)
        Me.txtbcCorCoefCh05Ch02.MaxVals = Nothing
        Me.txtbcCorCoefCh05Ch02.MinVals = Nothing
        Me.txtbcCorCoefCh05Ch02.Name = "txtbcCorCoefCh05Ch02"
        Me.txtbcCorCoefCh05Ch02.ParmID = Nothing
        Me.txtbcCorCoefCh05Ch02.ParmName = Nothing
        Me.txtbcCorCoefCh05Ch02.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh05Ch02.TabIndex = 33
        Me.txtbcCorCoefCh05Ch02.Text = ""
        Me.txtbcCorCoefCh05Ch02.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbcCorCoefCh05Ch01
        '
        Me.txtbcCorCoefCh05Ch01.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.FloatingpointNumber
        Me.txtbcCorCoefCh05Ch01.Location = New System.Drawing.Point(56, 2)
        Me.txtbcCorCoefCh05Ch01.MaxVals = Nothing
        Me.txtbcCorCoefCh05Ch01.MinVals = Nothing
        Me.txtbcCorCoefCh05Ch01.Name = "txtbcCorCoefCh05Ch01"
        Me.txtbcCorCoefCh05Ch01.ParmID = Nothing
        Me.txtbcCorCoefCh05Ch01.ParmName = Nothing
        Me.txtbcCorCoefCh05Ch01.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh05Ch01.TabIndex = 32
        Me.txtbcCorCoefCh05Ch01.Text = ""
        Me.txtbcCorCoefCh05Ch01.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Ch05
        '
        Me.lbl_Ch05.BackColor = System.Drawing.Color.Blue
        Me.lbl_Ch05.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lbl_Ch05.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Ch05.ForeColor = System.Drawing.Color.White
        Me.lbl_Ch05.Location = New System.Drawing.Point(8, 2)
        Me.lbl_Ch05.Name = "lbl_Ch05"
        Me.lbl_Ch05.Size = New System.Drawing.Size(48, 20)
        Me.lbl_Ch05.TabIndex = 27
        Me.lbl_Ch05.Text = "U3 Ch1"
        Me.lbl_Ch05.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCh05
        '
        Me.lblCh05.BackColor = System.Drawing.Color.Lime
        Me.lblCh05.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCh05.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblCh05.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCh05.Location = New System.Drawing.Point(248, 2)
        Me.lblCh05.Name = "lblCh05"
        Me.lblCh05.Size = New System.Drawing.Size(48, 20)
        Me.lblCh05.TabIndex = 31
        Me.lblCh05.Text = "U3 Ch1"
        Me.lblCh05.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PnlCh04
        '
        Me.PnlCh04.BackColor = System.Drawing.SystemColors.Control
        Me.PnlCh04.Controls.Add(Me.txtbcCorCoefCh04Ch03)
        Me.PnlCh04.Controls.Add(Me.txtbcCorCoefCh04Ch02)
        Me.PnlCh04.Controls.Add(Me.txtbcCorCoefCh04Ch01)
        Me.PnlCh04.Controls.Add(Me.lbl_Ch04)
        Me.PnlCh04.Controls.Add(Me.lblCh04)
        Me.PnlCh04.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PnlCh04.Location = New System.Drawing.Point(0, 66)
        Me.PnlCh04.Name = "PnlCh04"
        Me.PnlCh04.Size = New System.Drawing.Size(248, 24)
        Me.PnlCh04.TabIndex = 3
        '
        'txtbcCorCoefCh04Ch03
        '
        Me.txtbcCorCoefCh04Ch03.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.FloatingpointNumber
        Me.txtbcCorCoefCh04Ch03.Location = New System.Drawing.Point(152, 2)
        Me.txtbcCorCoefCh04Ch03.MaxVals = Nothing
        Me.txtbcCorCoefCh04Ch03.MinVals = Nothing
        Me.txtbcCorCoefCh04Ch03.Name = "txtbcCorCoefCh04Ch03"
        Me.txtbcCorCoefCh04Ch03.ParmID = Nothing
        Me.txtbcCorCoefCh04Ch03.ParmName = Nothing
        Me.txtbcCorCoefCh04Ch03.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh04Ch03.TabIndex = 2
        Me.txtbcCorCoefCh04Ch03.Text = ""
        Me.txtbcCorCoefCh04Ch03.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbcCorCoefCh04Ch02
        '
        Me.txtbcCorCoefCh04Ch02.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.FloatingpointNumber
        Me.txtbcCorCoefCh04Ch02.Location = New System.Drawing.Point(104, 2)
        Me.txtbcCorCoefCh04Ch02.MaxVals = Nothing
        Me.txtbcCorCoefCh04Ch02.MinVals = Nothing
        Me.txtbcCorCoefCh04Ch02.Name = "txtbcCorCoefCh04Ch02"
        Me.txtbcCorCoefCh04Ch02.ParmID = Nothing
        Me.txtbcCorCoefCh04Ch02.ParmName = Nothing
        Me.txtbcCorCoefCh04Ch02.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh04Ch02.TabIndex = 1
        Me.txtbcCorCoefCh04Ch02.Text = ""
        Me.txtbcCorCoefCh04Ch02.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbcCorCoefCh04Ch01
        '
        Me.txtbcCorCoefCh04Ch01.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.FloatingpointNumber
        Me.txtbcCorCoefCh04Ch01.Location = New System.Drawing.Point(56, 2)
        Me.txtbcCorCoefCh04Ch01.MaxVals = Nothing
        Me.txtbcCorCoefCh04Ch01.MinVals = Nothing
        Me.txtbcCorCoefCh04Ch01.Name = "txtbcCorCoefCh04Ch01"
        Me.txtbcCorCoefCh04Ch01.ParmID = Nothing
        Me.txtbcCorCoefCh04Ch01.ParmName = Nothing
        Me.txtbcCorCoefCh04Ch01.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh04Ch01.TabIndex = 0
        Me.txtbcCorCoefCh04Ch01.Text = ""
        Me.txtbcCorCoefCh04Ch01.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Ch04
        '
        Me.lbl_Ch04.BackColor = System.Drawing.Color.Blue
        Me.lbl_Ch04.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lbl_Ch04.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Ch04.ForeColor = System.Drawing.Color.White
        Me.lbl_Ch04.Location = New System.Drawing.Point(8, 2)
        Me.lbl_Ch04.Name = "lbl_Ch04"
        Me.lbl_Ch04.Size = New System.Drawing.Size(48, 20)
        Me.lbl_Ch04.TabIndex = 27
        Me.lbl_Ch04.Text = "U2 Ch2"
        Me.lbl_Ch04.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCh04
        '
        Me.lblCh04.BackColor = System.Drawing.Color.Lime
        Me.lblCh04.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCh04.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblCh04.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCh04.Location = New System.Drawing.Point(200, 2)
        Me.lblCh04.Name = "lblCh04"
        Me.lblCh04.Size = New System.Drawing.Size(48, 20)
        Me.lblCh04.TabIndex = 30
        Me.lblCh04.Text = "U2 Ch2"
        Me.lblCh04.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PnlCh03
        '
        Me.PnlCh03.BackColor = System.Drawing.SystemColors.Control
        Me.PnlCh03.Controls.Add(Me.txtbcCorCoefCh03Ch02)
        Me.PnlCh03.Controls.Add(Me.txtbcCorCoefCh03Ch01)
        Me.PnlCh03.Controls.Add(Me.lbl_Ch03)
        Me.PnlCh03.Controls.Add(Me.lblCh03)
        Me.PnlCh03.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PnlCh03.Location = New System.Drawing.Point(0, 44)
        Me.PnlCh03.Name = "PnlCh03"
        Me.PnlCh03.Size = New System.Drawing.Size(200, 24)
        Me.PnlCh03.TabIndex = 2
        '
        'txtbcCorCoefCh03Ch02
        '
        Me.txtbcCorCoefCh03Ch02.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.FloatingpointNumber
        Me.txtbcCorCoefCh03Ch02.Location = New System.Drawing.Point(104, 2)
        Me.txtbcCorCoefCh03Ch02.MaxVals = Nothing
        Me.txtbcCorCoefCh03Ch02.MinVals = Nothing
        Me.txtbcCorCoefCh03Ch02.Name = "txtbcCorCoefCh03Ch02"
        Me.txtbcCorCoefCh03Ch02.ParmID = Nothing
        Me.txtbcCorCoefCh03Ch02.ParmName = Nothing
        Me.txtbcCorCoefCh03Ch02.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh03Ch02.TabIndex = 31
        Me.txtbcCorCoefCh03Ch02.Text = ""
        Me.txtbcCorCoefCh03Ch02.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbcCorCoefCh03Ch01
        '
        Me.txtbcCorCoefCh03Ch01.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.FloatingpointNumber
        Me.txtbcCorCoefCh03Ch01.Location = New System.Drawing.Point(56, 2)
        Me.txtbcCorCoefCh03Ch01.MaxVals = Nothing
        Me.txtbcCorCoefCh03Ch01.MinVals = Nothing
        Me.txtbcCorCoefCh03Ch01.Name = "txtbcCorCoefCh03Ch01"
        Me.txtbcCorCoefCh03Ch01.ParmID = Nothing
        Me.txtbcCorCoefCh03Ch01.ParmName = Nothing
        Me.txtbcCorCoefCh03Ch01.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh03Ch01.TabIndex = 30
        Me.txtbcCorCoefCh03Ch01.Text = ""
        Me.txtbcCorCoefCh03Ch01.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Ch03
        '
        Me.lbl_Ch03.BackColor = System.Drawing.Color.Blue
        Me.lbl_Ch03.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lbl_Ch03.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Ch03.ForeColor = System.Drawing.Color.White
        Me.lbl_Ch03.Location = New System.Drawing.Point(8, 2)
        Me.lbl_Ch03.Name = "lbl_Ch03"
        Me.lbl_Ch03.Size = New System.Drawing.Size(48, 20)
        Me.lbl_Ch03.TabIndex = 27
        Me.lbl_Ch03.Text = "U2 Ch1"
        Me.lbl_Ch03.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCh03
        '
        Me.lblCh03.BackColor = System.Drawing.Color.Lime
        Me.lblCh03.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCh03.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblCh03.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCh03.Location = New System.Drawing.Point(152, 2)
        Me.lblCh03.Name = "lblCh03"
        Me.lblCh03.Size = New System.Drawing.Size(48, 20)
        Me.lblCh03.TabIndex = 29
        Me.lblCh03.Text = "U2 Ch1"
        Me.lblCh03.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PnlCh02
        '
        Me.PnlCh02.BackColor = System.Drawing.SystemColors.Control
        Me.PnlCh02.Controls.Add(Me.lblCh02)
        Me.PnlCh02.Controls.Add(Me.txtbcCorCoefCh02Ch01)
        Me.PnlCh02.Controls.Add(Me.lbl_Ch02)
        Me.PnlCh02.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PnlCh02.Location = New System.Drawing.Point(0, 22)
        Me.PnlCh02.Name = "PnlCh02"
        Me.PnlCh02.Size = New System.Drawing.Size(152, 24)
        Me.PnlCh02.TabIndex = 1
        '
        'lblCh02
        '
        Me.lblCh02.BackColor = System.Drawing.Color.Lime
        Me.lblCh02.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCh02.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblCh02.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCh02.Location = New System.Drawing.Point(104, 2)
        Me.lblCh02.Name = "lblCh02"
        Me.lblCh02.Size = New System.Drawing.Size(48, 20)
        Me.lblCh02.TabIndex = 28
        Me.lblCh02.Text = "U1 Ch2"
        Me.lblCh02.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtbcCorCoefCh02Ch01
        '
        Me.txtbcCorCoefCh02Ch01.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.FloatingpointNumber
        Me.txtbcCorCoefCh02Ch01.Location = New System.Drawing.Point(56, 2)
        Me.txtbcCorCoefCh02Ch01.MaxVals = Nothing
        Me.txtbcCorCoefCh02Ch01.MinVals = Nothing
        Me.txtbcCorCoefCh02Ch01.Name = "txtbcCorCoefCh02Ch01"
        Me.txtbcCorCoefCh02Ch01.ParmID = Nothing
        Me.txtbcCorCoefCh02Ch01.ParmName = Nothing
        Me.txtbcCorCoefCh02Ch01.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh02Ch01.TabIndex = 1
        Me.txtbcCorCoefCh02Ch01.Text = ""
        Me.txtbcCorCoefCh02Ch01.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Ch02
        '
        Me.lbl_Ch02.BackColor = System.Drawing.Color.Blue
        Me.lbl_Ch02.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lbl_Ch02.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Ch02.ForeColor = System.Drawing.Color.White
        Me.lbl_Ch02.Location = New System.Drawing.Point(8, 2)
        Me.lbl_Ch02.Name = "lbl_Ch02"
        Me.lbl_Ch02.Size = New System.Drawing.Size(48, 20)
        Me.lbl_Ch02.TabIndex = 27
        Me.lbl_Ch02.Text = "U1 Ch2"
        Me.lbl_Ch02.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PnlCh01
        '
        Me.PnlCh01.BackColor = System.Drawing.SystemColors.Control
        Me.PnlCh01.Controls.Add(Me.btnClear)
        Me.PnlCh01.Controls.Add(Me.lblCh_Ch)
        Me.PnlCh01.Controls.Add(Me.lblCh01)
        Me.PnlCh01.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PnlCh01.Location = New System.Drawing.Point(0, 0)
        Me.PnlCh01.Name = "PnlCh01"
        Me.PnlCh01.Size = New System.Drawing.Size(104, 24)
        Me.PnlCh01.TabIndex = 0
        '
        'btnClear
        '
        Me.btnClear.BackColor = System.Drawing.SystemColors.ControlDark
        Me.btnClear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClear.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnClear.Location = New System.Drawing.Point(8, 2)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(49, 20)
        Me.btnClear.TabIndex = 17
        Me.btnClear.Text = "Clear"
        '
        'lblCh_Ch
        '
        Me.lblCh_Ch.BackColor = System.Drawing.SystemColors.Control
        Me.lblCh_Ch.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCh_Ch.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblCh_Ch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCh_Ch.Location = New System.Drawing.Point(8, 2)
        Me.lblCh_Ch.Name = "lblCh_Ch"
        Me.lblCh_Ch.Size = New System.Drawing.Size(48, 20)
        Me.lblCh_Ch.TabIndex = 28
        Me.lblCh_Ch.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCh01
        '
        Me.lblCh01.BackColor = System.Drawing.Color.Lime
        Me.lblCh01.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCh01.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblCh01.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCh01.Location = New System.Drawing.Point(56, 2)
        Me.lblCh01.Name = "lblCh01"
        Me.lblCh01.Size = New System.Drawing.Size(48, 20)
        Me.lblCh01.TabIndex = 27
        Me.lblCh01.Text = "U1 Ch1"
        Me.lblCh01.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.SystemColors.Control
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(0, 6)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(256, 16)
        Me.lblTitle.TabIndex = 50
        Me.lblTitle.Text = "Correlation Coefficient Between Units : "
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRangeT
        '
        Me.lblRangeT.BackColor = System.Drawing.SystemColors.ControlText
        Me.lblRangeT.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblRangeT.ForeColor = System.Drawing.SystemColors.Window
        Me.lblRangeT.Location = New System.Drawing.Point(0, 0)
        Me.lblRangeT.Name = "lblRangeT"
        Me.lblRangeT.Size = New System.Drawing.Size(80, 598)
        Me.lblRangeT.TabIndex = 52
        Me.lblRangeT.Text = "Valid range is :"
        Me.lblRangeT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlBotton
        '
        Me.pnlBotton.BackColor = System.Drawing.SystemColors.Control
        Me.pnlBotton.Controls.Add(Me.pnlRange)
        Me.pnlBotton.Controls.Add(Me.btnOK)
        Me.pnlBotton.Controls.Add(Me.btnCancel)
        Me.pnlBotton.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBotton.Location = New System.Drawing.Point(0, 384)
        Me.pnlBotton.Name = "pnlBotton"
        Me.pnlBotton.Size = New System.Drawing.Size(794, 40)
        Me.pnlBotton.TabIndex = 0
        '
        'pnlRange
        '
        Me.pnlRange.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlRange.Controls.Add(Me.lblRange)
        Me.pnlRange.Controls.Add(Me.lblRangeTag)
        Me.pnlRange.Location = New System.Drawing.Point(8, 9)
        Me.pnlRange.Name = "pnlRange"
        Me.pnlRange.Size = New System.Drawing.Size(136, 20)
        Me.pnlRange.TabIndex = 4
        '
        'lblRange
        '
        Me.lblRange.BackColor = System.Drawing.SystemColors.ControlText
        Me.lblRange.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRange.ForeColor = System.Drawing.SystemColors.Window
        Me.lblRange.Location = New System.Drawing.Point(64, 0)
        Me.lblRange.Name = "lblRange"
        Me.lblRange.Size = New System.Drawing.Size(72, 16)
        Me.lblRange.TabIndex = 3
        Me.lblRange.Text = "0.00 to 0.99"
        Me.lblRange.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRangeTag
        '
        Me.lblRangeTag.BackColor = System.Drawing.SystemColors.ControlText
        Me.lblRangeTag.ForeColor = System.Drawing.SystemColors.Window
        Me.lblRangeTag.Location = New System.Drawing.Point(0, 0)
        Me.lblRangeTag.Name = "lblRangeTag"
        Me.lblRangeTag.Size = New System.Drawing.Size(72, 16)
        Me.lblRangeTag.TabIndex = 2
        Me.lblRangeTag.Text = "Valid Range:"
        Me.lblRangeTag.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(652, 7)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(64, 25)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "&OK"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(724, 7)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(64, 25)
        Me.btnCancel.TabIndex = 0
        Me.btnCancel.Text = "&Cancel"
        '
        'pnlBase
        '
        Me.pnlBase.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlBase.Controls.Add(Me.btnImportMatrix)
        Me.pnlBase.Controls.Add(Me.PnlCh12)
        Me.pnlBase.Controls.Add(Me.PnlCh01)
        Me.pnlBase.Controls.Add(Me.PnlCh07)
        Me.pnlBase.Controls.Add(Me.PnlCh03)
        Me.pnlBase.Controls.Add(Me.PnlCh02)
        Me.pnlBase.Controls.Add(Me.PnlCh15)
        Me.pnlBase.Controls.Add(Me.PnlCh09)
        Me.pnlBase.Controls.Add(Me.PnlCh11)
        Me.pnlBase.Controls.Add(Me.PnlCh16)
        Me.pnlBase.Controls.Add(Me.PnlCh06)
        Me.pnlBase.Controls.Add(Me.PnlCh10)
        Me.pnlBase.Controls.Add(Me.PnlCh05)
        Me.pnlBase.Controls.Add(Me.PnlCh08)
        Me.pnlBase.Controls.Add(Me.PnlCh13)
        Me.pnlBase.Controls.Add(Me.PnlCh04)
        Me.pnlBase.Controls.Add(Me.PnlCh14)
        Me.pnlBase.Controls.Add(Me.txtbMatrix)
        Me.pnlBase.Location = New System.Drawing.Point(8, 24)
        Me.pnlBase.Name = "pnlBase"
        Me.pnlBase.Size = New System.Drawing.Size(784, 360)
        Me.pnlBase.TabIndex = 51
        '
        'btnImportMatrix
        '
        Me.btnImportMatrix.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImportMatrix.Location = New System.Drawing.Point(720, 2)
        Me.btnImportMatrix.Name = "btnImportMatrix"
        Me.btnImportMatrix.Size = New System.Drawing.Size(64, 25)
        Me.btnImportMatrix.TabIndex = 0
        Me.btnImportMatrix.Text = "Import"
        Me.btnImportMatrix.Visible = False
        '
        'txtbMatrix
        '
        Me.txtbMatrix.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtbMatrix.Location = New System.Drawing.Point(160, 4)
        Me.txtbMatrix.Name = "txtbMatrix"
        Me.txtbMatrix.Size = New System.Drawing.Size(560, 20)
        Me.txtbMatrix.TabIndex = 0
        Me.txtbMatrix.Text = ""
        Me.txtbMatrix.Visible = False
        '
        'frmCorCoefBetweenUnits
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(794, 424)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlBotton)
        Me.Controls.Add(Me.pnlBase)
        Me.Controls.Add(Me.lblTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCorCoefBetweenUnits"
        Me.Text = "Correlation Coefficient"
        Me.PnlCh16.ResumeLayout(False)
        Me.PnlCh15.ResumeLayout(False)
        Me.PnlCh14.ResumeLayout(False)
        Me.PnlCh13.ResumeLayout(False)
        Me.PnlCh12.ResumeLayout(False)
        Me.PnlCh11.ResumeLayout(False)
        Me.PnlCh10.ResumeLayout(False)
        Me.PnlCh09.ResumeLayout(False)
        Me.PnlCh08.ResumeLayout(False)
        Me.PnlCh07.ResumeLayout(False)
        Me.PnlCh06.ResumeLayout(False)
        Me.PnlCh05.ResumeLayout(False)
        Me.PnlCh04.ResumeLayout(False)
        Me.PnlCh03.ResumeLayout(False)
        Me.PnlCh02.ResumeLayout(False)
        Me.PnlCh01.ResumeLayout(False)
        Me.pnlBotton.ResumeLayout(False)
        Me.pnlRange.ResumeLayout(False)
        Me.pnlBase.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
