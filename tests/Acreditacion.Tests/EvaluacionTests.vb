Imports System.Globalization

''' <summary>
''' El camino de una evaluacion por las pantallas: Nueva, Digitar (DigEval), Modificar (CEval),
''' Generar Resultados (frmreport) y el Listado (RepEvals).
''' </summary>
Public Class EvaluacionTests

    ' Nueva Evaluacion del establecimiento 1001 (el segundo por nombre), fase AUT, tipo I-1, 2026-2.
    Private Function Nueva(ByVal p As frmPrincipal, Optional ByVal lider As String = "ANA") As InEval
        ' The menu click opens InEval as an MDI child; Hijo pumps pending messages and then finds
        ' the form among the main window's MdiChildren.
        p.Mnu_Eval_In.PerformClick()
        Dim f As InEval = Hijo(Of InEval)(p)
        ' The second entry of each combo gives facility 1001 and period 2026-2, which the queries
        ' in the tests below filter on.
        f.cbestab.SelectedIndex = 1
        f.cbperi.SelectedIndex = 1
        f.txtLider.Text = lider
        f.txtelab.Text = "LUIS"
        ' An end date three days after the start passes the date check, while equal dates are
        ' refused with "Fecha de inicio no puede ser".
        f.dtpff.Value = f.dtpfi.Value.AddDays(3)
        ' Generating writes one Evaluacion_Criterio row per criterion in state Generada and leaves
        ' the form open, so the callers close it.
        f.btnGenerar.PerformClick()
        Return f
    End Function

    ' Escribe en la grilla las respuestas dadas como pares codigo de criterio, puntos.
    Private Sub Responder(ByVal f As DigEval, ByVal ParamArray pares() As String)
        ' The grid is bound to a DataTable, so answers written into its rows are what Guardar and
        ' Finalizar read, without going through cell editing.
        Dim dt As DataTable = CType(f.dgcrit.DataSource, DataTable)
        ' Step 2 walks the pairs: pares(i) is the criterion code and pares(i + 1) its answer, so
        ' the count must be even.
        For i As Integer = 0 To pares.Length - 1 Step 2
            ' Select returns the matching rows and (0) takes the first, so a code missing from the
            ' grid throws; answers stay text, such as "0.5" or "x".
            dt.Select("Cod_Criterio='" & pares(i) & "'")(0)("Respuesta") = pares(i + 1)
        Next
    End Sub

    Private Function Digitar(ByVal p As frmPrincipal) As DigEval
        p.Mnu_Eval_Dig.PerformClick()
        Return Hijo(Of DigEval)(p)
    End Function

    ' Una evaluacion generada, digitada entera y finalizada.
    Private Sub Finalizada(ByVal p As frmPrincipal)
        Nueva(p).Close()
        Dim f As DigEval = Digitar(p)
        ' These answers feed the results test: M1-1 = 1 + 0.5 = 1.5, M1-2 = 1, M2-1 = 0 + 1 = 1.
        Responder(f, "M1-1-1", "1", "M1-1-2", "0.5", "M1-2-1", "1", "M2-1-1", "0", "M2-1-2", "1")
        ' Finalizar moves the rows from Evaluacion_Criterio to Rpta_Evaluacion_Criterio in state
        ' Finalizada.
        f.btnFinalizar.PerformClick()
        f.Close()
    End Sub

    ' Las filas de la consulta, una por linea, con los numeros redondeados a dos decimales.
    Private Function Filas(ByVal sql As String) As String
        Dim lineas As New List(Of String)
        For Each r As DataRow In Leer(sql).Rows
            ' Doubles and Singles are rounded and formatted invariantly, so 83.333… reads "83.33"
            ' whatever the culture; a DBNull becomes an empty string, which is why an unanswered
            ' row shows two spaces, as in "M1-2-1  No Finalizada".
            lineas.Add(String.Join(" ", r.ItemArray.Select(Function(v) If(TypeOf v Is Double OrElse TypeOf v Is Single, Math.Round(CDbl(v), 2).ToString(CultureInfo.InvariantCulture), Convert.ToString(v)))))
        Next
        ' An empty result joins to "", which the tests compare against for empty tables.
        Return String.Join("|", lineas)
    End Function

    Private Function Listado(ByVal p As frmPrincipal) As String
        p.Mnu_Rep_Lis.PerformClick()
        Dim f As RepEvals = Hijo(Of RepEvals)(p)
        Dim dt As DataTable = CType(f.dgrepor.DataSource, DataTable)
        ' Each row is flattened to facility, phase, year-period, director and state, e.g.
        ' "1001-Centro de Salud Uno Autoevaluacion 2026-2 ANA Generada"; most tests match only the
        ' trailing state.
        Dim texto As String = String.Join("|", dt.Rows.Cast(Of DataRow).Select(Function(r) r("Des_Est") & " " & r("Fase") & " " & r("Ano") & "-" & r("Periodo") & " " & r("Director") & " " & r("Estado")))
        ' Every column shows whole: a click on any cell of a row makes it current without scrolling.
        For col As Integer = 0 To 8
            ' DataGridCell takes row, then column: this walks the nine columns 0 to 8 of the first
            ' row, so the list needs at least one row.
            f.dgrepor.CurrentCell = New DataGridCell(0, col)
        Next
        f.Close()
        ' Closing the list gives its menu entry back.
        Assert.True(p.Mnu_Rep_Lis.Enabled)
        Return texto
    End Function

    <Fact>
    Public Sub NuevaEvaluacionEscribeUnaFilaPorCriterio()
        SyncLock Bloqueo
            NuevaBase(Catalogos())
            Dim p As frmPrincipal = Principal()
            ' The empty leader makes the first Generar fail, yet the location fields are already
            ' filled from the chosen facility.
            Dim f As InEval = Nueva(p, "")
            Assert.Equal("Red Lima MicroRed Cercado Cercado Lima Lima", String.Join(" ", f.txtred.Text, f.txtmred.Text, f.txtDist.Text, f.txtProv.Text, f.txtDep.Text))
            Assert.StartsWith("Debe completar todos los campos", Mensajes.Last())
            f.txtLider.Text = "ANA"
            f.dtpff.Value = f.dtpfi.Value
            f.btnGenerar.PerformClick()
            Assert.StartsWith("Fecha de inicio no puede ser", Mensajes.Last())
            ' Neither refused attempt wrote any criterion row.
            Assert.Equal("", Filas("select * from Evaluacion_Criterio"))

            f.dtpff.Value = f.dtpfi.Value.AddDays(3)
            f.btnGenerar.PerformClick()
            Assert.StartsWith("Evaluación Generada, Para Digitar", Mensajes.Last())
            ' There is one row per catalog criterion, five, all keyed by facility, year, period,
            ' phase, type and director.
            Assert.Equal("M1-1-1 Generada|M1-1-2 Generada|M1-2-1 Generada|M2-1-1 Generada|M2-1-2 Generada", Filas("select Cod_Criterio, Estado from Evaluacion_Criterio where Cod_Estable='1001' and Ano=2026 and Periodo=2 and Id_fase='AUT' and Tipo_Est='I-1' and Director='ANA' order by 1"))
            ' A second Generar on the same key is refused and adds nothing.
            f.btnGenerar.PerformClick()
            Assert.StartsWith("La evaluacion ya fue Generada Para", Mensajes.Last())

            ' A failed insert leaves the screen shown, to try again.
            Ejecutar("CREATE TRIGGER falla BEFORE INSERT ON Evaluacion_Criterio BEGIN SELECT RAISE(ABORT, 'disco lleno'); END;")
            ' Index 0 picks the other facility, so the duplicate check passes and the insert
            ' reaches the trigger.
            f.cbestab.SelectedIndex = 0
            f.btnGenerar.PerformClick()
            Assert.Contains("disco lleno", Mensajes.Last())
            Assert.True(f.Visible)
            ' The aborted insert adds no rows; the five earlier rows remain.
            Assert.Equal("5", Filas("select count(*) from Evaluacion_Criterio"))
            p.Close()
        End SyncLock
    End Sub

    <Fact>
    Public Sub DigitarGuardaLasRespuestasYFinaliza()
        SyncLock Bloqueo
            NuevaBase(Catalogos())
            Dim p As frmPrincipal = Principal()
            Nueva(p).Close()
            Dim f As DigEval = Digitar(p)
            ' The digitizing menu entry stays disabled while DigEval is open.
            Assert.False(p.Mnu_Eval_Dig.Enabled)
            Assert.Equal(5, CType(f.dgcrit.DataSource, DataTable).Rows.Count)
            Responder(f, "M1-1-1", "1", "M1-1-2", "0.5")
            f.btnGuardar.PerformClick()
            ' Guardar with two answers marks every row of the evaluation No Finalizada, answered
            ' or not.
            Assert.Equal("M1-1-1 1 No Finalizada|M1-1-2 0.5 No Finalizada|M1-2-1  No Finalizada|M2-1-1  No Finalizada|M2-1-2  No Finalizada", Filas("select Cod_Criterio, Respuesta, Estado from Evaluacion_Criterio order by 1"))

            Responder(f, "M1-2-1", "x")
            f.btnGuardar.PerformClick()
            Assert.StartsWith("La Respuesta del criterio M1-2-1 debe ser un número", Mensajes.Last())
            ' A non-numeric answer stops the save with a message naming the criterion, and no
            ' answer for M1-2-1 is stored.
            Assert.Equal("0", Filas("select count(*) from Evaluacion_Criterio where Respuesta is not null and Cod_Criterio='M1-2-1'"))

            Responder(f, "M1-2-1", "1", "M2-1-1", "0", "M2-1-2", "1")
            f.btnGuardar.PerformClick()
            ' Once all five rows have answers, Guardar sets them Finalizada Temp; Finalizar is
            ' still needed.
            Assert.Equal("Finalizada Temp 5", Filas("select Estado, count(*) from Evaluacion_Criterio group by Estado"))

            f.btnFinalizar.PerformClick()
            Assert.Contains("Evaluación Finalizada, Para Generar", TodosLosMensajes())
            ' After finalizing, the grid reloads with nothing left to digitize, so the last
            ' message is "No existe ningun registro" and the DataSource is cleared.
            Assert.Equal("No existe ningun registro", Mensajes.Last())
            Assert.Null(f.dgcrit.DataSource)
            Assert.Equal("", Filas("select * from Evaluacion_Criterio"))
            ' The moved rows gain the facility type description, the institution type id and the
            ' district from the catalogs.
            Assert.Equal("M1-1-1 1 Finalizada Puesto de Salud 1 Cercado|M1-1-2 0.5 Finalizada Puesto de Salud 1 Cercado|M1-2-1 1 Finalizada Puesto de Salud 1 Cercado|M2-1-1 0 Finalizada Puesto de Salud 1 Cercado|M2-1-2 1 Finalizada Puesto de Salud 1 Cercado",
                         Filas("select Cod_Criterio, Respuesta, Estado, Des_TEst, Id_Tipo_Inst, Nom_Dist from Rpta_Evaluacion_Criterio order by 1"))
            f.Close()
            Assert.True(p.Mnu_Eval_Dig.Enabled)
            p.Close()
        End SyncLock
    End Sub

    <Fact>
    Public Sub FinalizarSeRehusaMientrasFalteUnaRespuesta()
        SyncLock Bloqueo
            NuevaBase(Catalogos())
            Dim p As frmPrincipal = Principal()
            Nueva(p).Close()
            Dim f As DigEval = Digitar(p)
            Responder(f, "M1-1-1", "1", "M1-1-2", "1", "M1-2-1", "1", "M2-1-1", "1")
            ' M2-1-2 is left unanswered and nothing was saved beforehand.
            f.btnFinalizar.PerformClick()
            Assert.StartsWith("Debe completar la Respuesta de todos los criterios", Mensajes.Last())
            ' The refusal stores nothing: Responder only changed the in-memory table, so all five
            ' rows stay Generada with no answers.
            Assert.Equal("Generada 0 5", Filas("select Estado, count(Respuesta), count(*) from Evaluacion_Criterio group by Estado"))
            Assert.Equal("0", Filas("select count(*) from Rpta_Evaluacion_Criterio"))
            p.Close()
        End SyncLock
    End Sub

    <Fact>
    Public Sub ModificarCambiaLasRespuestasDeUnaFinalizada()
        SyncLock Bloqueo
            NuevaBase(Catalogos())
            Dim p As frmPrincipal = Principal()
            Finalizada(p)
            p.mnu_Mod_Eval.PerformClick()
            Dim f As CEval = Hijo(Of CEval)(p)
            Assert.Equal(5, CType(f.dgcrit.DataSource, DataTable).Rows.Count)
            Responder(f, "M1-1-2", "1")
            f.btnGuardar.PerformClick()
            ' Only M1-1-2 changes, from 0.5 to 1, and the rows stay Finalizada.
            Assert.Equal("M1-1-1 1|M1-1-2 1|M1-2-1 1|M2-1-1 0|M2-1-2 1", Filas("select Cod_Criterio, Respuesta from Rpta_Evaluacion_Criterio where Estado='Finalizada' order by 1"))
            f.Close()
            Assert.True(p.mnu_Mod_Eval.Enabled)
            p.Close()
        End SyncLock
    End Sub

    <Fact>
    Public Sub GenerarResultadosSumaCadaGrupo()
        SyncLock Bloqueo
            NuevaBase(Catalogos())
            Dim p As frmPrincipal = Principal()
            Finalizada(p)
            p.Mnu_Eval_Re.PerformClick()
            Dim f As frmreport = Hijo(Of frmreport)(p)
            f.btnGenerar.PerformClick()
            Assert.Contains("Resultados Generados", TodosLosMensajes())
            ' C1 sums the three M1 criteria, 1 + 0.5 + 1 = 2.5 of 3, which is 83.33%; C2 sums the
            ' two M2 criteria, 0 + 1 = 1 of 2, which is 50%.
            Assert.Equal("1001 I-1 AUT 2026 2 C1 Gestion 2.5 83.33 3|1001 I-1 AUT 2026 2 C2 Atencion 1 50 2", Filas("select * from Rpta_Evaluacion_Categoria order by Cod_Categoria"))
            Assert.Equal("M1 2.5 83.33|M2 1 50", Filas("select Cod_Macroproceso, Resultado, Porcentaje from Rpta_Evaluacion_Macroproceso order by 1"))
            ' M1-1 = 1.5 of 2 is 75%, M1-2 = 1 of 1 is 100%, and M2-1 = 1 of 2 is 50%.
            Assert.Equal("M1-1 1.5 75|M1-2 1 100|M2-1 1 50", Filas("select Cod_Estandar, Resultado, Porcentaje from Rpta_Evaluacion_Estandar order by 1"))
            ' Generating results sets all five criteria to Calculada.
            Assert.Equal("Calculada 5", Filas("select Estado, count(*) from Rpta_Evaluacion_Criterio group by Estado"))
            f.Close()
            Assert.True(p.Mnu_Eval_Re.Enabled)

            ' Now it is in the results report and in Envio.
            p.Mnu_Rep_Res.PerformClick()
            ' Only Calculada evaluations fill the institution type combos here, giving one entry
            ' each.
            Assert.Equal(1, Hijo(Of EvExt)(p).cbTipo_Inst.Items.Count)
            p.Mnu_Con_En.PerformClick()
            Assert.Equal(1, Hijo(Of EvalSend)(p).cbTipo_Inst.Items.Count)
            p.Close()
        End SyncLock
    End Sub

    <Fact>
    Public Sub ListadoMuestraElEstadoEnCadaPaso()
        SyncLock Bloqueo
            ' A second institution type with no evaluations is used by the filter below.
            NuevaBase(Catalogos() & "INSERT INTO Tipo_Institucion VALUES (2, 'EsSalud');")
            Dim p As frmPrincipal = Principal()
            Nueva(p).Close()
            Assert.Equal("1001-Centro de Salud Uno Autoevaluacion 2026-2 ANA Generada", Listado(p))
            Dim f As DigEval = Digitar(p)
            Responder(f, "M1-1-1", "1")
            f.btnGuardar.PerformClick()
            ' Listado reads the saved rows, so each state shows only after Guardar or Finalizar.
            Assert.EndsWith(" No Finalizada", Listado(p))
            Responder(f, "M1-1-2", "1", "M1-2-1", "1", "M2-1-1", "1", "M2-1-2", "1")
            f.btnGuardar.PerformClick()
            Assert.EndsWith(" Finalizada Temp", Listado(p))
            f.btnFinalizar.PerformClick()
            Assert.EndsWith("ANA Finalizada", Listado(p))
            p.Mnu_Eval_Re.PerformClick()
            Hijo(Of frmreport)(p).btnGenerar.PerformClick()
            Assert.EndsWith("ANA Calculada", Listado(p))

            ' Filtered by institution type: the other type has none.
            p.Mnu_Rep_Lis.PerformClick()
            Dim l As RepEvals = Hijo(Of RepEvals)(p)
            ' Choosing the second type reloads the grid from that type alone, which is empty.
            l.cbTipo_Inst.SelectedIndex = 1
            Assert.Equal(0, CType(l.dgrepor.DataSource, DataTable).Rows.Count)
            p.Close()
        End SyncLock
    End Sub

End Class
