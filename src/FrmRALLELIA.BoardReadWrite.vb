' Exchanges text commands with a weighing board over the serial port held in m_CommPort, and shows
' and edits the board's parameters on this form. Read_ELRELIO_WIM and Write_ELRELIO_WIM both call
' Get_Response_From_ELRELIO, which closes the port, reopens it for each exchange and closes it
' again before returning, so no caller holds the port open between commands. The save routines
' compare control values with stored values, write to the board, advance ProgressBar1 and then
' read the parameters back so the form shows what the board holds. Text box handlers and txt_Test
' check input ranges and lock or unlock the editable controls through Do_txt_enabled, while
' Timer1_Tick makes the error and weight labels blink.
Imports NineRays.Win.Widgets
Imports System.Data.SqlClient
Imports SDMan

Partial Public Class FrmRALLELIA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Closes the port and asks the user whether to quit, with the s text appended straight after
    ''' the prompt and No as the default button. Yes calls Do_End_Application; No waits, then
    ''' reopens the port with the current baud rate, 8 data bits, no parity and one stop bit.
    ''' </summary>
    Private Sub USBCommunicationTest(ByVal s As String)
        m_CommPort.Close()
        Dim r As DialogResult = MessageBox.Show( _
                            "No response from card. Check connection and: Click 'No' to retry or 'Yes' to terminate application" & s, _
                            "Attention!!!", MessageBoxButtons.YesNo, _
                            MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
        Refresh()

        If r = DialogResult.Yes Then
            Do_End_Application()
        Else

            ' Twenty passes of Delay(200), each followed by DoEvents, let the form keep repainting
            ' during the pause before the port is reopened.
            For k As Integer = 1 To 20
                Delay(200)
                Application.DoEvents()
            Next
            GlobalConsts.m_CommPort.Close()
            GlobalConsts.m_CommPort.Open(m_ELRELIOPort, GlobalConsts.iBaudRateCur, 8, _
                    COMport_DirectUSB.DataParity.Parity_None, _
                              COMport_DirectUSB.DataStopBit.StopBit_1, 4096)
        End If

    End Sub

    ''' <summary>
    ''' A reading of 8388408 or more shows csOverflow, and one of -8388408 or less shows
    ''' csUnderflow; anything between clears the label and resets Overflow_Flag. For example,
    ''' 8388500 shows the overflow text and hides DLED_CurWgt, while 0 hides the label and shows
    ''' DLED_CurWgt.
    ''' </summary>
    Private Sub Overflow_test(ByVal a2d As Integer)
        Overflow_Flag = True
        If a2d >= 8388408 Then
            LbLWeight.Text = csOverflow
        Else

            If a2d <= -8388408 Then
                LbLWeight.Text = csUnderflow
            Else
                LbLWeight.Text = ""
                Overflow_Flag = False
            End If
        End If
        If Overflow_Flag Then

        Else

        End If
        ' LbLWeight and DLED_CurWgt are always set to opposite visibility, so exactly one of them
        ' shows the weight state.
        LbLWeight.Visible = Overflow_Flag
        DLED_CurWgt.Visible = Not LbLWeight.Visible

        If bo_Analog_Output_Frm_is_Open Then

        End If
    End Sub

    ''' <summary>
    ''' Passing True clears Overflow_Flag, which hides LbLWeight and shows DLED_CurWgt; passing
    ''' False shows the label with whatever text it already holds.
    ''' </summary>
    Private Sub Do_Overflow_disable(ByVal FT As Boolean)
        Overflow_Flag = Not FT
        LbLWeight.Visible = Overflow_Flag
        DLED_CurWgt.Visible = Not LbLWeight.Visible
    End Sub

    ''' <summary>
    ''' Is_Default_Value is cleared first, so it can only be raised by the reads made here;
    ''' Read_Auto_Zero_Parameters is skipped when Flag_Virtual_ELRELIO is set.
    ''' </summary>
    Private Sub Read_Wim_Parameters()
        Is_Default_Value = False
        Dim ui As Integer = 10

        If Flag_Virtual_ELRELIO Then

        Else
            Read_Auto_Zero_Parameters()

        End If
        i_CowStartByReSet = txt_CowStartByReSet

        Do_mm_button_Enabled(btnSaveToBoard, False)

        Do_mm_button_Enabled(btnUnDoAllChanges, False)

        Do_txt_enabled(True)

        Do_mm_button_Enabled(btnSaveToBoard, False)

        Do_mm_button_Enabled(btnUnDoAllChanges, False)
        ' When a read has fallen back to default values, the user is told, and the save and undo
        ' buttons are enabled below so that those defaults can be written to the board.
        If Is_Default_Value Then
            lblErrMessage.Text = "Red parameters are set by default."
            lblErrMessage.Visible = True
        Else

        End If
        ' The earlier False calls leave both buttons disabled; this final call turns them on again
        ' only when Is_Default_Value ended True.
        Do_mm_button_Enabled(btnSaveToBoard, Is_Default_Value)

        Do_mm_button_Enabled(btnUnDoAllChanges, Is_Default_Value)


    End Sub


    ''' <summary>
    ''' Sends a read command until a reply that starts with the command ID arrives, then writes the
    ''' value into txtControl in sResponseFormat. On return, sResponse holds the extracted value
    ''' text, or whatever was last received if reading stopped early.
    ''' </summary>
    Public Sub Read_ELRELIO_WIM(ByVal R_command As String, ByRef txtControl As Control, _
                             ByVal sResponseFormat As String, ByRef sResponse As String, _
                                                ByVal defaultValue As String)
        Dim p1 As Integer
        Dim p2 As Integer
        Dim i As Integer
        Dim j As Integer
        Dim ii As Integer

        Dim ELRELIO_Command_ID As String
        sResponse = ""

        ' The command ID is the text between the first character and the first CR. "R23" + CR
        ' gives "23"; IDs from 10 up use their full length as j, and smaller IDs use j = 1.
        Dim i_Pos As Integer = R_command.IndexOf(vbCr)
        If i_Pos >= 0 Then
            ELRELIO_Command_ID = R_command.Substring(1, i_Pos - 1)
        End If
        ' CInt requires the ID to be numeric. For example, "123" gives j = 3.
        If CInt(ELRELIO_Command_ID) >= 10 Then
            j = 2
            j = ELRELIO_Command_ID.Length

        Else
            j = 1
        End If

        Do

            sResponse = ""
            ' The expected reply length is 25 plus the ID length. A False return means the
            ' port could not be opened, and reading stops.
            If Not Get_Response_From_ELRELIO(R_command, 25 + j, sResponse) Then Exit Do
            p1 = sResponse.Length


            ' Replies must start with the command ID and hold a CR after it. The value lies
            ' between the character after the ID and the last CR: for "23" + CR + "150" + CR,
            ' j = 2 and p2 = 6, so Substring(3, 3) gives "150". A short or empty reply is retried.
            If sResponse.Length > j AndAlso sResponse.Substring(0, j) = ELRELIO_Command_ID AndAlso sResponse.LastIndexOf(vbCr) > j Then

                p2 = sResponse.LastIndexOf(vbCr)
                sResponse = sResponse.Substring(j + 1, p2 - 1 - j)

                ' A point after the first character is swapped for the local decimal symbol,
                ' because Convert.ToSingle parses by the current culture; "1.5" becomes "1,5" when
                ' DecSym is ",".
                If sResponse.IndexOf(".") > 0 Then
                    If DecSym <> "." Then sResponse = sResponse.Replace(".", DecSym)
                End If
                Try
                    ' The value is parsed and then reformatted, so "150" with format "0.0" is
                    ' shown as "150.0". The black-on-white colours undo any error colouring left
                    ' on the control, and the progress bar then steps by 5.
                    txtControl.Text = Convert.ToSingle(sResponse).ToString(sResponseFormat)
                    txtControl.ForeColor = Color.Black
                    txtControl.BackColor = Color.White
                    Add_Step_Show_ProgrBar(5)
                Catch ex As Exception
                    ' When the value does not parse, Do_defaultValue fills the control with
                    ' defaultValue. The loop ends after this in either case, so a badly formatted
                    ' value is not retried.
                    Do_defaultValue(txtControl, defaultValue)
                End Try
                Exit Do
            Else
                ' On an ID mismatch the loop waits 100 ms and sends the same command again. A
                ' reply containing "Cow" stops reading with a message; i counts the mismatches.
                Threading.Thread.Sleep(100)
                Application.DoEvents()
                ii = sResponse.IndexOf("Cow")
                If ii >= 0 Then
                    MessageBox.Show("Card is buzy in Cow-mode", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                Else
                    i = i + 1
                End If


                ' After ten mismatches, it tries to leave Wim-mode and then Cow-mode through
                ' Exit_From_XXX_mode. A result of 1 sends the command again, 0 ends the
                ' application, and any other result goes on to the next attempt. i is not reset,
                ' so a further mismatch after Continue Do comes straight back here.
                If i >= 10 Then

                    ii = Exit_From_XXX_mode(sResponse, "Wim-mode")
                    If ii = 1 Then
                        Continue Do
                    ElseIf ii = 0 Then
                        Do_End_Application()
                    Else
                        ii = Exit_From_XXX_mode(sResponse, "Cow-mode")
                        If ii = 1 Then
                            Continue Do
                        ElseIf ii = 0 Then
                            Do_End_Application()
                        End If
                    End If

                    ' Reached when neither exit attempt returned 1. Reading then stops with a
                    ' message, and txtControl keeps its old text.
                    MessageBox.Show("Error reading", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

            End If
        Loop

    End Sub

    ''' <summary>
    ''' Reopens the port, sends the command's first character, then the rest of the command 13 ms
    ''' later, waits 20 ms and reads ResponseLength characters. It returns True once the port has
    ''' opened and the exchange has run, even when the read itself failed. In that case
    ''' ResponseString holds whatever InputStreamString yields. It returns False when opening or
    ''' writing throws, and the outer handler also clears ResponseString.
    ''' </summary>
    Public Function Get_Response_From_ELRELIO(ByVal CommandString As String, _
                             ByVal ResponseLength As Integer, _
                             ByRef ResponseString As String) As Boolean


        Try

            GlobalConsts.m_CommPort.Close()

            A2D_WGT_Flag = True
            GlobalConsts.m_CommPort.Open(m_ELRELIOPort, GlobalConsts.iBaudRateCur, 8, _
                  COMport_DirectUSB.DataParity.Parity_None, _
                  COMport_DirectUSB.DataStopBit.StopBit_1, 4096)


            Dim timerval As Long = 0
            Dim iCounterErrors As Integer = 0

            Try
                Do
                    iCounterErrors = iCounterErrors + 1

                    ' The first character goes out on its own, doubled while iActivateNewAddress
                    ' is positive, and the rest of the command follows after a 13 ms pause.
                    Dim szChar As String = CommandString.Substring(0, 1)
                    If iActivateNewAddress > 0 Then
                        m_CommPort.WriteCOM(szChar & szChar)
                    Else
                        m_CommPort.WriteCOM(szChar)
                    End If
                    Dim sw As String = CommandString.Substring(1)
                    Threading.Thread.Sleep(13)
                    m_CommPort.WriteCOM(sw)



                    Application.DoEvents()
                    Threading.Thread.Sleep(20)

                    Try
                        m_CommPort.ReadCOM(ResponseLength)
                        Exit Do

                    Catch ex As Exception

                        ' Timeouts are recognised by matching the exception message exactly.
                        ' iCounterErrors is already 1 on the first pass, so passes 1 to 4 may time
                        ' out and retry, and the fifth timeout ends the loop: at most five sends
                        ' in all. Any other read error ends the loop at once.
                        If ex.Message = "Read Error: Timeout error" Then
                            If iCounterErrors < 5 Then
                                Continue Do
                            End If
                        Else

                        End If
                        Exit Do
                    End Try
                Loop


                Try
                    ' The input stream is read whether or not ReadCOM succeeded. If reading it
                    ' throws, ResponseString keeps the value the caller passed in.
                    ResponseString = m_CommPort.InputStreamString
                Catch ex As Exception

                End Try

                ' The port is closed before every return, so the next exchange starts from a fresh
                ' Open.
                m_CommPort.Close()
                Return True

            Catch ex As Exception

                m_CommPort.Close()
                Return False
            End Try
        Catch
            ResponseString = ""
            m_CommPort.Close()
            Return False
        End Try


    End Function

    ''' <summary>
    ''' This sends the whole command in one write and logs every error. Otherwise it matches
    ''' Get_Response_From_ELRELIO.
    ''' </summary>
    Public Function Get_Response_From_ELRELIO_OLD(ByVal CommandString As String, _
                             ByVal ResponseLength As Integer, _
                             ByRef ResponseString As String) As Boolean
        Dim sErrMsg As String
        Dim s_ModuleName_Sub_Name As String
        s_ModuleName_Sub_Name = "Get_Response_From_ELRELIO"
        sErrMsg = ""

        Try

            m_CommPort.Close()

            A2D_WGT_Flag = True
            m_CommPort.Open(m_ELRELIOPort, GlobalConsts.iBaudRateCur, 8, _
                  COMport_DirectUSB.DataParity.Parity_None, _
                  COMport_DirectUSB.DataStopBit.StopBit_1, 4096)

            Dim timerval As Long = 0
            Dim iCounterErrors As Integer = 0

            Try
                Do
                    iCounterErrors = iCounterErrors + 1


                    m_CommPort.WriteCOM(CommandString)

                    Application.DoEvents()
                    Threading.Thread.Sleep(20)


                    Try
                        m_CommPort.ReadCOM(ResponseLength)
                        Exit Do

                    Catch ex As Exception

                        If ex.Message = "Read Error: Timeout error" Then
                            If iCounterErrors < 5 Then
                                Continue Do
                            End If

                        Else

                        End If

                        ' A timeout before the fifth send continues the loop before this point, so
                        ' only the final failure is logged. The log line is sModule, the fixed
                        ' name and the exception message.
                        sErrMsg = ex.Message
                        Add_to_ErrorLogFileName(sModule & " " & s_ModuleName_Sub_Name & " " & sErrMsg)


                        Exit Do
                    End Try
                Loop


                Try
                    ResponseString = m_CommPort.InputStreamString
                Catch ex As Exception
                    sErrMsg = ex.Message
                    Add_to_ErrorLogFileName(sModule & " " & s_ModuleName_Sub_Name & " " & sErrMsg)

                End Try

                m_CommPort.Close()
                Return True

            Catch ex As Exception

                sErrMsg = ex.Message
                Add_to_ErrorLogFileName(sModule & " " & s_ModuleName_Sub_Name & " " & sErrMsg)
                m_CommPort.Close()
                Return False
            End Try
        Catch ex As Exception
            ResponseString = ""
            m_CommPort.Close()

            sErrMsg = ex.Message
            Add_to_ErrorLogFileName(sModule & " " & s_ModuleName_Sub_Name & " " & sErrMsg)

            Return False
        End Try


    End Function

    ''' <summary>
    ''' Range-checks the new text against iFilter1Min and iFilter1Max with iFilter1 as the stored
    ''' value, then applies the whole-number time test. The decimator and second-filter handlers
    ''' below work the same way with their own limits.
    ''' </summary>
    Private Sub txtFilter1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFilter1.TextChanged
        Txt_box_Changed(sender, iFilter1Min, iFilter1Max, iFilter1)
        Do_TimeFormat_ms_Test(sender, "0")

    End Sub

    Private Sub AdvancedLevel2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        MouseDown_True__Up_False_Flag = True
    End Sub

    ''' <summary>
    ''' The progress bar runs from 0 to 30 and starts at 10. Slots 31 to 38 of iTime_SavetoBoard
    ''' record tick counts at each stage, so the time spent between steps can be compared.
    ''' </summary>
    Private Sub SaveToBoard_WIM_Parameters()
        Dim i32_ParaNew As Integer
        Dim i32_ParaValue As Integer
        Dim sResponse As String

        iTime_SavetoBoard(31) = GlobalConsts.GetTickCount
        Do_btnSaveToBord_Enabled2(False)
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = 30
        ProgressBar1.Visible = True
        ProgressBar1.Value = 0

        ProgressBar_max = ProgressBar1.Maximum

        ProgressBar1.Value = 10
        i32_ParaValue = i_WIM_PARAM40_D
        i32_ParaNew = Get_Param40()
        iTime_SavetoBoard(32) = GlobalConsts.GetTickCount

        i32_ParaValue = txt_AutoZeroAct
        ' Checkbox states map to 1 or 0 and are compared with the stored value; a write is sent
        ' only when they differ, followed by a pause of iProgressBAR_Save_Delay.
        If chkAutoZeroAct.CheckState = CheckState.Checked Then
            i32_ParaNew = 1
        Else
            i32_ParaNew = 0
        End If
        iTime_SavetoBoard(33) = GlobalConsts.GetTickCount
        If i32_ParaNew <> i32_ParaValue Then
            ' The command is the constant, then "1" or "0", then CR. Write_ELRELIO_WIM splits it
            ' at the first CR into the ID part and the value part, and LBLWork receives the value
            ' the board sends back.
            Write_ELRELIO_WIM(cW_WIM_AUTOZERO_WGT_ACT_N & i32_ParaNew.ToString("0") & vbCr, LBLWork, "0", sResponse)
            Threading.Thread.Sleep(iProgressBAR_Save_Delay)
        End If

        i32_ParaValue = CInt(f_CowModeStartsByReset)

        ' After the helper saves the address, Read_RS_485_address reads it back from the board.
        If_i32Param_is_New_Then_Save_to_Board(txtRS485address, _
                                        i_RS485_address, cW_RS485_address, ProgressBar1)
        iTime_SavetoBoard(34) = GlobalConsts.GetTickCount
        Read_RS_485_address()


        i32_ParaValue = txt_With_PC

        If ChkWithPC.CheckState = CheckState.Checked Then
            i32_ParaNew = 1
        Else
            i32_ParaNew = 0
        End If
        iTime_SavetoBoard(35) = GlobalConsts.GetTickCount
        If i32_ParaNew <> i32_ParaValue Then

            ' Same compare-then-write pattern as the auto-zero flag, with the literal command
            ' "W1039" followed by the value and CR.
            Write_ELRELIO_WIM("W1039" & vbCr & i32_ParaNew.ToString("0") & vbCr, LBLWork, "0", sResponse)
            Threading.Thread.Sleep(iProgressBAR_Save_Delay)
        End If
        iTime_SavetoBoard(36) = GlobalConsts.GetTickCount


        If_fParam_is_New_Then_Save_to_Board(txtAutoZero_TimeLimit, _
                        i_AutoZero_TimeLimit, cW_WIM_AUTOZERO_TIME_SEC_N, ProgressBar1)

        If_fParam_is_New_Then_Save_to_Board(txtZeroMin, f_AutoZeroMin, cW_WIM_AUTOZERO_WGT_LO_N, ProgressBar1)

        If_fParam_is_New_Then_Save_to_Board(txtZeroMax, f_AutoZeroMax, cW_WIM_AUTOZERO_WGT_UP_N, ProgressBar1)

        ' A bar still at 0 shows the error text; otherwise the bar is filled to Maximum before it
        ' is hidden.
        If ProgressBar1.Value = 0 Then
            lblErrMessage.Text = "???????"
            lblErrMessage.Visible = True

        Else
            ProgressBar1.Value = ProgressBar1.Maximum
        End If
        iTime_SavetoBoard(37) = GlobalConsts.GetTickCount
        ' Reading back refreshes the form from the board and resets the save and undo buttons from
        ' Is_Default_Value.
        Read_Wim_Parameters()
        ProgressBar1.Visible = False
        Do_btnSaveToBord_Enabled2(False)
        Me.Enabled = True
        iTime_SavetoBoard(38) = GlobalConsts.GetTickCount
    End Sub

    ''' <summary>
    ''' Saves the two filters and the decimator with commands W23, W24 and W25. After each save, the
    ''' box text is compared with the integer's ToString form, and any difference, for example "08"
    ''' against 8, sets Flag_Board_must_to_do_Reset. Nothing here clears that flag.
    ''' </summary>
    Private Sub SaveToBoard_Filters()


        Do_btnSaveToBord_Enabled2(False)

        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = 30
        ProgressBar1.Visible = True
        ProgressBar1.Value = 0

        If_i32Param_is_New_Then_Save_to_Board(txtFilter1, iFilter1, "W23" & vbCr, ProgressBar1)
        If txtFilter1.Text <> iFilter1.ToString Then Flag_Board_must_to_do_Reset = True

        If_i32Param_is_New_Then_Save_to_Board(txtFilter2, iFilter2, "W24" & vbCr, ProgressBar1)
        If_i32Param_is_New_Then_Save_to_Board(txtDecimator, iDecimator, "W25" & vbCr, ProgressBar1)
        If txtFilter2.Text <> iFilter2.ToString Then Flag_Board_must_to_do_Reset = True
        If txtDecimator.Text <> iDecimator.ToString Then Flag_Board_must_to_do_Reset = True
    End Sub

    ''' <summary>
    ''' Runs the filter, WIM and CHW saves in that order, rereading the filters straight after they
    ''' are saved. It then sends "x", and, if a filter change asked for a reset, sends "S" and
    ''' reopens and reads the board. Finally it rereads CHW and material data and rebuilds whichever
    ''' tab is selected. Slots 2 to 10 of iTime_SavetoBoard time each stage.
    ''' </summary>
    Private Sub SaveToBoard_All_Parameters()
        iTime_SavetoBoard(2) = GlobalConsts.GetTickCount

        SaveToBoard_Filters()
        Read_Filters_Parameters()
        iTime_SavetoBoard(3) = GlobalConsts.GetTickCount


        SaveToBoard_WIM_Parameters()

        iTime_SavetoBoard(4) = GlobalConsts.GetTickCount
        SaveToBoard_CHW_Parameters()
        iTime_SavetoBoard(5) = GlobalConsts.GetTickCount
        Dim sValue As String = ""
        GlobalConsts.Do_High_Speed_ELRELIO_WIM_Command("x", sValue)
        iTime_SavetoBoard(6) = GlobalConsts.GetTickCount
        If Flag_Board_must_to_do_Reset Then

            GlobalConsts.Do_High_Speed_ELRELIO_WIM_Command("S", sValue)
            sValue = ""
            Open_AND_Read_ELRELIO_WIM(sValue)
        End If
        ' Waits 1000 ms before reading the parameters back.
        Delay(1000)
        iTime_SavetoBoard(7) = GlobalConsts.GetTickCount
        Read_CHW_Parameters()
        Read_Material_name()

        iTime_SavetoBoard(8) = GlobalConsts.GetTickCount
        Init_CHW_Interface()
        iTime_SavetoBoard(9) = GlobalConsts.GetTickCount
        If SelectedTab_Text = cTabNameGeneral Then
            Init_Tab_General_Interface()

        ElseIf SelectedTab_Text = cTabNameOperatorParameters Then
            Init_Tab_OperatorParameters()
        End If

        If ProgressBar1.Value = 0 Then
            lblErrMessage.Text = "???????"
            lblErrMessage.Visible = True
        Else
            ProgressBar1.Value = ProgressBar1.Maximum
        End If
        ProgressBar1.Visible = False
        Do_btnSaveToBord_Enabled2(False)
        iTime_SavetoBoard(10) = GlobalConsts.GetTickCount
    End Sub

    ''' <summary>
    ''' Writes in two exchanges: first the part up to and including the first CR, whose reply should
    ''' echo the ID, then the value part. The text between the echoed ID and "OK" in the reply is
    ''' put into txtControl. Every exception is swallowed, so a failed write leaves the control
    ''' unchanged.
    ''' </summary>
    Public Sub Write_ELRELIO_WIM(ByVal W_command As String, ByVal txtControl As Control, _
                              ByVal sResponseFormat As String, ByRef sResponse As String)

        Dim i_Pos As Integer
        Dim j As Integer
        Dim W_command_ID As String
        Dim W_cmd As String
        Dim W_command_2 As String
        Dim iCounterErrors As Integer = 0
        Dim sRes As String
        Dim i_Len_W_command As Integer
        Try


            i_Pos = W_command.IndexOf(vbCr)


            If i_Pos >= 1 Then
                ' For "W23" + CR + "5" + CR, i_Pos is 3, the ID is "23", W_cmd is "W23" + CR and
                ' W_command_2 is "5" + CR. The expected length is then 6 + 1 = 7.
                W_command_ID = W_command.Substring(1, i_Pos - 1)
                W_cmd = W_command.Substring(0, i_Pos + 1)
                W_command_2 = (W_command.Substring(i_Pos + 1))
            End If

            i_Len_W_command = W_command.Length + 1
            Do
                If Get_Response_From_ELRELIO(W_cmd, i_Len_W_command, sResponse) Then
                    i_Pos = sResponse.IndexOf(vbCr)


                    ' A reply with no CR after its first character is retried, up to five tries in
                    ' all; after that, the raw reply is compared with the ID.
                    If i_Pos >= 1 Then
                        sResponse = sResponse.Substring(0, i_Pos)

                    Else
                        iCounterErrors = iCounterErrors + 1
                        If iCounterErrors < 5 Then
                            Continue Do
                        End If
                    End If


                    ' When the echo matches, W_cmd is cut down to the bare ID, for example "23",
                    ' which becomes the prefix of the combined reply below.
                    If sResponse = W_command_ID Then
                        W_cmd = sResponse

                    Else

                    End If

                End If
                Exit Do
            Loop

            If DecSym <> "." Then

                ' The board expects "." as the decimal point, so the local symbol is converted
                ' back. A symbol in the very first position is not found by the > 0 test and is
                ' left as it is.
                If W_command_2.IndexOf(DecSym) > 0 Then

                    W_command_2 = W_command_2.Replace(DecSym, ".")

                End If
            End If

            If Get_Response_From_ELRELIO(W_command_2, i_Len_W_command, sResponse) Then


            End If
            sResponse = W_cmd & vbCr & sResponse
            sRes = sResponse
            i_Pos = sResponse.Length
            j = W_command_ID.Length

            ' For a combined reply of "23" + CR + "5" + CR + "OK", "OK" is at 5 and j is 2, so
            ' Substring(3, 1) gives "5". Non-numeric text is shown as it stands.
            i_Pos = sRes.IndexOf("OK")

            If i_Pos > 2 Then
                sRes = sRes.Substring(j + 1, i_Pos - j - 2)
                If IsNumeric2(sRes) Then
                    txtControl.Text = Convert.ToSingle(sRes).ToString(sResponseFormat)
                Else
                    txtControl.Text = sRes
                End If
            End If
            ' Each write adds 10, but only while the result stays within Maximum, so with a
            ' maximum of 30 the bar never goes past 30.
            If ProgressBar1.Value + 10 <= ProgressBar1.Maximum Then

                ProgressBar1.Value = ProgressBar1.Value + 10

            End If

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Passes the cancel event arguments to FrmELRELIO_Closing, which can therefore keep the form
    ''' open.
    ''' </summary>
    Private Sub FrmELRELIO_WIM_FILTERS_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        FrmELRELIO_Closing(e)

    End Sub

    ''' <summary>
    ''' Returns True only when the user answers Yes; No is the default button, so pressing Enter
    ''' keeps the application running.
    ''' </summary>
    Private Function WarningBeforeExit_old() As Boolean

        Dim r As DialogResult = MessageBox.Show( _
                            sAreUsureUwant2ExitFromLCW, _
                            "Attention!!!", MessageBoxButtons.YesNo, _
                            MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
        Refresh()

        If r = DialogResult.Yes Then
            WarningBeforeExit_old = True

        Else
            WarningBeforeExit_old = False

        End If

    End Function
    ''' <summary>
    ''' Accepts the box text only when it is numeric and lies within [min, max]; a valid value
    ''' restores normal colours and unlocks the controls. Any "e" or "E" is rejected first, so
    ''' exponent forms such as "1e3" never pass. Whole-number bounds are shown without decimals: 10
    ''' becomes "10", while 0.5 goes through CStr.
    ''' </summary>
    Private Function txt_Test(ByVal txtBox As TextBox, ByVal min As Single, ByVal max As Single) As Boolean

        Try
            Dim i1, i2 As Short
            Dim smax, smin As String
            If min = Int(min) Then
                smin = min.ToString("0")
            Else
                smin = CStr(min)

            End If
            If max = Int(max) Then
                smax = max.ToString("0")
            Else
                smax = CStr(max)
            End If

            i1 = CShort(txtBox.Text.IndexOf("e"))
            i2 = CShort(txtBox.Text.IndexOf("E"))

            If i1 >= 0 Or i2 >= 0 Then
                txtBox.ForeColor = Color.Red
                lblErrMessage.Visible = True
                lblErrMessage.Text = "Invalid Data"
                txtBox.BackColor = Color.Yellow
                Do_txt_enabled(False)

                Return False
            End If


            If IsNumeric2(txtBox.Text) Then
                Dim fp As Single = Convert.ToSingle(txtBox.Text)

                If fp >= min And fp <= max Then


                    txtBox.ForeColor = Color.Black
                    txtBox.BackColor = Color.White
                    lblErrMessage.Text = ""
                    lblErrMessage.Visible = False
                    Do_txt_enabled(True)
                    Restore_Forecolor_4_textbox()
                    toolTip1.SetToolTip(txtBox, lblErrMessage.Text)
                    Return True
                Else

                    lblErrMessage.Visible = True
                    txtBox.ForeColor = Color.Red
                    txtBox.BackColor = Color.Yellow
                    lblErrMessage.Text = "Value out of range [" & smin & ", " & smax & " ]"
                    toolTip1.SetToolTip(txtBox, lblErrMessage.Text)
                    ' Out-of-range input locks the three filter boxes directly as well as through
                    ' Do_txt_enabled, leaving the failing box as the only place to fix the value.
                    txtFilter1.Enabled = False
                    txtFilter2.Enabled = False
                    txtDecimator.Enabled = False
                    Do_txt_enabled(False)
                    ' Values above 1,000,000 are cut by one digit with integer division, so
                    ' 1234567 becomes "123456". Setting Text raises TextChanged on the box again.
                    If fp > 1000000.0F Then txtBox.Text = CStr(CLng(fp) \ 10)
                    Return False
                End If
            Else


                txtBox.ForeColor = Color.Red
                lblErrMessage.Visible = True
                lblErrMessage.Text = "Invalid Data"
                txtBox.BackColor = Color.Yellow
                Do_txt_enabled(False)

                Return False
            End If

        Catch
            ' Any exception, such as a failed conversion, returns False without changing colours
            ' or the message.
            Return False

        End Try
    End Function

    Private Sub txtDecimator_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDecimator.TextChanged
        Txt_box_Changed(sender, iDecimatorMin, iDecimatorMax, iDecimator)
        Do_TimeFormat_ms_Test(sender, "0")
    End Sub

    Private Sub txtFilter2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFilter2.TextChanged
        Txt_box_Changed(sender, iFilter2Min, iFilter2Max, iFilter2)
        Do_TimeFormat_ms_Test(sender, "0")
    End Sub


    ''' <summary>
    ''' The counter wraps from 30000 back to 0. While an error is shown, every 20th tick turns it
    ''' bold italic and red, and other multiples of 10 turn it regular and green; 20 gives red and
    ''' 30 gives green.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Timer_counter = Timer_counter + 1
        If Timer_counter > 30000 Then Timer_counter = 0

        If lblErrMessage.Visible Then
            ShowLBLErrorMessage(GlobalConsts.ErrorHiControl)
            ShowLBLErrorMessage(GlobalConsts.ErrorLoControl)
            If lblErrMessage.Text = "Data not changed" Or lblErrMessage.Text.IndexOf("Setpoint") >= 0 Then
                ' "Data not changed" and setpoint messages clear once the counter passes 50.
                If Timer_counter > 50 Then
                    lblErrMessage.Text = ""
                    lblErrMessage.Visible = False
                    GrCurrentSetpoint.BackColor = GrCurWeight.BackColor
                End If
            Else

            End If

            If Timer_counter Mod 20 = 0 Then
                LbLWeight.Font = New Font("Arial", 14.25F, FontStyle.Bold Or FontStyle.Italic, GraphicsUnit.Point, CType(0, Byte))
                lblErrMessage.ForeColor = Color.Red

            ElseIf Timer_counter Mod 10 = 0 Then

                LbLWeight.Font = New Font("Arial", 14.25F, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                lblErrMessage.ForeColor = Color.Green
            End If
        Else

        End If
        ' The overflow label turns red on multiples of 10 and green on the other multiples of 5,
        ' so its colour changes every 5 ticks.
        If LbLWeight.Visible Then
            If (Timer_counter Mod 10 = 0) Then
                LbLWeight.ForeColor = Color.Red
            ElseIf (Timer_counter Mod 5 = 0) Then
                LbLWeight.ForeColor = Color.Green

            End If

        Else

        End If
        Show_Info_Message(LbLOperator_parameters_Info)

        Show_Info_Message(LbLGeneralInfo)

    End Sub

    ''' <summary>
    ''' Locks or unlocks the editable controls together. The auto-zero limit and time boxes stay
    ''' disabled whenever chkAutoZeroAct is unchecked, whatever FT is, while the checkbox itself
    ''' follows FT so that it can be switched back on.
    ''' </summary>
    Public Sub Do_txt_enabled(ByVal FT As Boolean)
        txtFilter1.Enabled = FT
        txtFilter2.Enabled = FT
        txtDecimator.Enabled = FT
        Do_Txt_Enable_coll(FT)
        ChkGetResultsimmediately.Enabled = FT

        If chkAutoZeroAct.CheckState = CheckState.Unchecked Then
            txtZeroMin.Enabled = False
            txtZeroMax.Enabled = False
            txtAutoZero_TimeLimit.Enabled = False
        Else
            txtZeroMin.Enabled = FT
            txtZeroMax.Enabled = FT
            txtAutoZero_TimeLimit.Enabled = FT
        End If
        txtRS485address.Enabled = FT
        ChkWithPC.Enabled = FT
        chkAutoZeroAct.Enabled = FT

    End Sub

End Class
