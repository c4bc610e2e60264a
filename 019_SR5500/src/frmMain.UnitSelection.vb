' Keeps the form's unit selection in step across all its controls. A click or an outside request
' is first checked against NumberOfUnits. SwitchUnit then points the API interface and the
' hardware manager at the chosen 0-based unit and refreshes the form. UnitSelectedChanged brings
' the on-form unit buttons, their tooltips, the toolbar state buttons and the channel frame
' captions in line with that unit. The toolbar's StateChanged event is switched off while the
' state buttons are set and switched back on in a Finally block. In the DEE and systems summary
' views, the face colours and toolbar images are overwritten with one fixed set.
Option Strict Off
Option Explicit On

Imports SR5500.ConfigParams
Imports SR5500.DeviceHandling
Imports SR5500.PathOptimizerClass
Imports SR5500.InstrTypes
Imports TestKitCustomControlLib
Imports System
Imports System.Drawing
Imports System.Windows
Imports System.Configuration.Install
Imports System.ServiceProcess
Imports JalveVex.Windows.Forms ' For Magnetic Buttons
Imports System.Windows.Forms
Imports SR5500.IniFile
Imports SR5500.TelnetCommands


Partial Public Class frmMain

    Inherits System.Windows.Forms.Form
#Region "Private Constance and Data Members"


#Region " Code to support unit selection (icons and frame displays) "
#End Region
#End Region


