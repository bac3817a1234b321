' Handles the control form's limit boxes and its program grid, and drives program start, pause and
' stop. The grid has four columns (voltage, current, step time, function) and 100 rows. Pressing
' Enter in a limit, loop or elapsed-time box parses, clamps and reformats the text, then stores it
' in seCtrl or pmCtrl; any other key leaves the box yellow as pending. Start is refused while any
' red or orange grid cell remains, and otherwise hands off to frmMain. Check_Prog turns the rows
' up to the first incomplete one into the arrays that frmProgView plots. The paste handler and
' CellValueChanged share intCol, intRow and blnDownCtrV, so each edited or pasted cell goes
' through CellDataCheck once.
Imports System.Runtime.InteropServices

Partial Public Class frmControl
    Inherits System.Windows.Forms.Form

    '----------------------------------------------------------------------------
    '   Winform Event
    '----------------------------------------------------------------------------
    Private Sub txtElapsedTime_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtElapsedTime.KeyDown

        ' On Enter the text is read as h:m:s, m:s or s. Seconds over 59 carry into minutes and
        ' minutes over 59 carry into hours, and the box is rewritten as hhh:mm:ss. Example:
        ' "1:75:130" gives 130 s = 2 min 10 s, then 77 min = 1 h 17 min, shown as "002:17:10".
        Dim intElapsedTimeSecond As Integer = 0
        Dim intElapsedTimeMinute As Integer = 0
        Dim intElapsedTimeHour As Integer = 0
        Dim intElapsedTime() As String

        Try
            If e.KeyData = Keys.Enter Then

                Dim strElapsedTime As String = txtElapsedTime.Text
                ' Splitting on colons gives at least one element. An empty box gives one empty
                ' string, which CInt rejects, so the Catch block clears the box and disables the
                ' elapsed-time limit.
                intElapsedTime = strElapsedTime.Split(New Char() {":"c})   '区切り文字はコロン
                If intElapsedTime.Length = 1 Then
                    If intElapsedTime.Length = 0 Then
                        txtElapsedTime.Text = ""
                        seCtrl.blnElapsedTime_Ena = False
                        txtElapsedTime.BackColor = SystemColors.Window
                    End If
                    ' A single field is taken as seconds only, and the carry steps below spread it
                    ' over minutes and hours.
                    intElapsedTimeSecond = CInt(intElapsedTime(0))
                ElseIf intElapsedTime.Length = 2 Then
                    intElapsedTimeSecond = CInt(intElapsedTime(1))
                    intElapsedTimeMinute = CInt(intElapsedTime(0))
                Else
                    ' Three or more fields use the first three as hours, minutes and seconds; any
                    ' further fields are ignored.
                    intElapsedTimeSecond = CInt(intElapsedTime(2))
                    intElapsedTimeMinute = CInt(intElapsedTime(1))
                    intElapsedTimeHour = CInt(intElapsedTime(0))
                End If

                If 59 < intElapsedTimeSecond Then
                    intElapsedTimeMinute += CInt(intElapsedTimeSecond \ 60)
                    intElapsedTimeSecond = intElapsedTimeSecond Mod 60
                End If

                If 59 < intElapsedTimeMinute Then
                    intElapsedTimeHour += CInt(intElapsedTimeMinute \ 60)
                    intElapsedTimeMinute = intElapsedTimeMinute Mod 60
                End If

                ' Hours above 999 would not fit the three-digit display, so they are capped.
                ' Minutes and seconds are already below 60 at this point.
                If 999 < intElapsedTimeHour Then intElapsedTimeHour = 999

                txtElapsedTime.Text = intElapsedTimeHour.ToString("000") _
                    + ":" _
                    + intElapsedTimeMinute.ToString("00") _
                    + ":" _
                    + intElapsedTimeSecond.ToString("00")

                seCtrl.blnElapsedTime_Ena = True
                ' The limit is stored both as a TimeSpan and as whole milliseconds. For example,
                ' 002:17:10 is 8230 s, stored as 8,230,000 ms.
                Dim TmpElapsedTime As New TimeSpan(intElapsedTimeHour, intElapsedTimeMinute, intElapsedTimeSecond)
                seCtrl.tsElapsedTime = TmpElapsedTime
                seCtrl.lngElapsedTime = CLng(TmpElapsedTime.TotalMilliseconds)
                ' Writing Text above raises TextChanged, which paints the box yellow. The normal
                ' colour therefore has to be restored after that write to show the value is
                ' committed.
                txtElapsedTime.BackColor = SystemColors.Window
            Else
                ' Any key other than Enter leaves the entry uncommitted and marks the box yellow
                ' until Enter succeeds.
                txtElapsedTime.BackColor = Color.Yellow
            End If
        Catch ex As Exception
            ' A non-numeric part ends up here. The box is emptied and the elapsed-time limit is
            ' switched off rather than keeping an old value.
            txtElapsedTime.Text = ""
            seCtrl.blnElapsedTime_Ena = False
            txtElapsedTime.BackColor = SystemColors.Window
        End Try

    End Sub

    Private Sub txtElapsedTime_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtElapsedTime.TextChanged
        ' Any edit marks the box as pending; only a successful Enter in the KeyDown handler turns
        ' it back to the window colour.
        txtElapsedTime.BackColor = Color.Yellow
    End Sub


    '----------------------------------------------------------------------------
    Private Sub txtVoltUp_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtVoltUp.KeyDown
        Try
            If e.KeyData = Keys.Enter Then
                ' The typed value is stored first and then overridden by the clamp to
                ' 0..dblOvp_MAX, re-parsing the text for each test. With a maximum of 32 and two
                ' digits, 40 becomes 32.00 and -1 becomes 0.00.
                seCtrl.dblVoltUpper = CDbl(txtVoltUp.Text)  '電圧上限設定
                If pspCtrl.dblOvp_MAX < CDbl(txtVoltUp.Text) Then seCtrl.dblVoltUpper = pspCtrl.dblOvp_MAX
                If CDbl(txtVoltUp.Text) < 0 Then seCtrl.dblVoltUpper = 0
                ' The limit is enabled whenever the text parses, including after clamping. The box
                ' is then rewritten with intOvp_Digit decimal places.
                seCtrl.blnVoltUpper_Ena = True
                txtVoltUp.Text = seCtrl.dblVoltUpper.ToString("F" & pspCtrl.intOvp_Digit.ToString())
                txtVoltUp.BackColor = SystemColors.Window
            Else
                txtVoltUp.BackColor = Color.Yellow
            End If
        Catch ex As Exception
            ' When parsing fails, the upper voltage limit is disabled and the box is emptied.
            txtVoltUp.BackColor = SystemColors.Window
            seCtrl.blnVoltUpper_Ena = False
            txtVoltUp.Text = String.Empty
        End Try
    End Sub

    ''' <summary>
    ''' Left empty, so typing here does not colour the box; only the KeyDown handler marks it
    ''' yellow, for keys other than Enter.
    ''' </summary>
    Private Sub txtVoltUp_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtVoltUp.TextChanged
    End Sub

    '----------------------------------------------------------------------------
    Private Sub txtVoltLo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtVoltLo.KeyDown
        Try
            If e.KeyData = Keys.Enter Then
                ' Clamped against the same OVP maximum and shown with the same digit count as the
                ' upper voltage limit.
                seCtrl.dblVoltLower = CDbl(txtVoltLo.Text)
                If pspCtrl.dblOvp_MAX < CDbl(txtVoltLo.Text) Then seCtrl.dblVoltLower = pspCtrl.dblOvp_MAX
                If CDbl(txtVoltLo.Text) < 0 Then seCtrl.dblVoltLower = 0
                seCtrl.blnVoltLower_Ena = True
                txtVoltLo.Text = seCtrl.dblVoltLower.ToString("F" & pspCtrl.intOvp_Digit.ToString())
                txtVoltLo.BackColor = SystemColors.Window
            Else
                txtVoltLo.BackColor = Color.Yellow
            End If
        Catch ex As Exception
            ' When parsing fails, the lower voltage limit is disabled and the box is emptied.
            txtVoltLo.BackColor = SystemColors.Window
            seCtrl.blnVoltLower_Ena = False
            txtVoltLo.Text = String.Empty
        End Try
    End Sub

    Private Sub txtVoltLo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtVoltLo.TextChanged
    End Sub

    '----------------------------------------------------------------------------
    Private Sub txtCurrUp_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCurrUp.KeyDown
        Try
            If e.KeyData = Keys.Enter Then
                ' Current is clamped to 0..dblOcp_MAX and shown with intOcp_Digit decimals, in the
                ' same way as the voltage boxes.
                seCtrl.dblCurrUpper = CDbl(txtCurrUp.Text)
                If pspCtrl.dblOcp_MAX < CDbl(txtCurrUp.Text) Then seCtrl.dblCurrUpper = pspCtrl.dblOcp_MAX
                If CDbl(txtCurrUp.Text) < 0 Then seCtrl.dblCurrUpper = 0
                seCtrl.blnCurrUpper_Ena = True
                txtCurrUp.Text = seCtrl.dblCurrUpper.ToString("F" & pspCtrl.intOcp_Digit.ToString())
                txtCurrUp.BackColor = SystemColors.Window
            Else
                txtCurrUp.BackColor = Color.Yellow
            End If
        Catch ex As Exception
            ' When parsing fails, the upper current limit is disabled and the box is emptied.
            txtCurrUp.BackColor = SystemColors.Window
            seCtrl.blnCurrUpper_Ena = False
            txtCurrUp.Text = String.Empty
        End Try
    End Sub

    Private Sub txtCurrUp_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCurrUp.TextChanged
    End Sub

    '----------------------------------------------------------------------------
    Private Sub txtPrgLoop_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPrgLoop.KeyDown
        ' A value that does not parse as Long is ignored. pmCtrl.lngLoopEnd keeps its previous
        ' value and the box stays yellow with the rejected text.
        Try
            If e.KeyData = Keys.Enter Then
                ' The loop count is clamped to 0..frmMain.PRG_LOOP_MAX and shown as a whole
                ' number; unlike the limit boxes, there is no enable flag.
                pmCtrl.lngLoopEnd = CLng(txtPrgLoop.Text)
                If frmMain.PRG_LOOP_MAX < CLng(txtPrgLoop.Text) Then pmCtrl.lngLoopEnd = frmMain.PRG_LOOP_MAX
                If CLng(txtPrgLoop.Text) < 0 Then pmCtrl.lngLoopEnd = 0
                txtPrgLoop.Text = pmCtrl.lngLoopEnd.ToString("0")
                ' The Text write above raises TextChanged and turns the box yellow, so the colour
                ' is reset afterwards.
                txtPrgLoop.BackColor = SystemColors.Window
            Else
                txtPrgLoop.BackColor = Color.Yellow
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtPrgLoop_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPrgLoop.TextChanged
        txtPrgLoop.BackColor = Color.Yellow
    End Sub

    '=============================================================================================================
    '   START プログラムスタートボタンクリック
    '=============================================================================================================
    Private Sub btnPrgStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrgStart.Click


        ' Start is ignored while the application is offline or while frmFunction is shown.
        If frmMain.intAppStat = frmMain.AppStateNum.APP_OFFLINE Then Exit Sub
        If frmFunction.Visible = True Then Exit Sub
        'Valueに赤や黄色があればスタートさせない処理

        Dim index1 As Integer
        Dim index2 As Integer
        Dim strEdit As String = ""
        Dim blnPause As Boolean = False
        ' Scans columns 0-3 of every row 0..PRG_ROW_MAX. A red background marks a value above the
        ' device rating and orange marks one outside the software limiter. The first such cell
        ' aborts the start with a message.
        For index1 = 0 To 3
            For index2 = 0 To frmMain.PRG_ROW_MAX
                If DataGridView1(index1, index2).Style.BackColor = Color.Red Then
                    MessageBox.Show("装置の定格を超える値が設定されています。" _
                                  & vbNewLine _
                                  & "設定値の確認を行ってください。", _
                                      Me.GetType.Assembly.GetName.Name, _
                                      Windows.Forms.MessageBoxButtons.OK, _
                                      Windows.Forms.MessageBoxIcon.Information)

                    Exit Sub
                End If
                If DataGridView1(index1, index2).Style.BackColor = Color.Orange Then
                    MessageBox.Show("ソフトウェアリミッターの範囲を超える値が設定されています。" _
                                  & vbNewLine _
                                  & "設定値の確認を行ってください。", _
                                      Me.GetType.Assembly.GetName.Name, _
                                      Windows.Forms.MessageBoxButtons.OK, _
                                      Windows.Forms.MessageBoxIcon.Information)
                    Exit Sub
                End If
            Next
        Next


        '※スタートできない場合（条件は-output、program window編集後は送信）
        'プログラムにoutputのないプログラムの場合
        '初めの行が空白の場合
        If GetProgramIndexEnd() = 0 Then
            ' GetProgramIndexEnd returning 0 means there is no usable program row, so nothing is
            ' started.
            MessageBox.Show("有効なプログラム編集行がありません。", Me.GetType.Assembly.GetName.Name, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
            Exit Sub
        End If

        ' A pending pause makes Start a resume, and the prompt says control resumes. Otherwise the
        ' prompt says control starts, and also says output will be switched on when groupBox7 is
        ' enabled.
        If blnPauseClick = True Then
            strEdit = "プログラム制御を再開します。"
            blnPause = True
        Else
            If groupBox7.Enabled = False Then
                strEdit = "プログラム制御を開始します。"
            Else
                strEdit = "『OUT ON』にして、プログラム制御を開始します。"
            End If
        End If

        If MessageBox.Show(strEdit, _
                           Me.GetType.Assembly.GetName.Name, _
                           Windows.Forms.MessageBoxButtons.YesNo, _
                            Windows.Forms.MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

            ' On resume the program parameters are not sent again, so the run continues with those
            ' loaded at the original start.
            If blnPause = False Then
                frmMain.SetProgramParam(pmCtrl, prCtrl)
            End If

            ' Before the run starts, manual control is disabled and measurement-file logging is
            ' enabled. The pause flag is cleared so the next Start is a fresh one.
            frmMain.blnControl_Ena = False
            frmMain.mfLogData.blnMeasFileEna = True

            blnPauseClick = False
            frmMain.ProgramStart()

            Get_PrgStart()


        End If

    End Sub
    '==========================================================================================================
    '   END プログラムスタートボタンクリック
    '==========================================================================================================


    Private Sub btnPrgStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrgStop.Click
        ' Stops the program and re-enables the program controls. Clearing the pause flag makes a
        ' later Start send the parameters again.
        frmMain.ProgramStop()
        frmMain.ProgCont_Enable_True()

        blnPauseClick = False
        Get_PrgStop()

        '下のon,off設定をラインの色に
        If chkProgStop.Checked = True Then
            ' When chkProgStop is checked, output is forced off on stop. blnGlobalOutp is held
            ' False during SetOutput and then set from CheckBox1's state, as read before the call.
            Dim blnTmpCheck As Boolean = CheckBox1.Checked
            blnGlobalOutp = False
            frmMain.SetOutput(frmMain.OUT_OFF)
            blnGlobalOutp = blnTmpCheck
        End If

    End Sub

    ''' <summary>
    ''' Public counterpart of btnPrgStop_Click that performs the same steps, so a stop can be
    ''' triggered without a click.
    ''' </summary>
    Public Sub ProgramStopButton()
        frmMain.ProgramStop()
        frmMain.ProgCont_Enable_True()

        blnPauseClick = False
        Get_PrgStop()

        '下のon,off設定をラインの色に
        If chkProgStop.Checked = True Then
            ' Uses the same output-off handling as the button handler when chkProgStop is checked.
            Dim blnTmpCheck As Boolean = CheckBox1.Checked
            blnGlobalOutp = False
            frmMain.SetOutput(frmMain.OUT_OFF)
            blnGlobalOutp = blnTmpCheck
        End If
    End Sub

    Private Sub btnPrgPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrgPause.Click
        ' Pause keeps the loaded parameters, and blnPauseClick makes the next Start a resume. The
        ' Start button is re-enabled in pink while Pause is disabled until then.
        frmMain.ProgramPause()
        blnPauseClick = True
        btnPrgStart.Enabled = True
        btnPrgStart.BackColor = Color.LightPink
        btnPrgPause.Enabled = False
    End Sub

    'ボタン　プログラム表示
    Private Sub btnPrgView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrgView.Click
        Check_Prog()
    End Sub

    ''' <summary>
    ''' Rebuilds the plot arrays from the grid, then shows or refreshes frmProgView. The mode combo
    ''' selects CV or CC, which Check_Prog_End uses to decide which blank cells end the program. Its
    ''' result, intProgEnd, is the last complete row, or -1 when there is none.
    ''' </summary>
    Public Sub Check_Prog()
        Dim index1 As Integer
        Dim dblTimeTotal As Double = 0
        intProgEnd = 0

        'Grid　チャート表示作成
        If cmbPrgMode.SelectedIndex = 0 Then
            '定電圧設定の場合
            ProgMode = frmMain.MODE_CV    'グラフ作成、プログラム判定に使用
        Else
            '定電流設定の場合
            ProgMode = frmMain.MODE_CC    'グラフ作成、プログラム判定に使用
        End If

        'データグリッド設定（End 有効ヶ所探し）
        Check_Prog_End()
        'intProgEndは0起算なので、NothingProgの時は-1になる

        If intProgEnd = -1 Then
            ' With no complete row, the view is still opened and its check box ticked, and the
            ' arrays are left as they were.
            frmProgView.MdiParent = frmMain
            frmProgView.Show()
            frmMain.chkProgview.Checked = True
            frmMain.chkProgview.CheckState = CheckState.Checked
            Exit Sub
        End If

        'Grid 数値設定
        For index1 = 0 To intProgEnd
            ' In each row, the value the mode does not regulate may be blank and is filled with
            ' the supply maximum. In CC mode a blank voltage becomes dblVolt_MAX; in CV mode a
            ' blank current becomes dblCurr_MAX. Any other blank or non-numeric value makes
            ' Double.Parse throw.
            If ProgMode = frmMain.MODE_CC And (DataGridView1(0, index1).Value Is Nothing OrElse DataGridView1(0, index1).Value.ToString.Length = 0) Then
                arrayDGVolt(index1) = pspCtrl.dblVolt_MAX
            Else
                arrayDGVolt(index1) = Double.Parse(DataGridView1(0, index1).Value.ToString())  'Volt Grid
            End If

            If ProgMode = frmMain.MODE_CV And (DataGridView1(1, index1).Value Is Nothing OrElse DataGridView1(1, index1).Value.ToString.Length = 0) Then
                arrayDGAmp(index1) = pspCtrl.dblCurr_MAX
            Else
                arrayDGAmp(index1) = Double.Parse(DataGridView1(1, index1).Value.ToString())   'Ampare Grid
            End If

            ' Times are accumulated, so arrayDGTime holds each row's end time. Step times 5, 10
            ' and 3 give 5, 15 and 18.
            dblTimeTotal = Double.Parse(DataGridView1(2, index1).Value.ToString()) + dblTimeTotal
            arrayDGTime(index1) = dblTimeTotal        'Time Grid
            ' Function text maps to 0 for step, 1 for sweep and 2 for OUT OFF. Any other text
            ' leaves that row's previous arrayDGMode entry unchanged.
            Select Case DataGridView1(3, index1).Value.ToString()       'Functions Grid
                Case "ステップ"
                    arrayDGMode(index1) = 0
                Case "スイープ"
                    arrayDGMode(index1) = 1
                Case "OUT OFF"
                    arrayDGMode(index1) = 2
            End Select
        Next

        '::::: ProgView表示中はグラフのみチェンジ、表示しない場合は新規にProgView呼び出し
        If frmProgView.Visible = True Then
            '表示中
            ' プログラムビューの書き込んでいるデータをクリアー
            frmProgView.Clear_All_Plot()
            frmProgView.Draw_Graph()
            frmProgView.Set_Interval()
            ' The X axis ends at the cumulative time of the last complete row, so the whole
            ' program fits the chart.
            frmProgView.ChartProgView.ChartAreas(0).AxisX.Maximum = arrayDGTime(intProgEnd)
        Else
            '新規
            frmProgView.MdiParent = frmMain
            frmProgView.Show()
            frmMain.chkProgview.Checked = True
            frmMain.chkProgview.CheckState = CheckState.Checked
        End If

    End Sub

    ''' <summary>
    ''' Walks the grid cell by cell, left to right and row by row, and stops at the first row whose
    ''' required cells are incomplete. A blank cell ends the walk only if, in CV mode, column 0, 2
    ''' or 3 of its row is blank, or in CC mode, column 1, 2 or 3. A blank current in CV or a blank
    ''' voltage in CC is therefore allowed.
    ''' </summary>
    Private Sub Check_Prog_End()

        Dim row_index As Integer = 0
        Dim col_index As Integer = 0

        Dim Volt_blank As Integer = 0
        Dim Time_blank As Integer = 0
        Dim Function_blank As Integer = 0

        While (True)
            ' Only a blank cell at the current position triggers the check of its row; filled
            ' cells just advance the walk.
            If DataGridView1(col_index, row_index).Value Is Nothing OrElse DataGridView1(col_index, row_index).Value.ToString().Length = 0 Then
                If ProgMode = frmMain.MODE_CV Then
                    If DataGridView1(0, row_index).Value Is Nothing OrElse DataGridView1(0, row_index).Value.ToString.Length = 0 Then
                        '定電圧プログラムの空白・・・未入力
                        Volt_blank = 1
                    End If

                    If DataGridView1(2, row_index).Value Is Nothing OrElse DataGridView1(2, row_index).Value.ToString.Length = 0 Then
                        '時間の空白・・・繰り返し処理
                        Time_blank = 1
                    End If

                    If DataGridView1(3, row_index).Value Is Nothing OrElse DataGridView1(3, row_index).Value.ToString.Length = 0 Then
                        'ファンクションの空白・・・繰り返し処理
                        Function_blank = 1
                    End If
                ElseIf ProgMode = frmMain.MODE_CC Then
                    If DataGridView1(1, row_index).Value Is Nothing OrElse DataGridView1(1, row_index).Value.ToString.Length = 0 Then
                        '定電流プログラムの空白・・・未入力
                        Volt_blank = 1
                    End If
                    If DataGridView1(2, row_index).Value Is Nothing OrElse DataGridView1(2, row_index).Value.ToString.Length = 0 Then
                        '時間の空白・・・繰り返し処理
                        Time_blank = 1
                    End If
                    If DataGridView1(3, row_index).Value Is Nothing OrElse DataGridView1(3, row_index).Value.ToString.Length = 0 Then
                        'ファンクションの空白・・・繰り返し処理
                        Function_blank = 1
                    End If
                End If

                ' Any required blank in this row stops the walk with row_index pointing at the
                ' incomplete row.
                If Volt_blank <> 0 OrElse Time_blank <> 0 OrElse Function_blank <> 0 Then
                    Exit While
                End If
            End If

            ' After column 3 the walk moves to the next row. col_index is set to -1 so that the
            ' increment below makes it 0.
            If col_index = 3 Then
                row_index += 1
                ' Reaching row 100 means every row was complete, leaving row_index at 100 and the
                ' last program row at 99.
                If row_index = 100 Then
                    row_index = 100
                    intProgEnd += 1
                    Exit While
                End If
                col_index = -1
            End If

            col_index += 1
            intProgEnd += 1
        End While

        ' A blank first cell in row 0 stops the walk at once, with both indexes still 0.
        If col_index = 0 And row_index = 0 Then intProgEnd = -1

        ' intProgEnd ends as row_index - 1 on each branch. Rows 0-2 complete and row 3 missing its
        ' time give row_index 3 and intProgEnd 2; a blank first row gives -1.
        If row_index = intProgEnd / 4 Then
            intProgEnd = row_index - 1
        ElseIf frmProgView.Visible = True Then
            intProgEnd = row_index - 1
        Else
            intProgEnd = row_index - 1
        End If

    End Sub

    '------------------------------------------------------------------------------
    Public Shared Function CountChar(ByVal s As String, ByVal c As Char) As Integer
        ' Counts occurrences by the length difference after removing all of them: "12:34:56" with
        ' ':' gives 8 - 6 = 2.
        Return s.Length - s.Replace(c.ToString(), "").Length
    End Function

    '------------------------------------------------------------------------------
    Private Sub SetDataGridViewStyle()

        Dim index As Integer
        ' Four columns and 100 rows match the bounds assumed by Check_Prog_End's row-100 stop and
        ' the paste handler's column and row limits.
        DataGridView1.ColumnCount = 4       'カラムを４列に設定
        DataGridView1.RowCount = 100        'ロー100行に設定


        '右詰定義
        With DataGridView1

            ' All four columns are right-aligned. Column 3 is then made read-only, so typing
            ' cannot change it, while code and paste can still write to it.
            For index = 0 To 3
                .Columns(index).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Next

            '４列目をリードオンリー属性に
            .Columns(3).ReadOnly = True
        End With

    End Sub


    '全共通　行ナンバー表示
    Private Sub DataGridView1_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles DataGridView1.CellPainting
        ' Only row-header cells (column -1) of real rows are custom-painted. The default painting
        ' is drawn first, then the 1-based row number is centred inside a 2-pixel margin, and
        ' Handled keeps the grid from painting over it.
        If e.ColumnIndex < 0 And e.RowIndex >= 0 Then

            e.Paint(e.ClipBounds, DataGridViewPaintParts.All)

            Dim r As Rectangle = e.CellBounds
            r.Inflate(-2, -2)
            TextRenderer.DrawText(e.Graphics, _
                    (e.RowIndex + 1).ToString(), _
                    e.CellStyle.Font, r, e.CellStyle.ForeColor, _
                    TextFormatFlags.HorizontalCenter Or _
                    TextFormatFlags.VerticalCenter)

            e.Handled = True
        End If

    End Sub

    Private Sub DataGridView1_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEnter

        Dim dgv As DataGridView = DirectCast(sender, DataGridView)
        Dim Col As Integer
        Dim Row As Integer

        ' Entering the Column4 combo column resets the current cell's background to white,
        ' removing any highlight colour on it.
        If dgv.Columns(e.ColumnIndex).Name = "Column4" AndAlso TypeOf dgv.Columns(e.ColumnIndex) Is DataGridViewComboBoxColumn Then

            Col = dgv.CurrentCellAddress.X
            Row = dgv.CurrentCellAddress.Y

            DataGridView1.Item(Col, Row).Style.BackColor = Color.White

        End If


    End Sub

    '=============================================================================================
    ' データグリッドビューに対しキーイベント（DEL：削除、CTRL-X：切り取り、CTRL-V：貼り付け）
    '=============================================================================================
    Private Sub DataGridView1_KeyDown(ByVal sender As Object, _
                                      ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown
        Dim i As Integer
        Dim dgv As DataGridView = DirectCast(sender, DataGridView)
        Dim intMyCol As Integer = dgv.CurrentCellAddress.X         '現在のセル位置（列）
        Dim intMyRow As Integer = dgv.CurrentCellAddress.Y         '　　　〃　　　（行）

        Dim dioTmp As DataObject
        Dim astrTxtLines() As String
        Dim astrValues() As String
        Dim strValues As String
        Dim intDimRows As Integer
        Dim intDimColumns As Integer
        Dim j As Integer
        Dim cell As DataGridViewCell
        Dim iData As IDataObject

        Dim strClip As String       '貼り付けるデータを格納
        Dim strClipRow() As String     '貼り付けるデータを行毎に格納
        Dim strClipCol() As String     '貼り付けるデータをタブ位置毎に格納

        ' No keyboard editing, cutting or pasting is done while the grid is read-only.
        If DataGridView1.ReadOnly = True Then Exit Sub

        ' F2, the Apps key or Enter on Column4 opens ContextMenuStrip1 beside the cell. Its
        ' position adds the cell rectangle to both form locations plus fixed offsets. Enter is
        ' marked handled so the grid does not move to the next row.
        If e.KeyCode = Keys.F2 Or e.KeyCode = Keys.Apps _
            Or e.KeyCode = Keys.Enter Then
            If DataGridView1.Columns(DataGridView1.CurrentCell.ColumnIndex).Name = "Column4" Then
                Dim rc As Rectangle = DataGridView1.GetCellDisplayRectangle(DataGridView1.CurrentCell.ColumnIndex, _
                                DataGridView1.CurrentCell.RowIndex, False)
                ContextMenuStrip1.Show(rc.Location.X + frmMain.Location.X + Location.X + 51, rc.Location.Y + frmMain.Location.Y + Location.Y + 192)
                If e.KeyCode = Keys.Enter Then e.Handled = True
            End If
        End If
        '-----------------------------------------------------------------
        '   選択されたセルの内容を消去（Del,BS)
        '-----------------------------------------------------------------
        If e.KeyCode = Keys.Delete Or e.KeyCode = Keys.Back _
            Or (e.Modifiers And Keys.Control) = Keys.Control And e.KeyCode = Keys.X Then
            '-----------------------------------------------------------------
            '   CTRL+X
            '-----------------------------------------------------------------
            If e.KeyCode = Keys.X Then
                ' The grid's own clipboard content is placed on the clipboard and read back as
                ' text so it can be reworked before being stored again.
                Clipboard.SetDataObject(DataGridView1.GetClipboardContent)
                iData = Clipboard.GetDataObject
                strClip = iData.GetData(DataFormats.UnicodeText)
                strClipRow = Strings.Split(strClip, vbCrLf)
                strClipCol = Strings.Split(strClip, Chr(9))
                intDimRows = UBound(strClipRow)
                intDimColumns = UBound(strClipCol)
                intDimColumns += 1

                ' Counts tab-separated pieces across the whole text against the number of line
                ' breaks. One line with 5 pieces, or lines with 4 pieces each plus 1, has the
                ' first character of each line removed. For example, 2 lines with 9 pieces give
                ' (9-5)/1 = 4.
                If intDimColumns - 5 = 0 Or (intDimColumns - 5) / intDimRows = 4 Then
                    For j = 0 To UBound(strClipRow) Step 1
                        strClipRow(j) = Mid(strClipRow(j), 2)
                    Next
                    strClip = String.Join(vbCrLf, strClipRow)
                End If
                ' A trailing CRLF is appended because the paste handler skips whatever follows the
                ' last CRLF.
                Clipboard.SetText(strClip & vbCrLf)
            End If
            '-----------------------------------------------------------------
            '   Del,BS,CTRL+X
            '-----------------------------------------------------------------
            For Each cell In DataGridView1.SelectedCells
                ' Delete, Backspace and cut all clear every selected cell and reset its colour to
                ' white, then flag the program as edited.
                cell.Value = Nothing
                cell.Style.BackColor = Color.White
            Next cell
            '----------------------------------------------------------
            '   編集フラグ
            '----------------------------------------------------------
            mblnEdit = True

            '-----------------------------------------------------------------
            '   CTRL+Vが押され貼り付け
            '-----------------------------------------------------------------
        ElseIf (e.Modifiers And Keys.Control) = Keys.Control And e.KeyCode = Keys.V Then

            Dim k As Integer
            '-----------------------------------------------------
            ' クリップボードデータ取得
            '-----------------------------------------------------
            dioTmp = Clipboard.GetDataObject()                          'クリップボードデータを取得
            ' blnDownCtrV tells CellValueChanged that a paste is running. Each pasted cell is then
            ' checked here once, with intCol and intRow set to that cell, instead of through the
            ' event.
            strValues = dioTmp.GetData(DataFormats.UnicodeText)         'テキストデータ取得
            blnDownCtrV = True
            With DataGridView1
                astrTxtLines = Strings.Split(strValues, vbCrLf)         '改行位置にて文字列を分割
                ' The loop stops one short of the last piece, so the text must end with CRLF or
                ' its final line is not pasted. Pasting starts at the current cell and drops
                ' anything beyond column 3 or row 99.
                For i = 0 To UBound(astrTxtLines) - 1

                    astrValues = Strings.Split(astrTxtLines(i), Chr(9)) 'タブ位置で文字列を分割
                    For k = 0 To UBound(astrValues)
                        If intMyCol + k < 4 And intMyRow + i < 100 Then
                            ' Function names are written only into column 3, and only when they do
                            ' not match number; aimed at any other column they clear the cell.
                            If astrValues(k) = "スイープ" Or astrValues(k) = "ステップ" Or astrValues(k) = "OUT OFF" Then
                                If intMyCol + k = 3 And number.IsMatch(astrValues(k)) = False Then
                                    .Item(intMyCol + k, intMyRow + i).Value = astrValues(k)
                                Else
                                    .Item(intMyCol + k, intMyRow + i).Value = ""
                                End If
                            ElseIf number.IsMatch(astrValues(k)) = True And intMyCol + k <> 3 Then
                                ' Values matching number are written only to columns 0-2 and
                                ' checked through CellDataCheck. Anything else, including numbers
                                ' aimed at column 3, clears the target cell.
                                .Item(intMyCol + k, intMyRow + i).Value = astrValues(k)
                                If DataGridView1(intMyCol + k, intMyRow + i).Value Is Nothing = False Then
                                    intCol = intMyCol + k
                                    intRow = intMyRow + i
                                    CellDataCheck()
                                    mblnEdit = True
                                End If
                            Else
                                .Item(intMyCol + k, intMyRow + i).Value = ""
                            End If
                            ' Each target cell is added to the selection, so the pasted block
                            ' stays highlighted.
                            .Item(intMyCol + k, intMyRow + i).Selected = True
                        End If
                    Next k
                Next i
            End With      'DataGridView1
            '------------------------------------------------------------------------
            '　現在地クリア
            '------------------------------------------------------------------------
            intCol = 0                                     '設定値ｘカウント値クリア
            ' intCol and intRow go back to 0 and paste mode ends, so later edits are checked
            ' through CellValueChanged again.
            intRow = 0                                     '設定値ｙカウント値クリア
            blnDownCtrV = False

        End If

    End Sub

    '=============================================================================================
    ' データグリッドビューに対しキーアップイベント（CTRL-C：コピー）
    '=============================================================================================
    Private Sub DataGridView1_KeyUp(ByVal sender As Object, _
                                    ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyUp
        Dim iData As System.Windows.Forms.IDataObject
        Dim strClip As String      '貼り付けるデータを格納
        Dim strClipRow() As String    '貼り付けるデータを行毎に格納
        Dim strClipCol() As String     '貼り付けるデータをタブ位置毎に格納
        Dim intDimColumns As Integer        '貼り付けるデータのタブ数
        Dim intDimRows As Integer
        Dim i As Integer

        Select Case e.KeyData
            Case Keys.Control Or Keys.C
                ' Runs on key-up of Ctrl+C, after the grid's own copy has filled the clipboard, and
                ' reworks that text the same way as a cut.
                iData = Clipboard.GetDataObject()
                strClip = iData.GetData(DataFormats.UnicodeText)
                strClipRow = Strings.Split(strClip, vbCrLf)
                strClipCol = Strings.Split(strClip, Chr(9))
                intDimRows = UBound(strClipRow)
                intDimColumns = UBound(strClipCol)
                intDimColumns += 1


                ' Same whole-row test as the cut handler. Matching text loses the first character
                ' of each line before it is put back with a trailing CRLF.
                If intDimColumns - 5 = 0 Or (intDimColumns - 5) / intDimRows = 4 Then
                    strClip = strClip.Trim()
                    For i = 0 To UBound(strClipRow) Step 1
                        strClipRow(i) = Mid(strClipRow(i), 2)
                    Next
                    strClip = String.Join(vbCrLf, strClipRow)
                End If

                ' Empty text is not written back, and if setting the clipboard fails the handler
                ' simply returns.
                If strClip <> vbNullString Then
                    Try
                        'クリップボードにコピー
                        Clipboard.SetText(strClip & vbCrLf)
                    Catch
                        Exit Sub
                    End Try
                End If
        End Select
    End Sub

    '------------------------------------------------------------------------------
    '   Event:呼び出し元
    '----------------------------------------------------------------------------
    Private Sub DataGridView1_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged

        Dim intMyCol As Integer = DataGridView1.CurrentCellAddress.X         '現在のセル位置（列）
        Dim intMyRow As Integer = DataGridView1.CurrentCellAddress.Y

        '----------------------------------------------------------------------------
        '　-1：コピーの時のみ
        '　　　　　→　コピーには、一時的に-1,-1がCurrentCellAddressに入る
        '----------------------------------------------------------------------------

        If blnDownCtrV = False Then
            If intMyCol = -1 Or intMyRow = -1 Then Exit Sub
            ' Outside a paste, edits in columns 0-2 are checked through CellDataCheck with intCol
            ' and intRow set to the current cell; changes in column 3 skip the check.
            If intMyCol <> 3 Then
                intCol = intMyCol
                intRow = intMyRow
                ' Mono raises CellValueChanged again when CellDataCheck writes back an equal value, so
                ' the nested call skips its check as it does while pasting.
                blnDownCtrV = True
                CellDataCheck()
                blnDownCtrV = False
            End If
        End If

        ' While the view is open, every cell change rebuilds the plot arrays through Check_Prog.
        ' When no complete row is left, the plots are cleared and the view shows its empty state.
        If frmProgView.Visible = True Then
            '　ProgView表示中
            Check_Prog()    'End Row Search!
            If intProgEnd = -1 Then
                frmProgView.Clear_All_Plot()
                frmProgView.NothingProg()
            End If
        End If

    End Sub

    '------------------------------------------------------------------------------
    '   Event:呼び出し元
    '----------------------------------------------------------------------------
    Private Sub DataGridView1_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseUp
        '　ProgView表示中の場合、グラフのライン色を番号position選択行にする
        If frmProgView.Visible = True Then

            Dim intMyCol As Integer = DataGridView1.CurrentCellAddress.X         '現在のセル位置（列）
            Dim intMyRow As Integer = DataGridView1.CurrentCellAddress.Y         '　　　〃　　　（行）
            Dim index As Integer
            ' プログラムビューの書き込んでいるデータをクリアー
            frmProgView.Clear_Plot()
            ' Each selected row in 0..PRG_ROW_MAX becomes SelectRow in turn, with BackColor_Chenge
            ' called for each. With several rows selected, the last one stays in SelectRow.
            For index = 0 To frmMain.PRG_ROW_MAX Step 1
                If DataGridView1.Rows(index).Selected = True Then
                    SelectRow = index
                    frmProgView.BackColor_Chenge()
                End If
            Next
        End If
    End Sub

    Private Sub DataGridView1_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DataGridView1.EditingControlShowing
        ' Only text-box editors are changed, so other editor types keep their menus. A new empty
        ' ContextMenu is assigned each time a text editor is shown.
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            Dim tb As DataGridViewTextBoxEditingControl = _
                DirectCast(e.Control, DataGridViewTextBoxEditingControl)
            '右クリックメニューを無効にする
            tb.ContextMenu = New ContextMenu()
        End If
    End Sub


End Class
