' Dialog for debug settings: it shows two global flags as checkboxes and two unit selectors, and
' writes changes back only when OK is pressed. Each selector gets its choices from APIList and its
' current value from APIInterface through its request events. On OK, the flags are stored and the
' main view is refreshed; the units are stored, and the current view is switched to again, only if
' either unit changed.
Option Strict Off
Option Explicit On
Public Class frmDebug
    Inherits System.Windows.Forms.Form
    Private ReadOnly Property APIInterface As APIInterface = MainMod.APIInterface

	Private Sub frmDebug_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		CenterToScreen()
		chbSyncDebug.Checked = SyncDebug
		chbSummaryViewEditable.Checked = SummaryViewEditable
		' Each selector gets its ParmID before the refresh calls that fill its list and value.
		chbcVelocityUnit.ParmID = "Velocity Unit"
		chbcDelayUnit.ParmID = "Delay Unit"
		chbcVelocityUnit.RefreshList()
		chbcDelayUnit.RefreshList()
		chbcVelocityUnit.RefreshValue()
		chbcDelayUnit.RefreshValue()
        chbcVelocityUnit.Name = "Velocity Unit"
	End Sub
	
	Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
		SyncDebug = chbSyncDebug.Checked
		SummaryViewEditable = chbSummaryViewEditable.Checked
		' The view is refreshed whether or not anything changed, so the new flag values take
		' effect.
		MainForm.RefreshView()
        ' Compares the selectors' text with the stored units, so an unchanged pair skips the
        ' costlier view switch.
        If APIInterface.VelocityUnit <> chbcVelocityUnit.Text OrElse APIInterface.DelayUnit <> chbcDelayUnit.Text Then
            APIInterface.VelocityUnit = chbcVelocityUnit.Text
            APIInterface.DelayUnit = chbcDelayUnit.Text
            MainForm.SwitchView(MainForm.CurrentView)
        End If
		Me.Close()
	End Sub
	
	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
		Me.Close()
	End Sub
	
	Private Sub chbcVelocityUnit_ParamListRequested(ByVal sender As Object, ByVal e As TestKitCustomControlLib.ParamListRequestedEventArgs) Handles chbcVelocityUnit.ParamListRequested
		e.List = APIList.VelocityUnits()
	End Sub
	
	Private Sub chbcDelayUnit_ParamListRequested(ByVal sender As Object, ByVal e As TestKitCustomControlLib.ParamListRequestedEventArgs) Handles chbcDelayUnit.ParamListRequested
		e.List = APIList.DelayUnits()
	End Sub
	
	''' <summary>
	''' The stored unit is the selector's initial value, so pressing OK without touching it leaves
	''' the comparison above false.
	''' </summary>
	Private Sub chbcVelocityUnit_ParamValueRequested(ByVal sender As Object, ByVal e As TestKitCustomControlLib.ParamValueRequestedEventArgs) Handles chbcVelocityUnit.ParamValueRequested
        e.Value = APIInterface.VelocityUnit
	End Sub
	
	Private Sub chbcDelayUnit_ParamValueRequested(ByVal sender As Object, ByVal e As TestKitCustomControlLib.ParamValueRequestedEventArgs) Handles chbcDelayUnit.ParamValueRequested
        e.Value = APIInterface.DelayUnit
	End Sub
End Class
