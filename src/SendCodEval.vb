Option Strict Off
Option Explicit On
Imports System.IO

''' <summary>
''' Screen that writes the catalogs (Codigos Internos) to a compressed .ECOD file, which
''' GetCodEval takes in on another installation. The tables go by the names and in the order that
''' GetCodEval.Actbase reads them; each is read whole with "select *", so its columns keep the
''' database's order, since Actbase inserts them by position.
''' </summary>
Public Class SendCodEval

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

    Dim Sql As String
    Private frm As frmload
    Dim zUtil As New ZipUtil
    Dim Tablas() As String = {"anno_periodo", "Categoria", "Macroproceso", "Estandar", "Tipo_Criterio", _
        "Criterio", "Departamento", "Provincia", "Distrito", "Tipo_Institucion", "Disas", "Red", "MicroRed", _
        "Fase", "Establecimiento", "Establecimiento_Tipo", "Criterio_Tipo_Estabablecimiento", "Estado_Eval"}

    Private Sub Form_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Try
            ' Turns the menu item back on when this form closes.
            CType(Me.MdiParent, frmPrincipal).Mnu_Her_Env.Enabled = True
        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Envio de Codigos Internos", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Asks for the folder, writes the catalogs there as ...\Acreditacion_CodigosyyyyMMdd_HHmm,
    ''' compresses that file to the same name plus ".ECOD" and deletes it, as EvalSend does with
    ''' its .ERES.
    ''' </summary>
    Private Sub btnGenerar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerar.Click
        Dim f As Form
        Try
            If SFD.ShowDialog Then
                Dim path As String = SFD.FolderPath
                If Directory.GetDirectoryRoot(SFD.FolderPath) <> SFD.FolderPath Then
                    path &= "\"
                End If
                Dim Sfilename As String = path & "Acreditacion_Codigos" & Format(Now(), "yyyyMMdd_HHmm")
                Dim files() As String = {Sfilename}
                frm = New frmload
                frm.Show()
                frm.lbltext.Text = "Generando Archivo de Codigos..." & vbCrLf & "Espere un momento..."
                Me.Hide()
                f = Me.MdiParent
                f.Enabled = False
                Application.DoEvents()
                General.crearXml(AlmacTab(), Sfilename)
                zUtil.Comprimir(files, Sfilename & ".ECOD", False)
                File.Delete(Sfilename)
                MessageBox.Show("Se creo satisfactoriamente el archivo " & vbCrLf & Sfilename & ".ECOD" & vbCrLf & _
                    "Ahora puede Enviar el archivo a su destino corespondiente", "Envio de Codigos Internos", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Envio de Codigos Internos", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not f Is Nothing Then
                Me.Show()
                f.Enabled = True
                frm.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' One DataTable per catalog, named as the catalog. Copy gives a table that belongs to no
    ''' DataSet, which Tables.Add requires.
    ''' </summary>
    Private Function AlmacTab() As DataSet
        Dim ds As New DataSet("Codigos")
        Dim dt As DataTable
        For Each cad As String In Tablas
            frm.lbltext.Text = "Generando Archivo de Codigos..." & vbCrLf & "Tabla " & cad & " ..."
            Application.DoEvents()
            Sql = "select * from " & cad
            dt = General.Consulta(Sql).Copy
            dt.TableName = cad
            ds.Tables.Add(dt)
        Next
        Return ds
    End Function

End Class
