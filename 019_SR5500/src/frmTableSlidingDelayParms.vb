''' <summary>
''' Edits the minimum delay, maximum delay and oscillation rate of one channel path's sliding delay,
''' and shows the resulting period. On load it builds a scratch suite of four units and copies the
''' current unit into it. It wraps that suite in a local APIInterface, so entries can be
''' range-checked and normalized without touching the live one. Each box keeps the text it had on
''' entry, filters keystrokes, and passes through validateTextBox on Enter, Validating and
''' LostFocus. Only cmdOK_Click writes the values to the live interface and marks it dirty.
''' </summary>
Public Class frmTableSlidingDelayParms
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' The decimal separator is the second character of zero formatted as "0.0" in the current
    ''' culture, for example '.' from "0.0" or ',' from "0,0".
    ''' </summary>
    Private DecimalChar As Char = Format(0R, "0.0")(1)

    ''' <summary>
    ''' The live interface, written only when OK is accepted.
    ''' </summary>
    Private m_APIInterface As APIInterface
    Private m_CurrPath As Integer
    Dim m_CurrChan As Integer
    Dim m_CurrPathSel As Integer
    Dim m_CurrUnitNum As Integer
    ''' <summary>
    ''' Text a box held when it got focus, put back on Escape or after a rejected entry. One field
    ''' serves all three boxes because only the focused box uses it.
    ''' </summary>
    Dim m_txtBoxRestoreValue As String
    ''' <summary>
    ''' Scratch interface over localSuite. Accepted entries are stored here, so later range queries
    ''' see the edited state rather than the live one.
    ''' </summary>
    Dim localAPIInterface As APIInterface
    Dim localSuite As Miroria.WirelessChEmulator.SR5500Suite
    ''' <summary>
    ''' True while validateTextBox runs, so LostFocus events raised during validation, such as by
    ''' its message box, do not start validation again.
    ''' </summary>
    Dim m_IgnorLostFocus As Boolean = False

    ''' <summary>
    ''' An iUnitNum of -1 means the interface's current UnitNum is used.
    ''' </summary>
    Public Sub New(ByVal objAPIInterface As APIInterface, _
                   ByVal iCurrChan As Integer, _
                   ByVal iCurrPath As Integer, _
            ByVal iCurrPathSel As Integer, Optional ByVal iUnitNum As Integer = -1)

        MyBase.New()
        InitializeComponent()
        m_APIInterface = objAPIInterface
        m_CurrPath = iCurrPath
        m_CurrChan = iCurrChan
        m_CurrPathSel = iCurrPathSel
        If iUnitNum = -1 Then
            m_CurrUnitNum = m_APIInterface.UnitNum
        Else
            m_CurrUnitNum = iUnitNum
        End If
    End Sub

    Private Sub frmTableSlidingDelayParms_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CenterPopScreen(Me)
        ' Channel and path indices are zero-based but shown one-based; channel 0, path 2 gives
        ' "Channel 1 Path 3".
        Me.Text = "Channel " & (m_CurrChan + 1).ToString & " Path " & (m_CurrPath + 1).ToString & " Sliding Delay Parameters"

        localSuite = New Miroria.WirelessChEmulator.SR5500Suite()
        Dim j As Integer
        For j = 0 To 3 ' We need to pass 4 fader for oscillation simulation.
            localSuite.AddUnit()
        Next

        ' The current unit is copied into the scratch suite at the same unit index, so the local
        ' interface can address it with m_CurrUnitNum.
        FileManager.CloneFader_NoOverhead(localSuite.Unit(m_CurrUnitNum), m_CurrUnitNum)
        ' The local interface shares the live hardware manager but works on the copied suite.
        localAPIInterface = New APIInterface(localSuite, m_APIInterface.HardwareManager)
        localAPIInterface.UnitNum = m_CurrUnitNum

        ' The starting values come from the live interface; the period is read-only and only
        ' refreshed when the rate is accepted.
        txtMinValue.Text = m_APIInterface.PathParameter("PathDelayMin", m_CurrPath, m_CurrChan, m_CurrUnitNum)
        txtMaxValue.Text = m_APIInterface.PathParameter("PathDelayMax", m_CurrPath, m_CurrChan, m_CurrUnitNum)
        txtOscRate.Text = m_APIInterface.PathParameter("PathDelayFreq", m_CurrPath, m_CurrChan, m_CurrUnitNum)
        lblPeriod.Text = m_APIInterface.PathParameter("PathDelayPeriod", m_CurrPath, m_CurrChan, m_CurrUnitNum)

        ' Fill in the unit
        lblMinValueUnits.Text = m_APIInterface.DelayUnit
        lblMaxValueUnits.Text = m_APIInterface.DelayUnit
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves the value to restore if the edit is rejected or cancelled with Escape.
    ''' </summary>
    Private Sub TextBox_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMinValue.Enter, txtMaxValue.Enter, txtOscRate.Enter
        m_txtBoxRestoreValue = CType(sender, TextBox).Text
    End Sub

    ''' <summary>
    ''' Allows backspace, digits, one decimal separator and one leading minus, and suppresses any
    ''' other key.
    ''' </summary>
    Private Sub TextBox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMinValue.KeyPress, txtMaxValue.KeyPress, txtOscRate.KeyPress

        Dim textBox As TextBox = CType(sender, TextBox)
        Dim original As String = textBox.Text

        Select Case e.KeyChar
            Case Convert.ToChar(Keys.Back)
                ' Backspace is always allowed

            Case Convert.ToChar(Keys.Enter)

                ' If validation rewrote the text, by restoring it or reformatting it, the dialog
                ' stays open so the result can be seen, and a second Enter commits it.
                If Not validateTextBox(textBox) Then
                    textBox.Text = m_txtBoxRestoreValue
                End If
                Call textBox.SelectAll()
                e.Handled = True

                ' this was added to revent this form's enter even handler.
                If (CType(sender, TextBox)).Text = original Then
                    cmdOK_Click(cmdOK, e)
                End If

            Case Convert.ToChar(Keys.Escape)
                textBox.Text = m_txtBoxRestoreValue
                e.Handled = True
            ' The separator is refused when the text already has one and the selection does not
            ' cover it. If the whole text is selected, the key simply replaces it.
            Case Me.DecimalChar
                ' Handle decimal point

                Dim selected As String = textBox.SelectedText

                'disallow the decimal point only if everything but minus sign is selected and
                ' decimal point is already present.
                If (textBox.SelectionLength <> original.Length) Then
                    If (selected.IndexOf(Me.DecimalChar) = -1) And (original.IndexOf(Me.DecimalChar) <> -1) Then e.Handled = True    'disallow decimal if already present and selection didn't contain it
                End If

            ' The minus sign is never typed in place. On a non-empty text it is put in front and
            ' the caret moved to the end, so "12" becomes "-12". It is refused if a minus is
            ' already present, unless the selection covers it or the whole text.
            Case "-"c
                ' Handle negative sign
                Dim selected As String = textBox.SelectedText

                If (textBox.SelectionLength <> original.Length) Then
                    If (selected.IndexOf("-") = -1) Then    'allow - only if it isn't selected
                        If (original.IndexOf("-") <> -1) Then    'don't allow if already there
                            e.Handled = True
                        Else
                            If original.Length <> 0 Then
                                textBox.Text = "-" & original
                                textBox.Select(textBox.Text.Length, 0)
                                e.Handled = True
                            End If
                        End If 'if not in text
                    End If 'if there is a newly selected "-"
                End If 'if everything isn't seleceted

            Case "0"c To "9"c
                ' Standard numeric characters


            Case Else
                e.Handled = True
        End Select

    End Sub

    ''' <summary>
    ''' Selecting all on click makes the next keystroke replace the whole value.
    ''' </summary>
    Private Sub TextBox_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtMinValue.MouseUp, txtMaxValue.MouseUp, txtOscRate.MouseUp

        CType(sender, TextBox).SelectAll()
    End Sub

    ''' <summary>
    ''' Cancelling after the restore keeps focus in the box until it holds a valid value.
    ''' </summary>
    Private Sub TextBox_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMinValue.Validating, txtMaxValue.Validating, txtOscRate.Validating

        Dim TxtBox As TextBox = CType(sender, TextBox)
        If Not validateTextBox(TxtBox) Then
            TxtBox.Text = m_txtBoxRestoreValue
            TxtBox.SelectAll()
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Rejects text that is not numeric. Otherwise it asks the local interface for the parameter's
    ''' allowed range, checks the text against it, and stores it in the local copy. It then reads
    ''' the value back, so the box shows the interface's normalized form. Returns False on any
    ''' rejection, and callers then restore the saved text.
    ''' </summary>
    Private Function validateTextBox(ByVal TxtBox As TextBox) As Boolean

        Dim MinValue() As Double ' HD 1930
        Dim MaxValue() As Double ' HD 1930

        ' Cleared in Finally, so every return path, including the early ones, re-enables LostFocus
        ' handling.
        m_IgnorLostFocus = True
        Try
            If Not IsNumeric(TxtBox.Text) Then
                MessageBox.Show("The value that you entered is not valid." & vbCrLf & "Please enter a valid value.", _
                                "Warning", MessageBoxButtons.OK)

                Return False
            Else
                Select Case TxtBox.Name

                    Case "txtMinValue"
                        'HD 1930: we now use the local API.
                        'HD 1930: we do the calculations using a local Maxim instance, to avoid screwing
                        ' the one that is currently being edited
                        localAPIInterface.GetPathParameterRanges("PathDelayMin", m_CurrPath, m_CurrChan, MaxValue, MinValue, m_CurrUnitNum)

                        If Not localAPIInterface.CheckParameterRange("PathDelayMin", MaxValue, MinValue, txtMinValue.Text, True) Then
                            Return False
                        Else
                            localAPIInterface.PathParameter("PathDelayMin", m_CurrPath, m_CurrChan, m_CurrUnitNum) = txtMinValue.Text
                            txtMinValue.Text = localAPIInterface.PathParameter("PathDelayMin", m_CurrPath, m_CurrChan, m_CurrUnitNum)
                            Return True
                        End If

                    Case "txtMaxValue"
                        localAPIInterface.GetPathParameterRanges("PathDelayMax", m_CurrPath, m_CurrChan, MaxValue, MinValue, m_CurrUnitNum)

                        If Not localAPIInterface.CheckParameterRange("PathDelayMax", MaxValue, MinValue, txtMaxValue.Text, True) Then
                            Return False
                        Else
                            localAPIInterface.PathParameter("PathDelayMax", m_CurrPath, m_CurrChan, m_CurrUnitNum) = txtMaxValue.Text

                            txtMaxValue.Text = localAPIInterface.PathParameter("PathDelayMax", m_CurrPath, m_CurrChan, m_CurrUnitNum)
                            Return True
                        End If

                    Case "txtOscRate"
                        localAPIInterface.GetPathParameterRanges("PathDelayFreq", m_CurrPath, m_CurrChan, MaxValue, MinValue, m_CurrUnitNum)

                        If Not m_APIInterface.CheckParameterRange("PathDelayFreq", MaxValue, MinValue, txtOscRate.Text, True) Then
                            Return False
                        Else
                            localAPIInterface.PathParameter("PathDelayFreq", m_CurrPath, m_CurrChan, m_CurrUnitNum) = txtOscRate.Text
                            txtOscRate.Text = localAPIInterface.PathParameter("PathDelayFreq", m_CurrPath, m_CurrChan, m_CurrUnitNum)

                            ' Also update the period (HD 1246)
                            lblPeriod.Text = localAPIInterface.PathParameter("PathDelayPeriod", m_CurrPath, m_CurrChan, m_CurrUnitNum)

                            Return True
                        End If
                    ' Reached only if a handled box's name does not match one of the three cases.
                    Case Else
                        MsgBox("Unrecognized Control: " & TxtBox.Name)
                        Return False
                End Select

            End If
        Finally
            m_IgnorLostFocus = False
        End Try

    End Function


    ''' <summary>
    ''' Can also be called from the Enter key handler. The min is compared with the live max to pick
    ''' the write order. With live max 10, new min 20 and new max 30, the max is written first so
    ''' the min is never set above the current max. Otherwise the min goes first.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        If CDbl(txtMinValue.Text) > CDbl(m_APIInterface.PathParameter("PathDelayMax", m_CurrPath, m_CurrChan, m_CurrUnitNum)) Then
            ' Need to setup Max first, before we can setup Min.
            m_APIInterface.PathParameter("PathDelayMax", m_CurrPath, m_CurrChan, m_CurrUnitNum) = txtMaxValue.Text
            m_APIInterface.PathParameter("PathDelayMin", m_CurrPath, m_CurrChan, m_CurrUnitNum) = txtMinValue.Text
        Else
            m_APIInterface.PathParameter("PathDelayMin", m_CurrPath, m_CurrChan, m_CurrUnitNum) = txtMinValue.Text
            m_APIInterface.PathParameter("PathDelayMax", m_CurrPath, m_CurrChan, m_CurrUnitNum) = txtMaxValue.Text
        End If
        ' The rate is written last; the period is not written because the interface derives it.
        m_APIInterface.PathParameter("PathDelayFreq", m_CurrPath, m_CurrChan, m_CurrUnitNum) = txtOscRate.Text
        m_APIInterface.IsDirty = True
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs validation again when focus leaves a box, restoring the saved text on failure and
    ''' reselecting it.
    ''' </summary>
    Private Sub txtDoppler_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMinValue.LostFocus, txtMaxValue.LostFocus, txtOscRate.LostFocus

        ' Ignore the event if already running the validateTextBox code
        ' This is the quick and easy way to get around functions
        ' throwing their own Lost Focus events HD 1574 and 1611
        If m_IgnorLostFocus Then Exit Sub

        Dim TxtBox As TextBox = CType(sender, TextBox)

        If Not validateTextBox(TxtBox) Then
            TxtBox.Text = m_txtBoxRestoreValue
        End If

        Call TxtBox.SelectAll()

    End Sub

    ''' <summary>
    ''' A minus anywhere but the front is kept and the text before it dropped: "12-5" has its minus
    ''' at index 2, so Remove(0, 2) leaves "-5". Setting Text raises this event again, but the minus
    ''' is then at index 0 and nothing changes.
    ''' </summary>
    Private Sub txtMaxValue_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOscRate.TextChanged, txtMaxValue.TextChanged, txtMinValue.TextChanged

        Dim box As TextBox = CType(sender, TextBox)
        If box.Text.IndexOf("-") <> -1 AndAlso box.Text.IndexOf("-") <> 0 Then
            box.Text = box.Text.Remove(0, box.Text.IndexOf("-"))
        End If

    End Sub
End Class
