''' <summary>
''' Small "please wait" window that the screens show with Show() while they work, writing their
''' message into lbltext, and close with Close().
''' </summary>
Public Class frmload
    Inherits System.Windows.Forms.Form

    Friend WithEvents lbltext As System.Windows.Forms.Label

    Public Sub New()
        MyBase.New()
        Me.lbltext = New System.Windows.Forms.Label
        Me.SuspendLayout()
        Me.lbltext.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbltext.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lbltext.ForeColor = System.Drawing.Color.White
        Me.lbltext.Name = "lbltext"
        Me.lbltext.Text = "Espere un momento..."
        Me.lbltext.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.BackColor = System.Drawing.Color.LightSlateGray
        Me.ClientSize = New System.Drawing.Size(320, 80)
        Me.Controls.Add(Me.lbltext)
        Me.ControlBox = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmload"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Procesando"
        Me.TopMost = True
        Me.ResumeLayout(False)
    End Sub

End Class
