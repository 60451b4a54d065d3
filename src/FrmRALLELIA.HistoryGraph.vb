' Handles a weigher form's mode switching, history capture and history-graph display. Set_SetPoint
' picks the active setpoint and switches to catch weigher mode when that setpoint equals the
' maximum load; otherwise it switches to check weigher mode. The two mode selectors save or
' restore the check weigher parameters through a file. Do_Buffers_Array reads serial chunks into
' Glob_sR from index iG + 1, and btnShowDetails_Click resets iG to 0. It stops on repeated
' timeouts and saves the split lines. The caption and foot writers frame a graph file, and the
' foot closes it. Is_HisGraph_Installed stores the viewer path in MainHistoryGraphFile, which
' ShowLastHistGraph copies from when the viewer is not in the working directory.
Option Strict Off
Option Explicit On
Imports System.IO
Imports Microsoft.Win32

Partial Public Class FrmRALLELIA
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the index from txtSetPoint_index as text. Anything other than "1", "2" or "3" matches
    ''' no case, so Catch_flag stays False and the form falls into check weigher mode with no
    ''' setpoint selected.
    ''' </summary>
    Public Sub Set_SetPoint()
        Dim Catch_flag As Boolean
        Catch_flag = False
        Select Case txtSetPoint_index.Text
            Case "1"
                RB_SP1_is_Active.Checked = True
                Select_Start_Setpoint(RB_SP1_is_Active)
                ' A setpoint equal to the maximum load, within fZERO, marks catch weigher mode.
                ' Select_CatchWeigher_Mode writes fMaximumLoad into all three setpoints for the
                ' same reason.
                If System.Math.Abs(fSetpoint1 - fMaximumLoad) < fZERO Then
                    Catch_flag = True
                Else
                    ' The displayed setpoint is copied from the text box, not formatted from
                    ' fSetpoint1, so it shows exactly what the user typed.
                    DLED_CurSetpoint.Text = txtSP1.Text
                End If
            Case "2"
                RB_SP2_is_Active.Checked = True
                Select_Start_Setpoint(RB_SP2_is_Active)
                If System.Math.Abs(fSetpoint2 - fMaximumLoad) < fZERO Then
                    Catch_flag = True
                Else
                    DLED_CurSetpoint.Text = txtSP2.Text
                End If
            Case "3"
                RB_SP3_is_Active.Checked = True
                Select_Start_Setpoint(RB_SP3_is_Active)
                If System.Math.Abs(fSetpoint3 - fMaximumLoad) < fZERO Then
                    Catch_flag = True
                Else
                    DLED_CurSetpoint.Text = txtSP3.Text
                End If
        End Select


        ' The radio button is checked before Select_OperationMode runs with it. Show_Hide_CXW_mode
        ' always receives the opposite of Catch_flag.
        If Catch_flag = True Then
            RB_CatchWeigher.Checked = Catch_flag
            Show_Hide_CXW_mode(False)
            Select_OperationMode(RB_CatchWeigher)
        Else
            RB_CheckWeigher.Checked = True
            Show_Hide_CXW_mode(True)
            Select_OperationMode(RB_CheckWeigher)
        End If
    End Sub

    ''' <summary>
    ''' True gives the check weigher layout, with fixed positions and an 11-row history list. False
    ''' moves the I/O groups into the graph's row and enlarges the history group.
    ''' </summary>
    Public Sub Locate_IO_Frames(ByVal Flag As Boolean) ' Locate IO Frames (InPuts & OutPuts) after selection of checkweigher/catch weigher operation mode
        If Flag = True Then 'CheckWeigher
            'Locate IO Frames (InPuts & OutPuts) Downhand Left
            GrOutputs.Top = 240
            GrOutputs.Left = 5
            GrInputs.Top = 293
            GrInputs.Left = 5
            GrHistory.Height = 220
            LstbxHistory.Height = 11 * LstbxHistory.ItemHeight
        Else 'CatchWeigher
            GrOutputs.Top = GrGraph.Top
            GrOutputs.Left = GrLastSummery.Left
            GrInputs.Top = GrGraph.Top
            GrInputs.Left = GrTotalSummery.Left

            GrTotalWeight.Text = "Total Weight ( " & sUnit_Text & " )"
            GrTotalWeight.Top = GrLastSummery.Top
            ' Centres the total weight group over the span from GrOutputs.Left to the right edge
            ' of GrInputs. Example: outputs left 10, inputs left 200, inputs width 100 and group
            ' width 150 give 10 + 0.5 * (200 - 10 + 100 - 150) = 80.
            GrTotalWeight.Left = GrOutputs.Left + 0.5 * (GrInputs.Left - GrOutputs.Left + GrInputs.Width - GrTotalWeight.Width)

            ' Example: with GrOutputs.Height 50 the history group becomes 293 + 90 = 383 high.
            GrHistory.Height = 293 + 1.8 * GrOutputs.Height
            LstbxHistory.Height = 21 * LstbxHistory.ItemHeight
            GrHistory.Text = "Last History (#   " & sUnit_Text & " )"
            ' The final list height follows the group height, leaving a margin equal to the list's
            ' top offset at both top and bottom. It replaces the 21-row height set just above.
            LstbxHistory.Height = GrHistory.Height - 2 * LstbxHistory.Top
        End If
    End Sub

    Private Sub BtnClearTotalWeight_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnClearTotalWeight.Click
        ' Nothing is cleared unless the user confirms. ClearTotalSummery_Flag is only raised here,
        ' for other code to read.
        If Are_you_sure_ToClear("the Total Weight and the Last History Results?") Then
            Init_Total_Summery()
            Init_Last_Summery()
            ClearTotalSummery_Flag = True
        End If
    End Sub

    Public Sub Show_MsgBox_Param_wereNotSavedToBoard()
        Dim iChosenTabIndex As Integer
        iChosenTabIndex = TbC_CHW_Parameters.SelectedIndex
        ' The tab is switched back to the previous one before asking, so the unsaved parameters
        ' stay in view during the question. OK saves to the board and then moves to the tab the
        ' user picked. Cancel keeps the previous tab.
        TbC_CHW_Parameters.SelectedIndex = Prev_tab_index
        If MessageBox.Show("Some parameters have changed. Do you want to save them?", "Attention!!!", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = DialogResult.OK Then
            Call Save_to_Board()
            TbC_CHW_Parameters.SelectedIndex = iChosenTabIndex
        Else
            TbC_CHW_Parameters.SelectedIndex = Prev_tab_index
        End If
    End Sub

    Private Sub btnUnDoAllChanges_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnUnDoAllChanges.Click
        UnDo_All_Changes()
    End Sub

    Private Sub Select_CatchWeigher_Mode(ByVal eventSender As System.Object)
        ' The check weigher parameters are saved to file before the fields get catch weigher
        ' values. Select_CheckWeigher_Mode reads them back, so this order must be kept.
        SaveToFileCheckCatchParameters()
        Select_OperationMode(eventSender)
        Show_Hide_CXW_mode(False)
        txtSP1.Text = CStr(fMaximumLoad)
        txtSP2.Text = CStr(fMaximumLoad)
        txtSP3.Text = CStr(fMaximumLoad)
        ' Catch weigher mode forces these limits and the normal-weight delay and duration to fixed
        ' values. Their check weigher values come back through ReadFromFileCheckCatchParameters in
        ' Select_CheckWeigher_Mode.
        txtMaxWgtLimit_P.Text = "120"
        txtMinWgtLimit_P.Text = "0"
        txtNormalWgtDelay.Text = "0"
        txtNormalWgtDuration.Text = "0"
        Me.Text = Me.Text.Replace("ELRELIO-WIM-CHECK-WEIGHER", "ELRELIO-WIM-CHECK-WEIGHER")
        sApplicationName = "ELRELIO-WIM-CHECK-WEIGHER"
    End Sub

    Private Sub Select_CheckWeigher_Mode(ByVal eventSender As System.Object)
        ' Restores the values saved by Select_CatchWeigher_Mode before the mode changes, so the
        ' check weigher fields are filled before Show_Hide_CXW_mode shows them.
        ReadFromFileCheckCatchParameters()
        Select_OperationMode(eventSender)
        Show_Hide_CXW_mode(True)
        Me.Text = Me.Text.Replace("ELRELIO-WIM-CHECK-WEIGHER", "ELRELIO-WIM-CHECK-WEIGHER")
        sApplicationName = "ELRELIO-WIM-CHECK-WEIGHER"
    End Sub

    Private Sub LbLStartOperate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LbLStartOperate.Click
        ' The click only raises Flag_Stop_Operate_Log_File; other code acts on it.
        Flag_Stop_Operate_Log_File = True
    End Sub

    ''' <summary>
    ''' Returns only through the Exit Sub after timeouts. From a fresh start that takes three
    ''' timeouts in a row. After a successful read the counter is already 1, so two timeouts in a
    ''' row are enough. Other exceptions are logged, and reading restarts with the counter at 0.
    ''' </summary>
    Public Sub Do_Buffers_Array()
        Dim sError As String
        Dim Flag_not_enough_data_red As Boolean
        Dim i As Integer
        Dim TimeOutCounter As Integer
        Dim iLastLine As Integer
        Dim Indx As Integer
        Dim sRead4Graph As String


        Dim sFuncName As String = "Do_Buffers_Array"
        sError = ""

        Flag_not_enough_data_red = False

        lblErrMessage.Text = "Wait please to get details."
        lblErrMessage.Visible = True

        While True
            TimeOutCounter = 0
            Do
                Try
                    Do
                        ' The return value is used as the number of characters to take from
                        ' InputStreamString. Zero or less ends the inner loop, which is logged
                        ' before the outer loop reads again.
                        Indx = m_CommPort.ReadCOM(15500)
                        TimeOutCounter = 1
                        If Indx <= 0 Then
                            Exit Do
                        End If
                        ' iG is raised before storing, so chunks fill Glob_sR from index 1 and the
                        ' join loop below starts at 1. Since iG is not reset here, a second call
                        ' appends after the previous capture.
                        iG = iG + 1
                        sRead4Graph = m_CommPort.InputStreamString
                        Glob_sR(iG) = sRead4Graph.Substring(0, Indx)
                        Application.DoEvents()
                    Loop
                    sError = "ik < 0"
                    Add_to_ErrorLogFileName(sModule & " " & sFuncName & " " & sError)
                Catch ex As Exception
                    sError = ex.Message
                    Add_to_ErrorLogFileName(sModule & " " & sFuncName & " " & sError)

                    If ex.Message.IndexOf("Read Error: Timeout error") >= 0 Then
                        TimeOutCounter = TimeOutCounter + 1
                        ' Counter trace from a fresh start: the first timeout makes it 1 and waits
                        ' 100 ms. The second makes it 2 and waits 200 ms. The third reaches 3 and
                        ' processes the data.
                        If TimeOutCounter < 3 Then
                            Delay(100 * TimeOutCounter)
                            Continue Do
                        Else
                            sRead4Graph = ""
                            For i = 1 To iG
                                sRead4Graph = sRead4Graph & Glob_sR(i)
                            Next
                            ' The joined text is split at line feeds. The loops start at 1, so
                            ' element 0 (the text before the first line feed) is never trimmed,
                            ' and iLastLine is the last index handed to SaveArrayToFile2.
                            Glob_sR4Graph = sRead4Graph.Trim(" "c).Split(Chr(10))
                            iLastLine = Glob_sR4Graph.Length - 1
                            ' More than 1000 lines is only logged; the lines are still trimmed and
                            ' saved.
                            If iLastLine > 1000 Then
                                sError = "Glob_sR4GraphSize > 1000"
                                Add_to_ErrorLogFileName(sModule & " " & sFuncName & " " & sError)
                            End If

                            For i = 1 To iLastLine
                                ' Empty lines stay in the array as empty strings, and each one is
                                ' logged.
                                If Glob_sR4Graph(i) <> "" Then
                                    Glob_sR4Graph(i) = Glob_sR4Graph(i).Trim()
                                Else
                                    sError = "Else: Glob_sR4Graph(i) <> "
                                    Add_to_ErrorLogFileName(sModule & " " & sFuncName & " " & sError)
                                End If
                            Next i


                            SaveArrayToFile2(iLastLine)

                            Exit Sub

                        End If
                    End If

                End Try
                Exit Do
            Loop
            Application.DoEvents()
        End While


    End Sub

    ''' <summary>
    ''' Writes the header block of a graph file to the already open file number iFnum2. The weight
    ''' limits, difference limit and note are fixed texts. Only the three filter lines come from the
    ''' form.
    ''' </summary>
    Private Sub PrintCaption_4_Graph_file(ByVal iFnum2 As Integer, ByVal ss As String, ByVal sActualWgtParams As String, ByVal ResFac_ As String, ByVal Unit_ As String, ByVal iEventStart As Integer, ByVal iEventEnd As Integer, ByVal iEnd As Integer)
        Dim s_orgWgtIN As String = "s_orgWgtIN"
        Dim s_orgWgtOUT As String = "s_orgWgtOUT"
        Dim s_orgDiffer As String = "s_orgDiffer"
        Dim s_orgUsersNote As String = "s_orgUsersNote"
        Dim s_orgFilter1 As String = "s_orgFilter1"
        Dim s_orgDecimator As String = "s_orgDecimator"
        Dim s_orgFilter2 As String = "s_orgFilter2"
        Dim s_orgNumberOfReadings As String = "s_orgNumberOfReadings"
        Dim sEvent As String

        s_orgWgtIN = "m_strMinWgtIN:, 0"
        s_orgWgtOUT = "m_strMinWgtOUT:, 0"
        s_orgDiffer = "DifferLimit:, 8"
        s_orgUsersNote = "User's Notes: No notes"
        s_orgFilter1 = "Filter1:, " & txtFilter1.Text
        s_orgDecimator = "Decimator:, " & txtDecimator.Text
        s_orgFilter2 = "Filter2:, " & txtFilter2.Text
        s_orgNumberOfReadings = "s_orgNumberOfReadings"

        sEvent = "'" & LbLOnScaleTime.Text & "'"
        ' Removes colons from the quoted on-scale time text, so "'12:30'" becomes "'1230'" in the
        ' events line.
        sEvent = Replace(sEvent, ":", "")

        PrintLine(iFnum2, "Timer2Interval, " & "Events:" & "<<Start of " & sEvent & "=" & iEventStart & "<<End of " & sEvent & "=" & iEventEnd & "<<Sensor OUT  >>>  ON=" & iEnd & "<<")
        PrintLine(iFnum2, "Actual Weight parameters: " & sActualWgtParams)
        PrintLine(iFnum2, s_orgWgtIN)
        PrintLine(iFnum2, s_orgWgtOUT)
        PrintLine(iFnum2, s_orgDiffer)
        PrintLine(iFnum2, s_orgUsersNote)
        PrintLine(iFnum2, s_orgFilter1)
        PrintLine(iFnum2, s_orgDecimator)
        PrintLine(iFnum2, s_orgFilter2)

        PrintLine(iFnum2, "Resolution_factor: " & ResFac_)
        PrintLine(iFnum2, "Unit: " & Unit_)
        ' Print leaves the line open, so the number written next ends this same line.
        Print(iFnum2, "-999999  0  0  0  0  ")
        PrintLine(iFnum2, 10000000)

    End Sub

    ''' <summary>
    ''' Writes the footer of the graph file and then closes iFnum2. It must be the last write to
    ''' that file, and the caller must not use the number afterwards.
    ''' </summary>
    Public Sub PrintFoot_4_Graph_file(ByVal iFnum2 As Integer)

        Dim iBufferSize As Integer
        Dim m_temp3 As Single
        Dim Schar As Short
        Dim sUnitPadded As String
        Dim TimeUnit As String
        Dim sCardVersion As String
        Dim CurBfSz(0) As Integer
        Dim m_fTotalSensorOnScaleTime As Single

        PrintLine(iFnum2, "-1, -1")
        PrintLine(iFnum2, "StartDateTime:" & Get_Date_Time_string(LastWgtDateTime))
        PrintLine(iFnum2, "ELRELIO-WIM  ")
        ' Option Strict Off converts the text box contents implicitly. Empty or non-numeric text
        ' throws here, and this method has no handler.
        iBufferSize = txtBufferSize.Text
        m_fTotalSensorOnScaleTime = txtOnScaleTime.Text
        TimeUnit = "0.08"
        m_temp3 = m_fTotalSensorOnScaleTime / iBufferSize

        TimeUnit = m_temp3.ToString("0.0000")
        TimeUnit = "1.0"


        ' The rate written is the literal assigned last to TimeUnit, "1.0".
        PrintLine(iFnum2, "Effective Rate: " & TimeUnit & " (ms)")
        ' sCard_version needs at least 14 characters, or Substring throws.
        sCardVersion = sCard_version.Substring(0, 14)
        ' Pads the unit to 7 characters, so "kg" gets 5 spaces. A unit longer than 7 characters
        ' makes the count negative, and New String throws.
        sUnitPadded = Cbx_Unit.Text & New String(" "c, 7 - Cbx_Unit.Text.Length)

        PrintLine(iFnum2, "Scanned: ")
        PrintLine(iFnum2, "Versions: Monitor-V3.03, Card-Version /Card: " & sCardVersion)
        PrintLine(iFnum2, "Port: " & LbLShortPortName.Text)
        PrintLine(iFnum2, "  36   49 0.0002 " & sUnitPadded & "0.234   4.321")
        PrintLine(iFnum2, "Average Minimum Maximum Delta1 Delta2 Cnt1 Cnt2")
        PrintLine(iFnum2, " 1107  801  1398 -306  291  1  1")

        PrintLine(iFnum2, "Samples: " & 999)
        PrintLine(iFnum2, "Time, ms : " & txtOnScaleTime.Text)

        Schar = 2

        PrintLine(iFnum2, "Reading1_ms2:," & Schar)

        PrintLine(iFnum2, "IMS")

        CurBfSz(0) = iFnum2
        ' FileClose takes its file numbers as a parameter array, so the one-element array closes
        ' only iFnum2.
        FileClose(CurBfSz)


    End Sub
    ''' <summary>
    ''' Builds day/month/year hour:minute:second. Each two-digit field adds 100 and drops the first
    ''' character: day 7 gives "107" and then "07". The year field is the sum with
    ''' ciChW_sismaLimitTime minus its first character. Date_ starts as Nothing, which concatenates
    ''' as an empty string.
    ''' </summary>
    Public Function Get_Date_Time_string(ByVal Date_Time As Date) As String
        Dim Date_, temp As String

        temp = (100 + Date_Time.Day).ToString().Substring(1) & "/"
        Date_ = Date_ & temp
        temp = (100 + Date_Time.Month).ToString().Substring(1) & "/"
        Date_ = Date_ & temp
        temp = (ciChW_sismaLimitTime + Date_Time.Year).ToString().Substring(1) & " "
        Date_ = Date_ & temp
        temp = (100 + Date_Time.Hour).ToString().Substring(1) & ":"
        Date_ = Date_ & temp
        temp = (100 + Date_Time.Minute).ToString().Substring(1) & ":"
        Date_ = Date_ & temp
        temp = (100 + Date_Time.Second).ToString().Substring(1)
        Date_ = Date_ & temp

        Return Date_
    End Function

    ''' <summary>
    ''' Launches the viewer from the current directory, passing "$" followed by the file's full
    ''' path. Both paths use CurDir(), not Appldir, so they depend on the working directory. Any
    ''' exception is only logged.
    ''' </summary>
    Private Sub ShowLastHistGraph(ByVal LastSavedFile_Short As String)
        Dim sFuncName As String
        Dim sError As String
        Dim j As Integer
        Dim PathName_file_out As String
        Dim New_PathName_file_out As String


        sFuncName = "ShowLastHistGraph"
        sError = ""

        Dim fs As String = CStr(1)

        j = 0
        Try
            PathName_file_out = CurDir() & "\Hisgraph.exe"
            New_PathName_file_out = CurDir() & "\" & LastSavedFile_Short


            While True
                If File.Exists(PathName_file_out) Then
                    ' Shell returns without waiting for the viewer to close.
                    Shell(PathName_file_out & " $" & New_PathName_file_out, AppWinStyle.NormalFocus)
                ElseIf File.Exists(MainHistoryGraphFile) Then
                    ' Copies the registered viewer in and loops to try again. After the third
                    ' missing check (j = 3) the loop ends without launching or showing a message.
                    File.Copy(MainHistoryGraphFile, PathName_file_out, True)
                    j = j + 1
                    If j <= 2 Then
                        Continue While
                    End If
                Else
                    MessageBox.Show("File: " & MainHistoryGraphFile & " not found", "Attention!!!")
                End If
                Exit While
            End While

        Catch ex As Exception
            sError = ex.Message
            Add_to_ErrorLogFileName(sModule & " " & sFuncName & " " & sError)

        End Try
    End Sub

    ''' <summary>
    ''' Looks up the default value of the App Paths entry under HKEY_LOCAL_MACHINE and strips
    ''' quotes. It returns True only when that path names an existing file, and only then updates
    ''' MainHistoryGraphFile. A missing key returns False. A missing default value makes ToString
    ''' throw, which the handler turns into False.
    ''' </summary>
    Public Function Is_HisGraph_Installed() As Boolean
        Dim strKeyPath As String
        Dim HisGraph_PathName As String
        Dim reg_key As RegistryKey

        Is_HisGraph_Installed = False

        strKeyPath = ""
        Try
            strKeyPath = "SOFTWARE\Microsoft\Windows\" & "CurrentVersion\App Paths\Hisgraph.exe"
            reg_key = Registry.LocalMachine.OpenSubKey(strKeyPath)
            If reg_key Is Nothing Then
                Return False
            End If

            HisGraph_PathName = reg_key.GetValue("").ToString()
            HisGraph_PathName = Replace(HisGraph_PathName, """", "")
            If HisGraph_PathName <> "" Then
                If File.Exists(HisGraph_PathName) Then
                    MainHistoryGraphFile = HisGraph_PathName
                    Is_HisGraph_Installed = True
                Else
                    Is_HisGraph_Installed = False
                End If

            Else
                Is_HisGraph_Installed = False
            End If

            reg_key.Close()

            If Is_HisGraph_Installed = True Then
                Is_HisGraph_Installed = True
            End If

        Catch ex As Exception
            If reg_key IsNot Nothing Then reg_key.Close()
            Is_HisGraph_Installed = False

        End Try

    End Function

    Private Sub btnShowDetails_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnShowDetails.Click
        Dim HisGraph_Is_Installed As Boolean
        Dim message As String

        HisGraph_Is_Installed = Is_HisGraph_Installed()

        message = ""
        message = message & vbLf & vbCr & "Your request for a 'Show Details' cannot be implemented,"
        message = message & vbLf & vbCr & "because the ELRELIO-WIM-Monitor is not installed."
        message = message & vbLf & vbCr & "Please install the ELRELIO-WIM-Monitor"
        message = message & vbLf & vbCr & "and click 'Show Details' again."

        If HisGraph_Is_Installed = True Then
            ' P_Flag2 is set to P_Flag_P_Key, and iG is reset so the next Do_Buffers_Array capture
            ' starts at Glob_sR(1).
            P_Flag2 = P_Flag_P_Key
            iG = 0
        Else
            MessageBox.Show(message, "Attention!!!", MessageBoxButtons.OK, MessageBoxIcon.Question)
        End If

    End Sub
    ''' <summary>
    ''' Returns True only when the control is disabled, the cursor lies inside its bounds and
    ''' lblErrMessage was empty. An enabled control returns False and changes nothing. Cursor_X and
    ''' Cursor_Y are compared with Top and Left, the control's position in its parent. The right
    ''' edge counts as inside, the bottom edge does not.
    ''' </summary>
    Public Function Show_Msg_IfUser_Clicks_Disabled_Control(ByVal DisabledControl As Control, ByVal Msg As String) As Boolean
        Show_Msg_IfUser_Clicks_Disabled_Control = False
        If DisabledControl.Enabled = True Then
            Exit Function
        End If

        If Cursor_Y >= DisabledControl.Top And Cursor_Y < DisabledControl.Top + DisabledControl.Height Then
            If Cursor_X >= DisabledControl.Left And Cursor_X <= DisabledControl.Left + DisabledControl.Width Then
                ' A message already showing is kept, not replaced, but it is still made visible.
                ' Timer_counter is set to 40 here as well.
                If lblErrMessage.Text <> "" Then
                Else
                    lblErrMessage.Text = Msg
                    Show_Msg_IfUser_Clicks_Disabled_Control = True
                End If
                lblErrMessage.Visible = True
                lblErrMessage.Refresh()
                Timer_counter = 40
            Else
                User_Clicked_on_Form_Flag = False
                lblErrMessage.Visible = False
            End If
        Else
            User_Clicked_on_Form_Flag = False
            lblErrMessage.Visible = False
        End If

    End Function

    Private Sub txtShow_Reliability_Estimate_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtShow_Reliability_Estimate.TextChanged
        ' Txt_box_Changed checks the text against the min and max values and receives the stored
        ' value as its last argument.
        Txt_box_Changed(eventSender, iShow_Reliability_Estimate_Min, iShow_Reliability_Estimate_Max, iShow_Reliability_Estimate)
    End Sub
    Public Sub Set_Intenal_parameters()

        ' Only sets tooltips, each named after its field.
        toolTip1.SetToolTip(txtSensitivity, "Sensitivity")
        toolTip1.SetToolTip(txtBufferSize, "BufferSize")
        toolTip1.SetToolTip(TxtSensorEndDelay, "SensorEndDelay")
        toolTip1.SetToolTip(txtShow_Reliability_Estimate, "Show_Reliability_Estimate")

    End Sub

    ''' <summary>
    ''' Returns the number after the first ": " as text. "Unit: 2.5" gives index 4 + 2 = 6 and
    ''' returns "2.5". With no ": " the index is -1 + 2 = 1, and the result is "0". ": " at the very
    ''' start gives 2, which also returns "0". An exception is logged and the function returns
    ''' Nothing.
    ''' </summary>
    Public Function Get_fValue_After_Char(ByVal str As String) As String
        Dim Indx As Integer
        Dim Val1 As Single
        Dim sFuncName As String = "Get_fValue_After_Char"
        Dim sError As String
        Dim sVal As String

        sError = ""
        Try
            Indx = str.IndexOf(": ") + 2
            If Indx > 2 Then
                sVal = str.Substring(Indx)
                If IsNumeric2(sVal) Then
                    Val1 = Convert.ToSingle(sVal)
                Else
                    Val1 = 0
                End If
            Else
                Val1 = 0
            End If
            Return CStr(Val1)
        Catch ex As Exception
            sError = ex.Message
            Add_to_ErrorLogFileName(sModule & " " & sFuncName & " " & sError)
        End Try
    End Function

    Private Sub LbLErrorCode_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LbLErrorCode.Click
        Dim lFont_ErrDescriptionHeight As Integer

        ' The description form is created once and tracked by Flag_Frm_ErrorDescription_OPEN.
        ' Later clicks bring that same form forward and restore it.
        If Flag_Frm_ErrorDescription_OPEN = False Then
            Frm_ErrorDescription = New FrmErrorDescription
            Frm_ErrorDescription.Show()
            Flag_Frm_ErrorDescription_OPEN = True
        Else
            Frm_ErrorDescription.BringToFront()
            Frm_ErrorDescription.WindowState = FormWindowState.Normal
        End If

        ' Non-numeric label text makes CInt throw. Code 0 shows the full list. Codes above 500
        ' index the arrays by code minus 500, so 503 uses entry 3. Codes from 1 to 500, and
        ' negative codes, change no text and leave the height at 0.
        Select Case CInt(LbLErrorCode.Text)
            Case 0 ' General Description
                Frm_ErrorDescription.LbLErrorDescription.Text = Frm_ErrorDescription.sTotalErrorList
                lFont_ErrDescriptionHeight = Frm_ErrorDescription.i500ErrorHeight(0)
                Frm_ErrorDescription.Text = "Full Error Description List"
                Frm_ErrorDescription.LbLErrorDescription.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Case Is > 500
                If CInt(LbLErrorCode.Text) > 500 Then
                    Frm_ErrorDescription.Text = "Error Description"
                    Frm_ErrorDescription.LbLErrorDescription.Text = Frm_ErrorDescription.s500ErrorArray(CInt(LbLErrorCode.Text) - 500)
                    lFont_ErrDescriptionHeight = Frm_ErrorDescription.i500ErrorHeight(CInt(LbLErrorCode.Text) - 500)
                    Frm_ErrorDescription.LbLErrorDescription.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
                End If

        End Select


        Frm_ErrorDescription.LbLErrorDescription.Height = lFont_ErrDescriptionHeight
        ' The form height is sized to the label: its height, plus its top offset, plus 77.
        Frm_ErrorDescription.Height = Frm_ErrorDescription.LbLErrorDescription.Height + Frm_ErrorDescription.LbLErrorDescription.Top + 77
    End Sub
    Public Sub Show_Invalid_Version(ByVal ssInvalidVersion As String)
        MessageBox.Show("This application supports only the CheckWeigher version." & vbLf & vbCr & _
        "However, the board detected is " & ssInvalidVersion & " and is not supported by this application." & vbLf & vbCr & "This application will terminate." & vbLf & vbCr, "Attention!!!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        ' The application ends after the warning is closed, whatever the user clicks.
        Do_End_Application()
    End Sub
    Private Sub txtPreSensorIgnoreTime_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPreSensorIgnoreTime.TextChanged
        Txt_box_Changed(eventSender, fPreSensorIgnoreTime_min, fPreSensorIgnoreTime_Max, fPreSensorIgnoreTime)
        ' The range check runs first, then Do_TimeFormat_ms_Test on the same box.
        Do_TimeFormat_ms_Test(eventSender, "0")
    End Sub
    Private Sub txtPreSensorIgnoreTime_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPreSensorIgnoreTime.Click
        ' Records which box was clicked before Click_Text_Box handles it inside GrScaleTiming.
        gsdrSender = sdrSender.PreSensorIgnoreTime
        Click_Text_Box(eventSender, GrScaleTiming)
    End Sub
    Public Sub COPY_Show_details_File(ByVal sSourceFile As String, ByVal sCopyFile As String)
        Dim Sh_details_Dir As String
        Dim sFuncName As String = "COPY_Show_details_File"
        Dim sError As String

        ' The HISTORY folder under Appldir is created outside the Try, so a failure to create it
        ' is not caught here. Only copy errors are logged. The copy overwrites any existing file
        ' of the same name.
        Sh_details_Dir = Appldir & "\HISTORY"
        If Not (Directory.Exists(Sh_details_Dir)) Then
            Directory.CreateDirectory(Sh_details_Dir)
        End If

        Try
            File.Copy(sSourceFile, Sh_details_Dir & "\" & sCopyFile, True)

        Catch ex As Exception
            sError = ""
            sError = ex.Message
            Add_to_ErrorLogFileName(sModule & " " & sFuncName & " " & sError)
        End Try

    End Sub

End Class
