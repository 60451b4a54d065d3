' Connects the form's setting boxes to a pop-up virtual keyboard, and also prepares the log folder
' and its file dialog. Each Click handler first stores the clicked field's kind in gsdrSender and
' then calls Click_Text_Box. Click_Text_Box saves the box's text and back colour and picks numeric
' or text mode. It then calls Show_VirtualKeyBoard, which creates frmKeyBoard, disables the
' editing controls, highlights the box and places the keyboard according to gsdrSender.
' RestoreBackColor4LastTxtBox_VirtKeyBoard reads the same gsdrSender and StartSP_BackColor to undo
' the highlight, so those two shared fields must stay unchanged until it runs.
Imports System
Imports System.IO
Imports System.IO.Ports
Imports Microsoft.Win32
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.CallType

Imports System.Windows
Imports System.Windows.Forms
Imports CommunicationGlobals
Imports NineRays.Win.Widgets
Imports System.Drawing
Imports SDMan
Imports System.Drawing.Printing

Partial Public Class FrmRALLELIA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The dialog is passed as Object and set up late-bound, so any object exposing these
    ''' properties works, and a missing property fails only at run time; the folder is rebuilt from
    ''' Appldir on every call.
    ''' </summary>
    Sub Init_Directory(ByVal sPrefix As String, ByVal openFileDialog1 As Object)

        sLOG_Dir = Appldir & "\LOG"


        With openFileDialog1
            .InitialDirectory = sLOG_Dir
            .RestoreDirectory = True
            ' The filter holds three name/pattern pairs, and FilterIndex is 1-based, so the dialog
            ' opens on the Log*.txt pair.
            .Filter = "Log ChW files (Log*.txt)|Log*.txt|txt files (*.txt)|*.txt|All files (*.*)|*.*"
            .FilterIndex = 1
        End With

    End Sub

    ''' <summary>
    ''' Directory.CreateDirectory also creates any missing parent folders, so only Appldir's path
    ''' must be valid.
    ''' </summary>
    Private Sub Do_DATA_Folders()
        sLOG_Dir = Appldir & "\LOG"
        If Not Directory.Exists(sLOG_Dir) Then Directory.CreateDirectory(sLOG_Dir)
    End Sub

    ''' <summary>
    ''' Caches the full-screen client area and caption height in the f* fields read later by
    ''' Show_VirtualKeyBoard, then decides whether the keyboard is on.
    ''' </summary>
    Sub Init_data_For_VirtKeyBoard()
        Dim X As Long
        Dim y As Long

        X = GetSystemMetrics(SM_CXSCREEN)
        y = GetSystemMetrics(SM_CYSCREEN)

        fSM_CXFULLSCREEN = GetSystemMetrics(SM_CXFULLSCREEN)
        fSM_CYFULLSCREEN = GetSystemMetrics(SM_CYFULLSCREEN)

        fSM_CYCAPTION = GetSystemMetrics(SM_CYCAPTION)

        ' With a physical keyboard the user's saved choice sets the checkbox; without one the
        ' checkbox is forced to Checked (1), so Click_Text_Box never exits early.
        If gPC_has_real_Keyboard Then

            Load_User_Keyboard_Selection()

        Else
            ChkVirtualKeyBoard.CheckState = 1
        End If
        Init_txt_names_VKB()


    End Sub

    ''' <summary>
    ''' Opens a new keyboard form for TxtBox, disables every editing control and places the keyboard
    ''' by gsdrSender, using fraConteiner and frm only in the Case Else layout.
    ''' </summary>
    Sub Show_VirtualKeyBoard(ByVal TxtBox As TextBox, ByVal fraConteiner As System.Windows.Forms.Control, ByVal frm As System.Windows.Forms.Form)
        Dim FontSizeScale As Single
        Dim SM_CYCAPTION_NO_SCALED As Single
        Dim TmpLeft As Single
        Dim TmpTop As Single

        Dim FraContainer_Left As Single
        Dim FraContainer_Top As Single
        Dim FraContainer_Width As Single
        Dim FraContainer_Height As Single

        Dim frm_Top As Single
        Dim frm_Left As Single
        Dim frm_Width As Single
        Dim frm_Height As Single

        Dim sMethod_Name As String = "Show_VirtualKeyBoard"
        Dim sError As String = ""


        ' A failure while creating or showing the keyboard is only logged, and the rest of the
        ' method still runs against whatever frmKeyBoard then holds.
        Try
            frmKeyBoard = New frmKeyBoardC
            frmKeyBoard.Show()
            frmKeyBoard.BringToFront()

        Catch ex As Exception

            sError = ex.Message
            Add_to_ErrorLogFileName(sModule & " " & sMethod_Name & " " & sError)

        End Try

        ' With the scale fixed at 1, every "scaled" value below equals its input; for example, a
        ' container Left of 300 stays 300.
        FontSizeScale = 1
        ' Disabling the inputs stops another box from being clicked, which would overwrite
        ' gsdrSender and StartSP_BackColor while this keyboard is open.
        Do_cmd_Change_Enabled(False)

        '=============================================================

        Dim nfSM_CXFULLSCREEN As Single
        Dim nfSM_CYFULLSCREEN As Single

        nfSM_CXFULLSCREEN = fSM_CXFULLSCREEN * FontSizeScale
        nfSM_CYFULLSCREEN = fSM_CYFULLSCREEN * FontSizeScale


        SM_CYCAPTION_NO_SCALED = fSM_CYCAPTION * FontSizeScale

        '============================================================================================

        FraContainer_Top = fraConteiner.Top * FontSizeScale
        FraContainer_Left = fraConteiner.Left * FontSizeScale
        FraContainer_Width = fraConteiner.Width * FontSizeScale
        FraContainer_Height = fraConteiner.Height * FontSizeScale


        frm_Top = frm.Top
        frm_Left = frm.Left
        frm_Width = frm.Width
        frm_Height = frm.Height

        '=============================================================

        frmKeyBoard.txtDigNumber.Text = gsDigText
        TxtBox.BackColor = ColorTxtAct4VirtKeyBoard


        ' Yellow is the colour that stays; the original colour was saved in StartSP_BackColor
        ' beforehand, so it can be restored.
        TxtBox.BackColor = Color.Yellow


        ' Numeric mode shrinks the keyboard to 266 pixels high; text mode keeps the designer
        ' height and uses Tahoma 10 pt with GDI character set byte 204.
        If Virt_keyBoard_Numeric Then
            frmKeyBoard.Height = 266
        Else
            frmKeyBoard.txtDigNumber.Font = New Font("Tahoma", 10, FontStyle.Regular, GraphicsUnit.Point, CType(204, Byte))
        End If


        frmKeyBoard.LbLValueName.Visible = True

        '=========================================================
        'Compute the left point
        Dim xNew As Single
        Dim x_no_scale1 As Single

        ' Placement depends only on which field was clicked; the listed kinds get fixed
        ' coordinates, and every other kind falls through to the computed layout.
        Select Case gsdrSender

            Case sdrSender.SP1, sdrSender.SP2, sdrSender.SP3, sdrSender.Tare

                frmKeyBoard.Top = 254
                frmKeyBoard.Left = 20

            ' Aligns the keyboard's bottom-right corner with this form's; for example, Me.Left
            ' 100, Me.Width 800 and a keyboard width of 300 give Left 600.
            Case sdrSender.RS485address, sdrSender.Filter1, sdrSender.Filter2, sdrSender.Decimator, sdrSender.StaticWeightCalib

                ' These placements, like Log_File_Name below, add the form's own screen offset.
                frmKeyBoard.Top = Me.Top + Me.Height - frmKeyBoard.Height

                frmKeyBoard.Left = Me.Left + Me.Width - frmKeyBoard.Width

            Case sdrSender.Sensitivity, sdrSender.BufferSize, sdrSender.ZeroMin, sdrSender.ZeroMax, sdrSender.AutoZero_TimeLimit

                frmKeyBoard.Top = 30
                frmKeyBoard.Left = 20

            Case sdrSender.OverWgtDelay, sdrSender.OverWgtDuration, sdrSender.NormalWgtDelay, sdrSender.NormalWgtDuration, sdrSender.UnderWgtDelay, sdrSender.UnderWgtDuration

                frmKeyBoard.Top = 80
                frmKeyBoard.Left = 20

            Case sdrSender.VolumeItems, sdrSender.FailLimit, sdrSender.CorrectionFactor, sdrSender.OnScaleTime, sdrSender.PreSensorIgnoreTime, sdrSender.SensorTimeout

                frmKeyBoard.Top = 160
                frmKeyBoard.Left = 20

            Case sdrSender.Material_Name

                frmKeyBoard.Top = 160
                ' Puts the keyboard at the right edge of the GrProoduct_Name group, at the same
                ' fixed height as the volume fields.
                frmKeyBoard.Left = GrProoduct_Name.Left + GrProoduct_Name.Width

            Case sdrSender.Log_File_Name

                frmKeyBoard.Top = Me.Top + Me.Height - frmKeyBoard.Height

                frmKeyBoard.Left = Me.Left + Me.Width - frmKeyBoard.Width

            ' Places the keyboard on whichever side of the container has more room, measured from
            ' the container's left edge plus the form's left edge.
            Case Else

                TmpLeft = FraContainer_Left + frm_Left
                x_no_scale1 = TmpLeft

                ' xNew is the room to the right of the container; for example, with a screen width
                ' of 1280, a left edge of 700 and a width of 300, xNew is 280.
                xNew = nfSM_CXFULLSCREEN - TmpLeft - FraContainer_Width

                ' In that example, 700 is greater than 280, so the keyboard goes to the left at
                ' 700 minus its width, clamped to 0 if it would run off-screen.
                If x_no_scale1 > xNew Then

                    TmpLeft = x_no_scale1 - frmKeyBoard.Width
                    If TmpLeft < 0 Then
                        TmpLeft = 0
                    End If
                Else
                    TmpLeft = x_no_scale1 + FraContainer_Width
                End If


                If Virt_keyBoard_Numeric Then
                    frmKeyBoard.Height = 266
                End If

                ' Centres the keyboard vertically in the full-screen area; for example, (1024 -
                ' 266) * 0.5 = 379 for the numeric height.
                TmpTop = (nfSM_CYFULLSCREEN - frmKeyBoard.Height) * 0.5


                frmKeyBoard.Top = TmpTop
                frmKeyBoard.Left = TmpLeft

        End Select

        ' Show was already called right after creation; toggling Visible off and on hides the
        ' window and shows it again after its size and position changed.
        frmKeyBoard.Show()
        frmKeyBoard.Visible = False 'this is not a typo!
        frmKeyBoard.Visible = True

    End Sub

    ''' <summary>
    ''' Shared entry for every setting box; Sender is late-bound, so it must expose Text, Name and
    ''' BackColor, and gsdrSender must already be set by the caller.
    ''' </summary>
    Sub Click_Text_Box(ByVal Sender As Object, ByVal fraConteiner As System.Windows.Forms.Control)

        ' An unchecked keyboard option (0) leaves the click as a plain text-box click, with no
        ' state captured.
        If ChkVirtualKeyBoard.CheckState = 0 Then

            Exit Sub
        Else
            gsDigText = Sender.Text
        End If

        ' Numeric text selects the compact numeric keyboard, but txtMaterial_Name always gets text
        ' mode, so a material named "123" still gets the full keyboard.
        If IsNumeric2(gsDigText) Then
            Virt_keyBoard_Numeric = True

            If Sender.name = "txtMaterial_Name" Then

                Virt_keyBoard_Numeric = False
            End If

        Else
            Virt_keyBoard_Numeric = False
        End If

        ' This must run before Show_VirtualKeyBoard, which turns the box yellow; saving it
        ' afterwards would make the later restore paint yellow back.
        StartSP_BackColor = Sender.BackColor

        Show_VirtualKeyBoard(Sender, fraConteiner, Master_M_Form)
        ' The caption comes from the per-field name table; an empty entry falls back to the
        ' container's Text, such as a group box title.
        If sdrSenderName(gsdrSender) = "" Then
            frmKeyBoard.LbLValueName.Text = fraConteiner.Text
        Else
            frmKeyBoard.LbLValueName.Text = sdrSenderName(gsdrSender)
        End If

        ' A start beyond the text length puts the caret after the last character; for example,
        ' "12.5" leaves the caret at position 4.
        frmKeyBoard.txtDigNumber.SelectionStart = 1000


    End Sub

    ''' <summary>
    ''' Sets every setting input, radio button and the library button to FT, then passes the same
    ''' flag to Set__GR__Enabled.
    ''' </summary>
    Sub Do_cmd_Change_Enabled(ByVal FT As Boolean)
        txtSP1.Enabled = FT
        txtSP2.Enabled = FT
        txtSP3.Enabled = FT
        txtTare.Enabled = FT

        txtMinWgtLimit_P.Enabled = FT
        txtMaxWgtLimit_P.Enabled = FT
        '=============================
        txtOneOrTowRejects.Enabled = FT
        txtSetPoint_index.Enabled = FT

        RB_SP1_is_Active.Enabled = FT
        RB_SP2_is_Active.Enabled = FT
        RB_SP3_is_Active.Enabled = FT

        RBOneReject.Enabled = FT
        RBTwoReject.Enabled = FT

        TxtSensorPolarityIndex.Enabled = FT

        RBNormalyOpen.Enabled = FT
        RBNormalyClose.Enabled = FT


        txtMinWgtLimit_P.Enabled = FT
        txtMaxWgtLimit_P.Enabled = FT

        txtStaticWeight.Enabled = FT

        txtOverWgtDelay.Enabled = FT
        txtOverWgtDuration.Enabled = FT

        txtNormalWgtDelay.Enabled = FT
        txtNormalWgtDuration.Enabled = FT

        txtUnderWgtDelay.Enabled = FT
        txtUnderWgtDuration.Enabled = FT

        txtVolumeItems.Enabled = FT
        TxtFailLimit.Enabled = FT
        txtWgt_is_Lower.Enabled = FT

        txtWgt_is_Normal.Enabled = FT
        txtWgt_is_Upper.Enabled = FT

        txtRS485address.Enabled = FT

        txtFilter1.Enabled = FT

        txtFilter2.Enabled = FT

        txtDecimator.Enabled = FT

        txtZeroMin.Enabled = FT
        txtZeroMax.Enabled = FT
        txtAutoZero_TimeLimit.Enabled = FT

        txtCorrectionFactor.Enabled = FT
        txtOnScaleTime.Enabled = FT
        txtSensorTimeout.Enabled = FT

        txtBufferSize.Enabled = FT
        txtSensitivity.Enabled = FT
        TxtSensorEndDelay.Enabled = FT

        RB_CheckWeigher.Enabled = FT
        RB_CatchWeigher.Enabled = FT

        txtMaterial_Name.Enabled = FT
        btnLibrary.Enabled = FT

        Set__GR__Enabled(FT)

    End Sub

    ''' <summary>
    ''' Each handler sets gsdrSender before calling Click_Text_Box, because placement, the caption
    ''' lookup and the later colour restore all read it.
    ''' </summary>
    Private Sub txtSP1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSP1.Click

        gsdrSender = sdrSender.SP1

        Click_Text_Box(sender, LbLFail_Value)

    End Sub
    Private Sub txtSP2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSP2.Click

        gsdrSender = sdrSender.SP2

        Click_Text_Box(sender, LbLFail_Value)

    End Sub
    Private Sub txtSP3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSP3.Click

        gsdrSender = sdrSender.SP3

        Click_Text_Box(sender, LbLFail_Value)

    End Sub

    ''' <summary>
    ''' Maps the stored field kind back to its box and resets the colour saved by Click_Text_Box; a
    ''' kind without a Case here, such as Log_File_Name, leaves all colours unchanged.
    ''' </summary>
    Sub RestoreBackColor4LastTxtBox_VirtKeyBoard()

        Select Case gsdrSender

            Case sdrSender.SP1
                txtSP1.BackColor = StartSP_BackColor

            Case sdrSender.SP2
                txtSP2.BackColor = StartSP_BackColor

            Case sdrSender.SP3
                txtSP3.BackColor = StartSP_BackColor

            Case sdrSender.Tare
                txtTare.BackColor = StartSP_BackColor

            Case sdrSender.Material_Name
                txtMaterial_Name.BackColor = StartSP_BackColor

            Case sdrSender.AutoZero_TimeLimit
                txtAutoZero_TimeLimit.BackColor = StartSP_BackColor

            Case sdrSender.MaxWgtLimit_P
                txtMaxWgtLimit_P.BackColor = StartSP_BackColor

            Case sdrSender.MinWgtLimit_P
                txtMinWgtLimit_P.BackColor = StartSP_BackColor

            Case sdrSender.StaticWeightCalib
                txtStaticWeightCalib.BackColor = StartSP_BackColor

            Case sdrSender.OverWgtDelay
                txtOverWgtDelay.BackColor = StartSP_BackColor

            Case sdrSender.NormalWgtDelay
                txtNormalWgtDelay.BackColor = StartSP_BackColor

            Case sdrSender.UnderWgtDelay
                txtUnderWgtDelay.BackColor = StartSP_BackColor

            Case sdrSender.OverWgtDuration
                txtOverWgtDuration.BackColor = StartSP_BackColor

            Case sdrSender.NormalWgtDuration
                txtNormalWgtDuration.BackColor = StartSP_BackColor

            Case sdrSender.UnderWgtDuration
                txtUnderWgtDuration.BackColor = StartSP_BackColor

            Case sdrSender.VolumeItems
                txtVolumeItems.BackColor = StartSP_BackColor

            Case sdrSender.FailLimit
                TxtFailLimit.BackColor = StartSP_BackColor

            Case sdrSender.Wgt_is_Upper
                txtWgt_is_Upper.BackColor = StartSP_BackColor

            Case sdrSender.Wgt_is_Lower
                txtWgt_is_Lower.BackColor = StartSP_BackColor

            Case sdrSender.Wgt_is_Normal
                txtWgt_is_Normal.BackColor = StartSP_BackColor

            Case sdrSender.Filter1
                txtFilter1.BackColor = StartSP_BackColor

            Case sdrSender.Filter2
                txtFilter2.BackColor = StartSP_BackColor

            Case sdrSender.Decimator
                txtDecimator.BackColor = StartSP_BackColor

            Case sdrSender.RS485address
                txtRS485address.BackColor = StartSP_BackColor

            Case sdrSender.ZeroMin
                txtZeroMin.BackColor = StartSP_BackColor

            Case sdrSender.ZeroMax
                txtZeroMax.BackColor = StartSP_BackColor

            Case sdrSender.OnScaleTime
                txtOnScaleTime.BackColor = StartSP_BackColor

            Case sdrSender.CorrectionFactor
                txtCorrectionFactor.BackColor = StartSP_BackColor

            Case sdrSender.SensorTimeout
                txtSensorTimeout.BackColor = StartSP_BackColor

            Case sdrSender.Sensitivity
                txtSensitivity.BackColor = StartSP_BackColor

            Case sdrSender.BufferSize
                txtBufferSize.BackColor = StartSP_BackColor

        End Select

    End Sub


    ''' <summary>
    ''' The under-weight timing fields use the fixed Top 80 placement, so GrOutputsTimingUnder
    ''' supplies only the fallback caption.
    ''' </summary>
    Private Sub txtUnderWgtDelay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUnderWgtDelay.Click

        gsdrSender = sdrSender.UnderWgtDelay

        Click_Text_Box(sender, GrOutputsTimingUnder)

    End Sub

    Private Sub txtUnderWgtDuration_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUnderWgtDuration.Click

        gsdrSender = sdrSender.UnderWgtDuration

        Click_Text_Box(sender, GrOutputsTimingUnder)

    End Sub

    Private Sub txtVolumeItems_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVolumeItems.Click

        gsdrSender = sdrSender.VolumeItems

        Click_Text_Box(sender, GrLastSummaryLimits)

    End Sub

    ''' <summary>
    ''' The Wgt_is_* kinds have no fixed placement, so the keyboard is laid out beside GrActiveSP by
    ''' the Case Else computation.
    ''' </summary>
    Private Sub txtWgt_is_Lower_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWgt_is_Lower.Click

        gsdrSender = sdrSender.Wgt_is_Lower

        Click_Text_Box(sender, GrActiveSP)

    End Sub

    Private Sub txtWgt_is_Normal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWgt_is_Normal.Click

        gsdrSender = sdrSender.Wgt_is_Normal

        Click_Text_Box(sender, GrActiveSP)

    End Sub

    Private Sub txtWgt_is_Upper_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWgt_is_Upper.Click

        gsdrSender = sdrSender.Wgt_is_Upper

        Click_Text_Box(sender, GrActiveSP)

    End Sub

    Private Sub txtZeroMax_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtZeroMax.Click

        gsdrSender = sdrSender.ZeroMax

        Click_Text_Box(sender, GrAutoZero)

    End Sub

    Private Sub txtZeroMin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtZeroMin.Click

        gsdrSender = sdrSender.ZeroMin

        Click_Text_Box(sender, GrAutoZero)

    End Sub

    Private Sub txtCorrectionFactor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCorrectionFactor.Click

        gsdrSender = sdrSender.CorrectionFactor

        Click_Text_Box(sender, GrCorrectionFactor)

    End Sub

    Private Sub txtAutoZero_TimeLimit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAutoZero_TimeLimit.Click

        gsdrSender = sdrSender.AutoZero_TimeLimit

        Click_Text_Box(sender, GrAutoZero)

    End Sub

    ''' <summary>
    ''' MinWgtLimit_P and MaxWgtLimit_P also fall to Case Else, so the LbLFail_Value label's
    ''' position decides which side the keyboard opens on.
    ''' </summary>
    Private Sub txtMinWgtLimit_P_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMinWgtLimit_P.Click

        gsdrSender = sdrSender.MinWgtLimit_P

        Click_Text_Box(sender, LbLFail_Value)

    End Sub

    Private Sub txtMaxWgtLimit_P_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMaxWgtLimit_P.Click

        gsdrSender = sdrSender.MaxWgtLimit_P

        Click_Text_Box(sender, LbLFail_Value)

    End Sub

    Private Sub txtOverWgtDelay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOverWgtDelay.Click

        gsdrSender = sdrSender.OverWgtDelay

        Click_Text_Box(sender, GrOutputsTimingOver)

    End Sub


    Private Sub txtOverWgtDuration_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOverWgtDuration.Click

        gsdrSender = sdrSender.OverWgtDuration

        Click_Text_Box(sender, GrOutputsTimingOver)

    End Sub

    Private Sub txtNormalWgtDelay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNormalWgtDelay.Click

        gsdrSender = sdrSender.NormalWgtDelay

        Click_Text_Box(sender, GrOutputsTimingNormal)

    End Sub

    Private Sub txtNormalWgtDuration_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNormalWgtDuration.Click

        gsdrSender = sdrSender.NormalWgtDuration

        Click_Text_Box(sender, GrOutputsTimingNormal)

    End Sub

    Private Sub txtOnScaleTime_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOnScaleTime.Click

        gsdrSender = sdrSender.OnScaleTime

        Click_Text_Box(sender, GrScaleTiming)

    End Sub

    Private Sub txtSensorTimeout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSensorTimeout.Click

        gsdrSender = sdrSender.SensorTimeout

        Click_Text_Box(sender, GrScaleTiming)

    End Sub

    Private Sub TxtFailLimit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFailLimit.Click

        gsdrSender = sdrSender.FailLimit

        Click_Text_Box(sender, GrLastSummaryLimits)

    End Sub

    ''' <summary>
    ''' RS485address uses the bottom-right placement, so GrCommunication supplies only the fallback
    ''' caption.
    ''' </summary>
    Private Sub txtRS485address_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRS485address.Click

        gsdrSender = sdrSender.RS485address

        Click_Text_Box(sender, GrCommunication)

    End Sub

    Private Sub txtFilter1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFilter1.Click

        gsdrSender = sdrSender.Filter1

        Click_Text_Box(sender, GrFiltering)

    End Sub

    Private Sub txtFilter2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFilter2.Click

        gsdrSender = sdrSender.Filter2

        Click_Text_Box(sender, GrFiltering)

    End Sub

    Private Sub txtDecimator_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDecimator.Click

        gsdrSender = sdrSender.Decimator

        Click_Text_Box(sender, GrFiltering)

    End Sub


    Private Sub txtSensitivity_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSensitivity.Click

        gsdrSender = sdrSender.Sensitivity

        Click_Text_Box(sender, GrAveraging)

    End Sub

    Private Sub txtBufferSize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBufferSize.Click

        gsdrSender = sdrSender.BufferSize

        Click_Text_Box(sender, GrAveraging)

    End Sub

    ''' <summary>
    ''' StaticWeightCalib opens at this form's bottom-right corner, and restoring its colour targets
    ''' txtStaticWeightCalib.
    ''' </summary>
    Private Sub txtStaticWeightCalib_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStaticWeightCalib.Click

        gsdrSender = sdrSender.StaticWeightCalib
        Click_Text_Box(sender, GrNewCorrectionFactor)
    End Sub

End Class
