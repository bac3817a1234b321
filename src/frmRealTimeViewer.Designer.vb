<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRealTimeViewer
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim ChartArea2 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Series2 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.ChartVolt = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.ChartCurr = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.tmrSample = New System.Windows.Forms.Timer(Me.components)
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.ChartVolt)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.ChartCurr)
        Me.SplitContainer1.Size = New System.Drawing.Size(484, 361)
        Me.SplitContainer1.SplitterDistance = 178
        Me.SplitContainer1.TabIndex = 0
        '
        'ChartVolt
        '
        ChartArea1.AxisX.Minimum = 0.0R
        ChartArea1.AxisX.Title = "時間[s]"
        ChartArea1.AxisY.Minimum = 0.0R
        ChartArea1.AxisY.Title = "計測電圧[V]"
        Me.ChartVolt.ChartAreas.Add(ChartArea1)
        Me.ChartVolt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChartVolt.Location = New System.Drawing.Point(0, 0)
        Me.ChartVolt.Name = "ChartVolt"
        Series1.BorderWidth = 2
        Series1.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
        Series1.Color = System.Drawing.Color.Blue
        Me.ChartVolt.Series.Add(Series1)
        Me.ChartVolt.Size = New System.Drawing.Size(484, 178)
        Me.ChartVolt.TabIndex = 0
        '
        'ChartCurr
        '
        ChartArea2.AxisX.Minimum = 0.0R
        ChartArea2.AxisX.Title = "時間[s]"
        ChartArea2.AxisY.Minimum = 0.0R
        ChartArea2.AxisY.Title = "計測電流[A]"
        Me.ChartCurr.ChartAreas.Add(ChartArea2)
        Me.ChartCurr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChartCurr.Location = New System.Drawing.Point(0, 0)
        Me.ChartCurr.Name = "ChartCurr"
        Series2.BorderWidth = 2
        Series2.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
        Series2.Color = System.Drawing.Color.Red
        Me.ChartCurr.Series.Add(Series2)
        Me.ChartCurr.Size = New System.Drawing.Size(484, 179)
        Me.ChartCurr.TabIndex = 0
        '
        'tmrSample
        '
        Me.tmrSample.Interval = 500
        '
        'frmRealTimeViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 361)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "frmRealTimeViewer"
        Me.Text = "リアルタイムビューア"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents ChartVolt As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents ChartCurr As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents tmrSample As System.Windows.Forms.Timer
End Class
