' Partial form code that checks what the user types into the program table and the setup boxes,
' turns valid rows into the step list the program run uses, and switches buttons and menus between
' idle, output-on and program-running states. A grid edit goes through CellDataCheck, which clamps
' and formats the cell at the shared intCol/intRow against limits from pspCtrl and
' frmMain.SWLimit. GetProgramIndexEnd then copies rows into prCtrl and resets the run state in
' pmCtrl. TextBoxDataCheck copies the loop count, OVP/OCP, elapsed time and stop limits into
' pmCtrl, pspCtrl and seCtrl. The tab and address handlers block or undo selections that the
' current state does not allow.
Partial Public Class frmControl
    Inherits System.Windows.Forms.Form

    '***** Variable definition *****

    Public Sub CellDataCheck()
        Dim str As String

        ' Works on the cell addressed by the shared intCol and intRow fields; an empty cell is
        ' left alone and no flag is set.
        If DataGridView1.Item(intCol, intRow).Value Is Nothing Then Exit Sub
        ' Counts the decimal points so that text such as "1.2.3" fails the check below even if the
        ' number pattern accepts it.
        Dim c As Integer = CountChar(DataGridView1.Item(intCol, intRow).Value.ToString(), "."c)

        ' Text with a tab, text that fails the number pattern, more than one point, or a lone "."
        ' clears the cell and resets both indices to 0.
        If DataGridView1.Item(intCol, intRow).Value.ToString.IndexOf(vbTab) >= 0 Or Not number.IsMatch(DataGridView1.Item(intCol, intRow).Value.ToString()) Or c > 1 Or DataGridView1.Item(intCol, intRow).Value.ToString() = "." Then
            DataGridView1.Item(intCol, intRow).Value = Nothing
            intCol = 0
            intRow = 0
            Exit Sub
        End If


        ' mblnEdit is set only after the text has passed the format checks.
        mblnEdit = True
        ' Column 2 holds the step time and is clamped to dbl_TIME_MIN..dbl_TIME_MAX. It is
        ' compared with the bounds as formatted by dbl_TIME_FORMAT, so their rounding decides the
        ' edge. Only an in-range value resets the colour to white.
        If intCol = 2 Then
            If Double.Parse(DataGridView1.Item(intCol, intRow).Value.ToString()) < Double.Parse(Format(dbl_TIME_MIN, dbl_TIME_FORMAT)) Then
                DataGridView1.Item(intCol, intRow).Value = Format(dbl_TIME_MIN, dbl_TIME_FORMAT)
                Exit Sub
            ElseIf Double.Parse(DataGridView1.Item(intCol, intRow).Value.ToString()) > Double.Parse(Format(dbl_TIME_MAX, dbl_TIME_FORMAT)) Then
                DataGridView1.Item(intCol, intRow).Value = Format(dbl_TIME_MAX, dbl_TIME_FORMAT)
            Else
                DataGridView1.Item(intCol, intRow).Style.BackColor = Color.White
                DataGridView1.Item(intCol, intRow).Value = Format(Double.Parse(DataGridView1.Item(intCol, intRow).Value.ToString()), dbl_TIME_FORMAT)
            End If
        Else
            Dim blnLimitFlag As Boolean
            Dim dblMax As Double
            Dim dblSoftMax As Double
            Dim dblSoftMin As Double
            ' Column 0 takes the voltage digits and limits, and every other column takes the
            ' current ones. With intVolt_Digit = 2, str becomes "0.00", so Format(30.456, str)
            ' gives "30.46".
            If intCol = 0 Then
                str = 0.ToString("F" + pspCtrl.intVolt_Digit.ToString)
                dblMax = pspCtrl.dblVolt_MAX
                blnLimitFlag = frmMain.SWLimit.blnSoftVoltLim
                dblSoftMax = frmMain.SWLimit.dblSoftVoltMAX
                dblSoftMin = frmMain.SWLimit.dblSoftVoltmin
            Else
                str = 0.ToString("F" + pspCtrl.intCurr_Digit.ToString)
                dblMax = pspCtrl.dblCurr_MAX
                blnLimitFlag = frmMain.SWLimit.blnSoftCurrLim
                dblSoftMax = frmMain.SWLimit.dblSoftCurrMAX
                dblSoftMin = frmMain.SWLimit.dblSoftCurrmin
            End If
            ' Above the hardware maximum: with blnCheckCell the value is replaced by the maximum,
            ' and without it the typed value stays and the cell is marked red.
            If Double.Parse(DataGridView1.Item(intCol, intRow).Value.ToString()) > Double.Parse(Format(dblMax, str)) Then
                If blnCheckCell Then
                    DataGridView1.Item(intCol, intRow).Value = Format(dblMax, str)
                    DataGridView1.Item(intCol, intRow).Style.BackColor = Color.White
                Else
                    DataGridView1.Item(intCol, intRow).Style.BackColor = Color.Red
                End If
            ElseIf blnLimitFlag = True Then
                If blnCheckCell Then
                    If Double.Parse(DataGridView1.Item(intCol, intRow).Value.ToString) > dblSoftMax Then
                        DataGridView1.Item(intCol, intRow).Value = Format(dblSoftMax, str)
                    ElseIf dblSoftMin < dblMax AndAlso Double.Parse(DataGridView1.Item(intCol, intRow).Value.ToString) < dblSoftMin Then
                        DataGridView1.Item(intCol, intRow).Value = Format(dblSoftMin, str)
                    Else
                        DataGridView1.Item(intCol, intRow).Value = Format(Double.Parse(DataGridView1.Item(intCol, intRow).Value.ToString), str)
                    End If
                    DataGridView1.Item(intCol, intRow).Style.BackColor = Color.White
                    Exit Sub
                End If
                ' Without blnCheckCell, values outside the soft range keep their text unformatted
                ' and are shown orange, so the user sees the warning without losing the entry.
                If Double.Parse(DataGridView1.Item(intCol, intRow).Value.ToString) > dblSoftMax Then
                    DataGridView1.Item(intCol, intRow).Style.BackColor = Color.Orange
                ElseIf dblSoftMin < dblMax AndAlso Double.Parse(DataGridView1.Item(intCol, intRow).Value.ToString) < dblSoftMin Then
                    DataGridView1.Item(intCol, intRow).Style.BackColor = Color.Orange
                Else
                    DataGridView1.Item(intCol, intRow).Style.BackColor = Color.White
                End If
            Else
                ' No soft limit and within the maximum: the value is reformatted to the channel's
                ' digit count.
                DataGridView1.Item(intCol, intRow).Style.BackColor = Color.White
                DataGridView1.Item(intCol, intRow).Value = Format(Double.Parse(DataGridView1.Item(intCol, intRow).Value.ToString), str)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Walks rows 0..PRG_ROW_MAX and fills prCtrl(i) for each. In CV mode a row needs columns 0, 2
    ''' and 3, and in CC mode columns 1, 2 and 3. The first row missing one ends the walk, and its
    ''' index is returned as the step count. Example: rows 0-2 full and row 3 blank returns 3. In
    ''' other modes no row ends the walk early, and a full walk leaves i at PRG_ROW_MAX + 1.
    ''' </summary>
    Private Function GetProgramIndexEnd() As Integer
        Dim i As Integer

        pmCtrl.intMode = cmbPrgMode.SelectedIndex
        For i = 0 To frmMain.PRG_ROW_MAX
            If pmCtrl.intMode = frmMain.ProgramModeNum.MODE_CV Then
                If (DataGridView1.Item(0, i).Value Is Nothing OrElse DataGridView1.Item(0, i).Value.ToString.Length = 0) Or
                   ((DataGridView1.Item(2, i).Value Is Nothing OrElse DataGridView1.Item(2, i).Value.ToString.Length = 0) Or
                   (DataGridView1.Item(3, i).Value Is Nothing OrElse DataGridView1.Item(3, i).Value.ToString.Length = 0)) Then
                    Exit For
                End If
            End If
            If pmCtrl.intMode = frmMain.ProgramModeNum.MODE_CC Then
                If (DataGridView1.Item(1, i).Value Is Nothing OrElse DataGridView1.Item(1, i).Value.ToString.Length = 0) Or
                   ((DataGridView1.Item(2, i).Value Is Nothing OrElse DataGridView1.Item(2, i).Value.ToString.Length = 0) Or
                   (DataGridView1.Item(3, i).Value Is Nothing OrElse DataGridView1.Item(3, i).Value.ToString.Length = 0)) Then
                    Exit For
                End If
            End If
            ' In CC mode a blank voltage cell is filled with the hardware maximum, so the voltage
            ' setting does not limit the current-controlled step; CV does the same for a blank
            ' current cell.
            If pmCtrl.intMode = frmMain.ProgramModeNum.MODE_CC And (DataGridView1.Item(0, i).Value Is Nothing OrElse DataGridView1.Item(0, i).Value.ToString.Length = 0) Then
                prCtrl(i).dblVolt = pspCtrl.dblVolt_MAX
            Else
                ' The cell object is converted on assignment to the field's type, so text that
                ' cannot convert raises an exception here.
                prCtrl(i).dblVolt = DataGridView1.Item(0, i).Value
            End If

            If pmCtrl.intMode = frmMain.ProgramModeNum.MODE_CV And (DataGridView1.Item(1, i).Value Is Nothing OrElse DataGridView1.Item(1, i).Value.ToString.Length = 0) Then
                prCtrl(i).dblCurr = pspCtrl.dblCurr_MAX
            Else
                prCtrl(i).dblCurr = DataGridView1.Item(1, i).Value
            End If
            prCtrl(i).dblTime = DataGridView1.Item(2, i).Value
            ' Column 3 text picks the step type by substring: step, sweep, or "OUT OFF". Any other
            ' text falls back to step.
            If DataGridView1.Item(3, i).Value.ToString.IndexOf("ステップ") >= 0 Then
                prCtrl(i).intCtrl = frmMain.WorkingModeNum.MODE_STEP
            ElseIf DataGridView1.Item(3, i).Value.ToString.IndexOf("スイープ") >= 0 Then
                prCtrl(i).intCtrl = frmMain.WorkingModeNum.MODE_SWEEP
            ElseIf DataGridView1.Item(3, i).Value.ToString.IndexOf("OUT OFF") >= 0 Then
                prCtrl(i).intCtrl = frmMain.WorkingModeNum.MODE_OFF
            Else
                prCtrl(i).intCtrl = frmMain.WorkingModeNum.MODE_STEP
            End If
        Next i
        ' Resets the run counters so that every start begins at step 0, lap 0 and loop 1 with no
        ' pending control request. CLng on txtPrgLoop throws if the box does not hold a number.
        pmCtrl.dblSlew = 0
        pmCtrl.intIndex = 0
        pmCtrl.intIndexEnd = i
        pmCtrl.intMode = cmbPrgMode.SelectedIndex
        pmCtrl.lngLap = 0
        pmCtrl.lngLoop = 1
        pmCtrl.pcProgramCtrl = frmMain.ProgramCtrlNum.CTRL_NONE
        pmCtrl.lngLoopEnd = CLng(txtPrgLoop.Text)
        Return pmCtrl.intIndexEnd
    End Function

    Private Sub tabControl_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tabControl.SelectedIndexChanged
        ' Tab 1 is the program tab. Entering it focuses the grid and redraws the preview if that
        ' form is open.
        If tabControl.SelectedIndex = 1 Then
            DataGridView1.Select()
            If frmProgView.Visible = True Then
                Check_Prog()
            End If
        Else
            ' Leaving the program tab resets the setpoints through frmMain.ResetCv/ResetCc. The
            ' same value goes to both the up-down text and pspCtrl so that the display and the
            ' stored setpoints agree.
            udVolt.Text = frmMain.ResetCv()
            udCurr.Text = frmMain.ResetCc()
            pspCtrl.dblVolt = frmMain.ResetCv()
            pspCtrl.dblCurr = frmMain.ResetCc()
            SWLimit_Property_check()
        End If
    End Sub

    Private Sub tabControl_Selecting(sender As Object, e As TabControlCancelEventArgs) Handles tabControl.Selecting
        ' Cancels moving to tab 0 while txtPrgLoop is disabled, and to tab 1 while
        ' frmMain.blnSeqMode is set.
        If e.TabPageIndex = 0 AndAlso txtPrgLoop.Enabled = False Then
            e.Cancel = True
        ElseIf e.TabPageIndex = 1 AndAlso frmMain.blnSeqMode = True Then
            e.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' Each of the three menu items writes its own Text into the current cell, commits the edit,
    ''' and then moves down to column 3 of the next row.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem1.Click
        Change_ActColCell(ToolStripMenuItem1.Text)
        DataGridView1.EndEdit()
        ' The Rows.Count - 1 guard keeps the move inside the grid; on the last row the current
        ' cell stays where it is.
        If DataGridView1.CurrentCell.RowIndex < DataGridView1.Rows.Count - 1 Then
            DataGridView1.CurrentCell = DataGridView1(3, DataGridView1.CurrentCell.RowIndex + 1)
        End If
    End Sub
    Private Sub ToolStripMenuItem2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem2.Click
        Change_ActColCell(ToolStripMenuItem2.Text)
        DataGridView1.EndEdit()
        If DataGridView1.CurrentCell.RowIndex < DataGridView1.Rows.Count - 1 Then
            DataGridView1.CurrentCell = DataGridView1(3, DataGridView1.CurrentCell.RowIndex + 1)
        End If
    End Sub

    Private Sub ToolStripMenuItem3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem3.Click
        Change_ActColCell(ToolStripMenuItem3.Text)
        DataGridView1.EndEdit()
        If DataGridView1.CurrentCell.RowIndex < DataGridView1.Rows.Count - 1 Then
            DataGridView1.CurrentCell = DataGridView1(3, DataGridView1.CurrentCell.RowIndex + 1)
        End If
    End Sub
    ''' <summary>
    ''' Writes to whichever cell is current rather than to a fixed column, then closes the menu.
    ''' </summary>
    Private Sub Change_ActColCell(ByVal SelectText As String)
        Dim intX As Integer
        Dim intY As Integer
        intX = Me.DataGridView1.CurrentCellAddress.X
        intY = Me.DataGridView1.CurrentCellAddress.Y
        DataGridView1.Item(intX, intY).Value = SelectText
        ContextMenuStrip1.Close()
    End Sub

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' Any error jumps to L0 and the double-click does nothing; for example, a header
        ' double-click gives ColumnIndex -1, which Columns.Item rejects.
        On Error GoTo L0
        If DataGridView1.ReadOnly = False AndAlso DataGridView1.Columns.Item(e.ColumnIndex).Name = "Column4" Then
            ' The step-type menu opens at the mouse only on Column4 and only while the grid is
            ' editable.
            ContextMenuStrip1.Show(MousePosition, ToolStripDropDownDirection.BelowRight)
        End If
