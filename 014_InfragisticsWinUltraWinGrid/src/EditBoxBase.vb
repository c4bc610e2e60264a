Imports System.ComponentModel
Imports System.Security
Imports System.Security.Permissions

''' <summary>
''' An abstract base class for <see cref="ComboTextBox"/>
''' </summary>
<ToolboxItem(False)> _
   Public MustInherit Class EditBoxBase
       Inherits System.Windows.Forms.TextBox

#Region "Win32"


#Region "Constants"

       Protected Const VK_F4 As Integer = &H73

       Protected Const VK_TAB As Integer = &H9
       Protected Const VK_RETURN As Integer = &HD

       ' Key Down Constants for Navigation
       '
       Protected Const VK_PRIOR As Integer = &H21
       Protected Const VK_NEXT As Integer = &H22
       Protected Const VK_END As Integer = &H23
       Protected Const VK_HOME As Integer = &H24
       Protected Const VK_UP As Integer = &H26
       Protected Const VK_DOWN As Integer = &H28
       Protected Const VK_ESCAPE As Integer = &H1B

       Protected Const WM_KEYDOWN As Integer = &H100
       Protected Const WM_KEYUP As Integer = &H101
       Protected Const WM_CHAR As Integer = &H102

       Protected Const WM_LBUTTONDOWN As Integer = &H201
       Protected Const WM_RBUTTONDOWN As Integer = &H204

       Protected Const VK_RIGHT As Integer = &H27
       Protected Const VK_LEFT As Integer = &H25

#End Region 'Constants


#End Region 'Win32

       ''' <summary>
       ''' Derived boxes report whether their owner's list is open; PreProcessMessage uses this to
       ''' decide who gets Home and End.
       ''' </summary>
       Friend MustOverride ReadOnly Property IsDroppedDown() As Boolean

#Region "Data Members"

       Protected gridControl As UltraGridBase = Nothing

       ' The most recent key character pressed by the user, so that the derived classes
       ' know which keystroke provoked a text change.
       '
       Private lastKeyChar As Char = ChrW(0)

       Private autoEditModeActive As Boolean = False

       Private autoSizeEditValue As Boolean = False

       ' The character of a key that was handled on key down, so that its WM_CHAR can be eaten.
       '
       Private handledKeyChar As Char = ChrW(0)

#End Region 'Data Members

#Region "Constructor"

       ''' <summary>
       ''' Constructor for a derived ComboTextBox
       ''' </summary>
	''' <param name="gridControl">The UltraGrid object that will own this object</param>
	''' <exception cref="ArgumentNullException">
	''' Thrown when the "gridControl" object parameter is null or Nothing.
	''' </exception>
       Friend Sub New(ByVal gridControl As UltraGridBase)

		If gridControl Is Nothing Then
			Throw New ArgumentNullException(Infragistics.Shared.StringResources.GetString("LE_ArgumentNullException_123"), Infragistics.Shared.StringResources.GetString("LE_ArgumentNullException_326"))
		End If

		' Every key and click forwarding below goes through gridControl, which the check above
		' makes non-Nothing.
		Me.gridControl = gridControl

           ' To turn off borders within the cell, set the BorderStyle to Border.None. The combo cell should only have borders
           ' on the UIElement that represents it.
           Me.BorderStyle = System.Windows.Forms.BorderStyle.None
           Me.HideSelection = True
           ' Turning AutoSize off keeps the height from snapping to the font, so AutoSizeToText
           ' can set both dimensions.
           Me.AutoSize = False
       End Sub

       ''' <summary>
       ''' Overrides base implementation to select the text in the text box.
       ''' </summary>
       ''' <param name="e"></param>
       Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
           MyBase.OnGotFocus(e)

           ' for Combo even if the text is set to change the text stays selected

           Me.SelectionStart = 0
           ' Selecting everything on focus makes the first typed character replace the whole
           ' value.
           Me.SelectionLength = Me.Text.Length
       End Sub


       Protected Overrides Sub WndProc(ByRef msg As System.Windows.Forms.Message)


           ' If a mouse button goes down over the text box while it does not
           ' have the focus, set the focus to the text box ourselves and do
           ' not pass the message along.

           If msg.Msg = WM_LBUTTONDOWN AndAlso Not Me.Focused Then
               ' The click is not passed on, so the native edit never places a caret that would
               ' collapse the selection made in OnGotFocus. The first click only focuses.
               Try
				' set focus to the combo's text box
				'
				If Infragistics.Shared.DisposableObject.HasSamePublicKey( Me.GetType() ) Then
					Dim uip As New UIPermission(UIPermissionWindow.AllWindows)
					uip.Assert()
				End If

                   Me.Focus()
               Catch
                   ' do nothing
               End Try
               ' do not pass this along (just as set focus)
               Return

           ElseIf msg.Msg = WM_RBUTTONDOWN AndAlso Not Me.Focused AndAlso System.Windows.Forms.SystemInformation.MouseButtonsSwapped Then
               ' The right button is handled only when the buttons are swapped, that is, when it
               ' acts as the primary button.
               Try
				' set focus to the combo's text box
				'
				If Infragistics.Shared.DisposableObject.HasSamePublicKey( Me.GetType() ) Then
					Dim uip As New UIPermission(UIPermissionWindow.AllWindows)
					uip.Assert()
				End If

                   Me.Focus()
               Catch
                   ' do nothing
               End Try

               ' do not pass this along (just as set focus)
               Return

           End If

           MyBase.WndProc(msg)

       End Sub

