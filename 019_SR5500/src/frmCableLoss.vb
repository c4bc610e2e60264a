''' <summary>
''' Dialog for viewing and setting one channel's cable loss through the shared APIInterface object.
''' The constructor stores the interface, the zero-based channel index and the current value text.
''' On load, the title is set and InitMe fills the text box, applies the allowed range and matches
''' editability to the checkbox. OK writes either the entered text or "0.00" to the channel
''' parameter, and only when WasValid is true does it pass the text to the main form and hide with
''' an OK result; Cancel just hides.
''' </summary>
Public Class frmCableLoss
    Inherits System.Windows.Forms.Form

    Dim flagOKbtnclickCbL As Boolean 'Flag to indicate when OK or Cancel button has been clicked on the sub Form
    Dim m_APIInterface As APIInterface 'Variable refering to the APIInterface object

    Dim m_CbLchXHolder As String
    Dim m_iChanIndex As Integer


    Public Sub New(ByVal objAPIInterface As APIInterface, ByVal iChannelIndex As Integer, ByVal CableLossValHolderchX As String)

        InitializeComponent()
        m_APIInterface = objAPIInterface
        m_CbLchXHolder = CableLossValHolderchX
        m_iChanIndex = iChannelIndex
    End Sub


    Private Sub frmCalibrateSetting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CenterToScreen()

        ' The channel index is zero-based, so index 0 is shown as "Channel 1"; with several units
        ' the unit number is read from MainMod.APIInterface, not from the instance passed in.
        If (NumberOfUnits = 1) Then
            Text = "Channel " & (m_iChanIndex + 1).ToString & " Cable Loss Setting"
        Else
            Text = "Unit " & (MainMod.APIInterface.UnitNum + 1).ToString & " (Channel " & (m_iChanIndex + 1).ToString & ")" & " Cable Loss Setting"
        End If

        InitMe()

    End Sub

    Private Sub InitMe()
        ckbEnChXCbL.Text = "Enable Channel " + (m_iChanIndex + 1).ToString & " Cable Loss Correction"
        txtb5500ChXCbL.Text = m_CbLchXHolder
        txtb5500ChXCbL.ParmID = "ChanCableLoss"
        txtb5500ChXCbL.ParmName = "Channel " & (m_iChanIndex + 1).ToString & " Cable Loss"

        Dim MaxVals() As Double
        Dim MinVals() As Double
        ' The range reported for ChanCableLoss on this channel becomes the text box's limits.
        m_APIInterface.GetChannelParameterRanges("ChanCableLoss", m_iChanIndex, MinVals, MaxVals, -1)
        txtb5500ChXCbL.MinVals = MinVals
        txtb5500ChXCbL.MaxVals = MaxVals

        ' The same read-only, cursor and tab-stop logic runs again in CheckedChanged, so the box
        ' stays in step when the user toggles the checkbox.
        If (ckbEnChXCbL.Checked = False) Then
            txtb5500ChXCbL.ReadOnly = True
            txtb5500ChXCbL.Cursor = Cursors.No
            txtb5500ChXCbL.TabStop = False
        Else
            txtb5500ChXCbL.ReadOnly = False
            txtb5500ChXCbL.Cursor = Cursors.IBeam
            txtb5500ChXCbL.TabStop = True

        End If

    End Sub


    Private Sub ckbEnchXCbL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckbEnChXCbL.CheckedChanged

        If (ckbEnChXCbL.Checked = False) Then
            txtb5500ChXCbL.ReadOnly = True
            txtb5500ChXCbL.Cursor = Cursors.No
            txtb5500ChXCbL.TabStop = False
        Else
            txtb5500ChXCbL.ReadOnly = False
            txtb5500ChXCbL.Cursor = Cursors.IBeam
            txtb5500ChXCbL.TabStop = True

        End If

    End Sub

    Private Sub btnCancelCbL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelCbL.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub btnOKCbL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOKCbL.Click
        ' When the group is disabled nothing is written, yet WasValid is still checked below.
        If GroupBox1.Enabled Then

            If (ckbEnChXCbL.Checked = True) Then
                m_APIInterface.ChannelParameter("ChanCableLoss", m_iChanIndex, -1) = txtb5500ChXCbL.Text
            Else
                ' With correction off, zero is stored, but the text box text is still what goes to
                ' the main form below.
                m_APIInterface.ChannelParameter("ChanCableLoss", m_iChanIndex, -1) = Format(0.0, "0.00")
            End If
        End If

        If m_APIInterface.WasValid Then
            ' Only indexes 0 and 1 have a main-form holder; any other index shows a message but
            ' the dialog still hides with OK.
            If m_iChanIndex = 0 Then
                MainForm.CableLossValHolderCh1(txtb5500ChXCbL.Text)

            ElseIf m_iChanIndex = 1 Then
                MainForm.CableLossValHolderCh2(txtb5500ChXCbL.Text)


            Else
                MessageBox.Show("This Channel does not exist")

            End If

            Me.Hide()
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If

    End Sub

End Class
