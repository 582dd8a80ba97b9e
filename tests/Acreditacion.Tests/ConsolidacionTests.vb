''' <summary>
''' Consolidacion: Envio writes the finished evaluations of one database to an .ERES file, and
''' Recepcion takes that file into another database.
''' </summary>
Public Class ConsolidacionTests

    ' One finished evaluation (facility 1001, AUT, 2026/1) with the 5 criteria of type I-1 and the
    ' results of its categories, macroprocesses and standards.
    Private Const Evaluacion As String = "
INSERT INTO Rpta_Evaluacion_Criterio SELECT '01/03/2026', '02/03/2026', '20/03/2026', '1001', 'Centro de Salud Uno', 'I-1',
  'Puesto de Salud', 'AUT', 'Autoevaluacion', 2026, 1, 'Dr. Lider', 'Lic. Ana', 'Calculada', NULL, NULL, F.Cod_Criterio,
  F.Criterio, F.Leyenda, CASE WHEN F.E = 'X' THEN 2 ELSE 1 END, F.Cod_Categoria, F.Categoria, F.Cod_Macroproceso,
  F.Macroproceso, F.Cod_Estandar, F.Estandar, 1, 'MINSA', L.Id_Disa, L.Des_Disa, L.Id_Red, L.Des_Red, L.Id_MRed, L.Des_MRed,
  L.Id_Dpto, L.Nom_Dpto, L.Id_Prov, L.Nom_Prov, L.Id_Dist, L.Nom_Dist
  FROM Formato_Final F, Localizacion_Est L WHERE F.Id_tEst = 'I-1' AND L.IdMinsa_Est = '1001';
INSERT INTO Rpta_Evaluacion_Categoria SELECT Cod_Estable, Tipo_Est, Id_fase, Ano, Periodo, Cod_Categoria, Categoria,
  SUM(Respuesta), SUM(Respuesta) * 50.0 / COUNT(*), COUNT(*) * 2 FROM Rpta_Evaluacion_Criterio GROUP BY Cod_Categoria;
INSERT INTO Rpta_Evaluacion_Macroproceso SELECT Cod_Estable, Tipo_Est, Id_fase, Ano, Periodo, Cod_Macroproceso, Macroproceso,
  SUM(Respuesta), SUM(Respuesta) * 50.0 / COUNT(*) FROM Rpta_Evaluacion_Criterio GROUP BY Cod_Macroproceso;
