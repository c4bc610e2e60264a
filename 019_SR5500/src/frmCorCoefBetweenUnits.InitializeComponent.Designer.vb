Partial Class frmCorCoefBetweenUnits
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PnlCh16 = New System.Windows.Forms.Panel
        Me.txtbcCorCoefCh16Ch15 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh16Ch14 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh16Ch13 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh16Ch12 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh16Ch11 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh16Ch10 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh16Ch09 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh16Ch08 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh16Ch07 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh16Ch06 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh16Ch05 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh16Ch04 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh16Ch03 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh16Ch02 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh16Ch01 = New TestKitCustomControlLib.TestKitTextBox
        Me.lbl_Ch16 = New System.Windows.Forms.Label
        Me.PnlCh15 = New System.Windows.Forms.Panel
        Me.lblCh15 = New System.Windows.Forms.Label
        Me.txtbcCorCoefCh15Ch14 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh15Ch13 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh15Ch12 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh15Ch11 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh15Ch10 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh15Ch09 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh15Ch08 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh15Ch07 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh15Ch06 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh15Ch05 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh15Ch04 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh15Ch03 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh15Ch02 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh15Ch01 = New TestKitCustomControlLib.TestKitTextBox
        Me.lbl_Ch15 = New System.Windows.Forms.Label
        Me.PnlCh14 = New System.Windows.Forms.Panel
        Me.lblCh14 = New System.Windows.Forms.Label
        Me.txtbcCorCoefCh14Ch13 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh14Ch12 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh14Ch11 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh14Ch10 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh14Ch09 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh14Ch08 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh14Ch07 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh14Ch06 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh14Ch05 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh14Ch04 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh14Ch03 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh14Ch02 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh14Ch01 = New TestKitCustomControlLib.TestKitTextBox
        Me.lbl_Ch14 = New System.Windows.Forms.Label
        Me.PnlCh13 = New System.Windows.Forms.Panel
        Me.lblCh13 = New System.Windows.Forms.Label
        Me.txtbcCorCoefCh13Ch12 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh13Ch11 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh13Ch10 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh13Ch09 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh13Ch08 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh13Ch07 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh13Ch06 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh13Ch05 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh13Ch04 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh13Ch03 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh13Ch02 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh13Ch01 = New TestKitCustomControlLib.TestKitTextBox
        Me.lbl_Ch13 = New System.Windows.Forms.Label
        Me.PnlCh12 = New System.Windows.Forms.Panel
        Me.lblCh12 = New System.Windows.Forms.Label
        Me.txtbcCorCoefCh12Ch11 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh12Ch10 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh12Ch09 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh12Ch08 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh12Ch07 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh12Ch06 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh12Ch05 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh12Ch04 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh12Ch03 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh12Ch02 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh12Ch01 = New TestKitCustomControlLib.TestKitTextBox
        Me.lbl_Ch12 = New System.Windows.Forms.Label
        Me.PnlCh11 = New System.Windows.Forms.Panel
        Me.lblCh11 = New System.Windows.Forms.Label
        Me.txtbcCorCoefCh11Ch10 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh11Ch09 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh11Ch08 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh11Ch07 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh11Ch06 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh11Ch05 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh11Ch04 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh11Ch03 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh11Ch02 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh11Ch01 = New TestKitCustomControlLib.TestKitTextBox
        Me.lbl_Ch11 = New System.Windows.Forms.Label
        Me.PnlCh10 = New System.Windows.Forms.Panel
        Me.txtbcCorCoefCh10Ch09 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh10Ch08 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh10Ch07 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh10Ch06 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh10Ch05 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh10Ch04 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh10Ch03 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh10Ch02 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh10Ch01 = New TestKitCustomControlLib.TestKitTextBox
        Me.lbl_Ch10 = New System.Windows.Forms.Label
        Me.lblCh10 = New System.Windows.Forms.Label
        Me.PnlCh09 = New System.Windows.Forms.Panel
        Me.lblCh09 = New System.Windows.Forms.Label
        Me.txtbcCorCoefCh09Ch08 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh09Ch07 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh09Ch06 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh09Ch05 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh09Ch04 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh09Ch03 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh09Ch02 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh09Ch01 = New TestKitCustomControlLib.TestKitTextBox
        Me.lbl_Ch09 = New System.Windows.Forms.Label
        Me.PnlCh08 = New System.Windows.Forms.Panel
        Me.txtbcCorCoefCh08Ch07 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh08Ch06 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh08Ch05 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh08Ch04 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh08Ch03 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh08Ch02 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh08Ch01 = New TestKitCustomControlLib.TestKitTextBox
        Me.lbl_Ch08 = New System.Windows.Forms.Label
        Me.lblCh08 = New System.Windows.Forms.Label
        Me.PnlCh07 = New System.Windows.Forms.Panel
        Me.txtbcCorCoefCh07Ch06 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh07Ch05 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh07Ch04 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh07Ch03 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh07Ch02 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh07Ch01 = New TestKitCustomControlLib.TestKitTextBox
        Me.lbl_Ch07 = New System.Windows.Forms.Label
        Me.lblCh07 = New System.Windows.Forms.Label
        Me.PnlCh06 = New System.Windows.Forms.Panel
        Me.txtbcCorCoefCh06Ch05 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh06Ch04 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh06Ch03 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh06Ch02 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh06Ch01 = New TestKitCustomControlLib.TestKitTextBox
        Me.lbl_Ch06 = New System.Windows.Forms.Label
        Me.lblCh06 = New System.Windows.Forms.Label
        Me.PnlCh05 = New System.Windows.Forms.Panel
        Me.txtbcCorCoefCh05Ch04 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh05Ch03 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh05Ch02 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh05Ch01 = New TestKitCustomControlLib.TestKitTextBox
        Me.lbl_Ch05 = New System.Windows.Forms.Label
        Me.lblCh05 = New System.Windows.Forms.Label
        Me.PnlCh04 = New System.Windows.Forms.Panel
        Me.txtbcCorCoefCh04Ch03 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh04Ch02 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh04Ch01 = New TestKitCustomControlLib.TestKitTextBox
        Me.lbl_Ch04 = New System.Windows.Forms.Label
        Me.lblCh04 = New System.Windows.Forms.Label
        Me.PnlCh03 = New System.Windows.Forms.Panel
        Me.txtbcCorCoefCh03Ch02 = New TestKitCustomControlLib.TestKitTextBox
        Me.txtbcCorCoefCh03Ch01 = New TestKitCustomControlLib.TestKitTextBox
        Me.lbl_Ch03 = New System.Windows.Forms.Label
        Me.lblCh03 = New System.Windows.Forms.Label
        Me.PnlCh02 = New System.Windows.Forms.Panel
        Me.lblCh02 = New System.Windows.Forms.Label
        Me.txtbcCorCoefCh02Ch01 = New TestKitCustomControlLib.TestKitTextBox
        Me.lbl_Ch02 = New System.Windows.Forms.Label
        Me.PnlCh01 = New System.Windows.Forms.Panel
        Me.btnClear = New System.Windows.Forms.Button
        Me.lblCh_Ch = New System.Windows.Forms.Label
        Me.lblCh01 = New System.Windows.Forms.Label
        Me.lblTitle = New System.Windows.Forms.Label
        Me.lblRangeT = New System.Windows.Forms.Label
        Me.pnlBotton = New System.Windows.Forms.Panel
        Me.pnlRange = New System.Windows.Forms.Panel
        Me.lblRange = New System.Windows.Forms.Label
        Me.lblRangeTag = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.pnlBase = New System.Windows.Forms.Panel
        Me.btnImportMatrix = New System.Windows.Forms.Button
        Me.txtbMatrix = New System.Windows.Forms.TextBox
        Me.PnlCh16.SuspendLayout()
        Me.PnlCh15.SuspendLayout()
        Me.PnlCh14.SuspendLayout()
        Me.PnlCh13.SuspendLayout()
        Me.PnlCh12.SuspendLayout()
        Me.PnlCh11.SuspendLayout()
        Me.PnlCh10.SuspendLayout()
        Me.PnlCh09.SuspendLayout()
        Me.PnlCh08.SuspendLayout()
        Me.PnlCh07.SuspendLayout()
        Me.PnlCh06.SuspendLayout()
        Me.PnlCh05.SuspendLayout()
        Me.PnlCh04.SuspendLayout()
        Me.PnlCh03.SuspendLayout()
        Me.PnlCh02.SuspendLayout()
        Me.PnlCh01.SuspendLayout()
        Me.pnlBotton.SuspendLayout()
        Me.pnlRange.SuspendLayout()
        Me.pnlBase.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlCh16
        '
        Me.PnlCh16.BackColor = System.Drawing.SystemColors.Control
        Me.PnlCh16.Controls.Add(Me.txtbcCorCoefCh16Ch15)
        Me.PnlCh16.Controls.Add(Me.txtbcCorCoefCh16Ch14)
        Me.PnlCh16.Controls.Add(Me.txtbcCorCoefCh16Ch13)
        Me.PnlCh16.Controls.Add(Me.txtbcCorCoefCh16Ch12)
        Me.PnlCh16.Controls.Add(Me.txtbcCorCoefCh16Ch11)
        Me.PnlCh16.Controls.Add(Me.txtbcCorCoefCh16Ch10)
        Me.PnlCh16.Controls.Add(Me.txtbcCorCoefCh16Ch09)
        Me.PnlCh16.Controls.Add(Me.txtbcCorCoefCh16Ch08)
        Me.PnlCh16.Controls.Add(Me.txtbcCorCoefCh16Ch07)
        Me.PnlCh16.Controls.Add(Me.txtbcCorCoefCh16Ch06)
        Me.PnlCh16.Controls.Add(Me.txtbcCorCoefCh16Ch05)
        Me.PnlCh16.Controls.Add(Me.txtbcCorCoefCh16Ch04)
        Me.PnlCh16.Controls.Add(Me.txtbcCorCoefCh16Ch03)
        Me.PnlCh16.Controls.Add(Me.txtbcCorCoefCh16Ch02)
        Me.PnlCh16.Controls.Add(Me.txtbcCorCoefCh16Ch01)
        Me.PnlCh16.Controls.Add(Me.lbl_Ch16)
        Me.PnlCh16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PnlCh16.Location = New System.Drawing.Point(0, 332)
        Me.PnlCh16.Name = "PnlCh16"
        Me.PnlCh16.Size = New System.Drawing.Size(776, 24)
        Me.PnlCh16.TabIndex = 15
        '
        'txtbcCorCoefCh16Ch15
        '
        Me.txtbcCorCoefCh16Ch15.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.[Float]
        Me.txtbcCorCoefCh16Ch15.Location = New System.Drawing.Point(728, 2)
        Me.txtbcCorCoefCh16Ch15.MaxVals = Nothing
        Me.txtbcCorCoefCh16Ch15.MinVals = Nothing
        Me.txtbcCorCoefCh16Ch15.Name = "txtbcCorCoefCh16Ch15"
        Me.txtbcCorCoefCh16Ch15.ParmID = Nothing
        Me.txtbcCorCoefCh16Ch15.ParmName = Nothing
        Me.txtbcCorCoefCh16Ch15.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh16Ch15.TabIndex = 14
        Me.txtbcCorCoefCh16Ch15.Text = ""
        Me.txtbcCorCoefCh16Ch15.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbcCorCoefCh16Ch14
        '
        Me.txtbcCorCoefCh16Ch14.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.[Float]
        Me.txtbcCorCoefCh16Ch14.Location = New System.Drawing.Point(680, 2)
        Me.txtbcCorCoefCh16Ch14.MaxVals = Nothing
        Me.txtbcCorCoefCh16Ch14.MinVals = Nothing
        Me.txtbcCorCoefCh16Ch14.Name = "txtbcCorCoefCh16Ch14"
        Me.txtbcCorCoefCh16Ch14.ParmID = Nothing
        Me.txtbcCorCoefCh16Ch14.ParmName = Nothing
        Me.txtbcCorCoefCh16Ch14.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh16Ch14.TabIndex = 13
        Me.txtbcCorCoefCh16Ch14.Text = ""
        Me.txtbcCorCoefCh16Ch14.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbcCorCoefCh16Ch13
        '
        Me.txtbcCorCoefCh16Ch13.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.[Float]
        Me.txtbcCorCoefCh16Ch13.Location = New System.Drawing.Point(632, 2)
        Me.txtbcCorCoefCh16Ch13.MaxVals = Nothing
        Me.txtbcCorCoefCh16Ch13.MinVals = Nothing
        Me.txtbcCorCoefCh16Ch13.Name = "txtbcCorCoefCh16Ch13"
        Me.txtbcCorCoefCh16Ch13.ParmID = Nothing
        Me.txtbcCorCoefCh16Ch13.ParmName = Nothing
        Me.txtbcCorCoefCh16Ch13.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh16Ch13.TabIndex = 12
        Me.txtbcCorCoefCh16Ch13.Text = ""
        Me.txtbcCorCoefCh16Ch13.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbcCorCoefCh16Ch12
        '
        Me.txtbcCorCoefCh16Ch12.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.[Float]
        Me.txtbcCorCoefCh16Ch12.Location = New System.Drawing.Point(584, 2)
        Me.txtbcCorCoefCh16Ch12.MaxVals = Nothing
        Me.txtbcCorCoefCh16Ch12.MinVals = Nothing
        Me.txtbcCorCoefCh16Ch12.Name = "txtbcCorCoefCh16Ch12"
        Me.txtbcCorCoefCh16Ch12.ParmID = Nothing
        Me.txtbcCorCoefCh16Ch12.ParmName = Nothing
        Me.txtbcCorCoefCh16Ch12.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh16Ch12.TabIndex = 11
        Me.txtbcCorCoefCh16Ch12.Text = ""
        Me.txtbcCorCoefCh16Ch12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbcCorCoefCh16Ch11
        '
        Me.txtbcCorCoefCh16Ch11.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.[Float]
        Me.txtbcCorCoefCh16Ch11.Location = New System.Drawing.Point(536, 2)
        Me.txtbcCorCoefCh16Ch11.MaxVals = Nothing
        Me.txtbcCorCoefCh16Ch11.MinVals = Nothing
        Me.txtbcCorCoefCh16Ch11.Name = "txtbcCorCoefCh16Ch11"
        Me.txtbcCorCoefCh16Ch11.ParmID = Nothing
        Me.txtbcCorCoefCh16Ch11.ParmName = Nothing
        Me.txtbcCorCoefCh16Ch11.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh16Ch11.TabIndex = 10
        Me.txtbcCorCoefCh16Ch11.Text = ""
        Me.txtbcCorCoefCh16Ch11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbcCorCoefCh16Ch10
        '
        Me.txtbcCorCoefCh16Ch10.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.[Float]
        Me.txtbcCorCoefCh16Ch10.Location = New System.Drawing.Point(488, 2)
        Me.txtbcCorCoefCh16Ch10.MaxVals = Nothing
        Me.txtbcCorCoefCh16Ch10.MinVals = Nothing
        Me.txtbcCorCoefCh16Ch10.Name = "txtbcCorCoefCh16Ch10"
        Me.txtbcCorCoefCh16Ch10.ParmID = Nothing
        Me.txtbcCorCoefCh16Ch10.ParmName = Nothing
        Me.txtbcCorCoefCh16Ch10.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh16Ch10.TabIndex = 9
        Me.txtbcCorCoefCh16Ch10.Text = ""
        Me.txtbcCorCoefCh16Ch10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbcCorCoefCh16Ch09
        '
        Me.txtbcCorCoefCh16Ch09.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.[Float]
        Me.txtbcCorCoefCh16Ch09.Location = New System.Drawing.Point(440, 2)
        Me.txtbcCorCoefCh16Ch09.MaxVals = Nothing
        Me.txtbcCorCoefCh16Ch09.MinVals = Nothing
        Me.txtbcCorCoefCh16Ch09.Name = "txtbcCorCoefCh16Ch09"
        Me.txtbcCorCoefCh16Ch09.ParmID = Nothing
        Me.txtbcCorCoefCh16Ch09.ParmName = Nothing
        Me.txtbcCorCoefCh16Ch09.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh16Ch09.TabIndex = 8
        Me.txtbcCorCoefCh16Ch09.Text = ""
        Me.txtbcCorCoefCh16Ch09.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbcCorCoefCh16Ch08
        '
        Me.txtbcCorCoefCh16Ch08.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.[Float]
        Me.txtbcCorCoefCh16Ch08.Location = New System.Drawing.Point(392, 2)
        Me.txtbcCorCoefCh16Ch08.MaxVals = Nothing
        Me.txtbcCorCoefCh16Ch08.MinVals = Nothing
        Me.txtbcCorCoefCh16Ch08.Name = "txtbcCorCoefCh16Ch08"
        Me.txtbcCorCoefCh16Ch08.ParmID = Nothing
        Me.txtbcCorCoefCh16Ch08.ParmName = Nothing
        Me.txtbcCorCoefCh16Ch08.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh16Ch08.TabIndex = 7
        Me.txtbcCorCoefCh16Ch08.Text = ""
        Me.txtbcCorCoefCh16Ch08.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbcCorCoefCh16Ch07
        '
        Me.txtbcCorCoefCh16Ch07.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.[Float]
        Me.txtbcCorCoefCh16Ch07.Location = New System.Drawing.Point(344, 2)
        Me.txtbcCorCoefCh16Ch07.MaxVals = Nothing
        Me.txtbcCorCoefCh16Ch07.MinVals = Nothing
        Me.txtbcCorCoefCh16Ch07.Name = "txtbcCorCoefCh16Ch07"
        Me.txtbcCorCoefCh16Ch07.ParmID = Nothing
        Me.txtbcCorCoefCh16Ch07.ParmName = Nothing
        Me.txtbcCorCoefCh16Ch07.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh16Ch07.TabIndex = 6
        Me.txtbcCorCoefCh16Ch07.Text = ""
        Me.txtbcCorCoefCh16Ch07.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbcCorCoefCh16Ch06
        '
        Me.txtbcCorCoefCh16Ch06.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.[Float]
        Me.txtbcCorCoefCh16Ch06.Location = New System.Drawing.Point(296, 2)
        Me.txtbcCorCoefCh16Ch06.MaxVals = Nothing
        Me.txtbcCorCoefCh16Ch06.MinVals = Nothing
        Me.txtbcCorCoefCh16Ch06.Name = "txtbcCorCoefCh16Ch06"
        Me.txtbcCorCoefCh16Ch06.ParmID = Nothing
        Me.txtbcCorCoefCh16Ch06.ParmName = Nothing
        Me.txtbcCorCoefCh16Ch06.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh16Ch06.TabIndex = 5
        Me.txtbcCorCoefCh16Ch06.Text = ""
        Me.txtbcCorCoefCh16Ch06.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbcCorCoefCh16Ch05
        '
        Me.txtbcCorCoefCh16Ch05.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.[Float]
        Me.txtbcCorCoefCh16Ch05.Location = New System.Drawing.Point(248, 2)
        Me.txtbcCorCoefCh16Ch05.MaxVals = Nothing
        Me.txtbcCorCoefCh16Ch05.MinVals = Nothing
        Me.txtbcCorCoefCh16Ch05.Name = "txtbcCorCoefCh16Ch05"
        Me.txtbcCorCoefCh16Ch05.ParmID = Nothing
        Me.txtbcCorCoefCh16Ch05.ParmName = Nothing
        Me.txtbcCorCoefCh16Ch05.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh16Ch05.TabIndex = 4
        Me.txtbcCorCoefCh16Ch05.Text = ""
        Me.txtbcCorCoefCh16Ch05.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbcCorCoefCh16Ch04
        '
        Me.txtbcCorCoefCh16Ch04.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.[Float]
        Me.txtbcCorCoefCh16Ch04.Location = New System.Drawing.Point(200, 2)
        Me.txtbcCorCoefCh16Ch04.MaxVals = Nothing
        Me.txtbcCorCoefCh16Ch04.MinVals = Nothing
        Me.txtbcCorCoefCh16Ch04.Name = "txtbcCorCoefCh16Ch04"
        Me.txtbcCorCoefCh16Ch04.ParmID = Nothing
        Me.txtbcCorCoefCh16Ch04.ParmName = Nothing
        Me.txtbcCorCoefCh16Ch04.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh16Ch04.TabIndex = 3
        Me.txtbcCorCoefCh16Ch04.Text = ""
        Me.txtbcCorCoefCh16Ch04.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbcCorCoefCh16Ch03
        '
        Me.txtbcCorCoefCh16Ch03.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.[Float]
        Me.txtbcCorCoefCh16Ch03.Location = New System.Drawing.Point(152, 2)
        Me.txtbcCorCoefCh16Ch03.MaxVals = Nothing
        Me.txtbcCorCoefCh16Ch03.MinVals = Nothing
        Me.txtbcCorCoefCh16Ch03.Name = "txtbcCorCoefCh16Ch03"
        Me.txtbcCorCoefCh16Ch03.ParmID = Nothing
        Me.txtbcCorCoefCh16Ch03.ParmName = Nothing
        Me.txtbcCorCoefCh16Ch03.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh16Ch03.TabIndex = 2
        Me.txtbcCorCoefCh16Ch03.Text = ""
        Me.txtbcCorCoefCh16Ch03.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbcCorCoefCh16Ch02
        '
        Me.txtbcCorCoefCh16Ch02.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.[Float]
        Me.txtbcCorCoefCh16Ch02.Location = New System.Drawing.Point(104, 2)
        Me.txtbcCorCoefCh16Ch02.MaxVals = Nothing
        Me.txtbcCorCoefCh16Ch02.MinVals = Nothing
        Me.txtbcCorCoefCh16Ch02.Name = "txtbcCorCoefCh16Ch02"
        Me.txtbcCorCoefCh16Ch02.ParmID = Nothing
        Me.txtbcCorCoefCh16Ch02.ParmName = Nothing
        Me.txtbcCorCoefCh16Ch02.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh16Ch02.TabIndex = 1
        Me.txtbcCorCoefCh16Ch02.Text = ""
        Me.txtbcCorCoefCh16Ch02.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbcCorCoefCh16Ch01
        '
        Me.txtbcCorCoefCh16Ch01.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.[Float]
        Me.txtbcCorCoefCh16Ch01.Location = New System.Drawing.Point(56, 2)
        Me.txtbcCorCoefCh16Ch01.MaxVals = Nothing
        Me.txtbcCorCoefCh16Ch01.MinVals = Nothing
        Me.txtbcCorCoefCh16Ch01.Name = "txtbcCorCoefCh16Ch01"
        Me.txtbcCorCoefCh16Ch01.ParmID = Nothing
        Me.txtbcCorCoefCh16Ch01.ParmName = Nothing
        Me.txtbcCorCoefCh16Ch01.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh16Ch01.TabIndex = 0
        Me.txtbcCorCoefCh16Ch01.Text = ""
        Me.txtbcCorCoefCh16Ch01.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Ch16
        '
        Me.lbl_Ch16.BackColor = System.Drawing.Color.Blue
        Me.lbl_Ch16.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lbl_Ch16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Ch16.ForeColor = System.Drawing.Color.White
        Me.lbl_Ch16.Location = New System.Drawing.Point(8, 2)
        Me.lbl_Ch16.Name = "lbl_Ch16"
        Me.lbl_Ch16.Size = New System.Drawing.Size(48, 20)
        Me.lbl_Ch16.TabIndex = 27
        Me.lbl_Ch16.Text = "U8 Ch2"
        Me.lbl_Ch16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PnlCh15
        '
        Me.PnlCh15.BackColor = System.Drawing.SystemColors.Control
        Me.PnlCh15.Controls.Add(Me.lblCh15)
        Me.PnlCh15.Controls.Add(Me.txtbcCorCoefCh15Ch14)
        Me.PnlCh15.Controls.Add(Me.txtbcCorCoefCh15Ch13)
        Me.PnlCh15.Controls.Add(Me.txtbcCorCoefCh15Ch12)
        Me.PnlCh15.Controls.Add(Me.txtbcCorCoefCh15Ch11)
        Me.PnlCh15.Controls.Add(Me.txtbcCorCoefCh15Ch10)
        Me.PnlCh15.Controls.Add(Me.txtbcCorCoefCh15Ch09)
        Me.PnlCh15.Controls.Add(Me.txtbcCorCoefCh15Ch08)
        Me.PnlCh15.Controls.Add(Me.txtbcCorCoefCh15Ch07)
        Me.PnlCh15.Controls.Add(Me.txtbcCorCoefCh15Ch06)
        Me.PnlCh15.Controls.Add(Me.txtbcCorCoefCh15Ch05)
        Me.PnlCh15.Controls.Add(Me.txtbcCorCoefCh15Ch04)
        Me.PnlCh15.Controls.Add(Me.txtbcCorCoefCh15Ch03)
        Me.PnlCh15.Controls.Add(Me.txtbcCorCoefCh15Ch02)
        Me.PnlCh15.Controls.Add(Me.txtbcCorCoefCh15Ch01)
        Me.PnlCh15.Controls.Add(Me.lbl_Ch15)
        Me.PnlCh15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PnlCh15.Location = New System.Drawing.Point(0, 308)
        Me.PnlCh15.Name = "PnlCh15"
        Me.PnlCh15.Size = New System.Drawing.Size(776, 24)
        Me.PnlCh15.TabIndex = 14
        '
        'lblCh15
        '
        Me.lblCh15.BackColor = System.Drawing.Color.Lime
        Me.lblCh15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCh15.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblCh15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCh15.Location = New System.Drawing.Point(728, 2)
        Me.lblCh15.Name = "lblCh15"
        Me.lblCh15.Size = New System.Drawing.Size(48, 20)
        Me.lblCh15.TabIndex = 41
        Me.lblCh15.Text = "U8 Ch1"
        Me.lblCh15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtbcCorCoefCh15Ch14
        '
        Me.txtbcCorCoefCh15Ch14.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.[Float]
        Me.txtbcCorCoefCh15Ch14.Location = New System.Drawing.Point(680, 2)
        Me.txtbcCorCoefCh15Ch14.MaxVals = Nothing
        Me.txtbcCorCoefCh15Ch14.MinVals = Nothing
        Me.txtbcCorCoefCh15Ch14.Name = "txtbcCorCoefCh15Ch14"
        Me.txtbcCorCoefCh15Ch14.ParmID = Nothing
        Me.txtbcCorCoefCh15Ch14.ParmName = Nothing
        Me.txtbcCorCoefCh15Ch14.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh15Ch14.TabIndex = 13
        Me.txtbcCorCoefCh15Ch14.Text = ""
        Me.txtbcCorCoefCh15Ch14.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbcCorCoefCh15Ch13
        '
        Me.txtbcCorCoefCh15Ch13.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.[Float]
        Me.txtbcCorCoefCh15Ch13.Location = New System.Drawing.Point(632, 2)
        Me.txtbcCorCoefCh15Ch13.MaxVals = Nothing
        Me.txtbcCorCoefCh15Ch13.MinVals = Nothing
        Me.txtbcCorCoefCh15Ch13.Name = "txtbcCorCoefCh15Ch13"
        Me.txtbcCorCoefCh15Ch13.ParmID = Nothing
        Me.txtbcCorCoefCh15Ch13.ParmName = Nothing
        Me.txtbcCorCoefCh15Ch13.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh15Ch13.TabIndex = 12
        Me.txtbcCorCoefCh15Ch13.Text = ""
        Me.txtbcCorCoefCh15Ch13.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbcCorCoefCh15Ch12
        '
        Me.txtbcCorCoefCh15Ch12.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.[Float]
        Me.txtbcCorCoefCh15Ch12.Location = New System.Drawing.Point(584, 2)
        Me.txtbcCorCoefCh15Ch12.MaxVals = Nothing
        Me.txtbcCorCoefCh15Ch12.MinVals = Nothing
        Me.txtbcCorCoefCh15Ch12.Name = "txtbcCorCoefCh15Ch12"
        Me.txtbcCorCoefCh15Ch12.ParmID = Nothing
        Me.txtbcCorCoefCh15Ch12.ParmName = Nothing
        Me.txtbcCorCoefCh15Ch12.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh15Ch12.TabIndex = 11
        Me.txtbcCorCoefCh15Ch12.Text = ""
        Me.txtbcCorCoefCh15Ch12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbcCorCoefCh15Ch11
        '
        Me.txtbcCorCoefCh15Ch11.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.[Float]
        Me.txtbcCorCoefCh15Ch11.Location = New System.Drawing.Point(536, 2)
        Me.txtbcCorCoefCh15Ch11.MaxVals = Nothing
        Me.txtbcCorCoefCh15Ch11.MinVals = Nothing
        Me.txtbcCorCoefCh15Ch11.Name = "txtbcCorCoefCh15Ch11"
        Me.txtbcCorCoefCh15Ch11.ParmID = Nothing
        Me.txtbcCorCoefCh15Ch11.ParmName = Nothing
        Me.txtbcCorCoefCh15Ch11.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh15Ch11.TabIndex = 10
        Me.txtbcCorCoefCh15Ch11.Text = ""
        Me.txtbcCorCoefCh15Ch11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbcCorCoefCh15Ch10
        '
        Me.txtbcCorCoefCh15Ch10.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.[Float]
        Me.txtbcCorCoefCh15Ch10.Location = New System.Drawing.Point(488, 2)
        Me.txtbcCorCoefCh15Ch10.MaxVals = Nothing
        Me.txtbcCorCoefCh15Ch10.MinVals = Nothing
        Me.txtbcCorCoefCh15Ch10.Name = "txtbcCorCoefCh15Ch10"
        Me.txtbcCorCoefCh15Ch10.ParmID = Nothing
        Me.txtbcCorCoefCh15Ch10.ParmName = Nothing
        Me.txtbcCorCoefCh15Ch10.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh15Ch10.TabIndex = 9
        Me.txtbcCorCoefCh15Ch10.Text = ""
        Me.txtbcCorCoefCh15Ch10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbcCorCoefCh15Ch09
        '
        Me.txtbcCorCoefCh15Ch09.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.[Float]
        Me.txtbcCorCoefCh15Ch09.Location = New System.Drawing.Point(440, 2)
        Me.txtbcCorCoefCh15Ch09.MaxVals = Nothing
        Me.txtbcCorCoefCh15Ch09.MinVals = Nothing
        Me.txtbcCorCoefCh15Ch09.Name = "txtbcCorCoefCh15Ch09"
        Me.txtbcCorCoefCh15Ch09.ParmID = Nothing
        Me.txtbcCorCoefCh15Ch09.ParmName = Nothing
        Me.txtbcCorCoefCh15Ch09.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh15Ch09.TabIndex = 8
        Me.txtbcCorCoefCh15Ch09.Text = ""
        Me.txtbcCorCoefCh15Ch09.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbcCorCoefCh15Ch08
        '
        Me.txtbcCorCoefCh15Ch08.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.[Float]
        Me.txtbcCorCoefCh15Ch08.Location = New System.Drawing.Point(392, 2)
        Me.txtbcCorCoefCh15Ch08.MaxVals = Nothing
        Me.txtbcCorCoefCh15Ch08.MinVals = Nothing
        Me.txtbcCorCoefCh15Ch08.Name = "txtbcCorCoefCh15Ch08"
        Me.txtbcCorCoefCh15Ch08.ParmID = Nothing
        Me.txtbcCorCoefCh15Ch08.ParmName = Nothing
        Me.txtbcCorCoefCh15Ch08.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh15Ch08.TabIndex = 7
        Me.txtbcCorCoefCh15Ch08.Text = ""
        Me.txtbcCorCoefCh15Ch08.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbcCorCoefCh15Ch07
        '
        Me.txtbcCorCoefCh15Ch07.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.[Float]
        Me.txtbcCorCoefCh15Ch07.Location = New System.Drawing.Point(344, 2)
        Me.txtbcCorCoefCh15Ch07.MaxVals = Nothing
        Me.txtbcCorCoefCh15Ch07.MinVals = Nothing
        Me.txtbcCorCoefCh15Ch07.Name = "txtbcCorCoefCh15Ch07"
        Me.txtbcCorCoefCh15Ch07.ParmID = Nothing
        Me.txtbcCorCoefCh15Ch07.ParmName = Nothing
        Me.txtbcCorCoefCh15Ch07.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh15Ch07.TabIndex = 6
        Me.txtbcCorCoefCh15Ch07.Text = ""
        Me.txtbcCorCoefCh15Ch07.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbcCorCoefCh15Ch06
        '
        Me.txtbcCorCoefCh15Ch06.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.[Float]
        Me.txtbcCorCoefCh15Ch06.Location = New System.Drawing.Point(296, 2)
        Me.txtbcCorCoefCh15Ch06.MaxVals = Nothing
        Me.txtbcCorCoefCh15Ch06.MinVals = Nothing
        Me.txtbcCorCoefCh15Ch06.Name = "txtbcCorCoefCh15Ch06"
        Me.txtbcCorCoefCh15Ch06.ParmID = Nothing
        Me.txtbcCorCoefCh15Ch06.ParmName = Nothing
        Me.txtbcCorCoefCh15Ch06.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh15Ch06.TabIndex = 5
        Me.txtbcCorCoefCh15Ch06.Text = ""
        Me.txtbcCorCoefCh15Ch06.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbcCorCoefCh15Ch05
        '
        Me.txtbcCorCoefCh15Ch05.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.[Float]
        Me.txtbcCorCoefCh15Ch05.Location = New System.Drawing.Point(248, 2)
        Me.txtbcCorCoefCh15Ch05.MaxVals = Nothing
        Me.txtbcCorCoefCh15Ch05.MinVals = Nothing
        Me.txtbcCorCoefCh15Ch05.Name = "txtbcCorCoefCh15Ch05"
        Me.txtbcCorCoefCh15Ch05.ParmID = Nothing
        Me.txtbcCorCoefCh15Ch05.ParmName = Nothing
        Me.txtbcCorCoefCh15Ch05.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh15Ch05.TabIndex = 4
        Me.txtbcCorCoefCh15Ch05.Text = ""
        Me.txtbcCorCoefCh15Ch05.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbcCorCoefCh15Ch04
        '
        Me.txtbcCorCoefCh15Ch04.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.[Float]
        Me.txtbcCorCoefCh15Ch04.Location = New System.Drawing.Point(200, 2)
        Me.txtbcCorCoefCh15Ch04.MaxVals = Nothing
        Me.txtbcCorCoefCh15Ch04.MinVals = Nothing
        Me.txtbcCorCoefCh15Ch04.Name = "txtbcCorCoefCh15Ch04"
        Me.txtbcCorCoefCh15Ch04.ParmID = Nothing
        Me.txtbcCorCoefCh15Ch04.ParmName = Nothing
        Me.txtbcCorCoefCh15Ch04.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh15Ch04.TabIndex = 3
        Me.txtbcCorCoefCh15Ch04.Text = ""
        Me.txtbcCorCoefCh15Ch04.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbcCorCoefCh15Ch03
        '
        Me.txtbcCorCoefCh15Ch03.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.[Float]
        Me.txtbcCorCoefCh15Ch03.Location = New System.Drawing.Point(152, 2)
        Me.txtbcCorCoefCh15Ch03.MaxVals = Nothing
        Me.txtbcCorCoefCh15Ch03.MinVals = Nothing
        Me.txtbcCorCoefCh15Ch03.Name = "txtbcCorCoefCh15Ch03"
        Me.txtbcCorCoefCh15Ch03.ParmID = Nothing
        Me.txtbcCorCoefCh15Ch03.ParmName = Nothing
        Me.txtbcCorCoefCh15Ch03.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh15Ch03.TabIndex = 2
        Me.txtbcCorCoefCh15Ch03.Text = ""
        Me.txtbcCorCoefCh15Ch03.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbcCorCoefCh15Ch02
        '
        Me.txtbcCorCoefCh15Ch02.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.[Float]
        Me.txtbcCorCoefCh15Ch02.Location = New System.Drawing.Point(104, 2)
        Me.txtbcCorCoefCh15Ch02.MaxVals = Nothing
        Me.txtbcCorCoefCh15Ch02.MinVals = Nothing
        Me.txtbcCorCoefCh15Ch02.Name = "txtbcCorCoefCh15Ch02"
        Me.txtbcCorCoefCh15Ch02.ParmID = Nothing
        Me.txtbcCorCoefCh15Ch02.ParmName = Nothing
        Me.txtbcCorCoefCh15Ch02.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh15Ch02.TabIndex = 1
        Me.txtbcCorCoefCh15Ch02.Text = ""
        Me.txtbcCorCoefCh15Ch02.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtbcCorCoefCh15Ch01
        '
        Me.txtbcCorCoefCh15Ch01.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.[Float]
        Me.txtbcCorCoefCh15Ch01.Location = New System.Drawing.Point(56, 2)
        Me.txtbcCorCoefCh15Ch01.MaxVals = Nothing
        Me.txtbcCorCoefCh15Ch01.MinVals = Nothing
        Me.txtbcCorCoefCh15Ch01.Name = "txtbcCorCoefCh15Ch01"
        Me.txtbcCorCoefCh15Ch01.ParmID = Nothing
        Me.txtbcCorCoefCh15Ch01.ParmName = Nothing
        Me.txtbcCorCoefCh15Ch01.Size = New System.Drawing.Size(48, 20)
        Me.txtbcCorCoefCh15Ch01.TabIndex = 0
        Me.txtbcCorCoefCh15Ch01.Text = ""
        Me.txtbcCorCoefCh15Ch01.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Ch15
        '
        Me.lbl_Ch15.BackColor = System.Drawing.Color.Blue
        Me.lbl_Ch15.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lbl_Ch15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Ch15.ForeColor = System.Drawing.Color.White
        Me.lbl_Ch15.Location = New System.Drawing.Point(8, 2)
        Me.lbl_Ch15.Name = "lbl_Ch15"
        Me.lbl_Ch15.Size = New System.Drawing.Size(48, 20)
        Me.lbl_Ch15.TabIndex = 27
        Me.lbl_Ch15.Text = "U8 Ch1"
        Me.lbl_Ch15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PnlCh14
        '
        Me.PnlCh14.BackColor = System.Drawing.SystemColors.Control
        Me.PnlCh14.Controls.Add(Me.lblCh14)
        Me.PnlCh14.Controls.Add(Me.txtbcCorCoefCh14Ch13)
        Me.PnlCh14.Controls.Add(Me.txtbcCorCoefCh14Ch12)
        Me.PnlCh14.Controls.Add(Me.txtbcCorCoefCh14Ch11)
        Me.PnlCh14.Controls.Add(Me.txtbcCorCoefCh14Ch10)
        Me.PnlCh14.Controls.Add(Me.txtbcCorCoefCh14Ch09)
        Me.PnlCh14.Controls.Add(Me.txtbcCorCoefCh14Ch08)
        Me.PnlCh14.Controls.Add(Me.txtbcCorCoefCh14Ch07)
        Me.PnlCh14.Controls.Add(Me.txtbcCorCoefCh14Ch06)
        Me.PnlCh14.Controls.Add(Me.txtbcCorCoefCh14Ch05)
        Me.PnlCh14.Controls.Add(Me.txtbcCorCoefCh14Ch04)
        Me.PnlCh14.Controls.Add(Me.txtbcCorCoefCh14Ch03)
        Me.PnlCh14.Controls.Add(Me.txtbcCorCoefCh14Ch02)
        Me.PnlCh14.Controls.Add(Me.txtbcCorCoefCh14Ch01)
        Me.PnlCh14.Controls.Add(Me.lbl_Ch14)
        Me.PnlCh14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PnlCh14.Location = New System.Drawing.Point(0, 286)
        Me.PnlCh14.Name = "PnlCh14"
        Me.PnlCh14.Size = New System.Drawing.Size(728, 24)
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
    End Sub

End Class
