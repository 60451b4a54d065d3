Option Strict Off
Option Explicit On

#Region " Windows Form Designer Control Definations "
Partial Class FrmRALLELIA
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.GrCurWeight = New System.Windows.Forms.GroupBox
        Me.DLED_CurWgt = New NineRays.Win.Widgets.DigitalLED
        Me.LbLUnit = New System.Windows.Forms.Label
        Me.LbLStabilityComments = New System.Windows.Forms.Label
        Me.LbLStability = New System.Windows.Forms.Label
        Me.LbLWeight = New System.Windows.Forms.Label
        Me.GrCommunication = New System.Windows.Forms.GroupBox
        Me.LbLRS485_address = New System.Windows.Forms.Label
        Me.ChkWithPC = New System.Windows.Forms.CheckBox
        Me.txtRS485address = New System.Windows.Forms.TextBox
        Me.GrBaudrate = New System.Windows.Forms.GroupBox
        Me.LbLBaudRate = New System.Windows.Forms.Label
        Me.GrPortName = New System.Windows.Forms.GroupBox
        Me.LbLShortPortName = New System.Windows.Forms.Label
        Me.ChkGetResultsimmediately = New System.Windows.Forms.CheckBox
        Me.GrAutoZero = New System.Windows.Forms.GroupBox
        Me.chkAutoZeroAct = New System.Windows.Forms.CheckBox
        Me.txtAutoZero_TimeLimit = New System.Windows.Forms.TextBox
        Me.txtZeroMax = New System.Windows.Forms.TextBox
        Me.txtZeroMin = New System.Windows.Forms.TextBox
        Me.LbLUnit_AutoTare_TimeLimit = New System.Windows.Forms.Label
        Me.LbLUnit_TareMin = New System.Windows.Forms.Label
        Me.LbLUnit_TareMax = New System.Windows.Forms.Label
        Me.LbLZeroMax = New System.Windows.Forms.Label
        Me.LbLAutoTare_TimeLimit = New System.Windows.Forms.Label
        Me.LbLZeroMin = New System.Windows.Forms.Label
        Me.btnSaveToBoard = New NineRays.Win.Widgets.MultimediaButton
        Me.GrFiltering = New System.Windows.Forms.GroupBox
        Me.LbLFilter1 = New System.Windows.Forms.Label
        Me.LbLFilter2 = New System.Windows.Forms.Label
        Me.txtFilter1 = New System.Windows.Forms.TextBox
        Me.txtFilter2 = New System.Windows.Forms.TextBox
        Me.LbLDecimator = New System.Windows.Forms.Label
        Me.txtDecimator = New System.Windows.Forms.TextBox
        Me.lblErrMessage = New System.Windows.Forms.Label
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.clstPorts = New System.Windows.Forms.CheckedListBox
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Cbx_Unit = New System.Windows.Forms.ComboBox
        Me.LED_CW_Wgt = New NineRays.Win.Widgets.DigitalLED
        Me.GrStatistics = New System.Windows.Forms.GroupBox
        Me.txtWgt_is_Lower = New System.Windows.Forms.TextBox
        Me.txtWgt_is_Upper = New System.Windows.Forms.TextBox
        Me.txtWgt_is_Normal = New System.Windows.Forms.TextBox
        Me.LbLWgt_is_Upper = New System.Windows.Forms.Label
        Me.LbLWgt_is_Lower = New System.Windows.Forms.Label
        Me.LbLWgt_is_Normal = New System.Windows.Forms.Label
        Me.ContextMenuSelectAddress = New System.Windows.Forms.ContextMenu
        Me.LbLResolutionCap = New System.Windows.Forms.Label
        Me.LbLResolution = New System.Windows.Forms.Label
        Me.TbC_CHW_Parameters = New System.Windows.Forms.TabControl
        Me.TabOperate = New System.Windows.Forms.TabPage
        Me.GrProductNameOperate = New System.Windows.Forms.GroupBox
        Me.LbLProductNameOperate = New System.Windows.Forms.Label
        Me.GrTotalWeight = New System.Windows.Forms.GroupBox
        Me.BtnClearTotalWeight = New System.Windows.Forms.Button
        Me.LbLTotalWeight = New System.Windows.Forms.Label
        Me.GrInputs = New System.Windows.Forms.GroupBox
        Me.LbLInput4 = New System.Windows.Forms.Label
        Me.LbLInput3 = New System.Windows.Forms.Label
        Me.LbLInput2 = New System.Windows.Forms.Label
        Me.LbLInput1 = New System.Windows.Forms.Label
        Me.LbLFail_Value = New System.Windows.Forms.Label
        Me.LbLFailCounter = New System.Windows.Forms.Label
        Me.GrErrors = New System.Windows.Forms.GroupBox
        Me.LbLErrorCode = New System.Windows.Forms.Label
        Me.btnErrorClear = New NineRays.Win.Widgets.MultimediaButton
        Me.GrTotalSummery = New System.Windows.Forms.GroupBox
        Me.LbLTotalCapLT = New System.Windows.Forms.Label
        Me.LbLAverageTotalT = New System.Windows.Forms.Label
        Me.LbLPcentTotalT = New System.Windows.Forms.Label
        Me.LbLItemsTotalT = New System.Windows.Forms.Label
        Me.LbLUnderCapLT = New System.Windows.Forms.Label
        Me.LbLAverageUnderT = New System.Windows.Forms.Label
        Me.LbLPcentUnderT = New System.Windows.Forms.Label
        Me.LbLItemsUnderT = New System.Windows.Forms.Label
        Me.LbLOverCapLT = New System.Windows.Forms.Label
        Me.LbLAverageOverT = New System.Windows.Forms.Label
        Me.LbLPcentOverT = New System.Windows.Forms.Label
        Me.LbLItemsOverT = New System.Windows.Forms.Label
        Me.LbLFailCapLT = New System.Windows.Forms.Label
        Me.LbLAverageFailT = New System.Windows.Forms.Label
        Me.LbLPcentFailT = New System.Windows.Forms.Label
        Me.LbLItemsFailT = New System.Windows.Forms.Label
        Me.LbLPassCapLT = New System.Windows.Forms.Label
        Me.LbLAveragePassT = New System.Windows.Forms.Label
        Me.LbLPcentPassT = New System.Windows.Forms.Label
        Me.LbLItemsPassT = New System.Windows.Forms.Label
        Me.LbLAverageCapU = New System.Windows.Forms.Label
        Me.LbLPcentCapU = New System.Windows.Forms.Label
        Me.LbLItemsCapU = New System.Windows.Forms.Label
        Me.btnClearTotalSummery = New System.Windows.Forms.Button
        Me.GrGraph = New System.Windows.Forms.GroupBox
        Me.LbLGraphXscale = New System.Windows.Forms.Label
        Me.LbLGraphHI_Limit = New System.Windows.Forms.Label
        Me.LbLGraphSP_Value = New System.Windows.Forms.Label
        Me.LbLGraphLO_Limit = New System.Windows.Forms.Label
        Me.LbLGraphLo = New System.Windows.Forms.Label
        Me.LbLGraphHI = New System.Windows.Forms.Label
        Me.LevelBar1 = New NineRays.Win.Widgets.LevelBar
        Me.LbLGraphSP = New System.Windows.Forms.Label
        Me.GrOutputs = New System.Windows.Forms.GroupBox
        Me.LbLOutput4 = New System.Windows.Forms.Label
        Me.LbLOutput3 = New System.Windows.Forms.Label
        Me.LbLOutput2 = New System.Windows.Forms.Label
        Me.LbLOutput1 = New System.Windows.Forms.Label
        Me.GrLastSummery = New System.Windows.Forms.GroupBox
        Me.LbLLastCapLLast = New System.Windows.Forms.Label
        Me.LbLAverageLastLast = New System.Windows.Forms.Label
        Me.LbLPcentLastLast = New System.Windows.Forms.Label
        Me.LbLItemsTotalLast = New System.Windows.Forms.Label
        Me.LbLUnderCapLLast = New System.Windows.Forms.Label
        Me.LbLAverageUnderLast = New System.Windows.Forms.Label
        Me.LbLPcentUnderLast = New System.Windows.Forms.Label
        Me.LbLItemsUnderLast = New System.Windows.Forms.Label
        Me.LbLOverCapLLast = New System.Windows.Forms.Label
        Me.LbLAverageOverLast = New System.Windows.Forms.Label
        Me.LbLPcentOverLast = New System.Windows.Forms.Label
        Me.LbLItemsOverLast = New System.Windows.Forms.Label
        Me.LbLFailCapLLast = New System.Windows.Forms.Label
        Me.LbLAverageFailLast = New System.Windows.Forms.Label
        Me.LbLPcentFailLast = New System.Windows.Forms.Label
        Me.LbLItemsFailLast = New System.Windows.Forms.Label
        Me.LbLPassCapLLast = New System.Windows.Forms.Label
        Me.LbLAveragePassLast = New System.Windows.Forms.Label
        Me.LbLPcentPassLast = New System.Windows.Forms.Label
        Me.LbLItemsPassLast = New System.Windows.Forms.Label
        Me.LbLAverageCapULast = New System.Windows.Forms.Label
        Me.LbLPcentCapULast = New System.Windows.Forms.Label
        Me.LbLItemsCapULast = New System.Windows.Forms.Label
        Me.btnClearLastSummery = New System.Windows.Forms.Button
        Me.GrHistory = New System.Windows.Forms.GroupBox
        Me.LstbxHistory = New System.Windows.Forms.ListBox
        Me.btnStartOperate = New NineRays.Win.Widgets.MultimediaButton
        Me.LstbxHistoryWgt = New System.Windows.Forms.ListBox
        Me.LbLStartOperate = New System.Windows.Forms.Label
        Me.TabOperatorParamrters = New System.Windows.Forms.TabPage
        Me.GrTare = New System.Windows.Forms.GroupBox
        Me.txtTare = New System.Windows.Forms.TextBox
        Me.GrProoduct_Name = New System.Windows.Forms.GroupBox
        Me.txtMaterial_Name = New System.Windows.Forms.TextBox
        Me.txtProductName2 = New System.Windows.Forms.TextBox
        Me.btnLibrary = New System.Windows.Forms.Button
        Me.txtLibFileName = New System.Windows.Forms.TextBox
        Me.GrOperationMode = New System.Windows.Forms.GroupBox
        Me.txtOperatonModeIndex = New System.Windows.Forms.TextBox
        Me.RB_CatchWeigher = New System.Windows.Forms.RadioButton
        Me.RB_CheckWeigher = New System.Windows.Forms.RadioButton
        Me.GrLogFileName = New System.Windows.Forms.GroupBox
        Me.txtLogFileName = New System.Windows.Forms.TextBox
        Me.GrCorrectionFactor = New System.Windows.Forms.GroupBox
        Me.txtCorrectionFactor = New System.Windows.Forms.TextBox
        Me.LbLOperator_parameters_Info = New System.Windows.Forms.Label
        Me.GrScaleTimingLastSumLimits = New System.Windows.Forms.GroupBox
        Me.GrLastSummaryLimits = New System.Windows.Forms.GroupBox
        Me.LbLVolumeItems = New System.Windows.Forms.Label
        Me.LblUnitFailLimit = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.TxtFailLimit = New System.Windows.Forms.TextBox
        Me.txtVolumeItems = New System.Windows.Forms.TextBox
        Me.LbLFailLimit = New System.Windows.Forms.Label
        Me.txtSensitivity2 = New System.Windows.Forms.TextBox
        Me.LbLSensitivity = New System.Windows.Forms.Label
        Me.GrScaleTiming = New System.Windows.Forms.GroupBox
        Me.txtSensorTimeout = New System.Windows.Forms.TextBox
        Me.LbLSensorTimeout = New System.Windows.Forms.Label
        Me.txtOnScaleTime = New System.Windows.Forms.TextBox
        Me.txtPreSensorIgnoreTime = New System.Windows.Forms.TextBox
        Me.LbLOnScaleTime = New System.Windows.Forms.Label
        Me.LbLPreSensorIgnoreTime = New System.Windows.Forms.Label
        Me.GrOutputsTiming = New System.Windows.Forms.GroupBox
        Me.GrOutputsTimingNormal = New System.Windows.Forms.GroupBox
        Me.txtNormalWgtDuration = New System.Windows.Forms.TextBox
        Me.txtNormalWgtDelay = New System.Windows.Forms.TextBox
        Me.LbLNormalWgtDuration = New System.Windows.Forms.Label
        Me.LbLNormalWgtDelay = New System.Windows.Forms.Label
        Me.GrOutputsTimingOver = New System.Windows.Forms.GroupBox
        Me.txtOverWgtDuration = New System.Windows.Forms.TextBox
        Me.txtOverWgtDelay = New System.Windows.Forms.TextBox
        Me.LbLOverWgtDuration = New System.Windows.Forms.Label
        Me.LbLOverWgtDelay = New System.Windows.Forms.Label
        Me.RBTwoReject = New System.Windows.Forms.RadioButton
        Me.RBOneReject = New System.Windows.Forms.RadioButton
        Me.GrOutputsTimingUnder = New System.Windows.Forms.GroupBox
        Me.txtUnderWgtDuration = New System.Windows.Forms.TextBox
        Me.txtUnderWgtDelay = New System.Windows.Forms.TextBox
        Me.LbLUnderWgtDuration = New System.Windows.Forms.Label
        Me.LbLUnderWgtDelay = New System.Windows.Forms.Label
        Me.txtOneOrTowRejects = New System.Windows.Forms.TextBox
        Me.GrSetpoints = New System.Windows.Forms.GroupBox
        Me.GrActiveSP = New System.Windows.Forms.GroupBox
        Me.txtSetPoint_index = New System.Windows.Forms.TextBox
        Me.txtSP1 = New System.Windows.Forms.TextBox
        Me.txtSP2 = New System.Windows.Forms.TextBox
        Me.txtSP3 = New System.Windows.Forms.TextBox
        Me.RB_SP3_is_Active = New System.Windows.Forms.RadioButton
        Me.RB_SP2_is_Active = New System.Windows.Forms.RadioButton
        Me.RB_SP1_is_Active = New System.Windows.Forms.RadioButton
        Me.GrValidSetpointLimits = New System.Windows.Forms.GroupBox
        Me.GrValidLimitMax = New System.Windows.Forms.GroupBox
        Me.LbLMaxWgtLimit_Kg = New System.Windows.Forms.Label
        Me.LbLMaxWgtLimitUnit = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.txtMaxWgtLimit_P = New System.Windows.Forms.TextBox
        Me.GrValidLimitMin = New System.Windows.Forms.GroupBox
        Me.LbLMinWgtLimit_Kg = New System.Windows.Forms.Label
        Me.LbLMinWgtLimitUnit = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.txtMinWgtLimit_P = New System.Windows.Forms.TextBox
        Me.txtActiveSP = New System.Windows.Forms.TextBox
        Me.GrAveraging = New System.Windows.Forms.GroupBox
        Me.txtShow_Reliability_Estimate = New System.Windows.Forms.TextBox
        Me.TxtSensorEndDelay = New System.Windows.Forms.TextBox
        Me.txtBufferSize = New System.Windows.Forms.TextBox
        Me.txtSensitivity = New System.Windows.Forms.TextBox
        Me.TabGeneral = New System.Windows.Forms.TabPage
        Me.GrProductNameGenTab = New System.Windows.Forms.GroupBox
        Me.LbLProductNameGenTab = New System.Windows.Forms.Label
        Me.GrSensorPolarity = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.LbLFreeSensor = New System.Windows.Forms.Label
        Me.TxtSensorPolarityIndex = New System.Windows.Forms.TextBox
        Me.RBNormalyClose = New System.Windows.Forms.RadioButton
        Me.RBNormalyOpen = New System.Windows.Forms.RadioButton
        Me.ChkmodeStartsByReSet = New System.Windows.Forms.CheckBox
        Me.LbLGeneralInfo = New System.Windows.Forms.Label
        Me.btnSuspendResume = New System.Windows.Forms.Button
        Me.txtWork = New System.Windows.Forms.TextBox
        Me.LBLWork2 = New System.Windows.Forms.Label
        Me.LBLWork = New System.Windows.Forms.Label
        Me.TabCalibration = New System.Windows.Forms.TabPage
        Me.LbLUnit_Std_dev = New System.Windows.Forms.Label
        Me.LbLUnit_Aver = New System.Windows.Forms.Label
        Me.LbLUnit_Item = New System.Windows.Forms.Label
        Me.LbLUnderCounterName = New System.Windows.Forms.Label
        Me.LbLUnderCounter = New System.Windows.Forms.Label
        Me.LbLOverCounterName = New System.Windows.Forms.Label
        Me.LbLOverCounter = New System.Windows.Forms.Label
        Me.LbLAdvanced = New System.Windows.Forms.Label
        Me.GrNewCorrectionFactor = New System.Windows.Forms.GroupBox
        Me.LbLUnitStaticWgt = New System.Windows.Forms.Label
        Me.btnOKCorrectionFactor = New System.Windows.Forms.Button
        Me.LbLCorrectionFactorCalib = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.LbLStaticWeightCalib = New System.Windows.Forms.Label
        Me.txtStaticWeightCalib = New System.Windows.Forms.TextBox
        Me.btnClearStatistics = New System.Windows.Forms.Button
        Me.LbLDynamicWeight = New System.Windows.Forms.Label
        Me.LbLNameStatSuccess = New System.Windows.Forms.Label
        Me.LbLNameStatStdDev = New System.Windows.Forms.Label
        Me.LbLNameStatAver = New System.Windows.Forms.Label
        Me.LbLAverKalmanAver = New System.Windows.Forms.Label
        Me.LbLMaxKalmanAver = New System.Windows.Forms.Label
        Me.LbLAverJacobAver = New System.Windows.Forms.Label
        Me.LbLMaxAvYefimAver = New System.Windows.Forms.Label
        Me.btnStopStatistics = New System.Windows.Forms.Button
        Me.LbLAverKalmanCounter = New System.Windows.Forms.Label
        Me.LbLMaxKalmanCounter = New System.Windows.Forms.Label
        Me.LbLAverJacobCounter = New System.Windows.Forms.Label
        Me.LbLMaxAvYefimCounter = New System.Windows.Forms.Label
        Me.LbLAverKalmanCap = New System.Windows.Forms.Label
        Me.LbLMaxKalmanCap = New System.Windows.Forms.Label
        Me.LbLAverJacobCap = New System.Windows.Forms.Label
        Me.LbLMaxAvYefimCap = New System.Windows.Forms.Label
        Me.LbLAverKalmanSD = New System.Windows.Forms.Label
        Me.LbLMaxKalmanSD = New System.Windows.Forms.Label
        Me.LbLAverJacobSD = New System.Windows.Forms.Label
        Me.LbLMaxAvYefimSD = New System.Windows.Forms.Label
        Me.LbLAverKalman = New System.Windows.Forms.Label
        Me.LbLMaxKalman = New System.Windows.Forms.Label
        Me.LbLAverJacob = New System.Windows.Forms.Label
        Me.LbLMaxAvYefim = New System.Windows.Forms.Label
        Me.LbLCounterStatistiics = New System.Windows.Forms.Label
        Me.btnStartStatistics = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GrCorrectionFactor2 = New System.Windows.Forms.GroupBox
        Me.btnStop = New System.Windows.Forms.Button
        Me.txtCorrectionFactor3 = New System.Windows.Forms.TextBox
        Me.LbLCorrectionFactor = New System.Windows.Forms.Label
        Me.btnSaveToBoardCorrFactor = New System.Windows.Forms.Button
        Me.LbLDynWgtAfterCorrection = New System.Windows.Forms.Label
        Me.LbLCorrectionCounter = New System.Windows.Forms.Label
        Me.btnRunCalibProcess = New System.Windows.Forms.Button
        Me.GrStaticWeight = New System.Windows.Forms.GroupBox
        Me.btnManualStaticWeight = New System.Windows.Forms.Button
        Me.txtStaticWeight = New System.Windows.Forms.TextBox
        Me.btnTare = New System.Windows.Forms.Button
        Me.btnOkStaticWeight = New System.Windows.Forms.Button
        Me.ChkVirtualKeyBoard = New System.Windows.Forms.CheckBox
        Me.GrResultWeight = New System.Windows.Forms.GroupBox
        Me.DLEDResultWeight = New NineRays.Win.Widgets.DigitalLED
        Me.GrCurrentSetpoint = New System.Windows.Forms.GroupBox
        Me.LbL_SP_Message = New System.Windows.Forms.Label
        Me.DLED_CurSetpoint = New NineRays.Win.Widgets.DigitalLED
        Me.GrLogToFile = New System.Windows.Forms.GroupBox
        Me.btnStartLog = New NineRays.Win.Widgets.MultimediaButton
        Me.LbLTotalCapLT_o = New System.Windows.Forms.Label
        Me.LbLItemsTotalT_o = New System.Windows.Forms.Label
        Me.LbLItemsFailT_o = New System.Windows.Forms.Label
        Me.LbLFailCapLT_o = New System.Windows.Forms.Label
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.btnUnDoAllChanges = New NineRays.Win.Widgets.MultimediaButton
        Me.btnShowDetails = New NineRays.Win.Widgets.MultimediaButton
        Me.OpenFileDialogLib = New System.Windows.Forms.OpenFileDialog
        Me.GrCurWeight.SuspendLayout()
        Me.GrCommunication.SuspendLayout()
        Me.GrBaudrate.SuspendLayout()
        Me.GrPortName.SuspendLayout()
        Me.GrAutoZero.SuspendLayout()
        Me.GrFiltering.SuspendLayout()
        Me.GrStatistics.SuspendLayout()
        Me.TbC_CHW_Parameters.SuspendLayout()
        Me.TabOperate.SuspendLayout()
        Me.GrProductNameOperate.SuspendLayout()
        Me.GrTotalWeight.SuspendLayout()
        Me.GrInputs.SuspendLayout()
        Me.GrErrors.SuspendLayout()
        Me.GrTotalSummery.SuspendLayout()
        Me.GrGraph.SuspendLayout()
        Me.GrOutputs.SuspendLayout()
        Me.GrLastSummery.SuspendLayout()
        Me.GrHistory.SuspendLayout()
        Me.TabOperatorParamrters.SuspendLayout()
        Me.GrTare.SuspendLayout()
        Me.GrProoduct_Name.SuspendLayout()
        Me.GrOperationMode.SuspendLayout()
        Me.GrLogFileName.SuspendLayout()
        Me.GrCorrectionFactor.SuspendLayout()
        Me.GrScaleTimingLastSumLimits.SuspendLayout()
        Me.GrLastSummaryLimits.SuspendLayout()
        Me.GrScaleTiming.SuspendLayout()
        Me.GrOutputsTiming.SuspendLayout()
        Me.GrOutputsTimingNormal.SuspendLayout()
        Me.GrOutputsTimingOver.SuspendLayout()
        Me.GrOutputsTimingUnder.SuspendLayout()
        Me.GrSetpoints.SuspendLayout()
        Me.GrActiveSP.SuspendLayout()
        Me.GrValidSetpointLimits.SuspendLayout()
        Me.GrValidLimitMax.SuspendLayout()
        Me.GrValidLimitMin.SuspendLayout()
        Me.GrAveraging.SuspendLayout()
        Me.TabGeneral.SuspendLayout()
        Me.GrProductNameGenTab.SuspendLayout()
        Me.GrSensorPolarity.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TabCalibration.SuspendLayout()
        Me.GrNewCorrectionFactor.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GrCorrectionFactor2.SuspendLayout()
        Me.GrStaticWeight.SuspendLayout()
        Me.GrResultWeight.SuspendLayout()
        Me.GrCurrentSetpoint.SuspendLayout()
        Me.GrLogToFile.SuspendLayout()
        Me.SuspendLayout()
        '
        'GrCurWeight
        '
        Me.GrCurWeight.BackColor = System.Drawing.SystemColors.ControlDark
        Me.GrCurWeight.Controls.Add(Me.DLED_CurWgt)
        Me.GrCurWeight.Controls.Add(Me.LbLUnit)
        Me.GrCurWeight.Controls.Add(Me.LbLStabilityComments)
        Me.GrCurWeight.Controls.Add(Me.LbLStability)
        Me.GrCurWeight.Controls.Add(Me.LbLWeight)
        Me.GrCurWeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.GrCurWeight.Location = New System.Drawing.Point(11, 8)
        Me.GrCurWeight.Name = "GrCurWeight"
        Me.GrCurWeight.Size = New System.Drawing.Size(233, 82)
        Me.GrCurWeight.TabIndex = 140
        Me.GrCurWeight.TabStop = False
        Me.GrCurWeight.Text = "Weight on Scale"
        '
        'DLED_CurWgt
        '
        Me.DLED_CurWgt.BackColor = System.Drawing.Color.Black
        Me.DLED_CurWgt.Bevel.InnerBorder = True
        Me.DLED_CurWgt.Bevel.OutterBorder = True
        Me.DLED_CurWgt.Bevel.Style = NineRays.Win.Widgets.BevelStyle.Sunken
        Me.DLED_CurWgt.Digits.ActiveColor = System.Drawing.Color.Red
        Me.DLED_CurWgt.Digits.AntiAlias = True
        Me.DLED_CurWgt.Digits.DigitHeight = 28
        Me.DLED_CurWgt.Digits.DigitSpace = 5
        Me.DLED_CurWgt.Digits.DigitWidth = 14
        Me.DLED_CurWgt.Digits.InactiveColor = System.Drawing.Color.Black
        Me.DLED_CurWgt.Digits.SegmentThickness = 4
        Me.DLED_CurWgt.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.DLED_CurWgt.ForeColor = System.Drawing.Color.Black
        Me.DLED_CurWgt.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.DLED_CurWgt.Location = New System.Drawing.Point(12, 20)
        Me.DLED_CurWgt.Name = "DLED_CurWgt"
        Me.DLED_CurWgt.Size = New System.Drawing.Size(152, 40)
        Me.DLED_CurWgt.TabIndex = 134
        Me.DLED_CurWgt.Text = "999999"
        '
        'LbLUnit
        '
        Me.LbLUnit.BackColor = System.Drawing.Color.Black
        Me.LbLUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLUnit.ForeColor = System.Drawing.Color.Red
        Me.LbLUnit.Location = New System.Drawing.Point(167, 26)
        Me.LbLUnit.Name = "LbLUnit"
        Me.LbLUnit.Size = New System.Drawing.Size(55, 34)
        Me.LbLUnit.TabIndex = 138
        Me.LbLUnit.Text = "ton"
        Me.LbLUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbLStabilityComments
        '
        Me.LbLStabilityComments.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLStabilityComments.Location = New System.Drawing.Point(114, 76)
        Me.LbLStabilityComments.Name = "LbLStabilityComments"
        Me.LbLStabilityComments.Size = New System.Drawing.Size(140, 18)
        Me.LbLStabilityComments.TabIndex = 137
        Me.LbLStabilityComments.Text = "(100% = Best Stability)"
        Me.LbLStabilityComments.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LbLStabilityComments.Visible = False
        '
        'LbLStability
        '
        Me.LbLStability.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLStability.Location = New System.Drawing.Point(13, 75)
        Me.LbLStability.Name = "LbLStability"
        Me.LbLStability.Size = New System.Drawing.Size(89, 18)
        Me.LbLStability.TabIndex = 136
        Me.LbLStability.Text = "Stability 99 %"
        Me.LbLStability.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LbLStability.Visible = False
        '
        'LbLWeight
        '
        Me.LbLWeight.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.LbLWeight.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLWeight.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LbLWeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLWeight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LbLWeight.Location = New System.Drawing.Point(16, 9)
        Me.LbLWeight.Name = "LbLWeight"
        Me.LbLWeight.Size = New System.Drawing.Size(150, 34)
        Me.LbLWeight.TabIndex = 135
        Me.LbLWeight.Text = "LbLWgt_PC"
        Me.LbLWeight.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LbLWeight.Visible = False
        '
        'GrCommunication
        '
        Me.GrCommunication.Controls.Add(Me.LbLRS485_address)
        Me.GrCommunication.Controls.Add(Me.ChkWithPC)
        Me.GrCommunication.Controls.Add(Me.txtRS485address)
        Me.GrCommunication.Controls.Add(Me.GrBaudrate)
        Me.GrCommunication.Controls.Add(Me.GrPortName)
        Me.GrCommunication.Controls.Add(Me.ChkGetResultsimmediately)
        Me.GrCommunication.Location = New System.Drawing.Point(10, 57)
        Me.GrCommunication.Name = "GrCommunication"
        Me.GrCommunication.Size = New System.Drawing.Size(210, 138)
        Me.GrCommunication.TabIndex = 141
        Me.GrCommunication.TabStop = False
        Me.GrCommunication.Text = "Communication"
        '
        'LbLRS485_address
        '
        Me.LbLRS485_address.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLRS485_address.Location = New System.Drawing.Point(23, 111)
        Me.LbLRS485_address.Name = "LbLRS485_address"
        Me.LbLRS485_address.Size = New System.Drawing.Size(124, 16)
        Me.LbLRS485_address.TabIndex = 165
        Me.LbLRS485_address.Text = "RS485 address"
        Me.LbLRS485_address.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ChkWithPC
        '
        Me.ChkWithPC.Checked = True
        Me.ChkWithPC.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkWithPC.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.ChkWithPC.Location = New System.Drawing.Point(16, 152)
        Me.ChkWithPC.Name = "ChkWithPC"
        Me.ChkWithPC.Size = New System.Drawing.Size(78, 16)
        Me.ChkWithPC.TabIndex = 130
        Me.ChkWithPC.Text = "With PC"
        Me.ChkWithPC.Visible = False
        '
        'txtRS485address
        '
        Me.txtRS485address.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtRS485address.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtRS485address.Location = New System.Drawing.Point(153, 106)
        Me.txtRS485address.Name = "txtRS485address"
        Me.txtRS485address.Size = New System.Drawing.Size(25, 22)
        Me.txtRS485address.TabIndex = 129
        Me.txtRS485address.Text = "12"
        '
        'GrBaudrate
        '
        Me.GrBaudrate.BackColor = System.Drawing.SystemColors.ControlLight
        Me.GrBaudrate.Controls.Add(Me.LbLBaudRate)
        Me.GrBaudrate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrBaudrate.Location = New System.Drawing.Point(20, 62)
        Me.GrBaudrate.Name = "GrBaudrate"
        Me.GrBaudrate.Size = New System.Drawing.Size(164, 38)
        Me.GrBaudrate.TabIndex = 126
        Me.GrBaudrate.TabStop = False
        Me.GrBaudrate.Text = "Baud Rate"
        '
        'LbLBaudRate
        '
        Me.LbLBaudRate.BackColor = System.Drawing.SystemColors.Control
        Me.LbLBaudRate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLBaudRate.Cursor = System.Windows.Forms.Cursors.Default
        Me.LbLBaudRate.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLBaudRate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LbLBaudRate.Location = New System.Drawing.Point(86, 13)
        Me.LbLBaudRate.Name = "LbLBaudRate"
        Me.LbLBaudRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LbLBaudRate.Size = New System.Drawing.Size(60, 20)
        Me.LbLBaudRate.TabIndex = 99
        Me.LbLBaudRate.Text = "115200"
        Me.LbLBaudRate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GrPortName
        '
        Me.GrPortName.BackColor = System.Drawing.SystemColors.ControlLight
        Me.GrPortName.Controls.Add(Me.LbLShortPortName)
        Me.GrPortName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrPortName.Location = New System.Drawing.Point(20, 14)
        Me.GrPortName.Name = "GrPortName"
        Me.GrPortName.Size = New System.Drawing.Size(164, 44)
        Me.GrPortName.TabIndex = 125
        Me.GrPortName.TabStop = False
        Me.GrPortName.Text = " Port "
        '
        'LbLShortPortName
        '
        Me.LbLShortPortName.BackColor = System.Drawing.SystemColors.Control
        Me.LbLShortPortName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLShortPortName.Cursor = System.Windows.Forms.Cursors.Default
        Me.LbLShortPortName.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLShortPortName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LbLShortPortName.Location = New System.Drawing.Point(10, 17)
        Me.LbLShortPortName.Name = "LbLShortPortName"
        Me.LbLShortPortName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LbLShortPortName.Size = New System.Drawing.Size(142, 20)
        Me.LbLShortPortName.TabIndex = 99
        Me.LbLShortPortName.Text = "USB port COM254"
        Me.LbLShortPortName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChkGetResultsimmediately
        '
        Me.ChkGetResultsimmediately.Checked = True
        Me.ChkGetResultsimmediately.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkGetResultsimmediately.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.ChkGetResultsimmediately.Location = New System.Drawing.Point(112, 152)
        Me.ChkGetResultsimmediately.Name = "ChkGetResultsimmediately"
        Me.ChkGetResultsimmediately.Size = New System.Drawing.Size(156, 16)
        Me.ChkGetResultsimmediately.TabIndex = 118
        Me.ChkGetResultsimmediately.Text = "Get  results immediately"
        Me.ChkGetResultsimmediately.Visible = False
        '
        'GrAutoZero
        '
        Me.GrAutoZero.Controls.Add(Me.chkAutoZeroAct)
        Me.GrAutoZero.Controls.Add(Me.txtAutoZero_TimeLimit)
        Me.GrAutoZero.Controls.Add(Me.txtZeroMax)
        Me.GrAutoZero.Controls.Add(Me.txtZeroMin)
        Me.GrAutoZero.Controls.Add(Me.LbLUnit_AutoTare_TimeLimit)
        Me.GrAutoZero.Controls.Add(Me.LbLUnit_TareMin)
        Me.GrAutoZero.Controls.Add(Me.LbLUnit_TareMax)
        Me.GrAutoZero.Controls.Add(Me.LbLZeroMax)
        Me.GrAutoZero.Controls.Add(Me.LbLAutoTare_TimeLimit)
        Me.GrAutoZero.Controls.Add(Me.LbLZeroMin)
        Me.GrAutoZero.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.GrAutoZero.Location = New System.Drawing.Point(240, 181)
        Me.GrAutoZero.Name = "GrAutoZero"
        Me.GrAutoZero.Size = New System.Drawing.Size(153, 112)
        Me.GrAutoZero.TabIndex = 143
        Me.GrAutoZero.TabStop = False
        Me.GrAutoZero.Text = "Auto Zero"
        '
        'chkAutoZeroAct
        '
        Me.chkAutoZeroAct.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.chkAutoZeroAct.ForeColor = System.Drawing.Color.Black
        Me.chkAutoZeroAct.Location = New System.Drawing.Point(8, 20)
        Me.chkAutoZeroAct.Name = "chkAutoZeroAct"
        Me.chkAutoZeroAct.Size = New System.Drawing.Size(75, 14)
        Me.chkAutoZeroAct.TabIndex = 134
        Me.chkAutoZeroAct.Text = "Activate"
        '
        'txtAutoZero_TimeLimit
        '
        Me.txtAutoZero_TimeLimit.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtAutoZero_TimeLimit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtAutoZero_TimeLimit.Location = New System.Drawing.Point(73, 84)
        Me.txtAutoZero_TimeLimit.Name = "txtAutoZero_TimeLimit"
        Me.txtAutoZero_TimeLimit.Size = New System.Drawing.Size(40, 20)
        Me.txtAutoZero_TimeLimit.TabIndex = 111
        Me.txtAutoZero_TimeLimit.Text = "4"
        '
        'txtZeroMax
        '
        Me.txtZeroMax.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtZeroMax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtZeroMax.Location = New System.Drawing.Point(73, 36)
        Me.txtZeroMax.Name = "txtZeroMax"
        Me.txtZeroMax.Size = New System.Drawing.Size(40, 20)
        Me.txtZeroMax.TabIndex = 110
        Me.txtZeroMax.Text = "12"
        '
        'txtZeroMin
        '
        Me.txtZeroMin.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtZeroMin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtZeroMin.Location = New System.Drawing.Point(73, 60)
        Me.txtZeroMin.Name = "txtZeroMin"
        Me.txtZeroMin.Size = New System.Drawing.Size(40, 20)
        Me.txtZeroMin.TabIndex = 109
        Me.txtZeroMin.Text = "-5"
        '
        'LbLUnit_AutoTare_TimeLimit
        '
        Me.LbLUnit_AutoTare_TimeLimit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLUnit_AutoTare_TimeLimit.Location = New System.Drawing.Point(118, 90)
        Me.LbLUnit_AutoTare_TimeLimit.Name = "LbLUnit_AutoTare_TimeLimit"
        Me.LbLUnit_AutoTare_TimeLimit.Size = New System.Drawing.Size(32, 14)
        Me.LbLUnit_AutoTare_TimeLimit.TabIndex = 102
        Me.LbLUnit_AutoTare_TimeLimit.Text = "sec."
        Me.LbLUnit_AutoTare_TimeLimit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbLUnit_TareMin
        '
        Me.LbLUnit_TareMin.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLUnit_TareMin.Location = New System.Drawing.Point(118, 62)
        Me.LbLUnit_TareMin.Name = "LbLUnit_TareMin"
        Me.LbLUnit_TareMin.Size = New System.Drawing.Size(30, 16)
        Me.LbLUnit_TareMin.TabIndex = 101
        Me.LbLUnit_TareMin.Text = "kg"
        Me.LbLUnit_TareMin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbLUnit_TareMax
        '
        Me.LbLUnit_TareMax.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLUnit_TareMax.Location = New System.Drawing.Point(118, 38)
        Me.LbLUnit_TareMax.Name = "LbLUnit_TareMax"
        Me.LbLUnit_TareMax.Size = New System.Drawing.Size(32, 16)
        Me.LbLUnit_TareMax.TabIndex = 100
        Me.LbLUnit_TareMax.Text = "kg"
        Me.LbLUnit_TareMax.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbLZeroMax
        '
        Me.LbLZeroMax.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLZeroMax.Location = New System.Drawing.Point(8, 42)
        Me.LbLZeroMax.Name = "LbLZeroMax"
        Me.LbLZeroMax.Size = New System.Drawing.Size(58, 12)
        Me.LbLZeroMax.TabIndex = 99
        Me.LbLZeroMax.Text = "Max Zero"
        Me.LbLZeroMax.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LbLAutoTare_TimeLimit
        '
        Me.LbLAutoTare_TimeLimit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLAutoTare_TimeLimit.Location = New System.Drawing.Point(8, 86)
        Me.LbLAutoTare_TimeLimit.Name = "LbLAutoTare_TimeLimit"
        Me.LbLAutoTare_TimeLimit.Size = New System.Drawing.Size(63, 16)
        Me.LbLAutoTare_TimeLimit.TabIndex = 98
        Me.LbLAutoTare_TimeLimit.Text = "Time Limit"
        Me.LbLAutoTare_TimeLimit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbLZeroMin
        '
        Me.LbLZeroMin.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLZeroMin.Location = New System.Drawing.Point(8, 64)
        Me.LbLZeroMin.Name = "LbLZeroMin"
        Me.LbLZeroMin.Size = New System.Drawing.Size(56, 12)
        Me.LbLZeroMin.TabIndex = 97
        Me.LbLZeroMin.Text = "Min Zero"
        Me.LbLZeroMin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnSaveToBoard
        '
        Me.btnSaveToBoard.Bevel.Style = NineRays.Win.Widgets.BevelStyle.None
        Me.btnSaveToBoard.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSaveToBoard.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnSaveToBoard.HighlightColor = System.Drawing.Color.LightSteelBlue
        Me.btnSaveToBoard.Location = New System.Drawing.Point(272, 12)
        Me.btnSaveToBoard.Name = "btnSaveToBoard"
        Me.btnSaveToBoard.Size = New System.Drawing.Size(114, 102)
        Me.btnSaveToBoard.TabIndex = 142
        Me.btnSaveToBoard.Text = "Save to             Board"
        '
        'GrFiltering
        '
        Me.GrFiltering.Controls.Add(Me.LbLFilter1)
        Me.GrFiltering.Controls.Add(Me.LbLFilter2)
        Me.GrFiltering.Controls.Add(Me.txtFilter1)
        Me.GrFiltering.Controls.Add(Me.txtFilter2)
        Me.GrFiltering.Controls.Add(Me.LbLDecimator)
        Me.GrFiltering.Controls.Add(Me.txtDecimator)
        Me.GrFiltering.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.GrFiltering.Location = New System.Drawing.Point(238, 55)
        Me.GrFiltering.Name = "GrFiltering"
        Me.GrFiltering.Size = New System.Drawing.Size(153, 114)
        Me.GrFiltering.TabIndex = 144
        Me.GrFiltering.TabStop = False
        Me.GrFiltering.Text = "Filtering"
        '
        'LbLFilter1
        '
        Me.LbLFilter1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLFilter1.Location = New System.Drawing.Point(8, 32)
        Me.LbLFilter1.Name = "LbLFilter1"
        Me.LbLFilter1.Size = New System.Drawing.Size(65, 12)
        Me.LbLFilter1.TabIndex = 109
        Me.LbLFilter1.Text = "Filter1"
        Me.LbLFilter1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LbLFilter2
        '
        Me.LbLFilter2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLFilter2.Location = New System.Drawing.Point(8, 60)
        Me.LbLFilter2.Name = "LbLFilter2"
        Me.LbLFilter2.Size = New System.Drawing.Size(65, 12)
        Me.LbLFilter2.TabIndex = 108
        Me.LbLFilter2.Text = "Filter2"
        Me.LbLFilter2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFilter1
        '
        Me.txtFilter1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtFilter1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtFilter1.Location = New System.Drawing.Point(83, 25)
        Me.txtFilter1.Name = "txtFilter1"
        Me.txtFilter1.Size = New System.Drawing.Size(48, 22)
        Me.txtFilter1.TabIndex = 107
        Me.txtFilter1.Text = "2"
        '
        'txtFilter2
        '
        Me.txtFilter2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtFilter2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtFilter2.Location = New System.Drawing.Point(83, 53)
        Me.txtFilter2.Name = "txtFilter2"
        Me.txtFilter2.Size = New System.Drawing.Size(48, 22)
        Me.txtFilter2.TabIndex = 106
        Me.txtFilter2.Text = "2"
        '
        'LbLDecimator
        '
        Me.LbLDecimator.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLDecimator.Location = New System.Drawing.Point(8, 84)
        Me.LbLDecimator.Name = "LbLDecimator"
        Me.LbLDecimator.Size = New System.Drawing.Size(65, 16)
        Me.LbLDecimator.TabIndex = 101
        Me.LbLDecimator.Text = "Decimator"
        Me.LbLDecimator.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDecimator
        '
        Me.txtDecimator.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtDecimator.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtDecimator.Location = New System.Drawing.Point(84, 81)
        Me.txtDecimator.Name = "txtDecimator"
        Me.txtDecimator.Size = New System.Drawing.Size(47, 22)
        Me.txtDecimator.TabIndex = 100
        Me.txtDecimator.Text = "2"
        '
        'lblErrMessage
        '
        Me.lblErrMessage.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblErrMessage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblErrMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblErrMessage.Location = New System.Drawing.Point(42, 528)
        Me.lblErrMessage.Name = "lblErrMessage"
        Me.lblErrMessage.Size = New System.Drawing.Size(716, 19)
        Me.lblErrMessage.TabIndex = 147
        Me.lblErrMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblErrMessage.Visible = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ProgressBar1.Location = New System.Drawing.Point(40, 522)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(718, 14)
        Me.ProgressBar1.Step = 1
        Me.ProgressBar1.TabIndex = 146
        Me.ProgressBar1.Visible = False
        '
        'clstPorts
        '
        Me.clstPorts.AccessibleDescription = "Checked ListBox to display the 4 main COM ports."
        Me.clstPorts.AccessibleName = "ComPorts CheckedListBox"
        Me.clstPorts.Enabled = False
        InitializeOperateTab()
        InitializeGraphAndLastSummary()
        InitializeParameterTabs()
        InitializeAdvancedTab()
        InitializeHeaderAndForm()
    End Sub
#End Region

End Class
