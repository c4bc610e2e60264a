#Region " Option Statements "

Option Strict On
Option Explicit On

#End Region

#Region " Imports statements "

Imports System
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Windows.Forms
Imports System.Drawing

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinDock
Imports Infragistics.Win.UltraWinListBar
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinStatusBar
Imports Infragistics.Shared

Imports Miroria.TASCommunications

#End Region

#Region " Main Form Class "


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Window Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart2()

        Dim MenuFile As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("MenuFile")
        Dim MenuFileNew As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuFileNew")
        Dim MenuFileOpen As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuFileOpen")
        Dim MenuFileSave As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuFileSave")
        Dim MenuFileSaveAs As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuFileSaveAs")
        Dim MenuFileExit As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuFileExit")
        Dim menuRecentFile1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("menuRecentFile1")
        Dim menuRecentFile2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("menuRecentFile2")
        Dim menuRecentFile3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("menuRecentFile3")
        Dim menuRecentFile4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("menuRecentFile4")
        Dim menuRecentFile5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("menuRecentFile5")
        Dim menuRecentFile6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("menuRecentFile6")
        Dim menuRecentFile7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("menuRecentFile7")
        Dim menuRecentFile8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("menuRecentFile8")
        Dim menuRecentFile9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("menuRecentFile9")
        Dim MenuView As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("MenuView")
        Dim MenuViewTable As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuViewTable")
        Dim MenuViewPlayer As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuViewPlayer")
        Dim MenuViewInterference As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuViewInterference")
        Dim MenuViewDEE As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuViewDEE")
        Dim MenuViewInstrumentMode As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuViewInstrumentMode")
        Dim MenuViewSummaryMode As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuViewSummaryMode")
        Dim SetToDefaultSize As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SetToDefaultSize")
        Dim MenuViewToolbars As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("MenuViewToolbars")
        Dim MenuConfiguration As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("MenuConfiguration")
        Dim MenuConfigSystem As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuConfigSystem")
        Dim MenuConfigCommOpts As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuConfigCommOpts")
        Dim MenuToolsPowerMeterParams As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuToolsPowerMeterParams")
        Dim MenuToolsTableFormat As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuToolsTableFormat")
        Dim MenuConfigCorrCoefUnits As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuConfigCorrCoefUnits")
        Dim MenuCableLoss As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuCableLoss")
        Dim menuSoftwareOptions As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("menuSoftwareOptions")
        Dim menuInstrumentOptions As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("menuInstrumentOptions")
        Dim MenuExecute As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("MenuExecute")
        Dim MenuExecuteConnect As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuExecuteConnect")
        Dim MenuExecuteSync As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuExecuteSync")
        Dim MenuExecutePlay As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuExecutePlay")
        Dim MenuExecutePause As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuExecutePause")
        Dim MenuExecuteStop As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuExecuteStop")
        Dim MenuTools As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("MenuTools")
        Dim MenuToolsTestAssistant As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuToolsTestAssistant")
        Dim ClientAPIFrontPanel As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ClientAPIFrontPanel")
        Dim MenuHelp As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("MenuHelp")
        Dim MenuHelpContents As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuHelpContents")
        Dim MenuHelpAbout As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuHelpAbout")
        Dim btnHardwareInfo As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("btnHardwareInfo")
        Dim MenuToolsPassword As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuToolsPassword")
        Dim MenuFileUpgrade As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuFileUpgrade")
        Dim MenuFileNew1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuFileNew")
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim MenuFileOpen1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuFileOpen")
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim MenuFileSave1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuFileSave")
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim MenuFileSaveAs1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuFileSaveAs")
        Dim MenuFileExit1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuFileExit")
        Dim MenuViewTable1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuViewTable")
        Dim MenuViewPlayer1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuViewPlayer")
        Dim MenuConfigCommOpts1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuConfigCommOpts")
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim MenuToolsTableFormat1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuToolsTableFormat")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim MenuToolsTestAssistant1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuToolsTestAssistant")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim MenuHelpContents1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuHelpContents")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim MenuHelpAbout1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuHelpAbout")
        Dim MenuConfigSystem1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuConfigSystem")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim MenuViewToolbars1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("MenuViewToolbars")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim MenuViewToolbarsMain As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("MenuViewToolbarsMain", "")
        Dim MenuViewToolbarsViews As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("MenuViewToolbarsViews", "")
        Dim MenuViewToolbarsChannels As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("MenuViewToolbarsChannels", "")
        Dim MenuViewToolbarsPlaybackControls As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("MenuViewToolbarsPlaybackControls", "")
        Dim MenuViewToolbarsMain1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("MenuViewToolbarsMain", "")
        Dim MenuViewToolbarsViews1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("MenuViewToolbarsViews", "")
        Dim MenuViewToolbarsChannels1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("MenuViewToolbarsChannels", "")
        Dim MenuViewToolbarsPlaybackControls1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("MenuViewToolbarsPlaybackControls", "")
        Dim MenuExecuteConnect1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuExecuteConnect")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim MenuDebug As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("MenuDebug")
        Dim APIFrontPanel As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("APIFrontPanel")
        Dim CommLog As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CommLog")
        Dim DriverTrace As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("DriverTrace")
        Dim MenuDebugASAWarning As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("MenuDebugASAWarning")
        Dim MenuDebugActiveAllASAWarning As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugActiveAllASAWarning")
        Dim MenuFileNewUnit As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuFileNewUnit")
        Dim DebugMenuMultiMeasurement As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DebugMenuMultiMeasurement")
        Dim MenuDebugUpgradeUnits As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugUpgradeUnits")
        Dim MenuDebugIF_RFSetup As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugIF_RFSetup")
        Dim DebugMenuDebugFlag As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DebugMenuDebugFlag")
        Dim MenuDebugRTTread As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugRTTread")
        Dim MenuDebugConnectSeries As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugConnectSeries")
        Dim MenuDebugCorrCoef2Unit4Ch As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugCorrCoef2Unit4Ch")
        Dim MenuToolsPowerMeterParams1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuToolsPowerMeterParams")
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim menuRecentFile10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("menuRecentFile1")
        Dim menuRecentFile11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("menuRecentFile2")
        Dim menuRecentFile12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("menuRecentFile3")
        Dim menuRecentFile13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("menuRecentFile4")
        Dim menuRecentFile14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("menuRecentFile5")
        Dim menuRecentFile15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("menuRecentFile6")
        Dim menuRecentFile16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("menuRecentFile7")
        Dim menuRecentFile17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("menuRecentFile8")
        Dim menuRecentFile18 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("menuRecentFile9")
        Dim MenuFileUpgrade1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuFileUpgrade")
        Dim menuSoftwareOptions1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("menuSoftwareOptions")
        Dim menuInstrumentOptions1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("menuInstrumentOptions")
        Dim MenuToolsPassword1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuToolsPassword")
        Dim MenuViewInterference1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuViewInterference")
        Dim MenuViewDEE1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuViewDEE")
        Dim MenuExecutePlay1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuExecutePlay")
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim MenuExecutePause1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuExecutePause")
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim MenuExecuteStop1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuExecuteStop")
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim MenuCableLoss1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuCableLoss")
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim MenuViewInstrumentMode1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuViewInstrumentMode")
        Dim ClientAPIFrontPanel1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ClientAPIFrontPanel")
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim lblSelectedUnit As Infragistics.Win.UltraWinToolbars.LabelTool = New Infragistics.Win.UltraWinToolbars.LabelTool("lblSelectedUnit")
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim sbtnUnit1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("sbtnUnit1", "")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim sbtnUnit2 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("sbtnUnit2", "")
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim sbtnUnit3 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("sbtnUnit3", "")
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim sbtnUnit4 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("sbtnUnit4", "")
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim btnHardwareInfo1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("btnHardwareInfo")
        Dim MenuDebugDriverTraceUnit3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugDriverTraceUnit3")
        Dim MenuDebugDriverTraceUnit4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugDriverTraceUnit4")
        Dim MenuDebugDriverTraceUnit2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugDriverTraceUnit2")
        Dim MenuDebugDriverTraceUnit1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugDriverTraceUnit1")
        Dim MenuDebugCommLogUnit1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugCommLogUnit1")
        Dim MenuDebugCommLogUnit2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugCommLogUnit2")
        Dim MenuDebugCommLogUnit3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugCommLogUnit3")
        Dim MenuDebugCommLogUnit4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugCommLogUnit4")
        Dim MenuDebugAPIFrontPanelUnit1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugAPIFrontPanelUnit1")
        Dim MenuDebugAPIFrontPanelUnit2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugAPIFrontPanelUnit2")
        Dim MenuDebugAPIFrontPanelUnit3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugAPIFrontPanelUnit3")
        Dim MenuDebugAPIFrontPanelUnit4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugAPIFrontPanelUnit4")
        Dim APIFrontPanel1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("APIFrontPanel")
        Dim MenuDebugAPIFrontPanelUnit5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugAPIFrontPanelUnit1")
        Dim MenuDebugAPIFrontPanelUnit6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugAPIFrontPanelUnit2")
        Dim MenuDebugAPIFrontPanelUnit7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugAPIFrontPanelUnit3")
        Dim MenuDebugAPIFrontPanelUnit8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugAPIFrontPanelUnit4")
        Dim CommLog1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("CommLog")
        Dim MenuDebugCommLogUnit5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugCommLogUnit1")
        Dim MenuDebugCommLogUnit6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugCommLogUnit2")
        Dim MenuDebugCommLogUnit7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugCommLogUnit3")
        Dim MenuDebugCommLogUnit8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugCommLogUnit4")
        Dim MenuDebugCommLogAllUnits As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugCommLogAllUnits")
        Dim MenuDebugCommLogAllUnitsDefaultLocation As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugCommLogAllUnitsDefaultLocation")
        Dim DriverTrace1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("DriverTrace")
        Dim MenuDebugDriverTraceUnit5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugDriverTraceUnit1")
        Dim MenuDebugDriverTraceUnit6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugDriverTraceUnit2")
        Dim MenuDebugDriverTraceUnit7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugDriverTraceUnit3")
        Dim MenuDebugDriverTraceUnit8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugDriverTraceUnit4")
        Dim MenuDebugDriverTraceAllUnits As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugDriverTraceAllUnits")
        Dim MenuDebugDriverTraceAllUnitsDefaultLocation As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugDriverTraceAllUnitsDefaultLocation")
        Dim MenuFileNewUnit1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuFileNewUnit")
        Dim MenuDebugDriverTraceAllUnits1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugDriverTraceAllUnits")
        Dim MenuDebugCommLogAllUnits1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugCommLogAllUnits")
        Dim MenuDebugDriverTraceAllUnitsDefaultLocation1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugDriverTraceAllUnitsDefaultLocation")
        Dim MenuDebugCommLogAllUnitsDefaultLocation1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugCommLogAllUnitsDefaultLocation")
        Dim SetToDefaultSize1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SetToDefaultSize")
        Dim Units As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Units")
        Dim sbtnUnit11 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("sbtnUnit1", "")
        Dim sbtnUnit21 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("sbtnUnit2", "")
        Dim sbtnUnit31 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("sbtnUnit3", "")
        Dim sbtnUnit41 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("sbtnUnit4", "")
        Dim MenuDebugASAWarning1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("MenuDebugASAWarning")
        Dim MenuDebugMAC As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("MenuDebugMAC")
        Dim MenuDebugASA As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("MenuDebugASA")
        Dim MenuDebugMAC1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("MenuDebugMAC")
        Dim MenuDebugMACUnit1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugMACUnit1")
        Dim MenuDebugMACUnit2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugMACUnit2")
        Dim MenuDebugMACUnit3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugMACUnit3")
        Dim MenuDebugMACUnit4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugMACUnit4")
        Dim MenuDebugASA1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("MenuDebugASA")
        Dim MenuDebugASAUnit1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugASAUnit1")
        Dim MenuDebugASAUnit2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugASAUnit2")
        Dim MenuDebugASAUnit3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugASAUnit3")
        Dim MenuDebugASAUnit4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugASAUnit4")
        Dim MenuDebugMACUnit5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugMACUnit1")
        Dim MenuDebugMACUnit6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugMACUnit2")
        Dim MenuDebugMACUnit7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugMACUnit3")
        Dim MenuDebugMACUnit8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugMACUnit4")
        Dim MenuDebugASAUnit5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugASAUnit1")
        Dim MenuDebugASAUnit6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugASAUnit2")
        Dim MenuDebugASAUnit7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugASAUnit3")
        Dim MenuDebugASAUnit8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugASAUnit4")
        Dim MenuDebugActiveAllASAWarning1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugActiveAllASAWarning")
        Dim MenuDebugUpgradeUnits1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugUpgradeUnits")
        Dim DebugMenuMultiMeasurement1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DebugMenuMultiMeasurement")
        Dim MenuDebugIF_RFSetup1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugIF_RFSetup")
        Dim DebugMenuDebugFlag1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DebugMenuDebugFlag")
        Dim MenuDebugConnectSeries1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugConnectSeries")
        Dim MenuDebugRTTread1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugRTTread")
        Dim MenuConfigCorrCoefUnits1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuConfigCorrCoefUnits")
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim MenuExecuteSync1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuExecuteSync")
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim MenuDebugCorrCoef2Unit4Ch1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuDebugCorrCoef2Unit4Ch")
        Dim MenuViewSummaryMode1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MenuViewSummaryMode")
        '
        'UltraToolbarsManager1
        '
        MenuFile.SharedProps.Caption = "&File"
        MenuFile.SharedProps.Category = "MainMenu"
        MenuFileExit.InstanceProps.IsFirstInGroup = True
        menuRecentFile1.InstanceProps.IsFirstInGroup = True
        MenuFile.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {MenuFileNew, MenuFileOpen, MenuFileSave, MenuFileSaveAs, MenuFileExit, menuRecentFile1, menuRecentFile2, menuRecentFile3, menuRecentFile4, menuRecentFile5, menuRecentFile6, menuRecentFile7, menuRecentFile8, menuRecentFile9})
        MenuView.SharedProps.Caption = "&View"
        MenuView.SharedProps.Category = "MainMenu"
        SetToDefaultSize.InstanceProps.IsFirstInGroup = True
        MenuViewToolbars.InstanceProps.IsFirstInGroup = True
        MenuView.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {MenuViewTable, MenuViewPlayer, MenuViewInterference, MenuViewDEE, MenuViewInstrumentMode, MenuViewSummaryMode, SetToDefaultSize, MenuViewToolbars})
        MenuConfiguration.SharedProps.Caption = "&Configuration"
        MenuConfiguration.SharedProps.Category = "MainMenu"
        MenuConfigSystem.InstanceProps.IsFirstInGroup = True
        MenuConfigCommOpts.InstanceProps.IsFirstInGroup = True
        MenuToolsPowerMeterParams.InstanceProps.IsFirstInGroup = True
        MenuToolsTableFormat.InstanceProps.IsFirstInGroup = True
        MenuConfigCorrCoefUnits.InstanceProps.IsFirstInGroup = True
        MenuCableLoss.InstanceProps.IsFirstInGroup = True
        menuSoftwareOptions.InstanceProps.IsFirstInGroup = True
        MenuConfiguration.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {MenuConfigSystem, MenuConfigCommOpts, MenuToolsPowerMeterParams, MenuToolsTableFormat, MenuConfigCorrCoefUnits, MenuCableLoss, menuSoftwareOptions, menuInstrumentOptions})
        MenuExecute.SharedProps.Caption = "&Execute"
        MenuExecute.SharedProps.Category = "MainMenu"
        MenuExecuteSync.InstanceProps.IsFirstInGroup = True
        MenuExecutePlay.InstanceProps.IsFirstInGroup = True
        MenuExecute.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {MenuExecuteConnect, MenuExecuteSync, MenuExecutePlay, MenuExecutePause, MenuExecuteStop})
        MenuTools.SharedProps.Caption = "&Tools"
        MenuTools.SharedProps.Category = "MainMenu"
        MenuTools.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {MenuToolsTestAssistant, ClientAPIFrontPanel})
        MenuHelp.SharedProps.Caption = "&Help"
        MenuHelp.SharedProps.Category = "MainMenu"
        btnHardwareInfo.InstanceProps.IsFirstInGroup = True
        MenuToolsPassword.InstanceProps.IsFirstInGroup = True
        MenuFileUpgrade.InstanceProps.IsFirstInGroup = True
        MenuHelp.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {MenuHelpContents, MenuHelpAbout, btnHardwareInfo, MenuToolsPassword, MenuFileUpgrade})
        Appearance16.Image = 0
        MenuFileNew1.SharedProps.AppearancesSmall.Appearance = Appearance16
        MenuFileNew1.SharedProps.Caption = "&New Settings File"
        MenuFileNew1.SharedProps.Category = "FileMenu"
        Appearance17.Image = 1
        MenuFileOpen1.SharedProps.AppearancesSmall.Appearance = Appearance17
        MenuFileOpen1.SharedProps.Caption = "&Open Settings File..."
        MenuFileOpen1.SharedProps.Category = "FileMenu"
        Appearance18.Image = 2
        MenuFileSave1.SharedProps.AppearancesSmall.Appearance = Appearance18
        MenuFileSave1.SharedProps.Caption = "&Save Settings File"
        MenuFileSave1.SharedProps.Category = "FileMenu"
        MenuFileSaveAs1.SharedProps.Caption = "Save Settings &As..."
        MenuFileSaveAs1.SharedProps.Category = "FileMenu"
        MenuFileExit1.SharedProps.Caption = "E&xit"
        MenuFileExit1.SharedProps.Category = "FileMenu"
        MenuViewTable1.SharedProps.Caption = "Channel &Editor"
        MenuViewTable1.SharedProps.Category = "ViewMenu"
        MenuViewPlayer1.SharedProps.Caption = "Channel &Player"
        MenuViewPlayer1.SharedProps.Category = "ViewMenu"
        Appearance19.Image = 4
        MenuConfigCommOpts1.SharedProps.AppearancesSmall.Appearance = Appearance19
        MenuConfigCommOpts1.SharedProps.Caption = "Co&mmunication..."
        MenuConfigCommOpts1.SharedProps.Category = "ConfigMenu"
        MenuConfigCommOpts1.SharedProps.Enabled = False
        MenuConfigCommOpts1.SharedProps.Visible = False
        Appearance1.Image = 8
        MenuToolsTableFormat1.SharedProps.AppearancesSmall.Appearance = Appearance1
        MenuToolsTableFormat1.SharedProps.Caption = "Table &Format..."
        MenuToolsTableFormat1.SharedProps.Category = "ToolsMenu"
        Appearance2.Image = 9
        MenuToolsTestAssistant1.SharedProps.AppearancesSmall.Appearance = Appearance2
        MenuToolsTestAssistant1.SharedProps.Caption = "Test &Assistant..."
        MenuToolsTestAssistant1.SharedProps.Category = "ToolsMenu"
        Appearance3.Image = 10
        MenuHelpContents1.SharedProps.AppearancesSmall.Appearance = Appearance3
        MenuHelpContents1.SharedProps.Caption = "Help &Contents..."
        MenuHelpContents1.SharedProps.Category = "HelpMenu"
        MenuHelpContents1.SharedProps.Visible = False
        MenuHelpAbout1.SharedProps.Caption = "&About SR5500 TestKit..."
        MenuHelpAbout1.SharedProps.Category = "HelpMenu"
        Appearance4.Image = 3
        MenuConfigSystem1.SharedProps.AppearancesSmall.Appearance = Appearance4
        MenuConfigSystem1.SharedProps.Caption = "&System/Communication Setup..."
        MenuConfigSystem1.SharedProps.Category = "ConfigMenu"
        MenuViewToolbars1.DropDownArrowStyle = Infragistics.Win.UltraWinToolbars.DropDownArrowStyle.Segmented
        Appearance5.Image = 5
        MenuViewToolbars1.SharedProps.AppearancesSmall.Appearance = Appearance5
        MenuViewToolbars1.SharedProps.Caption = "Toolbars"
        MenuViewToolbars1.SharedProps.Category = "ViewMenu"
        MenuViewToolbars1.SharedProps.Visible = False
        MenuViewToolbarsMain.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
        MenuViewToolbarsViews.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
        MenuViewToolbarsChannels.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
        MenuViewToolbarsPlaybackControls.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
        MenuViewToolbars1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {MenuViewToolbarsMain, MenuViewToolbarsViews, MenuViewToolbarsChannels, MenuViewToolbarsPlaybackControls})
        MenuViewToolbarsMain1.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
        MenuViewToolbarsMain1.SharedProps.Caption = "Main Toolbar"
        MenuViewToolbarsMain1.SharedProps.Category = "ViewToolbarsMenu"
        MenuViewToolbarsViews1.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
        MenuViewToolbarsViews1.SharedProps.Caption = "Views Toolbar"
        MenuViewToolbarsViews1.SharedProps.Category = "ViewToolbarsMenu"
        MenuViewToolbarsChannels1.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
        MenuViewToolbarsChannels1.SharedProps.Caption = "Channels Toolbar"
        MenuViewToolbarsChannels1.SharedProps.Category = "ViewToolbarsMenu"
        MenuViewToolbarsPlaybackControls1.MenuDisplayStyle = Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle.DisplayCheckmark
        MenuViewToolbarsPlaybackControls1.SharedProps.Caption = "Playback Controls Toolbar"
        MenuViewToolbarsPlaybackControls1.SharedProps.Category = "ViewToolbarsMenu"
        Appearance6.Image = 11
        MenuExecuteConnect1.SharedProps.AppearancesSmall.Appearance = Appearance6
        MenuExecuteConnect1.SharedProps.Caption = "&Connect to SR5500"
        MenuExecuteConnect1.SharedProps.Category = "MenuExecute"
        MenuDebug.SharedProps.Caption = "&Debug"
        MenuDebug.SharedProps.Category = "DebugMenu"
        MenuDebug.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {APIFrontPanel, CommLog, DriverTrace, MenuDebugASAWarning, MenuDebugActiveAllASAWarning, MenuFileNewUnit, DebugMenuMultiMeasurement, MenuDebugUpgradeUnits, MenuDebugIF_RFSetup, DebugMenuDebugFlag, MenuDebugRTTread, MenuDebugConnectSeries, MenuDebugCorrCoef2Unit4Ch})
        Appearance20.Image = 13
        MenuToolsPowerMeterParams1.SharedProps.AppearancesSmall.Appearance = Appearance20
        MenuToolsPowerMeterParams1.SharedProps.Caption = "&Power Meter Parameters..."
        MenuToolsPowerMeterParams1.SharedProps.Category = "ConfigMenu"
        menuRecentFile10.SharedProps.Caption = "Recent File 1"
        menuRecentFile10.SharedProps.Category = "FileMenu"
        menuRecentFile10.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        menuRecentFile11.SharedProps.Caption = "Recent File 2"
        menuRecentFile11.SharedProps.Category = "FileMenu"
        menuRecentFile12.SharedProps.Caption = "Recent File 3"
        menuRecentFile12.SharedProps.Category = "FileMenu"
        menuRecentFile13.SharedProps.Caption = "Recent File 4"
        menuRecentFile13.SharedProps.Category = "FileMenu"
        menuRecentFile14.SharedProps.Caption = "Recent File 5"
        menuRecentFile14.SharedProps.Category = "FileMenu"
        menuRecentFile15.SharedProps.Caption = "Recent File 6"
        menuRecentFile15.SharedProps.Category = "FileMenu"
        menuRecentFile16.SharedProps.Caption = "Recent File 7"
        menuRecentFile16.SharedProps.Category = "FileMenu"
        menuRecentFile17.SharedProps.Caption = "Recent File 8"
        menuRecentFile17.SharedProps.Category = "FileMenu"
        menuRecentFile18.SharedProps.Caption = "Recent File 9"
        menuRecentFile18.SharedProps.Category = "FileMenu"
        MenuFileUpgrade1.SharedProps.Caption = "&Firmware Upgrade..."
        MenuFileUpgrade1.SharedProps.Category = "HelpMenu"
        menuSoftwareOptions1.SharedProps.Caption = "&Software Options ... "
        menuSoftwareOptions1.SharedProps.Category = "ConfigMenu"
        menuSoftwareOptions1.SharedProps.Visible = False
        menuInstrumentOptions1.SharedProps.Caption = "&Instrument Options ..."
        menuInstrumentOptions1.SharedProps.Category = "ConfigMenu"
        menuInstrumentOptions1.SharedProps.Enabled = False
        menuInstrumentOptions1.SharedProps.Visible = False
        MenuToolsPassword1.SharedProps.Caption = "&Password Utility..."
        MenuToolsPassword1.SharedProps.Category = "HelpMenu"
        MenuViewInterference1.SharedProps.Caption = "I&nterference Editor"
        MenuViewInterference1.SharedProps.Category = "ViewMenu"
        MenuViewDEE1.SharedProps.Caption = "&DEE"
        MenuViewDEE1.SharedProps.Category = "ViewMenu"
        Appearance7.Image = 14
        MenuExecutePlay1.SharedProps.AppearancesSmall.Appearance = Appearance7
        MenuExecutePlay1.SharedProps.Caption = "&Play"
        MenuExecutePlay1.SharedProps.Category = "MenuExecute"
        Appearance8.Image = 15
        MenuExecutePause1.SharedProps.AppearancesSmall.Appearance = Appearance8
        MenuExecutePause1.SharedProps.Caption = "Pa&use"
        MenuExecutePause1.SharedProps.Category = "MenuExecute"
        Appearance9.Image = 16
        MenuExecuteStop1.SharedProps.AppearancesSmall.Appearance = Appearance9
        MenuExecuteStop1.SharedProps.Caption = "&Stop"
        MenuExecuteStop1.SharedProps.Category = "MenuExecute"
        Appearance10.Image = 17
        MenuCableLoss1.SharedProps.AppearancesSmall.Appearance = Appearance10
        MenuCableLoss1.SharedProps.Caption = "&Cable Loss"
        MenuCableLoss1.SharedProps.Category = "ConfigMenu"
        MenuCableLoss1.SharedProps.CustomizerCaption = "Cable Loss"
        MenuCableLoss1.SharedProps.Enabled = False
        MenuCableLoss1.SharedProps.Visible = False
        MenuViewInstrumentMode1.SharedProps.Caption = "&Instrument Setup"
        MenuViewInstrumentMode1.SharedProps.Category = "ViewMenu"
        MenuViewInstrumentMode1.SharedProps.CustomizerCaption = "&Instrument Mode"
        Appearance11.Image = 6
        ClientAPIFrontPanel1.SharedProps.AppearancesSmall.Appearance = Appearance11
        ClientAPIFrontPanel1.SharedProps.Caption = "API &Front Panel "
        ClientAPIFrontPanel1.SharedProps.Category = "ToolsMenu"
        ClientAPIFrontPanel1.SharedProps.Enabled = False
        ClientAPIFrontPanel1.SharedProps.Visible = False
        Appearance12.BorderColor3DBase = System.Drawing.Color.White
        Appearance12.FontData.Bold = Infragistics.Win.DefaultableBoolean.[True]
        Appearance12.ForeColor = System.Drawing.Color.Blue
        lblSelectedUnit.SharedProps.AppearancesSmall.Appearance = Appearance12
        lblSelectedUnit.SharedProps.Caption = "Selected &Unit :"
        lblSelectedUnit.SharedProps.Category = "Units"
        lblSelectedUnit.SharedProps.CustomizerCaption = "Selected Unit"
        sbtnUnit1.Checked = True
        Appearance13.Image = 18
        sbtnUnit1.SharedProps.AppearancesSmall.Appearance = Appearance13
        sbtnUnit1.SharedProps.Caption = "Switch to Unit 1"
        sbtnUnit1.SharedProps.Category = "Units"
        sbtnUnit1.SharedProps.CustomizerCaption = "Unit1"
        Appearance14.Image = 23
        sbtnUnit2.SharedProps.AppearancesSmall.Appearance = Appearance14
        sbtnUnit2.SharedProps.Caption = "Switch to Unit 2"
        sbtnUnit2.SharedProps.Category = "Units"
        sbtnUnit2.SharedProps.CustomizerCaption = "Unit2"
        Appearance15.Image = 24
        sbtnUnit3.SharedProps.AppearancesSmall.Appearance = Appearance15
        sbtnUnit3.SharedProps.Caption = "Switch to Unit 3"
        sbtnUnit3.SharedProps.Category = "Units"
        sbtnUnit3.SharedProps.CustomizerCaption = "Unit3"
        Appearance21.Image = 25
        sbtnUnit4.SharedProps.AppearancesSmall.Appearance = Appearance21
        sbtnUnit4.SharedProps.Caption = "Switch to Unit 4"
        sbtnUnit4.SharedProps.Category = "Units"
        sbtnUnit4.SharedProps.CustomizerCaption = "Unit4"
        btnHardwareInfo1.SharedProps.Caption = "&Hardware Information..."
        btnHardwareInfo1.SharedProps.Category = "HelpMenu"
        btnHardwareInfo1.SharedProps.CustomizerCaption = "Hardware Information"
        MenuDebugDriverTraceUnit3.SharedProps.Caption = "Driver Trace Unit 3"
        MenuDebugDriverTraceUnit3.SharedProps.Category = "DebugMenu"
        MenuDebugDriverTraceUnit3.SharedProps.CustomizerCaption = "Driver Trace Unit 3"
        MenuDebugDriverTraceUnit4.SharedProps.Caption = "Driver Trace Unit 4"
        MenuDebugDriverTraceUnit4.SharedProps.Category = "DebugMenu"
        MenuDebugDriverTraceUnit4.SharedProps.CustomizerCaption = "Driver Trace Unit 4"
        MenuDebugDriverTraceUnit2.SharedProps.Caption = "Driver Trace Unit 2"
        MenuDebugDriverTraceUnit2.SharedProps.Category = "DebugMenu"
        MenuDebugDriverTraceUnit2.SharedProps.CustomizerCaption = "Driver Trace Unit 2"
        MenuDebugDriverTraceUnit1.SharedProps.Caption = "Driver &Trace Unit 1"
        MenuDebugDriverTraceUnit1.SharedProps.Category = "DebugMenu"
        MenuDebugDriverTraceUnit1.SharedProps.CustomizerCaption = "Driver Trace Unit 1"
        MenuDebugCommLogUnit1.SharedProps.Caption = "Comm &Log Unit 1"
        MenuDebugCommLogUnit1.SharedProps.Category = "DebugMenu"
        MenuDebugCommLogUnit1.SharedProps.CustomizerCaption = "Comm Log Unit 1"
        MenuDebugCommLogUnit2.SharedProps.Caption = "Comm Log Unit 2"
        MenuDebugCommLogUnit2.SharedProps.Category = "DebugMenu"
        MenuDebugCommLogUnit2.SharedProps.CustomizerCaption = "Comm Log Unit 2"
        MenuDebugCommLogUnit3.SharedProps.Caption = "Comm Log Unit 3"
        MenuDebugCommLogUnit3.SharedProps.Category = "DebugMenu"
        MenuDebugCommLogUnit3.SharedProps.CustomizerCaption = "Comm Log Unit 3"
        MenuDebugCommLogUnit4.SharedProps.Caption = "Comm Log Unit 4"
        MenuDebugCommLogUnit4.SharedProps.Category = "DebugMenu"
        MenuDebugCommLogUnit4.SharedProps.CustomizerCaption = "Comm Log Unit 4"
        MenuDebugAPIFrontPanelUnit1.SharedProps.Caption = "API &Front Panel Unit 1"
        MenuDebugAPIFrontPanelUnit1.SharedProps.Category = "DebugMenu"
        MenuDebugAPIFrontPanelUnit1.SharedProps.CustomizerCaption = "API Front Panel Unit 1"
        MenuDebugAPIFrontPanelUnit2.SharedProps.Caption = "API Front Panel Unit 2"
        MenuDebugAPIFrontPanelUnit2.SharedProps.Category = "DebugMenu"
        MenuDebugAPIFrontPanelUnit2.SharedProps.CustomizerCaption = "API Front Panel Unit 2"
        MenuDebugAPIFrontPanelUnit3.SharedProps.Caption = "API Front Panel Unit 3"
        MenuDebugAPIFrontPanelUnit3.SharedProps.Category = "DebugMenu"
        MenuDebugAPIFrontPanelUnit3.SharedProps.CustomizerCaption = "API Front Panel Unit 3"
        MenuDebugAPIFrontPanelUnit4.SharedProps.Caption = "API Front Panel Unit 4"
        MenuDebugAPIFrontPanelUnit4.SharedProps.Category = "DebugMenu"
        MenuDebugAPIFrontPanelUnit4.SharedProps.CustomizerCaption = "API Front Panel Unit 4"
        APIFrontPanel1.SharedProps.Caption = "API Front Panel"
        APIFrontPanel1.SharedProps.Category = "DebugMenu"
        APIFrontPanel1.SharedProps.CustomizerCaption = "API Front Panel"
        APIFrontPanel1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {MenuDebugAPIFrontPanelUnit5, MenuDebugAPIFrontPanelUnit6, MenuDebugAPIFrontPanelUnit7, MenuDebugAPIFrontPanelUnit8})
        CommLog1.SharedProps.Caption = "Comm Log"
        CommLog1.SharedProps.Category = "DebugMenu"
        CommLog1.SharedProps.CustomizerCaption = "Comm Log"
        CommLog1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {MenuDebugCommLogUnit5, MenuDebugCommLogUnit6, MenuDebugCommLogUnit7, MenuDebugCommLogUnit8, MenuDebugCommLogAllUnits, MenuDebugCommLogAllUnitsDefaultLocation})
        DriverTrace1.SharedProps.Caption = "Driver Trace"
        DriverTrace1.SharedProps.Category = "DebugMenu"
        DriverTrace1.SharedProps.CustomizerCaption = "Driver Trace"
        DriverTrace1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {MenuDebugDriverTraceUnit5, MenuDebugDriverTraceUnit6, MenuDebugDriverTraceUnit7, MenuDebugDriverTraceUnit8, MenuDebugDriverTraceAllUnits, MenuDebugDriverTraceAllUnitsDefaultLocation})
        MenuFileNewUnit1.SharedProps.Caption = "Set The Unit To Default"
        MenuFileNewUnit1.SharedProps.Category = "DebugMenu"
        MenuFileNewUnit1.SharedProps.CustomizerCaption = "Set The Unit To Default"
        MenuDebugDriverTraceAllUnits1.SharedProps.Caption = "Driver Trace All Units"
        MenuDebugDriverTraceAllUnits1.SharedProps.Category = "DebugMenu"
        MenuDebugDriverTraceAllUnits1.SharedProps.CustomizerCaption = "Driver Trace All Units"
        MenuDebugCommLogAllUnits1.SharedProps.Caption = "Comm Log All Units"
        MenuDebugCommLogAllUnits1.SharedProps.Category = "DebugMenu"
        MenuDebugCommLogAllUnits1.SharedProps.CustomizerCaption = "Comm Log All Units"
        MenuDebugDriverTraceAllUnitsDefaultLocation1.SharedProps.Caption = "Driver Trace All Uits Default Location"
        MenuDebugDriverTraceAllUnitsDefaultLocation1.SharedProps.Category = "DebugMenu"
        MenuDebugDriverTraceAllUnitsDefaultLocation1.SharedProps.CustomizerCaption = "Driver Trace All Uits Default Location"
        MenuDebugCommLogAllUnitsDefaultLocation1.SharedProps.Caption = "Comm Log All Units Default Location"
        MenuDebugCommLogAllUnitsDefaultLocation1.SharedProps.Category = "DebugMenu"
        MenuDebugCommLogAllUnitsDefaultLocation1.SharedProps.CustomizerCaption = "Comm Log All Units Default Location"
        SetToDefaultSize1.SharedProps.Caption = "Set &To Default Size"
        SetToDefaultSize1.SharedProps.Category = "ViewMenu"
        SetToDefaultSize1.SharedProps.CustomizerCaption = "Set To Default Size"
        Units.SharedProps.Caption = "&Units"
        Units.SharedProps.Category = "Units"
        Units.SharedProps.CustomizerCaption = "Units"
        sbtnUnit11.Checked = True
        sbtnUnit21.InstanceProps.IsFirstInGroup = True
        sbtnUnit31.InstanceProps.IsFirstInGroup = True
        sbtnUnit41.InstanceProps.IsFirstInGroup = True
        Units.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {sbtnUnit11, sbtnUnit21, sbtnUnit31, sbtnUnit41})
        MenuDebugASAWarning1.SharedProps.Caption = "ASA Warning"
        MenuDebugASAWarning1.SharedProps.Category = "DebugMenu"
        MenuDebugASAWarning1.SharedProps.CustomizerCaption = "ASA Warning"
        MenuDebugASAWarning1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {MenuDebugMAC, MenuDebugASA})
        MenuDebugMAC1.SharedProps.Caption = "Clear ASA Flag Based on MAC"
        MenuDebugMAC1.SharedProps.Category = "DebugMenu"
        MenuDebugMAC1.SharedProps.CustomizerCaption = "Clear ASA Flag Based on MAC"
        MenuDebugMAC1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {MenuDebugMACUnit1, MenuDebugMACUnit2, MenuDebugMACUnit3, MenuDebugMACUnit4})
        MenuDebugASA1.SharedProps.Caption = "Clear ASA Flag Based on Password"
        MenuDebugASA1.SharedProps.Category = "DebugMenu"
        MenuDebugASA1.SharedProps.CustomizerCaption = "Clear ASA Flag Based on Password"
        MenuDebugASA1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {MenuDebugASAUnit1, MenuDebugASAUnit2, MenuDebugASAUnit3, MenuDebugASAUnit4})
        MenuDebugMACUnit5.SharedProps.Caption = "Active Unit1 Warning (MAC)"
        MenuDebugMACUnit5.SharedProps.Category = "DebugMenu"
        MenuDebugMACUnit5.SharedProps.CustomizerCaption = "Active Unit1 Warning (MAC)"
        MenuDebugMACUnit6.SharedProps.Caption = "Active Unit2 Warning (MAC)"
        MenuDebugMACUnit6.SharedProps.Category = "DebugMenu"
        MenuDebugMACUnit6.SharedProps.CustomizerCaption = "Active Unit2 Warning (MAC)"
        MenuDebugMACUnit7.SharedProps.Caption = "Active Unit3 Warning (MAC)"
        MenuDebugMACUnit7.SharedProps.Category = "DebugMenu"
        MenuDebugMACUnit7.SharedProps.CustomizerCaption = "Active Unit3 Warning (MAC)"
        MenuDebugMACUnit8.SharedProps.Caption = "Active Unit4 Warning (MAC)"
        MenuDebugMACUnit8.SharedProps.Category = "DebugMenu"
        MenuDebugASAUnit5.SharedProps.Caption = "Active Unit1 Warning (Password)"
        MenuDebugASAUnit5.SharedProps.Category = "DebugMenu"
        MenuDebugASAUnit5.SharedProps.CustomizerCaption = "Active Unit1 Warning (Password)"
        MenuDebugASAUnit6.SharedProps.Caption = "Active Unit2 Warning (Password)"
        MenuDebugASAUnit6.SharedProps.Category = "DebugMenu"
        MenuDebugASAUnit6.SharedProps.CustomizerCaption = "Active Unit2 Warning (Password)"
        MenuDebugASAUnit7.SharedProps.Caption = "Active Unit3 Warning (Password)"
        MenuDebugASAUnit7.SharedProps.Category = "DebugMenu"
        MenuDebugASAUnit7.SharedProps.CustomizerCaption = "Active Unit3 Warning (Password)"
        MenuDebugASAUnit8.SharedProps.Caption = "Active Unit4 Warning (Password)"
        MenuDebugASAUnit8.SharedProps.Category = "DebugMenu"
        MenuDebugASAUnit8.SharedProps.CustomizerCaption = "Active Unit4 Warning (Password)"
        MenuDebugActiveAllASAWarning1.SharedProps.Caption = "Active All ASA Warning"
        MenuDebugActiveAllASAWarning1.SharedProps.Category = "DebugMenu"
        MenuDebugActiveAllASAWarning1.SharedProps.CustomizerCaption = "Active All ASA Warning"
        MenuDebugUpgradeUnits1.SharedProps.Caption = "Upgrade Units"
        MenuDebugUpgradeUnits1.SharedProps.Category = "DebugMenu"
        MenuDebugUpgradeUnits1.SharedProps.CustomizerCaption = "Upgrade Units"
        DebugMenuMultiMeasurement1.SharedProps.Caption = "Multi Measurement"
        DebugMenuMultiMeasurement1.SharedProps.Category = "DebugMenu"
        DebugMenuMultiMeasurement1.SharedProps.CustomizerCaption = "Multi Measurement"
        MenuDebugIF_RFSetup1.SharedProps.Caption = "IF/RF Setup"
        MenuDebugIF_RFSetup1.SharedProps.Category = "DebugMenu"
        MenuDebugIF_RFSetup1.SharedProps.CustomizerCaption = "IF/RF Setup"
        DebugMenuDebugFlag1.SharedProps.Caption = "Debug Flag"
        DebugMenuDebugFlag1.SharedProps.Category = "DebugMenu"
        DebugMenuDebugFlag1.SharedProps.CustomizerCaption = "Debug Flag"
        MenuDebugConnectSeries1.SharedProps.Caption = "Connect Series"
        MenuDebugConnectSeries1.SharedProps.Category = "DebugMenu"
        MenuDebugConnectSeries1.SharedProps.CustomizerCaption = "Connect Series"
        MenuDebugRTTread1.SharedProps.Caption = "Real-Time Tread Test"
        MenuDebugRTTread1.SharedProps.Category = "DebugMenu"
        MenuDebugRTTread1.SharedProps.CustomizerCaption = "Real-Time Tread Test"
        Appearance22.Image = 26
        MenuConfigCorrCoefUnits1.SharedProps.AppearancesSmall.Appearance = Appearance22
        MenuConfigCorrCoefUnits1.SharedProps.Caption = "&Correlation Coefficient Between Units"
        MenuConfigCorrCoefUnits1.SharedProps.Category = "ConfigMenu"
        MenuConfigCorrCoefUnits1.SharedProps.CustomizerCaption = "CorrelationCoefficientBetweenUnits"
        Appearance23.Image = 27
        MenuExecuteSync1.SharedProps.AppearancesSmall.Appearance = Appearance23
        MenuExecuteSync1.SharedProps.Caption = "S&ynchronize all units"
        MenuExecuteSync1.SharedProps.Category = "MenuExecute"
        MenuExecuteSync1.SharedProps.CustomizerCaption = "Menu Execute Sync/UnSync"
        MenuExecuteSync1.SharedProps.Visible = False
        MenuDebugCorrCoef2Unit4Ch1.SharedProps.Caption = "Correlation Coefficient Parameters"
        MenuDebugCorrCoef2Unit4Ch1.SharedProps.Category = "DebugMenu"
        MenuDebugCorrCoef2Unit4Ch1.SharedProps.CustomizerCaption = "Correlation Coefficient Parameters"
        MenuViewSummaryMode1.SharedProps.Caption = "&Summary"
        MenuViewSummaryMode1.SharedProps.Category = "ViewMenu"
        MenuViewSummaryMode1.SharedProps.CustomizerCaption = "Summary"
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {MenuFile, MenuView, MenuConfiguration, MenuExecute, MenuTools, MenuHelp, MenuFileNew1, MenuFileOpen1, MenuFileSave1, MenuFileSaveAs1, MenuFileExit1, MenuViewTable1, MenuViewPlayer1, MenuConfigCommOpts1, MenuToolsTableFormat1, MenuToolsTestAssistant1, MenuHelpContents1, MenuHelpAbout1, MenuConfigSystem1, MenuViewToolbars1, MenuViewToolbarsMain1, MenuViewToolbarsViews1, MenuViewToolbarsChannels1, MenuViewToolbarsPlaybackControls1, MenuExecuteConnect1, MenuDebug, MenuToolsPowerMeterParams1, menuRecentFile10, menuRecentFile11, menuRecentFile12, menuRecentFile13, menuRecentFile14, menuRecentFile15, menuRecentFile16, menuRecentFile17, menuRecentFile18, MenuFileUpgrade1, menuSoftwareOptions1, menuInstrumentOptions1, MenuToolsPassword1, MenuViewInterference1, MenuViewDEE1, MenuExecutePlay1, MenuExecutePause1, MenuExecuteStop1, MenuCableLoss1, MenuViewInstrumentMode1, ClientAPIFrontPanel1, lblSelectedUnit, sbtnUnit1, sbtnUnit2, sbtnUnit3, sbtnUnit4, btnHardwareInfo1, MenuDebugDriverTraceUnit3, MenuDebugDriverTraceUnit4, MenuDebugDriverTraceUnit2, MenuDebugDriverTraceUnit1, MenuDebugCommLogUnit1, MenuDebugCommLogUnit2, MenuDebugCommLogUnit3, MenuDebugCommLogUnit4, MenuDebugAPIFrontPanelUnit1, MenuDebugAPIFrontPanelUnit2, MenuDebugAPIFrontPanelUnit3, MenuDebugAPIFrontPanelUnit4, APIFrontPanel1, CommLog1, DriverTrace1, MenuFileNewUnit1, MenuDebugDriverTraceAllUnits1, MenuDebugCommLogAllUnits1, MenuDebugDriverTraceAllUnitsDefaultLocation1, MenuDebugCommLogAllUnitsDefaultLocation1, SetToDefaultSize1, Units, MenuDebugASAWarning1, MenuDebugMAC1, MenuDebugASA1, MenuDebugMACUnit5, MenuDebugMACUnit6, MenuDebugMACUnit7, MenuDebugMACUnit8, MenuDebugASAUnit5, MenuDebugASAUnit6, MenuDebugASAUnit7, MenuDebugASAUnit8, MenuDebugActiveAllASAWarning1, MenuDebugUpgradeUnits1, DebugMenuMultiMeasurement1, MenuDebugIF_RFSetup1, DebugMenuDebugFlag1, MenuDebugConnectSeries1, MenuDebugRTTread1, MenuConfigCorrCoefUnits1, MenuExecuteSync1, MenuDebugCorrCoef2Unit4Ch1, MenuViewSummaryMode1})

    End Sub

#End Region

End Class

#End Region
