Imports SR5500CustomControlLib

Public Class RoundTabTests

    <Fact>
    Public Sub PaintsAndTakesKeysWithFewerCaptionsThanTabs()
        Using form As New Form(), tabs As New RoundTab()
            tabs.Size = New Size(300, 120)
            form.Controls.Add(tabs)
            form.Show()
            tabs.NumTabs = 3
            tabs.TabCaption = "&A|&B"
            Using bmp As New Bitmap(tabs.Width, tabs.Height)
                tabs.DrawToBitmap(bmp, New Rectangle(0, 0, tabs.Width, tabs.Height))
            End Using
            ' A typed key goes through every tab's access key; no caption marks "z".
            Dim key = Message.Create(tabs.Handle, &H102, New IntPtr(AscW("z"c)), IntPtr.Zero)
            Assert.False(tabs.PreProcessMessage(key))
            Assert.Equal(0, tabs.TabSel)
        End Using
    End Sub

End Class
