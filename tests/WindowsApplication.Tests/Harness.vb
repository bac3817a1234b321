' 試験の土台: 共有の STA スレッドでプログラムの既定フォームを使い、電源の代役と TCP でつなぐ。
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Per-test state holder, created only by Run on the shared UI thread and handed to the test body,
''' so the test and the message-box timer both read and write the same Boxes and Answer.
''' </summary>
Friend Class Harness
    ''' <summary>
    ''' Set by Run from the caller's unit, or a new one, before the body runs; a test may replace it
    ''' mid-run, and cleanup stops whichever unit is current.
    ''' </summary>
    Public Unit As PowerSupply.Unit
    ''' <summary>表示されたメッセージボックスの本文（順番通り）</summary>
    Public Boxes As New List(Of String)
    ''' <summary>メッセージボックスへの答え</summary>
    Public Answer As DialogResult = DialogResult.Yes

    ''' <summary>全試験で共有する UI スレッドと、その仕事の列（Mono の WinForms は UI スレッドを一つに保つ）</summary>
    Private Shared ReadOnly qWork As New System.Collections.Concurrent.BlockingCollection(Of Action)
    ''' <summary>
    ''' Created on the first Run and reused for the whole test run. Tests are not parallelised, so
    ''' each queued work item runs alone on this one thread.
    ''' </summary>
    Private Shared thUi As Thread

    ''' <summary>UI スレッドで body を実行する。フォームは試験ごとに破棄し、次の試験は新しい既定フォームを使う。</summary>
    Public Shared Sub Run(ByVal body As Action(Of Harness), Optional ByVal unit As PowerSupply.Unit = Nothing)
        ' Written on the UI thread and read here only after done is signalled, so the failure
        ' crosses back to the calling test thread intact.
        Dim err As Exception = Nothing
        Dim done As New ManualResetEventSlim(False)
        ' 前の試験で保存された設定を既定値に戻す (Mono の Reset は保存済みの値を読み直すので、一つずつ既定値を入れる)
        For Each p As System.Configuration.SettingsProperty In Settings.Properties
            ' Each setting's DefaultValue string goes through its type's converter with the
            ' invariant culture, so every setting type needs a converter that accepts its default
            ' string.
            Settings(p.Name) = System.ComponentModel.TypeDescriptor.GetConverter(p.PropertyType).ConvertFromInvariantString(CStr(p.DefaultValue))
        Next
        If thUi Is Nothing Then
            thUi = New Thread(Sub()
                                  For Each work In qWork.GetConsumingEnumerable()
                                      work()
                                  Next
                              End Sub)
            ' WinForms needs a single-threaded apartment, and the apartment state can only be set
            ' before Start.
            thUi.SetApartmentState(ApartmentState.STA)
            ' As a background thread it never blocks process exit, even though
            ' GetConsumingEnumerable waits forever for more work.
            thUi.IsBackground = True
            thUi.Start()
        End If
        qWork.Add(Sub()
                      Dim h As New Harness
                      h.Unit = If(unit, New PowerSupply.Unit(0))
                      h.Unit.Start()
                      ' A WinForms timer ticks on this UI thread only while messages are pumped,
                      ' in WaitFor's DoEvents or in a modal box's own loop. That is how boxes
                      ' opened inside the body get answered.
                      Dim tmBox As New System.Windows.Forms.Timer With {.Interval = 50}
                      AddHandler tmBox.Tick, AddressOf h.AnswerBoxes
                      tmBox.Start()
                      Try
                          body(h)
                      Catch ex As Exception
                          err = ex
                      Finally
                          ' Switched to OK so that any box raised while the windows close is
                          ' dismissed rather than answered Yes.
                          h.Answer = DialogResult.OK
                          h.Forms.frmMain.Close()
                          h.Unit.Stop()
                          ' OpenForms is copied to an array first, because disposing a form
                          ' removes it from the live collection.
                          For Each f In Application.OpenForms.Cast(Of Form).ToArray()
                              f.Dispose()
                          Next
                          ' Forms that are hidden or never shown are not in OpenForms, so the
                          ' My.Forms default-instance fields are found by reflection and disposed
                          ' too. The next access then builds a fresh form.
                          For Each fi In h.Forms.GetType().GetFields(BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance).Where(Function(x) GetType(Form).IsAssignableFrom(x.FieldType))
                              If fi.GetValue(h.Forms) IsNot Nothing Then DirectCast(fi.GetValue(h.Forms), Form).Dispose()
                          Next
                          tmBox.Dispose()
                          done.Set()
                      End Try
                  End Sub)
        ' The caller blocks for at most two minutes, then reports the test as hung.
        If Not done.Wait(TimeSpan.FromMinutes(2)) Then Throw New TimeoutException("試験が終わりません")
        ' The UI-thread exception is kept as InnerException so its stack trace survives.
        If err IsNot Nothing Then Throw New Exception(err.Message, err)
    End Sub

    ''' <summary>ライセンス確認の後ろから、代役の電源へつないで起動する（接続完了まで待つ）。</summary>
    Public Function Start(Optional ByVal wait As Boolean = True) As frmMain
        ' Written before Show and InitializeSequence so they are already in place when the form
        ' starts: TCP to loopback, on the fake unit's port.
        Settings.UseIF = frmMain.IF_TCPIP
        Settings.HostIp = "127.0.0.1"
        Settings.HostPort = Unit.Port
        Dim main As frmMain = Global.WindowsApplication.My.MyProject.Forms.frmMain
        main.Show()
        main.InitializeSequence()
        If wait Then
            ' 高負荷で応答がタイムアウトより遅れて未接続になったときは、利用者と同じく "(未接続)" のクリックで一度だけつなぎ直す
            WaitFor(Function() Ctl(Of NumericUpDown)(Forms.frmControl, "udVolt").Maximum < 9999 OrElse main.ToolStripStatusLabel1.Text = "(未接続)")
            If main.ToolStripStatusLabel1.Text = "(未接続)" Then Raise(main, "ToolStripStatusLabel1_Click", EventArgs.Empty)
            ' Waits until a polled measurement matches the unit, so at least one poll cycle has
            ' finished before the test body continues.
            WaitFor(Function() Ps().dblMeasVolt = Unit.MeasVolt AndAlso Ctl(Of NumericUpDown)(Forms.frmControl, "udVolt").Maximum < 9999)
        End If
        Return main
    End Function

    ''' <summary>つなぐ前に装置へ 1 行送り、最後のコマンドまで受けるのを待つ。</summary>
    Public Sub Preset(ByVal line As String)
        Using tc As New System.Net.Sockets.TcpClient("127.0.0.1", Unit.Port)
            Dim b = System.Text.Encoding.ASCII.GetBytes(line & vbCrLf)
            tc.GetStream().Write(b, 0, b.Length)
            ' The wait needs only the last ";:" segment; for "ADDR 1;:VOLT 5;:CURR 1;:OUTP ON" it
            ' waits for "OUTP ON". The socket stays open until then.
            WaitFor(Function() Unit.Commands().Contains(line.Split({";:"}, StringSplitOptions.None).Last()))
        End Using
    End Sub

    Public Shared ReadOnly Property Settings As Global.WindowsApplication.My.MySettings
        Get
            Return Global.WindowsApplication.My.MySettings.Default
        End Get
    End Property

    Public ReadOnly Property Forms As Global.WindowsApplication.My.MyProject.MyForms
        Get
            Return Global.WindowsApplication.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>
    ''' Fresh snapshot on every call, filled through GetPsParam, so conditions inside WaitFor see
    ''' live values.
    ''' </summary>
    Public Function Ps() As frmMain.PowerSupplyProperty
        Dim psp As New frmMain.PowerSupplyProperty
        Forms.frmMain.GetPsParam(psp)
        Return psp
    End Function

    ''' <summary>メッセージループを回しながら cond を待つ（最長 ms）。</summary>
    Public Shared Sub WaitFor(ByVal cond As Func(Of Boolean), Optional ByVal ms As Integer = 10000)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do Until cond()
            If sw.ElapsedMilliseconds > ms Then Throw New TimeoutException("条件を待てませんでした")
            Application.DoEvents()
            Thread.Sleep(5)
        Loop
    End Sub

    Public Shared Function Ctl(Of T As Control)(ByVal frm As Form, ByVal name As String) As T
        ' Searches child controls recursively. If none is found, (0) throws, and a type mismatch
        ' makes DirectCast throw.
        Return DirectCast(frm.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>フォームの非公開イベント処理を呼ぶ（キー入力など）。</summary>
    Public Shared Sub Raise(ByVal frm As Form, ByVal handler As String, ByVal e As EventArgs)
        ' The handler must be a non-public instance method taking (sender, e); sender is always
        ' the form itself.
        frm.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, New Object() {frm, e})
    End Sub

    Public Shared Sub Enter(ByVal frm As Form, ByVal box As String, ByVal text As String)
        Ctl(Of Control)(frm, box).Text = text
        ' The text is set first, then the box's KeyDown handler sees Enter, mimicking typing a
        ' value and confirming it.
        Raise(frm, box & "_KeyDown", New KeyEventArgs(Keys.Enter))
    End Sub

    ''' <summary>コントロール画面の入力欄に値を入れ、送信ボタンを押す。</summary>
    Public Sub Send(ByVal box As String, ByVal value As Decimal)
        Ctl(Of NumericUpDown)(Forms.frmControl, box).Value = value
        ' The button name is built from the box name minus its two-letter prefix: "udVolt" becomes
        ' "btnSetVolt_Click".
        Raise(Forms.frmControl, "btnSet" & box.Substring(2) & "_Click", EventArgs.Empty)
    End Sub

    ''' <summary>電圧・電流を送り、装置に届いてから出力をONにする。</summary>
    Public Sub OutputOn(ByVal volt As Decimal, ByVal curr As Decimal)
        Send("udVolt", volt)
        Send("udCurr", curr)
        ' Val parses the unit's stored strings; output is switched on only once both setpoints
        ' have reached the unit.
        WaitFor(Function() Val(Unit.Value("VOLT")) = volt AndAlso Val(Unit.Value("CURR")) = curr)
        Raise(Forms.frmControl, "btnOutOn_Click", EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Each tick finds visible forms whose type is named "MessageBoxForm" and reads their private
    ''' msgbox_text field. Setting DialogResult closes the modal box with the current Answer, and
    ''' Boxes keeps the texts in the order seen.
    ''' </summary>
    Private Sub AnswerBoxes(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                Boxes.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                f.DialogResult = Answer
            End If
        Next
    End Sub
End Class
