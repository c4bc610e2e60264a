' Reads eight comma-separated coefficient lists from text boxes, validates each one, and writes
' them as correction coefficients to two channels on each of four units through the APIInterface
' given to the constructor. The Load handler fills the text box array, and the send handler
' indexes that array as unit*2+channel. Validation returns a nine-element array whose last slot
' flags failure. Sending stops at the first invalid box, so units before it have already been
' written. Unless dual-channel mode is checked, a channel is written only if the unit's
' NumberOfChannels parameter reaches it.
Imports Miroria.TASCommunications
Public Class frmCorrCoef2Unit4Ch
    Inherits System.Windows.Forms.Form
    Dim m_APIInterface As APIInterface
    Dim m_txtbCh() As TextBox
    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        ' Nine slots: eight coefficients plus the error flag from ConStrArrToDoublArr. Each parse
        ' replaces this array.
        Dim arrCoff() As Double = New Double(8) {}
        Dim i, j As Integer
        Try
            btnSend.Enabled = False
            For i = 0 To 3
                For j = 0 To 1
                    ' The box index is unit*2+channel, so unit 2, channel 1 reads box 5 (txtbCh6).
                    arrCoff = ConStrArrToDoublArr(m_txtbCh(i * 2 + j).Text.Trim.Split(","))
                    If arrCoff(8) = 1 Then
                        MessageBox.Show("Set the coefficient related to channel " & i * 2 + (j + 1) & ".")
                        m_txtbCh(i * 2 + j).Focus()
                        m_txtbCh(i * 2 + j).SelectAll()
                        Exit Sub
                    End If
                    ' Drops the flag slot so that only the eight coefficients are sent.
                    ReDim Preserve arrCoff(7)
                    If chbActDualCh.Checked Then
                        m_APIInterface.API.Unit(i).Channel(j).CorrCoeff = arrCoff
                    Else
                        ' A unit that reports 1 channel gets only channel 0 written; a unit that
                        ' reports 2 gets both.
                        If CType(m_APIInterface.Parameter("NumberOfChannels", i), Integer) >= CType((j + 1), Integer) Then
                            m_APIInterface.API.Unit(i).Channel(j).CorrCoeff = arrCoff
                        End If
                    End If
                Next
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            ' Runs even after the early Exit Sub or an exception, so the button is enabled again.
            btnSend.Enabled = True
        End Try
    End Sub

    Private Function ConStrArrToDoublArr(ByVal arrString() As String) As Double()
        ' Element 8 set to 1 marks invalid input. Values parsed before the failure stay in the
        ' array.
        Dim arrDouble() As Double = New Double() {0, 0, 0, 0, 0, 0, 0, 0, 0}
        Dim i As Integer
        ' Needs exactly eight numeric values in [-1, 1]. For example, seven values fail here, and
        ' a value of 2 fails at that item.
        If arrString.Length = 8 Then
            For i = 0 To 7
                If IsNumeric(arrString(i)) = True Then
                    If (CDbl(arrString(i)) <= 1) AndAlso (CDbl(arrString(i)) >= -1) Then
                        arrDouble(i) = CDbl(arrString(i))
                    Else
                        MessageBox.Show("you have to define 8 coefficient value between -1 and 1 for each channel")
                        arrDouble(8) = 1
                        Exit For
                    End If
                Else
                    MessageBox.Show("The Value that you enter is not numeric.")
                    arrDouble(8) = 1
                    Exit For
                End If
            Next
        Else
            MessageBox.Show("you have to define 8 coefficient for each channel")
            arrDouble(8) = 1
        End If
        Return arrDouble
    End Function

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub chbOnTop_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbOnTop.CheckedChanged
        Me.TopMost = chbOnTop.Checked
    End Sub

    Private Sub intArray()
        ' Runs on Load, before any send, because the send handler uses m_txtbCh.
        ReDim m_txtbCh(7)
        m_txtbCh(0) = txtbCh1
        m_txtbCh(1) = txtbCh2
        m_txtbCh(2) = txtbCh3
        m_txtbCh(3) = txtbCh4
        m_txtbCh(4) = txtbCh5
        m_txtbCh(5) = txtbCh6
        m_txtbCh(6) = txtbCh7
        m_txtbCh(7) = txtbCh8
    End Sub

    Private Sub frmCorrCoef2Unit4Ch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        intArray()
    End Sub

    Public Sub New(ByVal objAPIinterface As APIInterface)
        MyBase.New()
        InitializeComponent()
        m_APIInterface = objAPIinterface
    End Sub
End Class
