Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Threading
Imports SR5500.clsCarrier
Imports Infragistics.Win.UltraWinToolbars
Imports SR5500.clsAlarm

Imports Miroria.TASCommunications
Imports Miroria.Gen2.WirelessChEmulator

Partial Public Class frmMain

    Inherits System.Windows.Forms.Form

    'owned reference on APIInterface
#Region "Members"


#End Region
    'owned reference on objFile
    'holds reference on the data

    'Holds a collection for recent file names

    'hold's the perspective in use by the user at the moment - table or graphic view

    'Holds cable loss values

    'internal variables for controlling events in the form


    ''' <summary>
    ''' Sets up the main window in order: cable-loss holders, controls, recent files, title, level
    ''' fields, and the real-time update controls. It then selects the last unit in table view.
    ''' </summary>
    Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim initValues As RealTimeManager.UpdateControlsStructure
        Dim RecentFileListLen As Integer
        Dim l_idx As Integer
        Dim l_curr_file_name As String

        Dim AttenuatorLoopIndex As Integer


        ' Kept False until InitControls has run. It is set back to True before the recent-file
        ' menu and the text fields are set up.
        eventsEnabled = False

        setUnitColorCode()

        'init cable loss value holder
        For AttenuatorLoopIndex = 0 To MAX_ATTENUATORS - 1
            ' Both holders must already be sized to at least MAX_ATTENUATORS before Load runs, or
            ' this assignment throws.
            m_CableLossValHolderCh1(AttenuatorLoopIndex) = "0.00"
            m_CableLossValHolderCh2(AttenuatorLoopIndex) = "0.00"
        Next
        'positions the window on the screen
        windowSize()


        'initialize controls (events and any other settings)
        InitControls()


        'events enabled
        eventsEnabled = True


        'initialize recent file list
        RecentFileListLen = m_objFile.RecentFileList.Count
        For l_idx = 0 To RecentFileListLen - 1

            ' VB Collections are 1-based, so entry l_idx goes to slot Len - l_idx and the list
            ' shows in reverse. With 3 files, entry 0 fills slot 3 and entry 2 fills slot 1.
            ' colRecentFiles must hold at least Len items, and slots past Len stay as they were.
            CType(CType(colRecentFiles(RecentFileListLen - l_idx), ToolBase).SharedProps, ToolPropsBase).Caption = CStr(m_objFile.RecentFileList(l_idx))

            'make visible
            CType(colRecentFiles(RecentFileListLen - l_idx), ToolBase).SharedProps.Visible = True
        Next l_idx

        'set caption
        If m_objFile.FileName = "" Then
            ' An empty file name is shown as "untitled" in the title.
            l_curr_file_name = "untitled"
        Else
            l_curr_file_name = m_objFile.FileName
        End If
        ' Instance 0 leaves out the number. Instance 2 with file a.cfg gives "<ProductName>
        ' TestKit (2) - [a.cfg]".
        If (InstanceNum <> 0) Then Me.Text = Application.ProductName & " TestKit (" & CStr(InstanceNum) & ") - [" & l_curr_file_name & "]" Else Me.Text = Application.ProductName & " TestKit - [" & l_curr_file_name & "]"


        'initialize set power fields
        txtCh1SetInput.ParmName = "Channel 1 Set Input Level"
        txtCh1SetInput.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.tkNumericNegativeOrPositive
        txtCh1SetInput.NumericDataType = TestKitCustomControlLib.TestKitTextBox.NumericDataTypes.tkDouble
        txtCh1SetInput.AllowNegativeValues = True
        txtCh1SetInput.AllowNullNumeric = False
        txtCh1SetInput.ParmID = "ChanSetInputLevel"
        txtCh1SetInput.ValidateExternal = True

        txtCh1SetOutput.ParmName = "Channel 1 Set Output Level"
        txtCh1SetOutput.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.tkNumericNegativeOrPositive
        txtCh1SetOutput.NumericDataType = TestKitCustomControlLib.TestKitTextBox.NumericDataTypes.tkDouble
        txtCh1SetOutput.AllowNegativeValues = True
        txtCh1SetOutput.AllowNullNumeric = False
        txtCh1SetOutput.ParmID = "ChanSetOutputLevel"
        txtCh1SetOutput.ValidateExternal = True

        txtCh2SetInput.ParmName = "Channel 2 Set Input Level"
        txtCh2SetInput.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.tkNumericNegativeOrPositive
        txtCh2SetInput.NumericDataType = TestKitCustomControlLib.TestKitTextBox.NumericDataTypes.tkDouble
        txtCh2SetInput.AllowNegativeValues = True
        txtCh2SetInput.AllowNullNumeric = False
        ' Both channels use the same ParmID. Only ParmName tells the channel 1 and channel 2
        ' fields apart.
        txtCh2SetInput.ParmID = "ChanSetInputLevel"
        txtCh2SetInput.ValidateExternal = True

        txtCh2SetOutput.ParmName = "Channel 2 Set Output Level"
        txtCh2SetOutput.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.tkNumericNegativeOrPositive
        txtCh2SetOutput.NumericDataType = TestKitCustomControlLib.TestKitTextBox.NumericDataTypes.tkDouble
        txtCh2SetOutput.AllowNegativeValues = True
        txtCh2SetOutput.AllowNullNumeric = False
        txtCh2SetOutput.ParmID = "ChanSetOutputLevel"
        txtCh2SetOutput.ValidateExternal = True
        '_______________________________________________________________
        SetMeasuredValuesToDashes()
        'set set power fields to visible = false
        lblCh1SetInput.Visible = False
        lblCh1SetOutput.Visible = False
        lblCh2SetInput.Visible = False
        lblCh2SetOutput.Visible = False

        'make sure the timer of the arrows diseabled
        timerUpDownArrows.Enabled = False
        ' The timer stays disabled here. It ticks every 1000 ms once enabled.
        timerUpDownArrows.Interval = 1000


        'initialize the update controls mechanism
        initValues.Init()
        initValues.InputPower.Clear()
        initValues.InputPower.Add(lblCh1MeasInput)
        initValues.InputPower.Add(lblCh2MeasInput)

        initValues.OutputPower.Clear()
        initValues.OutputPower.Add(lblCh1MeasOutput)
        initValues.OutputPower.Add(lblCh2MeasOutput)

        initValues.C_NRatio.Clear()
        initValues.C_NRatio.Add(lblCh1MeasC_N)
        initValues.C_NRatio.Add(lblCh2MeasC_N)

        initValues.Overload.Clear()
        initValues.Overload.Add(LedChan1)
        initValues.Overload.Add(LedChan2)

        initValues.SequenceTimeDisplay = txtElapsedTime


        'set the DEE acq button so it can disabled
        '(enabled or disabled according to the test state)
        If NumberOfUnits > 1 AndAlso Not SyncAfterConnection Then cmdDEE.Enabled = False

        refreshSyncParam()


        initValues.SetInputPower.Clear()
        initValues.SetInputPower.Add(lblCh1SetInput)
        initValues.SetInputPower.Add(lblCh2SetInput)

        initValues.SetOutputPower.Clear()
        initValues.SetOutputPower.Add(lblCh1SetOutput)
        initValues.SetOutputPower.Add(lblCh2SetOutput)

        'the names of the labels, becuase they are with index
        initValues.DEELoopNum = Nothing
        initValues.DEEStateNum = Nothing

        'init the update controls mechanism
        Dim idx As Integer
        For idx = 0 To MAX_NODES_NUM - 1


            ' Every node's manager gets the same set of both channels' controls. m_RealTimeManager
            ' needs MAX_NODES_NUM created entries.
            m_RealTimeManager(idx).UpdateControls = initValues
        Next idx

        'real time measurements
        InitResponseToMeasVal()
        'carrier frame refresh

        refreshCh1CarrierFrame()
        refreshCh2CarrierFrame()
        refreshStatusBar()

        'set the perspective to Table view
        m_CurrView = ViewTypes.TableView

        ' The index is zero-based, so this selects the last unit. With 2 units it is index 1.
        SwitchUnit(NumberOfUnits - 1)

        updateUnitsButtons(CStr(NumberOfUnits))

        'mark the check button after the switch instruction to avoid flicker
        cmdTableView.Checked = True

        ' Cleared after all the setup calls above so the form opens unmodified.
        m_APIInterface.IsDirty = False
        refreshChsCableLossValueHolder()

        ' The second argument is the channel index, 0 or 1. The label gets the unit text followed
        ' by " (dB)".
        MainForm.lblCh1MeasC_NLbl.Text = m_APIInterface.InterferenceParameter("InterfPowerUnits", 0, -1) & " (dB)"
        MainForm.lblCh2MeasC_NLbl.Text = m_APIInterface.InterferenceParameter("InterfPowerUnits", 1, -1) & " (dB)"
        ' The interval is (units + 1) wait periods. With 2 units and a 500 ms wait, that gives
        ' 1500 ms.
        TimerUILock.Interval = NumberOfUnits * NUM_MSEC_TO_WAIT_FOR_TILT_CMD + NUM_MSEC_TO_WAIT_FOR_TILT_CMD
        TimerUILock.Enabled = True

        'Update the debug menu
        refreshDebugMenu()

    End Sub
#Region "GUI Option 2"
#End Region
#Region "Windows Form Designer generated code "
#End Region
End Class
