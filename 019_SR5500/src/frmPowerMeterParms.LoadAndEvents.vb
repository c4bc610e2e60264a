' Sets up and runs the power meter parameter dialog, whose controls come in per-channel, per-unit
' sets held in two-dimensional arrays indexed (channel, unit). On load it sizes and centers the
' form, then gatherInformation tags each combo box and text box with the parameter ID and label
' that the shared TestKit control events use. It also fills the trigger-threshold and duty-cycle
' boxes and their allowed ranges from m_APIInterface, and configures channel 2 only for units not
' in single-channel mode. Most handlers recover channel and unit from the sender's control name,
' one digit after a marker such as "Ch" or "U", minus 1. The trigger arrows share
' m_CurrUpDownDisplay, m_UpDownValue and the range limits across MouseDown, the repeat timer and
' MouseUp, so MouseDown must run first.
Imports System.Drawing.Printing
Imports TestKitCustomControlLib
Imports Miroria.WirelessChEmulator
Partial Public Class frmPowerMeterParms
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "


#End Region


    ''' <summary>
    ''' Loads the trigger-threshold range for one channel and unit into m_CurrDownLimit and
    ''' m_CurrUpLimit, which ArrowMouseDown and the repeat timer both test against before every
    ''' step.
    ''' </summary>
    Private Sub setupUpDownRangeLimits(ByVal iChanIndex As Integer, ByVal iUnitNum As Integer)
        Dim arzMaxOfCurrArray() As Double, arzMinOfCurrArray() As Double
        ' The two arrays are declared unsized and come back filled by this call; each holds one
        ' entry per range the API reports.
        m_APIInterface.GetChannelParameterRanges("ChanMeasTrigThresh", iChanIndex, arzMinOfCurrArray, arzMaxOfCurrArray, iUnitNum)
        ' An upper bound of 0 means exactly one range entry; any other size shows the message and
        ' leaves the limits from the previous call in place.
        If arzMinOfCurrArray.GetUpperBound(0) = 0 Then
            m_CurrDownLimit = arzMinOfCurrArray(0)
            m_CurrUpLimit = arzMaxOfCurrArray(0)
        Else
            MsgBox("An unexpected error occurred while retrieving the range limits of the Trigger Threshold." _
                 & "  The range limits array size: expected = 0, actual = " + arzMinOfCurrArray.GetUpperBound(0).ToString() + ".")
        End If
    End Sub

    'C411 Added

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    Private Sub frmPowerMeterParms_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Text = "Power Meter Parameters"
        ' Sets the client area to 334 pixels tall while keeping the border and title bar; e.g.
        ' Height 400 with ClientSize.Height 370 gives 400 - 370 + 334 = 364, so the client area
        ' becomes 334.
        Height += -ClientSize.Height + 334
        CenterToScreen()

        ' Runs only after the form size is fixed, so the controls are configured on a form already
        ' at its collapsed (non-debug) height.
        gatherInformation()
    End Sub

    ''' <summary>
    ''' Configures every channel/unit control set once at load: parameter IDs and display names,
    ''' input validation, starting text, allowed ranges, and the channel 2 and measurement-type
    ''' follow-up settings.
    ''' </summary>
    Private Sub gatherInformation()
        ' Blocks the UI thread for one second before any control is touched.
        System.Threading.Thread.Sleep(1000)
        setTabs()
        ' This caption doubles as the open/closed state of the debug area; cmdDebug_Click compares
        ' against this exact text.
        cmdDebug.Text = "Debug>>>"


        For iChanIndex As Integer = 0 To 1
            ' The bound is inclusive, so the second dimension of every control array must reach
            ' m_iNumOfAvailableUnits or the indexing throws.
            For iUnitNum As Integer = 0 To m_iNumOfAvailableUnits  'V2.12
                ' Debug buttons start disabled for every channel and unit and are only enabled
                ' when the debug area is opened.
                m_cmdChxDebugClearUy(iChanIndex, iUnitNum).Enabled = False
                m_cmdChxDebugRefreshUy(iChanIndex, iUnitNum).Enabled = False

                m_cmbChxMeasTypeUy(iChanIndex, iUnitNum).ParmID = "ChanMeasType"
                ' Display names are 1-based; e.g. iUnitNum = 2 and iChanIndex = 1 give "Unit 3
                ' (Channel 2) Measurement Type".
                m_cmbChxMeasTypeUy(iChanIndex, iUnitNum).ParmName = "Unit " + (iUnitNum + 1).ToString() + " (Channel " + (iChanIndex + 1).ToString() + ") Measurement Type"

                m_cmbTypOutpChxUy(iChanIndex, iUnitNum).ParmID = "ChanOutpType"
                m_cmbTypOutpChxUy(iChanIndex, iUnitNum).ParmName = "Unit " + (iUnitNum + 1).ToString() + " (Channel " + (iChanIndex + 1).ToString() + ") Output Type"

                ' Owner drawing hands item painting to cmbNumAvgs_Out_DrawItem, which splits
                ' entries around "=>" into two columns.
                m_cmbChxNumAvgsUy(iChanIndex, iUnitNum).DrawMode = DrawMode.OwnerDrawFixed
                m_cmbChxNumAvgsUy(iChanIndex, iUnitNum).ParmID = "ChanMeasNumAvgs"
                m_cmbChxNumAvgsUy(iChanIndex, iUnitNum).ParmName = "Unit " + (iUnitNum + 1).ToString() + " (Channel " + (iChanIndex + 1).ToString() + ") Number of Averages"

                m_cmbNumAveOutpChxUy(iChanIndex, iUnitNum).DrawMode = DrawMode.OwnerDrawFixed
                m_cmbNumAveOutpChxUy(iChanIndex, iUnitNum).ParmID = "ChanMeasNumOutputAvgs"
                m_cmbNumAveOutpChxUy(iChanIndex, iUnitNum).ParmName = "Unit " + (iUnitNum + 1).ToString() + " (Channel " + (iChanIndex + 1).ToString() + ") Number of Output Averages"

                ' The threshold box accepts real numbers only, and its display format comes from
                ' the same parameter ID used to read and range-check the value.
                m_txtChxTrigThreshUy(iChanIndex, iUnitNum).InputType = TestKitTextBox.InputTypes.Validate
                m_txtChxTrigThreshUy(iChanIndex, iUnitNum).NumericDataType = TestKitTextBox.NumericDataTypes.RealType
                m_txtChxTrigThreshUy(iChanIndex, iUnitNum).FormatString = APIConst.GetFormatString("ChanMeasTrigThresh")
                m_txtChxTrigThreshUy(iChanIndex, iUnitNum).ParmID = "ChanMeasTrigThresh"
                m_txtChxTrigThreshUy(iChanIndex, iUnitNum).ParmName = "Unit " + (iUnitNum + 1).ToString() + " (Channel " + (iChanIndex + 1).ToString() + ") Trigger Threshold"

                m_txtbChxDutyCycleUy(iChanIndex, iUnitNum).InputType = TestKitTextBox.InputTypes.Validate
                m_txtbChxDutyCycleUy(iChanIndex, iUnitNum).NumericDataType = TestKitTextBox.NumericDataTypes.RealType
                m_txtbChxDutyCycleUy(iChanIndex, iUnitNum).FormatString = APIConst.GetFormatString("ChanDutyCycle")
                m_txtbChxDutyCycleUy(iChanIndex, iUnitNum).ParmID = "ChanDutyCycle"
                m_txtbChxDutyCycleUy(iChanIndex, iUnitNum).ParmName = "Unit " + (iUnitNum + 1).ToString() + " (Channel " + (iChanIndex + 1).ToString() + ") Duty Cycle"

                ' The unit's channel configuration is read again on each channel pass and kept as
                ' a string so it can be compared with APIConv.ChanConfigToString results.
                m_ChConfig(iUnitNum) = m_APIInterface.Parameter("FaderChanConfig", iUnitNum)

                Dim arzMinOfCurrArray() As Double, arzMaxOfCurrArray() As Double
                If iChanIndex = 1 Then
                    ' Channel 2 controls get their validation settings, starting text and ranges
                    ' only when the unit is not in single-channel mode; otherwise this pass skips
                    ' straight to setCh2Component.
                    If m_ChConfig(iUnitNum) <> APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then
                        m_cmbChxMeasTypeUy(iChanIndex, iUnitNum).ValidateExternal = True
                        m_cmbTypOutpChxUy(iChanIndex, iUnitNum).ValidateExternal = True
                        m_cmbChxNumAvgsUy(iChanIndex, iUnitNum).ValidateExternal = True

                        m_cmbNumAveOutpChxUy(iChanIndex, iUnitNum).ValidateExternal = True
                        ' External validation is turned off on the text boxes before their Text is
                        ' assigned, so the loaded value is set under that setting.
                        m_txtChxTrigThreshUy(iChanIndex, iUnitNum).ValidateExternal = False
                        m_txtChxTrigThreshUy(iChanIndex, iUnitNum).Text = m_APIInterface.ChannelParameter("ChanMeasTrigThresh", iChanIndex, iUnitNum)
                        m_APIInterface.GetChannelParameterRanges("ChanMeasTrigThresh", iChanIndex, arzMinOfCurrArray, arzMaxOfCurrArray, iUnitNum) 'V2.10
                        ' The text box receives the whole min and max arrays, while m_Max and
                        ' m_Min below keep only the first entry.
                        m_txtChxTrigThreshUy(iChanIndex, iUnitNum).MinVals = arzMinOfCurrArray
                        m_txtChxTrigThreshUy(iChanIndex, iUnitNum).MaxVals = arzMaxOfCurrArray
                        ' m_Max and m_Min are overwritten on every pass that reaches here, so
                        ' after the loops they hold the range of the last channel and unit
                        ' processed.
                        m_Max = arzMaxOfCurrArray(0)
                        m_Min = arzMinOfCurrArray(0)
                        m_txtbChxDutyCycleUy(iChanIndex, iUnitNum).ValidateExternal = False
                        m_txtbChxDutyCycleUy(iChanIndex, iUnitNum).Text = m_APIInterface.ChannelParameter("ChanDutyCycle", iChanIndex, iUnitNum)
                        ' Reuses the same array variables; the call replaces their contents with
                        ' the duty-cycle range before they are handed to the duty-cycle box.
                        m_APIInterface.GetChannelParameterRanges("ChanDutyCycle", iChanIndex, arzMinOfCurrArray, arzMaxOfCurrArray, iUnitNum) 'V2.10
                        m_txtbChxDutyCycleUy(iChanIndex, iUnitNum).MinVals = arzMinOfCurrArray
                        m_txtbChxDutyCycleUy(iChanIndex, iUnitNum).MaxVals = arzMaxOfCurrArray
                    End If
                Else
                    'initial the textbox data
                    m_cmbChxMeasTypeUy(iChanIndex, iUnitNum).ValidateExternal = True
                    m_cmbTypOutpChxUy(iChanIndex, iUnitNum).ValidateExternal = True
                    m_cmbChxNumAvgsUy(iChanIndex, iUnitNum).ValidateExternal = True
                    m_cmbNumAveOutpChxUy(iChanIndex, iUnitNum).ValidateExternal = True
                    m_txtChxTrigThreshUy(iChanIndex, iUnitNum).ValidateExternal = False
                    m_txtChxTrigThreshUy(iChanIndex, iUnitNum).Text = m_APIInterface.ChannelParameter("ChanMeasTrigThresh", iChanIndex, iUnitNum)
                    m_APIInterface.GetChannelParameterRanges("ChanMeasTrigThresh", iChanIndex, arzMinOfCurrArray, arzMaxOfCurrArray, iUnitNum) 'V2.10
                    m_txtChxTrigThreshUy(iChanIndex, iUnitNum).MinVals = arzMinOfCurrArray
                    m_txtChxTrigThreshUy(iChanIndex, iUnitNum).MaxVals = arzMaxOfCurrArray
                    m_Max = arzMaxOfCurrArray(0)
                    m_Min = arzMinOfCurrArray(0)
                    m_txtbChxDutyCycleUy(iChanIndex, iUnitNum).ValidateExternal = False
                    m_txtbChxDutyCycleUy(iChanIndex, iUnitNum).Text = m_APIInterface.ChannelParameter("ChanDutyCycle", iChanIndex, iUnitNum)
                    m_APIInterface.GetChannelParameterRanges("ChanDutyCycle", iChanIndex, arzMinOfCurrArray, arzMaxOfCurrArray, iUnitNum) 'V2.10
                    m_txtbChxDutyCycleUy(iChanIndex, iUnitNum).MinVals = arzMinOfCurrArray
                    m_txtbChxDutyCycleUy(iChanIndex, iUnitNum).MaxVals = arzMaxOfCurrArray
                End If
                ' Runs inside the channel loop, so both follow-up methods are called once per
                ' channel for each unit, after that unit's controls are set.
                setCh2Component(m_ChConfig(iUnitNum), iUnitNum)
                setMeasTypeCondition(iUnitNum)
            Next iUnitNum
        Next iChanIndex

        ' The debug button is shown only when DebugPassword equals "DEBUG"; otherwise it stays
        ' hidden.
        If DebugPassword = "DEBUG" Then
            cmdDebug.Visible = True
        Else
            cmdDebug.Visible = False    'V2.12
        End If
    End Sub

    ''' <summary>
    ''' Toggles the debug area by flipping the button caption and resizing the form, enabling or
    ''' disabling the per-channel debug buttons to match.
    ''' </summary>
    Private Sub cmdDebug_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDebug.Click
        ''if DUAL CHANNEL unavailable we must disable the cmdChxDebugRefreshUy(iChanIndex, iUnitNum) & cmdChxDebugClearUy(iChanIndex, iUnitNum) of CH2
        Dim iChanIndex, iUnitNum As Integer
        ' The caption set in gatherInformation marks the debug area as closed; any other caption
        ' is treated as open.
        If cmdDebug.Text = "Debug>>>" Then
            cmdDebug.Text = "Debug<<<"
            ' Grows the client area to 430 pixels, using the same border-preserving formula as the
            ' load handler.
            Height += -ClientSize.Height + 430


            ' Channel 2 is tested for exactly dual-channel mode here, whereas gatherInformation
            ' tests for anything but single-channel, so any other mode also leaves channel 2
            ' buttons disabled.
            For iChanIndex = 0 To 1
                For iUnitNum = 0 To m_iNumOfAvailableUnits  'V2.12
                    ' When the panel opens, channel 1 debug buttons are enabled, and channel 2
                    ' debug buttons only for units in dual-channel mode. When it closes, they are
                    ' always disabled.
                    If iChanIndex = 1 AndAlso m_APIInterface.Parameter("FaderChanConfig", iUnitNum) <> APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel) Then
                        m_cmdChxDebugClearUy(iChanIndex, iUnitNum).Enabled = False
                        m_cmdChxDebugRefreshUy(iChanIndex, iUnitNum).Enabled = False
                    Else
                        m_cmdChxDebugClearUy(iChanIndex, iUnitNum).Enabled = True
                        m_cmdChxDebugRefreshUy(iChanIndex, iUnitNum).Enabled = True
                    End If

                Next iUnitNum
            Next iChanIndex
        Else
            cmdDebug.Text = "Debug>>>"
            ' Shrinks back to the 334-pixel client height used at load.
            Height += -ClientSize.Height + 334

            For iChanIndex = 0 To 1
                For iUnitNum = 0 To m_iNumOfAvailableUnits  'V2.12
                    m_cmdChxDebugClearUy(iChanIndex, iUnitNum).Enabled = False
                    m_cmdChxDebugRefreshUy(iChanIndex, iUnitNum).Enabled = False
                Next iUnitNum
            Next iChanIndex
        End If
    End Sub

    ''' <summary>
    ''' Supplies the choices for every input-averages combo box, whatever its channel or unit.
    ''' </summary>
    Private Sub cmbNumAvgs_ParamListRequested(ByVal sender As Object, ByVal e As TestKitCustomControlLib.ParamListRequestedEventArgs) Handles cmbCh1NumAvgsU1.ParamListRequested, cmbCh2NumAvgsU1.ParamListRequested, cmbCh1NumAvgsU2.ParamListRequested, cmbCh2NumAvgsU2.ParamListRequested, cmbCh1NumAvgsU3.ParamListRequested, cmbCh2NumAvgsU3.ParamListRequested, cmbCh1NumAvgsU4.ParamListRequested, cmbCh2NumAvgsU4.ParamListRequested
        e.List = APIList.MeasNumInputAveragesList
    End Sub

    ''' <summary>
    ''' Answers a combo box's request for its current value by reading the channel parameter named
    ''' by the ParmID set in gatherInformation.
    ''' </summary>
    Private Sub cmbNumAvgs_ParamValueRequested(ByVal sender As Object, ByVal e As TestKitCustomControlLib.ParamValueRequestedEventArgs) Handles cmbCh1NumAvgsU1.ParamValueRequested, cmbCh2NumAvgsU1.ParamValueRequested, cmbCh1NumAvgsU2.ParamValueRequested, cmbCh2NumAvgsU2.ParamValueRequested, cmbCh1NumAvgsU3.ParamValueRequested, cmbCh2NumAvgsU3.ParamValueRequested, cmbCh1NumAvgsU4.ParamValueRequested, cmbCh2NumAvgsU4.ParamValueRequested
        Dim iChanIndex, iUnitNum As Integer

        Try
            Dim strTmp As String = CType(sender, Control).Name
            ' Takes the single digit after "Ch" and after the first "U"; e.g. "cmbCh2NumAvgsU3"
            ' gives channel index 1 and unit index 2, since the "u" in "Num" is lowercase.
            iChanIndex = CInt(strTmp.Substring(strTmp.IndexOf("Ch") + 2, 1)) - 1
            iUnitNum = CInt(strTmp.Substring(strTmp.IndexOf("U") + 1, 1)) - 1
        Catch ex As Exception
            ' A name that doesn't parse shows the error and returns without setting e.Value.
            MessageBox.Show(ex.Message)
            Return
        End Try
        e.Value = m_APIInterface.ChannelParameter(e.ParmID, iChanIndex, iUnitNum)
    End Sub

    ''' <summary>
    ''' Supplies the choices for every output-averages combo box.
    ''' </summary>
    Private Sub cmbNumAveOutp_ParamListRequested(ByVal sender As Object, ByVal e As TestKitCustomControlLib.ParamListRequestedEventArgs) Handles cmbNumAveOutpCh1U1.ParamListRequested, cmbNumAveOutpCh2U1.ParamListRequested, cmbNumAveOutpCh1U2.ParamListRequested, cmbNumAveOutpCh2U2.ParamListRequested, cmbNumAveOutpCh1U3.ParamListRequested, cmbNumAveOutpCh2U3.ParamListRequested, cmbNumAveOutpCh1U4.ParamListRequested, cmbNumAveOutpCh2U4.ParamListRequested
        e.List = APIList.MeasNumOutputAveragesList
    End Sub

    Private Sub cmbNumAveOutp_ParamValueRequested(ByVal sender As Object, ByVal e As TestKitCustomControlLib.ParamValueRequestedEventArgs) Handles cmbNumAveOutpCh1U1.ParamValueRequested, cmbNumAveOutpCh2U1.ParamValueRequested, cmbNumAveOutpCh1U2.ParamValueRequested, cmbNumAveOutpCh2U2.ParamValueRequested, cmbNumAveOutpCh1U3.ParamValueRequested, cmbNumAveOutpCh2U3.ParamValueRequested, cmbNumAveOutpCh1U4.ParamValueRequested, cmbNumAveOutpCh2U4.ParamValueRequested
        Dim iChanIndex, iUnitNum As Integer

        Try
            Dim strTmp As String = CType(sender, Control).Name
            ' For names like "cmbNumAveOutpCh1U2" the first uppercase "U" is the unit marker,
            ' giving channel index 0 and unit index 1.
            iChanIndex = CInt(strTmp.Substring(strTmp.IndexOf("Ch") + 2, 1)) - 1
            iUnitNum = CInt(strTmp.Substring(strTmp.IndexOf("U") + 1, 1)) - 1
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return
        End Try
        e.Value = m_APIInterface.ChannelParameter(e.ParmID, iChanIndex, iUnitNum)
    End Sub

    ''' <summary>
    ''' Paints one entry of an owner-drawn averages combo box, splitting entries that contain
    ''' "=&gt;" into a left column and a right column starting at the arrow.
    ''' </summary>
    Private Sub cmbNumAvgs_Out_DrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs) Handles cmbNumAveOutpCh1U1.DrawItem, cmbCh1NumAvgsU1.DrawItem, cmbNumAveOutpCh2U1.DrawItem, cmbCh2NumAvgsU1.DrawItem, cmbNumAveOutpCh1U2.DrawItem, cmbCh1NumAvgsU2.DrawItem, cmbNumAveOutpCh2U2.DrawItem, cmbCh2NumAvgsU2.DrawItem, cmbNumAveOutpCh1U3.DrawItem, cmbCh1NumAvgsU3.DrawItem, cmbNumAveOutpCh2U3.DrawItem, cmbCh2NumAvgsU3.DrawItem, cmbNumAveOutpCh1U4.DrawItem, cmbCh1NumAvgsU4.DrawItem, cmbNumAveOutpCh2U4.DrawItem, cmbCh2NumAvgsU4.DrawItem
        Dim strLeft As String
        Dim strRight As String
        Dim iPos As Integer

        e.DrawBackground()
        ' Index -1 means there is no item to paint, so only the background is drawn.
        If e.Index = -1 Then Return
        With CType(CType(sender, TestKitComboBox).Items(e.Index), String)
            iPos = .IndexOf("=>")
            Using brFore As New SolidBrush(e.ForeColor)
                If iPos <> -1 Then
                    ' The left text stops one character before "=>"; e.g. "A =>B" has iPos 2, so
                    ' the left part is "A" and the right part is "=>B".
                    strLeft = .Substring(0, iPos - 1)
                    strRight = .Substring(iPos)
                    e.Graphics.DrawString(strLeft, e.Font, brFore, e.Bounds.Left, e.Bounds.Top)
                    ' The right part starts at a fixed PIXEL_POS offset from the item's left edge,
                    ' so the arrows line up across entries whatever the left text's width.
                    e.Graphics.DrawString(strRight, e.Font, brFore, e.Bounds.Left + PIXEL_POS, e.Bounds.Top)
                Else
                    ' Entries without "=>" are drawn whole at the left edge.
                    e.Graphics.DrawString(CType(CType(sender, TestKitComboBox).Items(e.Index), String), e.Font, brFore, e.Bounds.Left, e.Bounds.Top)
                End If
            End Using
        End With
    End Sub

    ''' <summary>
    ''' Supplies the measurement-type choices for every channel and unit.
    ''' </summary>
    Private Sub cmbMeasType_ParamListRequested(ByVal sender As Object, ByVal e As TestKitCustomControlLib.ParamListRequestedEventArgs) Handles cmbCh1MeasTypeU1.ParamListRequested, cmbCh2MeasTypeU1.ParamListRequested, cmbCh1MeasTypeU2.ParamListRequested, cmbCh2MeasTypeU2.ParamListRequested, cmbCh1MeasTypeU3.ParamListRequested, cmbCh2MeasTypeU3.ParamListRequested, cmbCh1MeasTypeU4.ParamListRequested, cmbCh2MeasTypeU4.ParamListRequested
        e.List = APIList.MeasTypeList
    End Sub

    ''' <summary>
    ''' When a measurement type changes, the unit's measurement-type conditions are re-applied;
    ''' setMeasTypeCondition takes only the unit index.
    ''' </summary>
    Private Sub cmbMeasType_ParamValueChanged(ByVal sender As Object, ByVal e As TestKitCustomControlLib.ParamValueChangedEventArgs) Handles cmbCh1MeasTypeU1.ParamValueChanged, cmbCh2MeasTypeU1.ParamValueChanged, cmbCh1MeasTypeU2.ParamValueChanged, cmbCh2MeasTypeU2.ParamValueChanged, cmbCh1MeasTypeU3.ParamValueChanged, cmbCh2MeasTypeU3.ParamValueChanged, cmbCh1MeasTypeU4.ParamValueChanged, cmbCh2MeasTypeU4.ParamValueChanged
        Dim iChanIndex, iUnitNum As Integer

        Try
            Dim strTmp As String = CType(sender, Control).Name
            iChanIndex = CInt(strTmp.Substring(strTmp.IndexOf("Ch") + 2, 1)) - 1
            iUnitNum = CInt(strTmp.Substring(strTmp.IndexOf("U") + 1, 1)) - 1
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return
        End Try

        setMeasTypeCondition(iUnitNum)
    End Sub

    ''' <summary>
    ''' Reads the current measurement type for the sender's channel and unit from the API using its
    ''' ParmID.
    ''' </summary>
    Private Sub cmbMeasType_ParamValueRequested(ByVal sender As Object, ByVal e As TestKitCustomControlLib.ParamValueRequestedEventArgs) Handles cmbCh1MeasTypeU1.ParamValueRequested, cmbCh2MeasTypeU1.ParamValueRequested, cmbCh1MeasTypeU2.ParamValueRequested, cmbCh2MeasTypeU2.ParamValueRequested, cmbCh1MeasTypeU3.ParamValueRequested, cmbCh2MeasTypeU3.ParamValueRequested, cmbCh1MeasTypeU4.ParamValueRequested, cmbCh2MeasTypeU4.ParamValueRequested
        Dim iChanIndex, iUnitNum As Integer

        Try
            Dim strTmp As String = CType(sender, Control).Name
            iChanIndex = CInt(strTmp.Substring(strTmp.IndexOf("Ch") + 2, 1)) - 1
            iUnitNum = CInt(strTmp.Substring(strTmp.IndexOf("U") + 1, 1)) - 1
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return
        End Try
        e.Value = m_APIInterface.ChannelParameter(e.ParmID, iChanIndex, iUnitNum)
    End Sub

    ''' <summary>
    ''' Supplies the output-type choices for every channel and unit.
    ''' </summary>
    Private Sub cmbOutpType_ParamListRequested(ByVal sender As Object, ByVal e As TestKitCustomControlLib.ParamListRequestedEventArgs) Handles cmbTypOutpCh1U1.ParamListRequested, cmbTypOutpCh2U1.ParamListRequested, cmbTypOutpCh1U2.ParamListRequested, cmbTypOutpCh2U2.ParamListRequested, cmbTypOutpCh1U3.ParamListRequested, cmbTypOutpCh2U3.ParamListRequested, cmbTypOutpCh1U4.ParamListRequested, cmbTypOutpCh2U4.ParamListRequested
        e.List = APIList.OutputTypeList
    End Sub

    ''' <summary>
    ''' An output-type change re-runs setNumAveOutCh for that exact channel and unit, so the
    ''' output-averages settings follow the new type.
    ''' </summary>
    Private Sub cmbOutpType_ParamValueChanged(ByVal sender As Object, ByVal e As TestKitCustomControlLib.ParamValueChangedEventArgs) Handles cmbTypOutpCh1U1.ParamValueChanged, cmbTypOutpCh2U1.ParamValueChanged, cmbTypOutpCh1U2.ParamValueChanged, cmbTypOutpCh2U2.ParamValueChanged, cmbTypOutpCh1U3.ParamValueChanged, cmbTypOutpCh2U3.ParamValueChanged, cmbTypOutpCh1U4.ParamValueChanged, cmbTypOutpCh2U4.ParamValueChanged
        Dim iChanIndex, iUnitNum As Integer

        Try
            Dim strTmp As String = CType(sender, Control).Name
            iChanIndex = CInt(strTmp.Substring(strTmp.IndexOf("Ch") + 2, 1)) - 1
            iUnitNum = CInt(strTmp.Substring(strTmp.IndexOf("U") + 1, 1)) - 1
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return
        End Try
        setNumAveOutCh(iChanIndex, iUnitNum)
    End Sub

    ''' <summary>
    ''' Reads the current output type for the sender's channel and unit from the API using its
    ''' ParmID.
    ''' </summary>
    Private Sub cmbOutpType_ParamValueRequested(ByVal sender As Object, ByVal e As TestKitCustomControlLib.ParamValueRequestedEventArgs) Handles cmbTypOutpCh1U1.ParamValueRequested, cmbTypOutpCh2U1.ParamValueRequested, cmbTypOutpCh1U2.ParamValueRequested, cmbTypOutpCh2U2.ParamValueRequested, cmbTypOutpCh1U3.ParamValueRequested, cmbTypOutpCh2U3.ParamValueRequested, cmbTypOutpCh1U4.ParamValueRequested, cmbTypOutpCh2U4.ParamValueRequested
        Dim iChanIndex, iUnitNum As Integer

        Try
            Dim strTmp As String = CType(sender, Control).Name
            iChanIndex = CInt(strTmp.Substring(strTmp.IndexOf("Ch") + 2, 1)) - 1
            iUnitNum = CInt(strTmp.Substring(strTmp.IndexOf("U") + 1, 1)) - 1

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return
        End Try
        e.Value = m_APIInterface.ChannelParameter(e.ParmID, iChanIndex, iUnitNum)
    End Sub

    ''' <summary>
    ''' Parses the channel and unit index from names like "txtCh2TrigThreshU3"; a name that fails to
    ''' parse shows the exception message.
    ''' </summary>
    Private Sub txtTrigThresh_ParamValueChanged(ByVal sender As Object, ByVal e As TestKitCustomControlLib.ParamValueChangedEventArgs) Handles txtCh1TrigThreshU1.ParamValueChanged, txtCh2TrigThreshU1.ParamValueChanged, txtCh1TrigThreshU2.ParamValueChanged, txtCh2TrigThreshU2.ParamValueChanged, txtCh1TrigThreshU3.ParamValueChanged, txtCh2TrigThreshU3.ParamValueChanged, txtCh1TrigThreshU4.ParamValueChanged, txtCh2TrigThreshU4.ParamValueChanged
        Try
            Dim strName As String = CType(sender, Control).Name
            Dim iChanIndex As Integer = CInt(strName.Substring(strName.IndexOf("txtCh") + 5, 1)) - 1
            Dim iUnitIndex As Integer = CInt(strName.Substring(strName.IndexOf("ThreshU") + 7, 1)) - 1

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Counts ticks taken at the 500 ms interval so the repeat timer knows when to speed up.
    ''' </summary>
    Dim b As Integer
    ''' <summary>
    ''' Repeats the held arrow's step with acceleration: the first tick comes 1000 ms after
    ''' MouseDown and switches to 500 ms, the fourth 500 ms tick switches to 100 ms, and 100 ms
    ''' ticks repeat until a limit or MouseUp. Each tick takes one step if it stays in range.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerUpDownArrows.Tick
        Select Case timerUpDownArrows.Interval
            Case 1000
                timerUpDownArrows.Interval = 500
                b = 0
            Case 500
                b = b + 1
                If b = 4 Then timerUpDownArrows.Interval = 100 : b = 0
        End Select
        ' Stops the timer as soon as the next step would leave the range, leaving the text at its
        ' last in-range value.
        If CType(m_CurrUpDownDisplay.Text, Double) + m_UpDownValue > m_CurrUpLimit _
               Or CType(m_CurrUpDownDisplay.Text, Double) + m_UpDownValue < m_CurrDownLimit _
               Then
            timerUpDownArrows.Enabled = False
            Return
        End If
        ' Rounds to one decimal to match the 0.1 step; e.g. "2.3" plus -0.1 becomes "2.2".
        m_CurrUpDownDisplay.Text = Format(CType(m_CurrUpDownDisplay.Text, Double) + m_UpDownValue, "0.0")
    End Sub

    ''' <summary>
    ''' Starts a press on a trigger-threshold arrow: finds the target text box and direction from
    ''' the button name, loads that channel's range limits, takes one step at once, and arms the
    ''' repeat timer.
    ''' </summary>
    Private Sub ArrowMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdCh1TrigDownU1.MouseDown, cmdCh1TrigUpU1.MouseDown, cmdCh2TrigDownU1.MouseDown, cmdCh2TrigUpU1.MouseDown, cmdCh1TrigDownU2.MouseDown, cmdCh1TrigUpU2.MouseDown, cmdCh2TrigDownU2.MouseDown, cmdCh2TrigUpU2.MouseDown, cmdCh1TrigDownU3.MouseDown, cmdCh1TrigUpU3.MouseDown, cmdCh2TrigDownU3.MouseDown, cmdCh2TrigUpU3.MouseDown, cmdCh1TrigDownU4.MouseDown, cmdCh1TrigUpU4.MouseDown, cmdCh2TrigDownU4.MouseDown, cmdCh2TrigUpU4.MouseDown
        Try
            Dim strName As String = CType(sender, Control).Name
            Dim iChanIndex As Integer = CInt(strName.Substring(strName.IndexOf("cmdCh") + 5, 1)) - 1
            Dim iUnitIndex As Integer
            Dim dbUpDownVal As Double
            ' The two characters after "Trig" pick the direction; e.g. "cmdCh2TrigDownU3" gives
            ' "Do", channel index 1, unit index 2 and a step of -0.1.
            If strName.Substring(strName.IndexOf("Trig") + 4, 2) = "Do" Then
                iUnitIndex = CInt(strName.Substring(strName.IndexOf("DownU") + 5, 1)) - 1
                dbUpDownVal = -0.1
            ElseIf strName.Substring(strName.IndexOf("Trig") + 4, 2) = "Up" Then
                iUnitIndex = CInt(strName.Substring(strName.IndexOf("UpU") + 3, 1)) - 1
                dbUpDownVal = 0.1
            Else
                MessageBox.Show("Error in ArrowMouseDown ,String")
            End If

            ' Stored in a field because the timer tick and ArrowMouseUp act on this same text box
            ' later.
            m_CurrUpDownDisplay = m_txtChxTrigThreshUy(iChanIndex, iUnitIndex)

            ' Limits are reloaded on every press, since each channel and unit can have its own
            ' threshold range.
            setupUpDownRangeLimits(iChanIndex, iUnitIndex)
            m_UpDownValue = dbUpDownVal

            ' Non-numeric text neither steps nor starts the timer.
            If (m_CurrUpDownDisplay IsNot Nothing) _
                   AndAlso IsNumeric(m_CurrUpDownDisplay.Text) Then

                ' The immediate first step uses inclusive bounds, so a value landing exactly on a
                ' limit is accepted; e.g. 2.9 + 0.1 with an upper limit of 3.0 gives "3.0".
                If CType(m_CurrUpDownDisplay.Text, Double) + m_UpDownValue <= m_CurrUpLimit _
                       AndAlso CType(m_CurrUpDownDisplay.Text, Double) + m_UpDownValue >= m_CurrDownLimit _
                       Then
                    m_CurrUpDownDisplay.Text = Format(CType(m_CurrUpDownDisplay.Text, Double) + m_UpDownValue, "0.0")
                End If

                ' The timer starts at 1000 ms even if this step was refused; its first tick then
                ' disables it at once.
                timerUpDownArrows.Interval = 1000
                timerUpDownArrows.Enabled = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Ends the press by stopping the repeat timer and then calling RefreshValue on the box that
    ''' was being stepped.
    ''' </summary>
    Private Sub ArrowMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdCh1TrigDownU1.MouseUp, cmdCh1TrigUpU1.MouseUp, cmdCh2TrigDownU1.MouseUp, cmdCh2TrigUpU1.MouseUp, cmdCh1TrigDownU2.MouseUp, cmdCh1TrigUpU2.MouseUp, cmdCh2TrigDownU2.MouseUp, cmdCh2TrigUpU2.MouseUp, cmdCh1TrigDownU3.MouseUp, cmdCh1TrigUpU3.MouseUp, cmdCh2TrigDownU3.MouseUp, cmdCh2TrigUpU3.MouseUp, cmdCh1TrigDownU4.MouseUp, cmdCh1TrigUpU4.MouseUp, cmdCh2TrigDownU4.MouseUp, cmdCh2TrigUpU4.MouseUp
        timerUpDownArrows.Enabled = False

        ' Relies on ArrowMouseDown having set m_CurrUpDownDisplay for this press.
        CType(m_CurrUpDownDisplay, TestKitTextBox).RefreshValue()
    End Sub
