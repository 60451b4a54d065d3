' Holds the controls and working state of a Windows Forms window that sets up and watches a
' weighing board through tabbed parameter panels, weight and statistics labels, logging controls
' and a calibration panel. Board parameters mostly follow one scheme: an Integer cA constant gives
' the parameter number, a cW string is "W" plus that same number plus a carriage return, a cD
' string holds the default value as text, and a private field keeps the current value. Other
' parameters have paired R and W strings built the same way. Text constants supply the messages,
' tooltips and captions the window shows, and small groups of integer constants encode application
' status, library-file status and start modes. Every field here is per-instance, so values set
' while one tab is active are still there when another tab is used.
Partial Public Class FrmRALLELIA
    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Designer-managed controls: WithEvents lets handler methods attach to their events with a
    ''' Handles clause, and Friend makes them reachable from any code in the same assembly, not only
    ''' from this form.
    ''' </summary>
    Friend WithEvents LbLAverJacobAver As System.Windows.Forms.Label
    Friend WithEvents GrCurWeight As System.Windows.Forms.GroupBox
    Friend WithEvents LbLUnit As System.Windows.Forms.Label
    Friend WithEvents LbLStabilityComments As System.Windows.Forms.Label
    Friend WithEvents LbLStability As System.Windows.Forms.Label
    Friend WithEvents LbLWeight As System.Windows.Forms.Label
    Friend WithEvents GrCommunication As System.Windows.Forms.GroupBox
    Friend WithEvents ChkWithPC As System.Windows.Forms.CheckBox
    Friend WithEvents txtRS485address As System.Windows.Forms.TextBox
    Friend WithEvents GrPortName As System.Windows.Forms.GroupBox
    Friend WithEvents ChkGetResultsimmediately As System.Windows.Forms.CheckBox
    Friend WithEvents GrAutoZero As System.Windows.Forms.GroupBox
    Friend WithEvents chkAutoZeroAct As System.Windows.Forms.CheckBox
    Friend WithEvents txtAutoZero_TimeLimit As System.Windows.Forms.TextBox
    Friend WithEvents txtZeroMax As System.Windows.Forms.TextBox
    Friend WithEvents txtZeroMin As System.Windows.Forms.TextBox
    Friend WithEvents LbLUnit_AutoTare_TimeLimit As System.Windows.Forms.Label
    Friend WithEvents LbLUnit_TareMin As System.Windows.Forms.Label
    Friend WithEvents LbLUnit_TareMax As System.Windows.Forms.Label
    Friend WithEvents LbLZeroMax As System.Windows.Forms.Label
    Friend WithEvents LbLAutoTare_TimeLimit As System.Windows.Forms.Label
    Friend WithEvents LbLZeroMin As System.Windows.Forms.Label
    Friend WithEvents GrFiltering As System.Windows.Forms.GroupBox
    Friend WithEvents txtFilter1 As System.Windows.Forms.TextBox
    Friend WithEvents txtFilter2 As System.Windows.Forms.TextBox
    Friend WithEvents LbLDecimator As System.Windows.Forms.Label
    Friend WithEvents txtDecimator As System.Windows.Forms.TextBox
    Friend WithEvents clstPorts As System.Windows.Forms.CheckedListBox
    Friend WithEvents Cbx_Unit As System.Windows.Forms.ComboBox
    Friend WithEvents GrStatistics As System.Windows.Forms.GroupBox
    Friend WithEvents txtWgt_is_Lower As System.Windows.Forms.TextBox
    Friend WithEvents txtWgt_is_Upper As System.Windows.Forms.TextBox
    Friend WithEvents LbLWgt_is_Upper As System.Windows.Forms.Label
    Friend WithEvents LbLWgt_is_Lower As System.Windows.Forms.Label
    Friend WithEvents LbLWgt_is_Normal As System.Windows.Forms.Label
    ''' <summary>
    ''' ContextMenu and MenuItem are the older Windows Forms menu types; any handler for the item's
    ''' Click event must use the MenuItem type, not ToolStripMenuItem.
    ''' </summary>
    Friend WithEvents ContextMenuSelectAddress As System.Windows.Forms.ContextMenu
    Friend WithEvents CMenuItem1 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' The tab control that splits the window into the panels whose captions match the cTabName
    ''' constants declared lower down.
    ''' </summary>
    Friend WithEvents TbC_CHW_Parameters As System.Windows.Forms.TabControl
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents GrOutputsTiming As System.Windows.Forms.GroupBox
    Friend WithEvents RBTwoReject As System.Windows.Forms.RadioButton
    Friend WithEvents RBOneReject As System.Windows.Forms.RadioButton
    Friend WithEvents GrActiveSP As System.Windows.Forms.GroupBox
    Friend WithEvents RB_SP3_is_Active As System.Windows.Forms.RadioButton
    Friend WithEvents RB_SP2_is_Active As System.Windows.Forms.RadioButton
    Friend WithEvents RB_SP1_is_Active As System.Windows.Forms.RadioButton
    Friend WithEvents GrValidSetpointLimits As System.Windows.Forms.GroupBox
    Friend WithEvents GrValidLimitMax As System.Windows.Forms.GroupBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents GrValidLimitMin As System.Windows.Forms.GroupBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txtOnScaleTime As System.Windows.Forms.TextBox
    Friend WithEvents txtNormalWgtDuration As System.Windows.Forms.TextBox
    Friend WithEvents txtNormalWgtDelay As System.Windows.Forms.TextBox
    Friend WithEvents txtOverWgtDuration As System.Windows.Forms.TextBox
    Friend WithEvents txtOverWgtDelay As System.Windows.Forms.TextBox
    Friend WithEvents txtUnderWgtDuration As System.Windows.Forms.TextBox
    Friend WithEvents txtUnderWgtDelay As System.Windows.Forms.TextBox
    Friend WithEvents txtSP1 As System.Windows.Forms.TextBox
    Friend WithEvents txtSP2 As System.Windows.Forms.TextBox
    Friend WithEvents txtSP3 As System.Windows.Forms.TextBox
    Friend WithEvents GrOutputsTimingNormal As System.Windows.Forms.GroupBox
    Friend WithEvents GrOutputsTimingOver As System.Windows.Forms.GroupBox
    Friend WithEvents GrOutputsTimingUnder As System.Windows.Forms.GroupBox
    Friend WithEvents txtMaxWgtLimit_P As System.Windows.Forms.TextBox
    Friend WithEvents txtMinWgtLimit_P As System.Windows.Forms.TextBox
    Friend WithEvents LbLMinWgtLimitUnit As System.Windows.Forms.Label
    Friend WithEvents LbLMinWgtLimit_Kg As System.Windows.Forms.Label
    Friend WithEvents LbLMaxWgtLimit_Kg As System.Windows.Forms.Label
    Friend WithEvents LbLMaxWgtLimitUnit As System.Windows.Forms.Label
    Friend WithEvents LbLMaxAvYefimAver As System.Windows.Forms.Label
    Friend WithEvents LbLMaxKalmanAver As System.Windows.Forms.Label
    Friend WithEvents LbLNameStatAver As System.Windows.Forms.Label
    Friend WithEvents LbLMaxAvYefimCounter As System.Windows.Forms.Label
    Friend WithEvents LbLNameStatStdDev As System.Windows.Forms.Label
    Friend WithEvents LbLAverJacobCounter As System.Windows.Forms.Label
    Friend WithEvents LbLMaxKalmanCounter As System.Windows.Forms.Label
    Friend WithEvents LbLNameStatSuccess As System.Windows.Forms.Label
    Friend WithEvents LbLAverKalmanCounter As System.Windows.Forms.Label
    Friend WithEvents LbLDynamicWeight As System.Windows.Forms.Label
    Friend WithEvents LbLMaxAvYefimCap As System.Windows.Forms.Label
    ''' <summary>
    ''' ProgressBar values must stay between its Minimum and Maximum properties, or setting Value
    ''' throws an ArgumentOutOfRangeException.
    ''' </summary>
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents LbLAverJacobCap As System.Windows.Forms.Label
    Friend WithEvents txtBufferSize As System.Windows.Forms.TextBox
    Friend WithEvents LbLMaxKalmanCap As System.Windows.Forms.Label
    Friend WithEvents lblErrMessage As System.Windows.Forms.Label
    Friend WithEvents btnClearStatistics As System.Windows.Forms.Button
    Friend WithEvents txtStaticWeightCalib As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents LbLCorrectionFactorCalib As System.Windows.Forms.Label
    Friend WithEvents btnOKCorrectionFactor As System.Windows.Forms.Button
    Friend WithEvents btnStartStatistics As System.Windows.Forms.Button
    Friend WithEvents LbLAdvanced As System.Windows.Forms.Label
    Friend WithEvents LbLOverCounterName As System.Windows.Forms.Label
    Friend WithEvents LbLOverCounter As System.Windows.Forms.Label
    Friend WithEvents LbLUnderCounterName As System.Windows.Forms.Label
    Friend WithEvents LbLUnderCounter As System.Windows.Forms.Label
    Friend WithEvents GrAveraging As System.Windows.Forms.GroupBox
    Friend WithEvents GrLogToFile As System.Windows.Forms.GroupBox
    Friend WithEvents GrLogFileName As System.Windows.Forms.GroupBox
    Friend WithEvents txtLogFileName As System.Windows.Forms.TextBox
    Friend WithEvents TxtSensorPolarityIndex As System.Windows.Forms.TextBox
    Friend WithEvents LbLTotalCapLT_o As System.Windows.Forms.Label
    Friend WithEvents GrSensorPolarity As System.Windows.Forms.GroupBox
    Friend WithEvents LbLItemsTotalT_o As System.Windows.Forms.Label
    Friend WithEvents RBNormalyClose As System.Windows.Forms.RadioButton
    Friend WithEvents LbLItemsFailT_o As System.Windows.Forms.Label
    Friend WithEvents RBNormalyOpen As System.Windows.Forms.RadioButton
    Friend WithEvents LbLStaticWeightCalib As System.Windows.Forms.Label
    ''' <summary>
    ''' The only control here that is not from System.Windows.Forms; it comes from an external
    ''' widgets library, so its properties and events may differ from a normal Button.
    ''' </summary>
    Friend WithEvents btnStartLog As NineRays.Win.Widgets.MultimediaButton
    Friend WithEvents LbLFilter2 As System.Windows.Forms.Label
    Friend WithEvents LbLFailCapLT_o As System.Windows.Forms.Label
    Friend WithEvents LbLFilter1 As System.Windows.Forms.Label
    Friend WithEvents LbLFailLimit As System.Windows.Forms.Label
    Friend WithEvents GrCorrectionFactor As System.Windows.Forms.GroupBox
    Friend WithEvents LbLVolumeItems As System.Windows.Forms.Label
    Friend WithEvents GrScaleTiming As System.Windows.Forms.GroupBox
    Friend WithEvents LbLSensorTimeout As System.Windows.Forms.Label
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread. Its handlers can update the labels and
    ''' text boxes above directly, but a slow handler will freeze the window while it runs.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents GrNewCorrectionFactor As System.Windows.Forms.GroupBox
    Friend WithEvents GrLastSummaryLimits As System.Windows.Forms.GroupBox
    Friend WithEvents GrScaleTimingLastSumLimits As System.Windows.Forms.GroupBox
    Friend WithEvents ChkVirtualKeyBoard As System.Windows.Forms.CheckBox
    Friend WithEvents LbLAverKalmanAver As System.Windows.Forms.Label
    Friend WithEvents btnStopStatistics As System.Windows.Forms.Button
    Friend WithEvents LbLUnderWgtDelay As System.Windows.Forms.Label
    ''' <summary>
    ''' SaveFileDialog.ShowDialog returns DialogResult.OK only when the user confirms a file name;
    ''' on Cancel the FileName property must not be trusted.
    ''' </summary>
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents LbLUnderWgtDuration As System.Windows.Forms.Label
    Friend WithEvents txtWgt_is_Normal As System.Windows.Forms.TextBox
    Friend WithEvents LbLOverWgtDelay As System.Windows.Forms.Label
    Friend WithEvents LbLNormalWgtDuration As System.Windows.Forms.Label
    Friend WithEvents LbLOverWgtDuration As System.Windows.Forms.Label
    Friend WithEvents LbLNormalWgtDelay As System.Windows.Forms.Label

