' A Windows Forms screen that collects an institution type, phase, year, period, health
' directorate, establishment and establishment type, then creates one Evaluacion_Criterio row for
' each criterion of that establishment type. The combos cascade: the institution type reloads
' cbdisa, the year loads cbperi, and cbdisa together with the institution type loads cbestab.
' Choosing an establishment fills the location boxes and enables btnGenerar. Enter keys and
' SelectedIndexChanged events route into the same SelectionChangeCommitted handlers, so typed
' picks and list picks reload dependents the same way. btnGenerar_Click validates the input,
' Generar refuses duplicates found in two tables, and GenerarEval inserts every row inside one
' transaction.
Partial Public Class InEval

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    ''' <summary>
    ''' Both fields are shared by every handler, and each handler overwrites Sql before it runs a
    ''' query. Msg holds a description built in Generar, and GenerarEval reuses it as a success flag
    ''' by setting it to "Yes".
    ''' </summary>
    Dim Sql, Msg As String

    ''' <summary>
    ''' Limpiar runs first so the dependent lists are empty and btnGenerar is disabled before any
    ''' data loads. Each query aliases its columns as Codigo and Descripcion, which is the pair
    ''' passed to LLenarCombos. The year query groups by anno so each year appears once even when it
    ''' has several periods. If a query fails, the combos after it stay unfilled and the error is
    ''' shown.
    ''' </summary>
    Private Sub InEval_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Limpiar()
            Sql = "Select id_Tipo_Inst as Codigo,Institucion as Descripcion from Tipo_Institucion "
            General.LLenarCombos(Me.cbtipo_inst, General.Consulta(Sql))

            Sql = "Select id_Fase as Codigo,Fase as Descripcion from Fase "
            General.LLenarCombos(Me.cbfase, General.Consulta(Sql))

            Sql = "Select anno as Codigo, anno as Descripcion from anno_periodo group by anno"
            General.LLenarCombos(Me.cbano, General.Consulta(Sql))

            Sql = "Select Id_Test as Codigo,Des_Test as Descripcion from Establecimiento_Tipo"
            General.LLenarCombos(Me.cbtipo, General.Consulta(Sql))

        Catch ex As Exception
            MessageBox.Show("Error:" & ControlChars.NewLine & ex.Message, "Generacion de Evaluacion", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Max_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
    End Sub

    ''' <summary>
    ''' Closing the form re-enables the menu item and toolbar button on the MDI parent. If the
    ''' parent is not a frmPrincipal, the cast throws and the catch only reports the error.
    ''' </summary>
    Private Sub InEval_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        Try
            CType(Me.MdiParent, frmPrincipal).Mnu_Eval_In.Enabled = True
            CType(Me.MdiParent, frmPrincipal).tbbGenEval.Enabled = True
        Catch ex As Exception
            MessageBox.Show("Error:" & ControlChars.NewLine & ex.Message, "Generacion de Evaluacion", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

#Region "empezando combos"
#Region "selection"
#Region "cboselection"


    ''' <summary>
    ''' The directorate list is not filtered by institution type. The type is applied later, in
    ''' cbdisa's handler, when establishments are filtered by both the directorate and the
    ''' institution type.
    ''' </summary>
    Private Sub cbtipo_inst_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbtipo_inst.SelectionChangeCommitted
        Try
            Sql = "Select id_Disa as Codigo,Des_Disa as Descripcion from disas "
            Sql = Sql & " Order by Des_Disa asc"
            General.LLenarCombos(cbdisa, General.Consulta(Sql))
            cbfase.Focus()
        Catch ex As Exception
            MessageBox.Show("Error:" & ControlChars.NewLine & ex.Message, "Generacion de Evaluacion", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub cbfase_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbfase.SelectionChangeCommitted

        ' This only shows a notice when the phase code is "EXT"; nothing is selected or loaded
        ' here.
        If cbfase.SelectedValue = "EXT" Then
            MessageBox.Show("Aqui seleccionar la autoevaluacion si existe del mismo establecimiento y fase autoevaluacion:" & vbNewLine, "Seleccion de AutoEvaluacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub


    Private Sub cbano_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbano.SelectionChangeCommitted
        Try
            ' The year is concatenated without quotes, so anno is compared as a number; choosing
            ' year 2010 gives "where anno=2010". The year is also copied to General.ano.
            Sql = "Select Periodo as Codigo,Periodo as Descripcion from anno_Periodo where anno=" & cbano.SelectedValue
            General.LLenarCombos(cbperi, General.Consulta(Sql))
            General.ano = cbano.SelectedValue
            cbperi.Focus()
        Catch ex As Exception
            MessageBox.Show("Error:" & ControlChars.NewLine & ex.Message, "Generacion de Evaluacion", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub cbperi_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbperi.SelectionChangeCommitted

        ' GenerarEval reads the period again straight from cbperi, so this copy in General.perio
        ' does not feed the insert.
        General.perio = cbperi.SelectedValue
        cbdisa.Focus()
    End Sub

    Private Sub cbdisa_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbdisa.SelectionChangeCommitted
        Try
            ' The establishment list needs both the directorate and the institution type to match.
            ' Descripcion joins the code and name, so code 123 with name X shows as "123-X".
            Sql = "Select IdMinsa_Est as Codigo, cstr(IdMinsa_Est) + '-' + Des_Est as Descripcion from Establecimiento where IdDisa_Est='" & SqlTexto(cbdisa.SelectedValue) & "'  and cod_est= '" & SqlTexto(cbtipo_inst.SelectedValue) & "' "
            Sql = Sql & " Order by Des_Est asc"
            General.LLenarCombos(cbestab, General.Consulta(Sql))
            cbestab.Focus()
        Catch ex As Exception
            MessageBox.Show("Error:" & ControlChars.NewLine & ex.Message, "Generacion de Evaluacion", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub cbestab_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbestab.SelectionChangeCommitted

        Try
            ' Only the first location row is used. If no row exists, the text boxes keep whatever
            ' values they held before.
            Sql = "select * from Localizacion_Est Where IdMinsa_Est='" & SqlTexto(cbestab.SelectedValue) & "'"
            Dim dt As DataTable = General.Consulta(Sql)
            If dt.Rows.Count > 0 Then
                Dim dr As DataRow = dt.Rows(0)
                txtred.Text = dr("Des_Red")
                txtmred.Text = dr("Des_MRed")
                txtDist.Text = dr("Nom_Dist")
                txtProv.Text = dr("Nom_Prov")
                txtDep.Text = dr("Nom_Dpto")
                dr = Nothing
            End If
            ' Tying the button to Me.Visible leaves it disabled whenever this handler runs while
            ' the form is hidden.
            btnGenerar.Enabled = Me.Visible
            cbtipo.Focus()
        Catch ex As Exception
            MessageBox.Show("Error:" & ControlChars.NewLine & ex.Message, "Generacion de Evaluacion", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cbtipo_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbtipo.SelectionChangeCommitted
        txtLider.Focus()
    End Sub
#End Region
#Region "cboletras"

    ''' <summary>
    ''' One handler serves five text-searchable combos. The typed character code goes to
    ''' General.OLetras, and a zero result marks the key handled so the character is not entered.
    ''' </summary>
    Private Sub cb_Letras_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbtipo_inst.KeyPress, cbestab.KeyPress, cbdisa.KeyPress, cbtipo.KeyPress, cbfase.KeyPress
        Try
            Dim kr As Short
            kr = Asc(e.KeyChar)
            kr = General.OLetras(kr)
            If kr = 0 Then
                e.Handled = True
            End If

        Catch ex As Exception
            MessageBox.Show("Error:" & ControlChars.NewLine & ex.Message, "Generacion de Evaluacion", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Same filter as cb_Letras_KeyPress, but for the year and period combos, using
    ''' General.ONumers.
    ''' </summary>
    Private Sub cb_Numeros_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbano.KeyPress, cbperi.KeyPress
        Try
            Dim kr As Short
            kr = Asc(e.KeyChar)
            kr = General.ONumers(kr)
            If kr = 0 Then
                e.Handled = True
            End If

        Catch ex As Exception
            MessageBox.Show("Error:" & ControlChars.NewLine & ex.Message, "Generacion de Evaluacion", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region
#Region "cboKeyup"
    ''' <summary>
    ''' AutoCompleteCombo_KeyUp runs first. Enter then replays the commit handler so a typed value
    ''' loads the dependent lists just as a list pick would. The KeyUp handlers below follow the
    ''' same pattern.
    ''' </summary>
    Private Sub cbtipo_inst_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbtipo_inst.KeyUp
        General.AutoCompleteCombo_KeyUp(cbtipo_inst, e)
        If e.KeyCode = Keys.Enter Then
            cbtipo_inst_SelectionChangeCommitted(cbtipo_inst, e)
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

    Private Sub cbdisa_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbdisa.KeyUp
        General.AutoCompleteCombo_KeyUp(cbdisa, e)
        If e.KeyCode = Keys.Enter Then
            cbdisa_SelectionChangeCommitted(cbdisa, e)
        End If
    End Sub

    Private Sub cbestab_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbestab.KeyUp
        General.AutoCompleteCombo_KeyUp(cbestab, e)
        If e.KeyCode = Keys.Enter Then
            cbestab_SelectionChangeCommitted(cbestab, e)
        End If
    End Sub


    ''' <summary>
    ''' cbtipo has no dependents, so Enter only moves focus to txtLider, which is all its commit
    ''' handler does.
    ''' </summary>
    Private Sub cbtipo_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbtipo.KeyUp
        General.AutoCompleteCombo_KeyUp(cbtipo, e)
        If e.KeyCode = Keys.Enter Then
            txtLider.Focus()
        End If
    End Sub

#End Region
#Region "cbleave"
    ''' <summary>
    ''' Each combo calls AutoCompleteCombo_Leave on the way out, which includes cbperi and cbtipo.
    ''' </summary>
    Private Sub cbTipo_Inst_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbtipo_inst.Leave
        AutoCompleteCombo_Leave(cbtipo_inst)
    End Sub

    Private Sub cbfase_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbfase.Leave
        AutoCompleteCombo_Leave(cbfase)
    End Sub

    Private Sub cbano_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbano.Leave
        AutoCompleteCombo_Leave(cbano)
    End Sub

    Private Sub cbperi_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbperi.Leave
        AutoCompleteCombo_Leave(cbperi)
    End Sub

    Private Sub cbdisa_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbdisa.Leave
        AutoCompleteCombo_Leave(cbdisa)
    End Sub

    Private Sub cbestab_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbestab.Leave
        AutoCompleteCombo_Leave(cbestab)
    End Sub

    Private Sub cbtipo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbtipo.Leave
        AutoCompleteCombo_Leave(cbtipo)
    End Sub

#End Region
#Region " changeIndex Combos "

    ''' <summary>
    ''' These forward every index change to the commit handlers, so any change of index reloads
    ''' dependents, not only user picks. cbperi has no handler here, so General.perio changes only
    ''' through a commit or Enter.
    ''' </summary>
    Private Sub cbtipo_inst_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbtipo_inst.SelectedIndexChanged
        cbtipo_inst_SelectionChangeCommitted(cbtipo_inst, e)

    End Sub

    Private Sub cbdisa_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbdisa.SelectedIndexChanged
        cbdisa_SelectionChangeCommitted(cbdisa, e)
    End Sub

    Private Sub cbestab_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbestab.SelectedIndexChanged
        cbestab_SelectionChangeCommitted(cbestab, e)
    End Sub

    Private Sub cbfase_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbfase.SelectedIndexChanged
        cbfase_SelectionChangeCommitted(cbfase, e)
    End Sub

    Private Sub cbano_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbano.SelectedIndexChanged
        cbano_SelectionChangeCommitted(cbano, e)
    End Sub

    Private Sub cbtipo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbtipo.SelectedIndexChanged
        cbtipo_SelectionChangeCommitted(cbtipo, e)
    End Sub

#End Region

#End Region
#End Region

#Region "Clic buttons"

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Both text boxes are required. The end date must fall on a later calendar day than the start
    ''' date. The round trip through ToShortDateString drops the time of day, so two values on the
    ''' same day count as equal and are rejected by &lt;=. Combos are not checked here because
    ''' btnGenerar is only enabled after an establishment is chosen.
    ''' </summary>
    Private Sub btnGenerar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerar.Click
        Try
            If txtLider.Text = "" Or txtelab.Text = "" Then
                MessageBox.Show("Debe completar todos los campos, antes de proceder con la Generacion de Evaluacion.", "Generacion de Evaluacion", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ElseIf CDate(Me.dtpff.Value.ToShortDateString()) <= CDate(Me.dtpfi.Value.ToShortDateString()) Then
                MessageBox.Show("Fecha de inicio no puede ser => que la Fecha Final de Evaluacion" & ControlChars.NewLine & "Verifique y corrija", "Generacion de Evaluacion", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else


                Generar()
            End If

        Catch ex As Exception

            MessageBox.Show("Error:" & ControlChars.NewLine & ex.Message, "Generacion de Evaluacion", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Duplicates are checked in two steps on the same key: year, period, establishment type,
    ''' establishment and phase. Rows in Evaluacion_Criterio mean the evaluation is already
    ''' generated. Failing that, rows in Rpta_Evaluacion_Criterio mean answers exist. GenerarEval
    ''' runs only when both queries return no rows, and only the Estado of the first row is read.
    ''' </summary>
    Sub Generar()
        Dim dt_eval As New DataTable
        Dim dts As New DataTable

        ' Year and period go in unquoted as numbers, while the text keys pass through SqlTexto
        ' inside quotes.
        Sql = "Select Distinct datesave, Cod_Estable, Des_Est, Tipo_Est, id_Fase ,Fase,Ano, Periodo, FechaInic, FechaFin, Director,Elaboro,Estado from Evaluacion_Criterio where Ano =" & Me.cbano.SelectedValue & " and periodo=" & Me.cbperi.SelectedValue & " and Tipo_Est='" & SqlTexto(Me.cbtipo.SelectedValue) & "' and Cod_Estable='" & SqlTexto(Me.cbestab.SelectedValue) & "' and id_fase='" & SqlTexto(Me.cbfase.SelectedValue) & "'"
        dt_eval = General.Consulta(Sql)

        ' The description uses the displayed combo texts, not their codes. It becomes the body of
        ' whichever message follows.
        Msg = cbestab.Text & " de la fase " & cbfase.Text & " Para el tipo de establecimiento " & cbtipo.Text & " En el año " & cbano.Text & " del periodo " & cbperi.Text

        If dt_eval.Rows.Count > 0 Then

            Dim msg3 As String
            ' Lowercasing makes the match case-insensitive, so "Generada", the state that
            ' GenerarEval writes, matches "generada".
            msg3 = dt_eval.Rows(0)("Estado").ToString.ToLower
            If msg3 = "generada" Then
                Msg = "La evaluacion ya fue Generada Para " & vbNewLine & Msg
            ElseIf msg3 = "no finalizada" Then
                Msg = "La evaluacion ya fue Generada Para " & vbNewLine & Msg & vbNewLine
                Msg = Msg & "Pero todavia no completan las respuestas"
            ElseIf msg3 = "finalizada temp" Then
                Msg = "La evaluacion ya fue Finalizada Para " & vbNewLine & Msg & vbNewLine
                Msg = Msg & "Pero todavia puede editarlas en el menu Digitar Evaluaciones"
            End If
            ' For an Estado other than the three listed, Msg gets no prefix and the box shows only
            ' the description. Msg is cleared afterwards so a later check for "Yes" cannot match
            ' stale text.
            MsgBox(Msg, vbInformation)
            Msg = ""

        Else
            Sql = "Select Distinct datesave, Cod_Estable, Des_Est, Tipo_Est, id_Fase ,Fase,Ano, Periodo, FechaInic, FechaFin, Director,Elaboro,Estado from Rpta_Evaluacion_Criterio where Ano =" & Me.cbano.SelectedValue & " and periodo=" & Me.cbperi.SelectedValue & " and Tipo_Est='" & SqlTexto(Me.cbtipo.SelectedValue) & "' and Cod_Estable='" & SqlTexto(Me.cbestab.SelectedValue) & "' and id_fase='" & SqlTexto(Me.cbfase.SelectedValue) & "'"
            dts = General.Consulta(Sql)

            Dim msg2 As String
            If dts.Rows.Count > 0 Then 'Dejar ver los resultados o generarlos

                msg2 = dts.Rows(0)("Estado").ToString.ToLower
                ' Only "finalizada" asks the user to generate results; any other state is reported
                ' as already having results.
                If msg2 = "finalizada" Then
                    Msg = "La evaluacion ya fue Finalizada Para " & vbNewLine & Msg & vbNewLine
                    Msg = Msg & "Por favor Genere sus resultados"
                Else
                    Msg = "La evaluacion ya se genero sus resultados Para " & vbNewLine & Msg & vbNewLine
                    Msg = Msg & "Puede verlo en los reportes"
                End If
                MsgBox(Msg, vbInformation)
                Msg = ""

            Else
                GenerarEval()
            End If

        End If

    End Sub


    ''' <summary>
    ''' The current selections are copied into outer-scope names, and the criteria of Formato_Final
    ''' for the establishment type and the establishment's location row are loaded. A loading form
    ''' is shown, this form is hidden and the MDI parent is disabled. One row is then inserted per
    ''' criterion on General.dbcon inside a single transaction. Each row copies the establishment,
    ''' phase, period, dates, people, institution, location and the criterion's category,
    ''' macroprocess and standard, with Estado 'Generada'.
    ''' </summary>
    Private Sub GenerarEval()
        Dim cmd As OleDb.OleDbCommand

        Dim dts As New DataTable
        Dim drs As DataRow

        Dim fi, ff As String
        Dim f As Form

        ano = Me.cbano.SelectedValue
        perio = Me.cbperi.SelectedValue
        Cod_est = Me.cbestab.SelectedValue
        Tipo_Ests = Me.cbtipo.SelectedValue
        ' date_eva keeps the full date and time text from dtpic, while fi and ff hold short date
        ' text; all three are stored as quoted strings.
        date_eva = Me.dtpic.Value.ToString
        Dim fs As String
        ' The institution type code in fs is inserted unquoted into Id_Tipo_Inst, so it is written
        ' as a number.
        fs = Me.cbtipo_inst.SelectedValue
        Fse = Me.cbfase.SelectedValue

        fi = Me.dtpfi.Value.ToShortDateString
        ff = Me.dtpff.Value.ToShortDateString()

        ' With zero criteria the loop never runs. The empty transaction still commits, Msg becomes
        ' "Yes" and the success box appears.
        Sql = "Select * FROM Formato_Final where Id_tEst='" & SqlTexto(Tipo_Ests) & "'"
        dts = General.Consulta(Sql)

        Debug.WriteLine(dts.Rows.Count.ToString)
        Dim dr As DataRow
        Dim Id_disaSS, Des_disaSS, Id_RedSS, Des_RedSS, Id_MRedSS, Des_MRedSS, Id_DptoSS, Nom_DptoSS, Id_ProvSS, Nom_provSS, Id_DistSS, Nom_DistSS As String

        Sql = "select * from Localizacion_Est Where IdMinsa_Est='" & SqlTexto(cbestab.SelectedValue) & "'"
        Dim dt As DataTable = General.Consulta(Sql)
        ' Rows(0) throws when the establishment has no location row. That happens before the
        ' loading form appears or the parent is disabled, so the exception reaches
        ' btnGenerar_Click's catch with the UI unchanged.
        dr = dt.Rows(0)

        Id_disaSS = dr("Id_Disa")
        Des_disaSS = dr("Des_Disa")

        Id_RedSS = dr("Id_Red")
        Des_RedSS = dr("Des_Red")

        Id_MRedSS = dr("Id_MRed")
        Des_MRedSS = dr("Des_MRed")

        Id_DptoSS = dr("Id_Dpto")
        Nom_DptoSS = dr("Nom_Dpto")

        Id_ProvSS = dr("Id_Prov")
        Nom_provSS = dr("Nom_Prov")

        Id_DistSS = dr("Id_Dist")
        Nom_DistSS = dr("Nom_Dist")
        dr = Nothing

        ' The parent is disabled so nothing else in the MDI window can be used while the insert
        ' loop runs.
        Dim f1 As frmload
        f1 = New frmload()
        f1.Show()
        f1.lbltext.Text = " Generando Evaluacion..."
        Me.Hide()

        f = Me.MdiParent
        f.Enabled = False

        General.Conexion()

        ' General.Conexion is called before this line so that General.dbcon can start the
        ' transaction. Every command below is enlisted in it, so the rows commit or roll back
        ' together.
        Dim dbTrans As OleDb.OleDbTransaction = General.dbcon.BeginTransaction()
        Try
            For Each drs In dts.Rows
                Sql = "Insert into Evaluacion_Criterio(Cod_Estable,Des_Est,Tipo_Est,Des_Test, Id_fase, Fase, Ano, Periodo, Datesave, FechaInic, FechaFin, Director, Elaboro, Id_Tipo_Inst, Institucion, Id_Disa, Des_Disa, Id_Red, Des_Red, Id_Mred, Des_Mred, Id_Dpto, Nom_Dpto, Id_Prov, Nom_Prov, Id_Dist, Nom_Dist, Cod_Criterio, Criterio, Leyenda, Cod_Categoria, Categoria, Cod_Macroproceso, Macroproceso, Cod_Estandar, Estandar, Estado) Values('" & SqlTexto(Cod_est) & "','" & SqlTexto(cbestab.Text) & "','" & SqlTexto(Tipo_Ests) & "','" & SqlTexto(Me.cbtipo.Text) & "','" & SqlTexto(Fse) & "','" & SqlTexto(Me.cbfase.Text) & "'," & ano & "," & perio & ",'" & SqlTexto(date_eva) & "','" & SqlTexto(fi) & "','" & SqlTexto(ff) & "','" & SqlTexto(Me.txtLider.Text) & "','" & SqlTexto(Me.txtelab.Text) & "'," & fs & ",'" & SqlTexto(Me.cbtipo_inst.Text) & "','" & SqlTexto(Id_disaSS) & "','" & SqlTexto(Des_disaSS) & "','" & SqlTexto(Id_RedSS) & "','" & SqlTexto(Des_RedSS) & "','" & SqlTexto(Id_MRedSS) & "','" & SqlTexto(Des_MRedSS) & "','" & SqlTexto(Id_DptoSS) & "','" & SqlTexto(Nom_DptoSS) & "','" & SqlTexto(Id_ProvSS) & "','" & SqlTexto(Nom_provSS) & "','" & SqlTexto(Id_DistSS) & "','" & SqlTexto(Nom_DistSS) & "','" & SqlTexto(drs("Cod_Criterio")) & "','" & SqlTexto(drs("Criterio")) & "','" & SqlTexto(drs("Leyenda")) & "','" & SqlTexto(drs("Cod_Categoria")) & "','" & SqlTexto(drs("Categoria")) & "','" & SqlTexto(drs("Cod_Macroproceso")) & "','" & SqlTexto(drs("Macroproceso")) & "','" & SqlTexto(drs("Cod_Estandar")) & "','" & SqlTexto(drs("Estandar")) & "','Generada')"
                Debug.Write(Sql)
                cmd = New OleDb.OleDbCommand(Sql, General.dbcon)
                cmd.Transaction = dbTrans
                cmd.ExecuteNonQuery()
                ' DoEvents lets the loading form repaint between inserts.
                Application.DoEvents()
            Next
            dbTrans.Commit()
            Msg = "Yes"

        Catch ex As OleDb.OleDbException
            ' A database or concurrency error rolls back every insert made in this run.
            dbTrans.Rollback()
            MessageBox.Show("Error general en la base de datos: " & ControlChars.NewLine & ex.Message, "Error Data", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex2 As DBConcurrencyException
            dbTrans.Rollback()
            MessageBox.Show("Lo siento, los datos fueron actualizados por otro usuario: " & ControlChars.NewLine & ex2.Message, "Error Concurrencia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex3 As Exception
            MessageBox.Show("Error: " & ex3.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' These cleanup steps run after the Try whatever the outcome: dispose the last command,
        ' close the connection, re-enable the parent and close the loading form.
        If Not (cmd Is Nothing) Then cmd.Dispose()
        General.dbcon.Close()
        f.Enabled = True
        f1.Close()

        ' On failure Msg still holds the description set in Generar, so the success box appears
        ' only after a commit.
        If Msg = "Yes" Then
            MsgBox("Evaluación Generada, Para Digitar la evaluación use el menu Evaluaciones->Digitar Evaluaciones")
        End If
        Me.Show()
        f = Nothing
    End Sub



    ''' <summary>
    ''' Dropping DataSource empties the three dependent lists, and placeholder text is written into
    ''' every combo. perio and ano are reset to 0, and btnGenerar stays disabled until an
    ''' establishment is chosen. Within this class it is called only from InEval_Load.
    ''' </summary>
    Private Sub Limpiar()
        cbdisa.DataSource = Nothing
        cbestab.DataSource = Nothing
        cbperi.DataSource = Nothing
        cbtipo_inst.Text = "<-Seleccionar->"
        cbfase.Text = "<-Seleccionar->"
        cbdisa.Text = "<-Seleccionar->"
        cbestab.Text = "<-Seleccionar->"
        cbtipo.Text = "<-- Seleccionar -->"
        cbano.Text = "<------>"
        cbperi.Text = "<->"
        txtred.Text = ""
        txtmred.Text = ""
        txtProv.Text = ""
        txtDist.Text = ""
        txtDep.Text = ""
        txtelab.Text = ""
        txtLider.Text = ""
        perio = 0
        ano = 0
        btnGenerar.Enabled = False
    End Sub

    ''' <summary>
    ''' Convert.ToString turns Nothing or DBNull into an empty string. Doubling single quotes keeps
    ''' the value inside a quoted SQL literal, so ab'c becomes ab''c. Values placed unquoted in the
    ''' SQL, such as year, period and fs, do not pass through this function.
    ''' </summary>
    Private Function SqlTexto(ByVal valor As Object) As String
        Return Replace(Convert.ToString(valor), "'", "''")
    End Function

End Class
