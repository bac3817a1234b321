' Stand-in for System.Windows.Forms.DataVisualization.Charting (the .NET Framework chart control),
' which Mono does not implement: adding a ChartArea or a Series there throws. Only the members that
' frmProgView, frmRealTimeViewer and frmControl use are here. The chart draws the first chart area
' with its axes, grid and titles, and each series as lines between its points, scaled to the axes.
Namespace System.Windows.Forms.DataVisualization.Charting

    ''' <summary>
    ''' Holds only Line, unlike the real enum, which has many chart types.
    ''' </summary>
    Public Enum SeriesChartType
        Line
    End Enum

    Public Class Chart
        Inherits Control

        Public ReadOnly Property ChartAreas As New List(Of ChartArea)
        Public ReadOnly Property Series As New List(Of Series)

        Public Sub New()
            Me.DoubleBuffered = True
            Me.ResizeRedraw = True
            Me.BackColor = Color.White
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If ChartAreas.Count = 0 Then Exit Sub

            Dim g As Graphics = e.Graphics
            ' Only ChartAreas(0) is drawn here, whereas the real control draws every chart area in
            ' the collection.
            Dim area As ChartArea = ChartAreas(0)
            Dim rcPlot As New Rectangle(60, 25, Me.ClientSize.Width - 80, Me.ClientSize.Height - 65)
            If rcPlot.Width < 10 OrElse rcPlot.Height < 10 Then Exit Sub

            ' 軸の範囲（未設定なら点から求める）
            Dim lstX As New List(Of Double)
            Dim lstY As New List(Of Double)
            For Each sr As Series In Series
                For Each pt As DataPoint In sr.Points
                    lstX.Add(pt.XValue)
                    lstY.Add(pt.YValues(0))
                Next
            Next
            Dim rgX As Double() = area.AxisX.Range(lstX)
            Dim rgY As Double() = area.AxisY.Range(lstY)

            ' 目盛りと枠
            Using pnGrid As New Pen(Color.LightGray), brText As New SolidBrush(Me.ForeColor)
                Dim v As Double = rgX(0)
                Do While v <= rgX(1) + rgX(2) / 1000
                    Dim x As Single = CSng(rcPlot.Left + (v - rgX(0)) / (rgX(1) - rgX(0)) * rcPlot.Width)
                    g.DrawLine(pnGrid, x, rcPlot.Top, x, rcPlot.Bottom)
                    g.DrawString(v.ToString("0.###"), Me.Font, brText, x - 10, rcPlot.Bottom + 3)
                    v += rgX(2)
                Loop
                v = rgY(0)
                Do While v <= rgY(1) + rgY(2) / 1000
                    Dim y As Single = CSng(rcPlot.Bottom - (v - rgY(0)) / (rgY(1) - rgY(0)) * rcPlot.Height)
                    g.DrawLine(pnGrid, rcPlot.Left, y, rcPlot.Right, y)
                    g.DrawString(v.ToString("0.###"), Me.Font, brText, 2, y - 6)
                    v += rgY(2)
                Loop
                g.DrawRectangle(Pens.Black, rcPlot)
                g.DrawString(area.AxisX.Title, Me.Font, brText, rcPlot.Left + rcPlot.Width \ 2 - 20, rcPlot.Bottom + 20)
                g.DrawString(area.AxisY.Title, Me.Font, brText, 2, 5)
            End Using

            ' 系列を線で描く（点の色があればその点までの線をその色で）
            g.SetClip(rcPlot)
            For Each sr As Series In Series
                For i As Integer = 1 To sr.Points.Count - 1
                    Dim colLine As Color = If(sr.Points(i).Color.IsEmpty, sr.Color, sr.Points(i).Color)
                    Using pn As New Pen(colLine, sr.BorderWidth)
                        g.DrawLine(pn, ToPoint(sr.Points(i - 1), rcPlot, rgX, rgY), ToPoint(sr.Points(i), rcPlot, rgX, rgY))
                    End Using
                Next
            Next
            g.ResetClip()
        End Sub

        Private Shared Function ToPoint(ByVal pt As DataPoint, ByVal rc As Rectangle, ByVal rgX As Double(), ByVal rgY As Double()) As PointF
            Return New PointF(CSng(rc.Left + (pt.XValue - rgX(0)) / (rgX(1) - rgX(0)) * rc.Width), _
                              CSng(rc.Bottom - (pt.YValues(0) - rgY(0)) / (rgY(1) - rgY(0)) * rc.Height))
        End Function
    End Class

    Public Class ChartArea
        Public ReadOnly Property AxisX As New Axis
        Public ReadOnly Property AxisY As New Axis
    End Class

    Public Class Axis
        ''' <summary>NaN のときは点から決める</summary>
        Public Property Minimum As Double = Double.NaN
        Public Property Maximum As Double = Double.NaN
        ''' <summary>0 のときは範囲から決める</summary>
        Public Property Interval As Double
        Public Property Title As String = ""

        ' 最小・最大・目盛り間隔を返す
        Friend Function Range(ByVal lstVal As List(Of Double)) As Double()
            Dim dblMin As Double = If(lstVal.Count = 0, 0, lstVal.Min())
            Dim dblMax As Double = If(lstVal.Count = 0, 1, lstVal.Max())
            If Not Double.IsNaN(Minimum) Then dblMin = Minimum
            If Not Double.IsNaN(Maximum) Then dblMax = Maximum
            If dblMax <= dblMin Then dblMax = dblMin + 1

            Dim dblStep As Double = Interval
            If dblStep <= 0 Then
                ' 範囲の約 1/5 を 1, 2, 5 × 10^n に丸める
                Dim dblRaw As Double = (dblMax - dblMin) / 5
                Dim dblPow As Double = Math.Pow(10, Math.Floor(Math.Log10(dblRaw)))
                dblStep = dblPow * 10
                If dblRaw <= dblPow * 5 Then dblStep = dblPow * 5
                If dblRaw <= dblPow * 2 Then dblStep = dblPow * 2
                If dblRaw <= dblPow Then dblStep = dblPow
            End If
            If Double.IsNaN(Minimum) Then dblMin = Math.Floor(dblMin / dblStep) * dblStep
            If Double.IsNaN(Maximum) Then dblMax = Math.Ceiling(dblMax / dblStep) * dblStep
            If dblMax <= dblMin Then dblMax = dblMin + dblStep
            Return New Double() {dblMin, dblMax, dblStep}
        End Function
    End Class

    Public Class Series
        Public ReadOnly Property Points As New DataPointCollection
        ''' <summary>
        ''' Blue by default here; the real Series starts with Color.Empty and takes its colour from
        ''' the chart palette.
        ''' </summary>
        Public Property Color As Color = Color.Blue
        Public Property BorderWidth As Integer = 1
        ''' <summary>
        ''' Line by default here, whereas the real Series defaults to Column.
        ''' </summary>
        Public Property ChartType As SeriesChartType = SeriesChartType.Line
    End Class

    Public Class DataPointCollection
        Inherits List(Of DataPoint)

        Public Function AddXY(ByVal xValue As Double, ByVal yValue As Double) As Integer
            Me.Add(New DataPoint(xValue, yValue))
            Return Me.Count - 1
        End Function
    End Class

    Public Class DataPoint
        Public Property XValue As Double
        Public Property YValues As Double()
        ''' <summary>Empty のときは系列の色</summary>
        Public Property Color As Color = Color.Empty

        Public Sub New(ByVal xValue As Double, ByVal yValue As Double)
            Me.XValue = xValue
            Me.YValues = New Double() {yValue}
        End Sub
    End Class

End Namespace
