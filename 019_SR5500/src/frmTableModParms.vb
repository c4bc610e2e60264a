' Edits the modulation parameters of one path on one channel of one unit, with a scratch copy so
' that changes are only committed on OK. Load reads the current values from the live APIInterface
' into the controls and builds a separate scratch suite with its own APIInterface. Each edited box
' is checked against a range, written into the scratch interface, and read back together with the
' values that depend on it. OK checks all six boxes again and copies them to the live interface;
' Cancel drops the scratch copy. The six boxes share two pieces of state: the value captured on
' Enter, used to revert, and a flag that mutes KeyPress and LostFocus while a validation is
' running.
Option Explicit On

Imports System.Threading
Imports Miroria.WirelessChEmulator

Public Class frmTableModParms

    ' vars to handle language-dependant decimal characters
    Private DecimalChar As Char = Format(0.0, "0.0").Chars(1)
    Private m_APIInterface As APIInterface
    ''' <summary>
    ''' Path and channel are zero-based indexes, shown one higher in the caption.
    ''' </summary>
    Private m_CurrPath As Integer
    Private m_CurrChan As Integer
    Private m_CurrPathSel As Integer
    Private m_CurrUnitNum As Integer
    ''' <summary>
    ''' Text a box had when it received focus; Escape, a failed Enter, Validating and LostFocus all
    ''' put it back.
    ''' </summary>
    Private m_txtBoxRestoreValue As String
    ''' <summary>
    ''' Scratch interface over localSuite; validation writes here, and the live m_APIInterface is
    ''' only written by cmdOK_Click.
    ''' </summary>
    Private localAPIInterface As APIInterface
    Private localSuite As SR5500Suite
    Private writeLock As New ReaderWriterLock
    ''' <summary>
    ''' True only while validateTextBox runs, so that a warning box taking focus does not re-enter
    ''' validation through LostFocus or KeyPress.
    ''' </summary>
    Private m_IgnorLostFocus As Boolean = False

    Public Sub New(ByVal objAPIInterface As APIInterface, ByVal iCurrChan As Integer, ByVal iCurrPath As Integer, ByVal iCurrPathSel As Integer, Optional ByVal iUnitNum As Integer = -1)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        m_APIInterface = objAPIInterface
        m_CurrPath = iCurrPath
        m_CurrChan = iCurrChan
        m_CurrPathSel = iCurrPathSel
        ' The default of -1 means no unit was given, so the unit currently selected on the live
        ' interface is used.
        If iUnitNum = -1 Then
            m_CurrUnitNum = m_APIInterface.UnitNum
        Else
            m_CurrUnitNum = iUnitNum
        End If
    End Sub

    Private Sub FormTableModParms_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim iIndex As Integer
        Dim astrSpectrumList() As String
        Dim iLower As Integer
        Dim iUpper As Integer
        ' With m_CurrChan = 0 and m_CurrPath = 2 the caption reads "Channel 1 Path 3 Modulation
        ' Parameters".
        Text = "Channel " & CStr(m_CurrChan + 1) & " Path " & CStr(m_CurrPath + 1) & " Modulation Parameters"
        CenterPopScreen(Me)

        localSuite = New SR5500Suite
        ' The clone below addresses unit m_CurrUnitNum inside the scratch suite, so that
        ' many units must exist here first.
        For iIndex = 0 To 3
            localSuite.AddUnit()
        Next iIndex

        ' The clone fills the scratch unit at the same index as the live one, so both interfaces
        ' can be addressed with the same m_CurrUnitNum.
        FileManager.CloneFader_NoOverhead(localSuite.Unit(m_CurrUnitNum), m_CurrUnitNum)

        ' The scratch interface reuses the live hardware manager, but its suite is separate from
        ' the live one.
        localAPIInterface = New APIInterface(localSuite, m_APIInterface.HardwareManager)
        localAPIInterface.UnitNum = m_CurrUnitNum

        ' set the text strings of all the text boxes
        txtVelocity.Text = m_APIInterface.PathParameter("PathFadingDoppVel", m_CurrPath, m_CurrChan, m_CurrUnitNum)
        txtDoppler.Text = m_APIInterface.PathParameter("PathFadingDoppFreq", m_CurrPath, m_CurrChan, m_CurrUnitNum)

        ' fill in the spectrum combo box
        astrSpectrumList = APIList.FadSpecShapeList
        ' The list is rebuilt from APIList.FadSpecShapeList, and then the live path's shape is
        ' selected; if that shape is not in the list, IndexOf gives -1 and the combo is left with
        ' no selection.
        cmbSpectrum.Items.Clear()
        iLower = 0
        iUpper = astrSpectrumList.GetUpperBound(0)
        For iIndex = iLower To iUpper
            cmbSpectrum.Items.Add(astrSpectrumList(iIndex))
        Next iIndex
        ' select the correct one
        cmbSpectrum.SelectedIndex = cmbSpectrum.Items.IndexOf(m_APIInterface.PathParameter("PathFadSpecShape", m_CurrPath, m_CurrChan, m_CurrUnitNum))

        txtKFactor.Text = m_APIInterface.PathParameter("PathRicianK", m_CurrPath, m_CurrChan, m_CurrUnitNum)
        txtLOSAOA.Text = m_APIInterface.PathParameter("PathLOSAOA", m_CurrPath, m_CurrChan, m_CurrUnitNum)
        lblLOSDoppler.Text = m_APIInterface.PathParameter("PathLOSDoppler", m_CurrPath, m_CurrChan, m_CurrUnitNum)

        txtPhaseShift.Text = m_APIInterface.PathParameter("PathPhaseShift", m_CurrPath, m_CurrChan, m_CurrUnitNum)
        txtFreqShift.Text = m_APIInterface.PathParameter("PathFreqShift", m_CurrPath, m_CurrChan, m_CurrUnitNum)

        ' Groups are enabled cumulatively by type: static enables only the static group, fading
        ' adds the fading group, and Rician fading adds the Rician group; Nakagami and any unknown
        ' type disable all three and show a warning.
        Select Case APIConv.StringToModType(m_APIInterface.PathParameter("PathStatus", m_CurrPath, m_CurrChan, m_CurrUnitNum))
            Case ModulationType.StaticRay
                grpStatic.Enabled = True
                grpFading.Enabled = False
                grpRician.Enabled = False
            Case ModulationType.Fading
                grpStatic.Enabled = True
                grpFading.Enabled = True
                grpRician.Enabled = False
            Case ModulationType.RicianFading
                grpStatic.Enabled = True
                grpFading.Enabled = True
                grpRician.Enabled = True
            Case ModulationType.Nakagami
                grpStatic.Enabled = False
                grpFading.Enabled = False
                grpRician.Enabled = False
                MsgBox("Nakagami modulation type is currently unsupported.")
            Case Else
                grpStatic.Enabled = False
                grpFading.Enabled = False
                grpRician.Enabled = False
                MsgBox("Unrecognized modulation type.")
        End Select
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Nothing is written to m_APIInterface here, so every edit made in the scratch interface
        ' is discarded.
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    ' store current value
    Private Sub TextBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDoppler.Enter, _
    txtFreqShift.Enter, txtKFactor.Enter, txtLOSAOA.Enter, txtPhaseShift.Enter, txtVelocity.Enter
        ' Captured on Enter so that later handlers can revert to the value the box had before
        ' editing started.
        m_txtBoxRestoreValue = CType(sender, TextBox).Text
    End Sub

    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtDoppler.KeyPress, _
    txtFreqShift.KeyPress, txtKFactor.KeyPress, txtLOSAOA.KeyPress, txtPhaseShift.KeyPress, txtVelocity.KeyPress

        ' do not process key pressed while a value is being validated
        If m_IgnorLostFocus = True Then
            Return
        End If

        Dim txtBox As TextBox
        Dim lastValue As String

        txtBox = CType(sender, TextBox)
        lastValue = txtBox.Text

        ' Backspace and digits are left to the box, Enter validates in place, Escape reverts, the
        ' decimal separator and minus follow the rules below, and every other character is
        ' swallowed.
        Select Case e.KeyChar
            Case Chr(Keys.Back)
                Return
            Case Chr(Keys.Enter)
                If validateTextBox(txtBox) = False Then
                    txtBox.Text = m_txtBoxRestoreValue
                End If
                txtBox.SelectAll()
                e.Handled = True
            Case Chr(Keys.Escape)
                txtBox.Text = m_txtBoxRestoreValue
                e.Handled = True
            ' A separator is let through when the whole text is selected, or when the selection
            ' already holds a separator, because typing replaces the selection; otherwise it is
            ' blocked if the text already contains one, so typing '.' into "1.5" with the caret at
            ' the end does nothing.
            Case DecimalChar
                ' do not allow decimal char if we already have one
                ' unless the entire text is selected
                If txtBox.SelectionLength = lastValue.Length Then
                    Return
                End If
                If txtBox.SelectedText.IndexOf(DecimalChar) <> -1 Then
                    Return
                End If
                If lastValue.IndexOf(DecimalChar) <> -1 Then
                    e.Handled = True
                End If
            ' Minus follows the same selection checks; if the text has no minus and is not empty,
            ' the minus is put at the front wherever the caret is, so "25" becomes "-25", and the
            ' key itself is swallowed; on an empty box it is typed normally.
            Case "-"c
                ' do not allow minus char if we already have one
                ' unless the entire text is selected
                If txtBox.SelectionLength = lastValue.Length Then
                    Return
                End If
                If txtBox.SelectedText.IndexOf("-") <> -1 Then
                    Return
                End If
                If lastValue.IndexOf("-") <> -1 Then
                    e.Handled = True
                Else
                    If lastValue.Length <> 0 Then ' add minus to current value
                        txtBox.Text = "-" & lastValue

                        ' restore the caret to end of string
                        txtBox.Select(txtBox.Text.Length, 0)
                        e.Handled = True
                    End If
                End If
            Case "0"c To "9"c
                ' let it add a digit at caret position automatically
            Case Else
                ' Letters, spaces and other punctuation never reach the box.
                e.Handled = True
        End Select
    End Sub

    Private Sub txtDoppler_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) _
    Handles txtDoppler.MouseUp, txtFreqShift.MouseUp, txtKFactor.MouseUp, txtLOSAOA.MouseUp, txtPhaseShift.MouseUp, txtVelocity.MouseUp

        ' Selecting the whole text on click makes the next keystroke replace it, which also lets
        ' the separator and minus rules accept those keys.
        CType(sender, TextBox).SelectAll()
    End Sub

    ''' <summary>
    ''' Setting e.Cancel after reverting keeps focus in the box, so the user cannot leave it while
    ''' it holds a rejected value.
    ''' </summary>
    Private Sub txtDoppler_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDoppler.Validating, txtFreqShift.Validating, txtKFactor.Validating, txtLOSAOA.Validating, txtPhaseShift.Validating, txtVelocity.Validating
        Dim TxtBox As TextBox = CType(sender, TextBox)
        If validateTextBox(TxtBox) = False Then
            TxtBox.Text = Me.m_txtBoxRestoreValue
            TxtBox.SelectAll()
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Dispatches on the control's Name. Each case gets the range from the scratch interface,
    ''' checks the text through the live interface's CheckParameterRange, stores the text in the
    ''' scratch interface and reads the stored values back into the boxes. Velocity and Doppler
    ''' refresh each other as well as the frequency shift and the LOS Doppler label; LOS AOA
    ''' refreshes the LOS Doppler label. The Finally block clears m_IgnorLostFocus on every return.
    ''' </summary>
    Private Function validateTextBox(ByVal TxtBox As TextBox) As Boolean
        Dim unterValidRange() As Double
        Dim obenValidRange() As Double
        m_IgnorLostFocus = True
        Try
            ' check for numeric value
            If IsNumeric(TxtBox.Text) = False Then
                MessageBox.Show("The value that you entered is not valid." & ControlChars.CrLf & "Please enter a valid value.", "Warning")
                Return False
            End If

            Select Case TxtBox.Name
                Case "txtVelocity"
                    ' set the range and check if it's inside
                    localAPIInterface.GetPathParameterRanges("PathFadingDoppVel", m_CurrPath, m_CurrChan, obenValidRange, unterValidRange, m_CurrUnitNum)
                    ' A failed check returns False without storing anything in the scratch
                    ' interface.
                    If m_APIInterface.CheckParameterRange("PathFadingDoppVel", obenValidRange, unterValidRange, txtVelocity.Text, True) = False Then
                        Return False
                    End If

                    ' set the value
                    localAPIInterface.PathParameter("PathFadingDoppVel", m_CurrPath, m_CurrChan, m_CurrUnitNum) = txtVelocity.Text

                    ' Reading back after the write makes the boxes show the values held in the
                    ' scratch interface, including the linked Doppler, frequency shift and LOS
                    ' Doppler values.
                    txtVelocity.Text = localAPIInterface.PathParameter("PathFadingDoppVel", m_CurrPath, m_CurrChan, m_CurrUnitNum)
                    txtDoppler.Text = localAPIInterface.PathParameter("PathFadingDoppFreq", m_CurrPath, m_CurrChan, m_CurrUnitNum)
                    txtFreqShift.Text = localAPIInterface.PathParameter("PathFreqShift", m_CurrPath, m_CurrChan, m_CurrUnitNum)
                    lblLOSDoppler.Text = localAPIInterface.PathParameter("PathLOSDoppler", m_CurrPath, m_CurrChan, m_CurrUnitNum)

                    Return True
                Case "txtDoppler"
                    ' set the range and check if it's inside
                    localAPIInterface.GetPathParameterRanges("PathFadingDoppFreq", m_CurrPath, m_CurrChan, obenValidRange, unterValidRange, m_CurrUnitNum)
                    If m_APIInterface.CheckParameterRange("PathFadingDoppFreq", obenValidRange, unterValidRange, txtDoppler.Text, True) = False Then
                        Return False
                    End If

                    ' set the value
                    localAPIInterface.PathParameter("PathFadingDoppFreq", m_CurrPath, m_CurrChan, m_CurrUnitNum) = txtDoppler.Text

                    txtDoppler.Text = localAPIInterface.PathParameter("PathFadingDoppFreq", m_CurrPath, m_CurrChan, m_CurrUnitNum)
                    txtVelocity.Text = localAPIInterface.PathParameter("PathFadingDoppVel", m_CurrPath, m_CurrChan, m_CurrUnitNum)
                    txtFreqShift.Text = localAPIInterface.PathParameter("PathFreqShift", m_CurrPath, m_CurrChan, m_CurrUnitNum)
                    lblLOSDoppler.Text = localAPIInterface.PathParameter("PathLOSDoppler", m_CurrPath, m_CurrChan, m_CurrUnitNum)

                    Return True
                Case "txtKFactor"
                    ' set the range and check if it's inside
                    localAPIInterface.GetPathParameterRanges("PathRicianK", m_CurrPath, m_CurrChan, obenValidRange, unterValidRange, m_CurrUnitNum)
                    If m_APIInterface.CheckParameterRange("PathRicianK", obenValidRange, unterValidRange, txtKFactor.Text, True) = False Then
                        Return False
                    End If

                    ' set the value
                    localAPIInterface.PathParameter("PathRicianK", m_CurrPath, m_CurrChan, m_CurrUnitNum) = txtKFactor.Text

                    txtKFactor.Text = localAPIInterface.PathParameter("PathRicianK", m_CurrPath, m_CurrChan, m_CurrUnitNum)

                    Return True
                Case "txtLOSAOA"
                    ' set the range and check if it's inside
                    localAPIInterface.GetPathParameterRanges("PathLOSAOA", m_CurrPath, m_CurrChan, obenValidRange, unterValidRange, m_CurrUnitNum)
                    If m_APIInterface.CheckParameterRange("PathLOSAOA", obenValidRange, unterValidRange, txtLOSAOA.Text, True) = False Then
                        Return False
                    End If

                    ' set the value
                    localAPIInterface.PathParameter("PathLOSAOA", m_CurrPath, m_CurrChan, m_CurrUnitNum) = txtLOSAOA.Text

                    ' The LOS Doppler label is refreshed because it is read back after every LOS
                    ' AOA change.
                    txtLOSAOA.Text = localAPIInterface.PathParameter("PathLOSAOA", m_CurrPath, m_CurrChan, m_CurrUnitNum)
                    lblLOSDoppler.Text = localAPIInterface.PathParameter("PathLOSDoppler", m_CurrPath, m_CurrChan, m_CurrUnitNum)

                    Return True
                Case "txtPhaseShift"
                    ' set the range and check if it's inside
                    localAPIInterface.GetPathParameterRanges("PathPhaseShift", m_CurrPath, m_CurrChan, obenValidRange, unterValidRange, m_CurrUnitNum)
                    If m_APIInterface.CheckParameterRange("PathPhaseShift", obenValidRange, unterValidRange, txtPhaseShift.Text, True) = False Then
                        Return False
                    End If

                    ' set the value
                    localAPIInterface.PathParameter("PathPhaseShift", m_CurrPath, m_CurrChan, m_CurrUnitNum) = txtPhaseShift.Text

                    txtPhaseShift.Text = localAPIInterface.PathParameter("PathPhaseShift", m_CurrPath, m_CurrChan, m_CurrUnitNum)

                    Return True
                Case "txtFreqShift"
                    ' set the range and check if it's inside
                    localAPIInterface.GetPathParameterRanges("PathFreqShift", m_CurrPath, m_CurrChan, obenValidRange, unterValidRange, m_CurrUnitNum)
                    If m_APIInterface.CheckParameterRange("PathFreqShift", obenValidRange, unterValidRange, txtFreqShift.Text, True) = False Then
                        Return False
                    End If

                    ' set the value
                    localAPIInterface.PathParameter("PathFreqShift", m_CurrPath, m_CurrChan, m_CurrUnitNum) = txtFreqShift.Text

                    txtFreqShift.Text = localAPIInterface.PathParameter("PathFreqShift", m_CurrPath, m_CurrChan, m_CurrUnitNum)

                    Return True
                ' A box with an unexpected Name gets a message and then falls through to the
                ' Return False below.
                Case Else
                    MsgBox("Unrecognized Control: " & TxtBox.Name)
            End Select
            Return False
        Finally
            m_IgnorLostFocus = False
        End Try
    End Function

    ''' <summary>
    ''' Re-runs validateTextBox on all six boxes in a fixed order and stops at the first failure,
    ''' leaving the dialog open; each run also rewrites the scratch interface and refreshes the
    ''' linked boxes before the next one is checked.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim txtBox As New TextBox ' to refer to a textbox only

        ' check they all contain valid entires
        If validateTextBox(txtDoppler) = False Then Exit Sub
        If validateTextBox(txtFreqShift) = False Then Exit Sub
        If validateTextBox(txtKFactor) = False Then Exit Sub
        If validateTextBox(txtLOSAOA) = False Then Exit Sub
        If validateTextBox(txtPhaseShift) = False Then Exit Sub
        If validateTextBox(txtVelocity) = False Then Exit Sub

        ' set real object
        m_APIInterface.PathParameter("PathFadingDoppVel", m_CurrPath, m_CurrChan, m_CurrUnitNum) = txtVelocity.Text
        m_APIInterface.PathParameter("PathFadingDoppFreq", m_CurrPath, m_CurrChan, m_CurrUnitNum) = txtDoppler.Text
        ' The spectrum shape is not validated; the combo text is written as it is.
        m_APIInterface.PathParameter("PathFadSpecShape", m_CurrPath, m_CurrChan, m_CurrUnitNum) = cmbSpectrum.Text
        m_APIInterface.PathParameter("PathRicianK", m_CurrPath, m_CurrChan, m_CurrUnitNum) = txtKFactor.Text
        m_APIInterface.PathParameter("PathLOSAOA", m_CurrPath, m_CurrChan, m_CurrUnitNum) = txtLOSAOA.Text
        m_APIInterface.PathParameter("PathPhaseShift", m_CurrPath, m_CurrChan, m_CurrUnitNum) = txtPhaseShift.Text
        m_APIInterface.PathParameter("PathFreqShift", m_CurrPath, m_CurrChan, m_CurrUnitNum) = txtFreqShift.Text

        ' IsDirty is raised after the live interface has received all seven values.
        m_APIInterface.IsDirty = True
        DialogResult = DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' Reloads the six boxes and the LOS Doppler label from the stored path parameters, replacing
    ''' any unsaved typing.
    ''' </summary>
    Private Sub refreshAllTextBoxes2()
        ' restore the values in the textboxes
        txtVelocity.Text = localAPIInterface.PathParameter("PathFadingDoppVel", m_CurrPath, m_CurrChan, m_CurrUnitNum)
        txtDoppler.Text = localAPIInterface.PathParameter("PathFadingDoppFreq", m_CurrPath, m_CurrChan, m_CurrUnitNum)
        txtKFactor.Text = m_APIInterface.PathParameter("PathRicianK", m_CurrPath, m_CurrChan, m_CurrUnitNum)
        txtLOSAOA.Text = localAPIInterface.PathParameter("PathLOSAOA", m_CurrPath, m_CurrChan, m_CurrUnitNum)
        lblLOSDoppler.Text = localAPIInterface.PathParameter("PathLOSDoppler", m_CurrPath, m_CurrChan, m_CurrUnitNum)
        txtPhaseShift.Text = localAPIInterface.PathParameter("PathPhaseShift", m_CurrPath, m_CurrChan, m_CurrUnitNum)
        txtFreqShift.Text = localAPIInterface.PathParameter("PathFreqShift", m_CurrPath, m_CurrChan, m_CurrUnitNum)
    End Sub

    Private Sub txtDoppler_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDoppler.LostFocus, txtFreqShift.LostFocus, txtKFactor.LostFocus, txtLOSAOA.LostFocus, txtPhaseShift.LostFocus, txtVelocity.LostFocus
        ' do not process lost focus event while a value is being validated
        If m_IgnorLostFocus = True Then
            Return
        End If

        Dim TxtBox As TextBox = CType(sender, TextBox)
        ' On failure the box is reverted to its Enter value, but focus is still allowed to move
        ' on.
        If validateTextBox(TxtBox) = False Then
            TxtBox.Text = Me.m_txtBoxRestoreValue
        End If
        TxtBox.SelectAll()
    End Sub

    Private Sub txtDoppler_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDoppler.TextChanged, txtFreqShift.TextChanged, txtKFactor.TextChanged, txtLOSAOA.TextChanged, txtPhaseShift.TextChanged, txtVelocity.TextChanged
        Dim tb As TextBox = CType(sender, TextBox)
        ' A minus that is not first makes everything before it be removed, so "12-3" becomes "-3";
        ' the resulting TextChanged finds the minus at index 0 and changes nothing more.
        If tb.Text.IndexOf("-") <> -1 AndAlso tb.Text.IndexOf("-") <> 0 Then
            tb.Text = tb.Text.Remove(0, tb.Text.IndexOf("-"))
        End If
    End Sub
End Class