#Region " "
    ''' <summary>
    ''' Fills one channel's debug labels with live readings from m_Fader; e.g.
    ''' "cmdCh1DebugRefreshU2" reads channel index 0 of unit index 1.
    ''' </summary>
    Private Sub cmdChDebugRefresh_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles cmdCh1DebugRefreshU1.Click, cmdCh2DebugRefreshU1.Click, cmdCh1DebugRefreshU2.Click, cmdCh2DebugRefreshU2.Click, cmdCh1DebugRefreshU3.Click, cmdCh2DebugRefreshU3.Click, cmdCh1DebugRefreshU4.Click, cmdCh2DebugRefreshU4.Click
        Dim strName As String = CType(sender, Control).Name
        Dim iChanIndex, iUnitNum As Integer
        Try
            iChanIndex = CInt(strName.Substring(strName.IndexOf("cmdCh") + 5, 1)) - 1
            iUnitNum = CInt(strName.Substring(strName.IndexOf("RefreshU") + 8, 1)) - 1
            ' Input level, output level and overload flag are each read straight from the hardware
            ' channel object and shown as text.
            m_lblChxDebugInputUy(iChanIndex, iUnitNum).Text = m_Fader.Unit(iUnitNum).Channel(iChanIndex).CurrMeasInputLevel.ToString
            m_lblChxDebugOutputUy(iChanIndex, iUnitNum).Text = m_Fader.Unit(iUnitNum).Channel(iChanIndex).CurrMeasOutputLevel.ToString
            m_lblChxDebugOverloadUy(iChanIndex, iUnitNum).Text = m_Fader.Unit(iUnitNum).Channel(iChanIndex).IsOverloaded.ToString
        Catch ex As Exception
            ' Failures show the full exception text, not just its message.
            MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Clears the overload status of the channel and unit named by the button, e.g.
    ''' "cmdCh2DebugClearU4" clears channel index 1 of unit index 3.
    ''' </summary>
    Private Sub cmdChDebugClear_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles cmdCh1DebugClearU1.Click, cmdCh2DebugClearU1.Click, cmdCh1DebugClearU2.Click, cmdCh2DebugClearU2.Click, cmdCh1DebugClearU3.Click, cmdCh2DebugClearU3.Click, cmdCh1DebugClearU4.Click, cmdCh2DebugClearU4.Click
        Dim strName As String = CType(sender, Button).Name
        Try
            Dim iChanIndex As Integer = CInt(strName.Substring(strName.IndexOf("cmdCh") + 5, 1)) - 1
            Dim iUnitNum As Integer = CInt(strName.Substring(strName.IndexOf("DebugClearU") + 11, 1)) - 1
            Call m_Fader.Unit(iUnitNum).Channel(iChanIndex).ClearOverloadStatus()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        ' Setting Cancel lets a caller that opened the form with ShowDialog see that the dialog
        ' was cancelled.
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
#End Region

End Class
