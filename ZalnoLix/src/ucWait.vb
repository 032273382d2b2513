''' <summary>
''' The "please wait" panel that LordaLia and AldeBex lay over a form (AddPleaseWaitControl) while a long step
''' runs; the callers only centre it, show or hide it and bring it to the front.
''' </summary>
Public Class ucWait
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents lblWait As System.Windows.Forms.Label
    Friend WithEvents prgWait As System.Windows.Forms.ProgressBar

    Public Sub New()
        Me.lblWait = New System.Windows.Forms.Label()
        Me.prgWait = New System.Windows.Forms.ProgressBar()
        Me.SuspendLayout()
        Me.lblWait.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblWait.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblWait.ForeColor = System.Drawing.Color.White
        Me.lblWait.Size = New System.Drawing.Size(260, 45)
        Me.lblWait.Text = "PLEASE WAIT..."
        Me.lblWait.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.prgWait.Location = New System.Drawing.Point(20, 50)
        Me.prgWait.Size = New System.Drawing.Size(220, 16)
        Me.prgWait.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.BackColor = System.Drawing.Color.FromArgb(0, 96, 170)
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.prgWait)
        Me.Controls.Add(Me.lblWait)
        Me.Name = "ucWait"
        Me.Size = New System.Drawing.Size(260, 80)
        Me.ResumeLayout(False)
    End Sub
End Class
