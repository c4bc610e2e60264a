Partial Public Class frmPowerMeterParms
	Inherits System.Windows.Forms.Form

    Friend WithEvents cmbCh1NumAvgsU1 As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents lblCh1TrigThreshU1 As System.Windows.Forms.Label
    Friend WithEvents lblCh1NumAvgsU1 As System.Windows.Forms.Label
    Friend WithEvents lblCh1MeasTypeU1 As System.Windows.Forms.Label
    Friend WithEvents grpCh2U1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbTypOutpCh2U1 As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents cmbNumAveOutpCh2U1 As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents LblTypOutpCh2U1 As System.Windows.Forms.Label
    Friend WithEvents LblNumAveOutpCh2U1 As System.Windows.Forms.Label
    Friend WithEvents LblOutputCh2U1 As System.Windows.Forms.Label
    Friend WithEvents LblInputCh2U1 As System.Windows.Forms.Label
    Friend WithEvents grpCh2DebugU1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdCh2DebugClearU1 As System.Windows.Forms.Button
    Friend WithEvents cmdCh2DebugRefreshU1 As System.Windows.Forms.Button
    Friend WithEvents lblCh2TrigThreshLblU1 As System.Windows.Forms.Label
    Friend WithEvents cmdCh2TrigDownU1 As System.Windows.Forms.Button
    Friend WithEvents cmdCh2TrigUpU1 As System.Windows.Forms.Button
    Friend WithEvents txtCh2TrigThreshU1 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents cmbCh2NumAvgsU1 As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents lblCh2TrigThreshU1 As System.Windows.Forms.Label
    Friend WithEvents lblCh2NumAvgsU1 As System.Windows.Forms.Label
    Friend WithEvents lblCh2MeasTypeU1 As System.Windows.Forms.Label
    Friend WithEvents grpCh1U2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbTypOutpCh1U2 As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents cmbNumAveOutpCh1U2 As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents LblNumAveOutpCh1U2 As System.Windows.Forms.Label
    Friend WithEvents LblOutputCh1U2 As System.Windows.Forms.Label
    Friend WithEvents LblInputCh1U2 As System.Windows.Forms.Label
    Friend WithEvents LblTypOutpCh1U2 As System.Windows.Forms.Label
    Friend WithEvents grpCh1DebugU2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdCh1DebugClearU2 As System.Windows.Forms.Button
    Friend WithEvents lblCh1DebugInputU2 As System.Windows.Forms.Label
    Friend WithEvents cmdCh1DebugRefreshU2 As System.Windows.Forms.Button
    Friend WithEvents lblCh1TrigThreshLblU2 As System.Windows.Forms.Label
    Friend WithEvents cmdCh1TrigDownU2 As System.Windows.Forms.Button
    Friend WithEvents cmdCh1TrigUpU2 As System.Windows.Forms.Button
    Friend WithEvents txtCh1TrigThreshU2 As TestKitCustomControlLib.TestKitTextBox

End Class
