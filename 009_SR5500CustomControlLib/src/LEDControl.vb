' Draws a status indicator made of an LED bitmap beside a caption, and lets the LED colour change
' without redrawing the caption. Public properties store their values in private copies and then
' ask for a repaint. OnPaint hands the Graphics to paintControl, which clears the surface, lays
' out image and text by Align, LEDTextSpacing and RightToLeft, and records the image position in
' m_iXPos and m_iYPos. Setting LEDState instead calls paintLED, which redraws only the image at
' that recorded position, so it depends on an earlier full paint for the layout. Both paths load
' the bitmap by name from resources embedded with LEDControl's type and blank its corners in the
' back colour.
Option Strict On
Option Explicit On

Imports System.ComponentModel.Design
Imports System.ComponentModel

''' <summary>
''' The attributes make Text the property the designer selects first and Click the event it opens by
''' default, and take the toolbox icon from a bitmap resource stored next to this type.
''' </summary>
<DefaultPropertyAttribute("Text"), DefaultEventAttribute("Click"), ToolboxBitmapAttribute(GetType(LEDControl), "LEDControl.bmp")> Public Class LEDControl

    ''' <summary>
    ''' Small is an alias of ledSmall, so both names compare equal and the size checks in painting
    ''' treat them alike.
    ''' </summary>
    Public Enum LEDSizes
        ledSmall
        ledLarge
        Small = ledSmall
    End Enum 'LEDSizes

    ''' <summary>
    ''' Only four distinct underlying values exist (0 to 3); every alias shares one of them, so the
    ''' Select in the painting methods needs just four cases, and an out-of-range integer cast to
    ''' this type falls to Case Else and shows the Off bitmap.
    ''' </summary>
    Public Enum LEDStates
        ledOff
        ledRed
        ledGreen
        ledYellow
        ' The names the main program uses: a cable loss of 0 shows Off/LED_INVALID, any other
        ' loss OnGreenLaser; a channel LED shows Overload or NoOverload.
        Off = ledOff
        LED_INVALID = ledOff
        OnGreen = ledGreen
        OnGreenLaser = ledGreen
        NoOverload = ledGreen
        Overload = ledRed
    End Enum 'LEDStates

    <Category("Version"), DefaultValue("1.1.25.*"), _
    Description("Version of this control library.")> _
    Public ReadOnly Property Version() As String
        Get
            Return "1.1.25.*"
        End Get
    End Property 'Version

    ''' <summary>
    ''' These fields mirror the base properties. The overriding setters and change handlers below keep
    ''' them in step, and painting reads only these copies.
    ''' </summary>
    Private m_enumLEDState As LEDStates = LEDStates.ledOff
    ''' <summary>
    ''' These initializers read the base properties as construction runs, so the copies start equal
    ''' to the base values rather than empty.
    ''' </summary>
    Private m_sCaption As String = Text
    Private m_iSpacing As Integer = 4
    Private m_fontFont As Font = Me.Font
    Private m_colorBackColor As Color = Me.BackColor
    Private m_colorForeColor As Color = Me.ForeColor
    Private m_enumAlign As ContentAlignment = ContentAlignment.MiddleLeft
    ''' <summary>
    ''' Top-left corner of the LED image, written by paintControl on every full paint and read back
    ''' by paintLED; both stay 0 until the first full paint.
    ''' </summary>
    Private m_iXPos As Integer
    Private m_iYPos As Integer
    ''' <summary>
    ''' Starts as the default enum value and changes only through the RightToLeft setter; a value
    ''' inherited from the parent is resolved at paint time instead.
    ''' </summary>
    Private m_enumRightToLeft As RightToLeft
    Private m_enumLEDSize As LEDSizes = LEDSizes.ledSmall

    <Category("Appearance"), DefaultValue(GetType(LEDSizes), "ledSmall"), _
    Description("Size of the LED.")> _
    Public Property LEDSize() As LEDSizes
        Get
            Return Me.m_enumLEDSize
        End Get
        Set(ByVal Value As LEDSizes)
            Me.m_enumLEDSize = Value
            Invalidate()
        End Set
    End Property

    <Category("Appearance"), DefaultValue(GetType(System.Drawing.ContentAlignment), "MiddleLeft"), _
    Description("Alignment of the LED and text.")> _
    Public Property Align() As ContentAlignment
        Get
            Return Me.m_enumAlign
        End Get
        Set(ByVal Value As ContentAlignment)
            Me.m_enumAlign = Value
            Invalidate()
        End Set
    End Property

    <Category("Appearance"), DefaultValue(GetType(LEDStates), "ledOff"), _
    Description("Color state of the LED.")> _
    Public Property LEDState() As LEDStates
        Get
            Return m_enumLEDState
        End Get
        Set(ByVal Value As LEDStates)
            ' Drawing straight onto a Graphics from CreateGraphics updates the LED at once,
            ' without clearing the background or redrawing the caption, because paintLED touches
            ' only the image rectangle at the last laid-out position.
            m_enumLEDState = Value
            ' Note: m_enumLEDState is checked when painting
            Using gLED As Graphics = CreateGraphics()
                paintLED(gLED)
            End Using
        End Set
    End Property 'LEDState

    <Category("Appearance"), DefaultValue(4), _
    Description("Spacing (in pixels) between the LED icon and it's text.")> _
    Public Property LEDTextSpacing() As Integer
        Get
            Return m_iSpacing
        End Get
        Set(ByVal Value As Integer)
            m_iSpacing = Value
            Invalidate()
        End Set
    End Property 'LEDTextSpacing

    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal Value As String)
            ' Base first, then the copy, so the getter and the painting see the same string; the
            ' caption copy changes only through this setter.
            MyBase.Text = Value
            m_sCaption = Value
            Invalidate()
        End Set
    End Property 'Text

    Public Overrides Property Font() As Font
        Get
            Return MyBase.Font
        End Get
        Set(ByVal Value As Font)
            MyBase.Font = Value
            m_fontFont = Value
            Invalidate()
        End Set
    End Property 'Font

    Public Overrides Property BackColor() As Color
        Get
            Return MyBase.BackColor
        End Get
        Set(ByVal Value As Color)
            MyBase.BackColor = Value
            m_colorBackColor = Value
            Invalidate()
        End Set
    End Property 'BackColor

    Public Overrides Property ForeColor() As Color
        Get
            Return MyBase.ForeColor
        End Get
        Set(ByVal Value As Color)
            MyBase.ForeColor = Value
            m_colorForeColor = Value
            Invalidate()
        End Set
    End Property 'ForeColor

    Public Overrides Property RightToLeft() As RightToLeft
        Get
            Return MyBase.RightToLeft
        End Get
        Set(ByVal Value As RightToLeft)
            MyBase.RightToLeft = Value
            m_enumRightToLeft = Value
            Invalidate()
            'Note: m_enumRightToLeft is checked when painting.
        End Set
    End Property 'RightToLeft

    ''' <summary>
    ''' These handlers also run when a value changes without passing through the overriding setters,
    ''' such as an ambient font or colour inherited from the parent, and keep the painting copies
    ''' current in that case.
    ''' </summary>
    Protected Overrides Sub OnBackColorChanged(ByVal e As EventArgs)
        m_colorBackColor = Me.BackColor
        MyBase.OnBackColorChanged(e)
    End Sub 'OnBackColorChanged

    Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
        m_fontFont = Me.Font
        MyBase.OnFontChanged(e)
    End Sub 'OnFontChanged

    Protected Overrides Sub OnForeColorChanged(ByVal e As EventArgs)
        m_colorForeColor = Me.ForeColor
        MyBase.OnForeColorChanged(e)
    End Sub 'OnForeColorChanged

    ''' <summary>
    ''' Repaints only the LED image, using the position paintControl stored, so a change in state
    ''' never moves the image or disturbs the text.
    ''' </summary>
    Private Sub paintLED(ByVal g As Graphics)
        Dim inHeight As Integer
        Dim inImageWidth As Integer
        Dim penControlBack As New Pen(m_colorBackColor)
        Dim sImageName As String

        ' bmp filename
        Select Case Me.m_enumLEDState
            Case LEDStates.ledOff
                sImageName = "Off"
            Case LEDStates.ledRed
                sImageName = "Red"
            Case LEDStates.ledGreen
                sImageName = "Green"
            Case LEDStates.ledYellow
                sImageName = "Yellow"
            Case Else
                sImageName = "Off"
        End Select

        If (Me.m_enumLEDSize = LEDSizes.ledSmall) Then
            ' For example, ledYellow with ledLarge gives "LED2_Yellow.bmp" and ledOff with
            ' ledSmall gives "LED_Off.bmp"; each name must exist as a resource embedded alongside
            ' LEDControl, or the Bitmap constructor throws.
            sImageName = "LED_" & sImageName & ".bmp"
        Else
            sImageName = "LED2_" & sImageName & ".bmp"
        End If

        Dim imageLED As New Bitmap(GetType(LEDControl), sImageName)

        'draw the image
        g.DrawImage(imageLED, m_iXPos, m_iYPos)
        ' Width and height minus one are the indices of the last column and row, so for a 12-pixel
        ' image inImageWidth is 11 and the right edge lies at m_iXPos + 11.
        inImageWidth = imageLED.Width - 1
        inHeight = imageLED.Height - 1

        'set the corners to control's back color
        If (Me.m_enumLEDSize = LEDSizes.ledSmall) Then
            ' Each corner gets two short lines, 2 pixels long, in the back colour, so the square
            ' bitmap appears rounded against the control.
            g.DrawLine(penControlBack, m_iXPos, m_iYPos, m_iXPos + 1, m_iYPos)
            g.DrawLine(penControlBack, m_iXPos, m_iYPos, m_iXPos, m_iYPos + 1)
            g.DrawLine(penControlBack, m_iXPos + inImageWidth, m_iYPos, m_iXPos + inImageWidth - 1, m_iYPos)
            g.DrawLine(penControlBack, m_iXPos + inImageWidth, m_iYPos, m_iXPos + inImageWidth, m_iYPos + 1)
            g.DrawLine(penControlBack, m_iXPos, m_iYPos + inHeight, m_iXPos + 1, m_iYPos + inHeight)
            g.DrawLine(penControlBack, m_iXPos, m_iYPos + inHeight, m_iXPos, m_iYPos + inHeight - 1)
            g.DrawLine(penControlBack, m_iXPos + inHeight, m_iYPos + inHeight, m_iXPos + inHeight - 1, m_iYPos + inHeight)
            g.DrawLine(penControlBack, m_iXPos + inHeight, m_iYPos + inHeight, m_iXPos + inHeight, m_iYPos + inHeight - 1)
        Else 'large led
            ' The larger bitmap gets 3-pixel arms plus one diagonal pixel per corner, cutting a
            ' bigger rounding than the small one.
            g.DrawLine(penControlBack, m_iXPos, m_iYPos, m_iXPos + 2, m_iYPos)
            g.DrawLine(penControlBack, m_iXPos, m_iYPos, m_iXPos, m_iYPos + 2)
            g.DrawLine(penControlBack, m_iXPos, m_iYPos, m_iXPos + 1, m_iYPos + 1)
            g.DrawLine(penControlBack, m_iXPos + inImageWidth, m_iYPos, m_iXPos + inImageWidth - 2, m_iYPos)
            g.DrawLine(penControlBack, m_iXPos + inImageWidth, m_iYPos, m_iXPos + inImageWidth, m_iYPos + 2)
            g.DrawLine(penControlBack, m_iXPos + inImageWidth, m_iYPos, m_iXPos + inImageWidth - 1, m_iYPos + 1)
            g.DrawLine(penControlBack, m_iXPos, m_iYPos + inHeight, m_iXPos + 2, m_iYPos + inHeight)
            g.DrawLine(penControlBack, m_iXPos, m_iYPos + inHeight, m_iXPos, m_iYPos + inHeight - 2)
            g.DrawLine(penControlBack, m_iXPos, m_iYPos + inHeight, m_iXPos + 1, m_iYPos + inHeight - 1)
            g.DrawLine(penControlBack, m_iXPos + inHeight, m_iYPos + inHeight, m_iXPos + inHeight - 2, m_iYPos + inHeight)
            g.DrawLine(penControlBack, m_iXPos + inHeight, m_iYPos + inHeight, m_iXPos + inHeight, m_iYPos + inHeight - 2)
            g.DrawLine(penControlBack, m_iXPos + inHeight, m_iYPos + inHeight, m_iXPos + inHeight - 1, m_iYPos + inHeight - 1)
        End If
        penControlBack.Dispose()
        imageLED.Dispose()
    End Sub 'paintLED

    Private Sub paintControl(ByVal g As Graphics)
        Dim inHeight As Integer
        Dim inImageWidth As Integer
        Dim inTotalWidth As Integer
        Dim inXPos As Integer
        Dim inYPos As Integer
        Dim inTextXPos As Integer
        Dim inTextYPos As Integer
        Dim penControlBack As New Pen(m_colorBackColor)
        Dim sizeText As SizeF
        Dim brushText As New SolidBrush(m_colorForeColor)
        Dim amtRightToLeft As RightToLeft
        Dim stringformatTemp As New StringFormat()
        Dim sImageName As String

        'clear the control
        g.Clear(m_colorBackColor)

        ' bmp filename
        Select Case Me.m_enumLEDState
            Case LEDStates.ledOff
                sImageName = "Off"
            Case LEDStates.ledRed
                sImageName = "Red"
            Case LEDStates.ledGreen
                sImageName = "Green"
            Case LEDStates.ledYellow
                sImageName = "Yellow"
            Case Else
                sImageName = "Off"
        End Select

        If (Me.m_enumLEDSize = LEDSizes.ledSmall) Then
            sImageName = "LED_" & sImageName & ".bmp"
        Else
            sImageName = "LED2_" & sImageName & ".bmp"
        End If

        Dim imageLED As New Bitmap(GetType(LEDControl), sImageName)

        sizeText = g.MeasureString(m_sCaption, m_fontFont)

        'determine total height of text and image
        If (sizeText.Height > imageLED.Height) Then
            inHeight = CInt(sizeText.Height)
        Else
            inHeight = imageLED.Height
        End If

        'determine total width of text and image
        inTotalWidth = imageLED.Width + CInt(sizeText.Width) + m_iSpacing

        'determine placement of text and image
        Select Case (Me.m_enumAlign)
            Case ContentAlignment.TopLeft
                inXPos = 0
                inYPos = 0
            Case ContentAlignment.TopCenter
                inXPos = CInt((Me.Width - inTotalWidth) / 2)
                inYPos = 0
            Case ContentAlignment.TopRight
                inXPos = CInt(Me.Width - inTotalWidth)
                inYPos = 0
            Case ContentAlignment.MiddleLeft
                inXPos = 0
                inYPos = CInt((Me.Height - inHeight) / 2)
            Case ContentAlignment.MiddleCenter
                inXPos = CInt((Me.Width - inTotalWidth) / 2)
                inYPos = CInt((Me.Height - inHeight) / 2)
            Case ContentAlignment.MiddleRight
                inXPos = CInt(Me.Width - inTotalWidth)
                inYPos = CInt((Me.Height - inHeight) / 2)
            Case ContentAlignment.BottomLeft
                inXPos = 0
                inYPos = CInt(Me.Height - inHeight)
            Case ContentAlignment.BottomCenter
                inXPos = CInt((Me.Width - inTotalWidth) / 2)
                inYPos = CInt(Me.Height - inHeight)
            Case ContentAlignment.BottomRight
                inXPos = CInt(Me.Width - inTotalWidth)
                inYPos = CInt(Me.Height - inHeight)
        End Select


        'place text and image
        If (inHeight <= imageLED.Height) Then
            Me.m_iYPos = inYPos
        End If

        'will raise exception if m_enumRightToLeft = Inherit and no parent could be found
        If (Me.m_enumRightToLeft = RightToLeft.Inherit) Then
            amtRightToLeft = Me.Parent.RightToLeft
        Else
            amtRightToLeft = m_enumRightToLeft
        End If

        ' Tall text: the image is centred vertically in the block, e.g. a 20-pixel block and a
        ' 13-pixel image give (20 - 13) / 2 = 3.5, rounded to 4, and the text sits at the block's
        ' top.
        If (inHeight > imageLED.Height) Then
            'im height > hi height
            Me.m_iYPos = inYPos + CInt((inHeight - imageLED.Height) / 2)
            inTextYPos = inYPos
            If (amtRightToLeft = RightToLeft.No) Then
                Me.m_iXPos = CInt(inXPos)
                inTextXPos = CInt(inXPos + imageLED.Width + m_iSpacing)
            Else 'right to left
                ' Right to left puts the image at the right end of the block and starts the text
                ' at its left end, keeping the spacing between them.
                Me.m_iXPos = CInt(inXPos + inTotalWidth - imageLED.Width)
                inTextXPos = CInt(inXPos)
            End If
        Else
            'im height <= hi height
            Me.m_iYPos = inYPos
            ' Tall image: the image sits at the block's top and the text is centred against it.
            inTextYPos = inYPos + CInt((inHeight - sizeText.Height) / 2)
            If (amtRightToLeft = RightToLeft.No) Then
                Me.m_iXPos = CInt(inXPos)
                inTextXPos = CInt(inXPos + imageLED.Width + m_iSpacing)

            Else 'right to left
                Me.m_iXPos = CInt(inXPos + inTotalWidth - imageLED.Width)
                inTextXPos = CInt(inXPos)
            End If
        End If

        'draw the image
        g.DrawImage(imageLED, m_iXPos, m_iYPos)
        inImageWidth = imageLED.Width - 1
        ' inHeight is reused here as the last row index of the image, no longer the block height,
        ' for the corner lines below.
        inHeight = imageLED.Height - 1

        'set the corners to control's back color
        If (Me.m_enumLEDSize = LEDSizes.ledSmall) Then
            g.DrawLine(penControlBack, m_iXPos, m_iYPos, m_iXPos + 1, m_iYPos)
            g.DrawLine(penControlBack, m_iXPos, m_iYPos, m_iXPos, m_iYPos + 1)
            g.DrawLine(penControlBack, m_iXPos + inImageWidth, m_iYPos, m_iXPos + inImageWidth - 1, m_iYPos)
            g.DrawLine(penControlBack, m_iXPos + inImageWidth, m_iYPos, m_iXPos + inImageWidth, m_iYPos + 1)
            g.DrawLine(penControlBack, m_iXPos, m_iYPos + inHeight, m_iXPos + 1, m_iYPos + inHeight)
            g.DrawLine(penControlBack, m_iXPos, m_iYPos + inHeight, m_iXPos, m_iYPos + inHeight - 1)
            g.DrawLine(penControlBack, m_iXPos + inHeight, m_iYPos + inHeight, m_iXPos + inHeight - 1, m_iYPos + inHeight)
            g.DrawLine(penControlBack, m_iXPos + inHeight, m_iYPos + inHeight, m_iXPos + inHeight, m_iYPos + inHeight - 1)
        Else 'large led
            g.DrawLine(penControlBack, m_iXPos, m_iYPos, m_iXPos + 2, m_iYPos)
            g.DrawLine(penControlBack, m_iXPos, m_iYPos, m_iXPos, m_iYPos + 2)
            g.DrawLine(penControlBack, m_iXPos, m_iYPos, m_iXPos + 1, m_iYPos + 1)
            g.DrawLine(penControlBack, m_iXPos + inImageWidth, m_iYPos, m_iXPos + inImageWidth - 2, m_iYPos)
            g.DrawLine(penControlBack, m_iXPos + inImageWidth, m_iYPos, m_iXPos + inImageWidth, m_iYPos + 2)
            g.DrawLine(penControlBack, m_iXPos + inImageWidth, m_iYPos, m_iXPos + inImageWidth - 1, m_iYPos + 1)
            g.DrawLine(penControlBack, m_iXPos, m_iYPos + inHeight, m_iXPos + 2, m_iYPos + inHeight)
            g.DrawLine(penControlBack, m_iXPos, m_iYPos + inHeight, m_iXPos, m_iYPos + inHeight - 2)
            g.DrawLine(penControlBack, m_iXPos, m_iYPos + inHeight, m_iXPos + 1, m_iYPos + inHeight - 1)
            g.DrawLine(penControlBack, m_iXPos + inHeight, m_iYPos + inHeight, m_iXPos + inHeight - 2, m_iYPos + inHeight)
            g.DrawLine(penControlBack, m_iXPos + inHeight, m_iYPos + inHeight, m_iXPos + inHeight, m_iYPos + inHeight - 2)
            g.DrawLine(penControlBack, m_iXPos + inHeight, m_iYPos + inHeight, m_iXPos + inHeight - 1, m_iYPos + inHeight - 1)
        End If

        'draw the text (use ampersand as hotkey prefix)
        stringformatTemp.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show
        g.DrawString(m_sCaption, m_fontFont, brushText, inTextXPos, inTextYPos, stringformatTemp)
        ' Pen, brush, string format and bitmap are disposed here because a full paint creates new
        ' ones each time.
        penControlBack.Dispose()
        brushText.Dispose()
        stringformatTemp.Dispose()
        imageLED.Dispose()

    End Sub 'paintControl

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' The base call raises the Paint event first, so anything a handler draws is then wiped by
        ' the Clear in paintControl.
        MyBase.OnPaint(e)
        paintControl(e.Graphics)
    End Sub 'OnPaint

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        ' Turning off TabStop means tabbing through the form passes over the control.
        Me.TabStop = False

    End Sub 'New

End Class
