' Delivers a service-agreement password to a unit, either over a serial COM port or through the
' existing hardware-manager connection. The password comes from a wce*.txt file in the working
' directory or from the text box, and the radio buttons choose the source and control whether Send
' is enabled. On Send, getFirmVer reads the firmware version first (an identification query over
' serial, or a parameter over the network), and only a version whose digits form a number above
' 101 goes on. Then the password command and an error query are sent, and the replies are searched
' for an invalid-password message. While this runs the controls are disabled and a one-second
' timer advances the progress bar; the Finally block restores the controls.
Imports System
Imports System.IO
Imports Miroria.TASCommunications
Imports Miroria.WirelessChEmulator

Public Class frmPasswordUtility
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Used on the network path to read the firmware-version parameter and look up the unit object
    ''' by index, and to supply the current unit number to the unit combo.
    ''' </summary>
    Private m_APIInterface As APIInterface
    ''' <summary>
    ''' Its IsConnected state decides whether the network path may be used and whether a reconnect
    ''' is offered after success; the reconnect also goes through it.
    ''' </summary>
    Private m_HardwareManager As clsHardwareManager

    ''' <summary>
    ''' Only stores the collaborators after designer setup; no communication happens until Send is
    ''' clicked.
    ''' </summary>
    Public Sub New(ByVal objAPIInterface As APIInterface, ByVal objHardwareManager As clsHardwareManager)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        m_APIInterface = objAPIInterface
        m_HardwareManager = objHardwareManager

    End Sub

    ''' <summary>
    ''' Opens "&lt;current directory&gt;\&lt;fname&gt;.txt" (fname is a list entry shown without its
    ''' extension) and scans for the first line starting with "Password:". That line must be exactly
    ''' 26 characters; e.g. "Password: 0123456789ABCDEF" returns "0123456789ABCDEF". FileMode.Open
    ''' throws if the file is gone.
    ''' </summary>
    Private Function extractPasswordFromFile(ByVal fname As String) As String
        Dim psw As String
        Dim FileStream As New System.IO.FileStream(System.IO.Directory.GetCurrentDirectory & "\" & fname & ".txt", _
            FileMode.Open)
        Dim streamReader As New System.IO.StreamReader(FileStream)
        Dim line As String
        line = streamReader.ReadLine()
        Do Until line Is Nothing
            If (line.StartsWith("Password:")) Then
                ' 26 = 9 characters for "Password:" + 1 space + 16 password characters; any other
                ' length shows the format message and ends the scan with psw unset.
                If (line.Length <> 26) Then
                    MsgBox("The password line within this file has an incorrect format.  Please make sure it is the string 'Password:' followed by a space character followed by a 16-digit password.")
                    Exit Do
                End If
                ' Index 10 skips the label and the space.
                psw = line.Substring(10, 16)
                Exit Do
            End If
            line = streamReader.ReadLine()
        Loop
        streamReader.Close()
        FileStream.Close()
        ' psw is Nothing when no line matched or the length was wrong, and Nothing compares equal
        ' to "" in VB, so both cases show this message; the caller's empty check then stops the
        ' send.
        If (psw = "") Then
            MsgBox("The password could not be extracted from this file:  no password line could be found.  This file is either corrupt or not a supported password file.")
        End If
        Return psw
    End Function

    Private Sub frmPasswordUtility_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Shrinks the window so its client area ends 8 pixels below Cancel, which hides the
        ' progress area; Height minus ClientSize.Height is the border and title thickness.
        ' getFirmVer enlarges it again.
        Me.Height = cmdCancel.Top + cmdCancel.Height + 8 + (Me.Height - Me.ClientSize.Height)

        Utilities.CenterPopScreen(Me)

        Timer1.Enabled = False
        ' With a 1000 ms tick and a maximum of 40, the bar fills in about 40 seconds unless a
        ' finished operation sets it full first.
        Timer1.Interval = 1000
        ProgressBar1.Maximum = 40

        rbtSerialPort.Checked = True

        cmbcUnitNum.ParmName = "Unit Number"
        cmbcUnitNum.ParmID = "UnitNum"
        cmbcUnitNum.ValidateExternal = True

        ' Password files are matched as wce*.txt in the same directory extractPasswordFromFile
        ' reads from.
        Dim psFiles = Directory.GetFiles(System.IO.Directory.GetCurrentDirectory(), "wce*.txt")
        Dim i As Integer

        '
        ' Populate ports combo
        '
        cmbPorts.Items.Clear()
        cmbPorts.Items.Add("COM1")
        cmbPorts.Items.Add("COM2")
        cmbPorts.Items.Add("COM3")
        cmbPorts.Items.Add("COM4")
        cmbPorts.SelectedIndex = 0

        '
        ' Populate Files list
        '
        lstFoundFiles.Items.Clear()
        ' GetUpperBound(0) = -1 means the array is empty. With no files and no typed text, sending
        ' is blocked and typed entry is selected, which raises rbn_CheckedChanged.
        If ((psFiles.GetUpperBound(0) = -1) And (txtbPassword.Text.Trim() = "")) Then
            lstFoundFiles.Items.Add("No password files were found.")
            cmdSend.Enabled = False
            cmbPorts.Enabled = False
            rbnPassword.Checked = True
        Else
            For i = 0 To psFiles.GetUpperBound(0)
                lstFoundFiles.Items.Add(Path.GetFileNameWithoutExtension(psFiles(i)))
            Next i
            ' Checking rbnFoundFiles raises rbn_CheckedChanged, which rescans the directory and
            ' sets Send and the port combo accordingly.
            lstFoundFiles.SelectedIndex = 0
            rbnFoundFiles.Checked = True
        End If

    End Sub

    Private Sub cmdSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSend.Click
        Dim firm As String
        Dim firmVer As Integer
        Dim tas As New TASTransaction
        Dim t As New TASInterface
        Dim batchResult As String = ""
        Dim serialResult As String = ""
        Dim pswd As String
        Dim foundFiles As Boolean
        Dim pswOption As Boolean

        ' Checked before any control is disabled, so leaving here needs no UI restore.
        If (rbtEthernetConn.Checked = True And m_HardwareManager.IsConnected = False) Then
            MessageBox.Show("Please connect to the unit and then upgrade the password or upgrade the password via serial port", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        '
        ' First check which radio option is selected
        '
        If (rbnFoundFiles.Checked) Then
            ' The list shows names without ".txt"; extractPasswordFromFile adds it back.
            pswd = extractPasswordFromFile(CType(lstFoundFiles.SelectedItem, String))
        ElseIf (rbnPassword.Checked) Then
            If (txtbPassword.Text.Trim() = "") Then
                pswd = ""
            Else
                ' Typed passwords are trimmed and upper-cased; file passwords are used as read.
                pswd = txtbPassword.Text.Trim().ToUpper()
            End If
        End If
        ' Remembered so the Finally block can restore the radio selection after re-enabling the
        ' buttons.
        foundFiles = rbnFoundFiles.Checked
        pswOption = rbnPassword.Checked

        '
        ' Check for password validity
        '
        If (pswd = "") Then
            MessageBox.Show("Please enter a valid password", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Controls stay disabled while the unit is contacted; every exit from the Try below,
        ' including the early Exit Sub calls, reaches the Finally that enables them again.
        lstFoundFiles.Enabled = False
        rbnFoundFiles.Enabled = False
        rbnPassword.Enabled = False
        txtbPassword.Enabled = False
        cmbPorts.Enabled = False
        cmdSend.Enabled = False
        cmdCancel.Enabled = False
        grpbUPVia.Enabled = False

        '
        ' Send the command to the SR5500
        '
        Try
            '
            ' Check the unit's firmware revision--if less than 1.02 refuse to accept
            ' password.
            '
            firm = getFirmVer()
            ' An empty result means getFirmVer already reported the failure.
            If (firm = "") Then
                Exit Sub
            End If
            ' Takes the text between the last comma and the last period of the reply. E.g.
            ' "...,1.02.5" gives "1.02", which becomes 102 and passes; "...,1.01.0" gives 101 and
            ' is refused. Non-numeric text makes CInt throw into the Catch below.
            firm = firm.Substring(firm.LastIndexOf(",") + 1, firm.LastIndexOf(".") - firm.LastIndexOf(",") - 1)
            firmVer = CInt(firm.Replace(".", ""))
            If (firmVer <= 101) Then
                MessageBox.Show("Please upgrade your Firmware before entering the Annual Service Agreement(ASA) password", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            '
            ' Start progress bar
            '
            Timer1.Enabled = True

            '
            ' Establish connection and send command
            '
            If rbtSerialPort.Checked = True Then

                lblProgress.Text = "Attempting to open serial port..."
                ' Same port mapping as in getFirmVer; an unknown name only shows a message and the
                ' open is still attempted.
                Select Case (cmbPorts.Text)
                    Case "COM1" : t.CommPort = CommPorts.ComPort1
                    Case "COM2" : t.CommPort = CommPorts.ComPort2
                    Case "COM3" : t.CommPort = CommPorts.ComPort3
                    Case "COM4" : t.CommPort = CommPorts.ComPort4
                    Case Else : MsgBox("IPConfig Error: Unknown COM Port:" + cmbPorts.Text)
                End Select
                t.commMode = CommModes.SerialComm
                t.BitRate = BitRates.BR115200
                t.DataBits = DataBitValues.Bit8
                t.StopBits = StopBitValues.Bit1
                t.Parity = ParityValues.ParityNone
                ' A reply is taken as complete when the unit's prompt text arrives.
                t.RespTerm = "SR5500>"
                t.RemoveExtraChar = True
                t.openPort()

                lblProgress.Text = "Sending password command..."
                tas.RespTimeout = TimeoutValues.TIMEOUT_10
                tas.RespExpect = True
                ' The password is sent inside double quotes.
                tas.cmd = "supp:pass " + """" + pswd + """"
                ' The command is traced once for every unit index.
                For k As Integer = 0 To NumberOfUnits - 1
                    Call Utilities.Trace(k, True, tas.cmd)
                Next
                ' The password command's reply is kept in batchResult before the same transaction
                ' object is reused for the error query, whose reply ends up in serialResult.
                t.Transact(tas)
                batchResult = tas.resp
                tas.cmd = "err? "
                For k As Integer = 0 To NumberOfUnits - 1
                    Call Utilities.Trace(k, True, tas.cmd)
                Next
                t.Transact(tas)

                lblProgress.Text = "Closing port..."
                t.closePort()
                serialResult = tas.resp

            ElseIf (rbtEthernetConn.Checked = True) Then
                lblProgress.Text = "Sending password command..."
                ' The unit is picked by the combo's zero-based index.
                Dim Unit As Miroria.WirelessChEmulator.SR5500 = CType(m_APIInterface.Fader.Unit(cmbcUnitNum.SelectedIndex), Miroria.WirelessChEmulator.SR5500)
                Unit.PerformCmdIO() ' Setup the send and receive queues

                Unit.EnqueueAndSendCmd("supp:pass  """ + pswd + """")
                Utilities.Trace(cmbcUnitNum.SelectedIndex, True, "supp:pass " + """" + pswd + """")
                batchResult = m_HardwareManager.APIInterface.EnqueueAndSendCmd("err?", cmbcUnitNum.SelectedIndex) ' The first result returned from this error query might be from a previous command.
                Utilities.Trace(cmbcUnitNum.SelectedIndex, True, "err?")

            End If

            '
            ' Stop progress bar
            '
            ProgressBar1.Value = ProgressBar1.Maximum
            Timer1.Enabled = False

            '
            ' Analyze results
            '
            If (((batchResult.IndexOf("Invalid ASA password")) <> -1) Or (serialResult.IndexOf("Invalid ASA password") <> -1)) Then
                MessageBox.Show("You have entered an invalied ""Annual Service Agreement(ASA) Password""" + vbCrLf + "SR5500 unit will switch back to the old password", "Invalid Annual Service Agreement(ASA) Password", MessageBoxButtons.OK, MessageBoxIcon.Error)

            ElseIf (m_HardwareManager.IsConnected = True) Then
                Dim msg As DialogResult = MessageBox.Show("The password " + """" + pswd + """" + " has been successfully sent to the unit." + vbCrLf + "In order for this to take effect, you have to reconnect to the unit." + vbCrLf + "Do you want to reconnect at this time?", "Password", MessageBoxButtons.YesNo, MessageBoxIcon.Information)

                If (msg = Windows.Forms.DialogResult.Yes) Then
                    ' Reconnect errors are handled here, so they are not reported as a
                    ' communication failure by the outer Catch.
                    Try
                        m_HardwareManager.Disconnect()

                        m_HardwareManager.Connect()

                    Catch ex As Exception
                        Dim msg1 As String = "An unexpected error occurred during reconnection: " + vbCrLf + ex.Message + vbCrLf + vbCrLf + "Please restart the whole application(Testkit) and try to connect"
                        MessageBox.Show(msg1, "Error", MessageBoxButtons.OK)
                    End Try
                ElseIf msg = Windows.Forms.DialogResult.No Then
                    ' Nothing to do 
                End If
            Else
                MessageBox.Show("The password " + """" + pswd + """" + " has been successfully sent to the unit.", "Password", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            '
            ' Done.
            '
            lblProgress.Text = "Done."

        Catch ex As Exception
            Timer1.Enabled = False
            ' The unit's rejection can also arrive as an exception message, and it is shown with
            ' the same dialog as a rejected reply.
            If (ex.Message.IndexOf("Invalid ASA password") <> -1) Then
                MessageBox.Show("You have entered an invalied ""Annual Service Agreement(ASA) Password""" + vbCrLf + "SR5500 unit will switch back to the old password", "Invalid Annual Service Agreement(ASA) Password", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MsgBox("An error occurred during communications with the SR5500:" + vbCrLf + vbCrLf + ex.Message)
            End If

            lblProgress.Text = "There were errors."
            cmdSend.Enabled = False

        Finally
            ' Closes the serial interface on every way out of the Try, including early exits and
            ' errors.
            If (rbtSerialPort.Checked = True) Then
                t.closePort()
            End If

            ProgressBar1.Value = 0
            Timer1.Enabled = False
            lstFoundFiles.Enabled = True
            rbnFoundFiles.Enabled = True
            rbnPassword.Enabled = True
            ' Setting the opposite value and then the saved one makes CheckedChanged fire, so
            ' rbn_CheckedChanged re-applies the enabled state of the list, text box, port combo
            ' and Send.
            rbnFoundFiles.Checked = Not (foundFiles)
            rbnFoundFiles.Checked = foundFiles
            rbnPassword.Checked = pswOption
            cmbPorts.Enabled = True
            cmdSend.Enabled = True
            cmdCancel.Enabled = True
            grpbUPVia.Enabled = True

            ' After the first attempt the button is relabeled, since nothing remains to cancel.
            cmdCancel.Text = "Close"
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Closing ends ShowDialog, and the caller disposes the form. Disposing it here, inside its
        ' own modal loop, leaves Mono's Application.Run unable to return when the program exits.
        Me.Close()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Advances one step per tick and switches itself off at the maximum.
        If (ProgressBar1.Value < ProgressBar1.Maximum) Then
            ProgressBar1.Value += 1
        Else
            Timer1.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Shared by both source buttons; unchecking also raises CheckedChanged, so only the button
    ''' becoming checked is acted on.
    ''' </summary>
    Private Sub rbn_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbnPassword.CheckedChanged, rbnFoundFiles.CheckedChanged
        Dim psFiles As String()
        Dim rdBtn As RadioButton = CType(sender, RadioButton)

        If (rdBtn.Checked) Then
            If (CType(sender, RadioButton) Is rbnPassword) Then
                txtbPassword.Enabled = True
                lstFoundFiles.Enabled = False
                ' In typed mode the file list is cleared of selection and greyed out.
                lstFoundFiles.SelectedItem = Nothing
                lstFoundFiles.BackColor = SystemColors.Control
                If (txtbPassword.Text.Trim() = "") Then
                    cmdSend.Enabled = False
                    cmbPorts.Enabled = False
                Else
                    cmdSend.Enabled = True
                    cmbPorts.Enabled = True
                End If
            ElseIf (CType(sender, RadioButton) Is rbnFoundFiles) Then
                ' Rescans the directory each time the file source is chosen, so Send reflects the
                ' files present now.
                psFiles = Directory.GetFiles(System.IO.Directory.GetCurrentDirectory(), "wce*.txt")
                txtbPassword.Enabled = False
                lstFoundFiles.Enabled = True
                lstFoundFiles.SelectedIndex = 0
                lstFoundFiles.BackColor = SystemColors.Window
                If (psFiles.GetUpperBound(0) = -1) Then
                    cmdSend.Enabled = False
                    cmbPorts.Enabled = False
                Else
                    lstFoundFiles.SelectedIndex = 0
                    cmdSend.Enabled = True
                    cmbPorts.Enabled = True
                End If
            Else
                MessageBox.Show(Me, "Error :" + vbCrLf + "You didn't select any of the password options" + vbCrLf + "Please select one of the options", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub

    ''' <summary>
    ''' Enlarges the window to show the progress bar, then returns the raw identification reply over
    ''' serial or the firmware parameter over the network. A serial error returns "". When the
    ''' network path is not connected or fails, the value stays Nothing, which the caller's
    ''' empty-string test treats the same way.
    ''' </summary>
    Private Function getFirmVer() As String
        Dim firmVer As String

        Me.Height = ProgressBar1.Top + ProgressBar1.Height + 8 + (Me.Height - Me.ClientSize.Height)

        Timer1.Enabled = True
        lblProgress.Text = "Attempting to open serial port..."

        If rbtSerialPort.Checked = True Then
            Dim tas As New TASTransaction
            Dim t As New TASInterface
            Try

                Select Case (cmbPorts.Text)
                    Case "COM1" : t.CommPort = CommPorts.ComPort1
                    Case "COM2" : t.CommPort = CommPorts.ComPort2
                    Case "COM3" : t.CommPort = CommPorts.ComPort3
                    Case "COM4" : t.CommPort = CommPorts.ComPort4
                    Case Else : MsgBox("IPConfig Error: Unknown COM Port:" + cmbPorts.Text)
                End Select
                t.commMode = CommModes.SerialComm
                t.BitRate = BitRates.BR115200
                t.DataBits = DataBitValues.Bit8
                t.StopBits = StopBitValues.Bit1
                t.Parity = ParityValues.ParityNone
                t.RespTerm = "SR5500>"
                t.RemoveExtraChar = True
                t.openPort()

                lblProgress.Text = "Checking the Firmware Version..."
                tas.RespTimeout = TimeoutValues.TIMEOUT_10
                tas.RespExpect = True

                ' *idn? is the standard SCPI identification query; cmdSend_Click parses the
                ' version out of its comma-separated reply.
                tas.cmd = "*idn? "
                For k As Integer = 0 To NumberOfUnits - 1
                    Utilities.Trace(k, True, tas.cmd)
                Next
                t.Transact(tas)
                firmVer = tas.resp


                '
                ' Stop progress bar
                '
                ProgressBar1.Value = ProgressBar1.Maximum
                Timer1.Enabled = False

                lblProgress.Text = "Closing port..."
                t.closePort()

            Catch ex As Exception
                Timer1.Enabled = False
                MessageBox.Show("An error occurred during serial communications with the SR5500:" + vbCrLf + """Please check your connection""" + vbCrLf + vbCrLf + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                lblProgress.Text = "There were errors."
                cmdSend.Enabled = False
                firmVer = ""
            Finally

                ProgressBar1.Value = 0
                Timer1.Enabled = False
                t.closePort()
            End Try
        End If


        If (rbtEthernetConn.Checked = True) Then

            Try
                If (m_HardwareManager.IsConnected = False) Then
                    MessageBox.Show("Please connect to the unit and then upgrade the password or upgrade the password via serial port", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    ' Leaves the Try with no version set.
                    Exit Try
                End If

                lblProgress.Text = "Checking the Firmware Version..."

                ' Reads the firmware version of the unit selected in the unit combo.
                firmVer = m_APIInterface.Parameter("FaderFirmwareVersion", cmbcUnitNum.SelectedIndex)

            Catch ex As Exception
                Utilities.MiroriaErrorMessage(cmbcUnitNum.SelectedIndex, ex.ToString, True, ex.ToString)
            End Try

        End If

        lblProgress.Text = "Getting ready to send the password..."
        Return firmVer
    End Function

    Private Sub txtbPassword_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtbPassword.TextChanged
        ' Non-blank text enables Send; clearing the box leaves it enabled, and the empty check in
        ' cmdSend_Click stops the send.
        If ((txtbPassword.Text.Trim() <> "")) Then
            cmdSend.Enabled = True
            cmbPorts.Enabled = True

        End If
    End Sub

    Private Sub rbtConnection_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtEthernetConn.CheckedChanged, rbtSerialPort.CheckedChanged

        ' Only the settings group of the chosen connection type can be edited.
        grpbSP.Enabled = rbtSerialPort.Checked
        grpbEC.Enabled = rbtEthernetConn.Checked

    End Sub

#Region " Unit Num Combo Event Handlers "
    ''' <summary>
    ''' Fills the combo with one-based labels, e.g. 3 units give "1", "2", "3"; SelectedIndex is
    ''' then the zero-based unit index used elsewhere.
    ''' </summary>
    Private Sub cmbcUnitNum_ParamListRequested(ByVal sender As Object, ByVal e As TestKitCustomControlLib.ParamListRequestedEventArgs) Handles cmbcUnitNum.ParamListRequested
        Dim NumOfUnitData(NumberOfUnits - 1) As String
        For i As Integer = 0 To NumberOfUnits - 1
            NumOfUnitData(i) = (i + 1).ToString
        Next
        e.List = NumOfUnitData
    End Sub

    Private Sub cmbcUnitNum_ParamValueRequested(ByVal sender As Object, _
                                                ByVal e As TestKitCustomControlLib.ParamValueRequestedEventArgs) Handles cmbcUnitNum.ParamValueRequested
        ' Shows the zero-based current unit as a one-based label, e.g. 0 becomes "1".
        e.Value = (m_APIInterface.UnitNum + 1).ToString()
    End Sub
#End Region
End Class
