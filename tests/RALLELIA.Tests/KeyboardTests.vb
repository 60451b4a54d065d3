Imports System.Drawing
Imports System.IO
Imports System.Threading
Imports System.Windows.Forms
Imports CommunicationGlobals
Imports Xunit

''' <summary>
''' xUnit runs the test classes of one named collection one after another, never in parallel, which
''' these tests rely on because they all drive and change the same running program and its working
''' files.
''' </summary>
<Collection("Program")>
Public Class KeyboardTests
    Private ReadOnly P As ProgramFixture

    Public Sub New(ByVal fixture As ProgramFixture)
        P = fixture
    End Sub

    ''' <summary>
    ''' Selects the tab and clicks the tab control, then waits up to 5 s until the program's
    ''' sCurrentTabName holds the tab's caption, so the program has taken note of the switch before
    ''' the caller goes on; a caption that never arrives makes the wait throw.
    ''' </summary>
    Private Sub SelectTab(ByVal tab As TabPage)
        P.Ui(Sub() P.Form.TbC_CHW_Parameters.SelectedTab = tab)
        P.Click(P.Form.TbC_CHW_Parameters)
        Dim sName As String = P.Ui(Function() tab.Text)
        ProgramFixture.WaitFor(Function() CStr(P.Field("sCurrentTabName")) = sName, 5000)
    End Sub

    <Fact>
    Public Sub VirtualKeyboard_Enter_writes_the_typed_value_into_the_field()
        ' The test works with Operate stopped; bOperating keeps the state read from the button
        ' caption so the Finally block can start Operate again.
        Dim bOperating As Boolean = P.Ui(Function() P.Form.btnStartOperate.Text = "Stop")
        If bOperating Then P.Click(P.Form.btnStartOperate)
        ProgramFixture.WaitFor(Function() P.Ui(Function() P.Form.btnStartOperate.Text = "Start"), 10000)
        SelectTab(P.Form.TabOperatorParamrters)
        Dim sOld As String = P.Ui(Function() P.Form.txtSP2.Text)
        P.Click(P.Form.ChkVirtualKeyBoard)
        Try
            ProgramFixture.WaitFor(Function() P.Ui(Function() P.Form.ChkVirtualKeyBoard.Checked), 5000)
            ' Ticking the box is expected to record the choice in User_Keyboard_Selection.txt, on
            ' a line ending in ": 1".
            Assert.EndsWith(": 1", File.ReadAllText("User_Keyboard_Selection.txt").Trim())
            P.Click(P.Form.txtSP2)
            ProgramFixture.WaitFor(Function() P.Ui(Function() Flag_VirtualKeyBoard_is_Open), 5000)
            Assert.Equal(sdrSenderName(sdrSender.SP2), P.Ui(Function() frmKeyBoard.LbLValueName.Text))
            ' Del over the old value, then 3 . 5 (button indexes of the numeric keys).
            Dim keys As New List(Of Integer)(Enumerable.Repeat(13, sOld.Length))
            ' One Del press is queued per character of sOld, so an old value of five characters
            ' takes five presses to empty the field before 3, . and 5 type 3.5.
            keys.AddRange({3, 10, 5})
            For Each i As Integer In keys
                P.Click(frmKeyBoard.cmdNumber(i))
            Next
            ' Minus, Left to the start, minus again, and Enter.
            For Each i As Integer In {15, 11, 11, 11, 11, 15}
                ' These keys go straight to Number_Click; the 3.5 expected below means the two
                ' minus presses, with the cursor moved to the start between them, leave the value
                ' without a sign.
                P.Ui(Sub() frmKeyBoard.Number_Click(i))
            Next
            Assert.Equal("3.5", P.Ui(Function() frmKeyBoard.txtDigNumber.Text))
            P.Click(frmKeyBoard.cmdNumber(RALLELIA.frmKeyBoardC.ciKeyEnter))
            ProgramFixture.WaitFor(Function() Not P.Ui(Function() Flag_VirtualKeyBoard_is_Open), 5000)
            ' Enter closes the keyboard and copies its value into txtSP2, and the field is
            ' expected to turn LightGray.
            Assert.Equal("3.5", P.Ui(Function() P.Form.txtSP2.Text))
            Assert.Equal(Color.LightGray, P.Ui(Function() P.Form.txtSP2.BackColor))
            ' A log-file name of digits is kept as the name.
            P.Run("Click_Text_Box_String", P.Form.txtLogFileName, P.Ui(Function() P.Form.txtLogFileName.Parent))
            ' Opened for the log-file name, the keyboard puts Enter's value into
            ' gsFile_Name_from_VKB rather than into a numeric field, so txtSP2 keeps 3.5.
            P.Ui(Sub() frmKeyBoard.txtDigNumber.Text = "12")
            P.Ui(Sub() frmKeyBoard.Number_Click(RALLELIA.frmKeyBoardC.ciKeyEnter))
            Assert.Equal("12", P.Ui(Function() gsFile_Name_from_VKB))
            Assert.Equal("3.5", P.Ui(Function() P.Form.txtSP2.Text))
        Finally
            ' Runs even after a failed assertion: the keyboard is closed if still open, txtSP2 and
            ' the file-name global are reset, the checkbox is clicked back, Operate is reselected
            ' and restarted if it ran, and the final wait checks the button caption matches the
            ' state at the start.
            P.Ui(Sub()
                     If Flag_VirtualKeyBoard_is_Open Then frmKeyBoard.Close()
                     P.Form.txtSP2.Text = sOld
                     gsFile_Name_from_VKB = ""
                 End Sub)
            P.Click(P.Form.ChkVirtualKeyBoard)
            SelectTab(P.Form.TabOperate)
            If bOperating Then P.Click(P.Form.btnStartOperate)
            ProgramFixture.WaitFor(Function() P.Ui(Function() P.Form.btnStartOperate.Text = If(bOperating, "Stop", "Start")), 10000)
        End Try
    End Sub

    <Fact>
    Public Sub ErrorCode_click_shows_the_description_of_the_code()
        SelectTab(P.Form.TabOperate)
        P.Ui(Sub() P.Form.LbLErrorCode.Text = "503")
        ' Clicking the code label opens the description window for the code it shows, here 503.
        P.Click(P.Form.LbLErrorCode)
        Try
            ProgramFixture.WaitFor(Function() P.Ui(Function() Flag_Frm_ErrorDescription_OPEN), 5000)
            Dim win As Form = P.Ui(Function() CType(Frm_ErrorDescription, Form))
            Assert.StartsWith("503 - Percent of 'Fail'", P.Ui(Function() Frm_ErrorDescription.LbLErrorDescription.Text))
            ' A second click on code 0 brings the same window with the whole list.
            P.Ui(Sub() P.Form.LbLErrorCode.Text = "0")
            P.Click(P.Form.LbLErrorCode)
            ProgramFixture.WaitFor(Function() P.Ui(Function() Frm_ErrorDescription.Text = "Full Error Description List"), 5000)
            ' Assert.Same proves the second click reuses the window already open instead of
            ' opening another.
            Assert.Same(win, P.Ui(Function() CType(Frm_ErrorDescription, Form)))
            Assert.Contains("539 - Over Range Queue Overflow", P.Ui(Function() Frm_ErrorDescription.LbLErrorDescription.Text))
        Finally
            ' Resetting the label to 0 and closing the window leave nothing open for the next
            ' test.
            P.Ui(Sub()
                     P.Form.LbLErrorCode.Text = "0"
                     If Flag_Frm_ErrorDescription_OPEN Then Frm_ErrorDescription.Close()
                 End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub CtrlB_shows_the_baud_rate_only_with_the_pointer_over_the_port_box()
        SelectTab(P.Form.TabGeneral)
        ' tip reads toolTip1's text for the port group box afresh on each call, so readings taken
        ' before and after a key press can be compared.
        Dim tip As Func(Of String) = Function() P.Ui(Function() CType(P.Field("toolTip1"), ToolTip).GetToolTip(P.Form.GrPortName))
        Dim press As Action = Sub()
                                  ' Focus on a child control: the key reaches the form through KeyPreview.
                                  P.Ui(Sub()
                                           P.Form.Activate()
                                           P.Form.TbC_CHW_Parameters.Focus()
                                           ' "^b" is Ctrl+B in SendKeys syntax; SendWait returns
                                           ' once the keys have been processed, and the 200 ms
                                           ' pause follows before the tooltip is read.
                                           SendKeys.SendWait("^b")
                                       End Sub)
                                  Thread.Sleep(200)
                              End Sub
        Try
            ' The pointer is placed at two points inside the port box, so it moves while over it,
            ' and is given 300 ms to settle.
            P.Ui(Sub() Cursor.Position = P.Form.GrPortName.PointToScreen(New Point(20, 20)))
            P.Ui(Sub() Cursor.Position = P.Form.GrPortName.PointToScreen(New Point(25, 22)))
            Thread.Sleep(300)
            Dim seen As New List(Of String)
            ' Two presses, each followed by a reading; Assert.Contains passes if either reading
            ' shows "Baudrate =" followed by the current rate.
            For i As Integer = 1 To 2
                press()
                seen.Add(tip())
            Next
            Assert.Contains("Baudrate =" & iBaudRateCur, seen)
            Dim sTip As String = tip()
            ' With the pointer 20 px inside the form's bottom-right corner, outside the port box,
            ' one more press must leave the tooltip as it was.
            P.Ui(Sub() Cursor.Position = P.Form.PointToScreen(New Point(P.Form.Width - 20, P.Form.Height - 20)))
            Thread.Sleep(300)
            press()
            Assert.Equal(sTip, tip())
        Finally
            SelectTab(P.Form.TabOperate)
        End Try
    End Sub
End Class
