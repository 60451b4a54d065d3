' Talks to the weighing board over a serial port and manages the product library text files for
' this form. Read_A2D and Read_Wgt each send a one-character request and read a short reply. They
' store the results in shared fields: Cur_A2D, or sCurWgt, gfWgt_current and gfWgt_prev. If the
' port reports that it is not open, both reopen it. Create_Lib_Dir sets sCHW_Library_Dir_Path,
' which Test_Before_Save_CHW_Param_To_Library uses to build the file path before deciding whether
' to write, and Save_CHW_Param_To_Library writes "label: value" lines from the form fields or from
' fixed defaults and can then push the parameters to the board. btnLibrary_Click loads a library
' file chosen by the user.
Partial Public Class FrmRALLELIA
    Inherits System.Windows.Forms.Form

#Region " Read A2D"
    ' -------------------------------------------------------------
    ' Function name:        Read_A2D 
    ' Function Abstract:    Read A2D value from ELRELIO board
    '                        in blocking mode ( block until "\r" received )
    '                        change Cur_A2D value
    ' Input:
    '       global variables: GlobalConsts.m_CommPort, Cur_A2D
    '       constants
    ' Output: return 0 if succeeded or -1 if a new address was set
    '       Cur_A2D value
    ' -------------------------------------------------------------
    Public Function Read_A2D() As Integer

        ' iRetCode is never assigned. The function returns -1 through the early Return, and
        ' otherwise falls off the end, which in VB yields the Integer default of 0.
        Dim iRetCode As Integer = 0
        Dim sA2D As String
        Dim Received_String As String
        Dim ibuf As Integer

        Try
            ' A pending new-address request is used up here. The flag is cleared, so only the
            ' first call after it was set returns -1, and nothing is sent to the board on that
            ' call.
            If GlobalConsts.New_address_Flag Then
                GlobalConsts.New_address_Flag = False
                Return -1
            End If

            ' Case of Virtual_ELRELIO calls
            If GlobalConsts.Flag_Virtual_ELRELIO Then
                ' In virtual mode nothing is sent or read, Cur_A2D keeps its previous value, and
                ' Exit Function returns 0.
                Exit Function
            End If

            ' Case of calls by real COM port
            If GlobalConsts.New_address_Flag Then
                GlobalConsts.New_address_Flag = False
                Return -1
            End If

            ' "<" requests the A2D reading, and at most &H12 (18) characters of the reply are
            ' read.
            GlobalConsts.m_CommPort.WriteCOM("<")
            ibuf = GlobalConsts.m_CommPort.ReadCOM(&H12)
            ' A count of zero or less means no reply arrived. In that case the process is stopped
            ' through DoStop and Cur_A2D is not touched.
            If ibuf > 0 Then
                Received_String = GlobalConsts.m_CommPort.InputStreamString

                ' Replies that contain "mode" are skipped, so Cur_A2D keeps its old value.
                If (Received_String.IndexOf("mode") < 0) Then
                    ' The last of the ibuf received characters is dropped. For "12345" followed by
                    ' CR, ibuf is 6, sA2D is "12345" and Cur_A2D becomes 12345. If ibuf-1 is
                    ' larger than the string, Substring throws and the Catch below handles it.
                    sA2D = Received_String.Substring(0, ibuf - 1)
                    ' Text that IsNumeric2 rejects leaves Cur_A2D unchanged and the call still
                    ' returns 0.
                    If (GlobalConsts.IsNumeric2(sA2D)) Then
                        ibuf = CInt(sA2D)
                        Received_String = ibuf.ToString()
                        Cur_A2D = ibuf
                    End If
                End If
            Else
                Call GlobalConsts.DoStop()
            End If

        Catch x As Exception
            ' The test matches the exact message text from the port class. Any other wording, even
            ' for the same condition, falls through to CommunicationTest.
            If x.Message = "Please initialize and open port before using this method" Then
                GlobalConsts.m_CommPort.Close()
                ' A2D_WGT_Flag is raised before the reopen. If Open itself throws, that exception
                ' leaves the Catch block and reaches the caller.
                A2D_WGT_Flag = True

                ' The port is reopened at the current baud rate with 8 data bits, no parity, 1
                ' stop bit and a 4096 buffer. The failed request is not retried, so this call
                ' returns 0 and only the next call reads from the reopened port.
                GlobalConsts.m_CommPort.Open(m_ELRELIOPort, _
                                             GlobalConsts.iBaudRateCur, _
                                             8, _
                                             COMport_DirectUSB.DataParity.Parity_None, _
                                             COMport_DirectUSB.DataStopBit.StopBit_1, _
                                             4096)
            Else
                ' All other exceptions go to CommunicationTest, including conversion and Substring
                ' failures.
                CommunicationTest(x)
            End If


        End Try


    End Function
