' Shows one unit's trace output in a text box and lets the user set the global trace level. On
' load the form subscribes to the unit's coupled-parameter events, attaches that unit's trace
' writer from Utilities to txtBuffer, and fills the level combo while m_bDisableEvents is set.
' Until the form closes, each event message goes through that writer. On close the writer's
' text-box operation is cleaned up and the handler is removed. Clicking Label1 reveals three
' buttons that clear view locks, reset fader defaults and run a multi-unit sync check.
Option Strict Off
Option Explicit On
Public Class frmTrace
	Private m_objTraceWriter As clsMyTextWriter
	Private m_APIInterface As APIInterface
	''' <summary>
	''' Backs chkErr; Load copies it into the checkbox, so each new form starts with the box
	''' unchecked.
	''' </summary>
	Private m_bDetErrMsg As Boolean = False
	''' <summary>
	''' Set only during Load so that setting chkErr from code is not treated as a user click.
	''' </summary>
	Private m_bDisableEvents As Boolean = False
	Private m_iUnitNum As Integer

	Public Sub New(ByVal objAPIInterface As APIInterface, ByVal iUnitNum As Integer)
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		m_iUnitNum = iUnitNum
		m_APIInterface = objAPIInterface

	End Sub

	Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
		Me.Close()
	End Sub

	Private Sub cboTraceLevel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTraceLevel.SelectedIndexChanged
		' Indexes follow the order Load adds the items (Low=0, Medium=1, High=2), so reordering
		' those Add calls changes which level each entry sets.
		Select Case cboTraceLevel.SelectedIndex
			Case 2
				Utilities.TraceLevel = Utilities.TraceLevels.High
			Case 0
				Utilities.TraceLevel = Utilities.TraceLevels.Low
			Case 1
				Utilities.TraceLevel = Utilities.TraceLevels.Medium
			Case Else
				MessageBox.Show("Undefined Trace Level")
		End Select
	End Sub

	Private Sub chkTopMost_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTopMost.Click
		If chkTopMost.CheckState = CheckState.Checked Then
			Me.TopMost = True
		Else
			Me.TopMost = False
		End If
	End Sub

	Private Sub frmTrace_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
		' Relies on Load having already assigned m_objTraceWriter.
		m_objTraceWriter.CleanUpTextBoxOperation()
	End Sub

	Private Sub chkErr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkErr.Click
		If m_bDisableEvents = True Then Return
		If chkErr.Checked = True Then
			m_bDetErrMsg = True
		Else
			m_bDetErrMsg = False
		End If
	End Sub

	Private Sub Handle_OnCoupledParamChange(ByVal sender As Object, ByVal args As Miroria.WirelessChEmulator.Framework.CoupledParamEventArgs)
		' An event can arrive after AddHandler in Load but before the writer is assigned two lines
		' later, so the writer may still be Nothing here.
		If Not m_objTraceWriter Is Nothing Then
			m_objTraceWriter.WriteLine(args.Message)
		End If
	End Sub

	Private Sub frmTrace_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		AddHandler m_APIInterface.API.Unit(m_iUnitNum).OnCoupledParamChange, AddressOf Handle_OnCoupledParamChange
		m_bDisableEvents = True
		' The writer is shared per unit, looked up by m_iUnitNum.
		m_objTraceWriter = Utilities.TraceWriter(m_iUnitNum)
		txtBuffer.Text = ""
		m_objTraceWriter.MyTextWriter(txtBuffer)
		cboTraceLevel.Items.Clear()
		cboTraceLevel.Items.Add("Low")
		cboTraceLevel.Items.Add("Medium")
		cboTraceLevel.Items.Add("High")
		' This fires SelectedIndexChanged, so opening the form always resets the global trace
		' level to Medium.
		cboTraceLevel.SelectedIndex = 1
		If m_bDetErrMsg = True Then
			chkErr.Checked = True
		Else
			chkErr.Checked = False
		End If
		m_bDisableEvents = False
	End Sub

	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
		LockView(True) = False
		UILock = False
	End Sub


	Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
		m_APIInterface.Fader.Unit(m_iUnitNum).Channel(0).ResetToDefault()

	End Sub

	Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
		m_APIInterface.Fader.Unit(m_iUnitNum).ResetToDefault()
		' Runs only when SyncAfterConnection is set and the suite reports the state whose string
		' is SuiteConnectionStateToString(0). With more than one unit, any SuiteSyncDebug value
		' other than CStr(True) counts as a failure. Text mentioning multiple internal 10MHz
		' references picks the reference-cable message; anything else picks the digital-cable
		' message. Either way, all units are then disconnected.
		If (SyncAfterConnection AndAlso m_APIInterface.SuiteParamete("SuiteConnectionState") = SuiteConnectionStateToString(0)) Then
			Try
				MainForm.ForcePlayerStop(False)
				If NumberOfUnits > 1 Then
					Dim sCheckCableState As String = m_APIInterface.SuiteParamete("SuiteSyncDebug")
					If sCheckCableState <> CStr(True) Then
						If sCheckCableState.IndexOf("internal 10MHz reference signals were detected") = -1 Then
							MiroriaErrorMessage(-1, "Digital cable Check failed." & vbCrLf & " Please check the Connection between the units." & vbCrLf & "You will get disconnected from all the units.", True, sCheckCableState, "")
						Else
							MiroriaErrorMessage(-1, "10MHz reference check failed." & vbCrLf & "More than one internal 10MHz reference signals were detected." & vbCrLf & "Please check the 10 MHz reference cables and make sure that only one instrument is generating the 10 MHz reference signal." & vbCrLf & "You will get disconnected from all the units.", True, sCheckCableState, "")
						End If
						m_APIInterface.HardwareManager.Disconnect()
					End If
				End If
			Catch ex As Exception
				' Any exception in the check, including one from Disconnect, ends up as this
				' single message carrying the exception text.
				MiroriaErrorMessage(100, "Error in turning the debug Sync ON", True, ex.ToString(), "")
			End Try
		End If
	End Sub

	Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
		Button1.Visible = True
		Button2.Visible = True
		Button3.Visible = True
	End Sub

	Private Sub frmTrace_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
		' Removes the handler added in Load so the unit's events stop calling into this disposed
		' form.
		RemoveHandler m_APIInterface.API.Unit(m_iUnitNum).OnCoupledParamChange, AddressOf Handle_OnCoupledParamChange
		Me.Dispose(False)
	End Sub
End Class
