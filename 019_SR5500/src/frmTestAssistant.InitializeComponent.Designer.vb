Option Strict Off
Option Explicit On

Partial Public Class frmTestAssistant
	Inherits System.Windows.Forms.Form

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmTestAssistant))
        Me.cmbUUTU1 = New System.Windows.Forms.ComboBox()
        Me.cmbTechnologyU1 = New System.Windows.Forms.ComboBox()
        Me.cmdHelp = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.lblUUTU1 = New System.Windows.Forms.Label()
        Me.lblTechLabelU1 = New System.Windows.Forms.Label()
        Me.grpFadingProfU1 = New System.Windows.Forms.GroupBox()
        Me.txtInfoU1 = New System.Windows.Forms.TextBox()
        Me.lblSelProfileU1 = New System.Windows.Forms.Label()
        Me.lblSelProfileLabelU1 = New System.Windows.Forms.Label()
        Me.TreeViewU1 = New System.Windows.Forms.TreeView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.PanelU1 = New System.Windows.Forms.Panel()
        Me.optFreqU1 = New System.Windows.Forms.RadioButton()
        Me.grpFreqU1 = New System.Windows.Forms.GroupBox()
        Me.lblFreqUnitsU1 = New System.Windows.Forms.Label()
        Me.lblFreqU1 = New System.Windows.Forms.Label()
        Me.txtCarrierFreqU1 = New System.Windows.Forms.TextBox()
        Me.optBandU1 = New System.Windows.Forms.RadioButton()
        Me.grpBandChanU1 = New System.Windows.Forms.GroupBox()
        Me.lblChanU1 = New System.Windows.Forms.Label()
        Me.lblBCU1 = New System.Windows.Forms.Label()
        Me.cmbBCU1 = New System.Windows.Forms.ComboBox()
        Me.txtChanNumU1 = New System.Windows.Forms.TextBox()
        Me.cmbChanNumU1 = New System.Windows.Forms.ComboBox()
        Me.optUseU1 = New System.Windows.Forms.RadioButton()
        Me.optDontUseU1 = New System.Windows.Forms.RadioButton()
        Me.TabcUnits = New System.Windows.Forms.TabControl()
        Me.TabU1 = New System.Windows.Forms.TabPage()
        Me.TabU2 = New System.Windows.Forms.TabPage()
        Me.optUseU2 = New System.Windows.Forms.RadioButton()
        Me.cmbTechnologyU2 = New System.Windows.Forms.ComboBox()
        Me.lblUUTU2 = New System.Windows.Forms.Label()
        Me.lblTechLabelU2 = New System.Windows.Forms.Label()
        Me.grpFadingProfU2 = New System.Windows.Forms.GroupBox()
        Me.txtInfoU2 = New System.Windows.Forms.TextBox()
        Me.lblSelProfileU2 = New System.Windows.Forms.Label()
        Me.lblSelProfileLabelU2 = New System.Windows.Forms.Label()
        Me.TreeViewU2 = New System.Windows.Forms.TreeView()
        Me.cmbUUTU2 = New System.Windows.Forms.ComboBox()
        Me.PanelU2 = New System.Windows.Forms.Panel()
        Me.optFreqU2 = New System.Windows.Forms.RadioButton()
        Me.grpFreqU2 = New System.Windows.Forms.GroupBox()
        Me.lblFreqUnitsU2 = New System.Windows.Forms.Label()
        Me.lblFreqU2 = New System.Windows.Forms.Label()
        Me.txtCarrierFreqU2 = New System.Windows.Forms.TextBox()
        Me.optBandU2 = New System.Windows.Forms.RadioButton()
        Me.grpBandChanU2 = New System.Windows.Forms.GroupBox()
        Me.lblChanU2 = New System.Windows.Forms.Label()
        Me.lblBCU2 = New System.Windows.Forms.Label()
        Me.cmbBCU2 = New System.Windows.Forms.ComboBox()
        Me.txtChanNumU2 = New System.Windows.Forms.TextBox()
        Me.cmbChanNumU2 = New System.Windows.Forms.ComboBox()
        Me.optDontUseU2 = New System.Windows.Forms.RadioButton()
        Me.TabU3 = New System.Windows.Forms.TabPage()
        Me.optUseU3 = New System.Windows.Forms.RadioButton()
        Me.cmbTechnologyU3 = New System.Windows.Forms.ComboBox()
        Me.lblUUTU3 = New System.Windows.Forms.Label()
        Me.lblTechLabelU3 = New System.Windows.Forms.Label()
        Me.grpFadingProfU3 = New System.Windows.Forms.GroupBox()
        Me.txtInfoU3 = New System.Windows.Forms.TextBox()
        Me.lblSelProfileU3 = New System.Windows.Forms.Label()
        Me.lblSelProfileLabelU3 = New System.Windows.Forms.Label()
        Me.TreeViewU3 = New System.Windows.Forms.TreeView()
        Me.cmbUUTU3 = New System.Windows.Forms.ComboBox()
        Me.PanelU3 = New System.Windows.Forms.Panel()
        Me.optFreqU3 = New System.Windows.Forms.RadioButton()
        Me.grpFreqU3 = New System.Windows.Forms.GroupBox()
        Me.lblFreqUnitsU3 = New System.Windows.Forms.Label()
        Me.lblFreqU3 = New System.Windows.Forms.Label()
        Me.txtCarrierFreqU3 = New System.Windows.Forms.TextBox()
        Me.optBandU3 = New System.Windows.Forms.RadioButton()
        Me.grpBandChanU3 = New System.Windows.Forms.GroupBox()
        Me.lblChanU3 = New System.Windows.Forms.Label()
        Me.lblBCU3 = New System.Windows.Forms.Label()
        Me.cmbBCU3 = New System.Windows.Forms.ComboBox()
        Me.txtChanNumU3 = New System.Windows.Forms.TextBox()
        Me.cmbChanNumU3 = New System.Windows.Forms.ComboBox()
        Me.optDontUseU3 = New System.Windows.Forms.RadioButton()
        Me.TabU4 = New System.Windows.Forms.TabPage()
        Me.optUseU4 = New System.Windows.Forms.RadioButton()
        Me.cmbTechnologyU4 = New System.Windows.Forms.ComboBox()
        Me.lblUUTU4 = New System.Windows.Forms.Label()
        Me.lblTechLabelU4 = New System.Windows.Forms.Label()
        Me.grpFadingProfU4 = New System.Windows.Forms.GroupBox()
        Me.txtInfoU4 = New System.Windows.Forms.TextBox()
        Me.lblSelProfileU4 = New System.Windows.Forms.Label()
        Me.lblSelProfileLabelU4 = New System.Windows.Forms.Label()
        Me.TreeViewU4 = New System.Windows.Forms.TreeView()
        Me.cmbUUTU4 = New System.Windows.Forms.ComboBox()
        Me.PanelU4 = New System.Windows.Forms.Panel()
        Me.optFreqU4 = New System.Windows.Forms.RadioButton()
        Me.grpFreqU4 = New System.Windows.Forms.GroupBox()
        Me.lblFreqUnitsU4 = New System.Windows.Forms.Label()
        Me.lblFreqU4 = New System.Windows.Forms.Label()
        Me.txtCarrierFreqU4 = New System.Windows.Forms.TextBox()
        Me.optBandU4 = New System.Windows.Forms.RadioButton()
        Me.grpBandChanU4 = New System.Windows.Forms.GroupBox()
        Me.lblChanU4 = New System.Windows.Forms.Label()
        Me.lblBCU4 = New System.Windows.Forms.Label()
        Me.cmbBCU4 = New System.Windows.Forms.ComboBox()
        Me.txtChanNumU4 = New System.Windows.Forms.TextBox()
        Me.cmbChanNumU4 = New System.Windows.Forms.ComboBox()
        Me.optDontUseU4 = New System.Windows.Forms.RadioButton()
        Me.lblDisableUnit2 = New System.Windows.Forms.Label()
        Me.lblDisableUnit4 = New System.Windows.Forms.Label()
        Me.lblDisableUnit3 = New System.Windows.Forms.Label()
        Me.grpFadingProfU1.SuspendLayout()
        Me.PanelU1.SuspendLayout()
        Me.grpFreqU1.SuspendLayout()
        Me.grpBandChanU1.SuspendLayout()
        Me.TabcUnits.SuspendLayout()
        Me.TabU1.SuspendLayout()
        Me.TabU2.SuspendLayout()
        Me.grpFadingProfU2.SuspendLayout()
        Me.PanelU2.SuspendLayout()
        Me.grpFreqU2.SuspendLayout()
        Me.grpBandChanU2.SuspendLayout()
        Me.TabU3.SuspendLayout()
        Me.grpFadingProfU3.SuspendLayout()
        Me.PanelU3.SuspendLayout()
        Me.grpFreqU3.SuspendLayout()
        Me.grpBandChanU3.SuspendLayout()
        Me.TabU4.SuspendLayout()
        Me.grpFadingProfU4.SuspendLayout()
        Me.PanelU4.SuspendLayout()
        Me.grpFreqU4.SuspendLayout()
        Me.grpBandChanU4.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmbUUTU1
        '
        Me.cmbUUTU1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUUTU1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbUUTU1.Location = New System.Drawing.Point(104, 64)
        Me.cmbUUTU1.Name = "cmbUUTU1"
        Me.cmbUUTU1.Size = New System.Drawing.Size(160, 21)
        Me.cmbUUTU1.TabIndex = 1
        '
        'cmbTechnologyU1
        '
        Me.cmbTechnologyU1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTechnologyU1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTechnologyU1.Location = New System.Drawing.Point(104, 24)
        Me.cmbTechnologyU1.Name = "cmbTechnologyU1"
        Me.cmbTechnologyU1.Size = New System.Drawing.Size(160, 21)
        Me.cmbTechnologyU1.TabIndex = 0
        '
        'cmdHelp
        '
        Me.cmdHelp.Location = New System.Drawing.Point(160, 352)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(80, 24)
        Me.cmdHelp.TabIndex = 3
        Me.cmdHelp.Text = "&Help"
        Me.cmdHelp.Visible = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(520, 352)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 32)
        Me.cmdCancel.TabIndex = 0
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.Location = New System.Drawing.Point(432, 352)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(80, 32)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "&OK"
        '
        'lblUUTU1
        '
        Me.lblUUTU1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUUTU1.Location = New System.Drawing.Point(8, 64)
        Me.lblUUTU1.Name = "lblUUTU1"
        Me.lblUUTU1.Size = New System.Drawing.Size(96, 20)
        Me.lblUUTU1.TabIndex = 0
        Me.lblUUTU1.Text = "&Unit Under Test:"
        Me.lblUUTU1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTechLabelU1
        '
        Me.lblTechLabelU1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTechLabelU1.Location = New System.Drawing.Point(8, 24)
        Me.lblTechLabelU1.Name = "lblTechLabelU1"
        Me.lblTechLabelU1.Size = New System.Drawing.Size(96, 20)
        Me.lblTechLabelU1.TabIndex = 0
        Me.lblTechLabelU1.Text = "&Technology:"
        Me.lblTechLabelU1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpFadingProfU1
        '
        Me.grpFadingProfU1.Controls.Add(Me.txtInfoU1)
        Me.grpFadingProfU1.Controls.Add(Me.lblSelProfileU1)
        Me.grpFadingProfU1.Controls.Add(Me.lblSelProfileLabelU1)
        Me.grpFadingProfU1.Controls.Add(Me.TreeViewU1)
        Me.grpFadingProfU1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpFadingProfU1.Location = New System.Drawing.Point(288, 32)
        Me.grpFadingProfU1.Name = "grpFadingProfU1"
        Me.grpFadingProfU1.Size = New System.Drawing.Size(290, 272)
        Me.grpFadingProfU1.TabIndex = 5
        Me.grpFadingProfU1.TabStop = False
        '
        'txtInfoU1
        '
        Me.txtInfoU1.BackColor = System.Drawing.SystemColors.Control
        Me.txtInfoU1.Location = New System.Drawing.Point(16, 200)
        Me.txtInfoU1.Multiline = True
        Me.txtInfoU1.Name = "txtInfoU1"
        Me.txtInfoU1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtInfoU1.Size = New System.Drawing.Size(264, 64)
        Me.txtInfoU1.TabIndex = 3
        Me.txtInfoU1.TabStop = False
        Me.txtInfoU1.Text = ""
        '
        'lblSelProfileU1
        '
        Me.lblSelProfileU1.BackColor = System.Drawing.SystemColors.Window
        Me.lblSelProfileU1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSelProfileU1.Location = New System.Drawing.Point(108, 24)
        Me.lblSelProfileU1.Name = "lblSelProfileU1"
        Me.lblSelProfileU1.Size = New System.Drawing.Size(172, 20)
        Me.lblSelProfileU1.TabIndex = 0
        Me.lblSelProfileU1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSelProfileLabelU1
        '
        Me.lblSelProfileLabelU1.Location = New System.Drawing.Point(16, 24)
        Me.lblSelProfileLabelU1.Name = "lblSelProfileLabelU1"
        Me.lblSelProfileLabelU1.Size = New System.Drawing.Size(88, 16)
        Me.lblSelProfileLabelU1.TabIndex = 0
        Me.lblSelProfileLabelU1.Text = "&Selected Profile:"
        Me.lblSelProfileLabelU1.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'TreeViewU1
        '
        Me.TreeViewU1.ImageIndex = -1
        Me.TreeViewU1.Location = New System.Drawing.Point(16, 48)
        Me.TreeViewU1.Name = "TreeViewU1"
        Me.TreeViewU1.SelectedImageIndex = -1
        Me.TreeViewU1.Size = New System.Drawing.Size(264, 144)
        Me.TreeViewU1.TabIndex = 1
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'PanelU1
        '
        Me.PanelU1.Controls.Add(Me.optFreqU1)
        Me.PanelU1.Controls.Add(Me.grpFreqU1)
        Me.PanelU1.Controls.Add(Me.optBandU1)
        Me.PanelU1.Controls.Add(Me.grpBandChanU1)
        Me.PanelU1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelU1.Location = New System.Drawing.Point(0, 96)
        Me.PanelU1.Name = "PanelU1"
        Me.PanelU1.Size = New System.Drawing.Size(288, 210)
        Me.PanelU1.TabIndex = 2
        '
        'optFreqU1
        '
        Me.optFreqU1.Location = New System.Drawing.Point(24, 128)
        Me.optFreqU1.Name = "optFreqU1"
        Me.optFreqU1.Size = New System.Drawing.Size(152, 16)
        Me.optFreqU1.TabIndex = 2
        Me.optFreqU1.Text = "Select Carrier &Frequency"
        '
        'grpFreqU1
        '
        Me.grpFreqU1.Controls.Add(Me.lblFreqUnitsU1)
        Me.grpFreqU1.Controls.Add(Me.lblFreqU1)
        Me.grpFreqU1.Controls.Add(Me.txtCarrierFreqU1)
        Me.grpFreqU1.Location = New System.Drawing.Point(8, 128)
        Me.grpFreqU1.Name = "grpFreqU1"
        Me.grpFreqU1.Size = New System.Drawing.Size(272, 80)
        Me.grpFreqU1.TabIndex = 3
        Me.grpFreqU1.TabStop = False
        '
        'lblFreqUnitsU1
        '
        Me.lblFreqUnitsU1.Location = New System.Drawing.Point(232, 32)
        Me.lblFreqUnitsU1.Name = "lblFreqUnitsU1"
        Me.lblFreqUnitsU1.Size = New System.Drawing.Size(32, 16)
        Me.lblFreqUnitsU1.TabIndex = 2
        Me.lblFreqUnitsU1.Text = "MHz"
        Me.lblFreqUnitsU1.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblFreqU1
        '
        Me.lblFreqU1.Location = New System.Drawing.Point(16, 32)
        Me.lblFreqU1.Name = "lblFreqU1"
        Me.lblFreqU1.Size = New System.Drawing.Size(104, 16)
        Me.lblFreqU1.TabIndex = 0
        Me.lblFreqU1.Text = "Carrier &Frequency:"
        Me.lblFreqU1.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'txtCarrierFreqU1
        '
        Me.txtCarrierFreqU1.Location = New System.Drawing.Point(128, 32)
        Me.txtCarrierFreqU1.Name = "txtCarrierFreqU1"
        Me.txtCarrierFreqU1.Size = New System.Drawing.Size(96, 20)
        Me.txtCarrierFreqU1.TabIndex = 0
        Me.txtCarrierFreqU1.Text = ""
        '
        'optBandU1
        '
        Me.optBandU1.Location = New System.Drawing.Point(16, 8)
        Me.optBandU1.Name = "optBandU1"
        Me.optBandU1.Size = New System.Drawing.Size(200, 16)
        Me.optBandU1.TabIndex = 0
        Me.optBandU1.Text = "Select &Band and Channel Number"
        '
        'grpBandChanU1
        '
        Me.grpBandChanU1.Controls.Add(Me.lblChanU1)
        Me.grpBandChanU1.Controls.Add(Me.lblBCU1)
        Me.grpBandChanU1.Controls.Add(Me.cmbBCU1)
        Me.grpBandChanU1.Controls.Add(Me.txtChanNumU1)
        Me.grpBandChanU1.Controls.Add(Me.cmbChanNumU1)
        Me.grpBandChanU1.Location = New System.Drawing.Point(8, 8)
        Me.grpBandChanU1.Name = "grpBandChanU1"
        Me.grpBandChanU1.Size = New System.Drawing.Size(272, 112)
        Me.grpBandChanU1.TabIndex = 1
        Me.grpBandChanU1.TabStop = False
        '
        'lblChanU1
        '
        Me.lblChanU1.Location = New System.Drawing.Point(8, 72)
        Me.lblChanU1.Name = "lblChanU1"
        Me.lblChanU1.Size = New System.Drawing.Size(112, 16)
        Me.lblChanU1.TabIndex = 2
        Me.lblChanU1.Text = "RF &Channel Number:"
        Me.lblChanU1.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'lblBCU1
        '
        Me.lblBCU1.Location = New System.Drawing.Point(56, 32)
        Me.lblBCU1.Name = "lblBCU1"
        Me.lblBCU1.Size = New System.Drawing.Size(64, 16)
        Me.lblBCU1.TabIndex = 0
        Me.lblBCU1.Text = "&Band:"
        Me.lblBCU1.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'cmbBCU1
        '
        Me.cmbBCU1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBCU1.Location = New System.Drawing.Point(128, 32)
        Me.cmbBCU1.Name = "cmbBCU1"
        Me.cmbBCU1.Size = New System.Drawing.Size(128, 21)
        Me.cmbBCU1.TabIndex = 0
        '
        'txtChanNumU1
        '
        Me.txtChanNumU1.Location = New System.Drawing.Point(128, 72)
        Me.txtChanNumU1.Name = "txtChanNumU1"
        Me.txtChanNumU1.Size = New System.Drawing.Size(80, 20)
        Me.txtChanNumU1.TabIndex = 1
        Me.txtChanNumU1.Text = ""
        '
        'cmbChanNumU1
        '
        Me.cmbChanNumU1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbChanNumU1.Location = New System.Drawing.Point(128, 72)
        Me.cmbChanNumU1.Name = "cmbChanNumU1"
        Me.cmbChanNumU1.Size = New System.Drawing.Size(80, 21)
        Me.cmbChanNumU1.TabIndex = 3
        Me.cmbChanNumU1.Visible = False
        '
        'optUseU1
        '
        Me.optUseU1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optUseU1.Location = New System.Drawing.Point(296, 32)
        Me.optUseU1.Name = "optUseU1"
        Me.optUseU1.Size = New System.Drawing.Size(224, 16)
        Me.optUseU1.TabIndex = 4
        Me.optUseU1.Text = "&Use the following standard fading profile"
        '
        'optDontUseU1
        '
        Me.optDontUseU1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDontUseU1.Location = New System.Drawing.Point(296, 8)
        Me.optDontUseU1.Name = "optDontUseU1"
        Me.optDontUseU1.Size = New System.Drawing.Size(256, 16)
        Me.optDontUseU1.TabIndex = 3
        Me.optDontUseU1.Text = "&Do not overwrite settings in the channel editor"
        '
        'TabcUnits
        '
        Me.TabcUnits.Controls.Add(Me.TabU1)
        Me.TabcUnits.Controls.Add(Me.TabU2)
        Me.TabcUnits.Controls.Add(Me.TabU3)
        Me.TabcUnits.Controls.Add(Me.TabU4)
        Me.TabcUnits.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabcUnits.Location = New System.Drawing.Point(8, 8)
        Me.TabcUnits.Name = "TabcUnits"
        Me.TabcUnits.SelectedIndex = 0
        Me.TabcUnits.Size = New System.Drawing.Size(592, 336)
        Me.TabcUnits.TabIndex = 1
        '
        'TabU1
        '
        Me.TabU1.Controls.Add(Me.optUseU1)
        Me.TabU1.Controls.Add(Me.cmbTechnologyU1)
        Me.TabU1.Controls.Add(Me.lblUUTU1)
        Me.TabU1.Controls.Add(Me.lblTechLabelU1)
        Me.TabU1.Controls.Add(Me.grpFadingProfU1)
        Me.TabU1.Controls.Add(Me.cmbUUTU1)
        Me.TabU1.Controls.Add(Me.PanelU1)
        Me.TabU1.Controls.Add(Me.optDontUseU1)
        Me.TabU1.Location = New System.Drawing.Point(4, 22)
        Me.TabU1.Name = "TabU1"
        Me.TabU1.Size = New System.Drawing.Size(584, 310)
        Me.TabU1.TabIndex = 0
        Me.TabU1.Text = "     Unit 1     "
        '
        'TabU2
        '
        Me.TabU2.Controls.Add(Me.optUseU2)
        Me.TabU2.Controls.Add(Me.cmbTechnologyU2)
        Me.TabU2.Controls.Add(Me.lblUUTU2)
        Me.TabU2.Controls.Add(Me.lblTechLabelU2)
        Me.TabU2.Controls.Add(Me.grpFadingProfU2)
        Me.TabU2.Controls.Add(Me.cmbUUTU2)
        Me.TabU2.Controls.Add(Me.PanelU2)
        Me.TabU2.Controls.Add(Me.optDontUseU2)
        Me.TabU2.Location = New System.Drawing.Point(4, 22)
        Me.TabU2.Name = "TabU2"
        Me.TabU2.Size = New System.Drawing.Size(584, 310)
        Me.TabU2.TabIndex = 1
        Me.TabU2.Text = "     Unit 2     "
        '
        'optUseU2
        '
        Me.optUseU2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optUseU2.Location = New System.Drawing.Point(296, 32)
        Me.optUseU2.Name = "optUseU2"
        Me.optUseU2.Size = New System.Drawing.Size(224, 16)
        Me.optUseU2.TabIndex = 4
        Me.optUseU2.Text = "&Use the following standard fading profile"
        '
        'cmbTechnologyU2
        '
        Me.cmbTechnologyU2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTechnologyU2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTechnologyU2.Location = New System.Drawing.Point(104, 24)
        Me.cmbTechnologyU2.Name = "cmbTechnologyU2"
        Me.cmbTechnologyU2.Size = New System.Drawing.Size(160, 21)
        Me.cmbTechnologyU2.TabIndex = 0
        '
        'lblUUTU2
        '
        Me.lblUUTU2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUUTU2.Location = New System.Drawing.Point(8, 64)
        Me.lblUUTU2.Name = "lblUUTU2"
        Me.lblUUTU2.Size = New System.Drawing.Size(96, 20)
        Me.lblUUTU2.TabIndex = 10
        Me.lblUUTU2.Text = "&Unit Under Test:"
        Me.lblUUTU2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTechLabelU2
        '
        Me.lblTechLabelU2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTechLabelU2.Location = New System.Drawing.Point(8, 24)
        Me.lblTechLabelU2.Name = "lblTechLabelU2"
        Me.lblTechLabelU2.Size = New System.Drawing.Size(96, 20)
        Me.lblTechLabelU2.TabIndex = 8
        Me.lblTechLabelU2.Text = "&Technology:"
        Me.lblTechLabelU2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpFadingProfU2
        '
        Me.grpFadingProfU2.Controls.Add(Me.txtInfoU2)
        Me.grpFadingProfU2.Controls.Add(Me.lblSelProfileU2)
        Me.grpFadingProfU2.Controls.Add(Me.lblSelProfileLabelU2)
        Me.grpFadingProfU2.Controls.Add(Me.TreeViewU2)
        Me.grpFadingProfU2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpFadingProfU2.Location = New System.Drawing.Point(288, 32)
        Me.grpFadingProfU2.Name = "grpFadingProfU2"
        Me.grpFadingProfU2.Size = New System.Drawing.Size(290, 272)
        Me.grpFadingProfU2.TabIndex = 5
        Me.grpFadingProfU2.TabStop = False
        '
        'txtInfoU2
        '
        Me.txtInfoU2.BackColor = System.Drawing.SystemColors.Control
        Me.txtInfoU2.Location = New System.Drawing.Point(16, 200)
        Me.txtInfoU2.Multiline = True
        Me.txtInfoU2.Name = "txtInfoU2"
        Me.txtInfoU2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtInfoU2.Size = New System.Drawing.Size(264, 64)
        Me.txtInfoU2.TabIndex = 3
        Me.txtInfoU2.TabStop = False
        Me.txtInfoU2.Text = ""
        '
        'lblSelProfileU2
        '
        Me.lblSelProfileU2.BackColor = System.Drawing.SystemColors.Window
        Me.lblSelProfileU2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSelProfileU2.Location = New System.Drawing.Point(108, 24)
        Me.lblSelProfileU2.Name = "lblSelProfileU2"
        Me.lblSelProfileU2.Size = New System.Drawing.Size(172, 20)
        Me.lblSelProfileU2.TabIndex = 0
        Me.lblSelProfileU2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSelProfileLabelU2
        '
        Me.lblSelProfileLabelU2.Location = New System.Drawing.Point(16, 24)
        Me.lblSelProfileLabelU2.Name = "lblSelProfileLabelU2"
        Me.lblSelProfileLabelU2.Size = New System.Drawing.Size(88, 16)
        Me.lblSelProfileLabelU2.TabIndex = 0
        Me.lblSelProfileLabelU2.Text = "&Selected Profile:"
        Me.lblSelProfileLabelU2.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'TreeViewU2
        '
        Me.TreeViewU2.ImageIndex = -1
        Me.TreeViewU2.Location = New System.Drawing.Point(16, 48)
        Me.TreeViewU2.Name = "TreeViewU2"
        Me.TreeViewU2.SelectedImageIndex = -1
        Me.TreeViewU2.Size = New System.Drawing.Size(264, 144)
        Me.TreeViewU2.TabIndex = 1
        '
        'cmbUUTU2
        '
        Me.cmbUUTU2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUUTU2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbUUTU2.Location = New System.Drawing.Point(104, 64)
        Me.cmbUUTU2.Name = "cmbUUTU2"
        Me.cmbUUTU2.Size = New System.Drawing.Size(160, 21)
        Me.cmbUUTU2.TabIndex = 1
        '
        'PanelU2
        '
        Me.PanelU2.Controls.Add(Me.optFreqU2)
        Me.PanelU2.Controls.Add(Me.grpFreqU2)
        Me.PanelU2.Controls.Add(Me.optBandU2)
        Me.PanelU2.Controls.Add(Me.grpBandChanU2)
        Me.PanelU2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelU2.Location = New System.Drawing.Point(0, 96)
        Me.PanelU2.Name = "PanelU2"
        Me.PanelU2.Size = New System.Drawing.Size(288, 210)
        Me.PanelU2.TabIndex = 2
        '
        'optFreqU2
        '
        Me.optFreqU2.Location = New System.Drawing.Point(24, 128)
        Me.optFreqU2.Name = "optFreqU2"
        Me.optFreqU2.Size = New System.Drawing.Size(152, 16)
        Me.optFreqU2.TabIndex = 2
        Me.optFreqU2.Text = "Select Carrier &Frequency"
        '
        'grpFreqU2
        '
        Me.grpFreqU2.Controls.Add(Me.lblFreqUnitsU2)
        Me.grpFreqU2.Controls.Add(Me.lblFreqU2)
        Me.grpFreqU2.Controls.Add(Me.txtCarrierFreqU2)
        Me.grpFreqU2.Location = New System.Drawing.Point(8, 128)
        Me.grpFreqU2.Name = "grpFreqU2"
        Me.grpFreqU2.Size = New System.Drawing.Size(272, 80)
        Me.grpFreqU2.TabIndex = 3
        Me.grpFreqU2.TabStop = False
        '
        'lblFreqUnitsU2
        '
        Me.lblFreqUnitsU2.Location = New System.Drawing.Point(232, 32)
        Me.lblFreqUnitsU2.Name = "lblFreqUnitsU2"
        Me.lblFreqUnitsU2.Size = New System.Drawing.Size(32, 16)
        Me.lblFreqUnitsU2.TabIndex = 2
        Me.lblFreqUnitsU2.Text = "MHz"
        Me.lblFreqUnitsU2.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblFreqU2
        '
        Me.lblFreqU2.Location = New System.Drawing.Point(16, 32)
        Me.lblFreqU2.Name = "lblFreqU2"
        Me.lblFreqU2.Size = New System.Drawing.Size(104, 16)
        Me.lblFreqU2.TabIndex = 0
        Me.lblFreqU2.Text = "Carrier &Frequency:"
        Me.lblFreqU2.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'txtCarrierFreqU2
        '
        Me.txtCarrierFreqU2.Location = New System.Drawing.Point(128, 32)
        Me.txtCarrierFreqU2.Name = "txtCarrierFreqU2"
        Me.txtCarrierFreqU2.Size = New System.Drawing.Size(96, 20)
        Me.txtCarrierFreqU2.TabIndex = 0
        Me.txtCarrierFreqU2.Text = ""
        '
        'optBandU2
        '
        Me.optBandU2.Location = New System.Drawing.Point(16, 8)
        Me.optBandU2.Name = "optBandU2"
        Me.optBandU2.Size = New System.Drawing.Size(200, 16)
        Me.optBandU2.TabIndex = 0
        Me.optBandU2.Text = "Select &Band and Channel Number"
        '
        'grpBandChanU2
        '
        Me.grpBandChanU2.Controls.Add(Me.lblChanU2)
        Me.grpBandChanU2.Controls.Add(Me.lblBCU2)
        Me.grpBandChanU2.Controls.Add(Me.cmbBCU2)
        Me.grpBandChanU2.Controls.Add(Me.txtChanNumU2)
        Me.grpBandChanU2.Controls.Add(Me.cmbChanNumU2)
        Me.grpBandChanU2.Location = New System.Drawing.Point(8, 8)
        Me.grpBandChanU2.Name = "grpBandChanU2"
        Me.grpBandChanU2.Size = New System.Drawing.Size(272, 112)
        Me.grpBandChanU2.TabIndex = 1
        Me.grpBandChanU2.TabStop = False
        '
        'lblChanU2
        '
        Me.lblChanU2.Location = New System.Drawing.Point(8, 72)
        Me.lblChanU2.Name = "lblChanU2"
        Me.lblChanU2.Size = New System.Drawing.Size(112, 16)
        Me.lblChanU2.TabIndex = 2
        Me.lblChanU2.Text = "RF &Channel Number:"
        Me.lblChanU2.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'lblBCU2
        '
        Me.lblBCU2.Location = New System.Drawing.Point(56, 32)
        Me.lblBCU2.Name = "lblBCU2"
        Me.lblBCU2.Size = New System.Drawing.Size(64, 16)
        Me.lblBCU2.TabIndex = 0
        Me.lblBCU2.Text = "&Band:"
        Me.lblBCU2.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'cmbBCU2
        '
        Me.cmbBCU2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBCU2.Location = New System.Drawing.Point(128, 32)
        Me.cmbBCU2.Name = "cmbBCU2"
        Me.cmbBCU2.Size = New System.Drawing.Size(128, 21)
        Me.cmbBCU2.TabIndex = 0
        '
        'txtChanNumU2
        '
        Me.txtChanNumU2.Location = New System.Drawing.Point(128, 72)
        Me.txtChanNumU2.Name = "txtChanNumU2"
        Me.txtChanNumU2.Size = New System.Drawing.Size(80, 20)
        Me.txtChanNumU2.TabIndex = 1
        Me.txtChanNumU2.Text = ""
        '
        'cmbChanNumU2
        '
        Me.cmbChanNumU2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbChanNumU2.Location = New System.Drawing.Point(128, 72)
        Me.cmbChanNumU2.Name = "cmbChanNumU2"
        Me.cmbChanNumU2.Size = New System.Drawing.Size(80, 21)
        Me.cmbChanNumU2.TabIndex = 3
        Me.cmbChanNumU2.Visible = False
        '
        'optDontUseU2
        '
        Me.optDontUseU2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDontUseU2.Location = New System.Drawing.Point(296, 8)
        Me.optDontUseU2.Name = "optDontUseU2"
        Me.optDontUseU2.Size = New System.Drawing.Size(256, 16)
        Me.optDontUseU2.TabIndex = 3
        Me.optDontUseU2.Text = "&Do not overwrite settings in the channel editor"
        '
        'TabU3
        '
        Me.TabU3.Controls.Add(Me.optUseU3)
        Me.TabU3.Controls.Add(Me.cmbTechnologyU3)
        Me.TabU3.Controls.Add(Me.lblUUTU3)
        Me.TabU3.Controls.Add(Me.lblTechLabelU3)
        Me.TabU3.Controls.Add(Me.grpFadingProfU3)
        Me.TabU3.Controls.Add(Me.cmbUUTU3)
        Me.TabU3.Controls.Add(Me.PanelU3)
        Me.TabU3.Controls.Add(Me.optDontUseU3)
        Me.TabU3.Location = New System.Drawing.Point(4, 22)
        Me.TabU3.Name = "TabU3"
        Me.TabU3.Size = New System.Drawing.Size(584, 310)
        Me.TabU3.TabIndex = 2
        Me.TabU3.Text = "     Unit 3     "
        '
        'optUseU3
        '
        Me.optUseU3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optUseU3.Location = New System.Drawing.Point(296, 32)
        Me.optUseU3.Name = "optUseU3"
        Me.optUseU3.Size = New System.Drawing.Size(224, 16)
        Me.optUseU3.TabIndex = 4
        Me.optUseU3.Text = "&Use the following standard fading profile"
        '
        'cmbTechnologyU3
        '
        Me.cmbTechnologyU3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTechnologyU3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTechnologyU3.Location = New System.Drawing.Point(104, 24)
        Me.cmbTechnologyU3.Name = "cmbTechnologyU3"
        Me.cmbTechnologyU3.Size = New System.Drawing.Size(160, 21)
        Me.cmbTechnologyU3.TabIndex = 0
        '
        'lblUUTU3
        '
        Me.lblUUTU3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUUTU3.Location = New System.Drawing.Point(8, 64)
        Me.lblUUTU3.Name = "lblUUTU3"
        Me.lblUUTU3.Size = New System.Drawing.Size(96, 20)
        Me.lblUUTU3.TabIndex = 10
        Me.lblUUTU3.Text = "&Unit Under Test:"
        Me.lblUUTU3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTechLabelU3
        '
        Me.lblTechLabelU3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTechLabelU3.Location = New System.Drawing.Point(8, 24)
        Me.lblTechLabelU3.Name = "lblTechLabelU3"
        Me.lblTechLabelU3.Size = New System.Drawing.Size(96, 20)
        Me.lblTechLabelU3.TabIndex = 8
        Me.lblTechLabelU3.Text = "&Technology:"
        Me.lblTechLabelU3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpFadingProfU3
        '
        Me.grpFadingProfU3.Controls.Add(Me.txtInfoU3)
        Me.grpFadingProfU3.Controls.Add(Me.lblSelProfileU3)
        Me.grpFadingProfU3.Controls.Add(Me.lblSelProfileLabelU3)
        Me.grpFadingProfU3.Controls.Add(Me.TreeViewU3)
        Me.grpFadingProfU3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpFadingProfU3.Location = New System.Drawing.Point(288, 32)
        Me.grpFadingProfU3.Name = "grpFadingProfU3"
        Me.grpFadingProfU3.Size = New System.Drawing.Size(290, 272)
        Me.grpFadingProfU3.TabIndex = 5
        Me.grpFadingProfU3.TabStop = False
        '
        'txtInfoU3
        '
        Me.txtInfoU3.BackColor = System.Drawing.SystemColors.Control
        Me.txtInfoU3.Location = New System.Drawing.Point(16, 200)
        Me.txtInfoU3.Multiline = True
        Me.txtInfoU3.Name = "txtInfoU3"
        Me.txtInfoU3.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtInfoU3.Size = New System.Drawing.Size(264, 64)
        Me.txtInfoU3.TabIndex = 3
        Me.txtInfoU3.TabStop = False
        Me.txtInfoU3.Text = ""
        '
        'lblSelProfileU3
        '
        Me.lblSelProfileU3.BackColor = System.Drawing.SystemColors.Window
        Me.lblSelProfileU3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSelProfileU3.Location = New System.Drawing.Point(108, 24)
        Me.lblSelProfileU3.Name = "lblSelProfileU3"
        Me.lblSelProfileU3.Size = New System.Drawing.Size(172, 20)
        Me.lblSelProfileU3.TabIndex = 0
        Me.lblSelProfileU3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSelProfileLabelU3
        '
        Me.lblSelProfileLabelU3.Location = New System.Drawing.Point(16, 24)
        Me.lblSelProfileLabelU3.Name = "lblSelProfileLabelU3"
        Me.lblSelProfileLabelU3.Size = New System.Drawing.Size(88, 16)
        Me.lblSelProfileLabelU3.TabIndex = 0
        Me.lblSelProfileLabelU3.Text = "&Selected Profile:"
        Me.lblSelProfileLabelU3.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'TreeViewU3
        '
        Me.TreeViewU3.ImageIndex = -1
        Me.TreeViewU3.Location = New System.Drawing.Point(16, 48)
        Me.TreeViewU3.Name = "TreeViewU3"
        Me.TreeViewU3.SelectedImageIndex = -1
        Me.TreeViewU3.Size = New System.Drawing.Size(264, 144)
        Me.TreeViewU3.TabIndex = 1
        '
        'cmbUUTU3
        '
        Me.cmbUUTU3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUUTU3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbUUTU3.Location = New System.Drawing.Point(104, 64)
        Me.cmbUUTU3.Name = "cmbUUTU3"
        Me.cmbUUTU3.Size = New System.Drawing.Size(160, 21)
        Me.cmbUUTU3.TabIndex = 1
        '
        'PanelU3
        '
        Me.PanelU3.Controls.Add(Me.optFreqU3)
        Me.PanelU3.Controls.Add(Me.grpFreqU3)
        Me.PanelU3.Controls.Add(Me.optBandU3)
        Me.PanelU3.Controls.Add(Me.grpBandChanU3)
        Me.PanelU3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelU3.Location = New System.Drawing.Point(0, 96)
        Me.PanelU3.Name = "PanelU3"
        Me.PanelU3.Size = New System.Drawing.Size(288, 210)
        Me.PanelU3.TabIndex = 2
        '
        'optFreqU3
        '
        Me.optFreqU3.Location = New System.Drawing.Point(24, 128)
        Me.optFreqU3.Name = "optFreqU3"
        Me.optFreqU3.Size = New System.Drawing.Size(152, 16)
        Me.optFreqU3.TabIndex = 2
        Me.optFreqU3.Text = "Select Carrier &Frequency"
        '
        'grpFreqU3
        '
        Me.grpFreqU3.Controls.Add(Me.lblFreqUnitsU3)
        Me.grpFreqU3.Controls.Add(Me.lblFreqU3)
        Me.grpFreqU3.Controls.Add(Me.txtCarrierFreqU3)
        Me.grpFreqU3.Location = New System.Drawing.Point(8, 128)
        Me.grpFreqU3.Name = "grpFreqU3"
        Me.grpFreqU3.Size = New System.Drawing.Size(272, 80)
        Me.grpFreqU3.TabIndex = 3
        Me.grpFreqU3.TabStop = False
        '
        'lblFreqUnitsU3
        '
        Me.lblFreqUnitsU3.Location = New System.Drawing.Point(232, 32)
        Me.lblFreqUnitsU3.Name = "lblFreqUnitsU3"
        Me.lblFreqUnitsU3.Size = New System.Drawing.Size(32, 16)
        Me.lblFreqUnitsU3.TabIndex = 2
        Me.lblFreqUnitsU3.Text = "MHz"
        Me.lblFreqUnitsU3.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblFreqU3
        '
        Me.lblFreqU3.Location = New System.Drawing.Point(16, 32)
        Me.lblFreqU3.Name = "lblFreqU3"
        Me.lblFreqU3.Size = New System.Drawing.Size(104, 16)
        Me.lblFreqU3.TabIndex = 0
        Me.lblFreqU3.Text = "Carrier &Frequency:"
        Me.lblFreqU3.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'txtCarrierFreqU3
        '
        Me.txtCarrierFreqU3.Location = New System.Drawing.Point(128, 32)
        Me.txtCarrierFreqU3.Name = "txtCarrierFreqU3"
        Me.txtCarrierFreqU3.Size = New System.Drawing.Size(96, 20)
        Me.txtCarrierFreqU3.TabIndex = 0
        Me.txtCarrierFreqU3.Text = ""
        '
        'optBandU3
        '
        Me.optBandU3.Location = New System.Drawing.Point(16, 8)
        Me.optBandU3.Name = "optBandU3"
        Me.optBandU3.Size = New System.Drawing.Size(200, 16)
        Me.optBandU3.TabIndex = 0
        Me.optBandU3.Text = "Select &Band and Channel Number"
        '
        'grpBandChanU3
        '
        Me.grpBandChanU3.Controls.Add(Me.lblChanU3)
        Me.grpBandChanU3.Controls.Add(Me.lblBCU3)
        Me.grpBandChanU3.Controls.Add(Me.cmbBCU3)
        Me.grpBandChanU3.Controls.Add(Me.txtChanNumU3)
        Me.grpBandChanU3.Controls.Add(Me.cmbChanNumU3)
        Me.grpBandChanU3.Location = New System.Drawing.Point(8, 8)
        Me.grpBandChanU3.Name = "grpBandChanU3"
        Me.grpBandChanU3.Size = New System.Drawing.Size(272, 112)
        Me.grpBandChanU3.TabIndex = 1
        Me.grpBandChanU3.TabStop = False
        '
        'lblChanU3
        '
        Me.lblChanU3.Location = New System.Drawing.Point(8, 72)
        Me.lblChanU3.Name = "lblChanU3"
        Me.lblChanU3.Size = New System.Drawing.Size(112, 16)
        Me.lblChanU3.TabIndex = 2
        Me.lblChanU3.Text = "RF &Channel Number:"
        Me.lblChanU3.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'lblBCU3
        '
        Me.lblBCU3.Location = New System.Drawing.Point(56, 32)
        Me.lblBCU3.Name = "lblBCU3"
        Me.lblBCU3.Size = New System.Drawing.Size(64, 16)
        Me.lblBCU3.TabIndex = 0
        Me.lblBCU3.Text = "&Band:"
        Me.lblBCU3.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'cmbBCU3
        '
        Me.cmbBCU3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBCU3.Location = New System.Drawing.Point(128, 32)
        Me.cmbBCU3.Name = "cmbBCU3"
        Me.cmbBCU3.Size = New System.Drawing.Size(128, 21)
        Me.cmbBCU3.TabIndex = 0
        '
        'txtChanNumU3
        '
        Me.txtChanNumU3.Location = New System.Drawing.Point(128, 72)
        Me.txtChanNumU3.Name = "txtChanNumU3"
        Me.txtChanNumU3.Size = New System.Drawing.Size(80, 20)
        Me.txtChanNumU3.TabIndex = 1
        Me.txtChanNumU3.Text = ""
        '
        'cmbChanNumU3
        '
        Me.cmbChanNumU3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbChanNumU3.Location = New System.Drawing.Point(128, 72)
        Me.cmbChanNumU3.Name = "cmbChanNumU3"
        Me.cmbChanNumU3.Size = New System.Drawing.Size(80, 21)
        Me.cmbChanNumU3.TabIndex = 3
        Me.cmbChanNumU3.Visible = False
        '
        'optDontUseU3
        '
        Me.optDontUseU3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDontUseU3.Location = New System.Drawing.Point(296, 8)
        Me.optDontUseU3.Name = "optDontUseU3"
        Me.optDontUseU3.Size = New System.Drawing.Size(256, 16)
        Me.optDontUseU3.TabIndex = 3
        Me.optDontUseU3.Text = "&Do not overwrite settings in the channel editor"
        '
        'TabU4
        '
        Me.TabU4.Controls.Add(Me.optUseU4)
        Me.TabU4.Controls.Add(Me.cmbTechnologyU4)
        Me.TabU4.Controls.Add(Me.lblUUTU4)
        Me.TabU4.Controls.Add(Me.lblTechLabelU4)
        Me.TabU4.Controls.Add(Me.grpFadingProfU4)
        Me.TabU4.Controls.Add(Me.cmbUUTU4)
        Me.TabU4.Controls.Add(Me.PanelU4)
        Me.TabU4.Controls.Add(Me.optDontUseU4)
        Me.TabU4.Location = New System.Drawing.Point(4, 22)
        Me.TabU4.Name = "TabU4"
        Me.TabU4.Size = New System.Drawing.Size(584, 310)
        Me.TabU4.TabIndex = 3
        Me.TabU4.Text = "     Unit 4     "
        '
        'optUseU4
        '
        Me.optUseU4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optUseU4.Location = New System.Drawing.Point(296, 32)
        Me.optUseU4.Name = "optUseU4"
        Me.optUseU4.Size = New System.Drawing.Size(224, 16)
        Me.optUseU4.TabIndex = 4
        Me.optUseU4.Text = "&Use the following standard fading profile"
        '
        'cmbTechnologyU4
        '
        Me.cmbTechnologyU4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTechnologyU4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTechnologyU4.Location = New System.Drawing.Point(104, 24)
        Me.cmbTechnologyU4.Name = "cmbTechnologyU4"
        Me.cmbTechnologyU4.Size = New System.Drawing.Size(160, 21)
        Me.cmbTechnologyU4.TabIndex = 0
        '
        'lblUUTU4
        '
        Me.lblUUTU4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUUTU4.Location = New System.Drawing.Point(8, 64)
        Me.lblUUTU4.Name = "lblUUTU4"
        Me.lblUUTU4.Size = New System.Drawing.Size(96, 20)
        Me.lblUUTU4.TabIndex = 10
        Me.lblUUTU4.Text = "&Unit Under Test:"
        Me.lblUUTU4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTechLabelU4
        '
        Me.lblTechLabelU4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTechLabelU4.Location = New System.Drawing.Point(8, 24)
        Me.lblTechLabelU4.Name = "lblTechLabelU4"
        Me.lblTechLabelU4.Size = New System.Drawing.Size(96, 20)
        Me.lblTechLabelU4.TabIndex = 8
        Me.lblTechLabelU4.Text = "&Technology:"
        Me.lblTechLabelU4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpFadingProfU4
        '
        Me.grpFadingProfU4.Controls.Add(Me.txtInfoU4)
        Me.grpFadingProfU4.Controls.Add(Me.lblSelProfileU4)
        Me.grpFadingProfU4.Controls.Add(Me.lblSelProfileLabelU4)
        Me.grpFadingProfU4.Controls.Add(Me.TreeViewU4)
        Me.grpFadingProfU4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpFadingProfU4.Location = New System.Drawing.Point(288, 32)
        Me.grpFadingProfU4.Name = "grpFadingProfU4"
        Me.grpFadingProfU4.Size = New System.Drawing.Size(290, 272)
        Me.grpFadingProfU4.TabIndex = 5
        Me.grpFadingProfU4.TabStop = False
        '
        'txtInfoU4
        '
        Me.txtInfoU4.BackColor = System.Drawing.SystemColors.Control
        Me.txtInfoU4.Location = New System.Drawing.Point(16, 200)
        Me.txtInfoU4.Multiline = True
        Me.txtInfoU4.Name = "txtInfoU4"
        Me.txtInfoU4.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtInfoU4.Size = New System.Drawing.Size(264, 64)
        Me.txtInfoU4.TabIndex = 3
        Me.txtInfoU4.TabStop = False
        Me.txtInfoU4.Text = ""
        '
        'lblSelProfileU4
        '
        Me.lblSelProfileU4.BackColor = System.Drawing.SystemColors.Window
        Me.lblSelProfileU4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSelProfileU4.Location = New System.Drawing.Point(108, 24)
        Me.lblSelProfileU4.Name = "lblSelProfileU4"
        Me.lblSelProfileU4.Size = New System.Drawing.Size(172, 20)
        Me.lblSelProfileU4.TabIndex = 0
        Me.lblSelProfileU4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSelProfileLabelU4
        '
        Me.lblSelProfileLabelU4.Location = New System.Drawing.Point(16, 24)
        Me.lblSelProfileLabelU4.Name = "lblSelProfileLabelU4"
        Me.lblSelProfileLabelU4.Size = New System.Drawing.Size(88, 16)
        Me.lblSelProfileLabelU4.TabIndex = 0
        Me.lblSelProfileLabelU4.Text = "&Selected Profile:"
        Me.lblSelProfileLabelU4.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'TreeViewU4
        '
        Me.TreeViewU4.ImageIndex = -1
        Me.TreeViewU4.Location = New System.Drawing.Point(16, 48)
        Me.TreeViewU4.Name = "TreeViewU4"
        Me.TreeViewU4.SelectedImageIndex = -1
        Me.TreeViewU4.Size = New System.Drawing.Size(264, 144)
        Me.TreeViewU4.TabIndex = 1
        '
        'cmbUUTU4
        '
        Me.cmbUUTU4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUUTU4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbUUTU4.Location = New System.Drawing.Point(104, 64)
        Me.cmbUUTU4.Name = "cmbUUTU4"
        Me.cmbUUTU4.Size = New System.Drawing.Size(160, 21)
        Me.cmbUUTU4.TabIndex = 1
        '
        'PanelU4
        '
        Me.PanelU4.Controls.Add(Me.optFreqU4)
        Me.PanelU4.Controls.Add(Me.grpFreqU4)
        Me.PanelU4.Controls.Add(Me.optBandU4)
        Me.PanelU4.Controls.Add(Me.grpBandChanU4)
        Me.PanelU4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelU4.Location = New System.Drawing.Point(0, 96)
        Me.PanelU4.Name = "PanelU4"
        Me.PanelU4.Size = New System.Drawing.Size(288, 210)
        Me.PanelU4.TabIndex = 2
        '
        'optFreqU4
        '
        Me.optFreqU4.Location = New System.Drawing.Point(24, 128)
        Me.optFreqU4.Name = "optFreqU4"
        Me.optFreqU4.Size = New System.Drawing.Size(152, 16)
        Me.optFreqU4.TabIndex = 2
        Me.optFreqU4.Text = "Select Carrier &Frequency"
        '
        'grpFreqU4
        '
        Me.grpFreqU4.Controls.Add(Me.lblFreqUnitsU4)
        Me.grpFreqU4.Controls.Add(Me.lblFreqU4)
        Me.grpFreqU4.Controls.Add(Me.txtCarrierFreqU4)
        Me.grpFreqU4.Location = New System.Drawing.Point(8, 128)
        Me.grpFreqU4.Name = "grpFreqU4"
        Me.grpFreqU4.Size = New System.Drawing.Size(272, 80)
        Me.grpFreqU4.TabIndex = 3
        Me.grpFreqU4.TabStop = False
        '
        'lblFreqUnitsU4
        '
        Me.lblFreqUnitsU4.Location = New System.Drawing.Point(232, 32)
        Me.lblFreqUnitsU4.Name = "lblFreqUnitsU4"
        Me.lblFreqUnitsU4.Size = New System.Drawing.Size(32, 16)
        Me.lblFreqUnitsU4.TabIndex = 2
        Me.lblFreqUnitsU4.Text = "MHz"
        Me.lblFreqUnitsU4.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblFreqU4
        '
        Me.lblFreqU4.Location = New System.Drawing.Point(16, 32)
        Me.lblFreqU4.Name = "lblFreqU4"
        Me.lblFreqU4.Size = New System.Drawing.Size(104, 16)
        Me.lblFreqU4.TabIndex = 0
        Me.lblFreqU4.Text = "Carrier &Frequency:"
        Me.lblFreqU4.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'txtCarrierFreqU4
        '
        Me.txtCarrierFreqU4.Location = New System.Drawing.Point(128, 32)
        Me.txtCarrierFreqU4.Name = "txtCarrierFreqU4"
        Me.txtCarrierFreqU4.Size = New System.Drawing.Size(96, 20)
        Me.txtCarrierFreqU4.TabIndex = 0
        Me.txtCarrierFreqU4.Text = ""
        '
        'optBandU4
        '
        Me.optBandU4.Location = New System.Drawing.Point(16, 8)
        Me.optBandU4.Name = "optBandU4"
        Me.optBandU4.Size = New System.Drawing.Size(200, 16)
        Me.optBandU4.TabIndex = 0
        Me.optBandU4.Text = "Select &Band and Channel Number"
        '
        'grpBandChanU4
        '
        Me.grpBandChanU4.Controls.Add(Me.lblChanU4)
        Me.grpBandChanU4.Controls.Add(Me.lblBCU4)
        Me.grpBandChanU4.Controls.Add(Me.cmbBCU4)
        Me.grpBandChanU4.Controls.Add(Me.txtChanNumU4)
        Me.grpBandChanU4.Controls.Add(Me.cmbChanNumU4)
        Me.grpBandChanU4.Location = New System.Drawing.Point(8, 8)
        Me.grpBandChanU4.Name = "grpBandChanU4"
        Me.grpBandChanU4.Size = New System.Drawing.Size(272, 112)
        Me.grpBandChanU4.TabIndex = 1
        Me.grpBandChanU4.TabStop = False
        '
        'lblChanU4
        '
        Me.lblChanU4.Location = New System.Drawing.Point(8, 72)
        Me.lblChanU4.Name = "lblChanU4"
        Me.lblChanU4.Size = New System.Drawing.Size(112, 16)
        Me.lblChanU4.TabIndex = 2
        Me.lblChanU4.Text = "RF &Channel Number:"
        Me.lblChanU4.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'lblBCU4
        '
        Me.lblBCU4.Location = New System.Drawing.Point(56, 32)
        Me.lblBCU4.Name = "lblBCU4"
        Me.lblBCU4.Size = New System.Drawing.Size(64, 16)
        Me.lblBCU4.TabIndex = 0
        Me.lblBCU4.Text = "&Band:"
        Me.lblBCU4.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'cmbBCU4
        '
        Me.cmbBCU4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBCU4.Location = New System.Drawing.Point(128, 32)
        Me.cmbBCU4.Name = "cmbBCU4"
        Me.cmbBCU4.Size = New System.Drawing.Size(128, 21)
        Me.cmbBCU4.TabIndex = 0
        '
        'txtChanNumU4
        '
        Me.txtChanNumU4.Location = New System.Drawing.Point(128, 72)
        Me.txtChanNumU4.Name = "txtChanNumU4"
        Me.txtChanNumU4.Size = New System.Drawing.Size(80, 20)
        Me.txtChanNumU4.TabIndex = 1
        Me.txtChanNumU4.Text = ""
        '
        'cmbChanNumU4
        '
        Me.cmbChanNumU4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbChanNumU4.Location = New System.Drawing.Point(128, 72)
        Me.cmbChanNumU4.Name = "cmbChanNumU4"
        Me.cmbChanNumU4.Size = New System.Drawing.Size(80, 21)
        Me.cmbChanNumU4.TabIndex = 3
        Me.cmbChanNumU4.Visible = False
        '
        'optDontUseU4
        '
        Me.optDontUseU4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDontUseU4.Location = New System.Drawing.Point(296, 8)
        Me.optDontUseU4.Name = "optDontUseU4"
        Me.optDontUseU4.Size = New System.Drawing.Size(256, 16)
        Me.optDontUseU4.TabIndex = 3
        Me.optDontUseU4.Text = "&Do not overwrite settings in the channel editor"
        '
        'lblDisableUnit2
        '
        Me.lblDisableUnit2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDisableUnit2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDisableUnit2.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblDisableUnit2.Location = New System.Drawing.Point(16, 344)
        Me.lblDisableUnit2.Name = "lblDisableUnit2"
        Me.lblDisableUnit2.Size = New System.Drawing.Size(86, 19)
        Me.lblDisableUnit2.TabIndex = 12
        Me.lblDisableUnit2.Text = "Unit 2"
        Me.lblDisableUnit2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDisableUnit4
        '
        Me.lblDisableUnit4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDisableUnit4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDisableUnit4.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblDisableUnit4.Location = New System.Drawing.Point(80, 376)
        Me.lblDisableUnit4.Name = "lblDisableUnit4"
        Me.lblDisableUnit4.Size = New System.Drawing.Size(86, 19)
        Me.lblDisableUnit4.TabIndex = 13
        Me.lblDisableUnit4.Text = "Unit 4"
        Me.lblDisableUnit4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDisableUnit3
        '
        Me.lblDisableUnit3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDisableUnit3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDisableUnit3.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblDisableUnit3.Location = New System.Drawing.Point(24, 360)
        Me.lblDisableUnit3.Name = "lblDisableUnit3"
        Me.lblDisableUnit3.Size = New System.Drawing.Size(86, 19)
        Me.lblDisableUnit3.TabIndex = 14
        Me.lblDisableUnit3.Text = "Unit 3"
        Me.lblDisableUnit3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmTestAssistant
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(608, 392)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblDisableUnit3)
        Me.Controls.Add(Me.TabcUnits)
        Me.Controls.Add(Me.lblDisableUnit4)
        Me.Controls.Add(Me.lblDisableUnit2)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTestAssistant"
        Me.Text = "Test Assistant"
        Me.grpFadingProfU1.ResumeLayout(False)
        Me.PanelU1.ResumeLayout(False)
        Me.grpFreqU1.ResumeLayout(False)
        Me.grpBandChanU1.ResumeLayout(False)
        Me.TabcUnits.ResumeLayout(False)
        Me.TabU1.ResumeLayout(False)
        Me.TabU2.ResumeLayout(False)
        Me.grpFadingProfU2.ResumeLayout(False)
        Me.PanelU2.ResumeLayout(False)
        Me.grpFreqU2.ResumeLayout(False)
        Me.grpBandChanU2.ResumeLayout(False)
        Me.TabU3.ResumeLayout(False)
        Me.grpFadingProfU3.ResumeLayout(False)
        Me.PanelU3.ResumeLayout(False)
        Me.grpFreqU3.ResumeLayout(False)
        Me.grpBandChanU3.ResumeLayout(False)
        Me.TabU4.ResumeLayout(False)
        Me.grpFadingProfU4.ResumeLayout(False)
        Me.PanelU4.ResumeLayout(False)
        Me.grpFreqU4.ResumeLayout(False)
        Me.grpBandChanU4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
