<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDebug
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
        Me.lblTP06 = New System.Windows.Forms.Label()
        Me.txtTP06 = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'lblTP06
        '
        Me.lblTP06.Location = New System.Drawing.Point(12, 15)
        Me.lblTP06.Name = "lblTP06"
        Me.lblTP06.AutoSize = True
        Me.lblTP06.TabIndex = 0
        Me.lblTP06.Text = "タイマー処理時間 [ms]"
        '
        'txtTP06
        '
        Me.txtTP06.Location = New System.Drawing.Point(148, 12)
        Me.txtTP06.Name = "txtTP06"
        Me.txtTP06.ReadOnly = True
        Me.txtTP06.Size = New System.Drawing.Size(80, 19)
        Me.txtTP06.TabIndex = 1
        '
        'frmDebug
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(240, 43)
        Me.Controls.Add(Me.lblTP06)
        Me.Controls.Add(Me.txtTP06)
        Me.Name = "frmDebug"
        Me.Text = "デバッグ"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents lblTP06 As System.Windows.Forms.Label
    Friend WithEvents txtTP06 As System.Windows.Forms.TextBox
End Class