#End Region

#Region " Read_Wgt "

    ' -------------------------------------------------------------
    ' Function name:        Read_Wgt 
    ' Function Abstract:    Read Weigth in lbs from ELRELIO board
    '                        in blocking mode ( block until "\r" received )
    '                        change global gfWgt_current value
    '
    ' Input parameters:     
    '       none
    '
    ' Retunr value:         0
    ' Globals:              GlobalConsts.m_Commport, gfWgt_current
    ' Assumption:           
    '                        optimized for highest speed ( no formatting of the final output.
    '                        This work is left for the caller.
    '                        The only corrections are rounding and elimination of the "+" sign
    ' -------------------------------------------------------------
    Public Function Read_Wgt() As Integer

        ' This is the limit on characters read for one weight reply; the CR search below works
        ' only within what was read.
        Const icMaximumInputLength As Integer = 14
        Dim iRetCode, ibuf As Integer
        Dim temp As Single
        Dim buf_str As String

        Try
            ' Case of Virtual_ELRELIO calls
            If GlobalConsts.Flag_Virtual_ELRELIO Then
                ' Virtual mode returns 0 without changing sCurWgt, gfWgt_current or gfWgt_prev.
                Exit Function
            End If


            ' Case of calls by real COM port

            GlobalConsts.m_CommPort.WriteCOM("?")
            ' "?" requests the filtered weight.
            ibuf = GlobalConsts.m_CommPort.ReadCOM(icMaximumInputLength)

            ' The whole input string is taken here. ibuf is then reused to hold the position of
            ' the CR.
            buf_str = GlobalConsts.m_CommPort.InputStreamString

            ' The board's "." decimal point is replaced with the local symbol so that CSng parses
            ' under the current culture. For example, "12.5" becomes "12,5" when DecSym is ",".
            If GlobalConsts.DecSym <> "." Then
                buf_str = buf_str.Replace(".", GlobalConsts.DecSym)
            End If

            ibuf = buf_str.IndexOf(vbCr)
            ' A reply without a CR is treated as incomplete, and none of the weight fields change.
            If ibuf >= 0 Then
                buf_str = buf_str.Substring(0, ibuf)
                ' global copy of weight
                temp = CSng(buf_str)
                ' sCurWgt keeps the unformatted reply text up to the CR, and gfWgt_current keeps
                ' its numeric value.
                sCurWgt = buf_str
                gfWgt_current = CSng(buf_str)

                ' Add Extended Filtering
                temp = Update_ExtFilter(gfWgt_prev, gfWgt_current)
                gfWgt_prev = gfWgt_current
                ' The filtered value, not the raw one, is turned into text here with the current
                ' resolution format.
                buf_str = temp.ToString(gsCurResolutionFormat)

                ' add blanks for right formatting of the weight
                Dim buf2Str As String = ""
                ' The length goes into a Byte, so this relies on formatted weights staying short.
                Dim l As Byte = CByte(buf_str.Length)
                If l < 7 Then
                    ' The padding is about half the shortfall from 8 characters. A length of 6
                    ' gives CInt(1.0) = 1 space and a length of 4 gives 2. A length of 5 gives
                    ' CInt(1.5) = 2, and a length of 3 gives CInt(2.5) = 2 because CInt rounds
                    ' halves to even. Lengths of 7 or more get no padding.
                    buf2Str = New String(Chr(&H20), CInt(0.5 * (8 - l)))
                End If
                buf_str = buf2Str & buf_str
            End If

        Catch x As Exception
            ' The recovery is the same as in Read_A2D: close, raise A2D_WGT_Flag, reopen, and
            ' leave the weight fields as they were.
            If x.Message = "Please initialize and open port before using this method" Then
                GlobalConsts.m_CommPort.Close()
                A2D_WGT_Flag = True

                GlobalConsts.m_CommPort.Open(m_ELRELIOPort, _
                                             GlobalConsts.iBaudRateCur, _
                                             8, _
                                             COMport_DirectUSB.DataParity.Parity_None, _
                                             COMport_DirectUSB.DataStopBit.StopBit_1, _
                                             4096)
            Else
                CommunicationTest(x)
            End If

        End Try


        ' This is always 0. Success or failure shows only in the shared weight fields.
        Return iRetCode

    End Function


