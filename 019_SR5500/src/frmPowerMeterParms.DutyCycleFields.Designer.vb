Partial Class frmPowerMeterParms
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents grpCh2U2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblCh2DutyCycleU4 As System.Windows.Forms.Label
    Friend WithEvents txtbCh2DutyCycleU4 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents lblCh1DutyCycleU4 As System.Windows.Forms.Label
    Friend WithEvents txtbCh1DutyCycleU4 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents lblCh2DutyCycleU3 As System.Windows.Forms.Label
    Friend WithEvents txtbCh2DutyCycleU3 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents lblCh1DutyCycleU3 As System.Windows.Forms.Label
    Friend WithEvents txtbCh1DutyCycleU3 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents lblCh2DutyCycleU2 As System.Windows.Forms.Label
    Friend WithEvents txtbCh2DutyCycleU2 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents lblCh1DutyCycleU2 As System.Windows.Forms.Label
    Friend WithEvents txtbCh1DutyCycleU2 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents lblCh2DutyCycleU1 As System.Windows.Forms.Label
    Friend WithEvents txtbCh2DutyCycleU1 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents lblCh1DutyCycleU1 As System.Windows.Forms.Label
    Friend WithEvents txtbCh1DutyCycleU1 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents lblCh2DebugOverloadU4 As System.Windows.Forms.Label
    Friend WithEvents lblCh2DebugOverloadU3 As System.Windows.Forms.Label
    Friend WithEvents lblCh2DebugOverloadU2 As System.Windows.Forms.Label
    Friend WithEvents lblCh2DebugOverloadU1 As System.Windows.Forms.Label
    Friend WithEvents lblCh2DebugOverloadLblU4 As System.Windows.Forms.Label
    Friend WithEvents lblCh2DebugOutputU4 As System.Windows.Forms.Label
    Friend WithEvents lblCh1DebugOverloadLblU4 As System.Windows.Forms.Label
    Friend WithEvents lblCh1DebugOutputU4 As System.Windows.Forms.Label
    Friend WithEvents lblCh1DebugOverloadU4 As System.Windows.Forms.Label
    Friend WithEvents lblCh2DebugOverloadLblU3 As System.Windows.Forms.Label
    Friend WithEvents lblCh2DebugOutputU3 As System.Windows.Forms.Label
    Friend WithEvents lblCh1DebugOverloadLblU3 As System.Windows.Forms.Label
    Friend WithEvents lblCh1DebugOutputU3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tabcUnits As System.Windows.Forms.TabControl
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label

End Class
