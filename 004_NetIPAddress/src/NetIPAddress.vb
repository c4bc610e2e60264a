Option Explicit On 

Imports System.ComponentModel

<ToolboxBitmap(GetType(NetIPAddress), "NetIPAddr.bmp")> _
Public Class NetIPAddress
    Inherits System.Windows.Forms.UserControl

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

	End Sub

#Region "Version"


	''' <summary>
	''' Returns a fixed string equal to its DefaultValue, so the property grid never shows it as
	''' changed.
	''' </summary>
	<Category("Version"), Description("Version of this control."), DefaultValue("1.0.16.*")> _
	Public ReadOnly Property Version() As String
		Get
			Return "1.0.16.*"
		End Get
	End Property

#End Region

#Region "Font Property Methods"

	Public Overrides Property Font() As System.Drawing.Font
		Get
			Font = MyBase.Font
		End Get
		Set(ByVal Value As System.Drawing.Font)
			' resizeControl measures text with the panel's font, so the boxes are sized again
			' after each font change.
			MyBase.Font = Value
			Me.resizeControl()
		End Set
	End Property
#End Region

#Region "ForeColor Property Methods"

	Public Overrides Property ForeColor() As System.Drawing.Color
		Get
			ForeColor = MyBase.ForeColor
		End Get
		Set(ByVal Value As System.Drawing.Color)
			MyBase.ForeColor = Value
			' Pushes the colour to every child, so the boxes, dots and panel match the control
			' even if a child's own colour was set.
			Me.setForeColor(Value)
		End Set
	End Property


#End Region

#Region "BackColor Property Methods"

	Public Overrides Property BackColor() As System.Drawing.Color
		Get
			BackColor = MyBase.BackColor
		End Get
		Set(ByVal Value As System.Drawing.Color)
			MyBase.BackColor = Value
			' Same as ForeColor: every child takes the new background, so the control looks like
			' one field.
			Me.setBackColor(Value)
		End Set
	End Property
#End Region

#Region " myProperties "
	<Category("Appearance"), _
	Description("Four digits each between 0 and 255 separated by ""."" characters.")> _
	Public Property IPAddress() As String

		Get
			' Returns empty only when all four boxes are empty; otherwise it joins all four parts,
			' so boxes holding "10", "", "5", "" give "10..5.".
			If txtDigit1.Text = "" And txtDigit2.Text = "" And txtDigit3.Text = "" And txtDigit4.Text = "" Then
				Return ""
			Else
				Return (txtDigit1.Text & "." & txtDigit2.Text & "." & txtDigit3.Text & "." & txtDigit4.Text)
			End If
		End Get
		Set(ByVal Value As String)
			' Clears mDigits as well as the boxes, so a later Escape cannot bring back an older
			' value.
			If Value = "" Then
				txtDigit1.Text = ""
				txtDigit2.Text = ""
				txtDigit3.Text = ""
				txtDigit4.Text = ""
				mDigits(0) = ""
				mDigits(1) = ""
				mDigits(2) = ""
				mDigits(3) = ""
			Else
				Dim sIPDigits() As String
				Dim sArgument As String
				Dim nArgumentValue, nNumLines As Integer
				Dim i As Integer
				Dim IPDigits() As String
				Dim delimiters(0) As Char
				delimiters(0) = "."c

				sIPDigits = Value.Split(delimiters)
				' nNumLines is the last index of the split array, one less than the part count,
				' and it is capped at 3, so "1.2.3.4.5" uses only "1" to "4", while "1.2" fills
				' two boxes and clears the other two.
				nNumLines = sIPDigits.GetUpperBound(0)
				If nNumLines > 3 Then
					nNumLines = 3 ' consider only the first 3 instances of "."
				End If

				ReDim IPDigits(nNumLines)

				For i = 0 To nNumLines
					sArgument = sIPDigits(i)
					If sArgument = "" Then
						IPDigits(i) = ""
					ElseIf IsNumeric(sArgument) Then
						nArgumentValue = CInt(sArgument)
						If nArgumentValue < 0 Or nArgumentValue > 255 Then
							' Throw exception
							Throw New ArgumentException("Value assigned to the IPAddress " & _
							  "property contained elements that were out of range.")
						Else
							IPDigits(i) = nArgumentValue.ToString()
						End If
					Else
						' Throw Exception
						Throw New ArgumentException("Value assigned to IPAddress " & _
						  "property contained invalid elements.")
					End If
				Next

				' Each box takes its parsed part, or is cleared when the string had fewer parts.
				' mDigits is updated too, so Escape and failed validation return to this set
				' value.
				If nNumLines >= 0 Then
					txtDigit1.Text = IPDigits(0)
					mDigits(0) = IPDigits(0)
				Else
					txtDigit1.Text = ""
					mDigits(0) = ""
				End If

				If nNumLines >= 1 Then
					txtDigit2.Text = IPDigits(1)
					mDigits(1) = IPDigits(1)
				Else
					txtDigit2.Text = ""
					mDigits(1) = ""
				End If

				If nNumLines >= 2 Then
					txtDigit3.Text = IPDigits(2)
					mDigits(2) = IPDigits(2)
				Else
					txtDigit3.Text = ""
					mDigits(2) = ""
				End If

				If nNumLines >= 3 Then
					txtDigit4.Text = IPDigits(3)
					mDigits(3) = IPDigits(3)
				Else
					txtDigit4.Text = ""
					mDigits(3) = ""
				End If

			End If
		End Set
	End Property