#End Region

#Region " Static Weight Calibration  "

    ''' <summary>
    ''' The lower and upper bounds and the current value for the static weight calibration, all held
    ''' as Single.
    ''' </summary>
    Private fStaticWeightCalib_Min As Single
    Private fStaticWeightCalib_Max As Single
    Private fStaticWeightCalib As Single

    ''' <summary>
    ''' Four distinct status codes for the library file, so one Integer result can say whether the
    ''' file is valid, invalid, absent or in use. The values must stay distinct, or two states could
    ''' not be told apart.
    ''' </summary>
    Private Const ciLibFileExists_And_Valid As Integer = 1
    Private Const ciLibFileExists_But_it_is_Not_Valid As Integer = 2
    Private Const ciLibFileDoesNotExists As Integer = 3
    Private Const ciLibFileExists_But_it_is_in_Use As Integer = 4

    Private Const csDefaultProductName As String = "Default_Product_Name"

    Private Const ciFlag_Min_Reject_EUSTD As Integer = 111 'Minimal result status register - System error - User error - Stability error - Timeout error - Discard it.

    ''' <summary>
    ''' Two dashes used as the library file name text when no valid library file applies.
    ''' </summary>
    Private Const csInvLibFile As String = "--"
    ''' <summary>
    ''' Begins with a backslash so it can be appended straight onto a base folder path without
    ''' adding a separator; for example, a base of "D:\App" plus this gives "D:\App\LIBRARY".
    ''' </summary>
    Private Const csCHW_Library_Dir_Name As String = "\LIBRARY"
    ''' <summary>
    ''' The library data file name and two text files, one named for the last library file and one
    ''' for the default.
    ''' </summary>
    Private Const csCHW_Library_File_Name As String = "Lib_File.Lbr"
    Private Const csCHW_Last_Library_File_Name As String = "Last_Lib_File.txt"
    Private Const csCHW_Default_Library_File_Name As String = "Default_Lib_File.txt"

