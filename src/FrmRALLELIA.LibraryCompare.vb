' Compares the weigher parameters shown on the form with two stored snapshots: the Lbr_ values
' loaded from a library file and the Brd_ values read from the board.
' SaveDataFromBoard_To_Variables must run first to fill the Brd_ snapshot, and it encodes radio
' buttons and check boxes the same way Are_Parameters_changed_manually does, so both sides compare
' the same text codes. Are_Board_Param_The_Same_Lib_Param hands each control with its library and
' board value to Is_BoardParam_As_LibParam and sums the mismatches into a weighted count. The
' remaining members pick a library file, check product names and handle the Tare text box.
Option Strict Off
Option Explicit On
Partial Public Class FrmRALLELIA
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Counts how many on-screen values differ from the library snapshot, so zero means the form
	''' still matches the loaded library file. Comparisons are text against text under Option Strict
	''' Off, so "5" and "5.0" count as different.
	''' </summary>
	Public Function Are_Parameters_changed_manually() As Integer
		Dim iRet_val As Integer
		iRet_val = 0
		'Check if parameters changed manually
		If Lbr_txtSP1 <> txtSP1.Text Then iRet_val = iRet_val + 1
		If Lbr_txtSP2 <> txtSP2.Text Then iRet_val = iRet_val + 1
		If Lbr_txtSP3 <> txtSP3.Text Then iRet_val = iRet_val + 1
		If Lbr_SetPoint_index <> txtSetPoint_index.Text Then iRet_val = iRet_val + 1
		If Lbr_MinWgtLimit_P <> txtMinWgtLimit_P.Text Then iRet_val = iRet_val + 1
		If Lbr_MaxWgtLimit_P <> txtMaxWgtLimit_P.Text Then iRet_val = iRet_val + 1
		If Lbr_OneOrTowRejects <> txtOneOrTowRejects.Text Then iRet_val = iRet_val + 1
		If Lbr_Output1_Delay <> txtUnderWgtDelay.Text Then iRet_val = iRet_val + 1
		If Lbr_Output1_Duration <> txtUnderWgtDuration.Text Then iRet_val = iRet_val + 1
		If Lbr_Output2_Delay <> txtNormalWgtDelay.Text Then iRet_val = iRet_val + 1
		If Lbr_Output2_Duration <> txtNormalWgtDuration.Text Then iRet_val = iRet_val + 1
		If Lbr_Output3_Delay <> txtOverWgtDelay.Text Then iRet_val = iRet_val + 1
		If Lbr_Output3_Duration <> txtOverWgtDuration.Text Then iRet_val = iRet_val + 1
		If Lbr_CorrectionFactor <> txtCorrectionFactor.Text Then iRet_val = iRet_val + 1
		If Lbr_OnScaleTime <> txtOnScaleTime.Text Then iRet_val = iRet_val + 1
		If Lbr_PreSensorIgnoreTime <> txtPreSensorIgnoreTime.Text Then iRet_val = iRet_val + 1
		If Lbr_SensorTimeout <> txtSensorTimeout.Text Then iRet_val = iRet_val + 1
		If Lbr_VolumeItems <> txtVolumeItems.Text Then iRet_val = iRet_val + 1
		If Lbr_FailLimit <> TxtFailLimit.Text Then iRet_val = iRet_val + 1
		' txtWork is used as a scratch control to turn radio and check states into the codes
		' stored in the library. Its visible text is overwritten as a side effect.
		If RB_CheckWeigher.Checked Then
			txtWork.Text = "CHW"
		Else
			txtWork.Text = "CAW"
		End If
		If lbr_OperatorMode <> txtWork.Text Then iRet_val = iRet_val + 1
		If chkAutoZeroAct.CheckState = System.Windows.Forms.CheckState.Checked Then
			txtWork.Text = "1"
		Else
			txtWork.Text = "0"
		End If
		If Lbr_AutoZeroAct <> txtWork.Text Then iRet_val = iRet_val + 1

		' Polarity is coded "0" for normally closed and "1" otherwise, the same coding
		' SaveDataFromBoard_To_Variables uses.
		If RBNormalyClose.Checked Then
			txtWork.Text = "0"
		Else
			txtWork.Text = "1"
		End If
		If Lbr_Polarity <> txtWork.Text Then iRet_val = iRet_val + 1
		If Lbr_AutoZeroMin <> txtZeroMin.Text Then iRet_val = iRet_val + 1
		If Lbr_AutoZeroMax <> txtZeroMax.Text Then iRet_val = iRet_val + 1
		If Lbr_AutoZeroTime <> txtAutoZero_TimeLimit.Text Then iRet_val = iRet_val + 1
		' Tare is compared only on cards at or above ciMinValidCardVersion, so older cards never
		' count a Tare difference.
		If iCard_version1000 >= ciMinValidCardVersion Then
			If Lbr_Tare <> txtTare.Text Then iRet_val = iRet_val + 1
		End If
		If Lbr_Filter1 <> txtFilter1.Text Then iRet_val = iRet_val + 1
		If Lbr_Filter2 <> txtFilter2.Text Then iRet_val = iRet_val + 1
		If Lbr_Decimator <> txtDecimator.Text Then iRet_val = iRet_val + 1
		If Lbr_RS484Address <> txtRS485address.Text Then iRet_val = iRet_val + 1
		If ChkmodeStartsByReSet.CheckState = System.Windows.Forms.CheckState.Checked Then
			txtWork.Text = "1"
		Else
			txtWork.Text = "0"
		End If
		If Lbr_Mode_Start_After_BoardReset <> txtWork.Text Then iRet_val = iRet_val + 1
		Are_Parameters_changed_manually = iRet_val
	End Function

	''' <summary>
	''' Returns the text after the last backslash, e.g. "C:\Lib\P1.txt" gives "P1.txt". With no
	''' backslash (-1) or a backslash only at index 0, the whole string is returned unchanged.
	''' </summary>
	Public Function Get_Short_FileName(ByVal sFullFileName As String) As String
		Dim iIndex As Integer
		iIndex = sFullFileName.LastIndexOf("\")
		If iIndex > 0 Then
			Get_Short_FileName = sFullFileName.Substring(iIndex + 1)
		Else
			Get_Short_FileName = sFullFileName
		End If
	End Function

	''' <summary>
	''' Fills the display captions used for each library parameter, one caption per Lbr_/Brd_ pair
	''' compared elsewhere in this class.
	''' </summary>
	Public Sub Init_LibParamNames()
		sL_FileName = "File Name"
		sL_ProductName = "Product Name"

		sL_SetPoint_index = "SetPoint index"
		sL_SP1 = "SP1"

		sL_CHW_Parameters = "CHW-Parameters"

		sL_Weight_Valid_limits = "Weight Valid Limits"

		sL_MinWgtLimit_P = "Min Wgt Limit"
		sL_MaxWgtLimit_P = "Max Wgt Limit"
		sL_OneOrTowRejects = "Reject Type"
		sL_Output1_Delay = "Output1-Delay"
		sL_Output1_Duration = "Output1-Duration"
		sL_Output2_Delay = "Output2-Delay"
		sL_Output2_Duration = "Output2-Duration"
		sL_Output3_Delay = "Output3-Delay"
		sL_Output3_Duration = "Output3-Duration"
		sL_CorrectionFactor = "Correction Factor"
		sL_OnScaleTime = "On Scale Time"
		sL_PreSensorIgnoreTime = "PreSensor Ignore Time"
		sL_SensorTimeout = "Sensor Timeout"
		sL_VolumeItems = "Volume Items"
		sL_FailLimit = "Fail Limit"
		sL_OperatorMode = "Operator Mode"
		sL_AutoZeroAct = "AutoZeroAct"
		sL_AutoZeroMin = "AutoZeroMin"
		sL_AutoZeroMax = "AutoZeroMax"
		sL_AutoZeroTime = "AutoZeroTime"
		sL_Tare = "Tare"
		sL_Filter1 = "Filter1"
		sL_Filter2 = "Filter2"
		sL_Decimator = "Decimator"
		sL_Polarity2 = "Polarity"
		sL_RS485Address = "RS485 address"
		sL_Mode_Start_After_BoardReset = "Mode_Start_After_BoardReset"
	End Sub

	Public Sub Select_Lib_File()

		Dim result As DialogResult
		Dim iInd As Integer
		' Reset clears any settings left from an earlier use of the shared dialog before the
		' library folder and filters are applied.
		OpenFileDialogLib.Reset()
		OpenFileDialogLib.InitialDirectory = sCHW_Library_Dir_Path
		OpenFileDialogLib.Filter = "txt files (*.txt)|*.txt|All files (*.*)|*.*"
		OpenFileDialogLib.FilterIndex = 0
		OpenFileDialogLib.Title = "Select File from Library: "

		' ShowDialog blocks until the user picks a file or cancels.
		result = OpenFileDialogLib.ShowDialog()

		If result = DialogResult.OK Then
			' OK Selected
			FileFromBrowse = OpenFileDialogLib.FileName

			' iInd is the start of the name after the last backslash, e.g. "C:\Lib\P1.txt" has its
			' last "\" at 6, so iInd is 7 and the product name becomes "P1.txt". A path with no
			' backslash gives iInd 0, and the name box is left unchanged.
			iInd = FileFromBrowse.LastIndexOf("\") + 1
			If iInd > 1 Then
				txtMaterial_Name.Text = FileFromBrowse.Substring(iInd)
				Dim DirPath As String
				DirPath = FileFromBrowse.Substring(0, iInd - 1)
			End If

		Else
			' Cancelling leaves FileFromBrowse empty, so callers can test for "" to know no file
			' was chosen.
			FileFromBrowse = ""
		End If

	End Sub

	Private Sub txtProductName_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtProductName2.TextChanged
	End Sub

	''' <summary>
	''' Returns True when the product name would change after passing through Is_FileName_Valid,
	''' i.e. it contains a character that function alters. The check and the UI update happen
	''' together: an invalid name hides the save button and shows the error label.
	''' </summary>
	Public Function Invalid_LibName() As Boolean
		Dim InvalidFileName As Boolean = False
		If Is_FileName_Valid(txtMaterial_Name.Text) <> txtMaterial_Name.Text Then
			InvalidFileName = True
		End If

		If InvalidFileName Then
			'Display msg of Invalid file name 
			btnSaveToBoard.Visible = False
			txtMaterial_Name.ForeColor = Color.Red
			toolTip1.SetToolTip(txtMaterial_Name, "Product Name cannot contain any of the following characters:   /  \  ""  ,  >  <  |  :  *  ?")
			lblErrMessage.Text = "Product Name cannot contain any of the following characters:   /  \  ""  ,  >  <  |  :  *  ?"
			' The tick count is stored at the moment the error label becomes visible.
			LbLWork2_is_Visible_Start_time = GetTickCount()
			lblErrMessage.Visible = True
			InvalidFileName = False
			Invalid_LibName = True
		Else
			'Clear msg
			txtMaterial_Name.ForeColor = Color.Black
			lblErrMessage.Visible = False
			' On a valid name the save button comes back only while the second tab (index 1) is
			' selected.
			If TbC_CHW_Parameters.SelectedIndex = 1 Then btnSaveToBoard.Visible = True
			Invalid_LibName = False
		End If
	End Function

	''' <summary>
	''' Returns False as soon as any of the ten characters \ | / : &lt; &gt; * ? , " is found. The
	''' loop bound 9 matches the ten-character restricted string, so changing that string needs the
	''' bound changed too.
	''' </summary>
	Private Function Is_FileName_Valid2(ByVal FileName As String) As Boolean
		Dim Restricted_File_Name_Characters As String = "\|/:<>*?,"""
		Dim FileName_tmp As String
		Dim FileName_saved As String
		Dim bRetVal As Boolean = False
		Dim i As Integer = 0
		FileName_tmp = FileName
		FileName_saved = FileName
		bRetVal = True
		For i = 0 To 9
			Dim chrs As String = Restricted_File_Name_Characters.Substring(i, 1)
			If Not (FileName_tmp.IndexOf(chrs) < 0) Then
				FileName_tmp = FileName_saved
				bRetVal = False
				Exit For
			End If
		Next
		Return bRetVal
	End Function

	''' <summary>
	''' Takes a snapshot of the current form values as the board's values. It must run right after
	''' the board values are shown and before any edits, because the later comparisons use these
	''' Brd_ copies as the board side.
	''' </summary>
	Public Sub SaveDataFromBoard_To_Variables()
		'Save parameters as saved values on board
		Brd_txtSP1 = txtSP1.Text
		Brd_txtSP2 = txtSP2.Text
		Brd_txtSP3 = txtSP3.Text
		Brd_SetPoint_index = txtSetPoint_index.Text
		Brd_MinWgtLimit_P = txtMinWgtLimit_P.Text
		Brd_MaxWgtLimit_P = txtMaxWgtLimit_P.Text
		Brd_OneOrTowRejects = txtOneOrTowRejects.Text
		Brd_Output1_Delay = txtUnderWgtDelay.Text
		Brd_Output1_Duration = txtUnderWgtDuration.Text
		Brd_Output2_Delay = txtNormalWgtDelay.Text
		Brd_Output2_Duration = txtNormalWgtDuration.Text
		Brd_Output3_Delay = txtOverWgtDelay.Text
		Brd_Output3_Duration = txtOverWgtDuration.Text
		Brd_CorrectionFactor = txtCorrectionFactor.Text
		Brd_OnScaleTime = txtOnScaleTime.Text
		Brd_PreSensorIgnoreTime = txtPreSensorIgnoreTime.Text
		Brd_SensorTimeout = txtSensorTimeout.Text
		Brd_VolumeItems = txtVolumeItems.Text
		Brd_FailLimit = TxtFailLimit.Text
		If RB_CheckWeigher.Checked Then
			txtWork.Text = "CHW"
		Else
			txtWork.Text = "CAW"
		End If
		Brd_OperatorMode = txtWork.Text
		If chkAutoZeroAct.CheckState = System.Windows.Forms.CheckState.Checked Then
			txtWork.Text = "1"
		Else
			txtWork.Text = "0"
		End If
		Brd_AutoZeroAct = txtWork.Text
		Brd_AutoZeroMin = txtZeroMin.Text
		Brd_AutoZeroMax = txtZeroMax.Text
		Brd_AutoZeroTime = txtAutoZero_TimeLimit.Text
		' On older cards Brd_Tare is not refreshed and keeps whatever value it held before.
		If iCard_version1000 >= ciMinValidCardVersion Then
			Brd_Tare = txtTare.Text
		End If
		Brd_Filter1 = txtFilter1.Text
		Brd_Filter2 = txtFilter2.Text
		Brd_Decimator = txtDecimator.Text
		If RBNormalyClose.Checked Then
			txtWork.Text = "0"
		Else
			txtWork.Text = "1"
		End If
		Brd_Polarity = txtWork.Text
		Brd_RS484Address = txtRS485address.Text
		If ChkmodeStartsByReSet.CheckState = System.Windows.Forms.CheckState.Checked Then
			txtWork.Text = "1"
		Else
			txtWork.Text = "0"
		End If
		brd_Mode_Start_After_BoardReset = txtWork.Text
	End Sub

	''' <summary>
	''' Returns a weighted mismatch count between library and board values. Most fields add 1, while
	''' the auto-zero, filter, decimator, polarity, RS485 and reset-mode fields add 1001. At most 21
	''' fields add 1, so the two counts never mix: a result of 1003 means one 1001-weighted mismatch
	''' (1003 \ 1001) and two others (1003 Mod 1001). Zero means everything matches.
	''' </summary>
	Public Function Are_Board_Param_The_Same_Lib_Param() As Integer
		Dim iRetVal As Integer
		Dim fLibSetpoint As Single
		iRetVal = 0

		' The library setpoint text is converted to Single and then passed back through
		' ToString(gsCurResolutionFormat) into the same Single. This rounds it to the current
		' display resolution before comparing. With a format of "0.0", for example, 12.34 becomes
		' 12.3.
		fLibSetpoint = Lbr_txtSP1
		fLibSetpoint = fLibSetpoint.ToString(gsCurResolutionFormat)
		If Not Is_BoardParam_As_LibParam(txtSP1, fLibSetpoint, Brd_txtSP1) Then
			iRetVal = iRetVal + 1
		End If

		fLibSetpoint = Lbr_txtSP2
		fLibSetpoint = fLibSetpoint.ToString(gsCurResolutionFormat)
		If Not Is_BoardParam_As_LibParam(txtSP2, fLibSetpoint, Brd_txtSP2) Then
			iRetVal = iRetVal + 1
		End If

		fLibSetpoint = Lbr_txtSP3
		fLibSetpoint = fLibSetpoint.ToString(gsCurResolutionFormat)
		If Not Is_BoardParam_As_LibParam(txtSP3, fLibSetpoint, Brd_txtSP3) Then
			iRetVal = iRetVal + 1
		End If

		' A setpoint-index mismatch also recolours the setpoint radio buttons through
		' Set_BackColor_for_RB_SP.
		If Not Is_BoardParam_As_LibParam(txtSetPoint_index, Lbr_SetPoint_index, Brd_SetPoint_index) Then
			' Color differences SetPoint_index radiobuttons array&BackColor property
			'the purpose is to open the list
			Set_BackColor_for_RB_SP()
			iRetVal = iRetVal + 1
		End If

		If Not Is_BoardParam_As_LibParam(txtMinWgtLimit_P, Lbr_MinWgtLimit_P, Brd_MinWgtLimit_P) Then iRetVal = iRetVal + 1
		If Not Is_BoardParam_As_LibParam(txtMaxWgtLimit_P, Lbr_MaxWgtLimit_P, Brd_MaxWgtLimit_P) Then iRetVal = iRetVal + 1
		If Not Is_BoardParam_As_LibParam(txtOneOrTowRejects, Lbr_OneOrTowRejects, Brd_OneOrTowRejects) Then iRetVal = iRetVal + 1
		If Not Is_BoardParam_As_LibParam(txtUnderWgtDelay, Lbr_Output1_Delay, Brd_Output1_Delay) Then iRetVal = iRetVal + 1
		If Not Is_BoardParam_As_LibParam(txtUnderWgtDuration, Lbr_Output1_Duration, Brd_Output1_Duration) Then iRetVal = iRetVal + 1
		If Not Is_BoardParam_As_LibParam(txtNormalWgtDelay, Lbr_Output2_Delay, Brd_Output2_Delay) Then iRetVal = iRetVal + 1
		If Not Is_BoardParam_As_LibParam(txtNormalWgtDuration, Lbr_Output2_Duration, Brd_Output2_Duration) Then iRetVal = iRetVal + 1
		If Not Is_BoardParam_As_LibParam(txtOverWgtDelay, Lbr_Output3_Delay, Brd_Output3_Delay) Then iRetVal = iRetVal + 1
		If Not Is_BoardParam_As_LibParam(txtOverWgtDuration, Lbr_Output3_Duration, Brd_Output3_Duration) Then iRetVal = iRetVal + 1
		If Not Is_BoardParam_As_LibParam(txtCorrectionFactor, Lbr_CorrectionFactor, Brd_CorrectionFactor) Then iRetVal = iRetVal + 1
		If Not Is_BoardParam_As_LibParam(txtOnScaleTime, Lbr_OnScaleTime, Brd_OnScaleTime) Then iRetVal = iRetVal + 1
		If Not Is_BoardParam_As_LibParam(txtPreSensorIgnoreTime, Lbr_PreSensorIgnoreTime, Brd_PreSensorIgnoreTime) Then iRetVal = iRetVal + 1
		If Not Is_BoardParam_As_LibParam(txtSensorTimeout, Lbr_SensorTimeout, Brd_SensorTimeout) Then iRetVal = iRetVal + 1
		If Not Is_BoardParam_As_LibParam(txtVolumeItems, Lbr_VolumeItems, Brd_VolumeItems) Then iRetVal = iRetVal + 1
		If Not Is_BoardParam_As_LibParam(TxtFailLimit, Lbr_FailLimit, Brd_FailLimit) Then iRetVal = iRetVal + 1
		If Not Is_BoardParam_As_LibParam(RB_CheckWeigher, lbr_OperatorMode, Brd_OperatorMode) Then iRetVal = iRetVal + 1
		' On an auto-zero mismatch, the check box's click routine is run and the box is enabled
		' before the 1001 weight is added.
		If Not Is_BoardParam_As_LibParam(chkAutoZeroAct, Lbr_AutoZeroAct, Brd_AutoZeroAct) Then
			Call ChkAutoZeroAct__Click()
			chkAutoZeroAct.Enabled = True
			iRetVal = iRetVal + 1001
		End If
		If Not Is_BoardParam_As_LibParam(txtZeroMin, Lbr_AutoZeroMin, Brd_AutoZeroMin) Then iRetVal = iRetVal + 1001
		If Not Is_BoardParam_As_LibParam(txtZeroMax, Lbr_AutoZeroMax, Brd_AutoZeroMax) Then iRetVal = iRetVal + 1001
		If Not Is_BoardParam_As_LibParam(txtAutoZero_TimeLimit, Lbr_AutoZeroTime, Brd_AutoZeroTime) Then iRetVal = iRetVal + 1001

		If iCard_version1000 >= ciMinValidCardVersion Then
			If Not Is_BoardParam_As_LibParam(txtTare, Lbr_Tare, Brd_Tare) Then iRetVal = iRetVal + 1
		End If
		If Not Is_BoardParam_As_LibParam(txtFilter1, Lbr_Filter1, Brd_Filter1) Then iRetVal = iRetVal + 1001
		If Not Is_BoardParam_As_LibParam(txtFilter2, Lbr_Filter2, Brd_Filter2) Then iRetVal = iRetVal + 1001
		If Not Is_BoardParam_As_LibParam(txtDecimator, Lbr_Decimator, Brd_Decimator) Then iRetVal = iRetVal + 1001
		If Not Is_BoardParam_As_LibParam(RBNormalyClose, Lbr_Polarity, Brd_Polarity) Then
			' Brd_Polarity is text, so under Option Strict Off it is converted for the comparison
			' with the number 1.
			If Brd_Polarity = 1 Then
				'"NO (N/O)"
				Call Select_SensorPolarity(RBNormalyClose)
			Else
				'"NC (N/C)""
				Call Select_SensorPolarity(RBNormalyOpen)
			End If
			iRetVal = iRetVal + 1001
		End If
		If Not Is_BoardParam_As_LibParam(txtRS485address, Lbr_RS484Address, Brd_RS484Address) Then iRetVal = iRetVal + 1001
		' The reset-mode check box gets the same treatment as auto-zero: its click routine runs
		' and it is enabled.
		If Not Is_BoardParam_As_LibParam(ChkmodeStartsByReSet, Lbr_Mode_Start_After_BoardReset, brd_Mode_Start_After_BoardReset) Then
			Call ChkmodeStartsByReSet__Click()
			ChkmodeStartsByReSet.Enabled = True
			iRetVal = iRetVal + 1001
		End If

		Are_Board_Param_The_Same_Lib_Param = iRetVal

	End Function

	''' <summary>
	''' Range and resolution checks run only on cards that support tare, the same version guard used
	''' in the comparisons above. fTare_min and fTare_Max give the allowed range.
	''' </summary>
	Private Sub txtTare_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtTare.TextChanged
		If iCard_version1000 >= ciMinValidCardVersion Then
			Txt_box_Changed(sender, fTare_min, fTare_Max, fTare)
			Call Do_Weight_Resolution_Test(sender)
		End If
	End Sub

	Private Sub txtTare_Click(ByVal sender As Object, ByVal e As EventArgs) Handles txtTare.Click
		' Tare is recorded in gsdrSender before the shared text-box click handling runs.
		gsdrSender = sdrSender.Tare
		Call Click_Text_Box(sender, GrTare)
	End Sub

End Class
