Option Strict Off
Option Explicit On
Imports SR5500CustomControlLib
Imports Miroria.WirelessChEmulator

''' <summary>
''' Compiles each flagged unit in turn. The next unit is started only from the previous unit's
''' completion message, so two units never compile at once.
''' </summary>
Public Class frmDEECompile

    ''' <summary>
    ''' Must match UpdateTextBoxWithString so BeginInvoke can pass sender, args and unit number to
    ''' the UI thread.
    ''' </summary>
    Private Delegate Sub UpdateTextBoxHandler _
        (ByVal sender As Object, ByVal e As DriverFunction.DEECompileProgressEventArgs, _
         ByVal iUnitNum As Integer)

    ''' <summary>
    ''' iNumOfAvailableUnits is the highest unit index, not a count: 2 means units 0, 1 and 2.
    ''' bUnitsNeedCompile needs an entry for each of those indices.
    ''' </summary>
    Public Sub New(ByVal objFader As Suite, _
                   ByVal bUnitsNeedCompile() As Boolean, _
                   ByVal iNumOfAvailableUnits As Integer)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        m_Fader = objFader
        ' All four units are read whatever iNumOfAvailableUnits is. Assigning the WithEvents
        ' fields is what hooks their progress events to this form.
        m_DEE_U0 = m_Fader.Unit(0).DEE
        m_DEE_U1 = m_Fader.Unit(1).DEE
        m_DEE_U2 = m_Fader.Unit(2).DEE
        m_DEE_U3 = m_Fader.Unit(3).DEE
        ' Same objects as the four WithEvents fields, indexed so the sequencing code can step
        ' through units by number.
        ReDim m_DEE_Ux(3)
        m_DEE_Ux(0) = m_DEE_U0
        m_DEE_Ux(1) = m_DEE_U1
        m_DEE_Ux(2) = m_DEE_U2
        m_DEE_Ux(3) = m_DEE_U3
        m_bCompileNeeded = bUnitsNeedCompile
        m_iNumOfAvailableUnits = iNumOfAvailableUnits

    End Sub

    Private Sub resizeForm()
        lblStatus.Top = 8
        lblStatus.Left = 8

        ProgressBar1.Top = lblStatus.Top + lblStatus.Height
        ProgressBar1.Left = 8
        ProgressBar1.Width = Me.ClientSize.Width - 16

        lblErrors.Top = ProgressBar1.Top + ProgressBar1.Height + 8
        lblErrors.Left = 8

        rtbErrors.Top = lblErrors.Top + lblErrors.Height
        rtbErrors.Left = 8
        rtbErrors.Width = Me.ClientSize.Width - 16
        ' 32 is four 8-pixel gaps: top margin, above lblErrors, above the buttons, and bottom
        ' margin. With the designer sizes: 238 - 16 - 24 - 16 - 32 - 32 = 118.
        rtbErrors.Height = Me.ClientSize.Height - lblStatus.Height - _
                           ProgressBar1.Height - lblErrors.Height - _
                           cmdCancel.Height - 32

        cmdCancel.Top = rtbErrors.Top + rtbErrors.Height + 8
        cmdCancel.Left = Me.ClientSize.Width - cmdCancel.Width - 8

        cmdEnterDEE.Top = rtbErrors.Top + rtbErrors.Height + 8
        ' 16 is the 8-pixel right margin plus the 8-pixel gap between the two buttons.
        cmdEnterDEE.Left = Me.ClientSize.Width - cmdCancel.Width - 16 - cmdEnterDEE.Width
    End Sub

    'This can be called from the main thread and/or
    'From a thread acting through the BeginInvoke method on a control in this application
    Private Sub UpdateTextBoxWithString(ByVal sender As Object, _
        ByVal e As DriverFunction.DEECompileProgressEventArgs, _
        ByVal iUnitNum As Integer)

        Dim iNumberOfUnits As Integer
        Dim bStartThreadAnotherUnit As Boolean = False

        ' This banner is written only while the log is still empty. Later units get their banner just
        ' before StartCompile below.
        If e.ToString.IndexOf("Starting Compile") <> -1 Then
            If rtbErrors.TextLength = 0 Then
                rtbErrors.AppendText("Unit " + (m_currDEENum + 1).ToString + " : " + _
                "Start Compiling" + vbCrLf + vbCrLf)
            End If
        End If

        Try
            ' The bar keeps its default 0-100 range. An out-of-range percent throws, and the Catch
            ' then skips the rest of this message.
            ProgressBar1.Value = CInt(e.PercentComplete)
            ' SelectionColor applies to the text appended next. Error and warning counts add up
            ' across all units and are never reset.
            Select Case e.CompileStatus
                Case DriverFunction.DEECompileStatusType.COMPILE_STATUS_ERROR_FATAL
                    rtbErrors.SelectionColor = System.Drawing.Color.Red
                    m_iNumErrors += 1
                Case DriverFunction.DEECompileStatusType.COMPILE_STATUS_ERROR_SEMANTIC
                    rtbErrors.SelectionColor = System.Drawing.Color.Red
                    m_iNumErrors += 1
                Case DriverFunction.DEECompileStatusType.COMPILE_STATUS_WARNING
                    rtbErrors.SelectionColor = System.Drawing.Color.Blue
                    m_iNumWarnings += 1
                Case DriverFunction.DEECompileStatusType.COMPILE_STATUS_WARNING_SIMILAR
                    rtbErrors.SelectionColor = System.Drawing.Color.Blue
                    m_iNumWarnings += 1
                Case DriverFunction.DEECompileStatusType.COMPILE_STATUS_OK
                    rtbErrors.SelectionColor = System.Drawing.Color.Black
                Case Else
                    rtbErrors.SelectionColor = System.Drawing.Color.Black
            End Select
            rtbErrors.AppendText(e.ToString + _
                vbCrLf)

            ' Completion and failure are recognised only by this message wording.
            If e.Message.IndexOf("Compile Ended") <> -1 Then

                m_bCompileComplete = True

                ' Once a unit ends with errors, m_compileSuccessful stays False, so no further
                ' unit is started and Enter DEE stays disabled.
                If (e.Message.IndexOf("with errors") = -1) Then  ' We cannot enter DEE without compiling successfully
                    If (m_compileSuccessful) Then
                        If iUnitNum = m_iNumOfAvailableUnits Then
                            cmdEnterDEE.Enabled = True
                        ElseIf m_iNumOfAvailableUnits > 0 Then
                            If m_currDEENum < m_iNumOfAvailableUnits Then
                                ' Skips unflagged units up to the first one still needing a
                                ' compile. If there is none, m_currDEENum ends at the last index
                                ' and Enter DEE is enabled.
                                For iNumberOfUnits = m_currDEENum + 1 To m_iNumOfAvailableUnits
                                    'Increase the m_currDEENum index to see what the next unit is
                                    m_currDEENum = m_currDEENum + 1
                                    m_currDEE = m_DEE_Ux(m_currDEENum)
                                    ' See if any more units need to be compiled
                                    If m_bCompileNeeded(m_currDEENum) Then
                                        bStartThreadAnotherUnit = True
                                        Exit For
                                    Else
                                        ' Compile is successful if we don't have any other unit to compile
                                        ' and we have loaded DEE from old system config file.
                                        If m_currDEENum = m_iNumOfAvailableUnits Then
                                            cmdEnterDEE.Enabled = True
                                        End If
                                    End If
                                Next iNumberOfUnits
                            End If
                        End If
                    End If
                Else
                    m_compileSuccessful = False
                End If

                rtbErrors.AppendText(vbCrLf)
                rtbErrors.AppendText("Compile completed with " + _
                    m_iNumErrors.ToString + " error(s) and " + _
                    m_iNumWarnings.ToString + " warning(s).")
                If MainMod.NumberOfUnits - 1 = iUnitNum Then
                    Me.Text = "Compile complete."
                End If
                If bStartThreadAnotherUnit Then
                    rtbErrors.AppendText(vbCrLf + vbCrLf + "Unit " + (m_currDEENum + 1).ToString + " : " + _
                    "Start Compiling" + vbCrLf + vbCrLf)
                    ' m_currDEE already points at this unit, so Cancel aborts the one now running.
                    m_bCompileComplete = False
                    m_DEE_Ux(m_currDEENum).StartCompile(False)
                End If
            End If
            ' this used to interfere with intermittently reading the heap when DEE editor was open.  
            ' Names no longer read during compile.  Interesting that this exists though and no one
            ' figured out the source of the problem
            clsMyTextWriter.SendMessage(Me.rtbErrors.Handle, &H115, 7, 0)   'As a workaround, bring the bottom of the textbox into view each time
        Catch ex As Exception
        End Try


    End Sub

    ''' <summary>
    ''' Holds only the latest BeginInvoke result.
    ''' </summary>
    Private m_AsyncResult As IAsyncResult

    'this procedure can be called from arbitrary other threads, not just the main thread
    Private Sub m_DEE_OnDEECompileProgressChange(ByVal sender As Object, _
            ByVal args As DriverFunction.DEECompileProgressEventArgs) _
            Handles m_DEE_U0.OnDEECompileProgressChange, _
                    m_DEE_U1.OnDEECompileProgressChange, _
                    m_DEE_U2.OnDEECompileProgressChange, _
                    m_DEE_U3.OnDEECompileProgressChange

        ' Stays 0 if sender matches none of the four units.
        Dim iUnitNum As Integer

        Try
            If sender Is m_DEE_U0 Then
                iUnitNum = 0
            ElseIf sender Is m_DEE_U1 Then
                iUnitNum = 1
            ElseIf sender Is m_DEE_U2 Then
                iUnitNum = 2
            ElseIf sender Is m_DEE_U3 Then
                iUnitNum = 3
            Else
                'hmm... this shouldn't happen
                MessageBox.Show(CStr(sender))
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try

        ' Order must match the UpdateTextBoxHandler parameters.
        Dim arguments(2) As Object
        arguments(0) = Me
        arguments(1) = args
        arguments(2) = iUnitNum

        Try
            ' The driver may raise progress from a worker thread. BeginInvoke queues the update on
            ' the UI thread without blocking that thread.
            If rtbErrors.InvokeRequired Then
                m_AsyncResult = _
                   rtbErrors.BeginInvoke(New UpdateTextBoxHandler( _
                        AddressOf UpdateTextBoxWithString), arguments)
            Else
                'if we're running within the main thread, this delegate doesn't need to be called through _
                'the BeginInvoke method
                UpdateTextBoxWithString(Me, args, iUnitNum)
            End If
        Catch ex As Exception
        End Try


    End Sub

    Private Sub frmDEECompile_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        Utilities.CenterPopScreen(Me)

        cmdEnterDEE.Enabled = False
        resizeForm()
        Me.Show()
        ' Go find first unit that needs compiling
        Try
            ' Only the first flagged unit is started here. If no unit is flagged, nothing starts
            ' and Enter DEE stays disabled.
            For i = 0 To m_iNumOfAvailableUnits
                If m_bCompileNeeded(i) Then
                    m_currDEENum = i
                    m_currDEE = m_DEE_Ux(m_currDEENum)
                    ' If no additional units need compiling after this, then button will get enabled
                    ' in size to capacity
                    m_DEE_Ux(i).StartCompile(False)
                    Exit For
                End If
            Next i
        Catch ex As Exception
        End Try
    End Sub

    Private Sub frmDEECompile_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        resizeForm()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        If Not m_bCompileComplete AndAlso m_currDEE IsNot Nothing Then
            m_currDEE.AbortCompile()
        End If
        ' close the dialog
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmDEECompile_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            ' Saved as RTF in the current working directory on every close, replacing any earlier
            ' log.
            rtbErrors.SaveFile(System.IO.Directory.GetCurrentDirectory & "\CompileLog.wri", RichTextBoxStreamType.RichText)

            If m_AsyncResult IsNot Nothing Then
                rtbErrors.EndInvoke(m_AsyncResult)
            End If
        Catch ex As Exception
            MsgBox("An error occurred while saving the compiler log: " & ex.Message)
        End Try
        m_DEE_U0 = Nothing
        m_DEE_U1 = Nothing
        m_DEE_U2 = Nothing
        m_DEE_U3 = Nothing

    End Sub

    Private WithEvents m_DEE_U0 As DriverDEE
    Private WithEvents m_DEE_U1 As DriverDEE
    Private WithEvents m_DEE_U2 As DriverDEE
    Private WithEvents m_DEE_U3 As DriverDEE

    Private m_currDEE As DriverDEE
    Private m_currDEENum As Integer
    Private m_DEE_Ux() As DriverDEE
    ''' <summary>
    ''' Holds the caller's array itself, not a copy.
    ''' </summary>
    Private m_bCompileNeeded() As Boolean
    Private m_bCompileComplete As Boolean = False
    Private m_iNumErrors As Integer = 0
    Private m_iNumWarnings As Integer = 0
    Private m_iNumOfAvailableUnits As Integer = 0
    Private m_Fader As Suite
    ''' <summary>
    ''' Starts True and is cleared by the first unit that ends with errors.
    ''' </summary>
    Private m_compileSuccessful As Boolean = True

    Private Sub cmdEnterDEE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEnterDEE.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
