Imports System.IO

''' <summary>
''' File > Upgrade: shows each unit's firmware version and loads a firmware file for the units.
''' The units take their files from this PC's FTP server (the folder that FwBackup fills), so the
''' file is copied there and each connected unit is pointed at this PC with res:ftp:host, as the
''' DEE view does for its files. The units load it when they restart.
''' </summary>
Public Class frmUpgrade
    Inherits System.Windows.Forms.Form

    Private Const FTP_ROOT_PATH As String = "C:\Inetpub\ftproot\Miroria\SR5500\"

    Protected m_HardwareManager As clsHardwareManager
    ''' <summary>
    ''' False for frmUpgrade_Debug, which stages the file without a connected unit.
    ''' </summary>
    Protected m_bNeedsConnection As Boolean = True
    Private lstUnits As New ListBox
    Private txtFile As New TextBox
    Private WithEvents btnBrowse As New Button
    Private WithEvents btnUpgrade As New Button
    Private WithEvents btnClose As New Button

    Public Sub New(ByVal objHardwareManager As clsHardwareManager)
        MyBase.New()
        m_HardwareManager = objHardwareManager
        Me.Text = "Firmware Upgrade"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(420, 230)
        lstUnits.SetBounds(12, 12, 396, 108)
        txtFile.SetBounds(12, 130, 315, 20)
        btnBrowse.Text = "Browse..."
        btnBrowse.SetBounds(333, 129, 75, 23)
        btnUpgrade.Text = "Upgrade"
        btnUpgrade.SetBounds(252, 195, 75, 23)
        btnClose.Text = "Close"
        btnClose.SetBounds(333, 195, 75, 23)
        Me.Controls.AddRange(New Control() {lstUnits, txtFile, btnBrowse, btnUpgrade, btnClose})
    End Sub

    Private Sub frmUpgrade_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RefreshVersions()
    End Sub

    Private Sub RefreshVersions()
        lstUnits.Items.Clear()
        For iUnit As Integer = 0 To NumberOfUnits - 1
            If m_HardwareManager.IsConnected(iUnit) Then
                lstUnits.Items.Add("Unit " & (iUnit + 1).ToString & ": firmware " & m_HardwareManager.APIInterface.Parameter("FaderFirmwareVersion", iUnit) & _
                                   " (" & m_HardwareManager.APIInterface.Parameter("FaderFramewareRelease", iUnit) & ")")
            Else
                lstUnits.Items.Add("Unit " & (iUnit + 1).ToString & ": Not Connected")
            End If
        Next
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Dim dlgOpen As New OpenFileDialog
        dlgOpen.Filter = "SR5500 Firmware (PM5500*)|PM5500*|All Files (*.*)|*.*"
        If dlgOpen.ShowDialog(Me) = DialogResult.OK Then txtFile.Text = dlgOpen.FileName
    End Sub

    Private Sub btnUpgrade_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUpgrade.Click
        Try
            If Not File.Exists(txtFile.Text) Then
                MiroriaErrorMessage(-1, "The firmware file """ & txtFile.Text & """ could not be found.")
                Exit Sub
            End If
            If m_bNeedsConnection And Not m_HardwareManager.IsConnected Then
                MiroriaErrorMessage(-1, "Connect to the units before upgrading their firmware.")
                Exit Sub
            End If
            Directory.CreateDirectory(FTP_ROOT_PATH)
            If Path.DirectorySeparatorChar = "\"c Then
                File.Copy(txtFile.Text, Path.Combine(FTP_ROOT_PATH, Path.GetFileName(txtFile.Text)), True)
            Else
                ' Under Mono FTP_ROOT_PATH is one folder of that name in the working folder, the one
                ' FwBackup fills. MONO_IOMAP makes folders of the backslashes in a file to be created,
                ' but not in File.Move's target: the file is copied beside that folder and moved in.
                Dim sTarget As String = FTP_ROOT_PATH & "/" & Path.GetFileName(txtFile.Text)
                File.Copy(txtFile.Text, Path.GetFileName(sTarget) & ".part", True)
                File.Delete(sTarget)
                File.Move(Path.GetFileName(sTarget) & ".part", sTarget)
            End If
            For iUnit As Integer = 0 To NumberOfUnits - 1
                If m_HardwareManager.IsConnected(iUnit) Then
                    m_HardwareManager.APIInterface.EnqueueAndSendCmd("res:ftp:host """ & IPOfThisMachine & """,""anonymous"",""anonymous""", iUnit)
                End If
            Next
            MessageBox.Show("The firmware file was placed on this PC's FTP server. The units load it when they restart.", Me.Text)
            RefreshVersions()
        Catch ex As Exception
            MiroriaErrorMessage(-1, ex.Message)
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
