Imports SR5500

''' <summary>
''' The main program's objects, built as MainMod.Main builds them: the API over the driver's suite
''' (four units, none connected) and the file manager over its hardware manager.
''' </summary>
<Collection("UltraLicense")>
Public Class APIInterfaceTests

    ' Each test builds the program's objects anew: the trace logs that an earlier one opened are closed first.
    Public Sub New()
        Jobs2.MainProgram.ResetTraceWriters()
    End Sub

    <Fact>
    Public Sub WritesAndReadsAChannelParameter()
        Dim api As New APIInterface
        MainMod.APIInterface = api
        Dim objFile As New clsFile(api.HardwareManager)
        Assert.NotNull(objFile)

        api.ChannelParameter("ChanSetOutputLevel", 0, 0) = "-45"

        Assert.True(api.WasValid)
        Assert.Equal(-45.0, CDbl(api.ChannelParameter("ChanSetOutputLevel", 0, 0)))
    End Sub

    ''' <summary>
    ''' The correlation dialog asks, for the box after those typed, the range that the matrix's
    ''' leading elements (packed column by column) leave it; a value outside is refused by index.
    ''' </summary>
    <Fact>
    Public Sub SuiteCorrelationRangeIsTheNextElementsGivenTheOnesBefore()
        Dim api As New APIInterface
        MainMod.APIInterface = api
        api.SuiteParamete("SuiteCorrMode") = "Component"
        Dim minVals() As Double = Nothing, maxVals() As Double = Nothing
        ' U1Ch2-U1Ch1 0.9 and U2Ch1-U1Ch1 0.8 leave U2Ch1-U1Ch2 0.72 ± √((1 - 0.81)(1 - 0.64)).
        Assert.Null(api.GetSuiteParameterRanges("SuiteCorrCoefMatrix", minVals, maxVals, New Double() {0.9, 0.8}))
        Assert.Equal(0.72 - Math.Sqrt(0.19 * 0.36), minVals(0), 3)
        Assert.Equal(0.72 + Math.Sqrt(0.19 * 0.36), maxVals(0), 3)
        ' The first of the next column may take 0 to 1.
        Assert.Null(api.GetSuiteParameterRanges("SuiteCorrCoefMatrix", minVals, maxVals, New Double() {0.9, 0.8, 0.7}))
        Assert.Equal(New Double() {0, 1}, New Double() {minVals(0), maxVals(0)})
        Assert.StartsWith("Index=2EndIndex", api.GetSuiteParameterRanges("SuiteCorrCoefMatrix", minVals, maxVals, New Double() {0.9, 0.8, 0.3}))
    End Sub

    ''' <summary>The mode chosen by its label is the mode the driver runs, for the suite and for a unit.</summary>
    <Fact>
    Public Sub TheComponentChoiceRunsTheDriversComponentMode()
        Dim api As New APIInterface
        MainMod.APIInterface = api
        api.SuiteParamete("SuiteCorrMode") = "Component"
        Assert.Equal(Miroria.WirelessChEmulator.SuiteCorrelMode.Component, api.API.SuiteCorrelation.CorrMode)
        api.CorrParameter("ChansCorrMode", -1, 0) = "Component"
        Assert.Equal(Miroria.WirelessChEmulator.CorrModeType.Component, api.API.Unit(0).Correlation.RayleighCorrMode)
    End Sub

    ''' <summary>The suite's unsync parameter unsynchronizes the suite.</summary>
    <Fact>
    Public Sub SuiteUnsyncLeavesTheSuiteUnsynchronized()
        Dim api As New APIInterface
        MainMod.APIInterface = api
        api.API.Sync(False)
        Dim answer As String = Nothing
        Dim caller As New System.Threading.Thread(Sub() answer = api.SuiteParamete("SuiteUnsync"))
        caller.Start()
        ' An unknown ID brings up the program's modal message: it is closed, as its user would.
        While Not caller.Join(500)
            For Each message As frmMessage In Jobs2.MainProgram.OpenForms().OfType(Of frmMessage)()
                If message.IsHandleCreated Then message.BeginInvoke(New Action(AddressOf message.Close))
            Next
        End While
        Assert.Equal("Unsynced", answer)
        Assert.False(api.API.IsInSync)
    End Sub

    ''' <summary>A Doppler frequency entered while velocities are shown in mi/h reads back as entered.</summary>
    <Fact>
    Public Sub ADopplerFrequencyKeepsItsValueInAnyVelocityUnit()
        Dim api As New APIInterface
        MainMod.APIInterface = api
        api.VelocityUnit = "mi/h"
        api.PathParameter("PathFadingDoppFreq", 0, 0, 0) = "100"
        Assert.Equal(100.0, CDbl(api.PathParameter("PathFadingDoppFreq", 0, 0, 0)), 0)
    End Sub

    ''' <summary>The number of averages reads back as the entry of the list it was chosen from, its time in ms.</summary>
    <Fact>
    Public Sub TheNumberOfAveragesReadsBackAsItsListEntry()
        Dim api As New APIInterface
        MainMod.APIInterface = api
        Dim entry As String = APIList.MeasNumInputAveragesList()(9)
        api.ChannelParameter("ChanMeasNumAvgs", 0, 0) = entry
        Assert.Equal(entry, api.ChannelParameter("ChanMeasNumAvgs", 0, 0))
    End Sub

End Class
