Imports System.IO
Imports Acreditacion.KnowDotNet.KDNGrid


''' <summary>
''' Windows Forms screen for finding stored evaluations and sending the chosen one to the Impresion
''' report engine for preview or printing. The user narrows the evaluations through a chain of
''' dependent combo boxes: institution type, phase, establishment type, year, period and, for the
''' EPA phase, two establishments. Each combo's commit, index change or Enter key reruns a query
''' filtered by every earlier choice and fills the next combo. Printing copies the selected grid row
''' into General's shared fields, loads header, global and per-category, per-macroprocess and
''' per-standard results into form-level DataTables, then hooks TitulosImpEval and CuerpoImpEval to
''' the report's Titulos and Cuerpo events for one GenerarReporte call. The title and body handlers
''' share form fields (Pagina, imp, Ext, Fase1, the C cursor, and the scratch strings and counters
''' sp1–sp3, i, j, k, z, c1, Variab, ACadena), so InicioImpEval must run before each report.
''' </summary>
Public Class EvExt

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Holds the last SQL text built. Every query method overwrites it, so its value is only
    ''' meaningful right after it is assigned.
    ''' </summary>
    Dim Sql As String
    ''' <summary>
    ''' Rows found by Generar; they are bound to dgrepor and are what Imprimir reads back by column
    ''' position.
    ''' </summary>
    Dim dat As New DataTable
    ''' <summary>
    ''' A new report object is created for each Imprimir call and released when that call ends.
    ''' </summary>
    Dim Rep As Impresion
    ''' <summary>
    ''' Page counter, raised once per TitulosImpEval call. It decides which repeated column headings
    ''' a page gets.
    ''' </summary>
    Dim Pagina As Integer = 0
    ''' <summary>
    ''' Row cursor into the catalog table that CabeceraRes walks. It is a field rather than a local
    ''' and is reset to 0 after each section.
    ''' </summary>
    Dim C As Integer = 0
    ''' <summary>
    ''' n2 - M gives the two-space gap placed between one Puntaje/Porcentaje pair of headings and
    ''' the next.
    ''' </summary>
    Dim M As Integer = 8
    Dim sp1, sp2, sp3 As String
    Dim Pie As String
    ''' <summary>
    ''' n1 is the width of the label column (section titles and item names); n2 is the width of each
    ''' numeric heading.
    ''' </summary>
    Dim n1 As Integer = 50
    Dim n2 As Integer = 10
    ''' <summary>
    ''' Shared counters. z is the loop variable of TitulosImpEval's establishment loop and is also
    ''' set by CuerpoEst. c1 is the name-wrap width in titles and a padding offset in CuerpoEst.
    ''' </summary>
    Dim i, c1, c2, j, k, z As Integer
    Dim ACadena() As String
    Dim Variab As String
    ''' <summary>
    ''' imp arms CuerpoImpEval to print the body once. Ext is True only for external-phase reports
    ''' that compare the AUT, EPA and EXT results side by side.
    ''' </summary>
    Dim imp, Ext As Boolean
    ''' <summary>
    ''' Three sets of Categoria/Macroproceso/Estandar results. dtc/dtm/dte hold the first
    ''' establishment or the latest AUT evaluation. dtcc/dtmc/dtec hold the second establishment or
    ''' the latest EPA evaluation. dtccc/dtmcc/dtecc hold the current EXT evaluation.
    ''' </summary>
    Dim dtc, dtcc, dtccc, dtm, dtmc, dtmcc, dte, dtec, dtecc As New System.Data.DataTable
    ''' <summary>
    ''' dtg holds evaluation header rows and dtr the global results; the title handler reads row n
    ''' of dtr alongside row n of dtg.
    ''' </summary>
    Dim dtr, dtg As New System.Data.DataTable
    Dim MSG As String = ""
    ''' <summary>
    ''' On external reports this receives the phase names laid out as columns, and every section
    ''' title is printed followed by it; otherwise it stays empty.
    ''' </summary>
    Dim Fase1 As String = ""

    ''' <summary>
    ''' Second establishment code for an EPA pair. Otherwise it equals General.Cod_est, so the EPA
    ''' IN lists name a single establishment.
    ''' </summary>
    Dim cod_Est1 As String

    ''' <summary>
    ''' Seeds the first link of the combo cascade with the distinct institution types. When no
    ''' evaluation exists, it warns the user and disables every filter and the grid, so nothing can
    ''' be generated.
    ''' </summary>
    Private Sub EvExt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim dt As New System.Data.DataTable
            Sql = "Select Distinct id_Tipo_Inst as Codigo,Institucion as Descripcion from Rpta_Evaluaciones_Generadas "
            dt = General.Consulta(Sql)

            If dt.Rows.Count > 0 Then
                Call General.LLenarCombos(cbTipo_Inst, (dt))
            Else
                MessageBox.Show("No Existe Ninguna Evaluaciòn para Poder imprimir", "Resultados de Evaluaciones", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Call General.Activar_Desactivar(False, cbTipo_Inst, cbfase, cbtipo, cbano, cbperi)
                dgrepor.Enabled = False
            End If

        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Resultados de Evaluaciones", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Max_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
    End Sub

    ''' <summary>
    ''' Turns the report menu entry and toolbar button on the MDI parent back on. If the parent is
    ''' missing or is not a frmPrincipal, the cast or member access fails and the catch shows the
    ''' error.
    ''' </summary>
    Private Sub Form_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Try

            CType(Me.MdiParent, frmPrincipal).Mnu_Rep_Res.Enabled = True

            CType(MdiParent, frmPrincipal).tbbResulEVal.Enabled = True
        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Resultados de Evaluaciones", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


#Region "Combos Amigables"
    '/*------------------------------------------------------------------------*/
#Region "LLenar los combos en Cascada"


    ''' <summary>
    ''' First link of the cascade: the phases available for the chosen institution type. The id is
    ''' concatenated without quotes, so it is compared as a number, while later links quote id_fase
    ''' and Tipo_Est as text.
    ''' </summary>
    Private Sub cbtipo_inst_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTipo_Inst.SelectionChangeCommitted
        Try
            Sql = "Select Distinct id_Fase as Codigo,Fase as Descripcion from Rpta_Evaluaciones_Generadas Where Id_Tipo_Inst=" & cbTipo_Inst.SelectedValue


            Call General.LLenarCombos(cbfase, General.Consulta(Sql))

        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Resultados de Evaluaciones", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Second link: establishment types for the chosen institution type and phase.
    ''' </summary>
    Private Sub cbfase_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbfase.SelectionChangeCommitted
        Try
            Sql = "Select Distinct Tipo_Est as Codigo,Des_TEst as Descripcion from Rpta_Evaluaciones_Generadas Where Id_Tipo_Inst=" & cbTipo_Inst.SelectedValue & " and id_fase='" & cbfase.SelectedValue & "'"

            Call General.LLenarCombos(cbtipo, General.Consulta(Sql))

        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Resultados de Evaluaciones", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Third link: years. Ano is unquoted here and compared numerically.
    ''' </summary>
    Private Sub cbtipo_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbtipo.SelectionChangeCommitted
        Try
            Sql = "Select Distinct Ano as Codigo,Ano as Descripcion from Rpta_Evaluaciones_Generadas Where Id_Tipo_Inst=" & cbTipo_Inst.SelectedValue & " and id_fase='" & cbfase.SelectedValue & "' and Tipo_Est='" & cbtipo.SelectedValue & "'"

            Call General.LLenarCombos(cbano, General.Consulta(Sql))

        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Resultados de Evaluaciones", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Fourth link: periods for every choice made so far.
    ''' </summary>
    Private Sub cbano_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbano.SelectionChangeCommitted
        Try
            Sql = "Select Distinct Periodo as Codigo,Periodo as Descripcion from Rpta_Evaluaciones_Generadas Where Id_Tipo_Inst=" & cbTipo_Inst.SelectedValue & " and id_fase='" & cbfase.SelectedValue & "' and Tipo_Est='" & cbtipo.SelectedValue & "' and Ano=" & cbano.SelectedValue
            Call General.LLenarCombos(cbperi, General.Consulta(Sql))

        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Resultados de Evaluaciones", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Last link. Only the EPA phase compares two establishments, so only then is the pair panel
    ''' enabled and both establishment combos filled; for other phases they are emptied and locked.
    ''' Generar is enabled here once a period has been chosen.
    ''' </summary>
    Private Sub cbperi_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbperi.SelectionChangeCommitted
        Try
            If cbfase.SelectedValue = "EPA" Then
                pnlpar.Enabled = True
                Sql = "Select Distinct Cod_Estable as Codigo,Des_Est as Descripcion from Rpta_Evaluaciones_Generadas Where Id_Tipo_Inst=" & cbTipo_Inst.SelectedValue & " and id_fase='" & cbfase.SelectedValue & "' and Tipo_Est='" & cbtipo.SelectedValue & "' and Ano=" & cbano.SelectedValue & " and periodo=" & cbperi.SelectedValue
                ' Both combos get the same list, so any two can be paired. Picking the same
                ' establishment twice is later treated as a single-establishment report, because
                ' Imprimir and InicioImpEval test cbestab1 <> cbestab2.
                Call General.LLenarCombos(cbestab1, General.Consulta(Sql))
                Call General.LLenarCombos(cbestab2, General.Consulta(Sql))
            Else
                cbestab1.DataSource = Nothing
                cbestab2.DataSource = Nothing
                pnlpar.Enabled = False
            End If
            btnGenerar.Enabled = True
        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Resultados de Evaluaciones", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region
    '/*------------------------------------------------------------------------*/


#Region "Keypress"


    ''' <summary>
    ''' Key filter for text-valued combos. General.OLetras maps the typed key, and a result of 0
    ''' rejects it: setting Handled drops the character before it reaches the combo.
    ''' </summary>
    Private Sub cb_Letras_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbTipo_Inst.KeyPress, cbfase.KeyPress, cbtipo.KeyPress, cbestab1.KeyPress, cbestab2.KeyPress
        Try
            Dim tecla As Int16 = Asc(e.KeyChar)
            tecla = General.OLetras(tecla)
            If tecla = 0 Then
                e.Handled = True
            End If
        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Resultados de Evaluaciones", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Same filter for the year and period combos, using General.ONumers instead.
    ''' </summary>
    Private Sub cb_Numeros_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbano.KeyPress, cbperi.KeyPress
        Try
            Dim tecla As Int16 = Asc(e.KeyChar)
            tecla = General.ONumers(tecla)
            If tecla = 0 Then
                e.Handled = True
            End If
        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Resultados de Evaluaciones", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
#End Region
    '/*------------------------------------------------------------------------*/

#Region "Keyup"
    ''' <summary>
    ''' After General's autocomplete step, Enter runs the same cascade step as a committed
    ''' selection, so keyboard users can advance the chain.
    ''' </summary>
    Private Sub cbtipo_inst_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbTipo_Inst.KeyUp
        General.AutoCompleteCombo_KeyUp(cbTipo_Inst, e)
        If e.KeyCode = Keys.Enter Then
            cbtipo_inst_SelectionChangeCommitted(cbTipo_Inst, e)
        End If
    End Sub

    Private Sub cbfase_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbfase.KeyUp
        General.AutoCompleteCombo_KeyUp(cbfase, e)
        If e.KeyCode = Keys.Enter Then
            cbfase_SelectionChangeCommitted(cbfase, e)
        End If
    End Sub
    Private Sub cbano_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbano.KeyUp
        General.AutoCompleteCombo_KeyUp(cbano, e)
        If e.KeyCode = Keys.Enter Then
            cbano_SelectionChangeCommitted(cbano, e)
        End If

    End Sub
    Private Sub cbperi_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbperi.KeyUp
        General.AutoCompleteCombo_KeyUp(cbperi, e)
        If e.KeyCode = Keys.Enter Then
            cbperi_SelectionChangeCommitted(cbperi, e)
        End If

    End Sub
    Private Sub cbtipo_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbtipo.KeyUp
        General.AutoCompleteCombo_KeyUp(cbtipo, e)
        If e.KeyCode = Keys.Enter Then
            cbtipo_SelectionChangeCommitted(cbtipo, e)
        End If

    End Sub

#End Region
    '/*------------------------------------------------------------------------*/

#Region "Leave Combobox Autocompletar"
    ''' <summary>
    ''' Each combo is handed to General.AutoCompleteCombo_Leave when focus leaves it; the
    ''' establishment combos are included even though they feed no further link.
    ''' </summary>
    Private Sub cbTipo_Inst_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTipo_Inst.Leave
        General.AutoCompleteCombo_Leave(cbTipo_Inst)
    End Sub
    Private Sub cbfase_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbfase.Leave
        General.AutoCompleteCombo_Leave(cbfase)
    End Sub
    Private Sub cbano_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbano.Leave
        General.AutoCompleteCombo_Leave(cbano)
    End Sub
    Private Sub cbperi_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbperi.Leave
        General.AutoCompleteCombo_Leave(cbperi)
    End Sub
    Private Sub cbtipo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbtipo.Leave
        General.AutoCompleteCombo_Leave(cbtipo)
    End Sub
    Private Sub cbEstab1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbestab1.Leave
        General.AutoCompleteCombo_Leave(cbestab1)
    End Sub
    Private Sub cbEstab2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbestab2.Leave
        General.AutoCompleteCombo_Leave(cbestab2)
    End Sub
#End Region
    '/*------------------------------------------------------------------------*/

#Region "SelectedIndexChanged"
    ''' <summary>
    ''' Index changes reroute to the committed handlers, so the cascade also runs on programmatic
    ''' changes. Filling one combo can therefore refill the ones below it, and a user selection may
    ''' run a link's query twice, once per event.
    ''' </summary>
    Private Sub cbtipo_inst_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTipo_Inst.SelectedIndexChanged
        cbtipo_inst_SelectionChangeCommitted(cbTipo_Inst, e)
    End Sub
    Private Sub cbfase_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbfase.SelectedIndexChanged
        cbfase_SelectionChangeCommitted(cbfase, e)
    End Sub
    Private Sub cbtipo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbtipo.SelectedIndexChanged
        cbtipo_SelectionChangeCommitted(cbtipo, e)
    End Sub
    Private Sub cbano_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbano.SelectedIndexChanged
        cbano_SelectionChangeCommitted(cbano, e)
    End Sub
    Private Sub cbperi_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbperi.SelectedIndexChanged
        cbperi_SelectionChangeCommitted(cbperi, e)
    End Sub
#End Region
#End Region

#Region "Reporte"
    'evento del Boton de Impresion
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        ' True ends up in Rep.Print; the preview button passes False.
        Imprimir(True)
    End Sub

    Private Sub btnVerPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVerPreview.Click
        Imprimir(False)
    End Sub


    ''' <summary>
    ''' Lists the evaluation headers that match every filter. The print and preview buttons are
    ''' enabled only when at least one row comes back.
    ''' </summary>
    Private Sub btnGenerar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerar.Click
        Try

            '/--Cuestionario
            Sql = "SELECT datesave, Cod_Estable, Des_Est, Tipo_Est, id_Fase ,Fase,Ano, Periodo, FechaInic, FechaFin, Director,Elaboro FROM Rpta_Evaluaciones_Generadas " & _
                  " Where Id_Tipo_Inst=" & cbTipo_Inst.SelectedValue & " and id_fase='" & cbfase.SelectedValue & "' and Tipo_Est='" & cbtipo.SelectedValue & "' and Ano=" & cbano.SelectedValue & " and periodo=" & cbperi.SelectedValue
            ' For EPA the list is limited to the two chosen establishments. The same code twice
            ' simply yields one establishment.
            If cbfase.SelectedValue = "EPA" Then
                Sql = Sql & " and Cod_Estable in ('" & cbestab1.SelectedValue & "','" & cbestab2.SelectedValue & "')"
            End If

            ' Grouping on every selected column yields one row per distinct evaluation header.
            Sql = Sql & " group by datesave, Cod_Estable, Des_Est, Tipo_Est, id_Fase ,Fase,Ano, Periodo, FechaInic, FechaFin,Director,Elaboro"
            dat = General.Consulta(Sql)


            If dat.Rows.Count > 0 Then
                ' Grid columns follow the SELECT order: datesave, Cod_Estable, Des_Est, Tipo_Est,
                ' id_Fase, Fase, Ano, Periodo. Imprimir reads positions 1 and 3 to 7, so the
                ' select list and that code must change together.
                dgrepor.DataSource = dat
                btnVerPreview.Enabled = True
                btnImprimir.Enabled = True
                ' FormatearGrid reads the table back from dgrepor.DataSource, so it must run after
                ' binding.
                Call FormatearGrid()
            Else
                MsgBox("No existe ningun registro", MsgBoxStyle.Information, "Evaluaciones Realizadas")
            End If


        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Resultados de Evaluaciones", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Replaces any earlier styles with a CGrid table style built from the bound DataTable. One
    ''' CGridTextBoxStyle per data column carries the column name, width, alignment and header text,
    ''' with alternating row colours and a 30-unit row height.
    ''' </summary>
    Public Sub FormatearGrid()

        dgrepor.TableStyles.Clear()

        CGrid.ClearTableStyles(dgrepor)
        Dim dt As DataTable = CType(dgrepor.DataSource, DataTable)

        Dim kdntsEvaluaciones As DataGridTableStyle = CGrid.GetTableStyle(dt)
        kdntsEvaluaciones.AlternatingBackColor = Color.LightGreen
        kdntsEvaluaciones.BackColor = Color.White
        kdntsEvaluaciones.PreferredRowHeight = 30

        Dim txtfecha As New CGridTextBoxStyle("datesave", 70, HorizontalAlignment.Center, True, "Digitada", String.Empty, "")
        txtfecha.TextBox.HideSelection = True
        CGrid.AddColumn(kdntsEvaluaciones, txtfecha)

        Dim txtcodest As New CGridTextBoxStyle("Cod_Estable", 60, HorizontalAlignment.Center, True, "Codigo", String.Empty, "")
        txtcodest.TextBox.HideSelection = True
        ' Only the column's editing TextBox is made invisible; Cod_Estable stays in the bound
        ' data, where Imprimir reads it at position 1.
        txtcodest.TextBox.Visible = False
        CGrid.AddColumn(kdntsEvaluaciones, txtcodest)

        Dim txtdes_est As New CGridTextBoxStyle("Des_Est", 100, HorizontalAlignment.Left, True, "Establecimiento", String.Empty, "")
        txtdes_est.TextBox.HideSelection = True
        CGrid.AddColumn(kdntsEvaluaciones, txtdes_est)

        Dim txttipoest As New CGridTextBoxStyle("Tipo_Est", 60, HorizontalAlignment.Center, True, "Tipo", String.Empty, "")
        txttipoest.TextBox.HideSelection = True
        CGrid.AddColumn(kdntsEvaluaciones, txttipoest)

        Dim txtidfase As New CGridTextBoxStyle("Id_Fase", 60, HorizontalAlignment.Center, True, "Codigo", String.Empty, "")
        txtidfase.TextBox.HideSelection = True
        txtidfase.TextBox.Visible = False
        CGrid.AddColumn(kdntsEvaluaciones, txtidfase)

        Dim txtfase As New CGridTextBoxStyle("Fase", 110, HorizontalAlignment.Center, True, "Fase", String.Empty, "")
        txtfase.TextBox.HideSelection = True
        CGrid.AddColumn(kdntsEvaluaciones, txtfase)

        Dim txtano As New CGridTextBoxStyle("Ano", 50, HorizontalAlignment.Center, True, "Año", String.Empty, "")
        txtano.TextBox.HideSelection = True
        CGrid.AddColumn(kdntsEvaluaciones, txtano)

        Dim txtperiodo As New CGridTextBoxStyle("Periodo", 50, HorizontalAlignment.Center, True, "Periodo", String.Empty, "")
        txtperiodo.TextBox.HideSelection = True
        CGrid.AddColumn(kdntsEvaluaciones, txtperiodo)

        Dim txtfechinic As New CGridTextBoxStyle("FechaInic", 70, HorizontalAlignment.Center, True, "Fecha Inicio", String.Empty, "")
        txtfechinic.TextBox.HideSelection = True
        CGrid.AddColumn(kdntsEvaluaciones, txtfechinic)

        Dim txtfechfin As New CGridTextBoxStyle("FechaFin", 70, HorizontalAlignment.Center, True, "Fecha Final", String.Empty, "")
        txtfechfin.TextBox.HideSelection = True
        CGrid.AddColumn(kdntsEvaluaciones, txtfechfin)

        Dim txtEvLider As New CGridTextBoxStyle("Director", 150, HorizontalAlignment.Left, True, "Evaluador Lider", String.Empty, "")
        txtEvLider.TextBox.HideSelection = True
        CGrid.AddColumn(kdntsEvaluaciones, txtEvLider)

        Dim txtrepor As New CGridTextBoxStyle("Elaboro", 150, HorizontalAlignment.Left, True, "Elaboracion de Reportes", String.Empty, "")
        txtrepor.TextBox.HideSelection = True
        CGrid.AddColumn(kdntsEvaluaciones, txtrepor)

        ' The style is applied only after all columns have been added to it. CGrid.DisableAddNew
        ' then takes the form as well as the grid.
        CGrid.SetGridStyle(dgrepor, dt, kdntsEvaluaciones)
        CGrid.DisableAddNew(dgrepor, Me)
    End Sub

    'Almacenar los Datos del Reporte
    Private Sub AlmResuls()
        ' Fills dtg (headers) and dtr (global results) from General's fields. The phase is
        ' compared in lower case, and a phase other than aut, epa or ext leaves both tables as
        ' InicioImpEval cleared them.
        If General.Fse.ToLower = "aut" Then
            Sql = "Select Distinct * from Rpta_Evaluaciones_Generadas "
            Sql = Sql + " where Ano =" & General.ano & " and periodo=" & General.perio & " and Tipo_Est='" & General.Tipo_Ests & "' and id_fase='" & General.Fse & "' and Cod_Estable='" & General.Cod_est & "'"
            dtg = General.Consulta(Sql)


            Sql = "Select Distinct * from ResultadosGenerales "
            Sql = Sql + " where Ano =" & General.ano & " and periodo=" & General.perio & " and Tipo_Est='" & General.Tipo_Ests & "' and id_fase='" & General.Fse & "' and Cod_Estable='" & General.Cod_est & "'"
            dtr = General.Consulta(Sql)
        ElseIf General.Fse.ToLower = "epa" Then
            ' Ordering by Cod_Estable fixes which establishment is row 0. InicioImpEval loads the
            ' first table set from row 0's code and the second from row 1's, so headers and
            ' details stay paired.
            Sql = "Select Distinct * from Rpta_Evaluaciones_Generadas " & _
            "where Ano =" & General.ano & " and periodo=" & General.perio & " and Tipo_Est='" & General.Tipo_Ests & "' and  id_fase='" & General.Fse & "' and Cod_Estable in ('" & General.Cod_est & "','" & cod_Est1 & "') order by Cod_Estable"
            dtg = General.Consulta(Sql)

            Sql = "Select Distinct * From ResultadosGenerales  " & _
            "where Ano =" & General.ano & " and periodo=" & General.perio & " and Tipo_Est='" & General.Tipo_Ests & "' and  id_fase='" & General.Fse & "' and Cod_Estable in ('" & General.Cod_est & "','" & cod_Est1 & "') order by Cod_Estable"
            dtr = General.Consulta(Sql)
        ElseIf General.Fse.ToLower = "ext" Then
            ' Queries filtered on ano=-1 give dtg and dtr the source tables' columns to receive
            ' the rows added below; Rows.Add with an ItemArray needs that same column layout.
            dtg = General.Consulta("Select * from Rpta_Evaluaciones_Generadas where ano=-1")
            dtr = General.Consulta("Select * from ResultadosGenerales where ano=-1")

            Sql = "Select  distinct * from Rpta_Evaluaciones_Generadas "
            Sql = Sql + "where  id_fase='AUT' and Cod_Estable='" & General.Cod_est & "'"
            ' ano*100+periodo merges year and period into one sortable key. For example, with AUT
            ' evaluations at 202001 and 202102 and an EXT report for year 2021, period 3 (key
            ' 202103), the subqueries choose 202102. The outer filter on both ano and key then
            ' selects that exact period.
            Sql = Sql + " and ano =(select max(ano) from ResultadosGenerales where id_fase='AUT' and Cod_Estable='" & General.Cod_est & "' and ano*100+periodo<=" & General.ano * 100 + General.perio & ") "
            Sql = Sql + " and ano*100+periodo=(select max(ano*100+periodo) from ResultadosGenerales where id_fase='AUT' and Cod_Estable='" & General.Cod_est & "' and ano*100+periodo<=" & General.ano * 100 + General.perio & ") "

            ' Only the first row of each result is appended, and each query runs once for the
            ' count and again for the row. dtg ends up ordered AUT, EPA, EXT, and a phase with no
            ' evaluation is simply absent.
            If General.Consulta(Sql).Rows.Count > 0 Then dtg.Rows.Add(General.Consulta(Sql).Rows(0).ItemArray)

            Sql = "Select  distinct * from ResultadosGenerales "
            Sql = Sql + "where  id_fase='AUT' and Cod_Estable='" & General.Cod_est & "'"
            Sql = Sql + " and ano =(select max(ano) from ResultadosGenerales where id_fase='AUT' and Cod_Estable='" & General.Cod_est & "' and ano*100+periodo<=" & General.ano * 100 + General.perio & ") "
            Sql = Sql + " and ano*100+periodo=(select max(ano*100+periodo) from ResultadosGenerales where id_fase='AUT' and Cod_Estable='" & General.Cod_est & "' and ano*100+periodo<=" & General.ano * 100 + General.perio & ") "
            ' dtr receives the matching global results in the same order, because TitulosImpEval
            ' reads both tables by one shared index.
            If General.Consulta(Sql).Rows.Count > 0 Then dtr.Rows.Add(General.Consulta(Sql).Rows(0).ItemArray)

            Sql = "Select  distinct * from Rpta_Evaluaciones_Generadas "
            Sql = Sql + "where  id_fase='EPA' and Cod_Estable='" & General.Cod_est & "'"
            Sql = Sql + " and ano =(select max(ano) from ResultadosGenerales where id_fase='EPA' and Cod_Estable='" & General.Cod_est & "' and ano*100+periodo<=" & General.ano * 100 + General.perio & ") "
            Sql = Sql + " and ano*100+periodo=(select max(ano*100+periodo) from ResultadosGenerales where id_fase='EPA' and Cod_Estable='" & General.Cod_est & "' and ano*100+periodo<=" & General.ano * 100 + General.perio & ") "
            If General.Consulta(Sql).Rows.Count > 0 Then dtg.Rows.Add(General.Consulta(Sql).Rows(0).ItemArray)

            Sql = "Select  distinct * from ResultadosGenerales "
            Sql = Sql + "where  id_fase='EPA' and Cod_Estable='" & General.Cod_est & "'"
            Sql = Sql + " and ano =(select max(ano) from ResultadosGenerales where id_fase='EPA' and Cod_Estable='" & General.Cod_est & "' and ano*100+periodo<=" & General.ano * 100 + General.perio & ") "
            Sql = Sql + " and ano*100+periodo=(select max(ano*100+periodo) from ResultadosGenerales where id_fase='EPA' and Cod_Estable='" & General.Cod_est & "' and ano*100+periodo<=" & General.ano * 100 + General.perio & ") "
            If General.Consulta(Sql).Rows.Count > 0 Then dtr.Rows.Add(General.Consulta(Sql).Rows(0).ItemArray)

            Sql = "Select Distinct * from Rpta_Evaluaciones_Generadas "
            Sql = Sql + " where Ano =" & General.ano & " and periodo=" & General.perio & " and Tipo_Est='" & General.Tipo_Ests & "' and id_fase='" & General.Fse & "' and Cod_Estable='" & General.Cod_est & "'"
            If General.Consulta(Sql).Rows.Count > 0 Then dtg.Rows.Add(General.Consulta(Sql).Rows(0).ItemArray)


            Sql = "Select Distinct * from ResultadosGenerales "
            Sql = Sql + " where Ano =" & General.ano & " and periodo=" & General.perio & " and Tipo_Est='" & General.Tipo_Ests & "' and id_fase='" & General.Fse & "' and Cod_Estable='" & General.Cod_est & "'"
            If General.Consulta(Sql).Rows.Count > 0 Then dtr.Rows.Add(General.Consulta(Sql).Rows(0).ItemArray)
        End If
    End Sub
    'Almacenar los resultados por Categoria, Macroproceso y Estandar
    Private Sub AlmResultTab(ByVal cad As String, ByRef dt As DataTable, ByRef dt1 As DataTable, ByRef dt2 As DataTable)
        ' cad is a complete WHERE clause, keyword included. The same clause filters all three
        ' detail tables, and the results come back through the ByRef parameters; only the category
        ' query is echoed to the debug output.
        Sql = "Select * from Rpta_Evaluacion_Categoria "
        Sql = Sql & cad
        Debug.Write(vbCr & Sql & vbCr)
        dt = General.Consulta(Sql)
        Sql = "Select * from Rpta_Evaluacion_Macroproceso "
        Sql = Sql & cad
        dt1 = General.Consulta(Sql)
        Sql = "Select * from Rpta_Evaluacion_Estandar "
        Sql = Sql & cad
        dt2 = General.Consulta(Sql)
    End Sub
    'Imprimir
    Private Sub Imprimir(ByVal print As Boolean)
        Try

            ' A new Impresion is created per call, and the print flag given by the button decides
            ' Rep.Print.
            Rep = New Impresion
            Dim cad As String
            imp = True
            Rep.Print = print
            ' Grid positions 3 to 7 hold Tipo_Est, id_Fase, Fase, Ano and Periodo from
            ' btnGenerar's SELECT. They are copied into General's shared fields, which AlmResuls,
            ' InicioImpEval and TitulosImpEval read.
            General.Tipo_Ests = dgrepor(dgrepor.CurrentCell.RowNumber, 3)
            General.Fse = dgrepor(dgrepor.CurrentCell.RowNumber, 4)
            General.Fase = dgrepor(dgrepor.CurrentCell.RowNumber, 5)
            General.ano = dgrepor(dgrepor.CurrentCell.RowNumber, 6)
            General.perio = dgrepor(dgrepor.CurrentCell.RowNumber, 7)
            If Me.dgrepor.VisibleRowCount >= 0 Then


                ' For a real EPA pair, the two codes come from grid rows 0 and 1 whatever row is
                ' current. This relies on btnGenerar having limited the grid to those two
                ' establishments.
                If cbfase.SelectedValue = "EPA" And cbestab1.SelectedValue <> cbestab2.SelectedValue Then
                    General.Cod_est = dgrepor(0, 1)
                    cod_Est1 = dgrepor(1, 1)

                    ImprimirEvalPares()
                Else
                    General.Cod_est = dgrepor(dgrepor.CurrentCell.RowNumber, 1)
                    ' Setting the second code equal to the first collapses the EPA IN lists in
                    ' AlmResuls to a single establishment.
                    cod_Est1 = General.Cod_est
                    cad = General.Fse.ToLower

                    ' The report layout is chosen by phase; any phase other than ext, aut or epa
                    ' prints nothing.
                    Select Case cad
                        Case "ext"
                            ImprimirEvalExt()
                        Case "aut", "epa"
                            ImprimirEval()
                    End Select
                End If



                Rep = Nothing

            Else
                MsgBox("No hay reportes por exportar", MsgBoxStyle.Information, "Evaluaciones Realizadas")
            End If

        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Resultados de Evaluaciones", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    'Mostrar y Imprimir las evaluaciones realizadas por el Evaluador
    Private Sub ImprimirEval()
        ' The title and body handlers are attached only for this one GenerarReporte call and
        ' detached right after. Single-establishment reports pass False as the first argument,
        ' while pair and external reports pass True.
        Try
            Call InicioImpEval()
            AddHandler Rep.Titulos, AddressOf TitulosImpEval
            AddHandler Rep.Cuerpo, AddressOf CuerpoImpEval
            Rep.GenerarReporte(False, "A4")
            RemoveHandler Rep.Cuerpo, AddressOf CuerpoImpEval
            RemoveHandler Rep.Titulos, AddressOf TitulosImpEval
        Catch ex As Exception
            MessageBox.Show("Error: " & vbCrLf & ex.Message, "Error Vista Peliminar")
        End Try

    End Sub
    'Mostrar y Imprimir las evaluaciones Pares Realizadas por el Evaluador
    Private Sub ImprimirEvalPares()
        Try
            Call InicioImpEval()
            AddHandler Rep.Titulos, AddressOf TitulosImpEval
            AddHandler Rep.Cuerpo, AddressOf CuerpoImpEval
            Rep.GenerarReporte(True, "A4")
            RemoveHandler Rep.Cuerpo, AddressOf CuerpoImpEval
            RemoveHandler Rep.Titulos, AddressOf TitulosImpEval
        Catch ex As Exception
            MessageBox.Show("Error: " & vbCrLf & ex.Message, "Error Vista Peliminar")
        End Try

    End Sub
    'Mostrar y Imprimir Evaluaciones Externas
    Private Sub ImprimirEvalExt()
        Try
            Call InicioImpEval()
            ' An external report needs at least two of the AUT, EPA and EXT header rows. With
            ' fewer, nothing is generated and no message is shown.
            If dtg.Rows.Count >= 2 Then
                AddHandler Rep.Titulos, AddressOf TitulosImpEval
                AddHandler Rep.Cuerpo, AddressOf CuerpoImpEval
                Rep.GenerarReporte(True, "A4")
                RemoveHandler Rep.Cuerpo, AddressOf CuerpoImpEval
                RemoveHandler Rep.Titulos, AddressOf TitulosImpEval
            End If
        Catch ex As Exception
            MessageBox.Show("Error: " & vbCrLf & ex.Message, "Error Vista Peliminar")
        End Try
    End Sub
    'Inicializacion de Datos de Evaluaciones
    Private Sub InicioImpEval()

        ' Every table is cleared, not only the ones reloaded below. A single-establishment report
        ' therefore leaves the second and third sets empty, and CuerpoEst prints no extra columns
        ' from an earlier report.
        dtg.Clear()
        dtr.Clear()
        dtc.Clear()
        dtcc.Clear()
        dtccc.Clear()
        dtm.Clear()
        dtmc.Clear()
        dtmcc.Clear()
        dte.Clear()
        dtec.Clear()
        dtecc.Clear()


        ' The timestamp text is later passed to CabPagina as the page header.
        Pie = "Fecha y Hora de Impresion: " & Now.ToString

        If File.Exists(Application.StartupPath & "/minsa.jpg") Then
            ' Cargamos el archivo del Logo
            If Not LOGO.Image Is Nothing Then LOGO.Image.Dispose()
            LOGO.Image = New System.Drawing.Bitmap(Application.StartupPath & "/minsa.jpg")
        End If

        Pagina = 0
        ' This is the same pair test as in Imprimir, and the two must stay in step.
        If cbfase.SelectedValue = "EPA" And cbestab1.SelectedValue <> cbestab2.SelectedValue Then
            Call AlmResuls()

            Sql = " where Ano =" & General.ano & " and periodo=" & General.perio & " and Tipo_Est='" & General.Tipo_Ests & "' and "
            ' Row 0 of dtg feeds the first table set and row 1 the second. With fewer than two
            ' header rows, Rows(1) throws, and ImprimirEvalPares shows the error.
            Call AlmResultTab(Sql & "id_fase='" & General.Fse & "' and Cod_Estable='" & dtg.Rows(0).Item("Cod_Estable") & "'", dtc, dtm, dte)
            ' Rebuilt because AlmResultTab overwrote Sql with its own query text during the
            ' previous call.
            Sql = " where Ano =" & General.ano & " and periodo=" & General.perio & " and Tipo_Est='" & General.Tipo_Ests & "' and "
            Call AlmResultTab(Sql & "id_fase='" & General.Fse & "' and Cod_Estable='" & dtg.Rows(1).Item("Cod_Estable") & "'", dtcc, dtmc, dtec)
            Ext = False
        Else

            Select Case General.Fse.ToLower
                Case "ext"
                    Call AlmResuls()

                    ' The same latest-on-or-before-key filter as in AlmResuls, so the detail sets
                    ' match the header rows: latest AUT into the first set, latest EPA into the
                    ' second, the current EXT into the third.
                    Sql = "where  id_fase='AUT' and Cod_Estable='" & General.Cod_est & "'"
                    Sql = Sql + " and ano =(select max(ano) from ResultadosGenerales where id_fase='AUT' and Cod_Estable='" & General.Cod_est & "' and ano*100+periodo<=" & General.ano * 100 + General.perio & ") "
                    Sql = Sql + " and ano*100+periodo=(select max(ano*100+periodo) from ResultadosGenerales where id_fase='AUT' and Cod_Estable='" & General.Cod_est & "' and ano*100+periodo<=" & General.ano * 100 + General.perio & ") "
                    AlmResultTab(Sql, dtc, dtm, dte)


                    Sql = "where  id_fase='EPA' and Cod_Estable='" & General.Cod_est & "'"
                    Sql = Sql + " and ano =(select max(ano) from ResultadosGenerales where id_fase='EPA' and Cod_Estable='" & General.Cod_est & "' and ano*100+periodo<=" & General.ano * 100 + General.perio & ") "
                    Sql = Sql + " and ano*100+periodo=(select max(ano*100+periodo) from ResultadosGenerales where id_fase='EPA' and Cod_Estable='" & General.Cod_est & "' and ano*100+periodo<=" & General.ano * 100 + General.perio & ") "
                    AlmResultTab(Sql, dtcc, dtmc, dtec)

                    AlmResultTab(" where Ano =" & General.ano & " and periodo=" & General.perio & " and Tipo_Est='" & General.Tipo_Ests & "' and id_fase='" & General.Fse & "' and Cod_Estable='" & General.Cod_est & "'", dtccc, dtmcc, dtecc)
                    Ext = True
                Case "aut", "epa"
                    Call AlmResuls()
                    AlmResultTab(" where Ano =" & General.ano & " and periodo=" & General.perio & " and Tipo_Est='" & General.Tipo_Ests & "' and id_fase='" & General.Fse & "' and Cod_Estable='" & General.Cod_est & "'", dtc, dtm, dte)
                    Ext = False
            End Select
        End If

        ' Arms CuerpoImpEval so the body is printed on the next Cuerpo event.
        imp = True
    End Sub
    'Titulos a Imprimir de las Evaluaciones
    Private Sub TitulosImpEval()

        Dim x, y As Single
        Dim t As Impresion = Rep
        Dim B As Single
        Dim j As Integer = 0

        ' An empty report buffer is taken as the start of a report, so the page count, the body
        ' flag and the phase heading are reset.
        If Rep.Buf.Count <= 0 Then
            imp = True
            Pagina = 0
            Fase1 = ""
        End If
        Pagina = Pagina + 1

        ' c1 is the width at which ImpEstab wraps the establishment name: 19 characters when two
        ' blocks share the page, 22 for one block.
        If dtg.Rows.Count > 1 Then
            c1 = 19
        Else
            c1 = 22
        End If
        x = t.X : y = t.Y : B = t.MDerecho
        ' The logo is drawn only for the institution shown as "minsa" and only when the image file
        ' was found and loaded.
        If cbTipo_Inst.Text.ToLower = "minsa" And Not LOGO.Image Is Nothing Then
            t.Imagen(LOGO.Image, B - 120, 20, 150, 70)
        End If


        t.Fuente("Courier New", 12, FontStyle.Regular)
        'Estabelcimiento de Salud
        For Me.z = 0 To dtg.Rows.Count - 1
            ' External reports describe only the last header row (the current EXT evaluation) in
            ' the block; the earlier phases appear in the phase table below.
            If General.Fse.ToLower = "ext" Then
                j = dtg.Rows.Count - 1
            Else
                j = z
            End If

            General.Estab = dtg.Rows(j).Item("Des_Est")
            General.EvalLider = dtg.Rows(j).Item("Director")

            General.FechInic = dtg.Rows(j).Item("FechaInic")
            General.FechFin = dtg.Rows(j).Item("FechaFin")
            t.Imprimir("Establecimiento:", True)


            t.Fuente("Courier New", 14, FontStyle.Bold)
            ' In a pair, the name is padded or cut to the longer of the two trimmed names so both
            ' blocks use the same wrap. For example, with names of 18 and 25 characters, both
            ' become 25 wide.
            If dtg.Rows.Count > 1 And Not Ext Then
                Dim MayorLen As Integer = Math.Max(Len(Trim(dtg.Rows(0).Item("Des_Est"))), Len(Trim(dtg.Rows(1).Item("Des_Est"))))
                Variab = General.Estab & Space(255)
                Variab = Variab.Substring(0, MayorLen)
            Else
                Variab = General.Estab
            End If

            Call ImpEstab(z, x)

            t.Fuente("Courier New", 12, FontStyle.Regular)
            ' In the second block, X is returned to the block's left edge x before each label
            ' line.
            If z > 0 Then t.X = x
            t.Imprimir("Tipo de Establecimiento: ", True)
            t.Fuente("Courier New", 14, FontStyle.Bold)
            t.Imprimir(General.Tipo_Ests)

            t.Fuente("Courier New", 12, FontStyle.Regular)
            If z > 0 Then t.X = x
            t.Fuente(FontStyle.Regular)
            t.Imprimir("Fase: ", True)
            t.Fuente("Courier New", 14, FontStyle.Bold)
            t.Imprimir(General.Fase)

            t.Fuente("Courier New", 12, FontStyle.Regular)
            If z > 0 Then t.X = x
            t.Imprimir("Evaluador Lider: ", True)
            ' Only the first space-separated word of Director is printed.
            t.Imprimir(General.EvalLider.Split(" ").GetValue(0))

            If z > 0 Then t.X = x
            Variab = "Fecha "


            ' A pair on EPA drops the word "Fecha " from the labels to save width.
            If dtg.Rows.Count > 1 And General.Fse.ToLower = "epa" Then
                t.Imprimir("Inicio:", True)
                t.Imprimir(General.FechInic, True)
                t.Imprimir(Space(2) & "Termino: ", True)
                t.Imprimir(General.FechFin)
            Else
                t.Imprimir(Variab & "Inicio: ", True)
                t.Imprimir(General.FechInic, True)
                t.Imprimir(Space(2) & Variab & "Termino: ", True)
                t.Imprimir(General.FechFin)
            End If

            If z > 0 Then t.X = x
            t.Imprimir("Resultado Global:", True)
            t.Fuente("Courier New", 14, FontStyle.Bold)
            ' The global result is read from dtr at the same index j used for dtg, which depends
            ' on both tables having been filled in the same order.
            t.Imprimir(Format(dtr.Rows(j).Item("Resultado"), "#,###0.00"), True)
            ' "Puntos" is printed only for a single block or an external report.
            If dtg.Rows.Count = 1 Or General.Fse.ToLower = "ext" Then t.Imprimir("Puntos", True)
            t.Imprimir("->", True)
            t.Imprimir(Format(dtr.Rows(j).Item("Porcentaje"), "#,###0.00"), True)
            t.Imprimir("%", True)
            t.Fuente("Courier New", 12, FontStyle.Regular)

            ' On the first page of an external report this builds a table with one column per
            ' phase, each as wide as the phase name, separated by 8 spaces; values longer than the
            ' name are cut. For example, a 14-character phase name makes its score "85.50" fill 14
            ' characters, so the next column starts 22 characters later.
            If Pagina = 1 And General.Fse.ToLower = "ext" Then

                Dim Porcaux As String = ""
                Dim Rptasaux As String = ""
                Dim lcont As Integer = 0
                ' The date fields are reused here as accumulators for the phase columns, so they
                ' are emptied first.
                General.FechInic = ""
                General.FechFin = ""
                For Each row As DataRow In dtg.Rows
                    If lcont = dtg.Rows.Count - 1 Then

                        Fase1 &= row("fase")
                        General.FechInic += (row("FechaInic") & Space(255)).Substring(0, CType(row("fase"), String).Length)
                        General.FechFin += (row("FechaFin") & Space(255)).Substring(0, CType(row("fase"), String).Length)
                        Rptasaux += (Format(dtr.Rows(lcont).Item("Resultado"), "#,###0.00") & Space(255)).Substring(0, CType(row("fase"), String).Length)
                        Porcaux += (Format(dtr.Rows(lcont).Item("Porcentaje"), "#,###0.00") & "%" & Space(255)).Substring(0, CType(row("fase"), String).Length)
                    Else
                        Fase1 &= (row("fase") & Space(8))
                        General.FechInic += (row("FechaInic") & Space(255)).Substring(0, CType(row("fase"), String).Length) & Space(8)
                        General.FechFin += (row("FechaFin") & Space(255)).Substring(0, CType(row("fase"), String).Length) & Space(8)
                        Rptasaux += (Format(dtr.Rows(lcont).Item("Resultado"), "#,###0.00") & Space(255)).Substring(0, CType(row("fase"), String).Length) & Space(8)
                        Porcaux += (Format(dtr.Rows(lcont).Item("Porcentaje"), "#,###0.00") & "%" & Space(255)).Substring(0, CType(row("fase"), String).Length) & Space(8)
                    End If
                    lcont = lcont + 1
                Next


                t.Imprimir("  ")
                t.Imprimir("Fase         : ", True)
                t.Imprimir(Fase1)
                t.Imprimir("Fecha Inicio : ", True)
                t.Imprimir(General.FechInic)
                t.Imprimir("Fecha Termino: ", True)
                t.Imprimir(General.FechFin)
                t.Imprimir("Puntaje      : ", True)
                t.Imprimir(Rptasaux)
                t.Imprimir("Porcentaje   : ", True)
                t.Imprimir(Porcaux)
                ' Setting z to the last index ends the loop after this single block.
                z = dtg.Rows.Count - 1
            Else
                If General.Fse.ToLower = "ext" Then
                    z = dtg.Rows.Count - 1
                End If
            End If

            ' After the first of two blocks, the next block starts at the top margin, 50 units to
            ' the right of the current X. Otherwise a blank line separates the header from the
            ' body.
            If dtg.Rows.Count > 1 And z < 1 Then

                x = t.X : y = t.Y
                i = t.MSuperior
                x += 50
                t.X = x : t.Y = i
                t.Fuente("Courier New", 12, FontStyle.Regular)
            Else
                t.Imprimir("  ")
            End If
        Next
        t.Fuente("Courier New", 10, FontStyle.Regular)
        sp2 = "Puntaje" & Space(255)
        sp2 = sp2.Substring(0, n2)
        sp3 = "Porcentaje" & Space(255)
        sp3 = sp3.Substring(0, n2)
        t.SalLinea(1)

        ' With several header rows, sp3 becomes "Porcentaje", 2 spaces, "Puntaje   " and
        ' "Porcentaje", which adds a second score/percent pair of headings.
        If dtg.Rows.Count > 1 Then
            sp3 = sp3 & Space(n2 - M) & sp2 & sp3

            ' Repeated headings depend on the page number: on multi-row reports page 2 gets the
            ' macroprocess headings and pages 4 onward the standard headings; single-row reports
            ' get standard headings from page 3.
            If Pagina = 2 Then
                MSG = "Resultado Por Macroproceso:" & Space(255)
                MSG = MSG.Substring(0, n1)
                t.Imprimir(MSG & Fase1)

                sp1 = "Macroproceso"
                t.Fuente(FontStyle.Bold)
                sp1 = sp1 & Space(255)
                sp1 = sp1.Substring(0, n1)
                ' A three-row external report adds a third pair, taken as sp3.Substring(n2), which
                ' is "  Puntaje   Porcentaje".
                If Ext And dtg.Rows.Count >= 3 Then
                    t.Imprimir(sp1 & sp2 & sp3 & Space(n2 - M) & sp3.Substring(n2))
                Else
                    t.Imprimir(sp1 & sp2 & sp3)
                End If

                t.SalLinea(1)
            ElseIf Pagina > 3 Then
                MSG = "Resultado Por Estandar:" & Space(255)
                MSG = MSG.Substring(0, n1)
                t.Imprimir(MSG & Fase1)

                sp1 = "Estandar"
                t.Fuente(FontStyle.Bold)
                sp1 = sp1 & Space(255)
                sp1 = sp1.Substring(0, n1)
                If Ext And dtg.Rows.Count >= 3 Then
                    t.Imprimir(sp1 & sp2 & sp3 & Space(n2 - M) & sp3.Substring(n2))
                Else
                    t.Imprimir(sp1 & sp2 & sp3)
                End If

                t.SalLinea(1)
            End If
        Else
            sp1 = "Estandar"
            If Pagina > 2 Then
                t.Imprimir("Resultado Por Estandar: ")
                t.Fuente(FontStyle.Bold)
                sp1 = sp1 & Space(255)
                sp1 = sp1.Substring(0, n1)
                t.Imprimir(sp1 & sp2 & sp3)
                t.SalLinea(1)
            End If
        End If
        t.Fuente(FontStyle.Regular)
        ' The print timestamp goes in the page header and "Pagina N°" with the counter in the
        ' footer.
        t.CabPagina(Pie, "", "")
        t.PiePagina("", "", "Pagina N° " & Pagina.ToString)
        t = Nothing
    End Sub
    'Body del Reporte de Evaluaciones 
    Private Sub CuerpoImpEval()
        Dim x, y As Single
        Dim t As Impresion = Rep
        x = t.X : y = t.Y
        If imp Then
            Dim dt As New DataTable
            ' The catalog tables, not the results, set the order and completeness of each section:
            ' every catalog entry is printed in priority order, and entries without a result show
            ' zeros.
            Sql = "SELECT * from categoria order by cat_prioridad"
            dt = General.Consulta(Sql)
            CabeceraRes("Categoria", dt, dtc, dtcc, dtccc)
            t.SalLinea(1)
            Sql = "SELECT * from macroproceso order by mac_prioridad"
            dt = General.Consulta(Sql)
            CabeceraRes("Macroproceso", dt, dtm, dtmc, dtmcc)
            t.SigPag = True
            ' Multi-row reports write the "%NEX%" marker before the standards section, but only
            ' when the buffer already holds output.
            If dtg.Rows.Count > 1 Then
                If t.Buf.Count > 0 Then
                    t.Imprimir("%NEX%", True)
                End If
            End If
            ' Standards are ordered by macroprocess priority, then by the number after the first
            ' '-' in Cod_Estandar, so a code ending "-2" sorts before one ending "-10", which
            ' plain text order would reverse.
            Sql = "SELECT E.* FROM macroproceso AS M INNER JOIN Estandar AS E ON M.Cod_Macroproceso = E.Cod_Macroproceso order by m.mac_prioridad,val(mid(Cod_Estandar,InStr(1,Cod_Estandar,'-')+1))"
            dt = General.Consulta(Sql)
            CabeceraRes("Estandar", dt, dte, dtec, dtecc)
            ' The "%FIN%" marker follows the last section.
            t.Imprimir("%FIN%")
        End If
        imp = False
        t.SigPag = False
        C = 0
        t = Nothing
    End Sub

#Region "Funciones y Procedimientos de Ayuda"
    'Impirimir datos de la Institucion Evaluada
    Private Sub ImpEstab(ByVal z As Integer, ByVal x As Single)
        ' Prints the name in Variab, wrapping at c1 characters on spaces. The first line goes
        ' after the label already printed, and later lines are indented by 12 spaces. External
        ' reports and names that fit are printed whole.
        ACadena = Variab.Split(" ")
        Dim t As Impresion = Rep

        j = Len(Variab) : i = 0 : k = 0
        'Obtengo Numero  de lineas que ocupa el establecimiento 
        If j > c1 And Not Ext Then
            ' With c1 = 22, "HOSPITAL REGIONAL DEL NORTE" (27 characters) grows to " HOSPITAL
            ' REGIONAL DEL NORTE" (28 > 22). It is cut back to "HOSPITAL REGIONAL DEL" and
            ' printed, and "NORTE" then starts the next pass and is printed indented as the last
            ' word.
            sp3 = ""
            While i < ACadena.Length
                sp3 = sp3 & Space(1) & ACadena.GetValue(i)
                ' A word longer than a whole line takes a line of its own.
                If Len(sp3) > c1 And sp3 <> Space(1) & ACadena.GetValue(i) Then
                    k += 1
                    ' Removes the leading space and the last word, which overflowed.
                    sp3 = sp3.Substring(1, Len(sp3) - Len(ACadena.GetValue(i) & Space(1)))
                    ' Stepping i back, together with the increment below, makes the removed word
                    ' start the next line.
                    i -= 1

                    If k = 1 Then
                        t.Imprimir(Trim(sp3))
                    Else
                        ' Continuation lines of the second block return to its left edge x first.
                        If z > 0 Then t.X = x
                        t.Imprimir(Space(Len("Establecimci")) & Trim(sp3))
                    End If
                    sp3 = ""
                Else
                    ' The last word's partial line is printed when the loop reaches the end.
                    If i + 1 = ACadena.Length Then
                        If z > 0 Then t.X = x
                        t.Imprimir(Space(Len("Establecimci")) & Trim(sp3))
                    End If
                End If
                i += 1
            End While
        Else
            t.Imprimir(Variab)
        End If
        t = Nothing
    End Sub
    'Imprime Informalcion de las Evaluaciones
    Private Sub CabeceraRes(ByVal cad As String, ByVal dt0 As DataTable, _
                      ByVal dt As DataTable, ByVal dt1 As DataTable, ByVal dt2 As DataTable)
        ' Prints one section: a title followed by Fase1, column headings, then one line per
        ' catalog row in dt0. Each line is matched by the code column "Cod_" & cad against up to
        ' three result tables.
        Dim t As Impresion = Rep
        Dim i, j, k As Integer
        Dim cod1, cod2 As String

        ' The title is padded to n1 (50) characters so Fase1, which is non-empty only on external
        ' reports, starts at the first score column.
        MSG = "Resultado Por " & cad & ": " & Space(255)
        MSG = MSG.Substring(0, n1)
        t.Imprimir(MSG & Fase1)
        t.Fuente(FontStyle.Bold)

        sp1 = cad & Space(255)
        sp1 = sp1.Substring(0, n1)
        sp2 = "Puntaje" & Space(255)
        sp2 = sp2.Substring(0, n2)
        sp3 = "Porcentaje" & Space(255)
        sp3 = sp3.Substring(0, n2)

        If dtg.Rows.Count > 1 Then
            sp3 = sp3 & Space(n2 - M) & sp2 & sp3
        End If
        ' The heading layout matches the one in TitulosImpEval: one pair of headings, two for
        ' multi-row reports, three for an external report with three rows.
        If Ext And dtg.Rows.Count >= 3 Then
            t.Imprimir(sp1 & sp2 & sp3 & Space(n2 - M) & sp3.Substring(n2))
        Else
            t.Imprimir(sp1 & sp2 & sp3)
        End If

        t.SalLinea(1)
        t.Fuente(FontStyle.Regular)
        ' -1 means "no matching result row", which CuerpoEst turns into zero values.
        i = -1 : j = -1 : k = -1

        While C <= dt0.Rows.Count - 1
            cod1 = dt0.Rows(C)("Cod_" & cad).ToString

            ' Linear search: the counter rises per row and a match exits with its index. Reaching
            ' the last row without a match resets it to -1, and an empty table leaves it at -1.
            ' For example, searching codes A, B, C for "B" gives 1; for "D" the counter reaches 2
            ' and is reset to -1.
            For Each row As DataRow In dt.Rows
                i = i + 1
                cod2 = row("Cod_" & cad).ToString

                If cod1 = cod2 Then
                    Exit For
                Else
                    If i = dt.Rows.Count - 1 Then i = -1
                End If
            Next

            For Each row As DataRow In dt1.Rows
                j = j + 1
                cod2 = row("Cod_" & cad).ToString

                If cod1 = cod2 Then
                    Exit For
                Else
                    If j = dt1.Rows.Count - 1 Then j = -1
                End If
            Next

            For Each row As DataRow In dt2.Rows
                k = k + 1
                cod2 = row("Cod_" & cad).ToString

                If cod1 = cod2 Then
                    Exit For
                Else
                    If k = dt2.Rows.Count - 1 Then k = -1
                End If
            Next
            ' The display name comes from the column named like the section, such as "Categoria".
            cod2 = dt0.Rows(C)(cad).ToString

            CuerpoEst(cod1, cod2, i, j, k, dt, dt1, dt2)
            i = -1 : j = -1 : k = -1

            ' C is the shared cursor field; it is reset to 0 after the loop for the next section.
            C = C + 1
        End While
        C = 0
        t = Nothing
    End Sub
    'Cuerpo de datos de las evaluaciones
    Private Sub CuerpoEst(ByVal Cod As String, ByVal Cad As String, ByVal C11 As Integer, _
                           ByVal C12 As Integer, ByVal C13 As Integer, ByVal dt As DataTable, ByVal dt1 As DataTable, ByVal dt2 As DataTable)
        ' Prints one catalog entry: the "code." prefix, then the name, wrapped if long, then the
        ' first set's score and percent. With several header rows the second set's pair follows,
        ' and on external reports the third set's. A -1 index leaves that pair at zero.
        Dim t As Impresion = Rep
        Dim Cod2 As String = Cod & "."
        sp1 = "" : sp2 = "" : sp3 = ""
        Dim rpta3, rpta4 As Double
        If C11 >= 0 Then
            rpta3 = dt.Rows(C11).Item("Resultado")
            rpta4 = dt.Rows(C11).Item("Porcentaje")
        End If

        Dim Rpta12, rpta23 As Double
        If C12 >= 0 Then
            Rpta12 = dt1.Rows(C12).Item("Resultado")
            rpta23 = dt1.Rows(C12).Item("Porcentaje")
        End If
        Dim Rpta13, rpta24 As Double
        If C13 >= 0 Then
            Rpta13 = dt2.Rows(C13).Item("Resultado")
            rpta24 = dt2.Rows(C13).Item("Porcentaje")
        End If

        ' z is the length of the "code." prefix; continuation lines are indented by it.
        z = Len(Cod2)
        Variab = Cad

        j = Len(Trim(Variab))
        ReDim ACadena(Math.Ceiling(j / (n1 - z) - 1))

        ' The offsets adjust to the score's integer digit count. With a score of 85.5 and a
        ' percent of 42.75, c1 = 2-4 = -2 widens the name field by 2. c2 = 2-2-1 = -1 makes sp2
        ' "85.50" padded to 9 characters, followed by "42.75%".
        c1 = Len(CStr(Math.Floor(rpta3))) - 4
        c2 = (Len(CStr(Math.Floor(rpta3))) - Len(CStr(Math.Floor(rpta4)))) - 1
        sp2 = Format(rpta3, "#,###0.00") & Space(255)
        sp2 = sp2.Substring(0, n2 + c2)
        sp2 = sp2 & Format(rpta4, "#,###0.00") & "%"

        ACadena = Variab.Split(" ")

        i = 0 : k = 0
        ' Names longer than n1 - z - 5 are wrapped. For a code "12", the prefix "12." gives z = 3
        ' and a width of 42.
        If j > n1 - z - 5 Then

            sp3 = ""
            Dim X1, X2 As Integer
            While i < ACadena.Length
                sp3 = sp3 & Space(1) & ACadena.GetValue(i)
                If Len(sp3) > n1 - z - 5 Then
                    k += 1
                    sp3 = sp3.Substring(1, Len(sp3) - Len(ACadena.GetValue(i) & Space(1)))


                    i -= 1

                    If k = 1 Then
                        sp1 = Trim(sp3) & Space(255)
                        sp1 = sp1.Substring(0, n1 - z - c1)
                        ' Only the first wrapped line carries the code and the scores.
                        sp3 = Cod2 & sp1 & sp2
                        If dtg.Rows.Count > 1 Then
                            If dt1.Rows.Count > 0 Then
                                X1 = Len(CStr(Math.Floor(Rpta12))) - 4
                                X2 = (Len(CStr(Math.Floor(Rpta12))) - Len(CStr(Math.Floor(rpta23)))) - 1
                                sp2 = Format(Rpta12, "#,###0.00") & Space(255)
                                sp2 = sp2.Substring(0, n2 + X2)
                                ' The gap before the next pair is 5 - X1 spaces, where X1 is the
                                ' integer digit count minus 4: a two-digit score gets 7 spaces and
                                ' a four-digit score 5.
                                sp3 = sp3 & Space(5 - X1) & sp2 & Format(rpta23, "#,###0.00") & "%"
                            End If
                            If Ext Then
                                If dt2.Rows.Count > 0 Then
                                    X1 = Len(CStr(Math.Floor(Rpta13))) - 4
                                    X2 = (Len(CStr(Math.Floor(Rpta13))) - Len(CStr(Math.Floor(rpta24)))) - 1
                                    sp2 = Format(Rpta13, "#,###0.00") & Space(255)
                                    sp2 = sp2.Substring(0, n2 + X2)
                                    sp3 = sp3 & Space(5 - X1) & sp2 & Format(rpta24, "#,###0.00") & "%"
                                End If
                            End If
                        End If
                        t.Imprimir(sp3)

                    Else
                        ' Continuation lines are indented by z so they sit under the name.
                        sp1 = Trim(sp3) & Space(255)
                        sp1 = sp1.Substring(0, n1 - z - c1)
                        t.Imprimir(Space(z) & sp1)
                    End If
                    sp3 = ""
                Else

                    ' The remainder after the final break is printed as the last indented line.
                    If i + 1 = ACadena.Length Then
                        sp1 = Trim(sp3) & Space(255)
                        sp1 = sp1.Substring(0, n1 - z - c1)

                        t.Imprimir(Space(z) & sp1)
                    End If
                End If
                i += 1
            End While
        Else

            ' A short name fits on one line with the prefix, padded to n1 - c1 before the scores.
            sp1 = Cod2 & Variab & Space(255)
            sp1 = sp1.Substring(0, n1 - c1)
            sp3 = sp1 & sp2
            ' The second pair is added only when there are several header rows and the second set
            ' has rows at all; the third pair only on external reports. An unmatched entry in a
            ' non-empty set prints 0.00.
            If dtg.Rows.Count > 1 Then
                If dt1.Rows.Count > 0 Then
                    Dim X1, X2 As Integer
                    X1 = Len(CStr(Math.Floor(Rpta12))) - 4
                    X2 = (Len(CStr(Math.Floor(Rpta12))) - Len(CStr(Math.Floor(rpta23)))) - 1

                    sp2 = Format(Rpta12, "#,###0.00") & Space(255)
                    sp2 = sp2.Substring(0, n2 + X2)
                    sp3 = sp3 & Space(5 - X1) & sp2 & Format(rpta23, "#,###0.00") & "%"
                End If
                If Ext Then
                    If dt2.Rows.Count > 0 Then
                        Dim X1, X2 As Integer
                        X1 = Len(CStr(Math.Floor(Rpta13))) - 4
                        X2 = (Len(CStr(Math.Floor(Rpta13))) - Len(CStr(Math.Floor(rpta24)))) - 1
                        sp2 = Format(Rpta13, "#,###0.00") & Space(255)
                        sp2 = sp2.Substring(0, n2 + X2)
                        sp3 = sp3 & Space(5 - X1) & sp2 & Format(rpta24, "#,###0.00") & "%"
                    End If
                End If
            End If
            t.Imprimir(sp3)
        End If
    End Sub
#End Region

#End Region

End Class
