' Edits one channel's birth-death settings through the emulator API: on load it lists which paths
' use birth-death delay, then fills the active-bin count, the state duration and 64 bin text boxes
' from channel parameters. showBins sets how many bin boxes and row labels are visible, then
' resizes the group boxes and moves the buttons to fit. The wizard fills the visible bins with
' evenly spaced delays, and reset sets every bin to zero. OK writes the three parameters back,
' joining all 64 bin boxes with spaces. Both control collections must be built before showBins
' runs, since it indexes them.
Option Strict On
Option Explicit On 

Imports Miroria.WirelessChEmulator

Public Class frmBirthDeathBins

    ''' <summary>
    ''' Keeps the API object and the zero-based channel index; every parameter read and write in the
    ''' form uses both, and the title shows the index plus one.
    ''' </summary>
    Public Sub New(ByVal objAPIInterface As APIInterface, ByVal iChanIndex As Integer)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        m_APIInterface = objAPIInterface
        m_iChanIndex = iChanIndex
    End Sub

#Region " Private Variables "

    Private m_APIInterface As APIInterface ' SR5500 API
    Private m_iChanIndex As Integer ' Channel index

    ''' <summary>
    ''' One-based: bin n is at index n, for n from 1 to 64, in the order CreateBinCollection adds
    ''' them.
    ''' </summary>
    Private m_BinCol As Collection ' Collection of bin text boxes
    Private m_BinLblCol As Collection ' Collection of delay bin labels

    ''' <summary>
    ''' Set on load, when the number box changes, and when the wizard returns OK; it decides how
    ''' many bins showBins shows.
    ''' </summary>
    Private m_iNumBins As Integer ' Current number of visible bins

