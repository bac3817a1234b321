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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ChartProgView = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.ChartProgView.ChartAreas.Add(New System.Windows.Forms.DataVisualization.Charting.ChartArea())
        Me.SuspendLayout()
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(300, 200)
        Me.Name = "frmProgView"
        Me.Text = "プログラム制御データビューア"
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents ChartProgView As System.Windows.Forms.DataVisualization.Charting.Chart
End Class
