''' <summary>
''' The tests drive ExponentialBalanced only through ISmoothSlider, as the host does: set the
''' slider, pass a Nothing output array to Smooth and read back what it fills. They cover the listed
''' name, the slider-to-weight text and the averaged passes.
''' </summary>
Public Class ExponentialBalancedTests
    ''' <summary>
    ''' Each call builds a fresh plug-in, so a slider set in one test never carries into another.
    ''' </summary>
    Private Shared Function Smoothed(ByVal slider As Integer, ByVal ParamArray trace() As Double) As Double()
        Dim plugin As ISmoothSlider = New ExponentialBalanced()
        plugin.SliderValue = slider
        Dim output() As Double = Nothing
        plugin.Smooth(trace, output)
        Return output
    End Function

    <Fact>
    Public Sub HostListsThePlugin()
        Dim plugin As ISmoothSlider = New ExponentialBalanced()
        Assert.Equal("Exponential", plugin.ShortName)
        Assert.StartsWith("Exponential Smoothing is applied forward and backward", plugin.Description)
        Assert.True(plugin.Visible)
    End Sub

    <Fact>
    Public Sub SliderPositionGivesTheShownWeight()
        Dim plugin As ISmoothSlider = New ExponentialBalanced()
        Assert.Equal("Weight", plugin.ParameterLabel)
        Assert.Equal(19, plugin.SliderStepCount)
        Assert.Equal(10, plugin.SliderValue)
        ' These points fit weight = slider × 0.05: 10 gives 0.50, 19 gives 0.95, and 15 gives 0.75
        ' below.
        Assert.Equal("0.50", plugin.ParameterValue)
        plugin.SliderValue = 19
        Assert.Equal(19, plugin.SliderValue)
        Assert.Equal("0.95", plugin.ParameterValue)
    End Sub

    <Fact>
    Public Sub SmoothAveragesForwardAndBackwardPasses()
        ' Weight 0.5 forward from the first sample gives 1, 1.5, 5.75, 4.875, 3.9375. Backward
        ' from the last it gives 2.6875, 4.375, 6.75, 3.5, 3. Each expected value is their mean,
        ' e.g. (1 + 2.6875) / 2 = 1.84375.
        Assert.Equal({1.84375, 2.9375, 6.25, 4.1875, 3.46875}, Smoothed(10, 1, 2, 10, 4, 3))
    End Sub

    <Fact>
    Public Sub SmoothUsesTheSliderWeight()
        ' Slider 15 gives weight 0.75 on the previous smoothed value, 0.25 on the new sample.
        Assert.Equal({2.75, 4, 2.75}, Smoothed(15, 2, 10, 2))
    End Sub

    <Fact>
    Public Sub TracesOfZeroAndOneSampleComeBackAsTheyWent()
        Assert.Empty(Smoothed(10))
        ' A lone sample seeds both passes, so it comes back unchanged.
        Assert.Equal({7.0}, Smoothed(10, 7))
    End Sub
End Class
