Imports System.Reflection

Public Class UsuariosTests

    ' A mouse click on a cell of the grid, as the DataGrid takes it from the mouse.
    Private Sub Clic(ByVal grid As DataGrid, ByVal fila As Integer, ByVal columna As Integer)
        Dim celda As Drawing.Rectangle = grid.GetCellBounds(fila, columna)
        Dim ev As New MouseEventArgs(MouseButtons.Left, 1, celda.X + celda.Width \ 2, celda.Y + celda.Height \ 2, 0)
        For Each nombre As String In {"OnMouseDown", "OnMouseUp"}
            GetType(DataGrid).GetMethod(nombre, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, New Object() {ev})
        Next
        Application.DoEvents()
    End Sub

    ' Herramientas > Mantenimiento Tablas > Usuarios: Generar lists the users, Actualizar adds a
    ' new one who can then sign in, Actualizar again changes its password, and a click on its row
    ' followed by Eliminar deletes it.
    <Fact>
    Public Sub AgregaUnUsuarioQueEntraYLoElimina()
        SyncLock Bloqueo
            NuevaBase()
            Dim p As frmPrincipal = Principal()
            p.Mnu_Her_Mt_Es.PerformClick()
            Dim f As MnteUsuarios = Hijo(Of MnteUsuarios)(p)
            f.btnGenerar.PerformClick()
            Assert.Equal("admin", f.dgusuarios(0, 1))

            f.txtusuario.Text = "pepe"
            f.txtClave.Text = "clave1"
            f.txtconfirmar.Text = "clave1"
            f.btnAdicionar.PerformClick()
            Dim filas As DataTable = Leer("select iduser, passuser from Usuarios where nomuser='pepe'")
            ' The password is kept only as its hash.
            Assert.DoesNotContain("clave1", CStr(filas.Rows(0)("passuser")))
            Assert.Equal("pepe", f.dgusuarios(1, 1))
            Assert.Equal(filas.Rows(0)("iduser"), f.dgusuarios(1, 0))
            Assert.True(Entra("pepe", "clave1"))

            f.txtusuario.Text = "pepe"
            f.txtClave.Text = "clave2"
            f.txtconfirmar.Text = "clave2"
            f.btnAdicionar.PerformClick()
            Assert.StartsWith("El usuario pepe ya existe", TodosLosMensajes())
            Assert.True(Entra("pepe", "CLAVE2"))
            Assert.False(Entra("pepe", "clave1"))
            Mensajes.Clear()

            Clic(f.dgusuarios, 1, 1)
            Assert.Equal("pepe", f.txtusuario.Text)
            f.btneliminar.PerformClick()
            Assert.Equal(0, Leer("select * from Usuarios where nomuser='pepe'").Rows.Count)
            Assert.Equal("", TodosLosMensajes())
            p.Close()
        End SyncLock
    End Sub

    ' Consolidacion > Envio: a tick in the check column of a listed evaluation writes "Y" into
    ' that row's Selec, which is what Exportar sends.
    <Fact>
    Public Sub ElTicDeEnvioEscribeYEnSelec()
        SyncLock Bloqueo
            NuevaBase(Catalogos())
            Ejecutar("INSERT INTO Rpta_Evaluacion_Criterio (datesave, FechaInic, FechaFin, Cod_Estable, Des_Est, Tipo_Est, Des_TEst, Id_fase, Fase, Ano, Periodo, Director, Elaboro, Estado, Enviado, Cod_Criterio, Id_Tipo_Inst, Institucion) " &
                     "VALUES ('2026-03-10', '2026-03-01', '2026-03-09', '1001', 'Centro de Salud Uno', 'I-1', 'Puesto de Salud', 'AUT', 'Autoevaluacion', 2026, 1, 'Dr. Uno', 'Lic. Dos', 'Calculada', 'N', 'M1-1-1', 1, 'MINSA');" &
                     "INSERT INTO Rpta_Evaluacion_Categoria VALUES ('1001', 'I-1', 'AUT', 2026, 1, 'C1', 'Gestion', 2, 66.7, 3);")
            Dim p As frmPrincipal = Principal()
            p.Mnu_Con_En.PerformClick()
            Dim f As EvalSend = Hijo(Of EvalSend)(p)
            Elegir(f.cbTipo_Inst, 0)
            Elegir(f.cbfiltro, 0)
            f.btnGenerar.PerformClick()
            Dim dat As DataTable = CType(f.dgrepor.DataSource, DataTable)
            Assert.Equal("N", dat.Rows(0)("Selec"))

            ' The first click makes the check cell current, the second ticks it, and moving on commits.
            Clic(f.dgrepor, 0, 1)
            Clic(f.dgrepor, 0, 0)
            Clic(f.dgrepor, 0, 0)
            Clic(f.dgrepor, 0, 1)
            Assert.Equal("Y", dat.Rows(0)("Selec"))
            Assert.Equal("", TodosLosMensajes())
            p.Close()
        End SyncLock
    End Sub

End Class
