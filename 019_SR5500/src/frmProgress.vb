' Shows the progress and outcome of an autoset run for one channel of a unit, driven by the
' hardware manager's AutoSetProgressUpdate event. Events may arrive on another thread, so they are
' moved onto the form's thread before they update the progress bar, the status label and the
' cancel button. The shared flags m_bIsPerformingAutoset and m_bAbortAutoset decide whether a
' button click cancels the run, only repeats the abort message, or exits. Every way out goes
' through CloseForm, which restarts the real-time threads, refreshes the channel's fields on the
' main form, logs the unit's error reply and releases the main form's UI lock.
Option Strict On
Option Explicit On
Imports System
Imports SR5500.Utilities
Imports Miroria.WirelessChEmulator.Errors
Imports System.Threading
Public Class frmProgress

    ''' <summary>
    ''' iChanIndex is zero-based and selects which main-form fields CloseForm refreshes; UnitNumber
    ''' tags every trace and error message.
    ''' </summary>
    Public Sub New(ByVal iChanIndex As Integer, ByVal objHardwareManager As clsHardwareManager, _
                    ByVal UnitNumber As Integer)

		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()
        m_iUnitNum = UnitNumber

        'Save these off for later use
        m_iChanIndex = iChanIndex
        ' Assigning the WithEvents field is what subscribes this form to AutoSetProgressUpdate, so
        ' no progress event reaches the form before this line.
        m_HardwareManager = objHardwareManager
    End Sub

#Region " Member Variables & Constnats"
    Private WithEvents m_HardwareManager As clsHardwareManager
    ''' <summary>
    ''' Raised while Load runs so that progress events arriving during initialisation are dropped.
    ''' </summary>
    Private m_bDisableEvents As Boolean = False
    ''' <summary>
    ''' Stays True until a terminal status arrives; after that the cancel button acts as Exit.
    ''' </summary>
    Private m_bIsPerformingAutoset As Boolean = True
    ''' <summary>
    ''' Set by the first abort click so that a second click only repeats the "Aborting" message.
    ''' </summary>
    Private m_bAbortAutoset As Boolean = False
    Private m_iChanIndex As Integer


    ''' <summary>
    ''' Caption the cancel button gets once the run ends; the ampersand makes x its access key.
    ''' </summary>
    Private Const AUTOSET_COMPLETE As String = "E&xit"
    Private m_iUnitNum As Integer
#End Region

#Region "User Event handlers"
    Private Sub frmProgress_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_bDisableEvents = True

        ' The index is zero-based, so index 0 gives the title "Channel 1 Autoset Status".
        Me.Text = "Channel " & CStr(m_iChanIndex + 1) & " Autoset Status"

        'Center the form
        CenterPopScreen(Me)

        m_bDisableEvents = False

    End Sub

    Private Sub cmdCancelAutoset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelAutoset.Click
        Try
            If m_bIsPerformingAutoset And Not m_bAbortAutoset Then
                'User has clicked on ABORT
                m_bAbortAutoset = True
                ' If the driver reports any status other than not executed, the run is cancelled
                ' and the form waits for the aborted event to offer Exit; otherwise there is
                ' nothing to cancel and the form closes at once.
                If m_HardwareManager.APIInterface.Parameter("AsyncInfoCmdStatus", -1) <> FaderAsyncInfoCmdStatusToString(Miroria.WirelessChEmulator.DriverFunction.CommandStatusType.csNotExecuted) Then
                    m_HardwareManager.CancelAutoset()
					lblAutosetStatus.Text = "Aborting ..."
					cmdCancelAutoset.Enabled = False
				Else
                    'Autoset was never activated
                    cmdCancelAutoset.Enabled = False
					CloseForm()
                End If
            ElseIf m_bIsPerformingAutoset And m_bAbortAutoset Then
                'User has clicked on ABORT
				lblAutosetStatus.Text = "Aborting ..."
				cmdCancelAutoset.Enabled = False

				'The "Abort" button has been replaced with an "Exit" button
			Else
				' Reached only after a terminal status cleared m_bIsPerformingAutoset, when the
				' button reads Exit.
				cmdCancelAutoset.Enabled = False
				CloseForm()
			End If
		Catch ex As Exception
			' Any failure is shown and the form still closes, so the dialog cannot stay open with
			' no way out.
			MessageBox.Show(ex.ToString() & vbCrLf & ex.StackTrace)
			CloseForm()
		End Try
	End Sub
#End Region

