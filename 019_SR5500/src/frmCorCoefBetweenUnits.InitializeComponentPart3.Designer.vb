Option Strict Off
Option Explicit On

Imports System.Math

Partial Public Class frmCorCoefBetweenUnits
    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "
	'This call is required by the Windows Form Designer.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart3()
		'
		'txtbcCorCoefCh11Ch07
		'
		Me.txtbcCorCoefCh11Ch07.Name = "txtbcCorCoefCh11Ch07"
		Me.txtbcCorCoefCh11Ch07.ParmID = Nothing
		Me.txtbcCorCoefCh11Ch07.ParmName = Nothing
		Me.txtbcCorCoefCh11Ch07.Size = New System.Drawing.Size(48, 20)
		Me.txtbcCorCoefCh11Ch07.TabIndex = 6
		Me.txtbcCorCoefCh11Ch07.Text = ""
		Me.txtbcCorCoefCh11Ch07.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'txtbcCorCoefCh11Ch06
		'
		Me.txtbcCorCoefCh11Ch06.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Digital
		Me.txtbcCorCoefCh11Ch06.Location = New System.Drawing.Point(296, 0)
		Me.txtbcCorCoefCh11Ch06.MaxVals = Nothing
		Me.txtbcCorCoefCh11Ch06.MinVals = Nothing
		Me.txtbcCorCoefCh11Ch06.Name = "txtbcCorCoefCh11Ch06"
		Me.txtbcCorCoefCh11Ch06.ParmID = Nothing
		Me.txtbcCorCoefCh11Ch06.ParmName = Nothing
		Me.txtbcCorCoefCh11Ch06.Size = New System.Drawing.Size(48, 20)
		Me.txtbcCorCoefCh11Ch06.TabIndex = 5
		Me.txtbcCorCoefCh11Ch06.Text = ""
		Me.txtbcCorCoefCh11Ch06.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'txtbcCorCoefCh11Ch05
		'
		Me.txtbcCorCoefCh11Ch05.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Digital
		Me.txtbcCorCoefCh11Ch05.Location = New System.Drawing.Point(248, 0)
		Me.txtbcCorCoefCh11Ch05.MaxVals = Nothing
		Me.txtbcCorCoefCh11Ch05.MinVals = Nothing
		Me.txtbcCorCoefCh11Ch05.Name = "txtbcCorCoefCh11Ch05"
		Me.txtbcCorCoefCh11Ch05.ParmID = Nothing
		Me.txtbcCorCoefCh11Ch05.ParmName = Nothing
		Me.txtbcCorCoefCh11Ch05.Size = New System.Drawing.Size(48, 20)
		Me.txtbcCorCoefCh11Ch05.TabIndex = 4
		Me.txtbcCorCoefCh11Ch05.Text = ""
		Me.txtbcCorCoefCh11Ch05.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'txtbcCorCoefCh11Ch04
		'
		Me.txtbcCorCoefCh11Ch04.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Digital
		Me.txtbcCorCoefCh11Ch04.Location = New System.Drawing.Point(200, 0)
		Me.txtbcCorCoefCh11Ch04.MaxVals = Nothing
		Me.txtbcCorCoefCh11Ch04.MinVals = Nothing
		Me.txtbcCorCoefCh11Ch04.Name = "txtbcCorCoefCh11Ch04"
		Me.txtbcCorCoefCh11Ch04.ParmID = Nothing
		Me.txtbcCorCoefCh11Ch04.ParmName = Nothing
		Me.txtbcCorCoefCh11Ch04.Size = New System.Drawing.Size(48, 20)
		Me.txtbcCorCoefCh11Ch04.TabIndex = 3
		Me.txtbcCorCoefCh11Ch04.Text = ""
		Me.txtbcCorCoefCh11Ch04.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'txtbcCorCoefCh11Ch03
		'
		Me.txtbcCorCoefCh11Ch03.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Digital
		Me.txtbcCorCoefCh11Ch03.Location = New System.Drawing.Point(152, 0)
		Me.txtbcCorCoefCh11Ch03.MaxVals = Nothing
		Me.txtbcCorCoefCh11Ch03.MinVals = Nothing
		Me.txtbcCorCoefCh11Ch03.Name = "txtbcCorCoefCh11Ch03"
		Me.txtbcCorCoefCh11Ch03.ParmID = Nothing
		Me.txtbcCorCoefCh11Ch03.ParmName = Nothing
		Me.txtbcCorCoefCh11Ch03.Size = New System.Drawing.Size(48, 20)
		Me.txtbcCorCoefCh11Ch03.TabIndex = 2
		Me.txtbcCorCoefCh11Ch03.Text = ""
		Me.txtbcCorCoefCh11Ch03.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'txtbcCorCoefCh11Ch02
		'
		Me.txtbcCorCoefCh11Ch02.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Digital
		Me.txtbcCorCoefCh11Ch02.Location = New System.Drawing.Point(104, 0)
		Me.txtbcCorCoefCh11Ch02.MaxVals = Nothing
		Me.txtbcCorCoefCh11Ch02.MinVals = Nothing
		Me.txtbcCorCoefCh11Ch02.Name = "txtbcCorCoefCh11Ch02"
		Me.txtbcCorCoefCh11Ch02.ParmID = Nothing
		Me.txtbcCorCoefCh11Ch02.ParmName = Nothing
		Me.txtbcCorCoefCh11Ch02.Size = New System.Drawing.Size(48, 20)
		Me.txtbcCorCoefCh11Ch02.TabIndex = 1
		Me.txtbcCorCoefCh11Ch02.Text = ""
		Me.txtbcCorCoefCh11Ch02.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'txtbcCorCoefCh11Ch01
		'
		Me.txtbcCorCoefCh11Ch01.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Digital
		Me.txtbcCorCoefCh11Ch01.Location = New System.Drawing.Point(56, 0)
		Me.txtbcCorCoefCh11Ch01.MaxVals = Nothing
		Me.txtbcCorCoefCh11Ch01.MinVals = Nothing
		Me.txtbcCorCoefCh11Ch01.Name = "txtbcCorCoefCh11Ch01"
		Me.txtbcCorCoefCh11Ch01.ParmID = Nothing
		Me.txtbcCorCoefCh11Ch01.ParmName = Nothing
		Me.txtbcCorCoefCh11Ch01.Size = New System.Drawing.Size(48, 20)
		Me.txtbcCorCoefCh11Ch01.TabIndex = 0
		Me.txtbcCorCoefCh11Ch01.Text = ""
		Me.txtbcCorCoefCh11Ch01.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'lbl_Ch11
		'
		Me.lbl_Ch11.BackColor = System.Drawing.Color.Blue
		Me.lbl_Ch11.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.lbl_Ch11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbl_Ch11.ForeColor = System.Drawing.Color.White
		Me.lbl_Ch11.Location = New System.Drawing.Point(8, 0)
		Me.lbl_Ch11.Name = "lbl_Ch11"
		Me.lbl_Ch11.Size = New System.Drawing.Size(48, 20)
		Me.lbl_Ch11.TabIndex = 27
		Me.lbl_Ch11.Text = "U6 Ch1"
		Me.lbl_Ch11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'PnlCh10
		'
		Me.PnlCh10.BackColor = System.Drawing.SystemColors.Control
		Me.PnlCh10.Controls.Add(Me.txtbcCorCoefCh10Ch09)
		Me.PnlCh10.Controls.Add(Me.txtbcCorCoefCh10Ch08)
		Me.PnlCh10.Controls.Add(Me.txtbcCorCoefCh10Ch07)
		Me.PnlCh10.Controls.Add(Me.txtbcCorCoefCh10Ch06)
		Me.PnlCh10.Controls.Add(Me.txtbcCorCoefCh10Ch05)
		Me.PnlCh10.Controls.Add(Me.txtbcCorCoefCh10Ch04)
		Me.PnlCh10.Controls.Add(Me.txtbcCorCoefCh10Ch03)
		Me.PnlCh10.Controls.Add(Me.txtbcCorCoefCh10Ch02)
		Me.PnlCh10.Controls.Add(Me.txtbcCorCoefCh10Ch01)
		Me.PnlCh10.Controls.Add(Me.lbl_Ch10)
		Me.PnlCh10.Controls.Add(Me.lblCh10)
		Me.PnlCh10.ForeColor = System.Drawing.SystemColors.ControlText
		Me.PnlCh10.Location = New System.Drawing.Point(0, 198)
		Me.PnlCh10.Name = "PnlCh10"
		Me.PnlCh10.Size = New System.Drawing.Size(536, 24)
		Me.PnlCh10.TabIndex = 9
		'
		'txtbcCorCoefCh10Ch09
		'
		Me.txtbcCorCoefCh10Ch09.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Digital
		Me.txtbcCorCoefCh10Ch09.Location = New System.Drawing.Point(440, 2)
		Me.txtbcCorCoefCh10Ch09.MaxVals = Nothing
		Me.txtbcCorCoefCh10Ch09.MinVals = Nothing
		Me.txtbcCorCoefCh10Ch09.Name = "txtbcCorCoefCh10Ch09"
		Me.txtbcCorCoefCh10Ch09.ParmID = Nothing
		Me.txtbcCorCoefCh10Ch09.ParmName = Nothing
		Me.txtbcCorCoefCh10Ch09.Size = New System.Drawing.Size(48, 20)
		Me.txtbcCorCoefCh10Ch09.TabIndex = 8
		Me.txtbcCorCoefCh10Ch09.Text = ""
		Me.txtbcCorCoefCh10Ch09.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'txtbcCorCoefCh10Ch08
		'
		Me.txtbcCorCoefCh10Ch08.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Digital
		Me.txtbcCorCoefCh10Ch08.Location = New System.Drawing.Point(392, 2)
		Me.txtbcCorCoefCh10Ch08.MaxVals = Nothing
		Me.txtbcCorCoefCh10Ch08.MinVals = Nothing
		Me.txtbcCorCoefCh10Ch08.Name = "txtbcCorCoefCh10Ch08"
		Me.txtbcCorCoefCh10Ch08.ParmID = Nothing
		Me.txtbcCorCoefCh10Ch08.ParmName = Nothing
		Me.txtbcCorCoefCh10Ch08.Size = New System.Drawing.Size(48, 20)
		Me.txtbcCorCoefCh10Ch08.TabIndex = 7
		Me.txtbcCorCoefCh10Ch08.Text = ""
		Me.txtbcCorCoefCh10Ch08.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'txtbcCorCoefCh10Ch07
		'
		Me.txtbcCorCoefCh10Ch07.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Digital
		Me.txtbcCorCoefCh10Ch07.Location = New System.Drawing.Point(344, 2)
		Me.txtbcCorCoefCh10Ch07.MaxVals = Nothing
		Me.txtbcCorCoefCh10Ch07.MinVals = Nothing
		Me.txtbcCorCoefCh10Ch07.Name = "txtbcCorCoefCh10Ch07"
		Me.txtbcCorCoefCh10Ch07.ParmID = Nothing
		Me.txtbcCorCoefCh10Ch07.ParmName = Nothing
		Me.txtbcCorCoefCh10Ch07.Size = New System.Drawing.Size(48, 20)
		Me.txtbcCorCoefCh10Ch07.TabIndex = 6
		Me.txtbcCorCoefCh10Ch07.Text = ""
		Me.txtbcCorCoefCh10Ch07.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'txtbcCorCoefCh10Ch06
		'
		Me.txtbcCorCoefCh10Ch06.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Digital
		Me.txtbcCorCoefCh10Ch06.Location = New System.Drawing.Point(296, 2)
		Me.txtbcCorCoefCh10Ch06.MaxVals = Nothing
		Me.txtbcCorCoefCh10Ch06.MinVals = Nothing
		Me.txtbcCorCoefCh10Ch06.Name = "txtbcCorCoefCh10Ch06"
		Me.txtbcCorCoefCh10Ch06.ParmID = Nothing
		Me.txtbcCorCoefCh10Ch06.ParmName = Nothing
		Me.txtbcCorCoefCh10Ch06.Size = New System.Drawing.Size(48, 20)
		Me.txtbcCorCoefCh10Ch06.TabIndex = 5
		Me.txtbcCorCoefCh10Ch06.Text = ""
		Me.txtbcCorCoefCh10Ch06.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'txtbcCorCoefCh10Ch05
		'
		Me.txtbcCorCoefCh10Ch05.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Digital
		Me.txtbcCorCoefCh10Ch05.Location = New System.Drawing.Point(248, 2)
		Me.txtbcCorCoefCh10Ch05.MaxVals = Nothing
		Me.txtbcCorCoefCh10Ch05.MinVals = Nothing
		Me.txtbcCorCoefCh10Ch05.Name = "txtbcCorCoefCh10Ch05"
		Me.txtbcCorCoefCh10Ch05.ParmID = Nothing
		Me.txtbcCorCoefCh10Ch05.ParmName = Nothing
		Me.txtbcCorCoefCh10Ch05.Size = New System.Drawing.Size(48, 20)
		Me.txtbcCorCoefCh10Ch05.TabIndex = 4
		Me.txtbcCorCoefCh10Ch05.Text = ""
		Me.txtbcCorCoefCh10Ch05.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'txtbcCorCoefCh10Ch04
		'
		Me.txtbcCorCoefCh10Ch04.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Digital
		Me.txtbcCorCoefCh10Ch04.Location = New System.Drawing.Point(200, 2)
		Me.txtbcCorCoefCh10Ch04.MaxVals = Nothing
		Me.txtbcCorCoefCh10Ch04.MinVals = Nothing
		Me.txtbcCorCoefCh10Ch04.Name = "txtbcCorCoefCh10Ch04"
		Me.txtbcCorCoefCh10Ch04.ParmID = Nothing
		Me.txtbcCorCoefCh10Ch04.ParmName = Nothing
		Me.txtbcCorCoefCh10Ch04.Size = New System.Drawing.Size(48, 20)
		Me.txtbcCorCoefCh10Ch04.TabIndex = 3
		Me.txtbcCorCoefCh10Ch04.Text = ""
		Me.txtbcCorCoefCh10Ch04.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'txtbcCorCoefCh10Ch03
		'
		Me.txtbcCorCoefCh10Ch03.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Digital
		Me.txtbcCorCoefCh10Ch03.Location = New System.Drawing.Point(152, 2)
		Me.txtbcCorCoefCh10Ch03.MaxVals = Nothing
		Me.txtbcCorCoefCh10Ch03.MinVals = Nothing
		Me.txtbcCorCoefCh10Ch03.Name = "txtbcCorCoefCh10Ch03"
		Me.txtbcCorCoefCh10Ch03.ParmID = Nothing
		Me.txtbcCorCoefCh10Ch03.ParmName = Nothing
		Me.txtbcCorCoefCh10Ch03.Size = New System.Drawing.Size(48, 20)
		Me.txtbcCorCoefCh10Ch03.TabIndex = 2
		Me.txtbcCorCoefCh10Ch03.Text = ""
		Me.txtbcCorCoefCh10Ch03.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'txtbcCorCoefCh10Ch02
		'
		Me.txtbcCorCoefCh10Ch02.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Digital
		Me.txtbcCorCoefCh10Ch02.Location = New System.Drawing.Point(104, 2)
		Me.txtbcCorCoefCh10Ch02.MaxVals = Nothing
		Me.txtbcCorCoefCh10Ch02.MinVals = Nothing
		Me.txtbcCorCoefCh10Ch02.Name = "txtbcCorCoefCh10Ch02"
		Me.txtbcCorCoefCh10Ch02.ParmID = Nothing
		Me.txtbcCorCoefCh10Ch02.ParmName = Nothing
		Me.txtbcCorCoefCh10Ch02.Size = New System.Drawing.Size(48, 20)
		Me.txtbcCorCoefCh10Ch02.TabIndex = 1
		Me.txtbcCorCoefCh10Ch02.Text = ""
		Me.txtbcCorCoefCh10Ch02.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'txtbcCorCoefCh10Ch01
		'
		Me.txtbcCorCoefCh10Ch01.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Digital
		Me.txtbcCorCoefCh10Ch01.Location = New System.Drawing.Point(56, 2)
		Me.txtbcCorCoefCh10Ch01.MaxVals = Nothing
		Me.txtbcCorCoefCh10Ch01.MinVals = Nothing
		Me.txtbcCorCoefCh10Ch01.Name = "txtbcCorCoefCh10Ch01"
		Me.txtbcCorCoefCh10Ch01.ParmID = Nothing
		Me.txtbcCorCoefCh10Ch01.ParmName = Nothing
		Me.txtbcCorCoefCh10Ch01.Size = New System.Drawing.Size(48, 20)
		Me.txtbcCorCoefCh10Ch01.TabIndex = 0
		Me.txtbcCorCoefCh10Ch01.Text = ""
		Me.txtbcCorCoefCh10Ch01.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'lbl_Ch10
		'
		Me.lbl_Ch10.BackColor = System.Drawing.Color.Blue
		Me.lbl_Ch10.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.lbl_Ch10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbl_Ch10.ForeColor = System.Drawing.Color.White
		Me.lbl_Ch10.Location = New System.Drawing.Point(8, 2)
		Me.lbl_Ch10.Name = "lbl_Ch10"
		Me.lbl_Ch10.Size = New System.Drawing.Size(48, 20)
		Me.lbl_Ch10.TabIndex = 27
		Me.lbl_Ch10.Text = "U5 Ch2"
		Me.lbl_Ch10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'lblCh10
		'
		Me.lblCh10.BackColor = System.Drawing.Color.Lime
		Me.lblCh10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblCh10.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.lblCh10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblCh10.Location = New System.Drawing.Point(488, 2)
		Me.lblCh10.Name = "lblCh10"
		Me.lblCh10.Size = New System.Drawing.Size(48, 20)
		Me.lblCh10.TabIndex = 36
		Me.lblCh10.Text = "U5 Ch2"
		Me.lblCh10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'PnlCh09
		'
		Me.PnlCh09.BackColor = System.Drawing.SystemColors.Control
		Me.PnlCh09.Controls.Add(Me.lblCh09)
		Me.PnlCh09.Controls.Add(Me.txtbcCorCoefCh09Ch08)
		Me.PnlCh09.Controls.Add(Me.txtbcCorCoefCh09Ch07)
		Me.PnlCh09.Controls.Add(Me.txtbcCorCoefCh09Ch06)
		Me.PnlCh09.Controls.Add(Me.txtbcCorCoefCh09Ch05)
		Me.PnlCh09.Controls.Add(Me.txtbcCorCoefCh09Ch04)
		Me.PnlCh09.Controls.Add(Me.txtbcCorCoefCh09Ch03)
		Me.PnlCh09.Controls.Add(Me.txtbcCorCoefCh09Ch02)
		Me.PnlCh09.Controls.Add(Me.txtbcCorCoefCh09Ch01)
		Me.PnlCh09.Controls.Add(Me.lbl_Ch09)
		Me.PnlCh09.ForeColor = System.Drawing.SystemColors.ControlText
		Me.PnlCh09.Location = New System.Drawing.Point(0, 176)
		Me.PnlCh09.Name = "PnlCh09"
		Me.PnlCh09.Size = New System.Drawing.Size(488, 24)
		Me.PnlCh09.TabIndex = 8
		'
		'lblCh09
		'
		Me.lblCh09.BackColor = System.Drawing.Color.Lime
		Me.lblCh09.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblCh09.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.lblCh09.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblCh09.Location = New System.Drawing.Point(440, 2)
		Me.lblCh09.Name = "lblCh09"
		Me.lblCh09.Size = New System.Drawing.Size(48, 20)
		Me.lblCh09.TabIndex = 35
		Me.lblCh09.Text = "U5 Ch1"
		Me.lblCh09.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'txtbcCorCoefCh09Ch08
		'
		Me.txtbcCorCoefCh09Ch08.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Digital
		Me.txtbcCorCoefCh09Ch08.Location = New System.Drawing.Point(392, 2)
		Me.txtbcCorCoefCh09Ch08.MaxVals = Nothing
		Me.txtbcCorCoefCh09Ch08.MinVals = Nothing
		Me.txtbcCorCoefCh09Ch08.Name = "txtbcCorCoefCh09Ch08"
		Me.txtbcCorCoefCh09Ch08.ParmID = Nothing
		Me.txtbcCorCoefCh09Ch08.ParmName = Nothing
		Me.txtbcCorCoefCh09Ch08.Size = New System.Drawing.Size(48, 20)
		Me.txtbcCorCoefCh09Ch08.TabIndex = 7
		Me.txtbcCorCoefCh09Ch08.Text = ""
		Me.txtbcCorCoefCh09Ch08.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'txtbcCorCoefCh09Ch07
		'
		Me.txtbcCorCoefCh09Ch07.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Digital
		Me.txtbcCorCoefCh09Ch07.Location = New System.Drawing.Point(344, 2)
		Me.txtbcCorCoefCh09Ch07.MaxVals = Nothing
		Me.txtbcCorCoefCh09Ch07.MinVals = Nothing
		Me.txtbcCorCoefCh09Ch07.Name = "txtbcCorCoefCh09Ch07"
		Me.txtbcCorCoefCh09Ch07.ParmID = Nothing
		Me.txtbcCorCoefCh09Ch07.ParmName = Nothing
		Me.txtbcCorCoefCh09Ch07.Size = New System.Drawing.Size(48, 20)
		Me.txtbcCorCoefCh09Ch07.TabIndex = 6
		Me.txtbcCorCoefCh09Ch07.Text = ""
		Me.txtbcCorCoefCh09Ch07.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'txtbcCorCoefCh09Ch06
		'
		Me.txtbcCorCoefCh09Ch06.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Digital
		Me.txtbcCorCoefCh09Ch06.Location = New System.Drawing.Point(296, 2)
		Me.txtbcCorCoefCh09Ch06.MaxVals = Nothing
		Me.txtbcCorCoefCh09Ch06.MinVals = Nothing
		Me.txtbcCorCoefCh09Ch06.Name = "txtbcCorCoefCh09Ch06"
		Me.txtbcCorCoefCh09Ch06.ParmID = Nothing
		Me.txtbcCorCoefCh09Ch06.ParmName = Nothing
		Me.txtbcCorCoefCh09Ch06.Size = New System.Drawing.Size(48, 20)
		Me.txtbcCorCoefCh09Ch06.TabIndex = 5
		Me.txtbcCorCoefCh09Ch06.Text = ""
		Me.txtbcCorCoefCh09Ch06.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'txtbcCorCoefCh09Ch05
		'
		Me.txtbcCorCoefCh09Ch05.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Digital
		Me.txtbcCorCoefCh09Ch05.Location = New System.Drawing.Point(248, 2)
		Me.txtbcCorCoefCh09Ch05.MaxVals = Nothing
		Me.txtbcCorCoefCh09Ch05.MinVals = Nothing
		Me.txtbcCorCoefCh09Ch05.Name = "txtbcCorCoefCh09Ch05"
		Me.txtbcCorCoefCh09Ch05.ParmID = Nothing
		Me.txtbcCorCoefCh09Ch05.ParmName = Nothing
		Me.txtbcCorCoefCh09Ch05.Size = New System.Drawing.Size(48, 20)
		Me.txtbcCorCoefCh09Ch05.TabIndex = 4
		Me.txtbcCorCoefCh09Ch05.Text = ""
		Me.txtbcCorCoefCh09Ch05.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'txtbcCorCoefCh09Ch04
		'
		Me.txtbcCorCoefCh09Ch04.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Digital
		Me.txtbcCorCoefCh09Ch04.Location = New System.Drawing.Point(200, 2)
		Me.txtbcCorCoefCh09Ch04.MaxVals = Nothing
		Me.txtbcCorCoefCh09Ch04.MinVals = Nothing
		Me.txtbcCorCoefCh09Ch04.Name = "txtbcCorCoefCh09Ch04"
		Me.txtbcCorCoefCh09Ch04.ParmID = Nothing
		Me.txtbcCorCoefCh09Ch04.ParmName = Nothing
		Me.txtbcCorCoefCh09Ch04.Size = New System.Drawing.Size(48, 20)
		Me.txtbcCorCoefCh09Ch04.TabIndex = 3
		Me.txtbcCorCoefCh09Ch04.Text = ""
		Me.txtbcCorCoefCh09Ch04.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'txtbcCorCoefCh09Ch03
		'
		Me.txtbcCorCoefCh09Ch03.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Digital
		Me.txtbcCorCoefCh09Ch03.Location = New System.Drawing.Point(152, 2)
		Me.txtbcCorCoefCh09Ch03.MaxVals = Nothing
		Me.txtbcCorCoefCh09Ch03.MinVals = Nothing
		Me.txtbcCorCoefCh09Ch03.Name = "txtbcCorCoefCh09Ch03"
		Me.txtbcCorCoefCh09Ch03.ParmID = Nothing
		Me.txtbcCorCoefCh09Ch03.ParmName = Nothing
		Me.txtbcCorCoefCh09Ch03.Size = New System.Drawing.Size(48, 20)
		Me.txtbcCorCoefCh09Ch03.TabIndex = 2
		Me.txtbcCorCoefCh09Ch03.Text = ""
		Me.txtbcCorCoefCh09Ch03.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'txtbcCorCoefCh09Ch02
		'
		Me.txtbcCorCoefCh09Ch02.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Digital
		Me.txtbcCorCoefCh09Ch02.Location = New System.Drawing.Point(104, 2)
		Me.txtbcCorCoefCh09Ch02.MaxVals = Nothing
		Me.txtbcCorCoefCh09Ch02.MinVals = Nothing
		Me.txtbcCorCoefCh09Ch02.Name = "txtbcCorCoefCh09Ch02"
		Me.txtbcCorCoefCh09Ch02.ParmID = Nothing
		Me.txtbcCorCoefCh09Ch02.ParmName = Nothing
		Me.txtbcCorCoefCh09Ch02.Size = New System.Drawing.Size(48, 20)
		Me.txtbcCorCoefCh09Ch02.TabIndex = 1
		Me.txtbcCorCoefCh09Ch02.Text = ""
		Me.txtbcCorCoefCh09Ch02.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'txtbcCorCoefCh09Ch01
		'
		Me.txtbcCorCoefCh09Ch01.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Digital
		Me.txtbcCorCoefCh09Ch01.Location = New System.Drawing.Point(56, 2)
		Me.txtbcCorCoefCh09Ch01.MaxVals = Nothing
		Me.txtbcCorCoefCh09Ch01.MinVals = Nothing
		Me.txtbcCorCoefCh09Ch01.Name = "txtbcCorCoefCh09Ch01"
		Me.txtbcCorCoefCh09Ch01.ParmID = Nothing
		Me.txtbcCorCoefCh09Ch01.ParmName = Nothing
		Me.txtbcCorCoefCh09Ch01.Size = New System.Drawing.Size(48, 20)
		Me.txtbcCorCoefCh09Ch01.TabIndex = 0
		Me.txtbcCorCoefCh09Ch01.Text = ""
		Me.txtbcCorCoefCh09Ch01.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'lbl_Ch09
		'
		Me.lbl_Ch09.BackColor = System.Drawing.Color.Blue
		Me.lbl_Ch09.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.lbl_Ch09.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbl_Ch09.ForeColor = System.Drawing.Color.White
		Me.lbl_Ch09.Location = New System.Drawing.Point(8, 2)
		Me.lbl_Ch09.Name = "lbl_Ch09"
		Me.lbl_Ch09.Size = New System.Drawing.Size(48, 20)
		Me.lbl_Ch09.TabIndex = 27
		Me.lbl_Ch09.Text = "U5 Ch1"
		Me.lbl_Ch09.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'PnlCh08
		'
		Me.PnlCh08.BackColor = System.Drawing.SystemColors.Control
		Me.PnlCh08.Controls.Add(Me.txtbcCorCoefCh08Ch07)
		Me.PnlCh08.Controls.Add(Me.txtbcCorCoefCh08Ch06)
		Me.PnlCh08.Controls.Add(Me.txtbcCorCoefCh08Ch05)
		Me.PnlCh08.Controls.Add(Me.txtbcCorCoefCh08Ch04)
		Me.PnlCh08.Controls.Add(Me.txtbcCorCoefCh08Ch03)
		Me.PnlCh08.Controls.Add(Me.txtbcCorCoefCh08Ch02)
		Me.PnlCh08.Controls.Add(Me.txtbcCorCoefCh08Ch01)
		Me.PnlCh08.Controls.Add(Me.lbl_Ch08)
		Me.PnlCh08.Controls.Add(Me.lblCh08)
		Me.PnlCh08.ForeColor = System.Drawing.SystemColors.ControlText
		Me.PnlCh08.Location = New System.Drawing.Point(0, 156)
		Me.PnlCh08.Name = "PnlCh08"
		Me.PnlCh08.Size = New System.Drawing.Size(440, 24)
		Me.PnlCh08.TabIndex = 7
		'
		'txtbcCorCoefCh08Ch07
		'
		Me.txtbcCorCoefCh08Ch07.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Digital
		Me.txtbcCorCoefCh08Ch07.Location = New System.Drawing.Point(344, 0)
		Me.txtbcCorCoefCh08Ch07.MaxVals = Nothing
		Me.txtbcCorCoefCh08Ch07.MinVals = Nothing
		Me.txtbcCorCoefCh08Ch07.Name = "txtbcCorCoefCh08Ch07"
		Me.txtbcCorCoefCh08Ch07.ParmID = Nothing
		Me.txtbcCorCoefCh08Ch07.ParmName = Nothing
		Me.txtbcCorCoefCh08Ch07.Size = New System.Drawing.Size(48, 20)
		Me.txtbcCorCoefCh08Ch07.TabIndex = 6
		Me.txtbcCorCoefCh08Ch07.Text = ""
		Me.txtbcCorCoefCh08Ch07.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'txtbcCorCoefCh08Ch06
		'
		Me.txtbcCorCoefCh08Ch06.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Digital
		Me.txtbcCorCoefCh08Ch06.Location = New System.Drawing.Point(296, 0)
		Me.txtbcCorCoefCh08Ch06.MaxVals = Nothing
		Me.txtbcCorCoefCh08Ch06.MinVals = Nothing
		Me.txtbcCorCoefCh08Ch06.Name = "txtbcCorCoefCh08Ch06"
		Me.txtbcCorCoefCh08Ch06.ParmID = Nothing
		Me.txtbcCorCoefCh08Ch06.ParmName = Nothing
		Me.txtbcCorCoefCh08Ch06.Size = New System.Drawing.Size(48, 20)
		Me.txtbcCorCoefCh08Ch06.TabIndex = 5
		Me.txtbcCorCoefCh08Ch06.Text = ""
		Me.txtbcCorCoefCh08Ch06.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'txtbcCorCoefCh08Ch05
		'
		Me.txtbcCorCoefCh08Ch05.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Digital
		Me.txtbcCorCoefCh08Ch05.Location = New System.Drawing.Point(248, 0)
		Me.txtbcCorCoefCh08Ch05.MaxVals = Nothing
		Me.txtbcCorCoefCh08Ch05.MinVals = Nothing
		Me.txtbcCorCoefCh08Ch05.Name = "txtbcCorCoefCh08Ch05"
		Me.txtbcCorCoefCh08Ch05.ParmID = Nothing
		Me.txtbcCorCoefCh08Ch05.ParmName = Nothing
		Me.txtbcCorCoefCh08Ch05.Size = New System.Drawing.Size(48, 20)
		Me.txtbcCorCoefCh08Ch05.TabIndex = 4
		Me.txtbcCorCoefCh08Ch05.Text = ""
		Me.txtbcCorCoefCh08Ch05.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'txtbcCorCoefCh08Ch04
		'
		Me.txtbcCorCoefCh08Ch04.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Digital
		Me.txtbcCorCoefCh08Ch04.Location = New System.Drawing.Point(200, 0)
		Me.txtbcCorCoefCh08Ch04.MaxVals = Nothing
		Me.txtbcCorCoefCh08Ch04.MinVals = Nothing
		Me.txtbcCorCoefCh08Ch04.Name = "txtbcCorCoefCh08Ch04"
		Me.txtbcCorCoefCh08Ch04.ParmID = Nothing
		Me.txtbcCorCoefCh08Ch04.ParmName = Nothing
		Me.txtbcCorCoefCh08Ch04.Size = New System.Drawing.Size(48, 20)
		Me.txtbcCorCoefCh08Ch04.TabIndex = 3
		Me.txtbcCorCoefCh08Ch04.Text = ""
		Me.txtbcCorCoefCh08Ch04.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'txtbcCorCoefCh08Ch03
		'
		Me.txtbcCorCoefCh08Ch03.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Digital
		Me.txtbcCorCoefCh08Ch03.Location = New System.Drawing.Point(152, 0)
		Me.txtbcCorCoefCh08Ch03.MaxVals = Nothing
		Me.txtbcCorCoefCh08Ch03.MinVals = Nothing
		Me.txtbcCorCoefCh08Ch03.Name = "txtbcCorCoefCh08Ch03"
		Me.txtbcCorCoefCh08Ch03.ParmID = Nothing
		Me.txtbcCorCoefCh08Ch03.ParmName = Nothing
		Me.txtbcCorCoefCh08Ch03.Size = New System.Drawing.Size(48, 20)
		Me.txtbcCorCoefCh08Ch03.TabIndex = 2
		Me.txtbcCorCoefCh08Ch03.Text = ""
		Me.txtbcCorCoefCh08Ch03.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'txtbcCorCoefCh08Ch02
		'
		Me.txtbcCorCoefCh08Ch02.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Digital
		Me.txtbcCorCoefCh08Ch02.Location = New System.Drawing.Point(104, 0)
		Me.txtbcCorCoefCh08Ch02.MaxVals = Nothing
		Me.txtbcCorCoefCh08Ch02.MinVals = Nothing
		Me.txtbcCorCoefCh08Ch02.Name = "txtbcCorCoefCh08Ch02"
		Me.txtbcCorCoefCh08Ch02.ParmID = Nothing
		Me.txtbcCorCoefCh08Ch02.ParmName = Nothing
		Me.txtbcCorCoefCh08Ch02.Size = New System.Drawing.Size(48, 20)
		Me.txtbcCorCoefCh08Ch02.TabIndex = 1
		Me.txtbcCorCoefCh08Ch02.Text = ""
		Me.txtbcCorCoefCh08Ch02.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'txtbcCorCoefCh08Ch01
		'
		Me.txtbcCorCoefCh08Ch01.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Digital
		Me.txtbcCorCoefCh08Ch01.Location = New System.Drawing.Point(56, 0)
		Me.txtbcCorCoefCh08Ch01.MaxVals = Nothing
		Me.txtbcCorCoefCh08Ch01.MinVals = Nothing
		Me.txtbcCorCoefCh08Ch01.Name = "txtbcCorCoefCh08Ch01"
		Me.txtbcCorCoefCh08Ch01.ParmID = Nothing
		Me.txtbcCorCoefCh08Ch01.ParmName = Nothing
		Me.txtbcCorCoefCh08Ch01.Size = New System.Drawing.Size(48, 20)
		Me.txtbcCorCoefCh08Ch01.TabIndex = 0
		Me.txtbcCorCoefCh08Ch01.Text = ""
		Me.txtbcCorCoefCh08Ch01.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'lbl_Ch08
		'
		Me.lbl_Ch08.BackColor = System.Drawing.Color.Blue
		Me.lbl_Ch08.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.lbl_Ch08.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbl_Ch08.ForeColor = System.Drawing.Color.White
		Me.lbl_Ch08.Location = New System.Drawing.Point(8, 0)
		Me.lbl_Ch08.Name = "lbl_Ch08"
		Me.lbl_Ch08.Size = New System.Drawing.Size(48, 20)
		Me.lbl_Ch08.TabIndex = 27
		Me.lbl_Ch08.Text = "U4 Ch2"
		Me.lbl_Ch08.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'lblCh08
		'
		Me.lblCh08.BackColor = System.Drawing.Color.Lime
		Me.lblCh08.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblCh08.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.lblCh08.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblCh08.Location = New System.Drawing.Point(392, 0)
		Me.lblCh08.Name = "lblCh08"
		Me.lblCh08.Size = New System.Drawing.Size(48, 20)
		Me.lblCh08.TabIndex = 33
		Me.lblCh08.Text = "U4 Ch2"
		Me.lblCh08.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'PnlCh07
		'
		Me.PnlCh07.BackColor = System.Drawing.SystemColors.Control
		Me.PnlCh07.Controls.Add(Me.txtbcCorCoefCh07Ch06)
		Me.PnlCh07.Controls.Add(Me.txtbcCorCoefCh07Ch05)
		Me.PnlCh07.Controls.Add(Me.txtbcCorCoefCh07Ch04)
		Me.PnlCh07.Controls.Add(Me.txtbcCorCoefCh07Ch03)
		Me.PnlCh07.Controls.Add(Me.txtbcCorCoefCh07Ch02)
		Me.PnlCh07.Controls.Add(Me.txtbcCorCoefCh07Ch01)
		Me.PnlCh07.Controls.Add(Me.lbl_Ch07)
		Me.PnlCh07.Controls.Add(Me.lblCh07)
		Me.PnlCh07.ForeColor = System.Drawing.SystemColors.ControlText
		Me.PnlCh07.Location = New System.Drawing.Point(0, 132)
		Me.PnlCh07.Name = "PnlCh07"
		Me.PnlCh07.Size = New System.Drawing.Size(392, 24)
		Me.PnlCh07.TabIndex = 6
		'
		'txtbcCorCoefCh07Ch06
		'
		Me.txtbcCorCoefCh07Ch06.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Digital
		Me.txtbcCorCoefCh07Ch06.Location = New System.Drawing.Point(296, 2)
		Me.txtbcCorCoefCh07Ch06.MaxVals = Nothing
		Me.txtbcCorCoefCh07Ch06.MinVals = Nothing
		Me.txtbcCorCoefCh07Ch06.Name = "txtbcCorCoefCh07Ch06"
		Me.txtbcCorCoefCh07Ch06.ParmID = Nothing
		Me.txtbcCorCoefCh07Ch06.ParmName = Nothing
		Me.txtbcCorCoefCh07Ch06.Size = New System.Drawing.Size(48, 20)
		Me.txtbcCorCoefCh07Ch06.TabIndex = 5
		Me.txtbcCorCoefCh07Ch06.Text = ""
		Me.txtbcCorCoefCh07Ch06.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'txtbcCorCoefCh07Ch05
		'
		Me.txtbcCorCoefCh07Ch05.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Digital
		Me.txtbcCorCoefCh07Ch05.Location = New System.Drawing.Point(248, 2)
		Me.txtbcCorCoefCh07Ch05.MaxVals = Nothing
		Me.txtbcCorCoefCh07Ch05.MinVals = Nothing
		Me.txtbcCorCoefCh07Ch05.Name = "txtbcCorCoefCh07Ch05"
		Me.txtbcCorCoefCh07Ch05.ParmID = Nothing
		Me.txtbcCorCoefCh07Ch05.ParmName = Nothing
		Me.txtbcCorCoefCh07Ch05.Size = New System.Drawing.Size(48, 20)
		Me.txtbcCorCoefCh07Ch05.TabIndex = 4
		Me.txtbcCorCoefCh07Ch05.Text = ""
		Me.txtbcCorCoefCh07Ch05.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'txtbcCorCoefCh07Ch04
		'
		Me.txtbcCorCoefCh07Ch04.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Digital
		Me.txtbcCorCoefCh07Ch04.Location = New System.Drawing.Point(200, 2)
		Me.txtbcCorCoefCh07Ch04.MaxVals = Nothing
		Me.txtbcCorCoefCh07Ch04.MinVals = Nothing
		Me.txtbcCorCoefCh07Ch04.Name = "txtbcCorCoefCh07Ch04"
		Me.txtbcCorCoefCh07Ch04.ParmID = Nothing
		Me.txtbcCorCoefCh07Ch04.ParmName = Nothing
		Me.txtbcCorCoefCh07Ch04.Size = New System.Drawing.Size(48, 20)
		Me.txtbcCorCoefCh07Ch04.TabIndex = 3
		Me.txtbcCorCoefCh07Ch04.Text = ""
		Me.txtbcCorCoefCh07Ch04.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'txtbcCorCoefCh07Ch03
		'
		Me.txtbcCorCoefCh07Ch03.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Digital
		Me.txtbcCorCoefCh07Ch03.Location = New System.Drawing.Point(152, 2)
		Me.txtbcCorCoefCh07Ch03.MaxVals = Nothing
		Me.txtbcCorCoefCh07Ch03.MinVals = Nothing
		Me.txtbcCorCoefCh07Ch03.Name = "txtbcCorCoefCh07Ch03"
		Me.txtbcCorCoefCh07Ch03.ParmID = Nothing
		Me.txtbcCorCoefCh07Ch03.ParmName = Nothing
		Me.txtbcCorCoefCh07Ch03.Size = New System.Drawing.Size(48, 20)
		Me.txtbcCorCoefCh07Ch03.TabIndex = 2
		Me.txtbcCorCoefCh07Ch03.Text = ""
		Me.txtbcCorCoefCh07Ch03.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'txtbcCorCoefCh07Ch02
		'
		Me.txtbcCorCoefCh07Ch02.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Digital
		Me.txtbcCorCoefCh07Ch02.Location = New System.Drawing.Point(104, 2)
		Me.txtbcCorCoefCh07Ch02.MaxVals = Nothing
		Me.txtbcCorCoefCh07Ch02.MinVals = Nothing
		Me.txtbcCorCoefCh07Ch02.Name = "txtbcCorCoefCh07Ch02"
		Me.txtbcCorCoefCh07Ch02.ParmID = Nothing
		Me.txtbcCorCoefCh07Ch02.ParmName = Nothing
		Me.txtbcCorCoefCh07Ch02.Size = New System.Drawing.Size(48, 20)
		Me.txtbcCorCoefCh07Ch02.TabIndex = 1
		Me.txtbcCorCoefCh07Ch02.Text = ""
		Me.txtbcCorCoefCh07Ch02.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'txtbcCorCoefCh07Ch01
		'
		Me.txtbcCorCoefCh07Ch01.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Digital
		Me.txtbcCorCoefCh07Ch01.Location = New System.Drawing.Point(56, 2)
		Me.txtbcCorCoefCh07Ch01.MaxVals = Nothing
		Me.txtbcCorCoefCh07Ch01.MinVals = Nothing
		Me.txtbcCorCoefCh07Ch01.Name = "txtbcCorCoefCh07Ch01"
		Me.txtbcCorCoefCh07Ch01.ParmID = Nothing
		Me.txtbcCorCoefCh07Ch01.ParmName = Nothing
		Me.txtbcCorCoefCh07Ch01.Size = New System.Drawing.Size(48, 20)
		Me.txtbcCorCoefCh07Ch01.TabIndex = 0
		Me.txtbcCorCoefCh07Ch01.Text = ""
		Me.txtbcCorCoefCh07Ch01.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'lbl_Ch07
		'
		Me.lbl_Ch07.BackColor = System.Drawing.Color.Blue
		Me.lbl_Ch07.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.lbl_Ch07.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbl_Ch07.ForeColor = System.Drawing.Color.White
		Me.lbl_Ch07.Location = New System.Drawing.Point(8, 2)
		Me.lbl_Ch07.Name = "lbl_Ch07"
		Me.lbl_Ch07.Size = New System.Drawing.Size(48, 20)
		Me.lbl_Ch07.TabIndex = 27
		Me.lbl_Ch07.Text = "U4 Ch1"
		Me.lbl_Ch07.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'lblCh07
		'
		Me.lblCh07.BackColor = System.Drawing.Color.Lime
		Me.lblCh07.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblCh07.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.lblCh07.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblCh07.Location = New System.Drawing.Point(344, 2)
		Me.lblCh07.Name = "lblCh07"
		Me.lblCh07.Size = New System.Drawing.Size(48, 20)
		Me.lblCh07.TabIndex = 33
		Me.lblCh07.Text = "U4 Ch1"
		Me.lblCh07.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'PnlCh06
		'
		Me.PnlCh06.BackColor = System.Drawing.SystemColors.Control
		Me.PnlCh06.Controls.Add(Me.txtbcCorCoefCh06Ch05)
		Me.PnlCh06.Controls.Add(Me.txtbcCorCoefCh06Ch04)
		Me.PnlCh06.Controls.Add(Me.txtbcCorCoefCh06Ch03)
	End Sub
#End Region

End Class
