' Draws a frame control with rounded corners in one of two layouts. With the heading on, it draws
' a filled heading strip holding the caption above a body area; with it off, it draws one rounded
' outline whose top edge breaks around the caption. Each appearance setter stores its value and
' calls Invalidate, and OnPaint then has paintControl rebuild the outline polygons from scratch.
' Polygons are built by filling an oversized Point array through addPoint and addCurve, which
' share a running index passed ByRef, and then trimming the array to the count reached.
Imports System
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing

<DefaultEvent("Click"), DefaultProperty("Text"), ToolboxBitmap(GetType(RoundFrame), "RoundFrame.bmp")> _
Public Class RoundFrame : Inherits System.Windows.Forms.Control

    ''' <summary>
    ''' Used both as the corner radius and as the left and right inset of the caption area, so a
    ''' larger radius also narrows the space for text.
    ''' </summary>
    Private m_iRadius As Integer = 24
    ''' <summary>
    ''' Besides the heading strip, this also sets the height of the caption rectangle when the
    ''' heading is hidden.
    ''' </summary>
    Private m_iHeadHeight As Integer = 32
    Private m_colorHeading As Color = SystemColors.ControlDark
    Private m_colorBody As Color = SystemColors.Window
    Private m_bShowHeading As Boolean = True
    ''' <summary>
    ''' These copies take the base values when the control is built. The Text override keeps the
    ''' caption in step, painting refreshes the font and fore color copies first, and then reads only the copies.
    ''' </summary>
    Private m_sCaption As String = Me.Text
    Private m_fontFont As Font = Me.Font
    Private m_colorForeColor As Color = Me.ForeColor
    Private m_bShowBorder As Boolean = True
    Private m_enumHorizAlign As HorizontalAlignment = HorizontalAlignment.Center

    ''' <summary>
    ''' Holds the points of one polygon. poly gets two of these per paint, heading and body; without
    ''' a heading only poly(0) is used.
    ''' </summary>
    Private Structure PStruct
        Dim p() As Point
    End Structure

    Private poly() As PStruct

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' Every outline point depends on Width and Height, so the whole control must be repainted
        ' on resize, not just the newly exposed strip.
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        ' The frame never takes focus itself; ProcessMnemonic passes focus on to the next control
        ' instead.
        Me.SetStyle(ControlStyles.Selectable, False)
    End Sub 'New

    <DefaultValue("1.1.25.*"), Category("Version"), Description("Version of this control library.")> _
    Public ReadOnly Property Version() As String
        Get
            Return "1.1.25.*"

        End Get
    End Property


    <DefaultValue(32), Category("Appearance"), Description("Vertical Height (in pixels) of the Heading area.")> _
    Public Property HeadingHeight() As Integer
        Get
            Return m_iHeadHeight

        End Get
        Set(ByVal Value As Integer)
            m_iHeadHeight = Value
            ' The same pattern holds for every appearance setter: the value is stored as given and
            ' Invalidate queues an OnPaint that reads it.
            Invalidate()

        End Set
    End Property


    <DefaultValue(24), Category("Appearance"), Description("Radius (in pixels) of the rounded corners.  (Larger number = more roundness.)")> _
    Public Property CornerRadius() As Integer
        Get
            Return m_iRadius

        End Get
        Set(ByVal Value As Integer)
            m_iRadius = Value
            Invalidate()

        End Set
    End Property

    <DefaultValue(True), Category("Appearance"), Description("Determines whether the heading area is drawn or not.")> _
    Public Property ShowHeading() As Boolean
        Get
            Return m_bShowHeading

        End Get
        Set(ByVal Value As Boolean)
            m_bShowHeading = Value
            Invalidate()

        End Set
    End Property


    <DefaultValue(True), Category("Appearance"), Description("Determines whether the border is drawn or not.")> _
    Public Property ShowBorder() As Boolean
        Get
            Return m_bShowBorder

        End Get
        Set(ByVal Value As Boolean)
            m_bShowBorder = Value
            Invalidate()

        End Set
    End Property


    <DefaultValue(GetType(HorizontalAlignment), "Center"), Category("Appearance"), Description("Indicates how the text should be aligned.")> _
    Public Property TextAlign() As HorizontalAlignment
        Get
            Return m_enumHorizAlign

        End Get
        Set(ByVal Value As HorizontalAlignment)
            m_enumHorizAlign = Value
            Invalidate()

        End Set
    End Property


    <DefaultValue(GetType(Color), "ControlDark"), Category("Appearance"), Description("Color of the Heading area.")> _
    Public Property HeadingColor() As Color
        Get
            Return m_colorHeading

        End Get
        Set(ByVal Value As Color)
            m_colorHeading = Value
            Invalidate()

        End Set
    End Property


    <DefaultValue(GetType(Color), "Window"), Category("Appearance"), Description("Color of the Body area.")> _
    Public Property BodyColor() As Color
        Get
            Return m_colorBody

        End Get
        Set(ByVal Value As Color)
            m_colorBody = Value
            Invalidate()

        End Set
    End Property

    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get

        Set(ByVal Newvalue As String)
            MyBase.Text = Newvalue
            ' m_sCaption feeds both the drawn text and the mnemonic test in ProcessMnemonic, so it
            ' must change together with the base Text.
            m_sCaption = Newvalue
            Invalidate()
        End Set
    End Property

    Public Overrides Property Font() As Font
        Get
            Return MyBase.Font
        End Get

        Set(ByVal Newvalue As Font)
            MyBase.Font = Newvalue
            m_fontFont = Newvalue
            Invalidate()
        End Set
    End Property

    Public Overrides Property ForeColor() As Color
        Get
            Return MyBase.ForeColor
        End Get

        Set(ByVal Newvalue As Color)
            MyBase.ForeColor = Newvalue
            m_colorForeColor = Newvalue
            Invalidate()
        End Set
    End Property

    Private Sub paintControl(ByVal g As Graphics)
        Dim iHeight, iWidth As Integer
        Dim i As Integer
        Dim borderPen As New Pen(Color.Black)   ' For border
        Dim fillBrush As New SolidBrush(Color.Black)   ' For filling body and heading
        Dim sfFormat As New StringFormat  ' For drawing caption string
        Dim xLeft, xRight, y As Integer
        Dim textSize As SizeF

        ' Subtracting 1 puts the right and bottom edges on the last pixel column and row, so the
        ' 1-pixel border stays inside the control.
        iWidth = Me.Width - 1
        iHeight = Me.Height - 1
        m_fontFont = Me.Font
        m_colorForeColor = Me.ForeColor
        borderPen.Width = 1
        sfFormat.Alignment = StringAlignment.Center
        ' An ampersand in the caption is drawn as an underline under the next character, matching
        ' the key that ProcessMnemonic accepts.
        sfFormat.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show

        ' Clear background
        g.Clear(Me.BackColor)

        ReDim poly(1)

        If m_bShowHeading Then
            ReDim poly(0).p(100)
            i = 0
            ' The heading outline runs up the left edge, around the top-left arc from (0,r) to
            ' (r,0), across the top, around the top-right arc to (iWidth,r), and down to the
            ' heading bottom: 1+7+7+1 = 16 points, well inside the 101-slot array.
            addPoint(0, m_iHeadHeight, i, poly(0).p)
            addCurve(m_iRadius, m_iRadius, m_iRadius, 2, 0, 90, i, poly(0).p)
            addCurve(iWidth - m_iRadius, m_iRadius, m_iRadius, 1, 90, 0, i, poly(0).p)
            addPoint(iWidth, m_iHeadHeight, i, poly(0).p)
            ' Trimming to the i points actually added keeps the unused default (0,0) slots out of
            ' FillPolygon and DrawPolygon.
            ReDim Preserve poly(0).p(i - 1)

            fillBrush.Color = m_colorHeading
            g.FillPolygon(fillBrush, poly(0).p)
            If m_bShowBorder Then g.DrawPolygon(borderPen, poly(0).p)

            ReDim poly(1).p(100) ' Make large array to start
            i = 0
            ' The body outline starts where the heading outline ended, so the two polygons share
            ' the line y = HeadingHeight. It runs clockwise through the bottom-right and then the
            ' bottom-left arc.
            addPoint(iWidth, m_iHeadHeight, i, poly(1).p)
            addCurve(iWidth - m_iRadius, iHeight - m_iRadius, m_iRadius, 4, 0, 90, i, poly(1).p)
            addCurve(m_iRadius, iHeight - m_iRadius, m_iRadius, 3, 90, 0, i, poly(1).p)
            addPoint(0, m_iHeadHeight, i, poly(1).p)
            ReDim Preserve poly(1).p(i - 1)

            fillBrush.Color = m_colorBody
            g.FillPolygon(fillBrush, poly(1).p)
            If m_bShowBorder Then g.DrawPolygon(borderPen, poly(1).p)

            sfFormat.LineAlignment = StringAlignment.Center
            Select Case m_enumHorizAlign
                Case HorizontalAlignment.Center
                    sfFormat.Alignment = StringAlignment.Center
                Case HorizontalAlignment.Left
                    sfFormat.Alignment = StringAlignment.Near
                Case HorizontalAlignment.Right
                    sfFormat.Alignment = StringAlignment.Far
            End Select
            fillBrush.Color = m_colorForeColor
            ' The caption rectangle is inset by the radius on both sides so the text stays clear
            ' of the corner arcs, and it is centred vertically in the heading.
            g.DrawString(m_sCaption, m_fontFont, fillBrush, New RectangleF(m_iRadius, 0, iWidth - 2 * m_iRadius, m_iHeadHeight), sfFormat)

        Else ' No Heading
            ' With no caption, both gap ends stay 0, which the tests further down treat as "no
            ' gap", so the outline is drawn closed.
            If m_sCaption = "" Then
                y = 0
                xLeft = 0
                xRight = 0
            Else
                textSize = g.MeasureString(m_sCaption, m_fontFont)
                ' The top border is placed at half the text height, rounded to an Integer, so the
                ' border passes through the middle of the caption line.
                y = textSize.Height / 2

                Select Case m_enumHorizAlign
                    Case HorizontalAlignment.Center
                        ' Example: iWidth 199 and text width 60 give 99.5 - 30 = 69.5 and 99.5 +
                        ' 30 = 129.5, stored as 70 and 130.
                        xLeft = iWidth / 2 - textSize.Width / 2
                        xRight = iWidth / 2 + textSize.Width / 2
                    Case HorizontalAlignment.Left
                        xLeft = m_iRadius
                        xRight = m_iRadius + CInt(textSize.Width)
                    Case HorizontalAlignment.Right
                        xLeft = iWidth - m_iRadius - CInt(textSize.Width)
                        xRight = iWidth - m_iRadius
                End Select
                ' The clamp keeps the gap between the two top corner arcs; a caption wider than
                ' that gets a gap from r to iWidth - r.
                If xLeft < m_iRadius Then xLeft = m_iRadius
                If xRight > iWidth - m_iRadius Then xRight = iWidth - m_iRadius
            End If

            ReDim poly(0).p(100)
            i = 0
            ' The Integer is tested as a Boolean, so any nonzero value counts as true. The outline
            ' runs clockwise from the right end of the gap and ends at its left end.
            If xRight Then
                addPoint(xRight, y, i, poly(0).p)
                addCurve(iWidth - m_iRadius, y + m_iRadius, m_iRadius, 1, 90, 0, i, poly(0).p)
            Else
                addCurve(iWidth - m_iRadius, y + m_iRadius, m_iRadius, 1, 90, 0, i, poly(0).p)
            End If
            addCurve(iWidth - m_iRadius, iHeight - m_iRadius, m_iRadius, 4, 0, 90, i, poly(0).p)
            addCurve(m_iRadius, iHeight - m_iRadius, m_iRadius, 3, 90, 0, i, poly(0).p)
            If xLeft Then
                ' This arc runs from (0, y + r) up to (r, y), ending on the lowered top border so
                ' it meets the gap's left end.
                addCurve(m_iRadius, y + m_iRadius, m_iRadius, 2, 0, 90, i, poly(0).p)
                addPoint(xLeft, y, i, poly(0).p)
            Else
                addCurve(m_iRadius, m_iRadius, m_iRadius, 2, 0, 90, i, poly(0).p)
            End If
            ReDim Preserve poly(0).p(i - 1)

            fillBrush.Color = m_colorBody
            g.FillPolygon(fillBrush, poly(0).p)
            If m_bShowBorder Then
                If m_sCaption = "" Then
                    g.DrawPolygon(borderPen, poly(0).p)
                Else
                    ' DrawLines does not join the last point back to the first, which leaves the
                    ' span from xLeft to xRight open; FillPolygon still closes the shape along
                    ' that same line.
                    g.DrawLines(borderPen, poly(0).p) ' So caption line isn't written over
                End If
            End If

            If m_sCaption <> "" Then
                fillBrush.Color = m_colorForeColor

                ' Near places the text at the top of the rectangle, so its middle falls on the
                ' border at y. The rectangle spans r to iWidth - r, just like the gap, so the text
                ' lands inside the gap under each alignment.
                sfFormat.LineAlignment = StringAlignment.Near
                Select Case m_enumHorizAlign
                    Case HorizontalAlignment.Center
                        sfFormat.Alignment = StringAlignment.Center
                    Case HorizontalAlignment.Left
                        sfFormat.Alignment = StringAlignment.Near
                    Case HorizontalAlignment.Right
                        sfFormat.Alignment = StringAlignment.Far
                End Select
                g.DrawString(m_sCaption, m_fontFont, fillBrush, New RectangleF(m_iRadius, 0, iWidth - 2 * m_iRadius, m_iHeadHeight), sfFormat)

            End If
        End If

        ' The pen, brush and string format are created on each paint and disposed here.
        borderPen.Dispose()
        fillBrush.Dispose()
        sfFormat.Dispose()
    End Sub


    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' The base handler runs first, and then paintControl clears the whole surface and draws
        ' the frame.
        MyBase.OnPaint(e)
        paintControl(e.Graphics)
    End Sub

    Protected Overrides Function ProcessMnemonic(ByVal charCode As Char) As Boolean

        ' When the pressed key matches the ampersand-marked character in the caption, focus moves
        ' forward to the next tab stop after this frame, searching nested controls and wrapping at
        ' the end.
        If Control.IsMnemonic(charCode, m_sCaption) Then
            Me.Parent.SelectNextControl(Me, True, True, True, True)
            Return True
        End If
        Return MyBase.ProcessMnemonic(charCode)
    End Function 'ProcessMnemonic