#End Region

#Region " Define_Create Library Directory"

    ' -------------------------------------------------------------
    ' Function name:        Create_Lib_Dir
    ' Function Abstract:    Define Current Directory and save it as
    '                       Working Directory (The path where it could be loaded from and
    '                       saved)
    '                       Create directory for Library
    ' -------------------------------------------------------------
    Public Sub Create_Lib_Dir()

        ' Define working catalog
        sCHW_Library_Dir_Path = System.IO.Directory.GetCurrentDirectory() & csCHW_Library_Dir_Name
        ' Both paths come from the process current directory at the moment of the call, so they
        ' follow whatever directory is current then. csCHW_Library_Dir_Name is appended with no
        ' separator, so it must carry its own leading one.
        sAppl_Dir = System.IO.Directory.GetCurrentDirectory

        ' Create directory for Library if it not exists
        If System.IO.Directory.Exists(sCHW_Library_Dir_Path) = False Then
            ' The Exists test skips creation when the folder is already there, so repeated calls
            ' are harmless.
            System.IO.Directory.CreateDirectory(sCHW_Library_Dir_Path)
        End If

    End Sub
#End Region

#Region " Test_Before_Save to_Library  Parameters"

    ' -------------------------------------------------------------
    ' Function name:        Test_Before_Save_CHW_Param_To_Library
    ' Function Abstract:    First make sure that Library file does not exist
    '                       otherwise - ask the user if he want to override the
    '                       original Library parameters
    '
    '                       Save the CHW parameters in Library file
    '                        if the file does not exist. 
    '                        The name of data file is big_name.xxx,
    '                            where big_name - is description of the parameters 
    '
    '                        if the file exists -  delete it first
    '
    ' Input parameters:     sShortLibName - short library file name 
    '                               ( only library name itself,for example XXX, as appear in box )
    ' Return value:         none
    ' -------------------------------------------------------------
    Public Sub Test_Before_Save_CHW_Param_To_Library(ByVal sShortLibName As String)

        ' result is used only when the library file exists and the comparison result is positive.
        Dim result As DialogResult
        Dim sFilTestedName As String

        '  Construct Full name of the test library file
        sFilTestedName = sCHW_Library_Dir_Path & "\" & sShortLibName & ".txt"

        ' The path is the library folder, a backslash, the short name and ".txt", so "XXX" gives
        ' sCHW_Library_Dir_Path & "\XXX.txt". A new file is saved in mode 1, which writes it,
        ' records it as the last library and sends the parameters to the board.
        If System.IO.File.Exists(sFilTestedName) = False Then
            Call Save_CHW_Param_To_Library(sFilTestedName, 1)
            Exit Sub
        End If

        ' ----> Case of Library Exists and User wants to overwrite !!!!!

        ' Ask if the user really want to override existing CHW parameters
        '      ( but ether one should not exist if All Parameters are default)

        Select Case Are_Parameters_changed_manually()

            ' A positive result asks before overwriting. The default button is No (Button2), so
            ' pressing Enter does not overwrite.
            Case Is > 0
                result = MessageBox.Show("File: " & vbLf & vbCr & sFilTestedName & _
                        vbLf & vbCr & " already exists!" & vbLf & vbCr & "Do you want to override it?", _
                        "Attention!!!", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)

                If result = DialogResult.Yes Then
                    ' A flag value of 2 stops statistics before the file is rewritten. After the
                    ' save the flag is reset to -1 whatever its earlier value.
                    If iSaveCorrectionFactorToboard_Flag = 2 Then
                        Call Do_Stop_Statistics()
                    End If
                    Call Save_CHW_Param_To_Library(sFilTestedName, 1)
                    iSaveCorrectionFactorToboard_Flag = -1
                    Exit Sub
                Else
                    ' On No, action is taken only if Are_data_changed(1) reports changes. A flag
                    ' below 2 re-enables the text fields, and 2 or more goes to
                    ' User_clicked_NO_After_Save_in_Advanced.
                    If Are_data_changed(1) Then
                        If iSaveCorrectionFactorToboard_Flag < 2 Then
                            Call Do_Txt_Enable_coll(True)
                        Else
                            Call User_clicked_NO_After_Save_in_Advanced()
                        End If
                    End If
                    Exit Sub
                End If

            ' A zero result leaves the existing file as it is. The file is only recorded as the
            ' last library, and the parameters are sent to the board.
            Case 0
                Call Save_Last_Lib_Full_Name_File(sFilTestedName)
                Call SaveToBoard_All_Parameters()
                Exit Sub

            ' A negative result writes nothing and sends nothing.
            Case Else
                ' ------->  Both files has not been changed by the user
                Exit Sub

        End Select


    End Sub

