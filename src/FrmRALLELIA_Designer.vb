Partial Class FrmRALLELIA
    Inherits System.Windows.Forms.Form

End Class
