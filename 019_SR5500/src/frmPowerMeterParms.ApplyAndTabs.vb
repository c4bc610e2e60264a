' Manages the power meter parameter dialog: it writes each unit's channel settings back through
' m_APIInterface on OK, and keeps the per-channel controls' enabled state and look consistent with
' the measurement type, output type and the unit's channel configuration. Controls sit in arrays
' indexed (channel, unit), with channel 0 or 1. setMeasTypeCondition drives enableControls, which
' drives setNumAveOutCh, while setCh2Component fixes what channel 1 may use for each
' configuration. The tab helpers cover the tab headers of units beyond m_iNumOfAvailableUnits with
' labels, and they size those labels before ordering them.
Option Strict On
Option Explicit On
Imports SR5500.FormatConverter
Imports SR5500.APIConv


Partial Public Class frmPowerMeterParms
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' m_iNumOfAvailableUnits is used as the highest unit index, not a count, so the loop runs
    ''' inclusively: a value of 1 writes units 0 and 1. Channel 0's six parameters are always
    ''' written. Channel 1 is written only for the configurations tested below.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim iCount As Integer

        For iCount = 0 To m_iNumOfAvailableUnits
            m_APIInterface.ChannelParameter("ChanMeasType", 0, iCount) = m_cmbChxMeasTypeUy(0, iCount).Text
            m_APIInterface.ChannelParameter("ChanMeasNumAvgs", 0, iCount) = m_cmbChxNumAvgsUy(0, iCount).Text
            m_APIInterface.ChannelParameter("ChanMeasTrigThresh", 0, iCount) = m_txtChxTrigThreshUy(0, iCount).Text
            m_APIInterface.ChannelParameter("ChanOutpType", 0, iCount) = m_cmbTypOutpChxUy(0, iCount).Text
            m_APIInterface.ChannelParameter("ChanMeasNumOutputAvgs", 0, iCount) = m_cmbNumAveOutpChxUy(0, iCount).Text
            m_APIInterface.ChannelParameter("ChanDutyCycle", 0, iCount) = m_txtbChxDutyCycleUy(0, iCount).Text

            ' The configuration is read back from the API for each unit rather than taken from
            ' m_ChConfig. Dual writes all six channel 1 parameters, RxDiversity writes only the
            ' two output settings, and TxDiversity writes only the four measurement settings.
            ' SingleChannel, or any other value, writes nothing for channel 1.
            If m_APIInterface.Parameter("FaderChanConfig", iCount) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel) Then
                m_APIInterface.ChannelParameter("ChanMeasType", 1, iCount) = m_cmbChxMeasTypeUy(1, iCount).Text
                m_APIInterface.ChannelParameter("ChanMeasNumAvgs", 1, iCount) = m_cmbChxNumAvgsUy(1, iCount).Text
                m_APIInterface.ChannelParameter("ChanMeasTrigThresh", 1, iCount) = m_txtChxTrigThreshUy(1, iCount).Text
                m_APIInterface.ChannelParameter("ChanOutpType", 1, iCount) = m_cmbTypOutpChxUy(1, iCount).Text
                m_APIInterface.ChannelParameter("ChanMeasNumOutputAvgs", 1, iCount) = m_cmbNumAveOutpChxUy(1, iCount).Text
                m_APIInterface.ChannelParameter("ChanDutyCycle", 1, iCount) = m_txtbChxDutyCycleUy(1, iCount).Text
            ElseIf m_APIInterface.Parameter("FaderChanConfig", iCount) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.RxDiversityChannel) Then
                m_APIInterface.ChannelParameter("ChanOutpType", 1, iCount) = m_cmbTypOutpChxUy(1, iCount).Text
                m_APIInterface.ChannelParameter("ChanMeasNumOutputAvgs", 1, iCount) = m_cmbNumAveOutpChxUy(1, iCount).Text
            ElseIf m_APIInterface.Parameter("FaderChanConfig", iCount) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.TxDiversityChannel) Then
                m_APIInterface.ChannelParameter("ChanMeasType", 1, iCount) = m_cmbChxMeasTypeUy(1, iCount).Text
                m_APIInterface.ChannelParameter("ChanMeasNumAvgs", 1, iCount) = m_cmbChxNumAvgsUy(1, iCount).Text
                m_APIInterface.ChannelParameter("ChanMeasTrigThresh", 1, iCount) = m_txtChxTrigThreshUy(1, iCount).Text
                m_APIInterface.ChannelParameter("ChanDutyCycle", 1, iCount) = m_txtbChxDutyCycleUy(1, iCount).Text
            End If
        Next iCount

        ' Setting DialogResult closes a form shown modally and returns OK to the caller. Cancel
        ' paths never reach the writes above.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK


    End Sub


    ''' <summary>
    ''' One handler serves all eight output-type combos and parses the channel and unit from the
    ''' control name. For "cmbTypOutpCh2U3", IndexOf("Ch") is 10, so the character at 12 is "2",
    ''' giving channel index 1. The first capital "U" is at 13, so "3" gives unit index 2. A renamed
    ''' control with an earlier "Ch" or capital "U" would parse wrongly.
    ''' </summary>
    Private Sub cmbTypOutpCh_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTypOutpCh2U1.SelectedIndexChanged, cmbTypOutpCh1U1.SelectedIndexChanged, cmbTypOutpCh2U2.SelectedIndexChanged, cmbTypOutpCh1U2.SelectedIndexChanged, cmbTypOutpCh2U3.SelectedIndexChanged, cmbTypOutpCh1U3.SelectedIndexChanged, cmbTypOutpCh2U4.SelectedIndexChanged, cmbTypOutpCh1U4.SelectedIndexChanged
        Dim iChNum As Integer
        Dim iUnitNum As Integer
        Try
            Dim name As String = CType(sender, System.Windows.Forms.Control).Name
            ' Assume control name ends wit 'ChxUy' where x = channel number and y = unit number
            iChNum = CType(name.Substring(name.IndexOf("Ch") + 2, 1), Integer) - 1
            iUnitNum = CType(name.Substring(name.IndexOf("U") + 1, 1), Integer) - 1
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try
        setNumAveOutCh(iChNum, iUnitNum)
    End Sub
    ''' <summary>
    ''' A true bEnable turns on the trigger-threshold controls and forces the output type to
    ''' "Calculated" while locking it. A false bEnable does the reverse and calls RefreshValue on
    ''' the output-type combo instead of forcing text. setMeasTypeCondition passes False when the
    ''' measurement type is "Continuous". Channel 1 is handled only for the Dual, RxDiversity and
    ''' TxDiversity configurations, so a SingleChannel unit's channel 1 is left unchanged.
    ''' </summary>
    Private Sub enableControls(ByVal bEnable As Boolean, ByVal iChNum As Integer, ByVal iUnitNum As Integer)

        If iChNum = 0 Then
            m_lblChxTrigThreshUy(iChNum, iUnitNum).Enabled = bEnable
            m_txtChxTrigThreshUy(iChNum, iUnitNum).Enabled = bEnable

            m_cmdChxTrigUpUy(iChNum, iUnitNum).Enabled = bEnable
            m_cmdChxTrigDownUy(iChNum, iUnitNum).Enabled = bEnable
            m_lblChxTrigThreshLblUy(iChNum, iUnitNum).Enabled = bEnable

            m_lblTypOutpChxUy(iChNum, iUnitNum).Enabled = Not bEnable
            m_cmbTypOutpChxUy(iChNum, iUnitNum).Enabled = Not bEnable
            m_txtbChxDutyCycleUy(iChNum, iUnitNum).Enabled = Not bEnable
            m_lblChxDutyCycleUy(iChNum, iUnitNum).Enabled = Not bEnable

            If bEnable Then
                m_cmbTypOutpChxUy(iChNum, iUnitNum).Text = "Calculated"
            Else
                m_cmbTypOutpChxUy(iChNum, iUnitNum).RefreshValue()

            End If

            ' This call must follow the Text change, because setNumAveOutCh decides from the
            ' output-type text.
            setNumAveOutCh(iChNum, iUnitNum)

        ElseIf iChNum = 1 Then
            If m_ChConfig(iUnitNum) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel) Then
                m_lblChxTrigThreshUy(iChNum, iUnitNum).Enabled = bEnable
                m_txtChxTrigThreshUy(iChNum, iUnitNum).Enabled = bEnable

                m_cmdChxTrigUpUy(iChNum, iUnitNum).Enabled = bEnable
                m_cmdChxTrigDownUy(iChNum, iUnitNum).Enabled = bEnable
                m_lblChxTrigThreshLblUy(iChNum, iUnitNum).Enabled = bEnable

                m_lblTypOutpChxUy(iChNum, iUnitNum).Enabled = Not bEnable
                m_cmbTypOutpChxUy(iChNum, iUnitNum).Enabled = Not bEnable

                m_txtbChxDutyCycleUy(iChNum, iUnitNum).Enabled = Not bEnable
                m_lblChxDutyCycleUy(iChNum, iUnitNum).Enabled = Not bEnable

                If bEnable Then
                    m_cmbTypOutpChxUy(iChNum, iUnitNum).Text = "Calculated"
                Else
                    Me.m_cmbTypOutpChxUy(iChNum, iUnitNum).RefreshValue()
                End If

                setNumAveOutCh(iChNum, iUnitNum)

            ElseIf m_ChConfig(iUnitNum) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.RxDiversityChannel) Then
                m_lblChxTrigThreshUy(iChNum, iUnitNum).Enabled = False
                m_txtChxTrigThreshUy(iChNum, iUnitNum).Enabled = False

                m_cmdChxTrigUpUy(iChNum, iUnitNum).Enabled = False
                m_cmdChxTrigDownUy(iChNum, iUnitNum).Enabled = False
                m_lblChxTrigThreshLblUy(iChNum, iUnitNum).Enabled = False

                m_txtbChxDutyCycleUy(iChNum, iUnitNum).Enabled = False
                m_lblChxDutyCycleUy(iChNum, iUnitNum).Enabled = False

                m_lblTypOutpChxUy(iChNum, iUnitNum).Enabled = Not bEnable
                m_cmbTypOutpChxUy(iChNum, iUnitNum).Enabled = Not bEnable

                If bEnable Then
                    m_cmbTypOutpChxUy(iChNum, iUnitNum).Text = "Calculated"
                Else
                    Me.m_cmbTypOutpChxUy(iChNum, iUnitNum).RefreshValue()
                End If

                setNumAveOutCh(iChNum, iUnitNum)
            ElseIf m_ChConfig(iUnitNum) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.TxDiversityChannel) Then
                m_lblChxTrigThreshUy(iChNum, iUnitNum).Enabled = bEnable
                m_txtChxTrigThreshUy(iChNum, iUnitNum).Enabled = bEnable

                m_cmdChxTrigUpUy(iChNum, iUnitNum).Enabled = bEnable
                m_cmdChxTrigDownUy(iChNum, iUnitNum).Enabled = bEnable
                m_lblChxTrigThreshLblUy(iChNum, iUnitNum).Enabled = bEnable

                m_txtbChxDutyCycleUy(iChNum, iUnitNum).Enabled = Not bEnable
                m_lblChxDutyCycleUy(iChNum, iUnitNum).Enabled = Not bEnable

                m_lblOutputChxUy(iChNum, iUnitNum).Enabled = False
                m_lblTypOutpChxUy(iChNum, iUnitNum).Enabled = False
                m_cmbTypOutpChxUy(iChNum, iUnitNum).Enabled = False

                ' Channel 0's output type is changed only while it is still enabled. If channel
                ' 0's own trigger already locked it, it stays locked even when channel 1 is
                ' continuous.
                If m_lblTypOutpChxUy(0, iUnitNum).Enabled = True Then
                    m_lblTypOutpChxUy(0, iUnitNum).Enabled = Not bEnable
                    m_cmbTypOutpChxUy(0, iUnitNum).Enabled = Not bEnable
                End If

                ' Channel 0's output is forced to "Calculated" if either channel's
                ' trigger-threshold box is enabled. Otherwise it is refreshed, and its averaging
                ' controls are then updated.
                If m_txtChxTrigThreshUy(0, iUnitNum).Enabled = True Or m_txtChxTrigThreshUy(1, iUnitNum).Enabled = True Then
                    m_cmbTypOutpChxUy(0, iUnitNum).Text = "Calculated"
                Else
                    Me.m_cmbTypOutpChxUy(0, iUnitNum).RefreshValue()
                End If

                setNumAveOutCh(0, iUnitNum)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The colors are set explicitly alongside Enabled, so the combo's grey or window look always
    ''' matches its state.
    ''' </summary>
    Private Sub setNumAveOutCh(ByVal iChNum As Integer, ByVal iUnitNum As Integer)
        'sets the num ave. of output to disabled  and colors them grey if
        'the type of output is calculated

        If iChNum = 0 Then
            If m_cmbTypOutpChxUy(iChNum, iUnitNum).Text = "Calculated" Then
                m_cmbNumAveOutpChxUy(iChNum, iUnitNum).ForeColor = System.Drawing.SystemColors.ControlDark
                m_cmbNumAveOutpChxUy(iChNum, iUnitNum).BackColor = System.Drawing.SystemColors.Control

                m_lblNumAveOutpChxUy(iChNum, iUnitNum).Enabled = False
                m_cmbNumAveOutpChxUy(iChNum, iUnitNum).Enabled = False
            Else
                m_lblNumAveOutpChxUy(iChNum, iUnitNum).Enabled = True
                m_cmbNumAveOutpChxUy(iChNum, iUnitNum).Enabled = True
                m_cmbNumAveOutpChxUy(iChNum, iUnitNum).BackColor = System.Drawing.SystemColors.Window
                m_cmbNumAveOutpChxUy(iChNum, iUnitNum).ForeColor = System.Drawing.SystemColors.WindowText
            End If
        ElseIf iChNum = 1 Then
            ' For channel 1, an empty output type also counts as calculated. This covers a combo
            ' that holds no text.
            If m_cmbTypOutpChxUy(iChNum, iUnitNum).Text = "Calculated" Or m_cmbTypOutpChxUy(iChNum, iUnitNum).Text = "" Then
                m_cmbNumAveOutpChxUy(iChNum, iUnitNum).ForeColor = System.Drawing.SystemColors.ControlDark
                m_cmbNumAveOutpChxUy(iChNum, iUnitNum).BackColor = System.Drawing.SystemColors.Control

                m_lblNumAveOutpChxUy(iChNum, iUnitNum).Enabled = False
                m_cmbNumAveOutpChxUy(iChNum, iUnitNum).Enabled = False
            Else
                m_lblNumAveOutpChxUy(iChNum, iUnitNum).Enabled = True
                m_cmbNumAveOutpChxUy(iChNum, iUnitNum).Enabled = True
                m_cmbNumAveOutpChxUy(iChNum, iUnitNum).BackColor = System.Drawing.SystemColors.Window
                m_cmbNumAveOutpChxUy(iChNum, iUnitNum).ForeColor = System.Drawing.SystemColors.WindowText
            End If
        End If
    End Sub

    ''' <summary>
    ''' Channel 0 always follows its own measurement type. In RxDiversity, channel 1 follows channel
    ''' 0's measurement type, since channel 1's own combo is disabled in that mode. TxDiversity and
    ''' Dual follow channel 1's own combo. SingleChannel leaves channel 1 untouched.
    ''' </summary>
    Private Sub setMeasTypeCondition(ByVal iUnitNum As Integer)
        'sets the measurement type condition accordingly,either disables or enables channel 1 & channel 2 or both

        If m_cmbChxMeasTypeUy(0, iUnitNum).Text = "Continuous" Then
            enableControls(False, 0, iUnitNum)

        Else
            enableControls(True, 0, iUnitNum)
        End If

        If m_ChConfig(iUnitNum) <> APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then

            If m_ChConfig(iUnitNum) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.RxDiversityChannel) Then

                If m_cmbChxMeasTypeUy(0, iUnitNum).Text = "Continuous" Then
                    enableControls(False, 1, iUnitNum)

                Else
                    enableControls(True, 1, iUnitNum)

                End If
            ElseIf m_ChConfig(iUnitNum) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.TxDiversityChannel) Then
                If m_cmbChxMeasTypeUy(1, iUnitNum).Text = "Continuous" Then
                    enableControls(False, 1, iUnitNum)

                Else
                    enableControls(True, 1, iUnitNum)

                End If
            ElseIf m_ChConfig(iUnitNum) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel) Then
                If m_cmbChxMeasTypeUy(1, iUnitNum).Text = "Continuous" Then
                    enableControls(False, 1, iUnitNum)

                Else
                    enableControls(True, 1, iUnitNum)

                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' SingleChannel disables channel 1's whole group. RxDiversity disables its input side and
    ''' binds the output combos to parameter IDs with external validation. TxDiversity disables its
    ''' output side, and Dual changes nothing. Any unrecognized configuration string only shows an
    ''' error box.
    ''' </summary>
    Private Sub setCh2Component(ByVal ChConfig As String, ByVal iUnitNum As Integer)

        If ChConfig = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then
            m_grpChxUy(1, iUnitNum).Enabled = False
        ElseIf ChConfig = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.RxDiversityChannel) Then

            m_lblChxMeasTypeUy(1, iUnitNum).Enabled = False
            m_cmbChxMeasTypeUy(1, iUnitNum).Enabled = False

            m_lblChxTrigThreshUy(1, iUnitNum).Enabled = False
            m_txtChxTrigThreshUy(1, iUnitNum).Enabled = False


            m_lblChxTrigThreshLblUy(1, iUnitNum).Enabled = False

            m_lblInputChxUy(1, iUnitNum).Enabled = False

            m_lblChxNumAvgsUy(1, iUnitNum).Enabled = False
            m_cmbChxNumAvgsUy(1, iUnitNum).Enabled = False
            m_cmbChxNumAvgsUy(1, iUnitNum).BackColor = System.Drawing.SystemColors.Control

            m_cmbTypOutpChxUy(1, iUnitNum).ParmID = "ChanOutpType"
            m_cmbTypOutpChxUy(1, iUnitNum).ParmName = "Channel 2 Output Type"
            m_cmbTypOutpChxUy(1, iUnitNum).ValidateExternal = True

            m_cmbNumAveOutpChxUy(1, iUnitNum).DrawMode = DrawMode.OwnerDrawFixed

            m_cmbNumAveOutpChxUy(1, iUnitNum).ParmID = "ChanMeasNumOutputAvgs"
            m_cmbNumAveOutpChxUy(1, iUnitNum).ParmName = "Channel 2 Number of Output Averages"
            m_cmbNumAveOutpChxUy(1, iUnitNum).ValidateExternal = True

        ElseIf ChConfig = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.TxDiversityChannel) Then

            m_lblOutputChxUy(1, iUnitNum).Enabled = False
            m_lblTypOutpChxUy(1, iUnitNum).Enabled = False
            m_cmbTypOutpChxUy(1, iUnitNum).Enabled = False

            m_lblNumAveOutpChxUy(1, iUnitNum).Enabled = False
            m_cmbNumAveOutpChxUy(1, iUnitNum).Enabled = False
        ElseIf ChConfig = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel) Then
            ' nop

        Else
            MessageBox.Show("The Channel Configuration is Invalid", "Error in Channel Configuration", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub

    ''' <summary>
    ''' Labels are resized and repositioned first, so that the z-order changes apply to labels
    ''' already placed over the right headers.
    ''' </summary>
    Private Sub setTabs()
        ResizeFakeTabLable()
        showFakeTabLable()
    End Sub

    ''' <summary>
    ''' Each label takes the tab header's ItemSize and sits over header n (n = 1 to 3), shifted 2
    ''' pixels right and down. With an item width of 80, lblDisableUnit3 ends up at tabcUnits.Left +
    ''' 162 and tabcUnits.Top + 2. Every call resets position and size, which
    ''' TabcUnits_SelectedIndexChanged relies on.
    ''' </summary>
    Private Sub ResizeFakeTabLable()
        Dim iTabWidth As Integer
        Dim iTabHeight As Integer

        iTabWidth = tabcUnits.ItemSize.Width
        iTabHeight = tabcUnits.ItemSize.Height

        lblDisableUnit2.Width = iTabWidth
        lblDisableUnit3.Width = iTabWidth
        lblDisableUnit4.Width = iTabWidth
        lblDisableUnit2.Height = iTabHeight
        lblDisableUnit3.Height = iTabHeight
        lblDisableUnit4.Height = iTabHeight

        lblDisableUnit2.Location = tabcUnits.Location
        lblDisableUnit2.Top = lblDisableUnit2.Top + 2
        lblDisableUnit2.Left = lblDisableUnit2.Left + iTabWidth + 2

        lblDisableUnit3.Location = tabcUnits.Location
        lblDisableUnit3.Top = lblDisableUnit3.Top + 2
        lblDisableUnit3.Left = lblDisableUnit3.Left + (2 * iTabWidth) + 2

        lblDisableUnit4.Location = tabcUnits.Location
        lblDisableUnit4.Top = lblDisableUnit4.Top + 2
        lblDisableUnit4.Left = lblDisableUnit4.Left + (3 * iTabWidth) + 2
    End Sub
    ''' <summary>
    ''' Labels over unavailable units are brought to the front to cover their headers, and the
    ''' matching tab pages are disabled. Case 3 sends all the labels back but sets no Enabled
    ''' values, and values above 3 change nothing.
    ''' </summary>
    Private Sub showFakeTabLable()
        Select Case m_iNumOfAvailableUnits

            Case 0
                TabU2.Enabled = False
                TabU3.Enabled = False
                TabU4.Enabled = False
                lblDisableUnit2.BringToFront()
                lblDisableUnit3.BringToFront()
                lblDisableUnit4.BringToFront()
            Case 1
                TabU2.Enabled = True
                TabU3.Enabled = False
                TabU4.Enabled = False
                lblDisableUnit2.SendToBack()
                lblDisableUnit3.BringToFront()
                lblDisableUnit4.BringToFront()
            Case 2
                TabU2.Enabled = True
                TabU3.Enabled = True
                TabU4.Enabled = False
                lblDisableUnit2.SendToBack()
                lblDisableUnit3.SendToBack()
                lblDisableUnit4.BringToFront()
            Case 3
                lblDisableUnit2.SendToBack()
                lblDisableUnit3.SendToBack()
                lblDisableUnit4.SendToBack()
            Case Else
                'nop
        End Select
        ' The tab index is taken to equal the current unit number from MainMod.APIInterface.
        tabcUnits.SelectedIndex = MainMod.APIInterface.UnitNum
    End Sub

    ''' <summary>
    ''' The labels are laid out again on every selection change, which undoes any earlier shrink
    ''' before a new one is applied.
    ''' </summary>
    Private Sub TabcUnits_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabcUnits.SelectedIndexChanged
        ResizeFakeTabLable()

        ' A shrink happens only when the last available tab is selected. The label covering the
        ' next header loses 2 pixels from its left edge. With m_iNumOfAvailableUnits = 1,
        ' selecting index 1 hits Case 2 and narrows lblDisableUnit3. With a value of 3, Case 4
        ' does nothing.
        If tabcUnits.SelectedIndex = m_iNumOfAvailableUnits Then
            ' We need to change the size of the fake label to "uncover" the appropriate label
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

                Case Else
                    'nop
            End Select
        End If
    End Sub
 
End Class
