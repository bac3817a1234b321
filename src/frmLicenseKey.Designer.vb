<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLicenseKey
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
        Me.lblCodeTitle = New System.Windows.Forms.Label()
        Me.txtCode = New System.Windows.Forms.TextBox()
        Me.lblKeyTitle = New System.Windows.Forms.Label()
        Me.txtKey = New System.Windows.Forms.TextBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblCodeTitle
        '
        Me.lblCodeTitle.Location = New System.Drawing.Point(12, 15)
        Me.lblCodeTitle.Name = "lblCodeTitle"
        Me.lblCodeTitle.AutoSize = True
        Me.lblCodeTitle.TabIndex = 0
        Me.lblCodeTitle.Text = "マシンコード"
        '
        'txtCode
        '
        Me.txtCode.Location = New System.Drawing.Point(108, 12)
        Me.txtCode.Name = "txtCode"
        Me.txtCode.ReadOnly = True
        Me.txtCode.Size = New System.Drawing.Size(260, 19)
        Me.txtCode.TabIndex = 1
        '
        'lblKeyTitle
        '
        Me.lblKeyTitle.Location = New System.Drawing.Point(12, 46)
        Me.lblKeyTitle.Name = "lblKeyTitle"
        Me.lblKeyTitle.AutoSize = True
        Me.lblKeyTitle.TabIndex = 2
        Me.lblKeyTitle.Text = "ライセンスキー"
        '
        'txtKey
        '
        Me.txtKey.Location = New System.Drawing.Point(108, 43)
        Me.txtKey.Name = "txtKey"
        Me.txtKey.Size = New System.Drawing.Size(260, 19)
        Me.txtKey.TabIndex = 3
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(293, 76)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'frmLicenseKey
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(380, 111)
        Me.Controls.Add(Me.lblCodeTitle)
        Me.Controls.Add(Me.txtCode)
        Me.Controls.Add(Me.lblKeyTitle)
        Me.Controls.Add(Me.txtKey)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLicenseKey"
        Me.Text = "ライセンスキー"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents lblCodeTitle As System.Windows.Forms.Label
    Friend WithEvents txtCode As System.Windows.Forms.TextBox
    Friend WithEvents lblKeyTitle As System.Windows.Forms.Label
    Friend WithEvents txtKey As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
End Class
