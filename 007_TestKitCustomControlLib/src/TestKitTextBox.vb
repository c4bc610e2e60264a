Imports System.ComponentModel
Imports TestKitCustomControlLib.TestKitTextBox.InputTypes
Imports TestKitCustomControlLib.TestKitTextBox.NumericDataTypes

''' <summary>
''' Carries the result of a check made while typing. It is raised from OnTextChanged only when
''' ValidateExternal is False.
''' </summary>
Public Class ValidityChangedEventArgs
    Inherits System.EventArgs

    Private m_IAmValid As Boolean

    ''' <summary>
    ''' Friend, so only this assembly creates these event arguments.
    ''' </summary>
    Friend Sub New(ByVal bIAmValid As Boolean)
        m_IAmValid = bIAmValid
    End Sub
    Public ReadOnly Property IAmValid() As Boolean
        Get
            Return m_IAmValid
        End Get
    End Property

End Class

''' <summary>
''' Sent to the host when an edited value is committed. The host may replace NewValue, or set
''' WasValid to False to reject the entry.
''' </summary>
Public Class ParamValueChangedEventArgs
    Inherits System.EventArgs

    Private m_ParmID As String
    Private m_NewValue As String
    Private m_WasValid As Boolean

    Friend Sub New(ByVal sParmID As String, ByVal sNewValue As String)
        m_ParmID = sParmID
        m_NewValue = sNewValue
        ' Defaults to True, so a ParamValueChanged event with no handler accepts the typed text
        ' unchanged.
        m_WasValid = True
    End Sub

    Public ReadOnly Property ParmID() As String
        Get
            Return m_ParmID
        End Get
    End Property

    Public Property NewValue() As String
        Get
            Return m_NewValue
        End Get
        Set(ByVal Value As String)
            m_NewValue = Value
        End Set
    End Property

    Public Property WasValid() As Boolean
        Get
            Return m_WasValid
        End Get
        Set(ByVal Value As Boolean)
            m_WasValid = Value
        End Set
    End Property
End Class

''' <summary>
''' The host answers by setting Value, which is then assigned to Text.
''' </summary>
Public Class ParamValueRequestedEventArgs
    Inherits System.EventArgs

    Private m_ParmID As String
    ''' <summary>
    ''' Stays Nothing when no handler sets it, and Nothing is then assigned to Text.
    ''' </summary>
    Private m_Value As String

    Friend Sub New(ByVal sParmID As String)
        m_ParmID = sParmID
    End Sub

    Public ReadOnly Property ParmID() As String
        Get
            Return m_ParmID
        End Get
    End Property

    Public Property Value() As String
        Get
            Return m_Value
        End Get
        Set(ByVal Value As String)
            m_Value = Value
        End Set
    End Property

End Class


    <System.Drawing.ToolboxBitmap(GetType(TestKitTextBox), "TestKitTextBox.bmp")> _
    Public Class TestKitTextBox
        Inherits System.Windows.Forms.TextBox

        Public Enum InputTypes
            NumericInput
            StringInput
            ' The names the main program's forms use; all of them are numeric input.
            Numeric = NumericInput
            Digital = NumericInput
            Float = NumericInput
            FloatInput = NumericInput
            FloatingpointNumber = NumericInput
            UnSignedInteger = NumericInput
            Unsigned = NumericInput
            [Integer] = NumericInput
            tkNumericNegativeOrPositive = NumericInput
            Validate = NumericInput
            lwStandard = NumericInput
        End Enum

        Public Enum NumericDataTypes
            IntegerType
            RealType
            ' The names the main program's forms use.
            Int = IntegerType
            [Integer] = IntegerType
            tkDouble = RealType
            [Decimal] = RealType
            [Double] = RealType
            Double_ = RealType
            Floating = RealType
            Real = RealType
        End Enum

        Public Event ValidityChanged(ByVal sender As Object, ByVal e As ValidityChangedEventArgs)
        Public Event ParamValueChanged(ByVal sender As Object, ByVal e As ParamValueChangedEventArgs)
        Public Event ParamValueRequested(ByVal sender As Object, ByVal e As ParamValueRequestedEventArgs)

        Private m_InputType As InputTypes = InputTypes.StringInput
        Private m_NumericDataType As NumericDataTypes = NumericDataTypes.RealType
        Private m_bAllowNegative As Boolean = True
        Private m_sParmName As String
        Private m_sParmID As String
        Private m_MinVals As Double()
        Private m_MaxVals As Double()
        Private m_FormatString As String = "0.00"
        ''' <summary>
        ''' Numeric input rejects an empty box by default, while string input accepts one.
        ''' </summary>
        Private m_bAllowNullNumeric As Boolean = False
        Private m_bAllowNullString As Boolean = True
        Private m_bValidateExternal As Boolean = False
        ''' <summary>
        ''' Restored on Esc, on a rejected Enter and on failed validation. It is taken on entry and
        ''' after every accepted commit.
        ''' </summary>
        Private m_sRestoreText As String
        Private m_AmIValid As Boolean
        Private m_FirstValidityEventThrown As Boolean = False
        ''' <summary>
        ''' Set by every text change, including changes made in code. Code that assigns Text
        ''' therefore clears it afterwards.
        ''' </summary>
        Private m_bDirty As Boolean = False
        Private m_bSelectedFlag As Boolean = False
        ''' <summary>
        ''' Decimal separator of the current culture, read once per instance. Format(0.0, "0.0")
        ''' gives "0.0" or "0,0", and index 1 is the separator. A culture change after construction
        ''' is not picked up.
        ''' </summary>
        Private m_cDecimalChar As Char = Microsoft.VisualBasic.Strings.Format(0.0, "0.0").Chars(1)
        Private m_bDecimalCharExists As Boolean = False
        Private m_bNegativeCharExists As Boolean = False

        Public Sub New()
            MyBase.New()

            'This call is required by the Windows.Forms Form Designer.
            InitializeComponent()

            'Add any initialization after the InitializeComponent() call

        End Sub

        <DescriptionAttribute("Version of this control.")> _
        <DefaultValue("1.0.34.*")> _
        <CategoryAttribute("Version")> _
        Public ReadOnly Property Version() As String
            Get
                Return ("1.0.34.*")
            End Get
        End Property

        <Browsable(False)> _
        Public ReadOnly Property RestoreText() As String
            Get
                Return Me.m_sRestoreText
            End Get
        End Property

        <DescriptionAttribute("If True, ParamValueChanged event must handle interface to an API, otherwise, no event is raised.")> _
        <DefaultValueAttribute(False)> _
        <CategoryAttribute("Behavior")> _
        Public Property ValidateExternal() As Boolean
            Get
                Return m_bValidateExternal
            End Get
            Set(ByVal Value As Boolean)
                m_bValidateExternal = Value
                'If m_bValidateExternal is currently False, and set to True, and value hasn't been requested yet,
                '   and not in design-time, then go get the value.
                If ((m_bValidateExternal) And (m_sParmID <> "") And (Not DesignMode)) Then
                    ' Runs each time the property is set to True at run time while ParmID is
                    ' non-empty, so setting it again fetches the value again. ParmID's setter does
                    ' the same, so whichever of the two is assigned second triggers the fetch.
                    Dim prve As New ParamValueRequestedEventArgs(m_sParmID)
                    RaiseEvent ParamValueRequested(Me, prve)
                    Me.Text = prve.Value
                    ' Read back from Text rather than prve.Value because OnTextChanged may already
                    ' have trimmed it, e.g. "5-3" becomes "-3".
                    Me.m_sRestoreText = Me.Text
                    ' Must follow the Text assignment, whose TextChanged handler sets the dirty
                    ' flag.
                    Me.m_bDirty = False
                End If
            End Set
        End Property

        <DefaultValueAttribute(False)> _
        <DescriptionAttribute("When InputType is 'NumericInput', specifies whether null input is allowed.")> _
        <CategoryAttribute("Behavior")> _
        Public Property AllowNullNumeric() As Boolean
            Get
                Return m_bAllowNullNumeric
            End Get
            Set(ByVal Value As Boolean)
                m_bAllowNullNumeric = Value
            End Set
        End Property

        <CategoryAttribute("Behavior")> _
        <DefaultValueAttribute(True)> _
        <DescriptionAttribute("When InputType is 'StringInput', specifies whether null input is allowed.")> _
        Public Property AllowNullString() As Boolean
            Get
                Return m_bAllowNullString
            End Get
            Set(ByVal Value As Boolean)
                m_bAllowNullString = Value
            End Set
        End Property

        <CategoryAttribute("Behavior")> _
        <DescriptionAttribute("Format string used to display a numereic value.")> _
        <DefaultValueAttribute("0.00")> _
        Public Property FormatString() As String
            Get
                Return m_FormatString
            End Get
            Set(ByVal Value As String)
                m_FormatString = Value
            End Set
        End Property

        <CategoryAttribute("Behavior")> _
        <DescriptionAttribute("When InputType is 'NumericInput', specifies whether a negative value can be entered.")> _
        <DefaultValueAttribute(True)> _
        Public Property AllowNegativeValues() As Boolean
            Get
                Return m_bAllowNegative
            End Get
            Set(ByVal Value As Boolean)
                m_bAllowNegative = Value
            End Set
        End Property

        <DefaultValueAttribute(GetType(TestKitTextBox.NumericDataTypes), "RealType")> _
        <CategoryAttribute("Behavior")> _
        <DescriptionAttribute("When InputType is 'NumericInput', this specifies what types of numeric values are allowed.")> _
        Public Property NumericDataType() As TestKitTextBox.NumericDataTypes
            Get
                Return m_NumericDataType
            End Get
            Set(ByVal Value As TestKitTextBox.NumericDataTypes)
                m_NumericDataType = Value
            End Set
        End Property

        <DescriptionAttribute("Sets the overall type of input to expect.  This affects what types of keystrokes are allowed or blocked.")> _
        <CategoryAttribute("Behavior")> _
        <DefaultValueAttribute(GetType(TestKitTextBox.InputTypes), "StringInput")> _
        Public Property InputType() As TestKitTextBox.InputTypes
            Get
                Return m_InputType
            End Get
            Set(ByVal Value As TestKitTextBox.InputTypes)
                m_InputType = Value
            End Set
        End Property

        <DescriptionAttribute("User-friendly name for the parameter represented by this textbox.")> _
        <DefaultValue("")> _
        <CategoryAttribute("Miroria Specific")> _
        Public Property ParmName() As String
            Get
                Return (Me.m_sParmName)
            End Get
            Set(ByVal Value As String)
                Me.m_sParmName = Value
            End Set
        End Property

        <DefaultValueAttribute("")> _
        <CategoryAttribute("Miroria Specific")> _
        <DescriptionAttribute("Parameter ID recognized by the interface to the API.")> _
        Public Property ParmID() As String
            Get
                Return (Me.m_sParmID)
            End Get
            Set(ByVal Value As String)
                Me.m_sParmID = Value
                'If m_bValidateExternal is currently False, and set to True, and value hasn't been requested yet,
                '   and not in design-time, then go get the value.
                If ((m_bValidateExternal) And (m_sParmID <> "") And (Not DesignMode)) Then
                    ' Same fetch as in ValidateExternal's setter, with the same ordering of Text,
                    ' RestoreText and the dirty flag.
                    Dim prve As New ParamValueRequestedEventArgs(m_sParmID)
                    RaiseEvent ParamValueRequested(Me, prve)
                    Me.Text = prve.Value
                    Me.m_sRestoreText = Me.Text
                    Me.m_bDirty = False
                End If
            End Set
        End Property

        ''' <summary>
        ''' Stores the caller's array itself, so later edits to that array change the accepted
        ''' ranges. It is paired by index with MinVals and can be set from code only.
        ''' </summary>
        <Browsable(False)> _
        Public Property MaxVals() As Double()
            Get
                Return (Me.m_MaxVals)
            End Get
            Set(ByVal Value As Double())
                Me.m_MaxVals = Value
            End Set
        End Property

        <Browsable(False)> _
        Public Property MinVals() As Double()
            Get
                Return (Me.m_MinVals)
            End Get
            Set(ByVal Value As Double())
                Me.m_MinVals = Value
            End Set
        End Property

        'Any time a value is pulled in from an external source, this function will make sure
        '   that the RestoreText is initialized to the newly refreshed value.
        Public Sub RefreshValue()
            ' Does nothing unless ValidateExternal is True, ParmID is non-empty and the control is
            ' not in design mode.
            If ((m_bValidateExternal) And (m_sParmID <> "") And (Not DesignMode)) Then
                Dim prve As New ParamValueRequestedEventArgs(m_sParmID)
                RaiseEvent ParamValueRequested(Me, prve)
                Me.Text = prve.Value
                Me.m_sRestoreText = Me.Text
                Me.m_bDirty = False
            End If
        End Sub

        Private Sub ConsoleTrace(ByVal txt As String)
            ' "hh" is the 12-hour clock and "f" adds tenths of a second.
            Console.WriteLine(vbTab + DateTime.Now.ToString("hh:mm:ss.f") + "->TestKitTextBox." + txt)
        End Sub

        'First, throw a keypress to process special keystrokes, then process other keystrokes.
        Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
            ' Numeric mode passes only digits, Backspace, one decimal separator and a leading
            ' minus. Text set from code or pasted from the context menu skips this filter, so
            ' validateText still checks IsNumeric.
            If Me.m_InputType = InputTypes.NumericInput Then
                Select Case e.KeyChar
                    Case ChrW(Keys.Back)        'Backspace
                        'do nothing.  Allow these keystrokes!
                    Case ChrW(Keys.Return)      'Enter
                        'If the user presses enter, then check the contents of the textbox.
                        'If the contents are invalid, restore to RestoreText.
                        If (Not validateText(False)) Then
                            Me.Text = Me.m_sRestoreText
                            m_bDirty = False
                        End If
                        ' Selecting everything lets the next keystroke replace the committed
                        ' value.
                        Me.SelectAll()
                        Focus()
                        ' Handled keeps Enter from reaching the base TextBox and the host's
                        ' KeyPress handlers.
                        e.Handled = True
                    Case ChrW(Keys.Escape)      'Esc
                        'If the user presses Esc, then restore to RestoreText.
                        Me.Text = Me.m_sRestoreText
                        m_bDirty = False
                        Me.SelectAll()
                        e.Handled = True
                    Case "-"c                   'Minus sign (-).
                        ' The minus key toggles the sign instead of inserting a character at the
                        ' caret.
                        If Not Me.m_bAllowNegative Then
                            'If the form says not to allow the negative symbol, then don't.
                            e.Handled = True
                        ElseIf Me.m_bNegativeCharExists Then
                            'If there's already a negative symbol, check to see if the user has
                            '   highlighted the negative number.  If so, allow this keystroke.
                            If (Me.SelectedText.Length > 0) Then
                                ' With a selection, the key is typed only if the selection
                                ' includes the existing minus, so it replaces that minus.
                                ' Otherwise the key is dropped.
                                If (Me.SelectedText.IndexOf("-") = -1) Then e.Handled = True
                            Else
                                'If the user has not highlighted a portion of the number, then
                                'remove the negative symbol.
                                Me.Text = Me.Text.Replace("-", "")
                                ' Pressing minus on "-12" with nothing selected gives "12", with
                                ' the caret at the end.
                                Me.Select(Me.Text.Length, 0)
                                e.Handled = True
                            End If
                        Else
                            'If the textbox is not empty, then put the negative symbol in front of its value.
                            If (Me.Text.Length <> 0) Then
                                ' Deletes the selection before the sign is prepended, so "123"
                                ' with "23" selected becomes "-1". On an empty box this branch is
                                ' skipped and the key is typed normally.
                                Me.SelectedText = ""
                                Me.Text = "-" & Me.Text
                                Me.Select(Me.Text.Length, 0)
                                e.Handled = True
                            End If
                        End If
                    ' Compares against the culture's separator, so under a comma culture a '.'
                    ' falls to Case Else and is dropped.
                    Case m_cDecimalChar         'decimal point (.)
                        'If the data type is integer, then do not allow decimals to be entered.
                        If (Me.m_NumericDataType = NumericDataTypes.IntegerType) Then
                            e.Handled = True
                        ElseIf (Me.m_bDecimalCharExists) Then
                            'If there's already a decimal point, check to see if the user has
                            '   highlighted the entire text.  If so, allow this keystroke.
                            If (Not (Me.SelectedText.Length = Me.Text.Length)) Then e.Handled = True
                        End If
                    Case "0"c To "9"c           '0..9
                        'do nothing.  Allow these keystrokes!
                    Case Else
                        ' Also drops control characters other than Backspace, Enter and Esc.
                        e.Handled = True
                End Select
            Else
                Select Case e.KeyChar
                    Case ChrW(Keys.Back)        'Backspace
                        'do nothing.  Allow these keystrokes!
                    Case ChrW(Keys.Enter)       'Enter
                        'If the user presses enter, then check the contents of the textbox.
                        'If the contents are invalid, restore to RestoreText.
                        If (Not validateText(False)) Then
                            Me.Text = Me.m_sRestoreText
                            m_bDirty = False
                        End If
                        Me.SelectAll()
                        Focus()
                        e.Handled = True
                    Case ChrW(Keys.Escape)      'Esc
                        'If the user presses Esc, then restore to RestoreText.
                        Me.Text = Me.m_sRestoreText
                        m_bDirty = False
                        Me.SelectAll()
                        e.Handled = True
                    ' Printable ASCII from space to tilde only. Letters outside ASCII, such as
                    ' accented ones, are dropped.
                    Case " "c To "~"c           'ASCII readable characters
                        'do nothing, allow these keystrokes.
                    Case Else
                        e.Handled = True
                End Select
            End If

            'Any keystrokes that haven't been dealt with should be let through.
            If e.Handled = False Then
                ' Keys blocked or consumed above never reach the host's KeyPress handlers.
                MyBase.OnKeyPress(e)
            End If
        End Sub

        Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
            MyBase.OnEnter(e)

            'Save current text as the RestoreText
            Me.m_sRestoreText = Me.Text
            ' Esc then returns to the value the control held when focus arrived.
            m_bDirty = False

            'Select the entire Text property.
            Me.SelectAll()
            'Give control the focus.
            Focus()
        End Sub

        ''' <summary>
        ''' bOnTheFly True means a check while typing: no message boxes, no ParamValueChanged event
        ''' and no reformatting, only a yes or no answer.
        ''' </summary>
        Private Function validateText(ByVal bOnTheFly As Boolean) As Boolean
            Dim iCount As Integer

            ' Text unchanged since the last restore or commit is accepted as is, whatever it
            ' holds.
            If Not m_bDirty Then Return (True)

            ' The host is consulted only on commit, so a check while typing reports invalid in
            ' external mode.
            If (m_bValidateExternal And bOnTheFly) Then Return (False)

            'Message for entire array of values
            Dim sMsgTotal As String
            Dim iUBound As Integer

            If (m_bValidateExternal) Then
                'If m_bValidateExternal is questionable, then just raise an event and handle the
                'appropriate validation externally.  Don't test non-null, numric, min, and/or max at this level.
                Dim PVA As New ParamValueChangedEventArgs(m_sParmID, Me.Text)
                ' With no handler, WasValid stays True and NewValue equals Text, so the entry is
                ' accepted.
                RaiseEvent ParamValueChanged(Me, PVA)

                'Only check PVA.WasValid if m_bValidatedExternally is set.  The form must process the ParamValueChanged event
                'and fill in the NewValue and WasValid properties.
                If (PVA.WasValid) Then
                    Me.Text = PVA.NewValue
                    ' Taken after the assignment so it holds the text as OnTextChanged left it.
                    Me.m_sRestoreText = Me.Text
                    Me.m_bDirty = False
                    Return (True)
                Else
                    Return (False)
                End If
            ElseIf (Me.m_InputType = InputTypes.NumericInput) Then
                'There are several conditions to check here.  First, if the input is null, and
                'that's invalid, the error message should explain that the parameter requires a
                'nonnull value.
                If (Me.Text = "") Then
                    If (Me.m_bAllowNullNumeric = True) Then
                        'If the user is pressing enter, then call the validation subroutine
                        'from the appropriate form.
                        If Not bOnTheFly Then
                            'Handle the appropriate action for the control before allowing a <Leave> to the next control
                            'Only check PVA.WasValid if m_bValidatedExternally is set.  The form must process the ParamValueChanged event
                            'and fill in the NewValue and WasValid properties.
                            Dim PVAChanged1 As New ParamValueChangedEventArgs(m_sParmID, Me.Text)
                            RaiseEvent ParamValueChanged(Me, PVAChanged1)
                            If (PVAChanged1.WasValid) Then
                                If (Me.Text <> PVAChanged1.NewValue) Then Me.Text = PVAChanged1.NewValue
                                Me.m_sRestoreText = Me.Text
                                Me.m_bDirty = False
                            Else
                                Return (False)
                            End If
                        End If
                        Return (True)
                    Else
                        'Only display the MsgBox if called by Windows Message Pump and not an external OnTheFly routine.
                        If (m_sParmName = "") Then
                            If Not bOnTheFly Then MsgBox("A null value """" was entered.  This parameter requires a value.",, "Value not valid.")
                        Else
                            If Not bOnTheFly Then MsgBox("A null value """" was entered.  This parameter requires a value.",, m_sParmName)
                        End If
                        Return (False)
                    End If
                ElseIf (m_MinVals Is Nothing Or m_MaxVals Is Nothing) Then
                    If (Not IsNumeric(Me.Text)) Then
                        'Only display the MsgBox if the call came from the Windows Message Pump and not an external OnTheFly routine.
                        If (m_sParmName = "") Then
                            If Not bOnTheFly Then MsgBox("The value """ & Me.Text & """" & " is not numeric.  This parameter requires a numeric value.",, "Value not numeric")
                        Else
                            If Not bOnTheFly Then MsgBox("The value """ & Me.Text & """" & " is not numeric.  This parameter requires a numeric value.",, m_sParmName)
                        End If
                        Return (False)
                    Else
                        If Not bOnTheFly Then
                            'Handle the appropriate action for the control before allowing a <Leave> to the next control
                            'Only check PVA.WasValid if m_bValidatedExternally is set.  The form must process the ParamValueChanged event
                            'and fill in the NewValue and WasValid properties.
                            Dim PVAChanged2 As New ParamValueChangedEventArgs(m_sParmID, Me.Text)
                            RaiseEvent ParamValueChanged(Me, PVAChanged2)
                            If (PVAChanged2.WasValid) Then
                                If (Me.Text <> PVAChanged2.NewValue) Then
                                    Me.Text = PVAChanged2.NewValue
                                Else
                                    ' The host kept the value, so it is redisplayed with
                                    ' FormatString: "3.14159" with "0.00" shows "3.14". A value
                                    ' the host changed is shown exactly as given.
                                    Me.Text = Microsoft.VisualBasic.Strings.Format(CDbl(Me.Text), m_FormatString)
                                End If
                                Me.m_sRestoreText = Me.Text
                                Me.m_bDirty = False
                            Else
                                Return (False)
                            End If
                        End If
                        Return (True)
                    End If
                Else
                    'There's an array of min and max values here.  Use the shortest array length as the UBound() valuebound.
                    'If no parameter within the range has been entered, then display a MsgBox that precisely shows the ranges allowed.
                    iUBound = m_MinVals.GetUpperBound(0)
                    If m_MaxVals.GetUpperBound(0) < iUBound Then iUBound = m_MaxVals.GetUpperBound(0)

                    If (Not IsNumeric(Me.Text)) Then
                        'Only display the MsgBox if the call came from the Windows Message Pump and not an external OnTheFly routine.
                        If (m_sParmName = "") Then
                            If Not bOnTheFly Then MsgBox("The value """ & Me.Text & """" & " is not numeric.  This parameter requires a numeric value.",, "Value not numeric")
                        Else
                            If Not bOnTheFly Then MsgBox("The value """ & Me.Text & """" & " is not numeric.  This parameter requires a numeric value.",, m_sParmName)
                        End If
                        Return (False)
                    Else
                        For iCount = 0 To iUBound
                            ' Both bounds are inclusive, and the first matching pair accepts the
                            ' value.
                            If ((CDbl(Me.Text) >= m_MinVals(iCount)) And _
                                (CDbl(Me.Text) <= m_MaxVals(iCount))) Then

                                'Only display the MsgBox if the call came from the Windows Message Pump and not an external OnTheFly routine.
                                If Not bOnTheFly Then
                                    'Handle the appropriate action for the control before allowing a <Leave> to the next control
                                    'Only check PVA.WasValid if m_bValidatedExternally is set.  The form must process the ParamValueChanged event
                                    'and fill in the NewValue and WasValid properties.
                                    Dim PVAChanged3 As New ParamValueChangedEventArgs(m_sParmID, Me.Text)
                                    RaiseEvent ParamValueChanged(Me, PVAChanged3)
                                    If (PVAChanged3.WasValid) Then
                                        If (Me.Text <> PVAChanged3.NewValue) Then
                                            Me.Text = PVAChanged3.NewValue
                                        Else
                                            Me.Text = Microsoft.VisualBasic.Strings.Format(CDbl(Me.Text), m_FormatString)
                                        End If
                                        Me.m_sRestoreText = Me.Text
                                        Me.m_bDirty = False
                                    Else
                                        Return (False)
                                    End If
                                End If
                                Return (True)
                            End If
                        Next iCount

                        'Only display the MsgBox if the call came from the Windows Message Pump and not an external OnTheFly routine.
                        If Not bOnTheFly Then
                            'If this point is reached, the parameter wasn't in the range of any of the min/max pairs specified.
                            sMsgTotal = "The value """ & Me.Text & """" & " is out of range.  The following ranges are valid:" & vbCr & vbLf
                            For iCount = 0 To iUBound
                                ' Each bound is shown with FormatString, so with "0.00" a range
                                ' from 0 to 5 lists as "0.00 to 5.00".
                                sMsgTotal = sMsgTotal & Microsoft.VisualBasic.Strings.Format(CDbl(m_MinVals(iCount)), m_FormatString) & " to " & Microsoft.VisualBasic.Strings.Format(CDbl(m_MaxVals(iCount)), m_FormatString) & vbCr & vbLf
                            Next iCount
                            If (m_sParmName = "") Then
                                MsgBox(sMsgTotal,, "Value out of range")
                            Else
                                MsgBox(sMsgTotal,, m_sParmName)
                            End If
                            Return (False)
                        Else
                            Return (False)
                        End If
                    End If
                End If
            Else
                'This means that the InputType is StringInput.  Check the nonnull requirement here then.
                If (Me.Text = "") Then
                    If (Me.m_bAllowNullString) Then
                        If Not bOnTheFly Then
                            'Handle the appropriate action for the control before allowing a <Leave> to the next control
                            'Only check PVA.WasValid if m_bValidatedExternally is set.  The form must process the ParamValueChanged event
                            'and fill in the NewValue and WasValid properties.
                            Dim PVAChanged4 As New ParamValueChangedEventArgs(m_sParmID, Me.Text)
                            RaiseEvent ParamValueChanged(Me, PVAChanged4)
                            If (PVAChanged4.WasValid) Then
                                If (Me.Text <> PVAChanged4.NewValue) Then
                                    Me.Text = PVAChanged4.NewValue
                                End If
                                Me.m_sRestoreText = Me.Text
                                Me.m_bDirty = False
                            Else
                                Return (False)
                            End If
                        End If
                        Return (True)
                    Else
                        'Only display the MsgBox if the call came from the Windows Message Pump and not an external OnTheFly routine.
                        If (m_sParmName = "") Then
                            If Not bOnTheFly Then MsgBox("A null value """" was entered.  This parameter requires a value.",, "Value not valid.")
                        Else
                            If Not bOnTheFly Then MsgBox("A null value """" was entered.  This parameter requires a value.",, m_sParmName)
                        End If
                        Return (False)
                    End If
                Else
                    If Not bOnTheFly Then
                        'Handle the appropriate action for the control before allowing a <Leave> to the next control
                        'Only check PVA.WasValid if m_bValidatedExternally is set.  The form must process the ParamValueChanged event
                        'and fill in the NewValue and WasValid properties.
                        Dim PVAChanged5 As New ParamValueChangedEventArgs(m_sParmID, Me.Text)
                        RaiseEvent ParamValueChanged(Me, PVAChanged5)
                        If (PVAChanged5.WasValid) Then
                            If (Me.Text <> PVAChanged5.NewValue) Then
                                Me.Text = PVAChanged5.NewValue
                            End If
                            Me.m_sRestoreText = Me.Text
                            Me.m_bDirty = False
                        Else
                            Return (False)
                        End If
                    End If
                    Return (True)
                End If
            End If
        End Function

        'This particular event is really hacked together because .NET won't keep TESTKIT.OCX focused on its
        'own innards.
        Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
            MyBase.OnValidating(e)

            'Exit function immediately if another control's validating event has canceled due to invalid data.
            If (e.Cancel) Then Exit Sub
            ' Disabled controls skip validation and keep whatever text they hold.
            If (Me.Enabled) Then
                If (Not validateText(False)) Then
                    Me.Text = Me.m_sRestoreText
                    ' Cleared after restoring, since the assignment sets the dirty flag again.
                    Me.m_bDirty = False
                    Me.SelectAll()
                    Focus()
                    ' Cancel keeps focus here. The user has already seen the message box from
                    ' validateText.
                    e.Cancel = True
                End If
            End If
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
            'In numeric input, if there is a minus sign, and it's not at the beginning, remove characters until the
            '   minus sign is at the beginning of the string.  (Negative-only numeric parameters.)
            If Me.m_InputType = InputTypes.NumericInput AndAlso Me.Text.IndexOf("-") <> -1 Then
                If Me.Text.IndexOf("-") <> 0 Then
                    ' Assigning Text re-enters this handler, which then finds the minus at index
                    ' 0. The outer call goes on with the trimmed text, so "12-5" becomes "-5".
                    Me.Text = Me.Text.Remove(0, Me.Text.IndexOf("-"))
                End If
            End If

            MyBase.OnTextChanged(e)
            ' These flags drive the minus and decimal rules in OnKeyPress.
            If Me.Text.IndexOf(m_cDecimalChar) <> -1 Then
                m_bDecimalCharExists = True
            Else
                m_bDecimalCharExists = False
            End If
            If Me.Text.IndexOf("-") <> -1 Then
                m_bNegativeCharExists = True
            Else
                m_bNegativeCharExists = False
            End If

            'Set this variable here...
            If Not (m_bDirty) Then m_bDirty = True


            'Text changes that trigger setting of the dirty flag must not generate validity change events.
            '   (This is because the setting of the dirty flag forces the test for validation of correctness-
            '   when user leaves control, the control must be restored to "RestoreValue".)


            'Get out of town now if there's validation of external entry in force--the external processing
            '   of a validity change on-the-fly does not make any sense.
            If (m_bValidateExternal) Then Exit Sub


            'Throw a validity event here as well.  For the very first validity check at form startup, throw an event.
            'This fixes bug #3947.
            If (validateText(True)) Then
                ' The first check always raises an event, whatever the result. Later checks raise
                ' one only when the result differs from m_AmIValid.
                If Not m_FirstValidityEventThrown Then
                    m_AmIValid = True
                    RaiseEvent ValidityChanged(Me, New ValidityChangedEventArgs(True))
                    m_FirstValidityEventThrown = True
                Else
                    If (m_AmIValid = False) Then
                        'Changed from false to true
                        m_AmIValid = True
                        RaiseEvent ValidityChanged(Me, New ValidityChangedEventArgs(True))
                    End If
                End If
            Else
                If Not m_FirstValidityEventThrown Then
                    RaiseEvent ValidityChanged(Me, New ValidityChangedEventArgs(False))
                    m_FirstValidityEventThrown = True
                Else
                    If (m_AmIValid = True) Then
                        'Changed from true to false
                        m_AmIValid = False
                        RaiseEvent ValidityChanged(Me, New ValidityChangedEventArgs(False))
                    End If
                End If
            End If
        End Sub

        'For some reason, entering a control from the left and middle mouse
        'clicks by default only place a cursor at the beginning of the text
        '   box, instead of the default "select all".  This was not a requirement
        '   in version 1.0, but seems to be pretty important in version 1.1 so that
        '   users won't be confused by the desired behavior.
        'IMPLEMENTATION: In OnMouseEnter(), set a flag if the cursor is not selecting
        '   text in the textbox.  In OnClick(), if that flag is False, then do a "select all."
        '   In OnLeave, set the internal flag back to false.
        Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)
            ' Records that focus arrived with the whole text already selected, so the next click
            ' leaves the caret where the user puts it.
            If Me.Focused Then
                If SelectionStart = 0 And SelectionLength = Me.TextLength Then
                    m_bSelectedFlag = True
                End If
            End If
            MyBase.OnMouseEnter(e)
        End Sub

        Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
            ' Only the first click after entry selects everything. Later clicks place the caret
            ' normally.
            If (Not m_bSelectedFlag) Then
                SelectAll()
                m_bSelectedFlag = True
            End If
            MyBase.OnClick(e)
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
            ' Reset so that the next entry by mouse selects all again.
            m_bSelectedFlag = False
            SelectAll()
            MyBase.OnLeave(e)
        End Sub

    End Class
