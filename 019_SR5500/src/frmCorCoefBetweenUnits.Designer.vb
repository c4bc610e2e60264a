Partial Class frmCorCoefBetweenUnits
	Inherits System.Windows.Forms.Form
	Friend WithEvents lblRangeTag As System.Windows.Forms.Label
	Friend WithEvents pnlBase As System.Windows.Forms.Panel
	Friend WithEvents lbl_Ch04 As System.Windows.Forms.Label
	Friend WithEvents txtbcCorCoefCh03Ch02 As TestKitCustomControlLib.TestKitTextBox
	Friend WithEvents txtbcCorCoefCh03Ch01 As TestKitCustomControlLib.TestKitTextBox
	Friend WithEvents lbl_Ch03 As System.Windows.Forms.Label
	Friend WithEvents lblCh03 As System.Windows.Forms.Label
	Friend WithEvents lblCh02 As System.Windows.Forms.Label
	Friend WithEvents txtbcCorCoefCh02Ch01 As TestKitCustomControlLib.TestKitTextBox
	Friend WithEvents lbl_Ch02 As System.Windows.Forms.Label
	Friend WithEvents lblCh01 As System.Windows.Forms.Label
#Region "Ch07~Ch5 UI"
	Friend WithEvents PnlCh07 As System.Windows.Forms.Panel
	Friend WithEvents txtbcCorCoefCh07Ch06 As TestKitCustomControlLib.TestKitTextBox
	Friend WithEvents txtbcCorCoefCh07Ch05 As TestKitCustomControlLib.TestKitTextBox
	Friend WithEvents txtbcCorCoefCh07Ch04 As TestKitCustomControlLib.TestKitTextBox
	Friend WithEvents txtbcCorCoefCh07Ch03 As TestKitCustomControlLib.TestKitTextBox
	Friend WithEvents txtbcCorCoefCh07Ch02 As TestKitCustomControlLib.TestKitTextBox
	Friend WithEvents txtbcCorCoefCh07Ch01 As TestKitCustomControlLib.TestKitTextBox
	Friend WithEvents lbl_Ch07 As System.Windows.Forms.Label
	Friend WithEvents lblCh07 As System.Windows.Forms.Label
	Friend WithEvents PnlCh06 As System.Windows.Forms.Panel
	Friend WithEvents txtbcCorCoefCh06Ch05 As TestKitCustomControlLib.TestKitTextBox
	Friend WithEvents txtbcCorCoefCh06Ch04 As TestKitCustomControlLib.TestKitTextBox
	Friend WithEvents txtbcCorCoefCh06Ch03 As TestKitCustomControlLib.TestKitTextBox
	Friend WithEvents txtbcCorCoefCh06Ch02 As TestKitCustomControlLib.TestKitTextBox
	Friend WithEvents txtbcCorCoefCh06Ch01 As TestKitCustomControlLib.TestKitTextBox
	Friend WithEvents lblCh06 As System.Windows.Forms.Label
	Friend WithEvents PnlCh05 As System.Windows.Forms.Panel
	Friend WithEvents txtbcCorCoefCh05Ch04 As TestKitCustomControlLib.TestKitTextBox
	Friend WithEvents txtbcCorCoefCh05Ch03 As TestKitCustomControlLib.TestKitTextBox
	Friend WithEvents txtbcCorCoefCh05Ch02 As TestKitCustomControlLib.TestKitTextBox
	Friend WithEvents txtbcCorCoefCh05Ch01 As TestKitCustomControlLib.TestKitTextBox
	Friend WithEvents lbl_Ch05 As System.Windows.Forms.Label
	Friend WithEvents lblCh05 As System.Windows.Forms.Label
#End Region
	Friend WithEvents PnlCh04 As System.Windows.Forms.Panel
	Friend WithEvents txtbcCorCoefCh04Ch03 As TestKitCustomControlLib.TestKitTextBox
	Friend WithEvents txtbcCorCoefCh04Ch02 As TestKitCustomControlLib.TestKitTextBox
	Friend WithEvents txtbcCorCoefCh04Ch01 As TestKitCustomControlLib.TestKitTextBox
	Friend WithEvents lblCh04 As System.Windows.Forms.Label
	Friend WithEvents PnlCh03 As System.Windows.Forms.Panel
	Friend WithEvents PnlCh02 As System.Windows.Forms.Panel
	Friend WithEvents PnlCh01 As System.Windows.Forms.Panel
	Friend WithEvents txtbcCorCoefCh16Ch02 As TestKitCustomControlLib.TestKitTextBox
	Friend WithEvents txtbcCorCoefCh16Ch01 As TestKitCustomControlLib.TestKitTextBox
	Friend WithEvents txtbcCorCoefCh15Ch02 As TestKitCustomControlLib.TestKitTextBox
	Friend WithEvents txtbcCorCoefCh15Ch01 As TestKitCustomControlLib.TestKitTextBox
	Friend WithEvents txtbcCorCoefCh14Ch02 As TestKitCustomControlLib.TestKitTextBox

End Class
