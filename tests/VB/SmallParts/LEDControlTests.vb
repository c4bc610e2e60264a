Imports SR5500CustomControlLib

Public Class LEDControlTests

    Private Shared Function Shows(led As LEDControl, colour As Color) As Boolean
        Using bmp As New Bitmap(led.Width, led.Height)
            led.DrawToBitmap(bmp, New Rectangle(0, 0, led.Width, led.Height))
            For x = 0 To bmp.Width - 1
                For y = 0 To bmp.Height - 1
                    If bmp.GetPixel(x, y).ToArgb() = colour.ToArgb() Then Return True
                Next
            Next
        End Using
        Return False
    End Function

    <Theory>
    <InlineData(LEDControl.LEDSizes.ledSmall)>
    <InlineData(LEDControl.LEDSizes.ledLarge)>
    Public Sub PaintsEachStateFromItsBitmap(size As LEDControl.LEDSizes)
        Using form As New Form(), led As New LEDControl()
            led.Size = New Size(80, 24)
            led.LEDSize = size
            form.Controls.Add(led)
            form.Show()
            led.LEDState = LEDControl.LEDStates.ledRed
            Assert.True(Shows(led, Color.FromArgb(255, 0, 0)))
            led.LEDState = LEDControl.LEDStates.ledGreen
            Assert.True(Shows(led, Color.FromArgb(0, 200, 0)))
            Assert.False(Shows(led, Color.FromArgb(255, 0, 0)))
            led.LEDState = LEDControl.LEDStates.ledYellow
            Assert.True(Shows(led, Color.FromArgb(255, 255, 0)))
            led.LEDState = LEDControl.LEDStates.ledOff
            Assert.True(Shows(led, Color.FromArgb(64, 64, 64)))
        End Using
    End Sub

End Class
