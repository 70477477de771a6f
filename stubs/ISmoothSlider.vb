' Stands in for the host application: the interface that its smoothing plug-ins implement.
Namespace Agilent.LWD.Ag86038x.PostProcessingInterfaces
    Public Interface ISmoothSlider
        ReadOnly Property ShortName() As String
        ReadOnly Property Description() As String
        ReadOnly Property Visible() As Boolean
        ReadOnly Property SliderStepCount() As Integer
        Property SliderValue() As Integer
        ReadOnly Property ParameterLabel() As String
        ReadOnly Property ParameterValue() As String
        Sub Smooth(ByRef InputTrace() As Double, ByRef OutputTrace() As Double)
    End Interface
End Namespace
