' Statistics routines for a form. Each turns one reading string into a weight in fAverJacob,
' counts it as over or under the static weight typed into txtStaticWeightCalib, and may derive a
' correction factor: static weight times fBoardCorrFactor divided by the running mean.
' Do_Statistics_Test_Math and Do_Statistics_Test2_Math each keep their own counter and 1-based
' reading array, and recompute the mean and population standard deviation on every call. All three
' Do_ routines write to the same shared fAverJacob and fAverJacobAver fields. Init_Statistics and
' Init_StatisticsF reset that state, the clear button calls the former after confirmation, and the
' OK button applies the computed factor when it falls inside the allowed range.
Imports System
Imports System.Data.SqlClient
Imports System.Math
Imports System.Xml.XPath
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO
Imports System.Text
Imports System.Windows.Forms
Imports System.Drawing
Imports NineRays.Win.Widgets
Imports RALLELIA.Declarations

Partial Public Class FrmRALLELIA
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Takes a tab-separated reading whose third field (index 2) is the weight. Fewer than three
    ''' fields makes the index throw, and the Catch block logs the message through
    ''' Add_to_ErrorLogFileName instead of passing the exception to the caller.
    ''' </summary>
    Public Sub Do_Statistics_Test_Math(ByVal sReading As String)
        Dim strFunctionName As String = "Do_Statistics_Test_Math"
        Dim strErrorMessage As String = ""
        Dim sValue As String
        Dim i As Integer
        Dim MyStr As String
        Dim sStr As String

        Dim SD_MaxYefim As Single
        Dim SD_AverJacob As Single
        Dim SD_MaxKalman As Single
        Dim SD_AverKalman As Single

        Dim StrCrLf As String
        Try
            Dim splitChars(0) As Char
            ' CType of the sTab string to Char takes its first character, so only that single
            ' character separates fields.
            splitChars(0) = CType(sTab, Char)
            Dim arrFields() As String = sReading.Split(splitChars)
            If arrFields.Length <> 4 Then
            End If
            ' The counter advances before the value is checked and goes back for a reading that is
            ' not a number, so it counts the readings stored.
            iCounterStatmath = iCounterStatmath + 1
            sValue = arrFields(2)
            If IsNumeric2(sValue) Then
                fAverJacob = System.Convert.ToSingle(sValue)
                ' fStaticWeightCalib here is the shared field; when the text box is not numeric it
                ' keeps its last value, and the comparison below uses that value.
                If IsNumeric2(txtStaticWeightCalib.Text) Then
                    fStaticWeightCalib = System.Convert.ToSingle(txtStaticWeightCalib.Text)
                    lblErrMessage.Text = ""
                Else
                    lblErrMessage.Text = "Invalid Data"

                End If
                ' A reading equal to the static weight goes into neither tally; with a static
                ' weight of 10 and a reading of 10, both counters stay unchanged.
                If fAverJacob > fStaticWeightCalib Then
                    iOverCounter = iOverCounter + 1
                    LbLOverCounter.Text = iOverCounter
                Else
                    If fAverJacob < fStaticWeightCalib Then
                        iUnderCounter = iUnderCounter + 1
                        LbLUnderCounter.Text = iUnderCounter
                    End If
                End If


                DLEDResultWeight.Text = fAverJacob.ToString(gsCurResolutionFormat)


                ' ReDim Preserve keeps earlier readings and grows the array to index
                ' iCounterStatmath; the loops start at 1, so element 0 is never read.
                ReDim Preserve fAverJacobArr(iCounterStatmath)
                fAverJacobAver = 0
                fAverJacobArr(iCounterStatmath) = fAverJacob
                ' The mean is rebuilt from every stored reading on each call; readings 10, 12 and
                ' 14 give 36 / 3 = 12.
                For i = 1 To iCounterStatmath
                    fAverJacobAver = fAverJacobAver + fAverJacobArr(i)
                Next i
                fAverJacobAver = fAverJacobAver / iCounterStatmath

                fAverJacobSum2 = 0
                ' Population variance, divided by n rather than n - 1. For 10, 12 and 14 the
                ' squares are 4 + 0 + 4 = 8, 8 / 3 ≈ 2.667, and the square root shows as 1.6330. A
                ' single reading gives 0.
                For i = 1 To iCounterStatmath
                    fAverJacobSum2 = fAverJacobSum2 + (fAverJacobArr(i) - fAverJacobAver) ^ 2
                Next i
                fAverJacobSum2 = fAverJacobSum2 / iCounterStatmath
                SD_AverJacob = CType(Math.Sqrt(fAverJacobSum2), Single)

            Else
                iCounterStatmath = iCounterStatmath - 1
            End If
            If iCounterStatmath <= 1 Then
            End If
            LbLCounterStatistiics.Text = "Item #" & iCounterStatmath.ToString("0")
            ' fMaxAvYefim, fMaxKalman, fAverKalman and their averages are shared fields this
            ' method never sets, so these labels show whatever values they already hold.
            LbLMaxAvYefim.Text = (fMaxAvYefim).ToString("0.00")
            LbLAverJacob.Text = (fAverJacob).ToString("0.00")
            LbLMaxKalman.Text = (fMaxKalman).ToString("0.00")
            LbLAverKalman.Text = (fAverKalman).ToString("0.00")
            LbLMaxAvYefimAver.Text = (fMaxAvYefimAver).ToString("0.00")
            LbLAverJacobAver.Text = (fAverJacobAver).ToString("0.00")
            LbLMaxKalmanAver.Text = (fMaxKalmanAver).ToString("0.00")
            LbLAverKalmanAver.Text = (fAverKalmanAver).ToString("0.00")
            LbLMaxAvYefimSD.Text = SD_MaxYefim.ToString("0.0000")
            LbLAverJacobSD.Text = SD_AverJacob.ToString("0.0000")
            LbLMaxKalmanSD.Text = SD_MaxKalman.ToString("0.0000")
            LbLAverKalmanSD.Text = SD_AverKalman.ToString("0.0000")
            fCurStDev(1) = SD_MaxYefim
            fCurStDev(2) = SD_AverJacob
            fCurStDev(3) = SD_MaxKalman
            fCurStDev(4) = SD_AverKalman
            ' fCurStDev is 1-based with four slots, in the order of the four label columns above.
            Dim fMin As Single = fCurStDev(1)
            For i = 2 To 4
                If fMin > fCurStDev(i) Then fMin = fCurStDev(i)
            Next i
            LbLMaxAvYefimCounter.ForeColor = Color.Black
            LbLAverJacobCounter.ForeColor = Color.Black
            LbLMaxKalmanCounter.ForeColor = Color.Black
            LbLAverKalmanCounter.ForeColor = Color.Black

            If IsNumeric2(txtStaticWeightCalib.Text) Then
                ' This local shadows the shared fStaticWeightCalib for the rest of the method;
                ' CType parses the text box afresh.
                Dim fStaticWeightCalib As Single = CType(txtStaticWeightCalib.Text, Single)
                ' A zero board factor is replaced by 1 to prevent a division by zero; the change
                ' stays in the shared field for later calls.
                If fBoardCorrFactor = 0 Then fBoardCorrFactor = 1
                If fAverJacobAver > 0 And fStaticWeightCalib > 0 Then
                    ' Works out as static × board / mean. Static 10, mean 12.5 and board 1 give
                    ' 0.8000; with board 1.1, 10 / (12.5 / 1.1) ≈ 0.8800.
                    Dim fWeightCalibFactor As Single = fStaticWeightCalib / (fAverJacobAver / fBoardCorrFactor)
                    LbLCorrectionFactorCalib.Text = fWeightCalibFactor.ToString("0.0000")
                    GrNewCorrectionFactor.Enabled = True
                    btnOKCorrectionFactor.Enabled = True
                Else
                    ' The Integer 1 is converted implicitly to the text "1"; the group and OK
                    ' button keep whatever enabled state they already had.
                    LbLCorrectionFactorCalib.Text = 1
                End If
            Else
                LbLCorrectionFactorCalib.Text = 1
            End If
            ' iStDevCounter is only reset here, in Init_Statistics, so these labels show the
            ' values it held at the last reset or that something else has set.
            LbLMaxAvYefimCounter.Text = iStDevCounter(1).ToString("0")
            LbLAverJacobCounter.Text = iStDevCounter(2).ToString("0")
            LbLMaxKalmanCounter.Text = iStDevCounter(3).ToString("0")
            LbLAverKalmanCounter.Text = iStDevCounter(4).ToString("0")

            MyStr = "#" & iCounterStatmath.ToString("0")
            MyStr = MyStr & "    Max   = " & (fMaxAvYefim).ToString("0.00")
            MyStr = MyStr & "    Ave   = " & (fAverJacob).ToString("0.00")
            MyStr = MyStr & "    MxK   = " & (fMaxKalman).ToString("0.00")
            MyStr = MyStr & "    AvK   = " & (fAverKalman).ToString("0.00")

            sStr = "===>  MaxSD = " & SD_MaxYefim.ToString("0.0000")
            sStr = sStr & "   AveSD = " & SD_AverJacob.ToString("0.0000")
            sStr = sStr & "   MxKSD = " & SD_MaxKalman.ToString("0.0000")
            sStr = sStr & "   AvKSD = " & SD_AverKalman.ToString("0.0000")
            StrCrLf = vbCr
            sStr = sStr & StrCrLf
            btnClearStatistics.Enabled = True
        Catch exc As Exception
            strErrorMessage = exc.Message
            Add_to_ErrorLogFileName(sModule & " " & strFunctionName & " " & strErrorMessage)


        End Try
    End Sub
    ''' <summary>
    ''' Takes the whole string as the reading, with no splitting. Readings are counted in
    ''' iCounterStatmathF, which is never reduced, so non-numeric calls are counted too. Over and
    ''' under counts go to the F counters without touching any label. When SaveToLog_Flag is set,
    ''' each call appends fAverJacob to LogArr_Wgt, so a non-numeric call repeats the previous
    ''' weight.
    ''' </summary>
    Public Sub Do_Statistics_TestF_Math(ByVal sReading As String)
        Dim strFunctionName As String = "Do_Statistics_TestF_Math"
        Dim strErrorMessage As String = ""
        Dim sValue As String
        Dim i As Integer
        Dim MyStr As String

        Dim SD_MaxYefim As Single
        Dim SD_AverJacob As Single
        Dim fStaticWeightCalib As Single
        Dim SD_MaxKalman As Single
        Dim SD_AverKalman As Single

        ' Runs outside the Try, so an exception from OpenStatisticsFile reaches the caller.
        ' Resetting the counter with Init_StatisticsF makes the next call open the file again.
        If iCounterStatmathF = 0 Then OpenStatisticsFile()

        Try
            iCounterStatmathF = iCounterStatmathF + 1

            sValue = sReading
            If IsNumeric2(sValue) Then
                fAverJacob = System.Convert.ToSingle(sValue)
                ' fStaticWeightCalib is a local here and starts at 0 on each call; with
                ' non-numeric static text a reading of 5 compares against 0 and counts as over.
                If IsNumeric2(txtStaticWeightCalib.Text) Then
                    fStaticWeightCalib = System.Convert.ToSingle(txtStaticWeightCalib.Text)
                    ' The error text is cleared only while the advanced tab is selected, but
                    ' "Invalid Data" is set whatever tab is shown.
                    If Me.SelectedTab_Text = cTabNameAdvanced Then
                        lblErrMessage.Text = ""
                    End If
                Else
                    lblErrMessage.Text = "Invalid Data"

                End If
                If fAverJacob > fStaticWeightCalib Then
                    iOverCounterF = iOverCounterF + 1
                Else
                    If fAverJacob < fStaticWeightCalib Then
                        iUnderCounterF = iUnderCounterF + 1
                    End If
                End If
                DLEDResultWeight.Text = fAverJacob.ToString(gsCurResolutionFormat)


                ' A numeric reading resets the shared mean to 0, so the "> 0" test further down
                ' fails on those calls and the factor is not computed.
                fAverJacobAver = 0


            Else

            End If
            If iCounterStatmathF <= 1 Then
            End If

            fCurStDev(1) = SD_MaxYefim
            fCurStDev(2) = SD_AverJacob
            fCurStDev(3) = SD_MaxKalman
            fCurStDev(4) = SD_AverKalman

            Dim fMin As Single = fCurStDev(1)
            For i = 2 To 4
                If fMin > fCurStDev(i) Then fMin = fCurStDev(i)
            Next i
            LbLMaxAvYefimCounter.ForeColor = Color.Black
            LbLAverJacobCounter.ForeColor = Color.Black
            LbLMaxKalmanCounter.ForeColor = Color.Black
            LbLAverKalmanCounter.ForeColor = Color.Black
            If IsNumeric2(txtStaticWeightCalib.Text) Then
                Dim fStaticWeightCalib2 As Single = CType(txtStaticWeightCalib.Text, Single)
                If fBoardCorrFactor = 0 Then fBoardCorrFactor = 1
                ' This branch can only run after a non-numeric reading, when fAverJacobAver still
                ' holds a value left by another routine.
                If fAverJacobAver > 0 And fStaticWeightCalib2 > 0 Then
                    Dim fWeightCalibFactor As Single = fStaticWeightCalib2 / (fAverJacobAver / fBoardCorrFactor)
                    GrNewCorrectionFactor.Enabled = True
                    btnOKCorrectionFactor.Enabled = True
                Else
                End If
            Else
            End If

            MyStr = "#" & iCounterStatmathF.ToString("0")
            MyStr = MyStr & " = " & (fAverJacob).ToString("0.00")
            btnClearStatistics.Enabled = True

            If SaveToLog_Flag Then
                ' LogArr_Wgt is 1-based like the statistics arrays; Now records local time only
                ' when the first entry is stored.
                LogArrIndex = LogArrIndex + 1
                If LogArrIndex = 1 Then
                    LogStartDateTime = Now
                End If
                ReDim Preserve LogArr_Wgt(LogArrIndex)
                LogArr_Wgt(LogArrIndex) = fAverJacob
            End If

        Catch exc As Exception
            strErrorMessage = exc.Message
            Add_to_ErrorLogFileName(sModule & " " & strFunctionName & " " & strErrorMessage)

        End Try
    End Sub
    ''' <summary>
    ''' Same flow as Do_Statistics_Test_Math, but with the whole string as the reading and with its
    ''' own counter, array and over/under tallies. Labels are refreshed only when
    ''' RunStatistics_Test2_Flag is set. The shared fAverJacobAver and the correction factor label
    ''' are updated on every call.
    ''' </summary>
    Public Sub Do_Statistics_Test2_Math(ByVal sReading As String)
        Dim strFunctionName As String = "Do_Statistics_Test2_Math"
        Dim strErrorMessage As String = ""
        Dim sValue As String
        Dim i As Integer
        Dim MyStr As String

        Dim SD_MaxYefim As Single
        Dim SD_AverJacob As Single
        Dim fStaticWeightCalib As Single
        Dim SD_MaxKalman As Single
        Dim SD_AverKalman As Single

        Try
            iCounterStatmath2 = iCounterStatmath2 + 1

            sValue = sReading
            If IsNumeric2(sValue) Then
                fAverJacob = System.Convert.ToSingle(sValue)
                If IsNumeric2(txtStaticWeightCalib.Text) Then
                    fStaticWeightCalib = System.Convert.ToSingle(txtStaticWeightCalib.Text)
                    ' Only the advanced tab clears the error text here, matching the F variant.
                    If Me.SelectedTab_Text = cTabNameAdvanced Then
                        lblErrMessage.Text = ""
                    End If
                Else
                    lblErrMessage.Text = "Invalid Data"

                End If
                If fAverJacob > fStaticWeightCalib Then
                    iOverCounter2 = iOverCounter2 + 1

                Else
                    If fAverJacob < fStaticWeightCalib Then
                        iUnderCounter2 = iUnderCounter2 + 1
                    End If
                End If
                If RunStatistics_Test2_Flag Then
                    ' Integer tallies are converted implicitly to label text.
                    LbLOverCounter.Text = iOverCounter2
                    LbLUnderCounter.Text = iUnderCounter2
                End If
                DLEDResultWeight.Text = fAverJacob.ToString(gsCurResolutionFormat)


                ' Same 1-based growth, mean and population standard deviation as the first
                ' variant, kept in fAverJacobArr2 so the two runs do not mix.
                ReDim Preserve fAverJacobArr2(iCounterStatmath2)
                fAverJacobAver = 0
                fAverJacobArr2(iCounterStatmath2) = fAverJacob
                For i = 1 To iCounterStatmath2
                    fAverJacobAver = fAverJacobAver + fAverJacobArr2(i)
                Next i
                fAverJacobAver = fAverJacobAver / iCounterStatmath2

                fAverJacobSum2 = 0
                For i = 1 To iCounterStatmath2
                    fAverJacobSum2 = fAverJacobSum2 + (fAverJacobArr2(i) - fAverJacobAver) ^ 2
                Next i
                fAverJacobSum2 = fAverJacobSum2 / iCounterStatmath2
                SD_AverJacob = CType(Math.Sqrt(fAverJacobSum2), Single)

            Else
                ' Undoes the increment for a non-numeric reading, so the counter matches the
                ' number of stored readings.
                iCounterStatmath2 = iCounterStatmath2 - 1
            End If
            If iCounterStatmath2 <= 1 Then
            End If
            If RunStatistics_Test2_Flag Then
                LbLCounterStatistiics.Text = "Item #" & iCounterStatmath2.ToString("0")
                LbLMaxAvYefim.Text = (fMaxAvYefim).ToString("0.00")
                LbLAverJacob.Text = (fAverJacob).ToString("0.00")
                LbLMaxKalman.Text = (fMaxKalman).ToString("0.00")
                LbLAverKalman.Text = (fAverKalman).ToString("0.00")
                LbLMaxAvYefimAver.Text = (fMaxAvYefimAver).ToString("0.00")
                LbLAverJacobAver.Text = (fAverJacobAver).ToString("0.00")
                LbLMaxKalmanAver.Text = (fMaxKalmanAver).ToString("0.00")
                LbLAverKalmanAver.Text = (fAverKalmanAver).ToString("0.00")
                LbLMaxAvYefimSD.Text = SD_MaxYefim.ToString("0.0000")
                LbLAverJacobSD.Text = SD_AverJacob.ToString("0.0000")
                LbLMaxKalmanSD.Text = SD_MaxKalman.ToString("0.0000")
                LbLAverKalmanSD.Text = SD_AverKalman.ToString("0.0000")
            End If
            fCurStDev(1) = SD_MaxYefim
            fCurStDev(2) = SD_AverJacob
            fCurStDev(3) = SD_MaxKalman
            fCurStDev(4) = SD_AverKalman

            Dim fMin As Single = fCurStDev(1)
            For i = 2 To 4
                If fMin > fCurStDev(i) Then fMin = fCurStDev(i)
            Next i
            LbLMaxAvYefimCounter.ForeColor = Color.Black
            LbLAverJacobCounter.ForeColor = Color.Black
            LbLMaxKalmanCounter.ForeColor = Color.Black
            LbLAverKalmanCounter.ForeColor = Color.Black

            If IsNumeric2(txtStaticWeightCalib.Text) Then
                Dim fStaticWeightCalib2 As Single = CType(txtStaticWeightCalib.Text, Single)
                If fBoardCorrFactor = 0 Then fBoardCorrFactor = 1
                ' Here the mean comes from the readings just stored; static 20 with mean 16 and
                ' board 1 gives 1.2500.
                If fAverJacobAver > 0 And fStaticWeightCalib2 > 0 Then
                    Dim fWeightCalibFactor As Single = fStaticWeightCalib2 / (fAverJacobAver / fBoardCorrFactor)
                    LbLCorrectionFactorCalib.Text = fWeightCalibFactor.ToString("0.0000")
                    GrNewCorrectionFactor.Enabled = True
                    btnOKCorrectionFactor.Enabled = True
                Else
                    LbLCorrectionFactorCalib.Text = 1
                End If
            Else
                LbLCorrectionFactorCalib.Text = 1
            End If
            If RunStatistics_Test2_Flag Then
                LbLMaxAvYefimCounter.Text = iStDevCounter(1).ToString("0")
                LbLAverJacobCounter.Text = iStDevCounter(2).ToString("0")
                LbLMaxKalmanCounter.Text = iStDevCounter(3).ToString("0")
                LbLAverKalmanCounter.Text = iStDevCounter(4).ToString("0")
            End If

            MyStr = "#" & iCounterStatmath2.ToString("0")
            MyStr = MyStr & " = " & (fAverJacob).ToString("0.00")

            btnClearStatistics.Enabled = True
        Catch exc As Exception
            strErrorMessage = exc.Message
            Add_to_ErrorLogFileName(sModule & " " & strFunctionName & " " & strErrorMessage)

        End Try
    End Sub
    Private Sub txtBufferSize_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBufferSize.TextChanged
        ' Passes the bounds and the target field to Txt_box_Changed, which holds the handling for
        ' this text box.
        Txt_box_Changed(sender, fBufferSize_min, fBufferSize_Max, fBufferSize)
    End Sub
    ''' <summary>
    ''' Resets only the F run: its counter, so the next reading reopens the statistics file, plus
    ''' its tallies and three shared arrays. Labels, LogArrIndex and LogArr_Wgt are left as they
    ''' are.
    ''' </summary>
    Public Sub Init_StatisticsF()
        iCounterStatmathF = 0
        fMinAvArr = Nothing
        fMaxKalmanArr = Nothing
        fAverKalmanArr = Nothing
        iOverCounterF = 0
        iUnderCounterF = 0

    End Sub
    ''' <summary>
    ''' Resets both the Test and Test2 runs but not iCounterStatmathF. Setting the arrays to Nothing
    ''' lets the next ReDim Preserve start a new array. The correction label becomes empty text,
    ''' which Init_Tab_Advanced treats as non-numeric and uses to keep the OK button disabled.
    ''' </summary>
    Public Sub Init_Statistics()
        Dim i As Integer
        iCounterStatmath = 0
        iCounterStatmath2 = 0

        For i = 1 To 4
            iStDevCounter(i) = 0
        Next i
        fMaxAvYefimArr = Nothing
        fAverJacobArr = Nothing
        fAverJacobArr2 = Nothing
        fMinAvArr = Nothing
        fMaxKalmanArr = Nothing
        fAverKalmanArr = Nothing
        LbLCounterStatistiics.Text = "Item #0"
        LbLMaxAvYefim.Text = "0"
        LbLAverJacob.Text = "0"
        LbLMaxKalman.Text = "0"
        LbLAverKalman.Text = "0"
        LbLMaxAvYefimAver.Text = "0"
        LbLAverJacobAver.Text = "0"
        LbLMaxKalmanAver.Text = "0"
        LbLAverKalmanAver.Text = "0"
        LbLMaxAvYefimSD.Text = "0"
        LbLAverJacobSD.Text = "0"
        LbLMaxKalmanSD.Text = "0"
        LbLAverKalmanSD.Text = "0"
        LbLMaxAvYefimCounter.Text = "0"
        LbLAverJacobCounter.Text = "0"
        LbLMaxKalmanCounter.Text = "0"
        LbLAverKalmanCounter.Text = "0"
        btnOKCorrectionFactor.Enabled = False
        btnClearStatistics.Enabled = False
        LbLCorrectionFactorCalib.Text = ""
        iOverCounter = 0
        iUnderCounter = 0
        iOverCounter2 = 0
        iUnderCounter2 = 0
        ' Both tallies are 0 at this point; the Test2 pair is what fills the labels.
        LbLOverCounter.Text = iOverCounter2
        LbLUnderCounter.Text = iUnderCounter2

    End Sub

    Private Sub btnClearStatistics_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearStatistics.Click
        ' Button2, "No", is the default, so pressing Enter keeps the statistics.
        Dim iResult As DialogResult = MessageBox.Show("Are you sure you want to clear statistics?", "Attention!!!", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If iResult = DialogResult.Yes Then
            Init_Statistics()
        Else
            Exit Sub
        End If

    End Sub

    Private Sub btnOKCorrectionFactor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOKCorrectionFactor.Click
        ' The label holds the factor formatted to four decimals by a statistics routine, or "1".
        Dim newCorrectionFactor As Single = CType(LbLCorrectionFactorCalib.Text, Single)

        ' Both range ends are inclusive.
        If fCorrectionFactor_min <= newCorrectionFactor And newCorrectionFactor <= fCorrectionFactor_Max Then
            OKCorrectionFactor_Flag2 = True
            ' The old text-box value is saved before the box is overwritten with the new factor;
            ' swapping these two lines would store the new factor in both places.
            fBoard_CorrectionFactor = System.Convert.ToSingle(txtCorrectionFactor.Text)
            txtCorrectionFactor.Text = LbLCorrectionFactorCalib.Text
            lblErrMessage.Visible = True
            iSaveCorrectionFactorToboard_Flag = 1
            ' Stays disabled until a later statistics reading with a positive mean enables it
            ' again.
            btnOKCorrectionFactor.Enabled = False
        Else
            Dim sStr As String
            ' One decimal place, so bounds of 0.5 and 2 show as "0.5 - 2.0".
            Dim sStr2 As String = fCorrectionFactor_min.ToString("0.0") & " - " & fCorrectionFactor_Max.ToString("0.0")
            sStr = "The calculated Correction Factor is out of range [" & sStr2 & "]." & vbLf & vbCr
            sStr = sStr & "Please, specify 'Static Weight' correctly and click 'Start Statistics' again." & vbLf & vbCr
            MessageBox.Show(sStr, "Attention!!!", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Do_Stop_Statistics()
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Sets up the advanced tab each time it is shown. It sets visibility, prefills the static
    ''' weight and decides which calibration controls are enabled. Later steps override earlier
    ''' ones.
    ''' </summary>
    Public Sub Init_Tab_Advanced()
        Do_Visible_CSP_RW_Toal_Fail_Log(True)
        btnSaveToBoard.Visible = False
        btnUnDoAllChanges.Visible = btnSaveToBoard.Visible
        LbLAdvanced.Text = "We (Northwind Scales) permanently improve our production.Please, welcome to our site http:\\northwind-scales.example to know about last our achievements. "
        LbLAdvanced.Visible = False
        LbLAverJacobCap.Text = "Results"
        If iCurrApplStatus = ciApplStatusAdvanced_Start Then
            LbLDynamicWeight.Text = "READY"
            lblErrMessage.Text = ""
        End If
        If Not IsNumeric2(LbLCorrectionFactorCalib.Text) Then
            btnOKCorrectionFactor.Enabled = False
        Else
            ' The absolute value is never negative, so any numeric label text enables the group.
            If Math.Abs(CSng(LbLCorrectionFactorCalib.Text) - 1) >= 0 Then
                GrNewCorrectionFactor.Enabled = True
            End If
        End If
        If LbLCounterStatistiics.Text = "Item #0" Then
            txtStaticWeightCalib.Enabled = True
            GrNewCorrectionFactor.Enabled = True
        End If
        ' Overrides the enabling done just above: the static weight box follows the Start
        ' Statistics button unless the status check below enables it again.
        txtStaticWeightCalib.Enabled = btnStartStatistics.Enabled
        If txtStaticWeightCalib.Enabled Then
            ' A "0" or non-numeric static weight is replaced by the text of the current setpoint
            ' display.
            If txtStaticWeightCalib.Text = "0" Or Not (IsNumeric2(txtStaticWeightCalib.Text)) Then
                txtStaticWeightCalib.Text = DLED_CurSetpoint.Text

            End If
        End If
        ' Applied last, so this status value enables both controls whatever was decided above.
        If iFlag_Static_weight_Status = 123 Then
            txtStaticWeightCalib.Enabled = True
            GrNewCorrectionFactor.Enabled = True
        End If

        toolTip1.SetToolTip(Me.btnOKCorrectionFactor, "Stop Statistics and Save")

    End Sub
    ''' <summary>
    ''' Stores the selected tab's text in SelectedTab_Text, which the statistics routines check
    ''' before clearing the error label. It then calls the matching tab's init routine. The operate
    ''' tab also hides the virtual keyboard check box, and unmatched tabs get only the shared
    ''' tooltip setup.
    ''' </summary>
    Private Sub Tab_General_Click()
        Me.ChkVirtualKeyBoard.Visible = True
        Dim SelectedTabIndex As Integer = Me.TbC_CHW_Parameters.SelectedIndex
        Me.SelectedTab_Text = Me.TbC_CHW_Parameters.SelectedTab.Text
        Me.sCurrentTabName = Me.SelectedTab_Text
        Me.Init_toolTips()
        Select Case SelectedTab_Text
            Case cTabNameOperate

                Me.ChkVirtualKeyBoard.Visible = False
                Me.Init_Tab_Operate_Interface()
            Case cTabNameGeneral
                Me.Init_Tab_General_Interface()
            Case cTabNameOperatorParameters
                Me.Init_Tab_OperatorParameters()
            Case cTabNameAdvanced
                Me.Init_Tab_Advanced()


        End Select
        ' Updated after the init call, so during init Prev_tab_index still holds the tab that was
        ' left.
        Me.Prev_tab_index = Me.TbC_CHW_Parameters.SelectedIndex

    End Sub
End Class
