' Stands in for the host application: loads a smoothing plug-in and smooths a trace with it.
' Arguments: plug-in DLL, slider position, trace file (one number a line, invariant culture).
Module Host
    Sub Main(ByVal args() As String)
        Dim trace() As Double = File.ReadAllLines(args(2)).Where(Function(l) l.Trim() <> "") _
            .Select(Function(l) Double.Parse(l, CultureInfo.InvariantCulture)).ToArray()
        For Each t As Type In Assembly.LoadFrom(args(0)).GetTypes()
            If t.IsClass AndAlso GetType(ISmoothSlider).IsAssignableFrom(t) Then
                Dim plugin As ISmoothSlider = CType(Activator.CreateInstance(t), ISmoothSlider)
                If Not plugin.Visible Then Continue For
                plugin.SliderValue = Integer.Parse(args(1))
                Console.WriteLine(plugin.ShortName & ": " & plugin.Description)
                Console.WriteLine(plugin.ParameterLabel & " " & plugin.ParameterValue & _
                    " (slider " & plugin.SliderValue & " of " & plugin.SliderStepCount & ")")
                Dim output() As Double = Nothing
                plugin.Smooth(trace, output)
                For Each sample As Double In output
                    Console.WriteLine(sample.ToString(CultureInfo.InvariantCulture))
                Next
            End If
        Next
    End Sub
End Module
