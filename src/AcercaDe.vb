''' <summary>
''' The "Acerca de ..." dialog: the program's name and version, closed with Aceptar.
''' </summary>
Public Class AcercaDe
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblnombre As System.Windows.Forms.Label
    Friend WithEvents lblversion As System.Windows.Forms.Label
    Friend WithEvents btnAceptar As System.Windows.Forms.Button

    ''' <summary>
    ''' Builds the form in code: the three controls are set up between SuspendLayout and
    ''' ResumeLayout, so the layout runs once at the end rather than after each property change.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.lblnombre = New System.Windows.Forms.Label
        Me.lblversion = New System.Windows.Forms.Label
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.lblnombre.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblnombre.ForeColor = System.Drawing.Color.White
        Me.lblnombre.Location = New System.Drawing.Point(16, 16)
        Me.lblnombre.Size = New System.Drawing.Size(320, 24)
        Me.lblnombre.Text = "Evaluaciones de Establecimiento"
        Me.lblversion.ForeColor = System.Drawing.Color.White
        Me.lblversion.Location = New System.Drawing.Point(16, 48)
        Me.lblversion.Size = New System.Drawing.Size(320, 24)
        ' The version is read at run time from the assembly that holds AcercaDe, so it follows
        ' that assembly's version attribute with no change here and shows all four parts.
        Me.lblversion.Text = "Version " & GetType(AcercaDe).Assembly.GetName().Version.ToString()
        Me.btnAceptar.BackColor = System.Drawing.Color.LightSlateGray
        ' With DialogResult OK, a click closes the dialog when it is shown modally, and ShowDialog
        ' returns OK; AcceptButton below makes Enter do the same.
        Me.btnAceptar.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnAceptar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAceptar.ForeColor = System.Drawing.Color.AliceBlue
        Me.btnAceptar.Location = New System.Drawing.Point(128, 88)
        Me.btnAceptar.Size = New System.Drawing.Size(88, 32)
        Me.btnAceptar.Text = "&Aceptar"
        Me.AcceptButton = Me.btnAceptar
        Me.BackColor = System.Drawing.Color.LightSlateGray
        Me.ClientSize = New System.Drawing.Size(344, 136)
        Me.Controls.Add(Me.lblnombre)
        Me.Controls.Add(Me.lblversion)
        Me.Controls.Add(Me.btnAceptar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AcercaDe"
        ' CenterParent centres the dialog over its owner when it is opened with ShowDialog.
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Acerca de ..."
        Me.ResumeLayout(False)
    End Sub

End Class
