' Edits the correlation coefficients between channels of several units through the text boxes in
' m_txtbcCorrCoef. That array is used from index 1, and the active boxes are the visible run that
' starts there. When a box gets focus, the values of all earlier boxes go to m_APIInterface to get
' the allowed range for that box, and boxes after it become read-only, so entries are made in
' order. OK parses every visible box, runs the same range check on the whole list and, only if it
' passes, writes the "SuiteCorrCoefMatrix" suite parameter and closes. m_bOKbntClicked is shared
' with setRangeCheck and decides whether out-of-range warnings appear.
Imports Miroria.CommunicationsAnalyzer
Imports System.Math


Partial Public Class frmCorCoefBetweenUnits
    Inherits System.Windows.Forms.Form

#Region " Form Member Functions "

    ''' <summary>
    ''' Validates all visible boxes and, on success, stores them as the suite's correlation matrix
    ''' and closes the form. On any failure it returns with the form enabled and focus on the
    ''' offending box.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As Object, _
                                       ByVal e As System.EventArgs) _
                                       Handles btnOK.Click
        ' The form stays disabled while checking, and every exit path below enables it again.
        Me.Enabled = False
        ' Makes setRangeCheck show its out-of-range dialog; the flag is cleared right after that
        ' check.
        m_bOKbntClicked = True
        Const ciSingleChMinIndex As Integer = 1

        Dim dArrCorrCoef() As Double
        Dim iArrayMaxSize As Integer
        Dim iIndex As Integer
        ' Leaves iArrayMaxSize at the last visible index before the first hidden box. For example,
        ' if boxes 1 to 3 are visible and box 4 is hidden, the size is 3 and the array gets
        ' elements 0 to 2. If box 1 is hidden, the size stays 0 and the ReDim makes an empty
        ' array.
        For iIndex = ciSingleChMinIndex To m_txtbcCorrCoef.Length - 1
            If m_txtbcCorrCoef(iIndex).Visible = False Then
                Exit For
            End If
            iArrayMaxSize = iIndex
        Next

        ReDim dArrCorrCoef(iArrayMaxSize - 1)
        Dim sCorrCoef As String

        For iIndex = ciSingleChMinIndex To iArrayMaxSize
            Try
                ' Box i goes to element i-1, because the boxes count from 1 and the array from 0.
                dArrCorrCoef(iIndex - 1) = CDbl(m_txtbcCorrCoef(iIndex).Text)
            Catch ex As Exception
                ' CDbl throws on non-numeric text. The unit and channel pair is reported, focus
                ' moves to that box and the parameter is left unchanged.
                Dim objCorrCoefChInfo As CorrCoefChUnitInfo = getCorrCoefUnitChInfo(iIndex)
                m_bOKbntClicked = False
                Me.Enabled = True
                sCorrCoef = "Correlation coefficient value between Unit" & objCorrCoefChInfo.sUnitX & " " & _
                        "Ch" & objCorrCoefChInfo.sChUnitX & " and " & "Unit" & objCorrCoefChInfo.sUnitY & " " & _
                        "Ch" & objCorrCoefChInfo.sChUnitY & ", is not a numeric value."
                MessageBox.Show(sCorrCoef, "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                m_txtbcCorrCoef(iIndex).Focus()
                Exit Sub
            End Try
        Next
        ' Checks the full list at once, so a value that was valid when typed can still fail here
        ' if an earlier value changed later.
        Dim objCheckRange As TextBoxRange = setRangeCheck(dArrCorrCoef)
        m_bOKbntClicked = False
        If objCheckRange.bRangeValid = True Then
            ' The parameter is written only after every value parsed and passed the range check.
            m_APIInterface.SuiteParamete("SuiteCorrCoefMatrix") = _
                        APIConv.SuiteCorrCoefMatrixToString(dArrCorrCoef)
            ' Mono ignores Close on a disabled form, so the form takes input again first.
            Me.Enabled = True
            Me.Close()
        Else
            Me.Enabled = True
            ' setRangeCheck has already shown any dialog; this only moves focus to the 1-based box
            ' it reported.
            m_txtbcCorrCoef(objCheckRange.iTextBoxIndexError).Focus()
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Closes without writing anything, so edits in the boxes are dropped.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, _
                                           ByVal e As System.EventArgs) _
                                           Handles btnCancel.Click

        Me.Close()

    End Sub
    ''' <summary>
    ''' Relabels the U2 to U4 headings for single-channel units and hides the m_lblChX label at
    ''' m_NumOfUnits.
    ''' </summary>
    Private Sub setLabelForSingleCh()
        lbl_Ch02.Text = "U2 Ch1"
        lbl_Ch03.Text = "U3 Ch1"
        lbl_Ch04.Text = "U4 Ch1"
        lblCh02.Text = "U2 Ch1"
        lblCh03.Text = "U3 Ch1"
        m_lblChX(m_NumOfUnits).Visible = False
    End Sub

    ''' <summary>
    ''' One handler shared by every coefficient box. It recomputes the allowed range of the focused
    ''' box from the boxes before it and locks the boxes after it.
    ''' </summary>
    Private Sub txtbcCorCoefChxChy_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        txtbcCorCoefCh16Ch15.GotFocus, _
        txtbcCorCoefCh16Ch14.GotFocus, _
        txtbcCorCoefCh16Ch13.GotFocus, _
        txtbcCorCoefCh16Ch12.GotFocus, _
        txtbcCorCoefCh16Ch11.GotFocus, _
        txtbcCorCoefCh16Ch10.GotFocus, _
        txtbcCorCoefCh15Ch14.GotFocus, _
        txtbcCorCoefCh15Ch13.GotFocus, _
        txtbcCorCoefCh15Ch12.GotFocus, _
        txtbcCorCoefCh15Ch11.GotFocus, _
        txtbcCorCoefCh15Ch10.GotFocus, _
        txtbcCorCoefCh14Ch13.GotFocus, _
        txtbcCorCoefCh14Ch12.GotFocus, _
        txtbcCorCoefCh14Ch11.GotFocus, _
        txtbcCorCoefCh14Ch10.GotFocus, _
        txtbcCorCoefCh13Ch12.GotFocus, _
        txtbcCorCoefCh13Ch11.GotFocus, _
        txtbcCorCoefCh13Ch10.GotFocus, _
        txtbcCorCoefCh12Ch11.GotFocus, _
        txtbcCorCoefCh12Ch10.GotFocus, _
        txtbcCorCoefCh11Ch10.GotFocus, _
        txtbcCorCoefCh03Ch02.GotFocus, _
        txtbcCorCoefCh03Ch01.GotFocus, _
        txtbcCorCoefCh02Ch01.GotFocus, _
        txtbcCorCoefCh07Ch06.GotFocus, _
        txtbcCorCoefCh07Ch05.GotFocus, _
        txtbcCorCoefCh07Ch04.GotFocus, _
        txtbcCorCoefCh07Ch03.GotFocus, _
        txtbcCorCoefCh07Ch02.GotFocus, _
        txtbcCorCoefCh07Ch01.GotFocus, _
        txtbcCorCoefCh06Ch05.GotFocus, _
        txtbcCorCoefCh06Ch04.GotFocus, _
        txtbcCorCoefCh06Ch03.GotFocus, _
        txtbcCorCoefCh06Ch02.GotFocus, _
        txtbcCorCoefCh06Ch01.GotFocus, _
        txtbcCorCoefCh05Ch04.GotFocus, _
        txtbcCorCoefCh05Ch03.GotFocus, _
        txtbcCorCoefCh05Ch02.GotFocus, _
        txtbcCorCoefCh05Ch01.GotFocus, _
        txtbcCorCoefCh04Ch03.GotFocus, _
        txtbcCorCoefCh04Ch02.GotFocus, _
        txtbcCorCoefCh04Ch01.GotFocus, _
        txtbcCorCoefCh16Ch02.GotFocus, _
        txtbcCorCoefCh16Ch01.GotFocus, _
        txtbcCorCoefCh15Ch02.GotFocus, _
        txtbcCorCoefCh15Ch01.GotFocus, _
        txtbcCorCoefCh14Ch02.GotFocus, _
        txtbcCorCoefCh14Ch01.GotFocus, _
        txtbcCorCoefCh13Ch02.GotFocus, _
        txtbcCorCoefCh13Ch01.GotFocus, _
        txtbcCorCoefCh12Ch02.GotFocus, _
        txtbcCorCoefCh12Ch01.GotFocus, _
        txtbcCorCoefCh11Ch03.GotFocus, _
        txtbcCorCoefCh11Ch02.GotFocus, _
        txtbcCorCoefCh11Ch01.GotFocus, _
        txtbcCorCoefCh10Ch09.GotFocus, _
        txtbcCorCoefCh10Ch08.GotFocus, _
        txtbcCorCoefCh10Ch07.GotFocus, _
        txtbcCorCoefCh10Ch06.GotFocus, _
        txtbcCorCoefCh10Ch05.GotFocus, _
        txtbcCorCoefCh10Ch04.GotFocus, _
        txtbcCorCoefCh10Ch03.GotFocus, _
        txtbcCorCoefCh10Ch02.GotFocus, _
        txtbcCorCoefCh10Ch01.GotFocus, _
        txtbcCorCoefCh09Ch08.GotFocus, _
        txtbcCorCoefCh09Ch07.GotFocus, _
        txtbcCorCoefCh09Ch06.GotFocus, _
        txtbcCorCoefCh09Ch05.GotFocus, _
        txtbcCorCoefCh09Ch04.GotFocus, _
        txtbcCorCoefCh09Ch03.GotFocus, _
        txtbcCorCoefCh09Ch02.GotFocus, _
        txtbcCorCoefCh09Ch01.GotFocus, _
        txtbcCorCoefCh08Ch07.GotFocus, _
        txtbcCorCoefCh08Ch06.GotFocus, _
        txtbcCorCoefCh08Ch05.GotFocus, _
        txtbcCorCoefCh08Ch04.GotFocus, _
        txtbcCorCoefCh08Ch03.GotFocus, _
        txtbcCorCoefCh08Ch02.GotFocus, _
        txtbcCorCoefCh08Ch01.GotFocus, _
        txtbcCorCoefCh14Ch09.GotFocus, _
        txtbcCorCoefCh13Ch09.GotFocus, _
        txtbcCorCoefCh12Ch09.GotFocus, _
        txtbcCorCoefCh11Ch09.GotFocus, _
        txtbcCorCoefCh11Ch08.GotFocus, _
        txtbcCorCoefCh11Ch07.GotFocus, _
        txtbcCorCoefCh11Ch06.GotFocus, _
        txtbcCorCoefCh11Ch05.GotFocus, _
        txtbcCorCoefCh11Ch04.GotFocus, _
        txtbcCorCoefCh16Ch09.GotFocus, _
        txtbcCorCoefCh15Ch09.GotFocus, _
        txtbcCorCoefCh16Ch08.GotFocus, _
        txtbcCorCoefCh16Ch07.GotFocus, _
        txtbcCorCoefCh16Ch06.GotFocus, _
        txtbcCorCoefCh16Ch05.GotFocus, _
        txtbcCorCoefCh16Ch04.GotFocus, _
        txtbcCorCoefCh15Ch08.GotFocus, _
        txtbcCorCoefCh15Ch07.GotFocus, _
        txtbcCorCoefCh15Ch06.GotFocus, _
        txtbcCorCoefCh15Ch05.GotFocus, _
        txtbcCorCoefCh15Ch04.GotFocus, _
        txtbcCorCoefCh14Ch08.GotFocus, _
        txtbcCorCoefCh14Ch07.GotFocus, _
        txtbcCorCoefCh14Ch06.GotFocus, _
        txtbcCorCoefCh14Ch05.GotFocus, _
        txtbcCorCoefCh14Ch04.GotFocus, _
        txtbcCorCoefCh13Ch08.GotFocus, _
        txtbcCorCoefCh13Ch07.GotFocus, _
        txtbcCorCoefCh13Ch06.GotFocus, _
        txtbcCorCoefCh13Ch05.GotFocus, _
        txtbcCorCoefCh12Ch08.GotFocus, _
        txtbcCorCoefCh12Ch07.GotFocus, _
        txtbcCorCoefCh12Ch06.GotFocus, _
        txtbcCorCoefCh12Ch05.GotFocus, _
        txtbcCorCoefCh16Ch03.GotFocus, _
        txtbcCorCoefCh15Ch03.GotFocus, _
        txtbcCorCoefCh14Ch03.GotFocus, _
        txtbcCorCoefCh13Ch04.GotFocus, _
        txtbcCorCoefCh13Ch03.GotFocus, _
        txtbcCorCoefCh12Ch04.GotFocus, _
        txtbcCorCoefCh12Ch03.GotFocus

        Dim dArrCorrCoef() As Double
        Dim bIsReadOnly As Boolean = False
        Try
            ' Walks the visible boxes in order and stops at the first hidden one.
            For iTextBoxIndex As Integer = 1 To m_txtbcCorrCoef.Length() - 1
                If m_txtbcCorrCoef(iTextBoxIndex).Visible = False Then
                    Exit Sub
                End If
                ' Box 1 has no earlier values, so it gets the fixed "0.00 to 1.00" label. Every
                ' later box i is checked against the values of boxes 1 to i-1.
                If m_txtbcCorrCoef(iTextBoxIndex).Name <> m_txtbcCorrCoef(1).Name Then
                    ' The array grows by one each pass, so when checking box i it holds exactly
                    ' boxes 1 to i-1.
                    ReDim Preserve dArrCorrCoef(iTextBoxIndex - 2)
                    Try
                        ' Parses the previous box. If it is not numeric, focus returns to that box
                        ' and the handler stops, so no later box can be reached until it is fixed.
                        dArrCorrCoef(iTextBoxIndex - 2) = CDbl(m_txtbcCorrCoef(iTextBoxIndex - 1).Text)
                    Catch ex As Exception
                        m_txtbcCorrCoef(iTextBoxIndex - 1).Focus()
                        Exit Sub
                    End Try


                    Dim objCorrCoefChInfo As CorrCoefChUnitInfo = _
                                            getCorrCoefUnitChInfo(iTextBoxIndex)
                    ' bIsReadOnly turns True after the sender is reached, so ranges are only
                    ' computed up to the focused box. Later passes only parse values and set
                    ' ReadOnly.
                    If bIsReadOnly = False Then
                        m_txtbcCorrCoef(iTextBoxIndex).ParmID = "SuiteCorrCoefMatrix"
                        m_txtbcCorrCoef(iTextBoxIndex).ParmName = "Correlation Coefficient between " & _
                            "Unit" & objCorrCoefChInfo.sUnitX & " Ch" & _
                            objCorrCoefChInfo.sChUnitX & " and Unit" & _
                            objCorrCoefChInfo.sUnitY & " Ch" & _
                            objCorrCoefChInfo.sChUnitY

                        ' m_bOKbntClicked is False here, so an out-of-range result moves focus
                        ' without a dialog. The empty-range branch of setRangeCheck still shows
                        ' its message.
                        Dim objCheckRange As TextBoxRange = _
                            setRangeCheck(dArrCorrCoef)
                        If objCheckRange.bRangeValid = True Then
                            m_txtbcCorrCoef(iTextBoxIndex).MinVals = objCheckRange.dMinVal
                            m_txtbcCorrCoef(iTextBoxIndex).MaxVals = objCheckRange.dMaxVal
                            ' The label shows only the first element of the returned min and max
                            ' arrays.
                            lblRange.Text = objCheckRange.dMinVal(0).ToString() & " to " & _
                                                objCheckRange.dMaxVal(0).ToString()
                        Else
                            ' On an invalid range the loop ends here, so boxes past this point
                            ' keep their previous ReadOnly state.
                            Exit Sub
                        End If
                    End If
                Else
                    lblRange.Text = "0.00 to 1.00"
                End If
                ' ReadOnly is set before the sender test below. The focused box and all boxes
                ' before it stay editable, and only boxes after it become read-only.
                m_txtbcCorrCoef(iTextBoxIndex).ReadOnly = bIsReadOnly
                CType(sender, TextBox).Text = CType(sender, TextBox).Text

                If CType(sender, TextBox).Name = m_txtbcCorrCoef(iTextBoxIndex).Name Then
                    bIsReadOnly = True
                End If
            Next
        Catch ex As Exception
            ' Any unexpected exception in the walk is reported through the program's error routine
            ' with code 100.
            Utilities.MiroriaErrorMessage(100, ex.ToString(), True, "", "")
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Derives display unit and channel numbers from the two 2-digit channel numbers in a box's
    ''' name. For "txtbcCorCoefCh16Ch15", X is channel 16 (Unit8 Ch2) and Y is channel 15 (Unit8
    ''' Ch1).
    ''' </summary>
    Private Function getCorrCoefUnitChInfo(ByVal TextBoxIndex As Integer) _
                    As CorrCoefChUnitInfo
        Dim objCorrCoefChInfo As New CorrCoefChUnitInfo

        ' Takes the two characters after the first "Ch" for X and after the last "Ch" for Y. Names
        ' without two digits there make CInt or Substring throw.
        Dim iChX As Integer = CInt(m_txtbcCorrCoef(TextBoxIndex).Name _
                        .Substring(m_txtbcCorrCoef(TextBoxIndex).Name _
                        .IndexOf("Ch") + 2, 2))

        Dim iChY As Integer = CInt(m_txtbcCorrCoef(TextBoxIndex).Name _
                        .Substring(m_txtbcCorrCoef(TextBoxIndex).Name _
                        .LastIndexOf("Ch") + 2, 2))


        ' Two channels per unit. Subtracting 1.1 keeps the quotient off .5, where CInt's
        ' round-to-even would misplace a channel. Channel 2 gives 0.45, so Unit1; channel 3 gives
        ' 0.95, so Unit2; channel 4 gives 1.45, so Unit2.
        objCorrCoefChInfo.sUnitX = CStr(CInt((iChX - 1.1) / 2) + 1)
        ' Odd channels are the unit's Ch1 and even channels its Ch2.
        If iChX Mod 2 = 0 Then
            objCorrCoefChInfo.sChUnitX = "2"
        Else
            objCorrCoefChInfo.sChUnitX = "1"
        End If

        objCorrCoefChInfo.sUnitY = CStr(CInt((iChY - 1.1) / 2) + 1)
        If iChY Mod 2 = 0 Then
            objCorrCoefChInfo.sChUnitY = "2"
        Else
            objCorrCoefChInfo.sChUnitY = "1"
        End If

        getCorrCoefUnitChInfo = objCorrCoefChInfo

    End Function

    ''' <summary>
    ''' Asks the API for the allowed ranges of the given values and turns its error text into a
    ''' validity flag, a 1-based box index and a warning. The result's min and max arrays are the
    ''' ones passed to GetSuiteParameterRanges.
    ''' </summary>
    Private Function setRangeCheck(ByVal CorrCoefArr() As Double) As TextBoxRange
        Dim objTextBoxRange As New TextBoxRange
        Dim strErrorResponse As String = _
            m_APIInterface.GetSuiteParameterRanges("SuiteCorrCoefMatrix", _
                                                   objTextBoxRange.dMinVal, _
                                                   objTextBoxRange.dMaxVal, _
                                                   CorrCoefArr)
        ' A Nothing response means every value is within range.
        If strErrorResponse Is Nothing Then
            objTextBoxRange.bRangeValid = True
            setRangeCheck = objTextBoxRange
            Exit Function
        End If
        ' Without the empty-range prefix, the response carries the failing value's index and its
        ' allowed bounds between the "Index=", "MinVal=" and "MaxVal=" markers and their "End"
        ' markers.
        If strErrorResponse.IndexOf("Empty Range Array: ") = -1 Then
            ' The reported index counts from 0, so adding 1 gives the box. For example, value
            ' index 3 is box 4.
            Dim iIndex As Integer = _
                        CInt(strErrorResponse.Substring(strErrorResponse _
                        .IndexOf("Index=") + "Index=".Length, strErrorResponse _
                        .IndexOf("EndIndex") - strErrorResponse _
                        .IndexOf("Index=") - "Index=".Length)) + 1

            Dim sMinVal As String = strErrorResponse.Substring(strErrorResponse _
                        .IndexOf("MinVal=") + "MinVal=".Length, strErrorResponse _
                        .IndexOf("EndMinVal") - strErrorResponse _
                        .IndexOf("MinVal=") - "MinVal=".Length)

            Dim sMaxVal As String = strErrorResponse.Substring(strErrorResponse _
            .IndexOf("MaxVal=") + "MaxVal=".Length, strErrorResponse _
            .IndexOf("EndMaxVal") - strErrorResponse _
            .IndexOf("MaxVal=") - "MaxVal=".Length)

            Dim objCorrCoefChInfo As CorrCoefChUnitInfo = _
                       getCorrCoefUnitChInfo(iIndex)

            m_txtbcCorrCoef(iIndex).Focus()

            ' The dialog appears only during OK. During focus changes the caller just gets the
            ' invalid result.
            If m_bOKbntClicked = True Then
                MessageBox.Show("Correlation Coefficient between " & _
                            "Unit" & objCorrCoefChInfo.sUnitX & " Ch" & _
                             objCorrCoefChInfo.sChUnitX & " and Unit" & _
                             objCorrCoefChInfo.sUnitY & " Ch" & _
                             objCorrCoefChInfo.sChUnitY & " is invalid." & _
                             "The following range is valid: " + vbCrLf + _
                             sMinVal & " to " & sMaxVal, _
                        "Correlation Coefficient Warning", MessageBoxButtons.OK, _
                        MessageBoxIcon.Warning)
            End If
            objTextBoxRange.bRangeValid = False
            objTextBoxRange.iTextBoxIndexError = iIndex
        Else
            ' Empty-range responses name the value whose range cannot be found, with its number
            ' after "index " and ending at "_" or at "does".
            Dim iCorrCoefIndex As Integer
            Try
                If strErrorResponse.IndexOf("_") <> -1 Then
                    iCorrCoefIndex = CInt(strErrorResponse.Substring(strErrorResponse _
                                 .IndexOf("index ") + "index ".Length, strErrorResponse _
                                 .IndexOf("_") - (strErrorResponse _
                                 .IndexOf("index ") + "index ".Length))) + 1
                ElseIf strErrorResponse.IndexOf("does") <> -1 Then
                    iCorrCoefIndex = CInt(strErrorResponse.Substring(strErrorResponse _
                                 .IndexOf("index ") + "index ".Length, strErrorResponse _
                                 .IndexOf("does") - (strErrorResponse _
                                 .IndexOf("index ") + "index ".Length))) + 1
                Else
                    ' No recognizable index means the raw response is shown and box 1 is reported.
                    ' Exit Try skips the per-box message below.
                    m_txtbcCorrCoef(1).Focus()
                    MessageBox.Show(strErrorResponse, "Warning", MessageBoxButtons.OK, _
                                    MessageBoxIcon.Warning)
                    objTextBoxRange.bRangeValid = False
                    objTextBoxRange.iTextBoxIndexError = 1
                    Exit Try
                End If
                Dim objCorrCoefChInfo As CorrCoefChUnitInfo = _
                               getCorrCoefUnitChInfo(iCorrCoefIndex + 1)
                strErrorResponse = strErrorResponse.Replace("Empty Range Array: ", "")
                m_txtbcCorrCoef(iCorrCoefIndex).Focus()
                MessageBox.Show("The range of the Correlation Coefficient between Unit" & _
                                objCorrCoefChInfo.sUnitX & " Ch" & objCorrCoefChInfo.sChUnitX & _
                                " and Unit" & objCorrCoefChInfo.sUnitY & " Ch" & _
                                objCorrCoefChInfo.sChUnitY & " can not be determined." & _
                                vbCrLf & _
                                "Please change the value of the previous Correlation Coefficient(s).", _
                                "Warning", MessageBoxButtons.OK, _
                                MessageBoxIcon.Warning)

                objTextBoxRange.bRangeValid = False
                objTextBoxRange.iTextBoxIndexError = iCorrCoefIndex

            Catch ex As Exception
                ' Reached when any marker is missing and Substring or CInt throws. It falls back
                ' to the same box-1 report.
                m_txtbcCorrCoef(1).Focus()
                MessageBox.Show(strErrorResponse, "Warning", MessageBoxButtons.OK, _
                                                   MessageBoxIcon.Warning)
                objTextBoxRange.bRangeValid = False
                objTextBoxRange.iTextBoxIndexError = 1
            End Try
        End If

        setRangeCheck = objTextBoxRange

    End Function

    ''' <summary>
    ''' Fills the boxes from the matrix text, with values separated by underscores.
    ''' </summary>
    Private Sub btnImportMatrix_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnImportMatrix.Click
        ' Spaces and trailing underscores are trimmed before splitting, so "0.10_0.20_" gives two
        ' values. Empty text gives one empty item, which fails to parse.
        Dim MatrixArray() As String = Me.txtbMatrix.Text.Trim(" "c).TrimEnd("_"c).Split("_"c)
        Dim Size As Integer = MatrixArray.Length() - 1
        Dim Index As Integer
        Dim CorCoefMatrix(Size) As Double
        Try

            ' All values are parsed before any box is written, so one bad value leaves every box
            ' unchanged and shows the exception.
            For Index = 0 To Size
                CorCoefMatrix(Index) = CDbl(MatrixArray(Index))
            Next Index

            For Index = 0 To Size
                ' Values go to boxes 1 onward whether visible or not. Values beyond the last box
                ' are ignored.
                If Not (Index >= (m_txtbcCorrCoef.Length - 1)) Then
                    m_txtbcCorrCoef(Index + 1).Text = Format(CorCoefMatrix(Index), "0.00")
                Else
                    Exit For
                End If
            Next Index
        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try
        m_txtbcCorrCoef(1).Focus()
    End Sub

    ''' <summary>
    ''' Same as btnClear_Click: after a Yes, every box in the visible run is set to "0.00".
    ''' </summary>
    Private Sub lblCh_Ch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblCh_Ch.Click
        If MessageBox.Show("Do you want to switch all the correlation coefficient values" & _
                           " to 0.00 ?", "Correlation Coefficient Parameters", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then
            Exit Sub
        End If
        Dim iIndex As Integer
        Try
            For iIndex = 1 To m_txtbcCorrCoef.Length() - 1
                If m_txtbcCorrCoef(iIndex).Visible = True Then
                    m_txtbcCorrCoef(iIndex).Text = "0.00"
                Else
                    Exit For
                End If
            Next iIndex
        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try
        m_txtbcCorrCoef(1).Focus()
    End Sub

    ''' <summary>
    ''' After confirmation, sets each box in the visible run to "0.00" and stops at the first hidden
    ''' box, then focuses box 1.
    ''' </summary>
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        If MessageBox.Show("Do you want to switch all the correlation coefficient values" & _
                           " to 0.00 ?", "Correlation Coefficient Parameters", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then
            Exit Sub
        End If
        Dim iIndex As Integer
        Try
            For iIndex = 1 To m_txtbcCorrCoef.Length() - 1
                If m_txtbcCorrCoef(iIndex).Visible = True Then
                    m_txtbcCorrCoef(iIndex).Text = "0.00"
                Else
                    Exit For
                End If
            Next iIndex
        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try
        m_txtbcCorrCoef(1).Focus()
    End Sub

#End Region

    ''' <summary>
    ''' Display strings for the two channels of one box. X comes from the first channel number in
    ''' its name and Y from the second.
    ''' </summary>
    Private Structure CorrCoefChUnitInfo
        Public sUnitX As String
        Public sChUnitX As String
        Public sUnitY As String
        Public sChUnitY As String
    End Structure

    ''' <summary>
    ''' Result of setRangeCheck. When bRangeValid is False, iTextBoxIndexError is the 1-based box to
    ''' focus.
    ''' </summary>
    Private Structure TextBoxRange
        Public dMinVal() As Double
        Public dMaxVal() As Double
        Public bRangeValid As Boolean
        Public iTextBoxIndexError As Integer
    End Structure

End Class
