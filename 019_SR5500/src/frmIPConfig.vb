''' <summary>
''' Shows a dialog for editing an IP address, subnet mask and gateway, and hands the result back to
''' the caller through read-only properties. The constructor stores the starting values and the Load
''' handler copies them into the three IP entry controls. OK checks that the IP address and the
''' gateway fall in the same subnet, masking each octet with the subnet, and rejects the entry with
''' a warning if they differ. Otherwise it keeps the new values or, if nothing changed, returns
''' Cancel with ExitStatus still True. Cancel clears ExitStatus, so callers should read ExitStatus
''' and DialogResult together.
''' </summary>
Public Class frmIPConfig
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New(ByVal sIPAddress As String, ByVal sSubnet As String, ByVal sGateway As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        m_sIPAddress = sIPAddress
        m_sSubnet = sSubnet
        m_sGateway = sGateway
    End Sub

#End Region

#Region " Vars, properties, Enums, and Delegates "
    ''' <summary>
    ''' Hold the values passed in until OK accepts an edit; IPAddr, Subnet and Gateway return these,
    ''' not the live control text.
    ''' </summary>
    Dim m_sIPAddress As String
    Dim m_sSubnet As String
    Dim m_sGateway As String
    ''' <summary>
    ''' True only after OK passes the subnet check, including when nothing was changed.
    ''' </summary>
    Dim m_bExitStatus As Boolean = False

#End Region

#Region " Form Load Code goes in this region"

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        m_bExitStatus = False
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub
#End Region


#Region " Form Load Code goes in this region"



    Private Sub frmIPConfig_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
Handles MyBase.Load
        CenterPopScreen(Me)
        Try
            ' A failure while filling any control goes to the shared error routine rather than
            ' stopping the form from loading.
            ipAddress.IPAddress = m_sIPAddress
            ipSubnet.IPAddress = m_sSubnet
            ipGateway.IPAddress = m_sGateway

        Catch ex As System.Exception
            MiroriaErrorMessage(-1, ex.Message, True, ex.ToString, "")
        End Try

    End Sub
#End Region

    Public ReadOnly Property IPAddr() As String
        Get
            IPAddr = m_sIPAddress
        End Get
    End Property

    Public ReadOnly Property Subnet() As String
        Get
            Subnet = m_sSubnet
        End Get
    End Property

    Public ReadOnly Property Gateway() As String
        Get
            Gateway = m_sGateway
        End Get
    End Property

    Public ReadOnly Property ExitStatus() As Boolean
        Get
            ExitStatus = m_bExitStatus
        End Get
    End Property

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Each address is split into its dotted octets so the loop can mask them one by one; the
        ' loop runs over the IP address's octet count and uses the same index into the other two
        ' arrays.
        Dim sIPAddress() As String = ipAddress.IPAddress.Split("."c)
        Dim sGateway() As String = ipGateway.IPAddress.Split("."c)
        Dim sSubnet() As String = ipSubnet.IPAddress.Split("."c)
        Dim sCalcSub1 As String
        Dim sCalcSub2 As String
        Dim i As Integer

        For i = 0 To sIPAddress.Length - 1
            sCalcSub1 = sCalcSub1 & CStr(CInt(sIPAddress(i)) And CInt(sSubnet(i))) & "."
            If ipSubnet.IPAddress.Replace("."c, Chr(0)) = "0000" Then
                sCalcSub2 = sCalcSub1
            Else
                sCalcSub2 = sCalcSub2 & CStr(CInt(sGateway(i)) And CInt(sSubnet(i))) & "."
            End If
        Next

        If sCalcSub1 = sCalcSub2 Then
            ' Unchanged values still count as a successful exit but return Cancel, so the caller
            ' can skip applying settings that are already in place.
            If m_sIPAddress = ipAddress.IPAddress And _
                m_sSubnet = ipSubnet.IPAddress And _
                    m_sGateway = ipGateway.IPAddress Then
                m_bExitStatus = True
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Else
                m_sIPAddress = ipAddress.IPAddress
                m_sSubnet = ipSubnet.IPAddress
                m_sGateway = ipGateway.IPAddress
                m_bExitStatus = True
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
            End If
            ' Hiding rather than disposing keeps the instance alive so the caller can still read
            ' the properties.
            Me.Hide()
        Else
            MessageBox.Show("Based on the Subnet address, the IP and Gateway address are incompatible.", "Warning", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub
End Class
