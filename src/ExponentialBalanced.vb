Imports Agilent.LWD.Ag86038x.PostProcessingInterfaces

Public Class ExponentialBalanced
    Implements ISmoothSlider

#Region "Data"
    Private m_SliderStepCount As Integer = 19
    Private m_sliderValue As Integer = 10
#End Region

#Region "Implementation of ISmoothSlider"
    Public ReadOnly Property ParameterLabel() As String Implements ISmoothSlider.ParameterLabel
        Get
            Return "Weight"
        End Get
    End Property

    Public ReadOnly Property ParameterValue() As String Implements ISmoothSlider.ParameterValue
        Get
            Return Format(ConvertSliderToParameter(m_sliderValue), "#0.00")
        End Get
    End Property

    ' Return the smoothing parameter based on the slider position
    ' The smoothing parameter is from 0 to 1.  1 corresponds to 
    ' maximum smoothing.

    Private Function ConvertSliderToParameter(ByVal value As Integer) As Double
        ' With 19 steps the divisor is 20, so slider 10 gives a = 0.50 and slider 19 gives 0.95. A
        ' slider value of 20 would make a = 1, so each pass would repeat its first sample.
        Return value / (SliderStepCount + 1)
    End Function

    Public Property SliderValue() As Integer Implements ISmoothSlider.SliderValue
        Get
            Return m_sliderValue

        End Get
        Set(ByVal Value As Integer)
            m_sliderValue = Value

        End Set
    End Property
    Public ReadOnly Property SliderStepCount() As Integer Implements ISmoothSlider.SliderStepCount
        Get
            Return m_SliderStepCount

        End Get
    End Property

    Public ReadOnly Property ShortName() As String Implements ISmoothSlider.ShortName
        Get
            Return "Exponential"
        End Get
    End Property

    Public ReadOnly Property Description() As String Implements ISmoothSlider.Description
        Get
            Return "Exponential Smoothing is applied forward and backward to" & _
            " eliminate a bias.  The traces obtained from each pass are averaged to obtain the result."
        End Get
    End Property

    ' This plugin is visible in the GUI

    Public ReadOnly Property Visible() As Boolean Implements ISmoothSlider.Visible
        Get
            Return True
        End Get
    End Property

    ' Smooth input trace and return the output trace

    Public Sub Smooth(ByRef InputTrace() As Double, ByRef OutputTrace() As Double) _
     Implements ISmoothSlider.Smooth
        Try

            Dim i As Integer
            ' UBound is the last index, so N is the sample count minus one. An empty trace gives
            ' -1.
            Dim N As Integer = UBound(InputTrace)

            ' Backward smoothed (forward in time)
            Dim z_backward(N) As Double

            ' Forward smoothed (backward pass)
            Dim z_forward(N) As Double
            Dim a As Double

            ' Pass back the smoothed trace
            ReDim OutputTrace(N)

            ' Get smoothing coefficiant
            a = ConvertSliderToParameter(Me.m_sliderValue)

            ' Smooth the trace in a "predictive" manner, 
            ' better for filtering out noise but can be late
            If N < 1 Then

                OutputTrace = InputTrace
                Exit Sub

            End If
            z_backward(0) = InputTrace(0)
            For i = 1 To N
                ' The weight a applies to the previous smoothed value, so a larger a smooths more.
                ' For example, a = 0.5, previous 2 and input 4 give 3.
                z_backward(i) = z_backward(i - 1) * a + InputTrace(i) * (1 - a)
            Next

            ' The backward pass is seeded at the last sample, mirroring the forward seed.
            z_forward(N) = InputTrace(N)
            For i = N - 1 To 0 Step -1
                z_forward(i) = z_forward(i + 1) * a + InputTrace(i) * (1 - a)
            Next

            ' Take the average of the smoothed traces in avery position
            Select Case 0
                Case 1
                    OutputTrace = z_backward
                Case -1
                    OutputTrace = z_forward
                Case Else
                    ' The forward pass lags and the backward pass leads by the same amount, so
                    ' their mean cancels the shift.
                    For i = 0 To N
                        OutputTrace(i) = (z_backward(i) + z_forward(i)) / 2
                    Next
            End Select


        Catch ex As Exception
            ' Errors are only shown to the user and are not rethrown. If the failure comes after
            ' the ReDim, the caller keeps a zeroed trace.
            MsgBox(ex.ToString())
        End Try
    End Sub

#End Region

End Class
