Option Explicit On
Option Strict On

''' <summary>
''' Dialog that sizes itself to the widest line of the message and lays out its controls for one of
''' four modes picked by the constructor overload.
''' </summary>
Public Class frmMessage
	
	' Some members to hold the incoming message components (will be initialized in New)
	Private m_MessageMode As MessageModes
	Private m_sMessage As String
	Private m_sStackTrace As String
	Private m_sCommLog As String
	Private m_bShowInFuture As Boolean
	
	''' <summary>
	''' Computed in Load and reused as the minimum width whenever Details toggles.
	''' </summary>
	Private m_iMinWidth As Integer
	Private m_iMinHeight As Integer
	
	Private m_bDetailsShowing As Boolean
    ''' <summary>
    ''' Set only when details are collapsed, so reopening restores the height the user last dragged
    ''' to.
    ''' </summary>
    Private m_iLastDetailsHeight As Integer
    Private m_UnitNum As String
	
	' Declare an event so people can know when this form is going to disappear
	Friend Event IAmClosing()
	
	' Open constructors intended to facilitate simple display of messages.
	Public Sub New(ByVal sMessage As String)
        MyBase.New()

		Me.InitializeComponent()
		
		m_sMessage = sMessage
		m_MessageMode = MessageModes.SimpleMessage
	End Sub
	
	''' <summary>
	''' bShowInFuture sets the checkbox's starting state. The caller reads the user's choice back
	''' through ShowInFuture.
	''' </summary>
	Public Sub New(ByVal sMessage As String, ByVal bShowInFuture As Boolean)
        MyBase.New()

		Me.InitializeComponent()
		
		m_sMessage = sMessage
		m_bShowInFuture = bShowInFuture
		m_MessageMode = MessageModes.MessageWithShowInFutureCheckBox
	End Sub
	
    Public Sub New(ByVal sMessage As String, ByVal sStackTrace As String)
        MyBase.New()

        Me.InitializeComponent()

        m_sMessage = sMessage
        m_sStackTrace = sStackTrace
        m_MessageMode = MessageModes.MessageWithStackTrace
    End Sub

    Public Sub New(ByVal sMessage As String, ByVal sStackTrace As String, ByVal sCommLog As String)
        MyBase.New()

        Me.InitializeComponent()

        m_sMessage = sMessage
        m_sStackTrace = sStackTrace
        m_sCommLog = sCommLog
        m_MessageMode = MessageModes.MessageWithStackTraceAndCommLog
    End Sub
	
	''' <summary>
	''' Reads the live checkbox, so it reflects the user's choice after the dialog closes. The
	''' checkbox is shown only in the MessageWithShowInFutureCheckBox mode.
	''' </summary>
	Public ReadOnly Property ShowInFuture() As Boolean
		Get
			ShowInFuture = chkShowInFuture.Checked
		End Get
	End Property
	
	Private Sub frmMessage_Load(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim i As Integer
		Dim iLoc As Integer
		Dim MessageLines() As String
		Dim MessageLineCount As Integer
		Dim fMaxWidth As Single
		Dim fNextWidth As Single
		Dim s As Size
		Dim r As SizeF

        ' Paired with the decrement in cmdOK_Click. The form has no control box, and Enter and
        ' Escape both click cmdOK, so the OK button is the form's only built-in way to close.
        Utilities.m_Counter += 1

		'Position the form so that it comes out center of screen.
        Call Utilities.CenterPopScreen(Me)

		' Normalize carriage returns and line feeds.
		Dim sNormalizedMessage As String
		' m_sMessage must not be Nothing; Replace on Nothing throws before any layout is done.
		sNormalizedMessage = m_sMessage.Replace(vbCrLf, vbLf)
		sNormalizedMessage = sNormalizedMessage.Replace(vbCr, vbLf)
		MessageLines = sNormalizedMessage.Split(CChar(vbLf))
		
		' Get some stats on the incoming message text.
		MessageLineCount = MessageLines.GetUpperBound(0) + 1
		
		' Find the longest, widest line.
		For i = 0 To MessageLineCount - 1
			' Each line is measured in the label's own font, so the widest line sets the label
			' width. The floor of 408 below is the label's width in the designer.
			Using g As Graphics = lblMessage.CreateGraphics
				fNextWidth = g.MeasureString(MessageLines(i), lblMessage.Font).Width
			End Using
			If fNextWidth > fMaxWidth Then
				fMaxWidth = fNextWidth
				iLoc = i
			End If
		Next 
		
		' Now, if the longest line is less wide than the default width of the
		' message label ...
		If fMaxWidth < 408 Then
			' ... then make the max width equal to the default width.
			fMaxWidth = 408
		End If
		
		' Set the "show in future" check box.
		chkShowInFuture.Checked = m_bShowInFuture
		
		' Make some adjustments for our simple boundary conditions.
		If MessageLineCount <= 4 Then
			' At least four lines of height are reserved. For example, 3 lines get the height of 4,
			' and 10 lines the height of 10.
			MessageLineCount = 4
		End If
		
        ' Set the size of the message label.
        lblMessage.Size = New System.Drawing.Size(CInt(fMaxWidth) + 4, _
            CInt(MessageLineCount * lblMessage.Font.GetHeight()))
		
		' Set the message text.
		lblMessage.Text = m_sMessage
		
		' Set the stack trace text.
		txtStackTrace.Text = m_sStackTrace
		
		' Set the comm log text.
		txtCommLog.Text = m_sCommLog
		
        ' Set the location of the message label.
        lblMessage.Location = New System.Drawing.Point(8, 8)
		
		' Details start collapsed. In the stack trace modes the detail controls stay Visible, but
		' the form height set below excludes them and MaximumSize pins that height, so they sit
		' outside the client area until Details is clicked.
		m_bDetailsShowing = False
		
		' Set the minimum width.
        m_iMinWidth = 8 + lblMessage.Width + 8 + (Me.Width - Me.ClientSize.Width)
		
		' Set the minimum height, according to what fields are visible on the screen.
		Select Case m_MessageMode
			
			' Height needed to show the stack trace under the buttons. For example, with a 52
			' pixel label: 8+52+8+32+8+24+64 = 196, plus the window border.
			Case Is = MessageModes.MessageWithStackTrace
                m_iMinHeight = 8 + lblMessage.Height + 8 + cmdOK.Height + 8 + lblStackTrace.Height + txtStackTrace.Height _
                    + (Me.Height - Me.ClientSize.Height)
			Case Is = MessageModes.MessageWithStackTraceAndCommLog
				m_iMinHeight = 8 + lblMessage.Height + 8 + cmdOK.Height + 8 + lblStackTrace.Height + txtStackTrace.Height + lblCommLog.Height + txtCommLog.Height _
                    + (Me.Height - Me.ClientSize.Height)

            Case Else
                ' m_iMinHeight is only read in cmdDetails_Click for the two stack trace modes, so
                ' this value is never used.
                m_iMinHeight = Me.Height

        End Select
		
		' Set the form size.
        Me.Size = New System.Drawing.Size(8 + lblMessage.Width + 8 + (Me.Width - Me.ClientSize.Width), _
            8 + lblMessage.Height + 8 + cmdOK.Height + 8 + (Me.Height - Me.ClientSize.Height))
		
		' Set the minimum form size to the current size of the form.
		Me.MinimumSize = New System.Drawing.Size(Me.Width, Me.Height)
		
		' Set the maximum form size.
		Me.MaximumSize = New System.Drawing.Size(800, Me.Height)
		
		' Set the appropriate height and center the OK button.
		Select Case m_MessageMode
			
			Case MessageModes.SimpleMessage
				' The OK button is center, bottom across the form.  The message label spans the full width of the form, less some margin.
				cmdOK.Location = New System.Drawing.Point(CInt((Me.ClientSize.Width - cmdOK.Width) / 2), lblMessage.Top + lblMessage.Height + 8)
				
				'Hide the Details... button.
				cmdDetails.Visible = False
				
				' hide the "Show in the future" check box
				chkShowInFuture.Visible = False
				
				' Hide the stack trace label and text box.
				lblStackTrace.Visible = False
				txtStackTrace.Visible = False
				
				' Hide the comm log label and text box.
				lblCommLog.Visible = False
				txtCommLog.Visible = False
				
			Case MessageModes.MessageWithShowInFutureCheckBox
				' The OK button is at right, bottom across the form.  The message label spans the full width of the form, less some margin.
                cmdOK.Location = New System.Drawing.Point(Me.ClientSize.Width - cmdOK.Width - 8, lblMessage.Top + lblMessage.Height + 8)
				
                ' The checkbox is at left, bottom across the form.
                chkShowInFuture.Location = New System.Drawing.Point(8, lblMessage.Top + lblMessage.Height + 8 + (cmdOK.Height - chkShowInFuture.Height))
				
				'Hide the Details... button.
				cmdDetails.Visible = False
				
				' Hide the stack trace label and text box.
				lblStackTrace.Visible = False
				txtStackTrace.Visible = False
				
				' Hide the comm log label and text box.
				lblCommLog.Visible = False
				txtCommLog.Visible = False
				
			Case MessageModes.MessageWithStackTrace
                ' Centers the OK and Details pair with an 8 pixel gap. For example, with a 428
                ' client width: (428-96-8-112)/2 = 106, and Details starts at 106+96+8 = 210.
                cmdOK.Location = New System.Drawing.Point(CInt((Me.ClientSize.Width - cmdOK.Width - 8 - cmdDetails.Width) / 2), lblMessage.Top + lblMessage.Height + 8)
                cmdDetails.Location = New System.Drawing.Point(cmdOK.Left + cmdOK.Width + 8, lblMessage.Top + lblMessage.Height + 8)

                ' hide the "Show in the future" check box
                chkShowInFuture.Visible = False

                'Use the Details... button to show or hide...
                lblStackTrace.Location = New System.Drawing.Point(0, cmdOK.Top + cmdOK.Height + 8)
                ' Detail headers and boxes span the full client width from x = 0, with no side
                ' margin.
                lblStackTrace.Width = Me.ClientSize.Width
                txtStackTrace.Location = New System.Drawing.Point(0, lblStackTrace.Top + lblStackTrace.Height)
                txtStackTrace.Width = Me.ClientSize.Width

                ' Hide the comm log label and text box.
                lblCommLog.Visible = False
                txtCommLog.Visible = False

            Case MessageModes.MessageWithStackTraceAndCommLog
                cmdOK.Location = New System.Drawing.Point(CInt((Me.ClientSize.Width - cmdOK.Width - 8 - cmdDetails.Width) / 2), lblMessage.Top + lblMessage.Height + 8)
                cmdDetails.Location = New System.Drawing.Point(cmdOK.Left + cmdOK.Width + 8, lblMessage.Top + lblMessage.Height + 8)

                'hide the "Show in the future" check box
                chkShowInFuture.Visible = False

                'Use the Details... button to show or hide...
                lblStackTrace.Location = New System.Drawing.Point(0, cmdOK.Top + cmdOK.Height + 8)
                lblStackTrace.Width = Me.ClientSize.Width
                txtStackTrace.Location = New System.Drawing.Point(0, lblStackTrace.Top + lblStackTrace.Height)
                txtStackTrace.Width = Me.ClientSize.Width
                lblCommLog.Location = New System.Drawing.Point(0, txtStackTrace.Top + txtStackTrace.Height)
                lblCommLog.Width = Me.ClientSize.Width
                txtCommLog.Location = New System.Drawing.Point(0, lblCommLog.Top + lblCommLog.Height)
                txtCommLog.Width = Me.ClientSize.Width

            Case Else
                ' This case intentionally left unhandled.

        End Select

    End Sub

    ''' <summary>
    ''' Balances the increment made in frmMessage_Load.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click

        Utilities.m_Counter -= 1

        ' Close the form.
        Me.Close()

    End Sub

    ''' <summary>
    ''' Toggles between the collapsed size and the details size. When collapsing, MinimumSize is
    ''' lowered before MaximumSize and Height are set to it, so the form can actually shrink.
    ''' </summary>
    Private Sub cmdDetails_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles cmdDetails.Click

        ' This button explicitly shows or hides details.
        If m_bDetailsShowing Then
            ' Set the button text 
            cmdDetails.Text = "Show Details >>>"
            ' Form is currently showing details.  Hide the details.
            m_bDetailsShowing = False
            ' Remember the current window height.
            m_iLastDetailsHeight = Me.Height
            ' Adjust the minimum size.
            Me.MinimumSize = New System.Drawing.Size(m_iMinWidth, 8 + lblMessage.Height + 8 + cmdOK.Height + 8 _
                 + (Me.Height - Me.ClientSize.Height))
            ' Set the maximum width.
            Me.MaximumSize = New System.Drawing.Size(800, Me.MinimumSize.Height)
            ' Resize the form.
            Me.Height = Me.MinimumSize.Height
            ' Hide the stack trace label and text box.
            lblStackTrace.Visible = False
            txtStackTrace.Visible = False
            ' Hide the comm log label and text box.
            lblCommLog.Visible = False
            txtCommLog.Visible = False
        Else
            ' Set the minimum form size.
            Select Case m_MessageMode

                Case MessageModes.MessageWithStackTrace
                    ' Set the minimum width and height.
                    Me.MinimumSize = New System.Drawing.Size(m_iMinWidth, m_iMinHeight)
                    ' Set the maximum width and height.
                    Me.MaximumSize = New System.Drawing.Size(800, 600)
                    ' Zero means details were never collapsed, so there is no remembered height
                    ' yet.
                    If m_iLastDetailsHeight = 0 Then
                        ' Set the window to the minimum height.
                        Me.Height = m_iMinHeight
                    Else
                        ' Set the window to whatever height it was last time.
                        Me.Height = m_iLastDetailsHeight
                    End If
                    ' Show the stack trace label and text box.
                    lblStackTrace.Visible = True
                    txtStackTrace.Visible = True

                Case MessageModes.MessageWithStackTraceAndCommLog
                    ' Set the minimum width and height.
                    Me.MinimumSize = New System.Drawing.Size(m_iMinWidth, m_iMinHeight)
                    ' Set the maximum width and height.
                    Me.MaximumSize = New System.Drawing.Size(800, 600)
                    If m_iLastDetailsHeight = 0 Then
                        ' Set the window to the minimum height.
                        Me.Height = m_iMinHeight
                    Else
                        ' Set the window to whatever height it was last time.
                        Me.Height = m_iLastDetailsHeight
                    End If
                    ' Show the stack trace label and text box.
                    lblStackTrace.Visible = True
                    txtStackTrace.Visible = True
                    ' Show the comm log label and text box.
                    lblCommLog.Visible = True
                    txtCommLog.Visible = True

                Case Else
                    ' This case intentionally left unhandled

            End Select

            ' Set the button text 
            cmdDetails.Text = "Hide Details <<<"

            ' Form is currently not showing details.  Display the details.
            m_bDetailsShowing = True
        End If
    End Sub

    ''' <summary>
    ''' Resize also fires when Load sets Me.Size, so this handler finishes the layout that Load
    ''' starts.
    ''' </summary>
    Private Sub frmMessage_Resize(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        ' Resize based on the type of message.
        Select Case m_MessageMode

            Case MessageModes.SimpleMessage
                ' Size the message label.
                lblMessage.Width = Me.ClientSize.Width - 16
                ' Center the OK button.  There are no check boxes.
                cmdOK.Left = CInt((Me.ClientSize.Width - cmdOK.Width) / 2)

            Case MessageModes.MessageWithShowInFutureCheckBox
                ' Size the message label.
                lblMessage.Width = Me.ClientSize.Width - 16
                ' Place the OK button at the right.
                cmdOK.Left = Me.ClientSize.Width - cmdOK.Width - 8

            Case MessageModes.MessageWithStackTrace
                ' Size the message label.
                lblMessage.Width = Me.ClientSize.Width - 16
                ' Set the buttons.  There are no check boxes.  Center the OK button 
                ' with respect to the message label (Details button goes right next 
                ' to it).
                cmdOK.Left = CInt((Me.ClientSize.Width - cmdOK.Width - 8 - cmdDetails.Width) / 2)
                cmdDetails.Left = cmdOK.Left + cmdOK.Width + 8
                ' Handle resizing the stack trace label and text box.
                lblStackTrace.Width = Me.ClientSize.Width
                ' The trace box takes all the height left below the message, buttons and its
                ' header, so dragging the form taller grows only this box.
                txtStackTrace.Size = New System.Drawing.Size(Me.ClientSize.Width, Me.ClientSize.Height - 8 - lblMessage.Height - 8 - cmdOK.Height - 8 - lblStackTrace.Height)

            Case MessageModes.MessageWithStackTraceAndCommLog
                ' Size the message label.
                lblMessage.Width = Me.ClientSize.Width - 16
                ' Set the buttons.  There are no check boxes.  Center the OK button 
                ' with respect to the message label (Details button goes right next 
                ' to it).
                cmdOK.Left = CInt((Me.ClientSize.Width - cmdOK.Width - 8 - cmdDetails.Width) / 2)
                cmdDetails.Left = cmdOK.Left + cmdOK.Width + 8
                ' Handle resizing the stack trace label and text box.
                lblStackTrace.Width = Me.ClientSize.Width
                ' The remaining height is split equally between the two boxes. For example, with a
                ' 400 client height and a 52 pixel label: 400-8-52-8-32-8-24-24 = 244, giving 122
                ' each. CInt rounds an odd total's half to even.
                txtStackTrace.Size = New System.Drawing.Size(Me.ClientSize.Width, CInt((Me.ClientSize.Height - 8 - lblMessage.Height - 8 - cmdOK.Height - 8 - lblStackTrace.Height - lblCommLog.Height) / 2))
                lblCommLog.Location = New System.Drawing.Point(0, txtStackTrace.Top + txtStackTrace.Height)
                lblCommLog.Width = Me.ClientSize.Width
                txtCommLog.Location = New System.Drawing.Point(0, lblCommLog.Top + lblCommLog.Height)
                txtCommLog.Size = New System.Drawing.Size(Me.ClientSize.Width, CInt((Me.ClientSize.Height - 8 - lblMessage.Height - 8 - cmdOK.Height - 8 - lblStackTrace.Height - lblCommLog.Height) / 2))
            Case Else
                ' This case intentionally left unhandled.

        End Select


    End Sub

    ''' <summary>
    ''' SimpleMessage is 0, the value m_MessageMode holds before a constructor assigns it.
    ''' </summary>
    Private Enum MessageModes

        SimpleMessage
        MessageWithShowInFutureCheckBox
        MessageWithStackTrace
        MessageWithStackTraceAndCommLog

    End Enum

End Class
