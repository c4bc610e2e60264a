' Reads an instrument's TCP/IP settings over a serial port, lets the user edit them in
' frmIPConfig, writes them back and then waits for the instrument to come back after a LAN reset.
' The load handler fills the port list and seeds the stored address from the API interface. The
' TCP/IP button handler does the whole exchange with one TASInterface and one reused
' TASTransaction. Timer1 moves the progress bar one step per tick, and the reboot wait treats a
' full bar as its timeout. The caller reads the accepted address through IPAddConfig after the
' dialog closes.
Imports Miroria.TASCommunications

Partial Public Class frmCommunicationSettings

    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Closing a modal form keeps the instance, so the caller can still read IPAddConfig. (Hiding
        ' it instead leaves Mono's Application.Run unable to return when the program exits.)
        Me.Close()
    End Sub

    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
        MsgBox("This feature is currently unavailable.")
    End Sub

    Private Sub frmCommunicationSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim tmpArrayList As New ArrayList

        ' resize Form height to match client size to all controls added regardless of MAP file window size
        Me.Height = Me.Height - Me.ClientSize.Height + 206
        ' The timer stays off until a transfer starts. At 1000 ms per tick, a maximum of 40 spans
        ' about 40 seconds for the read and write phases.
        Timer1.Enabled = False
        Timer1.Interval = 1000
        ProgressBar1.Maximum = 40
        Try
            ' Center Pop the screen to avoid annoying popup position & size
            Utilities.CenterPopScreen(Me)
            ' m_bSetEnable is raised only while the list is filled and the address is read. An
            ' exception in between leaves it True.
            m_bSetEnable = True

            cmbCommPort.Items.Clear()
            cmbCommPort.Items.Add("COM1")
            cmbCommPort.Items.Add("COM2")
            cmbCommPort.Items.Add("COM3")
            cmbCommPort.Items.Add("COM4")
            cmbCommPort.SelectedIndex = 0

            ' Seeds the backing field, so IPAddConfig returns the configured address even if the
            ' user never writes new settings.
            m_IpAddress = MainMod.APIInterface.CommParameter("IPAddress", -1)
            m_bSetEnable = False

        Catch m_Exception As Exception

            ' A failure here is only reported, and the form still opens with whatever was set
            ' before the error.
            Call MiroriaErrorMessage(-1, m_Exception.Message, True, m_Exception.ToString(), "")

        End Try


    End Sub

    'Get the selected index that has a val
    Private Sub GetSelectedIndex(ByVal objCmb As ComboBox, ByVal sVal As String)
        Dim iIdx As Integer

        ' The match ignores case. If several items match, the last one stays selected. If none
        ' match, the current selection is left unchanged.
        For iIdx = 0 To (objCmb.Items.Count - 1) Step 1

            If (String.Compare(sVal, CStr(objCmb.Items.Item(iIdx)), True) = 0) Then
                ' This i idx is we want
                objCmb.SelectedIndex = iIdx
            End If

        Next iIdx

    End Sub

    Dim m_sRemoteInterface As String
    Dim m_sCommPort As String
    Dim m_sSerialRate As String


    ''' <summary>
    ''' The order is: read the three settings, close the port, let the user edit them, reopen the
    ''' port, write them, send the LAN reset, then poll until the instrument answers again.
    ''' </summary>
    Private Sub cmdTcpIpSetting_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdTcpIpSetting.Click
        Dim frm As frmIPConfig
        Dim trans As New TASTransaction
        Dim ifc As New TASInterface
        Dim re As New System.Text.RegularExpressions.Regex("[0-9]*\.[0-9]*\.[0-9]*\.[0-9]*")
        Dim m As System.Text.RegularExpressions.Match
        Dim intPortNumber As Integer
        Dim strIPAddress As String
        Dim strSubnetMask As String
        Dim strGatewayAddress As String
        Dim strResp As String
        Dim count As Integer

        count = 0
        cmdTcpIpSetting.Enabled = False
        ' Grows the client area from the 206 pixels set at load to 262, showing the controls that
        ' sit below the original edge.
        Me.Height = Me.Height - Me.ClientSize.Height + 262
        Timer1.Enabled = True
        cmbCommPort.Enabled = False
        cmdTcpIpSetting.Enabled = False
        cmdCancel.Enabled = False
        lblProgress.Text = "Attempting to open the serial port..."
        Try
            ' Any other text only shows a message, and openPort still runs with whatever port ifc
            ' already holds.
            Select Case cmbCommPort.Text
                Case "COM1"
                    ifc.CommPort = CommPorts.CommPort1
                Case "COM2"
                    ifc.CommPort = CommPorts.CommPort2
                Case "COM3"
                    ifc.CommPort = CommPorts.CommPort3
                Case "COM4"
                    ifc.CommPort = CommPorts.CommPort4
                Case Else
                    MsgBox("IPConfig Error: Unknown COM Port:" & m_sCommPort)
            End Select
            ifc.commMode = CommModes.SerialPort
            ifc.BitRate = BitRates.Bit_115200
            ifc.DataBits = DataBitValues.DataBits8
            ifc.StopBits = StopBitValues.StopBits1
            ifc.Parity = ParityValues.PARITY_NONE
            ' This prompt is the text that ends each reply. The exact timeout message checked at
            ' the reset step comes from waiting for it.
            ifc.RespTerm = "SR5500>"
            ifc.RemoveExtraChar = True
            ifc.openPort()

            'Get the current IP Address setting
            lblProgress.Text = "Attempting to retrieve TCP/IP settings..."
            ' The transaction object is reused, so this timeout and RespExpect also apply to the
            ' subnet and gateway queries that follow.
            trans.RespTimeout = TimeoutValues.Tout_10
            trans.RespExpect = True
            trans.cmd = "comm:lan:ipad?"
            ifc.Transact(trans)
            strIPAddress = trans.resp
            m = re.Match(strIPAddress)
            If m.Success Then
                strIPAddress = strIPAddress.Substring(m.Index, m.Length)
            Else
                strIPAddress = "0.0.0.0"
            End If

            'Get the current Subnet setting
            trans.cmd = "comm:lan:smas?"
            ifc.Transact(trans)
            strSubnetMask = trans.resp
            m = re.Match(strSubnetMask)
            If m.Success Then
                strSubnetMask = strSubnetMask.Substring(m.Index, m.Length)
            Else
                strSubnetMask = "0.0.0.0"
            End If

            'Get the current Gateway setting
            trans.cmd = "comm:lan:gat?"
            ifc.Transact(trans)
            strGatewayAddress = trans.resp
            m = re.Match(strGatewayAddress)
            If m.Success Then
                strGatewayAddress = strGatewayAddress.Substring(m.Index, m.Length)
            Else
                strGatewayAddress = "0.0.0.0"
            End If

            lblProgress.Text = "Closing port..."
            ' The port is closed before the edit dialog opens, so it is not held while the user
            ' types.
            ifc.closePort()
            lblProgress.Text = "TCP/IP Settings were retrieved successfully."
            ProgressBar1.Value = ProgressBar1.Maximum
            Timer1.Enabled = False

            frm = New frmIPConfig(strIPAddress, strSubnetMask, strGatewayAddress)

            ' On cancel the Finally block still re-enables the controls, closes the port again and
            ' clears the bar.
            If (frm.ShowDialog <> DialogResult.OK) Then

                lblProgress.Text = "Done."
                Exit Sub

            End If

            'Send IP Address setting
            strIPAddress = frm.IPAddr
            ' These loops only write the value to the trace once per unit index, from 0 to
            ' NumberOfUnits - 1; nothing is sent to the instrument here.
            For intPortNumber = 0 To (MainMod.NumberOfUnits - 1) Step 1

                Call Utilities.Trace(intPortNumber, True, strIPAddress, Utilities.TraceLevels.Medium)

            Next 'intPortNumber

            'Send Subnet Mask setting
            strSubnetMask = frm.Subnet
            For intPortNumber = 0 To (MainMod.NumberOfUnits - 1) Step 1

                Call Utilities.Trace(intPortNumber, True, strSubnetMask, Utilities.TraceLevels.Medium)

            Next 'intPortNumber

            'Send Gateway Address setting
            strGatewayAddress = frm.Gateway
            For intPortNumber = 0 To (MainMod.NumberOfUnits - 1) Step 1

                Call Utilities.Trace(intPortNumber, True, strGatewayAddress, Utilities.TraceLevels.Medium)

            Next 'intPortNumber



            ProgressBar1.Value = 0
            'Send the new settings
            Timer1.Enabled = True
            lblProgress.Text = "Attempting to open the serial port..."
            ifc.openPort()
            lblProgress.Text = "Sending new TCP/IP Settings to the remote instrument..."
            trans.RespTimeout = TimeoutValues.Tout_10
            trans.RespExpect = True
            trans.cmd = "comm:lan:ipad """ & strIPAddress & """"
            For intPortNumber = 0 To (MainMod.NumberOfUnits - 1) Step 1

                Call Utilities.Trace(intPortNumber, True, trans.cmd, Utilities.TraceLevels.Medium)

            Next 'intPortNumber
            ifc.Transact(trans)
            strResp = trans.resp

            ' The accepted address is stored as soon as the IP command completes, before the
            ' subnet and gateway are sent. Pressing Cancel afterwards returns Yes to the caller.
            IPAddConfig = strIPAddress
            cmdCancel.DialogResult = DialogResult.Yes

            trans.cmd = "comm:lan:smas """ & strSubnetMask & """"
            For intPortNumber = 0 To (MainMod.NumberOfUnits - 1) Step 1

                Call Utilities.Trace(intPortNumber, True, trans.cmd, Utilities.TraceLevels.Medium)

            Next 'intPortNumber
            ifc.Transact(trans)
            strResp = trans.resp

            trans.cmd = "comm:lan:gat """ & strGatewayAddress & """"
            For intPortNumber = 0 To (MainMod.NumberOfUnits - 1) Step 1

                Call Utilities.Trace(intPortNumber, True, trans.cmd, Utilities.TraceLevels.Medium)

            Next 'intPortNumber
            ifc.Transact(trans)
            strResp = trans.resp

            lblProgress.Text = "TCP/IP Configuration commands were sent."
            Timer1.Enabled = False
            ProgressBar1.Value = ProgressBar1.Maximum

            'Reset the instrument
            lblProgress.Text = "Resetting the SR5500..."
            ProgressBar1.Value = 0
            ' With one tick per second, a maximum of 120 gives the instrument about two minutes to
            ' reboot before the wait loop gives up.
            ProgressBar1.Maximum = 120
            Timer1.Enabled = True

            trans.RespTimeout = TimeoutValues.Tout_10
            trans.cmd = "comm:lan:init"
            For intPortNumber = 0 To (MainMod.NumberOfUnits - 1) Step 1

                Call Utilities.Trace(intPortNumber, True, trans.cmd, Utilities.TraceLevels.Medium)

            Next 'intPortNumber

            ' The reset drops the link, so a missing response terminator is expected and ignored.
            ' The message is compared as an exact string, so any other error text aborts with the
            ' bar filled.
            Try
                ifc.Transact(trans)

            Catch m_Exception As Exception
                If (m_Exception.Message = "Response terminator not received in timeout period.") Then



                Else 'the error is something else so dont frustrate the user with another prompt when it didn't even reset
                    Timer1.Enabled = False
                    ProgressBar1.Value = ProgressBar1.Maximum
                    MsgBox("An unexpected error occurred during serial communications with the SR5500:" & vbCrLf & vbCrLf & m_Exception.Message)
                    Exit Sub

                End If 'look for the bad one

            End Try 'Reset

            ' Each pass sends "err?". The first reply that arrives without an exception ends the
            ' loop. Failures keep retrying until Timer1_Tick has filled the bar.
            Do 'Wait for the instrument to reboot before moving forward

                count += 1
                lblProgress.Text = "Resetting the SR5500(" & count.ToString & ")..."

                trans.RespTimeout = TimeoutValues.Tout_10
                trans.cmd = "err?"
                For intPortNumber = 0 To (MainMod.NumberOfUnits - 1) Step 1

                    Call Utilities.Trace(intPortNumber, True, trans.cmd, Utilities.TraceLevels.Medium)

                Next 'intPortNumber

                Try
                    ifc.Transact(trans)
                    strResp = trans.resp
                    Exit Do

                Catch m_Exception As Exception

                    ' With a maximum of 120, this happens after 120 ticks. Until then a failed
                    ' poll just starts another pass.
                    If ProgressBar1.Value = ProgressBar1.Maximum Then

                        MsgBox("Could not regain serial communications with the SR5500 within the timeout period.  Try cycling power in the instrument and try to reconnect after the instrument reboots.  If that fails, please contact Example Technical Support at (555) 555-0100")
                        Exit Sub

                    End If 'the counter has expired so stop the syncing and notify the user

                End Try 'get the error code from the reboot

            Loop

            Timer1.Enabled = False
            ProgressBar1.Value = ProgressBar1.Maximum
            lblProgress.Text = "The SR5500 has successfully been reset."

            MsgBox("The TCP/IP settings of the SR5500 have been configured successfully.")
        Catch m_Exception As Exception
            Timer1.Enabled = False
            ProgressBar1.Value = ProgressBar1.Maximum
            MsgBox("An error occurred during serial communications with the SR5500:" & vbCrLf & vbCrLf & m_Exception.Message)


        Finally
            ' This also runs on every Exit Sub path, so the controls are re-enabled, the port is
            ' closed and the bar is cleared however the handler ends.
            cmbCommPort.Enabled = True
            cmdTcpIpSetting.Enabled = True
            cmdCancel.Enabled = True
            ifc.closePort()
            Timer1.Enabled = False
            ProgressBar1.Value = 0
        End Try

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Steps by one and stops the timer at the maximum, so Value never goes past Maximum. For
        ' example, with a maximum of 40 the timer stops after 40 ticks.
        If (ProgressBar1.Value < ProgressBar1.Maximum) Then

            ProgressBar1.Value = ProgressBar1.Value + 1

        Else
            Timer1.Enabled = False

        End If
    End Sub

    Dim m_IpAddress As String
    Dim m_bSetEnable As Boolean = False
    Const ETHERNET_MODE As Integer = 0
    Const SERIAL_MODE As Integer = 1
    Dim m_sCommMode As String = "Ethernet"
    Dim m_sBaudRate As String = "1"

    ''' <summary>
    ''' Backed by m_IpAddress. It is set at load from the API interface and again after the new IP
    ''' address is sent.
    ''' </summary>
    Friend Property IPAddConfig() As String
        Get
            Return (m_IpAddress)
        End Get
        Set(ByVal Value As String)
            m_IpAddress = Value
        End Set
    End Property


End Class
