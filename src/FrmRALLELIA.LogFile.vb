' Collects per-item weights while logging is switched on, and writes them to a text report with
' summary counts, settings and one numbered line per item. Logging also saves the correction
' factor to the board, checks the board version string, sets tooltips and shows or hides panels.
' LogStart____Click raises SaveToLog_Flag and resets the shared LogArr_Wgt and LogArrIndex.
' Do_Details_For_Log_File then appends one weight per call from slot 1 upward. CreateLogFile reads
' that array and first calls SelectFileNameForSave, which must run before the final copy because
' it sets LastPath and AutoFileName. VB6iFormat and VB6_f_Format pad the numbers so the report
' columns line up.
Option Strict Off
Option Explicit On

Imports NineRays.Win.Widgets


Partial Public Class FrmRALLELIA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Attaches hover help to the setpoint, limit, reject, output timing, sensor, summary and
    ''' auto-zero controls, and to the error code label.
    ''' </summary>
    Private Sub Init_toolTips()
        Dim bSaveToLog As Boolean = False
        '=============================================================================
        Me.toolTip1.SetToolTip(RB_SP1_is_Active, "Setpoint #1")
        Me.toolTip1.SetToolTip(RB_SP2_is_Active, "Setpoint #2")
        Me.toolTip1.SetToolTip(RB_SP3_is_Active, "Setpoint #3")
        '=============================================================================
        Me.toolTip1.SetToolTip(txtMinWgtLimit_P, "Low Limit %: The lowest valid limit for a setpoint")
        Me.toolTip1.SetToolTip(txtMaxWgtLimit_P, "High Limit %: The highest valid limit for a setpoint")
        '=============================================================================
        Me.toolTip1.SetToolTip(RBOneReject, "One Reject: Output1 rejects both under-weight & over-weight")
        Me.toolTip1.SetToolTip(RBTwoReject, "Two rejects: Output1 rejects under-weight, Output3 rejects over-weight")
        '=============================================================================
        Me.toolTip1.SetToolTip(RBNormalyOpen, csNormallyOpen)
        Me.toolTip1.SetToolTip(RBNormalyClose, csNormallyClose)
        '=============================================================================
        Me.toolTip1.SetToolTip(txtUnderWgtDelay, "Delay: The time between START leaving the scale and turning the output 'on'")
        Me.toolTip1.SetToolTip(txtOverWgtDelay, "Delay: The time between START leaving the scale and turning the output 'on'")
        Me.toolTip1.SetToolTip(txtNormalWgtDelay, "Delay: The time between START leaving the scale and turning the output 'on'")

        Me.toolTip1.SetToolTip(txtUnderWgtDuration, "Duration: The time that the output should be 'on'")
        Me.toolTip1.SetToolTip(txtOverWgtDuration, "Duration: The time that the output should be 'on'")
        Me.toolTip1.SetToolTip(txtNormalWgtDuration, "Duration: The time that the output should be 'on'")
        '=============================================================================
        Me.toolTip1.SetToolTip(txtOnScaleTime, "On Scale: How much time ONE item is COMPLETELY on the scale")
        Me.toolTip1.SetToolTip(txtPreSensorIgnoreTime, "Time to ignore readings before the ‘on sensor’ indication")
        Me.toolTip1.SetToolTip(txtSensorTimeout, "Sensor Timeout: The maximal permissible interval that the 'On Sensor' indication (input #4) may be ‘on’")
        '=============================================================================
        Me.toolTip1.SetToolTip(txtVolumeItems, "Volume: How many items included in the Last Summary box")
        Me.toolTip1.SetToolTip(TxtFailLimit, "Fail Limit: The maximal permissible % of failures in the Last Summary box")
        '=============================================================================
        '=============================================================================
        Me.toolTip1.SetToolTip(txtCorrectionFactor, "Correction Factor: The ratio between STATIC weight and DYNAMIC weight")
        Me.toolTip1.SetToolTip(txtZeroMax, "The maximum weight where the 'Auto Zero' operation is enabled")
        Me.toolTip1.SetToolTip(txtZeroMin, "The minimum weight where the 'Auto Zero' operation is enabled")
        Me.toolTip1.SetToolTip(txtAutoZero_TimeLimit, "The time interval after which the 'Auto Zero' operation will be applied (if the weight was within limits)")
        '=============================================================================
        Me.toolTip1.SetToolTip(LbLErrorCode, "Click to display Error Info")

    End Sub
    ''' <summary>
    ''' Meant to be called repeatedly as Timer_counter advances. At multiples of 8 the label moves 1
    ''' px right and turns red. At other multiples of 4 it moves 1 px left and turns green, so 8,
    ''' 12, 16 give right, left, right. All other counter values, and a hidden label, leave it
    ''' unchanged.
    ''' </summary>
    Public Sub Show_Info_Message(ByVal LbLInfo As System.Windows.Forms.Label)
        If LbLInfo.Visible Then
            If (Timer_counter Mod 8) = 0 Then
                LbLInfo.Left = LbLInfo.Left + 1
                LbLInfo.ForeColor = Color.Red
            ElseIf (Timer_counter Mod 4) = 0 Then
                LbLInfo.Left = LbLInfo.Left - 1
                LbLInfo.ForeColor = Color.Green
            End If
        End If
    End Sub

    Public Sub Valid_Version_Test(ByVal sValid_Version As String)
        Dim iPos As Integer = sValid_Version.IndexOf("CHW-mode")
        Dim sBoard_Version As String = sValid_Version.Substring(0, iPos + 8)

        ' When "CHW-mode" is present, the version is kept through the end of that 8-character
        ' marker and nothing is reported. For "AB CHW-mode x" iPos is 3, so the kept text is "AB
        ' CHW-mode".
        If iPos >= 0 Then 'found!
            sBoard_Version = sValid_Version.Substring(0, iPos + 8)
        Else
            ' Any other "-mode" marker is kept through its 5 characters and is still reported as
            ' invalid below, unless the "ELRELIO-WIM/V" check exits first.
            iPos = sValid_Version.IndexOf("-mode")
            If iPos >= 0 Then 'found!
                sBoard_Version = sValid_Version.Substring(0, iPos + 5)
            Else
                ' With no "-mode" marker at all, a string containing "ELRELIO-WIM/V5." is accepted
                ' without a report.
                If sValid_Version.IndexOf("ELRELIO-WIM/V5.") >= 0 Then
                    Exit Sub
                End If

            End If

            iPos = sValid_Version.IndexOf("ELRELIO-WIM/V")
            If iPos >= 0 Then
                ' Positions 12 to 20, as far as the text goes, are scanned for the first NUL
                ' character, and the version is cut there; with no NUL in that range the earlier
                ' value stands.
                For iCursor As Integer = 12 To Math.Min(20, sValid_Version.Length - 1)
                    Dim sTmp As String = sValid_Version.Substring(iCursor, 1)
                    ' Asc returns 0 only for the NUL character, which marks the end of the text in
                    ' the board's reply.
                    If Asc(sTmp) = 0 Then
                        sBoard_Version = sValid_Version.Substring(0, iCursor)
                        Exit For
                    End If
                Next
            Else
                ' A string without "ELRELIO-WIM/V" is never reported, whatever marker it had.
                Exit Sub
            End If

            ' Reached only when "CHW-mode" is absent and "ELRELIO-WIM/V" is present.
            Show_Invalid_Version(sBoard_Version)
        End If
    End Sub
    Public Sub OpenStatisticsFile()

    End Sub
    ''' <summary>
    ''' The steps run in a fixed order. The controls are highlighted, the value is written if it
    ''' changed, and it is read back into the text box and fCorrectionFactor with four decimals.
    ''' Then the board copy is updated, the UI is restored and statistics are stopped. The port is
    ''' reopened last.
    ''' </summary>
    Public Sub SaveCorrectionFactorToboard()
        lblErrMessage.Text = "Now Correction Factor is being saved to board."
        btnOKCorrectionFactor.BackColor = System.Drawing.Color.Green
        LbLCorrectionFactorCalib.BackColor = System.Drawing.Color.Green
        If_fParam_is_New_Then_Save_to_Board(txtCorrectionFactor, fCorrectionFactor, cWCorrectionFactor, ProgressBar1)
        Read_ELRELIO_WIM_TXTBOX(cACorrectionFactor, txtCorrectionFactor, fCorrectionFactor, cDCorrectionFactor, "0.0000")
        ' fBoardCorrFactor takes the value present after the read-back call, not the one typed
        ' before the save.
        fBoardCorrFactor = fCorrectionFactor
        GlobalConsts.Delay(1000)
        btnOKCorrectionFactor.BackColor = SystemColors.Control
        LbLCorrectionFactorCalib.BackColor = SystemColors.Control
        btnOKCorrectionFactor.Enabled = False
        lblErrMessage.Text = "Correction Factor has been already saved to board."
        ' Forces the label to repaint before the following one-second delay.
        lblErrMessage.Refresh()
        GlobalConsts.Delay(1000)


        ' Statistics are stopped before the port is closed. The port is then reopened on the same
        ' port at the current baud rate, with 8 data bits, no parity, one stop bit and 4096 as the
        ' final argument.
        Do_Stop_Statistics()
        m_CommPort.Close()
        m_CommPort.Open(m_ELRELIOPort, iBaudRateCur, 8, COMport_DirectUSB.DataParity.Parity_None, COMport_DirectUSB.DataStopBit.StopBit_1, 4096)
        lblErrMessage.Text = ""
    End Sub
    ''' <summary>
    ''' Resets both statistics counters, sets the advanced-stop status and clears the test flag. It
    ''' also returns the start/stop, operate and calibration controls to their idle state.
    ''' </summary>
    Public Sub Do_Stop_Statistics()
        iCounterStatmath = 0
        iCounterStatmath2 = 0
        iCurrApplStatus = ciApplStatusAdvanced_Stop

        RunStatistics_Test2_Flag = False

        btnStartStatistics.Enabled = True
        ' Derived from the start button so the two buttons are always in opposite states.
        btnStopStatistics.Enabled = Not (btnStartStatistics.Enabled)
        lblErrMessage.Text = ""
        btnStartOperate.Enabled = True
        LbLDynamicWeight.Text = "Not ready"   'dynamic
        ' The summaries are cleared only when the history list is empty, so existing history keeps
        ' its totals.
        If LstbxHistory.Items.Count = 0 Then

            Init_Total_Summery()
            Init_Last_Summery()
            ClearTotalSummery_Flag = True
        End If

        ' Operation is stopped only if it was started earlier and its button still shows the stop
        ' caption. The flag is then cleared so this runs only once.
        If bStartOperate_Was_True And btnStartOperate.Text = csStopOperate Then
            StopOperate()
            bStartOperate_Was_True = False
        End If
        ' The static weight calibration box is editable only while statistics can be started.
        txtStaticWeightCalib.Enabled = btnStartStatistics.Enabled

    End Sub
    ''' <summary>
    ''' The stop branch only records the stop time and raises Flag_CreateLogFile_Name. It changes
    ''' neither the button caption nor SaveToLog_Flag.
    ''' </summary>
    Private Sub LogStart____Click()
        If btnStartLog.Text = csStopLog Then
            LogStop_DateTime = Now
            Flag_CreateLogFile_Name = True
        Else
            ' With items already counted, the user must confirm clearing the totals. Answering No
            ' leaves logging off. CInt throws if the label text is not numeric.
            If CInt(LbLItemsTotalT_o.Text) > 0 Then
                If (Are_you_want_to_Preceed_LogFile() = True) Then
                    Init_Total_Summery()
                    Init_Last_Summery()
                    ClearTotalSummery_Flag = True
                Else
                    Exit Sub
                End If 'can proceed
            End If
            btnStartLog.Text = csStopLog
            btnStartLog.FaceColor = btnStartLog_StartFaceColor

            SaveToLog_Flag = True
            ' Index 0 makes the next Do_Details_For_Log_File call write slot 1, and Erase drops
            ' any earlier weights.
            LogArrIndex = 0
            Erase LogArr_Wgt
            LogStartDateTime = Now
            ' The statistics counter at start is saved so the report can number its lines from
            ' where counting stood.
            LogArrFirstIndex = iCounterStatmathF
            ' While logging runs, the operate button is locked if operation is active.
            If Me.btnStartOperate.Text = csStopOperate Then btnStartOperate.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' The warning text depends on the weigher mode. Button2 (No) is the default, so pressing Enter
    ''' declines. The function returns True only for Yes.
    ''' </summary>
    Private Function Are_you_want_to_Preceed_LogFile() As Boolean
        Dim ReturnValue As DialogResult
        Dim LogDataFileMessage As String = "Please note:" & vbLf & vbCr

        If RB_CheckWeigher.Checked Then
            LogDataFileMessage &= "The logging procedure first clears the Total Summary." & vbLf & vbCr
        Else
            LogDataFileMessage &= "The logging procedure first clears the Total Weight and the Last History." & vbLf & vbCr
        End If
        LogDataFileMessage &= "Do you want to proceed?" & vbLf & vbCr
        LogDataFileMessage &= vbLf & vbCr
        ReturnValue = MessageBox.Show(LogDataFileMessage, "Attention!!!", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

        If ReturnValue = DialogResult.Yes Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function Are_you_sure_ToClear(ByVal sClearString As String) As Boolean
        ' The caller's text is appended right after "clear " with no punctuation added. The
        ' default answer is No.
        Dim ReturnValue As DialogResult = MessageBox.Show("Are you sure you want to clear " & sClearString, "Attention!!!", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If ReturnValue = DialogResult.Yes Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function CreateLogFile() As Boolean
        Dim bResult As Boolean
        Dim fInRangeP, fOutRangeP, fOverP, fSetpoint, fMaxWgt, fMinWgt As Single
        Dim fValue As Single
        Dim fUnderP As Single
        Dim j, iInRange, iOutRange, iOver, iTotal, iUnder As Integer
        Dim sErrMessage As String
        Dim sFunctionName As String = "CreateLogFile"
        sErrMessage = ""
        iTotal = 0
        iInRange = 0
        iOutRange = 0
        iOver = 0
        iUnder = 0
        Dim fProgressStep, fProgressPos As Single
        Try
            ' Cancelling returns False and leaves the logged weights untouched, so the report can
            ' be tried again.
            If Not SelectFileNameForSave("Log_ChW_", "Select CheckWeigher Log File", "RRR.txt") Then
                ProgressBar1.Visible = False
                Return False
            End If
            fMaxWgt = CSng(LbLMaxWgtLimit_Kg.Text)
            fMinWgt = CSng(LbLMinWgtLimit_Kg.Text)
            If GlobalConsts.IsNumeric2(DLED_CurSetpoint.Text) Then fSetpoint = CSng(DLED_CurSetpoint.Text)
            ' Only weights strictly above the maximum count as over, and only those strictly below
            ' the minimum count as under; values equal to a limit are in range. With limits
            ' 9.5/10.5 and weights 9.4, 10.0, 10.5, 10.6, the counts are under 1, over 1, in range
            ' 2, giving 25%, 25% and 50%.
            For j = 1 To LogArrIndex
                If LogArr_Wgt(j) > fMaxWgt Then
                    iOver += 1
                ElseIf LogArr_Wgt(j) < fMinWgt Then
                    iUnder += 1
                End If
            Next
            iTotal = LogArrIndex
            iOutRange = iOver + iUnder
            iInRange = iTotal - iOutRange
            fInRangeP = CSng(100 * iInRange / iTotal)
            fOutRangeP = CSng(100 * iOutRange / iTotal)
            fOverP = CSng(100 * iOver / iTotal)
            fUnderP = CSng(100 * iUnder / iTotal)
            Do_DATA_Folders()
            ' The report is written to the name typed in txtLogFileName plus ".txt", resolved
            ' against the current directory. The dialog's choice is used only as the copy target
            ' below.
            LogChW_File_Name = txtLogFileName.Text & ".txt"
            LogFL_N = FreeFile()
            FileOpen(LogFL_N, LogChW_File_Name, OpenMode.Output)
            If RB_CheckWeigher.Checked Then
                PrintLine(LogFL_N, "Check Weigher Log Results: ")
            Else
                PrintLine(LogFL_N, "Catch Weigher Log Results: ")
            End If
            PrintLine(LogFL_N, "Start Date time:.." & GlobalConsts.GetAutoDateTimeName(LogStartDateTime))
            PrintLine(LogFL_N, "Stop Date time:..." & GlobalConsts.GetAutoDateTimeName(LogStop_DateTime))
            PrintLine(LogFL_N)
            If RB_CheckWeigher.Checked Then
                PrintLine(LogFL_N, "Total:............" & VB6iFormat(iTotal, 8) & " (" & VB6_f_Format(100, 8, 2) & "% )")
                PrintLine(LogFL_N, "In range:........." & VB6iFormat(iInRange, 8) & " (" & VB6_f_Format(fInRangeP, 8, 2) & "% )")
                PrintLine(LogFL_N, "Out of range:....." & VB6iFormat(iOutRange, 8) & " (" & VB6_f_Format(fOutRangeP, 8, 2) & "% )")
                PrintLine(LogFL_N, "Over:............." & VB6iFormat(iOver, 8) & " (" & VB6_f_Format(fOverP, 8, 2) & "% )")
                PrintLine(LogFL_N, "Under:............" & VB6iFormat(iUnder, 8) & " (" & VB6_f_Format(fUnderP, 8, 2) & "% )")
            Else
                PrintLine(LogFL_N, "Items:............" & VB6iFormat(iTotal, 8))
                fValue = CSng(LbLTotalWeight.Text)
                ' In catch weigher mode the report gives only the item count and the total weight
                ' label, with no limit counts.
                PrintLine(LogFL_N, "Total Weight:....." & VB6_f_Format(fValue, 8, CInt(giResolutionDecSize)))
            End If
            PrintLine(LogFL_N)
            PrintLine(LogFL_N, "Details:")
            If RB_CheckWeigher.Checked Then
                PrintLine(LogFL_N, "Parameters:")
                fValue = CSng(LbLMaxWgtLimit_Kg.Text)
                PrintLine(LogFL_N, GrValidLimitMax.Text & ": " & VB6_f_Format(fValue, 8, CInt(giResolutionDecSize)) & " " & LbLUnit.Text)
                fValue = CSng(DLED_CurSetpoint.Text)
                PrintLine(LogFL_N, "Setpoint:   " & VB6_f_Format(fValue, 8, CInt(giResolutionDecSize)) & " " & LbLUnit.Text)
                fValue = CSng(LbLMinWgtLimit_Kg.Text)
                PrintLine(LogFL_N, GrValidLimitMin.Text & ":  " & VB6_f_Format(fValue, 8, CInt(giResolutionDecSize)) & " " & LbLUnit.Text)
            Else
                PrintLine(LogFL_N, "Parameter:")
            End If
            PrintLine(LogFL_N, "Time " & LbLOnScaleTime.Text & " " & txtOnScaleTime.Text & " ms.")
            PrintLine(LogFL_N, "Time " & LbLPreSensorIgnoreTime.Text & " " & txtPreSensorIgnoreTime.Text & " ms.")
            PrintLine(LogFL_N, "--------")
            PrintLine(LogFL_N, "Results:")
            ProgressBar1.Maximum = LogArrIndex
            ProgressBar1.Value = 0
            lblErrMessage.Visible = False
            ProgressBar1.Visible = True
            fProgressPos = 0
            ' The step is 10% of the item count, so the bar moves about ten times, each time with
            ' a 100 ms pause. With 50 items the step is 5: the bar is set at j = 1, 6, …, 41, and
            ' the value 50 is left for the line after the loop.
            fProgressStep = CSng(0.1 * LogArrIndex)
            For j = 1 To LogArrIndex
                ' Each item is numbered from the saved starting count. With LogArrFirstIndex 120,
                ' the first line reads 121.
                PrintLine(LogFL_N, VB6iFormat(LogArrFirstIndex + j, 8) & " " & VB6_f_Format(LogArr_Wgt(j), 8, CInt(giResolutionDecSize)))
                If j > fProgressPos Then
                    fProgressPos += fProgressStep
                    If fProgressPos < LogArrIndex Then
                        ProgressBar1.Value = CInt(fProgressPos)
                        GlobalConsts.Delay(100)
                    End If
                End If
                ' Keeps the form responsive during long writes; other UI events can run between
                ' lines.
                Application.DoEvents()
            Next
            ProgressBar1.Value = ProgressBar1.Maximum
            GlobalConsts.Delay(100)
            PrintLine(LogFL_N, "Produced by VELLENO")
            FileClose(LogFL_N)
            ProgressBar1.Visible = False
            LogChW_Auto_Name = LastPath & AutoFileName
            LogChW_Auto_Name_Message = "Log file is saving to file: " & LogChW_Auto_Name
            ' Copies the finished report to the folder and name chosen in the dialog, replacing
            ' any existing file.
            IO.File.Copy(LogChW_File_Name, LogChW_Auto_Name, True)
            GlobalConsts.Delay(500)
            ' The weights are discarded only after the write and copy succeed. If an exception
            ' occurs, they remain.
            LogArrIndex = 0
            Erase LogArr_Wgt
            If Convert.ToInt32(LbLItemsTotalLast.Text) > 0 Then btnClearLastSummery.Enabled = True
            If Convert.ToInt32(LbLItemsTotalT.Text) > 0 Then btnClearTotalSummery.Enabled = True
            bResult = True
        Catch ex As Exception
            If LogFL_N > 0 Then FileClose(LogFL_N)
            sErrMessage = ex.Message
            ' Failures are logged with the module and function name, and the caller gets False.
            GlobalConsts.Add_to_ErrorLogFileName(sModule & " " & sFunctionName & " " & sErrMessage)
            bResult = False
        End Try
        Return bResult
    End Function

    ''' <summary>
    ''' Right-aligns an integer by padding it with spaces to iFormatSize. Longer values come back
    ''' whole, not cut. For 42 with width 8, the result is six spaces then "42"; a minus sign counts
    ''' toward the length.
    ''' </summary>
    Public Function VB6iFormat(ByVal iValue As Integer, ByVal iFormatSize As Integer) As String
        Dim iLen As Integer = iValue.ToString().Length
        If iLen >= iFormatSize Then
            Return iValue.ToString()
        Else
            Dim sSpaces As String = New String(" "c, iFormatSize - iLen)
            Return sSpaces & iValue.ToString()
        End If
    End Function

    ''' <summary>
    ''' Builds a pattern such as "0.00" for two decimals, or "0" when iDecimalSize is zero or less,
    ''' then pads on the left like VB6iFormat. For 3.5 with size 8 and 2 decimals, the result is
    ''' "3.50" after four spaces. The decimal separator follows the current culture.
    ''' </summary>
    Public Function VB6_f_Format(ByVal fValue As Single, ByVal iTotalSize As Integer, ByVal iDecimalSize As Integer) As String
        Dim iLen As Integer
        Dim sSpaces, sFormat As String
        If iDecimalSize > 0 Then
            sFormat = "0." & New String("0"c, iDecimalSize)
        Else
            sFormat = "0"
        End If
        Dim sResult As String = fValue.ToString(sFormat)
        iLen = sResult.Length
        If iLen >= iTotalSize Then
            Return sResult
        Else
            sSpaces = New String(" "c, iTotalSize - iLen)
            sResult = sSpaces & sResult
            Return sResult
        End If
    End Function

    Private Sub btnStartLog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStartLog.Click
        LogStart____Click()
    End Sub

    Public Sub Do_Visible_CSP_RW_Toal_Fail_Log(ByVal FT As Boolean)
        GrCurrentSetpoint.Visible = FT
        GrResultWeight.Visible = FT
        Dim bVisible As Boolean
        ' On the Advanced tab, the log group, total/fail labels and details button stay hidden
        ' even when FT is True.
        If SelectedTab_Text = cTabNameAdvanced Then
            bVisible = False
        Else
            bVisible = FT
        End If
        GrLogToFile.Visible = bVisible
        LbLTotalCapLT_o.Visible = bVisible
        LbLFailCapLT_o.Visible = bVisible
        LbLItemsTotalT_o.Visible = bVisible
        LbLItemsFailT_o.Visible = bVisible
        btnShowDetails.Visible = bVisible
        ' Catch weigher mode always hides the setpoint group and the fail labels, overriding the
        ' settings above.
        If RB_CatchWeigher.Checked Then
            GrCurrentSetpoint.Visible = False
            LbLFailCapLT_o.Visible = False
            LbLItemsFailT_o.Visible = False
        End If
    End Sub

    Private Sub txtLogFileName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLogFileName.TextChanged

    End Sub

    Public Sub Delay_with_Flash(ByVal Delay_ms As Integer)
        Dim iStartTick As Integer
        Dim iFlashCount As Integer = 0
        iStartTick = GlobalConsts.GetTickCount()
        Dim iLastFlashTick As Integer = GlobalConsts.GetTickCount()
        ' This busy-waits with DoEvents so the UI stays responsive, shifting the message 2 px each
        ' 300 ms, and then clears and hides it.
        Do Until GlobalConsts.GetTickCount() - iStartTick > Delay_ms
            If GlobalConsts.GetTickCount() - iLastFlashTick > 300 Then
                iFlashCount += 1
                ' The first shift is to the left, and later shifts alternate, so the label swings
                ' 2 px around its start.
                If iFlashCount Mod 2 = 0 Then
                    lblErrMessage.Left += 2
                Else
                    lblErrMessage.Left -= 2
                End If
                iLastFlashTick = GlobalConsts.GetTickCount()
            End If
            Application.DoEvents()
        Loop
        lblErrMessage.Text = ""
        lblErrMessage.Visible = False
    End Sub

    ''' <summary>
    ''' Called once per item. It appends fAverJacob only while SaveToLog_Flag is set, growing the
    ''' array by one so that slots 1 to LogArrIndex hold the weights and slot 0 stays unused.
    ''' </summary>
    Public Sub Do_Details_For_Log_File()
        If SaveToLog_Flag Then
            LogArrIndex += 1
            ' The start time is reset at the first stored item, replacing the time recorded when
            ' logging was switched on.
            If LogArrIndex = 1 Then LogStartDateTime = Now
            ' ReDim Preserve allocates a new array and copies the old items on each call.
            ReDim Preserve LogArr_Wgt(LogArrIndex)
            LogArr_Wgt(LogArrIndex) = fAverJacob
        End If
    End Sub

    ''' <summary>
    ''' On success, LastPath holds the chosen folder with its trailing backslash and AutoFileName
    ''' holds the file name. On cancel, both return to their earlier values (commas removed from the
    ''' path) and the function returns False.
    ''' </summary>
    Friend Function SelectFileNameForSave(ByVal sPrefix As String, ByVal sTitle As String, Optional ByVal DefaultFileName As String = "RRR.txt") As Boolean
        Dim sOldAutoFileName, sCurDir As String
        Dim bOverwritePrompt As Boolean
        Dim iNameLen As Integer
        Dim sOldLastPath As String
        Dim SaveFileDialog1 As New SaveFileDialog()
        sCurDir = IO.Directory.GetCurrentDirectory()
        ' The dialog starts from the readings folder under the current directory.
        LastPath = sCurDir & cELRELIO_Readings
        sOldLastPath = LastPath
        sOldAutoFileName = AutoFileName
        Init_Directory(sPrefix, SaveFileDialog1)
        AutoFileName = "ElrelioData_25Cct2005_222324"
        ' "RRR.txt" acts as the default marker. It gives the prefix plus a timestamp of
        ' LogStop_DateTime, for example "Log_ChW_" followed by that stamp. Any other default name
        ' is used as given.
        If DefaultFileName = "RRR.txt" Then
            AutoFileName = sPrefix & GlobalConsts.GetAutoDateTimeName(LogStop_DateTime)
        Else
            AutoFileName = DefaultFileName
        End If
        ' A non-empty name from gsFile_Name_from_VKB overrides both choices.
        If GlobalConsts.gsFile_Name_from_VKB <> "" Then AutoFileName = GlobalConsts.gsFile_Name_from_VKB
        iNameLen = AutoFileName.Length
        SaveFileDialog1.FileName = AutoFileName
        SaveFileDialog1.Title = sTitle
        bOverwritePrompt = SaveFileDialog1.OverwritePrompt
        ' The dialog's own overwrite prompt is turned off because the loop below asks instead.
        SaveFileDialog1.OverwritePrompt = False
        Dim iDotPos, iSlashPos As Integer
        Dim Answer As MsgBoxResult
        Do
            If SaveFileDialog1.ShowDialog() <> DialogResult.OK Then
                LastPath = sOldLastPath.Replace(",", "")
                AutoFileName = sOldAutoFileName
                Return False
            End If
            LastPath = SaveFileDialog1.FileName
            iDotPos = LastPath.LastIndexOf(".")
            ' ".txt" is added only when there is no dot anywhere in the path; a dot in a folder
            ' name also counts.
            If iDotPos < 0 Then LastPath &= ".txt"
            If Not IO.File.Exists(LastPath) Then Exit Do
            Answer = MsgBox(LastPath & " already exists." & vbCr & vbCr & "Do you want replace it?", MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation Or MsgBoxStyle.DefaultButton2, SaveFileDialog1.Title)
            If Answer = MsgBoxResult.Yes Then Exit Do
            ' Answering No reopens the dialog with the same path preset.
            SaveFileDialog1.FileName = LastPath
        Loop
        ' Splits at the last backslash. "C:\Data\log.txt" gives AutoFileName "log.txt" and
        ' LastPath "C:\Data\".
        iSlashPos = LastPath.LastIndexOf("\")
        Try
            AutoFileName = LastPath.Substring(iSlashPos + 1)
            LastPath = LastPath.Substring(0, iSlashPos + 1)
        Catch ex As Exception
            Me.Text = "Error in SelectFileName"
            Return False
        End Try
        Return True
    End Function

End Class
