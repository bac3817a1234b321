<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMonitor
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
        Me.lblVoltTitle = New System.Windows.Forms.Label()
        Me.lblVolt = New System.Windows.Forms.Label()
        Me.lblVoltUnit = New System.Windows.Forms.Label()
        Me.lblCurrTitle = New System.Windows.Forms.Label()
        Me.lblCurr = New System.Windows.Forms.Label()
        Me.lblCurrUnit = New System.Windows.Forms.Label()
        Me.lblPowTitle = New System.Windows.Forms.Label()
        Me.lblPow = New System.Windows.Forms.Label()
        Me.lblPowUnit = New System.Windows.Forms.Label()
        Me.lblModeTitle = New System.Windows.Forms.Label()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.lblOutp = New System.Windows.Forms.Label()
        Me.lblAlarmTitle = New System.Windows.Forms.Label()
        Me.lblAlarm = New System.Windows.Forms.Label()
        Me.lblParaTitle = New System.Windows.Forms.Label()
        Me.lblPara = New System.Windows.Forms.Label()
        Me.lblProgTitle = New System.Windows.Forms.Label()
        Me.lblProg = New System.Windows.Forms.Label()
        Me.lblProgRowTitle = New System.Windows.Forms.Label()
        Me.lblProgRow = New System.Windows.Forms.Label()
        Me.lblProgLoopTitle = New System.Windows.Forms.Label()
        Me.lblProgLoop = New System.Windows.Forms.Label()
        Me.lblElapsedTitle = New System.Windows.Forms.Label()
        Me.lblElapsed = New System.Windows.Forms.Label()
        Me.txtLog = New System.Windows.Forms.RichTextBox()
        Me.SuspendLayout()
        '
        'lblVoltTitle
        '
        Me.lblVoltTitle.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblVoltTitle.Location = New System.Drawing.Point(12, 12)
        Me.lblVoltTitle.Name = "lblVoltTitle"
        Me.lblVoltTitle.Size = New System.Drawing.Size(80, 17)
        Me.lblVoltTitle.TabIndex = 0
        Me.lblVoltTitle.Text = "計測電圧"
        '
        'lblVolt
        '
        Me.lblVolt.Font = New System.Drawing.Font("Meiryo UI", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblVolt.Location = New System.Drawing.Point(12, 32)
        Me.lblVolt.Name = "lblVolt"
        Me.lblVolt.Size = New System.Drawing.Size(200, 36)
        Me.lblVolt.TabIndex = 1
        Me.lblVolt.Text = "0.000"
        Me.lblVolt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblVolt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblVolt.BackColor = System.Drawing.Color.Black
        Me.lblVolt.ForeColor = System.Drawing.Color.Lime
        '
        'lblVoltUnit
        '
        Me.lblVoltUnit.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblVoltUnit.Location = New System.Drawing.Point(218, 44)
        Me.lblVoltUnit.Name = "lblVoltUnit"
        Me.lblVoltUnit.Size = New System.Drawing.Size(40, 17)
        Me.lblVoltUnit.TabIndex = 2
        Me.lblVoltUnit.Text = "[V]"
        '
        'lblCurrTitle
        '
        Me.lblCurrTitle.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCurrTitle.Location = New System.Drawing.Point(12, 76)
        Me.lblCurrTitle.Name = "lblCurrTitle"
        Me.lblCurrTitle.Size = New System.Drawing.Size(80, 17)
        Me.lblCurrTitle.TabIndex = 3
        Me.lblCurrTitle.Text = "計測電流"
        '
        'lblCurr
        '
        Me.lblCurr.Font = New System.Drawing.Font("Meiryo UI", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCurr.Location = New System.Drawing.Point(12, 96)
        Me.lblCurr.Name = "lblCurr"
        Me.lblCurr.Size = New System.Drawing.Size(200, 36)
        Me.lblCurr.TabIndex = 4
        Me.lblCurr.Text = "0.000"
        Me.lblCurr.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblCurr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCurr.BackColor = System.Drawing.Color.Black
        Me.lblCurr.ForeColor = System.Drawing.Color.Lime
        '
        'lblCurrUnit
        '
        Me.lblCurrUnit.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCurrUnit.Location = New System.Drawing.Point(218, 108)
        Me.lblCurrUnit.Name = "lblCurrUnit"
        Me.lblCurrUnit.Size = New System.Drawing.Size(40, 17)
        Me.lblCurrUnit.TabIndex = 5
        Me.lblCurrUnit.Text = "[A]"
        '
        'lblPowTitle
        '
        Me.lblPowTitle.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPowTitle.Location = New System.Drawing.Point(12, 140)
        Me.lblPowTitle.Name = "lblPowTitle"
        Me.lblPowTitle.Size = New System.Drawing.Size(80, 17)
        Me.lblPowTitle.TabIndex = 6
        Me.lblPowTitle.Text = "計測電力"
        '
        'lblPow
        '
        Me.lblPow.Font = New System.Drawing.Font("Meiryo UI", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPow.Location = New System.Drawing.Point(12, 160)
        Me.lblPow.Name = "lblPow"
        Me.lblPow.Size = New System.Drawing.Size(200, 36)
        Me.lblPow.TabIndex = 7
        Me.lblPow.Text = "0.000"
        Me.lblPow.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblPow.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPow.BackColor = System.Drawing.Color.Black
        Me.lblPow.ForeColor = System.Drawing.Color.Lime
        '
        'lblPowUnit
        '
        Me.lblPowUnit.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPowUnit.Location = New System.Drawing.Point(218, 172)
        Me.lblPowUnit.Name = "lblPowUnit"
        Me.lblPowUnit.Size = New System.Drawing.Size(40, 17)
        Me.lblPowUnit.TabIndex = 8
        Me.lblPowUnit.Text = "[W]"
        '
        'lblModeTitle
        '
        Me.lblModeTitle.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblModeTitle.Location = New System.Drawing.Point(12, 208)
        Me.lblModeTitle.Name = "lblModeTitle"
        Me.lblModeTitle.Size = New System.Drawing.Size(80, 17)
        Me.lblModeTitle.TabIndex = 9
        Me.lblModeTitle.Text = "制御状態"
        '
        'lblMode
        '
        Me.lblMode.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMode.Location = New System.Drawing.Point(100, 208)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(60, 17)
        Me.lblMode.TabIndex = 10
        Me.lblMode.Text = "--"
        '
        'lblOutp
        '
        Me.lblOutp.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblOutp.Location = New System.Drawing.Point(170, 208)
        Me.lblOutp.Name = "lblOutp"
        Me.lblOutp.Size = New System.Drawing.Size(60, 17)
        Me.lblOutp.TabIndex = 11
        Me.lblOutp.Text = "OFF"
        '
        'lblAlarmTitle
        '
        Me.lblAlarmTitle.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblAlarmTitle.Location = New System.Drawing.Point(12, 232)
        Me.lblAlarmTitle.Name = "lblAlarmTitle"
        Me.lblAlarmTitle.Size = New System.Drawing.Size(80, 17)
        Me.lblAlarmTitle.TabIndex = 12
        Me.lblAlarmTitle.Text = "アラーム"
        '
        'lblAlarm
        '
        Me.lblAlarm.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblAlarm.Location = New System.Drawing.Point(100, 232)
        Me.lblAlarm.Name = "lblAlarm"
        Me.lblAlarm.Size = New System.Drawing.Size(190, 17)
        Me.lblAlarm.TabIndex = 13
        Me.lblAlarm.Text = "--"
        '
        'lblParaTitle
        '
        Me.lblParaTitle.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblParaTitle.Location = New System.Drawing.Point(12, 256)
        Me.lblParaTitle.Name = "lblParaTitle"
        Me.lblParaTitle.Size = New System.Drawing.Size(80, 17)
        Me.lblParaTitle.TabIndex = 14
        Me.lblParaTitle.Text = "並列台数"
        '
        'lblPara
        '
        Me.lblPara.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPara.Location = New System.Drawing.Point(100, 256)
        Me.lblPara.Name = "lblPara"
        Me.lblPara.Size = New System.Drawing.Size(80, 17)
        Me.lblPara.TabIndex = 15
        Me.lblPara.Text = "1台"
        '
        'lblProgTitle
        '
        Me.lblProgTitle.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblProgTitle.Location = New System.Drawing.Point(12, 280)
        Me.lblProgTitle.Name = "lblProgTitle"
        Me.lblProgTitle.Size = New System.Drawing.Size(80, 17)
        Me.lblProgTitle.TabIndex = 16
        Me.lblProgTitle.Text = "プログラム"
        '
        'lblProg
        '
        Me.lblProg.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblProg.Location = New System.Drawing.Point(100, 280)
        Me.lblProg.Name = "lblProg"
        Me.lblProg.Size = New System.Drawing.Size(190, 17)
        Me.lblProg.TabIndex = 17
        Me.lblProg.Text = ""
        '
        'lblProgRowTitle
        '
        Me.lblProgRowTitle.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblProgRowTitle.Location = New System.Drawing.Point(12, 304)
        Me.lblProgRowTitle.Name = "lblProgRowTitle"
        Me.lblProgRowTitle.Size = New System.Drawing.Size(80, 17)
        Me.lblProgRowTitle.TabIndex = 18
        Me.lblProgRowTitle.Text = "実行行"
        '
        'lblProgRow
        '
        Me.lblProgRow.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblProgRow.Location = New System.Drawing.Point(100, 304)
        Me.lblProgRow.Name = "lblProgRow"
        Me.lblProgRow.Size = New System.Drawing.Size(190, 17)
        Me.lblProgRow.TabIndex = 19
        Me.lblProgRow.Text = ""
        '
        'lblProgLoopTitle
        '
        Me.lblProgLoopTitle.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblProgLoopTitle.Location = New System.Drawing.Point(12, 328)
        Me.lblProgLoopTitle.Name = "lblProgLoopTitle"
        Me.lblProgLoopTitle.Size = New System.Drawing.Size(80, 17)
        Me.lblProgLoopTitle.TabIndex = 20
        Me.lblProgLoopTitle.Text = "ループ"
        '
        'lblProgLoop
        '
        Me.lblProgLoop.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblProgLoop.Location = New System.Drawing.Point(100, 328)
        Me.lblProgLoop.Name = "lblProgLoop"
        Me.lblProgLoop.Size = New System.Drawing.Size(190, 17)
        Me.lblProgLoop.TabIndex = 21
        Me.lblProgLoop.Text = ""
        '
        'lblElapsedTitle
        '
        Me.lblElapsedTitle.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblElapsedTitle.Location = New System.Drawing.Point(12, 352)
        Me.lblElapsedTitle.Name = "lblElapsedTitle"
        Me.lblElapsedTitle.Size = New System.Drawing.Size(80, 17)
        Me.lblElapsedTitle.TabIndex = 22
        Me.lblElapsedTitle.Text = "経過時間"
        '
        'lblElapsed
        '
        Me.lblElapsed.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblElapsed.Location = New System.Drawing.Point(100, 352)
        Me.lblElapsed.Name = "lblElapsed"
        Me.lblElapsed.Size = New System.Drawing.Size(190, 17)
        Me.lblElapsed.TabIndex = 23
        Me.lblElapsed.Text = "000:00:00"
        '
        'txtLog
        '
        Me.txtLog.Location = New System.Drawing.Point(12, 380)
        Me.txtLog.Name = "txtLog"
        Me.txtLog.ReadOnly = True
        Me.txtLog.Size = New System.Drawing.Size(280, 220)
        Me.txtLog.TabIndex = 24
        Me.txtLog.Text = ""
        '
        'frmMonitor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(296, 612)
        Me.Controls.Add(Me.txtLog)
        Me.Controls.Add(Me.lblVoltTitle)
        Me.Controls.Add(Me.lblVolt)
        Me.Controls.Add(Me.lblVoltUnit)
        Me.Controls.Add(Me.lblCurrTitle)
        Me.Controls.Add(Me.lblCurr)
        Me.Controls.Add(Me.lblCurrUnit)
        Me.Controls.Add(Me.lblPowTitle)
        Me.Controls.Add(Me.lblPow)
        Me.Controls.Add(Me.lblPowUnit)
        Me.Controls.Add(Me.lblModeTitle)
        Me.Controls.Add(Me.lblMode)
        Me.Controls.Add(Me.lblOutp)
        Me.Controls.Add(Me.lblAlarmTitle)
        Me.Controls.Add(Me.lblAlarm)
        Me.Controls.Add(Me.lblParaTitle)
        Me.Controls.Add(Me.lblPara)
        Me.Controls.Add(Me.lblProgTitle)
        Me.Controls.Add(Me.lblProg)
        Me.Controls.Add(Me.lblProgRowTitle)
        Me.Controls.Add(Me.lblProgRow)
        Me.Controls.Add(Me.lblProgLoopTitle)
        Me.Controls.Add(Me.lblProgLoop)
        Me.Controls.Add(Me.lblElapsedTitle)
        Me.Controls.Add(Me.lblElapsed)
        Me.Location = New System.Drawing.Point(0, 0)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(312, 650)
        Me.MinimumSize = New System.Drawing.Size(312, 650)
        Me.Name = "frmMonitor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "モニター"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblVoltTitle As System.Windows.Forms.Label
    Friend WithEvents lblVolt As System.Windows.Forms.Label
    Friend WithEvents lblVoltUnit As System.Windows.Forms.Label
    Friend WithEvents lblCurrTitle As System.Windows.Forms.Label
    Friend WithEvents lblCurr As System.Windows.Forms.Label
    Friend WithEvents lblCurrUnit As System.Windows.Forms.Label
    Friend WithEvents lblPowTitle As System.Windows.Forms.Label
    Friend WithEvents lblPow As System.Windows.Forms.Label
    Friend WithEvents lblPowUnit As System.Windows.Forms.Label
    Friend WithEvents lblModeTitle As System.Windows.Forms.Label
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents lblOutp As System.Windows.Forms.Label
    Friend WithEvents lblAlarmTitle As System.Windows.Forms.Label
    Friend WithEvents lblAlarm As System.Windows.Forms.Label
    Friend WithEvents lblParaTitle As System.Windows.Forms.Label
    Friend WithEvents lblPara As System.Windows.Forms.Label
    Friend WithEvents lblProgTitle As System.Windows.Forms.Label
    Friend WithEvents lblProg As System.Windows.Forms.Label
    Friend WithEvents lblProgRowTitle As System.Windows.Forms.Label
    Friend WithEvents lblProgRow As System.Windows.Forms.Label
    Friend WithEvents lblProgLoopTitle As System.Windows.Forms.Label
    Friend WithEvents lblProgLoop As System.Windows.Forms.Label
    Friend WithEvents lblElapsedTitle As System.Windows.Forms.Label
    Friend WithEvents lblElapsed As System.Windows.Forms.Label
    Friend WithEvents txtLog As System.Windows.Forms.RichTextBox
End Class
