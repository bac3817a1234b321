Public Class FormTests

    <Fact>
    Public Sub NoStoredKeyShowsKeyFormAndWrongKeyStartsNothing()
        Harness.Run(Sub(h)
                        Dim settings = Harness.Settings
                        settings.UseIF = frmMain.IF_TCPIP
                        settings.HostIp = "127.0.0.1"
                        settings.HostPort = h.Unit.Port
                        ' The settings point at the harness unit but the stored key is empty, so
                        ' showing frmMain opens the key form, whose code box holds GetHddLabel's
                        ' result.
                        Assert.Equal("", settings.LicenseKey)
                        Dim main = h.Forms.frmMain
                        main.Show()
                        Dim frm = h.Forms.frmLicenseKey
                        Assert.True(frm.Visible)
                        Assert.Equal(frm.GetHddLabel(), Harness.Ctl(Of TextBox)(frm, "txtCode").Text)
                        Harness.Ctl(Of TextBox)(frm, "txtKey").Text = "WRONG-KEY"
                        Harness.Raise(frm, "btnOK_Click", EventArgs.Empty)
                        ' A wrong key gives exactly one message box, since Single throws on any
                        ' other count. For a full second the unit then receives no command at all,
                        ' the state stays APP_INIT, and no key is stored.
                        Assert.Contains("ライセンスキーが正しくありません", h.Boxes.Single())
                        Assert.Throws(Of TimeoutException)(Sub() Harness.WaitFor(Function() h.Unit.Commands().Length > 0, 1000))
                        Assert.True(frm.Visible)
                        Assert.Equal(frmMain.AppStateNum.APP_INIT, main.intAppStat)
                        Assert.Equal("", settings.LicenseKey)
                    End Sub)
    End Sub

    <Fact>
    Public Sub ConfigReachesTheProgramAndReconnectsAtTheNewPort()
        ' A second unit on a system-chosen port; the config form moves the connection there, and
        ' Stop in Finally closes its listener and joins its accept thread.
        Dim u2 As New PowerSupply.Unit(0)
        u2.Start()
        Try
            Harness.Run(Sub(h)
                            Dim main = h.Start()
                            Harness.Raise(main, "tsmiConfig_Click", EventArgs.Empty)
                            Dim frm = h.Forms.frmConfig
                            Harness.Ctl(Of NumericUpDown)(frm, "nudHostPort").Value = u2.Port
                            Harness.Ctl(Of CheckBox)(frm, "chkSoftVoltLim").Checked = True
                            Harness.Ctl(Of NumericUpDown)(frm, "nudSoftVoltMAX").Value = 10
                            Harness.Raise(frm, "btnOK_Click", EventArgs.Empty)
                            ' The status text shows the new host and port, then the rated
                            ' 0.00～84.00V range with the 10 V software limit in brackets at three
                            ' decimals. *IDN? reaching u2 proves the program reconnected.
                            Harness.WaitFor(Function() main.ToolStripStatusLabel1.Text.StartsWith("127.0.0.1:" & u2.Port & " / 0.00～84.00V(0.000～10.000V), "))
                            Assert.Contains("*IDN?", u2.Commands())
                        End Sub)
        Finally
            u2.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub FunctionSettingsAreReadAndAChangeReachesTheUnit()
        Harness.Run(Sub(h)
                        Dim main = h.Start()
                        Harness.Raise(main, "tsmiFunction_Click", EventArgs.Empty)
                        Dim frm = h.Forms.frmFunction
                        Assert.Contains("ZX400L", Harness.Ctl(Of Label)(frm, "lblDevice").Text)
                        Harness.WaitFor(Function() main.Function_Num = frmMain.SendStateNum.FUNCTION_END)
                        Dim dgv = Harness.Ctl(Of DataGridView)(frm, "dgvFunction")
                        For Each row As DataGridViewRow In dgv.Rows
                            ' Unit.Value gives "0" for any header it never received, so each value
                            ' shown in the grid must match what the unit holds, or "0".
                            Assert.Equal(h.Unit.Value(row.Cells(0).Value), row.Cells(1).Value)
                        Next
                        ' "1.00" is also the fourth field of the default identity, which the unit
                        ' stores under FW:VER.
                        Assert.Equal("1.00", dgv.Rows(0).Cells(1).Value)
                        Dim fan = dgv.Rows.Cast(Of DataGridViewRow).Single(Function(r) r.Cells(0).Value = "SYST:FAN")
                        fan.Cells(1).Value = "1"
                        ' The edit is sent by raising CellEndEdit for column 1 of the fan row,
                        ' after which the unit holds "1" for SYST:FAN.
                        Harness.Raise(frm, "dgvFunction_CellEndEdit", New DataGridViewCellEventArgs(1, fan.Index))
                        Harness.WaitFor(Function() h.Unit.Value("SYST:FAN") = "1")
                    End Sub)
    End Sub

    <Fact>
    Public Sub TypedQueryGetsTheUnitsAnswerInTheWindow()
        Harness.Run(Sub(h)
                        Dim main = h.Start()
                        Harness.Raise(main, "ToolStripMenuItem1_Click", EventArgs.Empty)
                        Dim frm = h.Forms.frmFreeCmd
                        Harness.Enter(frm, "txtCmd", "*IDN?")
                        ' The unit answers *IDN? with its identity, here DEFAULT_IDN, and that
                        ' answer must appear in the window's log.
                        Harness.WaitFor(Function() Harness.Ctl(Of TextBox)(frm, "txtLog").Text.Contains(PowerSupply.Unit.DEFAULT_IDN))
                    End Sub)
    End Sub

End Class
