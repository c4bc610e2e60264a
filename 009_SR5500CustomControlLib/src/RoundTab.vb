' Draws a custom tab strip whose tabs are either upright rounded boxes or slanted trapezoids
' sitting on a rounded body panel, and turns clicks, arrow keys and access keys into tab changes.
' Every repaint goes through paintControl, which rebuilds the outline polygons in poly and the
' caption rectangles in trect from the size properties, TabSel and ClientSize. The mouse handlers
' hit-test against that trect only after the first paint has filled it. Property setters store a
' value and call Invalidate, so no geometry is kept from one size or setting to the next. Each
' user-driven selection change stores the old and new index in TabChangeEventArgs' shared OldTab
' and NewTab before TabChanged is raised.
Option Strict On

Imports System.Drawing


''' <summary>
''' The toolbox icon comes from the embedded RoundTab.bmp resource; the designer wires TabChanged on
''' double-click and selects NumTabs first in the property grid.
''' </summary>
<ToolboxBitmap(GetType(RoundTab), "RoundTab.bmp"), System.ComponentModel.DefaultEvent("TabChanged"), System.ComponentModel.DefaultProperty("NumTabs")> _
Public Class RoundTab

#Region "Enumerations"
    ''' <summary>
    ''' tabUpright is 0 and tabSlanted is 1. Buttons, Rounded and WmpApplication are also 0, so once
    ''' assigned TabStyle cannot tell them apart. paintControl tests only for tabUpright, so any
    ''' value other than 0 draws the slanted style.
    ''' </summary>
    Public Enum TabStyles
        tabUpright
        tabSlanted
        ' The names the main program's views use; their tabs stand upright.
        Buttons = tabUpright
        Rounded = tabUpright
        WmpApplication = tabUpright
    End Enum

    Public Enum enumSelOrDesel
        enumSel
        enumDesel
    End Enum

#End Region

#Region "Data Structures"

    ''' <summary>
    ''' Holds one polygon's points, so poly can be an array of separately sized point arrays; each p
    ''' is filled into a 101-slot buffer and then trimmed.
    ''' </summary>
    Private Structure PStruct
        Public p() As Point
    End Structure
#End Region

#Region "Constants"
    ''' <summary>
    ''' pi / 8 (22.5 degrees) sizes the corner offsets in paintControl; sqrt2 / 2 scales that offset
    ''' along the 45-degree slanted sides.
    ''' </summary>
    Const pi As Double = 3.141592654
    Const sqrt2 As Double = 1.414213562

#End Region

#Region "Internal Variables"
    ''' <summary>
    ''' Pixel sizes; with m_iSelTabEnl they determine every coordinate paintControl computes for the
    ''' tabs.
    ''' </summary>
    Dim m_iRadius As Integer = 32
    Dim m_iTabWidth As Integer = 128
    Dim m_iTabHeight As Integer = 64

    ''' <summary>
    ''' m_iNumTabs, tcapt and m_abIsTabEnabled must stay in step: paintControl reads all three for
    ''' indexes 0 to m_iNumTabs - 1, and the NumTabs setter resizes both arrays.
    ''' </summary>
    Dim m_iNumTabs As Integer = 3
    Dim m_iTabSel As Integer = 0
    ''' <summary>
    ''' tcapt is the split form of m_iTabCapt and is what gets drawn; the two initial values match.
    ''' </summary>
    Dim tcapt() As String = {"Tab 0", "Tab 1", "Tab 2"}
    Dim m_iTabCapt As String = "Tab 0|Tab 1|Tab 2"
    ''' <summary>
    ''' Initialised from the control's Font at construction. From then on OnFontChanged refreshes
    ''' it, and painting uses this copy.
    ''' </summary>
    Dim m_fontFont As Font = Font
    ''' <summary>
    ''' Pixels by which the selected tab is taller and wider than the others. Unselected tabs start
    ''' this far down, and tabs right of the selection shift right by it (by twice it in the slanted
    ''' style).
    ''' </summary>
    Dim m_iSelTabEnl As Integer = 4
    Dim m_enumTabStyle As TabStyles = TabStyles.tabUpright
    ''' <summary>
    ''' Set by OnGotFocus and OnLostFocus; the dotted box around the selected caption is drawn only
    ''' while it is True.
    ''' </summary>
    Dim m_bIHaveFocus As Boolean = False
    ''' <summary>
    ''' One flag per tab. A disabled tab ignores clicks, hover, access keys and arrow moves onto it,
    ''' and is painted with the disabled colours.
    ''' </summary>
    Dim m_abIsTabEnabled() As Boolean
    Dim m_colorTab As Color = System.Drawing.SystemColors.Control
    Dim m_colorCurrTab As Color = Color.LightBlue
    Dim m_colorBody As Color = System.Drawing.SystemColors.Control
    ''' <summary>
    ''' Copy of ForeColor used for enabled captions, kept in step by the ForeColor override and
    ''' OnForeColorChanged.
    ''' </summary>
    Dim m_colorForeColor As Color = ForeColor
    Dim m_colorMouse As Color = Color.LightGray
    Dim m_colorDisabledFore As Color = System.Drawing.SystemColors.GrayText
    Dim m_colorDisabledBack As Color = System.Drawing.SystemColors.Control
    ''' <summary>
    ''' False until the first paint; the mouse handlers do nothing before then, because only
    ''' paintControl fills trect.
    ''' </summary>
    Dim m_bControlHasBeenDrawn As Boolean = False
    ''' <summary>
    ''' Index of the enabled tab under the pointer, or -1 for none; it selects the
    ''' TabMouseOverBackColor gradient.
    ''' </summary>
    Dim m_iMouseTab As Integer = -1
#End Region
#Region "Component Variables"
    ''' <summary>
    ''' Rebuilt on every paint: poly has m_iNumTabs + 2 polygons and trect one caption rectangle per
    ''' tab, both in client coordinates.
    ''' </summary>
    Dim poly() As PStruct
    Dim trect() As RectangleF

#End Region
#Region "Event Declarations"
    ''' <summary>
    ''' Raised by clicks, access keys and arrow keys, never by assigning TabSel in code.
    ''' </summary>
    Event TabChanged As TabChangedEventHandler

#End Region

#Region "Event Arguments"
    Public Delegate Sub TabChangedEventHandler(ByVal sender As Object, ByVal e As TabChangeEventArgs)

#End Region

    ''' <summary>
    ''' Field initializers have already set three tabs and their captions. The constructor marks
    ''' each tab enabled and turns on ResizeRedraw, because the body outline depends on ClientSize
    ''' and must be rebuilt after any resize.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' ReDim x(n) gives n + 1 slots, so with 3 tabs the indexes run 0 to 3; only 0 to 2 are set
        ' and read.
        ReDim m_abIsTabEnabled(m_iNumTabs)
        Dim I As Integer
        For I = 0 To m_iNumTabs - 1
            m_abIsTabEnabled(I) = True
        Next
        SetStyle(ControlStyles.ResizeRedraw, True)
        'Add any initialization after the InitializeComponent() call.

    End Sub