INSERT INTO Rpta_Evaluacion_Estandar SELECT Cod_Estable, Tipo_Est, Id_fase, Ano, Periodo, Cod_Estandar, Estandar,
  SUM(Respuesta), SUM(Respuesta) * 50.0 / COUNT(*) FROM Rpta_Evaluacion_Criterio GROUP BY Cod_Estandar;"

    Private ReadOnly Tablas() As String = {"Rpta_Evaluacion_Criterio", "Rpta_Evaluacion_Categoria", "Rpta_Evaluacion_Macroproceso", "Rpta_Evaluacion_Estandar"}

    ' Every row of the result tables, as text, leaving out what Recepcion sets itself.
    Private Function Filas() As List(Of String)
        Dim lista As New List(Of String)
        For Each tabla As String In Tablas
            Dim dt As DataTable = Leer("SELECT * FROM " & tabla)
            For Each r As DataRow In dt.Rows
                Dim valores As New List(Of String) From {tabla}
                For Each c As DataColumn In dt.Columns
                    If c.ColumnName <> "Estado" AndAlso c.ColumnName <> "Recibido" Then valores.Add(Convert.ToString(r(c)))
                Next
                lista.Add(String.Join("|", valores))
            Next
        Next
        lista.Sort()
        Return lista
    End Function

    ' Exportar on the Envio screen with all the evaluations of the filter given ticked, into the
    ' test's folder.
    Private Sub Exportar(ByVal f As EvalSend, ByVal filtro As Integer)
        ' The filter chosen as a user does: the choice committed enables Generar.
        Elegir(f.cbfiltro, filtro)
        f.btnGenerar.PerformClick()
        f.rbTodos.Checked = True
        Respuestas.Enqueue(Carpeta)
        f.btnExportar.PerformClick()
    End Sub

    ' Envio of the source database through its screen, "No Enviados"; gives the .ERES file written.
    Private Function Enviar(ByVal p As frmPrincipal) As String
        p.Mnu_Con_En.PerformClick()
        Exportar(Hijo(Of EvalSend)(p), 1)
        Return Directory.GetFiles(Carpeta, "Acreditacion_Envio*.Eval.ERES").Single()
    End Function

    Private Const Falla As String = "CREATE TRIGGER falla BEFORE UPDATE ON {0} BEGIN SELECT RAISE(ABORT, 'disco lleno'); END;"

    ' Obtener with the file on the Recepcion screen, then Guardar with the filter given.
    Private Sub Recibir(ByVal f As EvalRecib, ByVal archivo As String, ByVal existentes As Boolean)
        Respuestas.Enqueue(archivo)
        f.btnObtener.PerformClick()
        If existentes Then f.rbExiste.Checked = True
        f.btnExportar.PerformClick()
    End Sub

    ' A copy of the file in a new database holding the catalogs and what script adds.
    Private Function Destino(ByVal archivo As String, Optional ByVal script As String = "") As String
        Dim copia As String = Path.GetFileName(archivo)
        Dim datos() As Byte = File.ReadAllBytes(archivo)
        NuevaBase(Catalogos() & script)
        File.WriteAllBytes(Path.Combine(Carpeta, copia), datos)
        Return Path.Combine(Carpeta, copia)
    End Function

    <Fact>
    Public Sub EnvioEscribeElArchivoYMarcaEnviadas()
        SyncLock Bloqueo
            NuevaBase(Catalogos() & Evaluacion)
            ' The archive is named to the minute: both exports below fall in the same one.
            If Now.Second > 55 Then Threading.Thread.Sleep((61 - Now.Second) * 1000)
            Dim p As frmPrincipal = Principal()
            Dim archivo As String = Enviar(p)
            ' Listed again under "No Enviados", the sent evaluation is gone.
            Assert.Equal("Se creo satisfactoriamente el archivo " & vbCrLf & Carpeta & "\" & Path.GetFileName(archivo) & vbCrLf &
                         "Ahora puede Enviar el archivo a su destino corespondiente" & vbLf & "No existe ningun registro", TodosLosMensajes())
            Assert.Equal(5L, Leer("SELECT COUNT(*) FROM Rpta_Evaluacion_Criterio WHERE Estado = 'Enviada' AND Enviado = '" & Now.ToShortDateString & "'").Rows(0)(0))

            ' Exported again in the same minute, the archive is asked about before it is overwritten.
            Mensajes.Clear()
            Dim escrito As Date = File.GetLastWriteTime(archivo)
            Respuestas.Enqueue(Carpeta)
            Respuestas.Enqueue(DialogResult.No)
            Dim f As EvalSend = Hijo(Of EvalSend)(p)
            Elegir(f.cbfiltro, 0)
            f.btnGenerar.PerformClick()
            f.rbTodos.Checked = True
            f.btnExportar.PerformClick()
            Assert.StartsWith("Ya existe un archivo", TodosLosMensajes())
            Assert.Equal(escrito, File.GetLastWriteTime(archivo))

            Dim ds As New DataSet
            Call New ZipUtil().Descomprimir("", archivo, False, False)
            General.XReadXml(ds, archivo.Substring(0, archivo.Length - 5))
            Assert.Equal({1, 2, 2, 3, 5}, {"Evaluacion", "Categorias", "Macroprocesos", "Estandares", "Criterios"}.Select(Function(t) ds.Tables(t).Rows.Count))
            p.Close()
        End SyncLock
    End Sub

    ' A database error while marking the evaluations as sent writes no archive and gives the screen
    ' and the main window back.
    <Fact>
    Public Sub EnvioQueNoMarcaLasEnviadasNoEscribeElArchivo()
        SyncLock Bloqueo
            NuevaBase(Catalogos() & Evaluacion & String.Format(Falla, "Rpta_Evaluacion_Criterio"))
            Dim p As frmPrincipal = Principal()
            p.Mnu_Con_En.PerformClick()
            Dim f As EvalSend = Hijo(Of EvalSend)(p)
            Exportar(f, 1)
            Assert.Matches("^Error general en la base de datos: \s+.*\s+disco lleno$", TodosLosMensajes())
            Assert.Empty(Directory.GetFiles(Carpeta, "Acreditacion_Envio*"))
            Assert.True(f.Visible And p.Enabled)
            p.Close()
        End SyncLock
    End Sub

    <Fact>
    Public Sub RecepcionGuardaLasNuevasComoEnElOrigen()
        SyncLock Bloqueo
            NuevaBase(Catalogos() & Evaluacion)
            Dim p As frmPrincipal = Principal()
            Dim archivo As String = Enviar(p)
            p.Close()
            Dim origen As List(Of String) = Filas()
            archivo = Destino(archivo)
            p = Principal()
            p.Mnu_Con_Re.PerformClick()
            Recibir(Hijo(Of EvalRecib)(p), archivo, False)
            Assert.Equal("Ya se recibio las evaluaciones", TodosLosMensajes())
            Assert.Equal(origen, Filas())
            Assert.Equal(5L, Leer("SELECT COUNT(*) FROM Rpta_Evaluacion_Criterio WHERE Estado = 'Recibida' AND Recibido IS NOT NULL").Rows(0)(0))
            p.Close()
        End SyncLock
    End Sub

    ' Taken in again on the same screen, the file has no new evaluations; as Existentes it updates
    ' the stored rows instead of adding them twice.
    <Fact>
    Public Sub RecepcionDeLoYaRecibidoActualizaSinDuplicar()
        SyncLock Bloqueo
            NuevaBase(Catalogos() & Evaluacion)
            Dim p As frmPrincipal = Principal()
            Dim archivo As String = Enviar(p)
            p.Close()
            Dim origen As List(Of String) = Filas()
            archivo = Destino(archivo)
            p = Principal()
            p.Mnu_Con_Re.PerformClick()
            Dim f As EvalRecib = Hijo(Of EvalRecib)(p)
            Recibir(f, archivo, False)
            Ejecutar("UPDATE Rpta_Evaluacion_Criterio SET Respuesta = 0; UPDATE Rpta_Evaluacion_Categoria SET Resultado = 0;")
            Mensajes.Clear()
            Recibir(f, archivo, True)
            Assert.Equal("No Existe Ninguna Evaluaciòn Nueva Para Recepcionar en el archivo" & vbLf &
                         "Esta tratando de recibir evaluaciones que ya existen" & vbCrLf & "Desea Actualizar o No las evaluaciones" & vbLf &
                         "Ya se recibio las evaluaciones", TodosLosMensajes())
            Assert.Equal(origen, Filas())
            p.Close()
        End SyncLock
    End Sub

    ' Todos with a new evaluation and one stored already: when the update of the stored one fails,
    ' the new one is not kept either and no receipt is confirmed.
    <Fact>
    Public Sub RecepcionQueFallaAlActualizarNoGuardaNiConfirma()
        SyncLock Bloqueo
            ' The source holds the evaluation for period 2 as well.
            Dim periodo2 As String = String.Join("", Tablas.Select(Function(t) "CREATE TEMP TABLE c AS SELECT * FROM " & t & "; UPDATE c SET Periodo = 2; INSERT INTO " & t & " SELECT * FROM c; DROP TABLE c;"))
            NuevaBase(Catalogos() & Evaluacion & periodo2)
            Dim p As frmPrincipal = Principal()
            Dim archivo As String = Enviar(p)
            p.Close()
            archivo = Destino(archivo, Evaluacion & String.Format(Falla, "Rpta_Evaluacion_Categoria"))
            Dim antes As List(Of String) = Filas()
            p = Principal()
            p.Mnu_Con_Re.PerformClick()
            Dim f As EvalRecib = Hijo(Of EvalRecib)(p)
            Respuestas.Enqueue(archivo)
            f.btnObtener.PerformClick()
            f.rbTodo.Checked = True
            f.btnExportar.PerformClick()
            Assert.Matches("^Esta tratando de recibir evaluaciones que ya existen\s+.*\nError general en la base de datos: \s+.*\s+disco lleno$", TodosLosMensajes())
            Assert.Equal(antes, Filas())
            p.Close()
        End SyncLock
    End Sub

End Class
