Partial Class frmSystemConfig
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtbcCh1CrestFacU2 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents lblDisableUnit4 As System.Windows.Forms.Label
    Friend WithEvents lblDisableUnit2 As System.Windows.Forms.Label
    Friend WithEvents lblDisableUnit3 As System.Windows.Forms.Label
    Friend WithEvents grpSyncMode As System.Windows.Forms.GroupBox
    Friend WithEvents lblSyncMode As System.Windows.Forms.Label
    Friend WithEvents cmbSyncMode As TestKitCustomControlLib.TestKitComboBox
    Friend WithEvents pnlPPS As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rbtnPPSAll As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnPPSOne As System.Windows.Forms.RadioButton
    Friend WithEvents grpCorrCoef As System.Windows.Forms.GroupBox
    Friend WithEvents pnlSysBaseSorrCoef As System.Windows.Forms.Panel
    Friend WithEvents btnCorrCoef As System.Windows.Forms.Button
    Friend WithEvents lblSysCorrType As System.Windows.Forms.Label
    Friend WithEvents rbtnCorrCoefUnitBase As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnCorrCoefSysBase As System.Windows.Forms.RadioButton
    Friend WithEvents cmbcSysCorrMode As TestKitCustomControlLib.TestKitComboBox
End Class
