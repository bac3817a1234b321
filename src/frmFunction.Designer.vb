<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFunction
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
        Me.lblDevice = New System.Windows.Forms.Label()
        Me.dgvFunction = New System.Windows.Forms.DataGridView()
        Me.colName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colValue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvFunction, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblDevice
        '
        Me.lblDevice.Location = New System.Drawing.Point(12, 12)
        Me.lblDevice.Name = "lblDevice"
        Me.lblDevice.AutoSize = True
        Me.lblDevice.TabIndex = 0
        '
        'dgvFunction
        '
        Me.dgvFunction.AllowUserToAddRows = False
        Me.dgvFunction.AllowUserToDeleteRows = False
        Me.dgvFunction.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvFunction.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvFunction.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colName, Me.colValue})
        Me.dgvFunction.Location = New System.Drawing.Point(12, 32)
        Me.dgvFunction.Name = "dgvFunction"
        Me.dgvFunction.RowHeadersVisible = False
        Me.dgvFunction.RowTemplate.Height = 21
        Me.dgvFunction.Size = New System.Drawing.Size(296, 416)
        Me.dgvFunction.TabIndex = 1
        '
        'colName
        '
        Me.colName.HeaderText = "項目"
        Me.colName.Name = "colName"
        Me.colName.ReadOnly = True
        Me.colName.Width = 170
        '
        'colValue
        '
        Me.colValue.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colValue.HeaderText = "設定値"
        Me.colValue.Name = "colValue"
        Me.colValue.Width = 100
        '
        'frmFunction
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(320, 460)
        Me.Controls.Add(Me.lblDevice)
        Me.Controls.Add(Me.dgvFunction)
        Me.Name = "frmFunction"
        Me.Text = "接続装置のFUNCTION設定"
        CType(Me.dgvFunction, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents lblDevice As System.Windows.Forms.Label
    Friend WithEvents dgvFunction As System.Windows.Forms.DataGridView
    Friend WithEvents colName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colValue As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
