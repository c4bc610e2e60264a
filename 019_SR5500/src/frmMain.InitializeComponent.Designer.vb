Option Strict On
Option Explicit On
Imports TASCommunications
Imports JalveVex.Windows.Forms.Magnetic
Imports DisplayGrid
Imports System.Threading
Imports SR5500Interface
Imports System.Xml
Imports SR5500.frmStartup.LINK_MODE
Imports System.ServiceProcess


Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	'This call is required by the Windows Form Designer.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim UltraStatusPanel1 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
		Dim UltraStatusPanel2 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
		Dim UltraStatusPanel3 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
		Dim UltraStatusPanel4 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
		Dim UltraStatusPanel5 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
		Dim UltraStatusPanel6 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
		Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim UltraStatusPanel7 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
		Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim UltraStatusPanel8 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
		Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim UltraStatusPanel9 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
		Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("MainMenu")
		Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("MenuFile")
		Dim PopupMenuTool2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("MenuView")
		Dim PopupMenuTool3 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("MenuConfiguration")
		Dim PopupMenuTool4 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("MenuExecute")
		Dim PopupMenuTool5 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("MenuTools")
		Dim PopupMenuTool6 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Units")
		Dim PopupMenuTool7 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("MenuHelp")
		Dim PopupMenuTool8 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("MenuDebug")
		Dim UltraToolbar2 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("ToolBar")
		Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuFileNew")
		Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuFileOpen")
		Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuFileSave")
		Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuConfigSystem")
		Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuToolsPowerMeterParams")
		Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuCableLoss")
		Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuConfigCommOpts")
		Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuToolsTableFormat")
		Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuConfigCorrCoefUnits")
		Dim PopupMenuTool9 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("MenuViewToolbars")
		Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuExecuteConnect")
		Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuToolsTestAssistant")
		Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ClientAPIFrontPanel")
		Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuHelpContents")
		Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuExecuteSync")
		Me.fdlgOpenSettings = New System.Windows.Forms.OpenFileDialog
		Me.fdlgSaveSettings = New System.Windows.Forms.SaveFileDialog
		Me.UltraStatusBar1 = New Infragistics.Win.UltraWinStatusBar.UltraStatusBar
		Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
		Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
		Me._frmMain_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
		Me._frmMain_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
		Me._frmMain_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
		Me._frmMain_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
		Me.pnlHide = New System.Windows.Forms.Panel
		Me.pnlView = New System.Windows.Forms.Panel
		Me.cmdNRs3dbSysSummary = New JalveVex.Windows.Forms.Magnetic.Shape3DButton
		Me.cmdDebugPDPSampleU4 = New System.Windows.Forms.Button
		Me.cmdDebugPDPSampleU1 = New System.Windows.Forms.Button
		Me.cmdDebugPDPSampleU3 = New System.Windows.Forms.Button
		Me.cmdDebugPDPSampleU2 = New System.Windows.Forms.Button
		Me.cmdNRs3dbSysMod = New JalveVex.Windows.Forms.Magnetic.Shape3DButton
		Me.cmdDebugPDPSample = New System.Windows.Forms.Button
		Me.cmdDebugFormSize = New System.Windows.Forms.Button
		Me.cmdDebugTable = New System.Windows.Forms.Button
		Me.cmdDEE = New JalveVex.Windows.Forms.Magnetic.Shape3DButton
		Me.cmdInterferenceEditor = New JalveVex.Windows.Forms.Magnetic.Shape3DButton
		Me.cmdTableView = New JalveVex.Windows.Forms.Magnetic.Shape3DButton
		Me.cmdPlayerView = New JalveVex.Windows.Forms.Magnetic.Shape3DButton
		Me.fraViews = New SR5500CustomControlLib.RoundFrame
		Me.pnlChannel = New System.Windows.Forms.Panel
		Me.lblCh2MeasC_N = New System.Windows.Forms.Label
		Me.lblCh2MeasC_NLbl = New System.Windows.Forms.Label
		Me.lblCh1MeasC_N = New System.Windows.Forms.Label
		Me.lblCh1MeasC_NLbl = New System.Windows.Forms.Label
		Me.cmdNRBCh2CableLoss = New JalveVex.Windows.Forms.Magnetic.Shape3DButton
		Me.led5500Ch2CableLoss = New SR5500CustomControlLib.LEDControl
		Me.fra5500Ch2CableLoss = New SR5500CustomControlLib.RoundFrame
		Me.cmdCh2Autoset = New JalveVex.Windows.Forms.Magnetic.Shape3DButton
		Me.cmdCh2Bypass = New JalveVex.Windows.Forms.Magnetic.Shape3DButton
		Me.LedChan2 = New SR5500CustomControlLib.LEDControl
		Me.fraCh2Overload = New SR5500CustomControlLib.RoundFrame
		Me.LedCh2Bypass = New SR5500CustomControlLib.LEDControl
		Me.fraCh2Autoset = New SR5500CustomControlLib.RoundFrame
		Me.fraCh2Bypass = New SR5500CustomControlLib.RoundFrame
		Me.cmdNRBCh1CableLoss = New JalveVex.Windows.Forms.Magnetic.Shape3DButton
		Me.led5500Ch1CableLoss = New SR5500CustomControlLib.LEDControl
		Me.fra5500Ch1CableLoss = New SR5500CustomControlLib.RoundFrame
		Me.cmdCh1Bypass = New JalveVex.Windows.Forms.Magnetic.Shape3DButton
		Me.LedChan1 = New SR5500CustomControlLib.LEDControl
		Me.fraCh1Overload = New SR5500CustomControlLib.RoundFrame
		Me.LedCh1Bypass = New SR5500CustomControlLib.LEDControl
		Me.cmdCh1Autoset = New JalveVex.Windows.Forms.Magnetic.Shape3DButton
		Me.fraCh1Autoset = New SR5500CustomControlLib.RoundFrame
		Me.fraCh1Bypass = New SR5500CustomControlLib.RoundFrame
		Me.txtCh2SetOutput = New TestKitCustomControlLib.TestKitTextBox
		Me.txtCh2SetInput = New TestKitCustomControlLib.TestKitTextBox
		Me.txtCh1SetOutput = New TestKitCustomControlLib.TestKitTextBox
		Me.txtCh1SetInput = New TestKitCustomControlLib.TestKitTextBox
		Me.lblCh2SetOutput = New System.Windows.Forms.Label
		Me.lblCh2SetInput = New System.Windows.Forms.Label
		Me.lblCh1SetOutput = New System.Windows.Forms.Label
		Me.lblCh1SetInput = New System.Windows.Forms.Label
		Me.cmdCh2Adjust = New JalveVex.Windows.Forms.Magnetic.Shape3DButton
		Me.lblCh2Chan = New System.Windows.Forms.Label
		Me.lblCh2ChanLbl = New System.Windows.Forms.Label
		Me.lblCh2Band = New System.Windows.Forms.Label
		Me.lblCh2BandLbl = New System.Windows.Forms.Label
		Me.lblCh2Freq = New System.Windows.Forms.Label
		Me.lblCh2FreqLbl = New System.Windows.Forms.Label
		Me.fraCh2CarrierGray = New SR5500CustomControlLib.RoundFrame
		Me.cmdCh2InputDown = New JalveVex.Windows.Forms.Magnetic.Shape3DButton
		Me.cmdCh2InputUp = New JalveVex.Windows.Forms.Magnetic.Shape3DButton
		Me.lblCh2MeasInput = New System.Windows.Forms.Label
		Me.cmdCh2OutputDown = New JalveVex.Windows.Forms.Magnetic.Shape3DButton
		Me.cmdCh2OutputUp = New JalveVex.Windows.Forms.Magnetic.Shape3DButton
		Me.lblCh2Set = New System.Windows.Forms.Label
		Me.lblCh2SetOutputLbl = New System.Windows.Forms.Label
		Me.lblCh2SetInputLbl = New System.Windows.Forms.Label
		Me.fraCh2SetGray = New SR5500CustomControlLib.RoundFrame
		Me.lblCh2Meas = New System.Windows.Forms.Label
		Me.lblCh2MeasOutputLbl = New System.Windows.Forms.Label
		Me.lblCh2MeasOutput = New System.Windows.Forms.Label
		Me.lblCh2MeasInputLbl = New System.Windows.Forms.Label
		Me.fraCh2MeasGray = New SR5500CustomControlLib.RoundFrame
		Me.fraCh2Power = New SR5500CustomControlLib.RoundFrame
		Me.fraCh2Carrier = New SR5500CustomControlLib.RoundFrame
		Me.fraCh2 = New SR5500CustomControlLib.RoundFrame
		Me.cmdCh1Adjust = New JalveVex.Windows.Forms.Magnetic.Shape3DButton
		Me.lblCh1Chan = New System.Windows.Forms.Label
		Me.lblCh1ChanLbl = New System.Windows.Forms.Label
		Me.lblCh1Band = New System.Windows.Forms.Label
		Me.lblCh1BandLbl = New System.Windows.Forms.Label
		Me.lblCh1Freq = New System.Windows.Forms.Label
		Me.lblCh1FreqLbl = New System.Windows.Forms.Label
		Me.fraCh1CarrierGray = New SR5500CustomControlLib.RoundFrame
		Me.cmdCh1InputDown = New JalveVex.Windows.Forms.Magnetic.Shape3DButton
		Me.cmdCh1InputUp = New JalveVex.Windows.Forms.Magnetic.Shape3DButton
		Me.lblCh1MeasInput = New System.Windows.Forms.Label
		Me.cmdCh1OutputDown = New JalveVex.Windows.Forms.Magnetic.Shape3DButton
		Me.cmdCh1OutputUp = New JalveVex.Windows.Forms.Magnetic.Shape3DButton
		Me.lblCh1Set = New System.Windows.Forms.Label
		Me.lblCh1SetOutputLbl = New System.Windows.Forms.Label
		Me.lblCh1SetInputLbl = New System.Windows.Forms.Label
		Me.fraCh1SetGray = New SR5500CustomControlLib.RoundFrame
		Me.lblCh1Meas = New System.Windows.Forms.Label
		Me.lblCh1MeasOutputLbl = New System.Windows.Forms.Label
		Me.lblCh1MeasOutput = New System.Windows.Forms.Label
		Me.lblCh1MeasInputLbl = New System.Windows.Forms.Label
		Me.fraCh1MeasGray = New SR5500CustomControlLib.RoundFrame
		Me.fraCh1Power = New SR5500CustomControlLib.RoundFrame
		Me.fraCh1Carrier = New SR5500CustomControlLib.RoundFrame
		Me.fraCh1 = New SR5500CustomControlLib.RoundFrame
		Me.pnlPlayer = New System.Windows.Forms.Panel
		Me.lblPlayerStatus = New System.Windows.Forms.Label
		Me.txtPlayerStatus = New System.Windows.Forms.Label
		Me.txtSeqDuration = New System.Windows.Forms.Label
		Me.lblSeqDuration = New System.Windows.Forms.Label
		Me.txtElapsedTime = New System.Windows.Forms.Label
		Me.lblElapsedTime = New System.Windows.Forms.Label
		Me.btnStop = New JalveVex.Windows.Forms.Magnetic.Shape3DButton
		Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
		Me.btnPause = New JalveVex.Windows.Forms.Magnetic.Shape3DButton
		Me.btnPlay = New JalveVex.Windows.Forms.Magnetic.Shape3DButton
		Me.rfraPlaybackW = New SR5500CustomControlLib.RoundFrame
		Me.fraPlayback = New SR5500CustomControlLib.RoundFrame
		Me.Shape3DButton5 = New JalveVex.Windows.Forms.Magnetic.Shape3DButton
		Me.Shape3DButton6 = New JalveVex.Windows.Forms.Magnetic.Shape3DButton
		Me.timerUpDownArrows = New System.Windows.Forms.Timer(Me.components)
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.PictureBox1 = New System.Windows.Forms.PictureBox
		Me.TimerUILock = New System.Windows.Forms.Timer(Me.components)
		Me.lblU = New System.Windows.Forms.Label
		Me.pnlbtnMasterSlv = New System.Windows.Forms.Panel
		Me.pnlbtnSlv = New System.Windows.Forms.Panel
		Me.btnU4 = New JalveVex.Windows.Forms.Magnetic.Shape3DButton
		Me.btnU3 = New JalveVex.Windows.Forms.Magnetic.Shape3DButton
		Me.btnU1 = New JalveVex.Windows.Forms.Magnetic.Shape3DButton
		Me.btnU2 = New JalveVex.Windows.Forms.Magnetic.Shape3DButton
		Me.lblSync = New System.Windows.Forms.Label
		Me.rfrmUnit = New SR5500CustomControlLib.RoundFrame
		Me.pnlbtnMaster = New System.Windows.Forms.Panel
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.Label2 = New System.Windows.Forms.Label
		Me.Shape3DButton1 = New JalveVex.Windows.Forms.Magnetic.Shape3DButton
		Me.Shape3DButton2 = New JalveVex.Windows.Forms.Magnetic.Shape3DButton
		Me.Shape3DButton3 = New JalveVex.Windows.Forms.Magnetic.Shape3DButton
		Me.Shape3DButton4 = New JalveVex.Windows.Forms.Magnetic.Shape3DButton
		Me.rfrmUnitBG = New SR5500CustomControlLib.RoundFrame
		Me.TimerProgress = New System.Windows.Forms.Timer(Me.components)
		CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.pnlView.SuspendLayout()
		Me.pnlChannel.SuspendLayout()
		Me.pnlPlayer.SuspendLayout()
		Me.pnlbtnMasterSlv.SuspendLayout()
		Me.pnlbtnSlv.SuspendLayout()
		Me.pnlbtnMaster.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.SuspendLayout()
		'
		'fdlgOpenSettings
		'
		Me.fdlgOpenSettings.DefaultExt = "wce"
		Me.fdlgOpenSettings.Filter = "Wireless Channel Emulator Files|*.wce|All Files|*.*"
		'
		'fdlgSaveSettings
		'
		Me.fdlgSaveSettings.DefaultExt = "wce"
		Me.fdlgSaveSettings.Filter = "Wireless Channel Emulator Files|*.wce|All Files|*.*"
		'
		'UltraStatusBar1
		'
		Me.UltraStatusBar1.Location = New System.Drawing.Point(0, 710)
		Me.UltraStatusBar1.Name = "UltraStatusBar1"
		UltraStatusPanel1.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Automatic
		UltraStatusPanel1.Text = "Technology: CDMA2000"
		UltraStatusPanel2.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Automatic
		UltraStatusPanel2.Text = "Unit Under Test Type: Mobile"
		UltraStatusPanel3.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Automatic
		UltraStatusPanel3.Text = "Test Number: 3.3.4"
		UltraStatusPanel4.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Automatic
		UltraStatusPanel4.Text = "Sub-test Number: Test 1"
		UltraStatusPanel5.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Automatic
		UltraStatusPanel5.Text = "Fader Config: 1"
		Appearance8.ForeColor = System.Drawing.Color.Black
		UltraStatusPanel6.Appearance = Appearance8
		UltraStatusPanel6.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Automatic
		UltraStatusPanel6.Text = "Channel Fading: Uncorrelated"
		Appearance9.ForeColor = System.Drawing.Color.Black
		UltraStatusPanel7.Appearance = Appearance9
		UltraStatusPanel7.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Automatic
		UltraStatusPanel7.Text = "AWGN: Uncorrelated"
		Appearance10.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
		Appearance10.ForeColor = System.Drawing.Color.Red
		UltraStatusPanel8.Appearance = Appearance10
		UltraStatusPanel8.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Automatic
		UltraStatusPanel8.Text = "Status: Not Connected"
		UltraStatusPanel9.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Spring
		UltraStatusPanel9.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.ProgressBar
		UltraStatusPanel9.Text = "Download:"
		Me.UltraStatusBar1.Panels.AddRange(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel() {UltraStatusPanel1, UltraStatusPanel2, UltraStatusPanel3, UltraStatusPanel4, UltraStatusPanel5, UltraStatusPanel6, UltraStatusPanel7, UltraStatusPanel8, UltraStatusPanel9})
		Me.UltraStatusBar1.Size = New System.Drawing.Size(1064, STATUSBAR_HEIGHT)
		Me.UltraStatusBar1.TabIndex = 3
		Me.UltraStatusBar1.Text = "UltraStatusBar1"
		'
		'ImageList1
		'
		Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
		Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
		'
		'UltraToolbarsManager1
		'
		Me.UltraToolbarsManager1.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
		Me.UltraToolbarsManager1.AlwaysShowFullMenus = True
		Me.UltraToolbarsManager1.DockWithinContainer = Me
		Me.UltraToolbarsManager1.ImageListSmall = Me.ImageList1
		Me.UltraToolbarsManager1.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.UltraToolbarsManager1.MdiMergeable = False
		Me.UltraToolbarsManager1.ShowFullMenusDelay = 500
		Me.UltraToolbarsManager1.ShowMenuShadows = Infragistics.Win.DefaultableBoolean.True
		Me.UltraToolbarsManager1.ShowQuickCustomizeButton = False
		Me.UltraToolbarsManager1.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2003
		UltraToolbar1.DockedColumn = 0
		UltraToolbar1.DockedRow = 0
		UltraToolbar1.IsMainMenuBar = True
		UltraToolbar1.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.False
		UltraToolbar1.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.False
		Appearance11.BorderColor3DBase = System.Drawing.Color.White
		UltraToolbar1.Settings.DockedAppearance = Appearance11
		UltraToolbar1.Text = "MainMenu"
		UltraToolbar1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool1, PopupMenuTool2, PopupMenuTool3, PopupMenuTool4, PopupMenuTool5, PopupMenuTool6, PopupMenuTool7, PopupMenuTool8})
		UltraToolbar2.DockedColumn = 0
		UltraToolbar2.DockedRow = 1
		UltraToolbar2.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.False
		UltraToolbar2.Text = "ToolBar"
		ButtonTool1.InstanceProps.IsFirstInGroup = True
		ButtonTool4.InstanceProps.IsFirstInGroup = True
		PopupMenuTool9.InstanceProps.IsFirstInGroup = True
		ButtonTool10.InstanceProps.IsFirstInGroup = True
		ButtonTool11.InstanceProps.IsFirstInGroup = True
		ButtonTool13.InstanceProps.IsFirstInGroup = True
		UltraToolbar2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2, ButtonTool3, ButtonTool4, ButtonTool5, ButtonTool6, ButtonTool7, ButtonTool8, ButtonTool9, PopupMenuTool9, ButtonTool10, ButtonTool11, ButtonTool12, ButtonTool13, ButtonTool14})
		Me.UltraToolbarsManager1.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1, UltraToolbar2})
		InitializeComponentPart2()

		Call InitializeComponentPart3()
		Call InitializeComponentPart4()
		Call InitializeComponentPart5()
	End Sub
#End Region

End Class
