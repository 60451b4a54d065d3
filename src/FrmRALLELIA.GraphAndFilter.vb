' Lays out the weight bar graph, keeps a running-average weight filter, turns weight history into
' pass/fail statistics, sets a stability readout and writes weight arrays to text files.
' Init_HI_LO_Limits_For_Graph sets the shared fields iTop and iHeight, which Do_Last_Level_bar
' later uses to place each bar, so layout must run before any bar is drawn. Readings pass through
' Update_ExtFilter, which either refills the buffer on a large jump or averages through
' Get_ExtFiltered_Weight, and then rounds the result. Init_ExtFTR_WGT must reset the buffer,
' indices and sums before filtering starts. The view-only routines switch editing on and off
' according to iCurrApplStatus.
Partial Public Class FrmRALLELIA
    Inherits System.Windows.Forms.Form

    Public Sub Init_HI_LO_Limits_For_Graph(ByVal FT As Boolean)
        LbLGraphSP_Value.Text = txtActiveSP.Text
        LbLGraphHI_Limit.Text = LbLMaxWgtLimit_Kg.Text
        LbLGraphLO_Limit.Text = LbLMinWgtLimit_Kg.Text

        LbLGraphHI.Visible = FT
        LbLGraphLo.Visible = FT
        LbLGraphSP.Visible = FT
        LbLGraphHI_Limit.Visible = FT
        LbLGraphLO_Limit.Visible = FT
        LbLGraphSP_Value.Visible = FT
        LbLGraphXscale.Visible = FT

        ' The graph range extends three limit-to-setpoint gaps beyond each limit. With SP 100, max
        ' 102 and min 98, fHImax = 102 + 3*2 = 108 and fLOmin = 98 + 3*(-2) = 92, so fDH = 16; a
        ' negative fLOmin is raised to 0.
        Dim fDeltaWghtFromSPtoHHorLL As Single = 3s
        ' iTop is one scale-label height. The X scale sits two label heights above the bottom, and
        ' the plot height leaves two label heights plus 10 pixels; for a graph 300 high with
        ' 20-pixel labels, the scale top is 260 and iHeight is 250.
        iTop = LbLGraphXscale.Height
        LbLGraphXscale.Top = GrGraph.Height - 2 * iTop
        iHeight = GrGraph.Height - LbLGraphXscale.Height * 2 - 10

        ' CSng on the label and text box contents throws if any of them is not a number.
        Dim fMaxWgtLimit_Kg As Single = CSng(LbLMaxWgtLimit_Kg.Text)
        Dim fMinWgtLimit_Kg As Single = CSng(LbLMinWgtLimit_Kg.Text)
        Dim fSP As Single = CSng(txtActiveSP.Text)

        fHImax = fMaxWgtLimit_Kg + fDeltaWghtFromSPtoHHorLL * (fMaxWgtLimit_Kg - fSP)
        fLOmin = fMinWgtLimit_Kg + fDeltaWghtFromSPtoHHorLL * (fMinWgtLimit_Kg - fSP)
        If fLOmin < 0 Then fLOmin = 0s 'Negative not allowed
        fDH = fHImax - fLOmin

        LbLGraphHI_Limit.BackColor = System.Drawing.Color.White

        ' Screen Y grows downward, so the upward pixel offset is subtracted from the plot bottom
        ' (iTop + iHeight); a value at the bottom of the range lands on that bottom line.
        Dim LHI_Top As Single = iTop - Get_Pixels_for_graph(fMaxWgtLimit_Kg, iHeight) + iHeight
        LbLGraphHI.Top = CInt(LHI_Top)
        Dim LLO_Top As Single = iTop - Get_Pixels_for_graph(fMinWgtLimit_Kg, iHeight) + iHeight
        LbLGraphLo.Top = CInt(LLO_Top)
        Dim LSP_Top As Single = iTop - Get_Pixels_for_graph(fSP, iHeight) + iHeight
        LbLGraphSP.Top = CInt(LSP_Top)

        ' Centres the setpoint value label vertically on the setpoint line.
        Dim LSP_Val_Top As Single = LSP_Top - 0.5 * LbLGraphSP_Value.Height
        LbLGraphSP_Value.Top = CInt(LSP_Val_Top)

        '******************************
        Dim LLo_Lim_Top As Single
        Dim LHi_Lim_Top As Single

        ' The LO label sits just below its line when it fits inside the graph; otherwise it is
        ' raised by half its height, kept 2 pixels below the setpoint value label, then clamped
        ' inside the graph.
        If LLO_Top + LbLGraphLO_Limit.Height < GrGraph.Height Then
            LLo_Lim_Top = LLO_Top
        Else
            LLo_Lim_Top = LLO_Top - 0.5 * LbLGraphLO_Limit.Height
            If LLo_Lim_Top < LSP_Val_Top + LbLGraphSP_Value.Height Then LLo_Lim_Top = LSP_Val_Top + LbLGraphSP_Value.Height + 2s
            If LLo_Lim_Top < 0 Then LLo_Lim_Top = 0s Else If LLo_Lim_Top > GrGraph.Height Then LLo_Lim_Top = GrGraph.Height - LbLGraphLO_Limit.Height
        End If
        LbLGraphLO_Limit.Top = CInt(LLo_Lim_Top)

        ' The HI label sits above its line when there is room; otherwise it is shifted by half its
        ' height, kept 2 pixels above the setpoint value label, then clamped inside the graph.
        If LHI_Top > LbLGraphHI_Limit.Height Then
            LHi_Lim_Top = LHI_Top - LbLGraphHI_Limit.Height
        Else
            LHi_Lim_Top = LHI_Top - 0.5 * LbLGraphHI_Limit.Height
            If LHi_Lim_Top + LbLGraphHI_Limit.Height > LSP_Val_Top Then LHi_Lim_Top = LSP_Val_Top - LbLGraphHI_Limit.Height - 2s
            If LHi_Lim_Top < 0 Then LHi_Lim_Top = 0s Else If LHi_Lim_Top > GrGraph.Height Then LHi_Lim_Top = GrGraph.Height - LbLGraphHI_Limit.Height
        End If
        LbLGraphHI_Limit.Top = CInt(LHi_Lim_Top)

        '****************************
        LbLGraphHI_Limit.Width = LbLMaxWgtLimit_Kg.Width
        LbLGraphSP_Value.Width = LbLMaxWgtLimit_Kg.Width
        LbLGraphLO_Limit.Width = LbLMaxWgtLimit_Kg.Width

        ' Lines start right after the HI limit label. Their width leaves a margin of 0.2 of that
        ' left offset; for Left 60 in a 500-wide graph, the width is 500 - 72 = 428.
        LbLGraphHI.Left = LbLGraphHI_Limit.Left + LbLGraphHI_Limit.Width
        LbLGraphHI.Width = CInt(GrGraph.Width - 1.2 * LbLGraphHI.Left)

        LbLGraphSP.Left = LbLGraphHI.Left
        LbLGraphSP.Width = LbLGraphHI.Width
        LbLGraphLo.Left = LbLGraphHI.Left
        LbLGraphLo.Width = LbLGraphHI.Width

        LbLGraphXscale.Left = LbLGraphHI.Left
        LbLGraphXscale.Width = LbLGraphHI.Width
        ' 120 pipe characters draw the tick marks of the X scale.
        LbLGraphXscale.Text = New String("|"c, 120)
    End Sub

    ''' <summary>
    ''' Removes the decimal point so the reading becomes a scaled integer; "+0011.3" becomes
    ''' "+00113", and Get_StAbility gets 113. Text that fails IsNumeric2 stops in the debugger
    ''' instead.
    ''' </summary>
    Public Sub Do_Stability_Operate_Current(ByVal sWgt As String)
        'Start_Statistics-1-Scale +0011.3   
        sWgt = sWgt.Replace(".", "")

        If IsNumeric2(sWgt) = True Then
            Dim iWgt As Int32 = CInt(sWgt)
            Get_StAbility(CInt(sWgt))
        Else
            '***** Error
            Debugger.Break()
        End If

    End Sub

    Public Sub Do_Stability_Operate_Result()
        'As For PI3000 manual
        '"Stability" value is calculated by the following formula:
        '(1 - (max_A/D - min_A/D) / 16777216) ^ 30 * 100 – 0.1 * rnd[1] 

        Dim f As Double = 1 - Convert.ToDouble(Max_A2D - Min_A2D) / 16777216
        f = 100 * f ^ 30 - 0.1 * Rnd(1)

        ' The label changes only for a result strictly between 0 and 100; other results leave the
        ' previous text shown.
        If (0 < f) And (f < 100) Then
            LbLStability.Text = "Stability " + f.ToString("0.000") + "%"
        Else
            '****** Error
        End If

        ' The flag is cleared whether or not the label was updated.
        Stability_Flag = False
    End Sub

    Private Sub btnSuspendResume_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSuspendResume.Click
        Do_SuspendResume()
    End Sub

    Private Sub ChkmodeStartsByReSet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ChkmodeStartsByReSet.Click
        ChkmodeStartsByReSet__Click()
    End Sub

    ''' <summary>
    ''' Only the last assignment to iGraphTotalWidth counts, so the item width is the X scale label
    ''' width divided by the item count. It never goes below 6; a 428-wide scale with 100 items
    ''' gives 4.28, which is raised to 6.
    ''' </summary>
    Public Function Get_iGraphItemWidth(ByVal i_MaxItemsLast As Int32) As Single
        Dim iGraphItemWidth As Single
        iGraphTotalWidth = CInt(0.98 * GrGraph.Width)

        Dim iLeft As Single = LbLGraphHI_Limit.Left
        Dim iWidth As Single = LbLGraphHI_Limit.Width
        iGraphTotalWidth = CInt(GrGraph.Width - (iLeft + iWidth))

        iGraphTotalWidth = LbLGraphXscale.Width
        iGraphItemWidth = CSng(iGraphTotalWidth / i_MaxItemsLast)
        If iGraphItemWidth < 6 Then iGraphItemWidth = 6
        Return iGraphItemWidth
    End Function

    ''' <summary>
    ''' Parameters are editable only while the status is ciApplStatusOperateStop; in any other
    ''' status the fields are locked and the info label shows the end-operate text.
    ''' </summary>
    Public Sub ShowGeneral_Info()
        btnSaveToBoard.Visible = True
        btnUnDoAllChanges.Visible = btnSaveToBoard.Visible

        Select Case iCurrApplStatus
            Case ciApplStatusOperateStop
                Do_View_Only_In_General_Tab(True)
                LbLGeneralInfo.Text = ""
            Case Else
                Do_View_Only_In_General_Tab(False)
                LbLGeneralInfo.Text = LbLGeneralInfo_Text + LbLGeneralInfo_Text_EndOperate
        End Select

    End Sub

    ''' <summary>
    ''' FT True enables every General tab input and hides the info label; False disables them and
    ''' shows the label.
    ''' </summary>
    Public Sub Do_View_Only_In_General_Tab(ByVal FT As Boolean)

        LbLGeneralInfo.Visible = Not FT
        txtFilter1.Enabled = FT
        txtFilter2.Enabled = FT
        txtDecimator.Enabled = FT

        txtZeroMax.Enabled = FT
        txtZeroMin.Enabled = FT
        txtAutoZero_TimeLimit.Enabled = FT

        chkAutoZeroAct.Enabled = FT

        txtRS485address.Enabled = FT
        ChkmodeStartsByReSet.Enabled = FT
        TxtSensorPolarityIndex.Enabled = FT

        RBNormalyOpen.Enabled = FT
        RBNormalyClose.Enabled = FT

    End Sub

    Public Sub Do_View_Only_In_OperateParameters_Tab(ByVal FT As Boolean)
        LbLOperator_parameters_Info.Visible = Not FT
        Do_cmd_Change_Enabled(FT)
    End Sub

    Public Sub ShowOperator_parameters_Info()
        btnSaveToBoard.Visible = True
        btnUnDoAllChanges.Visible = btnSaveToBoard.Visible

        Select Case iCurrApplStatus
            Case ciApplStatusOperateStop
                Do_View_Only_In_OperateParameters_Tab(True)
                LbLGeneralInfo.Text = ""
            Case Else
                Do_View_Only_In_OperateParameters_Tab(False)
                LbLOperator_parameters_Info.Text = LbLGeneralInfo_Text + LbLGeneralInfo_Text_EndOperate
        End Select

    End Sub

    ''' <summary>
    ''' f_val is a percentage of the plot height, and the bar grows upward from the bottom line iTop
    ''' + iHeight. With iHeight 250 and f_val 40, the height is 100 and the top is iTop + 150.
    ''' </summary>
    Public Sub Do_Last_Level_bar(ByVal i_LastGraphItem As Int32, ByVal f_val As Single, ByVal s_LstBxString As String)
        LevelBar(i_LastGraphItem).Height = CInt(0.01 * iHeight * f_val)
        LevelBar(i_LastGraphItem).Top = iTop + iHeight - LevelBar(i_LastGraphItem).Height
        toolTip1.SetToolTip(LevelBar(i_LastGraphItem), s_LstBxString)
    End Sub

    ''' <summary>
    ''' Clears slots 0 through ciExternFilterWgtSize inclusive. The oldest index starts one ahead of
    ''' the youngest, so each write removes the slot right after it from the sum.
    ''' </summary>
    Public Sub Init_ExtFTR_WGT()
        Dim i As Int32
        For i = 0 To ciExternFilterWgtSize
            fExtFTR_WGT(i) = 0s
        Next
        iExtFTR_WGT_yungest_index = 0 'index for THE YUNGEST Weight
        iExtFTR_WGT_oldest_index = 1 'index for THE OLDEST Weight
        fExtFTR_WGT_SUM = 0s
        fExtFTR_WGT_PrevSUM = 0s
        bExtFTR_WGT_BufferFULL_Flag = False
    End Sub

    ''' <summary>
    ''' Keeps a running sum: it stores the new weight, adds it and subtracts the value in the oldest
    ''' slot, then advances both indices, wrapping them at ciExternFilterWgtSize. Until the buffer
    ''' fills, it divides by the number of writes so far; after an init, readings 10 and then 12
    ''' give 10/1 and then 22/2 = 11. Once full, it divides by 199.
    ''' </summary>
    Private Function Get_ExtFiltered_Weight(ByVal fCurWgt As Single) As Single
        Dim fFiltered_Weight As Single

        fExtFTR_WGT(iExtFTR_WGT_yungest_index) = fCurWgt
        fExtFTR_WGT_PrevSUM = fExtFTR_WGT_SUM
        fExtFTR_WGT_SUM = fExtFTR_WGT_PrevSUM + fCurWgt - fExtFTR_WGT(iExtFTR_WGT_oldest_index)

        iExtFTR_WGT_yungest_index += 1 'index for THE YUNGEST Weight
        If iExtFTR_WGT_yungest_index >= ciExternFilterWgtSize Then
            bExtFTR_WGT_BufferFULL_Flag = True
            iExtFTR_WGT_yungest_index = 0
        End If
        iExtFTR_WGT_oldest_index += 1            'index for THE OLDEST Weight
        If iExtFTR_WGT_oldest_index >= ciExternFilterWgtSize Then iExtFTR_WGT_oldest_index = 0

        If bExtFTR_WGT_BufferFULL_Flag = False Then
            fFiltered_Weight = CSng(fExtFTR_WGT_SUM / iExtFTR_WGT_yungest_index)
        Else
            fFiltered_Weight = CSng(fExtFTR_WGT_SUM / 199)
        End If

        Return fFiltered_Weight
    End Function

    ''' <summary>
    ''' Each call sets the color only once, so the 503 blink appears only when this is called
    ''' repeatedly.
    ''' </summary>
    Public Sub Do_Flash_FailError()
        Dim I As Int32

        If iCHW_ErrorCode = 503 Then
            I = GetTickCount()
            ' For the setpoint error the label blinks: red while the tick count modulo
            ' 1000 is under 500, gray otherwise. Any other error shows steady red.
            If I Mod 1000 < 500 Then
                LbLPcentFailLast.BackColor = Color.Red
            Else
                LbLPcentFailLast.BackColor = Color.Gray
            End If
        Else
            LbLPcentFailLast.BackColor = Color.Red
        End If

    End Sub

    ''' <summary>
    ''' Codes other than 503 only manage the error message: 529 shows the auto-zero message and
    ''' returns at once.
    ''' </summary>
    Public Sub Do_Vibration_FailError(ByVal i_OperateCounter As Int32)
        If iCHW_ErrorCode <> 503 Then
            If iCHW_ErrorCode = 529 Then
                lblErrMessage.Text = csInitial_WGT_is_OUT_AutoZero
                lblErrMessage.Visible = True
            Else
                ' An auto-name log message is left as it is. Other text is cleared only once
                ' Timer_counter passes 50.
                If lblErrMessage.Text = LogChW_Auto_Name_Message Then
                ElseIf Timer_counter > 50 Then
                    lblErrMessage.Text = ""
                    lblErrMessage.Visible = False
                Else
                    'notinh
                End If
            End If
            Exit Sub
        End If

        ' The counter's parity moves the label one pixel left on even calls and right on odd ones,
        ' so consecutive counts shake it in place.
        If i_OperateCounter Mod 2 = 0 Then
            LbLPcentFailLast.Left -= 1
        Else
            LbLPcentFailLast.Left += 1
        End If

        lblErrMessage.Text = csPercent_Of_Fail
        lblErrMessage.Visible = True

    End Sub

    ''' <summary>
    ''' Zeroes all counters and sums, then sorts each history weight. Above fMaxWgtLimit_Kg counts
    ''' as over and fail, below fMinWgtLimit_Kg as under and fail, and a weight equal to a limit
    ''' counts as pass. Items that cannot convert stop in the debugger and are skipped.
    ''' </summary>
    Public Sub Do_Last_Average()

        iCounterPassLast = 0
        fSumPassLast = 0s
        fAveragePassLast = 0s

        iCounterFailLast = 0
        fSumFailLast = 0s
        fAverageFailLast = 0s

        iCounterOverLast = 0
        fSumOverLast = 0s
        fAverageOverLast = 0s

        iCounterUnderLast = 0
        fSumUnderLast = 0s
        fAverageUnderLast = 0s

        Dim i As Int32
        Dim fWgt As Single

        For i = 0 To LstbxHistoryWgt.Items.Count - 1
            Try
                fWgt = CSng(LstbxHistoryWgt.Items(i))
                If fWgt > fMaxWgtLimit_Kg Then
                    iCounterOverLast += 1
                    fSumOverLast += fWgt
                    iCounterFailLast += 1
                    fSumFailLast += fWgt
                Else                    'Not Overweighed
                    If fWgt < fMinWgtLimit_Kg Then
                        iCounterUnderLast += 1
                        fSumUnderLast += fWgt
                        iCounterFailLast += 1
                        fSumFailLast += fWgt
                    Else                    'Not Underweighed (and not Overweighed)
                        iCounterPassLast += 1
                        fSumPassLast += fWgt
                    End If
                End If
            Catch ex As Exception
                Debugger.Break()
            End Try
        Next

        ' The total item count, including any skipped items, goes to Do_All_P_cent.
        Do_All_P_cent(LstbxHistoryWgt.Items.Count)
        Do_All_LBL_Items_AverLast()
    End Sub

    Private Sub txtCorrectionFactor_TextChanged1(ByVal sender As Object, ByVal e As EventArgs) Handles txtCorrectionFactor.TextChanged
        Dim b As Boolean = txtCorrectionFactor.Enabled

        ' Passes the correction-factor range and its current value to the shared text-box handler,
        ' then checks the text against a four-decimal format.
        Txt_box_Changed(sender, fCorrectionFactor_min, fCorrectionFactor_Max, fCorrectionFactor)

        Do_TimeFormat_ms_Test(sender, "0.0000")

    End Sub
    ''' <summary>
    ''' Overwrites the file in the current directory. Entries from index 1 go out with Print, which
    ''' adds no line break, until iEnd or the first empty entry. LF becomes CRLF, and a "-1  1" line
    ''' and an end caption follow.
    ''' </summary>
    Public Sub SaveArrayToFile(ByVal iEnd As Int32)
        '*** Save file
        Dim ii As Int32
        Dim sFileName As String = "CHW_Weight_Array.txt"
        Dim FileNum As Int32 = FreeFile()             ' Find an unused file number.

        FileOpen(FileNum, sFileName, OpenMode.Output)

        Print(FileNum, "Check-Wegher Weight Start:")
        For ii = 1 To iEnd
            If Glob_sR(ii) = vbNullString Then Exit For
            Print(FileNum, Glob_sR(ii).Replace(vbLf, vbCrLf))
        Next
        PrintLine(FileNum, "")
        PrintLine(FileNum, "-1  1")
        PrintLine(FileNum, "Check-Wegher Weight End:")
        FileClose(FileNum)            ' Close the file.

    End Sub

    ''' <summary>
    ''' A jump larger than iMaxDeltaWeightFilter refills every buffer slot with the new reading, so
    ''' the output follows the jump at once instead of ramping. The sum is set to 199 times the
    ''' reading so that dividing by 199 returns it; with a threshold of 2, going from 0 to 5 returns
    ''' 5. Readings below iZeroWeightFilter reset to 0.
    ''' </summary>
    Public Function Update_ExtFilter(ByVal fWgt__Prev As Single, ByVal fWgt__current As Single) As Single
        Dim ii As Int32

        If Math.Abs(fWgt__Prev - fWgt__current) > iMaxDeltaWeightFilter Then 'Test
            If fWgt__current < iZeroWeightFilter Then fWgt__current = 0.0F
            For ii = 0 To 199
                fExtFTR_WGT(ii) = fWgt__current
            Next

            fExtFTR_WGT_PrevSUM = 199 * fWgt__current
            fExtFTR_WGT_SUM = fExtFTR_WGT_PrevSUM

            Update_ExtFilter = fWgt__current
            bExtFTR_WGT_BufferFULL_Flag = True
        Else
            Update_ExtFilter = Get_ExtFiltered_Weight(fWgt__current)
        End If

        ' Every path, reset or averaged, is rounded to the resolution chosen by giResolIndex.
        Update_ExtFilter = CSng(Get_WeightInReosolutionFormat(Update_ExtFilter, giResolIndex))

    End Function
    ''' <summary>
    ''' Marks a window of the graph array. For iEnd 500, ignore time 20 and on-scale time 100,
    ''' iStart is 380 and iEnd2Print is 480. The entries at those two indices are overwritten in
    ''' Glob_sR4Graph itself with the line "1 -1.2345".
    ''' </summary>
    Public Sub SaveArrayToFile2(ByVal iEnd As Int32)
        Dim ii As Int32
        Dim sFileName As String = "CHW_Weight_Array.txt"
        Dim sUnit As String = Cbx_Unit.Text

        Dim nIgnoreFirstItems As Int32 = 0
        Dim iOnTheScale As Int32 = 0
        Dim iStart As Int32 = 0
        Dim iEnd2Print As Int32 = 0

        nIgnoreFirstItems = CInt(txtPreSensorIgnoreTime.Text)
        iOnTheScale = CInt(txtOnScaleTime.Text)

        Dim FileNum As Int32 = FreeFile()             ' Find an unused file number.
        FileOpen(FileNum, sFileName, OpenMode.Output)

        iStart = iEnd - nIgnoreFirstItems - iOnTheScale
        iEnd2Print = iEnd - nIgnoreFirstItems
        PrintCaption_4_Graph_file(FileNum, "firstString", "ss2", "0.01", sUnit, iStart, iEnd2Print, iEnd - 3)

        ' Stops at iEnd or the first empty entry.
        For ii = 1 To iEnd
            If Glob_sR4Graph(ii) = vbNullString Then Exit For

            If ii = iStart Then
                Glob_sR4Graph(ii) = "1 -1.2345"
            ElseIf nIgnoreFirstItems >= 0 Then
                If ii = iEnd2Print Then
                    Glob_sR4Graph(ii) = "1 -1.2345"
                End If
            End If

            Dim s As String
            Dim I As Int32
            Dim snum As String
            Dim s2 As String

            s = Glob_sR4Graph(ii)
            s = s.Trim()
            I = s.IndexOf(" ")

            ' A line is written only when it has a space after a non-empty first field, and both
            ' the text before the space and the text from the space onward pass IsNumeric2.
            If I > 0 Then
                snum = s.Substring(0, I)
                If IsNumeric2(snum) Then
                    s2 = s.Substring(I)
                    If IsNumeric2(s2) Then
                        PrintLine(FileNum, Glob_sR4Graph(ii))
                    End If
                End If
            End If

        Next

        PrintFoot_4_Graph_file(FileNum)

        FileClose(FileNum)            ' Close the file.
        Dim dt As DateTime = Now
        ' After the file is closed, a copy is kept under an "HG_" name built from the current date
        ' and time, then the graph is shown from the original file.
        COPY_Show_details_File(sFileName, "HG_" + GetAutoDateTimeName(dt) + ".txt")

        ShowLastHistGraph(sFileName)

    End Sub
    Private Sub btnStopStatistics_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnStopStatistics.Click
        Do_Stop_Statistics()
    End Sub

    ''' <summary>
    ''' Population standard deviation of the history list, dividing by N. For 9, 10 and 11, the mean
    ''' is 10 and the squared differences sum to 2, so sqrt(2/3) ≈ 0.816. An empty list or a mean
    ''' smaller than 0.1 in magnitude returns 0.
    ''' </summary>
    Private Function Get_Deviation() As Single
        Dim iItem As Int32
        Dim i_N As Int32

        Dim fAve As Single 'Average value
        Dim fSUM As Single
        Dim fSumSqDiff As Single
        Dim fWgt As Single

        Try
            i_N = LstbxHistoryWgt.Items.Count

            fSUM = 0s
            If i_N < 1 Then
                Return 0.0F
            End If

            For iItem = 1 To i_N
                fWgt = CSng(LstbxHistoryWgt.Items(iItem - 1))
                fSUM += fWgt
            Next

            fAve = CSng(fSUM / i_N)
            If Math.Abs(fAve) < 0.1 Then       'Dividing by zero
                Return 0.0F
            End If

            fSumSqDiff = 0.0F
            For iItem = 1 To i_N
                fSumSqDiff += (fAve - LstbxHistoryWgt.Items(iItem - 1)) ^ 2
            Next

            Get_Deviation = CSng(Math.Sqrt(fSumSqDiff / i_N))

        Catch ex As Exception
            Debugger.Break()
        End Try

    End Function

    ''' <summary>
    ''' Clears the port input, sends the command, waits with Delay(50) and reads the reply. Any
    ''' exception is logged to the error log with sModule and the routine name instead of being
    ''' raised.
    ''' </summary>
    Public Sub Do_ClearLastSummery(ByVal sCommand As String)
        Dim iBytesRead, iCrPos As Int32
        Dim sErrMsg, sReply As String
        Dim sRMsg As String = "Do_ClearLastSummery"

        sErrMsg = ""

        Try
            m_CommPort.ClearInputBuffer()
            m_CommPort.WriteCOM(sCommand)
            Delay(50)

            iBytesRead = m_CommPort.ReadCOM(3)
            If iBytesRead > 0 Then
                sReply = m_CommPort.InputStreamString
                iCrPos = sReply.IndexOf(vbCr)
                If iCrPos >= 0 Then
                    If sReply.Substring(0, 1) = sCommand Then
                    Else
                    End If
                Else


                End If

            End If
        Catch ex As Exception
            sErrMsg = ex.Message
            Add_to_ErrorLogFileName(sModule + " " + sRMsg + " " + sErrMsg)
        End Try


    End Sub

    ''' <summary>
    ''' While the error label has text, shows it and stops; the empty-scale hint is added only for
    ''' the auto-zero error. While the operate button still shows csStartOperate, it either warns
    ''' about unsaved parameters or starts operate, and the loop repeats until the button text
    ''' changes.
    ''' </summary>
    Private Sub btnStartStatistics_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnStartStatistics.Click
        Dim sMsg As String

        While True
            If lblErrMessage.Text <> "" Then
                sMsg = ""
                sMsg += "Please note:" + vbLf + vbCr
                sMsg += lblErrMessage.Text

                If lblErrMessage.Text = csInitial_WGT_is_OUT_AutoZero Then
                    sMsg += vbLf + vbCr + "Please make sure that the scale is empty and click 'Start Statistics' again."
                End If

                MessageBox.Show(sMsg, "Attention!!!", MessageBoxButtons.OK)
                Exit Sub
            End If

            If btnStartOperate.Text = csStartOperate Then
                If btnSaveToBoard.Enabled Then
                    Show_MsgBox_Param_wereNotSavedToBoard()
                Else
                    StartOperate()
                End If
            Else
                Exit While
            End If

        End While

        sMsg = ""
        sMsg += "Please note:" + vbLf + vbCr
        sMsg += "As long as 'Start Statistics' is pressed, the 'Operate' running is temporarily suspended." + vbLf + vbCr
        sMsg += "It will be resumed when you click 'Stop Statistics' or 'Save'." + vbLf + vbCr
        sMsg += vbLf + vbCr

        MessageBox.Show(sMsg, "Attention!!!", MessageBoxButtons.OK)
        ' Switches to the advanced-start status and swaps the Start and Stop Statistics buttons.
        ' It disables static calibration, sets the statistics flag and resets statistics, then
        ' disables Start Operate so operate cannot be restarted while statistics run.
        iCurrApplStatus = ciApplStatusAdvanced_Start
        lblErrMessage.Text = ""
        btnStartStatistics.Enabled = False
        btnStopStatistics.Enabled = Not btnStartStatistics.Enabled
        txtStaticWeightCalib.Enabled = False
        RunStatistics_Test2_Flag = True
        LbLDynamicWeight.Text = "READY"

        Init_Statistics()

        btnStartOperate.Enabled = False
    End Sub


End Class
