Imports System.Threading

Namespace Global.CommunicationGlobals

    ''' <summary>
    ''' Values, flags and helpers shared by the main form, the start-up forms and the virtual
    ''' keyboard. Used both qualified (GlobalConsts.X) and bare.
    ''' </summary>
    Public Module GlobalConsts

        '--- Port and line -------------------------------------------------------------------
        Public m_CommPort As New COMport_DirectUSB
        ''' <summary>
        ''' Start-up rate, the first entry of iBaudRates; Do_New_Baudrate steps it down from here,
        ''' and Do_High_Speed_ELRELIO_WIM_Command reopens the port at whatever value it holds.
        ''' </summary>
        Public iBaudRateCur As Integer = 115200
        Public sShortPortName As String = "COM"
        Public Driver_TYPE As String = "COM"
        Public Last_ELRELIO_Port As Integer = 0
        Public SerialPortAddr0_FLag As Boolean = False
        Public Flag_Virtual_ELRELIO As Boolean = False
        Public New_address_Flag As Boolean = False
        Public DecSym As String = "."

        '--- RS-485 addresses -----------------------------------------------------------------
        Public iFirstRS485Address As Integer = 999
        Public sFirstRS485Address As String = ""
        Public iPrev_RS485Address As Integer = 1
        Public giMaximalAddress As Integer = 64
        Public TotalAddressNumber As Integer = 0
        Public Flag_UserStoppedAddressScanning As Boolean = False
        Public AddressChanged_Flag As Boolean = False
        Public ColChecked_And_Detected As Color = Color.LightGreen
        Public ColChecked_And_Not_Detected As Color = Color.Red
        Public ColUnchecked As Color = SystemColors.Control

        '--- Screens and flags ----------------------------------------------------------------
        Public SplashForm As New RALLELIA.FrmSplash
        ''' <summary>
        ''' As New builds this form, like SplashForm, when the module is first used. The form fields
        ''' below stay Nothing until code assigns them.
        ''' </summary>
        Public F_SEL_PRT As New RALLELIA.FrmSelectPort
        Public F_SEL_RS485Address As RALLELIA.FrmSelectRS485Address
        Public frmKeyBoard As RALLELIA.frmKeyBoardC
        Public Frm_ErrorDescription As RALLELIA.FrmErrorDescription
        ''' <summary>
        ''' Program.Main assigns this before Application.Run. TaskBarHideShow checks it for Nothing,
        ''' but ActivateNewAddress_New calls through it directly.
        ''' </summary>
        Public Master_M_Form As RALLELIA.FrmRALLELIA
        Public Flag_Frm_ErrorDescription_OPEN As Boolean = False
        Public Flag_VirtualKeyBoard_is_Open As Boolean = False
        Public Flag_User_not_wonts2saveLogFile As Boolean = False
        Public ErrorHiControl As Control
        Public ErrorLoControl As Control
        Public MasterForm_Flag As Boolean = False
        Public Caption_defined_Flag As Boolean = False
        Public ContinueMode As Boolean = False
        Public sApplicationName As String = "ELRELIO-WIM-CHECK-WEIGHER"
        Public sCurrentStopMessage As String = ""
        ''' <summary>
        ''' gWarningBeforeExit appends the caller's text straight after this prefix, with no
        ''' separator, so the caller supplies any leading space or question mark.
        ''' </summary>
        Public sAreUsureUwant2ExitFromLCW As String = "Are you sure you want to exit"
        Public sUnit_Text As String = ""
        ''' <summary>
        ''' CurDir() is read once, when the module initialises. It is the working directory at that
        ''' moment, and the LOG folder and Application_Name.txt are placed under it.
        ''' </summary>
        Public Appldir As String = CurDir()
        Public iEnd1_or_Ignore0 As Integer = 0
        Public bo_Analog_Output_Frm_is_Open As Boolean = False
        Public UserClickedSetPoint_Flag As Boolean = False
        Public SPCurrIndex As Integer = 0
        Public SPchecked As Boolean = False
        Public SetPointForm_Flag As Boolean = False

        '--- Virtual keyboard -----------------------------------------------------------------
        ''' <summary>The edit field that opened the virtual keyboard; the value indexes sdrSenderName.</summary>
        Public Enum sdrSender
            ''' <summary>
            ''' Numbering starts at 1, so each member is a direct index into sdrSenderName.
            ''' </summary>
            SP1 = 1
            SP2 = 2
            SP3 = 3
            MinWgtLimit_P = 4
            MaxWgtLimit_P = 5
            OverWgtDelay = 6
            OverWgtDuration = 7
            NormalWgtDelay = 8
            NormalWgtDuration = 9
            UnderWgtDelay = 10
            UnderWgtDuration = 11
            VolumeItems = 12
            FailLimit = 13
            Wgt_is_Lower = 14
            Wgt_is_Normal = 15
            Wgt_is_Upper = 16
            CorrectionFactor = 17
            OnScaleTime = 18
            PreSensorIgnoreTime = 19
            SensorTimeout = 20
            Sensitivity = 21
            BufferSize = 22
            ZeroMin = 23
            ZeroMax = 24
            AutoZero_TimeLimit = 25
            RS485address = 26
            Filter1 = 27
            Filter2 = 28
            Decimator = 29
            StaticWeightCalib = 30
            Log_File_Name = 31
            Tare = 32
            Material_Name = 33
        End Enum
        ''' <summary>
        ''' Declared with upper bound 33, so it has 34 slots. Slot 0 matches no sdrSender member.
        ''' </summary>
        Public sdrSenderName(33) As String
        Public gsdrSender As sdrSender
        Public Virt_keyBoard_Numeric As Boolean = True
        Public gsDigText As String = ""
        Public gVKB_User_clicked_Enter As Boolean = False
        Public gsFile_Name_from_VKB As String = ""
        Public gLbLValueName_Text As String = ""
        Public fSenderStart As Single
        Public sSenderStart As String = ""
        Public ColorTxtAct4VirtKeyBoard As Color = Color.Yellow
        Public StartSP_BackColor As Color = SystemColors.Window
        Public gPC_has_real_Keyboard As Boolean = True

        '--- Resolution table: 1-2-5 steps, index 0 = 0.0001 .. index 27 = 100000 --------------
        Public Const LastResolutionIndex As Integer = 27
        ''' <summary>
        ''' Upper bound 27 gives 28 entries, filled by Init_Resolution.
        ''' </summary>
        Public ResolutionCalib(LastResolutionIndex) As String

        Public Sub Init_Resolution()
            Dim steps() As String = {"1", "2", "5"}
            For i As Integer = 0 To LastResolutionIndex
                ' Index i picks the step i Mod 3 and the power i \ 3 - 4. For example, i = 0 gives
                ' 1 × 10^-4 = 0.0001, i = 4 gives 2 × 10^-3 = 0.002, and i = 27 gives 1 × 10^5 =
                ' 100000.
                Dim d As Decimal = CDec(steps(i Mod 3)) * CDec(10 ^ (i \ 3 - 4))
                ' The invariant culture keeps a dot as the decimal separator on any locale.
                ' "0.####" drops trailing zeros, so 0.0001 stays "0.0001" and 100000 prints as
                ' "100000".
                ResolutionCalib(i) = d.ToString("0.####", Globalization.CultureInfo.InvariantCulture)
            Next
        End Sub

        '--- Helpers --------------------------------------------------------------------------
        ''' <summary>Waits iMs milliseconds while keeping the window alive.</summary>
        Public Sub Delay(ByVal iMs As Integer)
            Dim iStart As Integer = GetTickCount()
            ' Application.DoEvents lets the form repaint and handle input during the wait, so
            ' event handlers can run inside a Delay call. Sleep(1) keeps the loop from spinning
            ' the CPU.
            Do While GetTickCount() - iStart < iMs
                Application.DoEvents()
                Thread.Sleep(1)
            Loop
        End Sub

        Public Function GetTickCount() As Integer
            Return Environment.TickCount
        End Function

        ''' <summary>
        ''' Returns False for Nothing and for an empty string; otherwise it returns VB's IsNumeric
        ''' result.
        ''' </summary>
        Public Function IsNumeric2(ByVal x As Object) As Boolean
            If x Is Nothing Then Return False
            If CStr(x) = "" Then Return False
            Return IsNumeric(x)
        End Function

        ''' <summary>A time stamp that can stand in a file name, e.g. 2026_12_15__19_05_33.</summary>
        Public Function GetAutoDateTimeName(ByVal dt As Date) As String
            Return dt.ToString("yyyy_MM_dd__HH_mm_ss")
        End Function

        ''' <summary>
        ''' Empty until the first log write, which calls Create_ErrorLogFileName. After that the
        ''' name is not rebuilt while the program runs.
        ''' </summary>
        Private sErrorLogFileName As String = ""

        Public Sub Create_ErrorLogFileName()
            Dim sDir As String = Path.Combine(Appldir, "LOG")
            If Not Directory.Exists(sDir) Then Directory.CreateDirectory(sDir)
            ' The date in the name is the date when this runs. Later writes keep using the same
            ' file, even after midnight.
            sErrorLogFileName = Path.Combine(sDir, "ErrorLog_" & Now.ToString("yyyy_MM_dd") & ".txt")
        End Sub

        Public Sub Add_to_ErrorLogFileName(ByVal sText As String)
            ' Every exception is swallowed, so a failed log write never reaches the caller.
            Try
                If sErrorLogFileName = "" Then Create_ErrorLogFileName()
                File.AppendAllText(sErrorLogFileName, Now.ToString("yyyy-MM-dd HH:mm:ss.fff") & "  " & sText & vbCrLf)
            Catch
            End Try
        End Sub

        Public Sub Add_to_LogFile(ByVal sText As String)
            Add_to_ErrorLogFileName(sText)
        End Sub

        ''' <summary>Marks a communication or format error in the error log; the caller's loop goes on.</summary>
        Public Sub DoStop()
            ' StackTrace(1) skips DoStop's own frame, so frame 0 is the method that called DoStop,
            ' and its name goes into the log line.
            Add_to_ErrorLogFileName("DoStop " & sCurrentStopMessage & " " & New StackTrace(1).GetFrame(0).GetMethod().Name)
        End Sub

        ''' <summary>Closes the port and ends the program (its start-up loop never returns by itself).</summary>
        Public Sub Do_End_Application()
            ' The port is closed first because End stops the process at once, without running form
            ' closing handlers or disposal.
            m_CommPort.Close()
            End
        End Sub

        ''' <summary>Asks before leaving; True = leave.</summary>
        Public Function gWarningBeforeExit(ByVal frm As Form, ByVal sText As String) As Boolean
            ' Button2 (No) is the default, so pressing Enter does not leave. Only an explicit Yes
            ' returns True.
            Return MessageBox.Show(frm, sAreUsureUwant2ExitFromLCW & sText, "Attention!!!",
                MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.Yes
        End Function

        Public Function GetOSVersion() As String
            Dim os As OperatingSystem = Environment.OSVersion
            ' Version 5.1 on the NT platform is reported as "WinXP". Any other system returns the
            ' full version string.
            If os.Platform = PlatformID.Win32NT AndAlso os.Version.Major = 5 AndAlso os.Version.Minor = 1 Then Return "WinXP"
            Return os.VersionString
        End Function

        Public Sub SaveToFile_Appl_Name()
            ' Overwrites the file on each call.
            File.WriteAllText(Path.Combine(Appldir, "Application_Name.txt"), sApplicationName & vbCrLf)
        End Sub

        ''' <summary>Ctrl+T: the main window fills the screen over the task bar, or gives it back.</summary>
        Public Sub TaskBarHideShow(ByVal bToggle As Boolean)
            ' A False argument, or no main form yet, does nothing.
            If Master_M_Form Is Nothing OrElse Not bToggle Then Exit Sub
            Master_M_Form.TopMost = Not Master_M_Form.TopMost
            ' The window maximises while on top and returns to Normal size when it leaves the top.
            Master_M_Form.WindowState = If(Master_M_Form.TopMost, FormWindowState.Maximized, FormWindowState.Normal)
        End Sub

        Public LastInvalidChar As String = ""

        ''' <summary>Returns sName without the characters a file name can't hold; the last one removed is in LastInvalidChar.</summary>
        Public Function Is_FileName_Valid(ByVal sName As String) As String
            Dim sb As New System.Text.StringBuilder
            ' Cleared on each call, so an empty value means nothing was removed.
            LastInvalidChar = ""
            For Each ch As Char In sName
                ' The comma is rejected as well as the system's invalid characters. For example,
                ' "a:b,c?" returns "abc" and leaves "?" in LastInvalidChar.
                If Array.IndexOf(Path.GetInvalidFileNameChars(), ch) >= 0 OrElse "\/:*?""<>|,".IndexOf(ch) >= 0 Then
                    LastInvalidChar = ch
                Else
                    sb.Append(ch)
                End If
            Next
            Return sb.ToString()
        End Function

        ''' <summary>Enables a MultimediaButton and colours it so, as Do_btnSaveToBord_Enabled2 does.</summary>
        Public Sub Do_mm_button_Enabled(ByVal btn As NineRays.Win.Widgets.MultimediaButton, ByVal bEnabled As Boolean)
            btn.Enabled = bEnabled
            btn.ForeColor = If(bEnabled, Color.Black, Color.LightGray)
            btn.FaceColor = If(bEnabled, Color.LightSteelBlue, Color.White)
        End Sub

        '--- Board calls ----------------------------------------------------------------------
        ''' <summary>Sends a one-letter command on the last port, opening it itself, and returns the reply.</summary>
        Public Sub Do_High_Speed_ELRELIO_WIM_Command(ByVal sCommand As String, ByRef sReply As String)
            ' Cleared first, so a failed exchange hands back an empty reply.
            sReply = ""
            Try
                m_CommPort.Close()
                ' The port is reopened on its last number at iBaudRateCur, with 8 data bits, no
                ' parity and one stop bit. Any earlier open state is discarded by the Close above.
                m_CommPort.Open(m_CommPort.Port, iBaudRateCur, 8, COMport_DirectUSB.DataParity.Parity_None, COMport_DirectUSB.DataStopBit.StopBit_1, 4096)
                ' Stale bytes are dropped so the reply holds only the board's answer. The 20 ms
                ' sleep gives the board time to answer before the read.
                m_CommPort.ClearInputBuffer()
                m_CommPort.WriteCOM(sCommand)
                Thread.Sleep(20)
                m_CommPort.ReadCOM(64)
                sReply = m_CommPort.InputStreamString
            Catch ex As Exception
                Add_to_ErrorLogFileName("Do_High_Speed_ELRELIO_WIM_Command " & sCommand & " " & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Switches "send results immediately" (bit 2 of register 40). Returns 1 when the board
        ''' confirms on, 0 when it confirms off, -1 when it does not answer.
        ''' </summary>
        Public Function Do_GetResultsimmediately(ByVal bOn As Boolean) As Integer
            ' "4" sets bit 2. "0" writes the whole register 40 as zero, so any other bits in it
            ' are cleared too.
            Dim sValue As String = If(bOn, "4", "0")
            Try
                ' Unlike Do_High_Speed_ELRELIO_WIM_Command, this neither opens nor closes the
                ' port, so the port must already be open.
                m_CommPort.ClearInputBuffer()
                ' The board echoes the address after "W40" and CR. The value and CR then get the
                ' stored value back followed by "OK".
                m_CommPort.WriteCOM("W40" & vbCr)
                Thread.Sleep(20)
                m_CommPort.ReadCOM(16)
                m_CommPort.WriteCOM(sValue & vbCr)
                Thread.Sleep(20)
                m_CommPort.ReadCOM(16)
                ' Only the reply to the value is checked, so a missing "OK" counts as no answer.
                If m_CommPort.InputStreamString.IndexOf("OK") < 0 Then Return -1
                Return If(bOn, 1, 0)
            Catch ex As Exception
                Add_to_ErrorLogFileName("Do_GetResultsimmediately " & ex.Message)
                Return -1
            End Try
        End Function

        ''' <summary>Sends "V" and drops the reply, so the results that follow start on a clean line.</summary>
        Public Sub Do_Big_V()
            Try
                m_CommPort.WriteCOM("V")
                Thread.Sleep(20)
                m_CommPort.ReadCOM(20)
            Catch
            End Try
            ' Runs even when the write fails, so the results that follow start from an empty
            ' buffer.
            m_CommPort.ClearInputBuffer()
        End Sub

        ''' <summary>
        ''' Rates are tried in this order, from fastest to slowest.
        ''' </summary>
        Private ReadOnly iBaudRates() As Integer = {115200, 57600, 38400, 19200, 9600}
        Private iBaudRatesTried As Integer = 0

        ''' <summary>Moves to the next baud rate; True = try again at it, False = all were tried.</summary>
        Public Function Do_New_Baudrate(ByVal port As Integer) As Boolean
            m_CommPort.Close()
            iBaudRatesTried += 1
            If iBaudRatesTried >= iBaudRates.Length Then
                iBaudRatesTried = 0
                iBaudRateCur = iBaudRates(0)
                Return False
            End If
            ' Starting at 115200, calls one to four move to 57600, 38400, 19200 and 9600 and
            ' return True. The fifth call wraps back to 115200 and returns False. A rate not in
            ' the list gives IndexOf -1, which selects 115200.
            iBaudRateCur = iBaudRates((Array.IndexOf(iBaudRates, iBaudRateCur) + 1) Mod iBaudRates.Length)
            Return True
        End Function

        ''' <summary>Selects an RS-485 address: the address when it answers (0 = single board), -1 when it does not.</summary>
        Public Function ActivateNewAddress_New(ByVal iAddress As Integer) As Integer
            ' The result depends only on whether ActivateNewAddress2 on the main form returns
            ' True. Otherwise -1 is returned.
            If Master_M_Form.ActivateNewAddress2(iAddress) Then Return iAddress
            Return -1
        End Function

        ''' <summary>Set-point output test; nothing sets UserClickedSetPoint_Flag, so these are not reached.</summary>
        Public Sub Do_Output_On(ByVal bIndex As Byte)
        End Sub

        Public Sub Do_Output_Off(ByVal bIndex As Byte)
        End Sub

    End Module

End Namespace
