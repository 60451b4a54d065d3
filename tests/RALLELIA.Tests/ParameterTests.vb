Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports Xunit

<Collection("Program")>
Public Class ParameterTests
    Private ReadOnly P As ProgramFixture

    Public Sub New(ByVal fixture As ProgramFixture)
        P = fixture
    End Sub

    ''' <summary>Shows a tab as a click on it does.</summary>
    Private Sub ShowTab(ByVal i As Integer)
        ' Setting SelectedIndex alone does not run the tab's click handler, so the handler is then
        ' called directly on the window thread to update the tab as a real click would.
        P.Ui(Sub() P.Form.TbC_CHW_Parameters.SelectedIndex = i)
        P.Run("Tab_General_Click")
    End Sub

    ''' <summary>Stops Operate (the tabs are view-only while it runs) and shows tab i; True when Operate ran.</summary>
    Private Function StopAndShowTab(ByVal i As Integer) As Boolean
        ' The button text is read before stopping, because "Stop" is shown only while Operate
        ' runs; afterwards it would always read "Start".
        Dim bRunning As Boolean = P.Ui(Function() P.Form.btnStartOperate.Text) = "Stop"
        P.Run("StopOperate")
        ShowTab(i)
        Return bRunning
    End Function

    Private Sub RestoreOperate(ByVal bRunning As Boolean)
        ' StopOperate is also called when Operate was not running, so the shared program is left
        ' stopped, as the test found it.
        P.Run(If(bRunning, "StartOperate", "StopOperate"))
    End Sub

    ''' <summary>A board register, read through the program's own R exchange.</summary>
    Private Function Reg(ByVal a As Integer) As String
        ' For example, Reg(501) sends "R501" and a carriage return. MethodInfo.Invoke copies ByRef
        ' results back into this array, so the board's reply is read from its fourth slot.
        Dim args() As Object = {"R" & a & vbCr, P.Form.txtWork, "0", "", "0"}
        P.Run("Read_ELRELIO_WIM", args)
        Return CStr(args(3))
    End Function

    ''' <summary>Types into a box on tab iTab, clicks Save to Board and waits until the box is read back from the board.</summary>
    Private Sub TypeAndSave(ByVal iTab As Integer, ByVal box As TextBox, ByVal sText As String)
        ' A save starts Operate again, which makes the tabs view-only.
        StopAndShowTab(iTab)
        ' No library file yet, so the save does not ask whether to override one.
        Dim sLib As String = CStr(P.Field("sCHW_Library_Dir_Path"))
        ' Skipped when the path is empty or the folder is missing; otherwise every file in the
        ' folder is deleted.
        If sLib <> "" AndAlso Directory.Exists(sLib) Then Array.ForEach(Directory.GetFiles(sLib), Sub(f) File.Delete(f))
        Assert.True(P.Ui(Function() box.Enabled))
        P.Ui(Sub() box.Text = sText)
        Assert.True(P.Ui(Function() P.Form.btnSaveToBoard.Enabled))
        ' Click posts the click with BeginInvoke and returns at once, so the save runs on the
        ' window thread while this thread waits below.
        P.Click(P.Form.btnSaveToBoard)
        ' The save is done when the box turns white again and Save_Board_Flag is cleared; this
        ' fails after 30 s.
        ProgramFixture.WaitFor(Function() P.Ui(Function() box.BackColor = Color.White AndAlso Not CBool(P.Field("Save_Board_Flag"))), 30000)
    End Sub

    <Fact>
    Public Sub Saved_setpoint_is_in_the_board_and_back_in_the_tab()
        Dim bRunning As Boolean = StopAndShowTab(1)
        Try
            TypeAndSave(1, P.Form.txtSP1, "1.500")
            Assert.Equal("1.500", Reg(501))
            Assert.Equal("1.500", P.Ui(Function() P.Form.txtSP1.Text))
            ' The minimum weight in kg is the setpoint times the percent read at start-up: 1.500 ×
            ' 80.0 / 100 = 1.200.
            Assert.Equal("1.200", P.Ui(Function() P.Form.LbLMinWgtLimit_Kg.Text))
            Assert.False(P.Ui(Function() P.Form.btnSaveToBoard.Enabled))
        Finally
            ' Restores the start-up value in the Finally block, so later tests in the shared
            ' program still read 1.000.
            TypeAndSave(1, P.Form.txtSP1, "1.000")
            RestoreOperate(bRunning)
        End Try
    End Sub

    <Fact>
    Public Sub Out_of_range_setpoint_is_refused_and_nothing_is_written()
        Dim bRunning As Boolean = StopAndShowTab(1)
        Try
            P.Ui(Sub() P.Form.txtSP1.Text = "20")
            Assert.Equal(Color.Yellow, P.Ui(Function() P.Form.txtSP1.BackColor))
            Assert.StartsWith("Value out of range", P.Ui(Function() P.Form.lblErrMessage.Text))
            Assert.False(P.Ui(Function() P.Form.btnSaveToBoard.Enabled))
            ' OnClick raises Click even on a disabled button, so this checks that the handler
            ' itself writes nothing.
            P.Click(P.Form.btnSaveToBoard)
            ' There is no completion signal for a refused save, so the test waits long enough for
            ' any write to reach the board.
            Threading.Thread.Sleep(1500)
            Assert.Equal("1.000", Reg(501))
        Finally
            P.Ui(Sub() P.Form.txtSP1.Text = "1.000")
            RestoreOperate(bRunning)
        End Try
        ' Checked after the Finally block, so typing a valid value must also clear the error
        ' message.
        Assert.Equal("", P.Ui(Function() P.Form.lblErrMessage.Text))
    End Sub

    <Fact>
    Public Sub Value_that_is_not_a_number_is_marked_invalid()
        Dim bRunning As Boolean = StopAndShowTab(1)
        Try
            ' Exponent notation is refused, even though it is a valid number to .NET parsing.
            P.Ui(Sub() P.Form.txtSensorTimeout.Text = "1e3")
            Assert.Equal("Invalid Data", P.Ui(Function() P.Form.lblErrMessage.Text))
            Assert.Equal(Color.Yellow, P.Ui(Function() P.Form.txtSensorTimeout.BackColor))
            Assert.False(P.Ui(Function() P.Form.btnSaveToBoard.Enabled))
        Finally
            P.Ui(Sub() P.Form.txtSensorTimeout.Text = "2000")
            RestoreOperate(bRunning)
        End Try
    End Sub

    <Fact>
    Public Sub Undo_all_changes_reads_the_board_back()
        Dim bRunning As Boolean = StopAndShowTab(1)
        Try
            P.Ui(Sub() P.Form.txtSP1.Text = "2.500")
            P.Ui(Sub() P.Form.txtMinWgtLimit_P.Text = "90")
            ' 2.500 × 90 / 100 = 2.250, so the kg label follows both boxes before anything is
            ' saved.
            Assert.Equal("2.250", P.Ui(Function() P.Form.LbLMinWgtLimit_Kg.Text))
            P.Click(P.Form.btnUnDoAllChanges)
            ' Waits until the read-back has finished, which is when the setpoint shows the board's
            ' 1.000 and Save is visible again.
            ProgramFixture.WaitFor(Function() P.Ui(Function() P.Form.txtSP1.Text = "1.000" AndAlso P.Form.btnSaveToBoard.Visible), 20000)
            Assert.Equal("80.0", P.Ui(Function() P.Form.txtMinWgtLimit_P.Text))
            ' Back to 1.000 × 80.0 / 100 = 0.800.
            Assert.Equal("0.800", P.Ui(Function() P.Form.LbLMinWgtLimit_Kg.Text))
            Assert.False(P.Ui(Function() P.Form.btnSaveToBoard.Enabled))
        Finally
            RestoreOperate(bRunning)
        End Try
    End Sub

    <Fact>
    Public Sub Filter_change_resets_the_board_and_reads_it_back()
        Dim bRunning As Boolean = StopAndShowTab(2)
        ' Cleared first, so the assertion below shows that this save set it.
        P.SetField("Flag_Board_must_to_do_Reset", False)
        Try
            TypeAndSave(2, P.Form.txtFilter1, "20")
            Assert.Equal("20", Reg(23))
            Assert.True(CBool(P.Field("Flag_Board_must_to_do_Reset")))
            Assert.Equal(20, CInt(P.Field("iFilter1")))
        Finally
            TypeAndSave(2, P.Form.txtFilter1, "16")
            P.SetField("Flag_Board_must_to_do_Reset", False)
            RestoreOperate(bRunning)
        End Try
    End Sub

    <Fact>
    Public Sub Setpoint_at_maximum_load_switches_to_catch_weigher()
        Dim bRunning As Boolean = StopAndShowTab(1)
        Try
            TypeAndSave(1, P.Form.txtSP1, "10.000")
            ' Re-reading the board is what updates the weigher-mode radio buttons from the saved
            ' setpoint.
            P.Run("UnDo_All_Changes")
            Assert.True(P.Ui(Function() P.Form.RB_CatchWeigher.Checked))
        Finally
            TypeAndSave(1, P.Form.txtSP1, "1.000")
            P.Run("UnDo_All_Changes")
            RestoreOperate(bRunning)
        End Try
        Assert.True(P.Ui(Function() P.Form.RB_CheckWeigher.Checked))
    End Sub

    <Fact>
    Public Sub Leaving_the_tab_with_unsaved_changes_asks_first()
        Dim bRunning As Boolean = StopAndShowTab(1)
        Try
            P.Ui(Sub() P.Form.txtSP1.Text = "1.500")
            ' Clears earlier message records, so only boxes shown by this test are checked.
            P.Shown("")
            P.Answers.Enqueue(DialogResult.Cancel)
            P.Ui(Sub() P.Form.TbC_CHW_Parameters.SelectedIndex = 0)
            P.Click(P.Form.TbC_CHW_Parameters)
            ' The queued answer is used only when a message box appears, so this times out if no
            ' confirmation was asked.
            ProgramFixture.WaitFor(Function() P.Answers.Count = 0, 5000)
            Assert.True(P.Shown("Some parameters have changed"))
            ' Cancel keeps the tab with the unsaved change.
            Assert.Equal(1, P.Ui(Function() P.Form.TbC_CHW_Parameters.SelectedIndex))
        Finally
            P.Run("UnDo_All_Changes")
            RestoreOperate(bRunning)
        End Try
    End Sub

    <Fact>
    Public Sub Start_with_unsaved_changes_asks_first()
        Dim bRunning As Boolean = StopAndShowTab(1)
        Try
            P.Ui(Sub() P.Form.txtSP1.Text = "1.500")
            ' Leaves the parameter tab first, so the prompt comes from Start and not from changing
            ' tabs.
            ShowTab(0)
            P.Shown("")
            P.Answers.Enqueue(DialogResult.Cancel)
            P.Click(P.Form.btnStartOperate)
            ProgramFixture.WaitFor(Function() P.Answers.Count = 0, 5000)
            Assert.True(P.Shown("Some parameters have changed"))
            Assert.Equal("Start", P.Ui(Function() P.Form.btnStartOperate.Text))
            ' Cancel also means nothing was written to the board.
            Assert.Equal("1.000", Reg(501))
        Finally
            ShowTab(1)
            P.Run("UnDo_All_Changes")
            RestoreOperate(bRunning)
        End Try
    End Sub
End Class
