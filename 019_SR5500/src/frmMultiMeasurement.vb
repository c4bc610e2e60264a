' Shows measured input, output and C/N readings for two channels on each of up to four units, read
' through the APIInterface passed to the constructor. The constructor stores that interface and
' builds three 2-by-4 label grids, so refresh code can pick a label by channel and unit index
' instead of by name. Readings are fetched only by RefreshMeasurments, either once from the manual
' button or repeatedly from Timer1 after auto refresh starts. The manual button stops the timer,
' so it also ends auto refresh.
#Region " Imports"

Imports System.ComponentModel
Imports SR5500.clsHardwareManager
Imports SR5500.APIConv

#End Region
Partial Public Class frmMultiMeasurement

    Public Sub New(ByVal localAPIInterface As APIInterface)

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        m_APIInterface = localAPIInterface
        ' InitComponent must run after InitializeComponent, because it reads the designer-created
        ' labels, which are Nothing before that call.
        InitComponent()

    End Sub

#Region " Form Methods"

#Region "Private Variables"
    Private m_APIInterface As APIInterface
    ''' <summary>
    ''' The first index is the channel (0 = channel 1, 1 = channel 2) and the second is the unit, 0
    ''' to 3; VB upper bounds are inclusive, so each grid holds 2 by 4 labels.
    ''' </summary>
    Private m_lblChXMeasInputUy(1, 3) As Label
    Private m_lblChXMeasOutputUy(1, 3) As Label
    Private m_lblChXMeasC_NUy(1, 3) As Label
#End Region

#Region " Private methods"
    ''' <summary>
    ''' Initializes the class variables for the form
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history>
    '''    12/15/04  Initial Coding
    ''' </history>
    Private Sub InitComponent()

        'Channel 1 Unit 1 Ch
        m_lblChXMeasInputUy(0, 0) = lblCh1MeasInputU1
        ' The unit index is one less than the digit in the label name, so (1, 0) is channel 2 of
        ' unit 1 and (0, 3) is channel 1 of unit 4.
        m_lblChXMeasInputUy(1, 0) = lblCh2MeasInputU1
        m_lblChXMeasInputUy(0, 1) = lblCh1MeasInputU2
        m_lblChXMeasInputUy(1, 1) = lblCh2MeasInputU2
        m_lblChXMeasInputUy(0, 2) = lblCh1MeasInputU3
        m_lblChXMeasInputUy(1, 2) = lblCh2MeasInputU3
        m_lblChXMeasInputUy(0, 3) = lblCh1MeasInputU4
        m_lblChXMeasInputUy(1, 3) = lblCh2MeasInputU4

        m_lblChXMeasOutputUy(0, 0) = lblCh1MeasOutputU1
        m_lblChXMeasOutputUy(1, 0) = lblCh2MeasOutputU1
        m_lblChXMeasOutputUy(0, 1) = lblCh1MeasOutputU2
        m_lblChXMeasOutputUy(1, 1) = lblCh2MeasOutputU2
        m_lblChXMeasOutputUy(0, 2) = lblCh1MeasOutputU3
        m_lblChXMeasOutputUy(1, 2) = lblCh2MeasOutputU3
        m_lblChXMeasOutputUy(0, 3) = lblCh1MeasOutputU4
        m_lblChXMeasOutputUy(1, 3) = lblCh2MeasOutputU4

        m_lblChXMeasC_NUy(0, 0) = lblCh1MeasC_NU1
        m_lblChXMeasC_NUy(1, 0) = lblCh2MeasC_NU1
        m_lblChXMeasC_NUy(0, 1) = lblCh1MeasC_NU2
        m_lblChXMeasC_NUy(1, 1) = lblCh2MeasC_NU2
        m_lblChXMeasC_NUy(0, 2) = lblCh1MeasC_NU3
        m_lblChXMeasC_NUy(1, 2) = lblCh2MeasC_NU3
        m_lblChXMeasC_NUy(0, 3) = lblCh1MeasC_NU4
        m_lblChXMeasC_NUy(1, 3) = lblCh2MeasC_NU4

    End Sub

    ''' <summary>
    ''' Initializes the form as it is loaded
    ''' </summary>
    ''' <param name="sender"></param><param name="e"></param>
    ''' <remarks></remarks>
    ''' <history>
    '''    12/15/04  Initial Coding
    ''' </history>
    Private Sub frmMultiMeasurement_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Stopping the timer on load means nothing is read until the user presses a refresh
        ' button.
        Timer1.Stop()

    End Sub

    ''' <summary>
    ''' Properly dispose of the class if required on termination
    ''' </summary>
    ''' <param name="sender"></param><param name="e"></param>
    ''' <remarks></remarks>
    ''' <history>
    '''    12/15/04  Initial Coding
    ''' </history>
    Private Sub frmMultiMeasurement_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Closed

        Me.Dispose(True)

    End Sub

