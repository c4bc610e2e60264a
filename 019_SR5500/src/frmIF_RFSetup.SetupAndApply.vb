' Runs a setup dialog where the user picks, for each emulator unit and each of its two channels,
' an RF-to-RF or IF-to-IF route, the output sink, the number of paths and the carrier and IF
' frequencies, then rebuilds the units' channels from those choices. Per-channel controls are
' reached through two-dimensional arrays indexed (channel, unit) that InitArrays fills from the
' designer controls, so those arrays must be filled before Load runs. On load, setTabs greys out
' the tabs beyond the unit count by laying labels over their headers, and setParams and then the
' Load loop fill the controls from the current channel parameters. OK stops data reception, clears
' and re-adds every channel, applies the frequencies, restarts reception and closes the form.
Imports SR5500.Utilities
Imports Miroria.WirelessChEmulator

Partial Public Class frmIF_RFSetup
    Inherits System.Windows.Forms.Form

    Private Sub frmIF_RFSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles MyBase.Load

        CenterToScreen()

        'Set The Tabs
        setTabs()

        'Set The Parameters.
        setParams()

        ' m_iNumOfAvailableUnits is used as the highest unit index, not as a count, so the loop is
        ' inclusive; with two units it holds 1. This loop runs after setParams, so the text and
        ' radio state set here replace what setParams wrote.
        For iLoopUnit As Integer = 0 To m_iNumOfAvailableUnits
            For iLoopCh As Integer = 0 To 1
                m_txtbRFFrqChXUY(iLoopCh, iLoopUnit).ParmID = "ChanCarrierFreq"
                m_txtbRFFrqChXUY(iLoopCh, iLoopUnit).ParmName = "Carrier Frequency"
                m_txtbRFFrqChXUY(iLoopCh, iLoopUnit).ValidateExternal = False
                Dim rf_max() As Double
                Dim rf_min() As Double
                ' Both channels of a unit get the limits read for channel 0, so channel 1 is
                ' checked against channel 0's ranges.
                m_APIInterface.GetChannelParameterRanges("ChanCarrierFreq", 0, rf_min, rf_max, iLoopUnit)
                m_txtbRFFrqChXUY(iLoopCh, iLoopUnit).MinVals = rf_min
                m_txtbRFFrqChXUY(iLoopCh, iLoopUnit).MaxVals = rf_max
                ' The raw parameter string is read back as a Double and reformatted with the
                ' parameter's own format string, replacing the unformatted text that setParams put
                ' in this box.
                m_txtbRFFrqChXUY(iLoopCh, iLoopUnit).Text = _
                Format(CDbl(m_APIInterface.ChannelParameter("ChanCarrierFreq", iLoopCh, iLoopUnit)), APIConst.GetFormatString("ChanCarrierFreq"))

                m_txtbIFFrqChXUY(iLoopCh, iLoopUnit).ParmID = "ChanIFFreq"
                m_txtbIFFrqChXUY(iLoopCh, iLoopUnit).ParmName = "IF Frequency"
                m_txtbIFFrqChXUY(iLoopCh, iLoopUnit).ValidateExternal = False
                Dim if_max() As Double
                Dim if_min() As Double
                m_APIInterface.GetChannelParameterRanges("ChanIFFreq", 0, if_min, if_max, iLoopUnit)
                m_txtbIFFrqChXUY(iLoopCh, iLoopUnit).MinVals = if_min
                m_txtbIFFrqChXUY(iLoopCh, iLoopUnit).MaxVals = if_max
                m_txtbIFFrqChXUY(iLoopCh, iLoopUnit).Text = _
                Format(CDbl(m_APIInterface.ChannelParameter("ChanIFFreq", iLoopCh, iLoopUnit)), APIConst.GetFormatString("ChanIFFreq"))

                ' The radio is chosen by comparing the stored input source with the string for
                ' ChanInputSourceIF1. Any other value, for either channel, selects RF-to-RF.
                If (m_APIInterface.ChannelParameter("ChanInputSource", iLoopCh, iLoopUnit) = APIConv.ChannelInputSourceToString(ChanInputSourceType.ChanInputSourceIF1)) Then
                    m_rdbIFtoIFChXUY(iLoopCh, iLoopUnit).Checked = True
                Else
                    m_rdbRFtoRFChXUY(iLoopCh, iLoopUnit).Checked = True
                End If
            Next iLoopCh
        Next iLoopUnit
    End Sub

    ''' <summary>
    ''' Sizes the cover labels first, because showFakeTabLable's tab selections rely on them already
    ''' being over the tab headers.
    ''' </summary>
    Private Sub setTabs()
        ResizeFakeTabLable()
        showFakeTabLable()
    End Sub

    ''' <summary>
    ''' Puts each unit's path-count combo, route radios, sinks and frequency boxes into a starting
    ''' state. Index 0 of the path combo is taken when the unit reports two channels, and index 1
    ''' otherwise.
    ''' </summary>
    Private Sub setParams()
        'Set The Parameters.
        For iLoopUnit As Integer = 0 To m_iNumOfAvailableUnits
            'Number of paths
            If (m_APIInterface.API.Unit(iLoopUnit).NumChannels = 2) Then
                m_cmbcNumPathUY(iLoopUnit).SelectedIndex = 0
            Else
                'Already Selected 4x4 in Design Setup
                m_cmbcNumPathUY(iLoopUnit).SelectedIndex = 1
            End If

            'Sources
            For iLoopCh As Integer = 0 To 1
                'Reselect the Radio buttons to trigger the event (to show the proper values)
                m_rdbRFtoRFChXUY(iLoopCh, iLoopUnit).Checked = True
                ' Setting these two values raises rdbChXUY_CheckedChanged, which turns on the RF
                ' group box and turns off the IF one for this channel.
                m_rdbIFtoIFChXUY(iLoopCh, iLoopUnit).Checked = False

                'Select The Sinks
                m_cmbcRFChXUY(iLoopCh, iLoopUnit).SelectedIndex = iLoopCh
                ' Sink index equals channel index, so channel 0 starts routed to the first sink
                ' entry and channel 1 to the second.
                m_cmbcIFChXUY(iLoopCh, iLoopUnit).SelectedIndex = iLoopCh

                'Carrier/IF Frequency
                If (m_APIInterface.API.Unit(iLoopUnit).NumChannels = 2) Then
                    m_txtbRFFrqChXUY(iLoopCh, iLoopUnit).Text = _
                    m_APIInterface.ChannelParameter("ChanCarrierFreq", iLoopCh, iLoopUnit)
                    m_txtbIFFrqChXUY(iLoopCh, iLoopUnit).Text = _
                    m_APIInterface.ChannelParameter("ChanIFFreq", iLoopCh, iLoopUnit)
                Else
                    ' When the unit does not report two channels, both boxes show channel 0's
                    ' values.
                    m_txtbRFFrqChXUY(iLoopCh, iLoopUnit).Text = _
                    m_APIInterface.ChannelParameter("ChanCarrierFreq", 0, iLoopUnit)
                    m_txtbIFFrqChXUY(iLoopCh, iLoopUnit).Text = _
                    m_APIInterface.ChannelParameter("ChanIFFreq", 0, iLoopUnit)
                End If
            Next iLoopCh
        Next
    End Sub

    ''' <summary>
    ''' Fills the (channel, unit) control arrays from the designer controls. The assignments cover
    ''' channels 0 to 1 and units 0 to 3, so m_ArrayDimX must be at least 1 and m_ArrayDimY at least
    ''' 3, or an index falls outside the array.
    ''' </summary>
    Private Sub InitArrays()
        'Init the arrays
        ReDim m_grpbChXUY(m_ArrayDimX, m_ArrayDimY)
        ReDim m_grpbRFChXUY(m_ArrayDimX, m_ArrayDimY)
        ReDim m_grpbIFChXUY(m_ArrayDimX, m_ArrayDimY)
        ReDim m_rdbRFtoRFChXUY(m_ArrayDimX, m_ArrayDimY)
        ReDim m_rdbIFtoIFChXUY(m_ArrayDimX, m_ArrayDimY)
        ReDim m_txtbIFFrqChXUY(m_ArrayDimX, m_ArrayDimY)
        ReDim m_txtbRFFrqChXUY(m_ArrayDimX, m_ArrayDimY)
        ReDim m_cmbcRFChXUY(m_ArrayDimX, m_ArrayDimY)
        ReDim m_cmbcIFChXUY(m_ArrayDimX, m_ArrayDimY)
        ReDim m_cmbcNumPathUY(m_ArrayDimY)

        m_grpbChXUY(0, 0) = grpbCh1U1
        m_grpbChXUY(1, 0) = grpbCh2U1
        m_grpbChXUY(0, 1) = grpbCh1U2
        m_grpbChXUY(1, 1) = grpbCh2U2
        m_grpbChXUY(0, 2) = grpbCh1U3
        m_grpbChXUY(1, 2) = grpbCh2U3
        m_grpbChXUY(0, 3) = grpbCh1U4
        m_grpbChXUY(1, 3) = grpbCh2U4

        m_grpbIFChXUY(0, 0) = grpbIFCh1U1
        m_grpbIFChXUY(1, 0) = grpbIFCh2U1
        m_grpbIFChXUY(0, 1) = grpbIFCh1U2
        m_grpbIFChXUY(1, 1) = grpbIFCh2U2
        m_grpbIFChXUY(0, 2) = grpbIFCh1U3
        m_grpbIFChXUY(1, 2) = grpbIFCh2U3
        m_grpbIFChXUY(0, 3) = grpbIFCh1U4
        m_grpbIFChXUY(1, 3) = grpbIFCh2U4

        m_grpbRFChXUY(0, 0) = grpbRFCh1U1
        m_grpbRFChXUY(1, 0) = grpbRFCh2U1
        m_grpbRFChXUY(0, 1) = grpbRFCh1U2
        m_grpbRFChXUY(1, 1) = grpbRFCh2U2
        m_grpbRFChXUY(0, 2) = grpbRFCh1U3
        m_grpbRFChXUY(1, 2) = grpbRFCh2U3
        m_grpbRFChXUY(0, 3) = grpbRFCh1U4
        m_grpbRFChXUY(1, 3) = grpbRFCh2U4

        m_rdbRFtoRFChXUY(0, 0) = rdbRFtoRFCh1U1
        m_rdbRFtoRFChXUY(1, 0) = rdbRFtoRFCh2U1
        m_rdbRFtoRFChXUY(0, 1) = rdbRFtoRFCh1U2
        m_rdbRFtoRFChXUY(1, 1) = rdbRFtoRFCh2U2
        m_rdbRFtoRFChXUY(0, 2) = rdbRFtoRFCh1U3
        m_rdbRFtoRFChXUY(1, 2) = rdbRFtoRFCh2U3
        m_rdbRFtoRFChXUY(0, 3) = rdbRFtoRFCh1U4
        m_rdbRFtoRFChXUY(1, 3) = rdbRFtoRFCh2U4

        m_rdbIFtoIFChXUY(0, 0) = rdbIFtoIFCh1U1
        m_rdbIFtoIFChXUY(1, 0) = rdbIFtoIFCh2U1
        m_rdbIFtoIFChXUY(0, 1) = rdbIFtoIFCh1U2
        m_rdbIFtoIFChXUY(1, 1) = rdbIFtoIFCh2U2
        m_rdbIFtoIFChXUY(0, 2) = rdbIFtoIFCh1U3
        m_rdbIFtoIFChXUY(1, 2) = rdbIFtoIFCh2U3
        m_rdbIFtoIFChXUY(0, 3) = rdbIFtoIFCh1U4
        m_rdbIFtoIFChXUY(1, 3) = rdbIFtoIFCh2U4

        m_txtbIFFrqChXUY(0, 0) = txtbIFFrqCh1U1
        m_txtbIFFrqChXUY(1, 0) = txtbIFFrqCh2U1
        m_txtbIFFrqChXUY(0, 1) = txtbIFFrqCh1U2
        m_txtbIFFrqChXUY(1, 1) = txtbIFFrqCh2U2
        m_txtbIFFrqChXUY(0, 2) = txtbIFFrqCh1U3
        m_txtbIFFrqChXUY(1, 2) = txtbIFFrqCh2U3
        m_txtbIFFrqChXUY(0, 3) = txtbIFFrqCh1U4
        m_txtbIFFrqChXUY(1, 3) = txtbIFFrqCh2U4

        m_txtbRFFrqChXUY(0, 0) = txtbRFFrqCh1U1
        m_txtbRFFrqChXUY(1, 0) = txtbRFFrqCh2U1
        m_txtbRFFrqChXUY(0, 1) = txtbRFFrqCh1U2
        m_txtbRFFrqChXUY(1, 1) = txtbRFFrqCh2U2
        m_txtbRFFrqChXUY(0, 2) = txtbRFFrqCh1U3
        m_txtbRFFrqChXUY(1, 2) = txtbRFFrqCh2U3
        m_txtbRFFrqChXUY(0, 3) = txtbRFFrqCh1U4
        m_txtbRFFrqChXUY(1, 3) = txtbRFFrqCh2U4

        m_cmbcRFChXUY(0, 0) = cmbcRFCh1U1
        m_cmbcRFChXUY(1, 0) = cmbcRFCh2U1
        m_cmbcRFChXUY(0, 1) = cmbcRFCh1U2
        m_cmbcRFChXUY(1, 1) = cmbcRFCh2U2
        m_cmbcRFChXUY(0, 2) = cmbcRFCh1U3
        m_cmbcRFChXUY(1, 2) = cmbcRFCh2U3
        m_cmbcRFChXUY(0, 3) = cmbcRFCh1U4
        m_cmbcRFChXUY(1, 3) = cmbcRFCh2U4

        m_cmbcIFChXUY(0, 0) = cmbcIFCh1U1
        m_cmbcIFChXUY(1, 0) = cmbcIFCh2U1
        m_cmbcIFChXUY(0, 1) = cmbcIFCh1U2
        m_cmbcIFChXUY(1, 1) = cmbcIFCh2U2
        m_cmbcIFChXUY(0, 2) = cmbcIFCh1U3
        m_cmbcIFChXUY(1, 2) = cmbcIFCh2U3
        m_cmbcIFChXUY(0, 3) = cmbcIFCh1U4
        m_cmbcIFChXUY(1, 3) = cmbcIFCh2U4

        m_cmbcNumPathUY(0) = cmbcNumPathU1
        m_cmbcNumPathUY(1) = cmbcNumPathU2
        m_cmbcNumPathUY(2) = cmbcNumPathU3
        m_cmbcNumPathUY(3) = cmbcNumPathU4

    End Sub

    ''' <summary>
    ''' Sizes each cover label to one tab header and puts it at the tab control's origin, shifted
    ''' right by n header widths plus 2 and down by 2. For example, with a header width of 80,
    ''' lblDisableUnit3 lands at TabcUnits.Left + 162, over the third tab's header.
    ''' </summary>
    Private Sub ResizeFakeTabLable()
        Dim columnWidth As Integer = TabcUnits.ItemSize.Width
        Dim columnHeight As Integer = TabcUnits.ItemSize.Height

        lblDisableUnit2.Width = columnWidth
        lblDisableUnit3.Width = columnWidth
        lblDisableUnit4.Width = columnWidth

        lblDisableUnit2.Height = columnHeight
        lblDisableUnit3.Height = columnHeight
        lblDisableUnit4.Height = columnHeight

        ' Location is reset from TabcUnits every time, so repeated calls do not pile up the +2
        ' offsets.
        lblDisableUnit2.Location = TabcUnits.Location
        lblDisableUnit2.Top = lblDisableUnit2.Top + 2
        lblDisableUnit2.Left = lblDisableUnit2.Left + columnWidth + 2

        lblDisableUnit3.Location = TabcUnits.Location
        lblDisableUnit3.Top = lblDisableUnit3.Top + 2
        lblDisableUnit3.Left = lblDisableUnit3.Left + (2 * columnWidth) + 2

        lblDisableUnit4.Location = TabcUnits.Location
        lblDisableUnit4.Top = lblDisableUnit4.Top + 2
        lblDisableUnit4.Left = lblDisableUnit4.Left + (3 * columnWidth) + 2

    End Sub

    ''' <summary>
    ''' Disables the tab pages past NumberOfUnits and brings their cover labels to the front, or
    ''' sends the labels back for units that are in use. For 4 units only the labels change; the
    ''' Enabled state of the tabs is left as it was.
    ''' </summary>
    Private Sub showFakeTabLable()
        If NumberOfUnits = 1 Then
            'OneUnit
            TabU2.Enabled = False
            TabU3.Enabled = False
            TabU4.Enabled = False
            lblDisableUnit2.BringToFront()
            lblDisableUnit3.BringToFront()
            lblDisableUnit4.BringToFront()
        ElseIf NumberOfUnits = 2 Then
            TabU2.Enabled = True
            TabU3.Enabled = False
            TabU4.Enabled = False
            lblDisableUnit2.SendToBack()
            lblDisableUnit3.BringToFront()
            lblDisableUnit4.BringToFront()
        ElseIf NumberOfUnits = 3 Then
            TabU2.Enabled = True
            TabU3.Enabled = True
            TabU4.Enabled = False
            lblDisableUnit2.SendToBack()
            lblDisableUnit3.SendToBack()
            lblDisableUnit4.BringToFront()
        ElseIf NumberOfUnits = 4 Then
            lblDisableUnit2.SendToBack()
            lblDisableUnit3.SendToBack()
            lblDisableUnit4.SendToBack()
        End If

        ' Update the width of all the tabs.
        Dim iLoopTab As Integer
        ' Each selection raises TabcUnits_SelectedIndexChanged, so the cover labels are resized
        ' and repositioned once for every tab before the saved view is restored.
        For iLoopTab = 0 To 3
            TabcUnits.SelectedIndex = iLoopTab
        Next iLoopTab

        'Show Unit 1 As Default
        TabcUnits.SelectedIndex = m_iUnitView

    End Sub


    ''' <summary>
    ''' Runs on every tab change. It first puts all cover labels back at their standard place. When
    ''' the last available unit's tab is selected, it narrows the label just after that tab by 2 and
    ''' shifts it right by 2. For example, m_iNumOfAvailableUnits = 1 gives Case 2, which trims
    ''' lblDisableUnit3. With four units no case matches, and nothing is trimmed.
    ''' </summary>
    Private Sub TabcUnits_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles TabcUnits.SelectedIndexChanged

        'Send All Labels To Location
        ResizeFakeTabLable()

        'Show The Last Tab Page As White.
        If (TabcUnits.SelectedIndex = m_iNumOfAvailableUnits) Then
            Select Case m_iNumOfAvailableUnits + 1
                Case 1
                    lblDisableUnit2.Width = lblDisableUnit2.Width - 2
                    lblDisableUnit2.Left = lblDisableUnit2.Left + 2
                Case 2
                    lblDisableUnit3.Width = lblDisableUnit3.Width - 2
                    lblDisableUnit3.Left = lblDisableUnit3.Left + 2
                Case 3
                    lblDisableUnit4.Width = lblDisableUnit4.Width - 2
                    lblDisableUnit4.Left = lblDisableUnit4.Left + 2
            End Select
        End If
    End Sub


    ''' <summary>
    ''' Closes without touching the hardware; changes made in the controls are dropped.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btnCancel.Click
        'Quit The Array
        Close()
    End Sub

    ''' <summary>
    ''' Applies the dialog to the hardware, one unit at a time. Each unit is stopped and all of its
    ''' channels are removed before any are added again, so a unit ends up with only the channels
    ''' added in this pass. Whatever happens, the Finally block restarts reception on every unit and
    ''' closes the form.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btnOK.Click

        Dim l_OtsSink As ChanOutputSinkType
        Dim l_ItsSource As ChanInputSourceType
        Dim iNumOfPath As Integer

        Dim l_blnErrorFlag As Boolean = False

        '---------------------------------------------------------------
        'Prepare and Set All the Units/Channels Parameters
        '---------------------------------------------------------------
        Dim iLoopUnit As Integer
        Dim iLoopCh As Integer

        Dim sIfSink As String
        Dim sItsSource As String

        Dim l_strNumPath As String

        'Wait For Processing.
        Enabled = False

        ' An Exit Sub inside this Try still runs the Finally block, so on a validation message any
        ' units already stopped are restarted and the form closes.
        Try
            'UI State :: Update.
            For iLoopUnit = 0 To m_iNumOfAvailableUnits
                l_blnErrorFlag = False

                'Stop The Measurement
                m_APIInterface.HardwareManager(iLoopUnit).StopReceivingData()

                'Start From a Clear Arena - Remove All Existing Channels
                m_APIInterface.Fader.Unit(iLoopUnit).ClearChannels()

                ' ---------------------------------------------------------------------------------------------------
                ' Add Channels/Its
                ' ---------------------------------------------------------------------------------------------------

                For iLoopCh = 0 To m_ArrayDimX
                    ' The path count is read for every channel index but belongs to the whole
                    ' unit. "12" adds both channels. "24" adds only channel 0, because the loop
                    ' ends as soon as channel 1 comes up.
                    l_strNumPath = m_cmbcNumPathUY(iLoopUnit).Text
                    If (l_strNumPath = "12") Then
                        iNumOfPath = 12

                    ElseIf (l_strNumPath = "24") Then
                        iNumOfPath = 24
                        ' This leaves the loop before anything is added for channel 1.
                        If (iLoopCh > 0) Then Exit For

                    Else
                        MsgBox("Unit " + iLoopUnit.ToString _
                                + " , Channel " + iLoopCh.ToString + " : " + vbCrLf _
                                + "Unsupported number of paths (Unit " + iLoopUnit.ToString + " : " _
                                + m_cmbcNumPathUY(iLoopUnit).Text)
                        Exit Sub
                    End If

                    ' The source follows the channel index (channel 0 takes RF1 or IF1, channel 1
                    ' takes RF2 or IF2). The sink is read from the combo of the route that is
                    ' selected.
                    If (m_rdbRFtoRFChXUY(iLoopCh, iLoopUnit).Checked = True) Then
                        'Source
                        If (iLoopCh = 0) Then
                            l_ItsSource = ChanInputSourceType.ChanInputSourceRF1
                        ElseIf (iLoopCh = 1) Then
                            l_ItsSource = ChanInputSourceType.ChanInputSourceRF2
                        End If

                        'Sink
                        sItsSource = m_cmbcRFChXUY(iLoopCh, iLoopUnit).Text
                        If (sItsSource = "RF1") Then
                            l_OtsSink = ChanOutputSinkType.ChanOutputSinkRF1
                        ElseIf (sItsSource = "RF2") Then
                            l_OtsSink = ChanOutputSinkType.ChanOutputSinkRF2
                        Else
                            MsgBox("Unit " + iLoopUnit.ToString _
                                    + " , Channel " + iLoopCh.ToString + " : " + vbCrLf _
                                    + "Unsupported sink type: " + m_cmbcRFChXUY(iLoopCh, iLoopUnit).Text)
                            Exit Sub
                        End If

                    ElseIf (m_rdbIFtoIFChXUY(iLoopCh, iLoopUnit).Checked = True) Then
                        'Source
                        If (iLoopCh = 0) Then
                            l_ItsSource = ChanInputSourceType.ChanInputSourceIF1
                        ElseIf (iLoopCh = 1) Then
                            l_ItsSource = ChanInputSourceType.ChanInputSourceIF2
                        End If

                        'Sink 
                        sIfSink = m_cmbcIFChXUY(iLoopCh, iLoopUnit).Text
                        If (sIfSink = "IF1") Then
                            l_OtsSink = ChanOutputSinkType.ChanOutputSinkIF1
                        ElseIf (sIfSink = "IF2") Then
                            l_OtsSink = ChanOutputSinkType.ChanOutputSinkIF2
                        Else
                            MsgBox("Unit " + iLoopUnit.ToString _
                                    + " , Channel " + iLoopCh.ToString + " : " + vbCrLf _
                                    + "Unsupported sink type: " + m_cmbcIFChXUY(iLoopCh, iLoopUnit).Text)
                            Exit Sub
                        End If
                    Else
                        ' Unlike the other checks, this message does not leave the method.
                        ' Processing goes on to add the channel.
                        MessageBox.Show("Unit " + iLoopUnit.ToString _
                                    + " , Channel " + iLoopCh.ToString + " : No Option is selected")
                    End If

                    'Set The Channels - start with no paths and no its.
                    Utilities.Trace(iLoopUnit, True, "Adding Channel " + l_ItsSource.ToString + " -> " + l_OtsSink.ToString + ", " + iNumOfPath.ToString + " paths...", TraceLevels.Medium)
                    ' Errors while adding one channel are shown here, and the loop carries on with
                    ' the next channel and unit.
                    Try
                        m_APIInterface.HardwareManager.AddChannel(l_ItsSource, l_OtsSink, iNumOfPath, iLoopUnit)

                        '---------------------------------------------------------------
                        'Feed The Paths With Default TestKit Parameters.
                        m_APIInterface.PathParameter("PathEnabled", 0, iLoopCh, iLoopUnit) = CStr(True)

                        'SR5500: setting path parameters will in any way cause the FPGA to
                        'become unlocked and will need several seconds to re-lock. Don't set
                        'path parameters by default, or we'll have to wait for the FPGAs to
                        'relock every time a channel is restarted.

                        'Set The Channel Parameters.
                        m_APIInterface.ChannelParameter("ChanCarrierFreq", iLoopCh, iLoopUnit) = m_txtbRFFrqChXUY(iLoopCh, iLoopUnit).Text
                        ' The frequencies are sent as the text typed in the boxes, after the
                        ' channel has been added.
                        m_APIInterface.ChannelParameter("ChanIFFreq", iLoopCh, iLoopUnit) = m_txtbIFFrqChXUY(iLoopCh, iLoopUnit).Text

                    Catch ex As Exception
                        MsgBox(ex.Message)

                    Finally
                        Utilities.Trace(iLoopUnit, True, "API Add, Unit " + iLoopUnit.ToString _
                                        + " , Channel " + iLoopCh.ToString + " : No Option is selected", _
                                        TraceLevels.Medium)
                    End Try

                Next iLoopCh
            Next iLoopUnit
        Catch ex As Exception
            MsgBox(ex.Message)
            ' Enabled is set back here as well as in Finally, which sets it again before closing.
            Enabled = True

        Finally
            'Start the Measurement again
            Try
                For iLoopUnit = 0 To m_iNumOfAvailableUnits
                    ' Every available unit is restarted, including those whose setup failed or was
                    ' never reached.
                    m_APIInterface.HardwareManager(iLoopUnit).StartReceivingData()
                Next
            Catch ex As Exception
                Utilities.MiroriaErrorMessage(0, ex.ToString, True, "", "")
            End Try

            'Quit The Array
            ' Mono ignores Close on a disabled form, so the form takes input again first.
            Enabled = True
            Close()
        End Try
    End Sub


    ''' <summary>
    ''' Shared by all sixteen route radios. The channel and unit are parsed from the sender's name,
    ''' so that naming pattern must be kept. For example, "rdbIFtoIFCh2U3" gives "IF" from the two
    ''' characters after "rdb", unit 2 from the digit after the first "U", and channel 1 from the
    ''' digit after "Ch". Only single-digit numbers can be parsed this way.
    ''' </summary>
    Private Sub rdbChXUY_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles rdbIFtoIFCh2U1.CheckedChanged, rdbRFtoRFCh2U1.CheckedChanged, rdbIFtoIFCh1U1.CheckedChanged, rdbRFtoRFCh1U1.CheckedChanged, rdbIFtoIFCh1U2.CheckedChanged, rdbRFtoRFCh1U2.CheckedChanged, rdbRFtoRFCh2U2.CheckedChanged, rdbIFtoIFCh2U2.CheckedChanged, rdbIFtoIFCh2U3.CheckedChanged, rdbRFtoRFCh2U3.CheckedChanged, rdbIFtoIFCh1U3.CheckedChanged, rdbRFtoRFCh1U3.CheckedChanged, rdbRFtoRFCh2U4.CheckedChanged, rdbIFtoIFCh2U4.CheckedChanged, rdbRFtoRFCh1U4.CheckedChanged, rdbIFtoIFCh1U4.CheckedChanged

        'Get The Channel Number And Unit Number
        Dim sName As String
        Dim sRFIF As String
        Dim iCh As Integer
        Dim iU As Integer

        'Read The Name
        Try
            'rdbIFtoIFCh?U?
            sName = CType(sender, Control).Name

            'RF or IF
            sRFIF = sName.Substring(sName.IndexOf("rdb") + 3, 2)

            'Target Unit
            iU = CInt(sName.Substring(sName.IndexOf("U") + 1, 1)) - 1

            'Target Channel
            iCh = CInt(sName.Substring(sName.IndexOf("Ch") + 2, 1)) - 1
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try

        ' Both radios of a pair raise this event when the selection moves. Each uses its own
        ' Checked state to enable the group box for its route and disable the other, so both
        ' events leave the same result.
        If (sRFIF = "IF") Then
            m_grpbIFChXUY(iCh, iU).Enabled = m_rdbIFtoIFChXUY(iCh, iU).Checked
            m_grpbRFChXUY(iCh, iU).Enabled = Not m_rdbIFtoIFChXUY(iCh, iU).Checked

        ElseIf (sRFIF = "RF") Then
            m_grpbIFChXUY(iCh, iU).Enabled = Not m_rdbRFtoRFChXUY(iCh, iU).Checked
            m_grpbRFChXUY(iCh, iU).Enabled = m_rdbRFtoRFChXUY(iCh, iU).Checked

        Else
            MessageBox.Show("RF/IF is : " + sRFIF)

        End If
    End Sub

    Private Sub frmIF_RFSetup_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles Me.Closed
        ' Refreshes the main form whether the dialog was closed by OK, by Cancel or after an
        ' error.
        MainMod.MainForm.RefreshView()
    End Sub

End Class
