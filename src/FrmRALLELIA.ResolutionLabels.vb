' Adds two public WithEvents labels, so form methods can handle their events via Handles.
Partial Public Class FrmRALLELIA
    Inherits System.Windows.Forms.Form

    Public WithEvents LbLResolutionCap As System.Windows.Forms.Label
    Public WithEvents LbLResolution As System.Windows.Forms.Label
End Class
