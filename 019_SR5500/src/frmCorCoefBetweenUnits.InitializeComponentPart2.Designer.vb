Option Strict On
Option Explicit On 

Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinGrid
Imports System.Math
Imports System.Runtime.Serialization.Formatters
Imports System.Runtime.Serialization.Formatters.Soap
Imports Infragistics.Win
Imports SR5500.MainForm
Imports SR5500.MainForm.ConfigTree

Imports SR5500.MainForm.ConfigTree.MainConfigNode.TestKitNode

'################################################################################
'################################################################################
Partial Public Class frmCorCoefBetweenUnits
    Inherits System.Windows.Forms.Form

    '=====================================================================
    'Part 2 of Windows Form Designer generated code
    '=====================================================================

    '=====================================================================
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    '=====================================================================
    <System.Diagnostics.DebuggerStepThrough()> _
   Private Sub InitializeComponentPart2()

        '################################
        '#    PnlCh14
        '################################
        Me.PnlCh14.TabIndex = 13
        '################################
        '#    lblCh14
        '################################
        Me.lblCh14.BackColor = System.Drawing.Color.Lime
        Me.lblCh14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCh14.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblCh14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCh14.Location = New System.Drawing.Point(680, 2)
        Me.lblCh14.Name = "lblCh14"
        Me.lblCh14.Size = New System.Drawing.Size(48, 20)
        Me.lblCh14.TabIndex = 40
        Me.lblCh14.Text = "U7 Ch2"
        Me.lblCh14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '################################
        '#    txtbcCorCoefCh14Ch13
        '################################
        Me.txtbcCorCoefCh14Ch13.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
        Me.txtbcCorCoefCh14Ch13.Location = New System.Drawing.Point(632, 2)
        Me.txtbcCorCoefCh14Ch13.MaxVals = Nothing
        Me.txtbcCorCoefCh14Ch13.MinVals = Nothing
        Me.txtbcCorCoefCh14Ch13.Name = "txtbcCorCoefCh14Ch13"
        Me.txtbcCorCoefCh14Ch13.ParmID = Nothing
        Me.txtbcCorCoefCh14Ch13.ParmName = Nothing
        Me.txtbcCorCoefCh14Ch13.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh14Ch13.TabIndex = 12
        Me.txtbcCorCoefCh14Ch13.Text = ""
        Me.txtbcCorCoefCh14Ch13.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '################################
        '#    txtbcCorCoefCh14Ch12
        '################################
        Me.txtbcCorCoefCh14Ch12.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
        Me.txtbcCorCoefCh14Ch12.Location = New System.Drawing.Point(584, 2)
        Me.txtbcCorCoefCh14Ch12.MaxVals = Nothing
        Me.txtbcCorCoefCh14Ch12.MinVals = Nothing
        Me.txtbcCorCoefCh14Ch12.Name = "txtbcCorCoefCh14Ch12"
        Me.txtbcCorCoefCh14Ch12.ParmID = Nothing
        Me.txtbcCorCoefCh14Ch12.ParmName = Nothing
        Me.txtbcCorCoefCh14Ch12.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh14Ch12.TabIndex = 11
        Me.txtbcCorCoefCh14Ch12.Text = ""
        Me.txtbcCorCoefCh14Ch12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '################################
        '#    txtbcCorCoefCh14Ch11
        '################################
        Me.txtbcCorCoefCh14Ch11.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
        Me.txtbcCorCoefCh14Ch11.Location = New System.Drawing.Point(536, 2)
        Me.txtbcCorCoefCh14Ch11.MaxVals = Nothing
        Me.txtbcCorCoefCh14Ch11.MinVals = Nothing
        Me.txtbcCorCoefCh14Ch11.Name = "txtbcCorCoefCh14Ch11"
        Me.txtbcCorCoefCh14Ch11.ParmID = Nothing
        Me.txtbcCorCoefCh14Ch11.ParmName = Nothing
        Me.txtbcCorCoefCh14Ch11.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh14Ch11.TabIndex = 10
        Me.txtbcCorCoefCh14Ch11.Text = ""
        Me.txtbcCorCoefCh14Ch11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '################################
        '#    txtbcCorCoefCh14Ch10
        '################################
        Me.txtbcCorCoefCh14Ch10.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
        Me.txtbcCorCoefCh14Ch10.Location = New System.Drawing.Point(488, 2)
        Me.txtbcCorCoefCh14Ch10.MaxVals = Nothing
        Me.txtbcCorCoefCh14Ch10.MinVals = Nothing
        Me.txtbcCorCoefCh14Ch10.Name = "txtbcCorCoefCh14Ch10"
        Me.txtbcCorCoefCh14Ch10.ParmID = Nothing
        Me.txtbcCorCoefCh14Ch10.ParmName = Nothing
        Me.txtbcCorCoefCh14Ch10.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh14Ch10.TabIndex = 9
        Me.txtbcCorCoefCh14Ch10.Text = ""
        Me.txtbcCorCoefCh14Ch10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '################################
        '#    txtbcCorCoefCh14Ch09
        '################################
        Me.txtbcCorCoefCh14Ch09.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
        Me.txtbcCorCoefCh14Ch09.Location = New System.Drawing.Point(440, 2)
        Me.txtbcCorCoefCh14Ch09.MaxVals = Nothing
        Me.txtbcCorCoefCh14Ch09.MinVals = Nothing
        Me.txtbcCorCoefCh14Ch09.Name = "txtbcCorCoefCh14Ch09"
        Me.txtbcCorCoefCh14Ch09.ParmID = Nothing
        Me.txtbcCorCoefCh14Ch09.ParmName = Nothing
        Me.txtbcCorCoefCh14Ch09.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh14Ch09.TabIndex = 8
        Me.txtbcCorCoefCh14Ch09.Text = ""
        Me.txtbcCorCoefCh14Ch09.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '################################
        '#    txtbcCorCoefCh14Ch08
        '################################
        Me.txtbcCorCoefCh14Ch08.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
        Me.txtbcCorCoefCh14Ch08.Location = New System.Drawing.Point(392, 2)
        Me.txtbcCorCoefCh14Ch08.MaxVals = Nothing
        Me.txtbcCorCoefCh14Ch08.MinVals = Nothing
        Me.txtbcCorCoefCh14Ch08.Name = "txtbcCorCoefCh14Ch08"
        Me.txtbcCorCoefCh14Ch08.ParmID = Nothing
        Me.txtbcCorCoefCh14Ch08.ParmName = Nothing
        Me.txtbcCorCoefCh14Ch08.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh14Ch08.TabIndex = 7
        Me.txtbcCorCoefCh14Ch08.Text = ""
        Me.txtbcCorCoefCh14Ch08.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '################################
        '#    txtbcCorCoefCh14Ch07
        '################################
        Me.txtbcCorCoefCh14Ch07.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
        Me.txtbcCorCoefCh14Ch07.Location = New System.Drawing.Point(344, 2)
        Me.txtbcCorCoefCh14Ch07.MaxVals = Nothing
        Me.txtbcCorCoefCh14Ch07.MinVals = Nothing
        Me.txtbcCorCoefCh14Ch07.Name = "txtbcCorCoefCh14Ch07"
        Me.txtbcCorCoefCh14Ch07.ParmID = Nothing
        Me.txtbcCorCoefCh14Ch07.ParmName = Nothing
        Me.txtbcCorCoefCh14Ch07.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh14Ch07.TabIndex = 6
        Me.txtbcCorCoefCh14Ch07.Text = ""
        Me.txtbcCorCoefCh14Ch07.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '################################
        '#    txtbcCorCoefCh14Ch06
        '################################
        Me.txtbcCorCoefCh14Ch06.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
        Me.txtbcCorCoefCh14Ch06.Location = New System.Drawing.Point(296, 2)
        Me.txtbcCorCoefCh14Ch06.MaxVals = Nothing
        Me.txtbcCorCoefCh14Ch06.MinVals = Nothing
        Me.txtbcCorCoefCh14Ch06.Name = "txtbcCorCoefCh14Ch06"
        Me.txtbcCorCoefCh14Ch06.ParmID = Nothing
        Me.txtbcCorCoefCh14Ch06.ParmName = Nothing
        Me.txtbcCorCoefCh14Ch06.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh14Ch06.TabIndex = 5
        Me.txtbcCorCoefCh14Ch06.Text = ""
        Me.txtbcCorCoefCh14Ch06.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '################################
        '#    txtbcCorCoefCh14Ch05
        '################################
        Me.txtbcCorCoefCh14Ch05.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
        Me.txtbcCorCoefCh14Ch05.Location = New System.Drawing.Point(248, 2)
        Me.txtbcCorCoefCh14Ch05.MaxVals = Nothing
        Me.txtbcCorCoefCh14Ch05.MinVals = Nothing
        Me.txtbcCorCoefCh14Ch05.Name = "txtbcCorCoefCh14Ch05"
        Me.txtbcCorCoefCh14Ch05.ParmID = Nothing
        Me.txtbcCorCoefCh14Ch05.ParmName = Nothing
        Me.txtbcCorCoefCh14Ch05.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh14Ch05.TabIndex = 4
        Me.txtbcCorCoefCh14Ch05.Text = ""
        Me.txtbcCorCoefCh14Ch05.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '################################
        '#    txtbcCorCoefCh14Ch04
        '################################
        Me.txtbcCorCoefCh14Ch04.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
        Me.txtbcCorCoefCh14Ch04.Location = New System.Drawing.Point(200, 2)
        Me.txtbcCorCoefCh14Ch04.MaxVals = Nothing
        Me.txtbcCorCoefCh14Ch04.MinVals = Nothing
        Me.txtbcCorCoefCh14Ch04.Name = "txtbcCorCoefCh14Ch04"
        Me.txtbcCorCoefCh14Ch04.ParmID = Nothing
        Me.txtbcCorCoefCh14Ch04.ParmName = Nothing
        Me.txtbcCorCoefCh14Ch04.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh14Ch04.TabIndex = 3
        Me.txtbcCorCoefCh14Ch04.Text = ""
        Me.txtbcCorCoefCh14Ch04.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '################################
        '#    txtbcCorCoefCh14Ch03
        '################################
        Me.txtbcCorCoefCh14Ch03.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
        Me.txtbcCorCoefCh14Ch03.Location = New System.Drawing.Point(152, 2)
        Me.txtbcCorCoefCh14Ch03.MaxVals = Nothing
        Me.txtbcCorCoefCh14Ch03.MinVals = Nothing
        Me.txtbcCorCoefCh14Ch03.Name = "txtbcCorCoefCh14Ch03"
        Me.txtbcCorCoefCh14Ch03.ParmID = Nothing
        Me.txtbcCorCoefCh14Ch03.ParmName = Nothing
        Me.txtbcCorCoefCh14Ch03.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh14Ch03.TabIndex = 2
        Me.txtbcCorCoefCh14Ch03.Text = ""
        Me.txtbcCorCoefCh14Ch03.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '################################
        '#    txtbcCorCoefCh14Ch02
        '################################
        Me.txtbcCorCoefCh14Ch02.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
        Me.txtbcCorCoefCh14Ch02.Location = New System.Drawing.Point(104, 2)
        Me.txtbcCorCoefCh14Ch02.MaxVals = Nothing
        Me.txtbcCorCoefCh14Ch02.MinVals = Nothing
        Me.txtbcCorCoefCh14Ch02.Name = "txtbcCorCoefCh14Ch02"
        Me.txtbcCorCoefCh14Ch02.ParmID = Nothing
        Me.txtbcCorCoefCh14Ch02.ParmName = Nothing
        Me.txtbcCorCoefCh14Ch02.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh14Ch02.TabIndex = 1
        Me.txtbcCorCoefCh14Ch02.Text = ""
        Me.txtbcCorCoefCh14Ch02.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '################################
        '#    txtbcCorCoefCh14Ch01
        '################################
        Me.txtbcCorCoefCh14Ch01.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
        Me.txtbcCorCoefCh14Ch01.Location = New System.Drawing.Point(56, 2)
        Me.txtbcCorCoefCh14Ch01.MaxVals = Nothing
        Me.txtbcCorCoefCh14Ch01.MinVals = Nothing
        Me.txtbcCorCoefCh14Ch01.Name = "txtbcCorCoefCh14Ch01"
        Me.txtbcCorCoefCh14Ch01.ParmID = Nothing
        Me.txtbcCorCoefCh14Ch01.ParmName = Nothing
        Me.txtbcCorCoefCh14Ch01.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh14Ch01.TabIndex = 0
        Me.txtbcCorCoefCh14Ch01.Text = ""
        Me.txtbcCorCoefCh14Ch01.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '################################
        '#    lbl_Ch14
        '################################
        Me.lbl_Ch14.BackColor = System.Drawing.Color.Blue
        Me.lbl_Ch14.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lbl_Ch14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Ch14.ForeColor = System.Drawing.Color.White
        Me.lbl_Ch14.Location = New System.Drawing.Point(8, 2)
        Me.lbl_Ch14.Name = "lbl_Ch14"
        Me.lbl_Ch14.Size = New System.Drawing.Size(48, 20)
        Me.lbl_Ch14.TabIndex = 27
        Me.lbl_Ch14.Text = "U7 Ch2"
        Me.lbl_Ch14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '################################
        '#    PnlCh13
        '################################
        Me.PnlCh13.BackColor = System.Drawing.SystemColors.Control
        Me.PnlCh13.Controls.Add(Me.lblCh13)
        Me.PnlCh13.Controls.Add(Me.txtbcCorCoefCh13Ch12)
        Me.PnlCh13.Controls.Add(Me.txtbcCorCoefCh13Ch11)
        Me.PnlCh13.Controls.Add(Me.txtbcCorCoefCh13Ch10)
        Me.PnlCh13.Controls.Add(Me.txtbcCorCoefCh13Ch09)
        Me.PnlCh13.Controls.Add(Me.txtbcCorCoefCh13Ch08)
        Me.PnlCh13.Controls.Add(Me.txtbcCorCoefCh13Ch07)
        Me.PnlCh13.Controls.Add(Me.txtbcCorCoefCh13Ch06)
        Me.PnlCh13.Controls.Add(Me.txtbcCorCoefCh13Ch05)
        Me.PnlCh13.Controls.Add(Me.txtbcCorCoefCh13Ch04)
        Me.PnlCh13.Controls.Add(Me.txtbcCorCoefCh13Ch03)
        Me.PnlCh13.Controls.Add(Me.txtbcCorCoefCh13Ch02)
        Me.PnlCh13.Controls.Add(Me.txtbcCorCoefCh13Ch01)
        Me.PnlCh13.Controls.Add(Me.lbl_Ch13)
        Me.PnlCh13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PnlCh13.Location = New System.Drawing.Point(0, 264)
        Me.PnlCh13.Name = "PnlCh13"
        Me.PnlCh13.Size = New System.Drawing.Size(680, 24)
        Me.PnlCh13.TabIndex = 12
        '################################
        '#    lblCh13
        '################################
        Me.lblCh13.BackColor = System.Drawing.Color.Lime
        Me.lblCh13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCh13.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblCh13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCh13.Location = New System.Drawing.Point(632, 2)
        Me.lblCh13.Name = "lblCh13"
        Me.lblCh13.Size = New System.Drawing.Size(48, 20)
        Me.lblCh13.TabIndex = 39
        Me.lblCh13.Text = "U7 Ch1"
        Me.lblCh13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '################################
        '#    txtbcCorCoefCh13Ch12
        '################################
        Me.txtbcCorCoefCh13Ch12.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
        Me.txtbcCorCoefCh13Ch12.Location = New System.Drawing.Point(584, 2)
        Me.txtbcCorCoefCh13Ch12.MaxVals = Nothing
        Me.txtbcCorCoefCh13Ch12.MinVals = Nothing
        Me.txtbcCorCoefCh13Ch12.Name = "txtbcCorCoefCh13Ch12"
        Me.txtbcCorCoefCh13Ch12.ParmID = Nothing
        Me.txtbcCorCoefCh13Ch12.ParmName = Nothing
        Me.txtbcCorCoefCh13Ch12.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh13Ch12.TabIndex = 11
        Me.txtbcCorCoefCh13Ch12.Text = ""
        Me.txtbcCorCoefCh13Ch12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '################################
        '#    txtbcCorCoefCh13Ch11
        '################################
        Me.txtbcCorCoefCh13Ch11.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
        Me.txtbcCorCoefCh13Ch11.Location = New System.Drawing.Point(536, 2)
        Me.txtbcCorCoefCh13Ch11.MaxVals = Nothing
        Me.txtbcCorCoefCh13Ch11.MinVals = Nothing
        Me.txtbcCorCoefCh13Ch11.Name = "txtbcCorCoefCh13Ch11"
        Me.txtbcCorCoefCh13Ch11.ParmID = Nothing
        Me.txtbcCorCoefCh13Ch11.ParmName = Nothing
        Me.txtbcCorCoefCh13Ch11.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh13Ch11.TabIndex = 10
        Me.txtbcCorCoefCh13Ch11.Text = ""
        Me.txtbcCorCoefCh13Ch11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '################################
        '#    txtbcCorCoefCh13Ch10
        '################################
        Me.txtbcCorCoefCh13Ch10.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
        Me.txtbcCorCoefCh13Ch10.Location = New System.Drawing.Point(488, 2)
        Me.txtbcCorCoefCh13Ch10.MaxVals = Nothing
        Me.txtbcCorCoefCh13Ch10.MinVals = Nothing
        Me.txtbcCorCoefCh13Ch10.Name = "txtbcCorCoefCh13Ch10"
        Me.txtbcCorCoefCh13Ch10.ParmID = Nothing
        Me.txtbcCorCoefCh13Ch10.ParmName = Nothing
        Me.txtbcCorCoefCh13Ch10.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh13Ch10.TabIndex = 9
        Me.txtbcCorCoefCh13Ch10.Text = ""
        Me.txtbcCorCoefCh13Ch10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '################################
        '#    txtbcCorCoefCh13Ch09
        '################################
        Me.txtbcCorCoefCh13Ch09.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
        Me.txtbcCorCoefCh13Ch09.Location = New System.Drawing.Point(440, 2)
        Me.txtbcCorCoefCh13Ch09.MaxVals = Nothing
        Me.txtbcCorCoefCh13Ch09.MinVals = Nothing
        Me.txtbcCorCoefCh13Ch09.Name = "txtbcCorCoefCh13Ch09"
        Me.txtbcCorCoefCh13Ch09.ParmID = Nothing
        Me.txtbcCorCoefCh13Ch09.ParmName = Nothing
        Me.txtbcCorCoefCh13Ch09.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh13Ch09.TabIndex = 8
        Me.txtbcCorCoefCh13Ch09.Text = ""
        Me.txtbcCorCoefCh13Ch09.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '################################
        '#    txtbcCorCoefCh13Ch08
        '################################
        Me.txtbcCorCoefCh13Ch08.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
        Me.txtbcCorCoefCh13Ch08.Location = New System.Drawing.Point(392, 2)
        Me.txtbcCorCoefCh13Ch08.MaxVals = Nothing
        Me.txtbcCorCoefCh13Ch08.MinVals = Nothing
        Me.txtbcCorCoefCh13Ch08.Name = "txtbcCorCoefCh13Ch08"
        Me.txtbcCorCoefCh13Ch08.ParmID = Nothing
        Me.txtbcCorCoefCh13Ch08.ParmName = Nothing
        Me.txtbcCorCoefCh13Ch08.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh13Ch08.TabIndex = 7
        Me.txtbcCorCoefCh13Ch08.Text = ""
        Me.txtbcCorCoefCh13Ch08.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '################################
        '#    txtbcCorCoefCh13Ch07
        '################################
        Me.txtbcCorCoefCh13Ch07.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
        Me.txtbcCorCoefCh13Ch07.Location = New System.Drawing.Point(344, 2)
        Me.txtbcCorCoefCh13Ch07.MaxVals = Nothing
        Me.txtbcCorCoefCh13Ch07.MinVals = Nothing
        Me.txtbcCorCoefCh13Ch07.Name = "txtbcCorCoefCh13Ch07"
        Me.txtbcCorCoefCh13Ch07.ParmID = Nothing
        Me.txtbcCorCoefCh13Ch07.ParmName = Nothing
        Me.txtbcCorCoefCh13Ch07.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh13Ch07.TabIndex = 6
        Me.txtbcCorCoefCh13Ch07.Text = ""
        Me.txtbcCorCoefCh13Ch07.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '################################
        '#    txtbcCorCoefCh13Ch06
        '################################
        Me.txtbcCorCoefCh13Ch06.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
        Me.txtbcCorCoefCh13Ch06.Location = New System.Drawing.Point(296, 2)
        Me.txtbcCorCoefCh13Ch06.MaxVals = Nothing
        Me.txtbcCorCoefCh13Ch06.MinVals = Nothing
        Me.txtbcCorCoefCh13Ch06.Name = "txtbcCorCoefCh13Ch06"
        Me.txtbcCorCoefCh13Ch06.ParmID = Nothing
        Me.txtbcCorCoefCh13Ch06.ParmName = Nothing
        Me.txtbcCorCoefCh13Ch06.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh13Ch06.TabIndex = 5
        Me.txtbcCorCoefCh13Ch06.Text = ""
        Me.txtbcCorCoefCh13Ch06.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '################################
        '#    txtbcCorCoefCh13Ch05
        '################################
        Me.txtbcCorCoefCh13Ch05.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
        Me.txtbcCorCoefCh13Ch05.Location = New System.Drawing.Point(248, 2)
        Me.txtbcCorCoefCh13Ch05.MaxVals = Nothing
        Me.txtbcCorCoefCh13Ch05.MinVals = Nothing
        Me.txtbcCorCoefCh13Ch05.Name = "txtbcCorCoefCh13Ch05"
        Me.txtbcCorCoefCh13Ch05.ParmID = Nothing
        Me.txtbcCorCoefCh13Ch05.ParmName = Nothing
        Me.txtbcCorCoefCh13Ch05.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh13Ch05.TabIndex = 4
        Me.txtbcCorCoefCh13Ch05.Text = ""
        Me.txtbcCorCoefCh13Ch05.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '################################
        '#    txtbcCorCoefCh13Ch04
        '################################
        Me.txtbcCorCoefCh13Ch04.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
        Me.txtbcCorCoefCh13Ch04.Location = New System.Drawing.Point(200, 2)
        Me.txtbcCorCoefCh13Ch04.MaxVals = Nothing
        Me.txtbcCorCoefCh13Ch04.MinVals = Nothing
        Me.txtbcCorCoefCh13Ch04.Name = "txtbcCorCoefCh13Ch04"
        Me.txtbcCorCoefCh13Ch04.ParmID = Nothing
        Me.txtbcCorCoefCh13Ch04.ParmName = Nothing
        Me.txtbcCorCoefCh13Ch04.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh13Ch04.TabIndex = 3
        Me.txtbcCorCoefCh13Ch04.Text = ""
        Me.txtbcCorCoefCh13Ch04.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '################################
        '#    txtbcCorCoefCh13Ch03
        '################################
        Me.txtbcCorCoefCh13Ch03.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
        Me.txtbcCorCoefCh13Ch03.Location = New System.Drawing.Point(152, 2)
        Me.txtbcCorCoefCh13Ch03.MaxVals = Nothing
        Me.txtbcCorCoefCh13Ch03.MinVals = Nothing
        Me.txtbcCorCoefCh13Ch03.Name = "txtbcCorCoefCh13Ch03"
        Me.txtbcCorCoefCh13Ch03.ParmID = Nothing
        Me.txtbcCorCoefCh13Ch03.ParmName = Nothing
        Me.txtbcCorCoefCh13Ch03.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh13Ch03.TabIndex = 2
        Me.txtbcCorCoefCh13Ch03.Text = ""
        Me.txtbcCorCoefCh13Ch03.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '################################
        '#    txtbcCorCoefCh13Ch02
        '################################
        Me.txtbcCorCoefCh13Ch02.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
        Me.txtbcCorCoefCh13Ch02.Location = New System.Drawing.Point(104, 2)
        Me.txtbcCorCoefCh13Ch02.MaxVals = Nothing
        Me.txtbcCorCoefCh13Ch02.MinVals = Nothing
        Me.txtbcCorCoefCh13Ch02.Name = "txtbcCorCoefCh13Ch02"
        Me.txtbcCorCoefCh13Ch02.ParmID = Nothing
        Me.txtbcCorCoefCh13Ch02.ParmName = Nothing
        Me.txtbcCorCoefCh13Ch02.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh13Ch02.TabIndex = 1
        Me.txtbcCorCoefCh13Ch02.Text = ""
        Me.txtbcCorCoefCh13Ch02.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '################################
        '#    txtbcCorCoefCh13Ch01
        '################################
        Me.txtbcCorCoefCh13Ch01.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
        Me.txtbcCorCoefCh13Ch01.Location = New System.Drawing.Point(56, 2)
        Me.txtbcCorCoefCh13Ch01.MaxVals = Nothing
        Me.txtbcCorCoefCh13Ch01.MinVals = Nothing
        Me.txtbcCorCoefCh13Ch01.Name = "txtbcCorCoefCh13Ch01"
        Me.txtbcCorCoefCh13Ch01.ParmID = Nothing
        Me.txtbcCorCoefCh13Ch01.ParmName = Nothing
        Me.txtbcCorCoefCh13Ch01.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh13Ch01.TabIndex = 0
        Me.txtbcCorCoefCh13Ch01.Text = ""
        Me.txtbcCorCoefCh13Ch01.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '################################
        '#    lbl_Ch13
        '################################
        Me.lbl_Ch13.BackColor = System.Drawing.Color.Blue
        Me.lbl_Ch13.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lbl_Ch13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Ch13.ForeColor = System.Drawing.Color.White
        Me.lbl_Ch13.Location = New System.Drawing.Point(8, 2)
        Me.lbl_Ch13.Name = "lbl_Ch13"
        Me.lbl_Ch13.Size = New System.Drawing.Size(48, 20)
        Me.lbl_Ch13.TabIndex = 27
        Me.lbl_Ch13.Text = "U7 Ch1"
        Me.lbl_Ch13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '################################
        '#    PnlCh12
        '################################
        Me.PnlCh12.BackColor = System.Drawing.SystemColors.Control
        Me.PnlCh12.Controls.Add(Me.lblCh12)
        Me.PnlCh12.Controls.Add(Me.txtbcCorCoefCh12Ch11)
        Me.PnlCh12.Controls.Add(Me.txtbcCorCoefCh12Ch10)
        Me.PnlCh12.Controls.Add(Me.txtbcCorCoefCh12Ch09)
        Me.PnlCh12.Controls.Add(Me.txtbcCorCoefCh12Ch08)
        Me.PnlCh12.Controls.Add(Me.txtbcCorCoefCh12Ch07)
        Me.PnlCh12.Controls.Add(Me.txtbcCorCoefCh12Ch06)
        Me.PnlCh12.Controls.Add(Me.txtbcCorCoefCh12Ch05)
        Me.PnlCh12.Controls.Add(Me.txtbcCorCoefCh12Ch04)
        Me.PnlCh12.Controls.Add(Me.txtbcCorCoefCh12Ch03)
        Me.PnlCh12.Controls.Add(Me.txtbcCorCoefCh12Ch02)
        Me.PnlCh12.Controls.Add(Me.txtbcCorCoefCh12Ch01)
        Me.PnlCh12.Controls.Add(Me.lbl_Ch12)
        Me.PnlCh12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PnlCh12.Location = New System.Drawing.Point(0, 242)
        Me.PnlCh12.Name = "PnlCh12"
        Me.PnlCh12.Size = New System.Drawing.Size(632, 24)
        Me.PnlCh12.TabIndex = 11
        '################################
        '#    lblCh12
        '################################
        Me.lblCh12.BackColor = System.Drawing.Color.Lime
        Me.lblCh12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCh12.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblCh12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCh12.Location = New System.Drawing.Point(584, 2)
        Me.lblCh12.Name = "lblCh12"
        Me.lblCh12.Size = New System.Drawing.Size(48, 20)
        Me.lblCh12.TabIndex = 38
        Me.lblCh12.Text = "U6 Ch2"
        Me.lblCh12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '################################
        '#    txtbcCorCoefCh12Ch11
        '################################
        Me.txtbcCorCoefCh12Ch11.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
        Me.txtbcCorCoefCh12Ch11.Location = New System.Drawing.Point(536, 2)
        Me.txtbcCorCoefCh12Ch11.MaxVals = Nothing
        Me.txtbcCorCoefCh12Ch11.MinVals = Nothing
        Me.txtbcCorCoefCh12Ch11.Name = "txtbcCorCoefCh12Ch11"
        Me.txtbcCorCoefCh12Ch11.ParmID = Nothing
        Me.txtbcCorCoefCh12Ch11.ParmName = Nothing
        Me.txtbcCorCoefCh12Ch11.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh12Ch11.TabIndex = 10
        Me.txtbcCorCoefCh12Ch11.Text = ""
        Me.txtbcCorCoefCh12Ch11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '################################
        '#    txtbcCorCoefCh12Ch10
        '################################
        Me.txtbcCorCoefCh12Ch10.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
        Me.txtbcCorCoefCh12Ch10.Location = New System.Drawing.Point(488, 2)
        Me.txtbcCorCoefCh12Ch10.MaxVals = Nothing
        Me.txtbcCorCoefCh12Ch10.MinVals = Nothing
        Me.txtbcCorCoefCh12Ch10.Name = "txtbcCorCoefCh12Ch10"
        Me.txtbcCorCoefCh12Ch10.ParmID = Nothing
        Me.txtbcCorCoefCh12Ch10.ParmName = Nothing
        Me.txtbcCorCoefCh12Ch10.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh12Ch10.TabIndex = 9
        Me.txtbcCorCoefCh12Ch10.Text = ""
        Me.txtbcCorCoefCh12Ch10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '################################
        '#    txtbcCorCoefCh12Ch09
        '################################
        Me.txtbcCorCoefCh12Ch09.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
        Me.txtbcCorCoefCh12Ch09.Location = New System.Drawing.Point(440, 2)
        Me.txtbcCorCoefCh12Ch09.MaxVals = Nothing
        Me.txtbcCorCoefCh12Ch09.MinVals = Nothing
        Me.txtbcCorCoefCh12Ch09.Name = "txtbcCorCoefCh12Ch09"
        Me.txtbcCorCoefCh12Ch09.ParmID = Nothing
        Me.txtbcCorCoefCh12Ch09.ParmName = Nothing
        Me.txtbcCorCoefCh12Ch09.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh12Ch09.TabIndex = 8
        Me.txtbcCorCoefCh12Ch09.Text = ""
        Me.txtbcCorCoefCh12Ch09.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '################################
        '#    txtbcCorCoefCh12Ch08
        '################################
        Me.txtbcCorCoefCh12Ch08.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
        Me.txtbcCorCoefCh12Ch08.Location = New System.Drawing.Point(392, 2)
        Me.txtbcCorCoefCh12Ch08.MaxVals = Nothing
        Me.txtbcCorCoefCh12Ch08.MinVals = Nothing
        Me.txtbcCorCoefCh12Ch08.Name = "txtbcCorCoefCh12Ch08"
        Me.txtbcCorCoefCh12Ch08.ParmID = Nothing
        Me.txtbcCorCoefCh12Ch08.ParmName = Nothing
        Me.txtbcCorCoefCh12Ch08.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh12Ch08.TabIndex = 7
        Me.txtbcCorCoefCh12Ch08.Text = ""
        Me.txtbcCorCoefCh12Ch08.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '################################
        '#    txtbcCorCoefCh12Ch07
        '################################
        Me.txtbcCorCoefCh12Ch07.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
        Me.txtbcCorCoefCh12Ch07.Location = New System.Drawing.Point(344, 2)
        Me.txtbcCorCoefCh12Ch07.MaxVals = Nothing
        Me.txtbcCorCoefCh12Ch07.MinVals = Nothing
        Me.txtbcCorCoefCh12Ch07.Name = "txtbcCorCoefCh12Ch07"
        Me.txtbcCorCoefCh12Ch07.ParmID = Nothing
        Me.txtbcCorCoefCh12Ch07.ParmName = Nothing
        Me.txtbcCorCoefCh12Ch07.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh12Ch07.TabIndex = 6
        Me.txtbcCorCoefCh12Ch07.Text = ""
        Me.txtbcCorCoefCh12Ch07.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '################################
        '#    txtbcCorCoefCh12Ch06
        '################################
        Me.txtbcCorCoefCh12Ch06.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
        Me.txtbcCorCoefCh12Ch06.Location = New System.Drawing.Point(296, 2)
        Me.txtbcCorCoefCh12Ch06.MaxVals = Nothing
        Me.txtbcCorCoefCh12Ch06.MinVals = Nothing
        Me.txtbcCorCoefCh12Ch06.Name = "txtbcCorCoefCh12Ch06"
        Me.txtbcCorCoefCh12Ch06.ParmID = Nothing
        Me.txtbcCorCoefCh12Ch06.ParmName = Nothing
        Me.txtbcCorCoefCh12Ch06.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh12Ch06.TabIndex = 5
        Me.txtbcCorCoefCh12Ch06.Text = ""
        Me.txtbcCorCoefCh12Ch06.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '################################
        '#    txtbcCorCoefCh12Ch05
        '################################
        Me.txtbcCorCoefCh12Ch05.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
        Me.txtbcCorCoefCh12Ch05.Location = New System.Drawing.Point(248, 2)
        Me.txtbcCorCoefCh12Ch05.MaxVals = Nothing
        Me.txtbcCorCoefCh12Ch05.MinVals = Nothing
        Me.txtbcCorCoefCh12Ch05.Name = "txtbcCorCoefCh12Ch05"
        Me.txtbcCorCoefCh12Ch05.ParmID = Nothing
        Me.txtbcCorCoefCh12Ch05.ParmName = Nothing
        Me.txtbcCorCoefCh12Ch05.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh12Ch05.TabIndex = 4
        Me.txtbcCorCoefCh12Ch05.Text = ""
        Me.txtbcCorCoefCh12Ch05.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '################################
        '#    txtbcCorCoefCh12Ch04
        '################################
        Me.txtbcCorCoefCh12Ch04.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
        Me.txtbcCorCoefCh12Ch04.Location = New System.Drawing.Point(200, 2)
        Me.txtbcCorCoefCh12Ch04.MaxVals = Nothing
        Me.txtbcCorCoefCh12Ch04.MinVals = Nothing
        Me.txtbcCorCoefCh12Ch04.Name = "txtbcCorCoefCh12Ch04"
        Me.txtbcCorCoefCh12Ch04.ParmID = Nothing
        Me.txtbcCorCoefCh12Ch04.ParmName = Nothing
        Me.txtbcCorCoefCh12Ch04.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh12Ch04.TabIndex = 3
        Me.txtbcCorCoefCh12Ch04.Text = ""
        Me.txtbcCorCoefCh12Ch04.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '################################
        '#    txtbcCorCoefCh12Ch03
        '################################
        Me.txtbcCorCoefCh12Ch03.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
        Me.txtbcCorCoefCh12Ch03.Location = New System.Drawing.Point(152, 2)
        Me.txtbcCorCoefCh12Ch03.MaxVals = Nothing
        Me.txtbcCorCoefCh12Ch03.MinVals = Nothing
        Me.txtbcCorCoefCh12Ch03.Name = "txtbcCorCoefCh12Ch03"
        Me.txtbcCorCoefCh12Ch03.ParmID = Nothing
        Me.txtbcCorCoefCh12Ch03.ParmName = Nothing
        Me.txtbcCorCoefCh12Ch03.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh12Ch03.TabIndex = 2
        Me.txtbcCorCoefCh12Ch03.Text = ""
        Me.txtbcCorCoefCh12Ch03.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '################################
        '#    txtbcCorCoefCh12Ch02
        '################################
        Me.txtbcCorCoefCh12Ch02.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
        Me.txtbcCorCoefCh12Ch02.Location = New System.Drawing.Point(104, 2)
        Me.txtbcCorCoefCh12Ch02.MaxVals = Nothing
        Me.txtbcCorCoefCh12Ch02.MinVals = Nothing
        Me.txtbcCorCoefCh12Ch02.Name = "txtbcCorCoefCh12Ch02"
        Me.txtbcCorCoefCh12Ch02.ParmID = Nothing
        Me.txtbcCorCoefCh12Ch02.ParmName = Nothing
        Me.txtbcCorCoefCh12Ch02.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh12Ch02.TabIndex = 1
        Me.txtbcCorCoefCh12Ch02.Text = ""
        Me.txtbcCorCoefCh12Ch02.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '################################
        '#    txtbcCorCoefCh12Ch01
        '################################
        Me.txtbcCorCoefCh12Ch01.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
        Me.txtbcCorCoefCh12Ch01.Location = New System.Drawing.Point(56, 2)
        Me.txtbcCorCoefCh12Ch01.MaxVals = Nothing
        Me.txtbcCorCoefCh12Ch01.MinVals = Nothing
        Me.txtbcCorCoefCh12Ch01.Name = "txtbcCorCoefCh12Ch01"
        Me.txtbcCorCoefCh12Ch01.ParmID = Nothing
        Me.txtbcCorCoefCh12Ch01.ParmName = Nothing
        Me.txtbcCorCoefCh12Ch01.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh12Ch01.TabIndex = 0
        Me.txtbcCorCoefCh12Ch01.Text = ""
        Me.txtbcCorCoefCh12Ch01.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '################################
        '#    lbl_Ch12
        '################################
        Me.lbl_Ch12.BackColor = System.Drawing.Color.Blue
        Me.lbl_Ch12.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lbl_Ch12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Ch12.ForeColor = System.Drawing.Color.White
        Me.lbl_Ch12.Location = New System.Drawing.Point(8, 2)
        Me.lbl_Ch12.Name = "lbl_Ch12"
        Me.lbl_Ch12.Size = New System.Drawing.Size(48, 20)
        Me.lbl_Ch12.TabIndex = 27
        Me.lbl_Ch12.Text = "U6 Ch2"
        Me.lbl_Ch12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '################################
        '#    PnlCh11
        '################################
        Me.PnlCh11.BackColor = System.Drawing.SystemColors.Control
        Me.PnlCh11.Controls.Add(Me.lblCh11)
        Me.PnlCh11.Controls.Add(Me.txtbcCorCoefCh11Ch10)
        Me.PnlCh11.Controls.Add(Me.txtbcCorCoefCh11Ch09)
        Me.PnlCh11.Controls.Add(Me.txtbcCorCoefCh11Ch08)
        Me.PnlCh11.Controls.Add(Me.txtbcCorCoefCh11Ch07)
        Me.PnlCh11.Controls.Add(Me.txtbcCorCoefCh11Ch06)
        Me.PnlCh11.Controls.Add(Me.txtbcCorCoefCh11Ch05)
        Me.PnlCh11.Controls.Add(Me.txtbcCorCoefCh11Ch04)
        Me.PnlCh11.Controls.Add(Me.txtbcCorCoefCh11Ch03)
        Me.PnlCh11.Controls.Add(Me.txtbcCorCoefCh11Ch02)
        Me.PnlCh11.Controls.Add(Me.txtbcCorCoefCh11Ch01)
        Me.PnlCh11.Controls.Add(Me.lbl_Ch11)
        Me.PnlCh11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PnlCh11.Location = New System.Drawing.Point(0, 222)
        Me.PnlCh11.Name = "PnlCh11"
        Me.PnlCh11.Size = New System.Drawing.Size(584, 24)
        Me.PnlCh11.TabIndex = 10
        '################################
        '#    lblCh11
        '################################
        Me.lblCh11.BackColor = System.Drawing.Color.Lime
        Me.lblCh11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCh11.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblCh11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCh11.Location = New System.Drawing.Point(536, 0)
        Me.lblCh11.Name = "lblCh11"
        Me.lblCh11.Size = New System.Drawing.Size(48, 20)
        Me.lblCh11.TabIndex = 37
        Me.lblCh11.Text = "U6 Ch1"
        Me.lblCh11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '################################
        '#    txtbcCorCoefCh11Ch10
        '################################
        Me.txtbcCorCoefCh11Ch10.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
        Me.txtbcCorCoefCh11Ch10.Location = New System.Drawing.Point(488, 0)
        Me.txtbcCorCoefCh11Ch10.MaxVals = Nothing
        Me.txtbcCorCoefCh11Ch10.MinVals = Nothing
        Me.txtbcCorCoefCh11Ch10.Name = "txtbcCorCoefCh11Ch10"
        Me.txtbcCorCoefCh11Ch10.ParmID = Nothing
        Me.txtbcCorCoefCh11Ch10.ParmName = Nothing
        Me.txtbcCorCoefCh11Ch10.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh11Ch10.TabIndex = 9
        Me.txtbcCorCoefCh11Ch10.Text = ""
        Me.txtbcCorCoefCh11Ch10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '################################
        '#    txtbcCorCoefCh11Ch09
        '################################
        Me.txtbcCorCoefCh11Ch09.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
        Me.txtbcCorCoefCh11Ch09.Location = New System.Drawing.Point(440, 0)
        Me.txtbcCorCoefCh11Ch09.MaxVals = Nothing
        Me.txtbcCorCoefCh11Ch09.MinVals = Nothing
        Me.txtbcCorCoefCh11Ch09.Name = "txtbcCorCoefCh11Ch09"
        Me.txtbcCorCoefCh11Ch09.ParmID = Nothing
        Me.txtbcCorCoefCh11Ch09.ParmName = Nothing
        Me.txtbcCorCoefCh11Ch09.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh11Ch09.TabIndex = 8
        Me.txtbcCorCoefCh11Ch09.Text = ""
        Me.txtbcCorCoefCh11Ch09.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '################################
        '#    txtbcCorCoefCh11Ch08
        '################################
        Me.txtbcCorCoefCh11Ch08.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
        Me.txtbcCorCoefCh11Ch08.Location = New System.Drawing.Point(392, 0)
        Me.txtbcCorCoefCh11Ch08.MaxVals = Nothing
        Me.txtbcCorCoefCh11Ch08.MinVals = Nothing
        Me.txtbcCorCoefCh11Ch08.Name = "txtbcCorCoefCh11Ch08"
        Me.txtbcCorCoefCh11Ch08.ParmID = Nothing
        Me.txtbcCorCoefCh11Ch08.ParmName = Nothing
        Me.txtbcCorCoefCh11Ch08.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh11Ch08.TabIndex = 7
        Me.txtbcCorCoefCh11Ch08.Text = ""
        Me.txtbcCorCoefCh11Ch08.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '################################
        '#    txtbcCorCoefCh11Ch07
        '################################
        Me.txtbcCorCoefCh11Ch07.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
        Me.txtbcCorCoefCh11Ch07.Location = New System.Drawing.Point(344, 0)
        Me.txtbcCorCoefCh11Ch07.MaxVals = Nothing
        Me.txtbcCorCoefCh11Ch07.MinVals = Nothing
    End Sub

End Class