#End Region 'Constructor

#Region "AutoSizeEdit"

       ''' <summary>
       ''' Indicates whether the edit control should automatically resize itself (within the bounds of the cell)
       ''' as the text being edited exceeds the current size of the control.
       ''' </summary>
       Public Property AutoSizeEdit() As Boolean
           Get
               Return Me.autoSizeEditValue
           End Get

           Set(ByVal Value As Boolean)

               If Value <> Me.autoSizeEditValue Then
                   Me.autoSizeEditValue = Value

               End If
           End Set
       End Property


#Region "InAutoEditMode"

       Friend Property InAutoEditMode() As Boolean
           Get
               Return Me.autoEditModeActive
           End Get
           Set(ByVal Value As Boolean)
               If Value <> Me.autoEditModeActive Then
                   Me.autoEditModeActive = Value
               End If
           End Set
       End Property

       Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
           Dim grid As UltraGrid = TryCast(Me.gridControl, UltraGrid)
           If grid IsNot Nothing Then
               grid.OnClickHelper(e)
           End If

           MyBase.OnClick(e)
       End Sub

       Protected Overrides Sub OnDoubleClick(ByVal e As System.EventArgs)
           Dim grid As UltraGrid = TryCast(Me.gridControl, UltraGrid)
           If grid IsNot Nothing Then
               grid.OnDoubleClickHelper(e)
           End If

           MyBase.OnDoubleClick(e)
       End Sub


#End Region

#End Region ' AutoSizeEdit

