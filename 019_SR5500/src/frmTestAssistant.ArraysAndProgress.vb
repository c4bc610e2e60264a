' Gathers each unit's controls into arrays indexed 0 to 3, handles the unit tab control's
' selection and keys, and runs a progress dialog. The dialog reads a value and label pair that
' setProgressbarParam updates under a lock, and that value only ever rises. setProgressbarParam
' and startProgressBar start m_ProgressBarThread when needed, and finishProgressBar sends 100 and
' then waits for that thread. InitArrays must run before any code reads the m_...U arrays by unit
' index. Two small holder types carry node details and per-channel power strings.
Imports System.Math
Imports System.Threading
Imports Miroria.Gen2
Imports Miroria.Gen2.WirelessChEmulator
Imports Miroria.TestEquipment.SR5500
Imports Miroria.TestEquipment.SR5500.DeviceApi
Imports NRTestEquipment = Miroria.TestEquipment

Imports Miroria.TestEquipment.Exceptions
Imports Miroria.TestEquipment.SR5500.Exceptions

Partial Public Class frmTestAssistant
    Inherits System.Windows.Forms.Form

#Region " Control Array "
    '------------------------- Control array ------------------------
    'running on

    'Each control of a unit is assigned an index 0, 1, 2, 3

#End Region

    ''' <summary>
    ''' Groups a description with three integer identifiers; the constructor copies its arguments
    ''' into the public fields without checking them.
    ''' </summary>
    Private Class NodeInfo
        Public Description As String
        Public ProfileNum As Integer
        Public Technology As Integer
        Public UserEquip As Integer

        Public Sub New(ByVal sDescription As String, ByVal iProfileNum As Integer, ByVal iTechnology As Integer, _
                       ByVal iUserEquip As Integer)

            Description = sDescription
            ProfileNum = iProfileNum
            Technology = iTechnology
            UserEquip = iUserEquip

        End Sub
    End Class

    ''' <summary>
    ''' Holds input and output strings for two channels. Being a Structure, it is copied on
    ''' assignment, so EquateChannels changes only the variable it is called on.
    ''' </summary>
    Private Structure PowLevel
        Public sChan1In As String
        Public sChan1Out As String
        Public sChan2In As String
        Public sChan2Out As String
        ''' <summary>
        ''' Makes channel 2 mirror channel 1 by copying both channel 1 strings over the channel 2
        ''' ones.
        ''' </summary>
        Friend Sub EquateChannels()
            sChan2In = sChan1In
            sChan2Out = sChan1Out
        End Sub
    End Structure

#Region " Designer "
    Private Sub TabcUnits_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabcUnits.SelectedIndexChanged
        ResizeFakeTabLable()

        ' Acts only when the selected tab index equals the number of available units. For example,
        ' with 1 available unit, selecting tab 1 gives case 2, which narrows lblDisableUnit3 by 2
        ' pixels and moves it right by 2, keeping its right edge in place. Counts of 3 or more
        ' fall to Case Else.
        If TabcUnits.SelectedIndex = m_iNumOfAvailableUnits Then
            Select Case (m_iNumOfAvailableUnits + 1)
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
                    'do nothing
            End Select
        End If
        ' Skips optSelect while the form is still loading, so tab changes made during setup do not
        ' run unit selection.
        If m_bLoadIsDone = True Then
            optSelect(TabcUnits.SelectedIndex)
        End If
    End Sub


#End Region

    Private Sub ProgressBar()

        ' The second argument is the number of units left unused: with 3 available units it is 1,
        ' and with 4 it is 0.
        m_ProgressBar = New frmProgressBar_Friend(2000, 4 - m_iNumOfAvailableUnits)
        ' ShowDialog blocks this thread until the dialog closes, so the Dispose call and the reset
        ' below only run afterwards.
        m_ProgressBar.ShowDialog()

        m_ProgressBar.Dispose()
        ' The shared value and label are cleared on every result. A later run starts from 0
        ' after that.
        ProgressbarVal = 0
        ProgressbarLabel = ""

    End Sub
    Private Sub startProgressBar()
        ' Starts the thread only when it is not running, and then seeds the progress at 5 with the
        ' setup label.
        If Not m_ProgressBarThread.IsAlive Then
            m_ProgressBarThread.Start()
            Call setProgressbarParam(5, "Setup ...")
        End If
    End Sub


    ''' <summary>
    ''' Guards the ProgressbarVal and ProgressbarLabel pair. It is ReadOnly so every caller locks
    ''' the same object.
    ''' </summary>
    Private ReadOnly m_ProgressParamLock As New Object()
    Private Sub setProgressbarParam(ByVal val As Integer, ByVal lbl As String)
        ' If the thread hasn't been started yet, this starts it and recurses once with 5. The
        ' thread is then started, so the recursion ends there.
        If (m_ProgressBarThread.ThreadState And System.Threading.ThreadState.Unstarted) <> 0 Then
            m_ProgressBarThread.Start()
            Call setProgressbarParam(5, "Setup ...")
        End If
        ' Both fields are written together under a lock, so the progress thread never sees a new
        ' value paired with an old label, or the reverse.
        SyncLock m_ProgressParamLock
            ' Progress only moves forward: a smaller or equal value is ignored, and its label is
            ' dropped with it. For example, on the first call with (20, "x"), the recursion first
            ' stores 5 and "Setup ...", and then 20 > 5 replaces both with 20 and "x". A later
            ' call with 15 changes nothing.
            If (ProgressbarVal < val) Then
                ProgressbarVal = val
                ProgressbarLabel = lbl
            End If
        End SyncLock
    End Sub

    Private Sub finishProgressBar()
        ' When the thread is not alive, nothing is sent and nothing is waited on.
        If m_ProgressBarThread.IsAlive Then
            ' Raises the value to 100 unless it is already at 100 or above, since
            ' setProgressbarParam keeps only larger values.
            setProgressbarParam(100, "Progress Complete")
            ' Join blocks the calling thread until the progress thread has ended, so Abort runs
            ' only after that.
            m_ProgressBarThread.Join()
            m_ProgressBarThread.Abort()
        End If

    End Sub


