' Stand-in for System.Windows.Forms.DataVisualization.Charting, which Mono does not implement.
Namespace System.Windows.Forms.DataVisualization.Charting

    Public Class Chart
        Inherits Control

        Public ReadOnly Property ChartAreas As New List(Of ChartArea)
    End Class

    Public Class ChartArea
        Public ReadOnly Property AxisX As New Axis
        Public ReadOnly Property AxisY As New Axis
    End Class

    Public Class Axis
        Public Property Maximum As Double
    End Class

End Namespace
