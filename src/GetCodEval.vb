' Lets the user pick a compressed .ECOD file, unpacks it, and loads its XML into a DataSet. It
' then replaces the rows of a fixed list of database tables with that data inside one transaction.
' btnSel_Click fills the form-level DS and enables btnGenerar, and btnGenerar_Click then runs
' Actbase over the same DS. Actbase empties the tables through Eliminar and refills them through
' Actualizar, on the shared dbcon connection. During both steps the form hides, a frmload window
' shows progress, and the MDI parent is disabled until the Finally block restores them.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports System.IO
Public Class GetCodEval

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    ''' <summary>
    ''' Scratch SQL text rebuilt by Eliminar and Actualizar; MSG becomes "Yes" only after Actbase
    ''' commits.
    ''' </summary>
    Dim Sql As String
    Dim MSG As String
    ''' <summary>
    ''' Holds the loaded tables from file selection until generation, so btnGenerar works on
    ''' whatever the last selection read.
    ''' </summary>
    Dim DS As New DataSet
    Private frm As frmload
    Dim zUtil As New ZipUtil
    ''' <summary>
    ''' The cast requires the MDI parent to be a frmPrincipal; it re-enables the Mnu_Her_Rec menu
    ''' item when this form closes.
    ''' </summary>
    Private Sub Form_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Try
            CType(Me.MdiParent, frmPrincipal).Mnu_Her_Rec.Enabled = True
        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Recepcion de Codigos Internos", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

    Private Sub btnSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSel.Click
        frm = New frmload
        Dim f As Form
        Try
            f = New Form
            frm.Show()
            frm.lbltext.Text = "Recuperando Codigos Internos..." & vbCrLf & "Espere un momento..."
            Me.Hide()
            f = Me.MdiParent
            f.Enabled = False
            With Me.OFD
                .DefaultExt = "*.ECOD"
                .Filter = "Codigos Internos |*.ECOD"
                .CheckFileExists = False
                If Me.OFD.ShowDialog() = DialogResult.OK And Me.OFD.FileName.Length > 0 And File.Exists(Me.OFD.FileName) Then
                    ' Clears tables from any earlier selection so they do not mix with this file's
                    ' tables.
                    DS.Reset()
                    Application.DoEvents()
                    Me.Cursor = Cursors.WaitCursor
                    zUtil.Descomprimir("", Me.OFD.FileName, False, False)
                    Me.Cursor = Cursors.Default
                    ' The XML is read from the chosen path minus its last five characters, the
                    ' ".ECOD" extension; for example "codes.ECOD" gives "codes". That file is
                    ' deleted right after reading.
                    XXReadXml(DS, Me.OFD.FileName.Substring(0, Len(Me.OFD.FileName) - 5))
                    File.Delete(Me.OFD.FileName.Substring(0, Len(Me.OFD.FileName) - 5))
                    ' Generation is only offered when the file yielded at least one table.
                    If DS.Tables.Count > 0 Then
                        Me.txtarchivo.Text = .FileName
                        Me.btnGenerar.Enabled = True
                    Else
                        MessageBox.Show("No Existe Ninguna tabla Para Recepcionar en el archivo", "Recepcion de Codigos Internos", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Me.txtarchivo.Text = ""
                        Me.btnGenerar.Enabled = False
                    End If
                End If
            End With
        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Recepcion de Codigos Internos", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
            Me.Show()
            f.Enabled = True
            frm.Close()
        End Try

    End Sub

    Private Sub btnGenerar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerar.Click
        Dim f As Form
        Try
            frm = New frmload
            f = New Form
            frm.Show()
            frm.lbltext.Text = "Actualizando los Codigo..."
            Me.Hide()
            f = Me.MdiParent
            f.Enabled = False
            Application.DoEvents()
            ' MSG is checked afterwards because Actbase reports its own errors through message
            ' boxes instead of rethrowing.
            Actbase()
            If MSG = "Yes" Then MessageBox.Show("Ya se Actualizo los Codigos Internos", "Recepcion de Codigos Internos", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Recepcion de Codigos Internos", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Show()
            f.Enabled = True
            frm.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Removes every row of table cad inside the caller's transaction, so nothing is lost unless
    ''' the transaction commits.
    ''' </summary>
    Private Sub Eliminar(ByVal cad As String, ByRef com As OleDbCommand, ByRef myTrans As OleDbTransaction)
        Sql = "delete * from " & cad
        Debug.Write(vbCr & Sql)
        com = New OleDbCommand(Sql, dbcon)
        com.Transaction = myTrans
        com.ExecuteNonQuery()
        ' Lets the progress window repaint between statements.
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Copies every row of DS.Tables(cad) into the database table of the same name. The insert has
    ''' no column list, so the DataTable's column order must match the table's column order.
    ''' </summary>
    Private Sub Actualizar(ByVal cad As String, ByRef com As OleDbCommand, ByRef myTrans As OleDbTransaction)
        frm.lbltext.Text = "Actualizando los Codigo..." & vbCrLf & "Tabla " & cad & " ..."
        Dim i As Integer
        Dim f As DataRow
        Dim valores As ArrayList
        Dim v As Object
        ' Throws if the file had no table named cad; Actbase's general handler then shows the
        ' error.
        For Each f In DS.Tables(cad).Rows
            valores = New ArrayList
            Sql = "insert into " & cad
            Sql += " values("
            ' Null cells are written as a literal Null and get no parameter, so valores holds only
            ' the non-null values, in the same order as the ? marks. For example, a row (5, Null,
            ' "A") gives "insert into T values(?,Null,?)" with parameters 5 and "A".
            For i = 0 To DS.Tables(cad).Columns.Count - 1
                If i < DS.Tables(cad).Columns.Count - 1 Then
                    If f.IsNull(i) Then
                        Sql += "Null,"
                    Else
                        Sql += "?,"
                        valores.Add(f(i))
                    End If
                Else
                    If f.IsNull(i) Then
                        Sql += "Null"
                    Else
                        Sql += "?"
                        valores.Add(f(i))
                    End If
                End If
            Next
            Sql += ")"
            Debug.Write(vbCr & Sql)
            com = New OleDbCommand(Sql, dbcon)
            For Each v In valores
                ' OleDb binds parameters by position, so the "?" name is only a placeholder.
                com.Parameters.AddWithValue("?", v)
            Next
            com.Transaction = myTrans
            com.ExecuteNonQuery()
            Application.DoEvents()
        Next

    End Sub

    Private Sub Actbase()
        ' BeginTransaction needs an open connection, so Conexion must leave dbcon open.
        Conexion()
        Dim com As OleDbCommand
        Dim myTrans As OleDbTransaction = dbcon.BeginTransaction()
        ' Reset so that an earlier successful run does not produce the success message again.
        MSG = ""
        Try
            ' Tables are emptied in the exact reverse of the order in which they are refilled
            ' below.
            Eliminar("Estado_Eval", com, myTrans)
            Eliminar("Criterio_Tipo_Estabablecimiento", com, myTrans)
            Eliminar("Establecimiento_Tipo", com, myTrans)
            Eliminar("Establecimiento", com, myTrans)
            Eliminar("Fase", com, myTrans)
            Eliminar("MicroRed", com, myTrans)
            Eliminar("Red", com, myTrans)
            Eliminar("Disas", com, myTrans)
            Eliminar("Tipo_Institucion", com, myTrans)
            Eliminar("Distrito", com, myTrans)
            Eliminar("Provincia", com, myTrans)
            Eliminar("Departamento", com, myTrans)
            Eliminar("Criterio", com, myTrans)
            Eliminar("Tipo_Criterio", com, myTrans)
            Eliminar("Estandar", com, myTrans)
            Eliminar("Macroproceso", com, myTrans)
            Eliminar("Categoria", com, myTrans)
            Eliminar("anno_periodo", com, myTrans)
            Actualizar("anno_periodo", com, myTrans)
            Actualizar("Categoria", com, myTrans)
            Actualizar("Macroproceso", com, myTrans)
            Actualizar("Estandar", com, myTrans)
            Actualizar("Tipo_Criterio", com, myTrans)
            Actualizar("Criterio", com, myTrans)
            Actualizar("Departamento", com, myTrans)
            Actualizar("Provincia", com, myTrans)
            Actualizar("Distrito", com, myTrans)
            Actualizar("Tipo_Institucion", com, myTrans)
            Actualizar("Disas", com, myTrans)
            Actualizar("Red", com, myTrans)
            Actualizar("MicroRed", com, myTrans)
            Actualizar("Fase", com, myTrans)
            Actualizar("Establecimiento", com, myTrans)
            Actualizar("Establecimiento_Tipo", com, myTrans)
            Actualizar("Criterio_Tipo_Estabablecimiento", com, myTrans)
            Actualizar("Estado_Eval", com, myTrans)
            ' Only reached when every delete and insert succeeded; MSG is set after the commit.
            myTrans.Commit()
            MSG = "Yes"
        Catch ex As OleDbException
            myTrans.Rollback()
            MessageBox.Show("Error general en la base de datos: " & vbCrLf & ex.Message, "Error Data", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch exConcurrency As DBConcurrencyException
            myTrans.Rollback()
            MessageBox.Show("Lo siento, los datos fueron actualizados por otro usuario: " & vbCrLf & exConcurrency.Message, "Error Concurrencia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' The connection is closed whether or not the update succeeded.
        dbcon.Close()
    End Sub

End Class
