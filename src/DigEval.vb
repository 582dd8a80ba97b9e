Imports Acreditacion.KnowDotNet.KDNGrid

''' <summary>
''' Digitar Evaluacion: lista las evaluaciones que siguen en Evaluacion_Criterio y, para la elegida,
''' deja escribir la Respuesta (los puntos) de cada criterio. Guardar la deja 'No Finalizada' o
''' 'Finalizada Temp'; Finalizar pasa sus filas a Rpta_Evaluacion_Criterio como 'Finalizada'.
''' CEval hereda esta pantalla para cambiar las respuestas de las evaluaciones finalizadas.
''' </summary>
Public Class DigEval

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

    ' Una evaluacion es una llave: sus cinco valores van como parametros, en este orden (Comando).
    Friend Const Llave As String = "Cod_Estable=? and Tipo_Est=? and Id_fase=? and Ano=? and Periodo=?"
    ' Columnas que Finalizar pasa de Evaluacion_Criterio a Rpta_Evaluacion_Criterio.
    Const Columnas As String = "datesave, FechaInic, FechaFin, Cod_Estable, Des_Est, Tipo_Est, Des_TEst, Id_fase, Fase, Ano, Periodo, Director, Elaboro, Estado, Cod_Criterio, Criterio, Leyenda, Respuesta, Cod_Categoria, Categoria, Cod_Macroproceso, Macroproceso, Cod_Estandar, Estandar, Id_Tipo_Inst, Institucion, Id_Disa, Des_Disa, Id_Red, Des_Red, Id_MRed, Des_MRed, Id_Dpto, Nom_Dpto, Id_Prov, Nom_Prov, Id_Dist, Nom_Dist"
    Const MsgFaltan As String = "Debe completar la Respuesta de todos los criterios, antes de proceder."

    ' Tabla de las respuestas y consulta de las evaluaciones que se listan; CEval las cambia.
    Protected Tabla As String = "Evaluacion_Criterio"
    Protected Origen As String = "Evaluacion_Criterio"

    Dim Sql, Msg As String
    Dim dat As New DataTable

    Private Sub DigEval_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Listar()
    End Sub

    Private Sub Form_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Try
            Devolver(CType(Me.MdiParent, frmPrincipal))
        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>Da de nuevo la entrada del menu y el boton que abren esta pantalla.</summary>
    Protected Overridable Sub Devolver(ByVal p As frmPrincipal)
        p.Mnu_Eval_Dig.Enabled = True
        p.tbbDig.Enabled = True
    End Sub

    ''' <summary>Estado que Guardar escribe, segun los criterios que no tienen respuesta; "" lo rehusa.</summary>
    Protected Overridable Function EstadoGuardar(ByVal faltan As Integer) As String
        If faltan > 0 Then Return "No Finalizada"
        Return "Finalizada Temp"
    End Function

    ''' <summary>Una fila por evaluacion de Origen: Codigo y Descripcion para el combo, y su llave.</summary>
    Friend Shared Function Evaluaciones(ByVal Origen As String) As DataTable
        Return General.Consulta("Select Distinct Cod_Estable as Codigo, Des_Est + ' / ' + Fase + ' / ' + Des_Test + ' / ' + cstr(Ano) + '-' + cstr(Periodo) as Descripcion, Cod_Estable, Tipo_Est, Id_fase, Ano, Periodo from " & Origen)
    End Function

    ''' <summary>
    ''' Comando sobre la conexion de General con los valores dados y, tras ellos, los de la llave de
    ''' la evaluacion eval (una fila de Evaluaciones).
    ''' </summary>
    Friend Shared Function Comando(ByVal Sql As String, ByVal trans As OleDb.OleDbTransaction, ByVal eval As DataRowView, ByVal ParamArray valores() As Object) As OleDb.OleDbCommand
        Dim cmd As New OleDb.OleDbCommand(Sql, General.dbcon)
        cmd.Transaction = trans
        For Each valor As Object In valores
            cmd.Parameters.AddWithValue("?", valor)
        Next
        cmd.Parameters.AddWithValue("@Cod_Estable", eval("Cod_Estable"))
        cmd.Parameters.AddWithValue("@Tipo_Est", eval("Tipo_Est"))
        cmd.Parameters.AddWithValue("@id_fase", eval("Id_fase"))
        cmd.Parameters.AddWithValue("@Ano", eval("Ano"))
        cmd.Parameters.AddWithValue("@Periodo", eval("Periodo"))
        Return cmd
    End Function

    Private Sub Listar()
        Try
            Dim dt As DataTable = Evaluaciones(Origen)
            cbeval.DataSource = Nothing
            If dt.Rows.Count > 0 Then
                General.LLenarCombos(cbeval, dt)
            Else
                ' Sin evaluaciones que elegir, la grilla y los botones quedan vacios.
                cbeval_SelectionChangeCommitted(cbeval, EventArgs.Empty)
                MessageBox.Show("No existe ningun registro", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cbeval_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbeval.SelectionChangeCommitted
        Try
            ' Mono's DataGrid fails when the focus leaves it holding no data: the focus leaves first.
            If dgcrit.Contains(Me.ActiveControl) Then Me.ActiveControl = cbeval
            dgcrit.DataSource = Nothing
            btnGuardar.Enabled = False
            btnFinalizar.Enabled = False
            If cbeval.SelectedIndex < 0 Then Exit Sub
            Sql = "Select Cod_Estandar, Cod_Criterio, Criterio, Leyenda, Respuesta from " & Tabla & " where " & Llave
            General.Conexion()
            Dim dt As New DataTable
            Dim dta As New OleDb.OleDbDataAdapter(Comando(Sql, Nothing, cbeval.SelectedItem))
            dta.Fill(dt)
            General.dbcon.Close()
            ' Respuesta va como texto, para que Guardar avise de la que no es un numero.
            dat = dt.Clone()
            dat.Columns("Respuesta").DataType = GetType(String)
            For Each dr As DataRow In dt.Rows
                dat.ImportRow(dr)
            Next
            dgcrit.DataSource = dat
            FormatearGrid()
            btnGuardar.Enabled = True
            btnFinalizar.Enabled = True
        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cbeval_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbeval.SelectedIndexChanged
        cbeval_SelectionChangeCommitted(cbeval, e)
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGuardar.Click
        Try
            Dim faltan As Integer = Revisar()
            If faltan < 0 Then Exit Sub
            Dim Estado As String = EstadoGuardar(faltan)
            If Estado = "" Then
                MessageBox.Show(MsgFaltan, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                Grabar(Estado, False)
                If Msg = "Yes" Then MessageBox.Show("Evaluación Guardada, su Estado es " & Estado, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnFinalizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFinalizar.Click
        Try
            Dim faltan As Integer = Revisar()
            If faltan > 0 Then
                MessageBox.Show(MsgFaltan, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ElseIf faltan = 0 Then
                Grabar("Finalizada", True)
                If Msg = "Yes" Then
                    MessageBox.Show("Evaluación Finalizada, Para Generar sus resultados use el menu Reportes->Generar Resultados de Evaluación", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Listar()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>Cuantos criterios no tienen respuesta; -1, tras su aviso, si una no es un numero.</summary>
    Private Function Revisar() As Integer
        Dim faltan As Integer = 0
        Me.BindingContext(dat).EndCurrentEdit()
        For Each dr As DataRow In dat.Rows
            If Trim(dr("Respuesta").ToString) = "" Then
                faltan += 1
            ElseIf Not IsNumeric(dr("Respuesta")) Then
                MessageBox.Show("La Respuesta del criterio " & dr("Cod_Criterio") & " debe ser un número" & ControlChars.NewLine & "Verifique y corrija", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return -1
            End If
        Next
        Return faltan
    End Function

    ''' <summary>
    ''' Escribe las respuestas y el Estado de la evaluacion elegida en una transaccion; con Mover
    ''' pasa ademas sus filas a Rpta_Evaluacion_Criterio. Msg queda en "Yes" si todo se escribio.
    ''' </summary>
    Private Sub Grabar(ByVal Estado As String, ByVal Mover As Boolean)
        Dim eval As DataRowView = CType(cbeval.SelectedItem, DataRowView)
        Dim Rpta As Object
        Msg = ""
        General.Conexion()
        Dim f1 As New frmload
        f1.Show()
        f1.lbltext.Text = " Guardando Evaluacion..."
        Me.Hide()
        Dim f As Form = Me.MdiParent
        f.Enabled = False

        Dim dbTrans As OleDb.OleDbTransaction = General.dbcon.BeginTransaction()
        Try
            For Each dr As DataRow In dat.Rows
                Rpta = DBNull.Value
                If Trim(dr("Respuesta").ToString) <> "" Then Rpta = CDbl(dr("Respuesta"))
                Sql = "Update " & Tabla & " set Respuesta=?, Estado=? where Cod_Criterio=? and " & Llave
                Comando(Sql, dbTrans, eval, Rpta, Estado, dr("Cod_Criterio")).ExecuteNonQuery()
                Application.DoEvents()
            Next
            If Mover Then
                Sql = "Insert into Rpta_Evaluacion_Criterio (" & Columnas & ") Select " & Columnas & " from Evaluacion_Criterio where " & Llave
                Comando(Sql, dbTrans, eval).ExecuteNonQuery()
                Sql = "Delete * from Evaluacion_Criterio where " & Llave
                Comando(Sql, dbTrans, eval).ExecuteNonQuery()
            End If
            dbTrans.Commit()
            Msg = "Yes"
        Catch ex As OleDb.OleDbException
            dbTrans.Rollback()
            MessageBox.Show("Error general en la base de datos: " & ControlChars.NewLine & ex.Message, "Error Data", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex3 As Exception
            MessageBox.Show("Error: " & ex3.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        General.dbcon.Close()
        f.Enabled = True
        f1.Close()
        Me.Show()
    End Sub

    Private Sub FormatearGrid()
        dgcrit.TableStyles.Clear()
        CGrid.ClearTableStyles(dgcrit)
        Dim ts As DataGridTableStyle = CGrid.GetTableStyle(dat)
        ts.AlternatingBackColor = Color.LightGreen
        ts.BackColor = Color.White
        ts.PreferredRowHeight = 30

        Dim txtcodest As New CGridTextBoxStyle("Cod_Estandar", 60, HorizontalAlignment.Center, True, "Estandar", String.Empty, "")
        txtcodest.TextBox.HideSelection = True
        CGrid.AddColumn(ts, txtcodest)

        Dim txtcodcrit As New CGridTextBoxStyle("Cod_Criterio", 60, HorizontalAlignment.Center, True, "Codigo", String.Empty, "")
        txtcodcrit.TextBox.HideSelection = True
        CGrid.AddColumn(ts, txtcodcrit)

        Dim txtcrit As New CGridMultiLineTextBoxStyle("Criterio", 330, HorizontalAlignment.Left, True, "Criterio", "")
        txtcrit.TextBox.HideSelection = True
        CGrid.AddColumn(ts, txtcrit)

        Dim txtley As New CGridMultiLineTextBoxStyle("Leyenda", 220, HorizontalAlignment.Left, True, "Leyenda", "")
        txtley.TextBox.HideSelection = True
        CGrid.AddColumn(ts, txtley)

        ' La unica columna que se escribe.
        Dim txtrpta As New CGridTextBoxStyle("Respuesta", 80, HorizontalAlignment.Center, False, "Respuesta", String.Empty, "")
        CGrid.AddColumn(ts, txtrpta)

        CGrid.SetGridStyle(dgcrit, dat, ts)
        CGrid.DisableAddNew(dgcrit, Me)
    End Sub

End Class
