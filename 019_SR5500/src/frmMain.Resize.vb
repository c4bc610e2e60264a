Option Strict Off
Option Explicit On

Imports Miroria.TASCommunications

Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every resize and places each control from values set earlier in this method, so a
    ''' frame's Left and Width must be set before any child that reads them. Option Strict is off,
    ''' so each "/" gives a Double, and storing it in an Integer rounds halves to even: 490.5
    ''' becomes 490.
    ''' </summary>
    Private Sub frmMain_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize

        Dim cw, ch, spacing, statusY As Integer

        cw = Me.ClientSize.Width
        ch = Me.ClientSize.Height

        'Set width of syncronization label to min width
        If SyncAfterConnection = True Then
            spacing = 78
        Else
            spacing = 88
        End If

        ' The unit buttons may be unset here. When they are set, the sync label goes 4 pixels
        ' right of the last of NumberOfUnits buttons, taking each as btnU1.Width wide.
        If (Not m_btnUx(0) Is Nothing) Then
            lblSync.Width = spacing
            lblSync.Left = m_btnUx(NumberOfUnits - 1).Left + btnU1.Width + 4
        End If

        'Set master button location
        pnlbtnMaster.Width = 256 + spacing - (4 - NumberOfUnits) * (btnU1.Width + 2)
        ' The width set above is 256 plus the sync label width, minus btnU1.Width + 2 for each
        ' unit below four: two units, spacing 78 and 60-pixel buttons give 256 + 78 - 124 = 210.
        ' It is centred on Me.Width, the outer window width.
        pnlbtnMaster.Left = Me.Width / 2 - pnlbtnMaster.Width / 2
        pnlbtnMaster.Top = 6

        ' The background frame extends 14 pixels past the button panel on either side and 4 above
        ' and below.
        rfrmUnitBG.Width = pnlbtnMaster.Width + 28
        rfrmUnitBG.Height = pnlbtnMaster.Height + 8
        rfrmUnitBG.Left = pnlbtnMaster.Left - 14
        rfrmUnitBG.Top = pnlbtnMaster.Top - 4

        'Set view panel size and location
        pnlView.Location = New Point(2, 50)
        pnlView.Size = New Size(VIEW_PANEL_WIDTH, ch - MENUBAR_PLUS_TOOLBAR_HEIGHT - STATUSBAR_HEIGHT - CHANNEL_PANEL_HEIGHT)

        'Set channel panel size and location
        pnlChannel.Location = New Point(2, 50 + pnlView.Height)
        pnlChannel.Size = New Size(cw - 4, 196)

        ' The player panel sits 4 pixels above the channel panel, so pnlChannel must be placed
        ' first.
        pnlPlayer.Location = New Point(2 + pnlView.Width, pnlChannel.Top - PLAYER_PANEL_HEIGHT - 4)
        pnlPlayer.Size = New Size(cw - 4 - VIEW_PANEL_WIDTH, 60)


        If (Not m_ChildView Is Nothing) Then
            m_ChildView.Location = New Point(VIEW_PANEL_WIDTH, 0)
            ' The child view's height also leaves out the player panel.
            m_ChildView.Size = New Size(cw - 4 - VIEW_PANEL_WIDTH, ch - 4 - MENUBAR_PLUS_TOOLBAR_HEIGHT - STATUSBAR_HEIGHT - CHANNEL_PANEL_HEIGHT - PLAYER_PANEL_HEIGHT)
        End If
        'Set the frame that holds the view panels
        fraViews.Location = New Point(4, 4)
        fraViews.Size = New Size(pnlView.Width - 8, pnlView.Height - 8)

        'Set the frame in channel 1
        fraCh1.Left = 4
        ' Both halves use the same expression so the channels stay equal; 16 covers the two
        ' 4-pixel outer margins and the 8-pixel gap. A 996-wide panel gives 490 each and puts
        ' fraCh2 at 502.
        fraCh1.Width = (pnlChannel.Width - 16) / 2

        'Set the frame in channel 2 based on the frame in channel 1
        fraCh2.Left = fraCh1.Left + fraCh1.Width + 8
        fraCh2.Width = (pnlChannel.Width - 16) / 2

        'Set the carrier frame in channel 1
        fraCh1Carrier.Left = fraCh1.Left + 8
        ' Carrier, power and overload share the frame width less 32 (an 8-pixel margin each side
        ' and two 8-pixel gaps) in the ratio 95:135:60 of 290. A 490-wide frame leaves 458, giving
        ' 150, 213 and 95.
        fraCh1Carrier.Width = (fraCh1.Width - 32) * (95 / 290)

        'Set the power frame in channel 1
        fraCh1Power.Left = fraCh1Carrier.Left + fraCh1Carrier.Width + 8
        fraCh1Power.Width = (fraCh1.Width - 32) * (135 / 290)

        'Set the overload frame in channel 1
        fraCh1Overload.Left = fraCh1Power.Left + fraCh1Power.Width + 8
        fraCh1Overload.Width = (fraCh1.Width - 32) * (60 / 290)
        ' The autoset, bypass and cable-loss frames share the overload frame's column; their Top
        ' is not set here.
        fraCh1Autoset.Left = fraCh1Overload.Left
        fraCh1Autoset.Width = fraCh1Overload.Width
        fraCh1Bypass.Left = fraCh1Overload.Left
        fraCh1Bypass.Width = fraCh1Overload.Width
        fra5500Ch1CableLoss.Left = fraCh1Overload.Left
        fra5500Ch1CableLoss.Width = fraCh1Overload.Width

        'Set the carrier frame in channel 2 based on channel 1
        fraCh2Carrier.Left = fraCh2.Left + 8
        ' Same ratios as channel 1; change both together.
        fraCh2Carrier.Width = (fraCh2.Width - 32) * (95 / 290)

        'Set the power frame in channel 2 based on channel 1
        fraCh2Power.Left = fraCh2Carrier.Left + fraCh2Carrier.Width + 8
        fraCh2Power.Width = (fraCh2.Width - 32) * (135 / 290)

        'Set the overload frame in channel 2 based on channel 1
        fraCh2Overload.Left = fraCh2Power.Left + fraCh2Power.Width + 8
        fraCh2Overload.Width = (fraCh2.Width - 32) * (60 / 290)
        fraCh2Autoset.Left = fraCh2Overload.Left
        fraCh2Autoset.Width = fraCh2Overload.Width
        fraCh2Bypass.Left = fraCh2Overload.Left
        fraCh2Bypass.Width = fraCh2Overload.Width
        fra5500Ch2CableLoss.Left = fraCh2Overload.Left
        fra5500Ch2CableLoss.Width = fraCh2Overload.Width

        'Set the gray frame for the freq, band, and chan readings
        fraCh1CarrierGray.Left = fraCh1Carrier.Left + 8
        fraCh1CarrierGray.Width = fraCh1Carrier.Width - 16

        'Set values in the gray frame
        lblCh1FreqLbl.Left = fraCh1CarrierGray.Left + (fraCh1CarrierGray.Width - lblCh1FreqLbl.Width - lblCh1Freq.Width) / 2

        ' Label and value are centred together as a pair; the band and chan rows reuse the same
        ' two columns.
        lblCh1Freq.Left = lblCh1FreqLbl.Left + lblCh1FreqLbl.Width
        lblCh1BandLbl.Left = lblCh1FreqLbl.Left
        lblCh1Band.Left = lblCh1Freq.Left
        lblCh1ChanLbl.Left = lblCh1FreqLbl.Left
        lblCh1Chan.Left = lblCh1Freq.Left

        cmdCh1Adjust.Left = fraCh1CarrierGray.Left + (fraCh1CarrierGray.Width - cmdCh1Adjust.Width) / 2

        'Set the gray frame for the carrier frame in channel 2
        fraCh2CarrierGray.Left = fraCh2Carrier.Left + 8
        fraCh2CarrierGray.Width = fraCh2Carrier.Width - 16

        'Set values in the gray frame
        lblCh2FreqLbl.Left = fraCh2CarrierGray.Left + (fraCh2CarrierGray.Width - lblCh2FreqLbl.Width - lblCh2Freq.Width) / 2
        lblCh2Freq.Left = lblCh2FreqLbl.Left + lblCh2FreqLbl.Width
        lblCh2BandLbl.Left = lblCh2FreqLbl.Left
        lblCh2Band.Left = lblCh2Freq.Left
        lblCh2ChanLbl.Left = lblCh2FreqLbl.Left
        lblCh2Chan.Left = lblCh2Freq.Left

        cmdCh2Adjust.Left = fraCh2CarrierGray.Left + (fraCh2CarrierGray.Width - cmdCh2Adjust.Width) / 2

        'Set the gray frame for the power in channel 1
        fraCh1MeasGray.Left = fraCh1Power.Left + 8
        ' The measured and set gray frames split the power width, less STATUSBAR_HEIGHT, 3:5, with
        ' the set frame 8 pixels to the right.
        fraCh1MeasGray.Width = (fraCh1Power.Width - STATUSBAR_HEIGHT) * (3 / 8)

        'Set values in the gray frame for the power in channel 1
        lblCh1Meas.Left = fraCh1MeasGray.Left + (fraCh1MeasGray.Width - lblCh1Meas.Width) / 2
        lblCh1MeasInputLbl.Left = lblCh1Meas.Left
        lblCh1MeasInput.Left = lblCh1Meas.Left
        lblCh1MeasOutputLbl.Left = lblCh1Meas.Left
        lblCh1MeasOutput.Left = lblCh1Meas.Left
        ' Centred on the gray frame's midpoint rather than on lblCh1Meas; CInt rounds halves to
        ' even before the 1-pixel shift left.
        lblCh1MeasC_NLbl.Left = CInt(fraCh1MeasGray.Left + fraCh1MeasGray.Width / 2 - lblCh1MeasC_NLbl.Width / 2) - 1
        lblCh1MeasC_N.Left = lblCh1Meas.Left

        'Set the gray frame for the power set in channel 1
        fraCh1SetGray.Left = fraCh1MeasGray.Left + fraCh1MeasGray.Width + 8
        fraCh1SetGray.Width = (fraCh1Power.Width - STATUSBAR_HEIGHT) * (5 / 8)

        'Set values in the gray frame for the power set in channel 1
        lblCh1Set.Left = fraCh1SetGray.Left + (fraCh1SetGray.Width - lblCh1Set.Width) / 2
        ' The input label, an 8-pixel gap and the up and down buttons are centred as one group;
        ' the text boxes and the output row share its left edge.
        lblCh1SetInputLbl.Left = fraCh1SetGray.Left + (fraCh1SetGray.Width - lblCh1SetInputLbl.Width - 8 - cmdCh1InputUp.Width - cmdCh1InputDown.Width) / 2
        txtCh1SetInput.Left = lblCh1SetInputLbl.Left
        lblCh1SetOutputLbl.Left = lblCh1SetInputLbl.Left
        txtCh1SetOutput.Left = lblCh1SetInputLbl.Left
        cmdCh1InputUp.Left = lblCh1SetInputLbl.Left + lblCh1SetInputLbl.Width + 8
        cmdCh1InputDown.Left = cmdCh1InputUp.Left + cmdCh1InputUp.Width
        cmdCh1OutputUp.Left = cmdCh1InputUp.Left
        cmdCh1OutputDown.Left = cmdCh1InputDown.Left
        lblCh1SetInput.Left = txtCh1SetInput.Left
        ' The label takes the text box's exact position, so the two overlap.
        lblCh1SetInput.Top = txtCh1SetInput.Top

        'Set values in the gray frame for the power set in channel 1 that are not in the fraCh1SetGray frame
        lblCh1SetOutput.Left = txtCh1SetOutput.Left
        lblCh1SetOutput.Top = txtCh1SetOutput.Top


        'Set the gray frame for the power in channel 2
        fraCh2MeasGray.Left = fraCh2Power.Left + 8
        fraCh2MeasGray.Width = (fraCh2Power.Width - STATUSBAR_HEIGHT) * (3 / 8)

        'Set values in the gray frame for the power in channel 2
        lblCh2Meas.Left = fraCh2MeasGray.Left + (fraCh2MeasGray.Width - lblCh2Meas.Width) / 2
        lblCh2MeasInputLbl.Left = lblCh2Meas.Left
        lblCh2MeasInput.Left = lblCh2Meas.Left
        lblCh2MeasOutputLbl.Left = lblCh2Meas.Left
        lblCh2MeasOutput.Left = lblCh2Meas.Left
        lblCh2MeasC_NLbl.Left = CInt(fraCh2MeasGray.Left + fraCh2MeasGray.Width / 2 - lblCh2MeasC_NLbl.Width / 2) - 1
        lblCh2MeasC_N.Left = lblCh2Meas.Left

        'Set the gray frame for the power set in channel 2
        fraCh2SetGray.Left = fraCh2MeasGray.Left + fraCh2MeasGray.Width + 8
        fraCh2SetGray.Width = (fraCh2Power.Width - STATUSBAR_HEIGHT) * (5 / 8)

        'Set values in the gray frame for the power set in channel 2
        lblCh2Set.Left = fraCh2SetGray.Left + (fraCh2SetGray.Width - lblCh2Set.Width) / 2
        lblCh2SetInputLbl.Left = fraCh2SetGray.Left + (fraCh2SetGray.Width - lblCh2SetInputLbl.Width - 8 - cmdCh2InputUp.Width - cmdCh2InputDown.Width) / 2
        txtCh2SetInput.Left = lblCh2SetInputLbl.Left
        lblCh2SetOutputLbl.Left = lblCh2SetInputLbl.Left
        txtCh2SetOutput.Left = lblCh2SetInputLbl.Left
        cmdCh2InputUp.Left = lblCh2SetInputLbl.Left + lblCh2SetInputLbl.Width + 8
        cmdCh2InputDown.Left = cmdCh2InputUp.Left + cmdCh2InputUp.Width
        cmdCh2OutputUp.Left = cmdCh2InputUp.Left
        cmdCh2OutputDown.Left = cmdCh2InputDown.Left
        lblCh2SetInput.Left = txtCh2SetInput.Left
        lblCh2SetInput.Top = txtCh2SetInput.Top

        'Set values in the gray frame for the power set in channel 2 that are not in the fraCh2SetGray frame
        lblCh2SetOutput.Left = txtCh2SetOutput.Left
        lblCh2SetOutput.Top = txtCh2SetOutput.Top

        'Set the leds in channel 1
        LedChan1.Left = CInt(fraCh1Overload.Left + (fraCh1Overload.Width - LedChan1.Width) / 2) - 10
        LedCh1Bypass.Left = LedChan1.Left
        cmdCh1Bypass.Left = LedCh1Bypass.Left + LedCh1Bypass.Width - cmdCh1Bypass.Width + 10
        cmdCh1Autoset.Left = cmdCh1Bypass.Left
        led5500Ch1CableLoss.Left = LedChan1.Left
        cmdNRBCh1CableLoss.Left = cmdCh1Bypass.Left

        'Set the leds in channel 2
        LedChan2.Left = CInt(fraCh2Overload.Left + (fraCh2Overload.Width - LedChan2.Width) / 2) - 10
        LedCh2Bypass.Left = LedChan2.Left
        cmdCh2Bypass.Left = LedCh2Bypass.Left + LedCh2Bypass.Width - cmdCh2Bypass.Width + 10
        cmdCh2Autoset.Left = cmdCh2Bypass.Left
        led5500Ch2CableLoss.Left = LedChan2.Left
        cmdNRBCh2CableLoss.Left = cmdCh2Bypass.Left

        fraPlayback.Location = New Point(4, 0)
        ' Inset 4 pixels left, right and bottom within the player panel.
        fraPlayback.Size = New Size(pnlPlayer.Width - 8, pnlPlayer.Height - 4)

        rfraPlaybackW.Left = fraPlayback.Left + 8
        rfraPlaybackW.Top = fraPlayback.Top + 15
        rfraPlaybackW.Width = fraPlayback.Width - 16
        rfraPlaybackW.Height = fraPlayback.Height - 20

        ' Centres the button vertically in rfraPlaybackW, rounding each half on its own: Top 15,
        ' height 36 and a 23-pixel button give 15 + 18 - 12 = 21.
        statusY = rfraPlaybackW.Top + CInt(rfraPlaybackW.Height / 2) - CInt(btnPlay.Height / 2)

        ' Play, pause and stop sit 56 pixels apart at fixed offsets from the frame's right edge.
        btnPlay.Location = New Point(fraPlayback.Width - 192, statusY)
        btnPause.Location = New Point(fraPlayback.Width - 136, statusY)
        btnStop.Location = New Point(fraPlayback.Width - 80, statusY)

        ' Mono draws no line of a label's text that its client area can't hold whole (Windows clips it).
        If Type.GetType("Mono.Runtime") IsNot Nothing Then
            txtPlayerStatus.Height = txtPlayerStatus.PreferredHeight
            txtElapsedTime.Height = txtElapsedTime.PreferredHeight
        End If

        statusY = rfraPlaybackW.Top + CInt(rfraPlaybackW.Height / 2) - CInt(txtPlayerStatus.Height / 2)

        txtPlayerStatus.Location = New Point(fraPlayback.Width - 192 - PLAYER_PANEL_HEIGHT - txtPlayerStatus.Width, statusY)

        lblPlayerStatus.Location = New Point(txtPlayerStatus.Left - lblPlayerStatus.Width, statusY)
        lblElapsedTime.Location = New Point(MENUBAR_PLUS_TOOLBAR_HEIGHT, statusY)
        txtElapsedTime.Location = New Point(lblElapsedTime.Left + lblElapsedTime.Width, statusY)

        pnlHide.Location = New Point(VIEW_PANEL_WIDTH, 50)
        pnlHide.Size = New Size(cw - 4 - VIEW_PANEL_WIDTH, ch - 4 - 72 - CHANNEL_PANEL_HEIGHT - PLAYER_PANEL_HEIGHT)

        ' These controls lie inside rfraPlaybackW's area, so they are raised above it after
        ' placement; the last one raised ends on top.
        btnPlay.BringToFront()
        btnPause.BringToFront()
        btnStop.BringToFront()
        txtPlayerStatus.BringToFront()
        lblPlayerStatus.BringToFront()
        lblElapsedTime.BringToFront()
        txtElapsedTime.BringToFront()

    End Sub

End Class
