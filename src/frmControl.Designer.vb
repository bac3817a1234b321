Partial Class frmControl
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmControl))
        Me.cmbAddr = New System.Windows.Forms.ComboBox()
        Me.btnOutOff = New System.Windows.Forms.Button()
        Me.btnOutOn = New System.Windows.Forms.Button()
        Me.groupBox7 = New System.Windows.Forms.GroupBox()
        Me.txtCurrUp = New System.Windows.Forms.TextBox()
        Me.txtVoltLo = New System.Windows.Forms.TextBox()
        Me.txtVoltUp = New System.Windows.Forms.TextBox()
        Me.txtElapsedTime = New System.Windows.Forms.TextBox()
        Me.txtOcp = New System.Windows.Forms.TextBox()
        Me.txtOvp = New System.Windows.Forms.TextBox()
        Me.LblElapsedTime = New System.Windows.Forms.Label()
        Me.LblElapsedTimeScale = New System.Windows.Forms.Label()
        Me.LblCurrUp = New System.Windows.Forms.Label()
        Me.LblA2 = New System.Windows.Forms.Label()
        Me.LblV3 = New System.Windows.Forms.Label()
        Me.LblVoltLo = New System.Windows.Forms.Label()
        Me.LblV2 = New System.Windows.Forms.Label()
        Me.LblVoltUp = New System.Windows.Forms.Label()
        Me.LblA1 = New System.Windows.Forms.Label()
        Me.LblOcp = New System.Windows.Forms.Label()
        Me.LblV1 = New System.Windows.Forms.Label()
        Me.LblOvp = New System.Windows.Forms.Label()
        Me.tabControl = New System.Windows.Forms.TabControl()
        Me.tabPage1 = New System.Windows.Forms.TabPage()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.gbDeltaR = New System.Windows.Forms.GroupBox()
        Me.lblDeltaRDis = New System.Windows.Forms.Label()
        Me.btnSetDeltaR = New System.Windows.Forms.Button()
        Me.udDeltaR = New System.Windows.Forms.NumericUpDown()
        Me.label48 = New System.Windows.Forms.Label()
        Me.groupBox5 = New System.Windows.Forms.GroupBox()
        Me.LblOcpPointText = New System.Windows.Forms.Label()
        Me.LblOcpPoint = New System.Windows.Forms.Label()
        Me.label50 = New System.Windows.Forms.Label()
        Me.label26 = New System.Windows.Forms.Label()
        Me.lblTbCurrMin = New System.Windows.Forms.Label()
        Me.lblTbCurrMax = New System.Windows.Forms.Label()
        Me.tbCurr = New System.Windows.Forms.TrackBar()
        Me.label32 = New System.Windows.Forms.Label()
        Me.txtCurrSmall = New System.Windows.Forms.TextBox()
        Me.btnSetCurr = New System.Windows.Forms.Button()
        Me.udCurr = New System.Windows.Forms.NumericUpDown()
        Me.label33 = New System.Windows.Forms.Label()
        Me.groupBox3 = New System.Windows.Forms.GroupBox()
        Me.LblOvpPointText = New System.Windows.Forms.Label()
        Me.LblOvpPoint = New System.Windows.Forms.Label()
        Me.label49 = New System.Windows.Forms.Label()
        Me.label22 = New System.Windows.Forms.Label()
        Me.lblTbVoltMin = New System.Windows.Forms.Label()
        Me.lblTbVoltMax = New System.Windows.Forms.Label()
        Me.tbVolt = New System.Windows.Forms.TrackBar()
        Me.label21 = New System.Windows.Forms.Label()
        Me.txtVoltSmall = New System.Windows.Forms.TextBox()
        Me.btnSetVolt = New System.Windows.Forms.Button()
        Me.udVolt = New System.Windows.Forms.NumericUpDown()
        Me.label27 = New System.Windows.Forms.Label()
        Me.tabPage2 = New System.Windows.Forms.TabPage()
        Me.chkProgStop = New System.Windows.Forms.CheckBox()
        Me.cmbPrgMode = New System.Windows.Forms.ComboBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnPrgPause = New System.Windows.Forms.Button()
        Me.label45 = New System.Windows.Forms.Label()
        Me.label38 = New System.Windows.Forms.Label()
        Me.txtPrgLoop = New System.Windows.Forms.TextBox()
        Me.label44 = New System.Windows.Forms.Label()
        Me.btnPrgStop = New System.Windows.Forms.Button()
        Me.btnPrgStart = New System.Windows.Forms.Button()
        Me.btnPrgView = New System.Windows.Forms.Button()
        Me.Timer = New System.Windows.Forms.Timer(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStripNull = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.groupBox7.SuspendLayout()
        Me.tabControl.SuspendLayout()
        Me.tabPage1.SuspendLayout()
        Me.gbDeltaR.SuspendLayout()
        CType(Me.udDeltaR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupBox5.SuspendLayout()
        CType(Me.tbCurr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udCurr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupBox3.SuspendLayout()
        CType(Me.tbVolt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udVolt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPage2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmbAddr
        '
        Me.cmbAddr.BackColor = System.Drawing.Color.White
        Me.cmbAddr.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAddr.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbAddr.FormattingEnabled = True
        Me.cmbAddr.Location = New System.Drawing.Point(432, 10)
        Me.cmbAddr.Name = "cmbAddr"
        Me.cmbAddr.Size = New System.Drawing.Size(82, 25)
        Me.cmbAddr.TabIndex = 8
        '
        'btnOutOff
        '
        Me.btnOutOff.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnOutOff.BackColor = System.Drawing.Color.PowderBlue
        Me.btnOutOff.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOutOff.Location = New System.Drawing.Point(400, 380)
        Me.btnOutOff.Name = "btnOutOff"
        Me.btnOutOff.Size = New System.Drawing.Size(74, 28)
        Me.btnOutOff.TabIndex = 7
        Me.btnOutOff.Text = "OUT OFF"
        Me.btnOutOff.UseVisualStyleBackColor = False
        '
        'btnOutOn
        '
        Me.btnOutOn.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnOutOn.BackColor = System.Drawing.Color.LightPink
        Me.btnOutOn.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOutOn.Location = New System.Drawing.Point(320, 380)
        Me.btnOutOn.Name = "btnOutOn"
        Me.btnOutOn.Size = New System.Drawing.Size(74, 28)
        Me.btnOutOn.TabIndex = 5
        Me.btnOutOn.Text = "OUT ON"
        Me.btnOutOn.UseVisualStyleBackColor = False
        '
        'groupBox7
        '
        Me.groupBox7.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.groupBox7.Controls.Add(Me.txtCurrUp)
        Me.groupBox7.Controls.Add(Me.txtVoltLo)
        Me.groupBox7.Controls.Add(Me.txtVoltUp)
        Me.groupBox7.Controls.Add(Me.txtElapsedTime)
        Me.groupBox7.Controls.Add(Me.txtOcp)
        Me.groupBox7.Controls.Add(Me.txtOvp)
        Me.groupBox7.Controls.Add(Me.LblElapsedTime)
        Me.groupBox7.Controls.Add(Me.LblElapsedTimeScale)
        Me.groupBox7.Controls.Add(Me.LblCurrUp)
        Me.groupBox7.Controls.Add(Me.LblA2)
        Me.groupBox7.Controls.Add(Me.LblV3)
        Me.groupBox7.Controls.Add(Me.LblVoltLo)
        Me.groupBox7.Controls.Add(Me.LblV2)
        Me.groupBox7.Controls.Add(Me.LblVoltUp)
        Me.groupBox7.Controls.Add(Me.LblA1)
        Me.groupBox7.Controls.Add(Me.LblOcp)
        Me.groupBox7.Controls.Add(Me.LblV1)
        Me.groupBox7.Controls.Add(Me.LblOvp)
        Me.groupBox7.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.groupBox7.Location = New System.Drawing.Point(22, 471)
        Me.groupBox7.Name = "groupBox7"
        Me.groupBox7.Size = New System.Drawing.Size(492, 132)
        Me.groupBox7.TabIndex = 4
        Me.groupBox7.TabStop = False
        Me.groupBox7.Text = "保護/停止条件"
        '
        'txtCurrUp
        '
        Me.txtCurrUp.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtCurrUp.Location = New System.Drawing.Point(336, 94)
        Me.txtCurrUp.MaxLength = 10
        Me.txtCurrUp.Name = "txtCurrUp"
        Me.txtCurrUp.Size = New System.Drawing.Size(106, 24)
        Me.txtCurrUp.TabIndex = 59
        '
        'txtVoltLo
        '
        Me.txtVoltLo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtVoltLo.Location = New System.Drawing.Point(336, 60)
        Me.txtVoltLo.MaxLength = 10
        Me.txtVoltLo.Name = "txtVoltLo"
        Me.txtVoltLo.Size = New System.Drawing.Size(106, 24)
        Me.txtVoltLo.TabIndex = 56
        '
        'txtVoltUp
        '
        Me.txtVoltUp.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtVoltUp.Location = New System.Drawing.Point(336, 26)
        Me.txtVoltUp.MaxLength = 10
        Me.txtVoltUp.Name = "txtVoltUp"
        Me.txtVoltUp.Size = New System.Drawing.Size(106, 24)
        Me.txtVoltUp.TabIndex = 53
        '
        'txtElapsedTime
        '
        Me.txtElapsedTime.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtElapsedTime.Location = New System.Drawing.Point(99, 94)
        Me.txtElapsedTime.MaxLength = 9
        Me.txtElapsedTime.Name = "txtElapsedTime"
        Me.txtElapsedTime.Size = New System.Drawing.Size(107, 24)
        Me.txtElapsedTime.TabIndex = 51
        '
        'txtOcp
        '
        Me.txtOcp.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtOcp.Location = New System.Drawing.Point(99, 60)
        Me.txtOcp.MaxLength = 10
        Me.txtOcp.Name = "txtOcp"
        Me.txtOcp.Size = New System.Drawing.Size(106, 24)
        Me.txtOcp.TabIndex = 48
        '
        'txtOvp
        '
        Me.txtOvp.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtOvp.Location = New System.Drawing.Point(99, 26)
        Me.txtOvp.MaxLength = 10
        Me.txtOvp.Name = "txtOvp"
        Me.txtOvp.Size = New System.Drawing.Size(106, 24)
        Me.txtOvp.TabIndex = 45
        '
        'LblElapsedTime
        '
        Me.LblElapsedTime.AutoSize = True
        Me.LblElapsedTime.BackColor = System.Drawing.Color.Transparent
        Me.LblElapsedTime.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblElapsedTime.Location = New System.Drawing.Point(6, 88)
        Me.LblElapsedTime.Name = "LblElapsedTime"
        Me.LblElapsedTime.Size = New System.Drawing.Size(86, 17)
        Me.LblElapsedTime.TabIndex = 50
        Me.LblElapsedTime.Text = "最大実行時間"
        '
        'LblElapsedTimeScale
        '
        Me.LblElapsedTimeScale.AutoSize = True
        Me.LblElapsedTimeScale.BackColor = System.Drawing.Color.Transparent
        Me.LblElapsedTimeScale.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblElapsedTimeScale.Location = New System.Drawing.Point(3, 102)
        Me.LblElapsedTimeScale.Name = "LblElapsedTimeScale"
        Me.LblElapsedTimeScale.Size = New System.Drawing.Size(92, 17)
        Me.LblElapsedTimeScale.TabIndex = 62
        Me.LblElapsedTimeScale.Text = "(hhh:mm:ss)"
        '
        'LblCurrUp
        '
        Me.LblCurrUp.AutoSize = True
        Me.LblCurrUp.BackColor = System.Drawing.Color.Transparent
        Me.LblCurrUp.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblCurrUp.Location = New System.Drawing.Point(268, 96)
        Me.LblCurrUp.Name = "LblCurrUp"
        Me.LblCurrUp.Size = New System.Drawing.Size(60, 17)
        Me.LblCurrUp.TabIndex = 61
        Me.LblCurrUp.Text = "上限電流"
        '
        'LblA2
        '
        Me.LblA2.AutoSize = True
        Me.LblA2.BackColor = System.Drawing.Color.Transparent
        Me.LblA2.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblA2.Location = New System.Drawing.Point(446, 96)
        Me.LblA2.Name = "LblA2"
        Me.LblA2.Size = New System.Drawing.Size(29, 17)
        Me.LblA2.TabIndex = 60
        Me.LblA2.Text = "[A]"
        '
        'LblV3
        '
        Me.LblV3.AutoSize = True
        Me.LblV3.BackColor = System.Drawing.Color.Transparent
        Me.LblV3.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblV3.Location = New System.Drawing.Point(446, 62)
        Me.LblV3.Name = "LblV3"
        Me.LblV3.Size = New System.Drawing.Size(29, 17)
        Me.LblV3.TabIndex = 57
        Me.LblV3.Text = "[V]"
        '
        'LblVoltLo
        '
        Me.LblVoltLo.AutoSize = True
        Me.LblVoltLo.BackColor = System.Drawing.Color.Transparent
        Me.LblVoltLo.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblVoltLo.Location = New System.Drawing.Point(268, 62)
        Me.LblVoltLo.Name = "LblVoltLo"
        Me.LblVoltLo.Size = New System.Drawing.Size(60, 17)
        Me.LblVoltLo.TabIndex = 55
        Me.LblVoltLo.Text = "下限電圧"
        '
        'LblV2
        '
        Me.LblV2.AutoSize = True
        Me.LblV2.BackColor = System.Drawing.Color.Transparent
        Me.LblV2.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblV2.Location = New System.Drawing.Point(446, 28)
        Me.LblV2.Name = "LblV2"
        Me.LblV2.Size = New System.Drawing.Size(29, 17)
        Me.LblV2.TabIndex = 54
        Me.LblV2.Text = "[V]"
        '
        'LblVoltUp
        '
        Me.LblVoltUp.AutoSize = True
        Me.LblVoltUp.BackColor = System.Drawing.Color.Transparent
        Me.LblVoltUp.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblVoltUp.Location = New System.Drawing.Point(268, 28)
        Me.LblVoltUp.Name = "LblVoltUp"
        Me.LblVoltUp.Size = New System.Drawing.Size(60, 17)
        Me.LblVoltUp.TabIndex = 52
        Me.LblVoltUp.Text = "上限電圧"
        '
        'LblA1
        '
        Me.LblA1.AutoSize = True
        Me.LblA1.BackColor = System.Drawing.Color.Transparent
        Me.LblA1.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblA1.Location = New System.Drawing.Point(209, 62)
        Me.LblA1.Name = "LblA1"
        Me.LblA1.Size = New System.Drawing.Size(29, 17)
        Me.LblA1.TabIndex = 49
        Me.LblA1.Text = "[A]"
        '
        'LblOcp
        '
        Me.LblOcp.AutoSize = True
        Me.LblOcp.BackColor = System.Drawing.Color.Transparent
        Me.LblOcp.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblOcp.Location = New System.Drawing.Point(6, 62)
        Me.LblOcp.Name = "LblOcp"
        Me.LblOcp.Size = New System.Drawing.Size(73, 17)
        Me.LblOcp.TabIndex = 47
        Me.LblOcp.Text = "過電流保護"
        '
        'LblV1
        '
        Me.LblV1.AutoSize = True
        Me.LblV1.BackColor = System.Drawing.Color.Transparent
        Me.LblV1.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblV1.Location = New System.Drawing.Point(209, 28)
        Me.LblV1.Name = "LblV1"
        Me.LblV1.Size = New System.Drawing.Size(29, 17)
        Me.LblV1.TabIndex = 46
        Me.LblV1.Text = "[V]"
        '
        'LblOvp
        '
        Me.LblOvp.AutoSize = True
        Me.LblOvp.BackColor = System.Drawing.Color.Transparent
        Me.LblOvp.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblOvp.Location = New System.Drawing.Point(6, 28)
        Me.LblOvp.Name = "LblOvp"
        Me.LblOvp.Size = New System.Drawing.Size(73, 17)
        Me.LblOvp.TabIndex = 44
        Me.LblOvp.Text = "過電圧保護"
        '
        'tabControl
        '
        Me.tabControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabControl.Controls.Add(Me.tabPage1)
        Me.tabControl.Controls.Add(Me.tabPage2)
        Me.tabControl.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tabControl.Location = New System.Drawing.Point(21, 17)
        Me.tabControl.Name = "tabControl"
        Me.tabControl.SelectedIndex = 0
        Me.tabControl.Size = New System.Drawing.Size(495, 448)
        Me.tabControl.TabIndex = 3
        '
        'tabPage1
        '
        Me.tabPage1.Controls.Add(Me.CheckBox1)
        Me.tabPage1.Controls.Add(Me.gbDeltaR)
        Me.tabPage1.Controls.Add(Me.groupBox5)
        Me.tabPage1.Controls.Add(Me.groupBox3)
        Me.tabPage1.Controls.Add(Me.btnOutOff)
        Me.tabPage1.Controls.Add(Me.btnOutOn)
        Me.tabPage1.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tabPage1.Location = New System.Drawing.Point(4, 26)
        Me.tabPage1.Name = "tabPage1"
        Me.tabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPage1.Size = New System.Drawing.Size(487, 418)
        Me.tabPage1.TabIndex = 0
        Me.tabPage1.Text = "定値制御"
        Me.tabPage1.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(41, 383)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(265, 21)
        Me.CheckBox1.TabIndex = 39
        Me.CheckBox1.Text = "マルチ接続機器の出力を一括でON/OFFする"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'gbDeltaR
        '
        Me.gbDeltaR.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.gbDeltaR.Controls.Add(Me.lblDeltaRDis)
        Me.gbDeltaR.Controls.Add(Me.btnSetDeltaR)
        Me.gbDeltaR.Controls.Add(Me.udDeltaR)
        Me.gbDeltaR.Controls.Add(Me.label48)
        Me.gbDeltaR.Location = New System.Drawing.Point(42, 304)
        Me.gbDeltaR.Name = "gbDeltaR"
        Me.gbDeltaR.Size = New System.Drawing.Size(400, 65)
        Me.gbDeltaR.TabIndex = 37
        Me.gbDeltaR.TabStop = False
        Me.gbDeltaR.Text = "内部抵抗"
        '
        'lblDeltaRDis
        '
        Me.lblDeltaRDis.Location = New System.Drawing.Point(25, 50)
        Me.lblDeltaRDis.Name = "lblDeltaRDis"
        Me.lblDeltaRDis.Size = New System.Drawing.Size(354, 29)
        Me.lblDeltaRDis.TabIndex = 45
        Me.lblDeltaRDis.Text = "※現在の制御対象の機種では、ご使用になれません。"
        Me.lblDeltaRDis.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnSetDeltaR
        '
        Me.btnSetDeltaR.Location = New System.Drawing.Point(216, 23)
        Me.btnSetDeltaR.Name = "btnSetDeltaR"
        Me.btnSetDeltaR.Size = New System.Drawing.Size(129, 26)
        Me.btnSetDeltaR.TabIndex = 44
        Me.btnSetDeltaR.Text = "内部抵抗値 送信"
        Me.btnSetDeltaR.UseVisualStyleBackColor = True
        '
        'udDeltaR
        '
        Me.udDeltaR.Location = New System.Drawing.Point(31, 25)
        Me.udDeltaR.Name = "udDeltaR"
        Me.udDeltaR.Size = New System.Drawing.Size(121, 24)
        Me.udDeltaR.TabIndex = 38
        '
        'label48
        '
        Me.label48.AutoSize = True
        Me.label48.BackColor = System.Drawing.Color.Transparent
        Me.label48.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.label48.Location = New System.Drawing.Point(158, 27)
        Me.label48.Name = "label48"
        Me.label48.Size = New System.Drawing.Size(30, 17)
        Me.label48.TabIndex = 37
        Me.label48.Text = "[Ω]"
        '
        'groupBox5
        '
        Me.groupBox5.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.groupBox5.Controls.Add(Me.LblOcpPointText)
        Me.groupBox5.Controls.Add(Me.LblOcpPoint)
        Me.groupBox5.Controls.Add(Me.label50)
        Me.groupBox5.Controls.Add(Me.label26)
        Me.groupBox5.Controls.Add(Me.lblTbCurrMin)
        Me.groupBox5.Controls.Add(Me.lblTbCurrMax)
        Me.groupBox5.Controls.Add(Me.tbCurr)
        Me.groupBox5.Controls.Add(Me.label32)
        Me.groupBox5.Controls.Add(Me.txtCurrSmall)
        Me.groupBox5.Controls.Add(Me.btnSetCurr)
        Me.groupBox5.Controls.Add(Me.udCurr)
        Me.groupBox5.Controls.Add(Me.label33)
        Me.groupBox5.Location = New System.Drawing.Point(42, 157)
        Me.groupBox5.Name = "groupBox5"
        Me.groupBox5.Size = New System.Drawing.Size(400, 137)
        Me.groupBox5.TabIndex = 36
        Me.groupBox5.TabStop = False
        Me.groupBox5.Text = "設定電流"
        '
        'LblOcpPointText
        '
        Me.LblOcpPointText.AutoSize = True
        Me.LblOcpPointText.BackColor = System.Drawing.Color.Transparent
        Me.LblOcpPointText.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblOcpPointText.ForeColor = System.Drawing.Color.Red
        Me.LblOcpPointText.Location = New System.Drawing.Point(163, 100)
        Me.LblOcpPointText.Name = "LblOcpPointText"
        Me.LblOcpPointText.Size = New System.Drawing.Size(29, 14)
        Me.LblOcpPointText.TabIndex = 56
        Me.LblOcpPointText.Text = "OCP"
        '
        'LblOcpPoint
        '
        Me.LblOcpPoint.AutoSize = True
        Me.LblOcpPoint.BackColor = System.Drawing.Color.Transparent
        Me.LblOcpPoint.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblOcpPoint.ForeColor = System.Drawing.Color.Red
        Me.LblOcpPoint.Location = New System.Drawing.Point(169, 91)
        Me.LblOcpPoint.Name = "LblOcpPoint"
        Me.LblOcpPoint.Size = New System.Drawing.Size(18, 14)
        Me.LblOcpPoint.TabIndex = 55
        Me.LblOcpPoint.Text = "｜"
        '
        'label50
        '
        Me.label50.AutoSize = True
        Me.label50.BackColor = System.Drawing.Color.Transparent
        Me.label50.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.label50.Location = New System.Drawing.Point(155, 116)
        Me.label50.Name = "label50"
        Me.label50.Size = New System.Drawing.Size(231, 14)
        Me.label50.TabIndex = 53
        Me.label50.Text = "※←,→,PgUp,PgDnキーでステップ変化量の増減"
        '
        'label26
        '
        Me.label26.AutoSize = True
        Me.label26.BackColor = System.Drawing.Color.Transparent
        Me.label26.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.label26.Location = New System.Drawing.Point(29, 68)
        Me.label26.Name = "label26"
        Me.label26.Size = New System.Drawing.Size(85, 17)
        Me.label26.TabIndex = 51
        Me.label26.Text = "ステップ変化量"
        '
        'lblTbCurrMin
        '
        Me.lblTbCurrMin.BackColor = System.Drawing.Color.Transparent
        Me.lblTbCurrMin.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTbCurrMin.Location = New System.Drawing.Point(161, 54)
        Me.lblTbCurrMin.Name = "lblTbCurrMin"
        Me.lblTbCurrMin.Size = New System.Drawing.Size(122, 17)
        Me.lblTbCurrMin.TabIndex = 52
        Me.lblTbCurrMin.Text = "0"
        '
        'lblTbCurrMax
        '
        Me.lblTbCurrMax.BackColor = System.Drawing.Color.Transparent
        Me.lblTbCurrMax.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTbCurrMax.Location = New System.Drawing.Point(262, 54)
        Me.lblTbCurrMax.Name = "lblTbCurrMax"
        Me.lblTbCurrMax.Size = New System.Drawing.Size(124, 17)
        Me.lblTbCurrMax.TabIndex = 50
        Me.lblTbCurrMax.Text = "0"
        Me.lblTbCurrMax.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tbCurr
        '
        Me.tbCurr.BackColor = System.Drawing.SystemColors.Window
        Me.tbCurr.Location = New System.Drawing.Point(164, 70)
        Me.tbCurr.Maximum = 6400
        Me.tbCurr.Name = "tbCurr"
        Me.tbCurr.Size = New System.Drawing.Size(215, 45)
        Me.tbCurr.SmallChange = 1000
        Me.tbCurr.TabIndex = 49
        Me.tbCurr.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'label32
        '
        Me.label32.AutoSize = True
        Me.label32.BackColor = System.Drawing.Color.Transparent
        Me.label32.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.label32.Location = New System.Drawing.Point(117, 92)
        Me.label32.Name = "label32"
        Me.label32.Size = New System.Drawing.Size(29, 17)
        Me.label32.TabIndex = 48
        Me.label32.Text = "[A]"
        '
        'txtCurrSmall
        '
        Me.txtCurrSmall.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtCurrSmall.Location = New System.Drawing.Point(30, 89)
        Me.txtCurrSmall.MaxLength = 7
        Me.txtCurrSmall.Name = "txtCurrSmall"
        Me.txtCurrSmall.Size = New System.Drawing.Size(82, 24)
        Me.txtCurrSmall.TabIndex = 47
        '
        'btnSetCurr
        '
        Me.btnSetCurr.Location = New System.Drawing.Point(216, 24)
        Me.btnSetCurr.Name = "btnSetCurr"
        Me.btnSetCurr.Size = New System.Drawing.Size(129, 26)
        Me.btnSetCurr.TabIndex = 43
        Me.btnSetCurr.Text = "設定電流値 送信"
        Me.btnSetCurr.UseVisualStyleBackColor = True
        '
        'udCurr
        '
        Me.udCurr.Location = New System.Drawing.Point(31, 25)
        Me.udCurr.Name = "udCurr"
        Me.udCurr.Size = New System.Drawing.Size(121, 24)
        Me.udCurr.TabIndex = 36
        '
        'label33
        '
        Me.label33.AutoSize = True
        Me.label33.BackColor = System.Drawing.Color.Transparent
        Me.label33.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.label33.Location = New System.Drawing.Point(158, 27)
        Me.label33.Name = "label33"
        Me.label33.Size = New System.Drawing.Size(29, 17)
        Me.label33.TabIndex = 35
        Me.label33.Text = "[A]"
        '
        'groupBox3
        '
        Me.groupBox3.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.groupBox3.Controls.Add(Me.LblOvpPointText)
        Me.groupBox3.Controls.Add(Me.LblOvpPoint)
        Me.groupBox3.Controls.Add(Me.label49)
        Me.groupBox3.Controls.Add(Me.label22)
        Me.groupBox3.Controls.Add(Me.lblTbVoltMin)
        Me.groupBox3.Controls.Add(Me.lblTbVoltMax)
        Me.groupBox3.Controls.Add(Me.tbVolt)
        Me.groupBox3.Controls.Add(Me.label21)
        Me.groupBox3.Controls.Add(Me.txtVoltSmall)
        Me.groupBox3.Controls.Add(Me.btnSetVolt)
        Me.groupBox3.Controls.Add(Me.udVolt)
        Me.groupBox3.Controls.Add(Me.label27)
        Me.groupBox3.Location = New System.Drawing.Point(42, 12)
        Me.groupBox3.Name = "groupBox3"
        Me.groupBox3.Size = New System.Drawing.Size(400, 137)
        Me.groupBox3.TabIndex = 35
        Me.groupBox3.TabStop = False
        Me.groupBox3.Text = "設定電圧"
        '
        'LblOvpPointText
        '
        Me.LblOvpPointText.AutoSize = True
        Me.LblOvpPointText.BackColor = System.Drawing.Color.Transparent
        Me.LblOvpPointText.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblOvpPointText.ForeColor = System.Drawing.Color.Red
        Me.LblOvpPointText.Location = New System.Drawing.Point(163, 100)
        Me.LblOvpPointText.Name = "LblOvpPointText"
        Me.LblOvpPointText.Size = New System.Drawing.Size(30, 14)
        Me.LblOvpPointText.TabIndex = 54
        Me.LblOvpPointText.Text = "OVP"
        '
        'LblOvpPoint
        '
        Me.LblOvpPoint.AutoSize = True
        Me.LblOvpPoint.BackColor = System.Drawing.Color.Transparent
        Me.LblOvpPoint.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblOvpPoint.ForeColor = System.Drawing.Color.Red
        Me.LblOvpPoint.Location = New System.Drawing.Point(169, 91)
        Me.LblOvpPoint.Name = "LblOvpPoint"
        Me.LblOvpPoint.Size = New System.Drawing.Size(18, 14)
        Me.LblOvpPoint.TabIndex = 51
        Me.LblOvpPoint.Text = "｜"
        '
        'label49
        '
        Me.label49.AutoSize = True
        Me.label49.BackColor = System.Drawing.Color.Transparent
        Me.label49.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.label49.Location = New System.Drawing.Point(155, 116)
        Me.label49.Name = "label49"
        Me.label49.Size = New System.Drawing.Size(231, 14)
        Me.label49.TabIndex = 53
        Me.label49.Text = "※←,→,PgUp,PgDnキーでステップ変化量の増減"
        '
        'label22
        '
        Me.label22.AutoSize = True
        Me.label22.BackColor = System.Drawing.Color.Transparent
        Me.label22.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.label22.Location = New System.Drawing.Point(30, 68)
        Me.label22.Name = "label22"
        Me.label22.Size = New System.Drawing.Size(85, 17)
        Me.label22.TabIndex = 49
        Me.label22.Text = "ステップ変化量"
        '
        'lblTbVoltMin
        '
        Me.lblTbVoltMin.BackColor = System.Drawing.Color.Transparent
        Me.lblTbVoltMin.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTbVoltMin.Location = New System.Drawing.Point(161, 54)
        Me.lblTbVoltMin.Name = "lblTbVoltMin"
        Me.lblTbVoltMin.Size = New System.Drawing.Size(122, 17)
        Me.lblTbVoltMin.TabIndex = 52
        Me.lblTbVoltMin.Text = "0"
        '
        'lblTbVoltMax
        '
        Me.lblTbVoltMax.BackColor = System.Drawing.Color.Transparent
        Me.lblTbVoltMax.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTbVoltMax.Location = New System.Drawing.Point(262, 54)
        Me.lblTbVoltMax.Name = "lblTbVoltMax"
        Me.lblTbVoltMax.Size = New System.Drawing.Size(124, 17)
        Me.lblTbVoltMax.TabIndex = 50
        Me.lblTbVoltMax.Text = "0"
        Me.lblTbVoltMax.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tbVolt
        '
        Me.tbVolt.BackColor = System.Drawing.SystemColors.Window
        Me.tbVolt.Location = New System.Drawing.Point(164, 70)
        Me.tbVolt.Maximum = 6400
        Me.tbVolt.Name = "tbVolt"
        Me.tbVolt.Size = New System.Drawing.Size(215, 45)
        Me.tbVolt.TabIndex = 48
        Me.tbVolt.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'label21
        '
        Me.label21.AutoSize = True
        Me.label21.BackColor = System.Drawing.Color.Transparent
        Me.label21.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.label21.Location = New System.Drawing.Point(117, 92)
        Me.label21.Name = "label21"
        Me.label21.Size = New System.Drawing.Size(29, 17)
        Me.label21.TabIndex = 47
        Me.label21.Text = "[V]"
        '
        'txtVoltSmall
        '
        Me.txtVoltSmall.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtVoltSmall.Location = New System.Drawing.Point(30, 89)
        Me.txtVoltSmall.MaxLength = 7
        Me.txtVoltSmall.Name = "txtVoltSmall"
        Me.txtVoltSmall.Size = New System.Drawing.Size(82, 24)
        Me.txtVoltSmall.TabIndex = 46
        '
        'btnSetVolt
        '
        Me.btnSetVolt.Location = New System.Drawing.Point(216, 23)
        Me.btnSetVolt.Name = "btnSetVolt"
        Me.btnSetVolt.Size = New System.Drawing.Size(129, 26)
        Me.btnSetVolt.TabIndex = 38
        Me.btnSetVolt.Text = "設定電圧値 送信"
        Me.btnSetVolt.UseVisualStyleBackColor = True
        '
        'udVolt
        '
        Me.udVolt.Location = New System.Drawing.Point(31, 25)
        Me.udVolt.Name = "udVolt"
        Me.udVolt.Size = New System.Drawing.Size(121, 24)
        Me.udVolt.TabIndex = 36
        '
        'label27
        '
        Me.label27.AutoSize = True
        Me.label27.BackColor = System.Drawing.Color.Transparent
        Me.label27.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.label27.Location = New System.Drawing.Point(158, 27)
        Me.label27.Name = "label27"
        Me.label27.Size = New System.Drawing.Size(29, 17)
        Me.label27.TabIndex = 35
        Me.label27.Text = "[V]"
        '
        'tabPage2
        '
        Me.tabPage2.Controls.Add(Me.chkProgStop)
        Me.tabPage2.Controls.Add(Me.cmbPrgMode)
        Me.tabPage2.Controls.Add(Me.DataGridView1)
        Me.tabPage2.Controls.Add(Me.btnPrgPause)
        Me.tabPage2.Controls.Add(Me.label45)
        Me.tabPage2.Controls.Add(Me.label38)
        Me.tabPage2.Controls.Add(Me.txtPrgLoop)
        Me.tabPage2.Controls.Add(Me.label44)
        Me.tabPage2.Controls.Add(Me.btnPrgStop)
        Me.tabPage2.Controls.Add(Me.btnPrgStart)
        Me.tabPage2.Controls.Add(Me.btnPrgView)
        Me.tabPage2.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tabPage2.Location = New System.Drawing.Point(4, 26)
        Me.tabPage2.Name = "tabPage2"
        Me.tabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPage2.Size = New System.Drawing.Size(487, 418)
        Me.tabPage2.TabIndex = 1
        Me.tabPage2.Text = "プログラム制御"
        Me.tabPage2.UseVisualStyleBackColor = True
        '
        'chkProgStop
        '
        Me.chkProgStop.AutoSize = True
        Me.chkProgStop.Location = New System.Drawing.Point(226, 396)
        Me.chkProgStop.Name = "chkProgStop"
        Me.chkProgStop.Size = New System.Drawing.Size(183, 21)
        Me.chkProgStop.TabIndex = 82
        Me.chkProgStop.Text = "停止のときに出力をOFFにする"
        Me.chkProgStop.UseVisualStyleBackColor = True
        '
        'cmbPrgMode
        '
        Me.cmbPrgMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPrgMode.FormattingEnabled = True
        Me.cmbPrgMode.Location = New System.Drawing.Point(330, 8)
        Me.cmbPrgMode.Name = "cmbPrgMode"
        Me.cmbPrgMode.Size = New System.Drawing.Size(142, 25)
        Me.cmbPrgMode.TabIndex = 51
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowDrop = True
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeColumns = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4})
        Me.DataGridView1.Location = New System.Drawing.Point(9, 41)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersWidth = 50
        Me.DataGridView1.RowTemplate.Height = 21
        Me.DataGridView1.ShowEditingIcon = False
        Me.DataGridView1.Size = New System.Drawing.Size(468, 318)
        Me.DataGridView1.TabIndex = 79
        Me.DataGridView1.TabStop = False
        '
        'Column1
        '
        Me.Column1.HeaderText = "設定電圧[V]"
        Me.Column1.MaxInputLength = 7
        Me.Column1.Name = "Column1"
        Me.Column1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column2
        '
        Me.Column2.HeaderText = "設定電流[A]"
        Me.Column2.MaxInputLength = 7
        Me.Column2.Name = "Column2"
        Me.Column2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column3
        '
        Me.Column3.HeaderText = "制御時間[s]"
        Me.Column3.MaxInputLength = 6
        Me.Column3.Name = "Column3"
        Me.Column3.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column4
        '
        DataGridViewCellStyle1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Column4.DefaultCellStyle = DataGridViewCellStyle1
        Me.Column4.HeaderText = "制御内容"
        Me.Column4.MaxInputLength = 8
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'btnPrgPause
        '
        Me.btnPrgPause.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnPrgPause.BackColor = System.Drawing.Color.Transparent
        Me.btnPrgPause.Enabled = False
        Me.btnPrgPause.Location = New System.Drawing.Point(313, 365)
        Me.btnPrgPause.Name = "btnPrgPause"
        Me.btnPrgPause.Size = New System.Drawing.Size(81, 28)
        Me.btnPrgPause.TabIndex = 9
        Me.btnPrgPause.Text = "一時停止"
        Me.btnPrgPause.UseVisualStyleBackColor = False
        '
        'label45
        '
        Me.label45.AutoSize = True
        Me.label45.BackColor = System.Drawing.Color.Transparent
        Me.label45.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.label45.Location = New System.Drawing.Point(260, 12)
        Me.label45.Name = "label45"
        Me.label45.Size = New System.Drawing.Size(64, 17)
        Me.label45.TabIndex = 50
        Me.label45.Text = "動作モード"
        '
        'label38
        '
        Me.label38.AutoSize = True
        Me.label38.BackColor = System.Drawing.Color.Transparent
        Me.label38.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.label38.Location = New System.Drawing.Point(192, 11)
        Me.label38.Name = "label38"
        Me.label38.Size = New System.Drawing.Size(33, 17)
        Me.label38.TabIndex = 49
        Me.label38.Text = "[回]"
        '
        'txtPrgLoop
        '
        Me.txtPrgLoop.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtPrgLoop.Location = New System.Drawing.Point(98, 8)
        Me.txtPrgLoop.MaxLength = 4
        Me.txtPrgLoop.Name = "txtPrgLoop"
        Me.txtPrgLoop.Size = New System.Drawing.Size(88, 24)
        Me.txtPrgLoop.TabIndex = 48
        Me.txtPrgLoop.Text = "1"
        Me.txtPrgLoop.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'label44
        '
        Me.label44.AutoSize = True
        Me.label44.BackColor = System.Drawing.Color.Transparent
        Me.label44.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.label44.Location = New System.Drawing.Point(14, 11)
        Me.label44.Name = "label44"
        Me.label44.Size = New System.Drawing.Size(77, 17)
        Me.label44.TabIndex = 47
        Me.label44.Text = "繰り返し回数"
        '
        'btnPrgStop
        '
        Me.btnPrgStop.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnPrgStop.BackColor = System.Drawing.Color.Transparent
        Me.btnPrgStop.Enabled = False
        Me.btnPrgStop.Location = New System.Drawing.Point(400, 365)
        Me.btnPrgStop.Name = "btnPrgStop"
        Me.btnPrgStop.Size = New System.Drawing.Size(77, 28)
        Me.btnPrgStop.TabIndex = 52
        Me.btnPrgStop.Text = "停止"
        Me.btnPrgStop.UseVisualStyleBackColor = False
        '
        'btnPrgStart
        '
        Me.btnPrgStart.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnPrgStart.BackColor = System.Drawing.Color.LightPink
        Me.btnPrgStart.Location = New System.Drawing.Point(224, 365)
        Me.btnPrgStart.Name = "btnPrgStart"
        Me.btnPrgStart.Size = New System.Drawing.Size(83, 28)
        Me.btnPrgStart.TabIndex = 8
        Me.btnPrgStart.Text = "開始"
        Me.btnPrgStart.UseVisualStyleBackColor = False
        '
        'btnPrgView
        '
        Me.btnPrgView.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnPrgView.Location = New System.Drawing.Point(9, 365)
        Me.btnPrgView.Name = "btnPrgView"
        Me.btnPrgView.Size = New System.Drawing.Size(174, 28)
        Me.btnPrgView.TabIndex = 81
        Me.btnPrgView.Text = "プログラム制御データビューア"
        Me.btnPrgView.UseVisualStyleBackColor = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem2, Me.ToolStripMenuItem3})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(130, 70)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(129, 22)
        Me.ToolStripMenuItem1.Text = "ステップ"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(129, 22)
        Me.ToolStripMenuItem2.Text = "スイープ"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(129, 22)
        Me.ToolStripMenuItem3.Text = "OUT OFF"
        '
        'ContextMenuStripNull
        '
        Me.ContextMenuStripNull.Name = "ContextMenuStripNull"
        Me.ContextMenuStripNull.Size = New System.Drawing.Size(61, 4)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(303, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(114, 17)
        Me.Label1.TabIndex = 51
        Me.Label1.Text = "デバイスアドレス指定"
        '
        'frmControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(534, 612)
        Me.Controls.Add(Me.cmbAddr)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.groupBox7)
        Me.Controls.Add(Me.tabControl)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(312, 0)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(550, 650)
        Me.MinimumSize = New System.Drawing.Size(550, 650)
        Me.Name = "frmControl"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "コントロール"
        Me.groupBox7.ResumeLayout(False)
        Me.groupBox7.PerformLayout()
        Me.tabControl.ResumeLayout(False)
        Me.tabPage1.ResumeLayout(False)
        Me.tabPage1.PerformLayout()
        Me.gbDeltaR.ResumeLayout(False)
        Me.gbDeltaR.PerformLayout()
        CType(Me.udDeltaR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupBox5.ResumeLayout(False)
        Me.groupBox5.PerformLayout()
        CType(Me.tbCurr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udCurr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupBox3.ResumeLayout(False)
        Me.groupBox3.PerformLayout()
        CType(Me.tbVolt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udVolt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPage2.ResumeLayout(False)
        Me.tabPage2.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
