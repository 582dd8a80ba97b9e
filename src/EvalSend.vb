' Lets the user pick an institution type and a state filter, list the matching evaluations in a
' grid, tick some of them, and export the ticked ones to a compressed file while marking them as
' sent in the database. Generar queries the list into the shared table dat, whose Selec column
' holds the "Y"/"N" ticks that the grid and the two radio buttons write. Exportar asks for a
' folder and has AlmacTab gather the ticked evaluations and their related rows into one DataSet.
' GenerarArchivo writes that DataSet as XML, calls ActualEVal to mark the evaluations inside one
' transaction, and compresses the XML. The list is then queried again so it shows the new state.
Option Explicit On

Imports System.Data.OleDb
Imports Acreditacion.KnowDotNet.KDNGrid
Imports Microsoft.office.Interop
Imports CP.Windows.Forms
Imports System.IO

Public Class EvalSend
    ''' <summary>
    ''' Holds the text of the last query built; every method that queries overwrites it before use,
    ''' so it carries nothing from one call to the next.
    ''' </summary>
    Dim Sql As String
    ''' <summary>
    ''' The evaluation list bound to the grid. btnGenerar_Click replaces it, the radio buttons write
    ''' its Selec column, and AlmacTab reloads it from the grid's DataSource before reading the
    ''' ticks.
    ''' </summary>
    Dim dat As New DataTable
    ''' <summary>
    ''' Compression helper, used only by GenerarArchivo to turn the XML into the ".ERES" archive.
    ''' </summary>
    Dim zUtil As New ZipUtil

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region "Eventos"
    ''' <summary>
    ''' Fills the institution combo with one entry per distinct Id_Tipo_Inst in
    ''' Rpta_Evaluaciones_Generadas, aliased Codigo and Descripcion for General.LLenarCombos. With
    ''' no rows there is nothing to send, so the combo and the grid are switched off.
    ''' </summary>
    Private Sub EvalSend_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim dt As New DataTable
            Sql = "Select Distinct id_Tipo_Inst as Codigo,Institucion as Descripcion" & _
                " from Rpta_Evaluaciones_Generadas "
            dt = General.Consulta(Sql)
            If dt.Rows.Count > 0 Then
                General.LLenarCombos(cbTipo_Inst, dt)
            Else
                MessageBox.Show("No Existe Ninguna Evaluaciòn Para Enviar", "Envio de Resultados de Evaluaciones", MessageBoxButtons.OK, MessageBoxIcon.Information)
                General.Activar_Desactivar(False, cbTipo_Inst)
                dgrepor.Enabled = False
            End If

        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Envio de Resultados de Evaluaciones", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    Private Sub Max_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged

    End Sub

    ''' <summary>
    ''' Re-enables the Mnu_Con_En entry of the main window when this screen closes. If the MDI
    ''' parent is not a frmPrincipal, the cast throws and the error is only shown.
    ''' </summary>
    Private Sub Form_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Try
            CType(Me.MdiParent, frmPrincipal).Mnu_Con_En.Enabled = True
        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Envio de Resultados de Evaluaciones", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Passes the key code through General.OLetras. A result of 0 marks the key as handled, so the
    ''' combo never receives that character.
    ''' </summary>
    Private Sub cb_Letras_KeyPress(ByVal sender As System.Object, _
               ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbTipo_Inst.KeyPress
        Try
            Dim Letra As Int16
            Letra = Asc(e.KeyChar)
            Letra = General.OLetras(Letra)
            If Letra = 0 Then
                e.Handled = True
            End If
        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Envio de Resultados de Evaluaciones", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' A new filter makes the listed rows stale, so the grid is emptied and export stays off until
    ''' Generar runs again. This keeps the exported set in step with the filter shown in the combo.
    ''' </summary>
    Private Sub cbfiltro_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbfiltro.SelectionChangeCommitted
        dgrepor.DataSource = Nothing
        btnExportar.Enabled = False
        btnGenerar.Enabled = True

    End Sub

    Private Sub cbTipo_Inst_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTipo_Inst.Leave
        General.AutoCompleteCombo_Leave(cbTipo_Inst)
    End Sub

    Private Sub btnExportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportar.Click

        Try
            Dim ds As New DataSet("Evaluaciones")
            ' The filter text is compared in lower case; any other text leaves ds as the empty
            ' DataSet created above.
            Select Case cbfiltro.Text.ToLower
                Case "todos"
                    ds = Me.AlmacTab(" and Estado not in ('Finalizada')")
                Case "no enviados"
                    ds = Me.AlmacTab(" and Estado ='Calculada'")
            End Select
            With SFD
                Dim path As String
                If .ShowDialog Then
                    path = .FolderPath
                    ' A drive root such as "C:\" already ends in a backslash, so the separator is
                    ' added only for ordinary folders; "D:\Envios" becomes "D:\Envios\".
                    If Directory.GetDirectoryRoot(.FolderPath) <> .FolderPath Then
                        path &= "\"
                    End If
                    ' The name carries the date and time to the minute, so two exports in the same
                    ' minute produce the same archive name and reach the overwrite prompt.
                    Dim Sfilename As String = path & "Acreditacion_Envio" & Format(Now(), "yyyyMMdd_HHmm") & ".Eval"
                    ' Checks for the ".ERES" name because GenerarArchivo deletes the plain file
                    ' and leaves only the compressed one.
                    If Not File.Exists(Sfilename & ".ERES") Then
                        Me.GenerarArchivo(ds, Sfilename)
                    Else
                        Dim resp As DialogResult = MessageBox.Show("Ya existe un archivo" & vbCrLf & Sfilename & ".ERES" & vbCrLf & "Desea Sobre escribir el achivo o no", "Envio de Resultados de Evaluaciones", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                        If resp = Windows.Forms.DialogResult.Yes Then
                            Me.GenerarArchivo(ds, Sfilename)
                        End If
                    End If
                    ' Reruns the search whether or not a file was written, so the grid shows the
                    ' updated Estado and Enviado values and every tick starts again at "N".
                    btnGenerar_Click(btnGenerar, e)
                End If
            End With
        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Envio de Resultados de Evaluaciones", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Lists the evaluations of the chosen institution type. Grouping by every selected column
    ''' collapses the Rpta_Evaluacion_Criterio rows into one row per distinct combination of those
    ''' columns, and 'N' as Selec starts each row unticked.
    ''' </summary>
    Private Sub btnGenerar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerar.Click
        Try
            Sql = "SELECT  Cod_Estable, Des_Est, Tipo_Est, id_Fase ,Fase,Ano, Periodo, FechaInic, FechaFin, Director,Elaboro,Estado,Enviado, 'N' as Selec" & _
            " FROM Rpta_Evaluacion_Criterio " & _
            " Where Id_Tipo_Inst=" & cbTipo_Inst.SelectedValue
            Select Case cbfiltro.Text.ToLower
                Case "todos"
                    Sql = Sql & " and Estado not in ('Finalizada')"
                Case "no enviados"
                    Sql = Sql & " and Estado ='Calculada'"
            End Select
            Sql = Sql & " group by  Cod_Estable, Des_Est, Tipo_Est, id_Fase ,Fase,Ano, Periodo, FechaInic, FechaFin," & _
                        "Director,Elaboro,Estado,Enviado"
            ' Replacing dat here drops any ticks from the previous list.
            dat = General.Consulta(Sql)
            If dat.Rows.Count > 0 Then
                dgrepor.DataSource = dat
                btnExportar.Enabled = True
                GB.Visible = True
                ' FormatearGrid reads the grid's DataSource, so it must run after the binding
                ' above.
                FormatearGrid()
            Else
                btnExportar.Enabled = False
                dgrepor.DataSource = Nothing
                MessageBox.Show("No existe ningun registro", "Envio de Resultados de Evaluaciones", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Envio de Resultados de Evaluaciones", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub

    ''' <summary>
    ''' Ticks every row by writing "Y", and the bound grid shows the change. The handler runs both
    ''' when the button is checked and when it is unchecked, and it writes "Y" either way because it
    ''' does not look at Checked.
    ''' </summary>
    Private Sub rbTodos_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbTodos.CheckedChanged
        Try
            Dim x As Integer
            If dat.Rows.Count > 0 Then
                For x = 0 To dat.Rows.Count - 1
                    dat.Rows(x)("Selec") = "Y"
                Next
            End If

        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Envio de Resultados de Evaluaciones", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Clears every tick by writing "N". Like its pair, it runs on both check and uncheck and
    ''' writes the same value each time.
    ''' </summary>
    Private Sub rbdes_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbdes.CheckedChanged
        Try
            Dim x As Integer
            If dat.Rows.Count > 0 Then
                For x = 0 To dat.Rows.Count - 1
                    dat.Rows(x)("Selec") = "N"
                Next
            End If
        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Envio de Resultados de Evaluaciones", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Moving within the grid means the user may be ticking rows one at a time, so neither radio
    ''' button is left checked. Setting Checked to False raises the CheckedChanged handler of
    ''' whichever button was checked.
    ''' </summary>
    Private Sub dgrepor_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgrepor.CurrentCellChanged
        rbdes.Checked = False
        rbTodos.Checked = False
    End Sub

#Region "Funciones y Metodos"
    ''' <summary>
    ''' Rebuilds the grid's table style from scratch on each call. The Selec check column comes
    ''' first, and the text columns follow in the order they are added.
    ''' </summary>
    Private Sub FormatearGrid()
        'Clear every styles in the datagrid
        dgrepor.TableStyles.Clear()

        Dim ts As DataGridTableStyle
        Dim dtg As DataTable

        'Clear every column
        CGrid.ClearTableStyles(dgrepor)
        dtg = CType(dgrepor.DataSource, DataTable)
        ts = GetTableStyle(dtg)
        ts.AlternatingBackColor = Color.LightGreen
        ts.BackColor = Color.White
        ts.PreferredRowHeight = 30

        Dim cbSelec As CGridCheckBoxStyle
        ' The "N" and "Y" arguments are the same values the query, the radio buttons and AlmacTab
        ' use for Selec, so a change to one must be made to all of them.
        cbSelec = New CGridCheckBoxStyle _
            ("Selec", 60, HorizontalAlignment.Center, False, "Select", "", _
             "N", "Y", False, "")
        AddColumn(ts, cbSelec)

        Dim tbEnviado As CGridTextBoxStyle
        Dim tbEstado As CGridTextBoxStyle
        Dim tbDes_Est As CGridTextBoxStyle
        Dim tbTipo_Est As CGridTextBoxStyle

        Dim tbFase As CGridTextBoxStyle
        Dim tbAno As CGridTextBoxStyle
        Dim tbPeriodo As CGridTextBoxStyle
        Dim tbFechaInic As CGridTextBoxStyle

        Dim tbFechaFin As CGridTextBoxStyle
        Dim tbDirector As CGridTextBoxStyle
        Dim tbElaboro As CGridTextBoxStyle
        Dim tbCod_Estable As CGridTextBoxStyle
        Dim tbId_Fase As CGridTextBoxStyle

        tbEstado = New CGridTextBoxStyle("Estado", 70, HorizontalAlignment.Center, True, "Estado", String.Empty, "")
        tbEstado.TextBox.HideSelection = True
        AddColumn(ts, tbEstado)
        tbEnviado = New CGridTextBoxStyle("Enviado", 70, HorizontalAlignment.Center, True, "Enviado ", String.Empty, "")
        tbEnviado.TextBox.HideSelection = True
        AddColumn(ts, tbEnviado)
        tbCod_Estable = New CGridTextBoxStyle("Cod_Estable", 70, HorizontalAlignment.Center, True, "Codigo", String.Empty, "")
        tbCod_Estable.TextBox.HideSelection = True
        ' Cod_Estable and Id_Fase only have their edit boxes hidden. Their values stay in dat,
        ' which is where AlmacTab and ActualEVal read them.
        tbCod_Estable.TextBox.Visible = False
        AddColumn(ts, tbCod_Estable)


        tbDes_Est = New CGridTextBoxStyle("Des_Est", 80, HorizontalAlignment.Left, True, "Establecimiento", String.Empty, "")
        tbDes_Est.TextBox.HideSelection = True
        AddColumn(ts, tbDes_Est)
        tbTipo_Est = New CGridTextBoxStyle("Tipo_Est", 50, HorizontalAlignment.Center, True, "Tipo", String.Empty, "")
        tbTipo_Est.TextBox.HideSelection = True
        AddColumn(ts, tbTipo_Est)
        tbId_Fase = New CGridTextBoxStyle("Id_Fase", 50, HorizontalAlignment.Center, True, "Codigo", String.Empty, "")
        tbId_Fase.TextBox.Visible = False
        AddColumn(ts, tbId_Fase)
        tbFase = New CGridTextBoxStyle("Fase", 100, HorizontalAlignment.Center, True, "Fase", String.Empty, "")
        tbFase.TextBox.HideSelection = True
        AddColumn(ts, tbFase)
        tbAno = New CGridTextBoxStyle("Ano", 40, HorizontalAlignment.Center, True, "Año", String.Empty, "")
        tbAno.TextBox.HideSelection = True
        AddColumn(ts, tbAno)
        tbPeriodo = New CGridTextBoxStyle("Periodo", 50, HorizontalAlignment.Center, True, "Periodo", String.Empty, "")
        tbPeriodo.TextBox.HideSelection = True
        AddColumn(ts, tbPeriodo)
        tbFechaInic = New CGridTextBoxStyle("FechaInic", 70, HorizontalAlignment.Center, True, "Fecha Inicio", String.Empty, "")
        tbFechaInic.TextBox.HideSelection = True
        AddColumn(ts, tbFechaInic)
        tbFechaFin = New CGridTextBoxStyle("FechaFin", 70, HorizontalAlignment.Center, True, "Fecha Final", String.Empty, "")
        tbFechaFin.TextBox.HideSelection = True
        AddColumn(ts, tbFechaFin)
        tbDirector = New CGridTextBoxStyle("Director", 120, HorizontalAlignment.Left, True, "Evaluador Lider", String.Empty, "")
        tbDirector.TextBox.HideSelection = True
        AddColumn(ts, tbDirector)
        tbElaboro = New CGridTextBoxStyle("Elaboro", 120, HorizontalAlignment.Left, True, "Elaboracion de Reportes", String.Empty, "")
        tbElaboro.TextBox.HideSelection = True


        AddColumn(ts, tbElaboro)

        ' Set it to the datagrid
        SetGridStyle(dgrepor, dtg, ts)
        ' Disable add new
        DisableAddNew(dgrepor, Me)
    End Sub

    ''' <summary>
    ''' Gathers everything to send for the ticked grid rows into a DataSet named "Evaluaciones" with
    ''' the tables Evaluacion, Categorias, Macroprocesos, Estandares and Criterios, in that order.
    ''' Each table takes its column layout from a query on Id_Tipo_Inst=-1 and then gains rows
    ''' copied by ItemArray, which works only while the columns line up by position. Errors are
    ''' rethrown with an "Error:" prefix so the export handler can show them.
    ''' </summary>
    Private Function AlmacTab(ByVal Cad As String) As DataSet
        Try
            Dim dt, dtp, dtm, dts, dtp2, dtc As New DataTable
            Dim x As Integer
            Dim Dr As DataRow
            Dim ds As New DataSet("Evaluaciones")
            dat = CType(dgrepor.DataSource, DataTable)
            ' This select list must match btnGenerar_Click's select list column for column,
            ' because ticked grid rows are copied into it by position, Selec included. Each copied
            ' row therefore carries "Y".
            Sql = "SELECT  Cod_Estable, Des_Est, Tipo_Est, id_Fase ,Fase,Ano, Periodo, FechaInic, FechaFin, Director,Elaboro,Estado,Enviado, 'N' as Selec" & _
            " FROM Rpta_Evaluacion_Criterio  Where Id_Tipo_Inst=-1"
            ' Copy gives a separate table, so the rows added below do not touch the table
            ' General.Consulta returned.
            dt = General.Consulta(Sql).Copy
            Debug.Write(vbCrLf & dt.Rows.Count.ToString)
            For Each dro As DataRow In dat.Rows
                If dro("Selec") = "Y" Then
                    dt.Rows.Add(dro.ItemArray)
                End If
            Next
            Debug.Write(vbCrLf & dt.Rows.Count.ToString)
            dt.TableName = "Evaluacion"
            ds.Tables.Add(dt)
            'Seleccionar Categorias
            Sql = "Select * from Rpta_Categoria_Envio Where Id_Tipo_Inst=-1"
            dtp = General.Consulta(Sql).Copy
            Debug.Write(vbCrLf & dtp.Rows.Count.ToString)
            ' For each ticked evaluation, the five key values are read from the grid row and the
            ' matching Rpta_Categoria_Envio rows are appended. Single quotes in the text keys are
            ' doubled, so A'B becomes 'A''B' inside the literal, while Ano and Periodo go in
            ' without quotes.
            For Each dro As DataRow In dat.Rows
                If dro("Selec") = "Y" Then
                    cod_est = dro("Cod_Estable")
                    ano = dro("Ano")
                    perio = dro("Periodo")
                    Tipo_Ests = dro("Tipo_Est")
                    Fse = dro("id_fase")
                    Sql = "Select * from Rpta_Categoria_Envio where Ano =" & ano & _
                                " and periodo=" & perio & " and Tipo_Est='" & Replace(Tipo_Ests, "'", "''") & _
                                "' and Cod_Estable='" & Replace(cod_est, "'", "''") & _
                                "' and id_fase='" & Replace(Fse, "'", "''") & "'"
                    dtc = General.Consulta(Sql)
                    For Each Dr In dtc.Rows
                        dtp.Rows.Add(Dr.ItemArray)
                    Next
                    Debug.Write(vbCrLf & dtp.Rows.Count.ToString)
                End If
            Next
            Debug.Write(vbCrLf & dtp.Rows.Count.ToString)
            dtp.TableName = "Categorias"
            ds.Tables.Add(dtp)

            'Seleccionar Macroprocesos

            Sql = "Select * from Rpta_Macroproceso_Envio Where Id_Tipo_Inst=-1"
            dtm = General.Consulta(Sql).Copy
            Debug.Write(vbCrLf & dtm.Rows.Count.ToString)
            ' Uses the same key lookup as for Categorias, this time against
            ' Rpta_Macroproceso_Envio.
            For Each dro As DataRow In dat.Rows
                If dro("Selec") = "Y" Then
                    cod_est = dro("Cod_Estable")
                    ano = dro("Ano")
                    perio = dro("Periodo")
                    Tipo_Ests = dro("Tipo_Est")
                    Fse = dro("id_fase")
                    Sql = "Select * from Rpta_Macroproceso_Envio where Ano =" & ano & _
                                " and periodo=" & perio & " and Tipo_Est='" & Replace(Tipo_Ests, "'", "''") & _
                                "' and Cod_Estable='" & Replace(cod_est, "'", "''") & _
                                "' and id_fase='" & Replace(Fse, "'", "''") & "'"
                    dtc = General.Consulta(Sql)
                    For Each Dr In dtc.Rows
                        dtm.Rows.Add(Dr.ItemArray)
                    Next
                    Debug.Write(vbCrLf & dtm.Rows.Count.ToString)
                End If
            Next
            Debug.Write(vbCrLf & dtm.Rows.Count.ToString)
            dtm.TableName = "Macroprocesos"
            ds.Tables.Add(dtm)

            'Seleccionar Estandares

            Sql = "Select * from Rpta_Estandar_Envio Where Id_Tipo_Inst=-1"
            dts = General.Consulta(Sql).Copy
            Debug.Write(vbCrLf & dts.Rows.Count.ToString)
            ' Uses the same key lookup again, against Rpta_Estandar_Envio.
            For Each dro As DataRow In dat.Rows
                If dro("Selec") = "Y" Then
                    cod_est = dro("Cod_Estable")
                    ano = dro("Ano")
                    perio = dro("Periodo")
                    Tipo_Ests = dro("Tipo_Est")
                    Fse = dro("id_fase")
                    Sql = "Select * from Rpta_Estandar_Envio where Ano =" & ano & _
                                " and periodo=" & perio & " and Tipo_Est='" & Replace(Tipo_Ests, "'", "''") & _
                                "' and Cod_Estable='" & Replace(cod_est, "'", "''") & _
                                "' and id_fase='" & Replace(Fse, "'", "''") & "'"
                    dtc = General.Consulta(Sql)
                    For Each Dr In dtc.Rows
                        dts.Rows.Add(Dr.ItemArray)
                    Next
                    Debug.Write(vbCrLf & dts.Rows.Count.ToString)
                End If
            Next
            Debug.Write(vbCrLf & dts.Rows.Count.ToString)
            dts.TableName = "Estandares"
            ds.Tables.Add(dts)

            'Seleccionar Criterios
            Sql = "Select * from Rpta_Evaluacion_Criterio Where Id_Tipo_Inst=-1"
            dtp2 = General.Consulta(Sql).Copy
            Debug.Write(vbCrLf & dtp2.Rows.Count.ToString)
            ' Appends all matching Rpta_Evaluacion_Criterio rows with every column, not the
            ' grouped rows the grid shows, so Criterios usually holds more rows than Evaluacion.
            For Each dro As DataRow In dat.Rows
                If dro("Selec") = "Y" Then
                    cod_est = dro("Cod_Estable")
                    ano = dro("Ano")
                    perio = dro("Periodo")
                    Tipo_Ests = dro("Tipo_Est")
                    Fse = dro("id_fase")
                    Sql = "Select * from Rpta_Evaluacion_Criterio where Ano =" & ano & _
                                " and periodo=" & perio & " and Tipo_Est='" & Replace(Tipo_Ests, "'", "''") & _
                                "' and Cod_Estable='" & Replace(cod_est, "'", "''") & _
                                "' and id_fase='" & Replace(Fse, "'", "''") & "'"
                    Debug.Write(vbCrLf & "Crit:" & Sql)
                    dtc = General.Consulta(Sql)
                    For Each Dr In dtc.Rows
                        dtp2.Rows.Add(Dr.ItemArray)
                    Next
                    Debug.Write(vbCrLf & dtp2.Rows.Count.ToString)
                End If
            Next
            Debug.Write(vbCrLf & dtp2.Rows.Count.ToString)
            dtp2.TableName = "Criterios"
            ' Only the exported copy changes here. Criteria with no Estado are written as
            ' "Enviada", and criteria with no Enviado get today's short date in the current
            ' culture, so the file shows them as sent before ActualEVal updates the database. Rows
            ' that already hold values keep them.
            For x = 0 To dtp2.Rows.Count - 1
                Dr = dtp2.Rows(x)
                If Dr.IsNull("Estado") Then
                    Dr.BeginEdit()
                    Dr("Estado") = "Enviada"
                    Dr.EndEdit()
                End If
                If Dr.IsNull("Enviado") Then
                    Dr.BeginEdit()
                    Dr("Enviado") = Now().ToShortDateString
                    Dr.EndEdit()
                End If
            Next
            ds.Tables.Add(dtp2)
            Return ds

        Catch ex As Exception
            ' Only the inner message is kept, and the export handler displays it.
            Throw New Exception("Error:" & vbCrLf & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Takes the DataSet and a base path without the ".ERES" suffix. The plain XML file of that
    ''' name exists only while this method runs.
    ''' </summary>
    Private Sub GenerarArchivo(ByVal ds As DataSet, ByVal sfilename As String)
        Dim files() As String = {sfilename}
        Dim frm As New frmload
        frm.Show()
        frm.lbltext.Text = " Generando Archivo de envio..."
        ' Hiding this screen and disabling the MDI parent keeps the user from starting another
        ' export or changing ticks mid-run. DoEvents lets the progress form paint before the long
        ' work starts.
        Me.Hide()
        Dim MI As Form = Me.MdiParent
        MI.Enabled = False
        Application.DoEvents()
        ' The order matters. The XML is written first, then the evaluations are marked as sent,
        ' then the XML is compressed to the same name plus ".ERES", and the uncompressed file is
        ' deleted. For example, ...\Acreditacion_EnvioyyyyMMdd_HHmm.Eval ends up as
        ' ...\Acreditacion_EnvioyyyyMMdd_HHmm.Eval.ERES. Nothing is compressed when the
        ' evaluations could not be marked; the uncompressed file goes, and this screen and the
        ' main window come back, whichever way the steps end.
        Try
            General.crearXml(ds, sfilename)
            ' ActualEVal shows its own error and returns False. Exit Sub still runs the Finally
            ' block, which deletes the XML.
            If Not Me.ActualEVal(ds.Tables("Evaluacion")) Then Exit Sub
            zUtil.Comprimir(files, sfilename & ".ERES", False)
        Finally
            Me.Show()
            MI.Enabled = True
            frm.Close()
            File.Delete(sfilename)
        End Try
        ' Reached only when all three steps finish. Exit Sub skips it, and an exception goes up to
        ' btnExportar_Click's handler after the Finally block has run.
        MessageBox.Show("Se creo satisfactoriamente el archivo " & vbCrLf & sfilename & ".ERES" & vbCrLf & _
            "Ahora puede Enviar el archivo a su destino corespondiente", "Envio de Resultados de Evaluaciones", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ' Clearing both radio buttons raises the handler of whichever one was checked.
        rbTodos.Checked = False
        rbdes.Checked = False
    End Sub

    ''' <summary>
    ''' Marks each exported evaluation as sent: for every Evaluacion row, every
    ''' Rpta_Evaluacion_Criterio row with the same Ano, Periodo, Tipo_Est, Cod_Estable and id_fase
    ''' gets Estado 'Enviada' and today's date in Enviado. All updates share one transaction, so
    ''' either every evaluation is marked or none is. It returns True only after the commit; on any
    ''' error it rolls back, shows a message and returns False, the function's default value.
    ''' </summary>
    Private Function ActualEVal(ByVal dt As DataTable) As Boolean
        General.Conexion()
        Dim dbcom As OleDbCommand
        Dim Dr As DataRow
        ' dbcon is the connection opened by General.Conexion. Every command must be given this
        ' transaction, because OleDb refuses commands that lack it while a local transaction is
        ' pending on the connection.
        Dim trans As OleDbTransaction = dbcon.BeginTransaction
        Try

            For Each Dr In dt.Rows
                ' The key values pass through General's shared members before they become
                ' parameters.
                General.Cod_est = Dr("Cod_Estable")
                General.ano = Dr("Ano")
                General.perio = Dr("Periodo")
                General.Tipo_Ests = Dr("Tipo_Est")
                General.Fse = Dr("id_fase")
                ' The date goes into the text through ToShortDateString, so its format follows the
                ' current culture.
                Sql = "UPDATE Rpta_Evaluacion_Criterio SET Estado ='Enviada',Enviado='" & Now().ToShortDateString & "'" & _
                       "where Ano =?" & _
                                " and periodo=? and Tipo_Est=?" & _
                                " and Cod_Estable=?" & _
                                " and id_fase=?"
                System.Diagnostics.Debug.Write(Sql)
                dbcom = New OleDbCommand(Sql, dbcon)
                dbcom.Transaction = trans
                ' OleDb matches "?" markers by position, not by name, so these five parameters
                ' must stay in the same order as the markers in the WHERE clause.
                dbcom.Parameters.AddWithValue("@Ano", General.ano)
                dbcom.Parameters.AddWithValue("@Periodo", General.perio)
                dbcom.Parameters.AddWithValue("@Tipo_Est", General.Tipo_Ests)
                dbcom.Parameters.AddWithValue("@Cod_Estable", General.Cod_est)
                dbcom.Parameters.AddWithValue("@id_fase", General.Fse)
                dbcom.ExecuteNonQuery()
            Next
            Application.DoEvents()
            trans.Commit()
            ActualEVal = True
        Catch ex As OleDbException
            trans.Rollback()
            MessageBox.Show("Error general en la base de datos: " & vbCrLf & ex.Message, "Error Data", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As DBConcurrencyException
            trans.Rollback()
            MessageBox.Show("Lo siento, los datos fueron actualizados por otro usuario: " & vbCrLf & ex.Message, "Error Concurrencia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            trans.Rollback()
            MessageBox.Show("Error: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' Each catch above returns control here, so the connection is closed after both a commit
        ' and a rollback.
        dbcon.Close()
    End Function
#End Region
End Class