#End Region

	''' <summary>
	''' Read by the Enter handler: True selects all text of the box getting focus. Arrow, Home, End
	''' and backspace moves set it False first, so the caret position they set is kept.
	''' </summary>
	Private mbDoSelectAll As Boolean
	''' <summary>
	''' Last accepted text of each box, with index 0 to 3 for txtDigit1 to txtDigit4. It is written
	''' by the IPAddress setter, by Load and by successful validation, and read by Escape and failed
	''' validation.
	''' </summary>
	Private mDigits(3) As String

	''' <summary>
	''' MaxLength 3 makes each box hold at most three characters; the key and text handlers rely on
	''' that when they test for position 3.
	''' </summary>
	Private Sub IPNetAddress_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

		txtDigit1.MaxLength = 3
		txtDigit2.MaxLength = 3
		txtDigit3.MaxLength = 3
		txtDigit4.MaxLength = 3

		txtDigit1.Text = ""
		txtDigit2.Text = ""
		txtDigit3.Text = ""
		txtDigit4.Text = ""
		mDigits(0) = ""
		mDigits(1) = ""
		mDigits(2) = ""
		mDigits(3) = ""

		MyBase.ForeColor = System.Drawing.SystemColors.ControlText
		setForeColor(System.Drawing.SystemColors.ControlText)

		MyBase.BackColor = System.Drawing.SystemColors.Window
		setBackColor(System.Drawing.SystemColors.Window)

		Me.resizeControl()

		mbDoSelectAll = True

	End Sub

	Private Sub setBackColor(ByVal col As System.Drawing.Color)

		txtDigit1.BackColor = col
		txtDigit2.BackColor = col
		txtDigit3.BackColor = col
		txtDigit4.BackColor = col
		lblDot1.BackColor = col
		lblDot2.BackColor = col
		lblDot3.BackColor = col
		pnlIP.BackColor = col

	End Sub

	Private Sub setForeColor(ByVal col As System.Drawing.Color)

		txtDigit1.ForeColor = col
		txtDigit2.ForeColor = col
		txtDigit3.ForeColor = col
		txtDigit4.ForeColor = col
		lblDot1.ForeColor = col
		lblDot2.ForeColor = col
		lblDot3.ForeColor = col
		pnlIP.ForeColor = col

	End Sub

	''' <summary>
	''' Each box is sized to the width of "0000", one character wider than the three it may hold;
	''' each dot label is sized to ".". For example, if "0000" measures 30 by 14 and "." measures 5
	''' by 14, the panel is 30*4+5*3+4 = 139 wide and 14+8 = 22 high. Setting Me.Width and Me.Height
	''' can raise Resize and call this method again; that second pass computes the same sizes.
	''' </summary>
	Private Sub resizeControl()

		Dim sf1, sf2 As SizeF

		Using g As System.Drawing.Graphics = pnlIP.CreateGraphics()
			sf1 = g.MeasureString("0000", pnlIP.Font)
			sf2 = g.MeasureString(".", pnlIP.Font)
		End Using

		txtDigit1.Width = CInt(sf1.Width)
		txtDigit1.Height = CInt(sf1.Height)

		txtDigit2.Width = CInt(sf1.Width)
		txtDigit2.Height = CInt(sf1.Height)

		txtDigit3.Width = CInt(sf1.Width)
		txtDigit3.Height = CInt(sf1.Height)

		txtDigit4.Width = CInt(sf1.Width)
		txtDigit4.Height = CInt(sf1.Height)

		lblDot1.Width = CInt(sf2.Width)
		lblDot1.Height = CInt(sf2.Height)

		lblDot2.Width = CInt(sf2.Width)
		lblDot2.Height = CInt(sf2.Height)

		lblDot3.Width = CInt(sf2.Width)
		lblDot3.Height = CInt(sf2.Height)

		pnlIP.Top = 0
		pnlIP.Left = 0
		pnlIP.Height = CInt(sf1.Height) + 4 + 2 + 2 '  2 extra for border
		pnlIP.Width = CInt(sf1.Width) * 4 + CInt(sf2.Width) * 3 + 4

		Me.Width = pnlIP.Width
		Me.Height = pnlIP.Height

		' Each Left is built from the previous control's Left and Width, so these assignments must
		' keep this left-to-right order.
		txtDigit1.Top = 2
		txtDigit1.Left = 0

		lblDot1.Top = 2
		lblDot1.Left = txtDigit1.Left + txtDigit1.Width

		txtDigit2.Top = 2
		txtDigit2.Left = lblDot1.Left + lblDot1.Width

		lblDot2.Top = 2
		lblDot2.Left = txtDigit2.Left + txtDigit2.Width

		txtDigit3.Top = 2
		txtDigit3.Left = lblDot2.Left + lblDot2.Width

		lblDot3.Top = 2
		lblDot3.Left = txtDigit3.Left + txtDigit3.Width

		txtDigit4.Top = 2
		txtDigit4.Left = lblDot3.Left + lblDot3.Width

	End Sub

	Private Sub IPNetAddress_Resize( _
	  ByVal sender As Object, _
	  ByVal e As System.EventArgs) Handles MyBase.Resize

		resizeControl()

	End Sub

	''' <summary>
	''' Right or Down moves to the next box only when the caret is at the end of the text; Left or
	''' Up moves to the previous box only when the caret is at the start. There is no Right case for
	''' txtDigit4 and no Left case for txtDigit1, so focus never wraps. Home and End jump to the
	''' first or last box from any box.
	''' </summary>
	Private Sub txtDigit_KeyDown( _
	  ByVal sender As Object, _
	  ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDigit1.KeyDown, txtDigit2.KeyDown, txtDigit3.KeyDown, txtDigit4.KeyDown

		' Handle RightArrow, LeftArrow, Home and End keys

		Dim sControl As String

		Select Case e.KeyValue

			Case Keys.Right, Keys.Down
				' Routing goes by each box's Name, so renaming a text box in the designer stops
				' these cases from matching.
				sControl = DirectCast(sender, TextBox).Name
				Select Case (sControl)

					Case "txtDigit1"
						If txtDigit1.SelectionStart = txtDigit1.Text.Length Then
							' move the cursor to the beginning of the next control
							txtDigit2.SelectionStart = 0
							txtDigit2.SelectionLength = 0
							mbDoSelectAll = False
							txtDigit2.Focus()
						End If

					Case "txtDigit2"
						If txtDigit2.SelectionStart = txtDigit2.Text.Length Then
							' move the cursor to the beginning of the next control
							txtDigit3.SelectionStart = 0
							txtDigit3.SelectionLength = 0
							mbDoSelectAll = False
							txtDigit3.Focus()
						End If

					Case "txtDigit3"
						If txtDigit3.SelectionStart = txtDigit3.Text.Length Then
							' move the cursor to the beginning of the next control
							txtDigit4.SelectionStart = 0
							txtDigit4.SelectionLength = 0
							mbDoSelectAll = False
							txtDigit4.Focus()
						End If

				End Select

			Case Keys.Left, Keys.Up
				sControl = DirectCast(sender, TextBox).Name
				Select Case (sControl)

					Case "txtDigit2"
						If txtDigit2.SelectionStart = 0 Then
							' move the cursor to the end of the previous control
							txtDigit1.SelectionStart = txtDigit1.Text.Length
							txtDigit1.SelectionLength = 0
							mbDoSelectAll = False
							txtDigit1.Focus()
						End If
					Case "txtDigit3"
						If txtDigit3.SelectionStart = 0 Then
							' move the cursor to the end of the previous control
							txtDigit2.SelectionStart = txtDigit2.Text.Length
							txtDigit2.SelectionLength = 0
							mbDoSelectAll = False
							txtDigit2.Focus()
						End If
					Case "txtDigit4"
						If txtDigit4.SelectionStart = 0 Then
							' move the cursor to the end of the previous control
							txtDigit3.SelectionStart = txtDigit3.Text.Length
							txtDigit3.SelectionLength = 0
							mbDoSelectAll = False
							txtDigit3.Focus()
						End If
				End Select

			Case Keys.End
				txtDigit4.SelectionStart = txtDigit4.Text.Length
				txtDigit4.SelectionLength = 0
				mbDoSelectAll = False
				txtDigit4.Focus()

			Case Keys.Home
				txtDigit1.SelectionStart = 0
				txtDigit1.SelectionLength = 0
				mbDoSelectAll = False
				txtDigit1.Focus()

		End Select

	End Sub

	Private Sub txtDigit_KeyPress( _
	  ByVal sender As Object, _
	  ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDigit1.KeyPress, txtDigit2.KeyPress, txtDigit3.KeyPress, txtDigit4.KeyPress

		' Handle numbers, period, backspace, escape

		Dim sControl As String

		' A digit, period or space typed with the caret at position 3 moves to the next box and is
		' swallowed, not carried over. txtDigit4 has no case here, so its MaxLength stops the
		' input instead.
		If (e.KeyChar >= "0"c And e.KeyChar <= "9"c) Or (e.KeyChar = "."c) Or (e.KeyChar = " "c) Then

			sControl = DirectCast(sender, TextBox).Name
			Select Case (sControl)
				Case "txtDigit1"
					If txtDigit1.SelectionStart = 3 Then
						mbDoSelectAll = True
						txtDigit2.Focus()
						e.Handled = True
					End If
				Case "txtDigit2"
					If txtDigit2.SelectionStart = 3 Then
						mbDoSelectAll = True
						txtDigit3.Focus()
						e.Handled = True
					End If
				Case "txtDigit3"
					If txtDigit3.SelectionStart = 3 Then
						mbDoSelectAll = True
						txtDigit4.Focus()
						e.Handled = True
					End If

			End Select

		End If

		' Only non-digits are handled below. Digits fall through unhandled and are typed into the
		' box as usual.
		If Not (e.Handled) Then
			Select Case e.KeyChar
				Case Is < "0"c, Is > "9"c
					Select Case e.KeyChar
						' A period moves to the next box; in txtDigit4 nothing matches, so it is
						' only swallowed.
						Case "."c
							sControl = DirectCast(sender, TextBox).Name
							Select Case (sControl)

								Case "txtDigit1"
									mbDoSelectAll = True
									txtDigit2.Focus()
								Case "txtDigit2"
									mbDoSelectAll = True
									txtDigit3.Focus()
								Case "txtDigit3"
									mbDoSelectAll = True
									txtDigit4.Focus()

							End Select
							e.Handled = True
						' Backspace in an empty txtDigit2 to txtDigit4 deletes the last character
						' of the previous box and moves there. For example, "192" followed by an
						' empty box becomes "19", with the caret at its end. The key is not marked
						' handled, but the empty box has nothing to delete.
						Case Chr(8) ' backspace char
							sControl = DirectCast(sender, TextBox).Name
							Select Case sControl

								Case "txtDigit2"
									If txtDigit2.Text.Length = 0 Then
										If txtDigit1.Text.Length > 0 Then
											txtDigit1.SelectionStart = txtDigit1.Text.Length - 1
											txtDigit1.SelectionLength = 1
											txtDigit1.SelectedText = ""
										End If
										mbDoSelectAll = False
										txtDigit1.Focus()
									End If

								Case "txtDigit3"
									If txtDigit3.Text.Length = 0 Then
										If txtDigit2.Text.Length > 0 Then
											txtDigit2.SelectionStart = txtDigit2.Text.Length - 1
											txtDigit2.SelectionLength = 1
											txtDigit2.SelectedText = ""
										End If
										mbDoSelectAll = False
										txtDigit2.Focus()
									End If

								Case "txtDigit4"
									If txtDigit4.Text.Length = 0 Then
										If txtDigit3.Text.Length > 0 Then
											txtDigit3.SelectionStart = txtDigit3.Text.Length - 1
											txtDigit3.SelectionLength = 1
											txtDigit3.SelectedText = ""
										End If
										mbDoSelectAll = False
										txtDigit3.Focus()
									End If
							End Select

						Case Chr(27) ' escape char
							sControl = DirectCast(sender, TextBox).Name

							Select Case sControl
								Case "txtDigit1"
									' Escape reverts only the current box to its last accepted
									' text and selects it for retyping.
									txtDigit1.Text = mDigits(0)
									txtDigit1.SelectAll()
								Case "txtDigit2"
									txtDigit2.Text = mDigits(1)
									txtDigit2.SelectAll()
								Case "txtDigit3"
									txtDigit3.Text = mDigits(2)
									txtDigit3.SelectAll()
								Case "txtDigit4"
									txtDigit4.Text = mDigits(3)
									txtDigit4.SelectAll()
							End Select

							e.Handled = True
						' Any other non-digit, including space, is discarded.
						Case Else
							e.Handled = True
					End Select

			End Select
		End If

	End Sub

	Private Sub txtDigit_TextChanged( _
	  ByVal sender As Object, _
	  ByVal e As System.EventArgs) Handles txtDigit1.TextChanged, txtDigit2.TextChanged, txtDigit3.TextChanged, txtDigit4.TextChanged

		Dim sControl As String

		sControl = DirectCast(sender, TextBox).Name
		Select Case (sControl)
			Case "txtDigit1"
				' Jumps only when the box is full and the caret is at the end, so replacing a
				' middle digit of a full box does not move focus.
				If txtDigit1.Text.Length() = 3 And txtDigit1.SelectionStart = 3 Then	' sender.selectionstart is the cursor insertion point where text is entered
					mbDoSelectAll = True
					txtDigit2.Focus()
				End If

			Case "txtDigit2"
				If txtDigit2.Text.Length() = 3 And txtDigit2.SelectionStart = 3 Then	' sender.selectionstart is the cursor insertion point where text is entered
					mbDoSelectAll = True
					txtDigit3.Focus()
				End If

			Case "txtDigit3"
				If txtDigit3.Text.Length() = 3 And txtDigit3.SelectionStart = 3 Then
					mbDoSelectAll = True
					txtDigit4.Focus()
				End If

		End Select

	End Sub

	''' <summary>
	''' The select-all choice applies only to the move that set the flag; the flag is then reset to
	''' True, so a later Tab or click selects the text again.
	''' </summary>
	Private Sub txtDigit1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDigit1.Enter, txtDigit2.Enter, txtDigit3.Enter, txtDigit4.Enter

		Dim sControl As String

		sControl = DirectCast(sender, TextBox).Name

		Select Case sControl
			Case "txtDigit1"
				If mbDoSelectAll Then
					txtDigit1.SelectAll()
				End If
			Case "txtDigit2"
				If mbDoSelectAll Then
					txtDigit2.SelectAll()
				End If
			Case "txtDigit3"
				If mbDoSelectAll Then
					txtDigit3.SelectAll()
				End If
			Case "txtDigit4"
				If mbDoSelectAll Then
					txtDigit4.SelectAll()
				End If
		End Select

		mbDoSelectAll = True

	End Sub

	''' <summary>
	''' The pattern needs at least one digit, so an empty box fails too. On failure the message is
	''' shown, the box goes back to mDigits and Cancel keeps focus in it. For example, "300" shows
	''' the message and then reverts. On success the text is kept as typed, so "007" stays "007"
	''' here, while the IPAddress setter would store "7".
	''' </summary>
	Private Sub txtDigit1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDigit1.Validating

		If Not (System.Text.RegularExpressions.Regex.IsMatch(txtDigit1.Text, "^[0-9]+$")) Then
			MsgBox(txtDigit1.Text & " is not a valid entry.  " & _
			  "Please enter a value between 0 and 255.", MsgBoxStyle.Exclamation, "Error")
			txtDigit1.Text = mDigits(0)
			txtDigit1.SelectAll()
			e.Cancel = True
		ElseIf CInt(txtDigit1.Text) > 255 Or CInt(txtDigit1.Text) < 0 Then
			MsgBox(txtDigit1.Text & " is not a valid entry.  " & _
			  "Please enter a value between 0 and 255.", MsgBoxStyle.Exclamation, "Error")
			txtDigit1.Text = mDigits(0)
			txtDigit1.SelectAll()
			e.Cancel = True
		Else
			mDigits(0) = txtDigit1.Text
			e.Cancel = False
		End If

	End Sub

	''' <summary>
	''' Same check as txtDigit1_Validating, using mDigits(1) for the second box.
	''' </summary>
	Private Sub txtDigit2_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDigit2.Validating

		If Not (System.Text.RegularExpressions.Regex.IsMatch(txtDigit2.Text, "^[0-9]+$")) Then
			MsgBox(txtDigit2.Text & " is not a valid entry.  " & _
			  "Please enter a value between 0 and 255.", MsgBoxStyle.Exclamation, "Error")
			txtDigit2.Text = mDigits(1)
			txtDigit2.SelectAll()
			e.Cancel = True
		ElseIf CInt(txtDigit2.Text) > 255 Or CInt(txtDigit2.Text) < 0 Then
			MsgBox(txtDigit2.Text & " is not a valid entry.  " & _
			  "Please enter a value between 0 and 255.", MsgBoxStyle.Exclamation, "Error")
			txtDigit2.Text = mDigits(1)
			txtDigit2.SelectAll()
			e.Cancel = True
		Else
			mDigits(1) = txtDigit2.Text
			e.Cancel = False
		End If

	End Sub

	''' <summary>
	''' Same check as txtDigit1_Validating, using mDigits(2) for the third box.
	''' </summary>
	Private Sub txtDigit3_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDigit3.Validating

		If Not (System.Text.RegularExpressions.Regex.IsMatch(txtDigit3.Text, "^[0-9]+$")) Then
			MsgBox(txtDigit3.Text & " is not a valid entry.  " & _
			  "Please enter a value between 0 and 255.", MsgBoxStyle.Exclamation, "Error")
			txtDigit3.Text = mDigits(2)
			txtDigit3.SelectAll()
			e.Cancel = True
		ElseIf CInt(txtDigit3.Text) > 255 Or CInt(txtDigit3.Text) < 0 Then
			MsgBox(txtDigit3.Text & " is not a valid entry.  " & _
			  "Please enter a value between 0 and 255.", MsgBoxStyle.Exclamation, "Error")
			txtDigit3.Text = mDigits(2)
			txtDigit3.SelectAll()
			e.Cancel = True
		Else
			mDigits(2) = txtDigit3.Text
			e.Cancel = False
		End If

	End Sub

	''' <summary>
	''' Same check as txtDigit1_Validating, using mDigits(3) for the fourth box.
	''' </summary>
	Private Sub txtDigit4_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDigit4.Validating

		If Not (System.Text.RegularExpressions.Regex.IsMatch(txtDigit4.Text, "^[0-9]+$")) Then
			MsgBox(txtDigit4.Text & " is not a valid entry.  " & _
			  "Please enter a value between 0 and 255.", MsgBoxStyle.Exclamation, "Error")
			txtDigit4.Text = mDigits(3)
			txtDigit4.SelectAll()
			e.Cancel = True
		ElseIf CInt(txtDigit4.Text) > 255 Or CInt(txtDigit4.Text) < 0 Then
			MsgBox(txtDigit4.Text & " is not a valid entry.  " & _
			  "Please enter a value between 0 and 255.", MsgBoxStyle.Exclamation, "Error")
			txtDigit4.Text = mDigits(3)
			txtDigit4.SelectAll()
			e.Cancel = True
		Else
			mDigits(3) = txtDigit4.Text
			e.Cancel = False
		End If

	End Sub

End Class
