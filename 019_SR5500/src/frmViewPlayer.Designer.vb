Partial Class frmViewPlayer
	Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	Friend WithEvents tabChannels As SR5500CustomControlLib.RoundTab
	Friend WithEvents pnlChan1 As System.Windows.Forms.Panel
	Friend WithEvents pnlChan2 As System.Windows.Forms.Panel
	Friend WithEvents chkRelPathLoss As System.Windows.Forms.CheckBox
	Friend WithEvents cmbPathSel As System.Windows.Forms.ComboBox
	Friend WithEvents cmbChartType As System.Windows.Forms.ComboBox
	Friend WithEvents Chan1Chart1 As SysaVo.ChartFX.Chart
	Friend WithEvents Chan1Chart2 As SysaVo.ChartFX.Chart
	Friend WithEvents Chan1Chart3 As SysaVo.ChartFX.Chart
	Friend WithEvents Chan2Chart1 As SysaVo.ChartFX.Chart
	Friend WithEvents Chan2Chart2 As SysaVo.ChartFX.Chart
	Friend WithEvents Chan2Chart3 As SysaVo.ChartFX.Chart

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.tabChannels = New SR5500CustomControlLib.RoundTab
		Me.pnlChan1 = New System.Windows.Forms.Panel
		Me.Chan1Chart3 = New SysaVo.ChartFX.Chart
		Me.Chan1Chart2 = New SysaVo.ChartFX.Chart
		Me.Chan1Chart1 = New SysaVo.ChartFX.Chart
		Me.pnlChan2 = New System.Windows.Forms.Panel
		Me.Chan2Chart3 = New SysaVo.ChartFX.Chart
		Me.Chan2Chart2 = New SysaVo.ChartFX.Chart
		Me.Chan2Chart1 = New SysaVo.ChartFX.Chart
		Me.chkRelPathLoss = New System.Windows.Forms.CheckBox
		Me.cmbChartType = New System.Windows.Forms.ComboBox
		Me.cmbPathSel = New System.Windows.Forms.ComboBox
		Me.pnlChan1.SuspendLayout()
		Me.pnlChan2.SuspendLayout()
		Me.SuspendLayout()
		'
		'tabChannels
		'
		Me.tabChannels.BackColor = System.Drawing.SystemColors.Control
		Me.tabChannels.BodyBackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
		Me.tabChannels.CornerRadius = 16
		Me.tabChannels.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.tabChannels.Location = New System.Drawing.Point(8, 8)
		Me.tabChannels.Name = "tabChannels"
		Me.tabChannels.NumTabs = 2
		Me.tabChannels.Size = New System.Drawing.Size(856, 384)
		Me.tabChannels.TabCaption = " Unit 1 (Channel 1) | Unit 1 (Channel 2)"
		Me.tabChannels.TabHeight = 28
		Me.tabChannels.TabIndex = 0
		Me.tabChannels.TabNotSelBackColor = System.Drawing.Color.Silver
		Me.tabChannels.TabSelBackColor = System.Drawing.Color.FromArgb(CType(192, Byte), CType(192, Byte), CType(255, Byte))
		Me.tabChannels.TabStyle = SR5500CustomControlLib.RoundTab.TabStyles.Rounded
		Me.tabChannels.TabWidth = 174
		Me.tabChannels.Text = "RoundTab1"
		'
		'pnlChan1
		'
		Me.pnlChan1.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
		Me.pnlChan1.Controls.Add(Me.Chan1Chart3)
		Me.pnlChan1.Controls.Add(Me.Chan1Chart2)
		Me.pnlChan1.Controls.Add(Me.Chan1Chart1)
		Me.pnlChan1.Location = New System.Drawing.Point(16, 80)
		Me.pnlChan1.Name = "pnlChan1"
		Me.pnlChan1.Size = New System.Drawing.Size(328, 240)
		Me.pnlChan1.TabIndex = 4
		'
		'Chan1Chart3
		'
		Me.Chan1Chart3.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
		Me.Chan1Chart3.Location = New System.Drawing.Point(168, 80)
		Me.Chan1Chart3.Name = "Chan1Chart3"
		Me.Chan1Chart3.ShowTips = False
		Me.Chan1Chart3.TabIndex = 2
		'
		'Chan1Chart2
		'
		Me.Chan1Chart2.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
		Me.Chan1Chart2.Location = New System.Drawing.Point(89, 41)
		Me.Chan1Chart2.Name = "Chan1Chart2"
		Me.Chan1Chart2.ShowTips = False
		Me.Chan1Chart2.TabIndex = 1
		'
		'Chan1Chart1
		'
		Me.Chan1Chart1.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
		Me.Chan1Chart1.Location = New System.Drawing.Point(8, 8)
		Me.Chan1Chart1.Name = "Chan1Chart1"
		Me.Chan1Chart1.ShowTips = False
		Me.Chan1Chart1.TabIndex = 0
		'
		'pnlChan2
		'
		Me.pnlChan2.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
		Me.pnlChan2.Controls.Add(Me.Chan2Chart3)
		Me.pnlChan2.Controls.Add(Me.Chan2Chart2)
		Me.pnlChan2.Controls.Add(Me.Chan2Chart1)
		Me.pnlChan2.Location = New System.Drawing.Point(424, 72)
		Me.pnlChan2.Name = "pnlChan2"
		Me.pnlChan2.Size = New System.Drawing.Size(328, 240)
		Me.pnlChan2.TabIndex = 5
		'
		'Chan2Chart3
		'
		Me.Chan2Chart3.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
		Me.Chan2Chart3.Location = New System.Drawing.Point(160, 80)
		Me.Chan2Chart3.Name = "Chan2Chart3"
		Me.Chan2Chart3.ShowTips = False
		Me.Chan2Chart3.TabIndex = 2
		'
		'Chan2Chart2
		'
		Me.Chan2Chart2.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
		Me.Chan2Chart2.Location = New System.Drawing.Point(80, 40)
		Me.Chan2Chart2.Name = "Chan2Chart2"
		Me.Chan2Chart2.ShowTips = False
		Me.Chan2Chart2.TabIndex = 1
		'
		'Chan2Chart1
		'
		Me.Chan2Chart1.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
		Me.Chan2Chart1.Location = New System.Drawing.Point(8, 8)
		Me.Chan2Chart1.Name = "Chan2Chart1"
		Me.Chan2Chart1.ShowTips = False
		Me.Chan2Chart1.TabIndex = 0
		'
		'chkRelPathLoss
		'
		Me.chkRelPathLoss.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
		Me.chkRelPathLoss.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkRelPathLoss.Location = New System.Drawing.Point(592, 56)
		Me.chkRelPathLoss.Name = "chkRelPathLoss"
		Me.chkRelPathLoss.Size = New System.Drawing.Size(160, 16)
		Me.chkRelPathLoss.TabIndex = 3
		Me.chkRelPathLoss.Text = "Display Relative Path Loss"
		Me.chkRelPathLoss.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'cmbChartType
		'
		Me.cmbChartType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbChartType.Location = New System.Drawing.Point(24, 56)
		Me.cmbChartType.Name = "cmbChartType"
		Me.cmbChartType.Size = New System.Drawing.Size(296, 21)
		Me.cmbChartType.TabIndex = 1
		'
		'cmbPathSel
		'
		Me.cmbPathSel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbPathSel.Location = New System.Drawing.Point(336, 56)
		Me.cmbPathSel.Name = "cmbPathSel"
		Me.cmbPathSel.Size = New System.Drawing.Size(72, 21)
		Me.cmbPathSel.TabIndex = 2
		'
		'frmViewPlayer
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(880, 408)
		Me.ControlBox = False
		Me.Controls.Add(Me.cmbPathSel)
		Me.Controls.Add(Me.cmbChartType)
		Me.Controls.Add(Me.chkRelPathLoss)
		Me.Controls.Add(Me.pnlChan2)
		Me.Controls.Add(Me.pnlChan1)
		Me.Controls.Add(Me.tabChannels)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmViewPlayer"
		Me.pnlChan1.ResumeLayout(False)
		Me.pnlChan2.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

#End Region


End Class
