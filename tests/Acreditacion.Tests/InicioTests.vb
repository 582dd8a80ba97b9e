Public Class InicioTests

    ' The sign-in as Main shows it: the first user gets OK; a wrong password gets its message and
    ' the dialog stays until Cancelar.
    <Fact>
    Public Sub ElPrimerUsuarioEntraYUnaClaveErradaNo()
        SyncLock Bloqueo
            NuevaBase()
            Dim fp As New frmmain
            AddHandler fp.Shown, Sub()
                                     fp.txtUsuario.Text = "Admin"
                                     fp.txtClave.Text = "admin"
                                     fp.btnAceptar.PerformClick()
                                 End Sub
            Assert.Equal(DialogResult.OK, fp.ShowDialog())
            Assert.Equal("admin", General.Usuario)
            fp.Close()

            Dim fm As New frmmain
            AddHandler fm.Shown, Sub()
                                     fm.txtUsuario.Text = "admin"
                                     fm.txtClave.Text = "otra"
                                     fm.btnAceptar.PerformClick()
                                     fm.btnCancelar.PerformClick()
                                 End Sub
            Assert.Equal(DialogResult.Cancel, fm.ShowDialog())
            Assert.Equal("Usuario o Clave incorrectos", TodosLosMensajes())
        End SyncLock
    End Sub

End Class
