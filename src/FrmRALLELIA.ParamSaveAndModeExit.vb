' Keeps a running range of A/D readings, turns mouse presses on the form into "No data" and "Data
' not changed" hints, marks edited parameter boxes, writes changed values to the board, and gets a
' board out of a busy operating mode. The mouse handlers share User_Clicked_on_Form_Flag and
' Cursor_X/Cursor_Y: MouseDown sets the flag, and MouseMove, MouseUp and Click read and clear it.
' Txt_box_Changed colours an edited box light gray and raises SaveToBoardCounter and
' ProgressBar_max; the save routines then send one command per changed box, wait
' iProgressBAR_Save_Delay and advance a progress bar. Listen_Comm_Port opens the port at 115200
' and captures the board's first reply. Test_1st_Char branches on a reply's first character and
' calls Exit_From_XXX_mode, which sends "t" and then repeated "x" until the board answers.
Partial Public Class FrmRALLELIA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' While Stability_Flag is False, the next reading seeds both Max_A2D and Min_A2D; later
    ''' readings only widen the range. Readings 100, 98, 103 give Min 98 and Max 103.
    ''' </summary>
    Private Sub Get_StAbility(ByVal s_A2D As Integer)
        Cur_A2D = s_A2D
        If Not Stability_Flag Then
            Max_A2D = Cur_A2D
            Min_A2D = Cur_A2D
            Stability_Flag = True
        End If

        ' ElseIf is enough because a reading can't be above the max and below the min at once,
        ' since Min never exceeds Max.
        If Max_A2D < Cur_A2D Then
            Max_A2D = Cur_A2D
        ElseIf Min_A2D > Cur_A2D Then
            Min_A2D = Cur_A2D
        End If
    End Sub

    ''' <summary>
    ''' Stores the cursor position for Cursor_out_of_Button. This does anything only after a press
    ''' on the form. Leaving the save button drops the press and clears a leftover "Data not
    ''' changed" text. Staying over it with no changed data shows the message once, restarts
    ''' Timer_counter and drops the press, so the message is not shown again on every move.
    ''' </summary>
    Private Sub FrmELRELIO_WIM_FILTERS_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        Cursor_X = e.X
        Cursor_Y = e.Y

        If User_Clicked_on_Form_Flag Then
            If Cursor_out_of_Button() Then
                User_Clicked_on_Form_Flag = False
                If lblErrMessage.Text = "Data not changed" Then
                    lblErrMessage.Text = ""
                End If
            Else
                ' The True branch is empty: with changed data nothing is shown here.
                If Are_data_changed(0) Then
                Else
                    lblErrMessage.Text = "Data not changed"
                    lblErrMessage.Visible = True
                    Timer_counter = 0
                    User_Clicked_on_Form_Flag = False
                End If


            End If
        End If

    End Sub

    Private Sub FrmELRELIO_WIM_FILTERS_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        User_Clicked_on_Form_Flag = True
    End Sub

    ''' <summary>
    ''' A release reuses the move logic, so a press released over the save button is checked even if
    ''' the mouse never moved.
    ''' </summary>
    Private Sub FrmELRELIO_WIM_FILTERS_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        FrmELRELIO_WIM_FILTERS_MouseMove(sender, e)
    End Sub

    ''' <summary>
    ''' Runs only after a press on the form. The details button is checked first. If data are
    ''' changed, the method stops there. Otherwise the save button and then the undo button are
    ''' tried, and the first call that returns True ends the method.
    ''' </summary>
    Public Sub Show_data_not_changed()
        If Not User_Clicked_on_Form_Flag Then Exit Sub
        ' The combined flag is True only if all three groups report changes; Data1 True with Data2
        ' False gives False.
        Data_are_changed_Flag = Data1_are_changed_Flag And Data2_are_changed_Flag And DataD_are_changed_Flag
        If Show_Msg_IfUser_Clicks_Disabled_Control(btnShowDetails, "No data") Then Exit Sub
        If Data_are_changed_Flag Then
            Exit Sub
        End If
        If Show_Msg_IfUser_Clicks_Disabled_Control(btnSaveToBoard, "Data not changed") Then Exit Sub
        If Show_Msg_IfUser_Clicks_Disabled_Control(btnUnDoAllChanges, "Data not changed") Then Exit Sub
    End Sub

    Private Sub FrmELRELIO_WIM_FILTERS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        Show_data_not_changed()
        frmKeyBoard_HideShow()
    End Sub

    ''' <summary>
    ''' Hit test against btnSaveToBoard in form coordinates: the top edge counts as inside but Top +
    ''' Height does not, while both Left and Left + Width count as inside. With Left 10 and Width
    ''' 80, X = 90 is inside.
    ''' </summary>
    Private Function Cursor_out_of_Button() As Boolean

        If Cursor_Y >= btnSaveToBoard.Top And Cursor_Y < btnSaveToBoard.Top + btnSaveToBoard.Height Then
            If Cursor_X >= btnSaveToBoard.Left And Cursor_X <= btnSaveToBoard.Left + btnSaveToBoard.Width Then
                Cursor_out_of_Button = False
            Else
                Cursor_out_of_Button = True
            End If
        Else
            Cursor_out_of_Button = True
        End If

    End Function

    ''' <summary>
    ''' The text is parsed as Double and then rounded to Integer, so "12.6" sends 13. A value
    ''' different from iOld_param, or a yellow box even with the same value, sends W_Command, the
    ''' value and CR, then waits. Non-numeric text sends nothing. Any exception is logged with
    ''' sModule and the function name and is not rethrown.
    ''' </summary>
    Private Sub If_Param_is_New_Then_Save_to_Board(ByVal txtBox As System.Windows.Forms.TextBox, ByVal iOld_param As Integer, ByVal W_Command As String)
        '---------------------------------------------------------------------------------------------------------
        Const cFunct As String = "If_Param_is_New_Then_Save_to_Board"
        Dim sMsg As String = ""
        Dim sResponse As String
        Try
            If IsNumeric2(txtBox.Text) Then
                Dim iParam As Integer = CInt(CDbl(txtBox.Text))
                If iParam <> iOld_param Then
                    Write_ELRELIO_WIM(W_Command + iParam.ToString("0") + vbCr, LBLWork, "0", sResponse)
                    System.Threading.Thread.Sleep(iProgressBAR_Save_Delay)
                Else
                    If txtBox.BackColor.Equals(System.Drawing.Color.Yellow) Then
                        Write_ELRELIO_WIM(W_Command + iParam.ToString("0") + vbCr, LBLWork, "0", sResponse)
                        System.Threading.Thread.Sleep(iProgressBAR_Save_Delay)
                    End If
                End If
            Else

            End If

        Catch Err As Exception
            sMsg = Err.Message
            Add_to_ErrorLogFileName(sModule & " " & cFunct & " " & sMsg)
        End Try

    End Sub

    ''' <summary>
    ''' Same idea for Single values formatted with four decimals, so 2.5 is sent as "2.5000". A
    ''' yellow box forces the send by making fParam one less than the entered value.
    ''' </summary>
    Private Sub If_fParam_is_New_Then_Save_to_Board_OLd(ByVal txtBox As System.Windows.Forms.TextBox, ByVal fOld_param As Single, ByVal W_Command As String)
        Dim sResponse As String
        If IsNumeric2(txtBox.Text) Then
            Dim fBoard As Single = Convert.ToSingle(txtBox.Text)
            Dim fParam As Single = fOld_param
            If txtBox.BackColor.Equals(System.Drawing.Color.Yellow) Then
                fParam = fBoard - 1 'parameter Is New
            End If
            If fBoard <> fParam Then 'parameter Is New
                Write_ELRELIO_WIM(W_Command + fBoard.ToString("0.0000") + vbCr, LBLWork, "0", sResponse)
                System.Threading.Thread.Sleep(iProgressBAR_Save_Delay)
            End If
        Else

        End If
    End Sub

    ''' <summary>
    ''' The send is forced when the box has cDefaultValueBackColor or when Save_all_parameters_Flag
    ''' is set, because fParam is then made one less than fBoard. Save_all_parameters_Flag2 forces
    ''' it directly. A sent box turns green, its address is recorded for read-back and the bar moves
    ''' by dPBval. Non-numeric text calls DoStop instead of sending.
    ''' </summary>
    Public Sub If_fParam_is_New_Then_Save_to_Board(ByVal txtBox As System.Windows.Forms.TextBox, ByVal fOld_param As Single, ByVal W_Command As String, ByVal pbProgressBAR As System.Windows.Forms.ProgressBar)

        Dim sResponse As String
        Dim iParamAddress As Integer
        If IsNumeric2(txtBox.Text) Then
            Dim fBoard As Single = Convert.ToSingle(txtBox.Text)
            Dim fParam As Single = fOld_param
            If txtBox.BackColor.Equals(cDefaultValueBackColor) Then
                fParam = fBoard - 1 'parameter Is New
            End If
            If Save_all_parameters_Flag Then
                fParam = fBoard - 1
            End If
            If fBoard <> fParam Or Save_all_parameters_Flag2 Then 'parameter Is New
                txtBox.BackColor = System.Drawing.Color.Green
                Write_ELRELIO_WIM4(W_Command + fBoard.ToString("0.0000") + vbCr, LBLWork, "0", sResponse)

                ' The address is read from position 1 up to the CR, which skips the leading
                ' command character. Substring(1, index) also takes the CR, which Int32 parsing
                ' accepts as trailing white space. With W_Command "W12" & vbCr & …, index is 3 and
                ' the address is 12.
                Dim index As Integer = W_Command.IndexOf(vbCr)
                If index > 1 Then
                    iParamAddress = Convert.ToInt32(W_Command.Substring(1, index))
                    toolTip1.SetToolTip(txtBox, csParameter_address & iParamAddress)
                End If
                ' If W_Command has no CR past position 1, iParamAddress stays 0 and slot 0 is the
                ' one flagged for read-back.
                bReadAfterSave_Flag(iParamAddress) = 1
                ' The step is taken only if it keeps Value below Maximum. With Maximum 100, Value
                ' 90 and dPBval 10, 100 − 10 = 90 is not greater than 90, so the bar stays at 90.
                If (pbProgressBAR.Maximum - dPBval) > pbProgressBAR.Value Then pbProgressBAR.Value += dPBval
                System.Threading.Thread.Sleep(iProgressBAR_Save_Delay)
            End If
        Else
            DoStop()
        End If
    End Sub

    ''' <summary>
    ''' Before the form is activated, a fill only stores the toolTip_Big text in Tag, and nothing is
    ''' counted. After activation, text that passes txt_Test for Min..max is compared with OldValue.
    ''' A failing text disables the save button instead. sender is late-bound, so its members are
    ''' resolved at run time.
    ''' </summary>
    Private Sub Txt_box_Changed(ByVal sender As Object, ByVal Min As Single, ByVal max As Single, ByVal OldValue As Single)
        Dim fBoard, fParam As Single
        If Activated_form_Flag = False Then
            ' Tag is put back into toolTip1 as the address tip when a box returns to OldValue.
            sender.tag = toolTip_Big.GetToolTip(sender)
            Exit Sub
        End If

        If txt_Test(sender, Min, max) Then
            fBoard = Convert.ToSingle(sender.text)
            fParam = fBoard
            ' A box that turns to a value other than OldValue adds 1 to SaveToBoardCounter and 10
            ' to ProgressBar_max, once however many keys are typed. Returning to OldValue takes
            ' them back.
            Dim bWasNew As Boolean = sender.backcolor.Equals(System.Drawing.Color.LightGray)
            ' With OldValue 5, typing 7 turns the box gray and raises the counter to 1; typing 5
            ' again turns it white and lowers it to 0.
            If fParam <> OldValue Then 'parameter is new
                sender.backcolor = System.Drawing.Color.LightGray
                ' This flag follows the box edited last, not all boxes.
                Data1_are_changed_Flag = True
                If Not bWasNew Then SaveToBoardCounter += 1
                If Not bWasNew Then ProgressBar_max += 10
                toolTip1.SetToolTip(sender, csBoard_parameter & OldValue)
            Else
                Data1_are_changed_Flag = False
                sender.backcolor = System.Drawing.Color.White
                If bWasNew Then SaveToBoardCounter -= 1
                toolTip1.SetToolTip(sender, csParameter_address & sender.tag)
                If bWasNew Then ProgressBar_max -= 10
            End If
            ' The return value is not used here.
            Are_data_changed(0)
            ErrorLoControl.ForeColor = System.Drawing.Color.Black
            ErrorHiControl.ForeColor = System.Drawing.Color.Black
        Else
            Do_btnSaveToBord_Enabled2(False)

        End If
        ' Both paths re-enable and refocus the box, so the user can keep correcting it after a bad
        ' entry.
        sender.Enabled = True
        sender.Focus()
    End Sub

    ''' <summary>
    ''' The integer time limit uses the common change handling, then a millisecond format check with
    ''' the "0" pattern.
    ''' </summary>
    Private Sub txtAutoZero_TimeLimit_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAutoZero_TimeLimit.TextChanged
        Txt_box_Changed(sender, i_AutoZero_TimeLimit_Min, i_Autozero_TimeLimit_Max, i_AutoZero_TimeLimit)
        Do_TimeFormat_ms_Test(sender, "0")
    End Sub


    ''' <summary>
    ''' The zero limits use Single bounds, and each change is followed by the weight-resolution
    ''' check.
    ''' </summary>
    Private Sub txtZeroMin_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtZeroMin.TextChanged
        Txt_box_Changed(sender, f_AutoZeroMin_Min, f_AutoZeroMin_Max, f_AutoZeroMin)
        Do_Weight_Resolution_Test(sender)
    End Sub

    Private Sub txtZeroMax_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtZeroMax.TextChanged
        Txt_box_Changed(sender, f_AutoZeroMax_Min, f_AutoZeroMax_Max, f_AutoZeroMax)
        Do_Weight_Resolution_Test(sender)
    End Sub

    ''' <summary>
    ''' Only a maximum strictly below the minimum is an error; equal values pass. On error the
    ''' sender is shown red on yellow, every box except the two zero boxes is disabled so those must
    ''' be fixed first, and saving is blocked. A correct order undoes none of this here.
    ''' </summary>
    Private Sub AutoTareSettingTest2(ByVal sender As Object)
        If Activated_form_Flag = False Then Exit Sub
        If Not IsNumeric2(txtZeroMax.Text) Then Exit Sub
        If Not IsNumeric2(txtZeroMin.Text) Then Exit Sub
        If Convert.ToSingle(txtZeroMax.Text) < Convert.ToSingle(txtZeroMin.Text) Then 'error
            lblErrMessage.Visible = True
            sender.ForeColor = System.Drawing.Color.Red
            sender.BackColor = System.Drawing.Color.Yellow
            lblErrMessage.Text = LbLZeroMin.Text & " must be less than " & LbLZeroMax.Text
            Do_txt_enabled(False)
            Me.txtZeroMin.Enabled = True
            Me.txtZeroMax.Enabled = True
            Do_btnSaveToBord_Enabled2(False)
        End If
    End Sub
    ''' <summary>
    ''' The check box switches the three auto-zero boxes on or off together and sets i_AutoZeroAct
    ''' to 1 or 0. That value is compared with txt_AutoZeroAct to mark the box as changed and to
    ''' enable or disable saving.
    ''' </summary>
    Private Sub chkAutoTareAct_Click2(ByVal sender As Object, ByVal e As System.EventArgs)
        If Activated_form_Flag = False Then Exit Sub
        If chkAutoZeroAct.CheckState = CheckState.Checked Then
            Me.txtZeroMin.Enabled = True
            Me.txtZeroMax.Enabled = True
            txtAutoZero_TimeLimit.Enabled = True
            i_AutoZeroAct = 1
        Else
            Me.txtZeroMin.Enabled = False
            Me.txtZeroMax.Enabled = False
            txtAutoZero_TimeLimit.Enabled = False
            i_AutoZeroAct = 0
        End If
        If i_AutoZeroAct <> txt_AutoZeroAct Then 'action is new
            sender.backcolor = System.Drawing.Color.LightGray
            Data1_are_changed_Flag = True
            Call Do_btnSaveToBord_Enabled2(True)
        Else
            Data1_are_changed_Flag = False
            ' The unqualified BackColor is the form's own colour.
            sender.backcolor = BackColor
            Do_btnSaveToBord_Enabled2(False)
        End If
    End Sub

    ''' <summary>
    ''' Card_Response is searched for the first seven characters of XXX_mode, so "Sort-mode" is
    ''' matched as "Sort-mo"; XXX_mode must be at least seven characters long. The mode sets
    ''' iMaxCounter, and a tenth of it becomes the pass budget: Wim-mode 6000 gives 600 passes,
    ''' Cow-mode 2300 gives 230, and a mode not listed keeps 1500, giving 150.
    ''' </summary>
    Private Function Exit_From_XXX_mode(ByVal Card_Response As String, ByVal XXX_mode As String) As Integer
        'returns 1 if the board has left XXX_mode
        '        3 if Card_Response does not contain XXX_mode
        '        0 if the board has not answered the exit within iRead_iter passes

        Dim iSleep1 As Integer = 800 'mS
        Dim iSleep2 As Integer = 200 'mS

        Dim iMaxCounter As Integer = 1500

        ' Only Wim-mode keeps this warning: Liw-mode clears it in the Select, and every other mode
        ' clears it at the match check.
        Dim sMsg As String = "--->   PLEASE MAKE SURE THAT INPUT #1 IS OFF!!!   <---"

        Dim iRead_iter As Integer = 150 'mS

        Dim sTestMsg As String = XXX_mode.Substring(0, 7)
        Dim sJustExit As String = "If you click 'No' this application will terminate."
        Dim sEnd1_or_Ignore0 As String = "If you click 'No' last action will be ignored."
        Dim sExit As String
        ' iEnd1_or_Ignore0 chooses the last sentence of the dialog.
        If iEnd1_or_Ignore0 = 1 Then
            sExit = sJustExit
        Else
            sExit = sEnd1_or_Ignore0
        End If
        Select Case XXX_mode
            Case "Cow-mode"
                iMaxCounter = 2300
                sMsg = ""
            Case "Wim-mode"
                iMaxCounter = 6000
            Case "CW-mode"
                sMsg = ""
                iMaxCounter = 6000
            Case "CHW-mode"
                sMsg = ""
                iMaxCounter = 6000
            Case "CAW-mode"
                sMsg = ""
                iMaxCounter = 6000
            Case "Fill-mode"
                iMaxCounter = 5000
                sMsg = ""
            Case "Liw-mode"
                iMaxCounter = 5000
                sMsg = ""
            Case "Catch-mode", "Sort-mode"
                sMsg = ""
                iMaxCounter = 6000
        End Select

        ' The Double result is converted to Integer, giving the pass counts above.
        iRead_iter = 0.1 * iMaxCounter

        If Card_Response.IndexOf(sTestMsg) > -1 Then

            If XXX_mode <> "Wim-mode" And XXX_mode <> "Liw-mode" Then
                sMsg = ""
            End If

            Dim sDLGmsg As String
            ' CHW-mode gets a restart notice instead and skips Show_Invalid_Version.
            If XXX_mode = "CHW-mode" Then
                sDLGmsg = "Please note:" & vbLf & vbCr
                sDLGmsg += "Running this application will restart the board. This will cause:" & vbLf & vbCr
                sDLGmsg += "* stop board's control for about half a minute" & vbLf & vbCr
                sDLGmsg += "* loose board's history (that is, the next item will be the first for the board)." & vbLf & vbCr
                sDLGmsg += "Do you confirm to proceed (otherwise the application will terminate)?" & vbLf & vbCr
            Else
                sDLGmsg = "Board is busy in " & XXX_mode & "." & vbLf & vbCr & "Do you want to exit from " & XXX_mode & "?" & vbCrLf & sMsg & vbCrLf & sExit
                Show_Invalid_Version("ELRELIO-WIM in " & XXX_mode)
            End If
            ' The default button is No, so pressing Enter leads to Do_End_Application.
            Dim response1 As DialogResult = MessageBox.Show(sDLGmsg, "Attention!!!", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
            Me.Refresh()

            If response1 = DialogResult.Yes Then 'Yes
                Dim iRead As Integer
                Dim s As String
                Try
                    Me.Refresh()
                    F_SEL_PRT.Refresh()
                    If SplashForm IsNot Nothing Then
                        SplashForm.ProgressBar1.Visible = True
                        ' The splash bar shows 4% before the handshake and 10% after it.
                        SplashForm.ProgressBar1.Value = 0.04 * SplashForm.ProgressBar1.Maximum
                    End If

                    m_CommPort.WriteCOM("t")
                    System.Threading.Thread.Sleep(200)

                    ' This keeps sending "x" until the reply holds "Exit from" or "ms=", for at
                    ' most iRead_iter passes; a board that never answers gives 0, as 'No' does.
                    ' Each unmatched pass takes about 800 + 150 + 200 = 1150 ms.
                    While (1)
                        iRead_iter -= 1
                        If iRead_iter < 0 Then Return 0
                        m_CommPort.WriteCOM("x")
                        ' Value is set before Maximum, so Maximum must already be at least 80, or
                        ' the assignment throws and the Catch path runs.
                        If A2D_WGT_Flag Then
                            lblErrMessage.Text = "Wait please!..."
                            lblErrMessage.Visible = True
                            ProgressBar1.Value = 80
                            ProgressBar1.Maximum = 100
                            ProgressBar1.Visible = True
                            Me.Refresh()
                        End If

                        System.Threading.Thread.Sleep(iSleep1)
                        iRead = m_CommPort.ReadCOM(50)
                        System.Threading.Thread.Sleep(150)
                        If iRead > 0 Then
                            s = m_CommPort.InputStreamString
                            If s.IndexOf("Exit from") >= 0 Or s.IndexOf("ms=") >= 0 Then
                                ' After a match it waits 1.2 s before clearing the wait message
                                ' and leaving the loop.
                                System.Threading.Thread.Sleep(1200)
                                lblErrMessage.Text = ""
                                lblErrMessage.Visible = False
                                ProgressBar1.Visible = False
                                Exit While
                            Else
                                System.Threading.Thread.Sleep(iSleep2)
                            End If
                        Else
                            System.Threading.Thread.Sleep(iSleep2)
                        End If
                    End While

                    If SplashForm IsNot Nothing Then
                        SplashForm.ProgressBar1.Visible = True
                        SplashForm.ProgressBar1.Value = 0.1 * SplashForm.ProgressBar1.Maximum
                    End If

                Catch exp As Exception
                    ' Any failure in the loop above reopens the port at the current rate and
                    ' repeats the same exit handshake within the passes left, returning 1 on a
                    ' match.
                    m_CommPort.Close()
                    ' Reopened at 8 data bits, no parity and one stop bit.
                    m_CommPort.Open(m_ELRELIOPort, iBaudRateCur, 8, COMport_DirectUSB.DataParity.Parity_None, COMport_DirectUSB.DataStopBit.StopBit_1, 4096)

                    ' OK, disable PC to controller commands
                    While (1)
                        iRead_iter -= 1
                        If iRead_iter < 0 Then Return 0
                        m_CommPort.WriteCOM("x")
                        System.Threading.Thread.Sleep(iSleep1)
                        Try
                            iRead = m_CommPort.ReadCOM(50)
                        Catch exp1 As Exception
                            ' A failed read counts as no reply.
                            iRead = 0
                            DoStop()
                        End Try
                        If iRead > 0 Then
                            s = m_CommPort.InputStreamString
                            If s.IndexOf("Exit from") >= 0 Or s.IndexOf("ms=") >= 0 Then
                                lblErrMessage.Text = ""
                                lblErrMessage.Visible = False
                                ProgressBar1.Visible = False
                                Return 1

                            Else
                                ' Each unmatched pass here adds 10 to ProgressBar1 while there is
                                ' room and takes about 800 + 200 = 1000 ms.
                                If ProgressBar1.Value + 10 < ProgressBar1.Maximum Then
                                    ProgressBar1.Value += 10
                                End If
                                System.Threading.Thread.Sleep(iSleep2)
                                Continue While

                            End If
                        Else
                            If ProgressBar1.Value + 10 < ProgressBar1.Maximum Then
                                ProgressBar1.Value += 10
                            End If
                            System.Threading.Thread.Sleep(iSleep2)
                            Continue While
                        End If
                    End While
                End Try

                F_SEL_PRT.Refresh()

                ' Reached only after the first loop has matched.
                Return 1
            Else
                Do_End_Application()

            End If

        Else
            ' A 3 lets Test_1st_Char go on to the next candidate mode.
            Return 3

        End If

    End Function

    ''' <summary>
    ''' Only the first character of Card_Response is used; the mode checks read sCard_version.
    ''' Returns 9 for ELRELIO-WIM, -9 for another "L" text, and -10 for a leading line feed or an
    ''' unmatched text. Returns -1 if reading the character fails, and otherwise the result of
    ''' Exit_From_XXX_mode.
    ''' </summary>
    Private Function Test_1st_Char(ByVal Card_Response As String) As Integer
        Dim iExitResult As Integer
        Dim sFirstChar As String

        If Card_Response.Length >= 1 Then
            Try
                sFirstChar = Card_Response.Substring(0, 1)
                If Asc(sFirstChar) = 10 Then
                    Return -10
                End If
            Catch exp As Exception
                Return -1

            End Try
        End If
        ' With an empty Card_Response, sFirstChar stays Nothing, matches no letter and goes to Case Else.
        ' sCard_version must be long enough for each Substring below (9 characters for "S" and
        ' "F", 10 for Case Else), or the call throws.
        Select Case sFirstChar
            Case "S"
                ' "Sort-mode…" gives the nine characters "Sort-mode", which holds "Sort-mo" and
                ' opens the dialog.
                iExitResult = Exit_From_XXX_mode(sCard_version.Substring(0, 9), "Sort-mode")

            Case "W"
                iExitResult = Exit_From_XXX_mode(sCard_version.Substring(0, 8), "Wim-mode")

            ' The C modes are tried in order, each only when the one before returned 3. For
            ' "CHW-mode…", Cow, CW and Catch return 3 and CHW matches.
            Case "C"
                iExitResult = Exit_From_XXX_mode(sCard_version.Substring(0, 8), "Cow-mode")
                If iExitResult = 3 Then
                    iExitResult = Exit_From_XXX_mode(sCard_version.Substring(0, 7), "CW-mode")
                    If iExitResult = 3 Then
                        iExitResult = Exit_From_XXX_mode(sCard_version.Substring(0, 7), "Catch-mode")
                        If iExitResult = 3 Then
                            iExitResult = Exit_From_XXX_mode(sCard_version.Substring(0, 7), "CHW-mode")
                            If iExitResult = 3 Then
                                iExitResult = Exit_From_XXX_mode(sCard_version.Substring(0, 7), "CAW-mode")
                            End If
                        End If
                    End If
                End If
            Case "F"
                iExitResult = Exit_From_XXX_mode(sCard_version.Substring(0, 9), "Fill-mode")

            Case "L", "E"
                ' Here sCard_version needs at least 11 characters. A text starting with "Liw" is
                ' handled as Liw-mode.
                If sCard_version.Substring(0, 11) = "ELRELIO-WIM" Then
                    iExitResult = 9
                ElseIf sCard_version.Substring(0, 3) = "Liw" Then
                    iExitResult = Exit_From_XXX_mode(sCard_version.Substring(0, 8), "Liw-mode")
                Else
                    iExitResult = -9
                End If
            Case Else
                ' A text with two leading characters before "Wim-mode" shows the message. End then
                ' stops the whole program, so no value is returned.
                If sCard_version.Substring(2, 8) = "Wim-mode" Then
                    MessageBox.Show("Board is busy in Wim-mode." & vbLf & vbCr & "The program will terminate.", "Attention!!!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    Return -10
                End If
                End


        End Select
        Return iExitResult

    End Function

    ''' <summary>
    ''' Handles fewer modes: W; C for Cow and then CW only; F; L. The Case Else ending is the same.
    ''' </summary>
    Private Function Test_1st_Char_old(ByVal Card_Response As String) As Integer
        Dim iExitResult As Integer
        Dim sFirstChar As String

        If Card_Response.Length >= 1 Then
            Try
                sFirstChar = Card_Response.Substring(0, 1)
                If Asc(sFirstChar) = 10 Then
                    Return -10
                End If
            Catch exp As Exception
                Return -1

            End Try
        End If
        Select Case sFirstChar
            Case "W"
                iExitResult = Exit_From_XXX_mode(sCard_version.Substring(0, 8), "Wim-mode")

            Case "C"
                iExitResult = Exit_From_XXX_mode(sCard_version.Substring(0, 8), "Cow-mode")
                If iExitResult = 3 Then
                    iExitResult = Exit_From_XXX_mode(sCard_version.Substring(0, 7), "CW-mode")
                End If
            Case "F"
                iExitResult = Exit_From_XXX_mode(sCard_version.Substring(0, 9), "Fill-mode")

            Case "L"
                If sCard_version.Substring(0, 8) = "ELRELIO-WIM" Then
                    iExitResult = 9
                Else
                    iExitResult = -9
                End If
            Case Else
                If sCard_version.Substring(2, 8) = "Wim-mode" Then
                    MessageBox.Show("Board is busy in Wim-mode." & vbLf & vbCr & "The program will terminate.", "Attention!!!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    Return -10
                End If
                End


        End Select
        Return iExitResult

    End Function

    ''' <summary>
    ''' Both bars are clamped at Maximum, and SplashForm's bar is hidden once it would pass Maximum. SplashForm
    ''' must be set here, unlike in Exit_From_XXX_mode, which checks it for Nothing.
    ''' </summary>
    Private Sub Add_Step_Show_ProgrBar(ByVal add_x As Integer)
        If F_SEL_PRT.ProgressBar1.Value + add_x > F_SEL_PRT.ProgressBar1.Maximum Then
            F_SEL_PRT.ProgressBar1.Value = F_SEL_PRT.ProgressBar1.Maximum
        Else
            F_SEL_PRT.ProgressBar1.Value += add_x
        End If
        If SplashForm.ProgressBar1.Value + add_x > SplashForm.ProgressBar1.Maximum Then
            SplashForm.ProgressBar1.Value = SplashForm.ProgressBar1.Maximum
            SplashForm.ProgressBar1.Visible = False
        Else
            SplashForm.ProgressBar1.Value += add_x
        End If
    End Sub

    ''' <summary>
    ''' The port number and the 115200 rate are stored before OpenPort is called. One read is made,
    ''' and True comes back only for a non-empty reply. A failed OpenPort, an empty reply, a timeout
    ''' or any other exception all end with False, because a function with no Return gives False.
    ''' </summary>
    Public Function Listen_Comm_Port(ByVal port As Integer, ByRef FirstELRELIO_WIM_response As String) As Boolean
        Try
            m_ELRELIOPort = port
            iBaudRateCur = 115200
            If OpenPort(port, iBaudRateCur) Then
                m_CommPort.Port = port
                m_CommPort.ReadCOM(50)
                System.Threading.Thread.Sleep(30)
                ' The out parameter is set even when the reply is empty.
                FirstELRELIO_WIM_response = m_CommPort.InputStreamString
                If FirstELRELIO_WIM_response <> "" Then
                    Listen_Comm_Port = True
                    Exit Function
                Else
                    Return False

                End If
            End If

        Catch exp As Exception
            If exp.Message = "Read Error: Timeout error" Then
                Return False
            End If
        End Try
    End Function

End Class
