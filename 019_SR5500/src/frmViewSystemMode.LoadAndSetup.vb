Partial Public Class frmViewSystemMode
    Inherits System.Windows.Forms.Form

#Region "systemMod"  'On 20 Jan 2012


    'the class dimension like picture box, TextBox, picture name and labels 

    'Declare the label text in the array 

    ''Bug fix . This boolean variable unlocks the setting of the picture of the pages when m_Bugflag is  true


    'Handles events when the form is being loaded.
    Private Sub frmViewSystemMode_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim index As Integer


        'This object initializes settings for other controls.
        'These settings are based on what the current control should resemble.

        If NumberOfUnits = 1 Then
            'Set RoundedFrame title to "Instrument Setup"
            rfra5500SysMod.Text = "Instrument Setup"
        Else
            'Set RoundedFrame title to "Instrument Setup (Unit x)"
            rfra5500SysMod.Text = "Instrument Setup (Unit " & (m_APIInterface.UnitNum + 1).ToString() & ")"
        End If


        'Inhoud of this controller will run when page is being moved ( "node selection")
        m_ChConfig = m_APIInterface.Parameter("FaderChanConfig", -1)
        'Everything was visible were invisible
        Dim im_Ctrl As Control

        ' Only direct children of the form are hidden. Controls placed inside frames are not in
        ' Me.Controls. Visibility later shows the cells the mode uses.
        For Each im_Ctrl In Me.Controls
            If TypeOf im_Ctrl Is TestKitCustomControlLib.TestKitTextBox Or TypeOf im_Ctrl Is Label Or TypeOf im_Ctrl Is TestKitCustomControlLib.TestKitComboBox Then
                im_Ctrl.Visible = False
            End If

        Next




        '--------------------------------------------------------------------------------------------------------------------
        'Change the parameters for combo box 
        cmbSR5500RltSysChCorrMode.ParmID = "ChansCorrMode"
        cmbSR5500RltSysChCorrMode.ParmName = "Channel Correlation Type"
        cmbSR5500RltSysChCorrMode.ValidateExternal = True


        cmbSR5500AWGNCorCof.ParmID = "AWGNsCorCofValInstrument"
        cmbSR5500AWGNCorCof.ParmName = "AWGN Correlation Coefficient"
        cmbSR5500AWGNCorCof.ValidateExternal = True


        'Change the parameters for text box
        txtb5500RltSysChCorCoe.ParmID = "ChansCorCofVal"
        txtb5500RltSysChCorCoe.ParmName = "Channel correlation coefficient"
        txtb5500RltSysChCorCoe.ValidateExternal = False
        'Range of value is set from the API interface. 
        Dim Max_Value() As Double
        Dim Min_Value() As Double
        m_APIInterface.GetCorCofParameterRanges("ChansCorCofVal", Min_Value, Max_Value, -1)

        ' The min and max arrays from the API become the box's allowed range.
        txtb5500RltSysChCorCoe.MinVals = Min_Value
        txtb5500RltSysChCorCoe.MaxVals = Max_Value

        ' The value is shown with two decimals, so 0.5 shows as "0.50" and 0.456 as "0.46".
        txtb5500RltSysChCorCoe.Text = Format(CDbl(m_APIInterface.CorrParameter("ChansCorCofVal", 0, -1)), "0.00")


        ' Mode strings are matched against APIConv's text for each mode. An unknown string only
        ' shows a message, so index stays 0 and the single-channel layout is used.
        Select Case m_ChConfig

            'Case for the single channel mode 
            Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel)
                index = 0

            Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel)
                index = 1

            Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.RxDiversityChannel)
                index = 2


            Case APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.TxDiversityChannel)
                index = 3

            Case Else
                MessageBox.Show("Instrument is unable to recognize the channel mode")

        End Select

        ' SysCorrCoefEnableSetup must run after SysPicSetup. It has the last word on Enabled for
        ' the coefficient box and the correlation type combo, and running it first would let the
        ' mode setup overwrite it.
        SysPicSetup(index) 'System picture setup setup UI component : picture box, the text of picture, all picture components
        SysCorrCoefEnableSetup() 'System picture setup Instrument Setup correlation coefficient
        Call SysParamSetup(index) 'System parameter setting up for the channel mode

        'Dummy calculation call'Clear all  value inside textbox.
        Call dummyCalculation()

        'Initialize first radiobutton(resembles Path Loss)
        rbnChPra1.Checked = True
        ' Setting rbnChPra1.Checked on the line above raises CheckedChanged. That applies the
        ' read-only, AWGN and bypass locks before m_Bugflag turns True, and m_Bugflag is True when
        ' CalcNo runs.
        m_Bugflag = True
        CalcNo()


    End Sub

    'The display of the  image when the user select the mode 
    '--------------------------------------------------------------------------
    'core features? managing array with different channel config mode 
    'Channel Setup ( Page setting)

    Private Sub SysPicSetup(ByVal ChMod As Integer)

        'Set mode picture
        picbRltSysMod.Image = m_PicBox(ChMod).Image
        'Set mode text
        rfra5500RltSysPic.Text = m_picName(ChMod)


        'Instrument setup: only channel path loss and interferer power : Single channel mode

        If ChMod = 0 Then
            ' Single channel has no channel or AWGN correlation, so these controls and their
            ' frames are hidden and disabled.
            lblRltSysChCorCof.Visible = False
            txtb5500RltSysChCorCoe.Visible = False
            lblRltSysChCorCof.Enabled = False
            txtb5500RltSysChCorCoe.Enabled = False

            lblRltSysChCorrType.Visible = False
            cmbSR5500RltSysChCorrMode.Visible = False
            lblRltSysChCorrType.Enabled = False
            cmbSR5500RltSysChCorrMode.Enabled = False

            lblAWGNCorcof.Visible = False
            cmbSR5500AWGNCorCof.Visible = False
            lblAWGNCorcof.Enabled = False
            cmbSR5500AWGNCorCof.Enabled = False

            'Instrument setup: correlation properties and channel correlation type sections will be set to invisible '
            rfra5500RltSysAWGNCorr.Visible = False
            rfra5500RltSysChCorr.Visible = False

            rfra5500RltSysAWGNCorr.Enabled = False
            rfra5500RltSysChCorr.Enabled = False

            rfra5500RltSysChCorrLbl.Enabled = False
            rfra5500RltSysAWGNCorrLbl.Enabled = False
            rfra5500RltSysChCorrLbl.Visible = False
            rfra5500RltSysAWGNCorrLbl.Visible = False

            'Else statement represent the rest of the channel mode such dual and rx diversity which will become visible 

        ElseIf ChMod = 1 Or ChMod = 2 Then
            lblRltSysChCorCof.Visible = True
            txtb5500RltSysChCorCoe.Visible = True
            lblRltSysChCorCof.Enabled = True
            txtb5500RltSysChCorCoe.Enabled = True

            lblRltSysChCorrType.Visible = True
            cmbSR5500RltSysChCorrMode.Visible = True
            lblRltSysChCorrType.Enabled = True
            cmbSR5500RltSysChCorrMode.Enabled = True

            lblAWGNCorcof.Visible = True
            cmbSR5500AWGNCorCof.Visible = True
            lblAWGNCorcof.Enabled = True
            cmbSR5500AWGNCorCof.Enabled = True

            'Instrument setup: correlation properties and channel correlation type sections will be set to visible '
            rfra5500RltSysAWGNCorr.Visible = True
            rfra5500RltSysChCorr.Visible = True

            rfra5500RltSysAWGNCorr.Enabled = True
            rfra5500RltSysChCorr.Enabled = True

            rfra5500RltSysChCorrLbl.Enabled = True
            rfra5500RltSysAWGNCorrLbl.Enabled = True
            rfra5500RltSysChCorrLbl.Visible = True
            rfra5500RltSysAWGNCorrLbl.Visible = True

            '----------------------Tx diversity--------------------------------------------------------------------------
        ElseIf ChMod = 3 Then
            lblRltSysChCorCof.Visible = True
            txtb5500RltSysChCorCoe.Visible = True
            lblRltSysChCorCof.Enabled = True
            txtb5500RltSysChCorCoe.Enabled = True

            lblRltSysChCorrType.Visible = True
            cmbSR5500RltSysChCorrMode.Visible = True
            lblRltSysChCorrType.Enabled = True
            cmbSR5500RltSysChCorrMode.Enabled = True

            lblAWGNCorcof.Visible = True
            cmbSR5500AWGNCorCof.Visible = True
            ' Tx diversity shows AWGN correlation but keeps it disabled.
            lblAWGNCorcof.Enabled = False
            cmbSR5500AWGNCorCof.Enabled = False

            'Instrument setup: correlation properties and channel correlation type sections will be set to visible, AWGN correlation disabled '
            rfra5500RltSysAWGNCorr.Visible = True
            rfra5500RltSysChCorr.Visible = True

            rfra5500RltSysAWGNCorr.Enabled = False
            rfra5500RltSysChCorr.Enabled = True

            rfra5500RltSysChCorrLbl.Enabled = True
            rfra5500RltSysAWGNCorrLbl.Enabled = False
            rfra5500RltSysChCorrLbl.Visible = True
            rfra5500RltSysAWGNCorrLbl.Visible = True


        End If


    End Sub

    ' System Correlation coefficient will be enabled and disabled based on condition 
    Private Sub SysCorrCoefEnableSetup()
        ' With more than one unit and the suite correlation type AllSame, the coefficient and
        ' correlation type are disabled here. Otherwise both are enabled, whatever the mode.
        If NumberOfUnits > 1 AndAlso m_APIInterface.SuiteParamete("SuiteCorrType") = APIConv.SuiteCorrelationTypeToString(Miroria.WirelessChEmulator.SuiteCorrelType.AllSame) Then

            txtb5500RltSysChCorCoe.Enabled = False
            cmbSR5500RltSysChCorrMode.Enabled = False

        Else
            txtb5500RltSysChCorCoe.Enabled = True
            cmbSR5500RltSysChCorrMode.Enabled = True

        End If
    End Sub
    ''Setting the value in the text box based on the channel config mode 
    Private Sub SysParamSetup(ByVal ChMod As Integer)
        Select Case ChMod
            Case 0
                singleChSetting()
            Case 1
                dualChSetting()
            Case 2
                rxChSetting()
            Case 3
                txChSetting()
            Case Else
                MessageBox.Show("channel mode is not set")
        End Select
    End Sub
    '---------------------------------------Single channel mode -------------------------------------------------------------

    ''Setting the value for the antenna config based on channel config mode 
    Private Sub singleChSetting()

        Dim chanPath1Loss As Double
        Dim interfer1PowAbsCNRatio As Double

        chanPath1Loss = m_APIInterface.ChannelParameter("ChanSetOutputLevel", 0, -1)
        interfer1PowAbsCNRatio = m_APIInterface.InterferenceParameter("InterfCNRatio", 0, -1)

        ' Doubles are assigned to Text through implicit conversion, formatted by the current
        ' culture.
        m_txtbChParam(1, 1).Text = chanPath1Loss
        m_txtbChParam(1, 2).Text = interfer1PowAbsCNRatio

        ' All three rows of columns 1 and 2 are shown.
        Visibility(1, 3, 1, 2, True)
        'Setup the label for the single channel 
        Call ChLabels(m_singleChLabels)

    End Sub

    '----------------------------------------Dual channel mode ------------------------------------------------------------
    ''Setting the value for the antenna config based on channel config mode 
    Private Sub dualChSetting()

        Dim chanPath1Loss As Double
        Dim interfer1PowAbsCNRatio As Double
        Dim chanPath2Loss As Double
        Dim interfer2PowAbsCNRatio As Double


        chanPath1Loss = m_APIInterface.ChannelParameter("ChanSetOutputLevel", 0, -1)
        interfer1PowAbsCNRatio = m_APIInterface.InterferenceParameter("InterfCNRatio", 0, -1)

        chanPath2Loss = m_APIInterface.ChannelParameter("ChanSetOutputLevel", 1, -1)
        interfer2PowAbsCNRatio = m_APIInterface.InterferenceParameter("InterfCNRatio", 1, -1)


        m_txtbChParam(1, 1).Text = chanPath1Loss
        m_txtbChParam(1, 2).Text = interfer1PowAbsCNRatio
        m_txtbChParam(1, 3).Text = chanPath2Loss
        m_txtbChParam(1, 4).Text = interfer2PowAbsCNRatio

        ' Dual shows all three rows of columns 1 to 4.
        Visibility(1, 3, 1, 4, True)

        Call ChLabels(m_dualChLabels)


    End Sub
    '-------------------------------------------------Rx diversity channel mode  -----------------------------------
    Private Sub rxChSetting()
        Dim chanPath1Loss As Double
        Dim interfer1PowAbsCNRatio As Double
        Dim chanPath2Loss As Double
        Dim interfer2PowAbsCNRatio As Double


        chanPath1Loss = m_APIInterface.ChannelParameter("ChanSetOutputLevel", 0, -1)
        interfer1PowAbsCNRatio = m_APIInterface.InterferenceParameter("InterfCNRatio", 0, -1)

        chanPath2Loss = m_APIInterface.ChannelParameter("ChanSetOutputLevel", 1, -1)
        interfer2PowAbsCNRatio = m_APIInterface.InterferenceParameter("InterfCNRatio", 1, -1)


        m_txtbChParam(1, 1).Text = chanPath1Loss
        m_txtbChParam(1, 2).Text = interfer1PowAbsCNRatio
        m_txtbChParam(1, 3).Text = chanPath2Loss
        m_txtbChParam(1, 4).Text = interfer2PowAbsCNRatio

        Visibility(1, 3, 1, 4, True)

        Call ChLabels(m_rxChLabels)
    End Sub
    '------------------------------------------------Tx diversity channel mode -----------------------------------------------
    Private Sub txChSetting()

        Dim chanPath1Loss As Double
        Dim interfer1PowAbsCNRatio As Double
        Dim chanPath2Loss As Double


        chanPath1Loss = m_APIInterface.ChannelParameter("ChanSetOutputLevel", 0, -1)
        interfer1PowAbsCNRatio = m_APIInterface.InterferenceParameter("InterfCNRatio", 0, -1)

        ' Tx diversity column 3 holds channel index 1's relative power, not its output level.
        ' There is no second interferer, so column 4 stays hidden.
        chanPath2Loss = m_APIInterface.ChannelParameter("ChanReltPow", 1, -1)


        m_txtbChParam(1, 1).Text = chanPath1Loss
        m_txtbChParam(1, 2).Text = interfer1PowAbsCNRatio
        m_txtbChParam(1, 3).Text = chanPath2Loss


        ' Only columns 1 to 3 are shown, matching the three values set above.
        Visibility(1, 3, 1, 3, True)

        Call ChLabels(m_txChLabels)
    End Sub

    ''---------------------------------------------------------------------------------
    Private Sub OnlyRead(ByVal iBoxStart As Integer, ByVal iBoxEnd As Integer, ByVal jCompStart As Integer, ByVal jCompEnd As Integer, ByVal OnlyRead As Boolean)
        ' Both ranges are inclusive. A True flag also sets the default cursor, so locked boxes
        ' don't look editable.
        For i = iBoxStart To iBoxEnd
            For j = jCompStart To jCompEnd
                m_txtbChParam(i, j).ReadOnly = OnlyRead

                If OnlyRead = True Then
                    m_txtbChParam(i, j).Cursor = Cursors.Default
                Else
                    m_txtbChParam(i, j).Cursor = Cursors.IBeam
                End If
            Next
        Next
    End Sub

    Private Sub EnablingRelatedAWGN()

        'Channel 1 AWGN and interferer CNR 
        If m_APIInterface.InterferenceParameter("InterfMode", 0, -1) = APIConv.InterfModeToString(Miroria.WirelessChEmulator.InterfererModeType.AWGN) Then
            ' The "..." text is also the lock marker. The radio button checks below test Text =
            ' "...", so changing this placeholder changes which rows can be selected.
            m_txtbChParam(2, 1).Text = "..."
            m_txtbChParam(2, 1).TabStop = False
            m_txtbChParam(2, 1).ReadOnly = True
            m_txtbChParam(2, 1).Cursor = Cursors.Default

            'Channel 2 AWGN and interferer CNR 
            For col_index = 1 To 2
                m_txtbChParam(col_index, 2).Text = "..."
                m_txtbChParam(col_index, 2).TabStop = False
                m_txtbChParam(col_index, 2).ReadOnly = True
                m_txtbChParam(col_index, 2).Cursor = Cursors.Default
            Next

            ' In single, dual and Rx diversity, row 3 of column 2 is locked too, so the whole
            ' column is locked. In Tx diversity, column 3 is locked in rows 2 and 3 instead.
            If m_APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Or m_APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel) Or m_APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.RxDiversityChannel) Then
                m_txtbChParam(3, 2).Text = "..."
                m_txtbChParam(3, 2).TabStop = False
                m_txtbChParam(3, 2).ReadOnly = True
                m_txtbChParam(3, 2).Cursor = Cursors.Default
            ElseIf m_APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.TxDiversityChannel) Then
                m_txtbChParam(2, 3).Text = "..."
                m_txtbChParam(2, 3).TabStop = False
                m_txtbChParam(2, 3).ReadOnly = True
                m_txtbChParam(2, 3).Cursor = Cursors.Default

                m_txtbChParam(3, 3).Text = "..."
                m_txtbChParam(3, 3).TabStop = False
                m_txtbChParam(3, 3).ReadOnly = True
                m_txtbChParam(3, 3).Cursor = Cursors.Default
            End If
        End If


        'Channel 2 AWGN and interferer CNR 
        If APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel) = m_APIInterface.Parameter("FaderChanConfig", -1) Or APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.RxDiversityChannel) = m_APIInterface.Parameter("FaderChanConfig", -1) Then
            If m_APIInterface.InterferenceParameter("InterfMode", 1, -1) = APIConv.InterfModeToString(Miroria.WirelessChEmulator.InterfererModeType.AWGN) Then
                m_txtbChParam(2, 3).Text = "..."
                m_txtbChParam(2, 3).TabStop = False
                m_txtbChParam(2, 3).ReadOnly = True
                m_txtbChParam(2, 3).Cursor = Cursors.Default

                ' row_index covers all three rows of column 4, the channel 2 interferer column.
                For row_index = 1 To 3
                    m_txtbChParam(row_index, 4).Text = "..."
                    m_txtbChParam(row_index, 4).TabStop = False
                    m_txtbChParam(row_index, 4).ReadOnly = True
                    m_txtbChParam(row_index, 4).Cursor = Cursors.Default
                Next

            End If

            ' When both channel interferer cells in row 2 are locked, that row has no editable
            ' value. Its radio button is disabled, and the check moves to row 1.
            If m_txtbChParam(2, 1).Text = "..." And m_txtbChParam(2, 3).Text = "..." Then
                'If both Channel 1 and Channel2 AWGN CNR are enabled then the first radiobutton is checked and second radiobutton is disabled.
                rbnChPra2.Enabled = False
                If rbnChPra2.Checked = True Then
                    ' Setting Checked here raises CheckedChanged for rbnChPra1 inside this pass,
                    ' so the read-only and lock steps run again for row 1.
                    rbnChPra1.Checked = True
                End If
            Else
                rbnChPra2.Enabled = True
            End If

        End If

        'Mutually exclusive condition 
        If m_APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Or m_APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.TxDiversityChannel) Then
            If m_txtbChParam(2, 1).Text = "..." Then
                rbnChPra2.Enabled = False
                If rbnChPra2.Checked = True Then
                    rbnChPra1.Checked = True
                End If
            Else
                rbnChPra2.Enabled = True
            End If
        End If
    End Sub
    'Based on the ChanBypassed value; "True" means bypass
    Private Sub EnablingRelatedBypass()
        ' ChanBypassed is compared as the string "True". A bypassed channel 1 locks columns 1 and
        ' 2 in every row.
        If m_APIInterface.ChannelParameter("ChanBypassed", 0, -1) = "True" Then
            m_txtbChParam(1, 1).Text = "..."
            m_txtbChParam(1, 1).ReadOnly = True
            m_txtbChParam(1, 1).Cursor = Cursors.Default

            m_txtbChParam(1, 2).Text = "..."
            m_txtbChParam(1, 2).ReadOnly = True
            m_txtbChParam(1, 2).Cursor = Cursors.Default

            m_txtbChParam(2, 1).Text = "..."
            m_txtbChParam(2, 1).ReadOnly = True
            m_txtbChParam(2, 1).Cursor = Cursors.Default

            m_txtbChParam(2, 2).Text = "..."
            m_txtbChParam(2, 2).ReadOnly = True
            m_txtbChParam(2, 2).Cursor = Cursors.Default

            m_txtbChParam(3, 1).Text = "..."
            m_txtbChParam(3, 1).ReadOnly = True
            m_txtbChParam(3, 1).Cursor = Cursors.Default

            m_txtbChParam(3, 2).Text = "..."
            m_txtbChParam(3, 2).ReadOnly = True
            m_txtbChParam(3, 2).Cursor = Cursors.Default

            ' In Tx diversity, column 3 also belongs to this check, so it is locked in all rows as
            ' well.
            If m_APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.TxDiversityChannel) Then
                m_txtbChParam(1, 3).Text = "..."
                m_txtbChParam(1, 3).ReadOnly = True
                m_txtbChParam(1, 3).Cursor = Cursors.Default

                m_txtbChParam(2, 3).Text = "..."
                m_txtbChParam(2, 3).ReadOnly = True
                m_txtbChParam(2, 3).Cursor = Cursors.Default

                m_txtbChParam(3, 3).Text = "..."
                m_txtbChParam(3, 3).ReadOnly = True
                m_txtbChParam(3, 3).Cursor = Cursors.Default
            End If
        End If

        If m_APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.DualChannel) Or m_APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.RxDiversityChannel) Then
            ' Channel 2's bypass is only read in dual and Rx diversity, where columns 3 and 4 hold
            ' channel 2.
            If m_APIInterface.ChannelParameter("ChanBypassed", 1, -1) = "True" Then
                m_txtbChParam(1, 3).Text = "..."
                m_txtbChParam(1, 3).ReadOnly = True
                m_txtbChParam(1, 3).Cursor = Cursors.Default

                m_txtbChParam(1, 4).Text = "..."
                m_txtbChParam(1, 4).ReadOnly = True
                m_txtbChParam(1, 4).Cursor = Cursors.Default

                m_txtbChParam(2, 3).Text = "..."
                m_txtbChParam(2, 3).ReadOnly = True
                m_txtbChParam(2, 3).Cursor = Cursors.Default

                m_txtbChParam(2, 4).Text = "..."
                m_txtbChParam(2, 4).ReadOnly = True
                m_txtbChParam(2, 4).Cursor = Cursors.Default

                m_txtbChParam(3, 3).Text = "..."
                m_txtbChParam(3, 3).ReadOnly = True
                m_txtbChParam(3, 3).Cursor = Cursors.Default

                m_txtbChParam(3, 4).Text = "..."
                m_txtbChParam(3, 4).ReadOnly = True
                m_txtbChParam(3, 4).Cursor = Cursors.Default
            End If
        End If
    End Sub

    ''' <summary>
    ''' Radio buttons and their frames are always switched together.
    ''' </summary>
    Private Sub Enabling_Rb_Frm(ByVal enable As Boolean)
        rbnChPra1.Enabled = enable
        rbnChPra2.Enabled = enable
        rbnChPra3.Enabled = enable

        rfra5500ChPra1.Enabled = enable
        rfra5500ChPra2.Enabled = enable
        rfra5500ChPra3.Enabled = enable
    End Sub

    ''Setting visibility


    Private Sub Visibility(ByVal iBoxStart As Integer, ByVal iBoxEnd As Integer, ByVal jCompStart As Integer, ByVal jCompEnd As Integer, ByVal Visibility As Boolean)
        ' Each cell's box, name label and unit label are shown or hidden together, over inclusive
        ' ranges.
        For i = iBoxStart To iBoxEnd
            For j = jCompStart To jCompEnd
                m_txtbChParam(i, j).Visible = Visibility
                m_lblChParam(i, j).Visible = Visibility
                m_lblUnit(i, j).Visible = Visibility
            Next
        Next
    End Sub

    Private Sub ChLabels(ByVal ChConfigLabel(,,) As String)

        For i = 1 To 3
            ' The column count comes from the label array's second dimension minus one. For
            ' example, an array declared (3, 4, 2) gives columns 1 to 4. Rows are fixed at 1 to 3,
            ' and the third index is 1 for the name and 2 for the unit.
            For j = 1 To ChConfigLabel.GetLength(1) - 1

                m_lblChParam(i, j).Text = ChConfigLabel(i, j, 1)
                m_lblUnit(i, j).Text = ChConfigLabel(i, j, 2)

            Next
        Next

    End Sub
    'Based on the radio button this event will be call to check wether the radio button is checked or not.
    Private Sub rbnChPra_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbnChPra1.CheckedChanged, rbnChPra2.CheckedChanged, rbnChPra3.CheckedChanged

        Dim rbnChPra As RadioButton


        ' Select Case True takes the first Case whose test is True.
        Select Case True
            Case sender Is rbnChPra1
                rbnChPra = rbnChPra1

            Case sender Is rbnChPra2
                rbnChPra = rbnChPra2
            Case sender Is rbnChPra3
                rbnChPra = rbnChPra3
        End Select


        ' CheckedChanged fires both for the button losing the check and for the one gaining it.
        ' Only the newly checked button reruns the lock pass.
        If rbnChPra.Checked = True Then
            'set all boxes read-only first
            OnlyRead(1, 3, 1, 4, True)
            'Make the row of the selected radiobutton editable
            Select Case True
                Case rbnChPra Is rbnChPra1
                    OnlyRead(1, 1, 1, 4, False)

                Case rbnChPra Is rbnChPra2
                    OnlyRead(2, 2, 1, 4, False)

                Case rbnChPra Is rbnChPra3
                    OnlyRead(3, 3, 1, 4, False)
            End Select

            'clear the value when the configuration is selected
            EnablingRelatedAWGN()
            'for any mutually exclusive condition
            EnablingRelatedBypass()
        End If
    End Sub 'rbnChPra_CheckedChanged

#End Region

End Class
'-------------------------------------------------------------------------------------------------------------------------------------------------------
