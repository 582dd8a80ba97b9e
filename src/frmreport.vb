''' <summary>
''' Generar Resultados de Evaluacion: para una evaluacion 'Finalizada' escribe sus resultados por
''' categoria, macroproceso y estandar, y la deja 'Calculada'.
''' </summary>
Public Class frmreport

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

    Dim Sql, Msg As String

    Private Sub frmreport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Listar()
    End Sub

    Private Sub Form_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Try
            CType(Me.MdiParent, frmPrincipal).Mnu_Eval_Re.Enabled = True
            CType(Me.MdiParent, frmPrincipal).tbbResult.Enabled = True
        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Generacion de Resultados", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Listar()
        Try
            Dim dt As DataTable = DigEval.Evaluaciones("Rpta_Evaluacion_Criterio where Estado='Finalizada'")
            cbeval.DataSource = Nothing
            If dt.Rows.Count > 0 Then
                General.LLenarCombos(cbeval, dt)
                btnGenerar.Enabled = True
            Else
                btnGenerar.Enabled = False
                MessageBox.Show("No Existe Ninguna Evaluación Finalizada", "Generacion de Resultados", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Generacion de Resultados", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnGenerar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerar.Click
        Try
            Generar()
            If Msg = "Yes" Then
                MessageBox.Show("Resultados Generados, la Evaluación quedó Calculada" & ControlChars.NewLine & "Puede verlos en el menu Reportes->Resultados Evaluación", "Generacion de Resultados", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Listar()
            End If
        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Generacion de Resultados", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Una fila por categoria, macroproceso y estandar de la evaluacion elegida: Resultado es la
    ''' suma de sus respuestas, Maximo el numero de sus criterios (cada uno vale un punto a lo mas) y
    ''' Porcentaje Resultado x 100 / Maximo; solo las categorias guardan Maximo. Todo va en una
    ''' transaccion con el paso a 'Calculada'. Msg queda en "Yes" si todo se escribio.
    ''' </summary>
    Private Sub Generar()
        Dim eval As DataRowView = CType(cbeval.SelectedItem, DataRowView)
        Dim ColMax, ValMax As String
        Msg = ""
        General.Conexion()
        Dim f1 As New frmload
        f1.Show()
        f1.lbltext.Text = " Generando Resultados..."
        Me.Hide()
        Dim f As Form = Me.MdiParent
        f.Enabled = False

        Dim dbTrans As OleDb.OleDbTransaction = General.dbcon.BeginTransaction()
        Try
            For Each Grupo As String In New String() {"Categoria", "Macroproceso", "Estandar"}
                ColMax = "" : ValMax = ""
                If Grupo = "Categoria" Then ColMax = ", Maximo" : ValMax = ", Count(Cod_Criterio)"
                Sql = "Insert into Rpta_Evaluacion_" & Grupo & " (Cod_Estable, Tipo_Est, Id_Fase, Ano, Periodo, Cod_" & Grupo & ", " & Grupo & ", Resultado, Porcentaje" & ColMax & ")" & _
                      " Select Cod_Estable, Tipo_Est, Id_fase, Ano, Periodo, Cod_" & Grupo & ", " & Grupo & ", Sum(Respuesta), Sum(Respuesta) * 100 / Count(Cod_Criterio)" & ValMax & _
                      " from Rpta_Evaluacion_Criterio where " & DigEval.Llave & _
                      " group by Cod_Estable, Tipo_Est, Id_fase, Ano, Periodo, Cod_" & Grupo & ", " & Grupo
                DigEval.Comando(Sql, dbTrans, eval).ExecuteNonQuery()
                Application.DoEvents()
            Next
            Sql = "Update Rpta_Evaluacion_Criterio set Estado=? where " & DigEval.Llave
            DigEval.Comando(Sql, dbTrans, eval, "Calculada").ExecuteNonQuery()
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

End Class