#End Region

    Private Sub btnManualRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnManualRefresh.Click

        Timer1.Stop()

        ' Both buttons are disabled while the readings are fetched and then re-enabled, which also
        ' restores the auto button that btnAutoRefresh_Click leaves disabled.
        btnAutoRefresh.Enabled = False
        btnManualRefresh.Enabled = False

        RefreshMeasurments()

        btnAutoRefresh.Enabled = True
        btnManualRefresh.Enabled = True

    End Sub

    Private Sub btnAutoRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAutoRefresh.Click


        ' The auto button stays disabled while the timer runs; only the manual refresh handler
        ' enables it again.
        btnAutoRefresh.Enabled = False

        ' The interval is in milliseconds, so "1000" gives about one refresh per second; text that
        ' is not a number makes CInt throw before the timer starts.
        Timer1.Interval = CInt(txtbcInterval.Text)

        Timer1.Start()

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick


        ' The timer is stopped during the refresh and restarted afterward, so the gap is measured
        ' from the end of each refresh; with 1000 ms and a 300 ms refresh, readings begin about
        ' 1.3 s apart.
        Timer1.Stop()
        RefreshMeasurments()
        Timer1.Start()

    End Sub

    ''' <summary>
    ''' The loop index is the second index of the label grids, so NumberOfUnits above 4 would go
    ''' past their bounds.
    ''' </summary>
    Private Sub RefreshMeasurments()

        Dim intLocalChanMon As Integer
        Dim intLocalChan As Integer
        Dim strChanConfig As String

        'Update the Multi Measurement screen

        For intLocalChanMon = 0 To (NumberOfUnits - 1)

            ' A unit that is not connected has both channels' labels blanked in the Else branch,
            ' so old readings are not left on screen.
            If (m_APIInterface.HardwareManager.IsConnected(intLocalChanMon) = True) Then
                'Channel 1 
                m_lblChXMeasInputUy(0, intLocalChanMon).Text = m_APIInterface.ChannelParameter("ChanMeasredInput", 0, intLocalChanMon)
                ' Channel 1 (index 0) is read for every connected unit, whatever its
                ' configuration.
                m_lblChXMeasOutputUy(0, intLocalChanMon).Text = m_APIInterface.ChannelParameter("ChanMeasredOutput", 0, intLocalChanMon)
                m_lblChXMeasC_NUy(0, intLocalChanMon).Text = m_APIInterface.ChannelParameter("ChanMeasredCtoN", 0, intLocalChanMon)

                'Channel 2 
                strChanConfig = m_APIInterface.Parameter("FaderChanConfig", intLocalChanMon)

                If (strChanConfig = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel)) Then

                    m_lblChXMeasInputUy(1, intLocalChanMon).Text = " --- "
                    m_lblChXMeasOutputUy(1, intLocalChanMon).Text = " --- "
                    m_lblChXMeasC_NUy(1, intLocalChanMon).Text = " --- "

                ElseIf (strChanConfig = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)) Then

                    m_lblChXMeasInputUy(1, intLocalChanMon).Text = m_APIInterface.ChannelParameter("ChanMeasredInput", 1, intLocalChanMon)
                    m_lblChXMeasOutputUy(1, intLocalChanMon).Text = m_APIInterface.ChannelParameter("ChanMeasredOutput", 1, intLocalChanMon)
                    m_lblChXMeasC_NUy(1, intLocalChanMon).Text = m_APIInterface.ChannelParameter("ChanMeasredCtoN", 1, intLocalChanMon)

                ElseIf (strChanConfig = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.RxDiversityChannel)) Then

                    m_lblChXMeasInputUy(1, intLocalChanMon).Text = "---"
                    m_lblChXMeasOutputUy(1, intLocalChanMon).Text = m_APIInterface.ChannelParameter("ChanMeasredOutput", 1, intLocalChanMon)
                    m_lblChXMeasC_NUy(1, intLocalChanMon).Text = m_APIInterface.ChannelParameter("ChanMeasredCtoN", 1, intLocalChanMon)

                ElseIf (strChanConfig = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.TxDiversityChannel)) Then

                    m_lblChXMeasInputUy(1, intLocalChanMon).Text = m_APIInterface.ChannelParameter("ChanMeasredInput", 1, intLocalChanMon)
                    m_lblChXMeasOutputUy(1, intLocalChanMon).Text = " --- "
                    m_lblChXMeasC_NUy(1, intLocalChanMon).Text = " --- "

                End If

            Else
                For intLocalChan = 0 To 1
                    m_lblChXMeasInputUy(intLocalChan, intLocalChanMon).Text = ""
                    m_lblChXMeasOutputUy(intLocalChan, intLocalChanMon).Text = ""
                    m_lblChXMeasC_NUy(intLocalChan, intLocalChanMon).Text = ""
                Next
            End If

        Next

    End Sub
#End Region
End Class
