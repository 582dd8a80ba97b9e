' Imports a compressed evaluation results file into the local database. btnObtener unpacks the
' chosen .ERES file and reads its XML into DS. AlmacTab then splits the Evaluacion rows into those
' not yet stored (dten) and those already stored (dtee), comparing five key fields against a
' grouped query of Rpta_Evaluacion_Criterio. The radio buttons choose which set the grid shows and
' which set btnExportar saves. ActualEVal opens one transaction and calls InsertNuevo, UpExist or
' both, and these copy or update rows from the file's Categorias, Macroprocesos, Estandares and
' Criterios tables. Keys pass between methods through the shared General fields, and btnObtener
' must run before any save because it fills DS and the split tables.
Imports System.ComponentModel
Imports System.IO
Imports System.Data.OleDb
Imports System.Threading.Thread

Imports Acreditacion.KnowDotNet.KDNUtil
Imports Acreditacion.KnowDotNet.KDNGrid
''' <summary>
''' Windows form whose fields carry the loaded file and the tables derived from it from the load to
''' the save; the handlers below read or rebuild that shared state.
''' </summary>
Public Class EvalRecib

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region " Variables "
    Private Sql As String
    ''' <summary>
    ''' Receives the XML read from the unpacked file. Its Evaluacion, Categorias, Macroprocesos,
    ''' Estandares and Criterios tables are looked up by name, and btnObtener resets it before each
    ''' load.
    ''' </summary>
    Private DS As New System.Data.DataSet
    ''' <summary>
    ''' dte holds the evaluation groups already stored, and dten and dtee hold the file's
    ''' evaluations that are new or already present. dtc, dtm, dtes and dtec are snapshots of the
    ''' four answer tables, which ActualEVal takes before it opens its transaction.
    ''' </summary>
    Private dte, dten, dtee, dtc, dtm, dtes, dtec As New DataTable
    ''' <summary>
    ''' Flag set by ActualEVal and read by btnExportar_Click right after the call.
    ''' </summary>
    Private MSG As String = ""
    Private zUtil As New ZipUtil

#End Region
   
   
    Private Sub Max_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged

    End Sub

    Private Sub Form_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Try
            ' Re-enables the menu entry on the MDI parent when this form closes. Any failure here,
            ' such as a parent that is not a frmPrincipal, is reported in a message box and not
            ' thrown.
            CType(Me.MdiParent, frmPrincipal).Mnu_Con_Re.Enabled = True
        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Recepcion de Resultados de Evaluaciones", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub rbTodo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbTodo.CheckedChanged
        Try
            ' Shows every evaluation from the file, bound straight to DS's table. No row count is
            ' checked because btnObtener only makes GB visible after it finds rows in Evaluacion.
            If rbTodo.Checked Then
                dgrepor.DataSource = DS.Tables("Evaluacion")
                btnExportar.Enabled = True
                FormatearGrid()
            End If
        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Recepcion de Resultados de Evaluaciones", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub rbNuevo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbNuevo.CheckedChanged
        Try
            If rbNuevo.Checked Then
                ' An empty new set clears the grid and disables saving, so this option cannot send
                ' an empty set to ActualEVal.
                If dten.Rows.Count > 0 Then
                    dgrepor.DataSource = dten
                    btnExportar.Enabled = True
                    FormatearGrid()
                Else
                    MessageBox.Show("No Existe Ninguna Evaluaciòn Nueva Para Recepcionar en el archivo", "Recepcion de Resultados de Evaluaciones", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    btnExportar.Enabled = False
                    dgrepor.DataSource = Nothing
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Recepcion de Resultados de Evaluaciones", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub rbExiste_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbExiste.CheckedChanged
        Try
            If rbExiste.Checked Then
                ' Mirrors rbNuevo, but for the evaluations that already exist in the database.
                If dtee.Rows.Count > 0 Then
                    dgrepor.DataSource = dtee
                    btnExportar.Enabled = True
                    FormatearGrid()
                Else
                    MessageBox.Show("No Existe Ninguna Evaluaciòn Existente Para Recepcionar en el archivo", "Recepcion de Resultados de Evaluaciones", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    btnExportar.Enabled = False
                    dgrepor.DataSource = Nothing
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Recepcion de Resultados de Evaluaciones", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
  
    ''' <summary>
    ''' Saves the selected set. The loading form replaces this one and the MDI parent is disabled,
    ''' because ActualEVal pumps messages through Application.DoEvents and the user could otherwise
    ''' start another action during the transaction.
    ''' </summary>
    Private Sub btnExportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportar.Click
        Dim f As Form
        Dim frml As frmload
        Try
            frml = New frmload
            frml.Show()
            Me.Hide()

            ' f starts as a throwaway form so the Finally has something to re-enable when the user
            ' answers No and the parent was never disabled.
            f = New Form

            ' Both of these choices touch stored evaluations, so the user must first confirm
            ' overwriting them. Answering No skips the save entirely.
            If rbTodo.Checked Or rbExiste.Checked Then
                Dim di As DialogResult = MessageBox.Show("Esta tratando de recibir evaluaciones que ya existen" & vbCrLf & "Desea Actualizar o No las evaluaciones", "Recepcion de Resultados de Evaluaciones", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                If di = DialogResult.Yes Then
                    frml.lbltext.Text = "Guardando Evaluaciones..."
                    f = Me.MdiParent
                    f.Enabled = False
                    ' Lets the loading form paint its new text before the long synchronous save
                    ' starts.
                    Application.DoEvents()
                    Call ActualEVal()
                    ' MSG is "Yes" only when a non-empty set was processed without an exception. A
                    ' failed save has already shown its own error box, so nothing more is shown
                    ' here.
                    If MSG = "Yes" Then
                        MessageBox.Show("Ya se recibio las evaluaciones", "Recepcion de Resultados de Evaluaciones", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                End If
            Else
                frml.lbltext.Text = "Guardando Evaluaciones..."
                f = Me.MdiParent
                f.Enabled = False
                Application.DoEvents()
                Call ActualEVal()
                If MSG = "Yes" Then
                    MessageBox.Show("Ya se recibio las evaluaciones", "Recepcion de Resultados de Evaluaciones", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
               
            End If

        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Recepcion de Resultados de Evaluaciones", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs after a success, a refusal or an error alike, so this form comes back and the
            ' parent is enabled again.
            Me.Show()
            f.Enabled = True
            frml.Close()
        End Try
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Close()
    End Sub

    ''' <summary>
    ''' Loads a results file. It unpacks the archive, reads its XML into DS and deletes the
    ''' extracted copy. It then classifies the evaluations with AlmacTab and shows the new ones.
    ''' </summary>
    Private Sub btnObtener_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnObtener.Click
        Dim f As Form
        Dim frml As frmload
        Try
            frml = New frmload
            f = New Form
            frml.Show()
            Me.Hide()
            With OFD
                .DefaultExt = "*.ERES"
                .Filter = "Evaluaciones |*.ERES"
            End With
            ' Cancelling the dialog skips all loading, and the Finally only restores the form.
            If OFD.ShowDialog() = DialogResult.OK And OFD.FileName.Length > 0 And File.Exists(OFD.FileName) Then
                ' Reset drops the tables of any file loaded earlier, so reading a second file does
                ' not mix rows from both.
                DS.Reset()
                frml.lbltext.Text = "Recuperando Evaluaciones..."
                f = Me.MdiParent
                f.Enabled = False
                Me.Cursor = Cursors.WaitCursor
                ' The wait cursor covers only the extraction; the Finally restores it if
                ' Descomprimir throws.
                zUtil.Descomprimir("", OFD.FileName, False, False)
                Me.Cursor = Cursors.Default
                ' The extracted XML is expected beside the archive under the same name minus its
                ' five-character .ERES suffix, so datos.ERES yields datos. That path is deleted
                ' right after reading, so only DS keeps the data.
                Call XXReadXml(DS, OFD.FileName.Substring(0, Len(OFD.FileName) - 5))
                System.IO.File.Delete(OFD.FileName.Substring(0, Len(OFD.FileName) - 5))


                ' A file whose XML has no Evaluacion table makes this line throw, and the Catch
                ' below reports it.
                If DS.Tables("Evaluacion").Rows.Count > 0 Then
                    txtFilename.Text = OFD.FileName
                    ' AlmacTab must run before the radio button change below, because that handler
                    ' binds dten and checks its row count.
                    Call AlmacTab()
                    GB.Visible = True
                    ' Checking this raises rbNuevo_CheckedChanged, which binds the grid. The event
                    ' fires only when the value changes, so a second file clears it first.
                    rbNuevo.Checked = False
                    rbNuevo.Checked = True
                Else
                    MessageBox.Show("No Existe Ninguna Evaluaciòn Para Recepcionar en el archivo", "Recepcion de Resultados de Evaluaciones", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    GB.Visible = False
                    btnExportar.Enabled = False
                End If

            End If
        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Recepcion de Resultados de Evaluaciones", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
            Me.Show()
            f.Enabled = True
            frml.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Builds a table style for whatever table is currently bound, so callers must set
    ''' dgrepor.DataSource before calling.
    ''' </summary>
    Private Sub FormatearGrid()
        dgrepor.TableStyles.Clear()
        Dim dt As DataTable
        Dim dts As DataTableStyle
      
        CGrid.ClearTableStyles(dgrepor)
        ' The DataSource must already be a DataTable; rbTodo, rbNuevo and rbExiste each set it
        ' just before the call.
        dt = CType(dgrepor.DataSource, DataTable)
        dts = CGrid.GetTableStyle(dt)
        dts.AlternatingBackColor = Color.LightGreen
        dts.BackColor = Color.White
        dts.PreferredRowHeight = 30
        ' Each style names a column of the bound table, so DS's Evaluacion, dten and dtee all need
        ' these column names for the grid to show them.
        Dim tbCod_Estable As New CGridTextBoxStyle("Cod_Estable", 70, HorizontalAlignment.Center, True, "Codigo", String.Empty, "")
        With tbCod_Estable
            .TextBox.HideSelection = True
            ' The establishment code keeps its column style but its text box editor is hidden;
            ' Id_Fase below gets the same treatment.
            .TextBox.Visible = False
        End With
        CGrid.AddColumn(dts, tbCod_Estable)

        Dim tbDes_est As New CGridTextBoxStyle("Des_Est", 150, HorizontalAlignment.Left, True, "Establecimiento", String.Empty, "")
        With tbDes_est
            .TextBox.HideSelection = True
        End With
        CGrid.AddColumn(dts, tbDes_est)

        Dim tbTipo_Est As New CGridTextBoxStyle("Tipo_Est", 50, HorizontalAlignment.Center, True, "Tipo", String.Empty, "")
        With tbTipo_Est
            .TextBox.HideSelection = True
        End With
        CGrid.AddColumn(dts, tbTipo_Est)

        Dim tbId_Fase As New CGridTextBoxStyle("Id_Fase", 50, HorizontalAlignment.Center, True, "Codigo", String.Empty, "")
        With tbId_Fase
            .TextBox.Visible = False
        End With
        CGrid.AddColumn(dts, tbId_Fase)

        Dim tbtFase As New CGridTextBoxStyle("Fase", 100, HorizontalAlignment.Center, True, "Fase", String.Empty, "")
        With tbtFase
            .TextBox.HideSelection = True
        End With
        CGrid.AddColumn(dts, tbtFase)

        Dim tbAno As New CGridTextBoxStyle("Ano", 40, HorizontalAlignment.Center, True, "Año", String.Empty, "")
        With tbAno
            .TextBox.HideSelection = True
        End With
        CGrid.AddColumn(dts, tbAno)

        Dim tbPeriodo As New CGridTextBoxStyle("Periodo", 50, HorizontalAlignment.Center, True, "Periodo", String.Empty, "")
        With tbPeriodo
            .TextBox.HideSelection = True
        End With
        CGrid.AddColumn(dts, tbPeriodo)

        Dim tbFechaInic As New CGridTextBoxStyle("FechaInic", 70, HorizontalAlignment.Center, True, "Fecha Inicio", String.Empty, "")
        With tbFechaInic
            .TextBox.HideSelection = True
        End With
        CGrid.AddColumn(dts, tbFechaInic)

        Dim tbFechaFin As New CGridTextBoxStyle("FechaFin", 70, HorizontalAlignment.Center, True, "Fecha Final", String.Empty, "")
        With tbFechaFin
            .TextBox.HideSelection = True
        End With
        CGrid.AddColumn(dts, tbFechaFin)

        Dim tbDirector As New CGridTextBoxStyle("Director", 120, HorizontalAlignment.Left, True, "Evaluador Lider", String.Empty, "")
        With tbDirector
            .TextBox.HideSelection = True
        End With
        CGrid.AddColumn(dts, tbDirector)

        Dim tbElaboro As New CGridTextBoxStyle("Elaboro", 120, HorizontalAlignment.Left, True, "Elaboracion de Reportes", String.Empty, "")
        With tbElaboro
            .TextBox.HideSelection = True
        End With
        CGrid.AddColumn(dts, tbElaboro)

        ' The style is applied only after all eleven column styles have been added to dts.
        CGrid.SetGridStyle(dgrepor, dt, dts)
        CGrid.DisableAddNew(dgrepor, Me)
    End Sub
    ''' <summary>
    ''' Splits the file's evaluations into new and existing. dte gets one row per distinct
    ''' evaluation header stored in Rpta_Evaluacion_Criterio. Each Evaluacion row is compared with
    ''' every dte row on Cod_Estable, Tipo_Est, Ano, Periodo and id_fase, then goes to dtee on the
    ''' first match or to dten otherwise. For example, a file with three evaluations, one of whose
    ''' five keys match a stored group, gives dtee one row and dten two.
    ''' </summary>
    Private Sub AlmacTab()
        ' Estado and Enviado are also grouping columns, so one evaluation stored with two
        ' different Estado values yields two dte rows. The match below checks only the five keys,
        ' so either of those rows counts.
        Sql = "SELECT  Cod_Estable, Des_Est, Tipo_Est, id_Fase ,Fase,Ano, Periodo, FechaInic, FechaFin, Director,Elaboro,Estado,Enviado "
        Sql = Sql & "FROM Rpta_Evaluacion_Criterio  "
        Sql = Sql & "group by  Cod_Estable, Des_Est, Tipo_Est, id_Fase ,Fase,Ano, Periodo, FechaInic, FechaFin,Director,Elaboro,Estado,Enviado "

        dte = General.Consulta(Sql)
        ' The same query with an extra HAVING filter gives dten and dtee the same column layout as
        ' dte; a Selec column is then added to each as the fourteenth column.
        Sql = Sql & "Having Cod_Estable='' "
        Debug.Write(vbCr & Sql)
        dten = General.Consulta(Sql)
        dten.Columns.Add("Selec")
        dtee = General.Consulta(Sql)
        dtee.Columns.Add("Selec")
        Dim dato As Boolean = False
        Dim Est As String
        Dim ano As Integer
        Dim periodo As Integer
        Dim Ffase As String
        Dim Tipo_Est As String
        For Each fila As DataRow In DS.Tables("Evaluacion").Rows
            ' The keys go into the shared General fields, which InsertNuevo and UpExist also
            ' overwrite, so they hold meaning only for the row currently being compared.
            General.Cod_est = fila.Item("Cod_Estable")
            General.Tipo_Ests = fila.Item("Tipo_Est")
            General.ano = fila.Item("Ano")
            General.perio = fila.Item("Periodo")
            General.Fse = fila.Item("id_fase")
            For Each f As DataRow In dte.Rows
                Est = f.Item("Cod_Estable")
                Tipo_Est = f.Item("Tipo_Est")
                ' ano and periodo are Integer, so a null or non-numeric Ano or Periodo in a stored
                ' row throws, and btnObtener's Catch reports it.
                ano = f.Item("Ano")
                periodo = f.Item("Periodo")
                Ffase = f.Item("id_fase")
                If General.Cod_est = Est And General.Tipo_Ests = Tipo_Est And General.ano = ano And General.perio = periodo And General.Fse = Ffase Then
                    dato = True
                    Exit For
                End If
            Next
            If dato Then
                ' ItemArray fills the target columns by position, so the file's Evaluacion table
                ' must list its values in the order of the query's columns.
                dtee.Rows.Add(fila.ItemArray)
            Else
                dten.Rows.Add(fila.ItemArray)
            End If
            ' Reset for the next file row; without this, every row after the first match would
            ' also land in dtee.
            dato = False
        Next
    End Sub

    ''' <summary>
    ''' Saves the rows selected by the radio buttons. MSG becomes "Yes" once a non-empty set has
    ''' been processed, and goes back to "" when the transaction fails; the caller uses it to
    ''' decide whether to show the confirmation.
    ''' </summary>
    Private Sub ActualEVal()
        ' The four snapshots are read before the transaction and before any insert, so UpExist
        ' walks only rows stored before this save. When rbTodo runs both methods, the rows
        ' InsertNuevo just wrote are not updated again.
        dtc = General.Consulta("Select * from Rpta_Evaluacion_Categoria ")
        dtm = General.Consulta("Select * from Rpta_Evaluacion_Macroproceso ")
        dtes = General.Consulta("Select * from Rpta_Evaluacion_Estandar ")
        dtec = General.Consulta("Select * from Rpta_Evaluacion_Criterio ")

        ' The transaction belongs to General.dbcon. The commands in InsertNuevo and UpExist are
        ' built on dbcon and attached to myTrans, so a rollback undoes all of them together.
        General.Conexion()
        Dim myTrans As OleDbTransaction
        myTrans = General.dbcon.BeginTransaction
        ' Passed ByRef and replaced by a new command for each statement; this method never reads
        ' it.
        Dim com As OleDbCommand
        MSG = ""
        Try
            ' rbTodo inserts the new set and then updates the existing one in the same
            ' transaction, while rbNuevo and rbExiste each do only their half. An empty set is
            ' skipped and leaves MSG empty.
            If rbTodo.Checked Then
                If dten.Rows.Count > 0 Then
                    Call InsertNuevo(com, myTrans)
                    MSG = "Yes"
                End If
                If dtee.Rows.Count > 0 Then
                    Call UpExist(com, myTrans)
                    MSG = "Yes"
                End If

            Else
                If rbNuevo.Checked Then
                    If dten.Rows.Count > 0 Then
                        Call InsertNuevo(com, myTrans)
                        MSG = "Yes"
                    End If
                ElseIf rbExiste.Checked Then
                    If dtee.Rows.Count > 0 Then
                        Call UpExist(com, myTrans)
                        MSG = "Yes"
                    End If
                End If
            End If

            Debug.Write(Sql)
            ' Reached only when every statement ran without an exception.
            myTrans.Commit()
        Catch ex As OleDb.OleDbException
            myTrans.Rollback()
            ' Nothing was saved, so the caller shows no confirmation.
            MSG = ""
            MessageBox.Show("Error general en la base de datos: " & vbCrLf & ex.Message, "Error Data", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As DBConcurrencyException
            myTrans.Rollback()
            MSG = ""
            MessageBox.Show("Lo siento, los datos fueron actualizados por otro usuario: " & vbCrLf & ex.Message, "Error Concurrencia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            MSG = ""
            MessageBox.Show("Error: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' No Catch rethrows, so the connection is closed after a commit and after each handled
        ' error.
        General.dbcon.Close()

    End Sub

    ''' <summary>
    ''' Inserts all detail rows of each new evaluation. For each dten row, the five keys go into
    ''' General. The code then scans all of Categorias, Macroprocesos, Estandares and Criterios and
    ''' inserts each row with the same keys into the matching Rpta_Evaluacion table. The work grows
    ''' as new evaluations times all detail rows, and an evaluation whose keys appear in no detail
    ''' table inserts nothing.
    ''' </summary>
    Private Sub InsertNuevo(ByRef com As OleDbCommand, ByRef myTrans As OleDbTransaction)
        Dim Est, Tipo_Est, Ffase As String
        Dim ano, periodo As Integer
        For Each fila As DataRow In dten.Rows
            General.Cod_est = fila.Item("Cod_Estable")
            General.Tipo_Ests = fila.Item("Tipo_Est")
            General.ano = fila.Item("Ano")
            General.perio = fila.Item("Periodo")
            General.Fse = fila.Item("id_fase")
            For Each f As DataRow In DS.Tables("Categorias").Rows
                With f
                    Est = .Item("Cod_Estable")
                    Tipo_Est = .Item("Tipo_Est")
                    ano = .Item("Ano")
                    periodo = .Item("Periodo")
                    Ffase = .Item("id_fase")
                    If General.Cod_est = Est And General.Tipo_Ests = Tipo_Est And General.ano = ano And General.perio = periodo And General.Fse = Ffase Then
                        Sql = "Insert into Rpta_Evaluacion_Categoria "
                        ' There is no column list, so the ten values map by position onto the
                        ' table's columns. OleDb binds ? markers in order and ignores the
                        ' parameter names, so the AddWithValue order below must follow the table
                        ' definition.
                        Sql = Sql & "Values(?,?,?,?,?,?,?,?,?,?)"
                        Debug.Write(Sql)
                        com = New OleDbCommand(Sql, dbcon)
                        com.Transaction = myTrans
                        com.Parameters.AddWithValue("@Cod_Estable", Est)
                        com.Parameters.AddWithValue("@Tipo_Est", Tipo_Est)
                        com.Parameters.AddWithValue("@Id_Fase", Ffase)
                        com.Parameters.AddWithValue("@Ano", ano)
                        com.Parameters.AddWithValue("@Periodo", periodo)
                        com.Parameters.AddWithValue("@Cod_Categoria", .Item("Cod_Categoria"))
                        com.Parameters.AddWithValue("@Categoria", .Item("Categoria"))
                        com.Parameters.AddWithValue("@Resultado", .Item("Resultado"))
                        com.Parameters.AddWithValue("@Porcentaje", .Item("Porcentaje"))
                        com.Parameters.AddWithValue("@Maximo", .Item("Maximo"))
                        com.ExecuteNonQuery()
                    End If
                End With
                ' Pumps messages between rows so the loading form keeps painting during the
                ' synchronous inserts, while the caller keeps the MDI parent disabled.
                Application.DoEvents()
            Next

            For Each f As DataRow In DS.Tables("Macroprocesos").Rows
                With f
                    Est = .Item("Cod_Estable")
                    Tipo_Est = .Item("Tipo_Est")
                    ano = .Item("Ano")
                    periodo = .Item("Periodo")
                    Ffase = .Item("id_fase")
                    If General.Cod_est = Est And General.Tipo_Ests = Tipo_Est And General.ano = ano And General.perio = periodo And General.Fse = Ffase Then
                        Sql = "Insert into Rpta_Evaluacion_Macroproceso "
                        ' Nine positional values: the same layout as the category insert, with
                        ' Cod_Macroproceso and Macroproceso and no Maximo.
                        Sql = Sql & "Values(?,?,?,?,?,?,?,?,?)"
                        Debug.Write(Sql)
                        com = New OleDbCommand(Sql, dbcon)
                        com.Transaction = myTrans
                        com.Parameters.AddWithValue("@Cod_Estable", Est)
                        com.Parameters.AddWithValue("@Tipo_Est", Tipo_Est)
                        com.Parameters.AddWithValue("@Id_Fase", Ffase)
                        com.Parameters.AddWithValue("@Ano", ano)
                        com.Parameters.AddWithValue("@Periodo", periodo)
                        com.Parameters.AddWithValue("@Cod_Macroproceso", .Item("Cod_Macroproceso"))
                        com.Parameters.AddWithValue("@Macroproceso", .Item("Macroproceso"))
                        com.Parameters.AddWithValue("@Resultado", .Item("Resultado"))
                        com.Parameters.AddWithValue("@Porcentaje", .Item("Porcentaje"))
                        com.ExecuteNonQuery()
                        Application.DoEvents()
                    End If
                End With
                Application.DoEvents()
            Next
            For Each f As DataRow In DS.Tables("Estandares").Rows
                With f
                    Est = .Item("Cod_Estable")
                    Tipo_Est = .Item("Tipo_Est")
                    ano = .Item("Ano")
                    periodo = .Item("Periodo")
                    Ffase = .Item("id_fase")
                    If General.Cod_est = Est And General.Tipo_Ests = Tipo_Est And General.ano = ano And General.perio = periodo And General.Fse = Ffase Then
                        Sql = "Insert into Rpta_Evaluacion_Estandar "
                        ' Same nine-value positional layout as the macroprocess insert, keyed by
                        ' Cod_Estandar.
                        Sql = Sql & "Values(?,?,?,?,?,?,?,?,?)"
                        Debug.Write(Sql)
                        com = New OleDbCommand(Sql, dbcon)
                        com.Transaction = myTrans
                        com.Parameters.AddWithValue("@Cod_Estable", Est)
                        com.Parameters.AddWithValue("@Tipo_Est", Tipo_Est)
                        com.Parameters.AddWithValue("@Id_Fase", Ffase)
                        com.Parameters.AddWithValue("@Ano", ano)
                        com.Parameters.AddWithValue("@Periodo", periodo)
                        com.Parameters.AddWithValue("@Cod_Estandar", .Item("Cod_Estandar"))
                        com.Parameters.AddWithValue("@Estandar", .Item("Estandar"))
                        com.Parameters.AddWithValue("@Resultado", .Item("Resultado"))
                        com.Parameters.AddWithValue("@Porcentaje", .Item("Porcentaje"))
                        com.ExecuteNonQuery()
                        Application.DoEvents()
                    End If
                End With
                Application.DoEvents()
            Next

            For Each f As DataRow In DS.Tables("Criterios").Rows
                With f
                    Dim fechas As Date
                    Est = .Item("Cod_Estable")
                    Tipo_Est = .Item("Tipo_Est")
                    ano = .Item("Ano")
                    periodo = .Item("Periodo")
                    Ffase = .Item("id_fase")
                    If General.Cod_est = Est And General.Tipo_Ests = Tipo_Est And General.ano = ano And General.perio = periodo And General.Fse = Ffase Then
                        ' This insert names its 40 columns. Estado is fixed to the literal
                        ' 'Recibida' and the other 39 come from ? markers, so the 39 AddWithValue
                        ' calls below must follow this column list exactly, skipping Estado.
                        Sql = "Insert into Rpta_Evaluacion_Criterio(datesave, FechaInic, FechaFin, Cod_Estable, Des_Est, Tipo_Est, Des_TEst, Id_fase, Fase, Ano, Periodo, Director, Elaboro,"
                        Sql = Sql & "Estado, Enviado, Recibido,"
                        Sql = Sql & "Cod_Criterio, Criterio, Leyenda, Respuesta, Cod_Categoria, Categoria, Cod_Macroproceso, Macroproceso, Cod_Estandar, Estandar, "
                        Sql = Sql & "Id_Tipo_Inst, Institucion, Id_Disa, Des_Disa, Id_Red, Des_Red, Id_MRed, Des_MRed, Id_Dpto, Nom_Dpto, Id_Prov, Nom_Prov, Id_Dist, Nom_Dist) "
                        Sql = Sql & "Values(?,?,?,?,?,?,?,?,?,?,?"
                        Sql = Sql & ",?,?,'Recibida',?,?"
                        Sql = Sql & ",?,?,?,?,?,?"
                        Sql = Sql & ",?,?,?,?,"
                        Sql = Sql & "?,?,?,?"
                        Sql = Sql & ",?,?,?,?,?"
                        Sql = Sql & ",?,?,?,?,?)"
                        Debug.Write(Sql)
                        com = New OleDbCommand(Sql, dbcon)
                        com.Transaction = myTrans
                        com.Parameters.AddWithValue("@datesave", .Item("datesave"))
                        com.Parameters.AddWithValue("@FechaInic", .Item("FechaInic"))
                        com.Parameters.AddWithValue("@FechaFin", .Item("FechaFin"))
                        com.Parameters.AddWithValue("@Cod_Estable", Est)
                        com.Parameters.AddWithValue("@Des_Est", .Item("Des_Est"))
                        com.Parameters.AddWithValue("@Tipo_Est", Tipo_Est)
                        com.Parameters.AddWithValue("@Des_TEst", .Item("Des_TEst"))
                        ' General.Fse equals Ffase at this point because the If above required it.
                        com.Parameters.AddWithValue("@Id_fase", General.Fse)
                        com.Parameters.AddWithValue("@Fase", .Item("Fase"))
                        com.Parameters.AddWithValue("@Ano", ano)
                        com.Parameters.AddWithValue("@Periodo", periodo)
                        com.Parameters.AddWithValue("@Director", .Item("Director"))
                        com.Parameters.AddWithValue("@Elaboro", .Item("Elaboro"))
                        com.Parameters.AddWithValue("@Enviado", .Item("Enviado"))
                        ' Recibido gets today's date as short date text, whose format follows the
                        ' current culture, rather than a Date value.
                        fechas = Now
                        com.Parameters.AddWithValue("@Recibido", fechas.ToShortDateString)
                        com.Parameters.AddWithValue("@Cod_Criterio", .Item("Cod_Criterio"))
                        com.Parameters.AddWithValue("@Criterio", .Item("Criterio"))
                        com.Parameters.AddWithValue("@Leyenda", .Item("Leyenda"))
                        com.Parameters.AddWithValue("@Respuesta", .Item("Respuesta"))
                        com.Parameters.AddWithValue("@Cod_Categoria", .Item("Cod_Categoria"))
                        com.Parameters.AddWithValue("@Categoria", .Item("Categoria"))
                        com.Parameters.AddWithValue("@Cod_Macroproceso", .Item("Cod_Macroproceso"))
                        com.Parameters.AddWithValue("@Macroproceso", .Item("Macroproceso"))
                        com.Parameters.AddWithValue("@Cod_Estandar", .Item("Cod_Estandar"))
                        com.Parameters.AddWithValue("@Estandar", .Item("Estandar"))
                        com.Parameters.AddWithValue("@Id_Tipo_Inst", .Item("Id_Tipo_Inst"))
                        com.Parameters.AddWithValue("@Institucion", .Item("Institucion"))
                        com.Parameters.AddWithValue("@Id_Disa", .Item("Id_Disa"))
                        com.Parameters.AddWithValue("@Des_Disa", .Item("Des_Disa"))
                        com.Parameters.AddWithValue("@Id_Red", .Item("Id_Red"))
                        com.Parameters.AddWithValue("@Des_Red", .Item("Des_Red"))
                        com.Parameters.AddWithValue("@Id_MRed", .Item("Id_MRed"))
                        com.Parameters.AddWithValue("@Des_MRed", .Item("Des_MRed"))
                        com.Parameters.AddWithValue("@Id_Dpto", .Item("Id_Dpto"))
                        com.Parameters.AddWithValue("@Nom_Dpto", .Item("Nom_Dpto"))
                        com.Parameters.AddWithValue("@Id_Prov", .Item("Id_Prov"))
                        com.Parameters.AddWithValue("@Nom_Prov", .Item("Nom_Prov"))
                        com.Parameters.AddWithValue("@Id_Dist", .Item("Id_Dist"))
                        com.Parameters.AddWithValue("@Nom_Dist", .Item("Nom_Dist"))
                        com.ExecuteNonQuery()
                        Application.DoEvents()
                    End If
                End With
                Application.DoEvents()
            Next
            Application.DoEvents()
        Next
    End Sub
    ''' <summary>
    ''' Updates stored detail rows from the file. Unlike InsertNuevo it does not loop over dtee. It
    ''' walks every row of the snapshots dtc, dtm, dtes and dtec, and looks in the matching DS table
    ''' for a row with the same five keys and detail code, so any stored evaluation present in the
    ''' file is refreshed. Category rows get Resultado, Porcentaje and Maximo; macroprocess and
    ''' standard rows get Resultado and Porcentaje; criteria rows get Respuesta and Recibido.
    ''' </summary>
    Private Sub UpExist(ByRef com As OleDbCommand, ByRef myTrans As OleDbTransaction)
        Dim Est, Tipo_Est, Ffase, Est2 As String
        Dim ano, periodo As Integer
        Dim Tipo_Est2 As String
        Dim fi, Cod2 As String
        Dim c, c1 As String
        For Each row As DataRow In dtc.Rows
            With row
                General.Cod_est = .Item("Cod_Estable")
                General.Tipo_Ests = .Item("Tipo_Est")
                General.ano = .Item("Ano")
                General.perio = .Item("Periodo")
                General.Fse = .Item("id_fase")
                ' c is the stored row's category code. Together with the five keys in General it
                ' identifies one stored row, and the same six values form the WHERE clause.
                c = .Item("Cod_Categoria")
            End With
            For Each fil As DataRow In DS.Tables("Categorias").Rows
                With fil
                    Est2 = .Item("Cod_Estable")
                    Tipo_Est2 = .Item("Tipo_Est")
                    ano = .Item("Ano")
                    periodo = .Item("Periodo")
                    fi = .Item("id_fase")
                    Cod2 = .Item("Cod_Categoria")
                    If General.Cod_est = Est2 And General.Tipo_Ests = Tipo_Est2 And General.ano = ano And General.perio = periodo And General.Fse = fi And c = Cod2 Then
                        Sql = "UPDATE Rpta_Evaluacion_Categoria SET Resultado =?,Porcentaje =?,Maximo=?"
                        ' Marker order is the three SET values first, then the six WHERE values,
                        ' matching the AddWithValue order below.
                        Sql = Sql & " WHERE Cod_Estable=? AND Tipo_Est=? AND id_fase=? AND Ano=? And Periodo =?"
                        Sql = Sql & " And Cod_Categoria =?"
                        Debug.Write(vbCr & Sql)
                        com = New OleDbCommand(Sql, dbcon)
                        com.Transaction = myTrans
                        com.Parameters.AddWithValue("@Resultado", .Item("Resultado"))
                        com.Parameters.AddWithValue("@Porcentaje", .Item("Porcentaje"))
                        com.Parameters.AddWithValue("@Maximo", .Item("Maximo"))
                        com.Parameters.AddWithValue("@Cod_Estable", General.Cod_est)
                        com.Parameters.AddWithValue("@Tipo_Est", General.Tipo_Ests)
                        com.Parameters.AddWithValue("@id_fase", General.Fse)
                        com.Parameters.AddWithValue("@Ano", General.ano)
                        com.Parameters.AddWithValue("@Periodo", General.perio)
                        com.Parameters.AddWithValue("@Cod_Categoria", c)
                        com.ExecuteNonQuery()
                        Application.DoEvents()
                        ' Stops at the first matching file row, so any later duplicate in the file
                        ' is ignored for this stored row.
                        Exit For
                    End If
                End With

            Next
        Next
        ' Same matching as the category loop, keyed by Cod_Macroproceso and writing two values
        ' instead of three.
        For Each row As DataRow In dtm.Rows
            With row
                General.Cod_est = .Item("Cod_Estable")
                General.Tipo_Ests = .Item("Tipo_Est")
                General.ano = .Item("Ano")
                General.perio = .Item("Periodo")
                General.Fse = .Item("id_fase")
                c = .Item("Cod_Macroproceso")
            End With
            For Each fil As DataRow In DS.Tables("Macroprocesos").Rows
                With fil
                    Est2 = .Item("Cod_Estable")
                    Tipo_Est2 = .Item("Tipo_Est")
                    ano = .Item("Ano")
                    periodo = .Item("Periodo")
                    fi = .Item("id_fase")
                    Cod2 = .Item("Cod_Macroproceso")
                    If General.Cod_est = Est2 And General.Tipo_Ests = Tipo_Est2 And General.ano = ano And General.perio = periodo And General.Fse = fi And c = Cod2 Then
                        Sql = "UPDATE Rpta_Evaluacion_Macroproceso SET Resultado =?,Porcentaje =?"
                        Sql = Sql & " WHERE Cod_Estable=? AND Tipo_Est=? AND id_fase=? AND Ano=? And Periodo =?"
                        Sql = Sql & " And Cod_Macroproceso =?"
                        Debug.Write(vbCr & Sql)
                        com = New OleDbCommand(Sql, dbcon)
                        com.Transaction = myTrans
                        com.Parameters.AddWithValue("@Resultado", .Item("Resultado"))
                        com.Parameters.AddWithValue("@Porcentaje", .Item("Porcentaje"))
                        com.Parameters.AddWithValue("@Cod_Estable", General.Cod_est)
                        com.Parameters.AddWithValue("@Tipo_Est", General.Tipo_Ests)
                        com.Parameters.AddWithValue("@id_fase", General.Fse)
                        com.Parameters.AddWithValue("@Ano", General.ano)
                        com.Parameters.AddWithValue("@Periodo", General.perio)
                        com.Parameters.AddWithValue("@Cod_Macroproceso", c)
                        com.ExecuteNonQuery()
                        Application.DoEvents()
                        Exit For
                    End If
                End With
            Next
        Next
        ' Same pattern for standards, keyed by Cod_Estandar.
        For Each row As DataRow In dtes.Rows
            With row
                General.Cod_est = .Item("Cod_Estable")
                General.Tipo_Ests = .Item("Tipo_Est")
                General.ano = .Item("Ano")
                General.perio = .Item("Periodo")
                General.Fse = .Item("id_fase")
                c = .Item("Cod_Estandar")
            End With
            For Each fil As DataRow In DS.Tables("Estandares").Rows
                With fil
                    Est2 = .Item("Cod_Estable")
                    Tipo_Est2 = .Item("Tipo_Est")
                    ano = .Item("Ano")
                    periodo = .Item("Periodo")
                    fi = .Item("id_fase")
                    Cod2 = .Item("Cod_Estandar")
                    If General.Cod_est = Est2 And General.Tipo_Ests = Tipo_Est2 And General.ano = ano And General.perio = periodo And General.Fse = fi And c = Cod2 Then
                        Sql = "UPDATE Rpta_Evaluacion_Estandar SET Resultado =?,Porcentaje =?"
                        Sql = Sql & " WHERE Cod_Estable=? AND Tipo_Est=? AND id_fase=? AND Ano=? And Periodo =?"
                        Sql = Sql & " And Cod_Estandar =?"
                        Debug.Write(vbCr & Sql)
                        com = New OleDbCommand(Sql, dbcon)
                        com.Transaction = myTrans
                        com.Parameters.AddWithValue("@Resultado", .Item("Resultado"))
                        com.Parameters.AddWithValue("@Porcentaje", .Item("Porcentaje"))
                        com.Parameters.AddWithValue("@Cod_Estable", General.Cod_est)
                        com.Parameters.AddWithValue("@Tipo_Est", General.Tipo_Ests)
                        com.Parameters.AddWithValue("@id_fase", General.Fse)
                        com.Parameters.AddWithValue("@Ano", General.ano)
                        com.Parameters.AddWithValue("@Periodo", General.perio)
                        com.Parameters.AddWithValue("@Cod_Estandar", c)
                        com.ExecuteNonQuery()
                        Application.DoEvents()
                        Exit For
                    End If
                End With
            Next
        Next
        ' Criteria rows are matched on the five keys plus Cod_Criterio, taken from the file row as
        ' c1.
        For Each row As DataRow In dtec.Rows
            With row
                General.Cod_est = .Item("Cod_Estable")
                General.Tipo_Ests = .Item("Tipo_Est")
                General.ano = .Item("Ano")
                General.perio = .Item("Periodo")
                General.Fse = .Item("id_fase")
                c = .Item("Cod_Criterio")
            End With
            For Each f As DataRow In DS.Tables("Criterios").Rows
                With f
                    Dim fechas As Date
                    Est = .Item("Cod_Estable")
                    Tipo_Est = .Item("Tipo_Est")
                    ano = .Item("Ano")
                    periodo = .Item("Periodo")
                    Ffase = .Item("id_fase")
                    c1 = .Item("Cod_Criterio")
                    If General.Cod_est = Est And General.Tipo_Ests = Tipo_Est And General.ano = ano And General.perio = periodo And General.Fse = Ffase And c = c1 Then
                        ' Only the answer and the received date are rewritten; Estado and the
                        ' other header columns keep their stored values.
                        Sql = "UPDATE Rpta_Evaluacion_Criterio SET Respuesta =?,Recibido=?"
                        fechas = Now
                        Sql = Sql & " WHERE Cod_Estable=? AND Tipo_Est=? AND id_fase=? AND Ano=? And Periodo =?"
                        Sql = Sql & " And Cod_Criterio =?"
                        Debug.Write(vbCr & Sql)
                        com = New OleDbCommand(Sql, dbcon)
                        com.Transaction = myTrans
                        com.Parameters.AddWithValue("@Respuesta", .Item("Respuesta"))
                        ' As in InsertNuevo, the received date is stored as today's
                        ' culture-formatted short date text.
                        com.Parameters.AddWithValue("@Recibido", fechas.ToShortDateString)
                        com.Parameters.AddWithValue("@Cod_Estable", General.Cod_est)
                        com.Parameters.AddWithValue("@Tipo_Est", General.Tipo_Ests)
                        com.Parameters.AddWithValue("@id_fase", General.Fse)
                        com.Parameters.AddWithValue("@Ano", General.ano)
                        com.Parameters.AddWithValue("@Periodo", General.perio)
                        com.Parameters.AddWithValue("@Cod_Criterio", c)
                        com.ExecuteNonQuery()
                        Application.DoEvents()
                        Exit For
                    End If
                End With
            Next
        Next
    End Sub

   
End Class
