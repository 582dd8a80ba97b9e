Imports System.Threading

''' <summary>
''' Reportes > Resultados Evaluacion (EvExt) printing through Impresion: the preview window's pages
''' and the pages the default printer (cups-pdf, whose jobs come out as PDFs under ~/PDF) gets.
''' </summary>
Public Class ReporteTests

    ' An evaluation of facility 1001, type I-1, 2026 period 1, with its results calculated: each
    ' category scores puntos times its priority out of 10, each macroprocess and standard puntos.
    Private Function Evaluacion(ByVal fase As String, ByVal puntos As Integer) As String
        Dim clave As String = "SELECT '1001', 'I-1', '" & fase & "', 2026, 1, "
        Return "INSERT INTO Rpta_Evaluacion_Criterio (datesave, FechaInic, FechaFin, Cod_Estable, Des_Est, Tipo_Est, Des_TEst, Id_fase, Fase, " &
            "Ano, Periodo, Director, Elaboro, Estado, Id_Tipo_Inst, Institucion) SELECT '0" & puntos & "/03/2026', '0" & puntos & "/03/2026', " &
            "'2" & puntos & "/03/2026', '1001', 'Centro de Salud Uno', 'I-1', 'Puesto de Salud', id_Fase, Fase, 2026, 1, 'Ana Perez', 'Luis Rios', " &
            "'Calculada', 1, 'MINSA' FROM Fase WHERE id_Fase = '" & fase & "';" &
            "INSERT INTO Rpta_Evaluacion_Categoria " & clave & "Cod_Categoria, Categoria, " & puntos & " * cat_prioridad, " & puntos & " * cat_prioridad * 10, 10 FROM Categoria;" &
            "INSERT INTO Rpta_Evaluacion_Macroproceso " & clave & "Cod_Macroproceso, Macroproceso, " & puntos & ", " & puntos & " * 5 FROM Macroproceso;" &
            "INSERT INTO Rpta_Evaluacion_Estandar " & clave & "Cod_Estandar, Estandar, " & puntos & ", " & puntos & " * 20 FROM Estandar;"
    End Function

    ' Opens Resultados Evaluacion from the menu, picks the phase and lists its evaluations.
    Private Function Listar(ByVal p As frmPrincipal, ByVal fase As String) As EvExt
        p.Mnu_Rep_Res.PerformClick()
        Dim f As EvExt = Hijo(Of EvExt)(p)
        f.cbfase.SelectedValue = fase
        f.btnGenerar.PerformClick()
        Return f
    End Function

    ' Clicks Vista Previa and gives back the number of pages the preview window shows, closing it.
    Private Function PaginasDeVistaPrevia(ByVal f As EvExt) As Integer
        Dim paginas As Integer = 0
        Dim espera As Integer = 0
        Dim reloj As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler reloj.Tick, Sub()
                                   espera += 1
                                   For Each v As PrintPreviewDialog In Application.OpenForms.OfType(Of PrintPreviewDialog)().ToArray()
                                       ' Past the last page the control stops at the last one, once the pages are made.
                                       v.PrintPreviewControl.StartPage = 1000
                                       If v.PrintPreviewControl.StartPage < 1000 Then paginas = v.PrintPreviewControl.StartPage + 1
                                       If paginas > 0 Or espera > 300 Then v.Close()
                                   Next
                               End Sub
        reloj.Start()
        f.btnVerPreview.PerformClick()
        reloj.Dispose()
        Assert.Empty(Application.OpenForms.OfType(Of PrintPreviewDialog)())
        Return paginas
    End Function

    ' Clicks Imprimir and gives back the text of each page of the PDF the printer makes of the job.
    Private Function PaginasImpresas(ByVal f As EvExt) As String()
        Dim salida As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Dim antes As String() = If(Directory.Exists(salida), Directory.GetFiles(salida), New String() {})
        f.btnImprimir.PerformClick()
        Dim tamano As Long = -1
        For i As Integer = 1 To 120
            Thread.Sleep(500)
            If Not Directory.Exists(salida) Then Continue For
            Dim nuevo As String = Directory.GetFiles(salida, "*.pdf").Except(antes).FirstOrDefault()
            If nuevo Is Nothing Then Continue For
            ' cups-pdf has finished when the file stops growing.
            If New FileInfo(nuevo).Length = tamano Then
                Dim texto As String = Path.Combine(Carpeta, "impreso.txt")
                Process.Start("pdftotext", "-layout """ & nuevo & """ """ & texto & """").WaitForExit()
                Return File.ReadAllText(texto).TrimEnd(ChrW(12)).Split(ChrW(12))
            End If
            tamano = New FileInfo(nuevo).Length
        Next
        Throw New TimeoutException("No PDF came out in " & salida)
    End Function

    ' AUT: the facility's titles on every page, categories and macroprocesses on the first page,
    ' the standards from the second on under the repeated column header, the same pages in the
    ' preview and on the printer.
    <Fact>
    Public Sub VistaPreviaEImprimirDanLasPaginasDeUnaAutoevaluacion()
        SyncLock Bloqueo
            ' Sixty standards more, so the standards take two pages.
            NuevaBase(Catalogos() & "WITH RECURSIVE n(i) AS (SELECT 2 UNION ALL SELECT i + 1 FROM n WHERE i < 61) " &
                      "INSERT INTO Estandar SELECT 'M2-' || i, 'Estandar ' || i, 'M2' FROM n;" & Evaluacion("AUT", 3))
            Dim p As frmPrincipal = Principal()
            Dim f As EvExt = Listar(p, "AUT")

            Assert.Equal(3, PaginasDeVistaPrevia(f))
            Dim paginas As String() = PaginasImpresas(f)
            Assert.Equal(3, paginas.Length)
            For n As Integer = 1 To 3
                Dim pagina As String = paginas(n - 1)
                Assert.Contains("Fecha y Hora de Impresion:", pagina)
                Assert.Matches("Establecimiento: *Centro de Salud Uno", pagina)
                Assert.Matches("Resultado Global: *9\.00 *Puntos *-> *45\.00 *%", pagina)
                Assert.Matches("Pagina N° " & n & "\s*$", pagina)
            Next
            Assert.Matches("C1\.Gestion +3\.00 +30\.00%", paginas(0))
            Assert.Matches("C2\.Atencion +6\.00 +60\.00%", paginas(0))
            Assert.Matches("M2\.Atencion Ambulatoria +3\.00 +15\.00%", paginas(0))
            Assert.DoesNotContain("Estandar", paginas(0))
            Assert.Matches("Resultado Por Estandar:[\s\S]*M1-1\.Planeamiento +3\.00 +60\.00%", paginas(1))
            Assert.Matches("Resultado Por Estandar:\s+Estandar +Puntaje +Porcentaje\s+M2-\d+\.Estandar \d+ +3\.00 +60\.00%", paginas(2))
            Assert.Contains("M2-61.Estandar 61", paginas(2))
            Assert.Equal("", TodosLosMensajes())
            p.Close()
        End SyncLock
    End Sub

    ' EXT: the facility's AUT and EPA evaluations beside the external one, phase by phase.
    <Fact>
    Public Sub UnaEvaluacionExternaSaleJuntoASuAutoevaluacionYSuEvaluacionDePares()
        SyncLock Bloqueo
            NuevaBase(Catalogos() & Evaluacion("AUT", 1) & Evaluacion("EPA", 2) & Evaluacion("EXT", 4))
            Dim p As frmPrincipal = Principal()
            Dim f As EvExt = Listar(p, "EXT")

            Dim paginas As String() = PaginasImpresas(f)
            Assert.Matches("Fase +: +Autoevaluacion +Evaluacion de Pares +Evaluacion Externa", paginas(0))
            Assert.Matches("Puntaje +: +3\.00 +6\.00 +12\.00", paginas(0))
            Assert.Matches("C2\.Atencion +2\.00 +20\.00% +4\.00 +40\.00% +8\.00 +80\.00%", paginas(0))
            Assert.Matches("M1-1\.Planeamiento +1\.00 +20\.00% +2\.00 +40\.00% +4\.00 +80\.00%", String.Join("", paginas))

            ' The latest AUT before the external one may be of an earlier year and a later period.
            For Each tabla As String In {"Criterio", "Categoria", "Macroproceso", "Estandar"}
                Ejecutar("UPDATE Rpta_Evaluacion_" & tabla & " SET Ano = 2025, Periodo = 2 WHERE Id_fase = 'AUT';")
            Next
            paginas = PaginasImpresas(f)
            Assert.Matches("Fase +: +Autoevaluacion +Evaluacion de Pares +Evaluacion Externa", paginas(0))
            Assert.Matches("C2\.Atencion +2\.00 +20\.00% +4\.00 +40\.00% +8\.00 +80\.00%", paginas(0))
            Assert.Equal("", TodosLosMensajes())
            p.Close()
        End SyncLock
    End Sub

    ' EPA with the same facility in both choices prints it alone, as AUT does, also after a pair
    ' was printed; a word of its name longer than a line takes a line of its own.
    <Fact>
    Public Sub UnaEvaluacionDeParesDeUnSoloEstablecimientoSaleSola()
        SyncLock Bloqueo
            ' Facility 1002 has an EPA evaluation of the same period too, saved later: the pair lists it second.
            NuevaBase(Catalogos() & Evaluacion("EPA", 3) & "UPDATE Rpta_Evaluacion_Criterio SET Des_Est = 'Centro de Salud Dos';")
            For Each tabla As String In {"Criterio", "Categoria", "Macroproceso", "Estandar"}
                Ejecutar("UPDATE Rpta_Evaluacion_" & tabla & " SET Cod_Estable = '1002';")
            Next
            Ejecutar(Evaluacion("EPA", 2) & "UPDATE Rpta_Evaluacion_Criterio SET Des_Est = 'Hospital Otorrinolaringologicoespecializado' WHERE Cod_Estable = '1001';")
            Dim p As frmPrincipal = Principal()
            Dim f As EvExt = Listar(p, "EPA")
            f.cbestab1.SelectedValue = "1001"
            f.cbestab2.SelectedValue = "1002"
            f.btnGenerar.PerformClick()
            Assert.Contains("Centro de Salud", PaginasImpresas(f)(0))

            f.cbestab2.SelectedValue = "1001"
            f.btnGenerar.PerformClick()
            Dim paginas As String() = PaginasImpresas(f)
            Assert.DoesNotContain("Centro de Salud", String.Join("", paginas))
            Assert.Matches("Establecimiento: *Hospital\s+Otorrinolaringologicoespecializado\s+Tipo de Establecimiento", paginas(0))
            Assert.Matches("Fase: *Evaluacion de Pares", paginas(0))
            Assert.Matches("Resultado Global: *6\.00 *Puntos *-> *30\.00 *%", paginas(0))
            Assert.Matches("C2\.Atencion +4\.00 +40\.00%", paginas(0))

            ' With the higher code saved first, each facility's figures stand under its own header.
            Ejecutar("UPDATE Rpta_Evaluacion_Criterio SET datesave = '01/03/2026' WHERE Cod_Estable = '1002';")
            f.cbestab2.SelectedValue = "1002"
            f.btnGenerar.PerformClick()
            paginas = PaginasImpresas(f)
            Assert.Matches("Establecimiento:Hospital +Establecimiento:Centro de Salud[\s\S]*Resultado Global:6\.00->30\.00%", paginas(0))
            Assert.Matches("C2\.Atencion +4\.00 +40\.00% +6\.00 +60\.00%", paginas(0))
            Assert.Equal("", TodosLosMensajes())
            p.Close()
        End SyncLock
    End Sub

End Class