L0:
    End Sub
    Public Sub TextBoxDataCheck()
        Dim intTimeSECOND As Integer
        Dim intTimeMINUTE As Integer
        Dim intTimeHOUR As Integer
        ' Fields are checked in order: loop, OVP/OCP, elapsed time, then stop limits. A blank elapsed
        ' time or stop limit turns that stop off. A conversion failure jumps to the Catch, which
        ' shows the error, and every later field is left unchanged.
        Try
            ' Input Data Check  
            '   Program Loop
            pmCtrl.lngLoopEnd = CLng(txtPrgLoop.Text)
            ' Clamps the loop count to 0..PRG_LOOP_MAX and writes it back as a whole number. CLng
            ' rounds, so "12.6" becomes 13 and "-5" becomes 0.
            If frmMain.PRG_LOOP_MAX < CLng(txtPrgLoop.Text) Then pmCtrl.lngLoopEnd = frmMain.PRG_LOOP_MAX
            If CLng(txtPrgLoop.Text) < 0 Then pmCtrl.lngLoopEnd = 0
            txtPrgLoop.Text = pmCtrl.lngLoopEnd.ToString("0")
            txtPrgLoop.BackColor = System.Drawing.SystemColors.Window
            '   OVP / OCP Set
            pspCtrl.dblOvp = CDbl(txtOvp.Text)
            ' OVP is clamped to dblOvp_min..dblOvp_MAX and redisplayed with intOvp_Digit decimals.
            ' With 2 digits, an entry of 99 and a maximum of 33 gives "33.00". OCP below follows
            ' the same pattern.
            If pspCtrl.dblOvp_MAX < CDbl(txtOvp.Text) Then pspCtrl.dblOvp = pspCtrl.dblOvp_MAX
            If CDbl(txtOvp.Text) < pspCtrl.dblOvp_min Then pspCtrl.dblOvp = pspCtrl.dblOvp_min
            txtOvp.Text = pspCtrl.dblOvp.ToString("F" + pspCtrl.intOvp_Digit.ToString)
            txtOvp.BackColor = System.Drawing.SystemColors.Window
            pspCtrl.dblOcp = CDbl(txtOcp.Text)
            If pspCtrl.dblOcp_MAX < CDbl(txtOcp.Text) Then pspCtrl.dblOcp = pspCtrl.dblOcp_MAX
            If CDbl(txtOcp.Text) < pspCtrl.dblOcp_min Then pspCtrl.dblOcp = pspCtrl.dblOcp_min
            txtOcp.Text = pspCtrl.dblOcp.ToString("F" + pspCtrl.intOcp_Digit.ToString)
            txtOcp.BackColor = System.Drawing.SystemColors.Window
            '   Elaped Time
            intTimeSECOND = 0
            intTimeMINUTE = 0
            intTimeHOUR = 0
            ' Fields are taken from the right. One field fills intTimeSECOND, two add
            ' intTimeMINUTE, three add intTimeHOUR, and any field beyond the third is ignored.
            Dim ArrayTime() As String = txtElapsedTime.Text.Split(CChar(":"))
            Select Case ArrayTime.Length
                Case 1
                    If ArrayTime.Length = 0 Then
                        txtElapsedTime.Text = ""
                        seCtrl.blnElapsedTime_Ena = False
                        txtElapsedTime.BackColor = System.Drawing.SystemColors.Window
                    End If
                    ' Blank text turns off the elapsed-time stop and goes on to the voltage and
                    ' current limit boxes.
                    If ArrayTime(0) <> "" Then
                        intTimeSECOND = CType(ArrayTime(0), Integer)
                    Else
                        txtElapsedTime.Text = ""
                        seCtrl.blnElapsedTime_Ena = False
                        txtElapsedTime.BackColor = System.Drawing.SystemColors.Window
                        GoTo STOP_LIMITS
                    End If


                Case 2
                    intTimeSECOND = CType(ArrayTime(1), Integer)
                    intTimeMINUTE = CType(ArrayTime(0), Integer)
                Case Else
                    intTimeSECOND = CType(ArrayTime(2), Integer)
                    intTimeMINUTE = CType(ArrayTime(1), Integer)
                    intTimeHOUR = CType(ArrayTime(0), Integer)
            End Select
            ' Carries overflow upward. Seconds go to minutes first and then minutes to hours, so
            ' "90" becomes "000:01:30" and "1:75:00" becomes "002:15:00". Hours get no carry and
            ' may exceed three digits.
            If 59 < intTimeSECOND Then
                intTimeMINUTE += intTimeSECOND \ 60
                intTimeSECOND = intTimeSECOND Mod 60
            End If
            If 59 < intTimeMINUTE Then
                intTimeHOUR += intTimeMINUTE \ 60
                intTimeMINUTE = intTimeMINUTE Mod 60
            End If
            txtElapsedTime.Text = intTimeHOUR.ToString("000") & ":" & intTimeMINUTE.ToString("00") & ":" & intTimeSECOND.ToString("00")
            seCtrl.blnElapsedTime_Ena = True
            ' The TimeSpan accepts hours above 23, and the millisecond copy is what gets compared
            ' elsewhere. For example, 000:01:30 stores 90000.
            Dim tsTime1 As TimeSpan = New TimeSpan(intTimeHOUR, intTimeMINUTE, intTimeSECOND)
            seCtrl.tsElapsedTime = tsTime1
            seCtrl.lngElapsedTime = CLng(tsTime1.TotalMilliseconds)
            Me.txtElapsedTime.BackColor = System.Drawing.SystemColors.Window

