''' <summary>
''' Edits the persisted settings. Load copies My.Settings into the controls, and OK writes them
''' back, saves them and pushes them into the running program through frmMain and frmControl. Before
''' writing, OK takes the current configuration from frmMain and compares the interface, port name,
''' rate, parity, host IP and port against the form. A reconnect happens only when one of those link
''' values differs. File path, save flag and soft-limit edits never trigger it. Cancel closes
''' without writing anything.
''' </summary>
Public Class frmConfig

    ''' <summary>
    ''' 保存されている環境設定を表示
    ''' </summary>
    Private Sub frmConfig_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cmbComName.Items.AddRange(IO.Ports.SerialPort.GetPortNames())
        ' Any UseIF value other than IF_RS232C selects TCP/IP.
        If My.Settings.UseIF = frmMain.IF_RS232C Then
            rbRS232C.Checked = True
        Else
            rbTCPIP.Checked = True
        End If
        cmbComName.Text = My.Settings.ComName
        ' Rate and parity are stored as combo indexes, not values, so the item order must match
        ' the saved indexes.
        cmbComRate.SelectedIndex = My.Settings.ComRate
        cmbComParity.SelectedIndex = My.Settings.ComParity
        txtHostIp.Text = My.Settings.HostIp
        nudHostPort.Value = My.Settings.HostPort
        txtFilePath.Text = My.Settings.FilePath
        chkFileSave.Checked = My.Settings.FileSave
        chkSoftVoltLim.Checked = My.Settings.chkSoftVoltLim
        nudSoftVoltMAX.Value = My.Settings.SoftVoltMAX
        nudSoftVoltmin.Value = My.Settings.SoftVoltmin
        chkSoftCurrLim.Checked = My.Settings.chkSoftCurrLim
        nudSoftCurrMAX.Value = My.Settings.SoftCurrMAX
        nudSoftCurrmin.Value = My.Settings.SoftCurrmin
    End Sub

    ''' <summary>
    ''' 設定を保存して実行中のプログラムへ読み込む。通信設定が変わった場合は再接続
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim cp As frmMain.ConfigParam = Nothing
        Dim intIF As Integer = frmMain.IF_TCPIP
        Dim blnLinkChange As Boolean

        If rbRS232C.Checked Then intIF = frmMain.IF_RS232C
        ' The snapshot is taken before My.Settings is overwritten below, so it holds the values
        ' from before this edit.
        frmMain.GetConfig(cp)
        blnLinkChange = cp.intInterface <> intIF OrElse cp.strComName <> cmbComName.Text _
            OrElse cp.intComRateIndex <> cmbComRate.SelectedIndex OrElse cp.intComParity <> cmbComParity.SelectedIndex _
            OrElse cp.strHostIp <> txtHostIp.Text OrElse cp.intHostPort <> nudHostPort.Value

        My.Settings.UseIF = intIF
        My.Settings.ComName = cmbComName.Text
        My.Settings.ComRate = cmbComRate.SelectedIndex
        My.Settings.ComParity = cmbComParity.SelectedIndex
        My.Settings.HostIp = txtHostIp.Text
        My.Settings.HostPort = nudHostPort.Value
        My.Settings.FilePath = txtFilePath.Text
        My.Settings.FileSave = chkFileSave.Checked
        My.Settings.chkSoftVoltLim = chkSoftVoltLim.Checked
        My.Settings.SoftVoltMAX = nudSoftVoltMAX.Value
        My.Settings.SoftVoltmin = nudSoftVoltmin.Value
        My.Settings.chkSoftCurrLim = chkSoftCurrLim.Checked
        My.Settings.SoftCurrMAX = nudSoftCurrMAX.Value
        My.Settings.SoftCurrmin = nudSoftCurrmin.Value
        My.Settings.Save()
        ' Reloading, the status label update and the limit recheck all run before any reconnect.
        frmMain.LoadConfig()
        frmMain.ToolStripStatusLabel1_change()
        frmControl.SWLimit_Property_check()

        If blnLinkChange Then
            frmMain.Reconnect()
        End If
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class