#End Region

    Private Sub frmBirthDeathBins_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' In this subroutine, initialize each of the time delay parameters to the value stored
        ' in the SR5500.

        Dim strFormat As String ' Parameter format string
        Dim dblMinVal() As Double
        Dim dblMaxVal() As Double
        Dim dblRanges() As Double

        Dim iPath As Integer
        Dim iLastPath As Integer

        Dim strEnabledStr As String
        Dim ResEnabledArray() As String
        Dim strResPathID As String
        Dim b As Integer
        Dim nBin As Integer

        ' Center the Form
        Utilities.CenterPopScreen(Me)

        ' Set form title
        Me.Text = "Channel " & (m_iChanIndex + 1).ToString & " Birth Death Settings"


        ' Use the ChanNumPaths and PathDelayMode parameters to develop a list of paths for which delay is enabled
        iPath = 0
        ' ChanNumPaths minus one gives the last zero-based path, so a count of zero skips the
        ' loop.
        iLastPath = CInt(m_APIInterface.ChannelParameter("ChanNumPaths", m_iChanIndex, -1)) - 1
        For iPath = 0 To iLastPath
            ' The path's delay mode is compared as the string form of the birth-death mode.
            If m_APIInterface.PathParameter("PathDelayMode", iPath, m_iChanIndex, -1) = APIConv.DelayModeToString(DelayModeType.eBirthDeath) Then
                ' Paths are passed as one-based numbers. strEnabledStr starts as Nothing, which VB
                ' treats as equal to "" on the first call.
                ReseqAdd(iPath + 1, strEnabledStr)
            End If
        Next

        ' Nothing also compares equal to "", so when no path uses birth-death delay the box shows
        ' {none}.
        If strEnabledStr = "" Then
            Me.txtBDEnabPaths.Text = "{none}"
        Else
            Me.txtBDEnabPaths.Text = strEnabledStr
        End If

        ' Set bin parameters
        m_iNumBins = CInt(m_APIInterface.ChannelParameter("ChanBDActiveBins", m_iChanIndex, -1))

        Me.txtNumBins.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.NumericInput
        Me.txtNumBins.AllowNegativeValues = False
        Me.txtNumBins.NumericDataType = TestKitCustomControlLib.TestKitTextBox.NumericDataTypes.Int
        Me.txtNumBins.FormatString = APIConst.GetFormatString("ChanBDActiveBins")
        Me.txtNumBins.Text = m_iNumBins.ToString(Me.txtNumBins.FormatString)

        ' The returned min and max arrays become the number box's allowed limits.
        m_APIInterface.GetChannelParameterRanges("ChanBDActiveBins", m_iChanIndex, dblMinVal, dblMaxVal, -1)
        Me.txtNumBins.MinVals = dblMinVal
        Me.txtNumBins.MaxVals = dblMaxVal


        ' Set Bin State Duration parameters here

        Me.txtStateDur.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.NumericInput
        Me.txtStateDur.AllowNegativeValues = False
        Me.txtStateDur.NumericDataType = TestKitCustomControlLib.TestKitTextBox.NumericDataTypes.Double
        Me.txtStateDur.FormatString = APIConst.GetFormatString("ChanBDStateDuration")
        ' The state duration text is shown as the API returns it, without applying the format
        ' string.
        Me.txtStateDur.Text = m_APIInterface.ChannelParameter("ChanBDStateDuration", m_iChanIndex, -1)

        m_APIInterface.GetChannelParameterRanges("ChanBDStateDuration", m_iChanIndex, dblMinVal, dblMaxVal, -1)
        Me.txtStateDur.MinVals = dblMinVal
        Me.txtStateDur.MaxVals = dblMaxVal

        ' Set up bin collections
        createBinCollection()
        ' Both collections must exist before the bin loop and showBins below, which index them.
        createBinLabelCollection()

        ' Read bin array data from API and place into text boxes
        ' Parse ChanBDBinArray parameter
        strEnabledStr = m_APIInterface.ChannelParameter("ChanBDBinArray", m_iChanIndex, -1)
        ' The bin array is split on single spaces, so entry k fills box k+1. For example, "1.5
        ' 2.0" fills boxes 1 and 2, and boxes 3 to 64 get "0.0".
        ResEnabledArray = strEnabledStr.Split(New [Char]() {" "c})

        strFormat = APIConst.GetFormatString("ChanBDBinArray")

        For b = 1 To m_BinCol.Count
            CType(m_BinCol(b), TestKitCustomControlLib.TestKitTextBox).InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.NumericInput
            CType(m_BinCol(b), TestKitCustomControlLib.TestKitTextBox).AllowNegativeValues = False
            CType(m_BinCol(b), TestKitCustomControlLib.TestKitTextBox).NumericDataType = TestKitCustomControlLib.TestKitTextBox.NumericDataTypes.Double
            CType(m_BinCol(b), TestKitCustomControlLib.TestKitTextBox).FormatString = strFormat
            If b - 1 <= ResEnabledArray.GetUpperBound(0) Then
                CType(m_BinCol(b), TestKitCustomControlLib.TestKitTextBox).Text = ResEnabledArray(b - 1)
            Else
                CType(m_BinCol(b), TestKitCustomControlLib.TestKitTextBox).Text = Format(0.0#, "0.0")
            End If

            ' Every bin box is limited to 0 to 2000 here, not to a range read from the API.
            CType(m_BinCol(b), TestKitCustomControlLib.TestKitTextBox).MinVals = New [Double]() {0}
            CType(m_BinCol(b), TestKitCustomControlLib.TestKitTextBox).MaxVals = New [Double]() {2000}

        Next b

        ' VB names are not case-sensitive, so this calls showBins with the count read from
        ' ChanBDActiveBins.
        ShowBins(m_iNumBins)

    End Sub
    ''' <summary>
    ''' Shows the first numVisibleBins boxes and hides the rest. One label is shown for each row of
    ''' eight bins, found by rounding up. For example, 10 bins gives Ceiling(1.25) = 2 labels.
    ''' </summary>
    Private Sub showBins(ByVal numVisibleBins As Integer)
        Dim b As Integer ' Bin counter
        Dim iNumLabels As Integer ' Count of Bin labels
        Dim lbl As Integer

        ' Display bin text boxes
        For b = 1 To Me.m_BinCol.Count
            If b <= numVisibleBins Then
                CType(Me.m_BinCol(b), TestKitCustomControlLib.TestKitTextBox).Visible = True
            Else
                CType(Me.m_BinCol(b), TestKitCustomControlLib.TestKitTextBox).Visible = False
            End If
        Next

        ' Display bin labels and change Group Box dimensions as necessary
        iNumLabels = CInt(System.Math.Ceiling(CDbl(numVisibleBins) / 8.0#))
        For lbl = 1 To Me.m_BinLblCol.Count
            If lbl <= iNumLabels Then CType(Me.m_BinLblCol(lbl), System.Windows.Forms.Label).Visible = True Else CType(Me.m_BinLblCol(lbl), System.Windows.Forms.Label).Visible = False
        Next lbl

        ' The group box ends 12 pixels below the last visible row label, and the value box gets
        ' the same height so both stay aligned.
        grpDelayBins.Height = CType(Me.m_BinLblCol(iNumLabels), System.Windows.Forms.Label).Top + CType(Me.m_BinLblCol(iNumLabels), System.Windows.Forms.Label).Height + 12
        grpDelayValues.Height = grpDelayBins.Height

        ' The buttons sit 8 pixels below the group box, so they move whenever the bin count
        ' changes.
        cmdBDWizard.Top = grpDelayBins.Top + grpDelayBins.Height + 8
        cmdResetBins.Top = cmdBDWizard.Top

    End Sub

    ''' <summary>
    ''' Appends a number to a comma list and collapses runs of consecutive numbers into ranges. The
    ''' Static locals keep the last number and the run state between calls. For example, adding 1,
    ''' 2, 3, 5 gives "1", then "1,2", then "1-3", then "1-3,5". A run of two stays comma-separated.
    ''' </summary>
    Private Sub ReseqAdd(ByVal iNumToAdd As Integer, ByRef sReseqStr As String)
        Static LastNumAdded As Integer
        Static bLastWasInDash As Boolean = False
        Static bLastWasInRange As Boolean = False

        Dim iLastIndex As Integer

        If sReseqStr = "" Then
            sReseqStr = iNumToAdd.ToString()
        ElseIf iNumToAdd = LastNumAdded + 1 Then
            ' In this branch the number follows the last one added. The flags show whether the
            ' list already ends in a pair ("a,b") or a range ("a-b").
            If bLastWasInDash = True Then
                If bLastWasInRange = True Then
                    ' The list already ends in a range, so its end is replaced. For example, "1-3"
                    ' plus 4 becomes "1-4".
                    iLastIndex = sReseqStr.LastIndexOf("-"c)
                    sReseqStr = sReseqStr.Substring(0, iLastIndex)
                    sReseqStr = sReseqStr & "-" & iNumToAdd.ToString
                Else
                    ' The list ends in the pair "a,b", so the text from the last comma is replaced
                    ' with a dash range. For example, "1,2" plus 3 becomes "1-3".
                    iLastIndex = sReseqStr.LastIndexOf(","c)
                    sReseqStr = sReseqStr.Substring(0, iLastIndex)
                    sReseqStr = sReseqStr & "-" & iNumToAdd.ToString
                    bLastWasInRange = True
                End If
            Else
                sReseqStr = sReseqStr & "," & iNumToAdd.ToString
                bLastWasInDash = True
            End If
        Else
            ' Any gap starts a new entry and clears the run flags.
            sReseqStr = sReseqStr & "," & iNumToAdd.ToString
            bLastWasInDash = False
            bLastWasInRange = False
        End If

        ' Recorded so the next call can tell whether its number continues the run.
        LastNumAdded = iNumToAdd

    End Sub

    ''' <summary>
    ''' The order matters: position n must hold txtBin n, because loading, the wizard and OK all map
    ''' bin n to index n.
    ''' </summary>
    Private Sub CreateBinCollection()
        ' Create collection of all the bin text boxes

        m_BinCol = New Collection
        m_BinCol.Add(Me.txtBin1)
        m_BinCol.Add(Me.txtBin2)
        m_BinCol.Add(Me.txtBin3)
        m_BinCol.Add(Me.txtBin4)
        m_BinCol.Add(Me.txtBin5)
        m_BinCol.Add(Me.txtBin6)
        m_BinCol.Add(Me.txtBin7)
        m_BinCol.Add(Me.txtBin8)
        m_BinCol.Add(Me.txtBin9)
        m_BinCol.Add(Me.txtBin10)
        m_BinCol.Add(Me.txtBin11)
        m_BinCol.Add(Me.txtBin12)
        m_BinCol.Add(Me.txtBin13)
        m_BinCol.Add(Me.txtBin14)
        m_BinCol.Add(Me.txtBin15)
        m_BinCol.Add(Me.txtBin16)
        m_BinCol.Add(Me.txtBin17)
        m_BinCol.Add(Me.txtBin18)
        m_BinCol.Add(Me.txtBin19)
        m_BinCol.Add(Me.txtBin20)
        m_BinCol.Add(Me.txtBin21)
        m_BinCol.Add(Me.txtBin22)
        m_BinCol.Add(Me.txtBin23)
        m_BinCol.Add(Me.txtBin24)
        m_BinCol.Add(Me.txtBin25)
        m_BinCol.Add(Me.txtBin26)
        m_BinCol.Add(Me.txtBin27)
        m_BinCol.Add(Me.txtBin28)
        m_BinCol.Add(Me.txtBin29)
        m_BinCol.Add(Me.txtBin30)
        m_BinCol.Add(Me.txtBin31)
        m_BinCol.Add(Me.txtBin32)
        m_BinCol.Add(Me.txtBin33)
        m_BinCol.Add(Me.txtBin34)
        m_BinCol.Add(Me.txtBin35)
        m_BinCol.Add(Me.txtBin36)
        m_BinCol.Add(Me.txtBin37)
        m_BinCol.Add(Me.txtBin38)
        m_BinCol.Add(Me.txtBin39)
        m_BinCol.Add(Me.txtBin40)
        m_BinCol.Add(Me.txtBin41)
        m_BinCol.Add(Me.txtBin42)
        m_BinCol.Add(Me.txtBin43)
        m_BinCol.Add(Me.txtBin44)
        m_BinCol.Add(Me.txtBin45)
        m_BinCol.Add(Me.txtBin46)
        m_BinCol.Add(Me.txtBin47)
        m_BinCol.Add(Me.txtBin48)
        m_BinCol.Add(Me.txtBin49)
        m_BinCol.Add(Me.txtBin50)
        m_BinCol.Add(Me.txtBin51)
        m_BinCol.Add(Me.txtBin52)
        m_BinCol.Add(Me.txtBin53)
        m_BinCol.Add(Me.txtBin54)
        m_BinCol.Add(Me.txtBin55)
        m_BinCol.Add(Me.txtBin56)
        m_BinCol.Add(Me.txtBin57)
        m_BinCol.Add(Me.txtBin58)
        m_BinCol.Add(Me.txtBin59)
        m_BinCol.Add(Me.txtBin60)
        m_BinCol.Add(Me.txtBin61)
        m_BinCol.Add(Me.txtBin62)
        m_BinCol.Add(Me.txtBin63)
        m_BinCol.Add(Me.txtBin64)

    End Sub

    ''' <summary>
    ''' Label k covers bins 8k-7 to 8k, which matches the row count in showBins.
    ''' </summary>
    Private Sub createBinLabelCollection()
        ' Creates collection of bin labels

        m_BinLblCol = New Collection
        m_BinLblCol.Add(Me.lblBins1to8)
        m_BinLblCol.Add(Me.lblBins9to16)
        m_BinLblCol.Add(Me.lblBins17to24)
        m_BinLblCol.Add(Me.lblBins25to32)
        m_BinLblCol.Add(Me.lblBins33to40)
        m_BinLblCol.Add(Me.lblBins41to48)
        m_BinLblCol.Add(Me.lblBins49to56)
        m_BinLblCol.Add(Me.lblBins57to64)
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub txtNumBins_ParamValueChanged(ByVal sender As Object, ByVal e As TestKitCustomControlLib.ParamValueChangedEventArgs) Handles txtNumBins.ParamValueChanged

        ' Each accepted change to the bin count shows or hides bins at once; the hidden boxes keep
        ' their values.
        m_iNumBins = CInt(e.NewValue)
        showBins(m_iNumBins)
    End Sub

    Private Sub cmdBDWizard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBDWizard.Click
        Dim wizBirthDeath As frmBirthDeathWizard
        Dim dblDelayRes As Double
        Dim dblInitDelay As Double
        Dim dblDelay As Double
        Dim bin As Integer
        Dim strFormat As String

        ' The wizard starts from the current bin count.
        wizBirthDeath = New frmBirthDeathWizard(m_APIInterface, m_iChanIndex, m_iNumBins)
        wizBirthDeath.ShowDialog()

        If wizBirthDeath.DialogResult = System.Windows.Forms.DialogResult.OK Then
            ' Set number of bins
            Me.txtNumBins.Text = wizBirthDeath.NumBins.ToString
            m_iNumBins = wizBirthDeath.NumBins

            dblInitDelay = wizBirthDeath.InitialDelay
            dblDelayRes = wizBirthDeath.DelayRes

            showBins(m_iNumBins)

            strFormat = APIConst.GetFormatString("ChanBDBinArray")
            For bin = 1 To m_iNumBins
                ' Delays rise in equal steps: bin n = initial + (n-1) × resolution. For example,
                ' an initial delay of 1.0 and a resolution of 0.5 give bin 3 a delay of 2.0. Bins
                ' above the new count keep their old text.
                dblDelay = dblInitDelay + ((bin - 1) * dblDelayRes)
                CType(m_BinCol(bin), TestKitCustomControlLib.TestKitTextBox).Text = dblDelay.ToString(strFormat)
            Next

        End If
        ' The dialog is disposed only after its results have been read.
        wizBirthDeath.Dispose()
    End Sub


    Private Sub cmdResetBins_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdResetBins.Click
        Dim bin As Integer ' Bin Counter

        ' Every box is zeroed, hidden ones included, so all of them are written as 0.0 on OK.
        For bin = 1 To Me.m_BinCol.Count
            CType(Me.m_BinCol(bin), TestKitCustomControlLib.TestKitTextBox).Text = "0.0"
        Next bin

    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim j As Integer ' Counter
        Dim strBinParam As String


        ' The box texts are written as they are; the API gets strings, not numbers.
        m_APIInterface.ChannelParameter("ChanBDActiveBins", m_iChanIndex, -1) = txtNumBins.Text
        m_APIInterface.ChannelParameter("ChanBDStateDuration", m_iChanIndex, -1) = txtStateDur.Text


        ' Boxes 1 to 63 are added, each followed by a space. strBinParam starts as Nothing, which
        ' &= treats as empty.
        For j = 0 To 62 ' Collection index starts at 1

            strBinParam &= CType(m_BinCol(j + 1), TestKitCustomControlLib.TestKitTextBox).Text & " "

        Next j

        ' After the loop j is 63, so this adds box 64 with no trailing space. All 64 values are
        ' sent, whether or not they are visible.
        strBinParam &= CType(m_BinCol(j + 1), TestKitCustomControlLib.TestKitTextBox).Text


        m_APIInterface.ChannelParameter("ChanBDBinArray", m_iChanIndex, -1) = strBinParam

        ' Returns OK to the caller only after all three parameters have been written.
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
