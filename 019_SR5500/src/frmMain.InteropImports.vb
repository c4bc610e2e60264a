Imports System.Threading
Imports TASCommunications = Miroria.TASCommunications
Imports Miroria.Gen2.WirelessChEmulator
Imports NRMagnetic = JalveVex.Windows.Forms.Magnetic
Imports Microsoft.Office.Interop
Imports System.Math
Imports System.Net.Sockets
Imports System.Threading.Timer

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
#End Region

End Class
