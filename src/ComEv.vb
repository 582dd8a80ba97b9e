Imports System.IO
Imports Acreditacion.KnowDotNet.KDNGrid

''' <summary>
''' Comparacion de Evaluaciones: lists the evaluations of an establishment type in a phase, year
''' and period with their global result, and exports them to Excel with each category's
''' percentage beside.
''' </summary>
Public Class ComEv

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Shared by every handler: Sql holds the query just built, dat the last Generar result that
    ''' the export reads, frm the progress form and fp1 the MDI parent kept disabled while
    ''' exporting.
    ''' </summary>
    Dim Sql As String
    Dim dat As New DataTable
    Dim frm As frmload
    Dim fp1 As Windows.Forms.Form

    ''' <summary>
    ''' Fills the first filter with the institution types found in Rpta_Evaluaciones_Generadas; with
    ''' none, it warns and hands all five filter combos to Activar_Desactivar with False, so there
    ''' is nothing to choose.
    ''' </summary>
    Private Sub ComEv_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim dt As New System.Data.DataTable
            Sql = "Select Distinct id_Tipo_Inst as Codigo,Institucion as Descripcion from Rpta_Evaluaciones_Generadas "
            dt = General.Consulta(Sql)

            If dt.Rows.Count > 0 Then
                Call General.LLenarCombos(cbTipo_Inst, (dt))
            Else
                MessageBox.Show("No Existe Ninguna Evaluaciòn para Poder Comparar", "Comparacion de Evaluaciones", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Call General.Activar_Desactivar(False, cbTipo_Inst, cbfase, cbtipo, cbano, cbperi)
            End If

        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Comparacion de Evaluaciones", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Turns Mnu_Rep_Com and tbbComp of the frmPrincipal parent back on; without such a parent the
    ''' cast or the member access throws, and the error is only shown.
    ''' </summary>
    Private Sub Form_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Try
            CType(Me.MdiParent, frmPrincipal).Mnu_Rep_Com.Enabled = True
            CType(MdiParent, frmPrincipal).tbbComp.Enabled = True
        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Comparacion de Evaluaciones", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#Region "LLenar los combos en Cascada"
    ''' <summary>
    ''' Each combo's selection refills the next one, filtered by every choice above it: institution,
    ''' then phase, type, year and period. The '?' parameters are positional, so the values go in
    ''' the same order as the placeholders.
    ''' </summary>
    Private Sub cbTipo_Inst_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTipo_Inst.SelectedIndexChanged
        Try
            Sql = "Select Distinct id_Fase as Codigo,Fase as Descripcion from Rpta_Evaluaciones_Generadas Where Id_Tipo_Inst=?"
            Call General.LLenarCombos(cbfase, General.Consulta(Sql, cbTipo_Inst.SelectedValue))
        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Comparacion de Evaluaciones", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub cbfase_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbfase.SelectedIndexChanged
        Try
            Sql = "Select Distinct Tipo_Est as Codigo,Des_TEst as Descripcion from Rpta_Evaluaciones_Generadas Where Id_Tipo_Inst=? and id_fase=?"
            Call General.LLenarCombos(cbtipo, General.Consulta(Sql, cbTipo_Inst.SelectedValue, cbfase.SelectedValue))
        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Comparacion de Evaluaciones", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub cbtipo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbtipo.SelectedIndexChanged
        Try
            Sql = "Select Distinct Ano as Codigo,Ano as Descripcion from Rpta_Evaluaciones_Generadas Where Id_Tipo_Inst=? and id_fase=? and Tipo_Est=?"
            Call General.LLenarCombos(cbano, General.Consulta(Sql, cbTipo_Inst.SelectedValue, cbfase.SelectedValue, cbtipo.SelectedValue))
        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Comparacion de Evaluaciones", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub cbano_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbano.SelectedIndexChanged
        Try
            Sql = "Select Distinct Periodo as Codigo,Periodo as Descripcion from Rpta_Evaluaciones_Generadas Where Id_Tipo_Inst=? and id_fase=? and Tipo_Est=? and Ano=?"
            Call General.LLenarCombos(cbperi, General.Consulta(Sql, cbTipo_Inst.SelectedValue, cbfase.SelectedValue, cbtipo.SelectedValue, cbano.SelectedValue))
            ' Generar can be clicked once the period combo has been filled for the chosen year.
            btnGenerar.Enabled = True
        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Comparacion de Evaluaciones", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

    Private Sub btnGenerar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerar.Click
        Try
            ' One row per establishment for the five chosen values, joined to ResultadosGenerales
            ' on establishment, type, phase, year and period, with the highest Porcentaje first.
            ' The parameters follow the placeholders: institution, phase, type, year, period.
            Sql = "SELECT Distinct E.Cod_Estable as Codigo, E.Des_Est as Establecimiento, R.Resultado, R.Porcentaje FROM Rpta_Evaluaciones_Generadas AS E INNER JOIN ResultadosGenerales AS R" & _
                  " ON (R.Cod_Estable=E.Cod_Estable and R.Tipo_Est=E.Tipo_Est and R.id_fase=E.id_Fase and R.Ano=E.Ano and R.Periodo=E.Periodo)" & _
                  " Where E.Id_Tipo_Inst=? and E.id_fase=? and E.Tipo_Est=? and E.Ano=? and E.Periodo=? order by R.Porcentaje desc"
            dat = General.Consulta(Sql, cbTipo_Inst.SelectedValue, cbfase.SelectedValue, cbtipo.SelectedValue, cbano.SelectedValue, cbperi.SelectedValue)

            If dat.Rows.Count > 0 Then
                dgrepor.DataSource = dat
                Call FormatearGrid()
                ' The caption counts the rows, e.g. "   Total de 12 Evaluaciones" for twelve
                ' establishments.
                dgrepor.CaptionText = "   Total de " & dat.Rows.Count & " Evaluaciones"
                btnexportar.Enabled = True
            Else
                MsgBox("No existe ningun registro", MsgBoxStyle.Information, "Comparacion de Evaluaciones")
            End If
        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Comparacion de Evaluaciones", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the evaluations listed by Generar, one row each with the Porcentaje of every
    ''' category beside, to an Excel file in the rutafimpresion folder.
    ''' </summary>
    Private Sub btnexportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexportar.Click
        ' A frmload form shows progress while the MDI parent is disabled, so no other screen is
        ' used during the export. DoEvents lets it paint before the long work starts; the outer
        ' Finally re-enables the parent and closes it on success or error.
        frm = New frmload
        fp1 = Me.MdiParent
        Try
            frm.Show()
            frm.lbltext.Text = " Exportando Comparacion ..."
            fp1.Enabled = False
            Application.DoEvents()

            ' The category columns go on a copy, so the table bound to the grid keeps its four
            ' columns.
            Dim DtExp As DataTable = dat.Copy()
            Sql = "Select Cod_Estable, Categoria, Porcentaje from Rpta_Evaluacion_Categoria Where Id_Fase=? and Tipo_Est=? and Ano=? and Periodo=? order by Cod_Categoria"
            ' Categories come in Cod_Categoria order, and each new name becomes a Double column,
            ' filled on the row whose Codigo matches. Example: (E1, Cat A, 80) and (E2, Cat A, 60)
            ' give one column Cat A with 80 on E1 and 60 on E2; a listed establishment with no row
            ' keeps DBNull. Institution type is not filtered here, so an unlisted establishment
            ' can add a column but no value.
            For Each rowc As DataRow In General.Consulta(Sql, cbfase.SelectedValue, cbtipo.SelectedValue, cbano.SelectedValue, cbperi.SelectedValue).Rows
                Dim cat As String = rowc("Categoria")
                If Not DtExp.Columns.Contains(cat) Then DtExp.Columns.Add(cat, GetType(Double))
                For Each row As DataRow In DtExp.Rows
                    If row("Codigo") = rowc("Cod_Estable") Then row(cat) = rowc("Porcentaje")
                Next
            Next

            ' The folder is joined to the file name with no separator, so it must end in a
            ' backslash, as the My Documents default does; it is created when missing.
            Dim ruta As String = cfgGetValue("configuration/appSettings", _
                            "rutafimpresion", Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Acreditacion\Resultados  Acreditacion\Impresion\")
            If Not Directory.Exists(ruta) Then Directory.CreateDirectory(ruta)
            ' The name carries the five chosen values, e.g. "Comparacion 1 2 3 A-P.xls" for
            ' institution 1, type 2, phase 3, year A and period P. An earlier export of the same
            ' choice is deleted first; File.Delete does nothing when the file is absent.
            ruta &= "Comparacion " & cbTipo_Inst.SelectedValue & " " & cbtipo.SelectedValue & " " & cbfase.SelectedValue & " " & cbano.SelectedValue & "-" & cbperi.SelectedValue & ".xls"
            File.Delete(ruta)

            ' The workbook is built through Excel automation, so Excel must be installed; the new
            ' workbook's first sheet is renamed Comparacion before DtExp is dumped into its cells.
            Dim oApp As New Excel.Application
            Try
                Dim oBook As Excel.Workbook = oApp.Workbooks.Add()
                Dim oSheet As Excel.Worksheet = CType(oBook.Worksheets.Item(1), Excel.Worksheet)
                oSheet.Name = "Comparacion"
                DumpData(DtExp, oSheet.Cells, "1")
                oBook.SaveAs(ruta)
            Finally
                ' Excel is left with no workbook open and quit, also when the export fails.
                For Each wb As Excel.Workbook In oApp.Workbooks
                    wb.Close(False)
                Next
                oApp.Quit()
            End Try

            ' AbrirExcel gets the saved path only when the user answers Yes.
            If MessageBox.Show("Ya se realizó la Exportación de la Comparacion de Evaluaciones" & vbCrLf & "El Archivo esta ubicado en: " & vbCrLf & ruta & vbCrLf & "¿Desea Abrir el Archivo?", "Comparacion de Evaluaciones", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                AbrirExcel(ruta)
            End If
        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Comparacion de Evaluaciones", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            fp1.Enabled = True
            frm.Close()
        End Try
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Rebuilds the grid's look at each Generar: the old styles are cleared first because a
    ''' DataGrid rejects a second table style mapped to the same table. Only the four query columns
    ''' get a style with set widths and captions.
    ''' </summary>
    Public Sub FormatearGrid()

        dgrepor.TableStyles.Clear()

        CGrid.ClearTableStyles(dgrepor)
        Dim dt As DataTable = CType(dgrepor.DataSource, DataTable)

        Dim kdntsComparacion As DataGridTableStyle = CGrid.GetTableStyle(dt)
        kdntsComparacion.AlternatingBackColor = Color.LightGreen
        kdntsComparacion.BackColor = Color.White
        kdntsComparacion.PreferredRowHeight = 30

        Dim txtcodest As New CGridTextBoxStyle("Codigo", 60, HorizontalAlignment.Center, True, "Codigo", String.Empty, "")
        txtcodest.TextBox.HideSelection = True
        CGrid.AddColumn(kdntsComparacion, txtcodest)

        Dim txtdes_est As New CGridTextBoxStyle("Establecimiento", 300, HorizontalAlignment.Left, True, "Establecimiento", String.Empty, "")
        txtdes_est.TextBox.HideSelection = True
        CGrid.AddColumn(kdntsComparacion, txtdes_est)

        ' The "#,###0.00" format shows two decimals with thousands separators, e.g. 1234.5 as
        ' 1,234.50 and 0.5 as 0.50.
        Dim txtresultado As New CGridTextBoxStyle("Resultado", 90, HorizontalAlignment.Center, True, "Resultado", String.Empty, "#,###0.00")
        txtresultado.TextBox.HideSelection = True
        CGrid.AddColumn(kdntsComparacion, txtresultado)

        Dim txtporcentaje As New CGridTextBoxStyle("Porcentaje", 90, HorizontalAlignment.Center, True, "Porcentaje", String.Empty, "#,###0.00")
        txtporcentaje.TextBox.HideSelection = True
        CGrid.AddColumn(kdntsComparacion, txtporcentaje)

        CGrid.SetGridStyle(dgrepor, dt, kdntsComparacion)
        CGrid.DisableAddNew(dgrepor, Me)
    End Sub

End Class
