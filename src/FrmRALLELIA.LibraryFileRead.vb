' Loads one product's check-weigher parameter set from a text library file into the form's
' controls, and then into the Lbr_ snapshot fields. Read_CHW_Param_From_Library opens the file and
' reads one "Name: value" line per parameter in a fixed order, through Read_Line_from_File and
' Read_Line_from_File_With_Limits. It stops at the first line whose result equals csInvLibFile.
' Read_Line_from_File takes the next line, extracts the value after its tag, optionally shows it
' in a control, and sets the shared Flag_Illegal_Chage_Lib_file when the formatted value differs
' from the stored one. The outer function turns that flag and the last result into a ciLibFile
' status code, and offers a retry when opening or reading throws.
Option Strict Off
Option Explicit On
Partial Public Class FrmRALLELIA
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Returns ciLibFileDoesNotExists when the path is missing and ciLibFileExists_And_Valid when
    ''' every line parsed. It returns ciLibFileExists_But_it_is_Not_Valid when a line failed or a
    ''' value changed on formatting, and ciLibFileExists_But_it_is_in_Use when the user cancels
    ''' after an exception. Controls are filled as each line is read, so a failed read leaves the
    ''' fields before the failing line already updated. The Lbr_ snapshot is written only after all
    ''' lines succeed.
    ''' </summary>
    Function Read_CHW_Param_From_Library(ByVal sLibFileName As String) As Integer
        Dim ErrMsg As String
        Dim LIB_file As Integer
        Dim sLine As String
        Dim iSetPointIndex As Integer
        Dim response As DialogResult

        LIB_file = 0
        Read_CHW_Param_From_Library = 0
        sLine = ""

        ' The Do While acts as a retry loop. It normally runs once and leaves through Exit
        ' Function, and only Continue Do from the Retry button repeats it, rechecking that the
        ' file exists and reopening it with a fresh file number.
        Do While File.Exists(sLibFileName)
            LIB_file = FreeFile()

            Try
                FileOpen(LIB_file, sLibFileName, OpenMode.Input, OpenAccess.Default, OpenShare.Default, -1)

                ' Cleared before reading because Read_Line_from_File only ever sets it to True,
                ' and the final status depends on it.
                Flag_Illegal_Chage_Lib_file = False

                ' This inner Do runs a single pass and serves as a breakable block. Each Exit Do
                ' abandons the remaining lines and leaves sLine equal to csInvLibFile for the
                ' status check after the loop.
                Do
                    ' The file-name line is only checked for its tag; its value is not used.
                    sLine = Read_Line_from_File(LIB_file, sL_FileName, Nothing, "")

                    If (sLine = csInvLibFile) Then
                        Exit Do
                    End If
                    sLine = Read_Line_from_File(LIB_file, sL_ProductName, Nothing, "")
                    If (sLine = csInvLibFile) Then
                        Exit Do
                    End If

                    ' When the product name, passed through Get_Short_FileName and suffixed with
                    ' ".txt", equals the library path passed through Get_Short_FileName, the
                    ' shortened name is shown. Otherwise the value is shown as read.
                    If (Get_Short_FileName(sLine) + ".txt") = Get_Short_FileName(sLibFileName) Then
                        Me.txtMaterial_Name.Text = Get_Short_FileName(sLine)
                    Else
                        Me.txtMaterial_Name.Text = sLine
                    End If

                    sLine = Read_Line_from_File(LIB_file, sL_CHW_Parameters, Nothing, "")

                    If (sLine = csInvLibFile) Then
                        Exit Do
                    End If
                    ' Lines must appear in exactly this order, because each call consumes the next
                    ' line with LineInput and fails if that line lacks the expected tag.
                    sLine = Read_Line_from_File_With_Limits(LIB_file, sL_SetPoint_index, Me.txtSetPoint_index, "0", 1, 3)

                    If (sLine = csInvLibFile) Then
                        Exit Do
                    End If

                    Me.txtSetPoint_index.Text = sLine
                    ' A value that CInt cannot convert throws and is handled by the Catch below,
                    ' which shows the file-in-use prompt.
                    iSetPointIndex = CInt(sLine)
                    ' Falls back to 1 for any index outside 1 to 3 before selecting the start set
                    ' point; for example, 0 becomes 1.
                    If iSetPointIndex < 1 Or iSetPointIndex > 3 Then
                        iSetPointIndex = 1
                        Me.txtSetPoint_index.Text = CStr(iSetPointIndex)
                    End If
                    Select_Start_Setpoint_2(iSetPointIndex)
                    ' The tags for the three set points come from the radio buttons' captions, so
                    ' changing RB_SP1_is_Active.Text and the others changes the tag the file must
                    ' contain.
                    sLine = Read_Line_from_File_With_Limits(LIB_file, RB_SP1_is_Active.Text, Me.txtSP1, gsCurResolutionFormat, fSetpoint1_min, fSetpoint1_Max)

                    If (sLine = csInvLibFile) Then
                        Exit Do
                    End If
                    sLine = Read_Line_from_File_With_Limits(LIB_file, RB_SP2_is_Active.Text, Me.txtSP2, gsCurResolutionFormat, fSetpoint2_min, fSetpoint2_Max)

                    If (sLine = csInvLibFile) Then
                        Exit Do
                    End If
                    sLine = Read_Line_from_File_With_Limits(LIB_file, RB_SP3_is_Active.Text, Me.txtSP3, gsCurResolutionFormat, fSetpoint3_min, fSetpoint3_Max)

                    If (sLine = csInvLibFile) Then
                        Exit Do
                    End If

                    sLine = Read_Line_from_File_With_Limits(LIB_file, sL_Tare, Me.txtTare, gsCurResolutionFormat, fTare_min, fTare_Max)

                    If (sLine = csInvLibFile) Then
                        Exit Do
                    End If

                    sLine = Read_Line_from_File(LIB_file, sL_Weight_Valid_limits, Nothing, "")
                    If (sLine = csInvLibFile) Then
                        Exit Do
                    End If

                    sLine = Read_Line_from_File_With_Limits(LIB_file, sL_MinWgtLimit_P, txtMinWgtLimit_P, "0.0", fMinWgtLimit_P_min, fMinWgtLimit_P_Max)

                    If (sLine = csInvLibFile) Then
                        Exit Do
                    End If

                    sLine = Read_Line_from_File_With_Limits(LIB_file, sL_MaxWgtLimit_P, txtMaxWgtLimit_P, "0.0", fMaxWgtLimit_P_min, fMaxWgtLimit_P_Max)

                    If (sLine = csInvLibFile) Then
                        Exit Do
                    End If

                    sLine = Read_Line_from_File_With_Limits(LIB_file, sL_OneOrTowRejects, txtOneOrTowRejects, "0", 1, 2)
                    If (sLine = csInvLibFile) Then
                        Exit Do
                    End If

                    ' Only "1" selects one reject; any other value switches to the two-reject
                    ' layout through Show_Two_Rejects_Interface. The two radio buttons are always
                    ' set opposite to each other.
                    If (txtOneOrTowRejects.Text = "1") Then
                        RBOneReject.Checked = True
                    Else
                        RBOneReject.Checked = False
                        Show_Two_Rejects_Interface()
                    End If
                    RBTwoReject.Checked = Not RBOneReject.Checked
                    SetBackcolorForRBReject()

                    sLine = Read_Line_from_File_With_Limits(LIB_file, sL_Output1_Delay, txtUnderWgtDelay, "0", iUnderTimeBeforeOutputOn_min, iUnderTimeBeforeOutputOn_Max)
                    If (sLine = csInvLibFile) Then
                        Exit Do
                    End If

                    sLine = Read_Line_from_File_With_Limits(LIB_file, sL_Output1_Duration, txtUnderWgtDuration, "0", iUnderTimeBeforeOutputOff_min, iUnderTimeBeforeOutputOff_Max)
                    If (sLine = csInvLibFile) Then
                        Exit Do
                    End If

                    sLine = Read_Line_from_File_With_Limits(LIB_file, sL_Output2_Delay, txtNormalWgtDelay, "0", iNormalWgtDelay_min, iNormalWgtDelay_Max)
                    If (sLine = csInvLibFile) Then
                        Exit Do
                    End If

                    sLine = Read_Line_from_File_With_Limits(LIB_file, sL_Output2_Duration, txtNormalWgtDuration, "0", iNormalWgtDuration_min, iNormalWgtDuration_Max)
                    If (sLine = csInvLibFile) Then
                        Exit Do
                    End If

                    sLine = Read_Line_from_File_With_Limits(LIB_file, sL_Output3_Delay, txtOverWgtDelay, "0", iOverTimeBeforeOutputOn_min, iOverTimeBeforeOutputOn_Max)
                    If (sLine = csInvLibFile) Then
                        Exit Do
                    End If

                    sLine = Read_Line_from_File_With_Limits(LIB_file, sL_Output3_Duration, txtOverWgtDuration, "0", iOverTimeBeforeOutputOff_min, iOverTimeBeforeOutputOff_Max)
                    If (sLine = csInvLibFile) Then
                        Exit Do
                    End If

                    sLine = Read_Line_from_File_With_Limits(LIB_file, sL_CorrectionFactor, txtCorrectionFactor, "0.0000", fCorrectionFactor_min, fCorrectionFactor_Max)
                    If (sLine = csInvLibFile) Then
                        Exit Do
                    End If

                    sLine = Read_Line_from_File_With_Limits(LIB_file, sL_OnScaleTime, txtOnScaleTime, "0", fOnScaleTime_min, fOnScaleTime_Max)
                    If (sLine = csInvLibFile) Then
                        Exit Do
                    End If
                    sLine = Read_Line_from_File_With_Limits(LIB_file, sL_PreSensorIgnoreTime, txtPreSensorIgnoreTime, "0", fPreSensorIgnoreTime_min, fPreSensorIgnoreTime_Max)
                    If (sLine = csInvLibFile) Then
                        Exit Do
                    End If
                    sLine = Read_Line_from_File_With_Limits(LIB_file, sL_SensorTimeout, txtSensorTimeout, "0", fSensorTimeout_min, fSensorTimeout_Max)
                    If (sLine = csInvLibFile) Then
                        Exit Do
                    End If
                    sLine = Read_Line_from_File_With_Limits(LIB_file, sL_VolumeItems, txtVolumeItems, "0", iVolumeItems_min, iVolumeItems_Max)

                    If (sLine = csInvLibFile) Then
                        Exit Do
                    End If

                    sLine = Read_Line_from_File_With_Limits(LIB_file, sL_FailLimit, TxtFailLimit, "0.0", fFailLimit_min, fFailLimit_Max)
                    If (sLine = csInvLibFile) Then
                        Exit Do
                    End If

                    ' The operator-mode line must be present with its tag, but its value is then
                    ' replaced by "CHW", so lbr_OperatorMode is "CHW" whenever this line reads
                    ' successfully.
                    sLine = Read_Line_from_File(LIB_file, sL_OperatorMode, txtWork, "")

                    If (sLine = csInvLibFile) Then
                        Exit Do
                    End If
                    txtWork.Text = "CHW"
                    lbr_OperatorMode = txtWork.Text

                    ' txtWork is a scratch control reused for the three 0/1 flags. Each value is
                    ' copied into its Lbr_ field and its check box or radio button right after it
                    ' is read, before txtWork is overwritten.
                    sLine = Read_Line_from_File_With_Limits(LIB_file, sL_AutoZeroAct, txtWork, "0", 0, 1)

                    If (sLine = csInvLibFile) Then
                        Exit Do
                    End If

                    If (txtWork.Text = "1") Then
                        Lbr_AutoZeroAct = "1"
                        chkAutoZeroAct.CheckState = System.Windows.Forms.CheckState.Checked
                    Else
                        Lbr_AutoZeroAct = "0"
                        chkAutoZeroAct.CheckState = System.Windows.Forms.CheckState.Unchecked
                    End If

                    sLine = Read_Line_from_File_With_Limits(LIB_file, sL_AutoZeroMin, txtZeroMin, gsCurResolutionFormat, f_AutoZeroMin_Min, f_AutoZeroMin_Max)
                    If (sLine = csInvLibFile) Then
                        Exit Do
                    End If

                    sLine = Read_Line_from_File_With_Limits(LIB_file, sL_AutoZeroMax, txtZeroMax, gsCurResolutionFormat, f_AutoZeroMax_Min, f_AutoZeroMax_Max)

                    If (sLine = csInvLibFile) Then
                        Exit Do
                    End If
                    sLine = Read_Line_from_File_With_Limits(LIB_file, sL_AutoZeroTime, txtAutoZero_TimeLimit, "0", i_AutoZero_TimeLimit_Min, i_Autozero_TimeLimit_Max)
                    If (sLine = csInvLibFile) Then
                        Exit Do
                    End If

                    sLine = Read_Line_from_File_With_Limits(LIB_file, sL_Filter1, txtFilter1, "0", iFilter1Min, iFilter1Max)
                    If (sLine = csInvLibFile) Then
                        Exit Do
                    End If
                    sLine = Read_Line_from_File_With_Limits(LIB_file, sL_Filter2, txtFilter2, "0", iFilter2Min, iFilter2Max)
                    If (sLine = csInvLibFile) Then
                        Exit Do
                    End If
                    sLine = Read_Line_from_File_With_Limits(LIB_file, sL_Decimator, txtDecimator, "0", iDecimatorMin, iDecimatorMax)
                    If (sLine = csInvLibFile) Then
                        Exit Do
                    End If

                    sLine = Read_Line_from_File_With_Limits(LIB_file, sL_Polarity2, txtWork, "0", 0, 1)

                    If (sLine = csInvLibFile) Then
                        Exit Do
                    End If

                    ' Polarity "1" unchecks RBNormalyClose, so RBNormalyOpen becomes checked; "0"
                    ' checks RBNormalyClose.
                    If (txtWork.Text = "1") Then
                        Lbr_Polarity = "1"
                        RBNormalyClose.Checked = False
                    Else
                        Lbr_Polarity = "0"
                        RBNormalyClose.Checked = True
                    End If
                    RBNormalyOpen.Checked = Not RBNormalyClose.Checked

                    sLine = Read_Line_from_File_With_Limits(LIB_file, sL_RS485Address, txtRS485address, "0", 0, 64)

                    If (sLine = csInvLibFile) Then
                        Exit Do
                    End If

                    sLine = Read_Line_from_File_With_Limits(LIB_file, sL_Mode_Start_After_BoardReset, txtWork, "0", 0, 1)

                    If (sLine = csInvLibFile) Then
                        Exit Do
                    End If

                    If (txtWork.Text = "1") Then
                        Lbr_Mode_Start_After_BoardReset = "1"
                        ChkmodeStartsByReSet.CheckState = System.Windows.Forms.CheckState.Checked
                    Else
                        Lbr_Mode_Start_After_BoardReset = "0"
                        ChkmodeStartsByReSet.CheckState = System.Windows.Forms.CheckState.Unchecked
                    End If
                    ' Reached only when every line above returned something other than
                    ' csInvLibFile. The displayed texts, already formatted, are copied into the
                    ' Lbr_ fields that hold the values as loaded from the library.
                    Lbr_txtSP1 = txtSP1.Text
                    Lbr_txtSP2 = txtSP2.Text
                    Lbr_txtSP3 = txtSP3.Text
                    Lbr_SetPoint_index = txtSetPoint_index.Text

                    Lbr_MinWgtLimit_P = txtMinWgtLimit_P.Text

                    Lbr_MaxWgtLimit_P = txtMaxWgtLimit_P.Text
                    Lbr_OneOrTowRejects = txtOneOrTowRejects.Text
                    Lbr_Output1_Delay = txtUnderWgtDelay.Text
                    Lbr_Output1_Duration = txtUnderWgtDuration.Text
                    Lbr_Output2_Delay = txtNormalWgtDelay.Text
                    Lbr_Output2_Duration = txtNormalWgtDuration.Text
                    Lbr_Output3_Delay = txtOverWgtDelay.Text

                    Lbr_Output3_Duration = txtOverWgtDuration.Text
                    Lbr_CorrectionFactor = txtCorrectionFactor.Text
                    Lbr_OnScaleTime = txtOnScaleTime.Text
                    Lbr_PreSensorIgnoreTime = txtPreSensorIgnoreTime.Text
                    Lbr_SensorTimeout = txtSensorTimeout.Text
                    Lbr_VolumeItems = txtVolumeItems.Text
                    Lbr_FailLimit = TxtFailLimit.Text
                    Lbr_AutoZeroMin = txtZeroMin.Text
                    Lbr_AutoZeroMax = txtZeroMax.Text
                    Lbr_AutoZeroTime = txtAutoZero_TimeLimit.Text
                    ' Lbr_Tare is updated only when iCard_version1000 is at least
                    ' ciMinValidCardVersion; otherwise it keeps its previous value, although
                    ' txtTare was still filled from the file.
                    If iCard_version1000 >= ciMinValidCardVersion Then
                        Lbr_Tare = txtTare.Text
                    End If

                    Lbr_Filter1 = txtFilter1.Text
                    Lbr_Filter2 = txtFilter2.Text
                    Lbr_Decimator = txtDecimator.Text
                    Lbr_RS484Address = txtRS485address.Text

                    ' Marks that the library values were reloaded, for code that reads this flag.
                    Flag_Data_from_Library_changed = 1

                    Exit Do

                Loop

                ' Closed before the status is chosen, so the file number is released on every path
                ' that did not throw.
                FileClose(LIB_file)

                ' A value changed by formatting sets the flag even when all lines parsed, so the
                ' file is reported as not valid. A failed line sets the flag here as well, so
                ' callers see it in both cases.
                If Flag_Illegal_Chage_Lib_file Then
                    Read_CHW_Param_From_Library = ciLibFileExists_But_it_is_Not_Valid
                Else
                    If sLine = csInvLibFile Then
                        Flag_Illegal_Chage_Lib_file = True
                        Read_CHW_Param_From_Library = ciLibFileExists_But_it_is_Not_Valid
                    Else
                        Read_CHW_Param_From_Library = ciLibFileExists_And_Valid
                    End If
                End If

            Catch ex As Exception

                ' Releases the file number before the prompt so a retry can open the file again.
                FileClose(LIB_file)

                ' This prompt is shown for any exception raised in the Try block, including
                ' conversion errors from the values read.
                ErrMsg = "Library file:" & sLibFileName
                ErrMsg = ErrMsg & vbLf & vbCr & "is probably being used by another application."

                ErrMsg = ErrMsg & vbLf & vbCr & "Options:"
                ErrMsg = ErrMsg & vbLf & vbCr & "   * Close the other application and click 'Retry'"
                ErrMsg = ErrMsg & vbLf & vbCr & "   * Click 'Cancel', change 'Product Name' and click 'Save to Board'"
                response = MessageBox.Show(ErrMsg, "Read Attention!!!", _
                                           MessageBoxButtons.RetryCancel, _
                                           MessageBoxIcon.Warning, _
                                           MessageBoxDefaultButton.Button1)

                ' Retry returns to the outer loop, which rechecks File.Exists; if the file has
                ' disappeared meanwhile, the function returns ciLibFileDoesNotExists.
                If response = Windows.Forms.DialogResult.Retry Then
                    Continue Do
                End If
                If response = Windows.Forms.DialogResult.Cancel Then
                    Read_CHW_Param_From_Library = ciLibFileExists_But_it_is_in_Use
                Else
                    Read_CHW_Param_From_Library = ciLibFileExists_But_it_is_Not_Valid
                    Stop
                End If
            End Try

            Exit Function
        Loop

        ' Reached only when the path does not exist, either on the first check or after a retry.
        FileClose(LIB_file)
        Read_CHW_Param_From_Library = ciLibFileDoesNotExists

    End Function
    ''' <summary>
    ''' Reads the next line from file number iFL and returns the text after the first "Param_Name: "
    ''' in it. It returns csInvLibFile when the line is missing, shorter than the tag, or lacks the
    ''' tag, or when reading throws. When CTRL is given, the value is also shown in it, formatted
    ''' with sFormat if that contains "0" and the value is numeric.
    ''' </summary>
    Function Read_Line_from_File(ByVal iFL As Integer, ByVal Param_Name As String, ByRef CTRL As Control, ByVal sFormat As String) As String
        Dim iTagLen, iTagPos, iLineLen As Integer
        Dim ValStr As String
        Dim sLine As String

        sLine = ""

        ' Starts as invalid so that every path that does not find the tag returns csInvLibFile.
        ValStr = csInvLibFile
        Try
            sLine = LineInput(iFL)
            iLineLen = Len(sLine)
            ' The tag includes the colon and space; for a parameter named Filter1, the line
            ' "Filter1: 3" yields "3". The tag may appear anywhere in the line, and text before it
            ' is ignored.
            iTagLen = Len(Param_Name & ": ")
            If (iLineLen >= iTagLen) Then
                iTagPos = sLine.IndexOf(Param_Name & ": ")
                If (iTagPos >= 0) Then

                    ValStr = sLine.Substring(iTagPos + iTagLen)
                    If Not (CTRL Is Nothing) Then
                        ' The control turns orange and Delay(100) runs before the value is
                        ' written, so each field visibly flashes as it loads.
                        CTRL.ForeColor = Color.Orange
                        CTRL.Refresh()
                        Delay(100)

                        ' A format containing "0" marks a numeric field, while an empty format
                        ' shows the text unchanged.
                        If (sFormat.IndexOf("0")) >= 0 Then
                            If IsNumeric2(ValStr) Then
                                Dim tmp1 As Single
                                Dim tmp2 As String
                                tmp1 = Convert.ToSingle(ValStr)
                                tmp2 = tmp1.ToString(sFormat)
                                CTRL.Text = tmp2
                                ' Round-trip check: the value is formatted, parsed back and
                                ' compared with the original. For example, format "0.0" turns
                                ' "12.34" into "12.3", a 0.04 difference that marks the file as
                                ' changed unless fZERO is at least that large. The formatted text
                                ' stays in the control either way.
                                If (Math.Abs(CSng(tmp2) - CType(ValStr, Single)) > fZERO) Then
                                    Flag_Illegal_Chage_Lib_file = True
                                    ValStr = csInvLibFile
                                End If
                            Else
                                ' Non-numeric text under a numeric format is shown as read and
                                ' returned without the round-trip check.
                                CTRL.Text = ValStr
                            End If ' End If IsNumeric2
                        Else
                            CTRL.Text = ValStr
                        End If 'End If sFormat.IndexOf

                        CTRL.ForeColor = Color.Black
                        CTRL.Refresh()
                    End If 'End If CTRL <> Nothing
                End If ' End If sLine.IndexOf
            Else
                ValStr = csInvLibFile
            End If ' End If iLineLen >= iTagLen:

        Catch exc As Exception
            ' End of file or any read error makes this line invalid.
            ValStr = csInvLibFile
        End Try

        ' Every invalid line resets the operator-parameter tab through Init_Tab_OperatorParameters
        ' and selects tab index 1 of TbC_CHW_Parameters, so a failed load leaves that tab showing.
        If ValStr = csInvLibFile Then
            Init_Tab_OperatorParameters()
            TbC_CHW_Parameters.SelectedIndex = 1
        End If
        Return ValStr
    End Function
End Class