#Region " Framework Interface - Event Handlers"
    Private Sub m_HardwareManager_AutoSetProgressUpdate(ByVal sender As Object, ByVal args As Miroria.WirelessChEmulator.DriverFunction.AutosetProgressEventArgs) _
        Handles m_HardwareManager.AutoSetProgressUpdate
        Dim i As Integer, S As String, Status As String
        Dim S1() As String
        Dim instrError As InstrCmdException
        Dim Counter As Integer
        Dim ErrorList As ArrayList
        Dim MiroriaEx As MiroriaException
        Dim Status2 As Miroria.WirelessChEmulator.DriverFunction.CommandStatusType
        ' The driver reports from its timer thread; the form changes and closes on its own thread.
        If InvokeRequired Then
            ' Re-enters this handler on the form's thread with the same arguments and returns at
            ' once; without it, control updates and CloseForm would run on the driver's thread.
            BeginInvoke(New clsHardwareManager.AutoSetProgressUpdateEventHandler(AddressOf m_HardwareManager_AutoSetProgressUpdate), sender, args)
            Exit Sub
        End If
		If m_bDisableEvents Then Exit Sub
		'Display the appropriate message in the progress bar component
		With args
			Try
				'Check to see that the Value is within the bounds of the progress bar
				If args.PercentComplete >= 0 And args.PercentComplete <= 100 Then
					' A value outside 0 to 100 would make the Value setter throw, so it is
					' reported instead and processing continues.
					progAutoSet.Value = CInt(args.PercentComplete)
				Else
					MiroriaErrorMessage(m_iUnitNum, "Fatal Autoset Error has Occured" & vbCrLf & _
								 "Autoset Could not be performed", True, args.ToString(), "")
				End If

                If progAutoSet Is Nothing Then
                    Exit Sub
                End If

                S = .Message
                Status = ""
                ' A one-element array with UBound 0 marks that no error lines were collected; the
                ' app-error branch tests this.
                ReDim S1(0)

				'The meanings are as follows
				Select Case .AutosetCmdInfo.AutosetStatus
					' Each known status replaces the driver's message text; an unknown status
					' keeps that message and is traced.
					Case Miroria.WirelessChEmulator.DriverFunction.AutosetStatusType.aucAveraging : S = "Averaging"
					Case Miroria.WirelessChEmulator.DriverFunction.AutosetStatusType.aucComplete : S = "Complete"
					Case Miroria.WirelessChEmulator.DriverFunction.AutosetStatusType.aucRanging : S = "Ranging"
					Case Miroria.WirelessChEmulator.DriverFunction.AutosetStatusType.aucTrigger : S = "Waiting For Trigger"
					Case Miroria.WirelessChEmulator.DriverFunction.AutosetStatusType.aucNone : S = "In Progress"
					Case Else : Trace(m_iUnitNum, True, "Ivalid Autoset Status : " & CInt(.AutosetCmdInfo.AutosetStatus).ToString, TraceLevels.Medium)
				End Select

                lblAutosetStatus.Text = S

                ' get a list of errors if there are any
                If Not .InstrumentErrors Is Nothing Then
                    If .InstrumentErrors.Count > 0 Then
                        Trace(m_iUnitNum, True, .InstrumentErrors.ToString & ControlChars.CrLf & .Message, TraceLevels.Medium)
                    End If
                    If .InstrumentErrors.Count > 0 Then
                        ErrorList = New ArrayList()

                        ' go through the exceptions
                        For Counter = 0 To .InstrumentErrors.Count - 1
                            ' Each InstrCmdException holds its own list of exceptions; every inner
                            ' message becomes one line of the report.
                            instrError = CType(.InstrumentErrors.Item(Counter), InstrCmdException)
                            For i = 0 To instrError.Exceptions.Count - 1
                                MiroriaEx = CType(instrError.Exceptions(i), MiroriaException)
                                ErrorList.Add(MiroriaEx.Message)
                            Next
                        Next

                        ' Count+1 gives Count+2 slots: heading at 0, messages at 1 to Count, and a
                        ' last slot left Nothing. With two messages S1 has indices 0 to 3 and
                        ' S1(3) is empty.
                        ReDim S1(ErrorList.Count + 1)
                        S1(0) = "Autoset could not be performed due to the following errors: "
                        For i = 1 To ErrorList.Count
                            S1(i) = CStr(ErrorList.Item(i - 1))
                        Next
                        ' Replaces the status name written above with the heading and error list.
                        lblAutosetStatus.Lines = S1
                    End If
                End If

                ' Only aborted, app error, timed out and executed end the run; any other status
                ' leaves the button and flags as they are.
                Status2 = .AutosetCmdInfo.CommandStatus
                If Status2 = Miroria.WirelessChEmulator.DriverFunction.CommandStatusType.csAborted Then
                    If Not .InstrumentErrors Is Nothing Then
                        If .InstrumentErrors.Count > 0 Then
                            Trace(m_iUnitNum, True, "Status Aborted" & ControlChars.CrLf & .InstrumentErrors.ToString & ControlChars.CrLf & .Message, TraceLevels.Medium)
                        End If
                    End If
                    lblAutosetStatus.Text = "Autoset was aborted"
                    cmdCancelAutoset.Text = AUTOSET_COMPLETE
                    m_bIsPerformingAutoset = False
                    cmdCancelAutoset.Enabled = True
                ElseIf Status2 = Miroria.WirelessChEmulator.DriverFunction.CommandStatusType.csAppError Then

                    'Make sure array has at least 1 member
                    If UBound(S1) > 0 Then
                        ' Shows the collected error lines; UBound exceeds zero only when
                        ' instrument errors were gathered earlier in this same call.
                        lblAutosetStatus.Lines = S1
                    Else
                        S = "Unexpected Error happend during the Autoset"
                        lblAutosetStatus.Text = S
                    End If

                    cmdCancelAutoset.Text = AUTOSET_COMPLETE
                    m_bIsPerformingAutoset = False
                    cmdCancelAutoset.Enabled = True
                ElseIf Status2 = Miroria.WirelessChEmulator.DriverFunction.CommandStatusType.csTimedOut Then
                    If Not .InstrumentErrors Is Nothing Then
                        If .InstrumentErrors.Count > 0 Then
                            Trace(m_iUnitNum, True, "Status TimedOut" & ControlChars.CrLf & .InstrumentErrors.ToString & ControlChars.CrLf & .Message, TraceLevels.Medium)
                        End If
                    End If
                    lblAutosetStatus.Text = "Autoset timeout period has expired"
                    cmdCancelAutoset.Text = AUTOSET_COMPLETE
                    cmdCancelAutoset.Enabled = True
                    m_bIsPerformingAutoset = False
                ElseIf Status2 = Miroria.WirelessChEmulator.DriverFunction.CommandStatusType.csExecuted Then
                    'Run is complete
                    'Check if errors exist.  If so, keep window open
                    If Not .InstrumentErrors Is Nothing AndAlso .InstrumentErrors.Count > 0 Then
                        ' When errors exist the window stays open showing the collected list, so
                        ' the user can read it before pressing Exit.
                        lblAutosetStatus.Lines = S1
                        cmdCancelAutoset.Text = AUTOSET_COMPLETE
                        m_bIsPerformingAutoset = False
                        cmdCancelAutoset.Enabled = True
                    Else
                        lblAutosetStatus.Text = "Autoset complete"
                        cmdCancelAutoset.Text = AUTOSET_COMPLETE
                        m_bIsPerformingAutoset = False
                        cmdCancelAutoset.Enabled = False
                        ' A clean completion closes the dialog without waiting for the user.
                        CloseForm()
                    End If
                End If
            Catch e As Exception
                MiroriaErrorMessage(m_iUnitNum, "Fatal Autoset Error has Occured" & vbCrLf & _
                               "Autoset Could not be performed", True, args.ToString(), "")
                ' Any exception while handling an update ends the dialog after reporting the
                ' event's text.
                CloseForm()
            End Try
        End With
    End Sub
