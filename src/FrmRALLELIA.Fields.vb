' Holds the form's construction and disposal logic and the form-level fields its code works with.
' These include two parallel sets of parameter strings (Lbr_ and Brd_), library-save defaults, and
' minimum/maximum pairs bounding each editable parameter. It also keeps running sums and counters
' for weight results, status strings and colours for inputs and outputs, and flags for logging and
' saving. Fields declared with Dim are private to the class, while the few declared Public or
' Friend are reachable from outside it. VB runs the field initialisers in declaration order right
' after MyBase.New(), before InitializeComponent, so every default below is already in place when
' the designer code builds the controls.
Imports System
Imports System.Runtime.InteropServices 'for DllImport dec
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports System.ComponentModel
Imports System.Threading 'Timer 
Imports System.Media
Imports System.IO.Ports
Imports SDMan
Imports System.Drawing.Color


Partial Public Class FrmRALLELIA
    Inherits System.Windows.Forms.Form

    '*********************Constructor************************************
    Public Sub New()
        ' The base Form must be constructed first; VB then runs all inline field initialisers of
        ' this class, and only after that does the rest of this constructor body run.
        MyBase.New()

        '//This call is required by the Windows Form Designer.
        InitializeComponent()

        '//Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' DebuggerStepThrough keeps the debugger from stepping into this method; disposing is True for
    ''' an explicit Dispose call and False when called from the finalizer, where managed objects
    ''' must not be touched.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)

        ' Only on an explicit Dispose are the designer components released, since they are managed
        ' objects.
        If disposing Then
            ' components stays Nothing when the designer added no container-owned components, so
            ' the check avoids a NullReferenceException.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Called in both cases so the base Form still releases its window handle and other
        ' resources.
        MyBase.Dispose(disposing)

    End Sub

    '*****************Group Current Weight: start*************************

    '*****************Group Current Weight: end*************************

    '*********************Port Name: start*********************************************
    Public WithEvents LbLShortPortName As System.Windows.Forms.Label

#Region "TAB 1. AUTOZERO: Start"

    'TAB 1. AUTOZERO: Start

    'TAB 1. AUTOZERO: End
    '*********************Port Name: end**************************************

    '*********************TAB 2 INPUT: Start ************************************************

#End Region


