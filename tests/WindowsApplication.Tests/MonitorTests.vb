''' <summary>
''' Checks the monitor window's labels against the fake unit's measurements, an elapsed-time stop
''' that turns the output off, and the main window's menu for hiding, showing and arranging the
''' monitor and control windows. Every test first connects through Harness.Start.
''' </summary>
Public Class MonitorTests

    <Fact>
    Public Sub TheMonitorShowsTheUnitsMeasurements()
        Harness.Run(Sub(h)
                        h.Start()
                        h.OutputOn(6, 0.5D)
                        Dim mon = h.Forms.frmMonitor
                        ' A 0.5 A limit holds 10 Ω at 5 V, below the 6 V setpoint, so the unit
                        ' runs CC.
                        Harness.WaitFor(Function() mon.lblVolt.Text = "5.00" AndAlso mon.lblCurr.Text = "0.50" AndAlso mon.lblPow.Text = "2.50" AndAlso mon.lblMode.Text = "CC")
                        Assert.Equal("ON", mon.lblOutp.Text)
                    End Sub)
    End Sub

    <Fact>
    Public Sub AnElapsedTimeStopRunsInTheMonitorAndSwitchesTheOutputOff()
        Harness.Run(Sub(h)
                        h.Start()
                        ' "2" here is seconds: the stop is checked to land between 2000 and 3000
                        ' ms.
                        Harness.Enter(h.Forms.frmControl, "txtElapsedTime", "2")
                        h.OutputOn(5, 1)
                        Dim mon = h.Forms.frmMonitor
                        Harness.WaitFor(Function() mon.lblElapsed.Text = "000:00:01")
                        ' At one second the output is still on.
                        Assert.Equal("1", h.Unit.Value("OUTP"))
                        Harness.WaitFor(Function() mon.txtLog.Text.Contains("最大実行時間"))
                        Assert.InRange(h.Forms.frmMain.tspnElapsedTime.TotalMilliseconds, 2000, 3000)
                        Harness.WaitFor(Function() h.Unit.Value("OUTP") = "0")
                    End Sub)
    End Sub

    <Fact>
    Public Sub TheWindowMenuHidesShowsAndArrangesTheWindows()
        Harness.Run(Sub(h)
                        Dim main = h.Start()
                        Dim mon = h.Forms.frmMonitor
                        Dim ctrl = h.Forms.frmControl
                        ' Each tuple pairs a menu checkbox, its window and its click handler, so
                        ' both windows go through the same hide-and-show check.
                        For Each pair In {Tuple.Create(main.chkMontor, CType(mon, Form), "chkMontor_Click"), Tuple.Create(main.chkControl, CType(ctrl, Form), "chkControl_Click")}
                            pair.Item2.Location = New Point(40, 30)
                            pair.Item1.Checked = False
                            Harness.Raise(main, pair.Item3, EventArgs.Empty)
                            Assert.False(pair.Item2.Visible)
                            ' Moving the window while hidden must not stick: showing it again
                            ' brings back (40, 30), where it was when hidden.
                            pair.Item2.Location = New Point(0, 0)
                            pair.Item1.Checked = True
                            Harness.Raise(main, pair.Item3, EventArgs.Empty)
                            Assert.True(pair.Item2.Visible)
                            Assert.Equal(New Point(40, 30), pair.Item2.Location)
                        Next
                        Harness.Raise(main, "DefaultLocation_Click", EventArgs.Empty)
                        Assert.Equal(New Point(0, 0), mon.Location)
                        ' The default layout puts the monitor at the origin, with the control
                        ' window directly to its right.
                        Assert.Equal(New Point(mon.Width, 0), ctrl.Location)
                    End Sub)
    End Sub

End Class
