Imports Acreditacion.KnowDotNet.KDNGrid

''' <summary>
''' Listado de Evaluaciones: una fila por evaluacion del tipo de institucion elegido, en digitacion
''' (Evaluacion_Criterio) o finalizada (Rpta_Evaluacion_Criterio), con su Estado.
''' </summary>
Public Class RepEvals

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Shared by RepEvals_Load and cbTipo_Inst_SelectionChangeCommitted; each handler writes its
    ''' own query here before using it.
    ''' </summary>
    Dim Sql As String

    Private Sub RepEvals_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The aliases Codigo and Descripcion are the column names this query hands to
            ' LLenarCombos for the combo.
            Sql = "Select id_Tipo_Inst as Codigo,Institucion as Descripcion from Tipo_Institucion "
            General.LLenarCombos(cbTipo_Inst, General.Consulta(Sql))
        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Listado de Evaluaciones", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Form_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Try
            ' Turns the menu item back on when this form closes; if MdiParent is not a
            ' frmPrincipal, the cast or the member access throws and the message box shows it.
            CType(Me.MdiParent, frmPrincipal).Mnu_Rep_Lis.Enabled = True
        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Listado de Evaluaciones", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub cbTipo_Inst_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTipo_Inst.SelectionChangeCommitted
        Try
            ' Las evaluaciones en digitacion y las finalizadas, una fila por evaluacion y Estado.
            Dim Campos As String = "Select Cod_Estable, Des_Est, Tipo_Est, Fase, Ano, Periodo, FechaInic, FechaFin, Director, Estado from "
            ' Both selects use the same column list, so UNION can join them; UNION also removes
            ' duplicates, so a row that is identical in both tables appears once. The two ?
            ' placeholders are filled by position from the two arguments of the next call.
            Sql = Campos & "Evaluacion_Criterio where Id_Tipo_Inst=? union " & Campos & "Rpta_Evaluacion_Criterio where Id_Tipo_Inst=?"
            ' The table is bound before FormatearGrid runs, because FormatearGrid reads it back
            ' from DataSource.
            dgrepor.DataSource = General.Consulta(Sql, cbTipo_Inst.SelectedValue, cbTipo_Inst.SelectedValue)
            FormatearGrid()
        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Listado de Evaluaciones", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cbTipo_Inst_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTipo_Inst.SelectedIndexChanged
        ' Reloads the grid on any index change, including changes made in code, not only those the
        ' user commits; errors are reported by the handler it calls.
        cbTipo_Inst_SelectionChangeCommitted(cbTipo_Inst, e)
    End Sub

    Private Sub FormatearGrid()
        dgrepor.TableStyles.Clear()
        CGrid.ClearTableStyles(dgrepor)
        ' The cast only works if DataSource holds the DataTable bound in
        ' cbTipo_Inst_SelectionChangeCommitted.
        Dim dt As DataTable = CType(dgrepor.DataSource, DataTable)
        Dim ts As DataGridTableStyle = CGrid.GetTableStyle(dt)
        ' SetGridStyle copies these colours to the grid itself.
        ts.AlternatingBackColor = Color.LightGreen
        ts.BackColor = Color.White
        ts.PreferredRowHeight = 30

        ' Columns appear in the order they are added; Cod_Estable is selected but has no column
        ' style, so the grid does not show it.
        Dim txtdes_est As New CGridTextBoxStyle("Des_Est", 150, HorizontalAlignment.Left, True, "Establecimiento", String.Empty, "")
        ' The text box hides its selection whenever it is not focused.
        txtdes_est.TextBox.HideSelection = True
        CGrid.AddColumn(ts, txtdes_est)

        Dim txttipoest As New CGridTextBoxStyle("Tipo_Est", 50, HorizontalAlignment.Center, True, "Tipo", String.Empty, "")
        txttipoest.TextBox.HideSelection = True
        CGrid.AddColumn(ts, txttipoest)

        Dim txtfase As New CGridTextBoxStyle("Fase", 110, HorizontalAlignment.Center, True, "Fase", String.Empty, "")
        txtfase.TextBox.HideSelection = True
        CGrid.AddColumn(ts, txtfase)

        Dim txtano As New CGridTextBoxStyle("Ano", 50, HorizontalAlignment.Center, True, "Año", String.Empty, "")
        txtano.TextBox.HideSelection = True
        CGrid.AddColumn(ts, txtano)

        Dim txtperiodo As New CGridTextBoxStyle("Periodo", 50, HorizontalAlignment.Center, True, "Periodo", String.Empty, "")
        txtperiodo.TextBox.HideSelection = True
        CGrid.AddColumn(ts, txtperiodo)

        ' An empty format shows the dates in their default text form.
        Dim txtfechinic As New CGridTextBoxStyle("FechaInic", 70, HorizontalAlignment.Center, True, "Fecha Inicio", String.Empty, "")
        txtfechinic.TextBox.HideSelection = True
        CGrid.AddColumn(ts, txtfechinic)

        Dim txtfechfin As New CGridTextBoxStyle("FechaFin", 70, HorizontalAlignment.Center, True, "Fecha Final", String.Empty, "")
        txtfechfin.TextBox.HideSelection = True
        CGrid.AddColumn(ts, txtfechfin)

        Dim txtEvLider As New CGridTextBoxStyle("Director", 120, HorizontalAlignment.Left, True, "Evaluador Lider", String.Empty, "")
        txtEvLider.TextBox.HideSelection = True
        CGrid.AddColumn(ts, txtEvLider)

        Dim txtestado As New CGridTextBoxStyle("Estado", 100, HorizontalAlignment.Center, True, "Estado", String.Empty, "")
        txtestado.TextBox.HideSelection = True
        CGrid.AddColumn(ts, txtestado)

        ' Runs after every column is added: it adds the style and binds the table again so the
        ' style takes effect.
        CGrid.SetGridStyle(dgrepor, dt, ts)
        ' Must follow SetGridStyle, since it reads the CurrencyManager of the bound DataSource;
        ' setting AllowNew to False on its DataView removes the blank new row at the end of the
        ' grid.
        CGrid.DisableAddNew(dgrepor, Me)
    End Sub

End Class
