Partial Class frmPowerMeterParms
	Inherits System.Windows.Forms.Form

    Friend WithEvents cmbCh1NumAvgsU3 As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents lblCh1TrigThreshU3 As System.Windows.Forms.Label
    Friend WithEvents lblCh1NumAvgsU3 As System.Windows.Forms.Label
    Friend WithEvents lblCh1MeasTypeU3 As System.Windows.Forms.Label
	Friend WithEvents grpCh2U3 As System.Windows.Forms.GroupBox
	Friend WithEvents cmbTypOutpCh2U3 As TestKitCustomControlLib.TestKitComboBox
	Friend WithEvents cmbNumAveOutpCh2U3 As TestKitCustomControlLib.TestKitComboBox
	Friend WithEvents LblTypOutpCh2U3 As System.Windows.Forms.Label
	Friend WithEvents LblNumAveOutpCh2U3 As System.Windows.Forms.Label
	Friend WithEvents LblOutputCh2U3 As System.Windows.Forms.Label
	Friend WithEvents LblInputCh2U3 As System.Windows.Forms.Label
	Friend WithEvents grpCh2DebugU3 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdCh2DebugClearU3 As System.Windows.Forms.Button
    Friend WithEvents cmdCh2DebugRefreshU3 As System.Windows.Forms.Button

    Friend WithEvents lblCh2TrigThreshLblU3 As System.Windows.Forms.Label
    Friend WithEvents cmdCh2TrigDownU3 As System.Windows.Forms.Button
    Friend WithEvents cmdCh2TrigUpU3 As System.Windows.Forms.Button
    Friend WithEvents txtCh2TrigThreshU3 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents cmbCh2NumAvgsU3 As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents lblCh2TrigThreshU3 As System.Windows.Forms.Label
    Friend WithEvents lblCh2NumAvgsU3 As System.Windows.Forms.Label
    Friend WithEvents lblCh2MeasTypeU3 As System.Windows.Forms.Label
    Friend WithEvents grpCh1U4 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbTypOutpCh1U4 As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents cmbNumAveOutpCh1U4 As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents LblNumAveOutpCh1U4 As System.Windows.Forms.Label
    Friend WithEvents LblOutputCh1U4 As System.Windows.Forms.Label
    Friend WithEvents LblInputCh1U4 As System.Windows.Forms.Label
    Friend WithEvents LblTypOutpCh1U4 As System.Windows.Forms.Label
    Friend WithEvents grpCh1DebugU4 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdCh1DebugClearU4 As System.Windows.Forms.Button
    Friend WithEvents lblCh1DebugInputU4 As System.Windows.Forms.Label
    Friend WithEvents cmdCh1DebugRefreshU4 As System.Windows.Forms.Button

    Friend WithEvents lblCh1TrigThreshLblU4 As System.Windows.Forms.Label
    Friend WithEvents cmdCh1TrigDownU4 As System.Windows.Forms.Button
    Friend WithEvents cmdCh1TrigUpU4 As System.Windows.Forms.Button
    Friend WithEvents txtCh1TrigThreshU4 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents cmbCh1NumAvgsU4 As TestKitCustomControlLib.TestKitComboBox
End Class
