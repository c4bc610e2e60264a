Imports System
Imports System.IO
Imports System.Reflection
Imports SR5500.ADO

Imports Microsoft.VisualBasic

#Region "Delegate"

''' <summary>
''' define delegate function pointer for updating efs choose button status
''' </summary>
''' <remarks></remarks>
Public Delegate Sub UpdateOpenBtn_Delegate(ByVal btnOpen As JalveVex.Windows.Forms.Magnetic.Shape3DButton, ByVal bBtnEnable As Boolean)

''' <summary>
''' define delegate function pointer for updating Realtimemanager form path
''' </summary>
''' <remarks></remarks>
Public Delegate Function refreshMeasuredValuse_Delegate(ByVal Ch1MeasInput As String, _
                            ByVal Ch2MeasInput As String, _
                            ByVal Ch1MeasInputForeColor As Drawing.Color, _
                            ByVal Ch2MeasInputForeColor As Drawing.Color, _
                            ByVal Ch1MeasOutput As String, _
                            ByVal Ch2MeasOutput As String, _
                            ByVal Ch1MeasC_N As String, _
                            ByVal Ch2MeasC_N As String, _
                            ByVal BypassCh1 As SR5500CustomControlLib.LEDControl.LEDStates, _
                            ByVal BypassCh2 As SR5500CustomControlLib.LEDControl.LEDStates, _
                            ByVal SequenceTimeDisplay As String, _
                            ByVal DEELoopNum As String, _
                            ByVal DEEStateNum As String, _
                            ByVal Ch1SetInput As String, _
                            ByVal Ch2SetInput As String, _
                            ByVal Ch1SetOutput As String, _
                            ByVal Ch2SetOutput As String, _
                            ByVal iUnitnum As Integer) As RealTimeManager.ResponseToMeasVal

''' <summary>
''' define delegate function pointer for updating loss tune progress status
''' </summary>
''' <remarks></remarks>
Public Delegate Sub refreshProgressBar_Delegate(ByVal iProgressVal As Integer, ByVal sProgressLabel As String)

#End Region
