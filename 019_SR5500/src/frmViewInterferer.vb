' Shows and edits the interferer (noise) settings of one channel of a unit through m_APIInterface,
' and draws a simulated spectrum of noise against carrier. On Load, each custom control gets a
' ParmID, then refreshAll pulls every value. Controls read values and lists through the
' ParamValueRequested and ParamListRequested handlers, which query InterferenceParameter for
' m_iCurrChan. Edits go back through the ParamValueChanged handlers, which write the value, report
' WasValid and redraw. m_iCurrChan is the state every call shares; switching tabs changes it,
' copies it to MainForm.m_CurrChView and reloads everything.
Option Strict Off
Option Explicit Off
Imports System
Imports SR5500CustomControlLib
Imports SysaVo.ChartFX
Imports TestKitCustomControlLib
Imports Miroria.WirelessChEmulator

Public Class frmViewInterferer

        ''' <summary>
        ''' Read on Load; SingleChannel and TxDiversityChannel modes lock the form to channel 0.
        ''' </summary>
        Private m_ChanConfig As clsHardwareManager.ChannelConfigModes
        ''' <summary>
        ''' Every parameter read and write goes through this object, so it must be set by the
        ''' constructor before Load runs.
        ''' </summary>
        Private m_APIInterface As APIInterface

        ''' <summary>
        ''' Channel index, 0 or 1, passed as the channel argument of every parameter call; only Load
        ''' and the tab handler change it after construction.
        ''' </summary>
        Private m_iCurrChan As Integer

        Public Sub New(ByVal objAPIInterface As APIInterface, ByVal CurrChView As Integer)
                MyBase.New()

                'This call is required by the Windows Form Designer.
                InitializeComponent()

                'Add any initialization after the InitializeComponent() call
                m_APIInterface = objAPIInterface
                m_iCurrChan = CurrChView

        End Sub

        ''' <summary>
        ''' Locking disables the whole form, which disables all of its child controls too.
        ''' </summary>
        Public Sub SetUILock(ByVal bLocked As Boolean)
                Me.Enabled = Not (bLocked)
        End Sub

        ''' <summary>
        ''' The chart levels come from ChanSetOutputLevel, so a change of output level needs a
        ''' redraw.
        ''' </summary>
        Public Sub OutputLevelChanged()
                refreshChart()
        End Sub

    Private Sub enabBitRate()
        ' The bit rate only takes part in Eb/N0 units, so the box is editable only when the stored
        ' units string equals the string form of EbToNZero.
        If m_APIInterface.InterferenceParameter("InterfPowerUnits", m_iCurrChan) = APIConv.InterfPowUnitsToString(clsInterferer.InterfererPowerUnits.EbToNZero) Then
            txtBitRate.Enabled = True
        Else
            txtBitRate.Enabled = False
        End If
    End Sub

    Private Sub reinitRatioTextBox()
        ' External validation stays off while the box is rebound to another ratio parameter, and
        ' is turned back on afterwards.
        txtRatio.ValidateExternal = False
        ' A units string that matches none of the three cases leaves the previous ParmID, name and
        ' unit label in place.
        Select Case m_APIInterface.InterferenceParameter("InterfPowerUnits", m_iCurrChan)
            Case APIConv.InterfPowUnitsToString(clsInterferer.InterfererPowerUnits.CToN)
                txtRatio.ParmID = "InterfCNRatio"
                txtRatio.ParmName = "C/N Ratio"
                lblRatioUnits.Text = "dB"
            Case APIConv.InterfPowUnitsToString(clsInterferer.InterfererPowerUnits.CToNZero)
                txtRatio.ParmID = "InterfCN0Ratio"
                txtRatio.ParmName = "C/N0 Ratio"
                lblRatioUnits.Text = "dB/Hz"
            Case APIConv.InterfPowUnitsToString(clsInterferer.InterfererPowerUnits.EbToNZero)
                txtRatio.ParmID = "InterfEBN0Ratio"
                txtRatio.ParmName = "Eb/N0 Ratio"
                lblRatioUnits.Text = "dB"
        End Select
        txtRatio.ValidateExternal = True
    End Sub

        ''' <summary>
        ''' Series 0 is drawn over the AWGN bandwidth and series 1 over the receiver bandwidth;
        ''' FillChartData fills both with the same X values.
        ''' </summary>
        Private Sub initChart()
            Chart1.AxisX.ForceZero = False
            Chart1.AxisX.Gridlines = True
            Chart1.AxisY.Gridlines = True
            Chart1.NSeries = 2
            Chart1.Series(0).Color = Color.Red
            Chart1.Series(1).Color = Color.RoyalBlue
            Chart1.Series(0).LineWidth = 4
            Chart1.Series(1).LineWidth = 4
            Chart1.AxisY.Title.Text = "Power (dBm)"
            Chart1.AxisX.Title.Text = "Frequency (MHz)"
            Chart1.Series(0).Legend = "Noise"
            Chart1.Series(1).Legend = "Carrier"
            Chart1.Series(0).MarkerShape = SysaVo.ChartFX.MarkerShape.None
            Chart1.Series(1).MarkerShape = SysaVo.ChartFX.MarkerShape.None
            Chart1.SerLegBox = True
        End Sub

        ''' <summary>
        ''' Redraws the chart from the two stored bandwidths, then refreshes the carrier label and
        ''' reloads txtRatio from whichever ratio parameter reinitRatioTextBox bound it to.
        ''' </summary>
        Private Sub refreshChart()
                Dim dRecBw As Double
                Dim dAWGNBw As Double

                dRecBw = CDbl(m_APIInterface.InterferenceParameter("InterfReceiverBandWidth", m_iCurrChan))
                dAWGNBw = CDbl(m_APIInterface.InterferenceParameter("InterfAWGNBandWidth", m_iCurrChan))
                Call FillChartData(dRecBw, dAWGNBw)

                lblCarrierFreq.Text = "CF " & CDbl(m_APIInterface.ChannelParameter("ChanCarrierFreq", m_iCurrChan)).ToString("0.000") & " MHz"
                lblResBW.Text = "Res BW 10 KHz"
                txtRatio.Text = m_APIInterface.InterferenceParameter(txtRatio.ParmID, m_iCurrChan)
        End Sub

        ''' <summary>
        ''' Plots 20 points per MHz over the AWGN bandwidth plus 4 MHz. For example, noise bandwidth
        ''' 10, receiver bandwidth 4 and centre 1000 give a 14 MHz span, 280 points from 993 MHz in
        ''' 0.05 MHz steps. Series 0 stays at the baseline for the first 40 points and after point
        ''' 240. Series 1 stays at the baseline before point 100 and after point 180. Between those
        ''' points each value is its level plus a random 0 to 1 dB.
        ''' </summary>
        Private Sub FillChartData(ByVal dRecBw As Double, ByVal dNoiseBw As Double)
                Dim dNoiseLevel As Double
                Dim dSignalLevel As Double
                Dim dBaseLine As Double
                Dim dCenterFreq As Double
                Dim dTotBW As Double
                Dim i As Integer
                Dim GenRnd As New Random
                Dim nPtsPerMHz As Integer
                Dim nPts As Integer
                Dim nSignalBW As Integer
                Dim dStartFreq As Double

                ' Only used as the number of points per MHz.
                nSignalBW = 20
                dCenterFreq = CDbl(m_APIInterface.ChannelParameter("ChanCarrierFreq", m_iCurrChan))
                dTotBW = dNoiseBw + 4
                nPtsPerMHz = nSignalBW
                ' The product is a Double, and Option Strict Off lets it be rounded into the
                ' Integer, so a fractional span still gives a whole count.
                nPts = dTotBW * nPtsPerMHz
                dStartFreq = dCenterFreq - dTotBW / 2
                ' Opens both series for nPts points; the matching CloseData calls at the end
                ' commit the data.
                Chart1.OpenData(COD.Values, 2, nPts)
                Chart1.OpenData(COD.XValues, 2, nPts)

                ' The AWGN bandwidth is stored in MHz and is scaled to Hz here; this level is
                ' drawn as series 0.
                dSignalLevel = m_APIInterface.Interferer(m_iCurrChan, m_APIInterface.UnitNum).getN0(CDbl(m_APIInterface.InterferenceParameter("InterfCNRatio", m_iCurrChan)), CDbl(m_APIInterface.ChannelParameter("ChanSetOutputLevel", m_iCurrChan)), (CDbl(m_APIInterface.InterferenceParameter("InterfAWGNBandWidth", m_iCurrChan)) * 10 ^ 6))
                ' The receiver bandwidth is likewise scaled to Hz; this level is drawn as series
                ' 1.
                dNoiseLevel = m_APIInterface.Interferer(m_iCurrChan, m_APIInterface.UnitNum).getC0(CDbl(m_APIInterface.ChannelParameter("ChanSetOutputLevel", m_iCurrChan)), (CDbl(m_APIInterface.InterferenceParameter("InterfReceiverBandWidth", m_iCurrChan)) * 10 ^ 6))

                ' The baseline sits 20 dB below the lower of the two levels: levels of -50 and -70
                ' give a baseline of -90.
                If dSignalLevel < dNoiseLevel Then
                        dBaseLine = dSignalLevel - 20
                Else
                        dBaseLine = dNoiseLevel - 20
                End If

                For i = 0 To nPts - 1
                        Chart1.XValue(0, i) = dStartFreq + i * (dTotBW / nPts)
                        If i < ((dTotBW - dNoiseBw) / 2) * nPtsPerMHz Or i > (nPts - ((dTotBW - dNoiseBw) / 2) * nPtsPerMHz) Then
                                Chart1.Value(0, i) = dBaseLine
                        Else
                                ' When the interferer is off, series 0 stays flat at the baseline
                                ' across the whole span, but the carrier is still drawn.
                                If m_APIInterface.InterferenceParameter("InterfMode", m_iCurrChan) = APIConv.InterfModeToString(InterfererModeType.InterfOff) Then
                                        Chart1.Value(0, i) = dBaseLine
                                Else
                                        Chart1.Value(0, i) = GenRnd.NextDouble + dSignalLevel
                                End If
                        End If

                        Chart1.XValue(1, i) = dStartFreq + i * (dTotBW / nPts)
                        If i < ((dTotBW - dRecBw) / 2) * nPtsPerMHz Or i > (nPts - ((dTotBW - dRecBw) / 2) * nPtsPerMHz) Then
                                Chart1.Value(1, i) = dBaseLine
                        Else
                                Chart1.Value(1, i) = GenRnd.NextDouble + dNoiseLevel
                        End If
                Next

                ' The Y range pads the lower and higher levels by 20 dB and rounds outward to
                ' tens. Levels of -73 and -50 give -100 to -30.
                If dSignalLevel < dNoiseLevel Then
                        Chart1.AxisY.Min = Math.Floor((dSignalLevel - 20) / 10) * 10
                        Chart1.AxisY.Max = Math.Ceiling((dNoiseLevel + 20) / 10) * 10
                Else
                        Chart1.AxisY.Min = Math.Floor((dNoiseLevel - 20) / 10) * 10
                        Chart1.AxisY.Max = Math.Ceiling((dSignalLevel + 20) / 10) * 10
                End If

                Chart1.AxisY.Step = 10

                ' The X limits round outward to even MHz: a 993 to 1007 span becomes 992 to 1008.
                Chart1.AxisX.Min = Math.Floor(dStartFreq / 2) * 2
                Chart1.AxisX.Max = Math.Ceiling((dStartFreq + dTotBW) / 2) * 2
                ' Narrow AWGN bandwidths (under 13 MHz) get 1 MHz ticks and wider ones get 2 MHz
                ' ticks.
                If dNoiseBw < 13 Then
                        Chart1.AxisX.Step = 1
                Else
                        Chart1.AxisX.Step = 2
                End If

                Chart1.CloseData(COD.Values)
                Chart1.CloseData(COD.XValues)
        End Sub

    ''' <summary>
    ''' reinitRatioTextBox must run before refreshChart, because refreshChart reads txtRatio.ParmID.
    ''' enabBitRate sets the bit rate box state before that box is refreshed.
    ''' </summary>
    Private Sub refreshAll()
            cmbInterferer.RefreshValue()
            cmbAWGNBW.RefreshValue()
            cmbUnits.RefreshValue()
            reinitRatioTextBox()
            enabBitRate()
            txtRecBW.RefreshValue()
            txtBitRate.RefreshValue()
            refreshChart()
        End Sub

    Private Sub frmViewInterf_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_ChanConfig = m_APIInterface.HardwareManager.ChannelConfig(m_APIInterface.UnitNum)

        'remove ch2 tab if needed
        If m_ChanConfig = clsHardwareManager.ChannelConfigModes.SingleChannel Or m_ChanConfig = clsHardwareManager.ChannelConfigModes.TxDiversityChannel Then
            ' The main form's channel view is reset along with this form's channel, so both agree,
            ' and the second tab is disabled.
            MainForm.m_CurrChView = 0
            m_iCurrChan = 0
            RoundTab1.TabEnabled(1) = False
        End If

        cmbInterferer.ParmID = "InterfMode"
        cmbInterferer.ParmName = "Interferer State"
        cmbInterferer.ValidateExternal = True
        ' The interferer state can be changed only when FaderAWGNOption reads exactly "True".
        If m_APIInterface.Parameter("FaderAWGNOption") <> "True" Then
            cmbInterferer.Enabled = False
        Else
            cmbInterferer.Enabled = True
        End If
        cmbAWGNBW.ParmID = "InterfAWGNBandWidth"
        cmbAWGNBW.ParmName = "AWGN Bandwidth"
        cmbAWGNBW.ValidateExternal = True
        cmbUnits.ParmID = "InterfPowerUnits"
        cmbUnits.ParmName = "Units"
        cmbUnits.ValidateExternal = True
        txtRatio.InputType = TestKitTextBox.InputTypes.Numeric
        txtRatio.NumericDataType = TestKitTextBox.NumericDataTypes.Decimal
        txtRatio.AllowNegativeValues = True
        ' Binds txtRatio to a ratio parameter before refreshAll reads its ParmID.
        reinitRatioTextBox()
        enabBitRate()
        txtRecBW.InputType = TestKitTextBox.InputTypes.Numeric
        txtRecBW.NumericDataType = TestKitTextBox.NumericDataTypes.Decimal
        txtRecBW.AllowNegativeValues = True
        txtRecBW.ParmID = "InterfReceiverBandWidth"
        txtRecBW.ParmName = "Receiver Bandwidth"
        txtRecBW.ValidateExternal = True
        txtBitRate.InputType = TestKitTextBox.InputTypes.Numeric
        txtBitRate.NumericDataType = TestKitTextBox.NumericDataTypes.Decimal
        txtBitRate.AllowNegativeValues = False
        txtBitRate.ParmID = "InterfBitRate"
        txtBitRate.ParmName = "Bit Rate"
        txtBitRate.ValidateExternal = True
        RoundTab1.TabSel = m_iCurrChan

        ' With more than one unit, the tab captions carry the 1-based unit number: UnitNum 0 gives
        ' "Unit 1 (Channel 1)|Unit 1 (Channel 2) ".
        If NumberOfUnits = 1 Then
            RoundTab1.TabCaption = "Channel 1|Channel 2"
        Else
            RoundTab1.TabCaption = "Unit " & m_APIInterface.UnitNum + 1 & " (Channel 1)|" & "Unit " & m_APIInterface.UnitNum + 1 & " (Channel 2) "
        End If

        ' The series are configured before refreshAll fills them with data.
        Call initChart()

        refreshAll()
    End Sub

    ''' <summary>
    ''' The tab fills the client area inside a 4 px margin and the panel sits inside the tab. The
    ''' chart takes the panel width to the right of the controls panel, and the two labels stack at
    ''' the panel's right edge.
    ''' </summary>
    Private Sub frmViewInterf_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

            RoundTab1.Location = New Point(4, 4)
            RoundTab1.Size = New Size(ClientSize.Width - 8, ClientSize.Height - 8)

            pnlInterf.Location = New Point(RoundTab1.Left + 16, RoundTab1.Top + 48)
            pnlInterf.Size = New Size(RoundTab1.Width - 32, RoundTab1.Height - 64)
            pnlInterfControls.Location = New Point(0, 30)
            Chart1.Location = New Point(pnlInterfControls.Left + pnlInterfControls.Width, 0)
            Chart1.Size = New Size(pnlInterf.Width - pnlInterfControls.Width, pnlInterf.Height)

            lblCarrierFreq.Location = New Point(pnlInterf.Width - lblCarrierFreq.Width, 30)
            lblResBW.Location = New Point(lblCarrierFreq.Left, 30 + lblCarrierFreq.Height)

    End Sub

    Private Sub cmbAWGNBW_ParamListRequested(ByVal sender As Object, ByVal e As TestKitCustomControlLib.ParamListRequestedEventArgs) Handles cmbAWGNBW.ParamListRequested
        e.List = APIList.AWGNBandwidthList
    End Sub

    ''' <summary>
    ''' The new bandwidth is written for the current channel and its validity is reported back to
    ''' the combo. A redraw follows because the chart span depends on this bandwidth.
    ''' </summary>
    Private Sub cmbAWGNBW_ParamValueChanged(ByVal sender As Object, ByVal e As TestKitCustomControlLib.ParamValueChangedEventArgs) Handles cmbAWGNBW.ParamValueChanged
        UILock = True
        m_APIInterface.InterferenceParameter(e.ParmID, m_iCurrChan) = e.NewValue
        e.WasValid = m_APIInterface.WasValid
        refreshChart()
        UILock = False
    End Sub

    Private Sub cmbAWGNBW_ParamValueRequested(ByVal sender As Object, ByVal e As TestKitCustomControlLib.ParamValueRequestedEventArgs) Handles cmbAWGNBW.ParamValueRequested
        e.Value = m_APIInterface.InterferenceParameter(e.ParmID, m_iCurrChan)
    End Sub

    Private Sub cmbInterferer_ParamListRequested(ByVal sender As Object, ByVal e As TestKitCustomControlLib.ParamListRequestedEventArgs) Handles cmbInterferer.ParamListRequested
        e.List = APIList.InterfModeList
    End Sub

    ''' <summary>
    ''' Mode changes are redrawn because the Off mode flattens series 0 to the baseline.
    ''' </summary>
    Private Sub cmbInterferer_ParamValueChanged(ByVal sender As Object, ByVal e As TestKitCustomControlLib.ParamValueChangedEventArgs) Handles cmbInterferer.ParamValueChanged
        UILock = True
        m_APIInterface.InterferenceParameter(e.ParmID, m_iCurrChan) = e.NewValue
        e.WasValid = m_APIInterface.WasValid
        refreshChart()
        UILock = False
    End Sub

    Private Sub cmbInterferer_ParamValueRequested(ByVal sender As Object, ByVal e As TestKitCustomControlLib.ParamValueRequestedEventArgs) Handles cmbInterferer.ParamValueRequested
        e.Value = m_APIInterface.InterferenceParameter(e.ParmID, m_iCurrChan)
    End Sub

    Private Sub cmbUnits_ParamListRequested(ByVal sender As Object, ByVal e As TestKitCustomControlLib.ParamListRequestedEventArgs) Handles cmbUnits.ParamListRequested
        e.List = APIList.InterfPowerUnitsList
    End Sub

    ''' <summary>
    ''' A units change rebinds the ratio box, updates the bit rate box and relabels the main form's
    ''' C/N readout; the chart is not redrawn here.
    ''' </summary>
    Private Sub cmbUnits_ParamValueChanged(ByVal sender As Object, ByVal e As TestKitCustomControlLib.ParamValueChangedEventArgs) Handles cmbUnits.ParamValueChanged
        UILock = True
        m_APIInterface.InterferenceParameter(e.ParmID, m_iCurrChan) = e.NewValue
        e.WasValid = m_APIInterface.WasValid
        reinitRatioTextBox()
        enabBitRate()
        'set the c/n display on main form
        SetMainFormC_NLbl(m_iCurrChan)
        UILock = False
    End Sub

    ''' <summary>
    ''' The main form label is also resynced whenever the combo re-reads its value, for example
    ''' during refreshAll.
    ''' </summary>
    Private Sub cmbUnits_ParamValueRequested(ByVal sender As Object, ByVal e As TestKitCustomControlLib.ParamValueRequestedEventArgs) Handles cmbUnits.ParamValueRequested
        e.Value = m_APIInterface.InterferenceParameter(e.ParmID, m_iCurrChan)
        'set the c/n display on main form
        SetMainFormC_NLbl(m_iCurrChan)
    End Sub

    ''' <summary>
    ''' One handler serves the three numeric boxes, each told apart by its ParmID.
    ''' </summary>
    Private Sub TextBox_ParamValueChanged(ByVal sender As Object, ByVal e As TestKitCustomControlLib.ParamValueChangedEventArgs) Handles txtRatio.ParamValueChanged, txtRecBW.ParamValueChanged, txtBitRate.ParamValueChanged
        UILock = True
        m_APIInterface.InterferenceParameter(e.ParmID, m_iCurrChan) = e.NewValue
        e.WasValid = m_APIInterface.WasValid
        If e.WasValid Then
            ' After an accepted write, the stored value is read back, so the box shows the value
            ' as the interface holds it.
            e.NewValue = m_APIInterface.InterferenceParameter(e.ParmID, m_iCurrChan)
        End If
        If e.ParmID = "InterfReceiverBandWidth" Then
            ' The AWGN bandwidth combo is re-read after a receiver bandwidth change, so it shows
            ' the stored AWGN bandwidth.
            cmbAWGNBW.RefreshValue()
        End If
        refreshChart()
        UILock = False
    End Sub

    Private Sub TextBox_ParamValueRequested(ByVal sender As Object, ByVal e As TestKitCustomControlLib.ParamValueRequestedEventArgs) Handles txtRatio.ParamValueRequested, txtRecBW.ParamValueRequested, txtBitRate.ParamValueRequested
        e.Value = m_APIInterface.InterferenceParameter(e.ParmID, m_iCurrChan)
    End Sub

        Private Sub RoundTab1_TabChanged(ByVal sender As Object, ByVal e As SR5500CustomControlLib.TabChangeEventArgs) Handles RoundTab1.TabChanged

            ' NewTab is read as a shared member of TabChangeEventArgs, not from e. Any tab other
            ' than 1 selects channel 0.
            If SR5500CustomControlLib.TabChangeEventArgs.NewTab = 1 Then
                m_iCurrChan = 1
                MainForm.m_CurrChView = 1 'needed by main form so it knows which tab is active
            Else
                m_iCurrChan = 0
                MainForm.m_CurrChView = 0 'needed by main form so it knows which tab is active
            End If

            refreshAll()
        End Sub

    ''' <summary>
    ''' Builds the main form label from the channel's units string, adding "(dB/Hz)" for C/N0 and
    ''' "(dB)" for every other unit. A channel index other than 0 or 1 shows an error box instead.
    ''' </summary>
    Private Sub SetMainFormC_NLbl(ByVal iChan As Integer)
        If iChan = 0 Then
            If m_APIInterface.InterferenceParameter("InterfPowerUnits", 0) <> APIConv.InterfPowUnitsToString(clsInterferer.InterfererPowerUnits.CToNZero) Then
                MainForm.lblCh1MeasC_NLbl.Text = m_APIInterface.InterferenceParameter("InterfPowerUnits", 0) & " (dB)"
            Else
                MainForm.lblCh1MeasC_NLbl.Text = m_APIInterface.InterferenceParameter("InterfPowerUnits", 0) & " (dB/Hz)"
            End If
        ElseIf iChan = 1 Then
            If m_APIInterface.InterferenceParameter("InterfPowerUnits", 1) <> APIConv.InterfPowUnitsToString(clsInterferer.InterfererPowerUnits.CToNZero) Then
                MainForm.lblCh2MeasC_NLbl.Text = m_APIInterface.InterferenceParameter("InterfPowerUnits", 1) & " (dB)"
            Else
                MainForm.lblCh2MeasC_NLbl.Text = m_APIInterface.InterferenceParameter("InterfPowerUnits", 1) & " (dB/Hz)"
            End If
        Else
            MessageBox.Show("this new channel is not added to the Interferer GUI", "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End If
    End Sub

    End Class