#Region " Lbr "


#End Region

#Region " Brd "

#End Region

#Region " L "

    ''' <summary>
    ''' String holders for the mode-start-after-reset setting, the parameter set and the valid
    ''' weight limits.
    ''' </summary>
    Private sL_Mode_Start_After_BoardReset As String

    Private sL_CHW_Parameters As String
    Private sL_Weight_Valid_limits As String

#End Region

    ''' <summary>
    ''' User-facing message texts. csPercent_Of_Fail is Friend, so other code in the assembly can
    ''' show the same wording.
    ''' </summary>
    Private Const csInitial_WGT_is_OUT_AutoZero As String = "Initial weight is outside the Auto Zero limits."
    Friend Const csPercent_Of_Fail As String = "Percent of 'Fail' (out of range items) is more than the 'Fail Limit' parameter"


    ''' <summary>
    ''' Board correction factor held as Single.
    ''' </summary>
    Private fBoard_CorrectionFactor As Single  ' L 1000
    ''' <summary>
    ''' Integer switch for taking a new address into use.
    ''' </summary>
    Private iActivateNewAddress As Integer
    Private Const csBoard_parameter As String = "Board parameter: "
    Private Const csParameter_address As String = "Parameter address: "

    Private Const c_i7_Gain As Integer = 25 ' G7 * 25 

    ''' <summary>
    ''' Three separate slots for the material name (current, old and new), so one value can be
    ''' changed while the others keep theirs for comparison.
    ''' </summary>
    Private sCur_Material_Name As String
    Private sCur_Material_Name_old As String
    Private sCur_Material_Name_New As String

    Private Const csMaterial_Name_Def As String = "Product1"

    Private ValidLibName As String
    ''' <summary>
    ''' The doubled quote inside the literal yields a single " character in the message, and vbLf
    ''' &amp; vbCr put the list of forbidden characters on a new line.
    ''' </summary>
    Private Const csIvalidLibNameMassage As String = "A file name cannot contain any of the following characters: " & vbLf & vbCr & " /  \  " & """" & "  ,  >  <  |  :  *  ?"


    ''' <summary>
    ''' Command strings built as a letter R or W, a three-digit number and a carriage return
    ''' (Chr(13)). Each R/W pair shares the same number, so a pair always addresses the same item.
    ''' </summary>
    Public Const cR464_Material_name1_3 As String = "R464" & vbCr
    Public Const cW464_Material_name1_3 As String = "W464" & vbCr

    ''' <summary>
    ''' Same R/W pattern as the other material-name commands, with the number 465 and the suffix
    ''' name4_6.
    ''' </summary>
    Public Const cR465_Material_name4_6 As String = "R465" & vbCr
    Public Const cW465_Material_name4_6 As String = "W465" & vbCr


    ''' <summary>
    ''' Numbers 466 through 475 continue the R/W pattern one pair per number, each ending in vbCr
    ''' like the rest.
    ''' </summary>
    Public Const cR466_Material_name1_3 As String = "R466" & vbCr
    Public Const cW466_Material_name1_3 As String = "W466" & vbCr

    Public Const cR467_Material_name1_3 As String = "R467" & vbCr
    Public Const cW467_Material_name1_3 As String = "W467" & vbCr

    Public Const cR468_Material_name1_3 As String = "R468" & vbCr
    Public Const cW468_Material_name1_3 As String = "W468" & vbCr

    Public Const cR469_Material_name1_3 As String = "R469" & vbCr
    Public Const cW469_Material_name1_3 As String = "W469" & vbCr

    Public Const cR470_Material_name1_3 As String = "R470" & vbCr
    Public Const cW470_Material_name1_3 As String = "W470" & vbCr

    Public Const cR471_Material_name1_3 As String = "R471" & vbCr
    Public Const cW471_Material_name1_3 As String = "W471" & vbCr

    Public Const cR472_Material_name1_3 As String = "R472" & vbCr
    Public Const cW472_Material_name1_3 As String = "W472" & vbCr

    Public Const cR473_Material_name1_3 As String = "R473" & vbCr
    Public Const cW473_Material_name1_3 As String = "W473" & vbCr

    Public Const cR474_Material_name1_3 As String = "R474" & vbCr
    Public Const cW474_Material_name1_3 As String = "W474" & vbCr

    Public Const cR475_Material_name1_3 As String = "R475" & vbCr
    Public Const cW475_Material_name1_3 As String = "W475" & vbCr

#End Region

#Region "Bouds Droped from Form    \/"
    'Define variables

    Private sCommand_n_Result As String
    ''' <summary>
    ''' Integer and String slots for a command and its result, plus a command-and-file-name string.
    ''' </summary>
    Private iCommand_n_Result As Integer
    Private Cmd_n_FName As String

    ''' <summary>
    ''' Boolean stop request for the log file, the time of the last weight, and the main history
    ''' graph file path.
    ''' </summary>
    Private Flag_Stop_Operate_Log_File As Boolean
    Private LastWgtDateTime As DateTime
    Private MainHistoryGraphFile As String
#End Region

    Private sCurWgt As String

    Private Const GrSetpoints_Text As String = "Setpoints defined by Inputs3,"

    ''' <summary>
    ''' The underscore continues the statement onto the next line, so both parts join into one
    ''' tooltip text with a line break between them.
    ''' </summary>
    Private Const csStopOperateTooltip As String = "'Stop' is not enabled while logging." & vbLf & vbCr & _
            "Click 'Stop Log' in order to re-enable the 'Stop' button."

#Region " Graph 246, 88,330,248 "
    ''' <summary>
    ''' Graph placement for the two modes. Check uses top 166 with height 170 and Catch uses top 88
    ''' with height 248, so both end at the same bottom edge: 166 + 170 = 336 and 88 + 248 = 336.
    ''' </summary>
    Private Const GrGraph_Top_Check As Integer = 166
    Private Const GrGraph_Height_Check As Integer = 170

    Private Const GrGraph_Top_Catch As Integer = 88
    Private Const GrGraph_Height_Catch As Integer = 248
#End Region

    ''' <summary>
    ''' Three caption variants for the start-on-reset option, one for each weighing mode.
    ''' </summary>
    Private Const csCXX_WeigherModeStartsAutomatically As String = "Weigher-mode starts automatically upon card reset"
    Private Const csCheckModeStartsAutomatically As String = "CheckWeigher-mode starts automatically upon card reset"
    Private Const csCatchModeStartsAutomatically As String = "CatchWeigher-mode starts automatically upon card reset"

    ''' <summary>
    ''' Index of the tab that was selected before the current one.
    ''' </summary>
    Private Prev_tab_index As Integer

    Private Const fZERO As Single = 0.0001
    Private Flag_Board_must_to_do_Reset As Boolean

    ''' <summary>
    ''' Two pairs of polarity descriptions: the first pair describes covering the sensor, the second
    ''' describes the exposed sensor, each with a normally-open and a normally-closed text.
    ''' </summary>
    Private Const csNormallyOpen As String = "Covering the sensor changes the input from LOW to HIGH"
    Private Const csNormallyClose As String = "Covering the sensor changes the input from HIGH to LOW"
    Private Const csNormallyOpenFreeSensor As String = "When the sensor is EXPOSED (not covered) the input is OFF"
    Private Const csNormallyCloseFreeSensor As String = "When the sensor is EXPOSED (not covered) the input is ON"

    ''' <summary>
    ''' Parameter 528 follows the standard scheme: the address 528, the write string "W528" plus a
    ''' carriage return, the default "1" as text, and the Integer field for the current value.
    ''' </summary>
    Private Const cASensorPolarityIndex As Integer = 528
    Private Const cWSensorPolarityIndex As String = "W528" & vbCr
    Private Const cDSensorPolarityIndex As String = "1"
    Private iSensorPolarityIndex As Integer

    ''' <summary>
    ''' Public, so other forms or modules can read and set the total count of RS485 addresses.
    ''' </summary>
    Public iTotalNumber_of_RS485_Adresses As Integer

    Private Const csCont As String = "Resume"
    Private Const csStop As String = "Suspend"

#Region " RS485_address "
    ''' <summary>
    ''' Current resolution as a format string, a decimal size, a Single value and an index.
    ''' </summary>
    Private gsCurResolutionFormat As String
    Private giResolutionDecSize As String
    Private gfCurResolution As Single
    Private giResolIndex As Integer

    ''' <summary>
    ''' Single threshold for the weight change used in the stability setting.
    ''' </summary>
    Private fStableDeltaWeight As Single

    ''' <summary>
    ''' Friend file name field that code elsewhere in the assembly can set.
    ''' </summary>
    Friend AutoFileName As String
#End Region

    ''' <summary>
    ''' Public folder suffix that starts with a backslash so it can be appended to a base path the
    ''' same way as csCHW_Library_Dir_Name.
    ''' </summary>
    Public Const cELRELIO_Readings As String = "\ELRELIO_Readings"
    Private LastPath As String
    Private sLOG_Dir As String

    ''' <summary>
    ''' End time of the training period, the Start Log and Stop Log captions, and a color for the
    ''' log button.
    ''' </summary>
    Private DT_TrainEnd As DateTime
    Private Const csStartLog As String = "Start Log"
    Private Const csStopLog As String = "Stop Log"
    Private btnStartLog_StopFaceColor As System.Drawing.Color

    ''' <summary>
    ''' An array declared with empty parentheses is Nothing until ReDim or an assignment gives it
    ''' storage, so indexing it before that throws a NullReferenceException.
    ''' </summary>
    Private LogArr_Wgt() As Single
    Private LogArrIndex As Integer
    ''' <summary>
    ''' Log bookkeeping: the first-index marker, the start and stop times, and the total, pass,
    ''' under and over counters as Integers.
    ''' </summary>
    Private LogArrFirstIndex As Integer
    Private LogFL_N As Integer
    Private LogStartDateTime As DateTime
    Private LogStop_DateTime As DateTime
    Private LogTotal_counter As Integer
    Private Log_Pass_counter As Integer
    Private LogUnder_counter As Integer
    Private Log_Over_counter As Integer

    Private Const csClickStopOperate As String = "First you should click 'Stop' in Operate Tab"
    Private Const csClickStartOperate As String = "First you should click 'Start' in Operate Tab"

    ''' <summary>
    ''' Single-precision statistics. Single keeps about seven significant digits, so long running
    ''' sums such as the Sum2 fields lose precision as they grow large.
    ''' </summary>
    Private iFL_St As Integer
    Private fStdDevResult As Single
    Private fAverageResult As Single
    Private OKCorrectionFactor_Flag2 As Boolean

    Private fMaxAvYefim As Single
    Private fAverJacob As Single
    Private fMaxAvYefimAver As Single
    Private fAverJacobAver As Single
    Private fMaxAvYefimSum2 As Single
    Private fAverJacobSum2 As Single
    ''' <summary>
    ''' Separate Integer counters for the statistics passes.
    ''' </summary>
    Private iCounterStatmath As Integer
    Private iCounterStatmath2 As Integer

    Private iCounterStatmathF As Integer
    ''' <summary>
    ''' Per-item statistic arrays; like LogArr_Wgt they are Nothing until allocated, and their
    ''' lengths must be kept in step if they are indexed together.
    ''' </summary>
    Private fMaxAvYefimArr() As Single
    Private fAverJacobArr() As Single
    Private fAverJacobArr2() As Single
    Private fMinAvArr() As Single
    Private fMaxKalmanArr() As Single
    Private fAverKalmanArr() As Single
    ''' <summary>
    ''' Over and under counters in three sets: a plain set, a second set and an F set.
    ''' </summary>
    Private iOverCounter As Integer
    Private iUnderCounter As Integer
    Private iOverCounter2 As Integer
    Private iUnderCounter2 As Integer
    Private iOverCounterF As Integer
    Private iUnderCounterF As Integer

    Private SelectedTab_Text As String

    ''' <summary>
    ''' Status codes grouped in hundreds: 100 Operate, 200 Operate parameters, 300 General, 400
    ''' Advanced. The units digit marks start (1) or stop (2), so integer division by 100 maps 401
    ''' and 402 to 4, the same group as 400.
    ''' </summary>
    Private iCurrApplStatus As Integer
    Private Const ciApplStatusOperate As Integer = 100
    Private Const ciApplStatusOperateStart As Integer = 101
    Private Const ciApplStatusOperateStop As Integer = 102
    Private Const ciApplStatusOperateParam As Integer = 200
    Private Const ciApplStatusGeneral As Integer = 300
    Private Const ciApplStatusAdvanced As Integer = 400
    Private Const ciApplStatusAdvanced_Start As Integer = 401
    Private Const ciApplStatusAdvanced_Stop As Integer = 402
    ''' <summary>
    ''' Message text that directs the user to the Advanced tab's Save or Stop Statistics buttons
    ''' first.
    ''' </summary>
    Private Const csErrMessageClickAdvanced_Stop As String = "First click 'Save' or 'Stop Statistics' in Tab Advanced"

    ''' <summary>
    ''' Filter thresholds held as Single despite the i prefix, so assigning a fraction keeps it
    ''' instead of rounding.
    ''' </summary>
    Private iMaxDeltaWeightFilter As Single
    Private iZeroWeightFilter As Single

    ''' <summary>
    ''' Integer error code for the CHW unit.
    ''' </summary>
    Private iCHW_ErrorCode As Integer

    ''' <summary>
    ''' Weight history array with youngest and oldest index fields kept beside it.
    ''' </summary>
    Private fHistoryWeight() As Single
    Private iYoungest_index As Integer
    Private iOldest_index As Integer

    Private sCurrentTabName As String
    ''' <summary>
    ''' Three setpoint-change states: 0 not changed, 1 changed and 2 back color changed.
    ''' iSP_Changed_StartTime holds an Integer time value alongside them.
    ''' </summary>
    Private iSP_Changed_StartTime As Integer
    Private Const ciSP_Not_Changed As Integer = 0
    Private Const ciSP_Changed As Integer = 1
    Private Const ciSPBackColor_Changed As Integer = 2

    ''' <summary>
    ''' Literal tab captions. String comparison in Visual Basic defaults to binary, so matching them
    ''' against a tab's Text depends on exact case and on the space in "Operator Parameters".
    ''' </summary>
    Private Const cTabNameOperate As String = "Operate"
    Private Const cTabNameGeneral As String = "General"
    Private Const cTabNameOperatorParameters As String = "Operator Parameters"
    Private Const cTabNameAdvanced As String = "Advanced"

    Private Const csCurrentSetpoint As String = "Setpoint [SP"
    Private Const csStartOperate As String = "Start"
    Private Const csStopOperate As String = "Stop"
    Private iMaxItemsLast As Integer
    Private iMaxItemsLastGraph As Integer
    ''' <summary>
    ''' Fixed count of 50 items for the graph; iMaxItemsLastGraph above is the variable counterpart.
    ''' </summary>
    Private Const ci_MaxItemsLastGraph As Integer = 50
    Private DLED_CurWgt_StartTime As Integer

    ''' <summary>
    ''' Current setpoint value and the setpoint index seen before the latest one.
    ''' </summary>
    Private fSet_Point_Curr As Single
    Private iSet_Point_Index_Prev As Integer

    ''' <summary>
    ''' Lower and upper weight limits expressed in kilograms, kept next to the percentage limits
    ''' fMinWgtLimit_P and fMaxWgtLimit_P.
    ''' </summary>
    Private fMinWgtLimit_Kg As Single
    Private fMaxWgtLimit_Kg As Single

    ''' <summary>
    ''' Graph scaling values for the vertical range and height, with iTop and iHeight as Integer
    ''' pixel positions.
    ''' </summary>
    Private fGraph_DeltaH As Single
    Private fGraph_MinWgt As Single
    Private fGraph_MinMax As Single
    Private fGraph_Height As Single
    Private iTop As Integer
    Private iHeight As Integer
    Private fDH As Single
    Private fHImax As Single
    Private fLOmin As Single

    ''' <summary>
    ''' Integer part and fraction of the weight, each held as Single.
    ''' </summary>
    Private fWgt_int As Single
    Private fWgt_Frac As Single

    ''' <summary>
    ''' Window size of 200 for the external weight filter, with youngest and oldest indices and the
    ''' current and previous sums.
    ''' </summary>
    Private Const ciExternFilterWgtSize As Integer = 200
    Private iExtFTR_WGT_yungest_index As Integer
    Private iExtFTR_WGT_oldest_index As Integer
    Private fExtFTR_WGT_SUM As Single
    Private fExtFTR_WGT_PrevSUM As Single

    Private iG As Integer
    ''' <summary>
    ''' A dynamic String array that is Nothing until allocated, like the other arrays here.
    ''' </summary>
    Private Glob_sR4Graph() As String
    Private Last_SummeryCounter As Integer

    ''' <summary>
    ''' Fixed limit of 2000 for the static weight time.
    ''' </summary>
    Private Const iLimitStaticWeightTime As Integer = 2000

    Private iCounterSumStaticWeight As Integer

    ''' <summary>
    ''' Run flags for the two statistics tests and for operation.
    ''' </summary>
    Private RunStatistics_Test_Flag As Boolean


    Private RunOperate_Flag As Boolean

    Private RunStatistics_Test2_Flag As Boolean

    ''' <summary>
    ''' Boolean marking a manually entered static weight.
    ''' </summary>
    Private ManualStaticWeight_flag As Boolean

    ''' <summary>
    ''' Width of one graph item as Single and the total graph width as Integer pixels.
    ''' </summary>
    Private fGraphItemWidth As Single
    Private iGraphTotalWidth As Integer
    ''' <summary>
    ''' Flags and a start time for the CHW sisma feature, with a fixed time limit of 10000 and a
    ''' text field.
    ''' </summary>
    Private ChW_sisma_CTRL_AND_SHIFT As Boolean
    Private ChW_sisma_Exist_Flag As Boolean

    Private ChW_sisma_Flag As Boolean
    Private ChW_sismaStartTime As Integer
    Private Const ciChW_sismaLimitTime As Integer = 10000
    Private ChW_sismatext As String
    ''' <summary>
    ''' Parameter 555 in the standard address, write string and default scheme; the default is "0".
    ''' </summary>
    Private Const cAChW_Sisma As Integer = 555
    Private Const cWChW_Sisma As String = "W555" & vbCr
    Private Const cDChW_Sisma As String = "0"
    Private Const csChW_Sisma As String = "130658" ' "performing test"

    ''' <summary>
    ''' The current CHW sisma value with its lower and upper bounds.
    ''' </summary>
    Private ChW_Sisma As Integer
    Private ChW_Sisma_min As Integer
    Private ChW_Sisma_max As Integer

    ''' <summary>
    ''' Each UnRe field has the same type as the value it stands for: String for text-box values and
    ''' Boolean for two-state options, so it can be compared against the control's value with a
    ''' plain equality test.
    ''' </summary>
    Private UnReFilter1 As String
    Private UnReFilter2 As String
    Private UnReDecimator As String
    Private UnReAutoZeroMax As String
    Private UnReAutoZeroMin As String

    Private UnReRS485address As String
    Private UnReAutoZero_TimeLimit As String
    Private UnReGetResultsimmediately As Boolean
    Private UnReModeStartsByReset As Boolean
    Private UnReChkRS485address As Boolean

    ''' <summary>
    ''' Setpoints, limits, timeouts and buffer size as text, next to the two-state filling and
    ''' option choices.
    ''' </summary>
    Private UnReSetpoint1 As String
    Private UnReSetpoint2 As String
    Private UnReSetpoint3 As String
    Private UnReSlowSpeedAmount As String
    Private UnReDeltaTime_ms As String
    Private UnReHiLimit As String
    Private UnReLoLimit As String
    Private UnReStartFromNumber As String
    Private UnReTareHiLimit As String
    Private UnReTareLoLimit As String
    Private UnReBufferSize As String
    Private UnReStabilizationTimeout As String
    Private UnReFill_Timeout As String
    Private UnReWeightInterval As String
    Private UnReWim_Timeout As String
    Private UnReWithPC As String
    Private UnReAutoZeroAct As String
    Private UnRe_OptFillingBy_1 As Boolean
    Private UnRe_OptFillingBy_2 As Boolean
    Private UnRe_Option1_1 As Boolean
    Private UnRe_Option1_2 As Boolean
    Private UnReSetPointIndex As String
    Private UnReAutoCorrection As Boolean
    Private UnReAutoTare As Boolean
    Private UnReLazyFillingActive As Boolean

    'take nom of active filter
    Private Coll As Collection
    ''' <summary>
    ''' Font and saved label texts for the filter and decimator labels, plus a counter of saves to
    ''' the board.
    ''' </summary>
    Private Font_ChkmodeStartsByReSet As System.Drawing.Font
    Private SaveToBoardCounter As Integer
    Private LbLFilter1_Text As String
    Private LbLFilter2_Text As String
    Private lblDecimator_Text As String

    Private LbLFilter2D_Text As String
    Private lblDecimatorD_Text As String
    ''' <summary>
    ''' Tracks whether the mouse button is currently down: True on press and False on release.
    ''' </summary>
    Private MouseDown_True__Up_False_Flag As Boolean
    Private Control_B As Boolean

    Private Const Show_frequency As Integer = 5   '10 Hz
    ''' <summary>
    ''' Card version as a Single, an Integer form of it and the version string.
    ''' </summary>
    Private fCard_version As Single
    Private iCard_version1000 As Integer

    Private Const ciMinValidCardVersion As Integer = 5200 'Modified on oct. 18, 2004 from 5400 to 5200

    Private contr As System.Windows.Forms.Control
    Private fResponse As Single
    Private Timer_counter As Integer

    Private Cursor_X As Integer
    Private Cursor_Y As Integer
    Private Cursor_Xb As Integer
    Private Cursor_Yb As Integer
    Private User_Clicked_on_Form_Flag As Boolean ' If True (User clicked in Left Upper Corner) then
    'The functions called by the Timer will be ignored. Bug fixed from 3.86
    Private Save_Board_Flag As Boolean
    Private Data1_are_changed_Flag As Boolean
    Private Data2_are_changed_Flag As Boolean
    Private DataD_are_changed_Flag As Boolean
    Private Data_are_changed_Flag As Boolean
    Private Stability_Flag As Boolean

    Private iFilter1 As Integer
    Private iFilter2 As Integer
    Private iDecimator As Integer

    ''' <summary>
    ''' Inclusive ranges used by the filter inputs: the decimator runs from 1 to 1000 with default
    ''' 100, and the filters run from 2 to 256 with default 100, so both defaults fall inside their
    ''' ranges.
    ''' </summary>
    Private Const ciDecimatorMin As Integer = 1
    Private Const ciDecimatorMax As Integer = 1000

    Private Const ciDecimator_default As Integer = 100
    Private Const ciFilter_Min As Integer = 2
    Private Const ciFilter_Max As Integer = 256

    Private Const ciFilter_default As Integer = 100

    ''' <summary>
    ''' Integer codes for how a measurement starts and ends; a value read from the board must match
    ''' one of these to select a mode.
    ''' </summary>
    Private Const Start_by_PC_only As Integer = 0
    Private Const StartEnd_by_Input1_on_off As Integer = 1
    Private Const Start_by_Input1_on__End_By_input2_on As Integer = 3
    Private Const SendResultImmediatelly As Integer = 4

    ''' <summary>
    ''' Byte holds only 0 to 255, so a radio-button index above 255 would overflow when assigned.
    ''' </summary>
    Private PrevRadioButtonIndex As Byte
    Private CurrRadioButtonIndex As Byte

    ''' <summary>
    ''' Long is 64-bit in Visual Basic .NET, so it can hold raw converter counts beyond the Integer
    ''' range.
    ''' </summary>
    Private Cur_A2D As Long

    Private sCard_version As String

    ''' <summary>
    ''' Detected driver name and the number of detected devices.
    ''' </summary>
    Private Detected_Driver As String

    Private NumDevs As Integer

    ' Hyper Term Variables:

    Private Const cNewBaudRate_WarningLeft As String = "Are you sure you want to change the Baud Rate to"
    Private Const cNewBaudRate_WarningRight As String = vbCr & "(this will cause a card reset)?"

    Private iNewBaudRate As Integer

    ''' <summary>
    ''' RS485 address parameter 301 in the standard address, write string and default scheme; the
    ''' default is "0".
    ''' </summary>
    Private Const cA_RS485_address As Integer = 301
    Private Const cW_RS485_address As String = "W301" & vbCr
    Private Const cD_RS485_address As String = "0"
    Private i_RS485_address As Integer

    Private Filling_By As Integer
    ''' <summary>
    ''' Two values for the Filling_By field above: 1 for weight and 2 for time.
    ''' </summary>
    Private Const Filling_By_Weight As Integer = 1
    Private Const Filling_By_Time As Integer = 2
    Private Setpoint_toolTip_Flag As Boolean

    ''' <summary>
    ''' Public fields, so other forms or modules can read and set these values directly. All are
    ''' Single apart from the Integer options at the end.
    ''' </summary>
    Public f_BufferSize As Single
    Public f_Setpoint1 As Single
    Public f_Setpoint2 As Single
    Public f_Setpoint3 As Single
    Public i_Setpoint_Index As Single
    Public f_SlowSpeedAmount As Single
    Public f_StartFromNumber As Single
    Public f_TareHiLimit As Single
    Public f_TareLoLimit As Single
    Public f_DeltaTime As Single
    Public f_StabilizationTimeout As Single
    Public f_Limit_in_procent As Single
    Public f_WeightInterval As Single
    Public f_Fill_Timeout As Single
    Private f_Fill_Timeout_sec As Single
    Public i_AutoTareAct_Fill As Integer
    Private txt_AutoTareAct_Fill As Integer
    Public i_LazyAct_Fill As Integer
    Private txt_LazyTareAct_Fill As Integer
    Public i_AutoCorrection As Integer
    Private txt_AutoCorrection As Integer

    Private f_Threshold As Single
    Private f_ScaleWidth As Single
    Private i_Wim_Timeout As Integer
    Private f_WIM_KOEF As Single

    Private i_SpeedFilter As Integer
    Private i_ZeroFilter As Integer
    Private f_MaxSpeed As Single
    Private i_WIM_WITH_PC_D As Integer
    Private i_WIM_PARAM40_D As Integer

    Private i_AutoTareAct As Integer
    Private txt_AutoTareAct As Integer
    ''' <summary>
    ''' Parameters 1047 to 1050 are consecutive. Only 1047 has an R string, but all four have W
    ''' strings. The defaults give an auto-zero band from -10 to 15, a width of 25 units, and a time
    ''' of 4.
    ''' </summary>
    Public Const cR_WIM_AUTOZERO_WGT_ACT_N As String = "R1047" & vbCr
    Public Const cD_WIM_AUTOZERO_WGT_ACT_N As String = "1"
    Public Const cA_WIM_AUTOZERO_WGT_LO_N As Integer = 1048
    Public Const cD_WIM_AUTOZERO_WGT_LO_N As String = "-10"
    Public Const cA_WIM_AUTOZERO_WGT_UP_N As Integer = 1049
    Public Const cD_WIM_AUTOZERO_WGT_UP_N As String = "15"
    Public Const cA_WIM_AUTOZERO_TIME_SEC_N As Integer = 1050 'sec
    Public Const cD_WIM_AUTOZERO_TIME_N As String = "4"

    Public Const cW_WIM_AUTOZERO_WGT_ACT_N As String = "W1047" & vbCr
    Public Const cW_WIM_AUTOZERO_WGT_LO_N As String = "W1048" & vbCr
    Public Const cW_WIM_AUTOZERO_WGT_UP_N As String = "W1049" & vbCr
    Public Const cW_WIM_AUTOZERO_TIME_SEC_N As String = "W1050" & vbCr

    Private i_AutoZero_TimeLimit As Integer
    Private i_AutoZeroAct As Integer
    Private txt_AutoZeroAct As Integer
    Private f_AutoZeroMin As Single
    Private f_AutoZeroMax As Single

    ''' <summary>
    ''' Three parameters, 1071 to 1073, each with R, W and default strings. The default input
    ''' threshold of 350 is 100 above the default output threshold of 250.
    ''' </summary>
    Private Const cR_CowThreshold_In As String = "R1071" & vbCr
    Private Const cW_CowThreshold_In As String = "W1071" & vbCr
    Private Const cD_CowThreshold_In As String = "350"
    Private Const cR_CowThreshold_Out As String = "R1072" & vbCr
    Private Const cW_CowThreshold_Out As String = "W1072" & vbCr
    Private Const cD_CowThreshold_Out As String = "250"
    Private Const cR_CowSamplingRate As String = "R1073" & vbCr
    Private Const cW_CowSamplingRate As String = "W1073" & vbCr
    Private Const cD_CowSamplingRate As String = "50"

    Private f_CowThreshold_In As Single
    Private f_CowThreshold_Out As Single
    Private f_CowSamplingRate As Single
    Private f_CowModeStartsByReset As Single

    ''' <summary>
    ''' The txt_ and i_ pairs keep two Integer forms of the same setting, one on each side of a
    ''' comparison.
    ''' </summary>
    Private txt_With_PC As Integer
    Private i_With_PC As Integer
    Private txt_Acttivate_Auto_Tare As Integer
    Private i_Acttivate_Auto_Tare As Integer
    Private i_mo As Integer
    Private txt_mo As Integer
    Private txt_CowStartByReSet As Integer
    Private i_CowStartByReSet As Integer
    Private txt_RS485_address As Integer
    Private i_RS485_address1 As Integer
    Private txt_RS485_address1 As Integer
    ''' <summary>
    ''' Frequency_A_O_ms is Public, so code outside this form can read it.
    ''' </summary>
    Private Frequency_Start As Integer
    Public Frequency_A_O_ms As Integer
    Private NewResolution_Index As Integer

    ''' <summary>
    ''' Read string for parameter 1111, with lower and upper weight limits as Single.
    ''' </summary>
    Private Const cR_With_Optic_Sensor As String = "R1111" & vbCr
    Private Wgt_Lo_Limit As Single
    Private Wgt_Hi_Limit As Single


    ''' <summary>
    ''' Captions for starting and ending CW.
    ''' </summary>
    Private Const cStart_CW As String = "Start CW"
    Private Const cEnd_CW As String = "End CW"

    Private Const ciReadAfterSave_Max As Integer = 5000   ' was 2999

    ''' <summary>
    ''' Three P-flag values, 0, 1 and 2, for the no-flag, key and W cases.
    ''' </summary>
    Private Const P_Flag_No As Integer = 0
    Private Const P_Flag_P_Key As Integer = 1
    Private Const P_Flag_P_W As Integer = 2

    ''' <summary>
    ''' Saved text of the next-label caption.
    ''' </summary>
    Private PrevLbLNext_Text As String

    Private Const csResume As String = "Resume"
    Private Const csSuspend As String = "Suspend"
    ''' <summary>
    ''' Messages for handing the board over to another application and taking it back, shown with
    ''' the Suspend and Resume captions. Port_Stop_Flag and Port_Cont_Flag record which of the two
    ''' was requested.
    ''' </summary>
    Private Const csBoard_isBuzy_by_another_Application As String = "Probably the board is busy by another application."
    Private Const csClick_Stop_to_run_other_appl As String = "Click 'Suspend' to run another application using the ELRELIO-WIM board."
    Private Const csClick_Cont_to_reconnect_this_appl As String = "Click 'Resume' to reconnect this application to the board." & vbCr & _
        "Be sure that the board is not busy by another application!"
    Private Port_Stop_Flag As Boolean
    Private Port_Cont_Flag As Boolean

    ''' <summary>
    ''' Three separate start times for the visibility of the LbLWork2 label.
    ''' </summary>
    Private LbLWork2_is_Visible_Start_time As Integer
    Private LbLWork2_is_Visible_Start_time1 As Integer
    Private LbLWork2_is_Visible_Start_time2 As Integer
    ''' <summary>
    ''' Selector values: 0 for a strict less-than comparison and 1 for less-than-or-equal.
    ''' </summary>
    Private Const cLess As Integer = 0
    Private Const cLess_and_EQ As Integer = 1

    ''' <summary>
    ''' Boolean flags for the WIM parameter group, A2D weight, weight and form activation end, with
    ''' the previous weight text kept in oldtxtWeigh.
    ''' </summary>
    Private GrWim_Parameters_Flag As Boolean
    Private oldtxtWeigh As String

    Private A2D_WGT_Flag As Boolean
    Private WGT_Flag As Boolean
    Private Activated_form_End_Flag As Boolean
    Private Overflow_Flag As Boolean 'RW464 ValE = 2
    Private Overflow_Zero_Flag As Boolean 'RW464  ValE = B
    Private Overflow_Sample_Weight_Flag As Boolean 'RW464    ValE = B

    ''' <summary>
    ''' Captions shown for overflow and underflow.
    ''' </summary>
    Private Const csOverflow As String = "Overflow"
    Private Const csUnderflow As String = "Underflow"
    ''' <summary>
    ''' Text last read from a get-text call, a progress bar value and the index of the active
    ''' setpoint.
    ''' </summary>
    Private TxtGetText_Text As String
    Private dPBval As Single
    Private iSP_Active_Index As Integer
    ''' <summary>
    ''' Output timing uses consecutive pairs of numbers: 513 and 514 for under, 515 and 516 for
    ''' normal, and 517 and 518 for over. The lower number of each pair is the time before the
    ''' output turns on and the higher number is the time before it turns off.
    ''' </summary>
    Private Const cAOverTimeBeforeOutputOn As Integer = 517
    Private Const cWOverTimeBeforeOutputOn As String = "W517" & vbCr
    Private Const cDOverTimeBeforeOutputOn As String = "3517"
    Private iOverTimeBeforeOutputOn As Integer

    Private Const cAOverTimeBeforeOutputOff As Integer = 518
    Private Const cWOverTimeBeforeOutputOff As String = "W518" & vbCr
    Private Const cDOverTimeBeforeOutputOff As String = "3518"
    Private iOverTimeBeforeOutputOff As Integer
    Private Const cAUnderTimeBeforeOutputOn As Integer = 513
    Private Const cWUnderTimeBeforeOutputOn As String = "W513" & vbCr
    Private Const cDUnderTimeBeforeOutputOn As String = "1513"
    Private iUnderTimeBeforeOutputOn As Integer

    Private Const cAUnderTimeBeforeOutputOff As Integer = 514
    Private Const cWUnderTimeBeforeOutputOff As String = "W514" & vbCr
    Private Const cDUnderTimeBeforeOutputOff As String = "1514"
    Private iUnderTimeBeforeOutputOff As Integer

    ''' <summary>
    ''' Parameter 1074 with a default of "1". Three Integer fields keep the board's value, the PC's
    ''' value and the value in use.
    ''' </summary>
    Private Const cA_modeStartsByReSet As Integer = 1074
    Private Const cW_modeStartsByReSet As String = "W1074" & vbCr
    Private Const cD_modeStartsByReSet As String = "1"
    Private iModeStartsByReSet_BRD As Integer
    Private iModeStartsByReSet_PC As Integer
    Private iModeStartsByReSet As Integer

    Private Const cANormalWgtDelay As Integer = 515
    Private Const cWNormalWgtDelay As String = "W515" & vbCr
    Private Const cDNormalWgtDelay As String = "2515"
    Private iNormalWgtDelay As Integer

    Private Const cANormalWgtDuration As Integer = 516
    Private Const cWNormalWgtDuration As String = "W516" & vbCr
    Private Const cDNormalWgtDuration As String = "2516"
    Private iNormalWgtDuration As Integer
    ''' <summary>
    ''' Parameter 4, maximum load, in the same scheme; its default text ends with vbCr like the W
    ''' strings.
    ''' </summary>
    Private Const cA4_MaximumLoad As Integer = 4
    Private Const cW4_MaximumLoad As String = "W4" & vbCr
    Private Const cD4_MaximumLoad As String = "150000" & vbCr
    ''' <summary>
    ''' Setpoints 1 to 3 use numbers 501 to 503, and the setpoint index uses 504 with default "1".
    ''' The setpoints themselves are kept as Single values.
    ''' </summary>
    Private Const cASetpoint1 As Integer = 501
    Private Const cWSetpoint1 As String = "W501" & vbCr
    Private Const cDSetpoint1 As String = "501"
    Private fSetpoint1 As Single

    ''' <summary>
    ''' Tare parameter 533 in the standard scheme, with its value held as Single.
    ''' </summary>
    Private Const cATare As Integer = 533
    Private Const cWTare As String = "W533" & vbCr
    Private Const cDTare As String = "533"
    Private fTare As Single

    Private Const cASetpoint2 As Integer = 502
    Private Const cWSetpoint2 As String = "W502" & vbCr
    Private Const cDSetpoint2 As String = "502"
    Private fSetpoint2 As Single
    Private Const cASetpoint3 As Integer = 503
    Private Const cWSetpoint3 As String = "W503" & vbCr
    Private Const cDSetpoint3 As String = "503"
    Private fSetpoint3 As Single
    ''' <summary>
    ''' Item volume (522, default 10) and fail limit (521, default 15). The fail limit is the value
    ''' named in the csPercent_Of_Fail message.
    ''' </summary>
    Private Const cAVolumeItems As Integer = 522
    Private Const cWVolumeItems As String = "W522" & vbCr
    Private Const cDVolumeItems As String = "10"
    Private iVolumeItems As Integer

    Private Const cAFailLimit As Integer = 521
    Private Const cWFailLimit As String = "W521" & vbCr
    Private Const cDFailLimit As String = "15"
    Private fFailLimit As Single

    Private Const cASetpoint_Index As Integer = 504
    Private Const cWSetpoint_Index As String = "W504" & vbCr
    Private Const cDSetpoint_Index As String = "1"

    Private iSetpoint_Index As Integer
    ''' <summary>
    ''' Lower and upper limits at 510 and 512, with defaults 80 and 120, which lie 20 below and 20
    ''' above 100.
    ''' </summary>
    Private Const cAMinWgtLimit_P As Integer = 510
    Private Const cWMinWgtLimit_P As String = "W510" & vbCr
    Private Const cDMinWgtLimit_P As String = "80"
    Private fMinWgtLimit_P As Single
    Private Const cAMaxWgtLimit_P As Integer = 512
    Private Const cWMaxWgtLimit_P As String = "W512" & vbCr
    Private Const cDMaxWgtLimit_P As String = "120"
    Private fMaxWgtLimit_P As Single

    ''' <summary>
    ''' Number of rejects, parameter 507, with a default of "2", matching the RBOneReject and
    ''' RBTwoReject choices.
    ''' </summary>
    Private Const cAOneOR_TwoRejects As Integer = 507
    Private Const cWOneOR_TwoRejects As String = "W507" & vbCr
    Private Const cDOneOR_TwoRejects As String = "2"
    Private iOneOR_TwoRejects As Integer

    ''' <summary>
    ''' Timing parameters: on-scale time 506, pre-sensor ignore time 526 and sensor timeout 524,
    ''' each held as Single.
    ''' </summary>
    Private Const cAOnScaleTime As Integer = 506
    Private Const cWOnScaleTime As String = "W506" & vbCr
    Private Const cDOnScaleTime As String = "80"
    Private fOnScaleTime As Single

    Private Const cAPreSensorIgnoreTime As Integer = 526
    Private Const cWPreSensorIgnoreTime As String = "W526" & vbCr
    Private Const cDPreSensorIgnoreTime As String = "0"
    Private fPreSensorIgnoreTime As Single

    Private Const cASensorTimeout As Integer = 524
    Private Const cWSensorTimeout As String = "W524" & vbCr
    Private Const cDSensorTimeout As String = "1524"
    Private fSensorTimeout As Single
    ''' <summary>
    ''' Correction factor 508; its default text "1.000" parses to a Single value of 1.
    ''' </summary>
    Private Const cACorrectionFactor As Integer = 508
    Private Const cWCorrectionFactor As String = "W508" & vbCr
    Private Const cDCorrectionFactor As String = "1.000"
    Private fCorrectionFactor As Single

    ''' <summary>
    ''' Sensitivity 505 (default 30), buffer size 523 (default 1000), sensor end delay 529 (default
    ''' 500) and reliability-estimate display 531 (default 0).
    ''' </summary>
    Private Const cASensitivity As Integer = 505
    Private Const cWSensitivity As String = "W505" & vbCr
    Private Const cDSensitivity As String = "30"
    Private fSensitivity As Single
    Private Const cABufferSize As Integer = 523
    Private Const cWBufferSize As String = "W523" & vbCr
    Private Const cDBufferSize As String = "1000"
    Private fBufferSize As Single
    Private Const cASensorEndDelay As Integer = 529
    Private Const cWSensorEndDelay As String = "W529" & vbCr
    Private Const cDSensorEndDelay As String = "500"
    Private fSensorEndDelay As Single
    Private Const cAShow_Reliability_Estimate As Integer = 531
    Private Const cWShow_Reliability_Estimate As String = "W531" & vbCr
    Private Const cDShow_Reliability_Estimate As String = "0"
    Private iShow_Reliability_Estimate As Integer
    ''' <summary>
    ''' The designer's container for non-visual components on this form; items added to it are
    ''' disposed together when the form is disposed.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

End Class
