' Turns a raw strain value into a display string rounded to the calibration resolution, and runs
' the board's serial jobs over the shared m_CommPort: closing, reset with a baud-rate change,
' output status and RS-485 address setup, plus restyling the controls in Coll. For display,
' GetFinalResolution picks a resolution string by index. GetNewFormat splits it into a shorter
' step, a decimal count, a format pattern and trailing zeros, which are exactly the inputs
' GetFinalStrain takes; GetFinalStrain rounds to steps of one, two or five and appends the zeros
' back. ActivateNewAddress2 falls back to Command_n_ when the board's replies do not confirm the
' address.
Option Explicit On
Imports System.ComponentModel
Imports System.Threading

Partial Public Class FrmRALLELIA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rounds sngStrain to the step named by strFinalResolution and writes the text to
    ''' strFinalStrain. For a resolution that matches no case, strFinalStrain keeps whatever the
    ''' caller passed in.
    ''' </summary>
    Private Sub GetFinalStrain(ByVal sngStrain As Single, ByVal StartDecimal As Byte, ByVal FinalDecimal As Byte, ByVal strFinalResolution As String, ByVal lastDigits As String, ByVal NewFormat As String, ByRef strFinalStrain As String)

        ' strFinalResolution is in codes from 1 to 20,001

        ' Initialising:
        Dim bytDecimals As Byte = FinalDecimal
        Dim LastDigit As Byte
        Dim temp_str As String
        Dim sngBase As Single
        Dim sngRound As Single


        Dim iFloorScale As Integer
        Dim indexResol As Byte
        Dim halfResol As String

        Dim temp_sng, sngBasePlus2, sngBasePlus1 As Single


        ' StartDecimal 10 to 15 means ten plus a count of trailing digits that are carried in
        ' lastDigits. The value is scaled down by that many powers of ten and then shown with no
        ' decimals; for example, StartDecimal 12 and 3450 give 34.5 before rounding.
        If StartDecimal <= 4 Then
        Else
            ' StartDecimal = 10, ..., 15
            indexResol = CType((StartDecimal - 10), Byte)
            bytDecimals = 0
            sngStrain = CType(sngStrain / (10 ^ indexResol), Single)
        End If

        Select Case strFinalResolution

            Case "1", "0.1", "0.01", "0.001", "0.0001"
                ' Steps that are a power of ten need only the format pattern, which already rounds
                ' to FinalDecimal places.
                strFinalStrain = Format(sngStrain, NewFormat) & lastDigits

            Case "0.0002", "0.002", "0.02", "0.2", "2"

                temp_str = Format(sngStrain, NewFormat)
                sngRound = CType(temp_str, Single)

                temp_str = Right_VB7(temp_str, 1)
                LastDigit = CType((Asc(temp_str) - Asc("0")), Byte)
                ' For a step of two, the value is first rounded to the next finer unit, e.g. 1.26
                ' with "0.0" gives "1.3". An odd last digit is then moved half a step toward the
                ' original value: 1.3 is above 1.26, so 0.1 is taken off and the result is 1.2,
                ' while 1.34 would become 1.4.
                If LastDigit Mod 2 <> 0 Then

                    halfResol = CType((Val(strFinalResolution) / 2), String)
                    If sngRound < sngStrain Then
                        sngRound = sngRound + CType(halfResol, Double)
                    Else
                        sngRound = sngRound - CType(halfResol, Double)
                    End If
                End If

                strFinalStrain = Format(sngRound, NewFormat) & lastDigits

            ' Step-of-five rounding. The value is floored to a base (sngBase), then the nearest
            ' of the base, base plus one step and base plus two steps is picked. A tie goes to
            ' base plus one step (sngBasePlus1). sngBasePlus2 holds the higher candidate.
            Case "0.0005", "0.005", "0.05", "0.5", "5", "0.050", "0.500"

                sngRound = sngStrain


                If bytDecimals <> 0 Then

                    ' Example: resolution "0.05" with bytDecimals 2 gives "105" / 10 = 10.5, and CInt
                    ' rounds this to even, so 10. The base is then the value floored to 0.1: for
                    ' 1.23, the candidates are 1.2, 1.25 and 1.3, and 1.25 is chosen.
                    iFloorScale = CInt(CDbl("1" & Right_VB7(strFinalResolution, bytDecimals)) / 10)
                    sngBase = (Int(sngRound * iFloorScale)) / iFloorScale
                Else


                    ' bytDecimals is 0 here, so iFloorScale is always 10 and the base is a multiple of 10. For
                    ' example, 37 gives 30.
                    iFloorScale = CInt(10 ^ (bytDecimals + 1))
                    sngBase = (Int(sngRound / iFloorScale)) * iFloorScale
                End If

                sngBasePlus1 = CType(sngBase + Val(strFinalResolution), Single)
                sngBasePlus2 = CType(sngBase + (2 * Val(strFinalResolution)), Single)

                temp_sng = CType(sngBasePlus1 - sngRound, Single)


                If temp_sng = 0 Then
                    sngRound = sngBasePlus1
                Else
                    If temp_sng > 0 Then
                        ' Value below base plus one step. At an exact midpoint, temp_sng equals
                        ' sngRound - sngBase, and the strict comparison lets base plus one step
                        ' win.
                        If temp_sng > (sngRound - sngBase) Then
                            sngRound = sngBase
                        Else
                            sngRound = sngBasePlus1
                        End If
                    Else


                        ' Value above base plus one step: it moves up only when strictly closer to
                        ' base plus two steps. With step 5 and 37, the base is 30, temp_sng is -2
                        ' and 40 - 37 is 3, so 35 is chosen.
                        If Math.Abs(temp_sng) > (sngBasePlus2 - sngRound) Then
                            sngRound = sngBasePlus2
                        Else
                            sngRound = sngBasePlus1
                        End If
                    End If
                End If

                strFinalStrain = Format(sngRound, NewFormat) & lastDigits

            Case Else
        End Select


        ' With no decimals, a zero result with lastDigits appended, such as "00", collapses to a
        ' single "0"; negative text starts with "-" and is untouched. Left_VB7 throws on an empty
        ' string, so strFinalStrain must hold at least one character here.
        If bytDecimals = 0 Then   'no Decimals
            If Left_VB7(strFinalStrain, 1) = "0" Then
                strFinalStrain = "0"
            End If
        End If

    End Sub


    ''' <summary>
    ''' Unlike Right_VB7, there is no length check: Substring throws ArgumentOutOfRangeException
    ''' when i exceeds the length.
    ''' </summary>
    Private Function Left_VB7(ByVal s As String, ByVal i As Integer) As String
        Return s.Substring(0, i)
    End Function

    ''' <summary>
    ''' Maps a resolution index to a decimal count, three indexes per count. Results 11 to 15 use
    ''' the form that GetNewFormat and GetFinalStrain read as ten plus a count of trailing digits.
    ''' Indexes 134 to 139 match the extended range of GetFinalResolution and give 3.
    ''' </summary>
    Private Function GetDecimals(ByVal indexResol As Byte) As Byte

        ' Returns Decimals
        ' Shows a Msgbox on a bad index
        Select Case indexResol
            Case 0 To 2 : Return 4
            Case 3 To 5, 134 To 136, 137 To 139 : Return 3
            Case 6 To 8 : Return 2
            Case 9 To 11 : Return 1
            Case 12 To 14 : Return 0
            Case 15 To 17 : Return 11
            Case 18 To 20 : Return 12
            Case 21 To 23 : Return 13
            Case 24 To 26 : Return 14
            Case 27 : Return 15

            Case Else
                MsgBox("Bad decimal Resolution Index" & indexResol)
                Return 4
        End Select
    End Function

    ''' <summary>
    ''' Indexes up to GlobalConsts.LastResolutionIndex read the table directly. Indexes 134 to 139
    ''' reuse entries 6 to 11 with zeros appended: 135 gives entry 7 plus "0", and 138 gives entry
    ''' 10 plus "00". Any other index shows a message and yields "1".
    ''' </summary>
    Private Sub GetFinalResolution(ByVal bytResolutionIndex As Byte, ByRef strFinalResolution As String)

        ' strFinalResolution with codes from 1 to 20,001
        If bytResolutionIndex < 0 Then

            MsgBox("Index of Array <0")

        Else


            Dim strRes As String

            If bytResolutionIndex <= GlobalConsts.LastResolutionIndex Then
                strRes = GlobalConsts.ResolutionCalib(bytResolutionIndex)
            Else


                If bytResolutionIndex >= 134 And bytResolutionIndex <= 139 Then
                    If bytResolutionIndex <= 136 Then
                        strRes = GlobalConsts.ResolutionCalib(bytResolutionIndex - 128) & "0"
                    Else
                        strRes = GlobalConsts.ResolutionCalib(bytResolutionIndex - 128) & "00"
                    End If
                Else
                    MsgBox("Index of Array out of limits")
                    strRes = "1"
                    strFinalResolution = strRes
                End If
            End If
            strFinalResolution = strRes
        End If
    End Sub

    ''' <summary>
    ''' Strips trailing zeros from the resolution so that GetFinalStrain can round on a shorter step
    ''' and append them back as lastDigits. For example, "0.500" with StartDecimal 3 gives "0.5",
    ''' one decimal, lastDigits "00" and format "0.0"; "0.050" gives "0.05", two decimals, "0" and
    ''' "0.00".
    ''' </summary>
    Private Sub GetNewFormat( _
         ByVal StartDecimal As Byte, _
         ByVal StartResolution As String, _
         ByRef FinalDecimal As Byte, _
         ByRef FinalResolution As String, _
         ByRef FinalFormat As String, _
         ByRef lastDigits As String)


        ' Initialising:
        FinalDecimal = StartDecimal
        FinalResolution = StartResolution

        If StartDecimal <= 4 Then

            ' Right_VB7 returns an empty string for a one-character resolution such as "1". That
            ' case falls through to the no-zero branch, and lastDigits ends up empty.
            lastDigits = Right_VB7(StartResolution, 2)
            If lastDigits = "00" Then

                FinalResolution = Left_VB7(StartResolution, 3)
                FinalDecimal = CType((StartDecimal - 2), Byte)

            Else
                lastDigits = Right_VB7(StartResolution, 1)
                If lastDigits = "0" Then
                    FinalResolution = Left_VB7(StartResolution, 4)
                    FinalDecimal = CType((StartDecimal - 1), Byte)
                Else
                    lastDigits = ""
                End If
            End If

        Else

            ' For StartDecimal 10 or more, the last StartDecimal - 10 characters become lastDigits
            ' and only the first character stays as the step. StartDecimal 12 with "500" gives
            ' step "5" and lastDigits "00".
            lastDigits = Right_VB7(StartResolution, StartDecimal - 10)
            FinalResolution = Left_VB7(StartResolution, 1)
            FinalDecimal = 0

        End If


        ' FinalFormat is set only for a one-character step or for one with a point in second
        ' place; otherwise it keeps the caller's value.
        If Len(FinalResolution) > 1 Then
            If Mid(FinalResolution, 2, 1) = "." Then
                FinalFormat = "0." & New String("0"c, CInt(FinalDecimal))
            End If
        Else
            FinalFormat = "0"

        End If

    End Sub
    ''' <summary>
    ''' Returns the last i characters, or an empty string when s is shorter than i; i = 0 also gives
    ''' an empty string.
    ''' </summary>
    Private Function Right_VB7(ByVal s As String, ByVal i As Integer) As String
        Dim Strlen As Integer = s.Length
        If Strlen < i Then
            Right_VB7 = ""
        Else
            Right_VB7 = s.Substring(Strlen - i)
        End If
    End Function

    ''' <summary>
    ''' Has no Handles clause, so it runs only when called with the close event's arguments. With
    ''' logging on (LogArrIndex above zero), the close is cancelled and the stop time and flags are
    ''' set instead, so the form stays open. Otherwise the port is closed before the application
    ''' ends.
    ''' </summary>
    Private Sub FrmELRELIO_Closing(ByVal e As System.ComponentModel.CancelEventArgs)

        If Not gWarningBeforeExit(Me, "?") Then
            e.Cancel = True
            Exit Sub
        End If

        If LogArrIndex > 0 Then  ' log file on

            LogStop_DateTime = Now()
            Flag_CreateLogFile_Name = True
            e.Cancel = True
            Flag_UserClosesApplication = True
        Else
            m_CommPort.Close()
            Do_End_Application()
        End If
    End Sub


    ''' <summary>
    ''' Sends "S", then waits about nine seconds in 90 steps of 100 ms while the progress bar
    ''' advances. An error in any step is logged and the loop goes on, so the wait always runs to
    ''' the end.
    ''' </summary>
    Private Sub Do_Board_Reset2(ByVal NewBaudRate As Integer)

        Dim i As Integer
        Dim errmess As String
        Const sMethod As String = "Do_Board_Reset2"
        Dim value As String

        errmess = ""

        System.Threading.Thread.Sleep(200)
        ProgressBar1.Value = 5
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = 100
        Application.DoEvents()

        Call Do_High_Speed_ELRELIO_WIM_Command("S", value)

        Application.DoEvents()
        lblErrMessage.Visible = True
        lblErrMessage.Text = "Please wait..."
        For i = 1 To 90
            Try
                System.Threading.Thread.Sleep(100)
                Application.DoEvents()
                ProgressBar1.Value = i
                ' At step 40 the port is reopened at NewBaudRate and "x" is sent at that speed.
                ' iBaudRateCur is updated first, so later reopens, such as the one in
                ' ActivateNewAddress2, use the new speed.
                If i = 40 Then
                    m_CommPort.Close()
                    iBaudRateCur = NewBaudRate
                    m_CommPort.Open(m_ELRELIOPort, iBaudRateCur, 8, COMport_DirectUSB.DataParity.Parity_None, COMport_DirectUSB.DataStopBit.StopBit_1, 4096)
                    Call Do_High_Speed_ELRELIO_WIM_Command("x", value)  ' in case of high speed, reset interface
                End If
            Catch ext As Exception
                errmess = ext.Message
                GlobalConsts.Add_to_ErrorLogFileName(sModule + " " + sMethod + " " + errmess)
            End Try
        Next
        ProgressBar1.Value = ProgressBar1.Maximum
        System.Threading.Thread.Sleep(500)
        ProgressBar1.Visible = False
        lblErrMessage.Text = ""
        lblErrMessage.Visible = False
        ' ActivateNewAddress2 sets the same flag when it reopens the port.
        A2D_WGT_Flag = True
    End Sub

    ''' <summary>
    ''' Keeps the last status in Prev_Output_Status_String and reads the outputs with "O". Only
    ''' replies of four or more characters are passed on, because Show_Outputs_Status indexes four
    ''' positions. Any exception is ignored.
    ''' </summary>
    Private Sub Do_Outputs()

        Try
            Prev_Output_Status_String = Cur__Output_Status_String

            Cur__Output_Status_String = Read_I_O_Status("O")

            If Cur__Output_Status_String.Length < 4 Then Exit Sub ' ===
            Show_Outputs_Status()

        Catch ext As Exception

        End Try
    End Sub
    Private Sub Show_Outputs_Status()
        Prev_Output_Status_String = Get_ImsSwitch_Status()
        If Cur__Output_Status_String = Prev_Output_Status_String Then
            Exit Sub
        End If

        ' A blank previous status is replaced by "2222", so each of the four positions has a
        ' character to compare with the current one.
        If Prev_Output_Status_String = "" Then
            Prev_Output_Status_String = "2222"
        End If
        Dim strChar1 As Char
        Dim cntBytes As Integer
        For cntBytes = 1 To 4


            strChar1 = Cur__Output_Status_String.Substring(cntBytes - 1, 1)

            If Prev_Output_Status_String.Substring(cntBytes - 1, 1) <> strChar1 Then
                ' Positions are counted in reverse: the first character maps to 4 and the fourth
                ' to 1.
                Dim i1 As Integer = 5 - cntBytes

                Dim Fcolor As Color = Color.Red
                Dim Ocolor As Color = Color.Green

            End If

        Next
    End Sub
    ''' <summary>
    ''' Sends the one-letter request, reads up to six bytes and returns the port's buffered text. On
    ''' failure, CommunicationTest gets the exception and the result is an empty string, which
    ''' Do_Outputs rejects by its length check.
    ''' </summary>
    Private Function Read_I_O_Status(ByVal I_O As String) As String


        Try
            m_CommPort.WriteCOM(I_O)
            ' send only I or O 

            m_CommPort.ReadCOM(6)

            Return m_CommPort.InputStreamString


        Catch ext As Exception
            CommunicationTest(ext)
            Read_I_O_Status = ""
        End Try

    End Function


    Private Function Get_ImsSwitch_Status() As String

        Dim sTemp As String


        sTemp = ""

    End Function

    ''' <summary>
    ''' Acts only when the form is visible. Resets each control in Coll to black text and Arial 8,
    ''' except ChkmodeStartsByReSet, which gets its saved font. An error on one control is ignored,
    ''' so the remaining controls are still reset.
    ''' </summary>
    Private Sub Restore_Forecolor_4_textbox()
        Dim c As Control

        If Not Me.Visible Then
            Exit Sub
        End If

        ErrorHiControl = LBLWork
        ErrorLoControl = LBLWork

        For Each c In Coll
            Try
                c.ForeColor = Color.Black
                If c.Name = "ChkmodeStartsByReSet" Then
                    c.Font = Font_ChkmodeStartsByReSet
                Else
                    c.Font = New System.Drawing.Font("Arial", 8, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                End If


                Application.DoEvents()
            Catch ext As Exception
            End Try
        Next

    End Sub
    ''' <summary>
    ''' Walks Coll the same way as Restore_Forecolor_4_textbox, enabling or disabling each control
    ''' according to FT; it is skipped when the form is hidden.
    ''' </summary>
    Private Sub Do_Txt_Enable_coll(ByVal FT As Boolean)
        Dim c As Control

        If Not Me.Visible Then
            Exit Sub
        End If

        ErrorHiControl = LBLWork
        ErrorLoControl = LBLWork

        For Each c In Coll
            Try
                c.Enabled = FT

                Application.DoEvents()
            Catch ext As Exception

            End Try
        Next

    End Sub


    Private Sub Read_RS_485_address()
        Read_ELRELIO_WIM_TXTBOX(cA_RS485_address, txtRS485address, i_RS485_address, cD_RS485_address, "0")
    End Sub

    Private Sub SaveNew_RS_485_address()


        'Write Only if different from Board
        If_i32Param_is_New_Then_Save_to_Board(txtRS485address, i_RS485_address, cW_RS485_address, ProgressBar1)

        ' The reset flag depends on a text comparison. Any text that differs from
        ' i_RS485_address.ToString, including leading zeros or spaces, marks the board for a
        ' reset.
        If txtRS485address.Text = i_RS485_address.ToString Then
        Else
            Flag_Board_must_to_do_Reset = True
        End If

    End Sub


    Private Sub txtRS485address_TextChanged(ByVal sender As Object, ByVal e As EventArgs) _
        Handles txtRS485address.TextChanged

        Txt_box_Changed(sender, i_RS485_address_Min, i_RS485_address_Max, i_RS485_address)

        Do_TimeFormat_ms_Test(sender, "0")


    End Sub

    ''' <summary>
    ''' Only ports whose short name begins with "SCI" get the ":999" request; others return True at
    ''' once. The name must have at least three characters, or Substring throws.
    ''' </summary>
    Private Function Activate485_adress() As Boolean

        Dim sShortPortName As String = GlobalConsts.sShortPortName

        If sShortPortName.Substring(0, 3) <> "SCI" Then
            Return True
        End If


        Dim cnterrcount As Integer = 0

        ' The counter rises twice per pass, so the third failed pass ends the loop: the counter
        ' reaches 2, then 4, then 6, which is not below 5.
        Do

            m_CommPort.WriteCOM(":999" & vbCr)
            Threading.Thread.Sleep(10)
            Application.DoEvents()
            cnterrcount += 1
            Dim iBytesRead As Integer
            Dim strOutput As String
            Try
                iBytesRead = m_CommPort.ReadCOM(220)
                strOutput = m_CommPort.InputStreamString

                ' "-mode" or "OK" must appear after the first character to count. A read error
                ' ends the loop as a failure.
                If strOutput.IndexOf("-mode") > 0 Then
                    Return True
                End If
            Catch ext As Exception
                Return False
            End Try

            If strOutput.IndexOf("OK") >= 1 Then
                Exit Do
            End If

            cnterrcount += 1
            If cnterrcount < 5 Then
            Else
                Return False
            End If

        Loop


        Return True
    End Function
    Private Function Do_Setpoint_toolTip() As Boolean

        Dim sSetpoint As String



        If Not Setpoint_toolTip_Flag Then
            Return False
        End If

        If Not IsNumeric2(sSetpoint) Then

            Return False
        End If

        ' Display warning
        Return True
    End Function
    Private Function Do_1_Setpoint_toolTip(ByVal txtProcent As TextBox, ByVal txtSP_text As Single) As Boolean


    End Function

    ''' <summary>
    ''' Shows a control whose value was reset to its default in red on yellow with a tooltip, or
    ''' returns it to normal colours. DefaultParamFlag is cleared afterwards, so each setting of the
    ''' flag marks only the next control passed in.
    ''' </summary>
    Private Sub Do_BackColor_ToolTip(ByRef txtchk_box As Control)
        If DefaultParamFlag Then
            txtchk_box.ForeColor = Color.Red
            txtchk_box.BackColor = Color.Yellow
            toolTip1.SetToolTip(txtchk_box, "Value changed to default as it was illegal")
        Else
            txtchk_box.ForeColor = LBLWork.ForeColor
            txtchk_box.BackColor = Me.BackColor
            toolTip1.SetToolTip(txtchk_box, "")
        End If
        DefaultParamFlag = False
    End Sub


    ''' <summary>
    ''' Bits 0 and 1 of i_WIM_PARAM40_D choose exactly one start mode, and both the card and PC
    ''' flags of that mode are set to 1. Example: 7 And 3 is 3, so input 1 starts and input 2 ends;
    ''' 5 gives input 1 on/off; 2 gives PC only.
    ''' </summary>
    Private Sub Read_Param40()

        iStartByInp1on_EndByInp2onCard = 0
        iStartByInp1on_EndByInp2on_PC = 0
        iStartEnd_by_Input1_on_off_Card = 0
        iStartEnd_by_Input1_on_off_PC = 0
        iStart_by_PC_only_Card = 0
        iStart_by_PC_only_PC = 0
        If (i_WIM_PARAM40_D And 3) = 3 Then
            iStartByInp1on_EndByInp2onCard = 1
            iStartByInp1on_EndByInp2on_PC = 1
        Else
            If (i_WIM_PARAM40_D And 1) = 1 Then
                iStartEnd_by_Input1_on_off_Card = 1
                iStartEnd_by_Input1_on_off_PC = 1
            Else
                iStart_by_PC_only_Card = 1
                iStart_by_PC_only_PC = 1
            End If
        End If

    End Sub
    ''' <summary>
    ''' Builds the value only from the results checkbox, as bit 2 (value 4); the start-mode bits
    ''' that Read_Param40 reads are left at zero.
    ''' </summary>
    Private Function Get_Param40() As Integer
        Dim iTemp As Integer

        iTemp = 0

        If ChkGetResultsimmediately.CheckState = CheckState.Checked Then
            iTemp += 4
        End If

        Return iTemp
    End Function

    ''' <summary>
    ''' Address 0 is accepted without talking to the board. Each pass sends ":", then the address
    ''' and CR, waits half a second and reads up to 220 bytes. A reply holding "^" plus the address
    ''' together with "!" or "A" plus the address succeeds. "!" alone succeeds only if no earlier
    ''' pass was counted. On the sixth counted pass, or on an unmatched "!" or "A" reply, Command_n_
    ''' decides, and the result is True only when it returns 0.
    ''' </summary>
    Public Function ActivateNewAddress2(ByVal NewAddress As Integer) As Boolean

        Dim cnterrcount As Integer = 0
        Dim isAck As Boolean = False ' If Rs485 activated even ON OFF
        Dim TestActivation As Boolean = False
        Dim cntCycleP_N As Integer
        Dim ret As Integer


        If NewAddress = 0 Then
            Return True
        End If

        cntCycleP_N = 0

        Do

            m_CommPort.WriteCOM(":")
            Threading.Thread.Sleep(10)
            m_CommPort.WriteCOM(CType(NewAddress, String) & vbCr)

            Threading.Thread.Sleep(500)

            Application.DoEvents()
            cnterrcount += 1
            Dim iBytesRead As Integer
            Dim strOutput As String
            Try
                iBytesRead = m_CommPort.ReadCOM(220)


                strOutput = m_CommPort.InputStreamString

                ' Matches are substring searches, so with address 1 a reply containing "^12" also
                ' counts.
                If strOutput.IndexOf("^" & CType(NewAddress, String)) >= 0 Then

                    isAck = True
                    If strOutput.IndexOf("!" & CType(NewAddress, String)) >= 0 Then
                        Return True
                    End If

                    ' if received same address
                    If strOutput.IndexOf("A" & CType(NewAddress, String)) >= 0 Then
                        Return True
                    End If
                    cntCycleP_N += 1
                    If cntCycleP_N <= 5 Then
                    Else
                        ret = Command_n_(NewAddress)
                        If ret = 0 Then ' command n ok
                            Return True
                        End If
                        Return False
                    End If

                Else
                    If strOutput.IndexOf("!" & CType(NewAddress, String)) >= 0 Then
                        If cntCycleP_N = 0 Then
                            Return True
                        End If
                        ret = Command_n_(NewAddress)
                        If ret = 0 Then ' command n ok
                            Return True
                        End If
                        Return False
                    End If

                    If strOutput.IndexOf("A" & CType(NewAddress, String)) >= 0 Then
                        ret = Command_n_(NewAddress)
                        If ret = 0 Then ' command n ok
                            Return True
                        End If
                        Return False
                    End If

                    cntCycleP_N += 1
                    If cntCycleP_N <= 5 Then
                    Else
                        ret = Command_n_(NewAddress)
                        If ret = 0 Then ' command n ok
                            Return True
                        End If
                        Return False
                    End If
                End If

            Catch ext As Exception
                ' On a read error, the port is reopened at iBaudRateCur and the pass repeats.
                ' cnterrcount also rises once per pass, so passes and errors share the limit of
                ' five, and after a few passes a single error ends the call with False.
                m_CommPort.Close()
                A2D_WGT_Flag = True
                m_CommPort.Open(m_ELRELIOPort, iBaudRateCur, 8, COMport_DirectUSB.DataParity.Parity_None, COMport_DirectUSB.DataStopBit.StopBit_1, 4096)
                cnterrcount += 1
                If cnterrcount < 5 Then
                    GoTo Next_GoTo
                Else
                    cnterrcount = 0
                    Return False
                End If
            End Try
