Imports FolderBrowserDialog
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel.XlBorderWeight
Imports Microsoft.Office.Interop.Excel.XlCellType
Imports Microsoft.Office.Interop.Excel.XlVAlign
Imports System.data.sqlClient
Imports system.IO

Module General
    Public date_eva, Cod_est, Estab, Tipo_Ests, Fse, Fase, FechInic, FechFin, EvalLider As String
    Public perio, ano As Integer
    Public Usuario, Permiso As String
    Public Id_User As Integer
    Public dbcon As OleDb.OleDbConnection
    'Obtener una valor del archivo de configuración. 
    Public configXml As Xml.XmlDocument
    Public ficConfig As String
    Private valores As IDictionary = Nothing
    Private seccionAnt As String = ""


    ' -------------------------------------------------------------- 
    ' Escribe un valor en el archivo de configuración de windows 
    '(App.config o nombre-ejecutable.config). 
    'Entradas: 
    '   - seccion: sección-ancestro-estático en la que se escribe 
    '       el nombre-clave y el valor proporcionados. 
    '   - clave: nombre-clave a modificar. 
    '   - valor: texto con el nuevo valor a modificar. 
    ' -------------------------------------------------------------- 
    Public Sub cfgSetValue(ByVal seccion As String, _
       ByVal clave As String, ByVal valor As String)
        Dim nodo As Xml.XmlNode
        ' The key is placed inside a double-quoted XPath literal, so it must not contain a double
        ' quote.
        nodo = Configxml.SelectSingleNode(seccion & "/add[@key=""" & clave & """]")

        ' A missing key is not added, but the file is still saved.
        If Not nodo Is Nothing Then nodo.Attributes("value").InnerText = valor
        Configxml.Save(ficConfig)
    End Sub


    '------------------------------------------------------------ 
    ' Lee un valor del archivo de configuración de windows 
    '(App.config o nombre-ejecutable.config). La diferencia con 
    '"cfgGetValue" es que este método en la primera llamada a una 
    'sección carga todos los valores de golpe y los almacena en 
    'memoria, haciendo que las llamadas posteriores sean más rápidas. 
    'Entradas: 
    '   - seccion: sección-ancestro-estático en la que buscar el 
    '       nombre-clave y obtener el valor proporcionado. 
    '   - clave: nombre-clave a leer. 
    '   - predeterminado: valor a devolver si el nombre-clave 
    '       no existe. 
    'A tener en cuenta: 
    '   - Es sensible a mayúsculas y minúsculas. Configurar el 
    '       archivo de configuración en el mismo sentido. 
    'Salida: el valor almacenado en el archivo de configuración. 
    '------------------------------------------------------------ 
    Public Function cfgGetValueSection(ByVal seccion As String, _
          ByVal clave As String, ByVal predeterminado As String) As String
        ' The cache holds one section only. Asking for a different section drops it, so
        ' alternating between two sections reloads each one every time.
        If seccionAnt <> seccion Then
            valores = Nothing
            seccionAnt = seccion
        End If

        If valores Is Nothing Then
            ' This reads through the runtime configuration system, not configXml, so it does not
            ' go through the same path as cfgSetValue and cfgGetValue.
            valores = Configuration.ConfigurationSettings.GetConfig(seccion)
        End If
        If valores.Contains(clave) Then
            Return (valores.Item(clave).ToString())
        Else
            Return (predeterminado)
        End If
    End Function

    '------------------------------------------------------------ 
    ' Lee un valor del archivo de configuración de windows 
    '(App.config o nombre-ejecutable.config). 
    'Entradas: 
    '   - seccion: sección-ancestro-estático en la que buscar el 
    '       nombre-clave y obtener el valor proporcionado. 
    '   - clave: nombre-clave a leer. 
    '   - predeterminado: valor a devolver si el nombre-clave 
    '       no existe. 
    'A tener en cuenta: 
    '   - Es sensible a mayúsculas y minúsculas. Configurar el 
    '       archivo de configuración en el mismo sentido. 
    'Salida: el valor almacenado en el archivo de configuración. 
    '------------------------------------------------------------ 
    Public Function cfgGetValue(ByVal seccion As String, _
          ByVal clave As String, ByVal predeterminado As String) As String
        Dim nodo As Xml.XmlNode
        nodo = Configxml.SelectSingleNode(seccion & "/add[@key=""" & clave & """]")
        If Not nodo Is Nothing Then
            Return (nodo.Attributes("value").InnerText())
        Else
            Return (predeterminado)
        End If
    End Function

    Public Sub Conexion()
        Try
            Dim RutaBase As String = cfgGetValue("configuration/appSettings", "rutabase", Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Acreditacion\Config\BaseDatos\")
            Dim NombreConexion As String = cfgGetValue("configuration/appSettings", "base", "Acreditacion.mdb") 'valor por defecto
            Dim ConexionBD As String = cfgGetValue("configuration/appSettings", "conexion", "Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=<password>;Data Source=")
            ' This is plain concatenation, so rutabase must end with a backslash. For example,
            ' "C:\Datos\" and "Acreditacion.mdb" give "C:\Datos\Acreditacion.mdb".
            Dim Cadena As String = RutaBase & NombreConexion
            Debug.Write(vbCr & Cadena)
            If (File.Exists(Cadena) = False) Then
                Dim objNewFile As OpenFileDialog = New OpenFileDialog()
                With (objNewFile)
                    .DefaultExt = "*.mdb"
                    .Title = "Seleccione la Base de datos, ya que no se encuentra"
                    .Filter = "Base de Datos Access |*.mdb"
                    .CheckFileExists = False

                    ' CheckFileExists is off, so the file's existence is checked here instead. On
                    ' cancel, or if no existing file is chosen, no connection is opened.
                    If .ShowDialog = DialogResult.OK And (.FileName.Length > 0) And (File.Exists(.FileName) = True) Then
                        Cadena = .FileName
                        ' The directory is stored with a trailing backslash so the concatenation
                        ' above still forms a valid path on the next call.
                        cfgSetValue("configuration/appSettings", "rutabase", Path.GetDirectoryName(Cadena) & "\")
                        cfgSetValue("configuration/appSettings", "base", Path.GetFileName(Cadena))
                        ' The connection string is expected to end with "Data Source=" so the path
                        ' completes it.
                        dbcon = New OleDb.OleDbConnection(ConexionBD & Cadena & ";")
                        dbcon.Open()
                    End If
                End With
            Else
                dbcon = New OleDb.OleDbConnection(ConexionBD & Cadena & ";")
                dbcon.Open()
            End If
        Catch ex As Exception
            ' Only the message text is kept, prefixed with "Error:" and a line break. The original
            ' exception is not attached.
            Throw (New Exception("Error:" & vbCrLf & ex.Message))
        End Try
    End Sub
    Public Function Consulta(ByVal Sql As String) As DataTable
        Try
            ' Every query re-reads the settings and opens a fresh connection, which can show the
            ' file dialog. That connection is closed and disposed before returning.
            Conexion()
            Dim dts As DataSet = New DataSet
            Dim dta As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter(Sql, dbcon)

            dta.Fill(dts)
            dbcon.Close()
            dbcon.Dispose()
            dta.Dispose()

            ' Only the first result table is returned.
            Return dts.Tables(0)
        Catch ex As Exception
            ' A query that fails leaves no connection open on the file.
            If Not dbcon Is Nothing Then dbcon.Close()
            Throw (New Exception("Error:" & vbCrLf & ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Consulta whose values go as parameters, in the order of its ? marks.
    ''' </summary>
    Public Function Consulta(ByVal Sql As String, ByVal ParamArray valores() As Object) As DataTable
        Conexion()
        Dim cmd As New OleDb.OleDbCommand(Sql, dbcon)
        For Each valor As Object In valores
            cmd.Parameters.AddWithValue("?", valor)
        Next
        Dim dt As New DataTable
        Dim dta As New OleDb.OleDbDataAdapter(cmd)
        Try
            dta.Fill(dt)
        Finally
            dbcon.Close()
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' The form a password is kept in (Usuarios.passuser): a random salt and the PBKDF2 hash of the
    ''' password, both in Base64, as "salt:hash". Passwords count without regard to case, so the
    ''' lower-case text is hashed. Given the stored form, its salt is used again, so the result
    ''' equals it only for the same password.
    ''' </summary>
    Public Function HashClave(ByVal Clave As String, Optional ByVal Guardada As String = "") As String
        Dim sal(15) As Byte
        If Guardada.Contains(":") Then
            sal = Convert.FromBase64String(Guardada.Split(":"c)(0))
        Else
            Security.Cryptography.RandomNumberGenerator.Create().GetBytes(sal)
        End If
        Using kdf As New Security.Cryptography.Rfc2898DeriveBytes(Clave.ToLower, sal, 10000, Security.Cryptography.HashAlgorithmName.SHA256)
            Return Convert.ToBase64String(sal) & ":" & Convert.ToBase64String(kdf.GetBytes(32))
        End Using
    End Function

    Public Sub Activar_Desactivar(ByVal Valor As Boolean, ByVal ParamArray cmb() As ComboBox) 'FUNCION PARA HABILITAR O DESABILITAR UN COMBO
        If cmb.Length > 0 Then
            For Each combo As ComboBox In cmb
                combo.Enabled = Valor
            Next
        End If
    End Sub

    Public Sub LLenarCombos(ByVal cmb As ComboBox, ByVal datos As DataTable)
        cmb.DisplayMember = "Descripcion"
        cmb.ValueMember = "Codigo"
        With cmb
            .DataSource = datos
        End With
    End Sub

    '----------------------------------- AUTOCOMPLETAR EN COMBOS -----------------------------------
    Public Sub AutoCompleteCombo_KeyUp(ByVal cbo As ComboBox, ByVal e As KeyEventArgs)
        Select Case e.KeyCode
            ' Deletion and navigation keys skip autocompletion, so erasing or moving the cursor
            ' does not refill the text.
            Case Keys.Back, Keys.Left       ' retroceso y supr   
                Exit Sub
            Case Keys.Right     ' flechas   
                Exit Sub
            Case Keys.Up, Keys.Delete, Keys.Down
                Exit Sub    ' permitir tecla abajo y arriba   
        End Select
        ' buscar el texto tecleado   
        Dim texto As String = cbo.Text
        'buscar las coinicidencias con lo tecleado   
        Dim index As Integer = cbo.FindString(texto)
        ' resto de casos   
        If index >= 0 Then
            Dim item = cbo.Items(index)
            Dim nombre As String = cbo.GetItemText(item)
            ' FindString matches items that start with the typed text, ignoring case, so the rest
            ' of the item follows the typed length. For example, typing "lim" against "Lima Norte"
            ' yields "lim" plus a selected "a Norte", and the next key replaces the selection.
            Dim ampliacion As String = nombre.Substring(texto.Length)
            cbo.Text = texto & ampliacion
            cbo.SelectionStart = texto.Length
            cbo.SelectionLength = ampliacion.Length
        End If
    End Sub 'AutoCompleteCombo_KeyUp   
    Public Sub AutoCompleteCombo_Leave(ByVal cbo As ComboBox)
        Dim index As Integer
        ' FindStringExact returns -1 when nothing matches, which clears the selection.
        index = cbo.FindStringExact(cbo.Text)
        cbo.SelectedIndex = index
    End Sub  'AutoCompleteCombo_Leave   

    ''' <summary>
    ''' A result of 0 rejects the key. Only digits, backspace (8) and Enter (13) pass through.
    ''' </summary>
    Public Function ONumers(ByVal Keyascii As Short) As Short 'NUMEROS 
        If InStr("1234567890", Chr(Keyascii)) = 0 Then
            ONumers = 0
        Else
            ONumers = Keyascii
        End If
        Select Case Keyascii
            Case Keys.Back
                ONumers = Keyascii
            Case Keys.Enter
                ONumers = Keyascii
        End Select
    End Function

    Public Function OLetras(ByVal KeyAscii As Integer) As Integer
        ' Accepted letters come back in upper case. Ñ is allowed.
        KeyAscii = Asc(UCase(Chr(KeyAscii))) 'Convierte lo que se teclea a Mayusculas 
        If InStr("ABCDEFGHIJKLMNÑOPQRSTUVWXYZ", Chr(KeyAscii)) = 0 Then
            OLetras = 0
        Else
            OLetras = KeyAscii
        End If
        If KeyAscii = Keys.Back Then
            OLetras = KeyAscii
        End If
        If KeyAscii = Keys.Enter Then
            OLetras = KeyAscii
        End If

    End Function 'OLetras  

    Public Sub AbrirExcel(ByVal ruta As String)
        Dim Libro As Microsoft.Office.Interop.Excel.Workbook
        Dim App As New Microsoft.Office.Interop.Excel.Application
        Libro = App.Workbooks.Open(ruta)
        App.Visible = True
    End Sub

    Public Sub EliminaReferencias(ByRef Referencias As Object)
        Try
            While True
                ' ReleaseComObject returns the remaining reference count, so the loop repeats
                ' until it reaches zero. Any exception is swallowed, and the reference is still
                ' set to Nothing.
                If (System.Runtime.InteropServices.Marshal.ReleaseComObject(Referencias) <= 0) Then
                    Exit While
                End If
            End While
        Catch
        Finally
            Referencias = Nothing
        End Try
    End Sub

    Public Function DumpData(ByVal dt As System.Data.DataTable, _
                        ByVal oCells As Excel.Range, _
                        ByVal i As String) As String
        Dim iColCount As Integer
        Dim iRowCount As Integer
        Dim iCol As Integer
        Dim iRow As Integer
        Dim oRow As DataRow
        Dim ItemArr As Object()

        iColCount = dt.Columns.Count - 1

        For iCol = 0 To iColCount
            ' Column names go in row i and data start at row i + 1. For example, i = "3" puts
            ' headers in row 3 and the first data row in row 4.
            oCells.Item(i, iCol + 1) = dt.Columns(iCol).ToString()
        Next


        iRowCount = dt.Rows.Count - 1

        For iRow = 0 To iRowCount
            oRow = dt.Rows(iRow)
            ItemArr = oRow.ItemArray
            For iCol = 0 To UBound(ItemArr)
                oCells.Item(iRow + CDbl(i) + 1, iCol + 1) = ItemArr(iCol).ToString()
            Next
        Next

    End Function

#Region "metodos Acreditación" 'Metodos Agregados

    'metodo permite maximizar la ventana
    Public Sub Maximizar(ByVal f As Form)
        With f
            .WindowState = FormWindowState.Maximized
        End With
    End Sub

    Public Function InList(ByVal Valor As Object, ByVal ParamArray Lista() As Object) As Boolean
        Dim i As Integer, Lresp As Boolean

        Lresp = False
        ' With an empty list UBound is -1, so the loop never runs and the result is False.
        For i = 0 To UBound(Lista)
            If Valor = Lista(i) Then
                Lresp = True
                Exit For
            End If
        Next
        InList = Lresp
    End Function

    Public Sub crearXml(ByVal ds As System.Data.DataSet, ByVal sfilename As String)

        ' An existing file at this path is overwritten.
        Dim objStreamWriter As New StreamWriter(sfilename)
        ' The schema is embedded so the ReadSchema loaders can rebuild the tables and their column
        ' types.
        ds.WriteXml(objStreamWriter, XmlWriteMode.WriteSchema)
        objStreamWriter.Close()

    End Sub

    Public Sub XReadXml(ByRef ds As System.Data.DataSet, ByVal sfilename As String)

        ' FileMode.Open throws if the file does not exist.
        Dim objStream As New FileStream(sfilename, _
            FileMode.Open)

        Dim objStreamReader As New Xml.XmlTextReader(objStream)
        ' With no resolver, external entities and DTD references in the file are not fetched.
        objStreamReader.XmlResolver = Nothing

        Try
            ds.ReadXml(objStreamReader, XmlReadMode.ReadSchema)
        Finally
            objStreamReader.Close()
            objStream.Close()
        End Try

    End Sub

    Public Sub XXReadXml(ByRef ds As System.Data.DataSet, ByVal sfilename As String)
        Dim objStream As New FileStream(sfilename, _
            FileMode.Open)
        Dim objStreamReader As New Xml.XmlTextReader(objStream)
        objStreamReader.XmlResolver = Nothing
        Dim objTable As System.Data.DataTable
        For Each objTable In ds.Tables
            ' BeginLoadData suspends notifications, index maintenance and constraints during the
            ' load. EndLoadData turns them back on and can throw if the loaded rows break a
            ' constraint.
            objTable.BeginLoadData()
        Next
        Try
            ds.ReadXml(objStreamReader, XmlReadMode.ReadSchema)
            For Each objTable In ds.Tables
                objTable.EndLoadData()
            Next
        Finally
            objStreamReader.Close()
            objStream.Close()
        End Try
    End Sub

#End Region

End Module
