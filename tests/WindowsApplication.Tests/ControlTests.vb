Imports System.IO

''' <summary>
''' Each test runs in Harness.Run against a PowerSupply.Unit, whose Commands list records every
''' command it received, in order and exactly as sent.
''' </summary>
Public Class ControlTests

    ''' <summary>プログラム表に行を入れる（セルを選んでから値を入れる、利用者の編集と同じ道筋）。</summary>
    Friend Shared Sub SetRow(ByVal ctrl As frmControl, ByVal row As Integer, ByVal volt As String, ByVal curr As String, ByVal time As String, ByVal func As String)
        Dim dgv = ctrl.DataGridView1
        ' Values go to columns 0 to 3 in the grid's order: voltage, current, time, then the
        ' function (ステップ, スイープ or OUT OFF in these tests).
        Dim values() As String = {volt, curr, time, func}
        For col = 0 To 3
            dgv.CurrentCell = dgv(col, row)
            dgv(col, row).Value = values(col)
        Next
    End Sub

    Private Shared Sub StartProgram(ByVal h As Harness)
        Harness.Raise(h.Forms.frmControl, "btnPrgStart_Click", EventArgs.Empty)
        ' Blocks until frmMain reports APP_PROGRAM_RUN, so callers can assume the run has begun
        ' before they check the unit.
        Harness.WaitFor(Function() h.Forms.frmMain.intAppStat = frmMain.AppStateNum.APP_PROGRAM_RUN)
    End Sub

    Private Shared Sub StopProgram(ByVal h As Harness)
        Harness.Raise(h.Forms.frmControl, "btnPrgStop_Click", EventArgs.Empty)
        ' This waits only for the state to return to APP_PROGRAM_STOP, not for the output to go
        ' off; tests that need the output off poll the unit's OUTP themselves.
        Harness.WaitFor(Function() h.Forms.frmMain.intAppStat = frmMain.AppStateNum.APP_PROGRAM_STOP)
    End Sub

    <Fact>
    Public Sub EditingTheGridFormatsAndMarksCellsAndStartRefusesBadPrograms()
        Harness.Run(Sub(h)
                        ' A 50 V software limit sits below the rated 84 V (the range FormTests
                        ' sees in the status bar), so the row-1 checks below fall into two bands:
                        ' 60 V exceeds only the soft limit, and 90 V exceeds the rating.
                        Harness.Settings.chkSoftVoltLim = True
                        Harness.Settings.SoftVoltMAX = 50
                        h.Start()
                        Dim ctrl = h.Forms.frmControl
                        Dim dgv = ctrl.DataGridView1
                        Harness.Raise(ctrl, "btnPrgStart_Click", EventArgs.Empty)
                        Assert.Contains("有効なプログラム編集行がありません。", h.Boxes.Last())

                        ' A non-numeric voltage is cleared from its cell, while current and time
                        ' are reformatted to two decimals: "2.5" becomes "2.50" and "2" becomes
                        ' "2.00".
                        SetRow(ctrl, 0, "abc", "2.5", "2", "")
                        Assert.Null(dgv(0, 0).Value)
                        Assert.Equal("2.50", dgv(1, 0).Value)
                        Assert.Equal("2.00", dgv(2, 0).Value)
                        ' The menu item acts on the current cell, so the function cell of row 0 is
                        ' selected first; the item then writes スイープ there.
                        dgv.CurrentCell = dgv(3, 0)
                        Harness.Raise(ctrl, "ToolStripMenuItem2_Click", EventArgs.Empty)
                        Assert.Equal("スイープ", dgv(3, 0).Value)

                        ' 60 V stays in the cell as typed ("60", unformatted) but is marked
                        ' orange, and Start is refused with the software-limiter message.
                        SetRow(ctrl, 1, "60", "1", "1", "ステップ")
                        Assert.Equal("60", dgv(0, 1).Value)
                        Assert.Equal(Color.Orange, dgv(0, 1).Style.BackColor)
                        Harness.Raise(ctrl, "btnPrgStart_Click", EventArgs.Empty)
                        Assert.Contains("ソフトウェアリミッター", h.Boxes.Last())

                        ' 90 V exceeds the rating and is marked red; Start is refused with the
                        ' rating message, and the program state stays APP_PROGRAM_STOP.
                        SetRow(ctrl, 1, "90", "1", "1", "ステップ")
                        Assert.Equal(Color.Red, dgv(0, 1).Style.BackColor)
                        Harness.Raise(ctrl, "btnPrgStart_Click", EventArgs.Empty)
                        Assert.Contains("装置の定格を超える値", h.Boxes.Last())
                        Assert.Equal(frmMain.AppStateNum.APP_PROGRAM_STOP, h.Forms.frmMain.intAppStat)

                        ' Ctrl の無い C キーはクリップボードを書き換えない
                        Clipboard.SetText("abc")
                        Harness.Raise(ctrl, "DataGridView1_KeyUp", New KeyEventArgs(Keys.C))
                        Assert.Equal("abc", Clipboard.GetText())
                    End Sub)
    End Sub

    <Fact>
    Public Sub ProgramDataSavedOpensAgainAndAFileWithoutHeaderIsRefused()
        ' GetTempFileName creates an empty file under a unique name; SaveEditFile writes into it,
        ' and the Finally block deletes it whatever the outcome.
        Dim file As String = Path.GetTempFileName()
        Try
            Harness.Run(Sub(h)
                            h.Start()
                            Dim main = h.Forms.frmMain
                            Dim ctrl = h.Forms.frmControl
                            SetRow(ctrl, 0, "5", "1", "0.5", "ステップ")
                            SetRow(ctrl, 1, "10", "2", "1", "スイープ")
                            ctrl.txtPrgLoop.Text = "3"
                            ctrl.cmbPrgMode.SelectedIndex = 1
                            Harness.Enter(ctrl, "txtVoltUp", "70")
                            Harness.Enter(ctrl, "txtCurrUp", "20")
                            ' SaveEditFile and OpenEditFile are private instance methods reached
                            ' by reflection. If either is renamed, GetMethod returns Nothing and
                            ' the Invoke call throws NullReferenceException instead of failing an
                            ' assertion.
                            GetType(frmMain).GetMethod("SaveEditFile", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(main, New Object() {file})

                            ' The dialog answer is set to No before New is raised. The asserts
                            ' after it show the grid row, the loop count and the current-upper
                            ' flag back at empty or default, so the reopen below has something to
                            ' restore.
                            h.Answer = DialogResult.No
                            Harness.Raise(main, "tsmiNew_Click", EventArgs.Empty)
                            ctrl.cmbPrgMode.SelectedIndex = 0
                            ctrl.txtVoltUp.Text = ""
                            Harness.Enter(ctrl, "txtCurrUp", "")
                            Assert.False(ctrl.seCtrl.blnCurrUpper_Ena)
                            Assert.Equal("", ctrl.DataGridView1(0, 1).Value)
                            Assert.Equal("1", ctrl.txtPrgLoop.Text)

                            Dim open = GetType(frmMain).GetMethod("OpenEditFile", BindingFlags.NonPublic Or BindingFlags.Instance)
                            ' On success OpenEditFile returns True and restores the saved values
                            ' in the form's own formats: the grid uses two decimals ("10" comes
                            ' back as "10.00"), and the voltage upper limit uses one ("70" comes
                            ' back as "70.0").
                            Assert.True(CBool(open.Invoke(main, New Object() {file})))
                            Assert.Equal("10.00", ctrl.DataGridView1(0, 1).Value)
                            Assert.Equal("1.00", ctrl.DataGridView1(2, 1).Value)
                            Assert.Equal("スイープ", ctrl.DataGridView1(3, 1).Value)
                            Assert.Equal("3", ctrl.txtPrgLoop.Text)
                            Assert.Equal(1, ctrl.cmbPrgMode.SelectedIndex)
                            Assert.Equal("70.0", ctrl.txtVoltUp.Text)
                            ' 経過時間と電圧下限が空でも、その後の電流上限は読まれる
                            Assert.True(ctrl.seCtrl.blnCurrUpper_Ena)
                            Assert.Equal(20.0, ctrl.seCtrl.dblCurrUpper)
                            h.Answer = DialogResult.Yes
                            StartProgram(h)
                            ' With the answer now Yes, the reopened program is started, and OUTP
                            ' reaching "1" on the unit shows that it really drives the output.
                            Harness.WaitFor(Function() h.Unit.Value("OUTP") = "1")
                            StopProgram(h)

                            ' A file without the header line is refused: OpenEditFile returns
                            ' False, and the OVP box does not take the file's first value, "5.0".
                            IO.File.WriteAllLines(file, {"5.0", "2.0"})
                            Assert.False(CBool(open.Invoke(main, New Object() {file})))
                            Assert.NotEqual("5.0", ctrl.txtOvp.Text)
                            ' 開けなかった後も、定格を超える編集は開いた後と同じく定格に抑える
                            ctrl.DataGridView1.CurrentCell = ctrl.DataGridView1(0, 2)
                            ctrl.DataGridView1(0, 2).Value = "90"
                            ' 84.00 is the rated voltage maximum of the default unit, so 90 V is
                            ' clamped to it.
                            Assert.Equal("84.00", ctrl.DataGridView1(0, 2).Value)

                            ' 数値でない設定値は知らせる
                            IO.File.WriteAllLines(file, {"プログラム制御データファイル" & vbTab & "VER1", "abc"})
                            ' With a valid header but a non-numeric value, the file still opens
                            ' (True), and the bad value is reported in a message naming
                            ' TextBoxDataCheck.
                            Assert.True(CBool(open.Invoke(main, New Object() {file})))
                            Assert.Contains("TextBoxDataCheck", h.Boxes.Last())
                        End Sub)
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub AProgramRunsItsRowsInOrderForItsLoopsAndEnds()
        Harness.Run(Sub(h)
                        h.Start()
                        Dim ctrl = h.Forms.frmControl
                        ' Three rows of 0.3 s each, run for two loops, give 3 × 0.3 s × 2 = 1.8 s
                        ' of row time. The 1700 ms lower bound leaves some slack under that, and
                        ' the upper bound is generous.
                        SetRow(ctrl, 0, "5", "1", "0.3", "ステップ")
                        SetRow(ctrl, 1, "10", "1", "0.3", "スイープ")
                        SetRow(ctrl, 2, "0", "1", "0.3", "OUT OFF")
                        ctrl.txtPrgLoop.Text = "2"
                        Dim sw = Stopwatch.StartNew()
                        StartProgram(h)
                        ' The end of the run is detected by the state returning to
                        ' APP_PROGRAM_STOP and by the Start button, looked up by name, being
                        ' enabled again.
                        Harness.WaitFor(Function() h.Forms.frmMain.intAppStat = frmMain.AppStateNum.APP_PROGRAM_STOP AndAlso Harness.Ctl(Of Button)(ctrl, "btnPrgStart").Enabled)
                        Assert.InRange(sw.ElapsedMilliseconds, 1700, 6000)
                        ' Commands sent before SYST:COMM:SER:PACE OFF are dropped. On the unit,
                        ' any PACE value other than ACK also stops its OK replies to setting
                        ' commands.
                        Dim cmds = h.Unit.Commands().SkipWhile(Function(c) c <> "SYST:COMM:SER:PACE OFF").ToList()
                        ' VOLT:SLEW:RIS 16.67 is the sweep rate of row 1: (10 − 5) V over 0.3 s =
                        ' 16.67 V/s. It comes after OUTP:MODE 2 and before the sweep target, VOLT
                        ' 10.00.
                        Dim expected() As String = {"VOLT 5.00", "OUTP ON", "OUTP:MODE 2", "VOLT:SLEW:RIS 16.67", "VOLT 10.00", "OUTP OFF", "VOLT 0.00",
                                                    "VOLT 5.00", "OUTP ON", "OUTP:MODE 2", "VOLT 10.00", "OUTP OFF", "VOLT 0.00"}
                        Dim i = 0
                        ' The expected list is matched as a subsequence. A command equal to the
                        ' next expected one advances i, and any other command is skipped, so
                        ' interleaved queries do not fail the test but the order still must hold.
                        For Each c In cmds
                            If i < expected.Length AndAlso c = expected(i) Then i += 1
                        Next
                        Assert.Equal(expected.Length, i)
                    End Sub)
    End Sub

    <Fact>
    Public Sub PauseResumeAndStopWithOutputOffOnStop()
        Harness.Run(Sub(h)
                        h.Start()
                        Dim ctrl = h.Forms.frmControl
                        ' Row 0 lasts 2 s and row 1 lasts 30 s, so row 1's 10 V should arrive
                        ' after about 2 s of unpaused running.
                        SetRow(ctrl, 0, "5", "1", "2", "ステップ")
                        SetRow(ctrl, 1, "10", "1", "30", "ステップ")
                        ctrl.chkProgStop.Checked = True
                        StartProgram(h)
                        Harness.WaitFor(Function() h.Unit.Value("OUTP") = "1")
                        Harness.Raise(ctrl, "btnPrgPause_Click", EventArgs.Empty)
                        Harness.WaitFor(Function() h.Forms.frmMain.intAppStat = frmMain.AppStateNum.APP_PROGRAM_PAUSE)
                        Dim sw = Stopwatch.StartNew()
                        ' The pause is held for 2.5 s, longer than the whole of row 0, so a row
                        ' timer that kept counting during the pause would move to row 1 as soon as
                        ' the program resumed.
                        Harness.WaitFor(Function() sw.ElapsedMilliseconds > 2500)
                        StartProgram(h)
                        Assert.Contains("再開", h.Boxes.Last())
                        ' 一時停止の間は行の時間に数えない
                        Assert.Throws(Of TimeoutException)(Sub() Harness.WaitFor(Function() h.Unit.Value("VOLT") = "10", 800))
                        ' The unit stores numbers as Val(...).ToString, so "VOLT 10.00" is held as
                        ' "10"; that is why the waits compare with "10".
                        Harness.WaitFor(Function() h.Unit.Value("VOLT") = "10")
                        Harness.Raise(ctrl, "btnPrgStop_Click", EventArgs.Empty)
                        ' Because chkProgStop is checked, stopping must also leave the unit's OUTP
                        ' at "0".
                        Harness.WaitFor(Function() h.Forms.frmMain.intAppStat = frmMain.AppStateNum.APP_PROGRAM_STOP AndAlso h.Unit.Value("OUTP") = "0")
                    End Sub)
    End Sub

    <Fact>
    Public Sub WithoutHardwareSlewASweepIsSteppedBySoftware()
        Harness.Run(Sub(h)
                        h.Start()
                        Dim psp = h.Ps()
                        ' Clearing blnSlew_Ena and applying it with SetPsParam makes the program
                        ' step the sweeps itself, with no hardware slew.
                        psp.blnSlew_Ena = False
                        h.Forms.frmMain.SetPsParam(psp)
                        Dim ctrl = h.Forms.frmControl
                        SetRow(ctrl, 0, "0", "1", "0.1", "ステップ")
                        SetRow(ctrl, 1, "10", "1", "1", "スイープ")
                        SetRow(ctrl, 2, "5", "1", "0.5", "スイープ")
                        StartProgram(h)
                        Harness.WaitFor(Function() h.Forms.frmMain.intAppStat = frmMain.AppStateNum.APP_PROGRAM_STOP)
                        ' Only plain voltage settings are collected. The "VOLT " prefix, which
                        ' ends in a space, excludes VOLT:SLEW and VOLT:PROT, and Val reads the
                        ' number after those five characters.
                        Dim volts = h.Unit.Commands().Where(Function(c) c.StartsWith("VOLT ")).Select(Function(c) Val(c.Substring(5))).ToList()
                        ' IndexOf finds the first 10 V setting. If none was sent it gives -1,
                        ' Take(-1) yields nothing, and a step count of 0 fails the range check.
                        Dim top = volts.IndexOf(10)
                        ' The distinct values strictly between 0 and 10 before the peak are the
                        ' software steps of the up-sweep from 0 V to 10 V over 1 s; 5 to 12 such
                        ' steps are accepted.
                        Dim steps = volts.Take(top).Where(Function(v) v > 0 AndAlso v < 10).Distinct().Count()
                        Assert.InRange(steps, 5, 12)
                        ' 下りのスイープも段を踏み、目標の 5V より下へは行かない
                        Assert.Contains(volts.Skip(top), Function(v) 5 < v AndAlso v < 10)
                        Assert.True(volts.Skip(top).Min() >= 5, "最小 " & volts.Skip(top).Min())
                        ' OUTP:MODE 2, which came before the hardware slew in the loop test, must
                        ' not be sent at all.
                        Assert.DoesNotContain("OUTP:MODE 2", h.Unit.Commands())
                    End Sub)
    End Sub

    <Fact>
    Public Sub AStoppedProgramSendsNoFurtherRow()
        Harness.Run(Sub(h)
                        h.Start()
                        Dim ctrl = h.Forms.frmControl
                        SetRow(ctrl, 0, "5", "1", "0.01", "ステップ")
                        SetRow(ctrl, 1, "6", "1", "0.01", "ステップ")
                        ' A loop count of 0 lets the rows repeat beyond one pass, as the wait for
                        ' a fourth VOLT 6.00 requires.
                        ctrl.txtPrgLoop.Text = "0"
                        StartProgram(h)
                        Harness.WaitFor(Function() h.Unit.Commands().Count(Function(c) c = "VOLT 6.00") > 3)
                        StopProgram(h)
                        Dim sw = Stopwatch.StartNew()
                        ' The 300 ms wait leaves time for any row sent after the stop to show up
                        ' in the unit's list before the list is read.
                        Harness.WaitFor(Function() sw.ElapsedMilliseconds > 300)
                        ' 停止を受けた後に次の行は送られない
                        Dim cmds = h.Unit.Commands().ToList()
                        ' Only the commands from the last SYST:COMM:SER:PACE ACK onward are
                        ' checked. If that command was never sent, LastIndexOf gives -1, Skip(-1)
                        ' keeps the whole list, and any OUTP ON from the run itself would fail the
                        ' test.
                        Assert.DoesNotContain("OUTP ON", cmds.Skip(cmds.LastIndexOf("SYST:COMM:SER:PACE ACK")))
                    End Sub)
    End Sub

    <Fact>
    Public Sub AHardwareCurrentSweepSendsItsSlewWithCurrentDigits()
        ' This run uses its own unit, passed as the second argument, whose identity names model
        ' ZX400M instead of the default ZX400L. Port 0 lets the system choose a free port.
        Harness.Run(Sub(h)
                        h.Start()
                        Dim ctrl = h.Forms.frmControl
                        ctrl.cmbPrgMode.SelectedIndex = 1
                        SetRow(ctrl, 0, "10", "1", "0.1", "ステップ")
                        SetRow(ctrl, 1, "10", "1.5", "4", "スイープ")
                        StartProgram(h)
                        ' The expected rate is (1.5 − 1) A over 4 s = 0.125 A/s, written with
                        ' three decimals, whereas the voltage slew in the loop test has two.
                        Harness.WaitFor(Function() h.Unit.Commands().Contains("CURR:SLEW:RIS 0.125"))
                        StopProgram(h)
                    End Sub, New PowerSupply.Unit(0, 1, "TORTENO,ZX400M,00000001,1.00"))
    End Sub

    <Theory>
    <InlineData("txtVoltUp", "3", "電圧上限", False)>
    <InlineData("txtCurrUp", "0.2", "電流上限", False)>
    <InlineData("txtVoltLo", "3", "電圧下限", True)>
    Public Sub AStopConditionSwitchesTheOutputOffAndIsLogged(ByVal box As String, ByVal limit As String, ByVal log As String, ByVal lowerAfterOn As Boolean)
        ' At 5 V into the unit's default 10 Ω load, the output is 5 V at 0.5 A. An upper voltage
        ' limit of 3 V or an upper current limit of 0.2 A is therefore exceeded once the output is
        ' on.
        Harness.Run(Sub(h)
                        h.Start()
                        Harness.Enter(h.Forms.frmControl, box, limit)
                        h.OutputOn(5, 1)
                        ' For the lower limit, the test waits for the measured 5 V and only then
                        ' sends 1 V, which brings the output below the 3 V limit.
                        If lowerAfterOn Then
                            Harness.WaitFor(Function() h.Ps().dblMeasVolt = 5)
                            h.Send("udVolt", 1)
                        End If
                        Harness.WaitFor(Function() h.Forms.frmMonitor.txtLog.Text.Contains(log))
                        ' The stop is confirmed twice: the limit's name appears in the monitor
                        ' log, and the unit's OUTP is back at "0".
                        Harness.WaitFor(Function() h.Unit.Value("OUTP") = "0")
                    End Sub)
    End Sub

    <Fact>
    Public Sub MeasurementsAreLoggedToCsvOnceASecondWhileTheOutputIsOn()
        Dim dir = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Try
            Harness.Run(Sub(h)
                            Harness.Settings.FileSave = True
                            Harness.Settings.FilePath = dir
                            h.Start()
                            h.OutputOn(5, 1)
                            ' The wait needs one file with at least four lines, the header plus
                            ' three records, so that lines(2) and lines(3) both exist.
                            Harness.WaitFor(Function() Directory.GetFiles(dir).Length = 1 AndAlso New FileInfo(Directory.GetFiles(dir)(0)).Length > 0 AndAlso IO.File.ReadAllLines(Directory.GetFiles(dir)(0)).Length >= 4)
                            Dim lines = IO.File.ReadAllLines(Directory.GetFiles(dir)(0))
                            Assert.Equal("時刻,経過時間,アドレス,計測電圧,計測電流,計測電力,CVCC,状態,", lines(0))
                            Assert.Matches("^\d{8}_\d{6}_0001\.csv$", Path.GetFileName(Directory.GetFiles(dir)(0)))
                            ' The fourth line is a record of the 5 V, 0.5 A output: power 5 × 0.5
                            ' = 2.50, CV, and status 00001, matching the unit's CV bit value 1.
                            ' Its elapsed time is at most 0:00:03.
                            Assert.Matches("^\S+ \S+,0:00:0[0-3],1,5\.00,0\.50,2\.50,CV,00001$", lines(3))
                            Dim t1 = DateTime.Parse(lines(2).Split(","c)(0)), t2 = DateTime.Parse(lines(3).Split(","c)(0))
                            ' Consecutive records, read back from the time column, are exactly one
                            ' second apart.
                            Assert.Equal(1.0, (t2 - t1).TotalSeconds)
                        End Sub)
        Finally
            ' Attributes are reset to Normal first, because Directory.Delete throws on files
            ' marked read-only.
            For Each f In Directory.GetFiles(dir)
                IO.File.SetAttributes(f, FileAttributes.Normal)
            Next
            Directory.Delete(dir, True)
        End Try
    End Sub

    <Fact>
    Public Sub ALogFolderThatIsGoneIsReportedInTheMonitor()
        Dim dir = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Harness.Run(Sub(h)
                        Harness.Settings.FileSave = True
                        Harness.Settings.FilePath = dir
                        h.Start()
                        ' The folder is removed after start but before the output goes on, so the
                        ' first measurement write finds it gone and the monitor log names the
                        ' measurement file.
                        Directory.Delete(dir)
                        h.OutputOn(5, 1)
                        Harness.WaitFor(Function() h.Forms.frmMonitor.txtLog.Text.Contains("計測ファイル"))
                    End Sub)
    End Sub

End Class
