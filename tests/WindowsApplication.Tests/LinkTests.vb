''' <summary>
''' xUnit tests that run each body through Harness.Run and connect the default frmMain to a fake
''' unit over loopback TCP. They check both sides: the application's view through Ps, the status
''' label and intAppStat, and what the unit received through Value and Commands. Preset seeds the
''' unit's state over a separate connection before Start. Start(False) is used where connecting is
''' expected to fail, and some tests pass their own unit to Run.
''' </summary>
Public Class LinkTests

    <Fact>
    Public Sub ConnectsAndIdentifiesTheUnit()
        Harness.Run(Sub(h)
                        Dim main = h.Start()
                        ' Leaving APP_INIT shows the startup sequence got past initialisation.
                        Assert.NotEqual(frmMain.AppStateNum.APP_INIT, main.intAppStat)
                        Assert.Equal("ZX400L", h.Ps().strName)
                        ' The status text and udVolt's Maximum both carry the 84 V range read from
                        ' the unit.
                        Assert.Contains("0.00～84.00V", main.ToolStripStatusLabel1.Text)
                        Assert.Equal(84D, Harness.Ctl(Of NumericUpDown)(h.Forms.frmControl, "udVolt").Maximum)
                    End Sub)
    End Sub

    <Fact>
    Public Sub PollingBringsTheMeasurements()
        Harness.Run(Sub(h)
                        ' 接続前に装置を出力ON (10Ω負荷で 5V / 0.5A, CV)
                        h.Preset("ADDR 1;:VOLT 5;:CURR 1;:OUTP ON")
                        h.Start()
                        ' 5 V × 0.5 A = 2.5 W, exact in Double, so equality comparison works. The
                        ' wait covers both power and CV status before the individual values are
                        ' asserted.
                        Harness.WaitFor(Function() h.Ps().dblMeasPow = 2.5 AndAlso h.Ps().lngStatus = frmMain.STAT_CV_STS)
                        Assert.Equal(5.0, h.Ps().dblMeasVolt)
                        Assert.Equal(0.5, h.Ps().dblMeasCurr)
                        Assert.Equal(frmMain.OUT_ON, h.Ps().intOutput)
                    End Sub)
    End Sub

    <Fact>
    Public Sub SettingsFromTheControlWindowReachTheUnit()
        Harness.Run(Sub(h)
                        h.Start()
                        Dim ctrl = h.Forms.frmControl
                        h.Send("udVolt", 12.5D)
                        h.Send("udCurr", 2.25D)
                        h.Send("udDeltaR", 0.5D)
                        Harness.Enter(ctrl, "txtOvp", "60")
                        Harness.Enter(ctrl, "txtOcp", "20")
                        ' OCP is entered last, so once the unit holds it, the earlier settings are
                        ' asserted without waits of their own.
                        Harness.WaitFor(Function() h.Unit.Value("CURR:PROT") = "20")
                        Assert.Equal("12.5", h.Unit.Value("VOLT"))
                        Assert.Equal("2.25", h.Unit.Value("CURR"))
                        Assert.Equal("0.5", h.Unit.Value("RES"))
                        Assert.Equal("60", h.Unit.Value("VOLT:PROT"))
                        ' OCP は装置の上限 44A に抑えられる
                        Harness.Enter(ctrl, "txtOcp", "99")
                        ' The unit's stored value must become exactly "44", not "99".
                        Harness.WaitFor(Function() h.Unit.Value("CURR:PROT") = "44")
                    End Sub)
    End Sub

    <Fact>
    Public Sub OutputOnAndOffReachTheUnitAndTheMeasurementsFollow()
        Harness.Run(Sub(h)
                        h.Start()
                        h.OutputOn(8, 4)
                        ' 8 V across the 10 Ω load gives 0.8 A, well under the 4 A limit.
                        Harness.WaitFor(Function() h.Ps().dblMeasVolt = 8 AndAlso h.Ps().dblMeasCurr = 0.8)
                        Assert.Equal("1", h.Unit.Value("OUTP"))
                        Harness.Raise(h.Forms.frmControl, "btnOutOff_Click", EventArgs.Empty)
                        ' Measured voltage drops to 0 once output is off.
                        Harness.WaitFor(Function() h.Ps().dblMeasVolt = 0)
                        Assert.Equal("0", h.Unit.Value("OUTP"))
                    End Sub)
    End Sub

    <Fact>
    Public Sub ASetpointOutsideTheSoftLimitKeepsTheOutputOff()
        Harness.Run(Sub(h)
                        ' The unit holds 60 V, above the 50 V soft maximum set next.
                        h.Preset("ADDR 1;:VOLT 60")
                        Harness.Settings.chkSoftVoltLim = True
                        Harness.Settings.SoftVoltMAX = 50
                        h.Start()
                        Dim ctrl = h.Forms.frmControl
                        Harness.Raise(ctrl, "udVolt_KeyDown", New KeyEventArgs(Keys.ShiftKey))
                        Harness.Raise(ctrl, "btnOutOn_Click", EventArgs.Empty)
                        ' The box was answered by the timer during the click handler's modal loop,
                        ' so its text is already in Boxes when Raise returns.
                        Assert.Contains("ソフトウェアリミッター", h.Boxes.Last())
                        Assert.Equal("0", h.Unit.Value("OUTP"))
                    End Sub)
    End Sub

    <Fact>
    Public Sub WhenASequenceEndsTheControlWindowShowsTheUnitsSetpoints()
        Harness.Run(Sub(h)
                        h.Preset("ADDR 1;:SEQ:MODE 1;:SEQ:STAT 1")
                        Dim main = h.Start()
                        Dim ctrl = h.Forms.frmControl
                        ' The run starts with groupBox3 disabled while the unit's sequence is
                        ' active; ending the sequence must enable it again.
                        Harness.WaitFor(Function() Not Harness.Ctl(Of GroupBox)(ctrl, "groupBox3").Enabled)
                        main.SetFreeCmd("VOLT 7")
                        main.SetFreeCmd("CURR 3")
                        main.SetFreeCmd("SEQ:STAT 0")
                        Harness.WaitFor(Function() Harness.Ctl(Of GroupBox)(ctrl, "groupBox3").Enabled AndAlso ctrl.pspCtrl.dblVolt = 7)
                        ' Trackbars use hundredths: 7 V gives 700 and 3 A gives 300.
                        Assert.Equal(700, Harness.Ctl(Of TrackBar)(ctrl, "tbVolt").Value)
                        Assert.Equal(300, Harness.Ctl(Of TrackBar)(ctrl, "tbCurr").Value)
                    End Sub)
    End Sub

    <Fact>
    Public Sub NoUnitAtTheAddressLeavesItUnconnectedUntilAReconnectFindsOne()
        Harness.Run(Sub(h)
                        ' Start(False) skips the connect waits, since no unit is expected at the
                        ' first address.
                        Dim main = h.Start(False)
                        Dim cmbAddr = Harness.Ctl(Of ComboBox)(h.Forms.frmControl, "cmbAddr")
                        Harness.WaitFor(Function() main.ToolStripStatusLabel1.Text = "(未接続)" AndAlso cmbAddr.Enabled)
                        Assert.Equal(frmMain.AppStateNum.APP_OFFLINE, main.intAppStat)

                        ' コントロール画面でアドレス 2 を選ぶと、そのアドレスへつなぎ直す
                        cmbAddr.SelectedIndex = 1
                        ' Setting SelectedIndex from code does not raise SelectionChangeCommitted,
                        ' so the handler is called directly.
                        Harness.Raise(h.Forms.frmControl, "cmbAddr_SelectionChangeCommitted", EventArgs.Empty)
                        Harness.WaitFor(Function() h.Ps().strName = "ZX400L")
                        Assert.Contains("ADDR 2", h.Unit.Commands())

                        ' 装置が消えると未接続になり、"(未接続)" のクリックで再び装置につながる
                        Dim port = h.Unit.Port
                        h.Unit.Stop()
                        ' Detecting the loss is allowed 20 s instead of the default 10 s.
                        Harness.WaitFor(Function() main.ToolStripStatusLabel1.Text = "(未接続)", 20000)
                        h.Unit = New PowerSupply.Unit(port, 2)
                        h.Unit.Start()
                        Harness.Raise(main, "ToolStripStatusLabel1_Click", EventArgs.Empty)
                        Harness.WaitFor(Function() main.ToolStripStatusLabel1.Text.Contains("84.00V"))
                        Assert.Equal(frmMain.AppStateNum.APP_PROGRAM_STOP, main.intAppStat)
                    End Sub, New PowerSupply.Unit(0, 2))
    End Sub

    <Theory>
    <InlineData("OTHER,PS100,1,1.0")>
    <InlineData("TORTENO,ZX9999Q,1,1.0")>
    Public Sub AnIdentityThatIsNotAcceptedTakesTheLinkOffline(ByVal idn As String)
        Harness.Run(Sub(h)
                        Dim main = h.Start(False)
                        Harness.WaitFor(Function() h.Boxes.Count > 0)
                        Assert.Contains("専用です", h.Boxes(0))
                        Harness.WaitFor(Function() main.ToolStripStatusLabel1.Text = "(未接続)")
                        Assert.Equal(frmMain.AppStateNum.APP_OFFLINE, main.intAppStat)
                    End Sub, New PowerSupply.Unit(0, 1, idn))
    End Sub

End Class
