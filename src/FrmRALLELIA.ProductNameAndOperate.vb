' Stores the product name on the weighing board, keeps it in step with a library file of the same
' name, and starts the Operate run that reads weights from the board. Library_Board_test compares
' the board's parameters with that file. Depending on the result and the user's answer, it copies
' board to file or file to board, or leaves both as they are, before
' Do_Operate_process_with_Outputs starts. The name travels as a zero-terminated list of integers
' in iMaterial_Name, each packing up to three characters: Get_Int32_Array_From_Clib_Name and
' Save_Material_Name write it, and Read_Material_name and Get_Clib_Name_From_Int32_Array read it
' back. bReadAfterSave_Flag(464) links them: an edit or a save sets it, and Read_Material_name
' reads only while it is set and clears it when done.
Imports System
Imports System.IO
Imports System.IO.Ports
Imports System.Math
Imports System.Threading
Imports System.Drawing
Imports System.Drawing.Color
Imports Microsoft.VisualBasic
#Const Calib_Test = 0
Partial Public Class FrmRALLELIA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when the board's parameters must be checked against the library file named after
    ''' txtMaterial_Name. SaveDataFromBoard_To_Variables runs first, so the comparison sees the
    ''' board's current values. The read result picks one of four paths. A valid file with equal
    ''' parameters starts the run at once. A valid file that differs asks the user which side wins.
    ''' A missing file is created from the board. An invalid file is kept under a new name and then
    ''' replaced. A file in use is left alone.
    ''' </summary>
    Public Sub Library_Board_test()
        Dim LibReadResult As Integer
        Dim LibraryParamDif As Integer
        Dim MessageToShow As String = ""
        ' The file path is built from the name shown in the text box, not from a value read here,
        ' so it follows whatever the box holds at call time.
        Dim Lib_file_Full_Name As String = sCHW_Library_Dir_Path & "\" & txtMaterial_Name.Text & ".txt"

        SaveDataFromBoard_To_Variables()
        LibReadResult = Read_CHW_Param_From_Library(Lib_file_Full_Name)

        Dim UserAnswer As DialogResult
        If LibReadResult = ciLibFileExists_And_Valid Then  'Library file for weigher exist and is valid
            ' Zero means every compared parameter matches. Values below 1000 send the user to tab
            ' index 1, and 1000 or more to tab index 2, which suggests the result also encodes
            ' where the first difference lies.
            LibraryParamDif = Are_Board_Param_The_Same_Lib_Param()
            If LibraryParamDif = 0 Then
                Do_Operate_process_with_Outputs()
            Else
                ' The operator tab is refilled before the question is asked, so the darkened
                ' fields and the board-value tooltips are already on screen while the user
                ' decides.
                Init_Tab_OperatorParameters()
                If LibraryParamDif < 1000 Then
                    TbC_CHW_Parameters.SelectedIndex = 1
                    ' The run is stopped in either branch. Do_Operate_process_with_Outputs exits
                    ' at once unless RunOperate_Flag is set, so no weighing starts while the
                    ' parameters disagree.
                    StopOperate()
                Else
                    TbC_CHW_Parameters.SelectedIndex = 2
                    StopOperate()
                End If
                MessageToShow = "Please note:"
                MessageToShow = MessageToShow & vbLf & vbCr & _
                "     A Library File with the same Product Name (as specified in the board) already exists," & _
                vbLf & vbCr & "but some parameter(s) in the board and in the file are not identical."
                MessageToShow = MessageToShow & _
                vbLf & vbCr & "     The display shows Library File's parameters." & _
                vbLf & vbCr & "Each parameter which is not identical to board's value is displayed with dark background." & _
                vbLf & vbCr & "              Do you want to update the Library File?" & _
                vbLf & vbCr & "* Click 'Yes' to override Library File's parameters and update them according " & _
                vbLf & vbCr & "              to board's parameters (Board --> File)." & _
                vbLf & vbCr & "* Click 'No' to override board's parameters and update them " & _
                vbLf & vbCr & "             according to Library File's  parameters (File --> Board)." & _
                vbLf & vbCr & "* Click 'Cancel' to leave both board's and Library File's parameters as they are."

                ' The default button is Cancel (Button3), so pressing Enter leaves both sides
                ' untouched.
                UserAnswer = MessageBox.Show(MessageToShow, "Attention!!!", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button3)
                Select Case UserAnswer
                    Case DialogResult.Yes 'update Library File accord to board
                        ' Board to file: UnDo_All_Changes first rereads every value from the board
                        ' into the controls, and only then does Save_CHW_Param_To_Library (mode 1)
                        ' write them. Without the reread, the file would get the library values
                        ' now on display.
                        UnDo_All_Changes()
                        Save_CHW_Param_To_Library(Lib_file_Full_Name, 1)
                        Tab_General_Click()
                    Case DialogResult.No 'update board Library File's param
                        ' File to board: the displayed values are written to the board only if the
                        ' product name passes Invalid_LibName. The flag is stored on the form, so
                        ' the Save to Board button is also blocked until the name is valid.
                        Flag_Library_file_is_not_valid = Invalid_LibName()
                        If Flag_Library_file_is_not_valid = True Then
                        Else
                            Save_to_Board()
                        End If
                        Tab_General_Click()
                    Case DialogResult.Cancel 'return
                        MessageToShow = "Please note:"
                        MessageToShow = MessageToShow & vbLf & vbCr & _
                        "1. Both board's and Library File's parameters remained as they were before." & _
                        vbLf & vbCr & "   Put the cursor on the darkened displayed value and a tip will show you board's value." & _
                        vbLf & vbCr & "2. Before clicking 'Start' (in the Operate tab) in order to start the process, you'll have to:" & _
                        vbLf & vbCr & "* click 'Save to Board' in order to update board's parameters by the values displayed." & _
                                           vbLf & vbCr & "or:" & _
                                           vbLf & vbCr & "* click 'Undo All Changes' in order to ignore Library File's parameters and consider board's values. The Library File's parameters will remain non-identical to board's ones."
                        MessageBox.Show(MessageToShow, "Attention!!!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        ' After Cancel, the same tab is shown again as before the question, so the
                        ' user can see the darkened values and act on them.
                        Init_Tab_OperatorParameters()
                        If LibraryParamDif < 1000 Then
                            TbC_CHW_Parameters.SelectedIndex = 1
                            StopOperate()
                        Else
                            TbC_CHW_Parameters.SelectedIndex = 2
                            StopOperate()
                        End If
                End Select
            End If
        Else 'Library_file_is_not_valid
            Select Case LibReadResult
                Case ciLibFileDoesNotExists 'there is no Library file with current Product name
                    ' A new file is written from the board's values in mode 2, and the run starts
                    ' without asking anything.
                    Save_CHW_Param_To_Library(Lib_file_Full_Name, 2)
                    Do_Operate_process_with_Outputs()
                Case ciLibFileExists_But_it_is_Not_Valid 'Libraey file is not valid (wrong format/checksum..)
                    ' The old, unreadable file is first copied to "RenamedAs_<name>_<time>.txt" in
                    ' the same folder. Its content survives the overwrite that follows, and the
                    ' timestamp keeps repeated renames from clashing.
                    Dim AutoDT_Name As String = GetAutoDateTimeName(Now)
                    Dim NewFilenameToSave As String = sCHW_Library_Dir_Path & "\" & "RenamedAs_" & txtMaterial_Name.Text & "_" & AutoDT_Name & ".txt"
                    FileCopy(Lib_file_Full_Name, NewFilenameToSave)
                    Save_CHW_Param_To_Library(Lib_file_Full_Name, 2)
                    MessageToShow = "Please note:"
                    MessageToShow = MessageToShow & vbLf & vbCr & _
                                              "* A Library File with the same Product Name (as specified in the board) already exists,"
                    MessageToShow = MessageToShow & _
                    vbLf & vbCr & "            but this file is not valid."
                    MessageToShow = MessageToShow & _
                    vbLf & vbCr & "* This invalid file was renamed to "
                    MessageToShow = MessageToShow & _
                    vbLf & vbCr & NewFilenameToSave
                    MessageToShow = MessageToShow & _
                    vbLf & vbCr & "* Board's parameters were saved in a new Library File named "
                    MessageToShow = MessageToShow & _
                    vbLf & vbCr & Lib_file_Full_Name
                    MessageBox.Show(MessageToShow, "Attention!!!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    ' Are_data_changed(1) runs after the new file is written, and the run then
                    ' starts as in the missing-file case.
                    Are_data_changed(1)
                    Do_Operate_process_with_Outputs()
                Case ciLibFileExists_But_it_is_in_Use 'the Library file is used by another application
                    'this case we can not solve by the system and we have to behave more as advice than automaticaly.
                    Do_Operate_process_with_Outputs()

            End Select

        End If
    End Sub
    ''' <summary>
    ''' Brd_Param is passed ByRef, so the caller gets back the box's current text, which is also the
    ''' text the tooltip shows as "Old value".
    ''' </summary>
    Public Sub Do_ToolTip(ByRef Brd_Param As String, ByRef txt_box As Control)
        Brd_Param = txt_box.Text
        toolTip1.SetToolTip(txt_box, "Old value: " & Brd_Param)
    End Sub

    Private Sub btnSaveToBoard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveToBoard.Click
        ' While the last file-to-board check has flagged the product name as invalid, clicking the
        ' button does nothing.
        If Flag_Library_file_is_not_valid = True Then Exit Sub
        Save_to_Board()
    End Sub

    ''' <summary>
    ''' Throws away the edits on screen by reading every parameter group back from the board. Save
    ''' to Board and Undo are hidden during the reads, so neither can be clicked halfway through.
    ''' Read_Material_name reads the name only while bReadAfterSave_Flag(464) is set, so an unedited
    ''' name keeps its shown value.
    ''' </summary>
    Public Sub UnDo_All_Changes()
        lblErrMessage.Text = "Wait please..."
        lblErrMessage.Visible = True
        Do_btnSaveToBord_Enabled2(False)
        btnSaveToBoard.Visible = False
        btnUnDoAllChanges.Visible = False

        Un_Do_Operate_parameters()

        Read_Filters_Parameters()
        Read_Auto_Zero_Parameters()
        lblErrMessage.Text = "Wait please..."
        lblErrMessage.Visible = True
        Read_CHW_Parameters()
        Read_RS_485_address()
        Read_Material_name()
        lblErrMessage.Visible = True
        Set_SetPoint()
        ' The fail labels are hidden because they belong to an earlier run, not to the values just
        ' reread.
        LbLFailCapLT_o.Visible = False
        LbLItemsFailT_o.Visible = False
        btnSaveToBoard.Visible = True
        btnUnDoAllChanges.Visible = True
        ' Save to Board stays disabled after the reread, since the controls now match the board
        ' and there is nothing to save.
        Do_btnSaveToBord_Enabled2(False)
        lblErrMessage.Text = ""
        lblErrMessage.Visible = False
    End Sub

    ''' <summary>
    ''' OpenMode.Output truncates the file, so it always holds just the one line written here.
    ''' FreeFile supplies an unused file number for it.
    ''' </summary>
    Public Sub Save_Last_Lib_Full_Name_File(ByVal sFileLibName As String)
        Dim fs As Integer
        Dim fileName As String
        fileName = sAppl_Dir & "\" & csCHW_Last_Library_File_Name
        fs = FreeFile()
        FileOpen(fs, fileName, OpenMode.Output)
        PrintLine(fs, sFileLibName)
        FileClose(fs)
    End Sub

    ''' <summary>
    ''' Returns a piecewise amount for a setpoint. Some bands scale the setpoint and others give a
    ''' fixed amount. Traced: 40 gives 36.4, 75 gives 4.5, 150 gives 143.25, 250 gives 9, 400 gives
    ''' 388, 800 gives 15, 5000 gives 4925, 12000 gives 150 and 20000 gives 200. Band edges differ:
    ''' 50 and 100 are included in their lower band, while 200, 300, 500, 1000, 10000 and 15000 fall
    ''' into the next one.
    ''' </summary>
    Public Function Get_EuroStandard_Value(ByVal fCurSetpoint As Single) As Single
        Dim fEuroStandard As Single = 0
        If fCurSetpoint <= 50 Then
            fEuroStandard = 0.91 * fCurSetpoint
        ElseIf fCurSetpoint <= 100 Then
            fEuroStandard = 4.5
        ElseIf fCurSetpoint < 200 Then
            fEuroStandard = 0.955 * fCurSetpoint
        ElseIf fCurSetpoint < 300 Then
            fEuroStandard = 9
        ElseIf fCurSetpoint < 500 Then
            fEuroStandard = 0.97 * fCurSetpoint
        ElseIf fCurSetpoint < 1000 Then
            fEuroStandard = 15
        ElseIf fCurSetpoint < 10000 Then
            fEuroStandard = 0.985 * fCurSetpoint
        ElseIf fCurSetpoint < 15000 Then
            fEuroStandard = 150
        Else
            fEuroStandard = 0.01 * fCurSetpoint

        End If
        Return fEuroStandard
    End Function

    ''' <summary>
    ''' Sends "x" and reads up to 25 characters. A full 25-character reply counts as a
    ''' failure and is retried after 22 ms. The fifth such reply ends the process through End, which
    ''' skips the form's closing events. A shorter non-empty reply returns True. No reply, or an
    ''' exception, returns False without any retry.
    ''' </summary>
    Public Function Exit_from_Fast_mode() As Boolean
        Dim errNum As Integer = 0
        Dim InCharInt As Integer
        Exit_from_Fast_mode = False
        InCharInt = 0
        errNum = 0
        Dim sInChar As String = ""

        While True
            m_CommPort.WriteCOM("x")
            Delay(11)
            Try
                InCharInt = m_CommPort.ReadCOM(25)
                If InCharInt > 0 Then
                    sInChar = m_CommPort.InputStreamString
                    If InCharInt = 25 Then
                        errNum = errNum + 1
                        ' Four 25-character replies are retried. The fifth one ends the
                        ' application.
                        If errNum < 5 Then
                            Delay(22)
                            Continue While
                        Else
                            Dim MessageToShow As String = ""
                            MessageToShow = MessageToShow & vbLf & vbCr & _
                            "Communication problem with the board."
                            MessageToShow = MessageToShow & vbLf & vbCr & _
                            "Please click 'OK' to terminate the application,"
                            MessageToShow = MessageToShow & vbLf & vbCr & _
                            "then reset the board and run the application again."
                            MessageBox.Show(MessageToShow, "Attention!!!", MessageBoxButtons.OK)
                            End
                        End If
                    Else
                        Exit_from_Fast_mode = True
                    End If
                End If
            Catch ex As Exception
                Add_to_LogFile("Func: Exit_from_Fast_mode(); ex.msg: " & ex.Message)
            End Try
            ' Every path that does not retry reaches this line, so the loop runs again only
            ' through the Continue above.
            Exit While
        End While
        Return Exit_from_Fast_mode
    End Function

    ''' <summary>
    ''' Fills the read-command table for name slots 0 to 11, one command per packed three-character
    ''' group. Its order must match iMaterial_Name, because the readers index both arrays with the
    ''' same slot number.
    ''' </summary>
    Public Sub Init_Material_Name_R_Command()
        Dim i As Integer
        i = -1
        i += 1 : iMaterial_NameR(i) = cR464_Material_name1_3
        i += 1 : iMaterial_NameR(i) = cR465_Material_name4_6
        i += 1 : iMaterial_NameR(i) = cR466_Material_name1_3
        i += 1 : iMaterial_NameR(i) = cR467_Material_name1_3
        i += 1 : iMaterial_NameR(i) = cR468_Material_name1_3

        i += 1 : iMaterial_NameR(i) = cR469_Material_name1_3
        i += 1 : iMaterial_NameR(i) = cR470_Material_name1_3
        i += 1 : iMaterial_NameR(i) = cR471_Material_name1_3
        i += 1 : iMaterial_NameR(i) = cR472_Material_name1_3
        i += 1 : iMaterial_NameR(i) = cR473_Material_name1_3

        i += 1 : iMaterial_NameR(i) = cR474_Material_name1_3
        i += 1 : iMaterial_NameR(i) = cR475_Material_name1_3

    End Sub
    ''' <summary>
    ''' The write-command table has the same twelve slots in the same order as the read table.
    ''' Save_Material_Name sends slot i of this table with slot i of iMaterial_Name.
    ''' </summary>
    Public Sub Init_Material_Name_W_Command()
        Dim i As Integer
        i = -1
        i += 1 : iMaterial_NameW(i) = cW464_Material_name1_3
        i += 1 : iMaterial_NameW(i) = cW465_Material_name4_6
        i += 1 : iMaterial_NameW(i) = cW466_Material_name1_3
        i += 1 : iMaterial_NameW(i) = cW467_Material_name1_3
        i += 1 : iMaterial_NameW(i) = cW468_Material_name1_3

        i += 1 : iMaterial_NameW(i) = cW469_Material_name1_3
        i += 1 : iMaterial_NameW(i) = cW470_Material_name1_3
        i += 1 : iMaterial_NameW(i) = cW471_Material_name1_3
        i += 1 : iMaterial_NameW(i) = cW472_Material_name1_3
        i += 1 : iMaterial_NameW(i) = cW473_Material_name1_3

        i += 1 : iMaterial_NameW(i) = cW474_Material_name1_3
        i += 1 : iMaterial_NameW(i) = cW475_Material_name1_3

    End Sub
    ''' <summary>
    ''' Writes the name to the board only when it differs from the last name read from the board.
    ''' Every non-zero slot is sent, and then the terminating zero slot, so the board's copy ends
    ''' where the new name ends. The background changes from green to yellow to white as the writes
    ''' go on.
    ''' </summary>
    Private Sub Save_Material_Name()
        Dim response As String
        Dim rcommand_int_part As String = "464"
        Dim sWriteCommand As String
        Dim i As Integer

        Get_Int32_Array_From_Clib_Name(txtMaterial_Name.Text)
        sCur_Material_Name_New = txtMaterial_Name.Text

        If sCur_Material_Name_old <> sCur_Material_Name_New Then
            txtMaterial_Name.BackColor = Green
            i = 0
            While iMaterial_Name(i) <> 0
                ' "464" + i is a numeric addition in VB because one operand is a number, so slot 0
                ' uses read number 464, slot 1 uses 465, and so on. The result is passed on as a
                ' string.
                sWriteCommand = (iMaterial_NameW(i) + iMaterial_Name(i).ToString("0") & Chr(13))
                Write_ELRELIO_WIM_6(sWriteCommand, rcommand_int_part + i, LBLWork, "0", response)
                i = i + 1
            End While

            txtMaterial_Name.BackColor = Yellow
            sWriteCommand = (iMaterial_NameW(i) + iMaterial_Name(i).ToString("0") & Chr(13))
            Write_ELRELIO_WIM_6(sWriteCommand, rcommand_int_part + i, LBLWork, "0", response)

            txtMaterial_Name.BackColor = White
            LbLProductNameOperate.Text = txtMaterial_Name.Text
            LbLProductNameGenTab.Text = txtMaterial_Name.Text
            ' Sets the flag so that the next Read_Material_name reads the name back from the board
            ' and refreshes sCur_Material_Name_old.
            bReadAfterSave_Flag(464) = 1
        End If

    End Sub
    ''' <summary>
    ''' Splits the name into groups of three characters, packs each group into one integer, and ends
    ''' the list with a zero. Names longer than 30 characters are cut to 30. Example: "ABCDEFGH" (8
    ''' characters) gives j = 2 and a remainder of 2, so slot 0 = "ABC", slot 1 = "DEF", slot 2 =
    ''' "GH" and slot 3 = 0. "ABCDEF" puts the zero in slot 2. An empty name puts the zero in slot
    ''' 0.
    ''' </summary>
    Private Sub Get_Int32_Array_From_Clib_Name(ByVal Calib_Name As String)
        Dim Calib_Name_Length As Integer = Calib_Name.Length
        Dim Calib_Name_rest_space_char As Integer
        Dim sTempStringfromNameCalib As String
        Dim i, j As Integer

        If Calib_Name_Length > 30 Then Calib_Name_Length = 30

        Calib_Name_rest_space_char = Calib_Name_Length Mod 3 ' can be 0,1 or 2 only
        j = Calib_Name_Length \ 3 'can be from 0 to 9, depend of the size of the name
        For i = 0 To j - 1 'will do loop if name length >= 3
            sTempStringfromNameCalib = Calib_Name.Substring(3 * i, 3)
            iMaterial_Name(i) = Get_Int32_From_3_Chars(sTempStringfromNameCalib)
        Next
        i = j
        If Calib_Name_rest_space_char > 0 Then
            ' The remainder group is the last one or two characters, taken from the end of the cut
            ' name.
            sTempStringfromNameCalib = Calib_Name.Substring(Calib_Name_Length - Calib_Name_rest_space_char) 'take only the rest of chars 
            iMaterial_Name(i) = Get_Int32_From_3_Chars(sTempStringfromNameCalib)
            iMaterial_Name(j + 1) = 0 'remove all old data from array
        Else
            iMaterial_Name(j) = 0
        End If


    End Sub
    ''' <summary>
    ''' Packs one to three characters big-endian, one byte each. "ABC" gives 0x41 &lt;&lt; 16 | 0x42
    ''' &lt;&lt; 8 | 0x43 = 4276803, and "AB" gives 0x4142 = 16706. A string of any other length
    ''' gives 0, which readers treat as the end of the name.
    ''' </summary>
    Private Function Get_Int32_From_3_Chars(ByVal s3_Chars As String) As Integer
        Dim i As Byte
        Dim ichar As Byte
        Dim sLenght As Short = s3_Chars.Length
        Dim iInt32 As Integer

        If (sLenght > 3 Or sLenght < 1) Then Return 0
        iInt32 = 0
        For i = 0 To sLenght - 1
            ichar = Asc(s3_Chars.Substring(i, 1))
            iInt32 += ichar
            If (i < sLenght - 1) Then
                ' Shifting only between characters keeps the last character in the lowest byte,
                ' which Get_3_Chars_From_Int32 reads first.
                iInt32 = iInt32 << 8
            End If
        Next
        Return iInt32

    End Function
    ''' <summary>
    ''' Sends a two-part write: the text up to and including the first CR goes first through
    ''' Get_Response_From_ELRELIO, and everything after the CR is sent as the parameter through
    ''' Get_Response_From_ELRELIO_RR. A W_command without a CR at index 1 or later leaves both parts
    ''' unset.
    ''' </summary>
    Private Sub Write_ELRELIO_WIM_6(ByVal W_command As String, _
        ByVal R_command_number As String, _
        ByVal txtControl As Control, _
        ByVal sResponseFormat As String, _
        ByRef sResponse As String)

        Dim ValueResponse As String
        Dim ValuePos As Integer
        Dim lenght As Integer
        Dim indexCR As Integer
        Dim iTry As Integer
        Dim sWCommand As String
        Dim iGain As Integer = 0
        Dim sCommandParam As String
        Dim i As Integer
        Dim ex As System.Exception

        Try
            ' Everything up to and including the first CR is the command sent first. The text
            ' between its first character and the CR becomes the number the reply is compared
            ' with, replacing the R_command_number argument.
            indexCR = W_command.IndexOf(vbCr) ' in Write_ELRELIO_IWM2 the W_command is without \r and have to calc lenght+1 // in Write_ELRELIO_WIM3 the W_command is without command number and without \r and have to calc lenght+1 
            If indexCR >= 1 Then
                R_command_number = W_command.Substring(1, indexCR - 1) 'the R_command_number will be the letter and the number
                sWCommand = W_command.Substring(0, indexCR + 1)
                sCommandParam = W_command.Substring(indexCR + 1)
                If DecSym <> "." Then
                    ' The parameter always goes to the board with "." as the decimal point,
                    ' whatever the local separator is.
                    sCommandParam = sCommandParam.Replace(DecSym, ".")
                End If
            End If
            ' Both sends below use the full command length plus one as the expected reply length.
            i = W_command.Length + 1

            While True
                '''''''''' Send R_command_number and read gain + response  ''''''''''''''
                If Get_Response_From_ELRELIO(sWCommand, i, sResponse) = True Then
                    indexCR = sResponse.IndexOf(vbCr) 'look for gain and response
                    If indexCR >= 1 Then
                        sResponse = sResponse.Substring(0, indexCR)
                    Else
                        ' A reply without a CR is retried, up to five sends in all. After that the
                        ' code goes on with the reply as it is.
                        iTry = iTry + 1
                        If iTry < 5 Then
                            Continue While
                        End If
                    End If
                    ' When the reply echoes the command number, sWCommand is replaced by that
                    ' echo. Otherwise it keeps the original first part.
                    If StrComp(sResponse, R_command_number) = 0 Then 'Get_Response_From_ELRELIO gives the OK answer,but not with the command
                        sWCommand = sResponse
                    End If
                End If
                Exit While
            End While

            '''''''''' Send W_command and read response  '''''''''
            If Get_Response_From_ELRELIO_RR(sCommandParam, i, sResponse) = True Then
                'only check the OK.
            End If
            ' The stored response joins the first-part text and the reply to the parameter send,
            ' so the "OK" search below runs over both.
            sResponse = sWCommand & Chr(13) & sResponse

            ValueResponse = sResponse
            ValuePos = ValueResponse.IndexOf("OK")
            If ValuePos > 2 Then ' because we need R then the Gain number.
                ' With lenght still 0, the value is taken from index 1 up to two characters before
                ' "OK". It is shown formatted when numeric and as raw text otherwise.
                ValueResponse = ValueResponse.Substring(lenght + 1, ValuePos - lenght - 2)
                'This part should be in a control that only updates when the change is needed.
                If IsNumeric2(ValueResponse) = True Then
                    txtControl.Text = Convert.ToSingle(ValueResponse).ToString(sResponseFormat)
                Else
                    txtControl.Text = ValueResponse
                End If
            End If
        Catch ex
            Add_to_ErrorLogFileName(sModule & " Write_ELRELIO_WIM_6 " & ex.Message)
            Debugger.Break()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the packed name slots from the board until a zero slot, or until slot 10, then unpacks
    ''' them into the text box. It returns at once unless bReadAfterSave_Flag(464) is set. A reply
    ''' that is not numeric, or whose magnitude exceeds 24 bits (16777215), is stored as the
    ''' placeholder value 6250335.
    ''' </summary>
    Private Sub Read_Material_name()
        Dim response As String
        Dim iVal_Response As Integer = 6250335
        Dim Material_num As Integer = 464
        Dim rcommand_int_part As String = "464"
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim sResponse As String
        Dim fMaterial_Name As Double

        While True
            sResponse = "1"
            If bReadAfterSave_Flag(Material_num) = 0 Then
                Exit Sub
            End If
            ' sResponse starts as "1" on each pass, so at least slot 0 is read. A slot that reads
            ' as 0 ends the inner loop after being stored.
            While (CDbl(sResponse) <> 0 And i <= 10)

                Read_ELRELIO_WIM3(iMaterial_NameR(i), rcommand_int_part + i, LBLWork, "0", response)
                sResponse = response
                If IsNumeric2(response) Then
                    fMaterial_Name = CDbl(response)
                Else
                    fMaterial_Name = 6250335
                End If
                If Abs(fMaterial_Name) > 16777215 Then
                    iMaterial_Name(i) = 6250335
                Else

                    If IsNumeric2(sResponse) Then
                        sResponse = CStr(fMaterial_Name)
                    Else
                        sResponse = iVal_Response
                    End If
                    iMaterial_Name(i) = CInt(sResponse)
                End If
                i += 1
            End While

            txtMaterial_Name.Text = Get_Clib_Name_From_Int32_Array()

            sCur_Material_Name = txtMaterial_Name.Text
            ' A name that begins with "______" makes the code write the default name, reset i and
            ' read again. This repeats up to four times, with j counting each try. On the fourth
            ' try the message appears and the application ends.
            If sCur_Material_Name.IndexOf("______") = 0 Then
                txtMaterial_Name.Text = csMaterial_Name_Def
                Save_Material_Name()
                j += 1
                If j > 3 Then
                    MessageBox.Show("Product name default error.", "Attention!!!", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Do_End_Application()
                Else
                    i = 0
                    Continue While
                End If
            End If

            txtMaterial_Name.BackColor = White
            ' The name just read becomes the reference value: TextChanged and Save_Material_Name
            ' compare later edits with it.
            sCur_Material_Name_old = sCur_Material_Name
            txtLibFileName.Text = txtMaterial_Name.Text
            LbLProductNameOperate.Text = txtMaterial_Name.Text
            LbLProductNameGenTab.Text = txtMaterial_Name.Text
            Do_btnSaveToBord_Enabled2(False)
            ' Clearing the flag means later calls skip the board read until an edit or a save sets
            ' it again.
            bReadAfterSave_Flag(Material_num) = 0
            Exit While
        End While

    End Sub
    ''' <summary>
    ''' Sends a read command and keeps the value between the echoed command number and the last CR.
    ''' Numbers above 10 use their full length as the echo width, while 10 and below use a width of
    ''' 1. Example with "465": width 3, and with the last CR at index 11 the value is Substring(4,
    ''' 7), which is indices 4 to 10. A reply whose start does not match is retried after 100 ms,
    ''' for three tries in all.
    ''' </summary>
    Private Sub Read_ELRELIO_WIM3(ByVal R_command As String, _
        ByVal R_command_number As String, _
        ByRef txtControl As Control, _
        ByVal sResponseFormat As String, _
        ByRef sResponse As String)

        Dim i, k As Integer
        Dim PosValue As Integer
        Dim iTry As Integer
        Dim iCommandNumberLen As Integer

        If CDbl(R_command_number) > 10 Then
            iCommandNumberLen = R_command_number.Length
        Else
            iCommandNumberLen = 1
        End If
        While True
            sResponse = ""
            If Get_Response_From_ELRELIO(R_command, 25, sResponse) = True Then
                i = sResponse.Length
                If StrComp(sResponse.Substring(0, iCommandNumberLen), R_command_number) = 0 Then
                    k = sResponse.LastIndexOf(vbCr)
                    sResponse = sResponse.Substring(iCommandNumberLen + 1, k - 1 - iCommandNumberLen)
                    PosValue = sResponse.IndexOf(".")
                    If PosValue > 0 Then
                        If DecSym <> "." Then
                            ' Board values use "." as the decimal point, and it is turned into the
                            ' local decimal symbol before display.
                            sResponse = sResponse.Replace(".", DecSym)
                        End If
                    End If
                    txtControl.BackColor = System.Drawing.Color.White
                    Exit While
                Else
                    Thread.Sleep(100)
                    Application.DoEvents()
                    iTry = iTry + 1
                    If iTry > 2 Then
                        Exit While
                    Else
                        Continue While
                    End If

                End If
            Else
                ' If the port exchange fails, sResponse is left empty, so the caller's IsNumeric2
                ' check fails.
                Exit While
            End If
        End While
    End Sub
    ''' <summary>
    ''' Joins slots 0 to 11 of iMaterial_Name and stops at the first zero, which the writer places
    ''' right after the last used slot.
    ''' </summary>
    Private Function Get_Clib_Name_From_Int32_Array() As String
        Dim i As Integer
        Dim Cal_name As String = ""
        Dim sComponent As String

        For i = 0 To 11
            If iMaterial_Name(i) = 0 Then Return Cal_name
            sComponent = Get_3_Chars_From_Int32(iMaterial_Name(i))
            Cal_name = Cal_name & sComponent
        Next

        Return Cal_name
    End Function
    ''' <summary>
    ''' Takes bytes from the low end and puts each one in front of the text already built, so
    ''' 4276803 yields 'C', then 'B', then 'A', which gives "ABC". The shift happens only after a
    ''' non-zero byte. Any value left after three bytes adds one more character in front.
    ''' </summary>
    Private Function Get_3_Chars_From_Int32(ByVal int_32 As Integer) As String
        Dim iAndSource As Integer = int_32
        Dim iAndMask As Integer = &HFF
        Dim i As Integer
        Dim iAnd As Integer
        Dim sComponent As String = ""

        i = 0
        While i <= 2
            iAnd = iAndSource And iAndMask
            If iAnd <> 0 Then
                sComponent = Chr(iAnd) + sComponent
                iAndSource = iAndSource >> 8
            End If
            i = i + 1
        End While
        If iAndSource > 0 Then
            iAnd = iAndSource And iAndMask
            sComponent = Chr(iAnd) + sComponent
        End If
        Return sComponent
    End Function
    ''' <summary>
    ''' Closes and reopens m_CommPort on every call, so it works whatever state the port was left
    ''' in, and it closes the port again before returning. The first character goes out, then after
    ''' about 23 ms the rest, then after 20 ms the read. Only the read timeout message makes it send
    ''' again, up to five times. Any other read error ends the loop, and the call still returns
    ''' True.
    ''' </summary>
    Public Function Get_Response_From_ELRELIO_RR(ByVal CommandString As String, _
                ByVal ResponseLength As Integer, _
                ByRef ResponseString As String) As Boolean

        Dim Time_Out_Len As Long = 0
        Dim iCount As Integer
        Dim scmd As String
        Dim sPar As String

        Try
            m_CommPort.Close()
            A2D_WGT_Flag = True
            m_CommPort.Open(m_ELRELIOPort, iBaudRateCur, 8, COMport_DirectUSB.DataParity.Parity_None, COMport_DirectUSB.DataStopBit.StopBit_1, 4096)

            Time_Out_Len = 0
            iCount = 0
            Try

                While True
                    iCount += 1
                    scmd = CommandString.Substring(0, 1)
                    m_CommPort.WriteCOM(scmd)
                    Delay(10)

                    sPar = CommandString.Substring(1)

                    Thread.Sleep(13)
                    m_CommPort.WriteCOM(sPar)
                    Application.DoEvents()
                    Thread.Sleep(20)
                    Try
                        m_CommPort.ReadCOM(ResponseLength)
                        Exit While
                    Catch ex As Exception
                        If ex.Message = "Read Error: Timeout error" Then
                            If iCount < 5 Then
                                Continue While
                            End If

                        End If
                    End Try
                    Exit While
                End While
                Try
                    ' Errors while taking the received text are swallowed, and ResponseString then
                    ' keeps the value it came in with.
                    ResponseString = m_CommPort.InputStreamString
                Catch ex As Exception

                End Try


                m_CommPort.Close()
                Return True

            Catch ex As Exception
                m_CommPort.Close()
                Return False
            End Try

        Catch ex As Exception
            ResponseString = ""
            m_CommPort.Close()
            Return False
        End Try
    End Function

    Private Sub txtMaterial_Name_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMaterial_Name.TextChanged

        Dim Material_Len As Integer = 10
        Dim sTrimmedName As String

        ' Programmatic changes made during an address change, or before the form is activated, are
        ' not validated.
        If AddressChanged_Flag = True Then Exit Sub
        If Activated_form_Flag = False Then Exit Sub

        ValidLibName = Is_FileName_Valid(txtMaterial_Name.Text)
        ' Is_FileName_Valid gives back a changed name when the text holds characters that are not
        ' allowed in a file name. Any difference is treated as invalid input.
        If ValidLibName <> txtMaterial_Name.Text Then
            Invalid_FileName_Flag = True
        Else
            ' Names longer than 10 characters are refused here, even though the packing code
            ' accepts up to 30. The other text boxes are disabled and only this one stays editable
            ' until the name is shortened.
            If ValidLibName.Length > Material_Len Then
                Invalid_FileName_Flag = False
                lblErrMessage.Text = "Invalid Data:Length of product name > " & Material_Len
                lblErrMessage.Visible = True
                Do_txt_enabled(False)
                btnSaveToBoard.Enabled = False
                sender.enabled = True
                Exit Sub
            End If
        End If
        If Invalid_FileName_Flag = True Then
            toolTip1.SetToolTip(txtMaterial_Name, csIvalidLibNameMassage)
            Invalid_FileName_Flag = False
            lblErrMessage.Text = "Invalid Data: " & LastInvalidChar
            lblErrMessage.Visible = True
            Do_txt_enabled(False)
            ' sender is late bound (Object), so enabled and focus are resolved at run time on the
            ' text box.
            sender.enabled = True
            sender.focus()
            btnSaveToBoard.Enabled = False
            Exit Sub
        End If

        sTrimmedName = Trim(sender.text)
        ' A name that differs from the last name read from the board is shown in grey and marked
        ' for saving. Going back to that name turns the box white again, but the save flag stays
        ' set.
        If sTrimmedName <> Trim(sCur_Material_Name_old) Then
            sender.backcolor = System.Drawing.Color.LightGray
            sender.Forecolor = System.Drawing.Color.Black
            LbLProductNameGenTab.Text = sTrimmedName
            LbLProductNameOperate.Text = sTrimmedName
            bReadAfterSave_Flag(464) = 1 ' Material_num
        Else
            sender.backcolor = System.Drawing.Color.White
            sender.Forecolor = System.Drawing.Color.Black
        End If
        lblErrMessage.Text = ""
        Are_data_changed(1)
        btnSaveToBoard.Enabled = True

    End Sub

    ''' <summary>
    ''' Numeric pairs count as equal when they differ by at most fZERO, so "1.0" and "1" match. Any
    ''' other pair must match exactly through StrComp. On a mismatch, the box's tooltip shows the
    ''' board's value, which the Cancel message tells the user to look at.
    ''' </summary>
    Public Function Is_BoardParam_As_LibParam(ByRef txtbox As Control, ByVal Lbr_Param As String, ByVal Brd_param As String) As Boolean
        Dim MassageToShow As String = ""

        Is_BoardParam_As_LibParam = True
        If IsNumeric2(Lbr_Param) And IsNumeric2(Brd_param) Then
            If Abs(CSng(Lbr_Param) - CSng(Brd_param)) > fZERO Then
                MassageToShow = csBoard_parameter & Brd_param
                toolTip1.SetToolTip(txtbox, MassageToShow)
                Is_BoardParam_As_LibParam = False
            End If
        Else
            If StrComp(Lbr_Param, Brd_param) <> 0 Then
                MassageToShow = csBoard_parameter & Brd_param
                toolTip1.SetToolTip(txtbox, MassageToShow)
                Is_BoardParam_As_LibParam = False

            End If
        End If
        Return Is_BoardParam_As_LibParam
    End Function

    ''' <summary>
    ''' The Operate run, modelled on Do_Statistics_Test_Process. It runs while RunOperate_Flag holds
    ''' (Start sets it, Stop clears it) and only on a board with the check-weigher right. Each result
    ''' line is "&lt;item number&gt; &lt;error code&gt; &lt;weight&gt; &lt;outputs 4..1 inputs 4..1&gt;" and a CR. Each pass
    ''' also services the flags that the buttons and Ctrl keys raise for this loop.
    ''' </summary>
    Public Sub Do_Operate_process_with_Outputs()
        Dim iResult, iCrPos, iBar, iPass As Integer : Dim sBuf, sR, sHist As String : Dim arrR() As String
        Dim sModuleFunction As String = "Do_Operate_process_with_Outputs"
        If Not (ChW_sisma_Exist_Flag And RunOperate_Flag) Then Exit Sub
        Try
            ' Library_Board_test calls in with the port closed, so it is reopened as in do_A2D_WGT.
            m_CommPort.Close()
            m_CommPort.Open(m_ELRELIOPort, iBaudRateCur, 8, COMport_DirectUSB.DataParity.Parity_None, COMport_DirectUSB.DataStopBit.StopBit_1, 4096)
        Catch ee As System.Exception
            GlobalConsts.Add_to_ErrorLogFileName(sModule & " " & sModuleFunction & " " & ee.Message) : Exit Sub
        End Try
        ' sBuf carries partial lines between reads, so it starts empty. iPass counts loop passes
        ' for the vibration effect.
        sBuf = "" : iPass = 0 : Do_Big_V()
        ' Switching immediate results on is expected to return 1. Any other value is only logged,
        ' and the run goes on.
        If Do_GetResultsimmediately(True) <> 1 Then GlobalConsts.Add_to_ErrorLogFileName(sModule & " " & sModuleFunction & " ik <> 1")
        While RunOperate_Flag
            Try
                iResult = m_CommPort.ReadCOM(500)
                ' Only the iResult characters that were actually read are appended to the buffer.
                sBuf = sBuf & m_CommPort.InputStreamString.Substring(0, iResult)
            Catch ee As System.Exception
                ' A timeout only means that no item was weighed; the loop goes round again.
                If ee.Message.IndexOf("Read Error: Timeout error") < 0 Then GlobalConsts.Add_to_ErrorLogFileName(sModule & " " & sModuleFunction & " " & ee.Message)
            End Try
            ' A chunk may end inside a line or hold several lines. Every complete line is handled
            ' here, and the rest waits in sBuf for the next chunk.
            iCrPos = sBuf.IndexOf(vbCr)
            While iCrPos >= 0
                ' Example: "  12 0 1.234 10010001" becomes "12 0 1.234 10010001" after the double
                ' spaces are collapsed. The fields are then item 12, error 0, weight 1.234,
                ' outputs "1001" and inputs "0001". The buffer has already moved past the CR, so
                ' the Continue statements below cannot loop on the same line.
                sR = sBuf.Substring(0, iCrPos).Replace(vbLf, " ").Trim : sBuf = sBuf.Substring(iCrPos + 1) : iCrPos = sBuf.IndexOf(vbCr)
                While sR.IndexOf("  ") >= 0 : sR = sR.Replace("  ", " ") : End While
                arrR = sR.Split(" "c)
                ' Lines with fewer than three fields, or with a weight that is not numeric, are
                ' skipped without comment.
                If arrR.Length < 3 Then Continue While
                If DecSym <> "." Then arrR(2) = arrR(2).Replace(".", DecSym)
                If Not IsNumeric2(arrR(2)) Then Continue While
                Try
                    DLEDResultWeight.Text = CSng(arrR(2)).ToString(gsCurResolutionFormat)
                    ' A non-numeric error field keeps the previous error code instead of resetting
                    ' it.
                    If IsNumeric2(arrR(1)) Then iCHW_ErrorCode = CInt(arrR(1))
                    LbLErrorCode.Text = CStr(iCHW_ErrorCode)
                    If iCHW_ErrorCode = 0 Then LbLErrorCode.BackColor = Color.White Else LbLErrorCode.BackColor = Color.Red
                    If arrR.Length > 3 AndAlso arrR(3).Length >= 8 Then
                        Do_CHW_Outputs(arrR(3).Substring(0, 4)) : Do_CHW_Inputs(arrR(3).Substring(4, 4))
                    End If
                    If RunStatistics_Test2_Flag Then
                        ' Start Statistics suspends Operate's summaries until Stop Statistics or Save.
                        Do_Statistics_Test2_Math(arrR(2))
                    Else
                        ' Do_TotalSummery takes fResultWeight from DLEDResultWeight. Do_Last_Average counts
                        ' the last-N summary from LstbxHistoryWgt (at most iMaxItemsLast weights) and runs
                        ' last, so its percentages are of the items held, as the board counts its fail %.
                        Do_TotalSummery()
                        ' fTotalWgt_result gathers every weight since it was last cleared.
                        fTotalWgt_result += fResultWeight : LbLTotalWeight.Text = fTotalWgt_result.ToString(gsCurResolutionFormat)
                        sHist = arrR(0).PadLeft(5) & "  " & DLEDResultWeight.Text
                        LstbxHistory.Items.Insert(0, sHist) : LstbxHistoryWgt.Items.Insert(0, fResultWeight) : LastWgtDateTime = Now
                        ' Both lists are trimmed together from the oldest end, so index k in each
                        ' still refers to the same item.
                        While LstbxHistoryWgt.Items.Count > iMaxItemsLast
                            LstbxHistoryWgt.Items.RemoveAt(LstbxHistoryWgt.Items.Count - 1) : LstbxHistory.Items.RemoveAt(LstbxHistory.Items.Count - 1)
                        End While
                        Do_History_Weight() : Do_Last_Average()
                        LbLAverageLastLast.Text = Get_Deviation().ToString(gsCurResolutionFormat)
                        ' The graph grows to iMaxItemsLastGraph bars, and then scrolls left.
                        If iMaxItemsLastGraph > 0 Then
                            If NumberOfLevelBars < iMaxItemsLastGraph Then
                                Init_LevelBar(NumberOfLevelBars, fGraphItemWidth) : iBar = NumberOfLevelBars - 1
                            Else
                                UpDateLevelBars() : iBar = iMaxItemsLastGraph - 1
                            End If
                            ' The bar height is clamped to 0 to 100 whatever Get_Value_for_graph
                            ' returns.
                            Do_Last_Level_bar(iBar, Math.Max(0, Math.Min(100, Get_Value_for_graph(fResultWeight))), sHist)
                        End If
                        toolTip1.SetToolTip(DLEDResultWeight, sHist) : btnShowDetails.Enabled = True
                        If SaveToLog_Flag Then Do_Statistics_TestF_Math(arrR(2))
                    End If
                Catch ee As System.Exception
                    GlobalConsts.Add_to_ErrorLogFileName(sModule & " " & sModuleFunction & " " & ee.Message)
                End Try
            End While

            ' Flag handling runs once per pass, after the buffered lines are handled, so a button
            ' press takes effect within one read timeout.
            Do_G_Flag(True)
            If P_Flag2 = P_Flag_P_Key Then Do_P_Flag2()
            ' A pending P_Flag_P_W request is handled once by Do_Buffers_Array and then cleared.
            If P_Flag2 = P_Flag_P_W Then Do_Buffers_Array() : P_Flag2 = P_Flag_No
            If ErrorClear_Flag Then
                iCHW_ErrorCode = 0 : LbLErrorCode.Text = "0" : LbLErrorCode.BackColor = Color.White : ErrorClear_Flag = False
            End If
            ' The clear buttons have already cleared the summaries; a half-received line goes with them.
            If ClearLastSummery_Flag Or ClearTotalSummery_Flag Then
                sBuf = "" : ClearLastSummery_Flag = False : ClearTotalSummery_Flag = False
            End If
            ' SaveCorrectionFactorToboard reopens the port; 2 lets the library file follow on Save_Board_Flag.
            If iSaveCorrectionFactorToboard_Flag = 1 Then
                SaveCorrectionFactorToboard() : iSaveCorrectionFactorToboard_Flag = 2 : Save_Board_Flag = True
            End If
            If Flag_CreateLogFile_Name Then
                Flag_CreateLogFile_Name = False
                If CreateLogFile() Then
                    RestoreStartLogButton()
                    ' The application ends only if the log file was created and the user had asked
                    ' to close. The close request is cleared in every case.
                    If Flag_UserClosesApplication Then Do_End_Application()
                End If
                Flag_UserClosesApplication = False
            End If
            ' Both check iCHW_ErrorCode: 503 (fail % above the fail limit) flashes and shakes the
            ' fail % label, 529 shows the auto-zero message, and otherwise the label stays red.
            iPass += 1 : Do_Flash_FailError() : Do_Vibration_FailError(iPass)
            System.Windows.Forms.Application.DoEvents()
        End While
        ' Switching immediate results off on exit is expected to return 0. Any other value is only
        ' logged.
        iResult = Do_GetResultsimmediately(False)
        If iResult <> 0 Then GlobalConsts.Add_to_ErrorLogFileName(sModule & " " & sModuleFunction & " ik < > 0")
    End Sub

End Class
