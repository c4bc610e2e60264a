' Builds two-dimensional lookup tables over the form's designer controls so other code can reach a
' control by channel and unit index instead of by its name. It also sizes three labels to one tab
' header and places them across the tab strip. InitArrays must run before any code indexes the m_
' arrays, because until then every slot is Nothing. The first index is the channel (0 for Ch1, 1
' for Ch2) and the second is the unit (0 to 3 for U1 to U4). The form disposes itself once closed,
' and the tab control's key handler can block the Right arrow at one tab index.
#Region " IMPORTS "
Imports TestKitCustomControlLib
#End Region

Partial Public Class frmPowerMeterParms
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Fills the per-channel, per-unit control arrays from the individually named designer controls
    ''' and lays out the three unit labels over the tab strip. It only stores references, so a
    ''' property set through an array element changes the control on the form. It must run after the
    ''' designer has created the controls, or every element is Nothing.
    ''' </summary>
    Private Sub InitArrays()
        Dim nWidth, nHeigth As Integer
        ''///////////// disable Unit 2-4
        nWidth = tabcUnits.ItemSize.Width
        ' Every label takes the full ItemSize of the tab control, so it is exactly as large as one
        ' tab header as the tab control reports it.
        nHeigth = tabcUnits.ItemSize.Height
        lblDisableUnit2.Width = nWidth
        lblDisableUnit3.Width = nWidth
        lblDisableUnit4.Width = nWidth
        lblDisableUnit2.Height = nHeigth
        lblDisableUnit3.Height = nHeigth
        lblDisableUnit4.Height = nHeigth
        ' Location is copied first and then Top and Left are shifted relative to it, so the order
        ' matters: setting Location afterwards would discard the offsets. For example, with
        ' tabcUnits at (10, 20) and ItemSize.Width 80, the labels end at (92, 22), (172, 22) and
        ' (252, 22), one header width apart.
        lblDisableUnit2.Location = tabcUnits.Location
        ' The 2-pixel shift down and right moves the label slightly inside the header area rather
        ' than onto the tab control's outer edge.
        lblDisableUnit2.Top = lblDisableUnit2.Top + 2
        lblDisableUnit2.Left = lblDisableUnit2.Left + nWidth + 2

        lblDisableUnit3.Location = tabcUnits.Location
        lblDisableUnit3.Top = lblDisableUnit3.Top + 2
        ' The multiplier is the zero-based tab position the label covers: 1 for the second tab
        ' here, 2 for the third and 3 for the fourth.
        lblDisableUnit3.Left = lblDisableUnit3.Left + 2 * nWidth + 2

        lblDisableUnit4.Location = tabcUnits.Location
        lblDisableUnit4.Top = lblDisableUnit4.Top + 2
        lblDisableUnit4.Left = lblDisableUnit4.Left + 3 * nWidth + 2

        ' In VB the bounds (1, 3) are upper bounds, so each array has 2 rows by 4 columns, 8 slots
        ' in all. Any newly created array starts with every slot set to Nothing, and the blocks
        ' below fill all 8.
        m_cmbChxMeasTypeUy = New TestKitComboBox(1, 3) {}
        m_txtChxTrigThreshUy = New TestKitTextBox(1, 3) {}
        m_cmbChxNumAvgsUy = New TestKitComboBox(1, 3) {}
        m_cmbTypOutpChxUy = New TestKitComboBox(1, 3) {}
        m_cmbNumAveOutpChxUy = New TestKitComboBox(1, 3) {}
        m_lblChxDebugInputUy = New Label(1, 3) {}
        m_grpChxUy = New GroupBox(1, 3) {}
        m_cmdChxDebugRefreshUy = New Button(1, 3) {}
        m_lblChxDebugOutputUy = New Label(1, 3) {}
        m_cmdChxDebugClearUy = New Button(1, 3) {}
        m_lblChxDebugOverloadUy = New Label(1, 3) {}
        m_lblInputChxUy = New Label(1, 3) {}
        m_lblChxNumAvgsUy = New Label(1, 3) {}
        m_lblChxMeasTypeUy = New Label(1, 3) {}
        m_lblChxTrigThreshUy = New Label(1, 3) {}
        m_cmdChxTrigUpUy = New Button(1, 3) {}
        m_cmdChxTrigDownUy = New Button(1, 3) {}
        m_lblChxTrigThreshLblUy = New Label(1, 3) {}
        m_lblOutputChxUy = New Label(1, 3) {}
        m_lblTypOutpChxUy = New Label(1, 3) {}
        m_lblNumAveOutpChxUy = New Label(1, 3) {}
        m_lblChxDutyCycleUy = New Label(1, 3) {}
        ' The duty-cycle text boxes use the same 2 by 4 shape as every other array here, so one
        ' pair of channel and unit indexes addresses matching controls across all arrays.
        m_txtbChxDutyCycleUy = New TestKitTextBox(1, 3) {}
        ''/////////// m_cmbChxMeasTypeUy
        m_cmbChxMeasTypeUy(0, 0) = cmbCh1MeasTypeU1
        m_cmbChxMeasTypeUy(1, 0) = cmbCh2MeasTypeU1
        m_cmbChxMeasTypeUy(0, 1) = cmbCh1MeasTypeU2
        m_cmbChxMeasTypeUy(1, 1) = cmbCh2MeasTypeU2
        m_cmbChxMeasTypeUy(0, 2) = cmbCh1MeasTypeU3
        m_cmbChxMeasTypeUy(1, 2) = cmbCh2MeasTypeU3
        m_cmbChxMeasTypeUy(0, 3) = cmbCh1MeasTypeU4
        m_cmbChxMeasTypeUy(1, 3) = cmbCh2MeasTypeU4
        ''/////////// m_txtChxTrigThreshUy
        m_txtChxTrigThreshUy(0, 0) = txtCh1TrigThreshU1
        m_txtChxTrigThreshUy(1, 0) = txtCh2TrigThreshU1
        m_txtChxTrigThreshUy(0, 1) = txtCh1TrigThreshU2
        m_txtChxTrigThreshUy(1, 1) = txtCh2TrigThreshU2
        m_txtChxTrigThreshUy(0, 2) = txtCh1TrigThreshU3
        m_txtChxTrigThreshUy(1, 2) = txtCh2TrigThreshU3
        m_txtChxTrigThreshUy(0, 3) = txtCh1TrigThreshU4
        m_txtChxTrigThreshUy(1, 3) = txtCh2TrigThreshU4
        ''/////////// m_cmbChxNumAvgsUy
        m_cmbChxNumAvgsUy(0, 0) = cmbCh1NumAvgsU1
        m_cmbChxNumAvgsUy(1, 0) = cmbCh2NumAvgsU1
        m_cmbChxNumAvgsUy(0, 1) = cmbCh1NumAvgsU2
        m_cmbChxNumAvgsUy(1, 1) = cmbCh2NumAvgsU2
        m_cmbChxNumAvgsUy(0, 2) = cmbCh1NumAvgsU3
        m_cmbChxNumAvgsUy(1, 2) = cmbCh2NumAvgsU3
        m_cmbChxNumAvgsUy(0, 3) = cmbCh1NumAvgsU4
        m_cmbChxNumAvgsUy(1, 3) = cmbCh2NumAvgsU4
        ''/////////// m_cmbTypOutpChxUy
        m_cmbTypOutpChxUy(0, 0) = cmbTypOutpCh1U1
        m_cmbTypOutpChxUy(1, 0) = cmbTypOutpCh2U1
        m_cmbTypOutpChxUy(0, 1) = cmbTypOutpCh1U2
        m_cmbTypOutpChxUy(1, 1) = cmbTypOutpCh2U2
        m_cmbTypOutpChxUy(0, 2) = cmbTypOutpCh1U3
        m_cmbTypOutpChxUy(1, 2) = cmbTypOutpCh2U3
        m_cmbTypOutpChxUy(0, 3) = cmbTypOutpCh1U4
        m_cmbTypOutpChxUy(1, 3) = cmbTypOutpCh2U4
        ''/////////// m_cmbNumAveOutpChxUy
        m_cmbNumAveOutpChxUy(0, 0) = cmbNumAveOutpCh1U1
        m_cmbNumAveOutpChxUy(1, 0) = cmbNumAveOutpCh2U1
        m_cmbNumAveOutpChxUy(0, 1) = cmbNumAveOutpCh1U2
        m_cmbNumAveOutpChxUy(1, 1) = cmbNumAveOutpCh2U2
        m_cmbNumAveOutpChxUy(0, 2) = cmbNumAveOutpCh1U3
        m_cmbNumAveOutpChxUy(1, 2) = cmbNumAveOutpCh2U3
        m_cmbNumAveOutpChxUy(0, 3) = cmbNumAveOutpCh1U4
        m_cmbNumAveOutpChxUy(1, 3) = cmbNumAveOutpCh2U4
        ''///// m_cmdChxDebugRefreshUy
        m_cmdChxDebugRefreshUy(0, 0) = cmdCh1DebugRefreshU1
        m_cmdChxDebugRefreshUy(1, 0) = cmdCh2DebugRefreshU1
        m_cmdChxDebugRefreshUy(0, 1) = cmdCh1DebugRefreshU2
        m_cmdChxDebugRefreshUy(1, 1) = cmdCh2DebugRefreshU2
        m_cmdChxDebugRefreshUy(0, 2) = cmdCh1DebugRefreshU3
        m_cmdChxDebugRefreshUy(1, 2) = cmdCh2DebugRefreshU3
        m_cmdChxDebugRefreshUy(0, 3) = cmdCh1DebugRefreshU4
        m_cmdChxDebugRefreshUy(1, 3) = cmdCh2DebugRefreshU4
        ''///// m_cmdChxDebugClearUy
        m_cmdChxDebugClearUy(0, 0) = cmdCh1DebugClearU1
        m_cmdChxDebugClearUy(1, 0) = cmdCh2DebugClearU1
        m_cmdChxDebugClearUy(0, 1) = cmdCh1DebugClearU2
        m_cmdChxDebugClearUy(1, 1) = cmdCh2DebugClearU2
        m_cmdChxDebugClearUy(0, 2) = cmdCh1DebugClearU3
        m_cmdChxDebugClearUy(1, 2) = cmdCh2DebugClearU3
        m_cmdChxDebugClearUy(0, 3) = cmdCh1DebugClearU4
        m_cmdChxDebugClearUy(1, 3) = cmdCh2DebugClearU4
        ''///// m_lblChxDebugInputUy
        m_lblChxDebugInputUy(0, 0) = lblCh1DebugInputU1
        m_lblChxDebugInputUy(1, 0) = lblCh2DebugInputU1
        m_lblChxDebugInputUy(0, 1) = lblCh1DebugInputU2
        m_lblChxDebugInputUy(1, 1) = lblCh2DebugInputU2
        m_lblChxDebugInputUy(0, 2) = lblCh1DebugInputU3
        m_lblChxDebugInputUy(1, 2) = lblCh2DebugInputU3
        m_lblChxDebugInputUy(0, 3) = lblCh1DebugInputU4
        m_lblChxDebugInputUy(1, 3) = lblCh2DebugInputU4
        ''///// m_lblChxDebugOutputUy
        m_lblChxDebugOutputUy(0, 0) = lblCh1DebugOutputU1
        m_lblChxDebugOutputUy(1, 0) = lblCh2DebugOutputU1
        m_lblChxDebugOutputUy(0, 1) = lblCh1DebugOutputU2
        m_lblChxDebugOutputUy(1, 1) = lblCh2DebugOutputU2
        m_lblChxDebugOutputUy(0, 2) = lblCh1DebugOutputU3
        m_lblChxDebugOutputUy(1, 2) = lblCh2DebugOutputU3
        m_lblChxDebugOutputUy(0, 3) = lblCh1DebugOutputU4
        m_lblChxDebugOutputUy(1, 3) = lblCh2DebugOutputU4
        ''///// m_lblChxDebugOverloadUy
        m_lblChxDebugOverloadUy(0, 0) = lblCh1DebugOverloadU1
        m_lblChxDebugOverloadUy(1, 0) = lblCh2DebugOverloadU1
        m_lblChxDebugOverloadUy(0, 1) = lblCh1DebugOverloadU2
        m_lblChxDebugOverloadUy(1, 1) = lblCh2DebugOverloadU2
        m_lblChxDebugOverloadUy(0, 2) = lblCh1DebugOverloadU3
        m_lblChxDebugOverloadUy(1, 2) = lblCh2DebugOverloadU3
        m_lblChxDebugOverloadUy(0, 3) = lblCh1DebugOverloadU4
        m_lblChxDebugOverloadUy(1, 3) = lblCh2DebugOverloadU4
        ''///// m_lblChxTrigThreshUy
        m_lblChxTrigThreshUy(0, 0) = lblCh1TrigThreshU1
        m_lblChxTrigThreshUy(1, 0) = lblCh2TrigThreshU1
        m_lblChxTrigThreshUy(0, 1) = lblCh1TrigThreshU2
        m_lblChxTrigThreshUy(1, 1) = lblCh2TrigThreshU2
        m_lblChxTrigThreshUy(0, 2) = lblCh1TrigThreshU3
        m_lblChxTrigThreshUy(1, 2) = lblCh2TrigThreshU3
        m_lblChxTrigThreshUy(0, 3) = lblCh1TrigThreshU4
        m_lblChxTrigThreshUy(1, 3) = lblCh2TrigThreshU4
        ''///////////////// m_cmdChxTrigUpUy
        m_cmdChxTrigUpUy(0, 0) = cmdCh1TrigUpU1
        m_cmdChxTrigUpUy(1, 0) = cmdCh2TrigUpU1
        m_cmdChxTrigUpUy(0, 1) = cmdCh1TrigUpU2
        m_cmdChxTrigUpUy(1, 1) = cmdCh2TrigUpU2
        m_cmdChxTrigUpUy(0, 2) = cmdCh1TrigUpU3
        m_cmdChxTrigUpUy(1, 2) = cmdCh2TrigUpU3
        m_cmdChxTrigUpUy(0, 3) = cmdCh1TrigUpU4
        m_cmdChxTrigUpUy(1, 3) = cmdCh2TrigUpU4
        ''/////////////////////// m_cmdChxTrigDownUy
        m_cmdChxTrigDownUy(0, 0) = cmdCh1TrigDownU1
        m_cmdChxTrigDownUy(1, 0) = cmdCh2TrigDownU1
        m_cmdChxTrigDownUy(0, 1) = cmdCh1TrigDownU2
        m_cmdChxTrigDownUy(1, 1) = cmdCh2TrigDownU2
        m_cmdChxTrigDownUy(0, 2) = cmdCh1TrigDownU3
        m_cmdChxTrigDownUy(1, 2) = cmdCh2TrigDownU3
        m_cmdChxTrigDownUy(0, 3) = cmdCh1TrigDownU4
        m_cmdChxTrigDownUy(1, 3) = cmdCh2TrigDownU4
        ''////// m_cmdChxTrigDownUy
        m_cmdChxTrigDownUy(0, 0) = cmdCh1TrigDownU1
        m_cmdChxTrigDownUy(1, 0) = cmdCh2TrigDownU1
        m_cmdChxTrigDownUy(0, 1) = cmdCh1TrigDownU2
        m_cmdChxTrigDownUy(1, 1) = cmdCh2TrigDownU2
        m_cmdChxTrigDownUy(0, 2) = cmdCh1TrigDownU3
        m_cmdChxTrigDownUy(1, 2) = cmdCh2TrigDownU3
        m_cmdChxTrigDownUy(0, 3) = cmdCh1TrigDownU4
        m_cmdChxTrigDownUy(1, 3) = cmdCh2TrigDownU4
        ''/////// m_lblChxTrigThreshLblUy
        m_lblChxTrigThreshLblUy(0, 0) = lblCh1TrigThreshLblU1
        m_lblChxTrigThreshLblUy(1, 0) = lblCh2TrigThreshLblU1
        m_lblChxTrigThreshLblUy(0, 1) = lblCh1TrigThreshLblU2
        m_lblChxTrigThreshLblUy(1, 1) = lblCh2TrigThreshLblU2
        m_lblChxTrigThreshLblUy(0, 2) = lblCh1TrigThreshLblU3
        m_lblChxTrigThreshLblUy(1, 2) = lblCh2TrigThreshLblU3
        m_lblChxTrigThreshLblUy(0, 3) = lblCh1TrigThreshLblU4
        m_lblChxTrigThreshLblUy(1, 3) = lblCh2TrigThreshLblU4
        ''//////////////////////////////// m_lblOutputChxUy
        m_lblOutputChxUy(0, 0) = LblOutputCh1U1
        m_lblOutputChxUy(1, 0) = LblOutputCh2U1
        m_lblOutputChxUy(0, 1) = LblOutputCh1U2
        m_lblOutputChxUy(1, 1) = LblOutputCh2U2
        m_lblOutputChxUy(0, 2) = LblOutputCh1U3
        m_lblOutputChxUy(1, 2) = LblOutputCh2U3
        m_lblOutputChxUy(0, 3) = LblOutputCh1U4
        m_lblOutputChxUy(1, 3) = LblOutputCh2U4
        ''//////////////////////////////// m_lblTypOutpChxUy
        m_lblTypOutpChxUy(0, 0) = LblTypOutpCh1U1
        m_lblTypOutpChxUy(1, 0) = LblTypOutpCh2U1
        m_lblTypOutpChxUy(0, 1) = LblTypOutpCh1U2
        m_lblTypOutpChxUy(1, 1) = LblTypOutpCh2U2
        m_lblTypOutpChxUy(0, 2) = LblTypOutpCh1U3
        m_lblTypOutpChxUy(1, 2) = LblTypOutpCh2U3
        m_lblTypOutpChxUy(0, 3) = LblTypOutpCh1U4
        m_lblTypOutpChxUy(1, 3) = LblTypOutpCh2U4
        ''/////////////////////////////////////////m_lblNumAveOutpChxUy
        m_lblNumAveOutpChxUy(0, 0) = LblNumAveOutpCh1U1
        m_lblNumAveOutpChxUy(1, 0) = LblNumAveOutpCh2U1
        m_lblNumAveOutpChxUy(0, 1) = LblNumAveOutpCh1U2
        m_lblNumAveOutpChxUy(1, 1) = LblNumAveOutpCh2U2
        m_lblNumAveOutpChxUy(0, 2) = LblNumAveOutpCh1U3
        m_lblNumAveOutpChxUy(1, 2) = LblNumAveOutpCh2U3
        m_lblNumAveOutpChxUy(0, 3) = LblNumAveOutpCh1U4
        m_lblNumAveOutpChxUy(1, 3) = LblNumAveOutpCh2U4
        ''//////////////////////////////////// m_lblInputChxUy
        m_lblInputChxUy(0, 0) = LblInputCh1U1
        m_lblInputChxUy(1, 0) = LblInputCh2U1
        m_lblInputChxUy(0, 1) = LblInputCh1U2
        m_lblInputChxUy(1, 1) = LblInputCh2U2
        m_lblInputChxUy(0, 2) = LblInputCh1U3
        m_lblInputChxUy(1, 2) = LblInputCh2U3
        m_lblInputChxUy(0, 3) = LblInputCh1U4
        m_lblInputChxUy(1, 3) = LblInputCh2U4
        ''//////////////////////////////////////////m_lblChxNumAvgsUy
        m_lblChxNumAvgsUy(0, 0) = lblCh1NumAvgsU1
        m_lblChxNumAvgsUy(1, 0) = lblCh2NumAvgsU1
        m_lblChxNumAvgsUy(0, 1) = lblCh1NumAvgsU2
        m_lblChxNumAvgsUy(1, 1) = lblCh2NumAvgsU2
        m_lblChxNumAvgsUy(0, 2) = lblCh1NumAvgsU3
        m_lblChxNumAvgsUy(1, 2) = lblCh2NumAvgsU3
        m_lblChxNumAvgsUy(0, 3) = lblCh1NumAvgsU4
        m_lblChxNumAvgsUy(1, 3) = lblCh2NumAvgsU4
        '/////////////////////////////////////////////////m_lblChxMeasTypeUy
        m_lblChxMeasTypeUy(0, 0) = lblCh1MeasTypeU1
        m_lblChxMeasTypeUy(1, 0) = lblCh2MeasTypeU1
        m_lblChxMeasTypeUy(0, 1) = lblCh1MeasTypeU2
        m_lblChxMeasTypeUy(1, 1) = lblCh2MeasTypeU2
        m_lblChxMeasTypeUy(0, 2) = lblCh1MeasTypeU3
        m_lblChxMeasTypeUy(1, 2) = lblCh2MeasTypeU3
        m_lblChxMeasTypeUy(0, 3) = lblCh1MeasTypeU4
        m_lblChxMeasTypeUy(1, 3) = lblCh2MeasTypeU4
        '/////////////////////////////////// m_grpChxUy
        m_grpChxUy(0, 0) = grpCh1U1
        m_grpChxUy(1, 0) = grpCh2U1
        m_grpChxUy(0, 1) = grpCh1U2
        m_grpChxUy(1, 1) = grpCh2U2
        m_grpChxUy(0, 2) = grpCh1U3
        m_grpChxUy(1, 2) = grpCh2U3
        m_grpChxUy(0, 3) = grpCh1U4
        m_grpChxUy(1, 3) = grpCh2U4
        '/////////////////////// m_lblChxDutyCycleUy
        m_lblChxDutyCycleUy(0, 0) = lblCh1DutyCycleU1
        m_lblChxDutyCycleUy(1, 0) = lblCh2DutyCycleU1
        m_lblChxDutyCycleUy(0, 1) = lblCh1DutyCycleU2
        m_lblChxDutyCycleUy(1, 1) = lblCh2DutyCycleU2
        m_lblChxDutyCycleUy(0, 2) = lblCh1DutyCycleU3
        m_lblChxDutyCycleUy(1, 2) = lblCh2DutyCycleU3
        m_lblChxDutyCycleUy(0, 3) = lblCh1DutyCycleU4
        m_lblChxDutyCycleUy(1, 3) = lblCh2DutyCycleU4
        '//////////////////////////////////// m_txtbChxDutyCycleUy
        m_txtbChxDutyCycleUy(0, 0) = txtbCh1DutyCycleU1
        m_txtbChxDutyCycleUy(1, 0) = txtbCh2DutyCycleU1
        m_txtbChxDutyCycleUy(0, 1) = txtbCh1DutyCycleU2
        m_txtbChxDutyCycleUy(1, 1) = txtbCh2DutyCycleU2
        m_txtbChxDutyCycleUy(0, 2) = txtbCh1DutyCycleU3
        m_txtbChxDutyCycleUy(1, 2) = txtbCh2DutyCycleU3
        m_txtbChxDutyCycleUy(0, 3) = txtbCh1DutyCycleU4
        m_txtbChxDutyCycleUy(1, 3) = txtbCh2DutyCycleU4

    End Sub

    ''' <summary>
    ''' Disposing on Closed releases the form and its child controls, so the arrays then refer to
    ''' disposed controls and must not be used afterwards.
    ''' </summary>
    Private Sub frmPowerMeterParms_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        Me.Dispose()
    End Sub

    ' remove clash with underlying visual studio control
    Private Sub tabcUnits_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tabcUnits.KeyPress

    End Sub

    ''' <summary>
    ''' Limits keyboard navigation across the unit tabs by swallowing only the Right arrow, and only
    ''' at one tab index. The Left arrow, every other key and every other index pass through
    ''' unchanged.
    ''' </summary>
    Private Sub tabcUnits_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tabcUnits.KeyDown
        ' KeyValue is compared to the Keys.Right code, so modifier combinations that still report
        ' the Right key also reach the index check.
        If e.KeyValue = Keys.Right Then
            ' SelectedIndex is zero-based and is compared directly with m_iNumOfAvailableUnits.
            ' For example, with m_iNumOfAvailableUnits = 2, Right is swallowed while index 2 (the
            ' third tab) is selected, and is passed on at index 0 or 1.
            If tabcUnits.SelectedIndex = m_iNumOfAvailableUnits Then
                ' Setting Handled marks the key event as consumed, so the selection stays on the
                ' current tab.
                e.Handled = True
            End If
        End If
    End Sub

End Class
