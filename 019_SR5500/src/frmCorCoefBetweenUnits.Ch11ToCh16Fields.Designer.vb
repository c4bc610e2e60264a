Partial Class frmCorCoefBetweenUnits
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtbcCorCoefCh13Ch09 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh12Ch09 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh11Ch09 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh11Ch08 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh11Ch07 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh11Ch06 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh11Ch05 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh11Ch04 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh16Ch09 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh15Ch09 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh16Ch08 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh16Ch07 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh16Ch06 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh16Ch05 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh16Ch04 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh15Ch08 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh15Ch07 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh15Ch06 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh15Ch05 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh15Ch04 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh14Ch08 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh14Ch07 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh14Ch06 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh14Ch05 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh14Ch04 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh13Ch08 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh13Ch07 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh13Ch06 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh13Ch05 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh12Ch08 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh12Ch07 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh12Ch06 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh12Ch05 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh16Ch03 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh15Ch03 As TestKitCustomControlLib.TestKitTextBox
    Friend WithEvents txtbcCorCoefCh14Ch03 As TestKitCustomControlLib.TestKitTextBox

End Class