End Class

Module RoundCorners

    Private Const pi As Double = 3.141592654

    ' The corner numbers that addCurve takes as q.
    Public Enum enumPos
        TopRight = 1
        TopLeft = 2
        BottomLeft = 3
        BottomRight = 4
    End Enum

    ''' <summary>
    ''' Appends points on a circle of radius r around (Xc,Yc) from angle a1 to a2 in 15-degree
    ''' steps. q selects the signs of the offsets, which picks the corner. Example: q=2, centre
    ''' (24,24), r=24, 0 to 90 gives 7 points from (0,24) to (24,0). Each point is written at
    ''' poly(i) and i is advanced; the caller must size poly to hold them.
    ''' </summary>
    Public Sub addCurve(ByVal Xc As Integer, ByVal Yc As Integer, ByVal r As Integer, ByVal q As Integer, ByVal a1 As Integer, ByVal a2 As Integer, ByRef i As Integer, ByRef poly() As Point)
        Dim a As Integer, incr As Integer

        If a1 < a2 Then
            ' The sign of the step follows the direction from a1 to a2, so the arc can be traced
            ' either way; when a1 = a2, only one point is added.
            incr = 15
        Else
            incr = -15
        End If

        Select Case q
            Case 1
                For a = a1 To a2 Step incr
                    ' The y offset is subtracted because screen y grows downward, so this corner
                    ' lies above the centre.
                    poly(i) = New Point(Xc + CInt(r * Math.Cos(pi / 180 * a)), Yc - CInt(r * Math.Sin(pi / 180 * a)))
                    i += 1
                Next
            Case 2
                For a = a1 To a2 Step incr
                    poly(i) = New Point(Xc - CInt(r * Math.Cos(pi / 180 * a)), Yc - CInt(r * Math.Sin(pi / 180 * a)))
                    i += 1
                Next
            Case 3
                For a = a1 To a2 Step incr
                    poly(i) = New Point(Xc - CInt(r * Math.Cos(pi / 180 * a)), Yc + CInt(r * Math.Sin(pi / 180 * a)))
                    i += 1
                Next
            Case 4
                For a = a1 To a2 Step incr
                    poly(i) = New Point(Xc + CInt(r * Math.Cos(pi / 180 * a)), Yc + CInt(r * Math.Sin(pi / 180 * a)))
                    i += 1
                Next
        End Select

    End Sub

    ''' <summary>
    ''' Writes one point at poly(i) and advances i, sharing the running index with addCurve.
    ''' </summary>
    Public Sub addPoint(ByVal Xc As Integer, ByVal Yc As Integer, ByRef i As Integer, ByRef poly() As Point)
        poly(i) = New Point(Xc, Yc)
        i += 1
    End Sub

End Module
