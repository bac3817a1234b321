<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProgView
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
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Me.ChartProgView = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.lblNothing = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ChartProgView
        '
        ChartArea1.AxisX.Minimum = 0.0R
        ChartArea1.AxisX.Title = "時間[s]"
        ChartArea1.AxisY.Minimum = 0.0R
        Me.ChartProgView.ChartAreas.Add(ChartArea1)
        Me.ChartProgView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChartProgView.Location = New System.Drawing.Point(0, 0)
        Me.ChartProgView.Name = "ChartProgView"
        Series1.BorderWidth = 2
        Series1.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
        Series1.Color = System.Drawing.Color.Blue
        Me.ChartProgView.Series.Add(Series1)
        Me.ChartProgView.Size = New System.Drawing.Size(484, 321)
        Me.ChartProgView.TabIndex = 0
        '
        'lblNothing
        '
        Me.lblNothing.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblNothing.BackColor = System.Drawing.Color.White
        Me.lblNothing.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNothing.Location = New System.Drawing.Point(112, 145)
        Me.lblNothing.Name = "lblNothing"
        Me.lblNothing.Size = New System.Drawing.Size(260, 20)
        Me.lblNothing.TabIndex = 1
        Me.lblNothing.Text = "有効なプログラムがありません"
        Me.lblNothing.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblNothing.Visible = False
        '
        'frmProgView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 321)
        Me.Controls.Add(Me.lblNothing)
        Me.Controls.Add(Me.ChartProgView)
        Me.Name = "frmProgView"
        Me.Text = "プログラム制御データビューア"
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents ChartProgView As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents lblNothing As System.Windows.Forms.Label
End Class
