Imports SR5500
Imports SR5500.Tests.VB.Remote
Imports SR5500.Tests.VB.Jobs2.MainProgram

Namespace Jobs2

    <Collection("UltraLicense")>
    Public Class TestAssistantTests

        ''' <summary>Job 10: technology, equipment, band and channel chosen in the test assistant set the unit's carrier frequencies and, with a fading profile, its channel.</summary>
        <Theory>
        <InlineData("127.0.1.32", "GSM", "Mobile", "P-GSM900", "1", 935.2, 6)>
        <InlineData("127.0.1.33", "CDMA2000", "Mobile", "BC0 Cellular", "1", 870.03, 2)>
        <InlineData("127.0.1.34", "UMTS", "Mobile", "Op. Band 1 (2100 MHz)", "10700", 2140.0, 2)>
        <InlineData("127.0.1.35", "Wireless LAN", "Access Terminal", "802.11b/.11g", "6", 2437.0, 3)>
        <InlineData("127.0.1.36", "WiMAX (802.16)", "Mobile (802.16e)", "", "", 2500.0, 4)>
        Public Sub TestAssistantSetsTheCarrierAndTheChannel(ByVal address As String, ByVal technology As String, ByVal equipment As String, ByVal band As String, ByVal channel As String, ByVal frequency As Double, ByVal paths As Integer)
            Using unit As New StandIn(address), program As New MainProgram(New String() {address})
                program.Connect()
                program.Click("MenuToolsTestAssistant")
                Dim assistant As frmTestAssistant = program.WaitForForm(Of frmTestAssistant)()
                program.Run(Sub()
                                Choose(assistant.cmbTechnologyU1, technology)
                                Choose(assistant.cmbUUTU1, equipment)
                                If band = "" Then
                                    assistant.optFreqU1.Checked = True
                                    Raise(assistant.txtCarrierFreqU1, "OnEnter", EventArgs.Empty)
                                    assistant.txtCarrierFreqU1.Text = CStr(frequency)
                                    Raise(assistant.txtCarrierFreqU1, "OnLeave", EventArgs.Empty)
                                Else
                                    assistant.optBandU1.Checked = True
                                    Choose(assistant.cmbBCU1, band)
                                    Raise(assistant.txtChanNumU1, "OnEnter", EventArgs.Empty)
                                    assistant.txtChanNumU1.Text = channel
                                    Raise(assistant.txtChanNumU1, "OnLeave", EventArgs.Empty)
                                End If
                                assistant.optUseU1.Checked = True
                                Dim profiles As TreeNode = assistant.TreeViewU1.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = technology)
                                If profiles.Nodes(0).Tag Is Nothing Then profiles = profiles.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = equipment)
                                assistant.TreeViewU1.SelectedNode = profiles.Nodes(0)
                            End Sub)
                program.Press(assistant.cmdOK)
                MainProgram.WaitFor(Function() program.Run(Function() assistant.IsDisposed OrElse Not assistant.Visible), 60)
                Dim api As APIInterface = MainMod.APIInterface
                Assert.Equal(frequency, CDbl(api.ChannelParameter("ChanCarrierFreq", 0, 0)))
                Assert.Equal(frequency, CDbl(api.ChannelParameter("ChanCarrierFreq", 1, 0)))
                ' The first standard profile of the technology sets the channel's paths.
                Assert.Equal(paths, Enumerable.Range(0, 12).Count(Function(p) CBool(api.PathParameter("PathEnabled", p, 0, 0))))
            End Using
        End Sub

        ''' <summary>With no user equipment set, picking a real entry keeps that entry, not the one after it.</summary>
        <Fact>
        Public Sub AUserEquipmentPickedBehindThePlaceholderIsKept()
            Using unit As New StandIn("127.0.1.86"), program As New MainProgram(New String() {"127.0.1.86"})
                program.Connect()
                program.Run(Sub()
                                MainMod.TestAssistant(0).Technology = clsTestManager.enumUserTechLow.GSM
                                MainMod.TestAssistant(0).UserEquip = -1
                            End Sub)
                program.Click("MenuToolsTestAssistant")
                Dim assistant As frmTestAssistant = program.WaitForForm(Of frmTestAssistant)()
                Assert.Equal("Mobile", program.Run(Function()
                                                       Choose(assistant.cmbUUTU1, "Mobile")
                                                       Return assistant.cmbUUTU1.Text
                                                   End Function))
            End Using
        End Sub

        ''' <summary>WiMAX, the only technology of the mid band, stays chosen when the band moves up and back.</summary>
        <Fact>
        Public Sub WiMAXStaysChosenAcrossBands()
            Dim manager As New clsTestManager
            manager.RFFreqMode = clsTestAsstBase.RFFreqBand.MidBand
            manager.Technology = clsTestManager.enumUserTechMid.WiMAX
            manager.RFFreqMode = clsTestAsstBase.RFFreqBand.UpperBand
            Assert.Equal(CInt(clsTestManager.enumUserTechHigh.WiMAX), manager.Technology)
            manager.RFFreqMode = clsTestAsstBase.RFFreqBand.MidBand
            Assert.Equal(CInt(clsTestManager.enumUserTechMid.WiMAX), manager.Technology)
        End Sub

    End Class

End Namespace
