Partial Class FrmRALLELIA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Friend makes each of these controls reachable from any code in the same assembly. WithEvents
    ''' lets a method subscribe to the control's events through a Handles clause, and assigning a
    ''' new instance to the field moves those Handles subscriptions to the new object.
    ''' </summary>
    Friend WithEvents txtMaterial_Name As System.Windows.Forms.TextBox
    Friend WithEvents txtLibFileName As System.Windows.Forms.TextBox
    Friend WithEvents txtProductName2 As System.Windows.Forms.TextBox
    Friend WithEvents GrProductNameGenTab As System.Windows.Forms.GroupBox
    Friend WithEvents LbLProductNameGenTab As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents LbLFreeSensor As System.Windows.Forms.Label
    Friend WithEvents LbLUnitStaticWgt As System.Windows.Forms.Label
    Friend WithEvents LbLUnit_Item As System.Windows.Forms.Label
    Friend WithEvents LbLUnit_Aver As System.Windows.Forms.Label
    Friend WithEvents LbLUnit_Std_dev As System.Windows.Forms.Label
    Friend WithEvents LbLProductNameOperate As System.Windows.Forms.Label
    Friend WithEvents GrProductNameOperate As System.Windows.Forms.GroupBox
    Friend WithEvents txtTare As System.Windows.Forms.TextBox
    Friend WithEvents GrTare As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Unlike the fields around it, this is a component rather than a control, so it takes no place
    ''' on the form and appears only while shown as a modal dialog.
    ''' </summary>
    Friend WithEvents OpenFileDialogLib As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnLibrary As System.Windows.Forms.Button
    Friend WithEvents GrProoduct_Name As System.Windows.Forms.GroupBox
    Friend WithEvents LbLPreSensorIgnoreTime As System.Windows.Forms.Label
    Friend WithEvents txtPreSensorIgnoreTime As System.Windows.Forms.TextBox
    Friend WithEvents txtShow_Reliability_Estimate As System.Windows.Forms.TextBox
    ''' <summary>
    ''' This field and the two similar ones below use a button type from the NineRays.Win.Widgets
    ''' library instead of the Windows Forms Button used elsewhere, so their properties and events
    ''' are those of that library's type.
    ''' </summary>
    Friend WithEvents btnShowDetails As NineRays.Win.Widgets.MultimediaButton
    Friend WithEvents LbLStartOperate As System.Windows.Forms.Label
    Friend WithEvents btnSaveToBoard As NineRays.Win.Widgets.MultimediaButton
    Friend WithEvents btnUnDoAllChanges As NineRays.Win.Widgets.MultimediaButton
    Friend WithEvents BtnClearTotalWeight As System.Windows.Forms.Button
    Friend WithEvents GrInputs As System.Windows.Forms.GroupBox
    Friend WithEvents LbLTotalWeight As System.Windows.Forms.Label
    Friend WithEvents GrTotalWeight As System.Windows.Forms.GroupBox
    Friend WithEvents LblUnitFailLimit As System.Windows.Forms.Label
    Friend WithEvents GrOperationMode As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Whether checking one of these two radio buttons clears the other depends on both sharing one
    ''' parent container, since Windows Forms groups radio buttons by parent.
    ''' </summary>
    Friend WithEvents RB_CheckWeigher As System.Windows.Forms.RadioButton
    Friend WithEvents RB_CatchWeigher As System.Windows.Forms.RadioButton
    Friend WithEvents txtOperatonModeIndex As System.Windows.Forms.TextBox
    Friend WithEvents TxtSensorEndDelay As System.Windows.Forms.TextBox
End Class
