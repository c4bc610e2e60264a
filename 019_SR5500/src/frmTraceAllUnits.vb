''' <summary>
''' Shows live trace output for four units of the fader, one rich text box per unit. On load, the
''' form subscribes one handler to every unit's OnCoupledParamChange event and binds each unit's
''' trace writer to its matching text box. Each event message is routed by its FaderNum to that
''' unit's writer. Closing detaches the writers and stores the window bounds, and Closed
''' unsubscribes from the units and disposes the form. The combo box sets the global
''' Utilities.TraceLevel, so the setting affects more than this window.
''' </summary>
Public Class frmTraceAllUnits

    Public Sub New(ByVal objFader As Miroria.WirelessChEmulator.SR5500Suite)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        m_Fader = objFader

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region "Member variables"

    ''' <summary>
    ''' Indexed 0 to 3, the same as m_txtbU and m_Fader.Unit, so one index names a unit, its writer
    ''' and its text box.
    ''' </summary>
    Private m_objTraceWriter(3) As clsMyTextWriter
    Private m_Fader As Miroria.WirelessChEmulator.SR5500Suite
    Dim m_bDetErrMsg As Boolean = False
    ''' <summary>
    ''' While True, chkErr_Click returns early, so the checkbox can be set from code during Load
    ''' without updating m_bDetErrMsg.
    ''' </summary>
    Private m_bDisableEvents As Boolean = False

#End Region

#Region "Management methods"

    Private m_txtbU(3) As System.Windows.Forms.RichTextBox

    Private Sub frmTraceAllUnits_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_bDisableEvents = True
        m_txtbU(0) = txtbU1
        m_txtbU(1) = txtbU2
        m_txtbU(2) = txtbU3
        m_txtbU(3) = txtbU4

        Dim nFader As Integer

        For nFader = 0 To 3
            ' Each unit is set up in its own Try, so a failure for one unit shows the exception
            ' and setup goes on with the remaining units.
            Try
                AddHandler m_Fader.Unit(nFader).OnCoupledParamChange, AddressOf Handle_OnCoupledParamChange

                m_objTraceWriter(nFader) = Utilities.TraceWriter(nFader)
                m_txtbU(nFader).Text = ""
                m_objTraceWriter(nFader).MyTextWriter(m_txtbU(nFader))

            Catch ex As Exception
                MessageBox.Show(ex.ToString())
            End Try
        Next nFader

        cboTraceLevel.Items.Clear()
        cboTraceLevel.Items.Add("Low")
        cboTraceLevel.Items.Add("Medium")
        cboTraceLevel.Items.Add("High")
        ' Setting the index raises SelectedIndexChanged, which makes Medium the active trace level
        ' as soon as the form opens.
        cboTraceLevel.SelectedIndex = 1

        ' The checkbox is made to show the current value of m_bDetErrMsg while events are
        ' suppressed.
        If (m_bDetErrMsg) Then
            chkErr.Checked = True
        Else
            chkErr.Checked = False
        End If

        m_bDisableEvents = False
        Me.TopMost = True

        Left = 0
        ' Places the form above the bottom of the primary screen. For example, a 1080-pixel screen
        ' and a 300-pixel form give Top = 1080 - 24 - 300 - 112 = 644.
        Top = Screen.PrimaryScreen.Bounds.Height - 24 - Height - 112
    End Sub

    Private Sub cboTraceLevel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTraceLevel.SelectedIndexChanged
        ' The indexes follow the order the items were added in Load: 0 is Low, 1 is Medium and 2
        ' is High.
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
        If (chkTopMost.CheckState = CheckState.Checked) Then
            Me.TopMost = True

        Else
            Me.TopMost = False
        End If
    End Sub

    Private Sub frmTrace_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
                                Handles MyBase.Closing

        ' Detaches every writer from its text box before the form and its controls go away.
        For nFaderNum As Integer = 0 To 3
            m_objTraceWriter(nFaderNum).CleanUpTextBoxOperation()
        Next nFaderNum

        'Save form's current windows location.

        Dim t_WindowLocation As WindowLocation
        ' Only the bounds are copied here. They are kept in DriveTraceLocation.
        With t_WindowLocation

            .Top = Top
            .Left = Left
            .Width = Width
            .Height = Height
        End With

        DriveTraceLocation = t_WindowLocation

    End Sub

    Private Sub chkErr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkErr.Click
        If m_bDisableEvents Then
            Exit Sub
        End If

        If (chkErr.Checked) Then
            m_bDetErrMsg = True
        Else
            m_bDetErrMsg = False
        End If

    End Sub

    Private Sub Handle_OnCoupledParamChange(ByVal sender As Object, ByVal args As Miroria.WirelessChEmulator.Framework.CoupledParamEventArgs)
        ' FaderNum from the event picks the writer, so it has to be 0 to 3 to match the array.
        If (Not (m_objTraceWriter Is Nothing)) Then
            m_objTraceWriter(args.FaderNum).WriteLine(args.Message)
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        m_txtbU(0).Clear()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        m_txtbU(1).Clear()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        m_txtbU(2).Clear()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        m_txtbU(3).Clear()
    End Sub

#End Region

#Region " Disposing the form permanently "

    Private Sub frmTraceAllUnits_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        For nFaderNum As Integer = 0 To 3
            ' Removes the same handler added in Load, so the units stop calling into this form
            ' after it closes.
            RemoveHandler m_Fader.Unit(nFaderNum).OnCoupledParamChange, AddressOf Handle_OnCoupledParamChange
        Next nFaderNum
        Me.Dispose(False)

    End Sub

#End Region

#Region " Disposing the form permanently "

    ''' <summary>
    ''' Close raises Closing and then Closed, which run the cleanup above.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()

    End Sub

#End Region

End Class
