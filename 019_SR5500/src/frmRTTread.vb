''' <summary>
''' Debug window that drives the real-time threads, reporting and parameter download of unit index 0
''' through the hardware manager.
''' </summary>
Public Class frmRTTread
    Inherits System.Windows.Forms.Form
    Private m_HardwareManager As clsHardwareManager

    ''' <summary>
    ''' Every handler, including Load, dereferences this manager, so it must not be Nothing.
    ''' </summary>
    Public Sub New(ByVal objHardwareManager As clsHardwareManager)
        MyBase.New()
        InitializeComponent()
        m_HardwareManager = objHardwareManager
    End Sub


    Private Sub frmRTTread_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.CenterToScreen()
        If m_HardwareManager.IsConnected Then
            ' Setting Checked raises CheckedChanged, which pushes reporting on to the fader; when
            ' not connected neither button is checked, so nothing is sent on load.
            rbtnCPROn.Checked = True
            rbtnPDPOn.Checked = True
        End If
    End Sub
    'Close form
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Dim intResponse As DialogResult

        ' MsgBox Confirm Dialog
        intResponse = MessageBox.Show("By closing the application you will switch to default mode", "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)

        'if ok - exit application , else - do not close
        If intResponse = DialogResult.OK Then

            'Set to defaul running mode
            m_HardwareManager.Debug_IgnorAbortRestartRT = False
            m_HardwareManager.Debug_IgnorAbortRestartRT_API = False
            m_HardwareManager.Debug_EnableSleepAfterAbortRT = False
            m_HardwareManager.Debug_EnableSleepAfterRestartRT = False
            ' Cleared before the call below, so the ignore flag is already off when parameter
            ' download is enabled again.
            m_HardwareManager.APIInterface.Debug_bIgnorDisableEnableParamDownload = False
            m_HardwareManager.APIInterface.EnableParamDownload(0)

            'Sinc the CPR/PDP reporting of the fader with the connection state
            If m_HardwareManager.IsConnected Then
                ' A failure is only shown; the form still closes with the other defaults already
                ' applied.
                Try
                    m_HardwareManager.Fader.Unit(0).RealTime.IsCPReportingEnabled = True
                    m_HardwareManager.Fader.Unit(0).RealTime.IsPDPReportingEnabled = True
                Catch ex As Exception
                    MessageBox.Show(ex.ToString)
                End Try
            Else
                Try
                    m_HardwareManager.Fader.Unit(0).RealTime.IsCPReportingEnabled = False
                    m_HardwareManager.Fader.Unit(0).RealTime.IsPDPReportingEnabled = False
                Catch ex As Exception
                    MessageBox.Show(ex.ToString)
                End Try
            End If

            ' Reached only on OK; Cancel leaves every debug flag as it was.
            Me.Close()
        End If
    End Sub
    'Is RT thread conected to API in RT thread and CommThread ?
    Private Sub chbIgnorAbortRestartRT_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbIgnorAbortRestartRT.CheckedChanged
        m_HardwareManager.Debug_IgnorAbortRestartRT = chbIgnorAbortRestartRT.Checked
        ' The API-only option is greyed out while the full ignore is checked; its own flag keeps
        ' its value.
        chbIgnorAbortRestartRTAPI.Enabled = Not (chbIgnorAbortRestartRT.Checked)
    End Sub

    'Enable the sleep in abort thread process - EventsThread calls it when CPR or PDP command  is sent to fader
    Private Sub chbEnableSleepAbortRT_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbEnableSleepAbortRT.CheckedChanged
        m_HardwareManager.Debug_EnableSleepAfterAbortRT = chbEnableSleepAbortRT.Checked
    End Sub

    'Enable the sleep in restart thread process - EventsThread calls it when CPR or PDP command  is sent to fader
    Private Sub chbEnableSleepRestartRT_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbEnableSleepRestartRT.CheckedChanged
        m_HardwareManager.Debug_EnableSleepAfterRestartRT = chbEnableSleepRestartRT.Checked
    End Sub

    'Abort RT-Thread and Event threads
    Private Sub btnAbbotRT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbbotRT.Click
        m_HardwareManager.StopRTThreads(0)
    End Sub
    'Restart/Create RT-Thread and Event threads
    Private Sub btnRestartRT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestartRT.Click
        m_HardwareManager.RestartRTThreads(True, 0)
    End Sub


    'Execute the restart or abort RT-Thread process with a loop for number of loops
    Private Sub btnStartLoop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartLoop.Click
        ' CInt throws on text that is not a whole number, before any control is disabled; zero or
        ' a negative count runs no pass and re-enables the controls at once.
        Dim numLoops As Integer = CInt(txtbcNumOfLoops.Text)

        'Disable the user iterface
        btnStartLoop.Enabled = False
        btnRestartRT.Enabled = False
        btnClose.Enabled = False
        btnAbbotRT.Enabled = False
        txtbcNumOfLoops.Enabled = False
        chbEnableSleepAbortRT.Enabled = False
        chbEnableSleepRestartRT.Enabled = False
        chbIgnorAbortRestartRT.Enabled = False
        chbIgnorAbortRestartRTAPI.Enabled = False

        'Execute the RT thread process varies times specified in loop number
        For i As Integer = 1 To numLoops
            m_HardwareManager.StopRTThreads(0)
            m_HardwareManager.RestartRTThreads(True, 0)
            lblLoopNum.Text = i.ToString
        Next

        'Enable the user iterface
        btnStartLoop.Enabled = True
        btnRestartRT.Enabled = True
        btnClose.Enabled = True
        btnAbbotRT.Enabled = True
        txtbcNumOfLoops.Enabled = True
        chbEnableSleepAbortRT.Enabled = True
        chbEnableSleepRestartRT.Enabled = True
        chbIgnorAbortRestartRT.Enabled = True
        chbIgnorAbortRestartRTAPI.Enabled = Not (chbIgnorAbortRestartRT.Checked)
    End Sub

    'With radiobutton we select to receive or not the PDP reporting from fader
    Private Sub rbtnPDPOn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnPDPOn.CheckedChanged
        ' CheckedChanged fires for the button losing the check too, so only the one that became
        ' checked writes to the fader.
        If rbtnPDPOn.Checked = True Then
            Try
                m_HardwareManager.Fader.Unit(0).RealTime.IsPDPReportingEnabled = True
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
        End If
    End Sub


    'With radiobutton we select to receive or not the PDP reporting from fader
    Private Sub rbtnPDPOff_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnPDPOff.CheckedChanged
        If rbtnPDPOff.Checked = True Then
            Try
                m_HardwareManager.Fader.Unit(0).RealTime.IsPDPReportingEnabled = False
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
        End If
    End Sub


    'With radiobutton we select to receive or not the CPR reporting from fader
    Private Sub rbtnCPROn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnCPROn.CheckedChanged
        If rbtnCPROn.Checked = True Then
            Try
                m_HardwareManager.Fader.Unit(0).RealTime.IsCPReportingEnabled = True
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
        End If
    End Sub

    'With radiobutton we select to receive or not the CPR reporting from fader

    Private Sub rbtnCPROff_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnCPROff.CheckedChanged
        If rbtnCPROff.Checked = True Then
            Try
                m_HardwareManager.Fader.Unit(0).RealTime.IsCPReportingEnabled = False
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
        End If
    End Sub

    'This check-box ignores the abort and restart of the RT thread only at API
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbIgnorAbortRestartRTAPI.CheckedChanged
        m_HardwareManager.Debug_IgnorAbortRestartRT_API = chbIgnorAbortRestartRTAPI.Checked
    End Sub

    'Set the flag that allow the "Disable and Enable Download parameter"; when is true the members of API class
    'aren't concerned
    Private Sub chbIgnorParamDownload_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbIgnorParamDownload.CheckedChanged
        m_HardwareManager.APIInterface.Debug_bIgnorDisableEnableParamDownload = chbIgnorParamDownload.Checked
        ' While the ignore flag is set, both download buttons are greyed out, so neither can call
        ' the API.
        rbtnDisableDownloadParam.Enabled = Not (chbIgnorParamDownload.Checked)
        rbtnEnableDownloadParam.Enabled = Not (chbIgnorParamDownload.Checked)
    End Sub

    Private Sub rbtnEnableDownloadParam_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnEnableDownloadParam.CheckedChanged
        If rbtnEnableDownloadParam.Checked = True Then
            m_HardwareManager.APIInterface.EnableParamDownload(0)
        End If
    End Sub

    Private Sub rbtnDisableDownloadParam_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnDisableDownloadParam.CheckedChanged
        If rbtnDisableDownloadParam.Checked = True Then
            m_HardwareManager.APIInterface.DisableParamDownload(0)
        End If
    End Sub


    'Enable the elaps time in CPR or PDP event process  
    Private Sub chbelapsTime_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbelapsTime.CheckedChanged
        ' Module-level flag, so it outlives this form and is not reset by the Close button.
        MainMod.DebugRealTimeThreadElapsTime = chbelapsTime.Checked
    End Sub
End Class
