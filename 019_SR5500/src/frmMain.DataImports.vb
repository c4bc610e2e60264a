#Region "Imports"
Option Strict Off
Option Explicit On

Imports System.Drawing.Color
Imports System.Threading
Imports System.ComponentModel
Imports System.DBNull
Imports Microsoft.Win32
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Array
Imports System.Math
Imports System.Runtime.Serialization.Formatters.Soap

Imports Infragistics.Win
Imports NetIPAddress
Imports Miroria.Gen2.WirelessChEmulator
Imports JalveVex.Windows.Forms.Magnetic

Imports System.ComponentModel.TypeConverter
Imports SR5500CustomControlLib.clsEnumTrans
#End Region 'Imports

Partial Public Class frmMain
	Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "
#End Region
End Class