' This label sits at the end of the loop; jumping here starts the next pass.
Next_GoTo:

        Loop

    End Function
    ''' <summary>
    ''' Return codes: 0 means "#" &amp; address &amp; CR was echoed on four consecutive reads (the
    ''' first plus three repeats), 1 means a different reply or none, 2 means more bytes than that
    ''' command, and 3 means an exception. Example: address 12 expects "#12" &amp; CR, 4 characters.
    ''' </summary>
    Public Function Command_n_(ByVal Rs485adr As Integer) As Integer
        Dim cnterrcount As Integer = 0
        Dim sCommand As String
        Dim len_s As Integer
        Dim StrIn As String
        sCommand = "#" & CStr(Rs485adr) & vbCr
        len_s = sCommand.Length
        cnterrcount = 0
        Try
' Each jump back here re-sends "n" and waits 700 ms before reading up to 229 bytes.
Check_n:
            m_CommPort.WriteCOM("n")
            Delay(700)

            Dim x As Integer
            x = m_CommPort.Read(229)
            If x > len_s Then
                Return 2
            End If
            If x > 0 Then
                StrIn = m_CommPort.InputStreamString
                ' Only the first x characters of the buffered text are compared, so a short reply
                ' such as "#1" for address 12 differs and gives 1.
                StrIn = StrIn.Substring(0, x)
                If StrIn = sCommand Then

                    cnterrcount += 1
                    If cnterrcount <= 3 Then
                        GoTo Check_n
                    Else
                        Return 0
                    End If
                Else
                    Return 1
                End If
            Else
                Return 1
            End If
        Catch ext As Exception
            Return 3
        End Try

    End Function

End Class ' class FrmRALLELIA
