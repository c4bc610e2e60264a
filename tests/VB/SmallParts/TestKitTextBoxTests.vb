Imports TestKitCustomControlLib

Public Class TestKitTextBoxTests

    Private Class CommittingTextBox
        Inherits TestKitTextBox
        Public Function Commit() As Boolean
            Dim e As New System.ComponentModel.CancelEventArgs()
            OnValidating(e)
            Return Not e.Cancel
        End Function
    End Class

    Private Function NumericBox() As CommittingTextBox
        Dim box As New CommittingTextBox()
        box.InputType = TestKitTextBox.InputTypes.NumericInput
        box.MinVals = New Double() {0, 20}
        box.MaxVals = New Double() {10, 30}
        Return box
    End Function

    <Fact>
    Public Sub TypingReportsEachChangeOfValidityAgainstTheRanges()
        Using box = NumericBox()
            Dim seen As New List(Of Boolean)
            AddHandler box.ValidityChanged, Sub(s, e) seen.Add(e.IAmValid)
            box.Text = "5"
            box.Text = "15"
            box.Text = "25"
            box.Text = "x"
            Assert.Equal(New Boolean() {True, False, True, False}, seen.ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub StringInputKeepsTheTextBeforeAHyphen()
        Using box As New CommittingTextBox()
            box.Text = "well-known"
            Assert.Equal("well-known", box.Text)
        End Using
    End Sub

    <Fact>
    Public Sub CommitRaisesParamValueChangedAndFormatsTheValue()
        Using box = NumericBox()
            box.ParmID = "CH1_OUT"
            Dim got As ParamValueChangedEventArgs = Nothing
            AddHandler box.ParamValueChanged, Sub(s, e) got = e
            box.Text = "7.125"
            Assert.True(box.Commit())
            Assert.Equal("CH1_OUT", got.ParmID)
            Assert.Equal("7.13", box.Text.Replace(","c, "."c))
        End Using
    End Sub

    <Fact>
    Public Sub HostRejectionRestoresThePreviousText()
        Using box = NumericBox()
            box.Text = "3"
            box.Commit()
            AddHandler box.ParamValueChanged, Sub(s, e) e.WasValid = False
            box.Text = "4"
            Assert.False(box.Commit())
            Assert.Equal("3.00", box.Text.Replace(","c, "."c))
        End Using
    End Sub

End Class