#Region "User-Accessible Properties"
    <System.ComponentModel.Category("Version"), System.ComponentModel.DefaultValue("1.1.25.*"), System.ComponentModel.Description("Version of this control library.")> Public ReadOnly Property Version() As String
        Get
            Return "1.1.25.*"
        End Get
    End Property

    ''' <summary>
    ''' A new style takes effect at the next paint, which rebuilds every polygon and caption
    ''' rectangle for that shape.
    ''' </summary>
    <System.ComponentModel.Category("Appearance"), System.ComponentModel.DefaultValue(GetType(TabStyles), "tabUpright"), System.ComponentModel.Description("Style of the tabs.")> Public Property TabStyle() As TabStyles
        Get
            Return m_enumTabStyle
        End Get
        Set(ByVal Value As TabStyles)
            m_enumTabStyle = Value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The colour setters share one pattern: store the value and Invalidate; paintControl reads the
    ''' field when it builds each brush.
    ''' </summary>
    <System.ComponentModel.Category("Appearance"), System.ComponentModel.DefaultValue(GetType(Color), "LightBlue"), System.ComponentModel.Description("Background color of the currently selected tab.")> Public Property TabSelBackColor() As Color
        Get
            Return m_colorCurrTab
        End Get
        Set(ByVal Value As Color)
            m_colorCurrTab = Value
            Invalidate()
        End Set
    End Property

    <System.ComponentModel.Category("Appearance"), System.ComponentModel.DefaultValue(GetType(Color), "Control"), System.ComponentModel.Description("Background color of the tabs that are not selected.")> Public Property TabNotSelBackColor() As Color
        Get
            Return m_colorTab
        End Get
        Set(ByVal Value As Color)
            m_colorTab = Value
            Invalidate()
        End Set
    End Property

    <System.ComponentModel.Category("Appearance"), System.ComponentModel.DefaultValue(GetType(Color), "LightGray"), System.ComponentModel.Description("Background color of a tab when the mouse pointer moves over it.")> Public Property TabMouseOverBackColor() As Color
        Get
            Return m_colorMouse
        End Get
        Set(ByVal Value As Color)
            m_colorMouse = Value
            Invalidate()
        End Set
    End Property

    <System.ComponentModel.Category("Appearance"), System.ComponentModel.DefaultValue(GetType(Color), "GrayText"), System.ComponentModel.Description("Foreground color of the tab caption when the tab is disabled.")> Public Property TabDisabledForeColor() As Color
        Get
            Return m_colorDisabledFore
        End Get
        Set(ByVal Value As Color)
            m_colorDisabledFore = Value
            Invalidate()
        End Set
    End Property

    <System.ComponentModel.Category("Appearance"), System.ComponentModel.DefaultValue(GetType(Color), "Control"), System.ComponentModel.Description("Background color of the tab when the tab is disabled.")> Public Property TabDisabledBackColor() As Color
        Get
            Return m_colorDisabledBack
        End Get
        Set(ByVal Value As Color)
            m_colorDisabledBack = Value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Fills the body polygon and is also the bottom colour of every tab's vertical gradient, so
    ''' the tabs fade into the body.
    ''' </summary>
    <System.ComponentModel.Category("Appearance"), System.ComponentModel.DefaultValue(GetType(Color), "Control"), System.ComponentModel.Description("Background color of the main body area.")> Public Property BodyBackColor() As Color
        Get
            Return m_colorBody
        End Get
        Set(ByVal Value As Color)
            m_colorBody = Value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Only the whole string is stored and returned; tcapt is derived from it in the setter.
    ''' </summary>
    <System.ComponentModel.Category("Appearance"), System.ComponentModel.Description("Caption to appear in each tab, separated by '|' character.  For example 'Caption 1|Caption 2|Caption 3'")> Public Property TabCaption() As String
        Get
            Return m_iTabCapt
        End Get
        Set(ByVal Value As String)
            m_iTabCapt = Value
            ' paintControl reads tcapt(0) to tcapt(NumTabs - 1); tabs beyond the pieces get Nothing
            ' captions, as after NumTabs grows. An empty string yields one empty caption. '&'
            ' before a character marks its access key.
            tcapt = m_iTabCapt.Split(New Char() {"|"c})
            ' Example: 'A|B' with NumTabs 3 splits into two pieces, then ReDim Preserve tcapt(3)
            ' gives slots 0 to 3, with slots 2 and 3 Nothing. Extra pieces beyond NumTabs are kept
            ' but not drawn.
            If tcapt.Length < m_iNumTabs Then ReDim Preserve tcapt(m_iNumTabs)
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Keeps existing captions but re-enables every tab, discarding earlier TabEnabled settings;
    ''' TabSel is left as it was.
    ''' </summary>
    <System.ComponentModel.Category("Appearance"), System.ComponentModel.DefaultValue(3), System.ComponentModel.Description("Number of tabs to show.")> Public Property NumTabs() As Integer
        Get
            Return m_iNumTabs
        End Get
        Set(ByVal Value As Integer)
            m_iNumTabs = Value
            ' Shrinking drops captions past the new count from tcapt, though m_iTabCapt still
            ' holds them until TabCaption is set again.
            ReDim Preserve tcapt(m_iNumTabs)
            ' Invalidate only queues a repaint, so the enabled array below is resized before
            ' paintControl next runs.
            Invalidate()
            ReDim m_abIsTabEnabled(m_iNumTabs)
            Dim I As Integer
            For I = 0 To m_iNumTabs - 1
                m_abIsTabEnabled(I) = True
            Next
        End Set
    End Property

    ''' <summary>
    ''' Assigning this repaints but does not raise TabChanged.
    ''' </summary>
    <System.ComponentModel.Category("Appearance"), System.ComponentModel.DefaultValue(0), System.ComponentModel.Description("Currently selected tab.")> Public Property TabSel() As Integer
        Get
            Return m_iTabSel
        End Get
        Set(ByVal Value As Integer)
            m_iTabSel = Value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The radius also sets CornerOffset and EA34 in paintControl, so the slanted tabs' horizontal
    ''' positions move with it.
    ''' </summary>
    <System.ComponentModel.Category("Appearance"), System.ComponentModel.DefaultValue(32), System.ComponentModel.Description("Radius (in pixels) of the rounded corners.  (Larger number = more roundness.)")> Public Property CornerRadius() As Integer
        Get
            Return m_iRadius
        End Get
        Set(ByVal Value As Integer)
            m_iRadius = Value
            Invalidate()          ' Redraw the control if the radius changes
        End Set
    End Property

    <System.ComponentModel.Category("Appearance"), System.ComponentModel.DefaultValue(64), System.ComponentModel.Description("Height (in pixels) of the tab.")> Public Property TabHeight() As Integer
        Get
            Return m_iTabHeight
        End Get
        Set(ByVal Value As Integer)
            m_iTabHeight = Value
            Invalidate()          ' Redraw the control if the height changes
        End Set
    End Property

    <System.ComponentModel.Category("Appearance"), System.ComponentModel.DefaultValue(128), System.ComponentModel.Description("Width (in pixels) of the tab top.)")> Public Property TabWidth() As Integer
        Get
            Return m_iTabWidth
        End Get
        Set(ByVal Value As Integer)
            m_iTabWidth = Value
            Invalidate()          ' Redraw the control if the width changes
        End Set
    End Property

    ''' <summary>
    ''' Setting Font here updates m_fontFont at once and repaints.
    ''' </summary>
    Public Overrides Property Font() As Font
        Get
            Return MyBase.Font
        End Get
        Set(ByVal Value As Font)
            MyBase.Font = Value
            m_fontFont = Value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Setting ForeColor here updates m_colorForeColor at once and repaints.
    ''' </summary>
    Public Overrides Property ForeColor() As Color
        Get
            Return MyBase.ForeColor
        End Get
        Set(ByVal Value As Color)
            MyBase.ForeColor = Value
            m_colorForeColor = Value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Runs for any effective font change, including one inherited from a parent, so m_fontFont
    ''' follows Font; the base call still raises FontChanged.
    ''' </summary>
    Protected Overrides Sub OnFontChanged(ByVal e As System.EventArgs)
        m_fontFont = Font
        MyBase.OnFontChanged(e)
    End Sub

    ''' <summary>
    ''' Keeps m_colorForeColor in step when ForeColor changes without going through the override,
    ''' such as one inherited from a parent.
    ''' </summary>
    Protected Overrides Sub OnForeColorChanged(ByVal e As System.EventArgs)
        m_colorForeColor = ForeColor
        MyBase.OnForeColorChanged(e)
    End Sub

    ''' <summary>
    ''' Default indexed property, so roundTab(i) reads or sets tab i. Indexes outside 0 to NumTabs -
    ''' 1 throw ArgumentException, even though the array has one more slot. Browsable(False) hides
    ''' it from the property grid.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DefaultValue(True)> Default Public Property TabEnabled(ByVal iIndex As Integer) As Boolean
        Get
            If iIndex > m_iNumTabs - 1 Or iIndex < 0 Then Throw New ArgumentException("Invalid Tab Index")
            Return m_abIsTabEnabled(iIndex)
        End Get
        Set(ByVal value As Boolean)
            If iIndex > m_iNumTabs - 1 Or iIndex < 0 Then Throw New ArgumentException("Invalid Tab Index")
            m_abIsTabEnabled(iIndex) = value
            Invalidate()
        End Set
    End Property

#End Region