#End Region

#Region " Save CHW Parameters In Library"

    ' -------------------------------------------------------------
    ' Save to library file for checkweigher
    ' Note: Last_Lib_File.txt is also a Library_File
    ' -------------------------------------------------------------
    Public Sub Save_CHW_Param_To_Library(ByVal sFileLibName As String, ByVal iDefault0Case As Integer)

        ' A file number is taken from FreeFile, and a new one is taken on every pass through
        ' TryLoop.
        Dim iLibWriter As Integer

TryLoop:
        Try

            '  Retrieve next available file number
            iLibWriter = FreeFile()
            ' Both branches open the file the same way. OpenMode.Output creates the file or
            ' truncates an existing one, so any earlier content under that name is replaced
            ' entirely.
            If iDefault0Case = 0 Then
                FileOpen(iLibWriter, sFileLibName, OpenMode.Output)
            Else


                ' Delete Library file if it exists
                FileOpen(iLibWriter, sFileLibName, OpenMode.Output)
            End If

            ' Save ALL PARAMETERS
            If iDefault0Case = 0 Then
                ' Mode 0 writes a fixed default set of values. Any other mode writes the current
                ' form texts exactly as typed, without checking them.
                PrintLine(iLibWriter, sL_FileName & ": " & "Last_Lib_File.txt")
            Else
                PrintLine(iLibWriter, sL_FileName & ": " & sFileLibName)
            End If

            If iDefault0Case = 0 Then
                PrintLine(iLibWriter, sL_ProductName & ": " & "Default_Product_Name")
            Else
                PrintLine(iLibWriter, sL_ProductName & ": " & Me.txtMaterial_Name.Text)
            End If

            If iDefault0Case = 0 Then
                PrintLine(iLibWriter, sL_CHW_Parameters & ": ")
            Else
                PrintLine(iLibWriter, sL_CHW_Parameters & ": ")
            End If

            If iDefault0Case = 0 Then
                PrintLine(iLibWriter, sL_SetPoint_index & ": " & "1")
            Else
                PrintLine(iLibWriter, sL_SetPoint_index & ": " & Me.txtSetPoint_index.Text)
            End If

            If iDefault0Case = 0 Then
                ' The key is the radio button's caption, so changing that caption changes the
                ' label written to the file.
                PrintLine(iLibWriter, Me.RB_SP1_is_Active.Text & ": " & "111")
            Else
                PrintLine(iLibWriter, Me.RB_SP1_is_Active.Text & ": " & Me.txtSP1.Text)
            End If

            If iDefault0Case = 0 Then
                PrintLine(iLibWriter, Me.RB_SP2_is_Active.Text & ": " & "222")
            Else
                PrintLine(iLibWriter, Me.RB_SP2_is_Active.Text & ": " & Me.txtSP2.Text)
            End If

            If iDefault0Case = 0 Then
                PrintLine(iLibWriter, Me.RB_SP3_is_Active.Text & ": " & "333")
            Else
                PrintLine(iLibWriter, Me.RB_SP3_is_Active.Text & ": " & Me.txtSP3.Text)
            End If

            If iDefault0Case = 0 Then
                PrintLine(iLibWriter, sL_Tare & ": " & "0.0")
            Else
                PrintLine(iLibWriter, sL_Tare & ": " & Me.txtTare.Text)
            End If


            '-----------------------------------------------

            If iDefault0Case = 0 Then
                PrintLine(iLibWriter, sL_Weight_Valid_limits & ": ")
            Else
                PrintLine(iLibWriter, sL_Weight_Valid_limits & ": ")
            End If

            If iDefault0Case = 0 Then
                PrintLine(iLibWriter, sL_MinWgtLimit_P & ": " & "1")
            Else
                PrintLine(iLibWriter, sL_MinWgtLimit_P & ": " & Me.txtMinWgtLimit_P.Text)
            End If

            If iDefault0Case = 0 Then
                PrintLine(iLibWriter, sL_MaxWgtLimit_P & ": " & "1")
            Else
                PrintLine(iLibWriter, sL_MaxWgtLimit_P & ": " & Me.txtMaxWgtLimit_P.Text)
            End If


            If iDefault0Case = 0 Then
                PrintLine(iLibWriter, sL_OneOrTowRejects & ": " & "1")
            Else
                PrintLine(iLibWriter, sL_OneOrTowRejects & ": " & Me.txtOneOrTowRejects.Text)
            End If


            If iDefault0Case = 0 Then
                PrintLine(iLibWriter, sL_Output1_Delay & ": " & "1111")
            Else
                PrintLine(iLibWriter, sL_Output1_Delay & ": " & Me.txtUnderWgtDelay.Text)
            End If

            If iDefault0Case = 0 Then
                PrintLine(iLibWriter, sL_Output1_Duration & ": " & "2222")
            Else
                PrintLine(iLibWriter, sL_Output1_Duration & ": " & Me.txtUnderWgtDuration.Text)
            End If


            If iDefault0Case = 0 Then
                PrintLine(iLibWriter, sL_Output2_Delay & ": " & "3333")
            Else
                PrintLine(iLibWriter, sL_Output2_Delay & ": " & Me.txtNormalWgtDelay.Text)
            End If

            If iDefault0Case = 0 Then
                PrintLine(iLibWriter, sL_Output2_Duration & ": " & "4444")
            Else
                PrintLine(iLibWriter, sL_Output2_Duration & ": " & Me.txtNormalWgtDuration.Text)
            End If


            If iDefault0Case = 0 Then
                PrintLine(iLibWriter, sL_Output3_Delay & ": " & "5555")
            Else
                PrintLine(iLibWriter, sL_Output3_Delay & ": " & Me.txtOverWgtDelay.Text)
            End If

            If iDefault0Case = 0 Then
                PrintLine(iLibWriter, sL_Output3_Duration & ": " & "6666")
            Else
                PrintLine(iLibWriter, sL_Output3_Duration & ": " & Me.txtOverWgtDuration.Text)
            End If

            '----------------------------------------------------------------------------

            If iDefault0Case = 0 Then
                PrintLine(iLibWriter, sL_CorrectionFactor & ": " & "1.0")
            Else
                PrintLine(iLibWriter, sL_CorrectionFactor & ": " & Me.txtCorrectionFactor.Text)
            End If

            If iDefault0Case = 0 Then
                PrintLine(iLibWriter, sL_OnScaleTime & ": " & "100")
            Else
                PrintLine(iLibWriter, sL_OnScaleTime & ": " & Me.txtOnScaleTime.Text)
            End If


            If iDefault0Case = 0 Then
                PrintLine(iLibWriter, sL_PreSensorIgnoreTime & ": " & "1111")
            Else
                PrintLine(iLibWriter, sL_PreSensorIgnoreTime & ": " & Me.txtPreSensorIgnoreTime.Text)
            End If

            If iDefault0Case = 0 Then
                PrintLine(iLibWriter, sL_SensorTimeout & ": " & "11111")
            Else
                PrintLine(iLibWriter, sL_SensorTimeout & ": " & Me.txtSensorTimeout.Text)
            End If

            If iDefault0Case = 0 Then
                PrintLine(iLibWriter, sL_VolumeItems & ": " & "10")
            Else
                PrintLine(iLibWriter, sL_VolumeItems & ": " & Me.txtVolumeItems.Text)
            End If

            If iDefault0Case = 0 Then
                PrintLine(iLibWriter, sL_FailLimit & ": " & "15.0")
            Else
                PrintLine(iLibWriter, sL_FailLimit & ": " & Me.TxtFailLimit.Text)
            End If

            '-------------------------------------------------------------------
            If Me.RB_CheckWeigher.Checked Then
                ' txtWork serves as scratch space. Its Text is overwritten here and twice more
                ' below, so after any save it holds the last flag written ("0" or "1").
                Me.txtWork.Text = "CHW"
            Else
                Me.txtWork.Text = "CAW"
            End If


            If iDefault0Case = 0 Then
                ' In default mode the value written is always "CHW", whatever the radio buttons
                ' show.
                PrintLine(iLibWriter, sL_OperatorMode & ": " & "CHW")
            Else
                PrintLine(iLibWriter, sL_OperatorMode & ": " & Me.txtWork.Text)
            End If

            If Me.chkAutoZeroAct.CheckState = CheckState.Checked Then
                Me.txtWork.Text = "1"
            Else
                Me.txtWork.Text = "0"
            End If

            If iDefault0Case = 0 Then
                PrintLine(iLibWriter, sL_AutoZeroAct & ": " & "1")
            Else
                PrintLine(iLibWriter, sL_AutoZeroAct & ": " & Me.txtWork.Text)
            End If


            If iDefault0Case = 0 Then
                PrintLine(iLibWriter, sL_AutoZeroMin & ": " & "1.0")
            Else
                PrintLine(iLibWriter, sL_AutoZeroMin & ": " & Me.txtZeroMin.Text)
            End If


            If iDefault0Case = 0 Then
                PrintLine(iLibWriter, sL_AutoZeroMax & ": " & "15.0")
            Else
                PrintLine(iLibWriter, sL_AutoZeroMax & ": " & Me.txtZeroMax.Text)
            End If

            If iDefault0Case = 0 Then
                PrintLine(iLibWriter, sL_AutoZeroTime & ": " & "15.0")
            Else
                PrintLine(iLibWriter, sL_AutoZeroTime & ": " & Me.txtAutoZero_TimeLimit.Text)
            End If


            If iDefault0Case = 0 Then
                PrintLine(iLibWriter, sL_Filter1 & ": " & "256")
            Else
                PrintLine(iLibWriter, sL_Filter1 & ": " & Me.txtFilter1.Text)
            End If

            If iDefault0Case = 0 Then
                PrintLine(iLibWriter, sL_Filter2 & ": " & "100")
            Else
                PrintLine(iLibWriter, sL_Filter2 & ": " & Me.txtFilter2.Text)
            End If


            If iDefault0Case = 0 Then
                PrintLine(iLibWriter, sL_Decimator & ": " & "256")
            Else
                PrintLine(iLibWriter, sL_Decimator & ": " & Me.txtDecimator.Text)
            End If


            If iDefault0Case = 0 Then
                PrintLine(iLibWriter, sL_Polarity2 & ": " & "1")
            Else
                PrintLine(iLibWriter, sL_Polarity2 & ": " & Me.TxtSensorPolarityIndex.Text)
            End If


            If iDefault0Case = 0 Then
                PrintLine(iLibWriter, sL_RS485Address & ": " & "0")
            Else
                PrintLine(iLibWriter, sL_RS485Address & ": " & Me.txtRS485address.Text)
            End If

            '-------------------------------------------
            If Me.ChkmodeStartsByReSet.CheckState = CheckState.Checked Then
                Me.txtWork.Text = "1"
            Else
                Me.txtWork.Text = "0"
            End If

            If iDefault0Case = 0 Then
                PrintLine(iLibWriter, sL_Mode_Start_After_BoardReset & ": " & "0")
            Else
                PrintLine(iLibWriter, sL_Mode_Start_After_BoardReset & ": " & Me.txtWork.Text)
            End If


            ' Every file ends with this marker line, after the last parameter.
            PrintLine(iLibWriter, "EndLibFile: ")
            FileClose(iLibWriter)

            ' After the file is closed, mode 0 does nothing more. Any nonzero mode records the
            ' file as the last library, and only mode 1 also sends all parameters to the board.
            ' Mode 2, for example, saves and records the file without sending.
            If iDefault0Case = 0 Then
            Else
                Save_Last_Lib_Full_Name_File(sFileLibName)

                If iDefault0Case = 1 Then
                    Call SaveToBoard_All_Parameters()
                End If
            End If

        Catch ex As Exception

            ' Exception error # 75 is "Path/File access error."
            If Err.Number = 75 Then
                ' The handle is closed before the prompt, so Retry starts again with a new
                ' FreeFile number.
                FileClose(iLibWriter)

                Dim resp As DialogResult
                Dim s As String

                s = "Library file:" + sFileLibName
                s += vbLf & vbCr + "is probably being used by another application."
                s += vbLf & vbCr + "Options:"
                s += vbLf & vbCr + "   * Close the other application and click 'Retry'"
                s += vbLf & vbCr + "   * Click 'Cancel', change 'Product Name' and click 'Save to Board'"

                ' The file is locked - so we tell the user and let them retry or cancel.
                resp = MessageBox.Show(s, "Save Attention!!!", MessageBoxButtons.RetryCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

                ' Retry jumps back to TryLoop and rewrites the whole file from the first line.
                ' Cancel skips both recording the last library and sending to the board.
                If resp = DialogResult.Retry Then
                    ' try save again
                    GoTo TryLoop
                ElseIf resp = DialogResult.Cancel Then
                    ' nothing to be done
                Else
                    ' this would only ever happen if the messagebox is altered to contain other choices
                End If
            Else
                ' Any other error is only reported. The last-library record and the board update
                ' are skipped.
                MessageBox.Show("Library file:" + sFileLibName + vbLf & vbCr + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        End Try

    End Sub

#End Region

#Region "----  Check_weigher - Range setup"



#Region "----  btn_Library "
    ''' <summary>
    ''' FileFromBrowse is read after Select_Lib_File returns. When it is empty, nothing is loaded
    ''' and the current parameters stay as they are.
    ''' </summary>
    Private Sub btnLibrary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLibrary.Click

        Call Select_Lib_File()

        ' Load the selected Library .txt file into data structures
        If FileFromBrowse <> "" Then
            Read_CHW_Param_From_Library(FileFromBrowse)
        End If

    End Sub
#End Region

#End Region


End Class
