Imports SR5500

Namespace App

    <Collection("UltraLicense")>
    Public Class StartTests

        <Fact>
        Public Sub MainOpensTheMainWindowAndClosingItEndsWithZero()
            Using app As New MainApp()
                Assert.True(app.Ui(Function() app.Form.MainMenuStrip IsNot Nothing AndAlso app.Form.MainMenuStrip.Items.Count > 0))
                Assert.Equal(9, app.Ui(Function() app.Form.UltraStatusBar1.Panels.Count))
                Assert.True(app.Ui(Function() app.Form.pnlChannel.Visible AndAlso app.Form.pnlView.Visible AndAlso app.Form.pnlPlayer.Visible))
                Assert.True(app.Ui(Function() app.Form.LedChan1.Visible AndAlso app.Form.LedCh1Bypass.Visible))
                Assert.True(app.Ui(Function() app.Form.Controls.Find("ToolBar", True).OfType(Of ToolStrip)().Any(Function(bar) bar.Visible AndAlso bar.Items.Count > 0)))
                Assert.Empty(app.TakeClosedModals())
                Assert.Equal(0, app.Close())
            End Using
        End Sub

    End Class

End Namespace