#Region "Drawing Procedures"

    ''' <summary>
    ''' Builds every outline and caption rectangle, then fills tab gradients, fills the body, draws
    ''' the open outlines, and draws captions and the focus box last. Each tab is laid out by
    ''' whether it lies left of, at, or right of m_iTabSel, because the selected tab is raised and
    ''' widened by m_iSelTabEnl and pushes later tabs right.
    ''' </summary>
    Private Sub paintControl(ByVal g As Graphics)
        ' poly() stores polygon definitions.  It has 2 more elements than tabs:
        ' one polygon per tab, then the body 'box', drawn in colour BodyBackColor
        ' so the selected tab's bottom side is erased, then a small piece that
        ' erases the left side of the selected tab in the upright style.
        ' CornerOffset is the distance that is occupied by the curve of the
        ' rounded corners.  EA34 = External Angle offset of the slanted sides.
        Dim linecolor As New Pen(Color.Black)
        Dim fillbrush As New SolidBrush(Color.Black)
        Dim gradbrush As Drawing2D.LinearGradientBrush
        Dim tcf As New StringFormat
        Dim iCornerOffset, iEA34 As Integer
        ' At the default radius of 32: CornerOffset = CInt(32 * sin 22.5°) = CInt(12.25) = 12, and
        ' EA34 = CInt(0.7071 * 12.25) = CInt(8.66) = 9.
        iCornerOffset = CInt(m_iRadius * Math.Sin(pi / 8))
        iEA34 = CInt(sqrt2 / 2 * m_iRadius * Math.Sin(pi / 8))
        ' poly gets indexes 0 to m_iNumTabs + 1 (tabs, body, left corner piece) and trect gets 0
        ' to m_iNumTabs - 1. ReDim discards the previous paint's arrays, so each polygon is
        ' reallocated before it is filled.
        ReDim poly(m_iNumTabs + 1)
        ReDim trect(m_iNumTabs - 1)
        ' Underlines each caption's '&'-marked letter, the same letters ProcessMnemonic accepts.
        tcf.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show
        Dim I As Integer
        Dim tsize As System.Drawing.SizeF

        ' Make Coordinates.  0 based. (inclusive)
        ' /---------\
        ' |           |
        ' |           |
        ' \___________/

        Dim iMaxX As Integer = ClientSize.Width - 1
        ' Inclusive right and bottom pixel coordinates for the body outline; a 300 by 200 client
        ' gives 299 and 199.
        Dim iMaxY As Integer = ClientSize.Height - 1

        linecolor.Width = 1
        ' Clearing to BackColor gives the areas outside every polygon, around rounded corners and
        ' beside the tabs, the control's own background.
        g.Clear(BackColor)          ' take care of uncolored background

        ' Make Points

        If m_enumTabStyle = TabStyles.tabUpright Then         ' Tab Orientation Swich
            ' Tab 0 is built apart from the loop because its outline starts at the control's left
            ' edge. iIndex counts the points added, and the ReDim Preserve after the calls trims
            ' the 101-slot buffer to exactly those points.
            ReDim poly(0).p(100)  ' Allocate space for each polygon
            Dim iIndex As Integer
            iIndex = 0

            ' First tab
            If m_iTabSel = 0 Then
                ' Selected tab 0 starts at y = 0 and is m_iSelTabEnl wider. Its last arc is a
                ' BottomLeft corner beyond its right edge, so the outline flares out into the
                ' body's top line; at defaults the arcs sit at (32,32), (100,32) and (164,36).
                RoundCorners.addPoint(0, m_iTabHeight + m_iSelTabEnl, iIndex, poly(0).p)    ' go to start position
                RoundCorners.addCurve(m_iRadius, m_iRadius, m_iRadius, RoundCorners.enumPos.TopLeft, 0, 90, iIndex, poly(0).p)    ' upper left curve
                RoundCorners.addCurve(m_iTabWidth - m_iRadius + m_iSelTabEnl, m_iRadius, m_iRadius, RoundCorners.enumPos.TopRight, 90, 0, iIndex, poly(0).p)  ' upper right curve
                RoundCorners.addCurve(m_iTabWidth + m_iRadius + m_iSelTabEnl, m_iTabHeight - m_iRadius + m_iSelTabEnl, m_iRadius, RoundCorners.enumPos.BottomLeft, 0, 90, iIndex, poly(0).p)    ' bottom right curve
            Else
                ' Unselected tab 0 sits m_iSelTabEnl lower, with its top arcs at y = 36, and ends
                ' with an inward BottomRight arc at x = 96, inside its own width.
                RoundCorners.addPoint(0, m_iTabHeight + m_iSelTabEnl, iIndex, poly(0).p)    ' go to start position
                RoundCorners.addCurve(m_iRadius, m_iRadius + m_iSelTabEnl, m_iRadius, RoundCorners.enumPos.TopLeft, 0, 90, iIndex, poly(0).p)    ' upper left curve
                RoundCorners.addCurve(m_iTabWidth - m_iRadius, m_iRadius + m_iSelTabEnl, m_iRadius, RoundCorners.enumPos.TopRight, 90, 0, iIndex, poly(0).p)  ' upper right curve
                RoundCorners.addCurve(m_iTabWidth - m_iRadius, m_iTabHeight - m_iRadius + m_iSelTabEnl, m_iRadius, RoundCorners.enumPos.BottomRight, 0, 90, iIndex, poly(0).p)    ' bottom right curve
            End If
            ReDim Preserve poly(0).p(iIndex - 1)    ' Resize polygons to fit actual number of points
        Else
            ' Slanted tab 0 starts with its left foot at x = m_iRadius, climbs a 45-degree side to
            ' the top edge and comes down the right side. The EA34 points mark the ends of the
            ' straight slanted segments between the arcs.
            If m_iTabSel = 0 Then
                '-----------------------
                ReDim poly(0).p(100)  ' Allocate space for each polygon
                Dim iIndex As Integer
                iIndex = 0

                ' Selected: top at y = 0, with the right slant and foot pushed out by 2 *
                ' m_iSelTabEnl. At defaults the foot is (32, 68), the top edge starts at 32 + 12 +
                ' 64 + 12 + 4 = 124, and the right foot lands at x = 320.
                RoundCorners.addPoint(m_iRadius, m_iTabHeight + m_iSelTabEnl, iIndex, poly(0).p)

                RoundCorners.addCurve(m_iRadius, m_iTabHeight - m_iRadius + m_iSelTabEnl, m_iRadius, RoundCorners.enumPos.BottomRight, 75, 60, iIndex, poly(0).p)

                RoundCorners.addPoint(m_iRadius + iCornerOffset + iEA34, m_iTabHeight - iEA34 + m_iSelTabEnl, iIndex, poly(0).p)    ' point at line intersection (36 line and 35 line)

                RoundCorners.addPoint(m_iRadius + iCornerOffset + m_iTabHeight - iEA34 + m_iSelTabEnl, iEA34, iIndex, poly(0).p)       ' point at line intersection (36 line and 34 line)

                RoundCorners.addCurve(m_iRadius + iCornerOffset + m_iTabHeight + iCornerOffset + m_iSelTabEnl, m_iRadius, m_iRadius, RoundCorners.enumPos.TopLeft, 60, 75, iIndex, poly(0).p)

                RoundCorners.addPoint(m_iRadius + iCornerOffset + m_iTabHeight + iCornerOffset + m_iSelTabEnl, 0, iIndex, poly(0).p)


                RoundCorners.addPoint(m_iRadius + iCornerOffset + m_iTabHeight + m_iTabWidth - iCornerOffset + m_iSelTabEnl, 0, iIndex, poly(0).p)

                RoundCorners.addCurve(m_iRadius + iCornerOffset + m_iTabHeight + m_iTabWidth - iCornerOffset + m_iSelTabEnl, m_iRadius, m_iRadius, RoundCorners.enumPos.TopRight, 75, 60, iIndex, poly(0).p)

                RoundCorners.addPoint(m_iRadius + iCornerOffset + m_iTabHeight + m_iTabWidth + iEA34 + m_iSelTabEnl, iEA34, iIndex, poly(0).p)

                RoundCorners.addPoint(m_iRadius + iCornerOffset + m_iTabHeight * 2 + m_iTabWidth - iEA34 + m_iSelTabEnl * 2, m_iTabHeight - iEA34 + m_iSelTabEnl, iIndex, poly(0).p)

                RoundCorners.addCurve(m_iRadius + iCornerOffset + m_iTabHeight * 2 + m_iTabWidth + iCornerOffset + m_iSelTabEnl * 2, m_iTabHeight - m_iRadius + m_iSelTabEnl, m_iRadius, RoundCorners.enumPos.BottomLeft, 60, 75, iIndex, poly(0).p)

                RoundCorners.addPoint(m_iRadius + iCornerOffset + m_iTabHeight * 2 + m_iTabWidth + iCornerOffset + m_iSelTabEnl * 2, m_iTabHeight + m_iSelTabEnl, iIndex, poly(0).p)

                ReDim Preserve poly(0).p(iIndex - 1)
                ' --------------------
            Else
                '-----------------------
                ReDim poly(0).p(100)  ' Allocate space for each polygon
                Dim iIndex As Integer
                iIndex = 0

                ' Unselected slanted tab 0, with a tab to its right selected, sits m_iSelTabEnl
                ' lower. Its right side runs from the top arc to a point at half the tab height
                ' and back in, forming a '>' that the next tab overlaps when it is filled
                ' afterwards.
                RoundCorners.addPoint(m_iRadius, m_iTabHeight + m_iSelTabEnl, iIndex, poly(0).p)

                RoundCorners.addCurve(m_iRadius, m_iTabHeight - m_iRadius + m_iSelTabEnl, m_iRadius, RoundCorners.enumPos.BottomRight, 75, 60, iIndex, poly(0).p)

                RoundCorners.addPoint(m_iRadius + iCornerOffset + iEA34, m_iTabHeight - iEA34 + m_iSelTabEnl, iIndex, poly(0).p)    ' point at line intersection (36 line and 35 line)

                RoundCorners.addPoint(m_iRadius + iCornerOffset + m_iTabHeight - iEA34, iEA34 + m_iSelTabEnl, iIndex, poly(0).p)       ' point at line intersection (36 line and 34 line)

                RoundCorners.addCurve(m_iRadius + iCornerOffset + m_iTabHeight + iCornerOffset, m_iRadius + m_iSelTabEnl, m_iRadius, RoundCorners.enumPos.TopLeft, 60, 75, iIndex, poly(0).p)

                RoundCorners.addPoint(m_iRadius + iCornerOffset + m_iTabHeight + iCornerOffset, m_iSelTabEnl, iIndex, poly(0).p)

                RoundCorners.addPoint(m_iRadius + iCornerOffset + m_iTabHeight + m_iTabWidth - iCornerOffset, m_iSelTabEnl, iIndex, poly(0).p)

                RoundCorners.addCurve(m_iRadius + iCornerOffset + m_iTabHeight + m_iTabWidth - iCornerOffset, m_iRadius + m_iSelTabEnl, m_iRadius, RoundCorners.enumPos.TopRight, 75, 60, iIndex, poly(0).p)

                RoundCorners.addPoint(m_iRadius + iCornerOffset + m_iTabHeight + m_iTabWidth + iEA34, iEA34 + m_iSelTabEnl, iIndex, poly(0).p)

                ' At defaults this '>' point is at x = 32 + 12 + 64 + 128 + 32 = 268, y = 36.
                RoundCorners.addPoint(m_iRadius + iCornerOffset + m_iTabHeight + m_iTabWidth + CInt(m_iTabHeight / 2), CInt(m_iTabHeight / 2) + m_iSelTabEnl, iIndex, poly(0).p)

                RoundCorners.addPoint(m_iRadius + iCornerOffset + m_iTabHeight + m_iTabWidth + iEA34, m_iTabHeight - iEA34 + m_iSelTabEnl, iIndex, poly(0).p)

                RoundCorners.addCurve(m_iRadius + iCornerOffset + m_iTabHeight + m_iTabWidth - iCornerOffset, m_iTabHeight - m_iRadius + m_iSelTabEnl, m_iRadius, RoundCorners.enumPos.BottomRight, 60, 75, iIndex, poly(0).p)

                RoundCorners.addPoint(m_iRadius + iCornerOffset + m_iTabHeight + m_iTabWidth - iCornerOffset, m_iTabHeight + m_iSelTabEnl, iIndex, poly(0).p)

                ReDim Preserve poly(0).p(iIndex - 1)
                ' --------------------
            End If
        End If

        ' Caption rectangles double as the mouse hit-test areas; for the selected tab they include
        ' the m_iSelTabEnl enlargement.
        Dim tSizeF1 As SizeF
        Dim myRect As Rectangle
        If m_enumTabStyle = TabStyles.tabUpright Then
            If m_iTabSel = 0 Then
                ' ---------------------------------------------------
                trect(0) = New RectangleF(0, 0, m_iTabWidth + m_iSelTabEnl, m_iTabHeight + m_iSelTabEnl)
            Else
                trect(0) = New RectangleF(0, m_iSelTabEnl, m_iTabWidth, m_iTabHeight)
            End If
        Else
            If m_iTabSel = 0 Then
                ' ---------------------------------------------------
                trect(0) = New RectangleF(m_iRadius + iCornerOffset + CInt(m_iTabHeight / 2), 0, m_iTabWidth + m_iTabHeight + m_iSelTabEnl * 2, m_iTabHeight + m_iSelTabEnl)
            Else
                trect(0) = New RectangleF(m_iRadius + iCornerOffset + CInt(m_iTabHeight / 2), m_iSelTabEnl, m_iTabWidth + m_iTabHeight, m_iTabHeight)
            End If
        End If
        ' out of all the tabs the tab that is selected will be drawn with a larger size.
        For I = 1 To m_iNumTabs - 1
            ' Tabs from 1 on are shaped by their position relative to the selection; with a single
            ' tab the loop does not run.
            If m_enumTabStyle = TabStyles.tabUpright Then
                '-----------------------
                ReDim poly(I).p(100)
                Dim iIndex As Integer
                iIndex = 0

                If I < m_iTabSel Then
                    ' Upright tab left of the selection: its slot runs from I * m_iTabWidth to (I
                    ' + 1) * m_iTabWidth with its top at y = m_iSelTabEnl, and its outline begins
                    ' with a BottomRight arc at I * m_iTabWidth - m_iRadius, inside the previous
                    ' slot.
                    RoundCorners.addCurve(I * m_iTabWidth - m_iRadius, m_iTabHeight - m_iRadius + m_iSelTabEnl, m_iRadius, RoundCorners.enumPos.BottomRight, 90, 0, iIndex, poly(I).p)

                    RoundCorners.addCurve(I * m_iTabWidth + m_iRadius, m_iRadius + m_iSelTabEnl, m_iRadius, RoundCorners.enumPos.TopLeft, 0, 90, iIndex, poly(I).p)

                    RoundCorners.addCurve((I + 1) * m_iTabWidth - m_iRadius, m_iRadius + m_iSelTabEnl, m_iRadius, RoundCorners.enumPos.TopRight, 90, 0, iIndex, poly(I).p)

                    RoundCorners.addCurve((I + 1) * m_iTabWidth - m_iRadius, m_iTabHeight - m_iRadius + m_iSelTabEnl, m_iRadius, RoundCorners.enumPos.BottomRight, 0, 90, iIndex, poly(I).p)
                ElseIf I = m_iTabSel Then
                    ' Selected upright tab: top at y = 0, right side m_iSelTabEnl further out, and
                    ' a last arc that flares outward like selected tab 0.
                    RoundCorners.addCurve(I * m_iTabWidth - m_iRadius, m_iTabHeight - m_iRadius + m_iSelTabEnl, m_iRadius, RoundCorners.enumPos.BottomRight, 90, 0, iIndex, poly(I).p)

                    RoundCorners.addCurve(I * m_iTabWidth + m_iRadius, m_iRadius, m_iRadius, RoundCorners.enumPos.TopLeft, 0, 90, iIndex, poly(I).p)

                    RoundCorners.addCurve((I + 1) * m_iTabWidth - m_iRadius + m_iSelTabEnl, m_iRadius, m_iRadius, RoundCorners.enumPos.TopRight, 90, 0, iIndex, poly(I).p)

                    RoundCorners.addCurve((I + 1) * m_iTabWidth + m_iRadius + m_iSelTabEnl, m_iTabHeight - m_iRadius + m_iSelTabEnl, m_iRadius, RoundCorners.enumPos.BottomLeft, 0, 90, iIndex, poly(I).p)
                Else
                    ' Right of the selection every x shifts by m_iSelTabEnl. With TabSel = 1 at
                    ' defaults, tab 2's top arcs sit at x = 256 + 32 + 4 = 292 and 384 - 32 + 4 =
                    ' 356.
                    RoundCorners.addCurve(I * m_iTabWidth + m_iRadius + m_iSelTabEnl, m_iTabHeight - m_iRadius + m_iSelTabEnl, m_iRadius, RoundCorners.enumPos.BottomLeft, 90, 0, iIndex, poly(I).p)

                    RoundCorners.addCurve(I * m_iTabWidth + m_iRadius + m_iSelTabEnl, m_iRadius + m_iSelTabEnl, m_iRadius, RoundCorners.enumPos.TopLeft, 0, 90, iIndex, poly(I).p)

                    RoundCorners.addCurve((I + 1) * m_iTabWidth - m_iRadius + m_iSelTabEnl, m_iRadius + m_iSelTabEnl, m_iRadius, RoundCorners.enumPos.TopRight, 90, 0, iIndex, poly(I).p)

                    RoundCorners.addCurve((I + 1) * m_iTabWidth + m_iRadius + m_iSelTabEnl, m_iTabHeight - m_iRadius + m_iSelTabEnl, m_iRadius, RoundCorners.enumPos.BottomLeft, 0, 90, iIndex, poly(I).p)
                End If

                ReDim Preserve poly(I).p(iIndex - 1)
                ' --------------------
            Else
                If I < m_iTabSel Then
                    '-----------------------
                    ReDim poly(I).p(100)
                    Dim iIndex As Integer
                    iIndex = 0

                    ' Slanted tab left of the selection: its foot is at I * (W + H) + m_iRadius
                    ' (224 for I = 1 at defaults), with the same '>' right side as unselected tab
                    ' 0.
                    RoundCorners.addPoint(m_iRadius + iCornerOffset + I * (m_iTabWidth + m_iTabHeight) - iCornerOffset, m_iTabHeight + m_iSelTabEnl, iIndex, poly(I).p)    ' start tab shape
                    RoundCorners.addCurve(m_iRadius + iCornerOffset + I * (m_iTabWidth + m_iTabHeight) - iCornerOffset, m_iTabHeight - m_iRadius + m_iSelTabEnl, m_iRadius, RoundCorners.enumPos.BottomRight, 75, 60, iIndex, poly(I).p)    ' Go to Left lower curve in tab
                    RoundCorners.addPoint(m_iRadius + iCornerOffset + I * (m_iTabWidth + m_iTabHeight) + iEA34, m_iTabHeight - iEA34 + m_iSelTabEnl, iIndex, poly(I).p) '  Draw point for D45 Line Intersection
                    RoundCorners.addPoint(m_iRadius + iCornerOffset + (I + 1) * m_iTabHeight + I * m_iTabWidth - iEA34, iEA34 + m_iSelTabEnl, iIndex, poly(I).p)    ' Draw D34 Line's Intersection
                    RoundCorners.addCurve(m_iRadius + iCornerOffset + (I + 1) * m_iTabHeight + I * m_iTabWidth + iCornerOffset, m_iRadius + m_iSelTabEnl, m_iRadius, RoundCorners.enumPos.TopLeft, 60, 75, iIndex, poly(I).p)    ' Pass up to top
                    RoundCorners.addPoint(m_iRadius + iCornerOffset + (I + 1) * m_iTabHeight + I * m_iTabWidth + iCornerOffset, m_iSelTabEnl, iIndex, poly(I).p)
                    RoundCorners.addPoint(m_iRadius + iCornerOffset + (I + 1) * (m_iTabHeight + m_iTabWidth) - iCornerOffset, m_iSelTabEnl, iIndex, poly(I).p)
                    RoundCorners.addCurve(m_iRadius + iCornerOffset + (I + 1) * (m_iTabHeight + m_iTabWidth) - iCornerOffset, m_iRadius + m_iSelTabEnl, m_iRadius, RoundCorners.enumPos.TopRight, 75, 60, iIndex, poly(I).p)
                    RoundCorners.addPoint(m_iRadius + iCornerOffset + (I + 1) * (m_iTabHeight + m_iTabWidth) + iEA34, iEA34 + m_iSelTabEnl, iIndex, poly(I).p)
                    RoundCorners.addPoint(m_iRadius + iCornerOffset + (I + 1) * (m_iTabHeight + m_iTabWidth) + CInt(m_iTabHeight / 2), CInt(m_iTabHeight / 2) + m_iSelTabEnl, iIndex, poly(I).p)
                    RoundCorners.addPoint(m_iRadius + iCornerOffset + (I + 1) * (m_iTabHeight + m_iTabWidth) + iEA34, m_iTabHeight - iEA34 + m_iSelTabEnl, iIndex, poly(I).p)
                    RoundCorners.addCurve(m_iRadius + iCornerOffset + (I + 1) * (m_iTabHeight + m_iTabWidth) - iCornerOffset, m_iTabHeight - m_iRadius + m_iSelTabEnl, m_iRadius, RoundCorners.enumPos.BottomRight, 60, 75, iIndex, poly(I).p)
                    RoundCorners.addPoint(m_iRadius + iCornerOffset + (I + 1) * (m_iTabHeight + m_iTabWidth) - iCornerOffset, m_iTabHeight + m_iSelTabEnl, iIndex, poly(I).p)
                    ReDim Preserve poly(I).p(iIndex - 1)

                    ' --------------------
                ElseIf I = m_iTabSel Then
                    '-----------------------
                    ReDim poly(I).p(100)
                    Dim iIndex As Integer
                    iIndex = 0

                    ' Selected slanted tab: raised to y = 0 and, like selected tab 0, pushed out
                    ' by 2 * m_iSelTabEnl along its right slant and foot.
                    RoundCorners.addPoint(m_iRadius + iCornerOffset + I * (m_iTabWidth + m_iTabHeight) - iCornerOffset, m_iTabHeight + m_iSelTabEnl, iIndex, poly(I).p)    ' start tab shape
                    RoundCorners.addCurve(m_iRadius + iCornerOffset + I * (m_iTabWidth + m_iTabHeight) - iCornerOffset, m_iTabHeight - m_iRadius + m_iSelTabEnl, m_iRadius, RoundCorners.enumPos.BottomRight, 75, 60, iIndex, poly(I).p)    ' Go to Left lower curve in tab
                    RoundCorners.addPoint(m_iRadius + iCornerOffset + I * (m_iTabWidth + m_iTabHeight) + iEA34, m_iTabHeight - iEA34 + m_iSelTabEnl, iIndex, poly(I).p) '  Draw point for D45 Line Intersection
                    RoundCorners.addPoint(m_iRadius + iCornerOffset + (I + 1) * m_iTabHeight + I * m_iTabWidth - iEA34 + m_iSelTabEnl, iEA34, iIndex, poly(I).p) ' Draw D34 Line's Intersection
                    RoundCorners.addCurve(m_iRadius + iCornerOffset + (I + 1) * m_iTabHeight + I * m_iTabWidth + iCornerOffset + m_iSelTabEnl, m_iRadius, m_iRadius, RoundCorners.enumPos.TopLeft, 60, 75, iIndex, poly(I).p)    ' Pass up to top
                    RoundCorners.addPoint(m_iRadius + iCornerOffset + (I + 1) * m_iTabHeight + I * m_iTabWidth + iCornerOffset + m_iSelTabEnl, 0, iIndex, poly(I).p)
                    RoundCorners.addPoint(m_iRadius + iCornerOffset + (I + 1) * (m_iTabHeight + m_iTabWidth) - iCornerOffset + m_iSelTabEnl, 0, iIndex, poly(I).p)
                    RoundCorners.addCurve(m_iRadius + iCornerOffset + (I + 1) * (m_iTabHeight + m_iTabWidth) - iCornerOffset + m_iSelTabEnl, m_iRadius, m_iRadius, RoundCorners.enumPos.TopRight, 75, 60, iIndex, poly(I).p)
                    RoundCorners.addPoint(m_iRadius + iCornerOffset + (I + 1) * (m_iTabHeight + m_iTabWidth) + iEA34 + m_iSelTabEnl, iEA34, iIndex, poly(I).p)
                    RoundCorners.addPoint(m_iRadius + iCornerOffset + (I + 2) * m_iTabHeight + (I + 1) * m_iTabWidth - iEA34 + m_iSelTabEnl * 2, m_iTabHeight - iEA34 + m_iSelTabEnl, iIndex, poly(I).p)
                    RoundCorners.addCurve(m_iRadius + iCornerOffset + (I + 2) * m_iTabHeight + (I + 1) * m_iTabWidth + iCornerOffset + m_iSelTabEnl * 2, m_iTabHeight - m_iRadius + m_iSelTabEnl, m_iRadius, RoundCorners.enumPos.BottomLeft, 60, 75, iIndex, poly(I).p)
                    RoundCorners.addPoint(m_iRadius + iCornerOffset + (I + 2) * m_iTabHeight + (I + 1) * m_iTabWidth + iCornerOffset + m_iSelTabEnl * 2, m_iTabHeight + m_iSelTabEnl, iIndex, poly(I).p)
                    ReDim Preserve poly(I).p(iIndex - 1)
                    ' --------------------
                Else
                    ' --------------------
                    ReDim poly(I).p(100)
                    Dim iIndex As Integer
                    iIndex = 0

                    ' Slanted tab right of the selection: shifted right by 2 * m_iSelTabEnl, with
                    ' a '<' point at half height on its left side. With TabSel = 1 at defaults,
                    ' tab 2's point is at (468, 36), which lies on the selected tab's right slant.
                    RoundCorners.addPoint(m_iRadius + iCornerOffset + (I + 1) * m_iTabHeight + I * m_iTabWidth + iCornerOffset + m_iSelTabEnl * 2, m_iTabHeight + m_iSelTabEnl, iIndex, poly(I).p)    ' start tab shape (go to lower right corner of upper tab)
                    RoundCorners.addCurve(m_iRadius + iCornerOffset + (I + 1) * m_iTabHeight + I * m_iTabWidth + iCornerOffset + m_iSelTabEnl * 2, m_iTabHeight - m_iRadius + m_iSelTabEnl, m_iRadius, RoundCorners.enumPos.BottomLeft, 75, 60, iIndex, poly(I).p)    ' Go to Left lower curve in tab
                    RoundCorners.addPoint(m_iRadius + iCornerOffset + (I + 1) * m_iTabHeight + I * m_iTabWidth - iEA34 + m_iSelTabEnl * 2, m_iTabHeight - iEA34 + m_iSelTabEnl, iIndex, poly(I).p) '  Draw point for D45 Line Intersection
                    RoundCorners.addPoint(m_iRadius + iCornerOffset + I * (m_iTabHeight + m_iTabWidth) + CInt(m_iTabHeight / 2) + m_iSelTabEnl * 2, CInt(m_iTabHeight / 2) + m_iSelTabEnl, iIndex, poly(I).p)   ' Pass up to top
                    RoundCorners.addPoint(m_iRadius + iCornerOffset + (I + 1) * m_iTabHeight + I * m_iTabWidth - iEA34 + m_iSelTabEnl * 2, iEA34 + m_iSelTabEnl, iIndex, poly(I).p)
                    RoundCorners.addCurve(m_iRadius + iCornerOffset + (I + 1) * m_iTabHeight + I * m_iTabWidth + iCornerOffset + m_iSelTabEnl * 2, m_iRadius + m_iSelTabEnl, m_iRadius, RoundCorners.enumPos.TopLeft, 60, 75, iIndex, poly(I).p)
                    RoundCorners.addPoint(m_iRadius + iCornerOffset + (I + 1) * m_iTabHeight + I * m_iTabWidth + iCornerOffset + m_iSelTabEnl * 2, m_iSelTabEnl, iIndex, poly(I).p)
                    RoundCorners.addPoint(m_iRadius + iCornerOffset + (I + 1) * (m_iTabHeight + m_iTabWidth) - iCornerOffset + m_iSelTabEnl * 2, m_iSelTabEnl, iIndex, poly(I).p)
                    RoundCorners.addCurve(m_iRadius + iCornerOffset + (I + 1) * (m_iTabHeight + m_iTabWidth) - iCornerOffset + m_iSelTabEnl * 2, m_iRadius + m_iSelTabEnl, m_iRadius, RoundCorners.enumPos.TopRight, 75, 60, iIndex, poly(I).p)
                    RoundCorners.addPoint(m_iRadius + iCornerOffset + (I + 1) * (m_iTabHeight + m_iTabWidth) + iEA34 + m_iSelTabEnl * 2, iEA34 + m_iSelTabEnl, iIndex, poly(I).p)
                    RoundCorners.addPoint(m_iRadius + iCornerOffset + (I + 2) * m_iTabHeight + (I + 1) * m_iTabWidth - iEA34 + m_iSelTabEnl * 2, m_iTabHeight - iEA34 + m_iSelTabEnl, iIndex, poly(I).p)
                    RoundCorners.addCurve(m_iRadius + iCornerOffset + (I + 2) * m_iTabHeight + (I + 1) * m_iTabWidth + iCornerOffset + m_iSelTabEnl * 2, m_iTabHeight - m_iRadius + m_iSelTabEnl, m_iRadius, RoundCorners.enumPos.BottomLeft, 60, 75, iIndex, poly(I).p)
                    RoundCorners.addPoint(m_iRadius + iCornerOffset + (I + 2) * m_iTabHeight + (I + 1) * m_iTabWidth + iCornerOffset + m_iSelTabEnl * 2, m_iTabHeight + m_iSelTabEnl, iIndex, poly(I).p)
                    ReDim Preserve poly(I).p(iIndex - 1)
                    ' --------------------

                End If
            End If
            ' Upright text boxes follow the tab slots. With TabSel = 1 at defaults: tab 0 (0, 4,
            ' 128, 64), tab 1 (128, 0, 132, 68), tab 2 (260, 4, 128, 64).
            If m_enumTabStyle = TabStyles.tabUpright Then
                If I < m_iTabSel Then
                    trect(I) = New RectangleF(I * m_iTabWidth, m_iSelTabEnl, m_iTabWidth, m_iTabHeight)
                ElseIf I = m_iTabSel Then
                    trect(I) = New RectangleF(I * m_iTabWidth, 0, m_iTabWidth + m_iSelTabEnl, m_iTabHeight + m_iSelTabEnl)
                Else
                    trect(I) = New RectangleF(I * m_iTabWidth + m_iSelTabEnl, m_iSelTabEnl, m_iTabWidth, m_iTabHeight)
                End If
            Else
                If I < m_iTabSel Then
                    trect(I) = New RectangleF(m_iRadius + iCornerOffset + I * (m_iTabHeight + m_iTabWidth) + CInt(m_iTabHeight / 2), m_iSelTabEnl, m_iTabWidth + m_iTabHeight, m_iTabHeight)
                ElseIf I = m_iTabSel Then
                    trect(I) = New RectangleF(m_iRadius + iCornerOffset + I * (m_iTabHeight + m_iTabWidth) + CInt(m_iTabHeight / 2), 0, m_iTabWidth + m_iTabHeight + m_iSelTabEnl * 2, m_iTabHeight + m_iSelTabEnl)
                Else
                    trect(I) = New RectangleF(m_iRadius + iCornerOffset + I * (m_iTabHeight + m_iTabWidth) + CInt(m_iTabHeight / 2) + m_iSelTabEnl * 2, m_iSelTabEnl, m_iTabWidth + m_iTabHeight, m_iTabHeight)
                End If
            End If
        Next

        ' top 'box'. - allows selected tab's bottom side to be erased
        ReDim poly(m_iNumTabs).p(100)  ' gotta do this because it was lost
        ' The body outline starts at the foot right of the selected tab, goes clockwise round the
        ' client area's rounded corners and ends at the foot left of it, leaving a gap under the
        ' selected tab.
        Dim index As Integer
        index = 0

        If m_iTabSel = 0 Then
            If m_enumTabStyle = TabStyles.tabUpright Then
                ' Upright with tab 0 selected, the outline starts at (164, 68) at defaults, where
                ' tab 0's flared corner ends.
                RoundCorners.addPoint(m_iTabWidth + m_iRadius + m_iSelTabEnl, m_iTabHeight + m_iSelTabEnl, index, poly(m_iNumTabs).p)
            Else
                ' Slanted with tab 0 selected, it starts at the right foot, (320, 68) at defaults.
                RoundCorners.addPoint(m_iRadius + iCornerOffset + 2 * m_iTabHeight + m_iTabWidth + iCornerOffset + m_iSelTabEnl * 2, m_iTabHeight + m_iSelTabEnl, index, poly(m_iNumTabs).p)
            End If

            RoundCorners.addCurve(iMaxX - m_iRadius, m_iTabHeight + m_iRadius + m_iSelTabEnl, m_iRadius, RoundCorners.enumPos.TopRight, 90, 0, index, poly(m_iNumTabs).p)

            RoundCorners.addCurve(iMaxX - m_iRadius, iMaxY - m_iRadius, m_iRadius, RoundCorners.enumPos.BottomRight, 0, 90, index, poly(m_iNumTabs).p)

            RoundCorners.addCurve(m_iRadius, iMaxY - m_iRadius, m_iRadius, RoundCorners.enumPos.BottomLeft, 90, 0, index, poly(m_iNumTabs).p)

            If m_enumTabStyle = TabStyles.tabUpright Then
                ' Ends at (0, 68), directly below tab 0's left edge, so the body's left side runs
                ' straight into tab 0's.
                RoundCorners.addPoint(0, m_iTabHeight + m_iSelTabEnl, index, poly(m_iNumTabs).p)
            Else
                RoundCorners.addCurve(m_iRadius, m_iTabHeight + m_iRadius + m_iSelTabEnl, m_iRadius, RoundCorners.enumPos.TopLeft, 0, 90, index, poly(m_iNumTabs).p)
            End If
        Else
            If m_enumTabStyle = TabStyles.tabUpright Then
                ' Starts right of the selected tab; upright with TabSel = 1 at defaults, that is
                ' (292, 68).
                RoundCorners.addPoint((m_iTabSel + 1) * m_iTabWidth + m_iRadius + m_iSelTabEnl, m_iTabHeight + m_iSelTabEnl, index, poly(m_iNumTabs).p)
            Else
                RoundCorners.addPoint(m_iRadius + iCornerOffset + (m_iTabSel + 2) * m_iTabHeight + (m_iTabSel + 1) * m_iTabWidth + iCornerOffset + m_iSelTabEnl * 2, m_iTabHeight + m_iSelTabEnl, index, poly(m_iNumTabs).p)
            End If

            RoundCorners.addCurve(iMaxX - m_iRadius, m_iTabHeight + m_iRadius + m_iSelTabEnl, m_iRadius, RoundCorners.enumPos.TopRight, 90, 0, index, poly(m_iNumTabs).p)

            RoundCorners.addCurve(iMaxX - m_iRadius, iMaxY - m_iRadius, m_iRadius, RoundCorners.enumPos.BottomRight, 0, 90, index, poly(m_iNumTabs).p)

            RoundCorners.addCurve(m_iRadius, iMaxY - m_iRadius, m_iRadius, RoundCorners.enumPos.BottomLeft, 90, 0, index, poly(m_iNumTabs).p)

            ' With another tab selected the body rounds its top-left corner. In the upright style,
            ' the corner piece built below and the line drawn after the outlines cover that corner
            ' again.
            RoundCorners.addCurve(m_iRadius, m_iTabHeight + m_iRadius + m_iSelTabEnl, m_iRadius, RoundCorners.enumPos.TopLeft, 0, 90, index, poly(m_iNumTabs).p)

            If m_enumTabStyle = TabStyles.tabUpright Then
                ' Ends left of the selected tab: upright TabSel = 1 gives (96, 68) at defaults,
                ' and the slanted style ends at the selected tab's left foot.
                RoundCorners.addPoint(m_iTabSel * m_iTabWidth - m_iRadius, m_iTabHeight + m_iSelTabEnl, index, poly(m_iNumTabs).p)

            Else
                'drawing the top box for the Slanted version
                RoundCorners.addPoint(m_iRadius + iCornerOffset + m_iTabSel * (m_iTabWidth + m_iTabHeight) - iCornerOffset, m_iTabHeight + m_iSelTabEnl, index, poly(m_iNumTabs).p)
            End If
        End If
        ' The outline stays open, and DrawLines below does not close it, so no line is drawn
        ' across the gap under the selected tab.
        ReDim Preserve poly(m_iNumTabs).p(index - 1)

        ' Corner piece from (0, 68) along a TopLeft arc at (32, 100) at defaults. It is filled
        ' only in the upright style with a tab other than 0 selected, and its outline is never
        ' drawn.
        ReDim poly(m_iNumTabs + 1).p(100)
        Dim index2 As Integer
        index2 = 0

        RoundCorners.addPoint(0, m_iTabHeight + m_iSelTabEnl, index2, poly(m_iNumTabs + 1).p)

        RoundCorners.addCurve(m_iRadius, m_iTabHeight + m_iRadius + m_iSelTabEnl, m_iRadius, RoundCorners.enumPos.TopLeft, 90, 0, index2, poly(m_iNumTabs + 1).p)

        ReDim Preserve poly(m_iNumTabs + 1).p(index2 - 1)

        ' finished drawing the curves.  Now draw the tabs.
        If m_abIsTabEnabled(0) Then
            If m_iTabSel = 0 Then
                myRect = New Rectangle(0, 0, ClientSize.Width - 1, m_iTabHeight + m_iSelTabEnl)
                gradbrush = New Drawing2D.LinearGradientBrush(myRect, m_colorCurrTab, m_colorBody, Drawing2D.LinearGradientMode.Vertical)
            ElseIf m_iMouseTab = 0 Then
                myRect = New Rectangle(0, 0, ClientSize.Width - 1, m_iTabHeight + m_iSelTabEnl)
                gradbrush = New Drawing2D.LinearGradientBrush(myRect, m_colorMouse, m_colorBody, Drawing2D.LinearGradientMode.Vertical)
            Else
                myRect = New Rectangle(0, 0, ClientSize.Width - 1, m_iTabHeight + m_iSelTabEnl)
                gradbrush = New Drawing2D.LinearGradientBrush(myRect, m_colorTab, m_colorBody, Drawing2D.LinearGradientMode.Vertical)
            End If
        Else
            myRect = New Rectangle(0, 0, ClientSize.Width - 1, m_iTabHeight + m_iSelTabEnl)
            gradbrush = New Drawing2D.LinearGradientBrush(myRect, m_colorDisabledBack, m_colorBody, Drawing2D.LinearGradientMode.Vertical)
        End If
        ' Tabs are filled in index order, so a later tab covers any part of an earlier one it
        ' overlaps.
        g.FillPolygon(gradbrush, poly(0).p)
        For I = 1 To m_iNumTabs - 1
            If m_abIsTabEnabled(I) Then
                If m_iTabSel = I Then
                    myRect = New Rectangle(0, 0, ClientSize.Width - 1, m_iTabHeight + m_iSelTabEnl)
                    gradbrush = New Drawing2D.LinearGradientBrush(myRect, m_colorCurrTab, m_colorBody, Drawing2D.LinearGradientMode.Vertical)
                ElseIf m_iMouseTab = I Then
                    myRect = New Rectangle(0, 0, ClientSize.Width - 1, m_iTabHeight + m_iSelTabEnl)
                    gradbrush = New Drawing2D.LinearGradientBrush(myRect, m_colorMouse, m_colorBody, Drawing2D.LinearGradientMode.Vertical)
                Else
                    myRect = New Rectangle(0, 0, ClientSize.Width - 1, m_iTabHeight + m_iSelTabEnl)
                    gradbrush = New Drawing2D.LinearGradientBrush(myRect, m_colorTab, m_colorBody, Drawing2D.LinearGradientMode.Vertical)
                End If
            Else
                myRect = New Rectangle(0, 0, ClientSize.Width - 1, m_iTabHeight + m_iSelTabEnl)
                gradbrush = New Drawing2D.LinearGradientBrush(myRect, m_colorDisabledBack, m_colorBody, Drawing2D.LinearGradientMode.Vertical)
            End If
            g.FillPolygon(gradbrush, poly(I).p)
        Next

        ' The body is filled after the tabs, so wherever it overlaps one the body colour wins.
        fillbrush.Color = m_colorBody
        g.FillPolygon(fillbrush, poly(m_iNumTabs).p)

        If m_enumTabStyle = TabStyles.tabUpright Then ' if upright erase left side of selected tab
            ' Fills the corner piece only in the upright style when tab 0 is not selected.
            If Not m_iTabSel = 0 Then g.FillPolygon(fillbrush, poly(m_iNumTabs + 1).p)
        End If

        ' Draw lines last so they're on top

        fillbrush.Color = Color.Black
        ' Outlines of each tab and the body go over all fills; poly(m_iNumTabs + 1) is left out.
        ' DrawLines draws open polylines, so no line closes a tab's bottom or the body's gap.
        For I = 0 To m_iNumTabs
            g.DrawLines(linecolor, poly(I).p)           ' Draw all squares
        Next

        If m_enumTabStyle = TabStyles.tabUpright Then ' if upright erase left side of selected tab
            ' Redraws the left edge at x = 0 from y = m_iTabHeight + m_iRadius up to m_iTabHeight
            ' (96 to 64 at defaults) over the filled corner piece.
            If Not m_iTabSel = 0 Then g.DrawLine(linecolor, 0, m_iTabHeight + m_iRadius, 0, m_iTabHeight)
        End If

        ' Captions are centred both ways in their trect; disabled tabs use TabDisabledForeColor.
        tcf.Alignment = StringAlignment.Center
        tcf.LineAlignment = StringAlignment.Center
        For I = 0 To m_iNumTabs - 1
            If m_abIsTabEnabled(I) Then
                fillbrush.Color = m_colorForeColor
            Else
                fillbrush.Color = m_colorDisabledFore
            End If
            g.DrawString(tcapt(I), m_fontFont, fillbrush, trect(I), tcf)
            ' Only the selected caption of the focused control gets the dotted box. MeasureString
            ' is bounded by the trect size, and the box is centred like the text: for a 128 by 64
            ' trect and a 40 by 15 caption it starts 44 right of and CInt(24.5) = 24 below the
            ' trect's corner.
            If m_bIHaveFocus And m_iTabSel = I Then
                tsize = New System.Drawing.SizeF(trect(I).Width, trect(I).Height)
                tSizeF1 = g.MeasureString(tcapt(I), m_fontFont, tsize)

                linecolor.Color = Color.Black
                linecolor.DashStyle = Drawing2D.DashStyle.Dot

                g.DrawRectangle(linecolor, trect(I).Left + CInt((trect(I).Width - tSizeF1.Width) / 2), trect(I).Top + CInt((trect(I).Height - tSizeF1.Height) / 2), tSizeF1.Width, tSizeF1.Height)

                ' The pen is reused, so it goes back to solid after the box.
                linecolor.DashStyle = Drawing2D.DashStyle.Solid
            End If
        Next
        linecolor.Dispose()
        fillbrush.Dispose()
        tcf.Dispose()
        ' From now on the mouse handlers may hit-test trect.
        m_bControlHasBeenDrawn = True
    End Sub

    ''' <summary>
    ''' All drawing is done by paintControl on the Graphics that comes with the paint request.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        paintControl(e.Graphics)
    End Sub

