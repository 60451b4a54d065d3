Partial Public Class FrmRALLELIA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declares the form's labels, list boxes, group boxes, buttons, text boxes, a check box and
    ''' widget-library controls as WithEvents fields of this partial form class. Because they are
    ''' WithEvents, a method in the class with a Handles clause naming one of them is wired to
    ''' whichever instance the field holds at that moment. Assigning a new control detaches handlers
    ''' from the old instance and attaches them to the new one. Until assigned, each field holds
    ''' Nothing, so code touching these members must run after the controls exist.
    ''' </summary>
    Friend WithEvents LbLOutput4 As System.Windows.Forms.Label
    Friend WithEvents LbLItemsTotalLast As System.Windows.Forms.Label
    Friend WithEvents LstbxHistory As System.Windows.Forms.ListBox
    Friend WithEvents GrGraph As System.Windows.Forms.GroupBox
    Friend WithEvents GrTotalSummery As System.Windows.Forms.GroupBox

    Friend WithEvents LbLTotalCapLT As System.Windows.Forms.Label

    Friend WithEvents LbLAverageTotalT As System.Windows.Forms.Label
    Friend WithEvents LbLPcentTotalT As System.Windows.Forms.Label
    Friend WithEvents LbLItemsTotalT As System.Windows.Forms.Label
    Friend WithEvents LbLUnderCapLT As System.Windows.Forms.Label
    Friend WithEvents LbLAverageUnderT As System.Windows.Forms.Label
    Friend WithEvents LbLPcentUnderT As System.Windows.Forms.Label
    Friend WithEvents LbLItemsUnderT As System.Windows.Forms.Label
    Friend WithEvents LbLOverCapLT As System.Windows.Forms.Label
    Friend WithEvents LbLAverageOverT As System.Windows.Forms.Label
    Friend WithEvents LbLPcentOverT As System.Windows.Forms.Label
    Friend WithEvents LbLItemsOverT As System.Windows.Forms.Label
    Friend WithEvents LbLFailCapLT As System.Windows.Forms.Label
    Friend WithEvents LbLAverageFailT As System.Windows.Forms.Label
    Friend WithEvents LbLPcentFailT As System.Windows.Forms.Label
    Friend WithEvents LbLItemsFailT As System.Windows.Forms.Label
    Friend WithEvents LbLPassCapLT As System.Windows.Forms.Label
    Friend WithEvents LbLAveragePassT As System.Windows.Forms.Label
    Friend WithEvents LbLPcentPassT As System.Windows.Forms.Label
    Friend WithEvents LbLItemsPassT As System.Windows.Forms.Label
    Friend WithEvents LbLAverageCapU As System.Windows.Forms.Label
    Friend WithEvents LbLPcentCapU As System.Windows.Forms.Label
    Friend WithEvents LbLItemsCapU As System.Windows.Forms.Label
    Friend WithEvents btnClearTotalSummery As System.Windows.Forms.Button
    ''' <summary>
    ''' This button is a widget-library type rather than a standard Button, so its events and
    ''' properties come from that library, not from System.Windows.Forms.Button.
    ''' </summary>
    Friend WithEvents btnErrorClear As NineRays.Win.Widgets.MultimediaButton

    Friend WithEvents GrErrors As System.Windows.Forms.GroupBox
    Friend WithEvents GrCurrentSetpoint As System.Windows.Forms.GroupBox

    ''' <summary>
    ''' DLED_CurSetpoint here and LevelBar1 below are also widget-library types; WithEvents binds
    ''' only to the events those types expose.
    ''' </summary>
    Friend WithEvents DLED_CurSetpoint As NineRays.Win.Widgets.DigitalLED
    Friend WithEvents LbL_SP_Message As System.Windows.Forms.Label

    Friend WithEvents LevelBar1 As NineRays.Win.Widgets.LevelBar
    Friend WithEvents LbLGraphSP As System.Windows.Forms.Label
    Friend WithEvents LbLGraphHI As System.Windows.Forms.Label
    Friend WithEvents LbLGraphLo As System.Windows.Forms.Label
    Friend WithEvents LbLGraphLO_Limit As System.Windows.Forms.Label
    Friend WithEvents LbLGraphSP_Value As System.Windows.Forms.Label
    Friend WithEvents LbLGraphHI_Limit As System.Windows.Forms.Label
    Friend WithEvents LbLGraphXscale As System.Windows.Forms.Label
    Friend WithEvents btnSuspendResume As System.Windows.Forms.Button
    Friend WithEvents LbLRS485_address As System.Windows.Forms.Label
    Friend WithEvents LbLGeneralInfo As System.Windows.Forms.Label
    Friend WithEvents LbLOperator_parameters_Info As System.Windows.Forms.Label
    Friend WithEvents LbLFailCounter As System.Windows.Forms.Label
    Friend WithEvents LbLFail_Value As System.Windows.Forms.Label
    ''' <summary>
    ''' A second history list box, separate from LstbxHistory, so each keeps its own Items
    ''' collection and its own selection.
    ''' </summary>
    Friend WithEvents LstbxHistoryWgt As System.Windows.Forms.ListBox
    Friend WithEvents LbLErrorCode As System.Windows.Forms.Label
    ''' <summary>
    ''' TextBox.Text is a String, so any numeric use of these two correction-factor boxes requires
    ''' parsing the text first.
    ''' </summary>
    Friend WithEvents txtCorrectionFactor3 As System.Windows.Forms.TextBox
    Friend WithEvents txtCorrectionFactor As System.Windows.Forms.TextBox
    ''' <summary>
    ''' CheckedChanged on a CheckBox fires for changes made in code as well as by the user, so
    ''' handlers bound to it run in both cases.
    ''' </summary>
    Friend WithEvents ChkmodeStartsByReSet As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Public, unlike the Friend access used for the other fields, so code in other assemblies that
    ''' holds a form reference can reach this label; in VB a WithEvents field is exposed as a
    ''' property, so assigning it from outside also rewires its handlers.
    ''' </summary>
    Public WithEvents LbLBaudRate As System.Windows.Forms.Label
    Friend WithEvents GrBaudrate As System.Windows.Forms.GroupBox
    Friend WithEvents LbLInput4 As System.Windows.Forms.Label
    Friend WithEvents LbLInput3 As System.Windows.Forms.Label
    Friend WithEvents LbLInput2 As System.Windows.Forms.Label
    Friend WithEvents LbLInput1 As System.Windows.Forms.Label
    Friend WithEvents LbLOnScaleTime As System.Windows.Forms.Label
    Friend WithEvents LbLCounterStatistiics As System.Windows.Forms.Label
    Friend WithEvents LbLMaxAvYefim As System.Windows.Forms.Label
    Friend WithEvents LbLAverJacob As System.Windows.Forms.Label
    Friend WithEvents LbLAverKalman As System.Windows.Forms.Label
    Friend WithEvents LbLMaxKalman As System.Windows.Forms.Label
    Friend WithEvents LbLAverKalmanSD As System.Windows.Forms.Label
    Friend WithEvents LbLMaxKalmanSD As System.Windows.Forms.Label
    Friend WithEvents LbLAverJacobSD As System.Windows.Forms.Label
    Friend WithEvents LbLMaxAvYefimSD As System.Windows.Forms.Label
    Friend WithEvents LbLAverKalmanCap As System.Windows.Forms.Label
End Class
