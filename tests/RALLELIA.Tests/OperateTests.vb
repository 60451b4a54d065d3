Imports System.IO
Imports System.Threading
Imports System.Windows.Forms
Imports Xunit

<Collection("Program")>
Public Class OperateTests
    Private ReadOnly P As ProgramFixture

    Public Sub New(ByVal fixture As ProgramFixture)
        P = fixture
    End Sub

    Private Function Text(ByVal c As Control) As String
        Return P.Ui(Function() c.Text)
    End Function

    ' Waits until c shows s; on timeout the assertion names what it shows instead.
    Private Sub WaitText(ByVal c As Control, ByVal s As String)
        Try
            ProgramFixture.WaitFor(Function() Text(c) = s, 10000)
        Catch ex As TimeoutException
            Assert.Equal(s, Text(c))
        End Try
    End Sub

    ' Stops Statistics and Operate when they run (the start-up leaves Operate started) and waits
    ' until Operate's loop has switched the board's results off again.
    Private Sub StopAll()
        If CBool(P.Field("RunStatistics_Test2_Flag")) Then P.Click(P.Form.btnStopStatistics)
        If Text(P.Form.btnStartOperate) = "Stop" Then P.Click(P.Form.btnStartOperate)
        ' Both flags must drop within 5 s or the wait throws; the fixed second after it covers the
        ' switch-off of the results.
        ProgramFixture.WaitFor(Function() Not CBool(P.Field("RunOperate_Flag")) AndAlso Not CBool(P.Field("RunStatistics_Test2_Flag")), 5000)
        Thread.Sleep(1000)
    End Sub

    ' Puts the program past the check-weigher check on the tab given, stopped, with an empty scale
    ' file, no message pending (Start Statistics refuses while one shows) and empty summaries.
    Private Sub SetUp(ByVal tab As TabPage)
        StopAll()
        ' SetUp grants the right and TearDown takes it away again, so between these tests the
        ' program runs without it.
        P.SetField("ChW_sisma_Exist_Flag", True)
        File.WriteAllText(P.ScaleFile, "0" & vbLf)
        P.Ui(Sub() P.Form.TbC_CHW_Parameters.SelectedTab = tab)
        P.Click(P.Form.TbC_CHW_Parameters)
        P.Ui(Sub() P.Form.lblErrMessage.Text = "")
        ' The three Init calls empty the last and total summaries and the statistics, so the
        ' counts and averages asserted below start from zero.
        P.Run("Init_Last_Summery")
        P.Run("Init_Total_Summery")
        P.Run("Init_Statistics")
        P.Shown("")
    End Sub

    Private Sub TearDown()
        StopAll()
        P.SetField("ChW_sisma_Exist_Flag", False)
    End Sub

    <Fact>
    Public Sub Operate_sorts_the_items_into_the_total_summary()
        SetUp(P.Form.TabOperate)
        Try
            ' 1.0 and 1.1 pass, 0.7 is under and 1.3 over: 2, 1 and 1 of 4, or 50, 25 and 25 %;
            ' the fail count 2 is under plus over, with pass average (1.0 + 1.1) / 2 = 1.050 and
            ' fail average (0.7 + 1.3) / 2 = 1.000.
            File.WriteAllText(P.ScaleFile, "0.7" & vbLf & "1.0" & vbLf & "1.3" & vbLf & "1.1" & vbLf)
            P.Click(P.Form.btnStartOperate)
            WaitText(P.Form.LbLItemsTotalT, "4")
            Assert.Equal({"2", "1", "1", "2"}, {Text(P.Form.LbLItemsPassT), Text(P.Form.LbLItemsUnderT), Text(P.Form.LbLItemsOverT), Text(P.Form.LbLItemsFailT)})
            Assert.Equal({"50.0", "25.0", "25.0", "50.0"}, {Text(P.Form.LbLPcentPassT), Text(P.Form.LbLPcentUnderT), Text(P.Form.LbLPcentOverT), Text(P.Form.LbLPcentFailT)})
            Assert.Equal({"1.050", "0.700", "1.300", "1.000"}, {Text(P.Form.LbLAveragePassT), Text(P.Form.LbLAverageUnderT), Text(P.Form.LbLAverageOverT), Text(P.Form.LbLAverageFailT)})
            ' The result LED keeps the last item weighed, 1.100.
            Assert.Equal("1.100", Text(P.Form.DLEDResultWeight))
            ' 0.217 equals the deviation of the four weights from their mean 1.025 taken over n:
            ' sqrt(0.1875 / 4) = 0.2165.
            WaitText(P.Form.LbLAverageLastLast, "0.217")
        Finally
            TearDown()
        End Try
    End Sub

    <Fact>
    Public Sub Start_does_not_run_Operate_without_the_check_weigher_right()
        SetUp(P.Form.TabOperate)
        ' The right is withdrawn after SetUp, so Start is clicked without it; after 2 s neither
        ' reading may have been counted.
        P.SetField("ChW_sisma_Exist_Flag", False)
        Try
            File.WriteAllText(P.ScaleFile, "1.0" & vbLf & "1.0" & vbLf)
            P.Click(P.Form.btnStartOperate)
            Thread.Sleep(2000)
            Assert.Equal("0", Text(P.Form.LbLItemsTotalT))
        Finally
            TearDown()
        End Try
    End Sub

    ' Static weight 1.000; items 0.98, 1.00, 1.02, 0.96: mean 0.99, deviation sqrt(0.002 / 4),
    ' factor 1 / (0.99 / 1) = 1.0101, written to register 508 (the next item of 2.0 weighs 2.020).
    <Fact>
    Public Sub Statistics_give_the_new_factor_and_OK_writes_it_to_the_board()
        SetUp(P.Form.TabCalibration)
        Try
            P.Ui(Sub() P.Form.txtStaticWeightCalib.Text = "1.000")
            File.WriteAllText(P.ScaleFile, "0.98" & vbLf & "1.00" & vbLf & "1.02" & vbLf & "0.96" & vbLf)
            P.Click(P.Form.btnStartStatistics)
            WaitText(P.Form.LbLCounterStatistiics, "Item #4")
            ' Over and under are counted against the static weight 1.000: 1.02 is over, 0.98 and
            ' 0.96 under, and 1.00 neither.
            Assert.Equal({"0.99", "0.0224", "1", "2", "1.0101"}, {Text(P.Form.LbLAverJacobAver), Text(P.Form.LbLAverJacobSD), Text(P.Form.LbLOverCounter), Text(P.Form.LbLUnderCounter), Text(P.Form.LbLCorrectionFactorCalib)})
            P.Click(P.Form.btnOKCorrectionFactor)
            ' The test waits for iSaveCorrectionFactorToboard_Flag to reach 2 before checking the
            ' box and the next reading.
            ProgramFixture.WaitFor(Function() CInt(P.Field("iSaveCorrectionFactorToboard_Flag")) = 2, 10000)
            Assert.Equal("1.0101", Text(P.Form.txtCorrectionFactor))
            File.WriteAllText(P.ScaleFile, "2.0" & vbLf)
            WaitText(P.Form.DLEDResultWeight, "2.020")
        Finally
            TearDown()
            ' Register 508 back to 1, and the library file after it, as OK does.
            P.Ui(Sub() P.Form.txtCorrectionFactor.Text = "1.0000")
            P.Run("SaveCorrectionFactorToboard")
            P.SetField("Save_Board_Flag", True)
            ProgramFixture.WaitFor(Function() Not CBool(P.Field("Save_Board_Flag")), 10000)
        End Try
    End Sub

    ' Items of 0.85 against a static weight of 1.000 give 1.1765, outside 0.9 - 1.1.
    <Fact>
    Public Sub OK_refuses_an_out_of_range_factor_and_leaves_register_508()
        SetUp(P.Form.TabCalibration)
        Try
            P.Ui(Sub() P.Form.txtStaticWeightCalib.Text = "1.000")
            File.WriteAllText(P.ScaleFile, "0.85" & vbLf & "0.85" & vbLf)
            P.Click(P.Form.btnStartStatistics)
            WaitText(P.Form.LbLCorrectionFactorCalib, "1.1765")
            P.Click(P.Form.btnOKCorrectionFactor)
            ' After the refused OK, Statistics must stop within 5 s and a message containing "out
            ' of range" must have been shown.
            ProgramFixture.WaitFor(Function() Not CBool(P.Field("RunStatistics_Test2_Flag")), 5000)
            Assert.True(P.Shown("out of range"))
            ' The box keeps 1.0000 and a reading of 1.5 shows as 1.500, so the factor in use is
            ' still 1.
            Assert.Equal("1.0000", Text(P.Form.txtCorrectionFactor))
            File.WriteAllText(P.ScaleFile, "1.5" & vbLf)
            WaitText(P.Form.DLEDResultWeight, "1.500")
        Finally
            TearDown()
        End Try
    End Sub

    ' Readings 1.0, one that is not a number, 2.0: the mean is 1.5 over two items, in both the
    ' Statistics run and the one beside Operate.
    <Fact>
    Public Sub Statistics_leave_out_a_reading_that_is_not_a_number()
        SetUp(P.Form.TabCalibration)
        Try
            For Each s As String In {"1.0", "x", "2.0"}
                ' The reading is the third tab-separated field of each line; "x" is not a number
                ' and is left out, so the counter shows Item #2 and the mean (1.0 + 2.0) / 2 =
                ' 1.50.
                P.Run("Do_Statistics_Test_Math", "1" & vbTab & "0" & vbTab & s & vbTab & "00010000")
            Next
            Assert.Equal({"Item #2", "1.50"}, {Text(P.Form.LbLCounterStatistiics), Text(P.Form.LbLAverJacobAver)})
            For Each s As String In {"1.0", "x", "2.0"}
                ' Do_Statistics_Test2_Math takes the bare reading and must also give
                ' fAverJacobAver 1.5.
                P.Run("Do_Statistics_Test2_Math", s)
            Next
            Assert.Equal(1.5F, CSng(P.Field("fAverJacobAver")))
        Finally
            ' Init_Statistics clears what these direct calls left behind before the right is taken
            ' away.
            P.Run("Init_Statistics")
            TearDown()
        End Try
    End Sub

    <Fact>
    Public Sub Manual_static_weight_keeps_the_typed_weight()
        SetUp(P.Form.TabCalibration)
        Try
            ' The first click turns the button into Confirm and lets the weight be typed; the
            ' second confirms, and a second later the typed 1.234 must still be there.
            P.Click(P.Form.btnManualStaticWeight)
            WaitText(P.Form.btnManualStaticWeight, "Confirm")
            P.Ui(Sub() P.Form.txtStaticWeight.Text = "1.234")
            P.Click(P.Form.btnManualStaticWeight)
            Thread.Sleep(1000)
            Assert.Equal("1.234", Text(P.Form.txtStaticWeight))
        Finally
            TearDown()
        End Try
    End Sub

    ' The live weight is 1.200 for about a second of the two, then 1.400.
    <Fact>
    Public Sub Auto_static_weight_averages_the_live_weight_for_2_seconds()
        SetUp(P.Form.TabCalibration)
        Try
            File.WriteAllText(P.ScaleFile, "1.2" & vbLf)
            WaitText(P.Form.DLED_CurWgt, "1.200")
            ' The live LED shows 1.200 before OK starts averaging; the scale switches to 1.4 one
            ' second in, and the button is enabled again once averaging ends.
            P.Click(P.Form.btnOkStaticWeight)
            Thread.Sleep(1000)
            File.WriteAllText(P.ScaleFile, "1.4" & vbLf)
            ProgramFixture.WaitFor(Function() P.Ui(Function() P.Form.btnOkStaticWeight.Enabled), 5000)
            Dim f As Single = CSng(Text(P.Form.txtStaticWeight))
            ' Half the time at each weight gives 1.300; 1.22 to 1.38 leaves room for the switch
            ' landing early or late within the two seconds.
            Assert.InRange(f, 1.22F, 1.38F)
        Finally
            TearDown()
        End Try
    End Sub

    <Fact>
    Public Sub Start_is_refused_while_parameters_are_unsaved()
        SetUp(P.Form.TabOperate)
        Try
            ' Enabling Save to Board marks parameters as unsaved; the queued Cancel answers the
            ' question Start then asks, so Operate stays stopped.
            P.Ui(Sub() P.Form.btnSaveToBoard.Enabled = True)
            P.Answers.Enqueue(DialogResult.Cancel)
            P.Click(P.Form.btnStartOperate)
            ProgramFixture.WaitFor(Function() P.Shown("Some parameters have changed"), 5000)
            Assert.Equal("Start", Text(P.Form.btnStartOperate))
        Finally
            ' Save is disabled again and Operate reselected before everything is stopped.
            P.Ui(Sub() P.Form.btnSaveToBoard.Enabled = False)
            P.Ui(Sub() P.Form.TbC_CHW_Parameters.SelectedTab = P.Form.TabOperate)
            TearDown()
        End Try
    End Sub

    <Fact>
    Public Sub Clear_total_summary_clears_the_counts_and_the_history()
        SetUp(P.Form.TabOperate)
        Try
            File.WriteAllText(P.ScaleFile, "1.0" & vbLf)
            P.Click(P.Form.btnStartOperate)
            ProgramFixture.WaitFor(Function() Text(P.Form.LbLItemsTotalT) <> "0", 10000)
            ' The queued Yes confirms the clear; the counts, the pass average and the history list
            ' return to zero or empty.
            P.Answers.Enqueue(DialogResult.Yes)
            P.Click(P.Form.btnClearTotalSummery)
            WaitText(P.Form.LbLItemsTotalT, "0")
            Assert.Equal({"0", "0"}, {Text(P.Form.LbLItemsPassT), Text(P.Form.LbLAveragePassT)})
            Assert.Equal(0, P.Ui(Function() P.Form.LstbxHistory.Items.Count))
        Finally
            TearDown()
        End Try
    End Sub

    ' A single under item is 100 % fail, over the 15 % limit: the board answers error 503.
    <Fact>
    Public Sub Error_clear_clears_the_board_error_shown()
        SetUp(P.Form.TabOperate)
        Try
            File.WriteAllText(P.ScaleFile, "0.5" & vbLf)
            P.Click(P.Form.btnStartOperate)
            ' The error stays shown until Error Clear is pressed, which brings the label back to
            ' 0.
            WaitText(P.Form.LbLErrorCode, "503")
            P.Click(P.Form.btnErrorClear)
            WaitText(P.Form.LbLErrorCode, "0")
        Finally
            TearDown()
        End Try
    End Sub

    <Fact>
    Public Sub Stop_Statistics_gives_the_items_back_to_Operate()
        SetUp(P.Form.TabCalibration)
        Try
            P.Ui(Sub() P.Form.txtStaticWeightCalib.Text = "1.000")
            File.WriteAllText(P.ScaleFile, "1.0" & vbLf)
            P.Click(P.Form.btnStartStatistics)
            WaitText(P.Form.LbLCounterStatistiics, "Item #1")
            P.Click(P.Form.btnStopStatistics)
            ProgramFixture.WaitFor(Function() Not CBool(P.Field("RunStatistics_Test2_Flag")), 5000)
            ' After Stop Statistics a reading of 1.1 must raise Operate's total by one, e.g. from
            ' "1" to "2", while the statistics counter stays at Item #1.
            Dim sTotal As String = Text(P.Form.LbLItemsTotalT)
            File.WriteAllText(P.ScaleFile, "1.1" & vbLf)
            WaitText(P.Form.LbLItemsTotalT, CStr(CInt(sTotal) + 1))
            Assert.Equal("Item #1", Text(P.Form.LbLCounterStatistiics))
        Finally
            TearDown()
        End Try
    End Sub

    <Fact>
    Public Sub Clear_Statistics_clears_the_statistics()
        SetUp(P.Form.TabCalibration)
        Try
            P.Ui(Sub() P.Form.txtStaticWeightCalib.Text = "1.000")
            File.WriteAllText(P.ScaleFile, "0.99" & vbLf)
            P.Click(P.Form.btnStartStatistics)
            WaitText(P.Form.LbLCounterStatistiics, "Item #1")
            ' The queued Yes confirms; afterwards the average and the under count read "0" and the
            ' factor label is empty.
            P.Answers.Enqueue(DialogResult.Yes)
            P.Click(P.Form.btnClearStatistics)
            WaitText(P.Form.LbLCounterStatistiics, "Item #0")
            Assert.Equal({"0", "0", ""}, {Text(P.Form.LbLAverJacobAver), Text(P.Form.LbLUnderCounter), Text(P.Form.LbLCorrectionFactorCalib)})
        Finally
            TearDown()
        End Try
    End Sub

    <Fact>
    Public Sub Clear_last_summary_clears_the_last_items_and_keeps_the_total()
        SetUp(P.Form.TabOperate)
        Try
            File.WriteAllText(P.ScaleFile, "1.0" & vbLf)
            P.Click(P.Form.btnStartOperate)
            WaitText(P.Form.LbLItemsTotalT, "1")
            P.Answers.Enqueue(DialogResult.Yes)
            P.Click(P.Form.btnClearLastSummery)
            ' Clearing the last summary empties its counts and the history list but leaves the
            ' total at 1.
            WaitText(P.Form.LbLItemsPassLast, "0")
            Assert.Equal(0, P.Ui(Function() P.Form.LstbxHistory.Items.Count))
            Assert.Equal("1", Text(P.Form.LbLItemsTotalT))
            ' Three more items, then the volume lowered to 1 and the last summary cleared: the
            ' next item goes into the smaller history.
            File.WriteAllText(P.ScaleFile, "1.0" & vbLf & "1.0" & vbLf & "1.0" & vbLf)
            WaitText(P.Form.LbLItemsTotalT, "4")
            ' Operate is stopped before the volume is set to 1, then the last summary is reset and
            ' Do_History_Weight runs against the smaller history.
            StopAll()
            P.Ui(Sub() P.Form.txtVolumeItems.Text = "1")
            P.Run("Init_Last_Summery")
            P.Run("Do_History_Weight")
        Finally
            TearDown()
            ' Undoing all changes drops the edited volume, and the last summary is reset once more
            ' after it.
            P.Run("UnDo_All_Changes")
            P.Run("Init_Last_Summery")
        End Try
    End Sub

    <Fact>
    Public Sub Ctrl_G_shows_the_last_weight_again()
        SetUp(P.Form.TabOperate)
        Try
            File.WriteAllText(P.ScaleFile, "1.2" & vbLf)
            P.Click(P.Form.btnStartOperate)
            WaitText(P.Form.LbLItemsTotalT, "1")
            ' The LED is overwritten with 0.000 so only Ctrl+G, handed to OnKeyDown as a
            ' KeyEventArgs, can bring back 1.200, the last item weighed.
            P.Ui(Sub() P.Form.DLEDResultWeight.Text = "0.000")
            P.Run("OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.G))
            WaitText(P.Form.DLEDResultWeight, "1.200")
        Finally
            TearDown()
        End Try
    End Sub
End Class