#Region "Variables declaration"
    '=======================================
    'variables declaration
    '=======================================
    Dim f_ZERO_000 As Single = 0.0
    ''' <summary>
    ''' Integer status rather than Boolean, so it can carry more than two states; it starts at 0.
    ''' </summary>
    Dim iFlag_Static_weight_Status As Integer = 0

    Dim Flag_Illegal_Chage_Lib_file As Boolean = False

    ''' <summary>
    ''' The default comes from a shared constant, so changing that constant changes this starting
    ''' value.
    ''' </summary>
    Dim iFlag_Min_Reject_Type2 As Integer = ciFlag_Min_Reject_EUSTD

    Dim FileFromBrowse As String = ""

    Dim Flag_Library_file_is_not_valid As Boolean = False
    Dim gsCHW_Library_Full_File_Name2 As String = ""
    Dim sAppl_Dir As String = ""
    Dim sCHW_Library_Dir_Path As String = ""

    ''' <summary>
    ''' Integer despite the Flag name, so it can carry more than two states; it starts at 0.
    ''' </summary>
    Dim Flag_Data_from_Library_changed As Integer = 0


    '*********************************************************************************************************
    ' Tabs variables 
    '*********************************************************************************************************


    '1. LOAD FROM*******************************************************************************************
    Dim Lbr_txtSP1 As String = ""
    ''' <summary>
    ''' The Lbr_ strings here and the Brd_ strings below share the same parameter names, so each
    ''' library value has a board counterpart; all start empty. VB identifiers ignore case, so
    ''' lbr_OperatorMode and Lbr_ names differing only in case are still distinct fields only by
    ''' spelling, not by casing.
    ''' </summary>
    Dim Lbr_txtSP2 As String = ""
    Dim Lbr_txtSP3 As String = ""
    Dim Lbr_SetPoint_index As String = ""
    Dim Lbr_MinWgtLimit_P As String = ""
    Dim Lbr_MaxWgtLimit_P As String = ""
    Dim Lbr_OneOrTowRejects As String = ""
    Dim Lbr_Output1_Delay As String = ""
    Dim Lbr_Output1_Duration As String = ""
    Dim Lbr_Output2_Delay As String = ""
    Dim Lbr_Output2_Duration As String = ""
    Dim Lbr_Output3_Delay As String = ""
    Dim Lbr_Output3_Duration As String = ""
    Dim Lbr_CorrectionFactor As String = ""
    Dim Lbr_OnScaleTime As String = ""
    Dim Lbr_PreSensorIgnoreTime As String = ""
    Dim Lbr_SensorTimeout As String = ""
    Dim Lbr_VolumeItems As String = ""
    Dim Lbr_FailLimit As String = ""
    Dim lbr_OperatorMode As String = ""
    Dim Lbr_AutoZeroAct As String = ""
    Dim Lbr_AutoZeroMin As String = ""
    Dim Lbr_AutoZeroMax As String = ""
    Dim Lbr_AutoZeroTime As String = ""
    Dim Lbr_Tare As String = ""
    Dim Lbr_Filter1 As String = ""
    Dim Lbr_Filter2 As String = ""
    Dim Lbr_Decimator As String = ""
    Dim Lbr_Polarity As String = ""
    Dim Lbr_RS484Address As String = ""
    Dim Lbr_Mode_Start_After_BoardReset As String = ""


    '2. BOARD**********************************************************************************************
    Dim Brd_txtSP1 As String = ""
    ''' <summary>
    ''' Same layout as the Lbr_ set above, one string per parameter, all empty until filled.
    ''' </summary>
    Dim Brd_txtSP2 As String = ""
    Dim Brd_txtSP3 As String = ""
    Dim Brd_SetPoint_index As String = ""
    Dim Brd_MinWgtLimit_P As String = ""
    Dim Brd_MaxWgtLimit_P As String = ""
    Dim Brd_OneOrTowRejects As String = ""
    Dim Brd_Output1_Delay As String = ""
    Dim Brd_Output1_Duration As String = ""
    Dim Brd_Output2_Delay As String = ""
    Dim Brd_Output2_Duration As String = ""
    Dim Brd_Output3_Delay As String = ""
    Dim Brd_Output3_Duration As String = ""
    Dim Brd_CorrectionFactor As String = ""
    Dim Brd_OnScaleTime As String = ""
    Dim Brd_PreSensorIgnoreTime As String = ""
    Dim Brd_SensorTimeout As String = ""
    Dim Brd_VolumeItems As String = ""
    Dim Brd_FailLimit As String = ""
    Dim Brd_OperatorMode As String = ""
    Dim Brd_AutoZeroAct As String = ""
    Dim Brd_AutoZeroMin As String = ""
    Dim Brd_AutoZeroMax As String = ""
    Dim Brd_AutoZeroTime As String = ""
    Dim Brd_Tare As String = ""
    Dim Brd_Filter1 As String = ""
    Dim Brd_Filter2 As String = ""
    Dim Brd_Decimator As String = ""
    Dim Brd_Polarity As String = ""
    Dim Brd_RS484Address As String = ""
    Dim brd_Mode_Start_After_BoardReset As String = ""


    '*********************************************************************************************************
    '4. Library file  saving
    '*********************************************************************************************************
    Dim sL_FileName As String = ""
    Dim sL_ProductName As String = ""
    Dim sL_SP1 As String = ""
    Dim sL_SP2 As String = ""
    Dim sL_SP3 As String = ""
    ''' <summary>
    ''' Unlike most neighbours these three start as "1", so they hold a numeric-looking value even
    ''' before anything is assigned.
    ''' </summary>
    Dim sL_SetPoint_index As String = "1"
    Dim sL_MinWgtLimit_P As String = "1"
    Dim sL_MaxWgtLimit_P As String = "1"
    Dim sL_OneOrTowRejects As String = ""
    ''' <summary>
    ''' These defaults are label text, not numbers, so they stay non-numeric until overwritten with
    ''' real values.
    ''' </summary>
    Dim sL_Output1_Delay As String = "Output1-Delay"
    Dim sL_Output1_Duration As String = "Output1-Duration"
    Dim sL_Output2_Delay As String = "Output2-Delay"
    Dim sL_Output2_Duration As String = "Output2-Duration"
    Dim sL_Output3_Delay As String = "Output3-Delay"
    Dim sL_Output3_Duration As String = "Output3-Duration"
    Dim sL_CorrectionFactor As String = "Correction Factor"
    Dim sL_OnScaleTime As String = ""
    Dim sL_PreSensorIgnoreTime As String = ""
    Dim sL_SensorTimeout As String = ""
    Dim sL_VolumeItems As String = ""
    Dim sL_FailLimit As String = ""
    Dim sL_OperatorMode As String = ""
    Dim sL_AutoZeroAct As String = ""
    Dim sL_AutoZeroMin As String = ""
    Dim sL_AutoZeroMax As String = ""
    Dim sL_AutoZeroTime As String = ""
    Dim sL_Tare As String = ""
    Dim sL_Filter1 As String = ""
    Dim sL_Filter2 As String = ""
    Dim sL_Decimator As String = ""
    Dim sL_Polarity2 As String = ""
    Dim sL_RS485Address As String = ""
    ''' <summary>
    ''' An upper bound of 222 gives 223 slots, indices 0 through 222, all Nothing at start.
    ''' </summary>
    Dim LibPrmNames(222) As String

    Dim ActiveSP_BackColor As System.Drawing.Color = System.Drawing.SystemColors.Control

    ''' <summary>
    ''' All three arrays have upper bound 11, i.e. 12 slots each; the first holds Integers while the
    ''' R and W arrays hold Strings.
    ''' </summary>
    Dim iMaterial_Name(11) As Integer
    Dim iMaterial_NameR(11) As String
    Dim iMaterial_NameW(11) As String

    Dim Invalid_FileName_Flag As Boolean = False

    ''' <summary>
    ''' Upper bound 64 gives 65 slots (0 to 64), the same span as the 0-64 RS-485 address range
    ''' declared further down; every slot is Nothing until a MenuItem is assigned.
    ''' </summary>
    Dim MenuItem64(64) As System.Windows.Forms.MenuItem

    '*********************Logger: Start*********************************************'

    '='Module name. Added to the log file
    Dim sModule As String = "ELRELIO-WIM-CHECK-WEIGHER"

    'Regular Log File
    'StartLogFile: For given Task, Have to be started separately before hand
    'AppendLogFile: For given Task, Have to be started separately before hand or (Preferably) be created within the task
    'StopLogFile: At the end of a Task
    'LogError: Errors only
    'LogMessage: Events only
    '  >>>>> No special attempt will be made to close the Log File at appl. level
    '  >>>>> The assumption is that if a Regular Log file needs to be started/appended/written, it'll be done programatically
    Dim Stop_Operate_Log_File_Time As Integer = 0

    '*********************Parameter Read and Saving: start*********************
    Dim iStatus_ChWUpdate As Integer
    ''' <summary>
    ''' Both start cleared: a zero result and no pending correction-factor save.
    ''' </summary>
    Dim fTotalWgt_result As Single = 0
    Dim SaveToBoardCorrectionFactor_flag As Boolean = False

    'this flag is used in Paste unit
    ' that command Paste (1. Copy from Board; 2. paste FROM BOARD) -
    'read all parameters from PC to Board 
    '-2,(set by chw app - Means :do not read to Screen),
    ' -1,(set  from  UnitLib.dll when copy to PC was done - Means do not read to Screen),
    ' 0,(set by Unit chw app - Means: do Not save Correction factor to board)

    Dim iSaveCorrectionFactorToboard_Flag As Integer = -1
    ''' <summary>
    ''' Upper bound is the constant ciReadAfterSave_Max, so there are ciReadAfterSave_Max + 1 bytes,
    ''' all zero at start.
    ''' </summary>
    Dim bReadAfterSave_Flag(ciReadAfterSave_Max) As Byte

    '************************************************
    'iProgressBAR_Save_Delay and iTime_SavetoBoard 
    'used in Progress Bar when save parameters to board 
    '*************************************************
    Dim iProgressBAR_Save_Delay As Integer = 50
    ''' <summary>
    ''' 121 entries (0 to 120), all zero at start.
    ''' </summary>
    Dim iTime_SavetoBoard(120) As Integer

    ''' <summary>
    ''' Polarity index range covers exactly two values, 0 and 1.
    ''' </summary>
    Dim iSensorPolarityIndex_min As Integer = 0
    Dim iSensorPolarityIndex_max As Integer = 1

    Dim CurrRS485Address As Short = 0  ' When for Serial communication address read command was sent

    Dim m_ELRELIOPort As Integer = 0 ' Used for port name in case of Serial communication
    ''' <summary>
    ''' Range for the stable delta weight, from 0.00001 up to 100000.
    ''' </summary>
    Dim fStableDeltaWeightMin As Single = 0.00001
    Dim fStableDeltaWeightMax As Single = 100000

    ''' <summary>
    ''' Field initialisers run in declaration order, so an initialiser here may only use constants
    ''' or fields declared above it.
    ''' </summary>
    Dim f_AutoZero_TimeLimit_Min As Single = fZERO
    Dim f_Autozero_TimeLimit_Max As Single = 10000

    ''' <summary>
    ''' The default 10000 lies inside the fMaximumLoad_min to fMaximumLoad_Max range (1 to 150000)
    ''' declared near the end.
    ''' </summary>
    Dim fMaximumLoad As Single = 10000

    Dim RS485address_Flag As Boolean = False
    Dim Flag_CreateLogFile_Name As Boolean = False
    Dim Flag_UserClosesApplication As Boolean = False
    ''' <summary>
    ''' Friend, unlike the Dim fields around it, so code elsewhere in the same assembly can read and
    ''' set it.
    ''' </summary>
    Friend Flag_CreateLogFile As Boolean = False
    Dim btnStartLog_StartFaceColor As System.Drawing.Color = System.Drawing.Color.Green
    Dim SaveToLog_Flag As Boolean = False
    ''' <summary>
    ''' All three log names start with the same text until replaced.
    ''' </summary>
    Dim LogChW_File_Name As String = "ChW_Log_File_Name.txt"
    Dim LogChW_Auto_Name As String = "ChW_Log_File_Name.txt"
    Dim LogChW_Auto_Name_Message As String = "ChW_Log_File_Name.txt"

    Dim bStartOperate_Was_True As Boolean = False
    ''' <summary>
    ''' Starts at 1.0, the centre of the 0.9 to 1.1 correction-factor range declared below.
    ''' </summary>
    Dim fBoardCorrFactor As Single = 1.0

    ''' <summary>
    ''' Upper bound 5 gives six slots, indices 0 to 5, in both arrays.
    ''' </summary>
    Dim iStDevCounter(5) As Integer
    Dim fCurStDev(5) As Single

    ''' <summary>
    ''' Five base quantities, each repeated below with Aver and Sum2 suffixes, all starting at zero.
    ''' </summary>
    Dim fMaxAvCalvatix As Single = 0
    Dim fAverTalvotor As Single = 0
    Dim fMinAv As Single = 0
    Dim fMaxKalman As Single = 0
    Dim fAverKalman As Single = 0


    Dim fMaxAvCalvatixAver As Single = 0
    Dim fAverTalvotorAver As Single = 0
    Dim fMinAvAver As Single = 0
    Dim fMaxKalmanAver As Single = 0
    Dim fAverKalmanAver As Single = 0

    Dim fMaxAvCalvatixSum2 As Single = 0
    Dim fAverTalvotorSum2 As Single = 0
    Dim fMinAvSum2 As Single = 0
    Dim fMaxKalmanSum2 As Single = 0
    Dim fAverKalmanSum2 As Single = 0

    ''' <summary>
    ''' Chr(9) is the tab character, kept here for building tab-separated text.
    ''' </summary>
    Dim sTab As String = Chr(9)
    Dim ClearLastSummery_Flag As Boolean = False
    Dim ClearTotalSummery_Flag As Boolean = False


    ''' <summary>
    ''' Four colours (0 to 3) and 201 LevelBar slots (0 to 200); the bars are Nothing until created,
    ''' and NumberOfLevelBars starts at 0.
    ''' </summary>
    Dim LevelBarColors(3) As System.Drawing.Color
    Dim LevelBar(200) As NineRays.Win.Widgets.LevelBar
    Dim NumberOfLevelBars As Integer = 0

    Dim ErrorClear_Flag As Boolean = False


    Dim Set_Point_Changed_Flag As Integer = 0


    ''' <summary>
    ''' Outputs and inputs share the same on/off colour scheme: red when on, gray when off.
    ''' </summary>
    Dim OutputColorON As System.Drawing.Color = System.Drawing.Color.Red
    Dim OutputColorOFF As System.Drawing.Color = System.Drawing.Color.Gray

    Dim InputColorON As System.Drawing.Color = System.Drawing.Color.Red
    Dim InputColorOFF As System.Drawing.Color = System.Drawing.Color.Gray


    ''' <summary>
    ''' Each of these two strings is a sentence ending meant to follow LbLGeneralInfo_Text, which
    ''' stops at "first select the ". For example, joining it with the Operate ending yields
    ''' "...first select the 'Operate' tab and click 'Stop'."
    ''' </summary>
    Dim LbLGeneralInfo_Text_EndOperate As String = "'Operate' tab and click 'Stop'."
    Dim LbLGeneralInfo_Text_EndAdvanced As String = "'Addvanced' tab and click 'Stop Statistics'."

    Dim LbLGeneralInfo_Text As String = "Please note:" & vbLf & vbCr & "Currently the parameters are 'view only'." & vbLf & vbCr & "In order to change any parameter, " & vbLf & vbCr & "first select the "


    '*********************Logger: End*********************************************'
    '*********************Parameter Read and Saving: ends*********************

    '	From rejection A1
    Dim iWgt_result_PrevCounter As Integer = 0
    ''' <summary>
    ''' Current and previous result counters both start at 0, so they are equal until the current
    ''' one advances.
    ''' </summary>
    Dim iWgt_result_counter As Integer = 0
    Dim miOuputResult As Integer = 0

    ''' <summary>
    ''' Both start as the same placeholder "2345" before any real status string is stored.
    ''' </summary>
    Dim sOutputsPrev As String = "2345"
    Dim sInputsPrev As String = "2345"

    Dim fResultWeight As Single = 0

    ''' <summary>
    ''' Running sum and count per result class (pass, fail, over, under, total); an average is a sum
    ''' divided by its counter, so a zero counter must be checked before dividing.
    ''' </summary>
    Dim fSumPassT As Single = 0
    Dim iCounterPassT As Integer = 0

    Dim fSumFailT As Single = 0
    Dim iCounterFailT As Integer = 0

    Dim fSumOverT As Single = 0
    Dim iCounterOverT As Integer = 0

    Dim fSumUnderT As Single = 0
    Dim iCounterUnderT As Integer = 0

    Dim fSumTotalT As Single = 0
    Dim iCounterTotalT As Integer = 0


    ''' <summary>
    ''' The "Last" set mirrors the "T" set above with separate sums and counters, so the two can be
    ''' cleared independently.
    ''' </summary>
    Dim fSumPassLast As Single = 0
    Dim iCounterPassLast As Integer = 0

    Dim fSumFailLast As Single = 0
    Dim iCounterFailLast As Integer = 0

    Dim fSumOverLast As Single = 0
    Dim iCounterOverLast As Integer = 0

    Dim fSumUnderLast As Single = 0
    Dim iCounterUnderLast As Integer = 0


    Dim fAverageTotalLast As Single = 0
    Dim fSumTotalLast As Single = 0
    Dim iCounterTotalLast As Integer = 0


    ''' <summary>
    ''' Averages for the "Last" set start at zero alongside their sums and counters.
    ''' </summary>
    Dim fAveragePassLast As Single = 0
    Dim fAverageFailLast As Single = 0

    Dim fAverageUnderLast As Single = 0
    Dim fAverageOverLast As Single = 0
    ''' <summary>
    ''' Current and previous weights both start at 0.
    ''' </summary>
    Dim gfWgt_current As Single = 0
    Dim gfWgt_prev As Single = 0

    ''' <summary>
    ''' The buffer has ciExternFilterWgtSize + 1 entries; the full flag starts False because nothing
    ''' has been stored yet.
    ''' </summary>
    Dim fExtFTR_WGT(ciExternFilterWgtSize) As Single
    Dim bExtFTR_WGT_BufferFULL_Flag As Boolean = False
    ''' <summary>
    ''' 201 strings, indices 0 to 200, all Nothing at start.
    ''' </summary>
    Dim Glob_sR(200) As String

    ''' <summary>
    ''' Start time, sum and current static weight all begin at zero.
    ''' </summary>
    Dim iStartStaticWeightTime As Integer = 0
    Dim fSumStaticWeight As Single = 0
    Dim fCurStaticWeight As Single = 0

    Dim ChW_quarelio_CTRL_AND_SHIFT As Boolean = False

    Dim ChW_quarelio_Exist_Flag As Boolean = False

    Dim ChW_quarelio_Flag As Boolean = False
    Dim ChW_Quarelio_min As Integer = 0
    ''' <summary>
    ''' 999999999 fits in an Integer, whose maximum is 2147483647.
    ''' </summary>
    Dim ChW_Quarelio_max As Integer = 999999999

    Dim TimeoutCounter As Integer = 0


    Dim Is_Default_Value As Boolean = False

    '=========================================
    ' these variables work both for Chk and Board parameters
    '=========================================
    Dim Max_A2D As Int64 = -99999999
    Dim Min_A2D As Int64 = 99999999

    '*********************************************************************************************************
    '4. Library file saving 
    '*********************************************************************************************************

    'Report values 
    ' Stop time, TotalWeightTime1, TotalWeightTime2, TotalWeightTime5, TotalWeightDUR5, ComputationTime

    '*********************************************************************************************************
    'Tab_Nominal : Label for the screen in the top corner of the screens
    '*********************************************************************************************************

    '*********************************************************************************************************
    'Tab_Nominal: Filters
    '*********************************************************************************************************
    Dim iFilter1Min As Integer = ciFilter_Min
    ''' <summary>
    ''' The filter bounds come from shared constants, except the decimator minimum, which is the
    ''' literal 2.
    ''' </summary>
    Dim iFilter2Min As Integer = ciFilter_Min
    Dim iDecimatorMin As Integer = 2


    Dim iFilter1Max As Integer = ciFilter_Max
    Dim iFilter2Max As Integer = ciFilter_Max
    Dim iDecimatorMax As Integer = ciDecimatorMax

    Dim ProgressBar_max As Integer = 0


    'Start_by, Stop_by and OutputSends_result_by

    Dim iStart_by_PC_only_Card As Integer = 0
    ''' <summary>
    ''' Codes 0, 1, 3 and 4 are used and 2 is skipped; the Card and PC sets hold identical values.
    ''' </summary>
    Dim iStartEnd_by_Input1_on_off_Card As Integer = 1
    Dim iStartByInp1on_EndByInp2onCard As Integer = 3
    Dim iSendResultImmediatelly_Card As Integer = 4
    Dim iStart_by_PC_only_PC As Integer = 0
    Dim iStartEnd_by_Input1_on_off_PC As Integer = 1
    Dim iStartByInp1on_EndByInp2on_PC As Integer = 3
    Dim iSendResultImmediatelly_PC As Integer = 4


    '*************************************************************************************************
    '*********************Parameter Read and Saving: start*********************
    '*************************************************************************************************

