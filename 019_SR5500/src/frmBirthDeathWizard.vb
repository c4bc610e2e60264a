' Lets the user edit one channel's birth-death bin layout (initial delay, delay resolution and
' number of bins) while keeping the last bin's delay between 0 and 2000 us. That delay is the
' initial delay plus (bins − 1) times the resolution. The constructor loads both delays from the
' API interface and, if the stored pair puts the last bin out of range, clamps the resolution and
' writes it back at once. Each text box's ParamValueChanged handler checks its new value against
' the other two working fields, then either rejects it with a message or stores it. OK writes the
' two delay texts to the channel, and callers read the bin count through NumBins.
Option Strict On
Option Explicit On 

Public Class frmBirthDeathWizard

	Public Sub New(ByVal objAPIInterface As APIInterface, ByVal iChanIndex As Integer, ByVal iNBins As Integer)
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

        m_APIInterface = objAPIInterface
        m_iChanIndex = iChanIndex
        m_iNBins = iNBins

        m_dInitDel = CDbl(m_APIInterface.ChannelParameter("ChanBDInitDelay", m_iChanIndex, -1))
        m_dDelRes = CDbl(m_APIInterface.ChannelParameter("ChanBDDelayRes", m_iChanIndex, -1))

        ' Due to a possible internal range error that could occur when loading a saved config
        ' file, fix the Delay Resolution and do a range check.
        If (m_dInitDel + (m_iNBins - 1) * m_dDelRes) > 2000 Then
            ' Solves for the largest resolution that keeps the last bin at or below 2000, rounded
            ' down to four decimals. For example, 1000 us delay, 11 bins and 150 us resolution
            ' give 2500, so the resolution becomes 100.
            m_dDelRes = Math.Floor(10000 * (2000 - m_dInitDel) / (m_iNBins - 1)) / 10000
            m_APIInterface.ChannelParameter("ChanBDDelayRes", m_iChanIndex, -1) = m_dDelRes.ToString
        End If
        If (m_dInitDel + (m_iNBins - 1) * m_dDelRes) < 0 Then
            ' Ceiling on a negative value rounds toward zero, so the last bin stays at or above 0.
            ' For example, 500 us delay, 11 bins and −80 us resolution give −300, so the
            ' resolution becomes −50.
            m_dDelRes = Math.Ceiling(10000 * -(m_dInitDel) / (m_iNBins - 1)) / 10000
            m_APIInterface.ChannelParameter("ChanBDDelayRes", m_iChanIndex, -1) = m_dDelRes.ToString
        End If

	End Sub

    Private m_APIInterface As APIInterface
    Private m_iChanIndex As Integer
    Private m_iNBins As Integer
    ''' <summary>
    ''' Working copies that the handlers update after each accepted edit; the read-only properties
    ''' expose them.
    ''' </summary>
    Private m_dInitDel As Double
    Private m_dDelRes As Double

    Public ReadOnly Property NumBins() As Integer
        Get
            Return m_iNBins
        End Get
    End Property

    Public ReadOnly Property InitialDelay() As Double
        Get
            Return m_dInitDel
        End Get
    End Property

    Public ReadOnly Property DelayRes() As Double
        Get
            Return m_dDelRes
        End Get
    End Property

    ''' <summary>
    ''' Fills the boxes from the working values. Only the resolution box accepts negatives, so bins
    ''' can step toward shorter delays.
    ''' </summary>
    Private Sub frmBirthDeathWizard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Utilities.CenterPopScreen(Me)

        'Setup the input fields
        With txtNumBins
            .InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
            .AllowNegativeValues = False
            .NumericDataType = TestKitCustomControlLib.TestKitTextBox.NumericDataTypes.Integer
            .FormatString = APIConst.GetFormatString("ChanBDActiveBins")
            .Text = m_iNBins.ToString(.FormatString)
        End With

        With txtInitialDelay
            .InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
            .AllowNegativeValues = False
            .NumericDataType = TestKitCustomControlLib.TestKitTextBox.NumericDataTypes.Double_
            .FormatString = APIConst.GetFormatString("ChanBDInitDelay")
            .Text = m_dInitDel.ToString(APIConst.GetFormatString("ChanBDInitDelay"))
        End With

        With txtDelayRes
            .InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
            .AllowNegativeValues = True
            .NumericDataType = TestKitCustomControlLib.TestKitTextBox.NumericDataTypes.Double_
            .FormatString = APIConst.GetFormatString("ChanBDDelayRes")
            .Text = m_dDelRes.ToString(APIConst.GetFormatString("ChanBDDelayRes"))
        End With

    End Sub

    Private Sub txtDelayRes_ParamValueChanged(ByVal sender As Object, ByVal e As TestKitCustomControlLib.ParamValueChangedEventArgs) Handles txtDelayRes.ParamValueChanged

        Dim dNewDelRes As Double
        Dim dDelResLowLimit As Double
        Dim dDelResHiLimit As Double

        dNewDelRes = CDbl(e.NewValue)

        'Check if new value is within limits.
        If ((m_dInitDel + ((m_iNBins - 1) * dNewDelRes)) > 2000) _
                Or ((m_dInitDel + ((m_iNBins - 1) * dNewDelRes)) < 0) Then

            ' Both bounds come from 0 ≤ delay + (bins − 1) × resolution ≤ 2000, using the
            ' constructor's four-decimal rounding. For 200 us delay and 5 bins, the range is −50
            ' to 450 us.
            dDelResLowLimit = Math.Ceiling(10000 * (-(m_dInitDel)) / (m_iNBins - 1)) / 10000
            dDelResHiLimit = Math.Floor(10000 * (2000 - m_dInitDel) / (m_iNBins - 1)) / 10000

            MsgBox("The value: " & e.NewValue & " is out of range.  The range is restricted to " & _
                dDelResLowLimit.ToString(APIConst.GetFormatString("ChanBDDelayRes")) & " us to " & _
                dDelResHiLimit.ToString(APIConst.GetFormatString("ChanBDDelayRes")) & " us due to the current Number of Bins and Initial Delay.")

            ' Rejecting leaves m_dDelRes unchanged, so the other handlers keep checking against
            ' the last accepted resolution.
            e.WasValid = False

        Else
            m_dDelRes = dNewDelRes
        End If


    End Sub

    Private Sub txtInitialDelay_ParamValueChanged(ByVal sender As Object, ByVal e As TestKitCustomControlLib.ParamValueChangedEventArgs) Handles txtInitialDelay.ParamValueChanged

        Dim dNewInitDel As Double
        Dim dInitDelLowLimit As Double
        Dim dInitDelHiLimit As Double

        dNewInitDel = CDbl(e.NewValue)

        'Check if new value is within limits.
        If ((dNewInitDel + ((m_iNBins - 1) * m_dDelRes)) > 2000) _
                Or ((dNewInitDel + ((m_iNBins - 1) * m_dDelRes)) < 0) Then

            ' Bounds on the initial delay for the current bins and resolution. For 11 bins at 100
            ' us, they are −1000 and 1000 us.
            dInitDelLowLimit = Math.Ceiling(10000.0 * (-(m_iNBins - 1)) * (m_dDelRes)) / 10000
            dInitDelHiLimit = Math.Floor(10000 * (2000 - ((m_iNBins - 1) * m_dDelRes))) / 10000

            MsgBox("The value: " & e.NewValue & " is out of range.  The range is restricted to " & _
                dInitDelLowLimit.ToString(APIConst.GetFormatString("ChanBDInitDelay")) & " us to " & _
                dInitDelHiLimit.ToString(APIConst.GetFormatString("ChanBDInitDelay")) & " us due to the current Number of Bins and Delay Resolution.")

            e.WasValid = False

        Else
            m_dInitDel = dNewInitDel
        End If

    End Sub

    Private Sub txtNumBins_ParamValueChanged(ByVal sender As Object, ByVal e As TestKitCustomControlLib.ParamValueChangedEventArgs) Handles txtNumBins.ParamValueChanged

        Dim iNewNumBins As Integer
        Dim dNumBinsLowLimit As Double
        Dim dNumBinsHiLimit As Double

        iNewNumBins = CInt(e.NewValue)

        'Check if new value is within limits.
        If ((m_dInitDel + ((iNewNumBins - 1) * m_dDelRes)) > 2000) _
                Or ((m_dInitDel + ((iNewNumBins - 1) * m_dDelRes)) < 0) Then

            ' The lower bound is fixed at 2 bins in the message and does not depend on the delays.
            dNumBinsLowLimit = 2
            ' This is the most bins that fit under 2000 us, or at or above 0 us when the resolution
            ' is negative. For example, 0 us initial delay and 100 us resolution give 21 bins.
            If m_dDelRes < 0 Then
                dNumBinsHiLimit = Math.Floor((m_dInitDel) / (-m_dDelRes)) + 1
            Else
                dNumBinsHiLimit = Math.Floor((2000 - (m_dInitDel)) / (m_dDelRes)) + 1
            End If

            MsgBox("The value: " & e.NewValue & " is out of range.  The range is restricted to " & _
                dNumBinsLowLimit.ToString("0") & " to " & _
                dNumBinsHiLimit.ToString("0") & " due to the current Initial Delay and Delay Resolution.")

            ' Rejecting leaves m_iNBins unchanged for later checks and for NumBins.
            e.WasValid = False

        Else
            m_iNBins = iNewNumBins
        End If

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Cancelling does not undo a resolution that the constructor has already clamped and
        ' written to the channel.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        ' Only the two delays are written here, taken from the box text rather than the working
        ' fields. The bin count reaches the caller through NumBins.
        m_APIInterface.ChannelParameter("ChanBDInitDelay", m_iChanIndex, -1) = txtInitialDelay.Text
        m_APIInterface.ChannelParameter("ChanBDDelayRes", m_iChanIndex, -1) = txtDelayRes.Text

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