#Region "AutoSizeToText()"

       ''' <summary>
       ''' Resizes the edit (if necessary) based on the current text
       ''' </summary>
       '''<remarks>
       ''' <p class="body">The edit grows to fit its text but never extends beyond the
       ''' visible portion of the active scroll regions.</p>
       '''</remarks>
       Friend Sub AutoSizeToText()

           ' Capture the current text prior to resizing the textbox because the resize
           ' function uses information derived from the current size.
           '
           Dim currentText As String = Me.Text

           ' Calculate the true right and bottom edges of the visible area of the
           ' active scroll regions.
           '
           Dim borderRight As Integer = gridControl.ActiveColScrollRegion.ClippedExtent + gridControl.ActiveColScrollRegion.Left
           ' Right and bottom limits are the visible extents of the active scroll regions, so the
           ' edit never grows past what is shown.
           Dim borderBottom As Integer = gridControl.ActiveRowScrollRegion.ClippedExtent + gridControl.ActiveRowScrollRegion.Top

           Dim bounds As New Rectangle(Me.Location, Me.Size)

           ' Make the border light so that the size is correct
           '
           Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle

           ' The reference graphics matches the grid's rendering, so measurements agree with how
           ' the grid draws text.
           Dim grx As Graphics = DrawUtility.CreateReferenceGraphics(gridControl)
           ' A 4-pixel allowance for the border. For example, text 100 wide plus a "W" 11 wide
           ' gives 111; if the box is narrower than 115, its width becomes 115.
           Dim w As Integer = 4

           ' Size the textbox horizontally first.
           Dim txtSize As Size = Me.MeasureTextSize(currentText)
           ' One extra "W" leaves room for the next typed character before another resize is
           ' needed.
           txtSize.Width += (grx.MeasureString("W", Me.Font).ToSize()).Width

           If txtSize.Width > (bounds.Width - w) Then
               bounds.Width = txtSize.Width + w
           End If

           ' If after setting the new width, the text box is going to extend beyond the edge of the
           ' viewable portion of the grid, then set the width of the box so that it does not extend
           ' beyond the viewable portion of  the grid.
           '
           If bounds.Right > borderRight Then
               bounds.Width = borderRight - bounds.Left
           End If


           If Me.Multiline Then

               ' Height is measured at the already clamped width, so wrapping matches the final
               ' box.
               txtSize = grx.MeasureString(currentText, Me.Font, bounds.Width).ToSize()

               ' Add one line to the TextBox
               '
               txtSize.Height += grx.MeasureString("W", Me.Font).ToSize().Height + 2

               If txtSize.Height > bounds.Height Then
                   bounds.Height = txtSize.Height + w
               End If

               ' If after setting the new height, the text box is going to extend beyond the edge of the
               ' viewable portion of the grid, then set the height of the box so that it does not extend
               ' beyond the viewable portion of  the grid.
               '
               If bounds.Bottom > borderBottom Then
                   bounds.Height = borderBottom - bounds.Top
               End If
           End If

           grx.Dispose()

           ' Location is reassigned unchanged; the box only grows to the right and downward.
           Me.Location = bounds.Location
           Me.Size = bounds.Size
       End Sub

#End Region ' AutoSizeToText()

       ''' <summary>
       ''' Determines the size of a string for the edit control in this cell and returns
       ''' the pixel measurement of that string 
       ''' </summary>
       ''' <param name="str">The string to be measured for size</param>
       ''' <returns>The size of the string to be measured</returns>
       Friend Function MeasureTextSize(ByVal str As String) As System.Drawing.Size
           ' The grid's rectangle only bounds the layout; the size returned is that of the text,
           ' not of the rectangle.
           Return Me.MeasureTextSizeInBounds(str, New Rectangle(Me.gridControl.Left, Me.gridControl.Top, Me.gridControl.Width, Me.gridControl.Height))

       End Function

	Friend Function MeasureTextSizeInBounds( str As String, rect As Rectangle ) As System.Drawing.Size

		' Nothing or empty text measures as 0 by 0 without creating a graphics object.
		If str Is Nothing OrElse str.Length = 0 Then
			Return New Size( 0, 0 )
		End If

		Dim grx As Graphics = DrawUtility.CreateReferenceGraphics( gridControl )

		' One range covering the whole string, so regions(0) is the bounds of all of it.
		Dim charRanges() As System.Drawing.CharacterRange = New System.Drawing.CharacterRange(0) {New CharacterRange( 0, str.Length )}
		Dim strFmt As New System.Drawing.StringFormat()
		strFmt.SetMeasurableCharacterRanges( charRanges )

		Dim regions() As System.Drawing.Region = grx.MeasureCharacterRanges( str, Me.Font, rect, strFmt )
		Dim r As RectangleF = regions( 0 ).GetBounds( grx )
		regions( 0 ).Dispose()
		strFmt.Dispose()
		grx.Dispose()

		' Fix truncates, so 37.8 by 15.6 becomes 37 by 15.
		Return New Size( CInt( Fix( r.Width ) ), CInt( Fix( r.Height ) ) )
	End Function

#Region "ProcessKeyPreview"

       Protected Function CanEnterAutoEditMode() As Boolean

           ' Blocks completion after Backspace (8), Delete (127, set in OnKeyDown), line feed,
           ' carriage return and Tab. A lastKeyChar of 0, reset on key up, allows it.
           Return (ChrW(8) <> Me.lastKeyChar AndAlso ChrW(127) <> Me.lastKeyChar AndAlso ChrW(10) <> Me.lastKeyChar AndAlso _
               ChrW(13) <> Me.lastKeyChar AndAlso Not (ChrW(9) = Me.lastKeyChar))

       End Function

       ''' <summary>
       ''' AutoEdit helper functionality
       ''' </summary>
       ''' <param name="matchedText">The text that the user typed completed with the matching item's text</param>
       Protected Sub AutoEditHelper(ByVal matchedText As String)

           Dim saveSelStart As Integer = Me.SelectionStart

           ' we are at the end of the current text...
           '
           If saveSelStart = Me.Text.Length Then
               Try

                   ' Setting the text can throw when the edit has lost focus while searching
                   ' thru the list. The try catch deals with this
                   '
                   Me.Text = matchedText

                   Me.SelectionStart = saveSelStart
                   Me.SelectionLength = Me.Text.Length - saveSelStart

               Catch ex As Exception
               End Try
           End If
       End Sub

       ''' <summary>
       ''' Overrides the KeyDown event going to get the virtual key code pressed. 
       ''' </summary>
       ''' <param name="e"></param>
       ''' <remarks>
       ''' </remarks>
       Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
           ' Send the key down to the grid.
           '
           Me.gridControl.ProcessTabKey(e)

           ' Capture the Delete key pressed event because we want to know when it is pressed and if the 
           ' item is actually deleted by the user (instead of just a cursor away).
           '
           If e.KeyCode = System.Windows.Forms.Keys.Delete Then
               ' Delete produces no KeyPress, so it is recorded here for CanEnterAutoEditMode to
               ' see during the following TextChanged.
               Me.lastKeyChar = ChrW(127)
           End If

           MyBase.OnKeyDown(e)
       End Sub

       ' Capture the most recent key pressed by the user into a local member variable.
       '
       Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
           ' The grid sees the key press before lastKeyChar is updated and before the base text
           ' box handles it.
           Me.gridControl.RaiseKeyPress(e)
           ' Cache the currently pressed key as the keystroke that may provoke the AutoEdit behavior.
           Me.lastKeyChar = e.KeyChar

           MyBase.OnKeyPress(e)
       End Sub

       Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
           ' TextChanged fires between KeyPress and KeyUp, so lastKeyChar is still valid while
           ' auto-edit runs.
           Me.gridControl.RaiseKeyUp(e)

           ' Reset the key AFTER the AutoEdit processing.
           '
           Me.lastKeyChar = ChrW(0)

           MyBase.OnKeyUp(e)
       End Sub

	''' <summary>
	''' These keys return True so PreProcessMessage does not turn them into dialog keys. Return
	''' and Escape count only while an owning UltraCombo is dropped down.
	''' </summary>
	Private Function IsBaseNavigationKey( keycode As Integer ) As Boolean
		Select Case keycode
			' situations where existing base functionality should be invoked
			Case VK_TAB, VK_RIGHT, VK_LEFT, VK_UP, VK_DOWN
				Return True
			Case Else
				If TypeOf Me.gridControl Is UltraCombo Then
					If VK_RETURN = keycode OrElse VK_ESCAPE = keycode Then
						If DirectCast( Me.gridControl, UltraCombo ).IsDroppedDown Then
							Return True
						End If
					End If
				End If
		End Select
		Return False
	End Function

	''' <summary>
	''' Left and Right are not mapped, so they skip the key-table block in PreProcessMessage
	''' entirely.
	''' </summary>
	Private Function TryMapNavigationKey( keycode As Integer, ByRef key As System.Windows.Forms.Keys ) As Boolean
		Dim ret As Boolean = True
		key = System.Windows.Forms.Keys.None

		Dim vWParam As Integer = keycode
		Select Case vWParam
			Case VK_HOME ' 0x24 ' Home
				key = System.Windows.Forms.Keys.Home


			Case VK_END ' 0x23 ' END
				key = System.Windows.Forms.Keys.End


			Case VK_UP ' 0x26 ' UP ARROW

				key = System.Windows.Forms.Keys.Up

			Case VK_DOWN ' 0x28 ' DOWN ARROW

				key = System.Windows.Forms.Keys.Down

			Case VK_ESCAPE 'esc
				key = System.Windows.Forms.Keys.Escape

			Case VK_F4
				key = System.Windows.Forms.Keys.F4

			Case VK_TAB
				key = System.Windows.Forms.Keys.Tab

			Case VK_RETURN
				key = System.Windows.Forms.Keys.Enter

			Case Else
				ret = False
		End Select

		Return ret
	End Function

	Public Overrides Function PreProcessMessage( ByRef msg As System.Windows.Forms.Message ) As Boolean

           Dim wParam As Integer

           ' Alt key combinations pass through to the base editBox

           If System.Windows.Forms.Keys.Alt = System.Windows.Forms.Control.ModifierKeys Then
               ' Only a bare Alt matches; Alt with Shift or Control fails the equality and
               ' continues below.
               Return MyBase.PreProcessMessage(msg)
           End If

           ' message should only be handled if the key matches what we consider a navigation key.

           If WM_KEYDOWN = msg.Msg OrElse WM_CHAR = msg.Msg OrElse WM_KEYUP = msg.Msg Then
               Dim key As System.Windows.Forms.Keys
               If Me.TryMapNavigationKey(msg.WParam.ToInt32(), key) Then

                   Dim callbaseMsg As Boolean = False

                   ' The decision is made on key down only. WM_CHAR and WM_KEYUP for the same key
                   ' just consult handledKeyChar.
                   If msg.Msg <> WM_CHAR AndAlso msg.Msg <> WM_KEYUP Then

                       Me.handledKeyChar = ChrW(0)

                       ' If the key belongs to the KeyActionMappings the user wants the grid to handle
                       ' the key event. This may include control key or shift key modifiers.

                       Dim shouldHandleKeystroke As Boolean = True

                       If Me.gridControl IsNot Nothing Then

                           If TypeOf gridControl Is UltraGrid Then
                               Dim grid As UltraGrid = CType(gridControl, UltraGrid)
                               ' A key mapped in KeyActionMappings for the current state, with
                               ' the present modifiers, is left to the grid instead of
                               ' ProcessDialogKey.
                               If grid.KeyActionMappings.IsKeyMapped(key Or System.Windows.Forms.Control.ModifierKeys, CType(grid.CurrentState, Long)) Then
                                   shouldHandleKeystroke = False
                               End If
                           End If

                           If TypeOf gridControl Is UltraCombo Then
                               Dim combo As UltraCombo = CType(gridControl, UltraCombo)

                               If combo.KeyActionMappings.IsKeyMapped(key Or System.Windows.Forms.Control.ModifierKeys, CType(combo.CurrentState, Long)) Then
                                   shouldHandleKeystroke = False
                               End If
                           End If
                       End If

                       ' Keys that the base edit box does not navigate with are processed
                       ' as dialog keys; remember the key so that its WM_CHAR is eaten.
                       '
                       If shouldHandleKeystroke AndAlso Not Me.IsBaseNavigationKey(msg.WParam.ToInt32()) AndAlso Me.ProcessDialogKey(key) Then

                           ' Tab, Return and Escape have virtual key codes equal to the
                           ' characters they produce, so the matching WM_CHAR is eaten below.
                           Me.handledKeyChar = ChrW(msg.WParam.ToInt32())
                           Return True

                       End If

                       ' True means a parent consumed the message and the text box must not see
                       ' it.
                       callbaseMsg = Me.ProcessKeyPreview(msg)

                       If callbaseMsg Then
                           Return True
                       End If


                   End If

                   If WM_CHAR = msg.Msg Then

                       ' if the incomming char matches what we handled on the keydown
                       ' eat it.
                       If Me.handledKeyChar = ChrW(msg.WParam.ToInt32()) Then

                           Me.handledKeyChar = ChrW(0)
                           Return True

                       Else
                           ' char code does not match what we handled on the keydown
                           ' do not eat it, flush the flag
                           '
                           Me.handledKeyChar = ChrW(0)

                           callbaseMsg = Me.ProcessKeyPreview(msg)
                           If callbaseMsg Then

                               Return True
                           End If
                       End If
                   End If

                   If WM_KEYUP = msg.Msg Then
                       ' The key up ends the keystroke, so the handled char is flushed here.
                       Me.handledKeyChar = ChrW(0)


                       ' Send the key up to ProcessKeyPreview so that the key code reaches the grid.
                       '
                       callbaseMsg = Me.ProcessKeyPreview(msg)

                       If callbaseMsg Then
                           Return True
                       End If

                   End If

               End If

           End If

           ' Reached when nothing above consumed the message; this decides which key downs bypass
           ' the native edit and go to the grid.
           If WM_KEYDOWN = msg.Msg Then
               wParam = msg.WParam.ToInt32()
               Select Case wParam

                   Case VK_END, VK_HOME
                       ' If the combo is dropped down, then eat the end or home key because
                       ' text box consumes the end/home key which we want to use for navigating
                       ' to the last/first rows in the combo rather then to the last/start
                       ' of the text in the editbox. Otherwise we want the message to go to
                       ' the native editbox.
                       '
                       If Not Me.IsDroppedDown Then
                           Return MyBase.PreProcessMessage(msg)
                       End If

                   Case VK_UP, VK_DOWN
                       ' Multiline boxes keep Up and Down for moving between lines.
                       If Me.Multiline Then
                           Return MyBase.PreProcessMessage(msg)
                       End If

                   Case VK_TAB
                       ' Try to do a UIPermission Demand for AllWindows, if it fails then
                       ' just return the value of the MyBase.PreProcessMessage(msg)
                       '
                       Try
						' Demand checks every caller. If any lacks AllWindows, Tab falls back
						' to the base text box instead of reaching the grid.
						Dim uip As New UIPermission(UIPermissionWindow.AllWindows)
						uip.Demand()
                       Catch ex As SecurityException
                           Return MyBase.PreProcessMessage(msg)
                       End Try

                   Case VK_RETURN
                       ' Intercept the enter key when the combo is dropped down
                       If Not (TypeOf Me.gridControl Is UltraCombo AndAlso DirectCast(Me.gridControl, UltraCombo).IsDroppedDown) Then
                           Return MyBase.PreProcessMessage(msg)
                       End If

                   Case VK_ESCAPE, VK_F4
                       ' always routed to the grid

                   Case Else
                       Return MyBase.PreProcessMessage(msg)

               End Select

               Dim key As System.Windows.Forms.Keys
               wParam = msg.WParam.ToInt32()
               Select Case wParam

                   Case VK_HOME
                       key = System.Windows.Forms.Keys.Home
                   Case VK_END
                       key = System.Windows.Forms.Keys.End
                   Case VK_UP
                       key = System.Windows.Forms.Keys.Up
                   Case VK_DOWN
                       key = System.Windows.Forms.Keys.Down
                   Case VK_ESCAPE
                       key = System.Windows.Forms.Keys.Escape
                   Case VK_F4
                       key = System.Windows.Forms.Keys.F4
                   Case VK_TAB
                       key = System.Windows.Forms.Keys.Tab
                   Case VK_RETURN
                       key = System.Windows.Forms.Keys.Enter

                   Case Else
                       Return MyBase.PreProcessMessage(msg)

               End Select

               ' Process the virtual key combined with the ModifierKeys control
               '
               key = key Or System.Windows.Forms.Control.ModifierKeys
               ' The modifiers are folded into the key, so the grid can tell Shift+Tab from Tab.
               Dim kea As New System.Windows.Forms.KeyEventArgs(key)

               ' Route the key down to the grid.
               '
               Me.gridControl.ProcessTabKey(kea)
               ' True marks the message as consumed, so the native edit never moves the caret for
               ' these keys.
               Return True

               ' if WM_KEYDOWN
           ElseIf WM_KEYUP = msg.Msg Then

               wParam = msg.WParam.ToInt32()
               ' The Return key up goes to the grid unless this is a multiline box that accepts
               ' returns, where it belongs to the text.
               If VK_RETURN = wParam AndAlso (Not Me.Multiline OrElse Not Me.AcceptsReturn) Then
                   Dim key As System.Windows.Forms.Keys = CType(VK_RETURN, System.Windows.Forms.Keys)
                   ' Process the virtual key combined with the ModifierKeys control
                   '
                   key = key Or System.Windows.Forms.Control.ModifierKeys

                   Dim kea As New System.Windows.Forms.KeyEventArgs(key)

                   ' Route the key up to the grid.
                   '
                   Me.gridControl.RaiseKeyUp(kea)
                   Return True
               End If

           ElseIf WM_CHAR = msg.Msg Then

               wParam = msg.WParam.ToInt32()

               ' The same rule as for key up, so the grid gets a carriage-return key press
               ' instead of the box inserting a line break.
               If VK_RETURN = wParam AndAlso (Not Me.Multiline OrElse Not Me.AcceptsReturn) Then
                   Dim charKey As Char
                   charKey = ChrW(13)
                   Dim kea As New System.Windows.Forms.KeyPressEventArgs(charKey)
                   ' Route the key press to the grid.
                   Me.gridControl.RaiseKeyPress(kea)
                   Return True
               End If

           End If


           ' Everything else to the base now that we have taken care of all the exceptions
           '
           Return MyBase.PreProcessMessage(msg)
       End Function

	''' <summary>
	''' Indicates whether the specified key is an input key that the edit control handles.
	''' </summary>
	''' <param name="keyData">The <see cref="System.Windows.Forms.Keys"/> to test.</param>
	''' <returns>True if the specified key is handled by the editing control; otherwise false.</returns>
	Protected Overrides Function IsInputKey( keyData As System.Windows.Forms.Keys ) As Boolean
		' Reporting these as input keys keeps them from being treated as dialog navigation, so
		' they reach OnKeyDown. Only exact values without modifiers match, apart from Shift
		' with Left.
		If keyData = CType( VK_UP, System.Windows.Forms.Keys ) Then
			Return True
		ElseIf keyData = CType( VK_DOWN, System.Windows.Forms.Keys ) Then
			Return True
		ElseIf keyData = CType( VK_LEFT, System.Windows.Forms.Keys ) OrElse keyData = ( CType( VK_LEFT, System.Windows.Forms.Keys ) Or System.Windows.Forms.Keys.Shift ) Then
			Return True
		ElseIf keyData = CType( VK_RIGHT, System.Windows.Forms.Keys ) OrElse keyData = ( CType( VK_LEFT, System.Windows.Forms.Keys ) Or System.Windows.Forms.Keys.Shift ) Then
			Return True
		ElseIf keyData = CType( VK_F4, System.Windows.Forms.Keys ) Then
			Return True
		Else
			Return MyBase.IsInputKey( keyData )
		End If

	End Function


#End Region ' ProcessKeyPreview

   End Class