#Region "ELRELIO_WIM_FILTERS: USB and Serial communication VARIABLES" 'USB and Serial communication : Start

    Dim Activated_form_Flag As Boolean = False

    Dim m_IsELRELIOFound As Boolean = False

    ''' <summary>
    ''' The nominal and real port limits both start at 255.
    ''' </summary>
    Dim cMaxNumberOfPorts As Integer = 255

    Dim RealMaxNumberOfPorts As Integer = 255

    ''' <summary>
    ''' Upper bound 255 gives 256 slots, so any index from 0 up to cMaxNumberOfPorts fits.
    ''' </summary>
    Dim Serial_Number(255) As String


    Dim PortType As String = "COM"
    Dim CommunicationStatus As Boolean = False 'if 0 - work with USB, if 1 -Serial

    ''' <summary>
    ''' Counter starts at 0, and the new-baud-rate flag starts False.
    ''' </summary>
    Dim NotNumberCounter As Integer = 0
    Dim New_baudRate_Flag As Boolean = False

#End Region


    ''' <summary>
    ''' RS-485 address range 0 to 64 inclusive, i.e. 65 addresses.
    ''' </summary>
    Dim i_RS485_address_Min As Integer = 0
    Dim i_RS485_address_Max As Integer = 64
    Dim i_FiLL_by As Integer = 0
    Dim i_FiLL_by_Start As Integer = 0

    Dim i_Option1 As Integer = 0
    Dim i_Option1_Start As Integer = 0
    Dim f_BufferSize_Min As Single = 1.0
    Dim f_BufferSize_Max As Single = 20.0

    Dim f_Setpoint1_Min As Single = fZERO
    Dim f_Setpoint1_Max As Single = 150000.0
    Dim f_Setpoint2_Min As Single = fZERO
    Dim f_Setpoint2_Max As Single = 150000.0
    Dim f_Setpoint3_Min As Single = fZERO
    Dim f_Setpoint3_Max As Single = 150000.0
    ''' <summary>
    ''' Declared Single despite the i_ prefix; the Integer pair iSetpoint_Index_min/Max below covers
    ''' the same range, 1 to 3.
    ''' </summary>
    Dim i_Setpoint_Index_Min As Single = 1.0
    Dim i_Setpoint_Index_Max As Single = 3.0

    Dim f_SlowSpeedAmount_Min As Single = 0.0
    Dim f_SlowSpeedAmount_Max As Single = 100.0

    Dim f_StartFromNumber_Min As Single = 1.0
    Dim f_StartFromNumber_Max As Single = 16000.0

    Dim f_TareHiLimit_Min As Single = -50000.0
    Dim f_TareHiLimit_Max As Single = 150000.0

    Dim f_TareLoLimit_Min As Single = -50000.0
    Dim f_TareLoLimit_Max As Single = 150000.0
    Dim f_TareTime_Min As Single = 1.0
    Dim f_TareTime_Max As Single = 100000.0

    Dim f_TareTimeout_Min As Single = 2.0
    Dim f_TareTimeout_Max As Single = 100000.0

    Dim f_Limit_in_procent_Min As Single = 0.0
    Dim f_Limit_in_procent_Max As Single = 100000.0

    Dim f_WeightInterval_Min As Single = 0.0
    Dim f_WeightInterval_Max As Single = 99.0

    Dim f_Fill_Timeout_Min As Single = 1.0
    ''' <summary>
    ''' 1000 * 10000 is evaluated as an Integer, 10000000, then stored as Single; it is exact
    ''' because it is below 2^24 (16777216).
    ''' </summary>
    Dim f_Fill_Timeout_Max As Single = 1000 * 10000

    Dim Library_File_name As String = "Library_File_name.Lbr"

    'Material Integration Tab
    '======================================
    Dim f_Threshold_Min As Single = 0.0
    Dim f_Threshold_Max As Single = 50000.0

    Dim f_ScaleWidth_Min As Single = 0.01
    Dim f_ScaleWidth_Max As Single = 1000

    Dim i_Wim_Timeout_Min As Integer = 0
    Dim i_Wim_Timeout_Max As Integer = 1000000

    ''' <summary>
    ''' The coefficient range is 1.1 to 2.0.
    ''' </summary>
    Dim f_WIM_KOEF_Min As Single = 1.1
    Dim f_WIM_KOEF_Max As Single = 2.0

    Dim i_SpeedFilter_Min As Integer = 10
    Dim i_SpeedFilter_Max As Integer = 700

    Dim i_ZeroFilter_Min As Integer = 10
    Dim i_ZeroFilter_Max As Integer = 1500

    Dim f_MaxSpeed_Min As Single = 10.0
    Dim f_MaxSpeed_Max As Single = 50.0


#Region "Zero - Timeout"
    '*****************************************************
    'AutoZero Tab
    '*****************************************************

    Dim i_AutoZero_TimeLimit_Min As Integer = 2
    Dim i_Autozero_TimeLimit_Max As Integer = 1000

    Dim f_AutoZeroMin_Min As Single = -1000.0
    Dim f_AutoZeroMin_Max As Single = 0.0

    Dim f_AutoZeroMax_Min As Single = 0.0
    ''' <summary>
    ''' Copied at construction from f_AutoZeroMin_Max (0.0); Single is a value type, so later
    ''' changes to that field do not flow into this one.
    ''' </summary>
    Dim f_AutoZeroMax_Max As Single = f_AutoZeroMin_Max

#End Region

#Region "Tab COW : Start "
    'Tab COW

    Dim f_CowThreshold_In_Min As Single = 0.0
    ''' <summary>
    ''' The in and out thresholds share the same 0 to 2000 range.
    ''' </summary>
    Dim f_CowThreshold_In_Max As Single = 2000.0

    Dim f_CowThreshold_Out_Min As Single = 0.0
    Dim f_CowThreshold_Out_Max As Single = 2000.0

    Dim f_CowSamplingRate_Min As Single = 2
    Dim f_CowSamplingRate_Max As Single = 5000

    ''' <summary>
    ''' Held as Single but bounded to 0 and 1.
    ''' </summary>
    Dim f_CowModeStartsByReset_Min As Single = 0
    Dim f_CowModeStartsByReset_Max As Single = 1
    'Tab COW : end
#End Region

    ''' <summary>
    ''' The two strings start different from each other, so comparing them reports a change until
    ''' both are updated.
    ''' </summary>
    Dim Cur__Output_Status_String As String = "3333"
    Dim Prev_Output_Status_String As String = "4444"

    '*********************TAB 5. FROM REJECT : From reject tab End******************************************
    Dim Wgt_is_Hi_counter As Integer = 0
    ''' <summary>
    ''' Counters for high, normal and low weights all start at 0.
    ''' </summary>
    Dim Wgt_is_Normal_counter As Integer = 0
    Dim Wgt_is_Lower_counter As Integer = 0

    ' *** TAB MATERIAL INTEGRATION: Start *****************
    Dim cDefaultValueBackColor As System.Drawing.Color = System.Drawing.Color.YellowGreen

    '*********************BOARD Parameter Read and Save : End*********************


    ' Save chW parameters to board 
    ' used in RS-485 Address 
    Dim G_Flag As Boolean = False
    ''' <summary>
    ''' Integer, unlike its Boolean companion G_Flag, and starts at 0.
    ''' </summary>
    Dim P_Flag2 As Integer = 0
    ' used to imitate board busy
    Dim Board_isBuzy_by_another_Application As Boolean = False

    Dim sOld_Value_flag As Boolean = False


    ''' <summary>
    ''' Public, so code outside the class can set it.
    ''' </summary>
    Public DefaultParamFlag As Boolean = False 'this fag is used in changing parameters: If set,that's mean 
    ' TDM--next parameters that related to filter ,buffer size and tuning full set only
    ' tO Calculate Filters were changed .Filter min and Max should be calculated again


    '*********************Graphics Win.Widgets: end*********************

