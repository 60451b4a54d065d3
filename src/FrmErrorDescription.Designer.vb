Partial Class FrmErrorDescription
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents LbLErrorDescription As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LbLErrorDescription = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'LbLErrorDescription
        '
        Me.LbLErrorDescription.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LbLErrorDescription.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLErrorDescription.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLErrorDescription.ForeColor = System.Drawing.Color.Red
        Me.LbLErrorDescription.Location = New System.Drawing.Point(24, 28)
        Me.LbLErrorDescription.Name = "LbLErrorDescription"
        Me.LbLErrorDescription.Size = New System.Drawing.Size(648, 44)
        Me.LbLErrorDescription.TabIndex = 0
        Me.LbLErrorDescription.Text = "ikkkkk"
        Me.LbLErrorDescription.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FrmErrorDescription
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(694, 92)
        Me.Controls.Add(Me.LbLErrorDescription)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.Name = "FrmErrorDescription"
        Me.Text = "Error Description"
        Me.ResumeLayout(False)

    End Sub

End Class
