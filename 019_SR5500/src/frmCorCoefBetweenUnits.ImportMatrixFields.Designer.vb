Partial Class frmCorCoefBetweenUnits
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtbcCorCoefCh13Ch04 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh13Ch03 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh12Ch04 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh12Ch03 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents lbl_Ch06 As System.Windows.Forms.Label
    Friend WithEvents txtbMatrix As System.Windows.Forms.TextBox
    Friend WithEvents btnImportMatrix As System.Windows.Forms.Button
    Friend WithEvents btnClear As System.Windows.Forms.Button

End Class
