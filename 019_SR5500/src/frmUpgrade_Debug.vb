''' <summary>
''' Debug > Upgrade Units: frmUpgrade without the need for a connected unit, so the firmware file
''' can be staged on this PC's FTP server before any unit is connected.
''' </summary>
Public Class frmUpgrade_Debug
    Inherits frmUpgrade

    Public Sub New(ByVal objHardwareManager As clsHardwareManager)
        MyBase.New(objHardwareManager)
        m_bNeedsConnection = False
        Me.Text = "Upgrade Units (Debug)"
    End Sub
End Class
