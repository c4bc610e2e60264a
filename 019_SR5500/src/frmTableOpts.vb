Option Strict On
''' <summary>
''' Dialog that edits which parameter-column groups the table hides. Each group has a Show/Hide
''' combo box whose selected index doubles as the stored flag: 0 is Show, 1 is Hide.
''' </summary>
Public Class frmTableOpts
    Private ReadOnly Property APIInterface As APIInterface = MainMod.APIInterface

    Dim m_TableConfig As clsTableConfiguration
    Dim m_TableConfigSummary As clsTableConfigurationSummary

    Dim m_ComboBoxCollection As Collection

#Region "Constructor"

    ''' <summary>
    ''' Keeps both configuration objects; nothing is written to them until OK is pressed.
    ''' </summary>
    Public Sub New(ByVal objTblCnfg As clsTableConfiguration, ByVal objTblCnfgSummary As clsTableConfigurationSummary)
        MyBase.New()


        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        m_TableConfig = objTblCnfg
        m_TableConfigSummary = objTblCnfgSummary

    End Sub
#End Region


#Region "Form EventHandlers"

    ''' <summary>
    ''' Loads the current flags and the warning setting into the controls. Each combo is cleared
    ''' before its items are added, so loading again cannot duplicate them.
    ''' </summary>
    Private Sub frmTableOpts_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Used to center the form on the screen
        CenterPopScreen(Me)

        ' The warning setting is kept per unit, indexed by the current unit number.
        If ConfigOptions(APIInterface.UnitNum).DisplayCoupledParameterMessage Then
            chkShowWarning.Checked = True
        Else
            chkShowWarning.Checked = False
        End If

        'Clears all the items from the delay combo-box
        cmbDelay.Items.Clear()

        'Adds Show and Hide values to the delay combo-box
        cmbDelay.Items.Add("Show")
        ' Item order matters: index 1 must be "Hide" because each flag is mapped straight onto the
        ' selected index, and the Default View and Show All buttons select by index too.
        cmbDelay.Items.Add("Hide")

        ' A True flag means the group is hidden, so True selects index 1. Flag positions run 0 to
        ' 8 in the order Delay, Fading Doppler, Fading Velocity, Phase Shift, Frequency Shift,
        ' Rician K, LOS Doppler, Fading Spectrum Shape, Log Normal; the OK handler must use the
        ' same positions.
        If m_TableConfig(0) Then
            cmbDelay.SelectedIndex = 1
        Else
            cmbDelay.SelectedIndex = 0
        End If

        'Clears all the items from the fad_dopp combo-box
        cmbFadDopp.Items.Clear()

        'Adds Show and Hide values to the fad_dopp combo-box
        cmbFadDopp.Items.Add("Show")
        cmbFadDopp.Items.Add("Hide")

        If m_TableConfig(1) Then
            cmbFadDopp.SelectedIndex = 1
        Else
            cmbFadDopp.SelectedIndex = 0
        End If

        'Clears all the items from the fad_vel combo-box
        cmbFadVel.Items.Clear()

        'Adds Show and Hide values to the fad_vel combo-box
        cmbFadVel.Items.Add("Show")
        cmbFadVel.Items.Add("Hide")

        If m_TableConfig(2) Then
            cmbFadVel.SelectedIndex = 1
        Else
            cmbFadVel.SelectedIndex = 0
        End If

        'Clears all the items from the PhaseShift combo-box
        cmbPhaseShift.Items.Clear()

        'Adds Show and Hide values to the PhaseShift combo-box
        cmbPhaseShift.Items.Add("Show")
        cmbPhaseShift.Items.Add("Hide")

        If m_TableConfig(3) Then
            cmbPhaseShift.SelectedIndex = 1
        Else
            cmbPhaseShift.SelectedIndex = 0
        End If

        'Clears all the items from the FreqShift combo-box
        cmbFreqShift.Items.Clear()

        'Adds Show and Hide values to the FreqShift combo-box
        cmbFreqShift.Items.Add("Show")
        cmbFreqShift.Items.Add("Hide")

        If m_TableConfig(4) Then
            cmbFreqShift.SelectedIndex = 1
        Else
            cmbFreqShift.SelectedIndex = 0
        End If

        'Clears all the items from the RicianK combo-box
        cmbRicianK.Items.Clear()

        'Adds Show and Hide values to the RicianK combo-box
        cmbRicianK.Items.Add("Show")
        cmbRicianK.Items.Add("Hide")

        If m_TableConfig(5) Then
            cmbRicianK.SelectedIndex = 1
        Else
            cmbRicianK.SelectedIndex = 0
        End If

        'Clears all the items from the LOS_Dopp combo-box
        cmbLOSDopp.Items.Clear()

        'Adds Show and Hide values to the LOS_Dopp combo-box
        cmbLOSDopp.Items.Add("Show")
        cmbLOSDopp.Items.Add("Hide")

        If m_TableConfig(6) Then
            cmbLOSDopp.SelectedIndex = 1
        Else
            cmbLOSDopp.SelectedIndex = 0
        End If

        'Clears all the items from the Fad_Spec_Shape combo-box
        cmbFadSpecShape.Items.Clear()

        'Adds Show and Hide values to the Fad_Spec_Shape combo-box
        cmbFadSpecShape.Items.Add("Show")
        cmbFadSpecShape.Items.Add("Hide")

        If m_TableConfig(7) Then
            cmbFadSpecShape.SelectedIndex = 1
        Else
            cmbFadSpecShape.SelectedIndex = 0
        End If

        'Clears all the items from the log_norm combo-box
        cmbLogNormal.Items.Clear()

        'Adds Show and Hide values to the log_norm combo-box
        cmbLogNormal.Items.Add("Show")
        cmbLogNormal.Items.Add("Hide")

        If m_TableConfig(8) Then
            cmbLogNormal.SelectedIndex = 1
        Else
            cmbLogNormal.SelectedIndex = 0
        End If

    End Sub

#End Region


#Region "cmd Used to cancle this form"

    ''' <summary>
    ''' Leaves both configuration objects and the warning setting as they were.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        'Sets the dialog result to Cancel
        Me.DialogResult = DialogResult.Cancel

        'Closes the form
        Me.Close()

    End Sub
#End Region


#Region "cmd Used to change the contents in the table"

    ''' <summary>
    ''' Writes each group's choice into both the positional flags and the summary, so the two stay
    ''' in step; the summary is keyed by grouping name instead of position.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        'Update the table configuration
        If cmbDelay.Text = "Show" Then
            ' Only the exact text "Show" clears the flag; any other text, including an empty one,
            ' stores the group as hidden.
            m_TableConfig(0) = False
            m_TableConfigSummary(clsTableConfigurationSummary.TableGroupings.TableGroupDelay) = False
        Else
            m_TableConfig(0) = True
            m_TableConfigSummary(clsTableConfigurationSummary.TableGroupings.TableGroupDelay) = True
        End If

        If cmbFadDopp.Text = "Show" Then
            m_TableConfig(1) = False
            m_TableConfigSummary(clsTableConfigurationSummary.TableGroupings.TableGroupFadingDoppFreq) = False
        Else
            m_TableConfig(1) = True
            m_TableConfigSummary(clsTableConfigurationSummary.TableGroupings.TableGroupFadingDoppFreq) = True
        End If

        If cmbFadVel.Text = "Show" Then
            m_TableConfig(2) = False
            m_TableConfigSummary(clsTableConfigurationSummary.TableGroupings.TableGroupFadingDoppVel) = False
        Else
            m_TableConfig(2) = True
            m_TableConfigSummary(clsTableConfigurationSummary.TableGroupings.TableGroupFadingDoppVel) = True
        End If

        If cmbPhaseShift.Text = "Show" Then
            m_TableConfig(3) = False
            m_TableConfigSummary(clsTableConfigurationSummary.TableGroupings.TableGroupPhaseShift) = False
        Else
            m_TableConfig(3) = True
            m_TableConfigSummary(clsTableConfigurationSummary.TableGroupings.TableGroupPhaseShift) = True
        End If

        If cmbFreqShift.Text = "Show" Then
            m_TableConfig(4) = False
            m_TableConfigSummary(clsTableConfigurationSummary.TableGroupings.TableGroupFreqShift) = False
        Else
            m_TableConfig(4) = True
            m_TableConfigSummary(clsTableConfigurationSummary.TableGroupings.TableGroupFreqShift) = True
        End If

        If cmbRicianK.Text = "Show" Then
            m_TableConfig(5) = False
            m_TableConfigSummary(clsTableConfigurationSummary.TableGroupings.TableGroupRicianK) = False
        Else
            m_TableConfig(5) = True
            m_TableConfigSummary(clsTableConfigurationSummary.TableGroupings.TableGroupRicianK) = True
        End If

        If cmbLOSDopp.Text = "Show" Then
            m_TableConfig(6) = False
            m_TableConfigSummary(clsTableConfigurationSummary.TableGroupings.TableGroupLOSDoppAOA) = False
        Else
            m_TableConfig(6) = True
            m_TableConfigSummary(clsTableConfigurationSummary.TableGroupings.TableGroupLOSDoppAOA) = True
        End If

        If cmbFadSpecShape.Text = "Show" Then
            m_TableConfig(7) = False
            m_TableConfigSummary(clsTableConfigurationSummary.TableGroupings.TableGroupFadSpecShape) = False
        Else
            m_TableConfig(7) = True
            m_TableConfigSummary(clsTableConfigurationSummary.TableGroupings.TableGroupFadSpecShape) = True
        End If

        If cmbLogNormal.Text = "Show" Then
            m_TableConfig(8) = False
            m_TableConfigSummary(clsTableConfigurationSummary.TableGroupings.TableGroupLogNorm) = False
        Else
            m_TableConfig(8) = True
            m_TableConfigSummary(clsTableConfigurationSummary.TableGroupings.TableGroupLogNorm) = True
        End If

        'Updates the Config Options with the user's choice to see
        'the warning box if coupled parameteres are recalculated.
        If chkShowWarning.Checked Then
            ConfigOptions(APIInterface.UnitNum).DisplayCoupledParameterMessage = True
        Else
            ConfigOptions(APIInterface.UnitNum).DisplayCoupledParameterMessage = False
        End If

        'Sets dialog result to OK
        Me.DialogResult = DialogResult.OK

        'Closes the form
        Me.Close()
    End Sub

