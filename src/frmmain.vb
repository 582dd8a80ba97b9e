''' <summary>
''' Sign-in dialog shown by frmPrincipal.Main. It returns OK once a user of table Usuarios is
''' given with its password; Cancelar returns Cancel and the program ends.
''' </summary>
Public Class frmmain

    Public Sub New()
        MyBase.New()

        ' Every cfgGetValue and Conexion reads the program's .config through these two, so they are
        ' loaded before anything else.
        General.ficConfig = GetType(frmmain).Assembly.Location & ".config"
        General.configXml = New Xml.XmlDocument
        General.configXml.Load(General.ficConfig)

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Try
            Dim Usuario, Clave As String
            Usuario = Trim(txtUsuario.Text)
            Clave = Trim(txtClave.Text)
            If Usuario = "" Or Clave = "" Then
                MessageBox.Show("Debe ingresar el Usuario y la Clave", "Ingreso al Sistema", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' Names and passwords are compared without regard to case, as MnteUsuarios does; the
            ' password through its stored hash.
            For Each uf As DataRow In General.Consulta("select * from Usuarios ").Rows
                If Usuario.ToLower = uf!nomuser.ToString.ToLower AndAlso uf!passuser.ToString = General.HashClave(Clave, uf!passuser.ToString) Then
                    General.Usuario = uf!nomuser.ToString
                    Me.DialogResult = DialogResult.OK
                    Exit Sub
                End If
            Next
            MessageBox.Show("Usuario o Clave incorrectos", "Ingreso al Sistema", MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtClave.Text = ""
            txtClave.Focus()
        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Ingreso al Sistema", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

End Class
