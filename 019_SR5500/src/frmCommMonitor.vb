' Shows the command trace for one unit in a text box and sends typed commands to the instrument.
' The constructor keeps the instrument object and unit number. Load fetches that unit's trace
' writer and points it at txtBuffer. Closing detaches the trace writer again, so Load must have
' run before the form closes.
Option Strict Off
Option Explicit On
Public Class frmCommMonitor
	Public Sub New(ByVal objFader As Miroria.WirelessChEmulator.SR5500, ByVal iUnitNum As Integer)
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		' The unit number selects which trace writer Load attaches to.
		m_iUnitNum = iUnitNum
        m_Fader = objFader
	End Sub

	Private m_objTraceWriter As clsMyTextWriter
	Private m_sFileName As String = ""
	Private m_bTraceToFile As Boolean = False
	Private m_bIsFrmTopMost As Boolean = True
    Private m_Fader As Miroria.WirelessChEmulator.SR5500
    Private m_iUnitNum As Integer
	
	Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
		Me.Close()
	End Sub
	
	Private Sub chkTopMost_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTopMost.Click
		If chkTopMost.CheckState = System.Windows.Forms.CheckState.Checked Then
			Me.TopMost = True
		Else
			Me.TopMost = False
		End If
	End Sub
	
	Private Sub frmCommMonitor_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
		' Releases txtBuffer from the trace writer before the form is disposed.
		m_objTraceWriter.CleanUpTextBoxOperation()
	End Sub
	
	Private Sub txtCommand_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCommand.KeyPress
		' Only Enter sends, and only while connected; the whole text box is sent as one command
		' and is left in place afterwards. Send errors are caught and dropped inside the handler.
		If e.KeyChar = Chr(13) And m_Fader.Comm.IsConnected Then
			Try
                m_Fader.EnqueueAndSendCmd(CType(sender, TextBox).Text)
            Catch eFaderErro As Miroria.WirelessChEmulator.Errors.InstrCmdException
            Catch eCommException As Miroria.WirelessChEmulator.Errors.CommFailedException
            Catch eXecption As Exception
            End Try
		End If
	End Sub
	
	Private Sub frmCommMonitor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_objTraceWriter = SR5500.Utilities.CommTraceWriter(m_iUnitNum)

		' Cleared before the trace writer starts writing into it.
		txtBuffer.Text = ""
		m_objTraceWriter.MyTextWriter(txtBuffer)
	End Sub
	
	Private Sub frmCommMonitor_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
		Me.Dispose()
	End Sub
End Class
