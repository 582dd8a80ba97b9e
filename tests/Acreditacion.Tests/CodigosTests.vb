''' <summary>
''' Checks that the catalog tables travel intact from one database to another through the .ECOD file
''' that Enviar Codigos writes and Recibir Codigos reads, and that a file lacking a catalog leaves
''' the earlier rows in place. Filas turns every row of the tables in Tablas into one text line, so
''' a single string comparison before and after covers all the catalogs. Each test runs under
''' Bloqueo and builds its database with NuevaBase. Before each click that asks for a path, the test
''' queues that path in Respuestas.
''' </summary>
Public Class CodigosTests

    ''' <summary>
    ''' Filas reads the tables in this order, so two snapshots match only when each table gives the
    ''' same rows in the same order; a catalog left out of this list is never compared.
    ''' </summary>
    Private ReadOnly Tablas() As String = {"anno_periodo", "Categoria", "Macroproceso", "Estandar", "Tipo_Criterio",
        "Criterio", "Departamento", "Provincia", "Distrito", "Tipo_Institucion", "Disas", "Red", "MicroRed",
        "Fase", "Establecimiento", "Establecimiento_Tipo", "Criterio_Tipo_Estabablecimiento", "Estado_Eval"}

    ' Every catalog row of the test's database, one line per row, table by table.
    Private Function Filas() As String
        Dim texto As New System.Text.StringBuilder
        For Each tabla As String In Tablas
            For Each fila As DataRow In Leer("select * from " & tabla).Rows
                ' NULL is written as <null> so that it differs from an empty string: a row of Red
                ' holding 7, NULL and x becomes "Red: 7|<null>|x".
                texto.AppendLine(tabla & ": " & String.Join("|", fila.ItemArray.Select(Function(v) If(IsDBNull(v), "<null>", CStr(v)))))
            Next
        Next
        Return texto.ToString()
    End Function

    ' Enviar Codigos writes the .ECOD from a database with catalogs; Recibir Codigos takes it into
    ' a fresh installation, which then holds the same rows and lists them in Nueva Evaluacion.
    <Fact>
    Public Sub EnviarYRecibirCodigosLlevaLosCatalogosAOtraBase()
        SyncLock Bloqueo
            NuevaBase(Catalogos())
            ' One facility with a NULL district makes the round trip carry a null value as well.
            Ejecutar("UPDATE Establecimiento SET Id_Dist = NULL WHERE IdMinsa_Est = '1002'")
            Dim enviados As String = Filas()
            Dim salida As String = Path.Combine(Carpeta, "Salida")
            Directory.CreateDirectory(salida)
            Dim p As frmPrincipal = Principal()
            p.Mnu_Her_Env.PerformClick()
            Dim envio As SendCodEval = Hijo(Of SendCodEval)(p)
            Respuestas.Enqueue(salida)
            envio.btnGenerar.PerformClick()
            ' Single fails unless the export wrote exactly one file into Salida.
            Dim ecod As String = Directory.GetFiles(salida).Single()
            Assert.Matches("Acreditacion_Codigos\d{8}_\d{4}\.ECOD$", ecod)
            Assert.Contains("Se creo satisfactoriamente el archivo ", TodosLosMensajes())
            Assert.Contains(Path.GetFileName(ecod), TodosLosMensajes())
            envio.btnSalir.PerformClick()
            Assert.True(p.Mnu_Her_Env.Enabled)
            p.Close()

            NuevaBase()
            Dim recibido As String = Path.Combine(Carpeta, Path.GetFileName(ecod))
            File.Copy(ecod, recibido)
            p = Principal()
            p.Mnu_Her_Rec.PerformClick()
            Dim recepcion As GetCodEval = Hijo(Of GetCodEval)(p)
            Respuestas.Enqueue(recibido)
            recepcion.btnSel.PerformClick()
            Assert.True(recepcion.btnGenerar.Enabled)
            recepcion.btnGenerar.PerformClick()
            Assert.Equal("Ya se Actualizo los Codigos Internos", TodosLosMensajes())
            Assert.Equal(enviados, Filas())
            recepcion.btnSalir.PerformClick()

            p.Mnu_Eval_In.PerformClick()
            Dim eval As InEval = Hijo(Of InEval)(p)
            Assert.Equal("MINSA", eval.cbtipo_inst.Text)
            Assert.Equal(3, eval.cbfase.Items.Count)
            Assert.Equal("2026", eval.cbano.Text)
            Assert.Equal("Puesto de Salud", eval.cbtipo.Text)
            eval.Close()
            p.Close()
        End SyncLock
    End Sub

    ' A file that lacks a catalog stops Actualizar at that table: the catalogs already emptied and
    ' refilled go back to the old rows.
    <Fact>
    Public Sub RecibirUnArchivoSinUnaTablaDejaLosCodigosAnteriores()
        SyncLock Bloqueo
            NuevaBase(Catalogos())
            Dim anteriores As String = Filas()
            Dim ds As New DataSet("Codigos")
            Dim dt As New DataTable("anno_periodo")
            dt.Columns.Add("anno", GetType(Long))
            dt.Columns.Add("Periodo", GetType(Long))
            ' The file holds only anno_periodo, with one row for 2027, and every other catalog is
            ' absent.
            dt.Rows.Add(2027L, 1L)
            ds.Tables.Add(dt)
            Dim plano As String = Path.Combine(Carpeta, "Incompleto")
            General.crearXml(ds, plano)
            Call New ZipUtil().Comprimir({plano}, plano & ".ECOD", False)
            File.Delete(plano)

            Dim p As frmPrincipal = Principal()
            p.Mnu_Her_Rec.PerformClick()
            Dim recepcion As GetCodEval = Hijo(Of GetCodEval)(p)
            Respuestas.Enqueue(plano & ".ECOD")
            recepcion.btnSel.PerformClick()
            recepcion.btnGenerar.PerformClick()
            Assert.StartsWith("Error: ", TodosLosMensajes())
            Assert.DoesNotContain("Ya se Actualizo", TodosLosMensajes())
            ' Even anno_periodo, refilled from the file before the failure, must be back to its
            ' old rows.
            Assert.Equal(anteriores, Filas())
            p.Close()
        End SyncLock
    End Sub

End Class
