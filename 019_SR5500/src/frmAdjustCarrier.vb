' Lets the user set one channel's carrier frequency, either directly or by choosing a band class
' and channel number. On load the TestAssistant entry for APIInterface.UnitNum is copied into a
' private clsTestManager, and RefreshForm fills the combos and text boxes from that working copy.
' Radio buttons, combo selections and text-box edits update the copy, then re-run RefreshForm and
' EnableOKButton. m_bSetEnable is cleared while controls are repopulated, so handlers that check
' it ignore changes made by the code itself. OK validates the text boxes, writes the frequency
' through the API, mirrors channel 0 onto channel 1 in diversity configurations, and copies the
' working object back.
#Region "Imports block"
Option Explicit On
Option Strict On

Imports SR5500.clsTestAsstBase.RFFreqBand
Imports SR5500.Utilities
#End Region
Public Class frmAdjustCarrier
    ''' <summary>
    ''' The initializer runs once, when the form is constructed, so later changes to
    ''' MainMod.APIInterface are not seen here; CheckFreqRange reads MainMod.APIInterface directly
    ''' instead.
    ''' </summary>
    Private ReadOnly Property APIInterface As APIInterface = MainMod.APIInterface

	''' <summary>
	''' The channel index is zero-based, as the titles add 1 to it. The window title is set in Load,
	''' not here.
	''' </summary>
	Public Sub New(ByVal iChanIndex As Integer, ByVal objHardwareManager As clsHardwareManager, ByVal iUnitNum As Integer)
		
		MyBase.New()
		
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		
		'Add any initialization after the InitializeComponent() call
		m_HardwareManager = objHardwareManager
        m_iUnitNum = iUnitNum
        m_iChanIndex = iChanIndex
		
	End Sub

    Public Property ChannelIndex() As Integer
		Get
			Return m_iChanIndex
		End Get
		Set(ByVal Value As Integer)
			m_iChanIndex = Value
			' Unlike Load, this title never includes the unit number.
			Text = "Channel " & (m_iChanIndex + 1).ToString & " Adjust Carrier Frequency"
		End Set
	End Property

	''' <summary>
	''' RFChanRanges returns a flat list of inclusive pairs (low, high, low, high...). Only the lows
	''' are offered, so the combo lists range start values; for {1, 10, 20, 30} the items are "1"
	''' and "20".
	''' </summary>
	Private Sub ConvertChanRangeToCombo(ByVal cmbComboBox As System.Windows.Forms.ComboBox)
		Dim i As Integer
		Dim List As New ArrayList
		
		List = m_objTestManager.RFChanRanges(m_iChanIndex)
		cmbComboBox.Items.Clear()
		For i = 0 To List.Count - 1 Step 2
			cmbComboBox.Items.Add(CStr(List.Item(i)))
		Next
	End Sub
	
	''' <summary>
	''' Combo position equals band index, which RefreshForm and cmbBC_SelectionChangeCommitted rely
	''' on. A Nothing list leaves the combo empty.
	''' </summary>
	Private Sub FillBandClass()
		Dim tempList As ArrayList
		Dim lIndex As Integer
		
		tempList = CType(m_objTestManager.BandClassList(), ArrayList)
		cmbBC.Items.Clear()
		
		If Not tempList Is Nothing Then
			cmbBC.BeginUpdate()
			For lIndex = 0 To tempList.Count - 1
				cmbBC.Items.Add((tempList.Item(lIndex)))
			Next
			cmbBC.EndUpdate()
		End If
		
	End Sub
	
	Private Sub RefreshForm()
		Dim bForceCrFreq As Boolean
		
		bForceCrFreq = False
		m_bSetEnable = False
		
		'Show band class
		FillBandClass()
		
		' The default indexer holds the channel's band index, with -1 meaning unknown. "Unknown"
		' is inserted at position 0 only in that case, so in the Else branch positions still match
		' band indices.
		If m_objTestManager(m_iChanIndex) = -1 Then
			cmbBC.Items.Insert(0, "Unknown")
			cmbBC.SelectedIndex = 0
			bForceCrFreq = True
		Else
			cmbBC.SelectedIndex = m_objTestManager(m_iChanIndex)
		End If
		
		' Set up the channel combo if the upper band is selected
		If m_objTestManager.RFFreqMode = clsTestAsstBase.RFFreqBand.UpperBand Then
			'Set up Chan combo
			txtChan.Visible = False
			cmbChan.Visible = True
			'set up Chan ranges
			ConvertChanRangeToCombo(cmbChan)
			'Show chan
			If m_objTestManager.ChanNumber(m_iChanIndex) = -1 Then
				cmbChan.Items.Insert(0, "Unknown")
				cmbChan.SelectedIndex = 0
				txtChan.Text = "Unknown"
				bForceCrFreq = True
			Else
				' FindStringExact gives -1 when the stored number is not a range start, which
				' leaves the combo with no selection.
				cmbChan.SelectedIndex = cmbChan.FindStringExact(CStr(m_objTestManager.ChanNumber(m_iChanIndex)))
			End If
		Else
			txtChan.Visible = True
			cmbChan.Visible = False
			'Show chan
			If m_objTestManager.ChanNumber(m_iChanIndex) = -1 Then
				txtChan.Text = "Unknown"
				bForceCrFreq = True
			Else
				txtChan.Text = m_objTestManager.ChanNumber(m_iChanIndex).ToString
			End If
		End If
		
		'Show carrier freq
		txtFreq.Text = m_objTestManager.CarrierFreq(m_iChanIndex).ToString
		
		'We force enable on 1x
		If m_objTestManager.Technology = clsTestAsstBase.TechMode.C1xMode Then
			optFreq.Checked = True
		ElseIf bForceCrFreq Then
			optFreq.Checked = True
		Else
			optBand.Checked = True
		End If
		
		' Handlers are re-armed only after every control has its final value.
		m_bSetEnable = True
		
	End Sub
	
	''' <summary>
	''' On 1x all band controls are disabled. Otherwise only the chosen mode's controls are enabled,
	''' and the channel controls become enabled only once a real band is selected.
	''' </summary>
	Private Sub optSelect()
		'Set enables for group members
		
		' We force enable on 1x
		If m_objTestManager.Technology = clsTestAsstBase.TechMode.C1xMode Then
			optBand.Enabled = False
			lblBC.Enabled = False
			cmbBC.Enabled = False
			lblChan.Enabled = False
			txtChan.Enabled = False
			cmbChan.Enabled = False
			optFreq.Checked = True
		Else
			If optBand.Checked = True Then
				lblFreq.Enabled = False
				txtFreq.Enabled = False
				
				lblBC.Enabled = True
				cmbBC.Enabled = True
				
				If cmbBC.Text <> "Unknown" Then
					lblChan.Enabled = True
					If txtChan.Visible Then
						txtChan.Enabled = True
					Else
						cmbChan.Enabled = True
					End If
				End If
			Else
				lblFreq.Enabled = True
				txtFreq.Enabled = True
				
				lblBC.Enabled = False
				cmbBC.Enabled = False
				lblChan.Enabled = False
				If txtChan.Visible Then
					txtChan.Enabled = False
				Else
					cmbChan.Enabled = False
				End If
			End If
		End If
		
		'Check if ok should be enabled.
		EnableOKButton()
	End Sub
	
	''' <summary>
	''' Uses silent checks (bDispMsg False) because this runs on every text change. In band mode a
	''' typed channel must fall in a range, while a combo channel only needs to be something other
	''' than "Unknown". A conversion error inside the checks is shown as a plain message.
	''' </summary>
	Private Sub EnableOKButton()
		Try
			If optBand.Checked = True Then
				If cmbBC.Text <> "Unknown" Then
					If txtChan.Visible Then
						If txtChan.Text <> "Unknown" Then
							If CheckChanRange(txtChan.Text, False) Then
								cmdOK.Enabled = True
							Else
								cmdOK.Enabled = False
							End If
						Else
							cmdOK.Enabled = False
						End If
					Else
						If cmbChan.Text <> "Unknown" Then
							cmdOK.Enabled = True
						Else
							cmdOK.Enabled = False
						End If
					End If
				Else
					cmdOK.Enabled = False
				End If
			ElseIf optFreq.Checked = True Then
				If txtFreq.Text <> "" Then
					If CheckFreqRange(txtFreq.Text, False) Then
						cmdOK.Enabled = True
					Else
						cmdOK.Enabled = False
					End If
				Else
					cmdOK.Enabled = False
				End If
			End If
		Catch ex As Exception
            ' Don't do ErrorMsg for a simple internal error display.
            MsgBox(ex.Message)
        End Try
	End Sub
	
#Region "Textbox verification functions"
	''' <summary>
	''' Formatting 0.0 with "0.0" in the current culture and taking the second character gives the
	''' locale's decimal separator, for example "." or ",".
	''' </summary>
	Dim DecimalChar As Char = Strings.Format(0.0, "0.0").Chars(1)
    ''' <summary>
    ''' Holds the working copy. Edits stay here until OK copies it back, and Cancel discards them.
    ''' </summary>
    Public m_objTestManager As New clsTestManager
	
	Private m_bSetEnable As Boolean
	Private m_iChanIndex As Integer
	Private m_CurrTextbox As System.Windows.Forms.TextBox
	''' <summary>
	''' Holds the text a box had when it was entered. It is restored when validation fails and
	''' compared on Leave to decide whether to validate.
	''' </summary>
	Private tmpTxt As String
	''' <summary>
	''' Makes only the first click after entering a box select all of its text.
	''' </summary>
	Private tmpTxtInitMouseDown As Boolean = False
	Private m_HardwareManager As clsHardwareManager
	''' <summary>
	''' Is False while a combo's list is dropped down, so the Enter that picks an item does not also
	''' press OK. It is reset after the next key press.
	''' </summary>
	Private m_dropDownFlag As Boolean = True
    Private m_iUnitNum As Integer
	
	''' <summary>
	''' Pairs are inclusive. With ranges {1, 799, 1000, 1023}, "800" fails and "1000" passes. An
	''' empty value returns False; its message then lists no ranges, because the list was never
	''' loaded.
	''' </summary>
	Private Function CheckChanRange(ByVal sValue As String, ByVal bDispMsg As Boolean) As Boolean
		Dim List As New ArrayList
		Dim i As Integer
		Dim sTemp As String
		
		If sValue <> "" Then
			'set up Chan ranges
			List = m_objTestManager.RFChanRanges(m_iChanIndex)
			For i = 0 To List.Count - 1 Step 2
				If CDbl(sValue) >= CDbl(List.Item(i)) And CDbl(sValue) <= CDbl(List.Item(i + 1)) Then
					CheckChanRange = True
					Exit Function
				End If
			Next
		End If
		If bDispMsg Then
			sTemp = "The value: " & sValue & " is out of range.  The following ranges are valid:" & vbCrLf
			For i = 0 To List.Count - 1 Step 2
				sTemp = sTemp & CStr(List.Item(i)) & " to " & CStr(List.Item(i + 1)) & vbCrLf
			Next
			MsgBox(sTemp)
		End If
		CheckChanRange = False
	End Function
	
	''' <summary>
	''' The API fills parallel arrays of inclusive low and high bounds for this channel, and the
	''' value passes if it lies within any pair. An empty value returns False without a message.
	''' </summary>
	Private Function CheckFreqRange(ByVal sValue As String, ByVal bDispMsg As Boolean) As Boolean
		Dim dValue As Double
		Dim i As Integer
		Dim sTemp As String
		Dim dLow() As Double, dHi() As Double
		
		If sValue <> "" Then
			Try
				dValue = CDbl(sValue)
			Catch ex As Exception
				' A value that will not convert returns False, the function's default, and reports
				' an error only when messages are asked for.
				If bDispMsg Then Utilities.MiroriaErrorMessage(m_iUnitNum, ex.Message, False, "", "")
				Exit Function
			End Try
            MainMod.APIInterface.GetChannelParameterRanges("ChanCarrierFreq", m_iChanIndex, dLow, dHi, -1)
			If dLow Is Nothing Or dHi Is Nothing Then
                MsgBox("frmAdjustCarrier.CheckFreqRange: Internal error: API returned empty ranges.  Couldn't verify range of value.")
				CheckFreqRange = False
				Exit Function
			End If
			For i = 0 To dLow.GetUpperBound(0)
				If CDbl(sValue) >= dLow(i) And CDbl(sValue) <= dHi(i) Then
					CheckFreqRange = True
					Exit Function
				End If
			Next
			If bDispMsg Then
				sTemp = "The value: " & sValue & " is out of range.  The following ranges are valid:" & vbCrLf
				For i = 0 To dLow.GetUpperBound(0)
					' Bounds are shown with the parameter's own format string.
					sTemp = sTemp & dLow(i).ToString(APIConst.GetFormatString("ChanCarrierFreq")) & " to " & dHi(i).ToString(APIConst.GetFormatString("ChanCarrierFreq")) & vbCrLf
				Next
				MsgBox(sTemp)
			End If
		End If
		CheckFreqRange = False
	End Function