#Region "All ToolTips"
	''' <summary>
	''' Created by field initialisers, so both ToolTips exist before InitializeComponent runs; they
	''' are made without a container, so they are not part of components.
	''' </summary>
	Dim toolTip1 As New ToolTip()
	Dim toolTip_Big As New ToolTip()
#End Region

    '*********************TAB 1.PARAMETERS READ AND SAVING START******************  

    Dim Save_all_parameters_Flag As Boolean = False
    ''' <summary>
    ''' Both save flags start False.
    ''' </summary>
    Dim Save_all_parameters_Flag2 As Boolean = False

    '*********************TAB 1.PARAMETERS READ AND SAVING END******************  
    '*********************TAB 5. FROM REJECT : From reject tab Start******************
    Dim iOverTimeBeforeOutputOn_Max As Integer = 100000
    ''' <summary>
    ''' Each output on/off timing pair allows 0 to 100000.
    ''' </summary>
    Dim iOverTimeBeforeOutputOn_min As Integer = 0

    Dim iOverTimeBeforeOutputOff_Max As Integer = 100000
    Dim iOverTimeBeforeOutputOff_min As Integer = 0

    Dim iUnderTimeBeforeOutputOn_Max As Integer = 100000
    Dim iUnderTimeBeforeOutputOn_min As Integer = 0

    Dim iUnderTimeBeforeOutputOff_Max As Integer = 100000
    Dim iUnderTimeBeforeOutputOff_min As Integer = 0

    ''' <summary>
    ''' The mode-after-reset bound admits only 0 or 1.
    ''' </summary>
    Dim iModeStartsByReSet_Max As Integer = 1
    Dim iModeStartsByReSet_Min As Integer = 0

    Dim iNormalWgtDelay_Max As Integer = 100000
    Dim iNormalWgtDelay_min As Integer = 0

    Dim iNormalWgtDuration_Max As Integer = 100000
    Dim iNormalWgtDuration_min As Integer = 0

    Dim fMaximumLoad_Max As Single = 150000
    Dim fMaximumLoad_min As Single = 1

    ''' <summary>
    ''' Same 0 to 150000 span as the f_Setpoint1 pair above, here under a second name.
    ''' </summary>
    Dim fSetpoint1_Max As Single = 150000
    Dim fSetpoint1_min As Single = 0

    Dim fTare_Max As Single = 150000
    Dim fTare_min As Single = 0

    Dim fSetpoint2_Max As Single = 150000
    Dim fSetpoint2_min As Single = 0

    Dim fSetpoint3_Max As Single = 150000
    Dim fSetpoint3_min As Single = 0

    ''' <summary>
    ''' Item count must be 1 to 200, and the fail limit 0.1 to 100.
    ''' </summary>
    Dim iVolumeItems_Max As Integer = 200
    Dim iVolumeItems_min As Integer = 1

    Dim fFailLimit_Max As Single = 100
    Dim fFailLimit_min As Single = 0.1

    Dim iSetpoint_Index_Max As Integer = 3
    Dim iSetpoint_Index_min As Integer = 1

    ''' <summary>
    ''' The min limit range (0 to 100) and the max limit range (100 to 999) meet at 100, so a min
    ''' limit never exceeds a max limit within bounds.
    ''' </summary>
    Dim fMinWgtLimit_P_Max As Single = 100
    Dim fMinWgtLimit_P_min As Single = 0

    Dim fMaxWgtLimit_P_Max As Single = 999
    Dim fMaxWgtLimit_P_min As Single = 100

    ''' <summary>
    ''' One or two rejects only.
    ''' </summary>
    Dim iOneOR_TwoRejects_Max As Integer = 2
    Dim iOneOR_TwoRejects_min As Integer = 1

    Dim fOnScaleTime_Max As Single = 1000
    Dim fOnScaleTime_min As Single = 0

    Dim fPreSensorIgnoreTime_Max As Single = 1000
    Dim fPreSensorIgnoreTime_min As Single = 0

    Dim fSensorTimeout_Max As Single = 100000
    ''' <summary>
    ''' The sensor timeout has a floor of 40, unlike the zero floors of the other two times.
    ''' </summary>
    Dim fSensorTimeout_min As Single = 40

    ''' <summary>
    ''' The correction factor is allowed within ±10% of 1.0, i.e. 0.9 to 1.1.
    ''' </summary>
    Dim fCorrectionFactor_Max As Single = 1.1
    Dim fCorrectionFactor_min As Single = 0.9

    Dim fSensitivity_Max As Single = 90
    Dim fSensitivity_min As Single = 1

    ''' <summary>
    ''' The buffer size range is 100 to 2500, separate from the f_BufferSize range of 1.0 to 20.0
    ''' above.
    ''' </summary>
    Dim fBufferSize_Max As Single = 2500
    Dim fBufferSize_min As Single = 100

    ''' <summary>
    ''' Sensor end delay range 50 to 65000.
    ''' </summary>
    Dim fSensorEndDelay_Max As Single = 65000
    Dim fSensorEndDelay_min As Single = 50

    ''' <summary>
    ''' A 0/1 range, so only two settings are valid.
    ''' </summary>
    Dim iShow_Reliability_Estimate_Max As Integer = 1
    Dim iShow_Reliability_Estimate_Min As Integer = 0
#End Region

End Class
