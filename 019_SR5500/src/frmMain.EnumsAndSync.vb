' Holds the main form's enums for views, log forms, playback mode and player button images, plus
' the unit-button Leave handler and the menu action that switches all units between synchronized
' and unsynchronized. SyncAfterConnection records the current sync state. Each toggle calls the
' hardware manager and relabels the "MenuExecuteSync" tool so it offers the opposite action.
' UILock is held for the duration of the switch and released in Finally.
Option Strict Off
Option Explicit On

Imports Miroria.TASCommunications
Imports ChartFX.WinForms


Imports System.Drawing.Imaging
Imports System.Math

Imports MiroriaConstants.GeneralConstants
Imports MiroriaConstants.VwrDBConstants

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Vars, properties, and Enums"

#Region "Form ViewTypes"
    Public Enum ViewTypes : None : TableView : PlayerView : InterferenceEditor : DEEView : SecretView : SystemModeView : SystemsSummaryView : End Enum
#End Region


#Region "Logging Related Enums and Player Related Enums"
    Private Enum LogForm_Type : TraceLog : CommLog : TraceLogAllUnits : CommLogAllUnits : TraceLogAllUnitsDefaultLocation : CommLogAllUnitsDefaultLocation : End Enum
#End Region

#Region "Playback related enums and properties "


    Public Enum PlayerMode
        None
        Playing
        Paused
        Stopped
    End Enum

    ''' <summary>
    ''' Values are implicit, 0 through 8, and match positions in the button image list, so
    ''' reordering members shifts which image each one picks.
    ''' </summary>
    Private Enum PlayerButtonImageIndex

        CyanPlayButton ' 0
        GreenPlayButton ' 1
        CyanPauseButton ' 2
        YellowPauseButton ' 3
        CyanStopButton ' 4
        RedStopButton ' 5
        GrayPlayButton                       ' 6
        GrayPauseButton                      ' 7
        GrayStopButton                       ' 8
    End Enum

    Private Enum PlayerButtons
        None
        PlayButton
        PauseButton
        StopButton
    End Enum

    ''' <summary>
    ''' The images setLockPlayer gives the player buttons, by their index in ImageList2.
    ''' </summary>
    Private Enum ButtonImages
        ''' <summary>
        ''' Maps each button state to a colour index so callers pick images by role; the state names
        ''' are paired with the colours exactly as listed here.
        ''' </summary>
        Play = PlayerButtonImageIndex.CyanPlayButton
        PlayDown = PlayerButtonImageIndex.GreenPlayButton
        PlayLocked = PlayerButtonImageIndex.GrayPlayButton
        PauseUpEnabled = PlayerButtonImageIndex.CyanPauseButton
        PauseDown = PlayerButtonImageIndex.YellowPauseButton
        PauseLocked = PlayerButtonImageIndex.GrayPauseButton
        StopDownEnabled = PlayerButtonImageIndex.CyanStopButton
        StopUpEnabled = PlayerButtonImageIndex.RedStopButton
        StopLocked = PlayerButtonImageIndex.GrayStopButton
    End Enum

    ''' <summary>
    ''' The two channels of a unit, as the test assistant's CarrierFreq indexes them.
    ''' </summary>
    Private Enum RFChan
        ChannelL = 0
        ChannelH = 1
    End Enum


#End Region

#End Region

#Region "btnU_Leave Click Sub "
    Private Sub btnU1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnU1.Leave
        ' Runs only while m_bActive is set: it inverts the checked state of all four unit buttons,
        ' reports the API's current unit number, then clears the flag so a later Leave does
        ' nothing until it is set again.
        If m_bActive = True Then
            btnU1.Checked = Not btnU1.Checked
            btnU2.Checked = Not btnU2.Checked
            btnU3.Checked = Not btnU3.Checked
            btnU4.Checked = Not btnU4.Checked
            UnitSelectedChanged(m_APIInterface.UnitNum)
            m_bActive = False
        End If

    End Sub


#End Region

#Region "Synchronization methods and properties "
    '------------
    Private Sub SyncUnsyncUnits()
        Try
            ' Set before touching the menu or hardware; the Finally block clears it even when the
            ' sync call throws.
            UILock = True
            ' When units are synced, this call unsyncs them and switches the menu to image 28 with
            ' a "Synchronize" caption; otherwise it syncs and shows image 27 with an
            ' "Unsynchronize" caption.
            If SyncAfterConnection = True Then
                UltraToolbarsManager1.Tools("MenuExecuteSync").SharedProps.AppearancesSmall.Appearance.Image = _
                    ImageList1.Images(28)
                UltraToolbarsManager1.Tools("MenuExecuteSync").SharedProps.Caption = "Synchronize all units"
                m_HardwareManager.PerformUnsync()
                ' The flag flips only after the hardware call returns, so an exception leaves it
                ' at its previous value.
                SyncAfterConnection = False
            Else
                UltraToolbarsManager1.Tools("MenuExecuteSync").SharedProps.AppearancesSmall.Appearance.Image = _
                    ImageList1.Images(27)
                UltraToolbarsManager1.Tools("MenuExecuteSync").SharedProps.Caption = "Unsynchronize all units"
                m_HardwareManager.PerformSync()
                SyncAfterConnection = True
            End If

        Catch ex As Exception
            ' The whole exception text, including its stack trace, goes straight to the user in a
            ' message box.
            MessageBox.Show(ex.ToString)

        Finally
            UILock = False
        End Try


    End Sub


    Private Sub lblSync_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblSync.Click
    End Sub
#End Region

#Region "Toolbar event handlers"
    Private Sub UltraToolbarsManager1_ToolDoubleClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolEventArgs) Handles UltraToolbarsManager1.ToolDoubleClick
    End Sub
#End Region

#Region "Debug Code"
    Private Sub Button1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Reports in a message box whether the API's suite correlation is currently valid.
        MsgBox("Suite correlation valid = " & m_APIInterface.API.SuiteCorrelation.IsSuiteCorrValid.ToString)
    End Sub
#End Region

End Class