#End Region
	
	Private Sub frmAdjustCarrier_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		
		Try
			CenterToScreen()
			
			' The unit number appears in the title only when more than one unit exists.
			If NumberOfUnits = 1 Then
				Text = "Channel " & (m_iChanIndex + 1).ToString & " Adjust Carrier Frequency"
			Else
				Text = "Unit " & (m_iUnitNum + 1).ToString & " (Channel " & (m_iChanIndex + 1).ToString & ")" & " Adjust Carrier Frequency"
			End If
			
			'Load the global TA object with current chan number, for
			'later use
			m_objTestManager.CopyFrom(TestAssistant(APIInterface.UnitNum))
			
			' Must come after CopyFrom, because RefreshForm reads only the working copy.
			RefreshForm()
		Catch ex As Exception
            Utilities.MiroriaErrorMessage(Me.m_iUnitNum, ex.Message, True, ex.ToString, "")
		End Try
	End Sub
	
	''' <summary>
	''' CheckedChanged also fires on the button being unchecked. Filtering to Checked runs optSelect
	''' once per switch.
	''' </summary>
	Private Sub optBand_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optBand.CheckedChanged
		
		If optBand.Checked Then
			optSelect()
		End If
	End Sub
	
	Private Sub optFreq_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optFreq.CheckedChanged
		
		If optFreq.Checked Then
			optSelect()
		End If
	End Sub
	
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		Dim BandIndex As Integer
		Dim ChanNumb As String
		Dim bUsingBand As Boolean = False
		
		' Captured before validation, because a successful txtFreq validation resets the band and
		' channel controls to "Unknown".
		BandIndex = CInt(cmbBC.SelectedIndex)
		ChanNumb = CStr(txtChan.Text)
		If optBand.Checked = True Then
			bUsingBand = True
		End If
		
		Trace(m_iUnitNum, True, "GUI: frmAdjustCarrier.cmdOK.Click event fired.", TraceLevels.Medium)
		
		' txtFreq is validated in both modes. A failure restores the previous text and leaves the
		' form open.
		If ValidateTextbox(txtFreq) = True Then
			If ValidateTextbox(txtChan) = False Then Exit Sub
			' Band and channel are committed in band mode, or in frequency mode when the typed
			' frequency equals the API's current value. For example, band mode with band index 2
			' and channel "384" stores band 2 and channel 384.
			If bUsingBand = True Or CDbl(APIInterface.ChannelParameter("ChanCarrierFreq", m_iChanIndex, -1)) = CDbl(txtFreq.Text) Then
				If ChanNumb <> "Unknown" Then
					m_objTestManager(m_iChanIndex) = BandIndex
					m_objTestManager.ChanNumber(m_iChanIndex) = CInt(ChanNumb)
				End If
			End If
			
			'close the form and set the changes
			Me.Enabled = False
			' The form stays disabled from here until just before Close.
			m_HardwareManager.StopPDPAndUpdateUI_Suite()
			APIInterface.ChannelParameter("ChanCarrierFreq", m_iChanIndex, -1) = txtFreq.Text
			
			' In Rx or Tx diversity, channel 1 takes channel 0's frequency, band and channel
			' number, both in the working copy and in the API.
			If (APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.RxDiversityChannel) Or APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.TxDiversityChannel)) Then
				m_objTestManager.CarrierFreq(1) = m_objTestManager.CarrierFreq(0)
				m_objTestManager(1) = m_objTestManager(0)
				m_objTestManager.ChanNumber(1) = m_objTestManager.ChanNumber(0)
				APIInterface.ChannelParameter("ChanCarrierFreq", 1, -1) = APIInterface.ChannelParameter("ChanCarrierFreq", 0, -1)
			End If
			
			' Comes after the mirroring, so the shared object receives the mirrored channel 1
			' values.
			TestAssistant(APIInterface.UnitNum).CopyFrom(m_objTestManager)

            If (APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.RxDiversityChannel) Or APIInterface.Parameter("FaderChanConfig", -1) = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.TxDiversityChannel)) Then
                MainForm.refreshCh2CarrierFrame()
            End If
			' Mono ignores Close on a disabled form, so the form takes input again first.
			Me.Enabled = True
			Me.Close()
			
		End If
	End Sub
	
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		
		Me.Close()
		
	End Sub
	
	Private Sub cmbBC_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cmbBC.KeyDown
		' Any key except Enter opens the list, leaving Enter for cmb_KeyPress.
		If eventArgs.KeyCode <> System.Windows.Forms.Keys.Enter Then
			cmbBC.DroppedDown = True
		End If
	End Sub
	
	Private Sub cmbBC_SelectionChangeCommitted(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbBC.SelectionChangeCommitted
		' Ignores selections during refresh. "Unknown" is dropped once a real entry is chosen, so
		' the stored index counts only real band entries. RefreshForm then rebuilds every control
		' from the working copy.
		If Not m_bSetEnable Then Exit Sub
		
		'If the "unknown" element is in the combo box...remove it.
		If cmbBC.Items.Item(0).ToString = "Unknown" And cmbBC.SelectedIndex <> 0 Then
			cmbBC.Items.RemoveAt(0)
		End If
		
		If cmbBC.SelectedItem.ToString <> "Unknown" Then
			'Set as current band
			m_objTestManager(m_iChanIndex) = cmbBC.SelectedIndex
			lblChan.Enabled = True
			If txtChan.Visible Then
				txtChan.Enabled = True
			Else
				cmbChan.Enabled = True
			End If
		End If
		
		RefreshForm()
		EnableOKButton()
		
	End Sub
	
	Private Sub cmbChan_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cmbChan.KeyDown
		If eventArgs.KeyCode <> System.Windows.Forms.Keys.Enter Then
			cmbChan.DroppedDown = True
		End If
	End Sub
	
	Private Sub cmbChan_SelectionChangeCommitted(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbChan.SelectionChangeCommitted
		' Follows the same pattern for the channel combo, but stores the selected channel number
		' parsed from its text rather than an index.
		If Not m_bSetEnable Then Exit Sub
		
		'If the "unknown" element is in the combo box...remove it.
		If cmbChan.Items.Item(0).ToString = "Unknown" And cmbChan.SelectedIndex <> 0 Then
			cmbChan.Items.RemoveAt(0)
		End If
		
		If cmbChan.SelectedItem.ToString <> "Unknown" Then
			m_objTestManager.ChanNumber(m_iChanIndex) = CInt(cmbChan.SelectedItem.ToString)
			RefreshForm()
		End If
		
		EnableOKButton()
		
	End Sub
	
	''' <summary>
	''' sender must be one of the two text boxes, because the CType fails otherwise. An accepted
	''' channel is stored and the form refreshed, and "Unknown" is also accepted.
	''' </summary>
	Private Function ValidateTextbox(ByVal sender As Object) As Boolean
		Dim objText As System.Windows.Forms.TextBox
		Dim lVal As Boolean
		
		ValidateTextbox = False
		objText = CType(sender, System.Windows.Forms.TextBox)
		
		lVal = True
		Select Case True
			Case sender Is txtChan
				If objText.Text <> "Unknown" Then
					'Check txtValues range
					If CheckChanRange(objText.Text, True) = False Then
						txtChan.Text = tmpTxt
						ValidateTextbox = False
						Exit Function
					Else
						m_objTestManager.ChanNumber(m_iChanIndex) = CInt(objText.Text)
						ValidateTextbox = True
					End If
				Else
					' "Unknown" is valid too
					ValidateTextbox = True
				End If
				RefreshForm()
			Case sender Is txtFreq
				If CheckFreqRange(objText.Text, True) = False Then
					txtFreq.Text = tmpTxt
					ValidateTextbox = False
					Exit Function
				Else
					Try
						' A directly entered frequency no longer matches the band and channel, so
						' both are marked "Unknown" with the flag cleared, and Leave does not
						' react to these edits.
						m_objTestManager.CarrierFreq(m_iChanIndex) = CDbl(objText.Text)
					Catch
						MsgBox("Converstion to double failed")
					End Try
					m_bSetEnable = False
					
					If CStr(cmbBC.Items.Item(0)) <> "Unknown" Then
						cmbBC.Items.Insert(0, "Unknown")
						cmbBC.SelectedIndex = 0
					End If
					If txtChan.Visible Then
						txtChan.Text = "Unknown"
					Else
						cmbChan.Items.Insert(0, "Unknown")
						cmbChan.SelectedIndex = 0
					End If
					m_bSetEnable = True
					ValidateTextbox = True
				End If
		End Select
	End Function
	
	''' <summary>
	''' Records the entry text for later restore or comparison, and selects it so typing replaces
	''' it.
	''' </summary>
	Private Sub TextBox_Enter(ByVal sender As Object, ByVal eventArgs As EventArgs) Handles txtChan.Enter, txtFreq.Enter
		tmpTxt = CType(sender, System.Windows.Forms.TextBox).Text
		m_CurrTextbox = CType(sender, System.Windows.Forms.TextBox)
		CType(sender, System.Windows.Forms.TextBox).SelectAll()
		tmpTxtInitMouseDown = False
	End Sub
	
	''' <summary>
	''' Digits and backspace pass, and the decimal separator is allowed only in txtFreq and only
	''' once. Escape reselects the text, and every other key is blocked.
	''' </summary>
	Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtChan.KeyPress, txtFreq.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		Dim tmp_str As String
		
		Select Case KeyAscii
			Case 48 To 57 'Ignore if num
			Case Asc(DecimalChar)
				If sender Is txtChan Then eventArgs.Handled = True
				If txtFreq.Text.IndexOf(DecimalChar) <> -1 Then eventArgs.Handled = True
			Case 13
				tmp_str = CType(sender, System.Windows.Forms.TextBox).Text
				ValidateTextbox(sender)
				CType(sender, System.Windows.Forms.TextBox).SelectAll()
				eventArgs.Handled = True
				' OK is pressed only when validation kept the text. If "5000" is out of range and
				' the box held "2000", the text reverts to "2000" and OK is not pressed.
				If tmp_str = CType(sender, System.Windows.Forms.TextBox).Text Then
					cmdOK_Click(cmdOK, New System.EventArgs())
				End If
			Case 8 'Ignore if backspace
			Case 27
				CType(sender, System.Windows.Forms.TextBox).SelectAll()
			Case Else
				eventArgs.Handled = True
		End Select
	End Sub
	Private Sub TextBox_Leave(ByVal sender As Object, ByVal eventArgs As EventArgs) Handles txtChan.Leave, txtFreq.Leave
		' Validates only when the text differs from its value on entry, and never during refresh.
		If Not m_bSetEnable Then Exit Sub
		If tmpTxt <> CType(sender, System.Windows.Forms.TextBox).Text Then
			ValidateTextbox(sender)
		End If
		m_CurrTextbox = Nothing
		tmpTxtInitMouseDown = False
	End Sub
	
	Private Sub TextBox_TextChanged(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles txtChan.TextChanged, txtFreq.TextChanged
		EnableOKButton()
	End Sub
	
	''' <summary>
	''' Later clicks position the caret normally.
	''' </summary>
	Private Sub TextBox_MouseDown(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtChan.MouseDown, txtFreq.MouseDown
		If tmpTxtInitMouseDown Then Exit Sub
		CType(sender, System.Windows.Forms.TextBox).SelectAll()
		tmpTxtInitMouseDown = True
	End Sub
	
	Private Sub rbn_KeyPress(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles optBand.KeyPress, optFreq.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		
		' Enter on either radio button acts as OK.
		If KeyAscii = 13 Then
			cmdOK_Click(cmdOK, New System.EventArgs())
		End If
	End Sub
	
	Private Sub cmb_KeyPress(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbBC.KeyPress, cmbChan.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		If m_dropDownFlag Then
			If KeyAscii = 13 Then
				cmdOK_Click(cmdOK, New System.EventArgs())
			End If
		End If
		m_dropDownFlag = True
	End Sub
	
	Private Sub cmb_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBC.DropDown, cmbChan.DropDown
		m_dropDownFlag = False
	End Sub
    ''' <summary>
    ''' Rebuilds both combos from the working copy, so any uncommitted combo text is replaced by the
    ''' stored values.
    ''' </summary>
    Private Sub cmb_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBC.Leave, cmbChan.Leave
        RefreshForm()
    End Sub
    
End Class
