Partial Class frmCorCoefBetweenUnits
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtbcCorCoefCh14Ch01 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh13Ch02 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh13Ch01 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh12Ch02 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh12Ch01 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh11Ch03 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh11Ch02 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh11Ch01 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh10Ch09 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh10Ch08 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh10Ch07 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh10Ch06 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh10Ch05 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh10Ch04 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh10Ch03 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh10Ch02 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh10Ch01 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents PnlCh09 As System.Windows.Forms.Panel
    Friend WithEvents lblCh09 As System.Windows.Forms.Label
    Friend WithEvents txtbcCorCoefCh09Ch08 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh09Ch07 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh09Ch06 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh09Ch05 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh09Ch04 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh09Ch03 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh09Ch02 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh09Ch01 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents lbl_Ch09 As System.Windows.Forms.Label
    Friend WithEvents PnlCh08 As System.Windows.Forms.Panel
    Friend WithEvents txtbcCorCoefCh08Ch07 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh08Ch06 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh08Ch05 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh08Ch04 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh08Ch03 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh08Ch02 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh08Ch01 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents lbl_Ch08 As System.Windows.Forms.Label
    Friend WithEvents lblCh08 As System.Windows.Forms.Label
    Friend WithEvents txtbcCorCoefCh14Ch09 As TestKitCustomControlLib.TestKitTextBox

End Class
