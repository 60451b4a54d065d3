' Keeps the operate-tab statistics of a weighing form. Each result weight read from the display is
' sorted against the min and max limits into under, over or pass, and counts, sums, averages and
' percentages go to labels for a running total and for a windowed "last" summary kept in a ring
' array. Init_Last_Summery must run before the window is used, because it sizes the ring from the
' volume text box and loads the limit fields that Do_TotalSummery compares against. Setpoint
' changes, tab entry and the clear buttons all reset the summaries through the same init routines.
' Other routines colour the four input and output indicator labels from bit strings, write integer
' parameters to the board, and build, shift and scale the stack of level bars in the graph group.
Option Strict Off
Option Explicit On
Imports NineRays.Win.Widgets
Partial Public Class FrmRALLELIA
    Inherits System.Windows.Forms.Form

    '##ModelId=41EE1FF9030F
    Private Sub Init_Last_Summery()

        Dim i As Integer

        ' The window restarts empty, so percentages and averages built afterwards count only
        ' weights added after this reset.
        Last_SummeryCounter = 0
        LstbxHistory.Items.Clear()
        LstbxHistoryWgt.Items.Clear()

        ' CInt throws on non-numeric text. ReDim takes an upper bound, so the array gets
        ' iMaxItemsLast+1 elements, and Preserve keeps the values that still fit. The ring starts
        ' again at slot 0, inside the new size.
        iMaxItemsLast = CInt(txtVolumeItems.Text)
        ReDim Preserve fHistoryWeight(iMaxItemsLast)
        ' Do_History_Weight advances both pointers by one per weight and wraps both at
        ' iMaxItemsLast, so after this reset they move together. Only slots 0 to iMaxItemsLast-1
        ' are written: with a volume of 5 the array has 6 elements and slots 0 to 4 cycle.
        iYoungest_index = 0 : iOldest_index = 0

        'Initiate all Last_Summery' values:
        fSumPassLast = 0
        ' fAveragePassLast and the other class averages are not zeroed here, and Do_Average keeps
        ' a previous average while its counter is still zero.
        iCounterPassLast = 0
        fSumFailLast = 0
        iCounterFailLast = 0
        fSumOverLast = 0
        iCounterOverLast = 0
        fSumUnderLast = 0
        iCounterUnderLast = 0
        fAverageTotalLast = 0
        fSumTotalLast = 0
        iCounterTotalLast = 0

        ' The limits are reread from their labels only here. Do_TotalSummery classifies against
        ' these fields, so a changed limit label takes effect only after a reset. CSng throws on
        ' non-numeric label text.
        fMinWgtLimit_Kg = CSng(LbLMinWgtLimit_Kg.Text)
        fMaxWgtLimit_Kg = CSng(LbLMaxWgtLimit_Kg.Text)

        LbLItemsPassLast.Text = CStr(iCounterPassLast)
        LbLItemsFailLast.Text = CStr(iCounterFailLast)
        LbLItemsOverLast.Text = CStr(iCounterOverLast)
        LbLItemsUnderLast.Text = CStr(iCounterUnderLast)
        ' The total is shown as pass plus fail, which is zero right after the reset.
        LbLItemsTotalLast.Text = System.Convert.ToString(iCounterPassLast + iCounterFailLast)
        LbLItemsTotalLast.Visible = True
        LbLPcentPassLast.Text = System.Convert.ToString(0)
        LbLPcentFailLast.Text = System.Convert.ToString(0)
        LbLPcentOverLast.Text = System.Convert.ToString(0)
        LbLPcentUnderLast.Text = System.Convert.ToString(0)
        LbLAveragePassLast.Text = CStr(0)
        LbLAverageFailLast.Text = CStr(0)
        LbLAverageOverLast.Text = CStr(0)
        LbLAverageUnderLast.Text = CStr(0)

        LstbxHistory.Items.Clear()
        LstbxHistoryWgt.Items.Clear()

        Dim iMaxlevelBar As Integer = LevelBar.Length

        ' Disposes bars 0 to NumberOfLevelBars-1. Kill_LevelBar skips empty slots, and the count
        ' is zeroed so that Init_LevelBar counts up from scratch.
        If NumberOfLevelBars > 0 Then
            For i = 0 To NumberOfLevelBars - 1
                Kill_LevelBar(i)
            Next
        End If
        NumberOfLevelBars = 0

        LbLAverageLastLast.Text = CStr(0)
        ' Stays disabled until Do_All_P_cent re-enables it for a non-empty window while logging is
        ' off.
        btnClearLastSummery.Enabled = False

    End Sub

    '##ModelId=41EE1FFA0059
    Private Sub Do_TotalSummery()
        ' Only the averages and percentages are local. The T sums and counters are form fields
        ' that build up across calls until Init_Total_Summery clears them.
        Dim fAverageTotalT As Single
        Dim fAverageFailT As Single
        Dim fAveragePassT As Single
        Dim fAverageOverT As Single
        Dim fAverageUnderT As Single
        Dim fPcentFail As Single
        Dim fPcentPass As Single
        Dim fPcentUnder As Single
        Dim fPcentOver As Single
        Dim fFailWeight As Single
        Dim fEL_Lo As Single
        Dim fEL_HI As Single
        fAveragePassT = 0
        fAverageFailT = 0
        fAverageOverT = 0
        fAverageUnderT = 0
        fAverageTotalT = 0

        ' CSng throws on non-numeric display text before any counter changes.
        fResultWeight = CSng(DLEDResultWeight.Text)
        ' The total counts the current item first, so the percentage divisions below never divide
        ' by zero.
        iCounterTotalT = iCounterTotalT + 1
        ' Both comparisons are strict, so a weight exactly on a limit passes. With limits 0.95 and
        ' 1.05, a weight of 1.05 passes and 1.051 counts as over.
        If fResultWeight < fMinWgtLimit_Kg Then
            fSumUnderT = fSumUnderT + fResultWeight
            iCounterUnderT = iCounterUnderT + 1
            fAverageUnderT = CSng(fSumUnderT / iCounterUnderT)
            LbLItemsUnderT.Text = CStr(iCounterUnderT)
            LbLAverageUnderT.Text = fAverageUnderT.ToString(gsCurResolutionFormat)

            fEL_Lo = fResultWeight
            ' Under items also go into the fail sums, so fail always equals under plus over.
            fFailWeight = fResultWeight
            fSumFailT = fSumFailT + fFailWeight
            iCounterFailT = iCounterFailT + 1
            fAverageFailT = CSng(fSumFailT / iCounterFailT)
            LbLItemsFailT.Text = CStr(iCounterFailT)
            LbLAverageFailT.Text = fAverageFailT.ToString(gsCurResolutionFormat)
        Else
            If fResultWeight > fMaxWgtLimit_Kg Then

                fSumOverT = fSumOverT + fResultWeight
                iCounterOverT = iCounterOverT + 1
                fAverageOverT = CSng(fSumOverT / iCounterOverT)
                LbLItemsOverT.Text = CStr(iCounterOverT)
                LbLAverageOverT.Text = fAverageOverT.ToString(gsCurResolutionFormat)

                fEL_HI = fResultWeight
                fFailWeight = fResultWeight
                fSumFailT = fSumFailT + fFailWeight
                iCounterFailT = iCounterFailT + 1
                fAverageFailT = CSng(fSumFailT / iCounterFailT)
                LbLItemsFailT.Text = CStr(iCounterFailT)
                LbLAverageFailT.Text = fAverageFailT.ToString(gsCurResolutionFormat)
            Else
                fSumPassT = fSumPassT + fResultWeight
                iCounterPassT = iCounterPassT + 1
                fAveragePassT = CSng(fSumPassT / iCounterPassT)
                LbLItemsPassT.Text = CStr(iCounterPassT)
                LbLAveragePassT.Text = fAveragePassT.ToString(gsCurResolutionFormat)
            End If
        End If

        ' Integer / Integer gives a Double here before CSng. For example, 3 passes out of 4 items
        ' shows "75.0".
        fPcentPass = CSng(100 * iCounterPassT / iCounterTotalT)
        LbLPcentPassT.Text = fPcentPass.ToString("0.0")
        fPcentFail = CSng(100 * iCounterFailT / iCounterTotalT)
        LbLPcentFailT.Text = fPcentFail.ToString("0.0")
        fPcentOver = CSng(100 * iCounterOverT / iCounterTotalT)
        LbLPcentOverT.Text = fPcentOver.ToString("0.0")
        fPcentUnder = CSng(100 * iCounterUnderT / iCounterTotalT)
        LbLPcentUnderT.Text = fPcentUnder.ToString("0.0")
        ' Each call adds one to iCounterTotalT and one to either pass or fail, so this sum follows
        ' the same count.
        LbLItemsTotalT.Text = System.Convert.ToString(iCounterFailT + iCounterPassT)

        ' Mirror labels repeat the total and fail counts for a second place on the form.
        LbLItemsTotalT_o.Text = LbLItemsTotalT.Text
        LbLItemsFailT_o.Text = LbLItemsFailT.Text

        ' The clear buttons are enabled only while logging is off and at least one item has been
        ' counted.
        If Not SaveToLog_Flag Then
            If iCounterFailT + iCounterPassT > 0 Then
                btnClearTotalSummery.Enabled = True
                BtnClearTotalWeight.Enabled = True
            End If
        End If
    End Sub

    '##ModelId=430E02CA02DE
    Public Sub Do_CHW_Outputs(ByVal sCurOutputs As String)

        ' The bit string is read right to left: character 3 drives output 1 and character 0 drives
        ' output 4, so "0001" lights only output 1. A string shorter than four characters makes
        ' Substring throw.
        If sCurOutputs.Substring(3, 1) = "1" Then
            LbLOutput1.BackColor = OutputColorON
        Else 'OFF
            LbLOutput1.BackColor = OutputColorOFF
        End If

        If sCurOutputs.Substring(2, 1) = "1" Then
            LbLOutput2.BackColor = OutputColorON
        Else 'OFF
            LbLOutput2.BackColor = OutputColorOFF
        End If
        If sCurOutputs.Substring(1, 1) = "1" Then
            LbLOutput3.BackColor = OutputColorON
        Else 'OFF
            LbLOutput3.BackColor = OutputColorOFF
        End If
        If sCurOutputs.Substring(0, 1) = "1" Then
            LbLOutput4.BackColor = OutputColorON
        Else 'OFF
            LbLOutput4.BackColor = OutputColorOFF
        End If
    End Sub

    '##ModelId=4375BCED02CF
    Public Sub Do_CHW_Inputs(ByVal sCurInputs As String)

        ' Same right-to-left mapping as the outputs: "1000" lights only input 4.
        If sCurInputs.Substring(3, 1) = "1" Then
            LbLInput1.BackColor = InputColorON
        Else 'OFF
            LbLInput1.BackColor = InputColorOFF
        End If

        If sCurInputs.Substring(2, 1) = "1" Then
            LbLInput2.BackColor = InputColorON
        Else 'OFF
            LbLInput2.BackColor = InputColorOFF
        End If
        If sCurInputs.Substring(1, 1) = "1" Then
            LbLInput3.BackColor = InputColorON
        Else 'OFF
            LbLInput3.BackColor = InputColorOFF
        End If
        If sCurInputs.Substring(0, 1) = "1" Then
            LbLInput4.BackColor = InputColorON
        Else 'OFF
            LbLInput4.BackColor = InputColorOFF
        End If
    End Sub

    '##ModelId=4443E3910326
    Public Sub Do_History_Weight()
        'Saving the new Value And adjusting the pointers:
        iCounterFailLast = iCounterOverLast + iCounterUnderLast
        If iCounterFailLast + iCounterPassLast <> iMaxItemsLast Then
        End If
        Dim fOldestResultWgt As Single = CSng(fHistoryWeight(iYoungest_index))
        ' The new weight overwrites the slot at iYoungest_index, which once the ring has filled
        ' holds the oldest stored weight.
        fHistoryWeight(iYoungest_index) = fResultWeight
        Dim fnewOldestResultWgt As Single = CSng(fHistoryWeight(iYoungest_index))
        ' With a window of 3, writes land in slots 0, 1, 2, 0, 1 and so on.
        iYoungest_index = iYoungest_index + 1
        If iYoungest_index >= iMaxItemsLast Then
            iYoungest_index = 0
        End If
        iOldest_index = iOldest_index + 1
        If iOldest_index >= iMaxItemsLast Then
            iOldest_index = 0
        End If

        ' Fail is derived from over plus under. The pass, over and under counters themselves are
        ' not changed in this method.
        iCounterFailLast = iCounterOverLast + iCounterUnderLast
        If iCounterFailLast + iCounterPassLast <> iMaxItemsLast Then
        End If
        ' Percentages are always taken against the full window size, not the number of items seen
        ' so far. With a window of 10 and 2 passes, pass shows "20.0".
        Do_All_P_cent(iMaxItemsLast)
    End Sub

    '##ModelId=42FFFE0B0212
    Public Sub Do_All_P_cent(ByVal iItemsNumber As Integer)
        Dim fPcentFail As Single
        Dim fPcentPass As Single
        Dim fPcentUnder As Single
        Dim fPcentOver As Single

        ' Integer division with / yields a Double, so an iItemsNumber of zero gives NaN or
        ' infinity in the labels rather than an exception.
        fPcentPass = CSng(100 * iCounterPassLast / iItemsNumber)
        LbLPcentPassLast.Text = fPcentPass.ToString("0.0")
        fPcentFail = CSng(100 * iCounterFailLast / iItemsNumber)
        LbLPcentFailLast.Text = fPcentFail.ToString("0.0")
        fPcentOver = CSng(100 * iCounterOverLast / iItemsNumber)
        LbLPcentOverLast.Text = fPcentOver.ToString("0.0")
        fPcentUnder = CSng(100 * iCounterUnderLast / iItemsNumber)
        LbLPcentUnderLast.Text = fPcentUnder.ToString("0.0")

        ' The total label shows the size passed in, which is the window size when called from
        ' Do_History_Weight.
        LbLItemsTotalLast.Text = CStr(iItemsNumber)

        If iMaxItemsLast = iCounterTotalLast Then iCounterTotalLast = iMaxItemsLast
        If Not SaveToLog_Flag Then
            ' As with the total summary, the clear button is enabled only when logging is off.
            If iItemsNumber > 0 Then btnClearLastSummery.Enabled = True
        End If

    End Sub

    '##ModelId=42FFFE1503CD
    Public Sub Do_All_LBL_Items_AverLast()
        ' Averages are recomputed first so that the labels match the current sums and counters.
        Do_Average()
        LbLAveragePassLast.Text = fAveragePassLast.ToString(gsCurResolutionFormat)
        LbLItemsPassLast.Text = CStr(iCounterPassLast)
        LbLItemsFailLast.Text = CStr(iCounterFailLast)
        LbLAverageFailLast.Text = fAverageFailLast.ToString(gsCurResolutionFormat)
        LbLItemsUnderLast.Text = CStr(iCounterUnderLast)
        LbLAverageUnderLast.Text = fAverageUnderLast.ToString(gsCurResolutionFormat)
        LbLItemsOverLast.Text = CStr(iCounterOverLast)
        LbLAverageOverLast.Text = fAverageOverLast.ToString(gsCurResolutionFormat)
    End Sub

    '##ModelId=42FFFE160000
    Public Sub Do_Average()
        ' Each average is updated only when its counter is positive. Otherwise it keeps its
        ' earlier value instead of dividing by zero.
        If iCounterPassLast > 0 Then
            fAveragePassLast = CSng(fSumPassLast / iCounterPassLast)
        End If
        If iCounterFailLast > 0 Then
            fAverageFailLast = CSng(fSumFailLast / iCounterFailLast)
        End If
        If iCounterOverLast > 0 Then
            fAverageOverLast = CSng(fSumOverLast / iCounterOverLast)
        End If
        If iCounterUnderLast > 0 Then
            fAverageUnderLast = CSng(fSumUnderLast / iCounterUnderLast)
        End If
    End Sub

    '##ModelId=42FFFE180111
    Private Sub btnClearLastSummery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearLastSummery.Click
        ' Nothing is reset unless the user confirms. The flag is raised only after the reset has
        ' finished.
        If Are_you_sure_ToClear("Last Summary") Then
            Init_Last_Summery()
            ClearLastSummery_Flag = True
        End If
    End Sub
    Private Sub btnErrorClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnErrorClear.Click
        ErrorClear_Flag = True
    End Sub

    '##ModelId=44A8C568039B
    Private Sub Do_Set_Point_Changed2(ByVal Index As Integer)

        ' Any Index other than 1, 2 or 3 leaves newMainTargetWgtText as Nothing, which
        ' Convert.ToSingle turns into 0.
        iSP_Active_Index = Index

        Dim newMainTargetWgtText As String
        Select Case Index
            Case 1
                newMainTargetWgtText = txtSP1.Text
            Case 2
                newMainTargetWgtText = txtSP2.Text
            Case 3
                newMainTargetWgtText = txtSP3.Text
        End Select

        GrCurrentSetpoint.BackColor = System.Drawing.Color.Red
        DLED_CurSetpoint.Text = newMainTargetWgtText
        ' Non-numeric setpoint text throws here, after the display has already been set to that
        ' text.
        Dim fSetPointWeight As Single = System.Convert.ToSingle(newMainTargetWgtText)
        LbL_SP_Message.Text = "Setpoint was changed"

        ' The tooltip shows the parsed value with two decimals, so "1.5" appears as "1.50".
        toolTip1.SetToolTip(LbL_SP_Message, "Setpoint was changed to " + fSetPointWeight.ToString("0.00"))
        GrCurrentSetpoint.Text = csCurrentSetpoint & iSP_Active_Index & "]  (" & LbLUnit.Text & ")"

        Do_SetpointsLimits(fSetPointWeight)
        Select_Start_Setpoint_2(Index)

        ' Changing setpoints discards both the windowed and the total statistics, since they were
        ' collected against the old limits.
        Init_Last_Summery()
        Init_Total_Summery()

        Do_SetpointsLimits(fSetPointWeight)

        lblErrMessage.Text = "Setpoint was changed"
        lblErrMessage.Visible = True
        Timer_counter = 0

    End Sub

    '##ModelId=4443E3910258
    Public Sub Init_Tab_General_Interface()
        Do_Visible_CSP_RW_Toal_Fail_Log(False)
        ' Only the start-operate prompt is cleared, so any other message stays visible.
        If lblErrMessage.Text = csClickStartOperate Then lblErrMessage.Text = ""
        ShowGeneral_Info()

        If iCurrApplStatus = ciApplStatusAdvanced_Start Then
            Do_View_Only_In_General_Tab(False)
            lblErrMessage.Text = ""
        End If

        ' The auto-start caption follows the weigher mode chosen with the radio buttons.
        If RB_CheckWeigher.Checked Then
            ChkmodeStartsByReSet.Text = csCheckModeStartsAutomatically
        Else
            ChkmodeStartsByReSet.Text = csCatchModeStartsAutomatically
        End If
        ChkAutoZeroAct__Click()
    End Sub
    Public Sub Init_Tab_OperatorParameters()
        Do_Visible_CSP_RW_Toal_Fail_Log(False)

        ' Undo always copies the visibility of the save button, so the two appear and disappear
        ' together.
        btnSaveToBoard.Visible = True
        btnUnDoAllChanges.Visible = btnSaveToBoard.Visible

        GrAveraging.Visible = False
        GrAveraging.Text = "P1"

        If lblErrMessage.Text = csClickStartOperate Then lblErrMessage.Text = ""
        ShowOperator_parameters_Info()
        If iCurrApplStatus = ciApplStatusAdvanced_Start Then
            Do_View_Only_In_OperateParameters_Tab(False)
            lblErrMessage.Text = ""

        End If

        If RB_CatchWeigher.Checked Then
            Show_Hide_CXW_mode(False)
        End If
    End Sub
    Private Sub Init_Tab_Operate()
        LbLAverageCapULast.Text = "Average" & " (" & LbLUnit.Text & ")"

        LbLAverageCapU.Text = "Average" & " (" & LbLUnit.Text & ")"
        GrCurrentSetpoint.Text = csCurrentSetpoint & iSP_Active_Index & "] (" & LbLUnit.Text & ")"

        Me.LbL_SP_Message.Text = ""

        ' The tab name must be set before Init_Tab_Operate_Interface runs, because that method
        ' shows the start prompt only when the current tab is Operate.
        sCurrentTabName = cTabNameOperate
        Init_Tab_Operate_Interface()

        ' Entering the Operate tab always begins with empty last and total summaries.
        Init_Last_Summery()
        Init_Total_Summery()

        btnSaveToBoard.Visible = False
        btnUnDoAllChanges.Visible = btnSaveToBoard.Visible

    End Sub

    Private Sub Init_Tab_Operate_Interface()
        Do_Visible_CSP_RW_Toal_Fail_Log(True)
        GrCurWeight.Visible = True
        ' The graph is widened so that its right edge lines up with the right edge of the errors
        ' group.
        GrGraph.Width = GrErrors.Left + GrErrors.Width - GrGraph.Left
        btnSaveToBoard.Visible = False
        btnUnDoAllChanges.Visible = btnSaveToBoard.Visible

        If sCurrentTabName = cTabNameOperate Then
            If btnStartOperate.Text = csStartOperate Then
                lblErrMessage.Text = csClickStartOperate
                lblErrMessage.Visible = True
            End If
            ' This check comes second, so in advanced-start status its message replaces the start
            ' prompt.
            If iCurrApplStatus = ciApplStatusAdvanced_Start Then
                lblErrMessage.Text = csErrMessageClickAdvanced_Stop
                lblErrMessage.Visible = True
                Timer_counter = 20
            End If
        End If

        If Not (Flag_VirtualKeyBoard_is_Open) Then
            Set__GR__Enabled(True)
        End If

        If RB_CatchWeigher.Checked Then
            Show_Hide_CXW_mode(False)
        End If

    End Sub

    Private Sub TbC_CHW_Parameters_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TbC_CHW_Parameters.Click
        ' The unsaved-parameters warning appears only when saving is still possible and the
        ' selected tab differs from Prev_tab_index.
        If btnSaveToBoard.Enabled AndAlso TbC_CHW_Parameters.SelectedIndex <> Prev_tab_index Then Show_MsgBox_Param_wereNotSavedToBoard()
        Tab_General_Click()
        If Flag_VirtualKeyBoard_is_Open Then
            frmKeyBoard_HideShow()
        End If
    End Sub

    '##ModelId=4861B7480055
    Public Function Do_LiwSisma() As Boolean
        ' A matching ChW_sismatext is written to the board only while the elapsed tick count since
        ' ChW_sismaStartTime is under the limit. After that, any pending ChW_sisma_Flag is cleared
        ' and the form is re-enabled.
        If (GetTickCount() - ChW_sismaStartTime) < ciChW_sismaLimitTime Then
            If ChW_sismatext = csChW_Sisma Then
                txtWork.Text = ChW_sismatext

                If_i32Param_is_New_Then_Save_to_Board(txtWork, 12345, cWChW_Sisma, ProgressBar1)

                ' Clearing the text makes a repeat call within the time limit return False.
                ChW_sismatext = ""
                Me.Enabled = True
                Me.Text = "$$$$$$"
                ' The form flashes red and is then restored to the control colour. True is
                ' returned only on this write path.
                Me.BackColor = System.Drawing.Color.Red
                Me.Refresh()
                Delay(ciApplStatusGeneral)
                Me.BackColor = System.Drawing.SystemColors.Control
                Me.Refresh()
                Return True
            End If
        Else
            If ChW_sisma_Flag = True Then
                ChW_sisma_Flag = False
                Me.Enabled = True
            End If
        End If

        Return False

    End Function


    ''' <summary>
    ''' Sends W_Command, the integer from the text box and a CR to the board when the value differs
    ''' from fOld_param or a save-all flag forces it. It then marks a read-after-save slot and
    ''' advances the progress bar.
    ''' </summary>
    Public Sub If_i32Param_is_New_Then_Save_to_Board(ByVal txtBox As System.Windows.Forms.TextBox, _
    ByVal fOld_param As Integer, ByVal W_Command As String, ByVal pbProgressBAR As System.Windows.Forms.ProgressBar)
        Dim fNew_Param As Integer
        Dim fCompare_Param As Integer

        ' Non-numeric text sends nothing and calls DoStop instead.
        If IsNumeric2(txtBox.Text) Then
            fNew_Param = System.Convert.ToInt32(txtBox.Text)
            fCompare_Param = fOld_param
            ' A default-coloured box, or Save_all_parameters_Flag, sets the comparison value one
            ' below the new value so that it is always written. Example: box 50, old 50, default
            ' colour gives compare 49, so 50 is sent.
            If txtBox.BackColor.Equals(cDefaultValueBackColor) Then
                fCompare_Param = fNew_Param - 1
            End If
            If Save_all_parameters_Flag Then
                fCompare_Param = fNew_Param - 1
            End If
            If fNew_Param <> fCompare_Param Or Save_all_parameters_Flag2 Then

                ' Green marks the box as written to the board.
                txtBox.BackColor = System.Drawing.Color.Green
                Dim sResult As String
                Write_ELRELIO_WIM4(W_Command & fNew_Param.ToString("0") & vbCr, LBLWork, "0", sResult)


                ' i stays 0 unless W_Command has a CR past position 1, so slot 0 of
                ' bReadAfterSave_Flag is marked in that case.
                Dim iCRIndex As Integer = W_Command.IndexOf(vbCr)
                Dim i As Integer
                If iCRIndex > 1 Then
                    i = System.Convert.ToInt32(W_Command.Substring(1, iCRIndex))
                End If

                bReadAfterSave_Flag(i) = 1
                ' The bar advances only while at least dPBval remains below Maximum, so Value
                ' never exceeds Maximum.
                If pbProgressBAR.Maximum - dPBval > pbProgressBAR.Value Then
                    pbProgressBAR.Value += dPBval
                End If


                System.Threading.Thread.Sleep(iProgressBAR_Save_Delay)
            End If
        Else
            DoStop()
        End If

    End Sub
    Public Sub Read_ChW_sisma()

        ' Once a board read has matched, later calls skip the read entirely.
        If ChW_sisma_Exist_Flag Then
            Exit Sub
        End If

        Me.Read_ELRELIO_WIM_TXTBOX(cAChW_Sisma, txtWork, ChW_Sisma, "99999", "0")

        ' On a mismatch the flag stays False, so every later call reads again and shows the
        ' message again.
        If txtWork.Text = csChW_Sisma Then
            ChW_sisma_Exist_Flag = True
        Else
            Me.Text = "######"
            Dim sError As String
            sError = "Copyright Error: " & vbLf & vbCr & _
            "This board may be exchanged " & vbLf & vbCr & _
            "to CheckWeigher-mode board only by purchasing right " & vbLf & vbCr & _
            "from the manufacturer (sales@manufacturer.example)." & vbLf & vbCr & _
            "Some operations of this application will be restricted."
            MessageBox.Show(sError, "Attention!!!", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End If

    End Sub

    '********************************************************
    '* 5) Weight Stablity Graph Area
    '********************************************************

    Public Sub Kill_LevelBar(ByVal i As Integer)

        ' Empty slots are skipped. A disposed bar stays in its slot, and the count is not lowered
        ' here.
        If LevelBar(i) Is Nothing Then Exit Sub
        LevelBar(i).Dispose()
    End Sub

    Public Sub Init_LevelBar(ByVal i As Integer, ByVal fWidth As Single)
        ' Each call counts up NumberOfLevelBars, even when the slot already held a bar.
        LevelBar(i) = New NineRays.Win.Widgets.LevelBar()
        NumberOfLevelBars = NumberOfLevelBars + 1
        GrGraph.Controls.Add(LevelBar(i))
        Me.LevelBar(i).Bevel.Style = NineRays.Win.Widgets.BevelStyle.ThickRaisedInner
        ' Bars sit side by side from the x-scale label. With fWidth 10, bar 3 starts 30 pixels
        ' right of it and is 8 pixels wide, leaving a 2-pixel gap.
        Me.LevelBar(i).Location = New System.Drawing.Point(LbLGraphXscale.Left + fWidth * i, iTop)
        Me.LevelBar(i).Name = "LevelBar(i)"
        Me.LevelBar(i).Size = New System.Drawing.Size(CInt(fWidth - 2), iHeight)
        Me.LevelBar(i).Smooth = True
        Me.LevelBar(i).TabIndex = 1
        Me.LevelBar(i).StartColor = System.Drawing.Color.Blue
        Me.LevelBar(i).MiddleColor = System.Drawing.Color.Green
        Me.LevelBar(i).EndColor = System.Drawing.Color.Red
        ' A new bar starts full.
        Me.LevelBar(i).Value = Me.LevelBar(i).[Maximum]
        ' The HI, SP and Lo reference labels are sent behind so that the bars draw over them.
        LbLGraphHI.SendToBack()
        LbLGraphSP.SendToBack()
        LbLGraphLo.SendToBack()
    End Sub
    Public Sub UpDateLevelBars()
        'Everything updates up.
        Dim iDest As Integer = iMaxItemsLastGraph - 1
        Dim sTip As String

        Try
            ' Top, height and tooltip move from each bar to the one before it. With 4 bars, 0
            ' takes from 1, 1 from 2 and 2 from 3, and the last bar keeps its own values.
            For iDest = 0 To iMaxItemsLastGraph - 2
                LevelBar(iDest).Top = LevelBar(iDest + 1).Top
                LevelBar(iDest).Height = LevelBar(iDest + 1).Height
                sTip = Me.toolTip1.GetToolTip(LevelBar(iDest + 1))
                Me.toolTip1.SetToolTip(LevelBar(iDest), sTip)
            Next
        Catch ex As Exception
            ' A missing bar in any slot raises here and stops in the debugger instead of
            ' propagating.
            Debugger.Break()
        End Try
    End Sub
    Public Function Get_Pixels_for_graph(ByVal fCurWgt As Single, ByVal iLevelBoxHeight As Integer) As Single

        Get_Pixels_for_graph = 0

        ' Maps weight linearly from fLOmin across the span fDH onto the box height. With fLOmin
        ' 0.9, fDH 0.2 and height 100, a weight of 1.0 gives 50. Weights outside the span fall
        ' below 0 or above the height.
        If fDH > 0 Then Get_Pixels_for_graph = iLevelBoxHeight * (fCurWgt - (fLOmin)) / (fDH)

    End Function
    Public Function Get_Value_for_graph(ByVal fCurWgt As Single) As Single

        ' Same mapping on a 0 to 100 scale, so 1.0 gives 50 in the example above. When fDH is not
        ' positive the function is never assigned and returns 0.
        If fDH > 0 Then Get_Value_for_graph = 100 * (fCurWgt - (fLOmin)) / (fDH)

    End Function

    '********************************************************


    '##ModelId=99B748480055
    Private Sub btnClearTotalSummery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearTotalSummery.Click
        If Are_you_sure_ToClear("Total Summary") Then
            ' The total summary is cleared before the last summary. The result tooltip is then
            ' emptied and the details button disabled.
            Init_Total_Summery()
            Init_Last_Summery()
            ClearTotalSummery_Flag = True
            toolTip1.SetToolTip(DLEDResultWeight, "")
            btnShowDetails.Enabled = False
        End If

    End Sub


End Class
