Public Class InicioTests

    ' The sign-in as Main shows it: the first user gets OK; a wrong password gets its message and
    ' the dialog stays until Cancelar.
    <Fact>
    Public Sub ElPrimerUsuarioEntraYUnaClaveErradaNo()
        SyncLock Bloqueo
            NuevaBase()
            Assert.True(Entra("Admin", "admin"))
            Assert.Equal("admin", General.Usuario)
            Assert.False(Entra("admin", "otra"))
            Assert.Equal("Usuario o Clave incorrectos", TodosLosMensajes())
        End SyncLock
    End Sub

End Class
