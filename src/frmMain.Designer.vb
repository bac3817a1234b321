<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SerialPort = New System.IO.Ports.SerialPort(Me.components)
        Me.Timer = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.tsmiFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiQuit = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiOption = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiConfig = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFunction = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiWindow = New System.Windows.Forms.ToolStripMenuItem()
        Me.chkMontor = New System.Windows.Forms.ToolStripMenuItem()
        Me.chkControl = New System.Windows.Forms.ToolStripMenuItem()
        Me.chkProgview = New System.Windows.Forms.ToolStripMenuItem()
        Me.chkRealview = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DefaultLocation = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiManual = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmFwverUpdata = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmZX400LUpdater = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmZX400MUpdater = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmZX400HUpdater = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmZX800LUpdater = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmZX800MUpdater = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmZX800HUpdater = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmZX1600LUpdater = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmZX1600MUpdater = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmZX1600HUpdater = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip.SuspendLayout()
        Me.MenuStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 685)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(873, 23)
        Me.StatusStrip.TabIndex = 1
        Me.StatusStrip.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.AutoSize = False
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(750, 18)
        Me.ToolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SerialPort
        '
        '
        'Timer
        '
        Me.Timer.Interval = 10
        '
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFile, Me.tsmiOption, Me.tsmiWindow, Me.tsmiHelp})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(873, 26)
        Me.MenuStrip.TabIndex = 5
        Me.MenuStrip.Text = "MenuStrip1"
        '
        'tsmiFile
        '
        Me.tsmiFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiNew, Me.tsmiOpen, Me.tsmiSave, Me.tsmiQuit})
        Me.tsmiFile.Name = "tsmiFile"
        Me.tsmiFile.Size = New System.Drawing.Size(85, 22)
        Me.tsmiFile.Text = "ファイル(&F)"
        '
        'tsmiNew
        '
        Me.tsmiNew.Name = "tsmiNew"
        Me.tsmiNew.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.tsmiNew.Size = New System.Drawing.Size(369, 22)
        Me.tsmiNew.Text = "プログラム制御データ新規作成(&N)"
        '
        'tsmiOpen
        '
        Me.tsmiOpen.Name = "tsmiOpen"
        Me.tsmiOpen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.tsmiOpen.Size = New System.Drawing.Size(369, 22)
        Me.tsmiOpen.Text = "プログラム制御データを開く(&O)"
        '
        'tsmiSave
        '
        Me.tsmiSave.Name = "tsmiSave"
        Me.tsmiSave.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.tsmiSave.Size = New System.Drawing.Size(369, 22)
        Me.tsmiSave.Text = "プログラム制御データに名前を付けて保存(&A)"
        '
        'tsmiQuit
        '
        Me.tsmiQuit.Name = "tsmiQuit"
        Me.tsmiQuit.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsmiQuit.Size = New System.Drawing.Size(369, 22)
        Me.tsmiQuit.Text = "終了(&X)"
        '
        'tsmiOption
        '
        Me.tsmiOption.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiConfig, Me.tsmiFunction})
        Me.tsmiOption.Name = "tsmiOption"
        Me.tsmiOption.Size = New System.Drawing.Size(99, 22)
        Me.tsmiOption.Text = "オプション(&O)"
        '
        'tsmiConfig
        '
        Me.tsmiConfig.Name = "tsmiConfig"
        Me.tsmiConfig.Size = New System.Drawing.Size(241, 22)
        Me.tsmiConfig.Text = "環境設定(&C)"
        '
        'tsmiFunction
        '
        Me.tsmiFunction.Name = "tsmiFunction"
        Me.tsmiFunction.Size = New System.Drawing.Size(241, 22)
        Me.tsmiFunction.Text = "接続装置のFUNCTION設定(&F)"
        '
        'tsmiWindow
        '
        Me.tsmiWindow.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.chkMontor, Me.chkControl, Me.chkProgview, Me.chkRealview, Me.ToolStripMenuItem1, Me.DefaultLocation})
        Me.tsmiWindow.Name = "tsmiWindow"
        Me.tsmiWindow.Size = New System.Drawing.Size(102, 22)
        Me.tsmiWindow.Text = "ウィンドウ(&W)"
        '
        'chkMontor
        '
        Me.chkMontor.Checked = True
        Me.chkMontor.CheckOnClick = True
        Me.chkMontor.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMontor.Name = "chkMontor"
        Me.chkMontor.Size = New System.Drawing.Size(244, 22)
        Me.chkMontor.Text = "モニター"
        '
        'chkControl
        '
        Me.chkControl.Checked = True
        Me.chkControl.CheckOnClick = True
        Me.chkControl.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkControl.Name = "chkControl"
        Me.chkControl.Size = New System.Drawing.Size(244, 22)
        Me.chkControl.Text = "コントロール"
        '
        'chkProgview
        '
        Me.chkProgview.CheckOnClick = True
        Me.chkProgview.Name = "chkProgview"
        Me.chkProgview.Size = New System.Drawing.Size(244, 22)
        Me.chkProgview.Text = "プログラム制御データビューア"
        '
        'chkRealview
        '
        Me.chkRealview.Checked = My.MySettings.Default.chkRealWindow
        Me.chkRealview.CheckOnClick = True
        Me.chkRealview.Name = "chkRealview"
        Me.chkRealview.Size = New System.Drawing.Size(244, 22)
        Me.chkRealview.Text = "リアルタイムビューア"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(244, 22)
        Me.ToolStripMenuItem1.Text = "コマンドライン"
        '
        'DefaultLocation
        '
        Me.DefaultLocation.Name = "DefaultLocation"
        Me.DefaultLocation.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Alt) _
            Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.DefaultLocation.Size = New System.Drawing.Size(244, 22)
        Me.DefaultLocation.Text = "画面の整列(&D)"
        '
        'tsmiHelp
        '
        Me.tsmiHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiManual, Me.tsmFwverUpdata, Me.tsmiAbout})
        Me.tsmiHelp.Name = "tsmiHelp"
        Me.tsmiHelp.Size = New System.Drawing.Size(75, 22)
        Me.tsmiHelp.Text = "ヘルプ(&H)"
        '
        'tsmiManual
        '
        Me.tsmiManual.Name = "tsmiManual"
        Me.tsmiManual.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.tsmiManual.Size = New System.Drawing.Size(196, 22)
        Me.tsmiManual.Text = "マニュアル(&M)"
        '
        'tsmFwverUpdata
        '
        Me.tsmFwverUpdata.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmZX400LUpdater, Me.tsmZX400MUpdater, Me.tsmZX400HUpdater, Me.tsmZX800LUpdater, Me.tsmZX800MUpdater, Me.tsmZX800HUpdater, Me.tsmZX1600LUpdater, Me.tsmZX1600MUpdater, Me.tsmZX1600HUpdater})
        Me.tsmFwverUpdata.Enabled = False
        Me.tsmFwverUpdata.Name = "tsmFwverUpdata"
        Me.tsmFwverUpdata.Size = New System.Drawing.Size(196, 22)
        Me.tsmFwverUpdata.Text = "装置F/Wアップデート"
        Me.tsmFwverUpdata.Visible = False
        '
        'tsmZX400LUpdater
        '
        Me.tsmZX400LUpdater.Name = "tsmZX400LUpdater"
        Me.tsmZX400LUpdater.Size = New System.Drawing.Size(189, 22)
        Me.tsmZX400LUpdater.Text = "ZX400L/LAタイプ"
        '
        'tsmZX400MUpdater
        '
        Me.tsmZX400MUpdater.Name = "tsmZX400MUpdater"
        Me.tsmZX400MUpdater.Size = New System.Drawing.Size(189, 22)
        Me.tsmZX400MUpdater.Text = "ZX400M/MAタイプ"
        '
        'tsmZX400HUpdater
        '
        Me.tsmZX400HUpdater.Name = "tsmZX400HUpdater"
        Me.tsmZX400HUpdater.Size = New System.Drawing.Size(189, 22)
        Me.tsmZX400HUpdater.Text = "ZX400H/HAタイプ"
        '
        'tsmZX800LUpdater
        '
        Me.tsmZX800LUpdater.Name = "tsmZX800LUpdater"
        Me.tsmZX800LUpdater.Size = New System.Drawing.Size(189, 22)
        Me.tsmZX800LUpdater.Text = "ZX800L/LAタイプ"
        '
        'tsmZX800MUpdater
        '
        Me.tsmZX800MUpdater.Name = "tsmZX800MUpdater"
        Me.tsmZX800MUpdater.Size = New System.Drawing.Size(189, 22)
        Me.tsmZX800MUpdater.Text = "ZX800M/MAタイプ"
        '
        'tsmZX800HUpdater
        '
        Me.tsmZX800HUpdater.Name = "tsmZX800HUpdater"
        Me.tsmZX800HUpdater.Size = New System.Drawing.Size(189, 22)
        Me.tsmZX800HUpdater.Text = "ZX800H/HAタイプ"
        '
        'tsmZX1600LUpdater
        '
        Me.tsmZX1600LUpdater.Name = "tsmZX1600LUpdater"
        Me.tsmZX1600LUpdater.Size = New System.Drawing.Size(189, 22)
        Me.tsmZX1600LUpdater.Text = "ZX1600L/LAタイプ"
        '
        'tsmZX1600MUpdater
        '
        Me.tsmZX1600MUpdater.Name = "tsmZX1600MUpdater"
        Me.tsmZX1600MUpdater.Size = New System.Drawing.Size(189, 22)
        Me.tsmZX1600MUpdater.Text = "ZX1600M/MAタイプ"
        '
        'tsmZX1600HUpdater
        '
        Me.tsmZX1600HUpdater.Name = "tsmZX1600HUpdater"
        Me.tsmZX1600HUpdater.Size = New System.Drawing.Size(189, 22)
        Me.tsmZX1600HUpdater.Text = "ZX1600H/HAタイプ"
        '
        'tsmiAbout
        '
        Me.tsmiAbout.Name = "tsmiAbout"
        Me.tsmiAbout.Size = New System.Drawing.Size(196, 22)
        Me.tsmiAbout.Text = "バージョン情報(&A)"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(873, 708)
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.MenuStrip)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip
        Me.Name = "frmMain"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents SerialPort As System.IO.Ports.SerialPort
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Timer As System.Windows.Forms.Timer
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents tsmiFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiOption As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiWindow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiQuit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkMontor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkControl As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkRealview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkProgview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiManual As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DefaultLocation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmFwverUpdata As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiConfig As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFunction As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmZX400LUpdater As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmZX400MUpdater As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmZX400HUpdater As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmZX800LUpdater As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmZX800MUpdater As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmZX800HUpdater As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmZX1600LUpdater As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmZX1600MUpdater As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmZX1600HUpdater As System.Windows.Forms.ToolStripMenuItem

End Class