#Region "Array Initiation "


    'Dimension all the control arrays with max number of UUTs

    Private Sub InitArrays()
        ' ReDim without Preserve creates new arrays and drops any earlier contents. ReDim x(n)
        ' gives indices 0 to n, so m_ArrayDim must be at least 3 for the four units filled in
        ' below.
        ReDim m_ConfigUsingThisProfile(m_ArrayDim)

        ReDim m_cmbUUTU(m_ArrayDim)
        ReDim m_cmbTechnologyU(m_ArrayDim)
        ReDim m_PanelU(m_ArrayDim)
        ReDim m_optBandU(m_ArrayDim)
        ReDim m_grpBandChanU(m_ArrayDim)
        ReDim m_grpFadingProfU(m_ArrayDim)
        ReDim m_optFreqU(m_ArrayDim)
        ReDim m_grpFreqU(m_ArrayDim)
        ReDim m_txtCarrierFreqU(m_ArrayDim)
        ReDim m_cmbBCU(m_ArrayDim)
        ReDim m_txtChanNumU(m_ArrayDim)
        ReDim m_cmbChanNumU(m_ArrayDim)
        ReDim m_optUseU(m_ArrayDim)
        ReDim m_optDontUseU(m_ArrayDim)
        ReDim m_txtInfoU(m_ArrayDim)
        ReDim m_TreeViewU(m_ArrayDim)
        ReDim m_lblSelProfileU(m_ArrayDim)
        ReDim m_lblUUTU(m_ArrayDim)

        ReDim m_lblBCU(m_ArrayDim)
        ReDim m_lblChanU(m_ArrayDim)
        ReDim m_lblFreqU(m_ArrayDim)
        ReDim m_lblFreqUnitsU(m_ArrayDim)
        ReDim m_lblSelProfileLabelU(m_ArrayDim)


        'select UNIT 1 information
        m_ConfigUsingThisProfile(0) = False
        ' Index i always holds the control whose name ends in i + 1, so m_cmbUUTU(2) is cmbUUTU3.
        ' Other code relies on this pairing to reach a unit's control by its zero-based index.
        m_cmbUUTU(0) = cmbUUTU1
        m_cmbTechnologyU(0) = cmbTechnologyU1
        m_PanelU(0) = PanelU1
        m_optBandU(0) = optBandU1
        m_grpBandChanU(0) = grpBandChanU1
        m_grpFadingProfU(0) = grpFadingProfU1
        m_optFreqU(0) = optFreqU1
        m_grpFreqU(0) = grpFreqU1
        m_txtCarrierFreqU(0) = txtCarrierFreqU1
        m_cmbBCU(0) = cmbBCU1
        m_txtChanNumU(0) = txtChanNumU1
        m_cmbChanNumU(0) = cmbChanNumU1
        m_optUseU(0) = optUseU1
        m_optDontUseU(0) = optDontUseU1
        m_txtInfoU(0) = txtInfoU1
        m_TreeViewU(0) = TreeViewU1
        m_lblSelProfileU(0) = lblSelProfileU1
        m_lblUUTU(0) = lblUUTU1

        m_lblBCU(0) = lblBCU1
        m_lblChanU(0) = lblChanU1
        m_lblFreqU(0) = lblFreqU1
        m_lblFreqUnitsU(0) = lblFreqUnitsU1
        m_lblSelProfileLabelU(0) = lblSelProfileLabelU1


        'select unit 2 information
        m_ConfigUsingThisProfile(1) = False
        m_cmbUUTU(1) = cmbUUTU2
        m_cmbTechnologyU(1) = cmbTechnologyU2
        m_PanelU(1) = PanelU2
        m_optBandU(1) = optBandU2
        m_grpBandChanU(1) = grpBandChanU2
        m_grpFadingProfU(1) = grpFadingProfU2
        m_optFreqU(1) = optFreqU2
        m_grpFreqU(1) = grpFreqU2
        m_txtCarrierFreqU(1) = txtCarrierFreqU2
        m_cmbBCU(1) = cmbBCU2
        m_txtChanNumU(1) = txtChanNumU2
        m_cmbChanNumU(1) = cmbChanNumU2
        m_optUseU(1) = optUseU2
        m_optDontUseU(1) = optDontUseU2
        m_txtInfoU(1) = txtInfoU2
        m_TreeViewU(1) = TreeViewU2
        m_lblSelProfileU(1) = lblSelProfileU2
        m_lblUUTU(1) = lblUUTU2

        m_lblBCU(1) = lblBCU2
        m_lblChanU(1) = lblChanU2
        m_lblFreqU(1) = lblFreqU2
        m_lblFreqUnitsU(1) = lblFreqUnitsU2
        m_lblSelProfileLabelU(1) = lblSelProfileLabelU2


        'select unit 3 information
        m_ConfigUsingThisProfile(2) = False
        m_cmbUUTU(2) = cmbUUTU3
        m_cmbTechnologyU(2) = cmbTechnologyU3
        m_PanelU(2) = PanelU3
        m_optBandU(2) = optBandU3
        m_grpBandChanU(2) = grpBandChanU3
        m_grpFadingProfU(2) = grpFadingProfU3
        m_optFreqU(2) = optFreqU3
        m_grpFreqU(2) = grpFreqU3
        m_txtCarrierFreqU(2) = txtCarrierFreqU3
        m_cmbBCU(2) = cmbBCU3
        m_txtChanNumU(2) = txtChanNumU3
        m_cmbChanNumU(2) = cmbChanNumU3
        m_optUseU(2) = optUseU3
        m_optDontUseU(2) = optDontUseU3
        m_txtInfoU(2) = txtInfoU3
        m_TreeViewU(2) = TreeViewU3
        m_lblSelProfileU(2) = lblSelProfileU3
        m_lblUUTU(2) = lblUUTU3

        m_lblBCU(2) = lblBCU3
        m_lblChanU(2) = lblChanU3
        m_lblFreqU(2) = lblFreqU3
        m_lblFreqUnitsU(2) = lblFreqUnitsU3
        m_lblSelProfileLabelU(2) = lblSelProfileLabelU3


        'select unit 4 information
        m_ConfigUsingThisProfile(3) = False
        m_cmbUUTU(3) = cmbUUTU4
        m_cmbTechnologyU(3) = cmbTechnologyU4
        m_PanelU(3) = PanelU4
        m_optBandU(3) = optBandU4
        m_grpBandChanU(3) = grpBandChanU4
        m_grpFadingProfU(3) = grpFadingProfU4
        m_optFreqU(3) = optFreqU4
        m_grpFreqU(3) = grpFreqU4
        m_txtCarrierFreqU(3) = txtCarrierFreqU4
        m_cmbBCU(3) = cmbBCU4
        m_txtChanNumU(3) = txtChanNumU4
        m_cmbChanNumU(3) = cmbChanNumU4
        m_optUseU(3) = optUseU4
        m_optDontUseU(3) = optDontUseU4
        m_txtInfoU(3) = txtInfoU4
        m_TreeViewU(3) = TreeViewU4
        m_lblSelProfileU(3) = lblSelProfileU4
        m_lblUUTU(3) = lblUUTU4

        m_lblBCU(3) = lblBCU4
        m_lblChanU(3) = lblChanU4
        m_lblFreqU(3) = lblFreqU4
        m_lblFreqUnitsU(3) = lblFreqUnitsU4
        m_lblSelProfileLabelU(3) = lblSelProfileLabelU4


    End Sub
#End Region

    Private Sub frmTestAssistant_Closed(sender As Object, e As System.EventArgs) Handles Me.Closed
        ' Hands focus back to the main form once this form has closed.
        MainForm.Activate()
    End Sub

    Private Sub tabcUnits_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TabcUnits.KeyDown
        ' KeyValue 39 is the Right arrow key. It is marked as handled only on the tab whose index
        ' equals m_iNumOfAvailableUnits; on every other tab the key passes through unchanged.
        If e.KeyValue = 39 Then
            If TabcUnits.SelectedIndex = m_iNumOfAvailableUnits Then
                e.Handled = True
            End If

        End If
    End Sub
End Class