#Region " Code for Left Pane Unit Radio Button Management "
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Sub: UnitSelectedChanged
    'Date: 8/30/02
    'Inputs: index of the selected unit
    'Outputs: radio button Checked property updated
    '         fraChx updated
    '         toolstrip buttons updated
    '         label on bottom of channel frame updated
    'Purpose: Handles unit selection,
    '         synchronize the radio buttons, toolstrip
    '         buttons, channel frames and playback labels
    Private Sub UnitSelectedChanged(ByVal iSelectedUnit As Integer)
        ' Everything below runs inside Try/Finally so that StateChanged is re-enabled whatever
        ' happens, including an exception part way through the control updates.
        Try
            ' Turning StateChanged off first means the Checked assignments on the state button
            ' tools below change only their display and raise no StateChanged events while the
            ' four buttons briefly disagree with each other.
            UltraToolbarsManager1.EventManager.SetEnabled(Infragistics.Win.UltraWinToolbars.ToolbarEventIds.StateChanged, False)
            ' With one configured unit the index is not consulted at all. The toolbar and tooltips
            ' are set as if unit 1 were selected, the frames get plain "Channel" captions without
            ' a unit prefix, and the on-form buttons' colours and Checked states are left as they
            ' are.
            If NumberOfUnits = 1 Then
                ToolTip1.SetToolTip(btnU1, "Unit 1 is Selected ")
                ToolTip1.SetToolTip(btnU2, "Switch to Unit 2 ")
                ToolTip1.SetToolTip(btnU3, "Switch to Unit 3 ")
                ToolTip1.SetToolTip(btnU4, "Switch to Unit 4 ")
                fraCh1.Text = "Channel &1"
                fraCh2.Text = "Channel &2"
                CType(Me.UltraToolbarsManager1.Tools("sbtnUnit1"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = True
                CType(Me.UltraToolbarsManager1.Tools("sbtnUnit2"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = False
                CType(Me.UltraToolbarsManager1.Tools("sbtnUnit3"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = False
                CType(Me.UltraToolbarsManager1.Tools("sbtnUnit4"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = False

                ' Toolbar images follow a fixed pattern in every branch. The selected unit N gets
                ' image 17+N, and every other unit M gets image 21+M. For example, unit 1 selected
                ' gives 18, 23, 24, 25.
                CType(Me.UltraToolbarsManager1.Tools("sbtnUnit1"), Infragistics.Win.UltraWinToolbars.StateButtonTool).SharedProps.AppearancesSmall.Appearance.Image = ImageList1.Images(18)
                CType(Me.UltraToolbarsManager1.Tools("sbtnUnit2"), Infragistics.Win.UltraWinToolbars.StateButtonTool).SharedProps.AppearancesSmall.Appearance.Image = ImageList1.Images(23)
                CType(Me.UltraToolbarsManager1.Tools("sbtnUnit3"), Infragistics.Win.UltraWinToolbars.StateButtonTool).SharedProps.AppearancesSmall.Appearance.Image = imageList1.Images.Item(24)
                CType(Me.UltraToolbarsManager1.Tools("sbtnUnit4"), Infragistics.Win.UltraWinToolbars.StateButtonTool).SharedProps.AppearancesSmall.Appearance.Image = imageList1.Images.Item(25)

                ' The toolbar captions mirror the tooltips set just above, so the toolbar and the
                ' on-form buttons describe the selection in the same words.
                CType(Me.UltraToolbarsManager1.Tools("sbtnUnit1"), Infragistics.Win.UltraWinToolbars.StateButtonTool).SharedProps.Caption = "Unit 1 is Selected "
                CType(Me.UltraToolbarsManager1.Tools("sbtnUnit2"), Infragistics.Win.UltraWinToolbars.StateButtonTool).SharedProps.Caption = "Switch to Unit 2 "
                CType(Me.UltraToolbarsManager1.Tools("sbtnUnit3"), Infragistics.Win.UltraWinToolbars.StateButtonTool).SharedProps.Caption = "Switch to Unit 3 "
                CType(Me.UltraToolbarsManager1.Tools("sbtnUnit4"), Infragistics.Win.UltraWinToolbars.StateButtonTool).SharedProps.Caption = "Switch to Unit 4 "
                fraCh1.Text = "Channel &1"
                fraCh2.Text = "Channel &2"

            Else
                ' All four faces and pressed colours are reset to AliceBlue first. Only the
                ' selected button's pressed colour is then raised to Lime, so a previously
                ' selected unit loses its Lime without being tracked separately.
                btnU1.FaceColor = Color.AliceBlue
                btnU2.FaceColor = Color.AliceBlue
                btnU3.FaceColor = Color.AliceBlue
                btnU4.FaceColor = Color.AliceBlue

                btnU1.PressedColor = Color.AliceBlue
                btnU2.PressedColor = Color.AliceBlue
                btnU3.PressedColor = Color.AliceBlue
                btnU4.PressedColor = Color.AliceBlue
                ' m_btnUx is indexed by the same 0-based number the Select below uses. If
                ' iSelectedUnit is not a valid index of this array, the exception raised here goes
                ' to the Catch before any Select branch runs.
                m_btnUx(iSelectedUnit).PressedColor = Color.Lime

                ' Each case sets exactly one of the four on-form buttons, tooltips, toolbar state
                ' buttons and toolbar captions to the selected form, and the other three to the
                ' "Switch to" form. Editing one case means editing the same four groups in the
                ' others.
                Select Case iSelectedUnit
                    Case 0
                        btnU1.Checked = True
                        btnU2.Checked = False
                        btnU3.Checked = False
                        btnU4.Checked = False

                        ToolTip1.SetToolTip(btnU1, "Unit 1 is Selected ")
                        ToolTip1.SetToolTip(btnU2, "Switch to Unit 2 ")
                        ToolTip1.SetToolTip(btnU3, "Switch to Unit 3 ")
                        ToolTip1.SetToolTip(btnU4, "Switch to Unit 4 ")

                        fraCh1.Text = "Unit 1 (Channel &1)"
                        fraCh2.Text = "Unit 1 (Channel &2)"
                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit1"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = True
                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit2"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = False
                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit3"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = False
                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit4"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = False

                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit1"), Infragistics.Win.UltraWinToolbars.StateButtonTool).SharedProps.AppearancesSmall.Appearance.Image = ImageList1.Images(18)
                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit2"), Infragistics.Win.UltraWinToolbars.StateButtonTool).SharedProps.AppearancesSmall.Appearance.Image = ImageList1.Images(23)
                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit3"), Infragistics.Win.UltraWinToolbars.StateButtonTool).SharedProps.AppearancesSmall.Appearance.Image = imageList1.Images.Item(24)
                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit4"), Infragistics.Win.UltraWinToolbars.StateButtonTool).SharedProps.AppearancesSmall.Appearance.Image = imageList1.Images.Item(25)

                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit1"), Infragistics.Win.UltraWinToolbars.StateButtonTool).SharedProps.Caption = "Unit 1 is Selected "
                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit2"), Infragistics.Win.UltraWinToolbars.StateButtonTool).SharedProps.Caption = "Switch to Unit 2 "
                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit3"), Infragistics.Win.UltraWinToolbars.StateButtonTool).SharedProps.Caption = "Switch to Unit 3 "
                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit4"), Infragistics.Win.UltraWinToolbars.StateButtonTool).SharedProps.Caption = "Switch to Unit 4 "
                        fraCh1.Text = "Unit 1 (Channel &1)"
                        fraCh2.Text = "Unit 1 (Channel &2)"
                    ' Index 1 is unit 2. Following the image pattern, sbtnUnit1 gets 22, sbtnUnit2
                    ' gets 19, and units 3 and 4 keep 24 and 25.
                    Case 1
                        btnU1.Checked = False
                        btnU2.Checked = True
                        btnU3.Checked = False
                        btnU4.Checked = False
                        ToolTip1.SetToolTip(btnU1, "Switch to Unit 1 ")
                        ToolTip1.SetToolTip(btnU2, "Unit 2 is Selected ")
                        ToolTip1.SetToolTip(btnU3, "Switch to Unit 3 ")
                        ToolTip1.SetToolTip(btnU4, "Switch to Unit 4 ")

                        fraCh1.Text = "Unit 2 (Channel &1)"
                        fraCh2.Text = "Unit 2 (Channel &2)"
                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit1"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = False
                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit2"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = True
                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit3"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = False
                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit4"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = False

                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit1"), Infragistics.Win.UltraWinToolbars.StateButtonTool).SharedProps.AppearancesSmall.Appearance.Image = ImageList1.Images(22)
                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit2"), Infragistics.Win.UltraWinToolbars.StateButtonTool).SharedProps.AppearancesSmall.Appearance.Image = ImageList1.Images(19)
                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit3"), Infragistics.Win.UltraWinToolbars.StateButtonTool).SharedProps.AppearancesSmall.Appearance.Image = imageList1.Images.Item(24)
                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit4"), Infragistics.Win.UltraWinToolbars.StateButtonTool).SharedProps.AppearancesSmall.Appearance.Image = imageList1.Images.Item(25)

                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit1"), Infragistics.Win.UltraWinToolbars.StateButtonTool).SharedProps.Caption = "Switch to Unit 1 "
                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit2"), Infragistics.Win.UltraWinToolbars.StateButtonTool).SharedProps.Caption = "Unit 2 is Selected "
                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit3"), Infragistics.Win.UltraWinToolbars.StateButtonTool).SharedProps.Caption = "Switch to Unit 3 "
                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit4"), Infragistics.Win.UltraWinToolbars.StateButtonTool).SharedProps.Caption = "Switch to Unit 4 "

                        fraCh1.Text = "Unit 2 (Channel &1)"
                        fraCh2.Text = "Unit 2 (Channel &2)"

                    ' Index 2 is unit 3, so sbtnUnit3 takes image 20, while units 1, 2 and 4 take
                    ' 22, 23 and 25.
                    Case 2
                        btnU1.Checked = False
                        btnU2.Checked = False
                        btnU3.Checked = True
                        btnU4.Checked = False

                        ToolTip1.SetToolTip(btnU1, "Switch to Unit 1 ")
                        ToolTip1.SetToolTip(btnU2, "Switch to Unit 2 ")
                        ToolTip1.SetToolTip(btnU3, "Unit 3 is Selected ")
                        ToolTip1.SetToolTip(btnU4, "Switch to Unit 4 ")

                        fraCh1.Text = "Unit 3 (Channel &1)"
                        fraCh2.Text = "Unit 3 (Channel &2)"
                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit1"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = False
                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit2"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = False
                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit3"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = True
                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit4"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = False

                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit1"), Infragistics.Win.UltraWinToolbars.StateButtonTool).SharedProps.AppearancesSmall.Appearance.Image = ImageList1.Images(22)
                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit2"), Infragistics.Win.UltraWinToolbars.StateButtonTool).SharedProps.AppearancesSmall.Appearance.Image = ImageList1.Images(23)
                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit3"), Infragistics.Win.UltraWinToolbars.StateButtonTool).SharedProps.AppearancesSmall.Appearance.Image = imageList1.Images.Item(20)
                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit4"), Infragistics.Win.UltraWinToolbars.StateButtonTool).SharedProps.AppearancesSmall.Appearance.Image = imageList1.Images.Item(25)

                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit1"), Infragistics.Win.UltraWinToolbars.StateButtonTool).SharedProps.Caption = "Switch to Unit 1 "
                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit2"), Infragistics.Win.UltraWinToolbars.StateButtonTool).SharedProps.Caption = "Switch to Unit 2 "
                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit3"), Infragistics.Win.UltraWinToolbars.StateButtonTool).SharedProps.Caption = "Unit 3 is Selected "
                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit4"), Infragistics.Win.UltraWinToolbars.StateButtonTool).SharedProps.Caption = "Switch to Unit 4 "

                        fraCh1.Text = "Unit 3 (Channel &1)"
                        fraCh2.Text = "Unit 3 (Channel &2)"

                    ' Index 3 is unit 4, so sbtnUnit4 takes image 21, while the other three units
                    ' take 22, 23 and 24.
                    Case 3
                        btnU1.Checked = False
                        btnU2.Checked = False
                        btnU3.Checked = False
                        btnU4.Checked = True

                        ToolTip1.SetToolTip(btnU1, "Switch to Unit 1 ")
                        ToolTip1.SetToolTip(btnU2, "Switch to Unit 2 ")
                        ToolTip1.SetToolTip(btnU3, "Switch to Unit 3 ")
                        ToolTip1.SetToolTip(btnU4, "Unit 4 is Selected ")

                        fraCh1.Text = "Unit 4 (Channel &1)"
                        fraCh2.Text = "Unit 4 (Channel &2)"
                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit1"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = False
                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit2"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = False
                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit3"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = False
                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit4"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = True

                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit1"), Infragistics.Win.UltraWinToolbars.StateButtonTool).SharedProps.AppearancesSmall.Appearance.Image = ImageList1.Images(22)
                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit2"), Infragistics.Win.UltraWinToolbars.StateButtonTool).SharedProps.AppearancesSmall.Appearance.Image = ImageList1.Images(23)
                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit3"), Infragistics.Win.UltraWinToolbars.StateButtonTool).SharedProps.AppearancesSmall.Appearance.Image = imageList1.Images.Item(24)
                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit4"), Infragistics.Win.UltraWinToolbars.StateButtonTool).SharedProps.AppearancesSmall.Appearance.Image = imageList1.Images.Item(21)

                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit1"), Infragistics.Win.UltraWinToolbars.StateButtonTool).SharedProps.Caption = "Switch to Unit 1 "
                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit2"), Infragistics.Win.UltraWinToolbars.StateButtonTool).SharedProps.Caption = "Switch to Unit 2 "
                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit3"), Infragistics.Win.UltraWinToolbars.StateButtonTool).SharedProps.Caption = "Switch to Unit 3 "
                        CType(Me.UltraToolbarsManager1.Tools("sbtnUnit4"), Infragistics.Win.UltraWinToolbars.StateButtonTool).SharedProps.Caption = "Unit 4 is Selected "

                        fraCh1.Text = "Unit 4 (Channel &1)"
                        fraCh2.Text = "Unit 4 (Channel &2)"
                    ' Any other index reaches this message only when m_btnUx above accepted it
                    ' without throwing. No button, caption or frame is changed in that case.
                    Case Else
                        MessageBox.Show("this instrumentdoes not exist")
                End Select
            End If
            ' The playback label is refreshed after either branch, including the single-unit
            ' branch and the unknown-index message.
            refreshPlaybackLabel()
            'START - Bug 1313
            If CurrentView = ViewTypes.DEEView OrElse CurrentView = ViewTypes.SystemsSummaryView Then
                btnU1.FaceColor = Color.Yellow
                btnU2.FaceColor = Color.Yellow
                btnU3.FaceColor = Color.Yellow
                btnU4.FaceColor = Color.Yellow
                ' SharedProps is reached here without the CType cast used earlier. The image is
                ' set through the tool's shared properties either way.
                Me.UltraToolbarsManager1.Tools("sbtnUnit1").SharedProps.AppearancesSmall.Appearance.Image = ImageList1.Images(18)
                Me.UltraToolbarsManager1.Tools("sbtnUnit2").SharedProps.AppearancesSmall.Appearance.Image = ImageList1.Images(19)
                Me.UltraToolbarsManager1.Tools("sbtnUnit3").SharedProps.AppearancesSmall.Appearance.Image = ImageList1.Images(20)
                Me.UltraToolbarsManager1.Tools("sbtnUnit4").SharedProps.AppearancesSmall.Appearance.Image = ImageList1.Images(21)
            End If
            'END - Bug 1313

        Catch e As Exception
            ' The error is shown to the user and not rethrown, so the caller (SwitchUnit) carries
            ' on to RefreshView even if this method failed. The Finally still re-enables
            ' StateChanged.
            MessageBox.Show("Error in frmMain.UnitSelectedChanged" & vbCrLf & e.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            UltraToolbarsManager1.EventManager.SetEnabled(Infragistics.Win.UltraWinToolbars.ToolbarEventIds.StateChanged, True)
        End Try
    End Sub

    ''' <summary>
    ''' A unit button was clicked (tool bar sbtnUnitN, on-form btnUN); iUnit is 0-based. Only the
    ''' configured units can be selected.
    ''' </summary>
    Private Sub sbtnUnitClicked(ByVal iUnit As Integer)
        ' The index is 0-based, so with NumberOfUnits = 2, for example, only 0 and 1 get through
        ' and 2 or 3 are silently ignored. This check is also what keeps SwitchUnit and
        ' UnitSelectedChanged from being reached with an out-of-range unit through this path.
        If iUnit < 0 OrElse iUnit >= NumberOfUnits Then Exit Sub
        SwitchUnit(iUnit)
    End Sub

    ''' <summary>
    ''' Makes iUnit (0-based) the unit that the API, the real-time threads and this window work on,
    ''' then redraws the channel frames, the status bar, the unit buttons and the view for it. The
    ''' player view is the unit's own form, so RefreshView swaps it.
    ''' </summary>
    Private Sub SwitchUnit(ByVal iUnit As Integer)
        ' Both unit numbers are assigned before any refresh, so every redraw that follows runs
        ' after the API interface and the hardware manager have been switched to the new unit.
        m_APIInterface.UnitNum = iUnit
        m_HardwareManager.CurrentUnitNumber = iUnit
        ' The channel frames, the channel 2 frame state and the status bar are refreshed before
        ' UnitSelectedChanged. The frame captions that UnitSelectedChanged writes are therefore
        ' set after refreshCh1Frame and refreshCh2Frame have run.
        refreshCh1Frame()
        refreshCh2Frame()
        Chan2FrameState()
        refreshStatusBar()
        UnitSelectedChanged(iUnit)
        ' RefreshView comes last, after all the button and caption updates, so the view is redrawn
        ' for the unit that every control now shows.
        RefreshView()
    End Sub

    ''' <summary>
    ''' Entry point for other code in the assembly to change the selected unit. It goes through
    ''' sbtnUnitClicked, so the same range check against NumberOfUnits applies. It does nothing at
    ''' all while IsMainFormOpen is false.
    ''' </summary>
    Friend Sub UnitSelectedChanged_FromOutside(ByVal SelectedUnit As Integer)

        ' Without this check a call made while the main form is not open would still run
        ' SwitchUnit and touch the form's controls. With it, such a call is dropped and nothing is
        ' queued for later.
        If IsMainFormOpen Then
            sbtnUnitClicked(SelectedUnit)
        End If

    End Sub
#End Region
End Class