#End Region

    ''' <summary>
    ''' Any mouse button selects the first enabled tab whose caption rectangle contains the point.
    ''' Clicking the tab that is already selected still raises TabChanged, with the same old and new
    ''' index. Focus() runs first, so if focus was elsewhere OnGotFocus also repaints.
    ''' </summary>
    Private Sub RoundTab_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        If Not m_bControlHasBeenDrawn Then Exit Sub
        Dim j As Integer
        Dim tabArgs As TabChangeEventArgs
        ' Only indexes below m_iNumTabs are tested, so m_abIsTabEnabled is indexed in range.
        For j = 0 To trect.GetUpperBound(0)                     ' get upper bound of array trect
            If j < m_iNumTabs AndAlso trect(j).Contains(e.X, e.Y) AndAlso m_abIsTabEnabled(j) Then
                Focus()                                     ' Yes, you gotta change the tab.
                TabChangeEventArgs.OldTab = m_iTabSel       ' old tab is currently selected tab
                TabChangeEventArgs.NewTab = j               ' new tab is one just clicked on
                m_iTabSel = j                               ' change selected tab property
                Invalidate()                                ' redraw control (in new form)
                RaiseEvent TabChanged(Me, tabArgs)          ' Fire a TabChanged event
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Tracks the hovered tab for the hover gradient, repainting only when the hovered tab changes.
    ''' </summary>
    Private Sub RoundTab_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        If Not m_bControlHasBeenDrawn Then Exit Sub
        Dim j As Integer
        For j = 0 To trect.GetUpperBound(0)
            If j < m_iNumTabs AndAlso trect(j).Contains(e.X, e.Y) AndAlso m_abIsTabEnabled(j) Then
                If j = m_iMouseTab Then Exit Sub    ' No;  Already Figured Out Which Tab Mouse Is Over
                m_iMouseTab = j
                Invalidate()
                Exit Sub
            End If
        Next
        ' Over no enabled tab the hover is cleared, except when the remembered tab is the selected
        ' one, which is painted in the selected colour regardless.
        If Not m_iMouseTab = -1 And Not m_iMouseTab = m_iTabSel Then
            m_iMouseTab = -1                        ' Mouse Cursor Is Not Over Anything
            Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Clears the hover when the pointer leaves the control, repainting only if a tab was
    ''' highlighted.
    ''' </summary>
    Private Sub RoundTab_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseLeave
        If Not m_iMouseTab = -1 Then
            m_iMouseTab = -1
            Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Focus changes only the dotted caption box, so each gain or loss needs a repaint.
    ''' </summary>
    Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
        m_bIHaveFocus = True
        Invalidate()
        MyBase.OnGotFocus(e)
    End Sub

    Protected Overrides Sub OnLostFocus(ByVal e As System.EventArgs)
        m_bIHaveFocus = False
        Invalidate()
        MyBase.OnLostFocus(e)
    End Sub

    ''' <summary>
    ''' Scans the tabs in order and handles the first enabled one whose caption marks charCode with
    ''' '&amp;'; later tabs with the same letter are never reached. Returning True tells WinForms
    ''' the key was consumed.
    ''' </summary>
    Protected Overrides Function ProcessMnemonic(ByVal charCode As Char) As Boolean
        Dim I As Integer
        Dim tabArgs As TabChangeEventArgs
        For I = 0 To m_iNumTabs - 1
            ' A tab with no caption piece has a Nothing caption; Mono's IsMnemonic throws on Nothing
            ' where Windows returns False, so it is given as an empty string.
            If Windows.Forms.Control.IsMnemonic(charCode, tcapt(I) & "") And m_abIsTabEnabled(I) Then
                ' select new tab
                If I = m_iTabSel Then
                    ' Already the selected tab: just take focus
                    Focus()
                Else
                    ' m_iTabSel is updated before either branch below, so whichever repaint
                    ' follows shows the new tab.
                    TabChangeEventArgs.OldTab = m_iTabSel
                    TabChangeEventArgs.NewTab = I
                    m_iTabSel = I
                    If m_bIHaveFocus Then
                        ' Control already has focus: redraw and notify
                        Invalidate()
                        RaiseEvent TabChanged(Me, tabArgs)
                    Else
                        ' Take focus, then notify.
                        Focus()
                        ' Don't Invalidate - OnGotFocus will handle it
                        RaiseEvent TabChanged(Me, tabArgs)
                    End If
                End If
                Return True
            End If
        Next
        ' No tab matched, so the base class gets the character.
        Dim result As Boolean = MyBase.ProcessMnemonic(charCode)
        Return result
    End Function

    ''' <summary>
    ''' Left and Right move the selection one tab when that neighbour is enabled. At either end, or
    ''' when the neighbour is disabled, the key goes to the base class instead, so the selection
    ''' never jumps over a disabled tab. keyData includes modifiers, so Shift+Right and similar keys
    ''' fall to Case Else.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Dim tabArgs As TabChangeEventArgs
        Select Case keyData
            Case Keys.Right
                If m_iTabSel = m_iNumTabs - 1 Then
                    Return MyBase.ProcessCmdKey(msg, keyData)
                ElseIf m_abIsTabEnabled(m_iTabSel + 1) Then
                    TabChangeEventArgs.OldTab = m_iTabSel
                    TabChangeEventArgs.NewTab = m_iTabSel + 1
                    m_iTabSel += 1
                    Invalidate()
                    RaiseEvent TabChanged(Me, tabArgs)
                    Return True
                Else
                    Return MyBase.ProcessCmdKey(msg, keyData)
                End If
            Case Keys.Left
                If m_iTabSel = 0 Then
                    Return MyBase.ProcessCmdKey(msg, keyData)
                ElseIf m_abIsTabEnabled(m_iTabSel - 1) Then
                    TabChangeEventArgs.OldTab = m_iTabSel
                    TabChangeEventArgs.NewTab = m_iTabSel - 1
                    m_iTabSel -= 1
                    Invalidate()
                    RaiseEvent TabChanged(Me, tabArgs)
                    Return True
                Else
                    Return MyBase.ProcessCmdKey(msg, keyData)
                End If
            Case Else
                Return MyBase.ProcessCmdKey(msg, keyData)
        End Select
    End Function

End Class
