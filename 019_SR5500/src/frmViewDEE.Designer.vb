#Region " Imports "

Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Threading

Imports JalveVex.Windows.Forms.Magnetic
Imports SR5500CustomControlLib

Imports Miroria.CommonLibrary.DataTranslation.Translator

Imports Miroria.TAS.Interop.SynchronousClient.API4
Imports Miroria.TAS.Interop.SynchronousClient.API6

Imports TestKitCustomControlLib

#End Region

Partial Public Class frmViewDEE
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmViewDEE))
        Me.fraFile = New SR5500CustomControlLib.RoundFrame()
        Me.cmdBrowseU1 = New JalveVex.Windows.Forms.Magnetic.Shape3DButton()
        Me.fraDEE = New SR5500CustomControlLib.RoundFrame()
        Me.lblControlStatus = New System.Windows.Forms.Label()
        Me.lblStatusDisp = New System.Windows.Forms.Label()
        Me.fraStatus = New SR5500CustomControlLib.RoundFrame()
        Me.lblState = New System.Windows.Forms.Label()
        Me.lblStateDisp = New System.Windows.Forms.Label()
        Me.lblOf = New System.Windows.Forms.Label()
        Me.lblTotStates = New System.Windows.Forms.Label()
        Me.lblLoop = New System.Windows.Forms.Label()
        Me.lblLoopNum = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.picAnimation = New System.Windows.Forms.PictureBox()
        Me.fraControlStatus = New SR5500CustomControlLib.RoundFrame()
        Me.fraState = New SR5500CustomControlLib.RoundFrame()
        Me.fraPlayBack = New SR5500CustomControlLib.RoundFrame()
        Me.pnlArmDisarm = New System.Windows.Forms.Panel()
        Me.cmdDisarm = New JalveVex.Windows.Forms.Magnetic.Shape3DButton()
        Me.cmdArm = New JalveVex.Windows.Forms.Magnetic.Shape3DButton()
        Me.pnlPlayback = New System.Windows.Forms.Panel()
        Me.cmdPlayOnce = New JalveVex.Windows.Forms.Magnetic.Shape3DButton()
        Me.ImageList3 = New System.Windows.Forms.ImageList(Me.components)
        Me.cmdPlayLoop = New JalveVex.Windows.Forms.Magnetic.Shape3DButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdOpenU1 = New JalveVex.Windows.Forms.Magnetic.Shape3DButton()
        Me.cmdDebugForceCompile = New System.Windows.Forms.Button()
        Me.cmbDebugTraceLevel = New System.Windows.Forms.ComboBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.cmdDebugRunAnimation = New System.Windows.Forms.Button()
        Me.pnlAnimation = New System.Windows.Forms.Panel()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.cmdNew = New JalveVex.Windows.Forms.Magnetic.Shape3DButton()
        Me.cmdDebugUnlockViews = New System.Windows.Forms.Button()
        Me.lblFileU1 = New System.Windows.Forms.Label()
        Me.cmdDebugInfo = New System.Windows.Forms.Button()
        Me.lblFileU2 = New System.Windows.Forms.Label()
        Me.cmdOpenU2 = New JalveVex.Windows.Forms.Magnetic.Shape3DButton()
        Me.cmdBrowseU2 = New JalveVex.Windows.Forms.Magnetic.Shape3DButton()
        Me.lblFileU3 = New System.Windows.Forms.Label()
        Me.cmdOpenU3 = New JalveVex.Windows.Forms.Magnetic.Shape3DButton()
        Me.cmdBrowseU3 = New JalveVex.Windows.Forms.Magnetic.Shape3DButton()
        Me.lblFileU4 = New System.Windows.Forms.Label()
        Me.cmdOpenU4 = New JalveVex.Windows.Forms.Magnetic.Shape3DButton()
        Me.cmdBrowseU4 = New JalveVex.Windows.Forms.Magnetic.Shape3DButton()
        Me.lblU1 = New System.Windows.Forms.Label()
        Me.lblU2 = New System.Windows.Forms.Label()
        Me.lblU3 = New System.Windows.Forms.Label()
        Me.lblU4 = New System.Windows.Forms.Label()
        Me.txtbPritatroPass = New System.Windows.Forms.TextBox()
        Me.cmbcDebugUnitNum = New TestKitCustomControlLib.TestKitComboBox()
        Me.rbtSecMultiInsSync = New System.Windows.Forms.RadioButton()
        Me.rbtPrimeMultiInsSync = New System.Windows.Forms.RadioButton()
        Me.chkbMultiInsSync = New System.Windows.Forms.CheckBox()
        Me.rfraFileFrame = New SR5500CustomControlLib.RoundFrame()
        Me.pnlMultiInsSync = New System.Windows.Forms.Panel()
        Me.chbLastGroup = New System.Windows.Forms.CheckBox()
        Me.rfraMultiInstance = New SR5500CustomControlLib.RoundFrame()
        Me.rfraBGMultiInstance = New SR5500CustomControlLib.RoundFrame()
        Me.pnlArmDisarm.SuspendLayout()
        Me.pnlPlayback.SuspendLayout()
        Me.pnlAnimation.SuspendLayout()
        Me.pnlMultiInsSync.SuspendLayout()
        Me.SuspendLayout()
        '
        'fraFile
        '
        Me.fraFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.fraFile.BackColor = System.Drawing.Color.White
        Me.fraFile.BodyColor = System.Drawing.SystemColors.Control
        Me.fraFile.CornerRadius = 16
        Me.fraFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraFile.Location = New System.Drawing.Point(24, 56)
        Me.fraFile.Name = "fraFile"
        Me.fraFile.ShowBorder = False
        Me.fraFile.ShowHeading = False
        Me.fraFile.Size = New System.Drawing.Size(824, 176)
        Me.fraFile.TabIndex = 6
        Me.fraFile.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'cmdBrowseU1
        '
        Me.cmdBrowseU1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBrowseU1.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBrowseU1.FaceColor = System.Drawing.Color.RoyalBlue
        Me.cmdBrowseU1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowseU1.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cmdBrowseU1.HighlightColor = System.Drawing.Color.CornflowerBlue
        Me.cmdBrowseU1.Location = New System.Drawing.Point(768, 76)
        Me.cmdBrowseU1.Name = "cmdBrowseU1"
        Me.cmdBrowseU1.PressedColor = System.Drawing.Color.RoyalBlue
        Me.cmdBrowseU1.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.RoundedRectangle
        Me.cmdBrowseU1.Size = New System.Drawing.Size(64, 20)
        Me.cmdBrowseU1.TabIndex = 8
        Me.cmdBrowseU1.Text = "Browse"
        Me.cmdBrowseU1.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(True, False, System.Drawing.Color.Black, System.Drawing.Color.White)
        Me.cmdBrowseU1.Visible = False
        '
        'fraDEE
        '
        Me.fraDEE.BackColor = System.Drawing.SystemColors.Control
        Me.fraDEE.CornerRadius = 16
        Me.fraDEE.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraDEE.HeadingColor = System.Drawing.Color.LightGray
        Me.fraDEE.HeadingHeight = 28
        Me.fraDEE.Location = New System.Drawing.Point(8, 8)
        Me.fraDEE.Name = "fraDEE"
        Me.fraDEE.Size = New System.Drawing.Size(856, 416)
        Me.fraDEE.TabIndex = 0
        Me.fraDEE.Text = "Dynamic Environment Emulation (All Units)"
        '
        'lblControlStatus
        '
        Me.lblControlStatus.BackColor = System.Drawing.SystemColors.Control
        Me.lblControlStatus.Location = New System.Drawing.Point(112, 296)
        Me.lblControlStatus.Name = "lblControlStatus"
        Me.lblControlStatus.Size = New System.Drawing.Size(120, 16)
        Me.lblControlStatus.TabIndex = 16
        Me.lblControlStatus.Text = "DEE Control Status:"
        '
        'lblStatusDisp
        '
        Me.lblStatusDisp.BackColor = System.Drawing.Color.Black
        Me.lblStatusDisp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblStatusDisp.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatusDisp.ForeColor = System.Drawing.Color.LightGreen
        Me.lblStatusDisp.Location = New System.Drawing.Point(232, 288)
        Me.lblStatusDisp.Name = "lblStatusDisp"
        Me.lblStatusDisp.Size = New System.Drawing.Size(104, 24)
        Me.lblStatusDisp.TabIndex = 17
        Me.lblStatusDisp.Text = "Armed"
        Me.lblStatusDisp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'fraStatus
        '
        Me.fraStatus.BackColor = System.Drawing.Color.White
        Me.fraStatus.BodyColor = System.Drawing.Color.White
        Me.fraStatus.CornerRadius = 16
        Me.fraStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraStatus.Location = New System.Drawing.Point(16, 264)
        Me.fraStatus.Name = "fraStatus"
        Me.fraStatus.ShowHeading = False
        Me.fraStatus.Size = New System.Drawing.Size(840, 152)
        Me.fraStatus.TabIndex = 14
        Me.fraStatus.Text = "Status"
        Me.fraStatus.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'lblState
        '
        Me.lblState.BackColor = System.Drawing.SystemColors.Control
        Me.lblState.Location = New System.Drawing.Point(88, 344)
        Me.lblState.Name = "lblState"
        Me.lblState.Size = New System.Drawing.Size(32, 16)
        Me.lblState.TabIndex = 19
        Me.lblState.Text = "State"
        '
        'lblStateDisp
        '
        Me.lblStateDisp.BackColor = System.Drawing.Color.Black
        Me.lblStateDisp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblStateDisp.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStateDisp.ForeColor = System.Drawing.Color.LightGreen
        Me.lblStateDisp.Location = New System.Drawing.Point(128, 344)
        Me.lblStateDisp.Name = "lblStateDisp"
        Me.lblStateDisp.Size = New System.Drawing.Size(72, 24)
        Me.lblStateDisp.TabIndex = 20
        Me.lblStateDisp.Text = "1"
        Me.lblStateDisp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblOf
        '
        Me.lblOf.BackColor = System.Drawing.SystemColors.Control
        Me.lblOf.Location = New System.Drawing.Point(208, 344)
        Me.lblOf.Name = "lblOf"
        Me.lblOf.Size = New System.Drawing.Size(16, 16)
        Me.lblOf.TabIndex = 21
        Me.lblOf.Text = "of"
        '
        'lblTotStates
        '
        Me.lblTotStates.BackColor = System.Drawing.Color.Black
        Me.lblTotStates.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTotStates.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotStates.ForeColor = System.Drawing.Color.LightGreen
        Me.lblTotStates.Location = New System.Drawing.Point(232, 344)
        Me.lblTotStates.Name = "lblTotStates"
        Me.lblTotStates.Size = New System.Drawing.Size(72, 24)
        Me.lblTotStates.TabIndex = 22
        Me.lblTotStates.Text = "1000"
        Me.lblTotStates.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLoop
        '
        Me.lblLoop.BackColor = System.Drawing.SystemColors.Control
        Me.lblLoop.Location = New System.Drawing.Point(192, 376)
        Me.lblLoop.Name = "lblLoop"
        Me.lblLoop.Size = New System.Drawing.Size(32, 16)
        Me.lblLoop.TabIndex = 23
        Me.lblLoop.Text = "Loop"
        '
        'lblLoopNum
        '
        Me.lblLoopNum.BackColor = System.Drawing.Color.Black
        Me.lblLoopNum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLoopNum.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoopNum.ForeColor = System.Drawing.Color.LightGreen
        Me.lblLoopNum.Location = New System.Drawing.Point(232, 376)
        Me.lblLoopNum.Name = "lblLoopNum"
        Me.lblLoopNum.Size = New System.Drawing.Size(72, 24)
        Me.lblLoopNum.TabIndex = 24
        Me.lblLoopNum.Text = "1"
        Me.lblLoopNum.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'picAnimation
        '
        Me.picAnimation.BackColor = System.Drawing.Color.Black
        Me.picAnimation.Image = CType(resources.GetObject("picAnimation.Image"), System.Drawing.Image)
        Me.picAnimation.Location = New System.Drawing.Point(8, 8)
        Me.picAnimation.Name = "picAnimation"
        Me.picAnimation.Size = New System.Drawing.Size(256, 128)
        Me.picAnimation.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picAnimation.TabIndex = 239
        Me.picAnimation.TabStop = False
        '
        'fraControlStatus
        '
        Me.fraControlStatus.BackColor = System.Drawing.Color.White
        Me.fraControlStatus.BodyColor = System.Drawing.SystemColors.Control
        Me.fraControlStatus.CornerRadius = 16
        Me.fraControlStatus.Location = New System.Drawing.Point(32, 280)
        Me.fraControlStatus.Name = "fraControlStatus"
        Me.fraControlStatus.ShowBorder = False
        Me.fraControlStatus.ShowHeading = False
        Me.fraControlStatus.Size = New System.Drawing.Size(400, 48)
        Me.fraControlStatus.TabIndex = 15
        '
        'fraState
        '
        Me.fraState.BackColor = System.Drawing.Color.White
        Me.fraState.BodyColor = System.Drawing.SystemColors.Control
        Me.fraState.CornerRadius = 16
        Me.fraState.Location = New System.Drawing.Point(32, 336)
        Me.fraState.Name = "fraState"
        Me.fraState.ShowBorder = False
        Me.fraState.ShowHeading = False
        Me.fraState.Size = New System.Drawing.Size(400, 72)
        Me.fraState.TabIndex = 18
        '
        'fraPlayBack
        '
        Me.fraPlayBack.CornerRadius = 16
        Me.fraPlayBack.Location = New System.Drawing.Point(352, 172)
        Me.fraPlayBack.Name = "fraPlayBack"
        Me.fraPlayBack.ShowBorder = False
        Me.fraPlayBack.ShowHeading = False
        Me.fraPlayBack.Size = New System.Drawing.Size(144, 60)
        Me.fraPlayBack.TabIndex = 11
        Me.fraPlayBack.Text = "Playback Controls"
        '
        'pnlArmDisarm
        '
        Me.pnlArmDisarm.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlArmDisarm.Controls.Add(Me.cmdDisarm)
        Me.pnlArmDisarm.Controls.Add(Me.cmdArm)
        Me.pnlArmDisarm.Location = New System.Drawing.Point(576, 180)
        Me.pnlArmDisarm.Name = "pnlArmDisarm"
        Me.pnlArmDisarm.Size = New System.Drawing.Size(248, 40)
        Me.pnlArmDisarm.TabIndex = 13
        '
        'cmdDisarm
        '
        Me.cmdDisarm.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDisarm.Behaviour = JalveVex.Windows.Forms.Magnetic.ButtonBehaviour.Toggle
        Me.cmdDisarm.FaceColor = System.Drawing.Color.RoyalBlue
        Me.cmdDisarm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDisarm.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cmdDisarm.HighlightColor = System.Drawing.Color.CornflowerBlue
        Me.cmdDisarm.Location = New System.Drawing.Point(128, 0)
        Me.cmdDisarm.Name = "cmdDisarm"
        Me.cmdDisarm.PressedColor = System.Drawing.Color.LightGray
        Me.cmdDisarm.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.RoundedRectangle
        Me.cmdDisarm.Size = New System.Drawing.Size(120, 40)
        Me.cmdDisarm.TabIndex = 1
        Me.cmdDisarm.Text = "Disable"
        Me.cmdDisarm.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(True, False, System.Drawing.Color.Black, System.Drawing.Color.White)
        '
        'cmdArm
        '
        Me.cmdArm.BackColor = System.Drawing.SystemColors.Control
        Me.cmdArm.Behaviour = JalveVex.Windows.Forms.Magnetic.ButtonBehaviour.Toggle
        Me.cmdArm.FaceColor = System.Drawing.Color.RoyalBlue
        Me.cmdArm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdArm.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cmdArm.HighlightColor = System.Drawing.Color.CornflowerBlue
        Me.cmdArm.Location = New System.Drawing.Point(0, 0)
        Me.cmdArm.Name = "cmdArm"
        Me.cmdArm.PressedColor = System.Drawing.Color.LightGray
        Me.cmdArm.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.RoundedRectangle
        Me.cmdArm.Size = New System.Drawing.Size(120, 40)
        Me.cmdArm.TabIndex = 0
        Me.cmdArm.Text = "Enable"
        Me.cmdArm.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(True, False, System.Drawing.Color.Black, System.Drawing.Color.White)
        '
        'pnlPlayback
        '
        Me.pnlPlayback.BackColor = System.Drawing.SystemColors.Window
        Me.pnlPlayback.Controls.Add(Me.cmdPlayOnce)
        Me.pnlPlayback.Controls.Add(Me.cmdPlayLoop)
        Me.pnlPlayback.Location = New System.Drawing.Point(376, 188)
        Me.pnlPlayback.Name = "pnlPlayback"
        Me.pnlPlayback.Size = New System.Drawing.Size(96, 32)
        Me.pnlPlayback.TabIndex = 12
        '
        'cmdPlayOnce
        '
        Me.cmdPlayOnce.BackColor = System.Drawing.SystemColors.Window
        Me.cmdPlayOnce.Behaviour = JalveVex.Windows.Forms.Magnetic.ButtonBehaviour.Toggle
        Me.cmdPlayOnce.ImageList = Me.ImageList3
        Me.cmdPlayOnce.Location = New System.Drawing.Point(56, 0)
        Me.cmdPlayOnce.Name = "cmdPlayOnce"
        Me.cmdPlayOnce.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.RoundedRectangle
        Me.cmdPlayOnce.Size = New System.Drawing.Size(40, 32)
        Me.cmdPlayOnce.TabIndex = 1
        Me.cmdPlayOnce.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        Me.ToolTip1.SetToolTip(Me.cmdPlayOnce, "Play Once")
        '
        'ImageList3
        '
        Me.ImageList3.ImageSize = New System.Drawing.Size(20, 20)
        Me.ImageList3.ImageStream = CType(resources.GetObject("ImageList3.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList3.TransparentColor = System.Drawing.Color.Magenta
        '
        'cmdPlayLoop
        '
        Me.cmdPlayLoop.BackColor = System.Drawing.SystemColors.Window
        Me.cmdPlayLoop.Behaviour = JalveVex.Windows.Forms.Magnetic.ButtonBehaviour.Toggle
        Me.cmdPlayLoop.ImageIndex = 1
        Me.cmdPlayLoop.ImageList = Me.ImageList3
        Me.cmdPlayLoop.Location = New System.Drawing.Point(0, 0)
        Me.cmdPlayLoop.Name = "cmdPlayLoop"
        Me.cmdPlayLoop.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.RoundedRectangle
        Me.cmdPlayLoop.Size = New System.Drawing.Size(40, 32)
        Me.cmdPlayLoop.TabIndex = 0
        Me.cmdPlayLoop.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        Me.ToolTip1.SetToolTip(Me.cmdPlayLoop, "Wrap Around")
        '
        'cmdOpenU1
        '
        Me.cmdOpenU1.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOpenU1.FaceColor = System.Drawing.Color.RoyalBlue
        Me.cmdOpenU1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOpenU1.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cmdOpenU1.HighlightColor = System.Drawing.Color.CornflowerBlue
        Me.cmdOpenU1.Location = New System.Drawing.Point(96, 76)
        Me.cmdOpenU1.Name = "cmdOpenU1"
        Me.cmdOpenU1.PressedColor = System.Drawing.Color.RoyalBlue
        Me.cmdOpenU1.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.RoundedRectangle
        Me.cmdOpenU1.Size = New System.Drawing.Size(120, 24)
        Me.cmdOpenU1.TabIndex = 10
        Me.cmdOpenU1.Text = "Open Emulation File"
        Me.cmdOpenU1.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(True, False, System.Drawing.Color.Black, System.Drawing.Color.White)
        Me.cmdOpenU1.Visible = False
        '
        'cmdDebugForceCompile
        '
        Me.cmdDebugForceCompile.Location = New System.Drawing.Point(16, 8)
        Me.cmdDebugForceCompile.Name = "cmdDebugForceCompile"
        Me.cmdDebugForceCompile.Size = New System.Drawing.Size(80, 32)
        Me.cmdDebugForceCompile.TabIndex = 1
        Me.cmdDebugForceCompile.Text = "Debug: Force Compile"
        '
        'cmbDebugTraceLevel
        '
        Me.cmbDebugTraceLevel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDebugTraceLevel.Location = New System.Drawing.Point(128, 8)
        Me.cmbDebugTraceLevel.Name = "cmbDebugTraceLevel"
        Me.cmbDebugTraceLevel.Size = New System.Drawing.Size(136, 21)
        Me.cmbDebugTraceLevel.TabIndex = 2
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(256, 128)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'Timer1
        '
        Me.Timer1.Interval = 250
        '
        'cmdDebugRunAnimation
        '
        Me.cmdDebugRunAnimation.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDebugRunAnimation.Location = New System.Drawing.Point(620, 8)
        Me.cmdDebugRunAnimation.Name = "cmdDebugRunAnimation"
        Me.cmdDebugRunAnimation.Size = New System.Drawing.Size(80, 32)
        Me.cmdDebugRunAnimation.TabIndex = 3
        Me.cmdDebugRunAnimation.Text = "Debug: Run Animation"
        '
        'pnlAnimation
        '
        Me.pnlAnimation.BackColor = System.Drawing.SystemColors.Window
        Me.pnlAnimation.Controls.Add(Me.picAnimation)
        Me.pnlAnimation.Location = New System.Drawing.Point(552, 272)
        Me.pnlAnimation.Name = "pnlAnimation"
        Me.pnlAnimation.Size = New System.Drawing.Size(272, 144)
        Me.pnlAnimation.TabIndex = 25
        '
        'ImageList2
        '
        Me.ImageList2.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.ImageList2.ImageSize = New System.Drawing.Size(256, 128)
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
        '
        'cmdNew
        '
        Me.cmdNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdNew.BackColor = System.Drawing.SystemColors.Control
        Me.cmdNew.FaceColor = System.Drawing.Color.RoyalBlue
        Me.cmdNew.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNew.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cmdNew.HighlightColor = System.Drawing.Color.CornflowerBlue
        Me.cmdNew.Location = New System.Drawing.Point(32, 180)
        Me.cmdNew.Name = "cmdNew"
        Me.cmdNew.PressedColor = System.Drawing.Color.RoyalBlue
        Me.cmdNew.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.RoundedRectangle
        Me.cmdNew.Size = New System.Drawing.Size(120, 40)
        Me.cmdNew.TabIndex = 9
        Me.cmdNew.Text = "New Emulation File"
        Me.cmdNew.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(True, False, System.Drawing.Color.Black, System.Drawing.Color.White)
        '
        'cmdDebugUnlockViews
        '
        Me.cmdDebugUnlockViews.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDebugUnlockViews.Location = New System.Drawing.Point(708, 8)
        Me.cmdDebugUnlockViews.Name = "cmdDebugUnlockViews"
        Me.cmdDebugUnlockViews.Size = New System.Drawing.Size(48, 32)
        Me.cmdDebugUnlockViews.TabIndex = 4
        Me.cmdDebugUnlockViews.Text = "Unlock Views"
        '
        'lblFileU1
        '
        Me.lblFileU1.BackColor = System.Drawing.SystemColors.Window
        Me.lblFileU1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFileU1.Location = New System.Drawing.Point(232, 76)
        Me.lblFileU1.Name = "lblFileU1"
        Me.lblFileU1.Size = New System.Drawing.Size(528, 20)
        Me.lblFileU1.TabIndex = 7
        Me.lblFileU1.Text = "{No File Selected}"
        Me.lblFileU1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblFileU1.Visible = False
        '
        'cmdDebugInfo
        '
        Me.cmdDebugInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDebugInfo.Location = New System.Drawing.Point(780, 8)
        Me.cmdDebugInfo.Name = "cmdDebugInfo"
        Me.cmdDebugInfo.Size = New System.Drawing.Size(32, 32)
        Me.cmdDebugInfo.TabIndex = 5
        Me.cmdDebugInfo.Text = "Info"
        '
        'lblFileU2
        '
        Me.lblFileU2.BackColor = System.Drawing.SystemColors.Window
        Me.lblFileU2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFileU2.Location = New System.Drawing.Point(232, 100)
        Me.lblFileU2.Name = "lblFileU2"
        Me.lblFileU2.Size = New System.Drawing.Size(528, 20)
        Me.lblFileU2.TabIndex = 26
        Me.lblFileU2.Text = "{No File Selected}"
        Me.lblFileU2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblFileU2.Visible = False
        '
        'cmdOpenU2
        '
        Me.cmdOpenU2.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOpenU2.FaceColor = System.Drawing.Color.RoyalBlue
        Me.cmdOpenU2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOpenU2.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cmdOpenU2.HighlightColor = System.Drawing.Color.CornflowerBlue
        Me.cmdOpenU2.Location = New System.Drawing.Point(96, 100)
        Me.cmdOpenU2.Name = "cmdOpenU2"
        Me.cmdOpenU2.PressedColor = System.Drawing.Color.RoyalBlue
        Me.cmdOpenU2.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.RoundedRectangle
        Me.cmdOpenU2.Size = New System.Drawing.Size(120, 24)
        Me.cmdOpenU2.TabIndex = 28
        Me.cmdOpenU2.Text = "Open Emulation File"
        Me.cmdOpenU2.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(True, False, System.Drawing.Color.Black, System.Drawing.Color.White)
        Me.cmdOpenU2.Visible = False
        '
        'cmdBrowseU2
        '
        Me.cmdBrowseU2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBrowseU2.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBrowseU2.FaceColor = System.Drawing.Color.RoyalBlue
        Me.cmdBrowseU2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowseU2.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cmdBrowseU2.HighlightColor = System.Drawing.Color.CornflowerBlue
        Me.cmdBrowseU2.Location = New System.Drawing.Point(768, 100)
        Me.cmdBrowseU2.Name = "cmdBrowseU2"
        Me.cmdBrowseU2.PressedColor = System.Drawing.Color.RoyalBlue
        Me.cmdBrowseU2.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.RoundedRectangle
        Me.cmdBrowseU2.Size = New System.Drawing.Size(64, 20)
        Me.cmdBrowseU2.TabIndex = 27
        Me.cmdBrowseU2.Text = "Browse"
        Me.cmdBrowseU2.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(True, False, System.Drawing.Color.Black, System.Drawing.Color.White)
        Me.cmdBrowseU2.Visible = False
        '
        'lblFileU3
        '
        Me.lblFileU3.BackColor = System.Drawing.SystemColors.Window
        Me.lblFileU3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFileU3.Location = New System.Drawing.Point(232, 124)
        Me.lblFileU3.Name = "lblFileU3"
        Me.lblFileU3.Size = New System.Drawing.Size(528, 20)
        Me.lblFileU3.TabIndex = 29
        Me.lblFileU3.Text = "{No File Selected}"
        Me.lblFileU3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblFileU3.Visible = False
        '
        'cmdOpenU3
        '
        Me.cmdOpenU3.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOpenU3.FaceColor = System.Drawing.Color.RoyalBlue
        Me.cmdOpenU3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOpenU3.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cmdOpenU3.HighlightColor = System.Drawing.Color.CornflowerBlue
        Me.cmdOpenU3.Location = New System.Drawing.Point(96, 124)
        Me.cmdOpenU3.Name = "cmdOpenU3"
        Me.cmdOpenU3.PressedColor = System.Drawing.Color.RoyalBlue
        Me.cmdOpenU3.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.RoundedRectangle
        Me.cmdOpenU3.Size = New System.Drawing.Size(120, 24)
        Me.cmdOpenU3.TabIndex = 31
        Me.cmdOpenU3.Text = "Open Emulation File"
        Me.cmdOpenU3.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(True, False, System.Drawing.Color.Black, System.Drawing.Color.White)
        Me.cmdOpenU3.Visible = False
        '
        'cmdBrowseU3
        '
        Me.cmdBrowseU3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBrowseU3.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBrowseU3.FaceColor = System.Drawing.Color.RoyalBlue
        Me.cmdBrowseU3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowseU3.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cmdBrowseU3.HighlightColor = System.Drawing.Color.CornflowerBlue
        Me.cmdBrowseU3.Location = New System.Drawing.Point(768, 124)
        Me.cmdBrowseU3.Name = "cmdBrowseU3"
        Me.cmdBrowseU3.PressedColor = System.Drawing.Color.RoyalBlue
        Me.cmdBrowseU3.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.RoundedRectangle
        Me.cmdBrowseU3.Size = New System.Drawing.Size(64, 20)
        Me.cmdBrowseU3.TabIndex = 30
        Me.cmdBrowseU3.Text = "Browse"
        Me.cmdBrowseU3.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(True, False, System.Drawing.Color.Black, System.Drawing.Color.White)
        Me.cmdBrowseU3.Visible = False
        '
        'lblFileU4
        '
        Me.lblFileU4.BackColor = System.Drawing.SystemColors.Window
        Me.lblFileU4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFileU4.Location = New System.Drawing.Point(232, 148)
        Me.lblFileU4.Name = "lblFileU4"
        Me.lblFileU4.Size = New System.Drawing.Size(528, 20)
        Me.lblFileU4.TabIndex = 32
        Me.lblFileU4.Text = "{No File Selected}"
        Me.lblFileU4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblFileU4.Visible = False
        '
        'cmdOpenU4
        '
        Me.cmdOpenU4.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOpenU4.FaceColor = System.Drawing.Color.RoyalBlue
        Me.cmdOpenU4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOpenU4.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cmdOpenU4.HighlightColor = System.Drawing.Color.CornflowerBlue
        Me.cmdOpenU4.Location = New System.Drawing.Point(96, 148)
        Me.cmdOpenU4.Name = "cmdOpenU4"
        Me.cmdOpenU4.PressedColor = System.Drawing.Color.RoyalBlue
        Me.cmdOpenU4.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.RoundedRectangle
        Me.cmdOpenU4.Size = New System.Drawing.Size(120, 24)
        Me.cmdOpenU4.TabIndex = 34
        Me.cmdOpenU4.Text = "Open Emulation File"
        Me.cmdOpenU4.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(True, False, System.Drawing.Color.Black, System.Drawing.Color.White)
        Me.cmdOpenU4.Visible = False
        '
        'cmdBrowseU4
        '
        Me.cmdBrowseU4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBrowseU4.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBrowseU4.FaceColor = System.Drawing.Color.RoyalBlue
        Me.cmdBrowseU4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowseU4.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cmdBrowseU4.HighlightColor = System.Drawing.Color.CornflowerBlue
        Me.cmdBrowseU4.Location = New System.Drawing.Point(768, 148)
        Me.cmdBrowseU4.Name = "cmdBrowseU4"
        Me.cmdBrowseU4.PressedColor = System.Drawing.Color.RoyalBlue
        Me.cmdBrowseU4.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.RoundedRectangle
        Me.cmdBrowseU4.Size = New System.Drawing.Size(64, 20)
        Me.cmdBrowseU4.TabIndex = 33
        Me.cmdBrowseU4.Text = "Browse"
        Me.cmdBrowseU4.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(True, False, System.Drawing.Color.Black, System.Drawing.Color.White)
        Me.cmdBrowseU4.Visible = False
        '
        'lblU1
        '
        Me.lblU1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblU1.ForeColor = System.Drawing.Color.MediumBlue
        Me.lblU1.Location = New System.Drawing.Point(40, 76)
        Me.lblU1.Name = "lblU1"
        Me.lblU1.Size = New System.Drawing.Size(48, 16)
        Me.lblU1.TabIndex = 35
        Me.lblU1.Text = "Unit 1 :"
        Me.lblU1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblU1.Visible = False
        '
        'lblU2
        '
        Me.lblU2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblU2.ForeColor = System.Drawing.Color.MediumBlue
        Me.lblU2.Location = New System.Drawing.Point(40, 100)
        Me.lblU2.Name = "lblU2"
        Me.lblU2.Size = New System.Drawing.Size(48, 16)
        Me.lblU2.TabIndex = 36
        Me.lblU2.Text = "Unit 2 :"
        Me.lblU2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblU2.Visible = False
        '
        'lblU3
        '
        Me.lblU3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblU3.ForeColor = System.Drawing.Color.MediumBlue
        Me.lblU3.Location = New System.Drawing.Point(40, 124)
        Me.lblU3.Name = "lblU3"
        Me.lblU3.Size = New System.Drawing.Size(48, 16)
        Me.lblU3.TabIndex = 37
        Me.lblU3.Text = "Unit 3 :"
        Me.lblU3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblU3.Visible = False
        '
        'lblU4
        '
        Me.lblU4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblU4.ForeColor = System.Drawing.Color.MediumBlue
        Me.lblU4.Location = New System.Drawing.Point(40, 148)
        Me.lblU4.Name = "lblU4"
        Me.lblU4.Size = New System.Drawing.Size(48, 16)
        Me.lblU4.TabIndex = 38
        Me.lblU4.Text = "Unit 4 :"
        Me.lblU4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblU4.Visible = False
        '
        'txtbPritatroPass
        '
        Me.txtbPritatroPass.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtbPritatroPass.Location = New System.Drawing.Point(392, 288)
        Me.txtbPritatroPass.Name = "txtbPritatroPass"
        Me.txtbPritatroPass.Size = New System.Drawing.Size(104, 20)
        Me.txtbPritatroPass.TabIndex = 39
        Me.txtbPritatroPass.Text = ""
        Me.txtbPritatroPass.Visible = False
        '
        'cmbcDebugUnitNum
        '
        Me.cmbcDebugUnitNum.Location = New System.Drawing.Point(96, 8)
        Me.cmbcDebugUnitNum.Name = "cmbcDebugUnitNum"
        Me.cmbcDebugUnitNum.ParmID = Nothing
        Me.cmbcDebugUnitNum.ParmName = Nothing
        Me.cmbcDebugUnitNum.Size = New System.Drawing.Size(32, 21)
        Me.cmbcDebugUnitNum.TabIndex = 41
        '
        'rbtSecMultiInsSync
        '
        Me.rbtSecMultiInsSync.BackColor = System.Drawing.SystemColors.Control
        Me.rbtSecMultiInsSync.Location = New System.Drawing.Point(24, 48)
        Me.rbtSecMultiInsSync.Name = "rbtSecMultiInsSync"
        Me.rbtSecMultiInsSync.Size = New System.Drawing.Size(80, 16)
        Me.rbtSecMultiInsSync.TabIndex = 2
        Me.rbtSecMultiInsSync.Text = "Secondary"
        '
        'rbtPrimeMultiInsSync
        '
        Me.rbtPrimeMultiInsSync.BackColor = System.Drawing.SystemColors.Control
        Me.rbtPrimeMultiInsSync.Location = New System.Drawing.Point(24, 28)
        Me.rbtPrimeMultiInsSync.Name = "rbtPrimeMultiInsSync"
        Me.rbtPrimeMultiInsSync.Size = New System.Drawing.Size(80, 16)
        Me.rbtPrimeMultiInsSync.TabIndex = 1
        Me.rbtPrimeMultiInsSync.Text = "Primary"
        '
        'chkbMultiInsSync
        '
        Me.chkbMultiInsSync.Location = New System.Drawing.Point(16, 4)
        Me.chkbMultiInsSync.Name = "chkbMultiInsSync"
        Me.chkbMultiInsSync.Size = New System.Drawing.Size(94, 16)
        Me.chkbMultiInsSync.TabIndex = 0
        Me.chkbMultiInsSync.Text = "Multi Instance"
        '
        'rfraFileFrame
        '
        Me.rfraFileFrame.BackColor = System.Drawing.Color.White
        Me.rfraFileFrame.BodyColor = System.Drawing.Color.White
        Me.rfraFileFrame.Location = New System.Drawing.Point(16, 40)
        Me.rfraFileFrame.Name = "rfraFileFrame"
        Me.rfraFileFrame.ShowHeading = False
        Me.rfraFileFrame.Size = New System.Drawing.Size(840, 200)
        Me.rfraFileFrame.TabIndex = 43
        Me.rfraFileFrame.TabStop = False
        Me.rfraFileFrame.Text = "Emulation File"
        Me.rfraFileFrame.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'pnlMultiInsSync
        '
        Me.pnlMultiInsSync.BackColor = System.Drawing.Color.White
        Me.pnlMultiInsSync.Controls.Add(Me.chbLastGroup)
        Me.pnlMultiInsSync.Controls.Add(Me.rbtSecMultiInsSync)
        Me.pnlMultiInsSync.Controls.Add(Me.rbtPrimeMultiInsSync)
        Me.pnlMultiInsSync.Controls.Add(Me.chkbMultiInsSync)
        Me.pnlMultiInsSync.Controls.Add(Me.rfraMultiInstance)
        Me.pnlMultiInsSync.Controls.Add(Me.rfraBGMultiInstance)
        Me.pnlMultiInsSync.Location = New System.Drawing.Point(424, 294)
        Me.pnlMultiInsSync.Name = "pnlMultiInsSync"
        Me.pnlMultiInsSync.Size = New System.Drawing.Size(128, 92)
        Me.pnlMultiInsSync.TabIndex = 44
        '
        'chbLastGroup
        '
        Me.chbLastGroup.BackColor = System.Drawing.SystemColors.Control
        Me.chbLastGroup.Location = New System.Drawing.Point(32, 64)
        Me.chbLastGroup.Name = "chbLastGroup"
        Me.chbLastGroup.Size = New System.Drawing.Size(80, 16)
        Me.chbLastGroup.TabIndex = 3
        Me.chbLastGroup.Text = "Last Group"
        '
        'rfraMultiInstance
        '
        Me.rfraMultiInstance.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.rfraMultiInstance.BodyColor = System.Drawing.SystemColors.Control
        Me.rfraMultiInstance.CornerRadius = 16
        Me.rfraMultiInstance.Location = New System.Drawing.Point(8, 20)
        Me.rfraMultiInstance.Name = "rfraMultiInstance"
        Me.rfraMultiInstance.ShowBorder = False
        Me.rfraMultiInstance.ShowHeading = False
        Me.rfraMultiInstance.Size = New System.Drawing.Size(112, 64)
        Me.rfraMultiInstance.TabIndex = 0
        '
        'rfraBGMultiInstance
        '
        Me.rfraBGMultiInstance.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.rfraBGMultiInstance.CornerRadius = 16
        Me.rfraBGMultiInstance.Location = New System.Drawing.Point(0, 12)
        Me.rfraBGMultiInstance.Name = "rfraBGMultiInstance"
        Me.rfraBGMultiInstance.ShowHeading = False
        Me.rfraBGMultiInstance.Size = New System.Drawing.Size(128, 80)
        Me.rfraBGMultiInstance.TabIndex = 1
        '
        'frmViewDEE
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(872, 432)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlMultiInsSync)
        Me.Controls.Add(Me.lblFileU4)
        Me.Controls.Add(Me.lblFileU3)
        Me.Controls.Add(Me.lblFileU2)
        Me.Controls.Add(Me.lblFileU1)
        Me.Controls.Add(Me.lblU4)
        Me.Controls.Add(Me.lblU3)
        Me.Controls.Add(Me.lblU2)
        Me.Controls.Add(Me.lblU1)
        Me.Controls.Add(Me.cmdOpenU4)
        Me.Controls.Add(Me.cmdBrowseU4)
        Me.Controls.Add(Me.cmdOpenU3)
        Me.Controls.Add(Me.cmdBrowseU3)
        Me.Controls.Add(Me.cmdOpenU2)
        Me.Controls.Add(Me.cmdBrowseU2)
        Me.Controls.Add(Me.cmdNew)
        Me.Controls.Add(Me.cmdOpenU1)
        Me.Controls.Add(Me.cmdBrowseU1)
        Me.Controls.Add(Me.pnlPlayback)
        Me.Controls.Add(Me.pnlArmDisarm)
        Me.Controls.Add(Me.fraPlayBack)
        Me.Controls.Add(Me.fraFile)
        Me.Controls.Add(Me.rfraFileFrame)
        Me.Controls.Add(Me.cmbcDebugUnitNum)
        Me.Controls.Add(Me.txtbPritatroPass)
        Me.Controls.Add(Me.cmdDebugInfo)
        Me.Controls.Add(Me.cmdDebugUnlockViews)
        Me.Controls.Add(Me.pnlAnimation)
        Me.Controls.Add(Me.cmdDebugRunAnimation)
        Me.Controls.Add(Me.cmbDebugTraceLevel)
        Me.Controls.Add(Me.cmdDebugForceCompile)
        Me.Controls.Add(Me.lblTotStates)
        Me.Controls.Add(Me.lblStatusDisp)
        Me.Controls.Add(Me.lblStateDisp)
        Me.Controls.Add(Me.lblState)
        Me.Controls.Add(Me.lblOf)
        Me.Controls.Add(Me.lblLoopNum)
        Me.Controls.Add(Me.lblLoop)
        Me.Controls.Add(Me.lblControlStatus)
        Me.Controls.Add(Me.fraState)
        Me.Controls.Add(Me.fraControlStatus)
        Me.Controls.Add(Me.fraStatus)
        Me.Controls.Add(Me.fraDEE)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmViewDEE"
        Me.pnlArmDisarm.ResumeLayout(False)
        Me.pnlPlayback.ResumeLayout(False)
        Me.pnlAnimation.ResumeLayout(False)
        Me.pnlMultiInsSync.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
