''' <summary>
''' Lets an operator list, add, re-key and delete login users stored in the Usuarios table.
''' btnGenerar_Click must run first, because it loads every user into dgusuarios and the add and
''' delete handlers read that grid's DataTable instead of querying again. A mouse-up on a grid row
''' copies the user's name into txtusuario and its id into Id_User, which btneliminar_Click then
''' requires to match. Every write goes through actualizar as a parameterized command inside a
''' transaction, and afterwards the grid is reloaded by calling btnGenerar_Click again. Closing the
''' form re-enables a menu item on the MDI parent.
''' </summary>
Public Class MnteUsuarios
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#End Region
    ''' <summary>
    ''' Shared by the three button handlers; each one overwrites it before passing it to
    ''' General.Consulta or actualizar.
    ''' </summary>
    Dim Sql As String
    Private Sub Max_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged

    End Sub

    Private Sub Form_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Try
            ' If the form is not hosted by frmPrincipal, the cast or the member access throws, and
            ' the user sees the error box instead of an unhandled exception.
            CType(Me.MdiParent, Acreditacion.frmPrincipal).Mnu_Her_Mt_Es.Enabled = True
        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Mantenimiento de Usuarios", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The grid's column 0 is iduser and column 1 is nomuser, as laid out by FormatearGrid. Before
    ''' btnGenerar_Click has bound a table, dtd is Nothing and the Rows access throws into the
    ''' Catch.
    ''' </summary>
    Private Sub dgusuarios_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgusuarios.MouseUp
        Dim dtd As DataTable
        Try
            dtd = Me.dgusuarios.DataSource
            If dtd.Rows.Count > 0 Then
                Me.txtusuario.Text = dgusuarios.Item(dgusuarios.CurrentCell.RowNumber, 1)
                Id_User = dgusuarios.Item(dgusuarios.CurrentCell.RowNumber, 0)
            End If
        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Mantenimiento de Usuarios", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnGenerar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerar.Click
        Try
            Dim dta As New DataTable
            Sql = "select * from Usuarios "
            dta = General.Consulta(Sql)
            ' With an empty table only adding is allowed, since there is nothing to delete.
            If dta.Rows.Count > 0 Then
                Me.btnAdicionar.Enabled = True
                Me.btneliminar.Enabled = True
            Else
                MessageBox.Show("No Existe Ningun Usuario", "Mantenimiento de Usuarios", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.btnAdicionar.Enabled = True
                Me.btneliminar.Enabled = False
            End If
            Me.txtusuario.Enabled = True
            Me.txtClave.Enabled = True
            Me.txtconfirmar.Enabled = True
            ' Binding must come before FormatearGrid, which builds its style from
            ' dgusuarios.DataSource.
            dgusuarios.DataSource = dta

            FormatearGrid()

        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Mantenimiento de Usuarios", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Nothing happens unless both the user name and the password are non-blank after trimming. The
    ''' duplicate check runs against the rows already in the grid, ignoring case, so "Ana" matches
    ''' an existing "ana".
    ''' </summary>
    Private Sub btnAdicionar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdicionar.Click
        Try
            Dim dtc As New DataTable
            Dim uf As DataRow, Clave, Usuario, Confir As String
            Dim SwE As Boolean
            Usuario = Trim(txtusuario.Text)
            Clave = Trim(txtClave.Text)
            Confir = Trim(txtconfirmar.Text)
            SwE = False
            dtc = dgusuarios.DataSource
            If Usuario <> "" And Clave <> "" Then
                For Each uf In dtc.Rows
                    If Usuario.ToLower = uf!nomuser.ToString.ToLower Then
                        SwE = True
                    End If
                Next
                If SwE Then
                    Dim res As DialogResult = MessageBox.Show("El usuario " & Usuario & " ya existe" & vbCrLf & "¿Desea Actualizar los datos?", "Adicion de Nuevo usuario", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If res = Windows.Forms.DialogResult.Yes Then
                        ' Password and confirmation are compared ignoring case, but the hash is
                        ' computed from Clave exactly as typed.
                        If Clave.ToLower = Confir.ToLower Then
                            ' OleDb placeholders are positional, so the values passed to
                            ' actualizar must follow the order of the ? marks: the hash first,
                            ' then the name.
                            Sql = "UPDATE usuarios SET passuser=? "
                            Sql = Sql & "Where nomuser=?"
                            actualizar(Sql, General.HashClave(Clave), Usuario)
                            Me.btneliminar.Enabled = True
                            ' Resetting Id_User forces a fresh grid selection before any later
                            ' delete.
                            Id_User = 0
                        Else
                            MessageBox.Show("Clave y Confirmar debe iguales", "Mantenimiento de Usuarios", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If
                Else
                    For Each uf In dtc.Rows
                        If Usuario.ToLower = uf!nomuser.ToString.ToLower Then
                            SwE = True
                        End If
                    Next
                    If SwE Then
                        MessageBox.Show("Usuario ya existe, debe colocar uno diferente", "Mantenimiento de Usuarios", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        If Clave.ToLower = Confir.ToLower Then
                            ' Here the ? order is name then hash, the reverse of the UPDATE above.
                            Sql = "insert into usuarios (nomuser,passuser) "
                            Sql = Sql & "values(?,?)"
                            actualizar(Sql, Usuario, General.HashClave(Clave))
                            Me.btneliminar.Enabled = True
                            Id_User = 0
                        Else
                            MessageBox.Show("Clave y Confirmar debe iguales", "Mantenimiento de Usuarios", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If
                End If

                ' Fields are cleared and the grid reloaded on every path inside the non-blank
                ' branch, including a declined update or mismatched passwords.
                Me.txtusuario.Text = ""
                Me.txtClave.Text = ""
                Me.txtconfirmar.Text = ""
                btnGenerar_Click(btnGenerar, e)
                txtusuario.Focus()
            End If
        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Mantenimiento de Usuarios", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes only the user whose name in txtusuario and whose id in Id_User both match one grid
    ''' row. For example, selecting id 5 "ana" and then typing "luis" finds no row, shows the
    ''' mismatch message and clears the selection.
    ''' </summary>
    Private Sub btneliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btneliminar.Click
        Try
            Dim dtd As New DataTable
            Dim uf As DataRow, Clave, Usuario As String
            Dim SwE As Boolean
            Usuario = Trim(txtusuario.Text)
            Clave = Trim(txtClave.Text)
            SwE = False
            dtd = Me.dgusuarios.DataSource
            ' A table holding one user refuses deletion, so the last remaining user cannot be
            ' removed here.
            If dtd.Rows.Count > 1 Then
                For Each uf In dtd.Rows
                    If Usuario = uf!nomuser And Id_User = uf!iduser Then
                        SwE = True
                    End If
                Next
                If SwE Then
                    Sql = "DELETE * from usuarios "
                    Sql = Sql & "Where nomuser=? and iduser=?"
                    ' Parameter order follows the placeholders: the name, then the id.
                    actualizar(Sql, Usuario, Id_User)
                    Id_User = 0
                Else
                    MessageBox.Show("El usuario " & Usuario & " Con id " & Id_User & vbCrLf & "No se puede eliminar, ya que no coincide" & vbCrLf & "Tiene que Seleccionar nuevamente un usuario", "Elimininacion de usuario", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Id_User = 0
                End If
            Else
                MessageBox.Show("Tiene que contar con varios usuarios para poder eliminarlos", "Elimininacion de usuario", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Id_User = 0
            End If
            Me.txtusuario.Text = ""
            Me.txtClave.Text = ""
            btnGenerar_Click(btnGenerar, e)
        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Mantenimiento de Usuarios", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Runs one statement with its values bound in array order. It commits on success and rolls
    ''' back on OleDb or concurrency errors. Every exception is handled here, so callers carry on
    ''' and refresh the grid even after a failed write.
    ''' </summary>
    Private Sub actualizar(ByVal sql As String, ByVal ParamArray valores() As Object)
        General.Conexion()
        ' BeginTransaction needs an open connection, so General.Conexion must leave dbcon open.
        Dim trans As OleDb.OleDbTransaction = dbcon.BeginTransaction()
        Dim comm As OleDb.OleDbCommand

        Try
            Debug.Write(vbCr + sql)
            comm = New OleDb.OleDbCommand(sql, dbcon)
            comm.Transaction = trans
            For Each valor As Object In valores
                ' OleDb ignores the parameter name "?" and binds by position, which is why callers
                ' pass values in placeholder order.
                comm.Parameters.AddWithValue("?", valor)
            Next
            comm.ExecuteNonQuery()
            Application.DoEvents()

            trans.Commit()


        Catch oleEx As OleDb.OleDbException
            trans.Rollback()
            MessageBox.Show("Error general en la base de datos: " & vbCrLf & oleEx.Message, "Error Data", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch cEX As DBConcurrencyException
            trans.Rollback()
            MessageBox.Show("Lo siento, los datos fueron actualizados por otro usuario: " & vbCrLf & cEX.Message, "Error Concurrencia", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch ex As Exception
            MessageBox.Show("Error: " + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' Runs after the Try on every path, because no Catch rethrows.
        General.dbcon.Close()
    End Sub

    ''' <summary>
    ''' Rebuilds the grid's table style for the currently bound table. It shows only iduser (header
    ''' Codigo, width 70) and nomuser (header Usuario, width 200), with alternating white and light
    ''' green rows.
    ''' </summary>
    Sub FormatearGrid()
        Dim tsData As KnowDotNet.KDNGrid.CGridTextBoxStyle
        Dim tsData1 As KnowDotNet.KDNGrid.CGridTextBoxStyle
        Dim DTsG As DataTable
        Dim tsG As DataGridTableStyle
        ' Old styles are cleared first, so repeated refreshes do not add a second style for the
        ' same table.
        dgusuarios.TableStyles.Clear()

        KnowDotNet.KDNGrid.CGrid.ClearTableStyles(dgusuarios)
        DTsG = dgusuarios.DataSource
        tsG = KnowDotNet.KDNGrid.CGrid.GetTableStyle(DTsG)
        tsG.AlternatingBackColor = Color.LightGreen
        tsG.BackColor = Color.White
        tsG.PreferredRowHeight = 30
        tsData = New KnowDotNet.KDNGrid.CGridTextBoxStyle("iduser", 70, _
                                        HorizontalAlignment.Center, True, _
                                        "Codigo", String.Empty, "")
        tsData.TextBox.HideSelection = True
        KnowDotNet.KDNGrid.CGrid.AddColumn(tsG, tsData)

        ' Adding this column after iduser gives it grid index 1, which dgusuarios_MouseUp relies
        ' on.
        tsData1 = New KnowDotNet.KDNGrid.CGridTextBoxStyle("nomuser", 200, _
                                            HorizontalAlignment.Center, True, _
                                            "Usuario", String.Empty, "")
        tsData1.TextBox.HideSelection = True
        KnowDotNet.KDNGrid.CGrid.AddColumn(tsG, tsData1)

        KnowDotNet.KDNGrid.CGrid.SetGridStyle(dgusuarios, DTsG, tsG)
        KnowDotNet.KDNGrid.CGrid.DisableAddNew(dgusuarios, Me)
    End Sub

End Class
