Option Strict Off
Option Explicit On
Partial Class frmDebug
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Friend WithEvents btnOK As System.Windows.Forms.Button
	Friend WithEvents btnCancel As System.Windows.Forms.Button
	Friend WithEvents chbSyncDebug As System.Windows.Forms.CheckBox
	Friend WithEvents chbSummaryViewEditable As System.Windows.Forms.CheckBox
	Friend WithEvents lblVelocityUnit As System.Windows.Forms.Label
	Friend WithEvents chbcVelocityUnit As TestKitCustomControlLib.TestKitComboBox
	Friend WithEvents lblDelayUnit As System.Windows.Forms.Label
	Friend WithEvents chbcDelayUnit As TestKitCustomControlLib.TestKitComboBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer. 
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.btnOK = New System.Windows.Forms.Button
		Me.btnCancel = New System.Windows.Forms.Button
		Me.chbSyncDebug = New System.Windows.Forms.CheckBox
		Me.chbSummaryViewEditable = New System.Windows.Forms.CheckBox
		Me.chbcVelocityUnit = New TestKitCustomControlLib.TestKitComboBox
		Me.lblVelocityUnit = New System.Windows.Forms.Label
		Me.lblDelayUnit = New System.Windows.Forms.Label
		Me.chbcDelayUnit = New TestKitCustomControlLib.TestKitComboBox
		Me.SuspendLayout()
		Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnOK.Location = New System.Drawing.Point(190, 112)
		Me.btnOK.Name = "btnOK"
		Me.btnOK.Size = New System.Drawing.Size(88, 24)
		Me.btnOK.TabIndex = 0
		Me.btnOK.Text = "&OK"
		Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnCancel.Location = New System.Drawing.Point(286, 112)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(88, 24)
		Me.btnCancel.TabIndex = 1
		Me.btnCancel.Text = "&Cancel"
		Me.chbSyncDebug.Location = New System.Drawing.Point(16, 8)
		Me.chbSyncDebug.Name = "chbSyncDebug"
		Me.chbSyncDebug.Size = New System.Drawing.Size(272, 16)
		Me.chbSyncDebug.TabIndex = 2
		Me.chbSyncDebug.Text = "Switch the Digital Cable Check to debug mode"
		Me.chbSummaryViewEditable.Location = New System.Drawing.Point(16, 40)
		Me.chbSummaryViewEditable.Name = "chbSummaryViewEditable"
		Me.chbSummaryViewEditable.Size = New System.Drawing.Size(272, 16)
		Me.chbSummaryViewEditable.TabIndex = 3
		Me.chbSummaryViewEditable.Text = "Make the Summary View Editable"
		Me.chbcVelocityUnit.Location = New System.Drawing.Point(80, 72)
		Me.chbcVelocityUnit.Name = "chbcVelocityUnit"
		Me.chbcVelocityUnit.ParmID = Nothing
		Me.chbcVelocityUnit.ParmName = Nothing
		Me.chbcVelocityUnit.Size = New System.Drawing.Size(72, 21)
		Me.chbcVelocityUnit.TabIndex = 4
		Me.lblVelocityUnit.Location = New System.Drawing.Point(8, 72)
		Me.lblVelocityUnit.Name = "lblVelocityUnit"
		Me.lblVelocityUnit.Size = New System.Drawing.Size(72, 24)
		Me.lblVelocityUnit.TabIndex = 5
		Me.lblVelocityUnit.Text = "Velocity Unit:"
		Me.lblVelocityUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.lblDelayUnit.Location = New System.Drawing.Point(200, 72)
		Me.lblDelayUnit.Name = "lblDelayUnit"
		Me.lblDelayUnit.Size = New System.Drawing.Size(72, 24)
		Me.lblDelayUnit.TabIndex = 7
		Me.lblDelayUnit.Text = "Delay Unit:"
		Me.lblDelayUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chbcDelayUnit.Location = New System.Drawing.Point(272, 72)
		Me.chbcDelayUnit.Name = "chbcDelayUnit"
		Me.chbcDelayUnit.ParmID = Nothing
		Me.chbcDelayUnit.ParmName = Nothing
		Me.chbcDelayUnit.Size = New System.Drawing.Size(104, 21)
		Me.chbcDelayUnit.TabIndex = 6
		Me.AcceptButton = Me.btnOK
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.CancelButton = Me.btnCancel
		Me.ClientSize = New System.Drawing.Size(382, 140)
		Me.Controls.Add(Me.lblDelayUnit)
		Me.Controls.Add(Me.chbcDelayUnit)
		Me.Controls.Add(Me.lblVelocityUnit)
		Me.Controls.Add(Me.chbcVelocityUnit)
		Me.Controls.Add(Me.chbSummaryViewEditable)
		Me.Controls.Add(Me.chbSyncDebug)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.btnOK)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmDebug"
		Me.Text = "Debug Flags"
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
