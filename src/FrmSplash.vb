Option Strict Off
Option Explicit On

''' <summary>
''' The splash window (SplashForm) shown while the program looks for the board and reads its
''' parameters. The start-up code moves ProgressBar1 on a 0..100 scale and hides the window when
''' the main form comes up.
''' </summary>
Public Class FrmSplash
    Inherits System.Windows.Forms.Form

    Friend WithEvents LbLApplicationName As System.Windows.Forms.Label
    Friend WithEvents LbLWait As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.LbLApplicationName = New System.Windows.Forms.Label()
        Me.LbLWait = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.SuspendLayout()
        '
        'LbLApplicationName
        '
        Me.LbLApplicationName.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Bold)
        Me.LbLApplicationName.ForeColor = System.Drawing.Color.Navy
        Me.LbLApplicationName.Location = New System.Drawing.Point(12, 16)
        Me.LbLApplicationName.Name = "LbLApplicationName"
        Me.LbLApplicationName.Size = New System.Drawing.Size(376, 40)
        Me.LbLApplicationName.Text = "RALLELIA"
        Me.LbLApplicationName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbLWait
        '
        Me.LbLWait.Location = New System.Drawing.Point(12, 62)
        Me.LbLWait.Name = "LbLWait"
        Me.LbLWait.Size = New System.Drawing.Size(376, 20)
        Me.LbLWait.Text = "Starting, please wait..."
        Me.LbLWait.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 94)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(376, 20)
        Me.ProgressBar1.Minimum = 0
        Me.ProgressBar1.Maximum = 100
        Me.ProgressBar1.Value = 0
        '
        'FrmSplash
        '
        Me.ClientSize = New System.Drawing.Size(400, 130)
        Me.Controls.Add(Me.LbLApplicationName)
        Me.Controls.Add(Me.LbLWait)
        Me.Controls.Add(Me.ProgressBar1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.ControlBox = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmSplash"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "RALLELIA"
        Me.ResumeLayout(False)
    End Sub

    Private Sub FrmSplash_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' SplashForm is used until the main form is up (Hide, ProgressBar1), so a user's Alt+F4 only
        ' hides it instead of disposing it.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub

End Class
