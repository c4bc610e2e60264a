''' <summary>
''' Shows a read-only table of per-unit instrument information, with one grid column per unit and a
''' module-version button placed in each unit's last row. On Load, setTable builds the grid layout
''' and row titles. gatherInformation then queries the APIInterface for each unit, fills the cells,
''' reveals the grid and resizes the form to fit. When the hardware manager reports a connection,
''' Load shrinks the form to a loading label and Close button, and the first Paint event runs the
''' gathering instead. The m_GatherInfoCompeleted flag makes sure gathering happens only once.
''' Clicking a unit's button fetches and shows that unit's module-version report.
''' </summary>
Public Class frmInstrumentOptions

    ''' <summary>
    ''' Stores the interface that gatherInformation and the button handler query. The four version
    ''' buttons are collected in unit order so unit n's button sits at index n - 1.
    ''' </summary>
    Public Sub New(ByVal objFader As APIInterface)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        m_APIInterface = objFader
        ' ReDim with upper bound 3 gives four slots, indexes 0 to 3.
        ReDim m_btnModuleVer(3)
        m_btnModuleVer(0) = btnModuleVerU1
        m_btnModuleVer(1) = btnModuleVerU2
        m_btnModuleVer(2) = btnModuleVerU3
        m_btnModuleVer(3) = btnModuleVerU4
    End Sub

    Private m_APIInterface As APIInterface
    ''' <summary>
    ''' Holds NumberOfUnits - 1, so unit loops run 1 To m_iNumOfUnits + 1, covering grid columns 1
    ''' through NumberOfUnits; with 2 units it holds 1 and columns 1 and 2 are used.
    ''' </summary>
    Private m_iNumOfUnits As Integer
    Private m_btnModuleVer() As Button
    ''' <summary>
    ''' Set once gatherInformation has been started, so later Paint events don't query the units
    ''' again.
    ''' </summary>
    Private m_GatherInfoCompeleted As Boolean = False

#Region "Events"

    Private Sub frmSoftwareOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' When connected, gathering is left to the first Paint event, and the form is first cut
        ' down to the loading label and the Close button.
        If MainMod.APIInterface.HardwareManager.IsConnected Then

            ' Height minus ClientSize.Height is the frame and title-bar thickness, so adding it to
            ' 62 makes the client area exactly 62 pixels tall.
            Me.Height = Me.Height - ClientSize.Height + 62
            Me.Width = 256
            lblLoad.Top = 8
            lblLoad.Left = 8
            btnClose.Left = 88
            btnClose.Top = 32

            Call setTable()

        Else
            Call setTable()
            Call gatherInformation()

            ' Information is already gathered in this branch; setting the flag stops the Paint
            ' handler from doing it again.
            m_GatherInfoCompeleted = True
        End If

        Me.CenterToScreen()

    End Sub

    Private Sub frmInstrumentOptions_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Paint can fire many times. The flag is set before the call, so a repaint raised while
        ' gatherInformation resizes the form doesn't start a second pass.
        If Not m_GatherInfoCompeleted Then
            m_GatherInfoCompeleted = True
            Call gatherInformation()
        End If
    End Sub

    Private Sub setTable()
        Dim iIndex As Integer
        Dim i As Integer
        Dim rect As DisplayGrid.DisplayGrid.CellRectangle

        ' Adds a dot to the loading label as a progress marker; gatherInformation adds more as
        ' each unit finishes.
        lblLoad.Text &= " ."

        'In the current grid vesion, the column 0 is the common column and is always present
        m_iNumOfUnits = MainMod.NumberOfUnits - 1
        ' Column 0 holds the row titles, plus one column per unit; with 3 units, m_iNumOfUnits is
        ' 2 and the grid gets 4 columns.
        gridInstrOpts.NumColumns = m_iNumOfUnits + 2

        gridInstrOpts.ColumnWidth(0) = 192
        For i = 1 To m_iNumOfUnits + 1
            gridInstrOpts.ColumnWidth(i) = 110
        Next

        ' Adjust the grid width and height to the new column widths
        gridInstrOpts.Width = gridInstrOpts.ColumnWidth(0) + (m_iNumOfUnits + 1) * (1 + gridInstrOpts.ColumnWidth(1)) + 4
        ' Allows 27 pixels for the first row and 25 for each remaining row; with 10 rows the
        ' height is 27 + 9 * 25 = 252.
        gridInstrOpts.Height = 27 + (gridInstrOpts.NumRows - 1) * 25

        gridInstrOpts.CellBackColor(0, 0) = Color.DarkBlue

        'write titles
        For iIndex = 1 To m_iNumOfUnits + 1
            gridInstrOpts.CellText(0, iIndex) = "Unit " & iIndex.ToString
            gridInstrOpts.CellBackColor(0, iIndex) = Color.RoyalBlue
            For i = 1 To gridInstrOpts.NumRows - 1
                gridInstrOpts.CellAlignment(i, iIndex) = StringAlignment.Center
            Next

            ' Shows only the buttons for units that exist and offsets each one 17 pixels right and
            ' 12 pixels down from its unit's last-row cell corner.
            m_btnModuleVer(iIndex - 1).Visible = True
            rect = gridInstrOpts.CellLocation(gridInstrOpts.NumRows - 1, iIndex)
            m_btnModuleVer(iIndex - 1).Left = rect.Left + 8 + 9
            rect = gridInstrOpts.CellLocation(gridInstrOpts.NumRows - 1, iIndex)
            m_btnModuleVer(iIndex - 1).Top = rect.Top + 8 + 4
        Next

        ' Rows 1 to 9 of column 0 get left-aligned titles; row 9 is the row where the version
        ' buttons sit.
        gridInstrOpts.CellAlignment(1, 0) = StringAlignment.Near
        gridInstrOpts.CellText(1, 0) = "  IP Address"

        gridInstrOpts.CellAlignment(2, 0) = StringAlignment.Near
        gridInstrOpts.CellText(2, 0) = "  SR5500 Firmware Version"

        gridInstrOpts.CellAlignment(3, 0) = StringAlignment.Near
        gridInstrOpts.CellText(3, 0) = "  ASA Expiration Date"

        gridInstrOpts.CellAlignment(4, 0) = StringAlignment.Near
        gridInstrOpts.CellText(4, 0) = "  RF Converter (BCU)"

        gridInstrOpts.CellAlignment(5, 0) = StringAlignment.Near
        gridInstrOpts.CellText(5, 0) = "  Middle Band Option"

        gridInstrOpts.CellAlignment(6, 0) = StringAlignment.Near
        gridInstrOpts.CellText(6, 0) = "  Upper Band Option"

        gridInstrOpts.CellAlignment(7, 0) = StringAlignment.Near
        gridInstrOpts.CellText(7, 0) = "  AWGN Option"

        gridInstrOpts.CellAlignment(8, 0) = StringAlignment.Near
        gridInstrOpts.CellText(8, 0) = "  10 MHz Reference"

        gridInstrOpts.CellAlignment(9, 0) = StringAlignment.Near
        gridInstrOpts.CellText(9, 0) = "  Module Version"

    End Sub

    Private Sub gatherInformation()

        Dim iIndex As Integer
        Dim sFirmWare() As String

        lblLoad.Text &= " ."

        Try

            ' Grid columns are 1-based while the API unit index is zero-based, so each call passes
            ' iIndex - 1.
            For iIndex = 1 To m_iNumOfUnits + 1

                'get the IP address
                gridInstrOpts.CellText(1, iIndex) = m_APIInterface.CommParameter("IPAddress", iIndex - 1)

                ' get Firmware version from the fader
                sFirmWare = m_APIInterface.Parameter("FaderFirmwareVersion", iIndex - 1).Split(","c)
                gridInstrOpts.CellText(2, iIndex) = sFirmWare(sFirmWare.Length - 1)

                ' Get ASA Expiration Date
                If m_APIInterface.CommParameter("IsConnected", iIndex - 1) = "True" Then

                    If m_APIInterface.Parameter("FaderASAIsValid", iIndex - 1) = "True" Then
                        gridInstrOpts.CellText(3, iIndex) = m_APIInterface.Parameter("FaderASAExpiration", iIndex - 1)
                    Else
                        gridInstrOpts.CellText(3, iIndex) = "Not Available"
                    End If

                    If m_APIInterface.Parameter("FaderRfConverterExist", iIndex - 1) = "True" Then
                        gridInstrOpts.CellText(4, iIndex) = "Present"
                    Else
                        gridInstrOpts.CellText(4, iIndex) = "Not Available"
                    End If

                    If m_APIInterface.Parameter("FaderIsMiddleBandExist", iIndex - 1) = "True" Then
                        gridInstrOpts.CellText(5, iIndex) = "Available"
                    Else
                        gridInstrOpts.CellText(5, iIndex) = "Not Available"
                    End If

                    If m_APIInterface.Parameter("FaderIsUpperBandExist", iIndex - 1) = "True" Then
                        gridInstrOpts.CellText(6, iIndex) = "Available"
                    Else
                        gridInstrOpts.CellText(6, iIndex) = "Not Available"
                    End If

                    If m_APIInterface.Parameter("FaderAWGNOption", iIndex - 1) = "True" Then
                        gridInstrOpts.CellText(7, iIndex) = "Available"
                    Else
                        gridInstrOpts.CellText(7, iIndex) = "Not Available"
                    End If

                    ' Unlike the other option rows, the 10 MHz reference row shows the raw
                    ' returned value.
                    gridInstrOpts.CellText(8, iIndex) = m_APIInterface.Parameter("Fader10MHzRefExist", iIndex - 1)

                Else
                    gridInstrOpts.CellText(3, iIndex) = "Not Connected"
                    gridInstrOpts.CellText(4, iIndex) = "Not Connected"
                    gridInstrOpts.CellText(5, iIndex) = "Not Connected"
                    gridInstrOpts.CellText(6, iIndex) = "Not Connected"
                    gridInstrOpts.CellText(7, iIndex) = "Not Connected"
                    gridInstrOpts.CellText(8, iIndex) = "Not Connected"
                End If

                ' One more progress marker per completed unit.
                lblLoad.Text &= " .."
            Next

        Catch Ex As Exception
            ' An exception stops the loop, so any units not yet reached keep empty cells. The grid
            ' is still shown and resized below.
            MessageBox.Show(Ex.ToString)
        End Try

        'Make Visible the layout form and update controls position and size
        lblLoad.Visible = False
        gridInstrOpts.Visible = True
        Me.Width = gridInstrOpts.Width + 20
        btnClose.Left = Me.Width - btnClose.Width - 12
        Me.Height = gridInstrOpts.Height + btnClose.Height + 24 + (Me.Height - Me.ClientSize.Height)
        btnClose.Top = gridInstrOpts.Top + gridInstrOpts.Height + 8

        ' Place the form at the center of the screen
        Me.CenterToScreen()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Hides the form first so it disappears before Close tears it down.
        Me.Hide()
        Me.Close()
    End Sub

    Private Sub btnModuleVerU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModuleVerU1.Click, btnModuleVerU2.Click, _
                                                                                                 btnModuleVerU3.Click, btnModuleVerU4.Click

        ' All version buttons and Close are disabled while a query and its message box are active.
        ' The Catch keeps the re-enable at the end reachable even on errors.
        btnModuleVerU1.Enabled = False
        btnModuleVerU2.Enabled = False
        btnModuleVerU3.Enabled = False
        btnModuleVerU4.Enabled = False
        btnClose.Enabled = False

        Dim reportStr As String

        Try

            ' The clicked button is identified by Name, and each case queries its own zero-based
            ' unit index, from 0 for unit 1 to 3 for unit 4.
            Select Case CType(sender, Button).Name

                Case btnModuleVerU1.Name
                    ' Only the exact text "False" shows the not-connected message; any other reply
                    ' goes on to the query.
                    If (m_APIInterface.CommParameter("IsConnected", 0) = "False") Then
                        MessageBox.Show("You are not connected to SR5500 unit" + vbCrLf _
                                        + "Please connect to the unit and then query for 'Module Version' list", _
                                        "You are not connected", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        reportStr = m_APIInterface.Parameter("FaderModuleVersion", 0)
                        ' The raw reply goes to Utilities.Trace with this unit's index before it
                        ' is reformatted for display.
                        Utilities.Trace(0, True, reportStr, Utilities.TraceLevels.Medium)
                        ' Each space becomes a line break followed by " - ", turning the
                        ' space-separated reply into a bulleted list under a header. For example,
                        ' "A B " becomes the header, then " - A", " - B" and a trailing " - ".
                        reportStr = "SR5500 Module-Versions-Report :" + vbCr + " - " + reportStr.Replace(" ", vbCr + " - ")
                        ' Drops the last three-character " - ", which in the trailing-space
                        ' example removes the empty final bullet. This throws if no " - " exists,
                        ' but the header always adds one.
                        reportStr = reportStr.Remove(reportStr.LastIndexOf(" - "), 3)
                        MessageBox.Show(reportStr, "Unit 1 Module-Versions-Repor", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                Case btnModuleVerU2.Name
                    If (m_APIInterface.CommParameter("IsConnected", 1) = "False") Then
                        MessageBox.Show("You are not connected to SR5500 unit" + vbCrLf _
                                        + "Please connect to the unit and then query for 'Module Version' list", _
                                        "You are not connected", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        reportStr = m_APIInterface.Parameter("FaderModuleVersion", 1)
                        Utilities.Trace(1, True, reportStr, Utilities.TraceLevels.Medium)
                        reportStr = "SR5500 Module-Versions-Report :" + vbCr + " - " + reportStr.Replace(" ", vbCr + " - ")
                        reportStr = reportStr.Remove(reportStr.LastIndexOf(" - "), 3)
                        MessageBox.Show(reportStr, "Unit 2 Module-Versions-Repor", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                Case btnModuleVerU3.Name
                    If (m_APIInterface.CommParameter("IsConnected", 2) = "False") Then
                        MessageBox.Show("You are not connected to SR5500 unit" + vbCrLf _
                                        + "Please connect to the unit and then query for 'Module Version' list", _
                                        "You are not connected", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        reportStr = m_APIInterface.Parameter("FaderModuleVersion", 2)
                        Utilities.Trace(2, True, reportStr, Utilities.TraceLevels.Medium)
                        reportStr = "SR5500 Module-Versions-Report :" + vbCr + " - " + reportStr.Replace(" ", vbCr + " - ")
                        reportStr = reportStr.Remove(reportStr.LastIndexOf(" - "), 3)
                        MessageBox.Show(reportStr, "Unit 3 Module-Versions-Repor", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                Case btnModuleVerU4.Name
                    If (m_APIInterface.CommParameter("IsConnected", 3) = "False") Then
                        MessageBox.Show("You are not connected to SR5500 unit" + vbCrLf _
                                        + "Please connect to the unit and then query for 'Module Version' list", _
                                        "You are not connected", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        reportStr = m_APIInterface.Parameter("FaderModuleVersion", 3)
                        Utilities.Trace(3, True, reportStr, Utilities.TraceLevels.Medium)
                        reportStr = "SR5500 Module-Versions-Report :" + vbCr + " - " + reportStr.Replace(" ", vbCr + " - ")
                        reportStr = reportStr.Remove(reportStr.LastIndexOf(" - "), 3)
                        MessageBox.Show(reportStr, "Unit 4 Module-Versions-Repor", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
            End Select

        Catch Ex As Exception
            MessageBox.Show(Ex.ToString)
        End Try

        ' The buttons are re-enabled whether the query succeeded, reported not connected or raised
        ' an exception.
        btnModuleVerU1.Enabled = True
        btnModuleVerU2.Enabled = True
        btnModuleVerU3.Enabled = True
        btnModuleVerU4.Enabled = True
        btnClose.Enabled = True


    End Sub

#End Region

End Class
