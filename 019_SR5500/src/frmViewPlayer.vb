Option Strict Off
Option Explicit On

Public Class frmViewPlayer
    Inherits System.Windows.Forms.Form

	Private m_bSettingUp As Boolean
	''' <summary>
	''' Only Chart1 and Chart2 of each channel are listed, so code walking this list never touches
	''' Chan1Chart3 or Chan2Chart3.
	''' </summary>
	Friend ChartControls As ArrayList
	'Player tab views
	Friend Event PurgePDPSamplesQueue()
	Friend Event UpdatePath(ByVal iPathIndex As Integer)
	Friend Event DisplayRelativePathLoss(ByVal bStatus As Boolean)
	Friend Event UpdateActivePDPDisplay(ByVal iIndex As Integer, ByVal iDisplayTypeIndex As Integer)
    Private m_HardwareManager As clsHardwareManager
    Private m_iCurrChan As Integer

#Region " Constructor & Destructor Code "

    ''' <summary>
    ''' setTabs dereferences this manager, so it must not be Nothing.
    ''' </summary>
    Public Sub New(ByVal objHardwareManager As clsHardwareManager)

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Store reference to HardwareManager
        m_HardwareManager = objHardwareManager

        'Create new arraylist
        ChartControls = New ArrayList

        ' Add all charts within player tab to charts for updating
        ChartControls.Add(Chan1Chart1)
        ChartControls.Add(Chan1Chart2)
        ChartControls.Add(Chan2Chart1)
        ChartControls.Add(Chan2Chart2)

        'Make all Charts visible = false, this works around a problem with the chartx.ocx
        'grabbing disposed parent objects
        Chan1Chart1.Visible = False
        Chan1Chart2.Visible = False
        Chan1Chart3.Visible = False
        Chan2Chart1.Visible = False
        Chan2Chart2.Visible = False
        Chan2Chart3.Visible = False

    End Sub

#End Region

#Region " Class Specific Procedures "

    Public Sub SetUILock(ByVal bLocked As Boolean)
        'Label to remind us what we're doing:
        ' If bLocked is true, we should disable controls, if false, enable them
        tabChannels.Enabled = Not bLocked
        cmbChartType.Enabled = Not bLocked
        cmbPathSel.Enabled = Not bLocked
        chkRelPathLoss.Enabled = Not bLocked

        pnlChan1.Enabled = Not bLocked
        pnlChan2.Enabled = Not bLocked
        ' Tab captions and panel visibility are refreshed from the current channel configuration
        ' on every lock or unlock.
        setTabs()

    End Sub

    Private Sub PositionControls()
        ' Main Channel Tabs
        tabChannels.Top = 4
        tabChannels.Left = 4
        tabChannels.Width = Me.ClientSize.Width - 8
        tabChannels.Height = Me.ClientSize.Height - 8

        ' Chart Panels -- This is where the cool stuff will happen
        pnlChan1.Top = tabChannels.Top + 64
        pnlChan1.Left = tabChannels.Left + 8
        pnlChan1.Width = tabChannels.Width - 16
        ' The panel sits 64 below the tab top and leaves 8 at the bottom, so a tab 400 high gives
        ' a panel 328 high.
        pnlChan1.Height = tabChannels.Height - 64 - 8

        pnlChan2.Top = tabChannels.Top + 64
        pnlChan2.Left = tabChannels.Left + 8
        pnlChan2.Width = tabChannels.Width - 16
        pnlChan2.Height = tabChannels.Height - 64 - 8

        ' Position Chart(s) In First Panel
        Chan1Chart1.Top = -1
        Chan1Chart1.Left = -1
        Chan1Chart1.Width = pnlChan1.Width + 2
        Chan1Chart1.Height = pnlChan1.Height + 2

        Chan1Chart2.Top = -1
        Chan1Chart2.Left = -1
        Chan1Chart2.Width = pnlChan2.Width + 2
        Chan1Chart2.Height = pnlChan2.Height + 2

        ' The third chart is capped at 840 by 280 and centred in larger panels.
        If pnlChan1.Width > 840 Then
            Chan1Chart3.Width = 840
            ' "/" gives a Double that Option Strict Off rounds to Integer with banker's rounding.
            ' A width of 845 gives 2.5, which becomes Left = 2; 1000 gives 80.
            Chan1Chart3.Left = (pnlChan1.Width - 840) / 2
        Else
            Chan1Chart3.Left = -1
            Chan1Chart3.Width = pnlChan1.Width + 2
        End If

        If pnlChan1.Height > 280 Then
            Chan1Chart3.Height = 280
            Chan1Chart3.Top = (pnlChan1.Height - 280) / 2
        Else
            Chan1Chart3.Top = -1
            Chan1Chart3.Height = pnlChan1.Height + 2
        End If

        ' Position Chart(s) In Second Panel
        Chan2Chart1.Top = -1
        Chan2Chart1.Left = -1
        Chan2Chart1.Width = pnlChan2.Width + 2
        Chan2Chart1.Height = pnlChan2.Height + 2

        Chan2Chart2.Top = -1
        Chan2Chart2.Left = -1
        Chan2Chart2.Width = pnlChan2.Width + 2
        Chan2Chart2.Height = pnlChan2.Height + 2

        If pnlChan2.Width > 840 Then
            Chan2Chart3.Width = 840
            Chan2Chart3.Left = (pnlChan2.Width - 840) / 2
        Else
            Chan2Chart3.Left = -1
            Chan2Chart3.Width = pnlChan2.Width + 2
        End If

        If pnlChan2.Height > 280 Then
            Chan2Chart3.Height = 280
            Chan2Chart3.Top = (pnlChan2.Height - 280) / 2
        Else
            Chan2Chart3.Top = -1
            Chan2Chart3.Height = pnlChan2.Height + 2
        End If

        cmbChartType.Top = 64
        cmbChartType.Left = tabChannels.Left + 16
        cmbPathSel.Top = 64
        cmbPathSel.Left = cmbChartType.Left + cmbChartType.Width + 16

        chkRelPathLoss.Top = 64
        ' chkRelPathLoss shares cmbPathSel's spot; the chart-type handler never shows both at
        ' once.
        chkRelPathLoss.Left = cmbChartType.Left + cmbChartType.Width + 16

    End Sub

    Private Sub PlayerForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        ' The flag makes the Click and SelectedIndexChanged handlers return early, so filling the
        ' controls here raises no events to the host.
        m_bSettingUp = True

        chkRelPathLoss.Checked = False

        cmbChartType.Items.Clear()
        cmbChartType.Items.Add("Power Delay Profile")
        cmbChartType.Items.Add("Power Delay Profile History")
        cmbChartType.SelectedIndex = 0

        cmbPathSel.Items.Clear()
        For i = 1 To 12
            cmbPathSel.Items.Add("Path " & i)
        Next
        cmbPathSel.SelectedIndex = 0

        PositionControls()

        chkRelPathLoss.Visible = True
        cmbPathSel.Visible = False

        m_bSettingUp = False

    End Sub

    Private Sub PlayerForm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Enter

        setTabs()

        ' The purge is raised before the display update, so no queued sample is plotted under the
        ' new selection.
        'Empty the PDPSamplesQueue so it contents cannot be plotted on the wrong display
        RaiseEvent PurgePDPSamplesQueue()

        RaiseEvent UpdateActivePDPDisplay(tabChannels.TabSel, cmbChartType.SelectedIndex)

    End Sub

    ' Mono raises Activated, but never Enter, when frmMain.SwitchView shows this MDI child.
    Private Sub PlayerForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If Type.GetType("Mono.Runtime") IsNot Nothing Then PlayerForm_Enter(sender, e)
    End Sub

    'This function is called by other functions on this file in order to set the left/right tabs according to the ChannelConfigMode
    Private Sub setTabs()
        Dim objConfigMode As clsHardwareManager.ChannelConfigModes

        ' UnitNum is zero-based and the captions add one, so UnitNum 0 shows as "Unit 1 (Channel
        ' 1)".
        objConfigMode = m_HardwareManager.ChannelConfig(m_HardwareManager.APIInterface.UnitNum)

        'Update Channel 1 and Channel 2 refs to show proper Unit # assignment
        'Update tabChannels.TabCaption
        If (NumberOfUnits = 1) Then
            tabChannels.TabCaption = "Channel 1|Channel 2"
        Else
            tabChannels.TabCaption = ("Unit " + (m_HardwareManager.APIInterface.UnitNum + 1).ToString + " (Channel 1)" + "|" + "Unit " + ((m_HardwareManager.APIInterface.UnitNum + 1).ToString) + " (Channel 2) ")
        End If

        'Force all tabs for single channel
        If objConfigMode = clsHardwareManager.ChannelConfigModes.SingleChannel Then
            MainForm.m_CurrChView = 0
            m_iCurrChan = 0
            If tabChannels.TabSel <> 0 Then tabChannels.TabSel = 0
            pnlChan1.Visible = True
            tabChannels.TabEnabled(1) = False
            pnlChan2.Visible = False
        Else
            'need to handle this here and not just in PlayerTab_Click
            'since it won't work there.
            tabChannels.TabSel = MainForm.m_CurrChView
            tabChannels.TabEnabled(1) = True
            If MainForm.m_CurrChView = 0 Then
                pnlChan1.Visible = True
                pnlChan2.Visible = False
            ElseIf MainForm.m_CurrChView = 1 Then
                pnlChan1.Visible = False
                pnlChan2.Visible = True
            End If
        End If

    End Sub

    Private Sub PlayerForm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Leave

    End Sub

    Private Sub PlayerForm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        PositionControls()

    End Sub

    Private Sub chkRelPathLoss_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRelPathLoss.Click

        If m_bSettingUp Then Exit Sub

        RaiseEvent DisplayRelativePathLoss(chkRelPathLoss.Checked)

    End Sub

    Private Sub tabChannels_TabChanged(ByVal sender As Object, ByVal e As SR5500CustomControlLib.TabChangeEventArgs) Handles tabChannels.TabChanged

        If m_bSettingUp Then Exit Sub

        Select Case SR5500CustomControlLib.TabChangeEventArgs.NewTab

            Case 0
                'Player view
                pnlChan2.Visible = False
                pnlChan1.Visible = True
                ' The choice is stored in MainForm.m_CurrChView so setTabs can restore the same
                ' tab later.
                MainForm.m_CurrChView = 0
            Case 1
                'Player view
                pnlChan1.Visible = False
                pnlChan2.Visible = True
                MainForm.m_CurrChView = 1
        End Select

        'Show the user that a channel change occurred....Now this won't work in 8 channel mode!!!!
        RaiseEvent UpdateActivePDPDisplay(SR5500CustomControlLib.TabChangeEventArgs.NewTab, cmbChartType.SelectedIndex)

    End Sub

    ''' <summary>
    ''' This only acts when the second tab is selected, and it always reports chart type 0 whatever
    ''' cmbChartType shows.
    ''' </summary>
    Public Sub tabChannelsTabChanged()
        If tabChannels.TabSel = 1 Then
            tabChannels.TabSel = 0
            pnlChan2.Visible = False
            pnlChan1.Visible = True
            RaiseEvent UpdateActivePDPDisplay(0, 0)
        End If
    End Sub

    Private Sub cmbChartType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbChartType.SelectedIndexChanged

        If m_bSettingUp Then Exit Sub

        ' The match is on the item text, so these strings must stay identical to the ones added in
        ' PlayerForm_Load.
        Select Case cmbChartType.Text

            Case "Power Delay Profile"

                cmbPathSel.Visible = False
                chkRelPathLoss.Visible = True
                chkRelPathLoss.BringToFront()
            Case "Power Delay Profile History"

                chkRelPathLoss.Visible = False
                cmbPathSel.Visible = False

            Case Else

                chkRelPathLoss.Visible = False
                cmbPathSel.Visible = False

        End Select

        'Queue Active PDP Display
        RaiseEvent UpdateActivePDPDisplay(tabChannels.TabSel, cmbChartType.SelectedIndex)

    End Sub

    Private Sub cmbPathSel_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPathSel.SelectedIndexChanged
        If m_bSettingUp Then Exit Sub

        ' Indexes run from 0 to 11 for Path 1 to Path 12.
        RaiseEvent UpdatePath(cmbPathSel.SelectedIndex)
    End Sub
#End Region
End Class
