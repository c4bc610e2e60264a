Option Explicit On 
Imports JalveVex.Windows.Forms.Magnetic.ButtonBehaviour

Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart5()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
		Me.lblCh1MeasOutput.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.lblCh1MeasInputLbl.BackColor = System.Drawing.SystemColors.Control
		Me.lblCh1MeasInputLbl.Location = New System.Drawing.Point(184, 64)
		Me.lblCh1MeasInputLbl.Name = "lblCh1MeasInputLbl"
		Me.lblCh1MeasInputLbl.Size = New System.Drawing.Size(PLAYER_PANEL_HEIGHT, 16)
		Me.lblCh1MeasInputLbl.TabIndex = 13
		Me.lblCh1MeasInputLbl.Text = "Input"
		Me.lblCh1MeasInputLbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.fraCh1MeasGray.BackColor = System.Drawing.SystemColors.Window
		Me.fraCh1MeasGray.BodyColor = System.Drawing.SystemColors.Control
		Me.fraCh1MeasGray.CornerRadius = 16
		Me.fraCh1MeasGray.Location = New System.Drawing.Point(180, MENUBAR_PLUS_TOOLBAR_HEIGHT)
		Me.fraCh1MeasGray.Name = "fraCh1MeasGray"
		Me.fraCh1MeasGray.ShowBorder = False
		Me.fraCh1MeasGray.ShowHeading = False
		Me.fraCh1MeasGray.Size = New System.Drawing.Size(72, 132)
		Me.fraCh1MeasGray.TabIndex = 11
		Me.fraCh1Power.BackColor = System.Drawing.SystemColors.Window
		Me.fraCh1Power.CornerRadius = 16
		Me.fraCh1Power.Location = New System.Drawing.Point(172, 32)
		Me.fraCh1Power.Name = "fraCh1Power"
		Me.fraCh1Power.ShowHeading = False
		Me.fraCh1Power.Size = New System.Drawing.Size(216, 152)
		Me.fraCh1Power.TabIndex = 10
		Me.fraCh1Power.Text = "Power (dBm)"
		Me.fraCh1Carrier.BackColor = System.Drawing.SystemColors.Window
		Me.fraCh1Carrier.CornerRadius = 16
		Me.fraCh1Carrier.Location = New System.Drawing.Point(12, 32)
		Me.fraCh1Carrier.Name = "fraCh1Carrier"
		Me.fraCh1Carrier.ShowHeading = False
		Me.fraCh1Carrier.Size = New System.Drawing.Size(152, 152)
		Me.fraCh1Carrier.TabIndex = 1
		Me.fraCh1Carrier.Text = "Carrier"
		Me.fraCh1.CornerRadius = 16
		Me.fraCh1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraCh1.HeadingColor = System.Drawing.Color.LightGray
		Me.fraCh1.HeadingHeight = STATUSBAR_HEIGHT
		Me.fraCh1.Location = New System.Drawing.Point(4, 4)
		Me.fraCh1.Name = "fraCh1"
		Me.fraCh1.Size = New System.Drawing.Size(496, 188)
		Me.fraCh1.TabIndex = 0
		Me.fraCh1.Text = "Unit1 ( Ch &1 )"
		Me.pnlPlayer.Controls.Add(Me.lblPlayerStatus)
		Me.pnlPlayer.Controls.Add(Me.txtPlayerStatus)
		Me.pnlPlayer.Controls.Add(Me.txtSeqDuration)
		Me.pnlPlayer.Controls.Add(Me.lblSeqDuration)
		Me.pnlPlayer.Controls.Add(Me.txtElapsedTime)
		Me.pnlPlayer.Controls.Add(Me.lblElapsedTime)
		Me.pnlPlayer.Controls.Add(Me.btnStop)
		Me.pnlPlayer.Controls.Add(Me.btnPause)
		Me.pnlPlayer.Controls.Add(Me.btnPlay)
		Me.pnlPlayer.Controls.Add(Me.rfraPlaybackW)
		Me.pnlPlayer.Controls.Add(Me.fraPlayback)
		Me.pnlPlayer.Controls.Add(Me.Shape3DButton5)
		Me.pnlPlayer.Controls.Add(Me.Shape3DButton6)
		Me.pnlPlayer.Location = New System.Drawing.Point(152, 336)
		Me.pnlPlayer.Name = "pnlPlayer"
		Me.pnlPlayer.Size = New System.Drawing.Size(872, 60)
		Me.pnlPlayer.TabIndex = 2
		Me.lblPlayerStatus.BackColor = System.Drawing.SystemColors.Window
		Me.lblPlayerStatus.Location = New System.Drawing.Point(456, 20)
		Me.lblPlayerStatus.Name = "lblPlayerStatus"
		Me.lblPlayerStatus.Size = New System.Drawing.Size(104, STATUSBAR_HEIGHT)
		Me.lblPlayerStatus.TabIndex = 5
		Me.lblPlayerStatus.Text = "Player Status:"
		Me.lblPlayerStatus.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.txtPlayerStatus.BackColor = System.Drawing.Color.Black
		Me.txtPlayerStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.txtPlayerStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtPlayerStatus.ForeColor = System.Drawing.Color.LightGreen
		Me.txtPlayerStatus.Location = New System.Drawing.Point(560, 20)
		Me.txtPlayerStatus.Name = "txtPlayerStatus"
		Me.txtPlayerStatus.Size = New System.Drawing.Size(104, STATUSBAR_HEIGHT)
		Me.txtPlayerStatus.TabIndex = 6
		Me.txtPlayerStatus.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.txtSeqDuration.BackColor = System.Drawing.Color.Black
		Me.txtSeqDuration.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.txtSeqDuration.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtSeqDuration.ForeColor = System.Drawing.Color.LightGreen
		Me.txtSeqDuration.Location = New System.Drawing.Point(368, 20)
		Me.txtSeqDuration.Name = "txtSeqDuration"
		Me.txtSeqDuration.Size = New System.Drawing.Size(80, STATUSBAR_HEIGHT)
		Me.txtSeqDuration.TabIndex = 4
		Me.txtSeqDuration.Text = "0.0"
		Me.txtSeqDuration.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.txtSeqDuration.Visible = False
		Me.lblSeqDuration.BackColor = System.Drawing.SystemColors.Window
		Me.lblSeqDuration.Location = New System.Drawing.Point(280, 20)
		Me.lblSeqDuration.Name = "lblSeqDuration"
		Me.lblSeqDuration.Size = New System.Drawing.Size(104, STATUSBAR_HEIGHT)
		Me.lblSeqDuration.TabIndex = 3
		Me.lblSeqDuration.Text = "Sequence Duration:"
		Me.lblSeqDuration.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.lblSeqDuration.Visible = False
		Me.txtElapsedTime.BackColor = System.Drawing.Color.Black
		Me.txtElapsedTime.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.txtElapsedTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtElapsedTime.ForeColor = System.Drawing.Color.LightGreen
		Me.txtElapsedTime.Location = New System.Drawing.Point(152, 20)
		Me.txtElapsedTime.Name = "txtElapsedTime"
		Me.txtElapsedTime.Size = New System.Drawing.Size(109, STATUSBAR_HEIGHT)
		Me.txtElapsedTime.TabIndex = 2
		Me.txtElapsedTime.Text = "00:00:00.0"
		Me.txtElapsedTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.lblElapsedTime.BackColor = System.Drawing.SystemColors.Window
		Me.lblElapsedTime.Location = New System.Drawing.Point(64, 20)
		Me.lblElapsedTime.Name = "lblElapsedTime"
		Me.lblElapsedTime.Size = New System.Drawing.Size(80, STATUSBAR_HEIGHT)
		Me.lblElapsedTime.TabIndex = 1
		Me.lblElapsedTime.Text = "Elapsed Time:"
		Me.lblElapsedTime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.btnStop.BackColor = System.Drawing.SystemColors.Window
		Me.btnStop.Behaviour = JalveVex.Windows.Forms.Magnetic.ButtonBehaviour.StickyButton
		Me.btnStop.ImageIndex = 4
		Me.btnStop.ImageList = Me.ImageList2
		Me.btnStop.Location = New System.Drawing.Point(808, 16)
		Me.btnStop.Name = "btnStop"
		Me.btnStop.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.EllipseShape
		Me.btnStop.Size = New System.Drawing.Size(40, 32)
		Me.btnStop.TabIndex = 9
		Me.btnStop.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
		Me.ToolTip1.SetToolTip(Me.btnStop, "Stop")
		Me.ImageList2.ColorDepth = CType(STATUSBAR_HEIGHT, System.Windows.Forms.ColorDepth)
		Me.ImageList2.ImageSize = New System.Drawing.Size(17, 16)
		Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
		Me.btnPause.BackColor = System.Drawing.SystemColors.Window
		Me.btnPause.Behaviour = JalveVex.Windows.Forms.Magnetic.ButtonBehaviour.StickyButton
		Me.btnPause.ImageIndex = 2
		Me.btnPause.ImageList = Me.ImageList2
		Me.btnPause.Location = New System.Drawing.Point(752, 16)
		Me.btnPause.Name = "btnPause"
		Me.btnPause.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.EllipseShape
		Me.btnPause.Size = New System.Drawing.Size(40, 32)
		Me.btnPause.TabIndex = 8
		Me.btnPause.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
		Me.ToolTip1.SetToolTip(Me.btnPause, "Pause")
		Me.btnPlay.BackColor = System.Drawing.SystemColors.Window
		Me.btnPlay.Behaviour = JalveVex.Windows.Forms.Magnetic.ButtonBehaviour.StickyButton
		Me.btnPlay.ImageList = Me.ImageList2
		Me.btnPlay.Location = New System.Drawing.Point(704, 16)
		Me.btnPlay.Name = "btnPlay"
		Me.btnPlay.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.EllipseShape
		Me.btnPlay.Size = New System.Drawing.Size(40, 32)
		Me.btnPlay.TabIndex = 7
		Me.btnPlay.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
		Me.ToolTip1.SetToolTip(Me.btnPlay, "Play")
		Me.rfraPlaybackW.BackColor = System.Drawing.SystemColors.Control
		Me.rfraPlaybackW.CornerRadius = 16
		Me.rfraPlaybackW.Location = New System.Drawing.Point(16, 16)
		Me.rfraPlaybackW.Name = "rfraPlaybackW"
		Me.rfraPlaybackW.ShowBorder = False
		Me.rfraPlaybackW.ShowHeading = False
		Me.rfraPlaybackW.Size = New System.Drawing.Size(848, 38)
		Me.rfraPlaybackW.TabIndex = 32
		Me.fraPlayback.BodyColor = System.Drawing.SystemColors.Control
		Me.fraPlayback.CornerRadius = 16
		Me.fraPlayback.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraPlayback.Location = New System.Drawing.Point(4, 0)
		Me.fraPlayback.Name = "fraPlayback"
		Me.fraPlayback.ShowHeading = False
		Me.fraPlayback.Size = New System.Drawing.Size(864, PLAYER_PANEL_HEIGHT)
		Me.fraPlayback.TabIndex = 0
		Me.fraPlayback.Text = "&Playback Controls (All Units)"
		Me.fraPlayback.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.Shape3DButton5.BackColor = System.Drawing.SystemColors.Window
		Me.Shape3DButton5.Behaviour = JalveVex.Windows.Forms.Magnetic.ButtonBehaviour.StickyButton
		Me.Shape3DButton5.ImageIndex = 4
		Me.Shape3DButton5.ImageList = Me.ImageList2
		Me.Shape3DButton5.Location = New System.Drawing.Point(808, 16)
		Me.Shape3DButton5.Name = "Shape3DButton5"
		Me.Shape3DButton5.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.EllipseShape
		Me.Shape3DButton5.Size = New System.Drawing.Size(40, 32)
		Me.Shape3DButton5.TabIndex = 9
		Me.Shape3DButton5.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
		Me.ToolTip1.SetToolTip(Me.Shape3DButton5, "Stop")
		Me.Shape3DButton6.BackColor = System.Drawing.SystemColors.Window
		Me.Shape3DButton6.Behaviour = JalveVex.Windows.Forms.Magnetic.ButtonBehaviour.StickyButton
		Me.Shape3DButton6.ImageIndex = 2
		Me.Shape3DButton6.ImageList = Me.ImageList2
		Me.Shape3DButton6.Location = New System.Drawing.Point(752, 16)
		Me.Shape3DButton6.Name = "Shape3DButton6"
		Me.Shape3DButton6.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.EllipseShape
		Me.Shape3DButton6.Size = New System.Drawing.Size(40, 32)
		Me.Shape3DButton6.TabIndex = 8
		Me.Shape3DButton6.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
		Me.ToolTip1.SetToolTip(Me.Shape3DButton6, "Pause")
		Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
		Me.PictureBox1.Location = New System.Drawing.Point(968, -2)
		Me.PictureBox1.Name = "PictureBox1"
		Me.PictureBox1.Size = New System.Drawing.Size(96, MENUBAR_PLUS_TOOLBAR_HEIGHT)
		Me.PictureBox1.TabIndex = 11
		Me.PictureBox1.TabStop = False
		Me.lblU.BackColor = System.Drawing.Color.DarkBlue
		Me.lblU.Dock = System.Windows.Forms.DockStyle.Left
		Me.lblU.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblU.ForeColor = System.Drawing.Color.Snow
		Me.lblU.Location = New System.Drawing.Point(0, 0)
		Me.lblU.Name = "lblU"
		Me.lblU.Size = New System.Drawing.Size(104, 28)
		Me.lblU.TabIndex = 17
		Me.lblU.Text = "Selected Unit : "
		Me.lblU.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.pnlbtnMasterSlv.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
				  Or System.Windows.Forms.AnchorStyles.Left) _
				  Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.pnlbtnMasterSlv.Controls.Add(Me.pnlbtnSlv)
		Me.pnlbtnMasterSlv.Controls.Add(Me.lblU)
		Me.pnlbtnMasterSlv.Location = New System.Drawing.Point(8, 4)
		Me.pnlbtnMasterSlv.Name = "pnlbtnMasterSlv"
		Me.pnlbtnMasterSlv.Size = New System.Drawing.Size(314, 28)
		Me.pnlbtnMasterSlv.TabIndex = 18
		Me.pnlbtnMasterSlv.TabStop = True
		Me.pnlbtnSlv.BackColor = System.Drawing.Color.DarkBlue
		Me.pnlbtnSlv.Controls.Add(Me.btnU4)
		Me.pnlbtnSlv.Controls.Add(Me.btnU3)
		Me.pnlbtnSlv.Controls.Add(Me.btnU1)
		Me.pnlbtnSlv.Controls.Add(Me.btnU2)
		Me.pnlbtnSlv.Controls.Add(Me.lblSync)
		Me.pnlbtnSlv.Dock = System.Windows.Forms.DockStyle.Fill
		Me.pnlbtnSlv.Location = New System.Drawing.Point(104, 0)
		Me.pnlbtnSlv.Name = "pnlbtnSlv"
		Me.pnlbtnSlv.Size = New System.Drawing.Size(210, 28)
		Me.pnlbtnSlv.TabIndex = 18
		Me.btnU4.BackColor = System.Drawing.Color.DarkBlue
		Me.btnU4.Behaviour = JalveVex.Windows.Forms.Magnetic.ButtonBehaviour.StickyButton
		Me.btnU4.BorderColor = System.Drawing.Color.White
		Me.btnU4.BorderHighlightColor = System.Drawing.Color.White
		Me.btnU4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnU4.ForeColor = System.Drawing.SystemColors.HighlightText
		Me.btnU4.HighlightColor = System.Drawing.Color.DarkGray
		Me.btnU4.Location = New System.Drawing.Point(98, 0)
		Me.btnU4.Name = "btnU4"
		Me.btnU4.PressedColor = System.Drawing.Color.Lime
		Me.btnU4.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.EllipseShape
		Me.btnU4.Size = New System.Drawing.Size(28, 28)
		Me.btnU4.TabIndex = 22
		Me.btnU4.Text = "4"
		Me.btnU4.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(False, False, System.Drawing.Color.Black, System.Drawing.Color.White)
		Me.btnU3.BackColor = System.Drawing.Color.DarkBlue
		Me.btnU3.Behaviour = JalveVex.Windows.Forms.Magnetic.ButtonBehaviour.StickyButton
		Me.btnU3.BorderColor = System.Drawing.Color.White
		Me.btnU3.BorderHighlightColor = System.Drawing.Color.White
		Me.btnU3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnU3.ForeColor = System.Drawing.SystemColors.HighlightText
		Me.btnU3.HighlightColor = System.Drawing.Color.DarkGray
		Me.btnU3.Location = New System.Drawing.Point(68, 0)
		Me.btnU3.Name = "btnU3"
		Me.btnU3.PressedColor = System.Drawing.Color.Lime
		Me.btnU3.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.EllipseShape
		Me.btnU3.Size = New System.Drawing.Size(28, 28)
		Me.btnU3.TabIndex = 21
		Me.btnU3.Text = "3"
		Me.btnU3.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(False, False, System.Drawing.Color.Black, System.Drawing.Color.White)
		Me.btnU1.BackColor = System.Drawing.Color.DarkBlue
		Me.btnU1.Behaviour = JalveVex.Windows.Forms.Magnetic.ButtonBehaviour.StickyButton
		Me.btnU1.BorderColor = System.Drawing.Color.White
		Me.btnU1.BorderHighlightColor = System.Drawing.Color.White
		Me.btnU1.Checked = True
		Me.btnU1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnU1.ForeColor = System.Drawing.SystemColors.HighlightText
		Me.btnU1.HighlightColor = System.Drawing.Color.DarkGray
		Me.btnU1.Location = New System.Drawing.Point(8, 0)
		Me.btnU1.Name = "btnU1"
		Me.btnU1.PressedColor = System.Drawing.Color.Lime
		Me.btnU1.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.EllipseShape
		Me.btnU1.Size = New System.Drawing.Size(28, 28)
		Me.btnU1.TabIndex = 19
		Me.btnU1.Text = "1"
		Me.btnU1.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(False, False, System.Drawing.Color.Black, System.Drawing.Color.White)
		Me.btnU2.BackColor = System.Drawing.Color.DarkBlue
		Me.btnU2.Behaviour = JalveVex.Windows.Forms.Magnetic.ButtonBehaviour.StickyButton
		Me.btnU2.BorderColor = System.Drawing.Color.White
		Me.btnU2.BorderHighlightColor = System.Drawing.Color.White
		Me.btnU2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnU2.ForeColor = System.Drawing.SystemColors.HighlightText
		Me.btnU2.HighlightColor = System.Drawing.Color.DarkGray
		Me.btnU2.Location = New System.Drawing.Point(38, 0)
		Me.btnU2.Name = "btnU2"
		Me.btnU2.PressedColor = System.Drawing.Color.Lime
		Me.btnU2.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.EllipseShape
		Me.btnU2.Size = New System.Drawing.Size(28, 28)
		Me.btnU2.TabIndex = 20
		Me.btnU2.Text = "2"
		Me.btnU2.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(False, False, System.Drawing.Color.Black, System.Drawing.Color.White)
		Me.lblSync.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSync.ForeColor = System.Drawing.Color.Lime
		Me.lblSync.Location = New System.Drawing.Point(128, 0)
		Me.lblSync.Name = "lblSync"
		Me.lblSync.Size = New System.Drawing.Size(96, 28)
		Me.lblSync.TabIndex = 23
		Me.lblSync.Text = "Unsyncronized"
		Me.lblSync.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.rfrmUnit.BackColor = System.Drawing.Color.AliceBlue
		Me.rfrmUnit.BodyColor = System.Drawing.Color.DarkBlue
		Me.rfrmUnit.CornerRadius = 16
		Me.rfrmUnit.Dock = System.Windows.Forms.DockStyle.Fill
		Me.rfrmUnit.Location = New System.Drawing.Point(0, 0)
		Me.rfrmUnit.Name = "rfrmUnit"
		Me.rfrmUnit.ShowHeading = False
		Me.rfrmUnit.Size = New System.Drawing.Size(344, 36)
		Me.rfrmUnit.TabIndex = STATUSBAR_HEIGHT
		Me.pnlbtnMaster.BackColor = System.Drawing.Color.DarkBlue
		Me.pnlbtnMaster.Controls.Add(Me.pnlbtnMasterSlv)
		Me.pnlbtnMaster.Controls.Add(Me.rfrmUnit)
		Me.pnlbtnMaster.Controls.Add(Me.Panel1)
		Me.pnlbtnMaster.Location = New System.Drawing.Point(376, 72)
		Me.pnlbtnMaster.Name = "pnlbtnMaster"
		Me.pnlbtnMaster.Size = New System.Drawing.Size(344, 36)
		Me.pnlbtnMaster.TabIndex = 25
		Me.Panel1.BackColor = System.Drawing.Color.DarkBlue
		Me.Panel1.Controls.Add(Me.Label2)
		Me.Panel1.Controls.Add(Me.Shape3DButton1)
		Me.Panel1.Controls.Add(Me.Shape3DButton2)
		Me.Panel1.Controls.Add(Me.Shape3DButton3)
		Me.Panel1.Controls.Add(Me.Shape3DButton4)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Panel1.Location = New System.Drawing.Point(0, 0)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(344, 36)
		Me.Panel1.TabIndex = 18
		Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.Color.Lime
		Me.Label2.Location = New System.Drawing.Point(136, 8)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(72, 16)
		Me.Label2.TabIndex = 23
		Me.Label2.Text = "Label1"
		Me.Shape3DButton1.BackColor = System.Drawing.Color.DarkBlue
		Me.Shape3DButton1.Behaviour = JalveVex.Windows.Forms.Magnetic.ButtonBehaviour.StickyButton
		Me.Shape3DButton1.BorderColor = System.Drawing.Color.White
		Me.Shape3DButton1.BorderHighlightColor = System.Drawing.Color.White
		Me.Shape3DButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Shape3DButton1.ForeColor = System.Drawing.SystemColors.HighlightText
		Me.Shape3DButton1.HighlightColor = System.Drawing.Color.DarkGray
		Me.Shape3DButton1.Location = New System.Drawing.Point(98, 0)
		Me.Shape3DButton1.Name = "Shape3DButton1"
		Me.Shape3DButton1.PressedColor = System.Drawing.Color.Lime
		Me.Shape3DButton1.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.EllipseShape
		Me.Shape3DButton1.Size = New System.Drawing.Size(28, 28)
		Me.Shape3DButton1.TabIndex = 22
		Me.Shape3DButton1.Text = "4"
		Me.Shape3DButton1.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(False, False, System.Drawing.Color.Black, System.Drawing.Color.White)
		Me.Shape3DButton2.BackColor = System.Drawing.Color.DarkBlue
		Me.Shape3DButton2.Behaviour = JalveVex.Windows.Forms.Magnetic.ButtonBehaviour.StickyButton
		Me.Shape3DButton2.BorderColor = System.Drawing.Color.White
		Me.Shape3DButton2.BorderHighlightColor = System.Drawing.Color.White
		Me.Shape3DButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Shape3DButton2.ForeColor = System.Drawing.SystemColors.HighlightText
		Me.Shape3DButton2.HighlightColor = System.Drawing.Color.DarkGray
		Me.Shape3DButton2.Location = New System.Drawing.Point(68, 0)
		Me.Shape3DButton2.Name = "Shape3DButton2"
		Me.Shape3DButton2.PressedColor = System.Drawing.Color.Lime
		Me.Shape3DButton2.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.EllipseShape
		Me.Shape3DButton2.Size = New System.Drawing.Size(28, 28)
		Me.Shape3DButton2.TabIndex = 21
		Me.Shape3DButton2.Text = "3"
		Me.Shape3DButton2.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(False, False, System.Drawing.Color.Black, System.Drawing.Color.White)
		Me.Shape3DButton3.BackColor = System.Drawing.Color.DarkBlue
		Me.Shape3DButton3.Behaviour = JalveVex.Windows.Forms.Magnetic.ButtonBehaviour.StickyButton
		Me.Shape3DButton3.BorderColor = System.Drawing.Color.White
		Me.Shape3DButton3.BorderHighlightColor = System.Drawing.Color.White
		Me.Shape3DButton3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Shape3DButton3.ForeColor = System.Drawing.SystemColors.HighlightText
		Me.Shape3DButton3.HighlightColor = System.Drawing.Color.DarkGray
		Me.Shape3DButton3.Location = New System.Drawing.Point(38, 0)
		Me.Shape3DButton3.Name = "Shape3DButton3"
		Me.Shape3DButton3.PressedColor = System.Drawing.Color.Lime
		Me.Shape3DButton3.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.EllipseShape
		Me.Shape3DButton3.Size = New System.Drawing.Size(28, 28)
		Me.Shape3DButton3.TabIndex = 20
		Me.Shape3DButton3.Text = "2"
		Me.Shape3DButton3.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(False, False, System.Drawing.Color.Black, System.Drawing.Color.White)
		Me.Shape3DButton4.BackColor = System.Drawing.Color.DarkBlue
		Me.Shape3DButton4.Behaviour = JalveVex.Windows.Forms.Magnetic.ButtonBehaviour.StickyButton
		Me.Shape3DButton4.BorderColor = System.Drawing.Color.White
		Me.Shape3DButton4.BorderHighlightColor = System.Drawing.Color.White
		Me.Shape3DButton4.Checked = True
		Me.Shape3DButton4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Shape3DButton4.ForeColor = System.Drawing.SystemColors.HighlightText
		Me.Shape3DButton4.HighlightColor = System.Drawing.Color.DarkGray
		Me.Shape3DButton4.Location = New System.Drawing.Point(8, 0)
		Me.Shape3DButton4.Name = "Shape3DButton4"
		Me.Shape3DButton4.PressedColor = System.Drawing.Color.Lime
		Me.Shape3DButton4.Shape = JalveVex.Windows.Forms.Magnetic.ShapeKinds.EllipseShape
		Me.Shape3DButton4.Size = New System.Drawing.Size(28, 28)
		Me.Shape3DButton4.TabIndex = 19
		Me.Shape3DButton4.Text = "1"
		Me.Shape3DButton4.Text3D = New JalveVex.Windows.Forms.Magnetic.Text3D(False, False, System.Drawing.Color.Black, System.Drawing.Color.White)
		Me.rfrmUnitBG.BodyColor = System.Drawing.Color.AliceBlue
		Me.rfrmUnitBG.Location = New System.Drawing.Point(368, 67)
		Me.rfrmUnitBG.Name = "rfrmUnitBG"
		Me.rfrmUnitBG.ShowBorder = False
		Me.rfrmUnitBG.ShowHeading = False
		Me.rfrmUnitBG.Size = New System.Drawing.Size(360, 44)
		Me.rfrmUnitBG.TabIndex = 26
		Me.TimerProgress.Interval = 1000
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(1064, 734)
		Me.Controls.Add(Me.pnlbtnMaster)
		Me.Controls.Add(Me.rfrmUnitBG)
		Me.Controls.Add(Me.PictureBox1)
		Me.Controls.Add(Me.pnlHide)
		Me.Controls.Add(Me.pnlView)
		Me.Controls.Add(Me.pnlPlayer)
		Me.Controls.Add(Me.pnlChannel)
		Me.Controls.Add(Me._frmMain_Toolbars_Dock_Area_Left)
		Me.Controls.Add(Me._frmMain_Toolbars_Dock_Area_Right)
		Me.Controls.Add(Me._frmMain_Toolbars_Dock_Area_Top)
		Me.Controls.Add(Me._frmMain_Toolbars_Dock_Area_Bottom)
		Me.Controls.Add(Me.UltraStatusBar1)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.IsMdiContainer = True
		Me.MinimumSize = New System.Drawing.Size(1024, 768)
		Me.Name = "frmMain"
		Me.Text = "SR5500 TestKit"
		CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.pnlView.ResumeLayout(False)
		Me.pnlChannel.ResumeLayout(False)
		Me.pnlPlayer.ResumeLayout(False)
		Me.pnlbtnMasterSlv.ResumeLayout(False)
		Me.pnlbtnSlv.ResumeLayout(False)
		Me.pnlbtnMaster.ResumeLayout(False)
		Me.Panel1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
#End Region


End Class