' Reached after the elapsed time is stored or directly when the time box is blank, so the limit
' boxes are always processed unless a conversion failed earlier.
STOP_LIMITS:
            ' Each stop limit follows the same rule: blank disables it, otherwise the value is
            ' clamped to 0..the protection maximum, enabled and redisplayed. Voltage limits use
            ' OVP's maximum and digit count.
            If txtVoltUp.Text = "" Then
                seCtrl.blnVoltUpper_Ena = False
            Else
                seCtrl.dblVoltUpper = CDbl(txtVoltUp.Text)
                If pspCtrl.dblOvp_MAX < CDbl(txtVoltUp.Text) Then seCtrl.dblVoltUpper = pspCtrl.dblOvp_MAX
                If CDbl(txtVoltUp.Text) < 0 Then seCtrl.dblVoltUpper = 0
                seCtrl.blnVoltUpper_Ena = True
                txtVoltUp.Text = seCtrl.dblVoltUpper.ToString("F" + pspCtrl.intOvp_Digit.ToString)
                txtVoltUp.BackColor = System.Drawing.SystemColors.Window
            End If

            If txtVoltLo.Text = "" Then
                seCtrl.blnVoltLower_Ena = False
            Else
                seCtrl.dblVoltLower = CDbl(txtVoltLo.Text)
                If pspCtrl.dblOvp_MAX < CDbl(txtVoltLo.Text) Then seCtrl.dblVoltLower = pspCtrl.dblOvp_MAX
                If CDbl(txtVoltLo.Text) < 0 Then seCtrl.dblVoltLower = 0
                seCtrl.blnVoltLower_Ena = True
                txtVoltLo.Text = seCtrl.dblVoltLower.ToString("F" + pspCtrl.intOvp_Digit.ToString)
                txtVoltLo.BackColor = System.Drawing.SystemColors.Window
            End If

            ' Current upper limit uses OCP's maximum and digits. Example: OCP maximum 5 with 3
            ' digits turns an entry of 7 into "5.000".
            If txtCurrUp.Text = "" Then
                seCtrl.blnCurrUpper_Ena = False
            Else
                seCtrl.dblCurrUpper = CDbl(txtCurrUp.Text)
                If pspCtrl.dblOcp_MAX < CDbl(txtCurrUp.Text) Then seCtrl.dblCurrUpper = pspCtrl.dblOcp_MAX
                If CDbl(txtCurrUp.Text) < 0 Then seCtrl.dblCurrUpper = 0
                seCtrl.blnCurrUpper_Ena = True
                txtCurrUp.Text = seCtrl.dblCurrUpper.ToString("F" + pspCtrl.intOcp_Digit.ToString)
                txtCurrUp.BackColor = System.Drawing.SystemColors.Window
            End If
        Catch ex As Exception
            ' The assembly name is used as the caption, and the method name is added to the
            ' message.
            MessageBox.Show(ex.Message & " TextBoxDataCheck:Exception", Me.GetType().Assembly.GetName().Name, _
            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cmbPrgMode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPrgMode.SelectedIndexChanged
        ' Only redraws when the preview is open. When Check_Prog leaves intProgEnd at -1 the plots
        ' are cleared and the empty-program view is shown.
        If frmProgView.Visible Then
            Check_Prog()
            If intProgEnd = -1 Then
                frmProgView.Clear_All_Plot()
                frmProgView.NothingProg()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Re-enables more than Control_Enable_False disables, including the loop box, grid, mode and
    ''' address combos and the file menus.
    ''' </summary>
    Public Sub Control_Enable_True()
        Me.txtPrgLoop.Enabled = True
        Me.DataGridView1.ReadOnly = False
        Me.cmbPrgMode.Enabled = True
        Me.cmbAddr.Enabled = True
        frmMain.tsmiNew.Enabled = True
        frmMain.tsmiOpen.Enabled = True
        frmMain.tsmiSave.Enabled = True
        Me.groupBox7.Enabled = True
        frmMain.tsmiConfig.Enabled = True
        frmMain.tsmiFunction.Enabled = True
    End Sub
    Public Sub Control_Enable_False()
        Me.groupBox7.Enabled = False
        frmMain.tsmiConfig.Enabled = False
        frmMain.tsmiFunction.Enabled = False
    End Sub
    ''' <summary>
    ''' Output on swaps the button states and locks groupBox7 and the Config and Function menus;
    ''' Get_OutOff does not unlock them.
    ''' </summary>
    Public Sub Get_OutOn()
        Me.btnOutOn.Enabled = False
        Me.btnOutOff.Enabled = True
        Me.btnOutOn.BackColor = Color.LightGray
        Me.btnOutOff.BackColor = Color.PowderBlue
        Control_Enable_False()
    End Sub
    Public Sub Get_OutOff()
        Me.btnOutOn.Enabled = True
        Me.btnOutOff.Enabled = False
        Me.btnOutOff.BackColor = Color.LightGray
        Me.btnOutOn.BackColor = Color.LightPink
    End Sub
    Public Sub Get_PrgStart()
        Me.btnPrgStart.Enabled = False
        Me.btnPrgStart.BackColor = Color.LightGray
        Me.btnPrgStop.Enabled = True
        Me.btnPrgStop.BackColor = Color.LightBlue
        Me.btnPrgPause.Enabled = True
    End Sub
    ''' <summary>
    ''' Besides restoring the buttons, stopping a program resets the setpoints in the same way as
    ''' leaving the program tab, and clears any highlight on the setpoint boxes.
    ''' </summary>
    Public Sub Get_PrgStop()
        Me.btnPrgStart.Enabled = True
        Me.btnPrgStart.BackColor = Color.LightPink
        Me.btnPrgStop.Enabled = False
        Me.btnPrgStop.BackColor = Color.LightGray
        Me.btnPrgPause.Enabled = False
        udVolt.Text = frmMain.ResetCv()
        udCurr.Text = frmMain.ResetCc()
        pspCtrl.dblVolt = frmMain.ResetCv()
        pspCtrl.dblCurr = frmMain.ResetCc()
        udVolt.BackColor = System.Drawing.SystemColors.Window
        udCurr.BackColor = System.Drawing.SystemColors.Window
    End Sub

    Private Sub chkProgStop_CheckedChanged(sender As Object, e As EventArgs) Handles chkProgStop.CheckedChanged
        frmMain.chkProgStop_CheckedChanged(chkProgStop.Checked)
    End Sub

    Private Sub cmbAddr_DropDownClosed(ByVal sender As Object, ByVal e As EventArgs) Handles cmbAddr.DropDownClosed
        ' Address Value Check
        If intDevAddr <> cmbAddr.SelectedIndex + 1 Then
            cmbAddr.SelectedIndex = intDevAddr - 1
            Exit Sub
        End If
    End Sub
    Private Sub cmbAddr_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) Handles cmbAddr.SelectionChangeCommitted
        ' Address Value Set
        intPreDevAddr = intDevAddr
        intDevAddr = cmbAddr.SelectedIndex + 1
        If intDevAddr <> intPreDevAddr Then
            Control_Enable_True()
            frmMonitor.Para_Dev_Set(1)
            frmMain.SetDevAddr(cmbAddr.SelectedIndex + 1)
            frmMain.Reconnect()
            frmMain.FWUpdata_Enabled_True()
        End If
    End Sub
    Public Sub cmbAddr_Enab_True()
        Me.cmbAddr.Enabled = True
    End Sub
    Private Sub cmbAddr_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmbAddr.MouseWheel
        ' Marking the wheel event handled keeps scrolling over the combo from changing the device
        ' address.
        DirectCast(e, HandledMouseEventArgs).Handled = True
    End Sub

End Class
