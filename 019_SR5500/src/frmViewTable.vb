Option Strict On
Option Explicit On 

Imports System.Diagnostics
Imports System.Windows.Forms
Imports TestKitCustomControlLib

''' <summary>
''' Shows one channel's path table at a time. Each channel has its own panel with a grid, a mobile
''' velocity box and a birth-death button. Grid edits are written to the API per path and read back.
''' Channel-2 controls are set up only in dual, Tx diversity or Rx diversity modes.
''' </summary>
Public Class frmViewTable

#Region "form data"
    'Object providing access to the API functions.
    Private m_APIInterface As APIInterface

    'Refers to the simplified API object used to control the SR5505.
    Private m_API As Miroria.WirelessChEmulator.SR5500

    'Class providing access to utility functions specifically related
    'to the interface between the GUI and the NI API.
    Private m_TableConfig As clsTableConfiguration

    'The index of the current channel (Chan 1 or Chan 2)
    'Zero-based; same channel indices as the NI API uses.
    Private m_iCurrChan As Integer

    'Indicates the hardware channel configuration for the active unit.
    Private m_ChanConfig As clsHardwareManager.ChannelConfigModes
#End Region

#Region "constructors"
    ''' <summary>
    ''' CurrChView is the zero-based channel to show first. The API isn't touched here; the channel
    ''' mode and the grids are read in Load.
    ''' </summary>
    Public Sub New(ByVal ptrAPIInterface As APIInterface, ByVal ptrTableConfig As clsTableConfiguration, ByVal CurrChView As Integer)
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        m_APIInterface = ptrAPIInterface
        m_TableConfig = ptrTableConfig
        m_iCurrChan = CurrChView
    End Sub
#End Region

#Region "public methods"
    ''' <summary>
    ''' The values of TableColumns are used directly as grid column indices, so they have to line up
    ''' with the 20 columns built in configureGridControl. GridCh2 is touched only in dual or
    ''' diversity modes, the same modes in which it is configured.
    ''' </summary>
    Public Sub RefreshTableConfig()
        'For all columns in the grid...
        Dim iCol As Integer
        For Each iCol In System.Enum.GetValues(GetType(clsTableConfiguration.TableColumns))
            'Set the hidden state from the data stored in the table config object.
            GridCh1.ColumnHidden(iCol) = TableConfig.ColumnHidden(CType(iCol, clsTableConfiguration.TableColumns))
            If (m_ChanConfig = clsHardwareManager.ChannelConfigModes.DualChannel) Or _
                      (m_ChanConfig = clsHardwareManager.ChannelConfigModes.TxDiversityChannel) Or _
                      (m_ChanConfig = clsHardwareManager.ChannelConfigModes.RxDiversityChannel) Then
                GridCh2.ColumnHidden(iCol) = TableConfig.ColumnHidden(CType(iCol, clsTableConfiguration.TableColumns))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Disables the tab strip and both channel panels together, so neither channel can be edited
    ''' while locked.
    ''' </summary>
    Public Sub SetUILock(ByVal bLocked As Boolean)
        Me.RoundTab1.Enabled = Not bLocked
        Me.pnlCh1.Enabled = Not bLocked
        Me.pnlCh2.Enabled = Not bLocked
    End Sub

    ''' <summary>
    ''' Mono's Close validates every control of the closing form; Windows validates only the one
    ''' with the focus, which Mono validates as the view leaves the main window. A box the user
    ''' never touched (a channel 2 box after a change to single channel mode) is not validated.
    ''' </summary>
    Public Overrides Function ValidateChildren() As Boolean
        Return True
    End Function
#End Region

#Region "private methods"
    ''' <summary>
    ''' Order matters in Load. The channel mode is read first because every channel-2 setup step
    ''' depends on it. Effects are invoked only after both grids are built and their columns hidden.
    ''' </summary>
    Private Sub frmTableView_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Store the channel configuration for the active unit.
        m_ChanConfig = m_APIInterface.HardwareManager.ChannelConfig(m_APIInterface.UnitNum)

        resizeForm()

        'Form the caption for each tab, based on the current unit # and the
        'number of units that are being used.
        If NumberOfUnits = 1 Then
            ' "|" separates the captions of the two tabs.
            RoundTab1.TabCaption = "Channel 1|Channel 2"
        Else
            ' UnitNum is zero-based, so unit index 2 gives the captions "Unit 3 (Channel 1)" and
            ' "Unit 3 (Channel 2) ". The "|" separates the two tab captions.
            RoundTab1.TabCaption = _
                    "Unit " & (m_APIInterface.UnitNum + 1).ToString & " (Channel 1)" & _
                    "|" & "Unit " & (m_APIInterface.UnitNum + 1).ToString & " (Channel 2) "
        End If

        'Trigger the channel change routine, so that the form can be set initially
        'for the correct channel.
        changeChan()

        'If the hardware configuration is single-channel, then we must select the
        'first channel.  We have to call the changeChan() method again a second
        'time, after setting the appropriate channel indices, since we called
        'the routine shortly above (it has to be called before the indices are
        'set the first time as well, as it affects things and is specifically
        'designed to be called BEFORE the changeover takes place).
        If (m_ChanConfig = clsHardwareManager.ChannelConfigModes.SingleChannel) Then
            'Select the first channel.
            MainMod.MainForm.m_CurrChView = 0
            ' In single-channel mode the form and the main form are both forced onto channel index
            ' 0 before the second changeChan call. Tab 1 is then disabled so channel 2 can't be
            ' selected.
            m_iCurrChan = 0
            RoundTab1.TabSel = m_iCurrChan

            'Call the function again to make the change now that the channel
            'index has been updated.
            changeChan()

            'Disable the second tab (channel).
            RoundTab1.TabEnabled(1) = False
        Else
            'Make sure that the appropriate tab is shown.
            RoundTab1.TabSel = m_iCurrChan
        End If

        'Set up the text boxes that represent the velocities.
        'These are special settings that apply to these boxes only!
        txtVelocityCh1.ParmName = "Channel 1 Mobile Velocity (km/h)"
        ' AllowNullNumeric lets an empty entry through to the ParamValueChanged handler, which
        ' restores the current API value instead of writing. ValidateExternal leaves the validity
        ' decision to that handler through e.WasValid.
        txtVelocityCh1.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
        txtVelocityCh1.NumericDataType = TestKitCustomControlLib.TestKitTextBox.NumericDataTypes.Floating
        txtVelocityCh1.AllowNegativeValues = True
        txtVelocityCh1.AllowNullNumeric = True
        ' This ParmID comes back as e.ParmID and is passed straight to ChannelParameter.
        txtVelocityCh1.ParmID = "ChanMobileVelocity"
        txtVelocityCh1.ValidateExternal = True
        ' txtVelocityCh2, GridCh2 and the channel-2 birth-death check are set up only in dual, Tx
        ' diversity or Rx diversity modes. In single-channel mode they stay unconfigured.
        If (m_ChanConfig = clsHardwareManager.ChannelConfigModes.DualChannel) Or _
                 (m_ChanConfig = clsHardwareManager.ChannelConfigModes.TxDiversityChannel) Or _
                 (m_ChanConfig = clsHardwareManager.ChannelConfigModes.RxDiversityChannel) Then
            txtVelocityCh2.ParmName = "Channel 2 Mobile Velocity (km/h)"
            txtVelocityCh2.InputType = TestKitCustomControlLib.TestKitTextBox.InputTypes.Numeric
            txtVelocityCh2.NumericDataType = TestKitCustomControlLib.TestKitTextBox.NumericDataTypes.Floating
            txtVelocityCh2.AllowNegativeValues = True
            txtVelocityCh2.AllowNullNumeric = True
            txtVelocityCh2.ParmID = "ChanMobileVelocity"
            txtVelocityCh2.ValidateExternal = True
        End If

        ' The grids are built before RefreshTableConfig and InvokeAllEffects, since both act on
        ' the columns and effects created here.
        Call configureGridControl(GridCh1, 0)
        If (m_ChanConfig = clsHardwareManager.ChannelConfigModes.DualChannel) Or _
                 (m_ChanConfig = clsHardwareManager.ChannelConfigModes.TxDiversityChannel) Or _
                 (m_ChanConfig = clsHardwareManager.ChannelConfigModes.RxDiversityChannel) Then
            configureGridControl(GridCh2, 1)
        End If
        ' Column hiding comes from the table configuration. The effects invoked next run on the
        ' loaded values, so each row's colours, visible cells and delay cells match its current
        ' settings.
        RefreshTableConfig()

        'Invoke circular effects on both Grids
        Call GridCh1.InvokeAllEffects()
        If (m_ChanConfig = clsHardwareManager.ChannelConfigModes.DualChannel) Or _
                (m_ChanConfig = clsHardwareManager.ChannelConfigModes.TxDiversityChannel) Or _
                (m_ChanConfig = clsHardwareManager.ChannelConfigModes.RxDiversityChannel) Then
            GridCh2.InvokeAllEffects()
        End If

        'Enable the birth death button if special modes are active.
        checkForBirthDeath(0)
        If (m_ChanConfig = clsHardwareManager.ChannelConfigModes.DualChannel) Or _
                (m_ChanConfig = clsHardwareManager.ChannelConfigModes.TxDiversityChannel) Or _
                (m_ChanConfig = clsHardwareManager.ChannelConfigModes.RxDiversityChannel) Then
            checkForBirthDeath(1)
        End If
    End Sub

    Private Sub changeChan()
        ' m_iCurrChan already holds the channel to show when this runs. Only panel visibility
        ' changes here.
        If (m_iCurrChan = 0) Then
            'We are currently displaying Channel 2, now switch to Channel 1.
            'Hide Channel 2 Panel
            pnlCh2.Visible = False

            'Show Channel 1 Panel
            pnlCh1.Visible = True
        Else
            'We are currently displaying Channel 1, now switch to Channel 2.
            'Hide Channel 1 Panel
            pnlCh1.Visible = False
            'Show Channel 2 Panel
            pnlCh2.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Positions are fixed offsets from the client area. With the designer size of 856 by 304, the
    ''' tab control is 848 by 296. Each panel is 776 by 244, inset 40 on each side and starting 44
    ''' down, below the tab strip.
    ''' </summary>
    Private Sub resizeForm()
        ' Round Tabs
        RoundTab1.Top = 4
        RoundTab1.Left = 4
        RoundTab1.Width = Me.ClientSize.Width - 8
        RoundTab1.Height = Me.ClientSize.Height - 8
        'Panels
        pnlCh1.Top = 44
        pnlCh1.Left = 40
        pnlCh1.Width = Me.ClientSize.Width - 80
        pnlCh1.Height = Me.ClientSize.Height - 44 - 16
        pnlCh2.Top = 44
        pnlCh2.Left = 40
        pnlCh2.Width = Me.ClientSize.Width - 80
        pnlCh2.Height = Me.ClientSize.Height - 44 - 16
        'Channel 1 Stuff
        ' Birth Death Button
        cmdBirthDeathCh1.Top = 0
        ' The button sits 8 pixels past the label and text box; with the designer widths 96 and 72
        ' it starts at 176. The text box is then centred on the button height: (24 - 20) / 2 = 2.
        cmdBirthDeathCh1.Left = lblVelocityCh1.Width + txtVelocityCh1.Width + 8
        ' Velocity Edit Text
        txtVelocityCh1.Top = CInt((cmdBirthDeathCh1.Height - txtVelocityCh1.Height) / 2)
        txtVelocityCh1.Left = lblVelocityCh1.Width
        'Velocity Label
        lblVelocityCh1.Top = CInt((txtVelocityCh1.Height - lblVelocityCh1.Height) / 2)
        lblVelocityCh1.Left = 0
        'GridCh1
        GridCh1.Top = cmdBirthDeathCh1.Height + 0
        GridCh1.Left = 0
        ' The grid fills the panel below the button row. With a 244-high panel and a 24-high
        ' button it is 220 high.
        GridCh1.Width = pnlCh1.Width
        GridCh1.Height = pnlCh1.Height - cmdBirthDeathCh1.Height - 0
        'Channel 2 Stuff
        ' Birth Death Button
        cmdBirthDeathCh2.Top = 0
        ' Channel 2 is laid out on every resize, including in single-channel mode.
        cmdBirthDeathCh2.Left = lblVelocityCh2.Width + txtVelocityCh2.Width + 8
        ' Velocity Edit Text
        txtVelocityCh2.Top = CInt((cmdBirthDeathCh2.Height - txtVelocityCh2.Height) / 2)
        txtVelocityCh2.Left = lblVelocityCh2.Width
        'Velocity Label
        lblVelocityCh2.Top = CInt((txtVelocityCh2.Height - lblVelocityCh2.Height) / 2)
        lblVelocityCh2.Left = 0
        'GridCh2
        GridCh2.Top = cmdBirthDeathCh2.Height + 0
        GridCh2.Left = 0
        GridCh2.Width = pnlCh2.Width
        GridCh2.Height = pnlCh2.Height - cmdBirthDeathCh2.Height - 0
    End Sub

    ''' <summary>
    ''' Shows the channel's birth-death button when at least one path has delay mode "Birth Death",
    ''' and hides it otherwise, including when the channel has no paths. The loop stops at the first
    ''' match. The text must equal the combo value the delay-mode effects key on.
    ''' </summary>
    Private Sub checkForBirthDeath(ByVal Chan As Integer)
        'Determine if the birth death mode is active.
        Dim iPath As Integer

        If Chan = 0 Then
            ' ChanNumPaths comes back as text, and CInt converts it. Paths are indexed from 0 to
            ' count - 1.
            For iPath = 0 To CInt(m_APIInterface.ChannelParameter("ChanNumPaths", 0, -1)) - 1
                If m_APIInterface.PathParameter("PathDelayMode", iPath, 0, -1) = "Birth Death" Then
                    cmdBirthDeathCh1.Visible = True
                    Exit Sub
                End If
            Next
            'reach here if birth death mode is not active
            cmdBirthDeathCh1.Visible = False
        Else
            For iPath = 0 To CInt(m_APIInterface.ChannelParameter("ChanNumPaths", 1, -1)) - 1
                If m_APIInterface.PathParameter("PathDelayMode", iPath, 1, -1) = "Birth Death" Then
                    cmdBirthDeathCh2.Visible = True
                    Exit Sub
                End If
            Next
            'reach here if birth death mode is not active
            cmdBirthDeathCh2.Visible = False
        End If
    End Sub

#End Region

#Region "Event handlers for main form interaction and main form redraw"

    ''' <summary>
    ''' Row 0 holds the headers and rows 1 to NumPaths hold the paths, so grid row r is API path r -
    ''' 1. With 6 paths the grid has 7 rows. Column 0 is the fixed enable column.
    ''' </summary>
    Private Sub configureGridControl(ByVal Grid As ParamTableGrid.ParamTableGrid, ByVal ChanNum As Integer)

        'Set Cell Wrap...some text is too long.
        Grid.ExpandRowsToFit = True

        'Set up grid...
        Grid.Text = ""
        ' The 20 columns must match the headers, widths and cell bindings below, indices 0 to 19.
        Grid.NumColumns = 20
        Dim NumPaths As Integer = CInt(m_APIInterface.ChannelParameter("ChanNumPaths", ChanNum, -1))
        Dim iRow, iCol As Integer
        Grid.NumRows = NumPaths + 1
        Grid.SelectionBackColor = System.Drawing.Color.Blue
        Grid.NumFixedColumns = 1
        Grid.LeftmostCursorCol = 0
        Grid.ShowVertSeparator = True
        For iCol = 0 To Grid.NumColumns - 1
            Grid.Cell3D(0, iCol) = False
            Grid.CellBorderColors(0, iCol) = New ParamTableGrid.ParamTableGrid.ParamTableCellBorderColorSettings(System.Drawing.Color.DarkBlue, System.Drawing.Color.Black, System.Drawing.Color.DarkBlue, System.Drawing.Color.DarkBlue)
        Next
        For iRow = 1 To Grid.NumRows - 1
            Grid.Cell3D(iRow, 0) = False
            Grid.RowHeight(iRow) = 22
        Next
        Grid.RowHeight(0) = 32

        'Format columns
        Grid.CellData(0, 0) = New ParamTableGrid.ParamTableCell("Path", "", ParamTableGrid.ParamTableCell.ParamTableControlTypes.StaticText)
        Grid.CellData(0, 1) = New ParamTableGrid.ParamTableCell("Modulation", "", ParamTableGrid.ParamTableCell.ParamTableControlTypes.StaticText)
        Grid.CellData(0, 2) = New ParamTableGrid.ParamTableCell("Fading Doppler (Hz)", "", ParamTableGrid.ParamTableCell.ParamTableControlTypes.StaticText)
        ' The unit text is read once here, so the header keeps the unit that was active when the
        ' grid was configured.
        Grid.CellData(0, 3) = New ParamTableGrid.ParamTableCell("Fading Doppler Vel. (" & m_APIInterface.VelocityUnit & ")", "", ParamTableGrid.ParamTableCell.ParamTableControlTypes.StaticText)
        Grid.CellData(0, 4) = New ParamTableGrid.ParamTableCell("Phase Shift (Deg)", "", ParamTableGrid.ParamTableCell.ParamTableControlTypes.StaticText)
        Grid.CellData(0, 5) = New ParamTableGrid.ParamTableCell("Frequency Shift (Hz)", "", ParamTableGrid.ParamTableCell.ParamTableControlTypes.StaticText)
        Grid.CellData(0, 6) = New ParamTableGrid.ParamTableCell("LOS AOA (Deg)", "", ParamTableGrid.ParamTableCell.ParamTableControlTypes.StaticText)
        Grid.CellData(0, 7) = New ParamTableGrid.ParamTableCell("LOS Doppler (Hz)", "", ParamTableGrid.ParamTableCell.ParamTableControlTypes.StaticText)
        Grid.CellData(0, 8) = New ParamTableGrid.ParamTableCell("Rician K (dB)", "", ParamTableGrid.ParamTableCell.ParamTableControlTypes.StaticText)
        Grid.CellData(0, 9) = New ParamTableGrid.ParamTableCell("Fad. Spec. Shape", "", ParamTableGrid.ParamTableCell.ParamTableControlTypes.StaticText)
        Grid.CellData(0, 10) = New ParamTableGrid.ParamTableCell("Delay Mode", "", ParamTableGrid.ParamTableCell.ParamTableControlTypes.StaticText)
        Grid.CellData(0, 11) = New ParamTableGrid.ParamTableCell("Delay Value (" & m_APIInterface.DelayUnit & ")", "", ParamTableGrid.ParamTableCell.ParamTableControlTypes.StaticText)
        Grid.CellData(0, 12) = New ParamTableGrid.ParamTableCell("Minimum (" & m_APIInterface.DelayUnit & ")", "", ParamTableGrid.ParamTableCell.ParamTableControlTypes.StaticText)
        Grid.CellData(0, 13) = New ParamTableGrid.ParamTableCell("Maximum (" & m_APIInterface.DelayUnit & ")", "", ParamTableGrid.ParamTableCell.ParamTableControlTypes.StaticText)
        Grid.CellData(0, 14) = New ParamTableGrid.ParamTableCell("Rate of Osc. (rad/sec)", "", ParamTableGrid.ParamTableCell.ParamTableControlTypes.StaticText)
        Grid.CellData(0, 15) = New ParamTableGrid.ParamTableCell("Delay Period (sec)", "", ParamTableGrid.ParamTableCell.ParamTableControlTypes.StaticText)
        Grid.CellData(0, 16) = New ParamTableGrid.ParamTableCell("Relative Path Loss (dB)", "", ParamTableGrid.ParamTableCell.ParamTableControlTypes.StaticText)
        Grid.CellData(0, 17) = New ParamTableGrid.ParamTableCell("Log Normal Enabled", "", ParamTableGrid.ParamTableCell.ParamTableControlTypes.StaticText)
        Grid.CellData(0, 18) = New ParamTableGrid.ParamTableCell("Log Normal Rate", "", ParamTableGrid.ParamTableCell.ParamTableControlTypes.StaticText)
        Grid.CellData(0, 19) = New ParamTableGrid.ParamTableCell("Log Normal Std Dev", "", ParamTableGrid.ParamTableCell.ParamTableControlTypes.StaticText)

        ' Set Column Widths
        Grid.ColumnWidth(0) = 65
        Grid.ColumnWidth(1) = 150
        Grid.ColumnWidth(2) = 110
        Grid.ColumnWidth(3) = 115
        Grid.ColumnWidth(4) = 90
        Grid.ColumnWidth(5) = 90
        Grid.ColumnWidth(6) = 80
        Grid.ColumnWidth(7) = 95
        Grid.ColumnWidth(8) = 80
        Grid.ColumnWidth(9) = 95
        Grid.ColumnWidth(10) = 95
        Grid.ColumnWidth(11) = 140
        Grid.ColumnWidth(12) = 70
        Grid.ColumnWidth(13) = 70
        Grid.ColumnWidth(14) = 95
        Grid.ColumnWidth(15) = 100
        Grid.ColumnWidth(16) = 115
        Grid.ColumnWidth(17) = 95
        Grid.ColumnWidth(18) = 95
        Grid.ColumnWidth(19) = 95

        'Set each header cell to wrap text
        For iCol = 0 To Grid.NumColumns - 1
            Grid.CellWrapText(0, iCol) = True
        Next

        For iRow = 1 To Grid.NumRows - 1
            ' The path number on the checkbox is 1-based, matching the grid row rather than the
            ' zero-based API path index.
            Grid.CellData(iRow, 0) = New ParamTableGrid.ParamTableCell("", "PathEnabled", ParamTableGrid.ParamTableCell.ParamTableControlTypes.CheckBox)
            Grid.CellGraphicText(iRow, 0) = " " + iRow.ToString
            Grid.CellGraphic3D(iRow, 0) = True
            Grid.CellAlignment(iRow, 0) = StringAlignment.Near
            Grid.CellIndent(iRow, 0) = 15
            ' Dialog requests for this cell are answered in DialogBoxRequested with
            ' frmTableModParms.
            Grid.CellData(iRow, 1) = New ParamTableGrid.ParamTableCell("", "PathStatus", ParamTableGrid.ParamTableCell.ParamTableControlTypes.DialogBox)
            Grid.CellData(iRow, 2) = New ParamTableGrid.ParamTableCell("", "PathFadingDoppFreq", ParamTableGrid.ParamTableCell.ParamTableControlTypes.EditText)
            Grid.CellData(iRow, 3) = New ParamTableGrid.ParamTableCell("", "PathFadingDoppVel", ParamTableGrid.ParamTableCell.ParamTableControlTypes.EditText)
            Grid.CellData(iRow, 4) = New ParamTableGrid.ParamTableCell("", "PathPhaseShift", ParamTableGrid.ParamTableCell.ParamTableControlTypes.EditText)
            Grid.CellData(iRow, 5) = New ParamTableGrid.ParamTableCell("", "PathFreqShift", ParamTableGrid.ParamTableCell.ParamTableControlTypes.EditText)
            Grid.CellData(iRow, 6) = New ParamTableGrid.ParamTableCell("", "PathLOSAOA", ParamTableGrid.ParamTableCell.ParamTableControlTypes.EditText)
            ' LOS Doppler is read-only here. It is refreshed when the Doppler frequency, Doppler
            ' velocity or LOS AOA changes.
            Grid.CellData(iRow, 7) = New ParamTableGrid.ParamTableCell("", "PathLOSDoppler", ParamTableGrid.ParamTableCell.ParamTableControlTypes.StaticText)
            Grid.CellData(iRow, 8) = New ParamTableGrid.ParamTableCell("", "PathRicianK", ParamTableGrid.ParamTableCell.ParamTableControlTypes.EditText)
            Grid.CellData(iRow, 9) = New ParamTableGrid.ParamTableCell("", "PathFadSpecShape", ParamTableGrid.ParamTableCell.ParamTableControlTypes.ComboBox)
            Grid.CellData(iRow, 10) = New ParamTableGrid.ParamTableCell("", "PathDelayMode", ParamTableGrid.ParamTableCell.ParamTableControlTypes.ComboBox)
            Grid.CellData(iRow, 11) = New ParamTableGrid.ParamTableCell("", "PathDelayValue", ParamTableGrid.ParamTableCell.ParamTableControlTypes.EditText)
            Grid.CellData(iRow, 12) = New ParamTableGrid.ParamTableCell("", "PathDelayMin", ParamTableGrid.ParamTableCell.ParamTableControlTypes.EditText)
            Grid.CellData(iRow, 13) = New ParamTableGrid.ParamTableCell("", "PathDelayMax", ParamTableGrid.ParamTableCell.ParamTableControlTypes.EditText)
            Grid.CellData(iRow, 14) = New ParamTableGrid.ParamTableCell("", "PathDelayFreq", ParamTableGrid.ParamTableCell.ParamTableControlTypes.EditText)
            ' The delay period is read-only. It is refreshed when the rate of oscillation in
            ' column 14 changes.
            Grid.CellData(iRow, 15) = New ParamTableGrid.ParamTableCell("", "PathDelayPeriod", ParamTableGrid.ParamTableCell.ParamTableControlTypes.StaticText)
            Grid.CellData(iRow, 16) = New ParamTableGrid.ParamTableCell("", "PathRelPathLoss", ParamTableGrid.ParamTableCell.ParamTableControlTypes.EditText)
            Grid.CellData(iRow, 17) = New ParamTableGrid.ParamTableCell("", "PathLNEnabled", ParamTableGrid.ParamTableCell.ParamTableControlTypes.ComboBox)
            Grid.CellData(iRow, 18) = New ParamTableGrid.ParamTableCell("", "PathLNRate", ParamTableGrid.ParamTableCell.ParamTableControlTypes.EditText)
            Grid.CellData(iRow, 19) = New ParamTableGrid.ParamTableCell("", "PathLNStdDev", ParamTableGrid.ParamTableCell.ParamTableControlTypes.EditText)
        Next

        'Set Effects for the row
        With Grid
            ' Effects hold references to the cell objects created in the loop above, so those
            ' cells must exist before this loop runs.
            For iRow = 1 To .NumRows - 1
                'Make a collection of ParamTableCells
                Dim cc As ParamTableGrid.ParamTableCellCollection
                cc = New ParamTableGrid.ParamTableCellCollection

                'Add all ParamTableCells from col 1 to end to ParamTableCellCollection for a row
                For iCol = 1 To .NumColumns - 1
                    cc.Add(.CellData(iRow, iCol))
                Next

                'Add this effect here. When this effect is triggered and becomes True, it changes the ForeColor 
                'to "Blue" for the cells contained in the supplied ParamTableCellCollection
                .CellData(iRow, 0).Effects.Add(New ParamTableGrid.ParamTableColorEffect("True", ParamTableGrid.ParamTableColorEffect.ColorForeBackSelection.ForeColorSelect, Color.Blue, cc))

                'Add this effect here too. When this effect is triggered and becomes False, it changes the ForeColor 
                'to "Red" for the cells contained in the supplied ParamTableCellCollection
                .CellData(iRow, 0).Effects.Add(New ParamTableGrid.ParamTableColorEffect("False", ParamTableGrid.ParamTableColorEffect.ColorForeBackSelection.ForeColorSelect, Color.Red, cc))

                'Add this refresh effect here. When the Path Fading Doppler Frequency is changed, the
                'Path Velocity, Frequency Shift and LOS Doppler are recomputed, so those cells need
                'to be refreshed.
                .CellData(iRow, 2).Effects.Add(New ParamTableGrid.ParamTableRefreshEffect(New ParamTableGrid.ParamTableCellCollection(New ParamTableGrid.ParamTableCell() { _
                    .CellData(iRow, 3), .CellData(iRow, 5), .CellData(iRow, 7)})))

                ' This is the reverse link: editing the Doppler velocity refreshes the Doppler
                ' frequency, frequency shift and LOS Doppler.
                .CellData(iRow, 3).Effects.Add(New ParamTableGrid.ParamTableRefreshEffect(New ParamTableGrid.ParamTableCellCollection(New ParamTableGrid.ParamTableCell() { _
                    .CellData(iRow, 2), .CellData(iRow, 5), .CellData(iRow, 7)})))

                'Add this RefreshEffect here. This LosDoppler cell updates when the LosAoa cell is updated
                .CellData(iRow, 6).Effects.Add(New ParamTableGrid.ParamTableRefreshEffect(New ParamTableGrid.ParamTableCellCollection(New ParamTableGrid.ParamTableCell() { _
                    .CellData(iRow, 7)})))

                'Add this effect here. When Fixed delay mode is chosen, 
                'PathDelayMin, PathDelayMax, PathDelayFreq and PathDelayPeriod 
                'become blank static cells
                cc = New ParamTableGrid.ParamTableCellCollection(New ParamTableGrid.ParamTableCell() { _
                    .CellData(iRow, 12), .CellData(iRow, 13), .CellData(iRow, 14), .CellData(iRow, 15)})
                ' The delay-mode effects key on the exact combo strings "Fixed", "Sliding Delay"
                ' and "Birth Death". Fixed blanks columns 12 to 15 and puts back an editable delay
                ' value.
                .CellData(iRow, 10).Effects.Add(New ParamTableGrid.ParamTableChangeCellEffect("Fixed", New ParamTableGrid.ParamTableCell("", "", ParamTableGrid.ParamTableCell.ParamTableControlTypes.StaticText), cc))

                cc = New ParamTableGrid.ParamTableCellCollection(New ParamTableGrid.ParamTableCell() { _
                    .CellData(iRow, 11)})
                .CellData(iRow, 10).Effects.Add(New ParamTableGrid.ParamTableChangeCellEffect("Fixed", New ParamTableGrid.ParamTableCell("", "PathDelayValue", ParamTableGrid.ParamTableCell.ParamTableControlTypes.EditText), cc))

                cc = New ParamTableGrid.ParamTableCellCollection(New ParamTableGrid.ParamTableCell() { _
                    .CellData(iRow, 12)})
                ' Sliding Delay makes minimum, maximum and rate editable, keeps the period
                ' read-only and turns the delay value into a current-value display. Each
                ' replacement cell carries its own parameter ID.
                .CellData(iRow, 10).Effects.Add(New ParamTableGrid.ParamTableChangeCellEffect("Sliding Delay", New ParamTableGrid.ParamTableCell("", "PathDelayMin", ParamTableGrid.ParamTableCell.ParamTableControlTypes.EditText), cc))

                cc = New ParamTableGrid.ParamTableCellCollection(New ParamTableGrid.ParamTableCell() { _
                    .CellData(iRow, 13)})
                .CellData(iRow, 10).Effects.Add(New ParamTableGrid.ParamTableChangeCellEffect("Sliding Delay", New ParamTableGrid.ParamTableCell("", "PathDelayMax", ParamTableGrid.ParamTableCell.ParamTableControlTypes.EditText), cc))

                cc = New ParamTableGrid.ParamTableCellCollection(New ParamTableGrid.ParamTableCell() { _
                    .CellData(iRow, 14)})
                .CellData(iRow, 10).Effects.Add(New ParamTableGrid.ParamTableChangeCellEffect("Sliding Delay", New ParamTableGrid.ParamTableCell("", "PathDelayFreq", ParamTableGrid.ParamTableCell.ParamTableControlTypes.EditText), cc))

                cc = New ParamTableGrid.ParamTableCellCollection(New ParamTableGrid.ParamTableCell() { _
                    .CellData(iRow, 15)})
                .CellData(iRow, 10).Effects.Add(New ParamTableGrid.ParamTableChangeCellEffect("Sliding Delay", New ParamTableGrid.ParamTableCell("", "PathDelayPeriod", ParamTableGrid.ParamTableCell.ParamTableControlTypes.StaticText), cc))

                cc = New ParamTableGrid.ParamTableCellCollection(New ParamTableGrid.ParamTableCell() { _
                    .CellData(iRow, 11)})
                .CellData(iRow, 10).Effects.Add(New ParamTableGrid.ParamTableChangeCellEffect("Sliding Delay", New ParamTableGrid.ParamTableCell("", "PathDelayValue", ParamTableGrid.ParamTableCell.ParamTableControlTypes.CurrentValueText), cc))

                ' If Birth Death is selected
                cc = New ParamTableGrid.ParamTableCellCollection(New ParamTableGrid.ParamTableCell() { _
                    .CellData(iRow, 11), .CellData(iRow, 12), .CellData(iRow, 13), .CellData(iRow, 14), .CellData(iRow, 15)})
                ' Birth Death blanks every delay cell, columns 11 to 15. Those settings are edited
                ' through the Birth Death Settings button instead.
                .CellData(iRow, 10).Effects.Add(New ParamTableGrid.ParamTableChangeCellEffect("Birth Death", New ParamTableGrid.ParamTableCell("", "", ParamTableGrid.ParamTableCell.ParamTableControlTypes.StaticText), cc))

                ' Changing the minimum or maximum refreshes the delay value, and changing the rate
                ' refreshes the period.
                .CellData(iRow, 12).Effects.Add(New ParamTableGrid.ParamTableRefreshEffect(New ParamTableGrid.ParamTableCellCollection(New ParamTableGrid.ParamTableCell() { _
                                    .CellData(iRow, 11)})))
                .CellData(iRow, 13).Effects.Add(New ParamTableGrid.ParamTableRefreshEffect(New ParamTableGrid.ParamTableCellCollection(New ParamTableGrid.ParamTableCell() { _
                                    .CellData(iRow, 11)})))
                .CellData(iRow, 14).Effects.Add(New ParamTableGrid.ParamTableRefreshEffect(New ParamTableGrid.ParamTableCellCollection(New ParamTableGrid.ParamTableCell() { _
                                    .CellData(iRow, 15)})))

                cc = New ParamTableGrid.ParamTableCellCollection(New ParamTableGrid.ParamTableCell() { _
                        .CellData(iRow, 2), .CellData(iRow, 3), .CellData(iRow, 6), .CellData(iRow, 7), .CellData(iRow, 8), .CellData(iRow, 9)})
                ' Modulation "Static" hides all fading and LOS columns (2, 3 and 6 to 9).
                ' "Rayleigh" hides the LOS columns 6 to 8 and shows 2, 3 and 9. "Rician" shows all
                ' six.
                .CellData(iRow, 1).Effects.Add(New ParamTableGrid.ParamTableVisibilityEffect("Static", ParamTableGrid.ParamTableVisibilityEffect.VisibilityEffects.Hide, cc))

                cc = New ParamTableGrid.ParamTableCellCollection(New ParamTableGrid.ParamTableCell() { _
                        .CellData(iRow, 6), .CellData(iRow, 7), .CellData(iRow, 8)})
                .CellData(iRow, 1).Effects.Add(New ParamTableGrid.ParamTableVisibilityEffect("Rayleigh", ParamTableGrid.ParamTableVisibilityEffect.VisibilityEffects.Hide, cc))

                cc = New ParamTableGrid.ParamTableCellCollection(New ParamTableGrid.ParamTableCell() { _
                        .CellData(iRow, 2), .CellData(iRow, 3), .CellData(iRow, 9)})
                .CellData(iRow, 1).Effects.Add(New ParamTableGrid.ParamTableVisibilityEffect("Rayleigh", ParamTableGrid.ParamTableVisibilityEffect.VisibilityEffects.Show, cc))

                cc = New ParamTableGrid.ParamTableCellCollection(New ParamTableGrid.ParamTableCell() { _
                        .CellData(iRow, 2), .CellData(iRow, 3), .CellData(iRow, 6), .CellData(iRow, 7), .CellData(iRow, 8), .CellData(iRow, 9)})
                .CellData(iRow, 1).Effects.Add(New ParamTableGrid.ParamTableVisibilityEffect("Rician", ParamTableGrid.ParamTableVisibilityEffect.VisibilityEffects.Show, cc))
                'Add this RefreshEffect here. This LosDoppler cell updates when the LosAoa cell is updated
                .CellData(iRow, 6).Effects.Add(New ParamTableGrid.ParamTableRefreshEffect(New ParamTableGrid.ParamTableCellCollection(New ParamTableGrid.ParamTableCell() { _
                    .CellData(iRow, 7)})))
            Next
        End With
    End Sub

    ''' <summary>
    ''' Resize can also fire inside InitializeComponent when ClientSize is set. All controls already
    ''' exist by then.
    ''' </summary>
    Private Sub frmTableView_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        'The form was resized, so lay out the controls again.
        resizeForm()
    End Sub

    Private Sub RoundTab1_TabChanged(ByVal sender As System.Object, ByVal e As SR5500CustomControlLib.TabChangeEventArgs) Handles RoundTab1.TabChanged
        ' NewTab is read from the event args type, not from e. Even tabs map to channel index 0
        ' and odd tabs to index 1; with two tabs that is tab 0 or tab 1.
        If (SR5500CustomControlLib.TabChangeEventArgs.NewTab Mod 2 = 0) Then
            'We've selected Channel 1, #0
            m_iCurrChan = 0
            MainMod.MainForm.m_CurrChView = 0
            ' m_iCurrChan must be set before changeChan, which picks the visible panel from it.
            changeChan()
        Else
            m_iCurrChan = 1
            MainMod.MainForm.m_CurrChView = 1
            changeChan()
        End If
    End Sub

    Private Sub GridCh1_DialogBoxClosed(ByVal sender As System.Object, ByVal e As ParamTableGrid.DialogBoxEventArgs) Handles GridCh1.DialogBoxClosed
        ' AndAlso matters here. The cast to frmTableModParms is reached only for PathStatus,
        ' because a PathDelayValue edit closes a frmTableSlidingDelayParms instead.
        If (e.ParmID = "PathStatus" AndAlso _
             CType(e.DialogForm, frmTableModParms).DialogResult = System.Windows.Forms.DialogResult.OK) Then
            txtVelocityCh1.RefreshValue()
        End If

    End Sub

    ''' <summary>
    ''' The selection is cleared before the dialog opens. Row and EndRow are grid rows, so 1 is
    ''' subtracted to get API path indices; this grid always uses channel index 0. Any other ParmID
    ''' leaves e.DialogForm unset.
    ''' </summary>
    Private Sub GridCh1_DialogBoxRequested(ByVal sender As System.Object, ByVal e As ParamTableGrid.DialogBoxEventArgs) Handles GridCh1.DialogBoxRequested
        GridCh1.ClearSelectionRegion()
        If (e.ParmID = "PathStatus") Then
            e.DialogForm = New frmTableModParms(m_APIInterface, 0, e.Row - 1, e.EndRow - 1, -1)
        ElseIf (e.ParmID = "PathDelayValue") Then
            e.DialogForm = New frmTableSlidingDelayParms(m_APIInterface, 0, e.Row - 1, e.EndRow - 1, -1)
        End If
    End Sub

    ''' <summary>
    ''' Combo choices come from the API for each parameter ID.
    ''' </summary>
    Private Sub GridCh1_ParamListRequested(ByVal sender As System.Object, ByVal e As ParamTableGrid.ParamListRequestedEventArgs) Handles GridCh1.ParamListRequested
        e.ListArray = m_APIInterface.ParameterList(e.ParmID, -1)
    End Sub

    Private Sub GridCh1_ParamValueChanged(ByVal sender As System.Object, ByVal e As ParamTableGrid.ParamValueChangedEventArgs) Handles GridCh1.ParamValueChanged
        Dim iRow As Integer
        ' The Finally block always clears UILock and re-enables download if it was disabled, even
        ' when a write throws. IsDirty is set and the status bar refreshed even when every value
        ' was rejected.
        Try
            UILock = True

            'If the start & end rows are different, disable parameter syncing between grids
            If e.Row <> e.EndRow Then
                Utilities.Trace(m_APIInterface.UnitNum, True, "GUI: GridCh1.ParamValueChanged: Calling DisableParamDownload", Utilities.TraceLevels.Medium)
                m_APIInterface.DisableParamDownload(-1)
            End If

            'Loop thru the range of rows selected
            For iRow = e.Row - 1 To e.EndRow - 1
                'change value in API
                m_APIInterface.PathParameter(e.ParmID, iRow, 0, -1) = e.NewValue
                ' e.WasValid and e.Value are indexed from zero, counting from the first selected
                ' row. For example, grid rows 3 to 5 are API paths 2 to 4 and fill slots 0, 1 and
                ' 2.
                e.WasValid(iRow - e.Row + 1) = m_APIInterface.WasValid
                'Repopulate the table with new value from API, returned in WasValid
                If m_APIInterface.WasValid Then
                    ' Reading back after a valid write shows the value the API actually stored,
                    ' which can differ from what was typed.
                    e.Value(iRow - e.Row + 1) = m_APIInterface.PathParameter(e.ParmID, iRow, 0, -1)
                End If
            Next

        Finally
            ' An weird slant is: only the General Mobile Panel knows and updates the appropriate 
            ' channel velocity based on the rotational speed. Therefore, when the fading doppler 
            ' changes in the table form, i think you need to update the channel velocity also.
            If e.ParmID = "PathFadingDoppVel" Or e.ParmID = "PathFadingDoppFreq" Then
                txtVelocityCh1.RefreshValue()
            End If

            ' This is rechecked after every edit because a delay-mode change can add or remove the
            ' last birth-death path.
            checkForBirthDeath(0)

            'If syncing was disabled, enable it again.
            If e.Row <> e.EndRow Then
                Utilities.Trace(m_APIInterface.UnitNum, True, "GUI: GridCh1.ParamValueChanged: Calling EnableParamDownload", Utilities.TraceLevels.Medium)
                m_APIInterface.EnableParamDownload(-1)
            End If

            UILock = False
            MainMod.APIInterface.IsDirty = True
            MainForm.refreshStatusBar()
        End Try
    End Sub

    ''' <summary>
    ''' This uses the same row mapping as edits: slot iRow - e.Row + 1 holds path iRow.
    ''' </summary>
    Private Sub GridCh1_ParamValueRequested(ByVal sender As System.Object, ByVal e As ParamTableGrid.ParamValueRequestedEventArgs) Handles GridCh1.ParamValueRequested

        Dim iRow As Integer
        'Loop thru the range of rows selected
        For iRow = e.Row - 1 To e.EndRow - 1
            'get value from API
            e.Value(iRow - e.Row + 1) = m_APIInterface.PathParameter(e.ParmID, iRow, 0, -1)
        Next

    End Sub

    Private Sub GridCh2_DialogBoxClosed(ByVal sender As System.Object, ByVal e As ParamTableGrid.DialogBoxEventArgs) Handles GridCh2.DialogBoxClosed
        If (e.ParmID = "PathStatus") AndAlso _
            (CType(e.DialogForm, frmTableModParms).DialogResult = System.Windows.Forms.DialogResult.OK) Then
            txtVelocityCh2.RefreshValue()
        End If
    End Sub

    Private Sub GridCh2_DialogBoxRequested(ByVal sender As System.Object, ByVal e As ParamTableGrid.DialogBoxEventArgs) Handles GridCh2.DialogBoxRequested
        GridCh2.ClearSelectionRegion()
        If (e.ParmID = "PathStatus") Then
            e.DialogForm = New frmTableModParms(m_APIInterface, 1, e.Row - 1, e.EndRow - 1, -1)
        ElseIf (e.ParmID = "PathDelayValue") Then
            e.DialogForm = New frmTableSlidingDelayParms(m_APIInterface, 1, e.Row - 1, e.EndRow - 1, -1)
        End If
    End Sub

    Private Sub GridCh2_ParamListRequested(ByVal sender As System.Object, ByVal e As ParamTableGrid.ParamListRequestedEventArgs) Handles GridCh2.ParamListRequested
        e.ListArray = m_APIInterface.ParameterList(e.ParmID, -1)
    End Sub

    ''' <summary>
    ''' This mirrors the channel 1 handler, using channel index 1.
    ''' </summary>
    Private Sub GridCh2_ParamValueChanged(ByVal sender As System.Object, ByVal e As ParamTableGrid.ParamValueChangedEventArgs) Handles GridCh2.ParamValueChanged
        Dim iRow As Integer
        Try
            UILock = True

            'If the start & end rows are different, disable parameter syncing between grids
            If e.Row <> e.EndRow Then
                Utilities.Trace(m_APIInterface.UnitNum, True, "GUI: GridCh2.ParamValueChanged: Calling DisableParamDownload", Utilities.TraceLevels.Medium)
                m_APIInterface.DisableParamDownload(-1)
            End If

            'Loop thru the range of rows selected
            For iRow = e.Row - 1 To e.EndRow - 1
                'change value in API
                m_APIInterface.PathParameter(e.ParmID, iRow, 1, -1) = e.NewValue
                e.WasValid(iRow - e.Row + 1) = m_APIInterface.WasValid
                'Repopulate the table with new value from API, returned in WasValid
                If m_APIInterface.WasValid Then
                    e.Value(iRow - e.Row + 1) = m_APIInterface.PathParameter(e.ParmID, iRow, 1, -1)
                End If
            Next

        Finally
            ' An weird slant is: only the General Mobile Panel knows and updates the appropriate 
            ' channel velocity based on the rotational speed. Therefore, when the fading doppler 
            ' changes in the table form, i think you need to update the channel velocity also.
            If e.ParmID = "PathFadingDoppVel" Or _
               e.ParmID = "PathFadingDoppFreq" Then
                txtVelocityCh2.RefreshValue()
            End If

            checkForBirthDeath(1)

            'If syncing was disabled, enable it again.
            If e.Row <> e.EndRow Then
                Utilities.Trace(m_APIInterface.UnitNum, True, "GUI: GridCh2.ParamValueChanged: Calling EnableParamDownload", Utilities.TraceLevels.Medium)
                m_APIInterface.EnableParamDownload(-1)
            End If

            UILock = False
            MainMod.APIInterface.IsDirty = True
            MainForm.refreshStatusBar()
        End Try
    End Sub

    Private Sub GridCh2_ParamValueRequested(ByVal sender As System.Object, ByVal e As ParamTableGrid.ParamValueRequestedEventArgs) Handles GridCh2.ParamValueRequested
        Dim iRow As Integer
        'Loop thru the range of rows selected
        For iRow = e.Row - 1 To e.EndRow - 1
            'get value from API
            e.Value(iRow - e.Row + 1) = m_APIInterface.PathParameter(e.ParmID, iRow, 1, -1)
        Next

    End Sub

    ''' <summary>
    ''' Modal dialog for channel index 0. The table isn't refreshed when it closes.
    ''' </summary>
    Private Sub cmdBirthDeathCh1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBirthDeathCh1.Click
        Dim b As New SR5500.frmBirthDeathBins(m_APIInterface, 0)
        b.ShowDialog()
        b.Dispose()

    End Sub

    Private Sub cmdBirthDeathCh2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBirthDeathCh2.Click
        Dim b As New SR5500.frmBirthDeathBins(m_APIInterface, 1)
        b.ShowDialog()
        b.Dispose()
    End Sub

    ''' <summary>
    ''' Download is suspended around the channel write. An empty entry is reported valid and shows
    ''' the current API value without writing anything. Only a written value refreshes grid column
    ''' 3, the Fading Doppler Vel. column.
    ''' </summary>
    Private Sub txtVelocityCh1_ParamValueChanged(ByVal sender As System.Object, ByVal e As TestKitCustomControlLib.ParamValueChangedEventArgs) Handles txtVelocityCh1.ParamValueChanged
        UILock = True
        Utilities.Trace(m_APIInterface.UnitNum, True, "GUI: txtVelocityCh1.ParamValueChanged: Calling DisableParamDownload", Utilities.TraceLevels.Medium)
        m_APIInterface.DisableParamDownload(-1)

        If (e.NewValue <> "") Then
            'change value in API
            m_APIInterface.ChannelParameter(e.ParmID, 0, -1) = e.NewValue
            e.WasValid = m_APIInterface.WasValid
            If e.WasValid Then
                e.NewValue = m_APIInterface.ChannelParameter(e.ParmID, 0, -1)
            End If
            GridCh1.RefreshColumn(3)
        Else
            e.WasValid = True
            e.NewValue = m_APIInterface.ChannelParameter(e.ParmID, 0, -1)
        End If

        'Sync hardware settings
        Utilities.Trace(m_APIInterface.UnitNum, True, "GUI: txtVelocityCh1.ParamValueChanged: Calling EnableParamDownload", Utilities.TraceLevels.Medium)
        m_APIInterface.EnableParamDownload(-1)
        UILock = False
    End Sub

    Private Sub txtVelocityCh1_ParamValueRequested(ByVal sender As System.Object, ByVal e As TestKitCustomControlLib.ParamValueRequestedEventArgs) Handles txtVelocityCh1.ParamValueRequested
        e.Value = m_APIInterface.ChannelParameter(e.ParmID, 0, -1)
    End Sub

    Private Sub txtVelocityCh2_ParamValueChanged(ByVal sender As System.Object, ByVal e As TestKitCustomControlLib.ParamValueChangedEventArgs) Handles txtVelocityCh2.ParamValueChanged
        UILock = True
        Utilities.Trace(m_APIInterface.UnitNum, True, "GUI: txtVelocityCh2.ParamValueChanged: Calling DisableParamDownload", Utilities.TraceLevels.Medium)
        m_APIInterface.DisableParamDownload(-1)

        If (e.NewValue <> "") Then
            'change value in API
            m_APIInterface.ChannelParameter(e.ParmID, 1, -1) = e.NewValue
            e.WasValid = m_APIInterface.WasValid
            If e.WasValid Then
                e.NewValue = m_APIInterface.ChannelParameter(e.ParmID, 1, -1)
            End If
            GridCh2.RefreshColumn(3)
        Else
            e.WasValid = True
            e.NewValue = m_APIInterface.ChannelParameter(e.ParmID, 1, -1)
        End If

        'Sync hardware settings
        Utilities.Trace(m_APIInterface.UnitNum, True, "GUI: txtVelocityCh2.ParamValueChanged: Calling EnableParamDownload", Utilities.TraceLevels.Medium)
        m_APIInterface.EnableParamDownload(-1)
        UILock = False
    End Sub

    Private Sub txtVelocityCh2_ParamValueRequested(ByVal sender As System.Object, ByVal e As TestKitCustomControlLib.ParamValueRequestedEventArgs) Handles txtVelocityCh2.ParamValueRequested
        e.Value = m_APIInterface.ChannelParameter(e.ParmID, 1, -1)
    End Sub

#End Region

End Class
