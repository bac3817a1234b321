<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfig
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
        Me.lblIF = New System.Windows.Forms.Label()
        Me.rbRS232C = New System.Windows.Forms.RadioButton()
        Me.rbTCPIP = New System.Windows.Forms.RadioButton()
        Me.lblComName = New System.Windows.Forms.Label()
        Me.cmbComName = New System.Windows.Forms.ComboBox()
        Me.lblComRate = New System.Windows.Forms.Label()
        Me.cmbComRate = New System.Windows.Forms.ComboBox()
        Me.lblComParity = New System.Windows.Forms.Label()
        Me.cmbComParity = New System.Windows.Forms.ComboBox()
        Me.lblHostIp = New System.Windows.Forms.Label()
        Me.txtHostIp = New System.Windows.Forms.TextBox()
        Me.lblHostPort = New System.Windows.Forms.Label()
        Me.nudHostPort = New System.Windows.Forms.NumericUpDown()
        Me.lblFilePath = New System.Windows.Forms.Label()
        Me.txtFilePath = New System.Windows.Forms.TextBox()
        Me.chkFileSave = New System.Windows.Forms.CheckBox()
        Me.chkSoftVoltLim = New System.Windows.Forms.CheckBox()
        Me.nudSoftVoltmin = New System.Windows.Forms.NumericUpDown()
        Me.lblVoltRange = New System.Windows.Forms.Label()
        Me.nudSoftVoltMAX = New System.Windows.Forms.NumericUpDown()
        Me.chkSoftCurrLim = New System.Windows.Forms.CheckBox()
        Me.nudSoftCurrmin = New System.Windows.Forms.NumericUpDown()
        Me.lblCurrRange = New System.Windows.Forms.Label()
        Me.nudSoftCurrMAX = New System.Windows.Forms.NumericUpDown()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        CType(Me.nudHostPort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSoftVoltmin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSoftVoltMAX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSoftCurrmin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSoftCurrMAX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblIF
        '
        Me.lblIF.Location = New System.Drawing.Point(12, 15)
        Me.lblIF.Name = "lblIF"
        Me.lblIF.AutoSize = True
        Me.lblIF.Text = "インターフェース"
        Me.lblIF.TabIndex = 0
        '
        'rbRS232C
        '
        Me.rbRS232C.Location = New System.Drawing.Point(120, 12)
        Me.rbRS232C.Name = "rbRS232C"
        Me.rbRS232C.Size = New System.Drawing.Size(80, 16)
        Me.rbRS232C.Text = "RS-232C"
        Me.rbRS232C.TabIndex = 1
        '
        'rbTCPIP
        '
        Me.rbTCPIP.Location = New System.Drawing.Point(210, 12)
        Me.rbTCPIP.Name = "rbTCPIP"
        Me.rbTCPIP.Size = New System.Drawing.Size(80, 16)
        Me.rbTCPIP.Text = "TCP/IP"
        Me.rbTCPIP.TabIndex = 2
        '
        'lblComName
        '
        Me.lblComName.Location = New System.Drawing.Point(12, 43)
        Me.lblComName.Name = "lblComName"
        Me.lblComName.AutoSize = True
        Me.lblComName.Text = "COMポート"
        Me.lblComName.TabIndex = 3
        '
        'cmbComName
        '
        Me.cmbComName.Location = New System.Drawing.Point(120, 40)
        Me.cmbComName.Name = "cmbComName"
        Me.cmbComName.Size = New System.Drawing.Size(100, 20)
        Me.cmbComName.TabIndex = 4
        '
        'lblComRate
        '
        Me.lblComRate.Location = New System.Drawing.Point(12, 69)
        Me.lblComRate.Name = "lblComRate"
        Me.lblComRate.AutoSize = True
        Me.lblComRate.Text = "通信速度 [bps]"
        Me.lblComRate.TabIndex = 5
        '
        'cmbComRate
        '
        Me.cmbComRate.Location = New System.Drawing.Point(120, 66)
        Me.cmbComRate.Name = "cmbComRate"
        Me.cmbComRate.Size = New System.Drawing.Size(100, 20)
        Me.cmbComRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbComRate.Items.AddRange(New Object() {"2400", "9600", "19200", "38400"})
        Me.cmbComRate.TabIndex = 6
        '
        'lblComParity
        '
        Me.lblComParity.Location = New System.Drawing.Point(12, 95)
        Me.lblComParity.Name = "lblComParity"
        Me.lblComParity.AutoSize = True
        Me.lblComParity.Text = "パリティ"
        Me.lblComParity.TabIndex = 7
        '
        'cmbComParity
        '
        Me.cmbComParity.Location = New System.Drawing.Point(120, 92)
        Me.cmbComParity.Name = "cmbComParity"
        Me.cmbComParity.Size = New System.Drawing.Size(100, 20)
        Me.cmbComParity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbComParity.Items.AddRange(New Object() {"なし", "奇数", "偶数"})
        Me.cmbComParity.TabIndex = 8
        '
        'lblHostIp
        '
        Me.lblHostIp.Location = New System.Drawing.Point(12, 121)
        Me.lblHostIp.Name = "lblHostIp"
        Me.lblHostIp.AutoSize = True
        Me.lblHostIp.Text = "IPアドレス"
        Me.lblHostIp.TabIndex = 9
        '
        'txtHostIp
        '
        Me.txtHostIp.Location = New System.Drawing.Point(120, 118)
        Me.txtHostIp.Name = "txtHostIp"
        Me.txtHostIp.Size = New System.Drawing.Size(120, 19)
        Me.txtHostIp.TabIndex = 10
        '
        'lblHostPort
        '
        Me.lblHostPort.Location = New System.Drawing.Point(12, 147)
        Me.lblHostPort.Name = "lblHostPort"
        Me.lblHostPort.AutoSize = True
        Me.lblHostPort.Text = "ポート番号"
        Me.lblHostPort.TabIndex = 11
        '
        'nudHostPort
        '
        Me.nudHostPort.Location = New System.Drawing.Point(120, 144)
        Me.nudHostPort.Name = "nudHostPort"
        Me.nudHostPort.Size = New System.Drawing.Size(80, 19)
        Me.nudHostPort.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.nudHostPort.TabIndex = 12
        '
        'lblFilePath
        '
        Me.lblFilePath.Location = New System.Drawing.Point(12, 173)
        Me.lblFilePath.Name = "lblFilePath"
        Me.lblFilePath.AutoSize = True
        Me.lblFilePath.Text = "計測ファイル保存先"
        Me.lblFilePath.TabIndex = 13
        '
        'txtFilePath
        '
        Me.txtFilePath.Location = New System.Drawing.Point(120, 170)
        Me.txtFilePath.Name = "txtFilePath"
        Me.txtFilePath.Size = New System.Drawing.Size(228, 19)
        Me.txtFilePath.TabIndex = 14
        '
        'chkFileSave
        '
        Me.chkFileSave.Location = New System.Drawing.Point(120, 196)
        Me.chkFileSave.Name = "chkFileSave"
        Me.chkFileSave.Size = New System.Drawing.Size(228, 16)
        Me.chkFileSave.Text = "計測データをファイルに保存する"
        Me.chkFileSave.TabIndex = 15
        '
        'chkSoftVoltLim
        '
        Me.chkSoftVoltLim.Location = New System.Drawing.Point(12, 224)
        Me.chkSoftVoltLim.Name = "chkSoftVoltLim"
        Me.chkSoftVoltLim.Size = New System.Drawing.Size(104, 16)
        Me.chkSoftVoltLim.Text = "電圧リミット [V]"
        Me.chkSoftVoltLim.TabIndex = 16
        '
        'nudSoftVoltmin
        '
        Me.nudSoftVoltmin.Location = New System.Drawing.Point(120, 222)
        Me.nudSoftVoltmin.Name = "nudSoftVoltmin"
        Me.nudSoftVoltmin.Size = New System.Drawing.Size(90, 19)
        Me.nudSoftVoltmin.DecimalPlaces = 3
        Me.nudSoftVoltmin.Maximum = New Decimal(New Integer() {9999999, 0, 0, 196608})
        Me.nudSoftVoltmin.TabIndex = 17
        '
        'lblVoltRange
        '
        Me.lblVoltRange.Location = New System.Drawing.Point(214, 225)
        Me.lblVoltRange.Name = "lblVoltRange"
        Me.lblVoltRange.AutoSize = True
        Me.lblVoltRange.Text = "～"
        Me.lblVoltRange.TabIndex = 18
        '
        'nudSoftVoltMAX
        '
        Me.nudSoftVoltMAX.Location = New System.Drawing.Point(234, 222)
        Me.nudSoftVoltMAX.Name = "nudSoftVoltMAX"
        Me.nudSoftVoltMAX.Size = New System.Drawing.Size(90, 19)
        Me.nudSoftVoltMAX.DecimalPlaces = 3
        Me.nudSoftVoltMAX.Maximum = New Decimal(New Integer() {9999999, 0, 0, 196608})
        Me.nudSoftVoltMAX.TabIndex = 19
        '
        'chkSoftCurrLim
        '
        Me.chkSoftCurrLim.Location = New System.Drawing.Point(12, 250)
        Me.chkSoftCurrLim.Name = "chkSoftCurrLim"
        Me.chkSoftCurrLim.Size = New System.Drawing.Size(104, 16)
        Me.chkSoftCurrLim.Text = "電流リミット [A]"
        Me.chkSoftCurrLim.TabIndex = 20
        '
        'nudSoftCurrmin
        '
        Me.nudSoftCurrmin.Location = New System.Drawing.Point(120, 248)
        Me.nudSoftCurrmin.Name = "nudSoftCurrmin"
        Me.nudSoftCurrmin.Size = New System.Drawing.Size(90, 19)
        Me.nudSoftCurrmin.DecimalPlaces = 3
        Me.nudSoftCurrmin.Maximum = New Decimal(New Integer() {9999999, 0, 0, 196608})
        Me.nudSoftCurrmin.TabIndex = 21
        '
        'lblCurrRange
        '
        Me.lblCurrRange.Location = New System.Drawing.Point(214, 251)
        Me.lblCurrRange.Name = "lblCurrRange"
        Me.lblCurrRange.AutoSize = True
        Me.lblCurrRange.Text = "～"
        Me.lblCurrRange.TabIndex = 22
        '
        'nudSoftCurrMAX
        '
        Me.nudSoftCurrMAX.Location = New System.Drawing.Point(234, 248)
        Me.nudSoftCurrMAX.Name = "nudSoftCurrMAX"
        Me.nudSoftCurrMAX.Size = New System.Drawing.Size(90, 19)
        Me.nudSoftCurrMAX.DecimalPlaces = 3
        Me.nudSoftCurrMAX.Maximum = New Decimal(New Integer() {9999999, 0, 0, 196608})
        Me.nudSoftCurrMAX.TabIndex = 23
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(192, 284)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        Me.btnOK.TabIndex = 24
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(273, 284)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        Me.btnCancel.TabIndex = 25
        '
        'frmConfig
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(360, 319)
        Me.Controls.Add(Me.lblIF)
        Me.Controls.Add(Me.rbRS232C)
        Me.Controls.Add(Me.rbTCPIP)
        Me.Controls.Add(Me.lblComName)
        Me.Controls.Add(Me.cmbComName)
        Me.Controls.Add(Me.lblComRate)
        Me.Controls.Add(Me.cmbComRate)
        Me.Controls.Add(Me.lblComParity)
        Me.Controls.Add(Me.cmbComParity)
        Me.Controls.Add(Me.lblHostIp)
        Me.Controls.Add(Me.txtHostIp)
        Me.Controls.Add(Me.lblHostPort)
        Me.Controls.Add(Me.nudHostPort)
        Me.Controls.Add(Me.lblFilePath)
        Me.Controls.Add(Me.txtFilePath)
        Me.Controls.Add(Me.chkFileSave)
        Me.Controls.Add(Me.chkSoftVoltLim)
        Me.Controls.Add(Me.nudSoftVoltmin)
        Me.Controls.Add(Me.lblVoltRange)
        Me.Controls.Add(Me.nudSoftVoltMAX)
        Me.Controls.Add(Me.chkSoftCurrLim)
        Me.Controls.Add(Me.nudSoftCurrmin)
        Me.Controls.Add(Me.lblCurrRange)
        Me.Controls.Add(Me.nudSoftCurrMAX)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConfig"
        Me.Text = "環境設定"
        CType(Me.nudHostPort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSoftVoltmin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSoftVoltMAX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSoftCurrmin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSoftCurrMAX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents lblIF As System.Windows.Forms.Label
    Friend WithEvents rbRS232C As System.Windows.Forms.RadioButton
    Friend WithEvents rbTCPIP As System.Windows.Forms.RadioButton
    Friend WithEvents lblComName As System.Windows.Forms.Label
    Friend WithEvents cmbComName As System.Windows.Forms.ComboBox
    Friend WithEvents lblComRate As System.Windows.Forms.Label
    Friend WithEvents cmbComRate As System.Windows.Forms.ComboBox
    Friend WithEvents lblComParity As System.Windows.Forms.Label
    Friend WithEvents cmbComParity As System.Windows.Forms.ComboBox
    Friend WithEvents lblHostIp As System.Windows.Forms.Label
    Friend WithEvents txtHostIp As System.Windows.Forms.TextBox
    Friend WithEvents lblHostPort As System.Windows.Forms.Label
    Friend WithEvents nudHostPort As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblFilePath As System.Windows.Forms.Label
    Friend WithEvents txtFilePath As System.Windows.Forms.TextBox
    Friend WithEvents chkFileSave As System.Windows.Forms.CheckBox
    Friend WithEvents chkSoftVoltLim As System.Windows.Forms.CheckBox
    Friend WithEvents nudSoftVoltmin As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblVoltRange As System.Windows.Forms.Label
    Friend WithEvents nudSoftVoltMAX As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkSoftCurrLim As System.Windows.Forms.CheckBox
    Friend WithEvents nudSoftCurrmin As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblCurrRange As System.Windows.Forms.Label
    Friend WithEvents nudSoftCurrMAX As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