#End Region


#Region "cmd Used to change the table to its default view"

    ''' <summary>
    ''' The default view selects Hide for every group. Only the controls change here; nothing is
    ''' stored until OK.
    ''' </summary>
    Private Sub cmdDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDefault.Click
        cmbLogNormal.SelectedIndex = 1
        cmbFadSpecShape.SelectedIndex = 1
        cmbLOSDopp.SelectedIndex = 1
        cmbRicianK.SelectedIndex = 1
        cmbFreqShift.SelectedIndex = 1
        cmbPhaseShift.SelectedIndex = 1
        cmbFadVel.SelectedIndex = 1
        cmbFadDopp.SelectedIndex = 1
        cmbDelay.SelectedIndex = 1
    End Sub
#End Region

#Region "Show All"
    ''' <summary>
    ''' Selects Show for every group. Like Default View, this only changes the controls until OK is
    ''' pressed.
    ''' </summary>
    Private Sub cmdShowAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShowAll.Click
        cmbLogNormal.SelectedIndex = 0
        cmbFadSpecShape.SelectedIndex = 0
        cmbLOSDopp.SelectedIndex = 0
        cmbRicianK.SelectedIndex = 0
        cmbFreqShift.SelectedIndex = 0
        cmbPhaseShift.SelectedIndex = 0
        cmbFadVel.SelectedIndex = 0
        cmbFadDopp.SelectedIndex = 0
        cmbDelay.SelectedIndex = 0
    End Sub
#End Region
End Class
