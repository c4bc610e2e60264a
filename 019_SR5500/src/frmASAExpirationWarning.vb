' Shows a warning built from a message, a description and an expiration date passed to the
' constructor. The constructor only stores them in fields, and Load copies them into the labels,
' so the texts appear once the form loads.
Imports System.Windows.Forms.Design
Public Class frmASAExpirationWarning
    Inherits System.Windows.Forms.Form

    Private m_Message As String
    Private m_MessageDescription As String
    Private m_ExpDate As String

#Region " Windows Form Designer generated code "

    Public Sub New(ByVal Message As String, ByVal MessageDescription As String, ByVal ExpirationDate As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        m_Message = Message
        m_MessageDescription = MessageDescription
        m_ExpDate = ExpirationDate
        'Add any initialization after the InitializeComponent() call

    End Sub
#End Region

    Private Sub frmASAExpirationWarning_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Centering happens before the labels are filled.
        CenterToScreen()
        lblMessage.Text = m_Message
        lblMessageDiscription.Text = m_MessageDescription
        lblExpDate.Text = m_ExpDate

    End Sub


    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