#End Region

    ''' <summary>
    ''' The manager is used to restart threads before the reference is cleared, so the steps below
    ''' must stay in this order.
    ''' </summary>
    Private Sub CloseForm()
        Trace(m_iUnitNum, True, "GUI: frmProgress.CloseForm(): CloseForm() was entered.", TraceLevels.Medium)
        If Not Me Is Nothing Then

			'Enable threads to run again
			Trace(m_iUnitNum, True, "GUI: frmProgress.CloseForm(): calling RestartRTThreads", TraceLevels.Medium)

            ' The unit number is read through the manager's API interface, which is why this runs
            ' before m_HardwareManager is cleared.
            m_HardwareManager.RestartRTThreads(False, m_HardwareManager.APIInterface.UnitNum)

			' Only channel indexes 0 and 1 have matching fields; any other index, or a closed main
			' form, shows a message instead of refreshing.
			If m_iChanIndex = 0 And IsMainFormOpen Then
                MainForm.txtCh1SetInput.RefreshValue()
                MainForm.txtCh1SetOutput.RefreshValue()
            ElseIf m_iChanIndex = 1 And IsMainFormOpen Then
                MainForm.txtCh2SetInput.RefreshValue()
                MainForm.txtCh2SetOutput.RefreshValue()
            Else
                MessageBox.Show("This a new Channel which is not verified in Progress form (code)")
            End If
        End If

		' Clearing the WithEvents field also detaches the progress handler, so late events no
		' longer reach a closing form.
		m_HardwareManager = Nothing

        ' get the errors from the unit
        Try
            Dim lastError As String
            ' The unit's "err?" reply is only traced; if the query fails the error is reported and
            ' closing continues.
            lastError = MainMod.APIInterface.EnqueueAndSendCmd("err?", m_iUnitNum)
            Trace(m_iUnitNum, True, lastError, TraceLevels.Medium)
        Catch ex As Exception
            MiroriaErrorMessage(m_iUnitNum, ex.Message, True, ex.ToString(), "")
        End Try

        'Enable the main form again
        If IsMainFormOpen Then
            ' Clears the UI lock only when the main form is open.
            UILock = False
        End If
		Trace(m_iUnitNum, True, "GUI: frmProgress.CloseForm(): the form is closing.", TraceLevels.Medium)
		Me.Close()
		Me.Dispose()
	End Sub

	Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If progAutoSet.Value <> progAutoSet.Maximum Then
            ' Steps the bar by one per tick up to its Maximum; each progress event then overwrites
            ' it with the reported percentage.
            progAutoSet.Value = progAutoSet.Value + 1
        End If
	End Sub

End Class
