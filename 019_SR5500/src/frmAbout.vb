''' <summary>
''' Help > About: the program's name and version and, for each configured unit, the driver (API)
''' version and release date.
''' </summary>
Public Class frmAbout
    Inherits System.Windows.Forms.Form

    Private WithEvents btnOK As New Button
    Private lblInfo As New Label

    Public Sub New()
        MyBase.New()
        Me.Text = "About " & APPLICATION_NAME
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(360, 200)
        lblInfo.SetBounds(12, 12, 336, 140)
        btnOK.Text = "OK"
        btnOK.SetBounds(273, 165, 75, 23)
        Me.AcceptButton = btnOK
        Me.Controls.Add(lblInfo)
        Me.Controls.Add(btnOK)
    End Sub

    Private Sub frmAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sInfo As String = APPLICATION_NAME & vbCrLf & "Version " & Application.ProductVersion & vbCrLf
        For iUnit As Integer = 0 To NumberOfUnits - 1
            sInfo &= vbCrLf & "Unit " & (iUnit + 1).ToString & ": API " & MainMod.APIInterface.Parameter("FaderAPIVersion", iUnit) & _
                     " (" & MainMod.APIInterface.Parameter("FaderAPIRelease", iUnit) & ")"
        Next
        lblInfo.Text = sInfo
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub
End Class
