#Region "Option Statements"

Option Strict On
Option Explicit On

#End Region

#Region " Imports statements "

Imports SR5500.GlobalData.AppGlobals
Imports SR5500.GlobalData.CommonMethods
Imports SR5500.GlobalData.CommonIOFunctions
Imports SR5500.FileIdentifiers
Imports SR5500.ParseModeFiles
Imports TestKitCustomControlLib.TestKitCustomControlLibAutomationInterface
Imports SR5500.RFSGUtils
Imports SR5500.ICPUtils
#End Region
Partial Public Class frmViewSystemMode
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code"
    'Required by the Windows Form Designer
#End Region
End Class
