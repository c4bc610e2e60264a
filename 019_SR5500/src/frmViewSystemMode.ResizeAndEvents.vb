' Lays out the system-mode view every time the form is resized, and connects its parameter
' controls to the correction settings held by m_APIInterface. The resize handler derives all
' geometry from the client area. On the left it places three channel frames, each holding a radio
' button and four rows of label, textbox and unit. On the right it places a picture box above a
' channel correlation panel and an AWGN correlation panel. Each position is computed from controls
' placed earlier in the handler, so the order of assignments matters. The twelve channel textboxes
' share handlers: value changes pass through calculationSetup and the m_dotFlag and
' m_dotAssignTextBox pair, which TextChanged reads to keep a "..." placeholder, while Click and
' GotFocus select the matching channel's radio button.
Imports SR5500CustomControlLib
Imports TestKitCustomControlLib

Partial Public Class frmViewSystemMode
    Inherits System.Windows.Forms.Form

    '---This part of script is edited on 06/24/2008 for [Patch:2.0.23]---
    Private Sub rfra5500SysMod_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Dim intChPraSpacing As Integer
        Dim ChPraHt As Integer, LeftOffset As Integer, TopOffset As Integer

        ' The outer frame keeps a 4-pixel margin on each side of the client area, and every later
        ' control is placed relative to it, so it must be set first. For example, a client area of
        ' 808 by 608 gives a frame of 800 by 600 at (4, 4).
        rfra5500SysMod.Left = 4
        rfra5500SysMod.Top = 4
        rfra5500SysMod.Width = Me.ClientSize.Width - 8
        rfra5500SysMod.Height = Me.ClientSize.Height - 8

        'Fine tune the location when default dircetions are changed. [BugID: 74, Patch:1.52.57]
        rfra5500ChPram.Left = rfra5500SysMod.Left + 8
        ' The channel column starts 36 pixels below the outer frame's top, takes 20.5 percent of
        ' its width and runs down to 8 pixels above its bottom. With the 800 by 600 frame this
        ' gives left 12, top 40, width 164 and height 4 + 600 - 40 - 8 = 556.
        rfra5500ChPram.Top = rfra5500SysMod.Top + 4 * 9
        'Defind System Mode Channel Parameters Frame witdth and Height.
        rfra5500ChPram.Width = CInt(0.205 * rfra5500SysMod.Width)
        rfra5500ChPram.Height = rfra5500SysMod.Top + rfra5500SysMod.Height - rfra5500ChPram.Top - 8

        'Defind System Mode Channel 1~3 Parameters Frame height.
        intChPraSpacing = CInt((rfra5500ChPram.Height - 5 * 8) / 3)

        ' With the numbers above, the frames start at 56, 236 and 416, and the last ends at 588,
        ' which is 8 pixels above the column's bottom at 596.
        rfra5500ChPra1.Left = rfra5500ChPram.Left + 8
        rfra5500ChPra1.Top = rfra5500ChPram.Top + 2 * 8
        rfra5500ChPra1.Width = rfra5500ChPram.Width - 2 * 8
        rfra5500ChPra1.Height = intChPraSpacing

        rfra5500ChPra2.Left = rfra5500ChPra1.Left
        rfra5500ChPra2.Top = rfra5500ChPra1.Top + rfra5500ChPra1.Height + 8
        rfra5500ChPra2.Width = rfra5500ChPra1.Width
        rfra5500ChPra2.Height = rfra5500ChPra1.Height

        rfra5500ChPra3.Left = rfra5500ChPra1.Left
        rfra5500ChPra3.Top = rfra5500ChPra2.Top + rfra5500ChPra2.Height + 8
        rfra5500ChPra3.Width = rfra5500ChPra1.Width
        rfra5500ChPra3.Height = rfra5500ChPra1.Height

        ' Each radio button fills its channel frame with an 8-pixel inset. Buttons 2 and 3 copy
        ' button 1's size but take their top from their own frame.
        rbnChPra1.Left = rfra5500ChPra1.Left + 8
        rbnChPra1.Top = rfra5500ChPra1.Top + 8
        rbnChPra1.Width = rfra5500ChPra1.Width - 2 * 8
        rbnChPra1.Height = rfra5500ChPra1.Height - 2 * 8

        rbnChPra2.Left = rbnChPra1.Left
        rbnChPra2.Top = rfra5500ChPra2.Top + 8
        rbnChPra2.Width = rbnChPra1.Width
        rbnChPra2.Height = rbnChPra1.Height

        rbnChPra3.Left = rbnChPra1.Left
        rbnChPra3.Top = rfra5500ChPra3.Top + 8
        rbnChPra3.Width = rbnChPra1.Width
        rbnChPra3.Height = rbnChPra1.Height

        ChPraHt = lblChPra1_1.Height
        LeftOffset = CInt(rfra5500ChPra1.Width / 2)
        ' TopOffset splits the frame height left after four label rows into six gaps: two above
        ' the first row, one between each pair and one below the last. With a frame of 172 and
        ' labels 13 high, TopOffset = CInt(120 / 6) = 20, so the rows start 40, 73, 106 and 139
        ' pixels into the frame.
        TopOffset = CInt((rfra5500ChPra1.Height - 4 * ChPraHt) / 6)

        ' The first label is right-aligned 8 pixels left of the frame's horizontal centre. All
        ' twelve labels reuse this left edge, and every row is spaced by the first label's height,
        ' so they form one column.
        lblChPra1_1.Left = rfra5500ChPra1.Left + LeftOffset - 8 - lblChPra1_1.Width
        lblChPra1_1.Top = rfra5500ChPra1.Top + 2 * TopOffset

        Dim lblChPra1_LeftCopy As Integer

        '----------------------------------------------------------------------
        lblChPra1_LeftCopy = lblChPra1_1.Left

        'set label postion :CH1 test parameter
        lblChPra1_2.Left = lblChPra1_LeftCopy
        lblChPra1_2.Top = lblChPra1_1.Top + ChPraHt + TopOffset

        lblChPra1_3.Left = lblChPra1_LeftCopy
        lblChPra1_3.Top = lblChPra1_2.Top + ChPraHt + TopOffset

        lblChPra1_4.Left = lblChPra1_LeftCopy
        lblChPra1_4.Top = lblChPra1_3.Top + ChPraHt + TopOffset

        'set CH2 test parameters lable location
        lblChPra2_1.Left = lblChPra1_LeftCopy
        ' Channel 2 and 3 rows restart from their own frame's top but reuse channel 1's TopOffset
        ' and label height; this stays consistent only because the three frames share one height.
        lblChPra2_1.Top = rfra5500ChPra2.Top + 2 * TopOffset

        lblChPra2_2.Left = lblChPra1_LeftCopy
        lblChPra2_2.Top = lblChPra2_1.Top + ChPraHt + TopOffset

        lblChPra2_3.Left = lblChPra1_LeftCopy
        lblChPra2_3.Top = lblChPra2_2.Top + ChPraHt + TopOffset

        lblChPra2_4.Left = lblChPra1_LeftCopy
        lblChPra2_4.Top = lblChPra2_3.Top + ChPraHt + TopOffset

        'set CH3 test parameters lable location
        '-----------------------------------------------------------------------
        lblChPra3_1.Left = lblChPra1_LeftCopy
        lblChPra3_1.Top = rfra5500ChPra3.Top + 2 * TopOffset

        lblChPra3_2.Left = lblChPra1_LeftCopy
        lblChPra3_2.Top = lblChPra3_1.Top + ChPraHt + TopOffset

        lblChPra3_3.Left = lblChPra1_LeftCopy
        lblChPra3_3.Top = lblChPra3_2.Top + ChPraHt + TopOffset

        lblChPra3_4.Left = lblChPra1_LeftCopy
        lblChPra3_4.Top = lblChPra3_3.Top + ChPraHt + TopOffset

        'set TextBox and parameters left offest
        '----------------------------------------------------------------
        Dim ChPraTxtHt As Integer, lblChPraWidth As Integer, txtbChPra1_LeftCopy As Integer

        ChPraTxtHt = txtbChPra1_1.Height
        ' Only the first label's width is used, so every textbox starts at the same x whatever the
        ' other labels' widths are.
        lblChPraWidth = lblChPra1_1.Width

        'set Channel 1 textbox location
        txtbChPra1_1.Left = lblChPra1_1.Left + lblChPraWidth
        txtbChPra1_1.Top = lblChPra1_1.Top
        ' Every textbox copies the first textbox's left edge and the top of its own label, so each
        ' value sits on its label's line.
        txtbChPra1_LeftCopy = txtbChPra1_1.Left

        txtbChPra1_2.Left = txtbChPra1_LeftCopy
        txtbChPra1_2.Top = lblChPra1_2.Top

        txtbChPra1_3.Left = txtbChPra1_LeftCopy
        txtbChPra1_3.Top = lblChPra1_3.Top

        txtbChPra1_4.Left = txtbChPra1_LeftCopy
        txtbChPra1_4.Top = lblChPra1_4.Top

        'set Channel 2 textbox location
        txtbChPra2_1.Left = txtbChPra1_LeftCopy
        txtbChPra2_1.Top = lblChPra2_1.Top

        txtbChPra2_2.Left = txtbChPra1_LeftCopy
        txtbChPra2_2.Top = lblChPra2_2.Top

        txtbChPra2_3.Left = txtbChPra1_LeftCopy
        txtbChPra2_3.Top = lblChPra2_3.Top

        txtbChPra2_4.Left = txtbChPra1_LeftCopy
        txtbChPra2_4.Top = lblChPra2_4.Top

        'set Channel 3 textbox location
        txtbChPra3_1.Left = txtbChPra1_LeftCopy
        txtbChPra3_1.Top = lblChPra3_1.Top

        txtbChPra3_2.Left = txtbChPra1_LeftCopy
        txtbChPra3_2.Top = lblChPra3_2.Top

        txtbChPra3_3.Left = txtbChPra1_LeftCopy
        txtbChPra3_3.Top = lblChPra3_3.Top

        txtbChPra3_4.Left = txtbChPra1_LeftCopy
        txtbChPra3_4.Top = lblChPra3_4.Top


        'set Channel Units
        '-----------------------------------------------------------------------------------------------

        lblUnit1_1.Left = txtbChPra1_1.Left + txtbChPra1_1.Width
        lblUnit1_1.Top = txtbChPra1_1.Top

        Dim LblUnit_LeftCopy As Integer

        ' Unit labels start directly right of the first textbox, and each one copies this left
        ' edge and the top of its row's textbox.
        LblUnit_LeftCopy = lblUnit1_1.Left

        lblUnit1_2.Left = LblUnit_LeftCopy
        lblUnit1_2.Top = txtbChPra1_2.Top

        lblUnit1_3.Left = LblUnit_LeftCopy
        lblUnit1_3.Top = txtbChPra1_3.Top

        lblUnit1_4.Left = LblUnit_LeftCopy
        lblUnit1_4.Top = txtbChPra1_4.Top

        lblUnit2_1.Left = LblUnit_LeftCopy
        lblUnit2_1.Top = txtbChPra2_1.Top

        lblUnit2_2.Left = LblUnit_LeftCopy
        lblUnit2_2.Top = txtbChPra2_2.Top

        lblUnit2_3.Left = LblUnit_LeftCopy
        lblUnit2_3.Top = txtbChPra2_3.Top

        lblUnit2_4.Left = LblUnit_LeftCopy
        lblUnit2_4.Top = txtbChPra2_4.Top

        lblUnit3_1.Left = LblUnit_LeftCopy
        lblUnit3_1.Top = txtbChPra3_1.Top

        lblUnit3_2.Left = LblUnit_LeftCopy
        lblUnit3_2.Top = txtbChPra3_2.Top

        lblUnit3_3.Left = LblUnit_LeftCopy
        lblUnit3_3.Top = txtbChPra3_3.Top

        lblUnit3_4.Left = LblUnit_LeftCopy
        lblUnit3_4.Top = txtbChPra3_4.Top


        ' The results column starts 8 pixels right of the channel column and shares its top and
        ' height. Its width is the outer width less the channel width less 28: 800 - 164 - 28 =
        ' 608, spanning x 184 to 792.
        rfra5500RltSysPic.Left = rfra5500ChPram.Left + rfra5500ChPram.Width + 8
        rfra5500RltSysPic.Top = rfra5500ChPram.Top
        rfra5500RltSysPic.Width = rfra5500SysMod.Width - rfra5500ChPram.Width - 4 * 7
        rfra5500RltSysPic.Height = rfra5500ChPram.Height

        picbRltSysMod.Left = rfra5500RltSysPic.Left + 8
        picbRltSysMod.Top = rfra5500RltSysPic.Top + 2 * 8
        picbRltSysMod.Width = rfra5500RltSysPic.Width - 8 - 8
        ' The picture box is inset 8 pixels at the sides and 16 at the top, and it takes 79.5
        ' percent of the panel height. The strip below it holds the correlation panels.
        picbRltSysMod.Height = CInt(0.795 * rfra5500RltSysPic.Height)
        Dim ChanRltWidth As Integer
        ' The picture width less an 8-pixel gap is split into thirds. With a width of 592,
        ' CInt(584 / 3) = 195.
        ChanRltWidth = CInt((picbRltSysMod.Width - 8) / 3)

        rfra5500RltSysChCorr.Left = picbRltSysMod.Left
        rfra5500RltSysChCorr.Top = picbRltSysMod.Top + picbRltSysMod.Height + 2 * 8
        ' The channel correlation panel takes two thirds (390 here) from the picture's left edge
        ' and runs to 8 pixels above the results frame's bottom. Its label frame has the same size
        ' but starts 2 pixels below the picture instead of 16.
        rfra5500RltSysChCorr.Width = 2 * ChanRltWidth
        rfra5500RltSysChCorr.Height = rfra5500RltSysPic.Top + rfra5500RltSysPic.Height - rfra5500RltSysChCorr.Top - 8
        rfra5500RltSysChCorrLbl.Left = picbRltSysMod.Left
        rfra5500RltSysChCorrLbl.Top = picbRltSysMod.Top + picbRltSysMod.Height + 2
        rfra5500RltSysChCorrLbl.Width = rfra5500RltSysChCorr.Width
        rfra5500RltSysChCorrLbl.Height = rfra5500RltSysChCorr.Height


        ' The AWGN panel takes the last third, aligned to the picture's right edge. With 592 and
        ' 195 it starts 397 pixels in, leaving a 7-pixel gap after the 390-wide channel panel.
        rfra5500RltSysAWGNCorr.Left = picbRltSysMod.Left + picbRltSysMod.Width - ChanRltWidth
        rfra5500RltSysAWGNCorr.Top = rfra5500RltSysChCorr.Top
        rfra5500RltSysAWGNCorr.Width = ChanRltWidth
        rfra5500RltSysAWGNCorr.Height = rfra5500RltSysChCorr.Height

        rfra5500RltSysAWGNCorrLbl.Left = picbRltSysMod.Left + picbRltSysMod.Width - ChanRltWidth
        rfra5500RltSysAWGNCorrLbl.Top = rfra5500RltSysChCorrLbl.Top
        rfra5500RltSysAWGNCorrLbl.Width = ChanRltWidth
        rfra5500RltSysAWGNCorrLbl.Height = rfra5500RltSysChCorr.Height


        Dim lblRltSysChCorrTypeLeftValue As Integer
        ' This value is the horizontal centre of the channel correlation panel. The type label and
        ' its combo end 8 pixels left of it, and the coefficient label starts 8 pixels right of
        ' it.
        lblRltSysChCorrTypeLeftValue = CInt(rfra5500RltSysChCorr.Left + rfra5500RltSysChCorr.Width / 2)
        lblRltSysChCorrType.Left = lblRltSysChCorrTypeLeftValue - lblRltSysChCorrType.Width - cmbSR5500RltSysChCorrMode.Width - 8
        ' The row is centred vertically in the panel and pushed 2 pixels lower, and every other
        ' control in the row copies this top.
        lblRltSysChCorrType.Top = rfra5500RltSysChCorr.Top + CInt(rfra5500RltSysChCorr.Height / 2) - CInt(lblRltSysChCorrType.Height / 2) + 2

        cmbSR5500RltSysChCorrMode.Left = lblRltSysChCorrType.Left + lblRltSysChCorrType.Width
        cmbSR5500RltSysChCorrMode.Top = lblRltSysChCorrType.Top

        lblRltSysChCorCof.Left = lblRltSysChCorrTypeLeftValue + 8
        lblRltSysChCorCof.Top = lblRltSysChCorrType.Top

        txtb5500RltSysChCorCoe.Left = lblRltSysChCorCof.Left + lblRltSysChCorCof.Width
        txtb5500RltSysChCorCoe.Top = lblRltSysChCorrType.Top

        Dim cmbSR5500AWGNCorrAutoLeftValue As Integer
        ' The AWGN label ends, and its combo begins, at the same x, 36 pixels right of the AWGN
        ' panel's centre.
        cmbSR5500AWGNCorrAutoLeftValue = CInt(rfra5500RltSysAWGNCorr.Left + rfra5500RltSysAWGNCorr.Width / 2)
        cmbSR5500AWGNCorCof.Left = cmbSR5500AWGNCorrAutoLeftValue + 8 + 28
        cmbSR5500AWGNCorCof.Top = lblRltSysChCorrType.Top
        lblAWGNCorcof.Left = cmbSR5500AWGNCorrAutoLeftValue - lblAWGNCorcof.Width + 8 + 28
        lblAWGNCorcof.Top = lblRltSysChCorrType.Top

    End Sub

    Private Sub txtbChPra_ParamValueChanged(ByVal sender As Object, ByVal e As ParamValueChangedEventArgs) Handles txtbChPra1_1.ParamValueChanged, txtbChPra1_2.ParamValueChanged, _
                txtbChPra1_3.ParamValueChanged, txtbChPra1_4.ParamValueChanged, txtbChPra2_1.ParamValueChanged, txtbChPra2_2.ParamValueChanged, txtbChPra2_3.ParamValueChanged, _
                txtbChPra2_4.ParamValueChanged, txtbChPra3_1.ParamValueChanged, txtbChPra3_2.ParamValueChanged, txtbChPra3_3.ParamValueChanged, txtbChPra3_4.ParamValueChanged
        ' UILock is raised for the whole handler and cleared in Finally, so it is reset even when
        ' the loop returns early or a call throws.
        UILock = True
        Try

            m_Bugflag = False 'BugID: 1065, used to clarify the execute of validate(), when H0 is changed. [Patch:1.53.76]
            ' These two calls run on every value change, whichever of the twelve boxes raised it,
            ' before the sender is located.
            OnlyRead(1, 3, 1, 4, True)
            Enabling_Rb_Frm(False) ' make another textboxs unenabled.
            ' The sender is found by reference in the 1-based m_txtbChParam grid of channels 1 to
            ' 3 and parameters 1 to 4. Only its channel index is passed to calculationSetup.
            For CHCountIndex As Integer = 1 To 3
                For CHParamIndex As Integer = 1 To 4
                    If sender Is m_txtbChParam(CHCountIndex, CHParamIndex) Then
                        calculationSetup(CHCountIndex, e, sender)
                        ' Text is read after calculationSetup has run. A box not showing "..."
                        ' loses its tab stop, e.NewValue is replaced with its current text, and
                        ' m_dotFlag is cleared so TextChanged stops forcing a placeholder.
                        If StrComp(m_txtbChParam(CHCountIndex, CHParamIndex).Text, "...") <> 0 Then
                            m_txtbChParam(CHCountIndex, CHParamIndex).TabStop = False
                            '---This part of script is edited on 10/05/2009 for advance phase noise algorithm [Patch: 2.15.5]---
                            e.NewValue = m_txtbChParam(CHCountIndex, CHParamIndex).Text
                            '---End of editcontrolsnippet---
                            m_dotFlag = False
                        Else
                            ' A box showing "..." stays tabbable and is remembered, with m_dotFlag
                            ' set. txtbChPra_TextChanged then rewrites that box to "..." whenever
                            ' its text changes.
                            m_txtbChParam(CHCountIndex, CHParamIndex).TabStop = True
                            m_dotAssignTextBox = m_txtbChParam(CHCountIndex, CHParamIndex)
                            m_dotFlag = True
                        End If
                        ' The search stops at the first match, and Finally still clears UILock.
                        Return 'This need to be break to avoid bug 1173
                    End If
                Next
            Next
        Finally
            UILock = False
        End Try

    End Sub

    Private Sub cmbSR5500RltSysChCorrType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSR5500RltSysChCorrMode.SelectedIndexChanged
        ' StrComp returns nonzero when the strings differ, which is read as True here. So the mode
        ' is written only when the configuration is not SingleChannel and the selected text
        ' differs from the stored "ChansCorrMode"; the status bar is refreshed either way.
        If StrComp(m_ChConfig, APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel)) Then
            If StrComp(m_APIInterface.CorrParameter("ChansCorrMode"), cmbSR5500RltSysChCorrMode.Text) Then
                m_APIInterface.CorrParameter("ChansCorrMode") = cmbSR5500RltSysChCorrMode.Text
            End If
        End If
        MainForm.refreshStatusBar()
    End Sub

    Private Sub cmbSR5500RltSysChCorrType_ParamListRequested(ByVal sender As Object, ByVal e As TestKitCustomControlLib.ParamListRequestedEventArgs) Handles cmbSR5500RltSysChCorrMode.ParamListRequested
        ' The custom combos ask for their choices and current value through these events; the
        ' value is looked up by the combo's own ParmID.
        e.List = APIList.CorrChansModeList()
    End Sub
    Private Sub cmbSR5500RltSysChCorrType_ParamValueRequested(ByVal sender As Object, ByVal e As TestKitCustomControlLib.ParamValueRequestedEventArgs) Handles cmbSR5500RltSysChCorrMode.ParamValueRequested
        e.Value = m_APIInterface.CorrParameter(e.ParmID)
    End Sub
    Private Sub cmbSR5500AWGNCorCof_ParamListRequested(ByVal sender As Object, ByVal e As TestKitCustomControlLib.ParamListRequestedEventArgs) Handles cmbSR5500AWGNCorCof.ParamListRequested
        e.List = APIList.OnOffList()
    End Sub
    Private Sub cmbSR5500AWGNCorCof_ParamValueRequested(ByVal sender As Object, ByVal e As TestKitCustomControlLib.ParamValueRequestedEventArgs) Handles cmbSR5500AWGNCorCof.ParamValueRequested
        'The following line changes as per IT#667 [Patch:2.1.6]
        e.Value = m_APIInterface.CorrParameter(e.ParmID, 0)

        'This change is related with IT#682 [Patch:2.1.9]
        If StrComp(m_ChConfig, APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.TxDiversityChannel)) = 0 Or StrComp(m_ChConfig, APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel)) = 0 Then
            ' In the TxDiversityChannel and SingleChannel configurations, the value read from
            ' index 0 is replaced by an empty string, so the combo shows nothing.
            e.Value = ""
        End If
    End Sub

    ''' <summary>
    ''' The setting is written only when "FaderChanConfig" from m_APIInterface, not m_ChConfig, is
    ''' not SingleChannel and the text is non-empty. An empty value, such as the blank supplied
    ''' above, is therefore never written back.
    ''' </summary>
    Private Sub cmbSR5500AWGNCorCof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSR5500AWGNCorCof.SelectedIndexChanged
        '2008-5-12 for [Patch:2.0.35]
        'This change is related with ITs:505, 710 [Patch:2.1.9]
        If Not (StrComp(m_APIInterface.Parameter("FaderChanConfig"), APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel)) = 0) And Not (StrComp(cmbSR5500AWGNCorCof.Text, "") = 0) Then
            'This change is related with ITs:505, 710 [Patch:2.1.9]
            m_APIInterface.CorrParameter("AWGNsCorCofValInstrument", 0) = cmbSR5500AWGNCorCof.Text
        End If
        MainForm.refreshStatusBar()
    End Sub

    Private Sub txtb5500RltSysChCorCoe_ParamValueChanged(ByVal sender As System.Object, ByVal e As TestKitCustomControlLib.ParamValueChangedEventArgs) Handles txtb5500RltSysChCorCoe.ParamValueChanged
        ' Unlike the mode combo, the coefficient is written to index 0 on every change, without
        ' comparing it to the stored value.
        m_APIInterface.CorrParameter("ChansCorCofVal", 0) = e.NewValue
        MainForm.refreshStatusBar()
    End Sub

    Private Sub txtbChPra_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtbChPra1_1.TextChanged, txtbChPra1_2.TextChanged, txtbChPra1_3.TextChanged, txtbChPra1_4.TextChanged, txtbChPra2_1.TextChanged, _
        txtbChPra2_2.TextChanged, txtbChPra2_3.TextChanged, txtbChPra2_4.TextChanged, txtbChPra3_1.TextChanged, txtbChPra3_2.TextChanged, txtbChPra3_3.TextChanged, txtbChPra3_4.TextChanged

        '---This part of script is edited on 07/07/2008 for [Patch:2.0.23]---

        If m_dotFlag = True And m_dotAssignTextBox Is sender Then
            ' Only the box remembered by the value-changed handler, and only while m_dotFlag is
            ' set, is forced back to "..." and dropped from the tab order. Any other box whose
            ' text changes becomes tabbable again.
            DirectCast(sender, TextBox).Text = "..."
            DirectCast(sender, TextBox).TabStop = False
        Else
            DirectCast(sender, TextBox).TabStop = True
        End If
    End Sub

    Private Sub txtbChPra_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
      Handles txtbChPra1_1.Click, txtbChPra1_2.Click, txtbChPra1_3.Click, txtbChPra1_4.Click, _
               txtbChPra2_1.Click, txtbChPra2_2.Click, txtbChPra2_3.Click, txtbChPra2_4.Click, _
               txtbChPra3_1.Click, txtbChPra3_2.Click, txtbChPra3_3.Click, txtbChPra3_4.Click

        Dim txtBox As TextBox = DirectCast(sender, TextBox)
        ' Boxes showing "..." are ignored; any other box checks the radio button of its own
        ' channel.
        If StrComp(txtBox.Text, "...") = 0 Then Exit Sub

        ' Zero-based character 9 of the name is the channel digit: in "txtbChPra2_3" it is "2", so
        ' rbnChPra2 is checked. Substring throws if the name is shorter than ten characters, and a
        ' digit other than 1 to 3 shows the error box.
        Dim chNumber As String = CType(txtBox.Name.Substring(9, 1), String)

        If StrComp(chNumber, "1") = 0 Then
            rbnChPra1.Checked = True
        ElseIf StrComp(chNumber, "2") = 0 Then
            rbnChPra2.Checked = True
        ElseIf StrComp(chNumber, "3") = 0 Then
            rbnChPra3.Checked = True
        Else
            System.Windows.Forms.MessageBox.Show("The textbox that you are selecting is not valid", "Error in Code", _
                                                                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub

    Private Sub txtbChPra_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles txtbChPra1_1.GotFocus, txtbChPra1_2.GotFocus, txtbChPra1_3.GotFocus, txtbChPra1_4.GotFocus, _
        txtbChPra2_1.GotFocus, txtbChPra2_2.GotFocus, txtbChPra2_3.GotFocus, txtbChPra2_4.GotFocus, _
        txtbChPra3_1.GotFocus, txtbChPra3_2.GotFocus, txtbChPra3_3.GotFocus, txtbChPra3_4.GotFocus

        Dim txtBox As TextBox = DirectCast(sender, TextBox)

        ' This repeats the Click handler's rule, so tabbing into a box selects its channel just as
        ' clicking it does.
        If Not (StrComp((DirectCast(sender, TextBox)).Text, "...") = 0) Then
            Dim chNumber As String = txtBox.Name.Substring(9, 1).ToString
            If StrComp(chNumber, "1") = 0 Then
                rbnChPra1.Checked = True
            ElseIf StrComp(chNumber, "2") = 0 Then
                rbnChPra2.Checked = True
            ElseIf StrComp(chNumber, "3") = 0 Then
                rbnChPra3.Checked = True
            Else
                System.Windows.Forms.MessageBox.Show("The textbox that you are selecting is not valid", "Error in Code", _
                                                                                MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
    End Sub

End Class
