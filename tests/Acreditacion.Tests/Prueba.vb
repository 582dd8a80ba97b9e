Imports System.Reflection
Imports System.Threading

''' <summary>
''' What the tests share: a fresh database made from the shipped schema in a folder of its own
''' (the program's .config points at BaseDatos/ there), the program's start, and the answers given
''' to the message boxes and file dialogs that the screens open while a test runs.
''' </summary>
Public Module Prueba
    ' WinForms wants one thread for all the tests: xunit runs them one at a time on it.
    Public ReadOnly Bloqueo As New Object

    Public Carpeta As String
    ''' <summary>Texts of the message boxes shown, in order.</summary>
    Public Mensajes As New List(Of String)
    ''' <summary>Answers for the next dialogs: a DialogResult for a message box, a path for a file or folder dialog.</summary>
    Public Respuestas As New Queue(Of Object)
    Private WithEvents reloj As System.Windows.Forms.Timer
    ' xunit may run each test class on a thread of its own, and a timer ticks on its own thread only.
    Private hiloReloj As Thread

    ''' <summary>The catalogs of Datos.sql: one institution type, two facilities, five criteria.</summary>
    Public Function Catalogos() As String
        Return File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Datos.sql"))
    End Function

    ''' <summary>Makes a new folder with a database from the schema and starts the program's settings there.</summary>
    Public Function NuevaBase(Optional ByVal script As String = "") As String
        Carpeta = Path.Combine(Path.GetTempPath(), "acred_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(Carpeta, "BaseDatos"))
        Dim esquema As String = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "BaseDatos", "Acreditacion.sql"))
        Ejecutar(esquema & script)
        Environment.CurrentDirectory = Carpeta
        ' The start of the program loads its .config; every screen reads it from there.
        Dim inicio As New frmmain
        inicio.Dispose()
        Mensajes.Clear()
        Respuestas.Clear()
        If hiloReloj IsNot Thread.CurrentThread Then
            hiloReloj = Thread.CurrentThread
            reloj = New System.Windows.Forms.Timer With {.Interval = 50}
            reloj.Start()
            ' An exception that escapes a screen's handlers would end the program's message loop:
            ' it is kept among the messages, where the tests see it.
            AddHandler Application.ThreadException, Sub(o, ev) Mensajes.Add("Excepcion: " & ev.Exception.ToString())
        End If
        Return Carpeta
    End Function

    Public Function RutaBase() As String
        Return Path.Combine(Carpeta, "BaseDatos", "Acreditacion.mdb")
    End Function

    ''' <summary>Runs SQL on the test's database straight through SQLite.</summary>
    Public Sub Ejecutar(ByVal sql As String)
        Using cn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & RutaBase() & ";Version=3")
            cn.Open()
            Using cmd As New Mono.Data.Sqlite.SqliteCommand(sql, cn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Public Function Leer(ByVal sql As String) As DataTable
        Using cn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & RutaBase() & ";Version=3")
            cn.Open()
            Dim dt As New DataTable
            Using da As New Mono.Data.Sqlite.SqliteDataAdapter(sql, cn)
                da.Fill(dt)
            End Using
            Return dt
        End Using
    End Function

    ''' <summary>The main window, shown, as the start opens it after the sign-in.</summary>
    Public Function Principal() As frmPrincipal
        Dim p As New frmPrincipal
        p.WindowState = FormWindowState.Normal
        p.Show()
        Application.DoEvents()
        Return p
    End Function

    ''' <summary>The MDI child of type T that a menu click opened.</summary>
    Public Function Hijo(Of T As Form)(ByVal p As frmPrincipal) As T
        Application.DoEvents()
        For Each f As Form In p.MdiChildren
            If TypeOf f Is T Then Return DirectCast(f, T)
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The sign-in dialog as Main shows it, given a user and a password: True when it returns OK;
    ''' else Cancelar closes it.
    ''' </summary>
    Public Function Entra(ByVal usuario As String, ByVal clave As String) As Boolean
        Dim fm As New frmmain
        AddHandler fm.Shown, Sub()
                                 fm.txtUsuario.Text = usuario
                                 fm.txtClave.Text = clave
                                 fm.btnAceptar.PerformClick()
                                 If fm.DialogResult <> DialogResult.OK Then fm.btnCancelar.PerformClick()
                             End Sub
        Entra = fm.ShowDialog() = DialogResult.OK
        fm.Close()
    End Function

    ''' <summary>An item picked in a combo by the user, who commits the choice.</summary>
    Public Sub Elegir(ByVal combo As ComboBox, ByVal indice As Integer)
        combo.SelectedIndex = indice
        GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(combo, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>Text of all the message boxes shown so far, one after the other.</summary>
    Public Function TodosLosMensajes() As String
        Return String.Join(vbLf, Mensajes)
    End Function

    Private Function Campo(ByVal o As Object, ByVal nombre As String) As Object
        Dim t As Type = o.GetType()
        While t IsNot Nothing
            Dim f As FieldInfo = t.GetField(nombre, BindingFlags.NonPublic Or BindingFlags.Instance)
            If f IsNot Nothing Then Return f.GetValue(o)
            t = t.BaseType
        End While
        Return Nothing
    End Function

    ' Answers whatever dialog is open: message boxes get the next DialogResult queued (OK when
    ' none is), file dialogs the next path queued (Cancel when none is).
    Private Sub reloj_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles reloj.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If Not f.Visible Then Continue For
            Dim tipo As String = f.GetType().Name
            If tipo = "MessageBoxForm" Then
                Mensajes.Add(CStr(Campo(f, "msgbox_text")))
                Dim r As DialogResult = DialogResult.OK
                If Respuestas.Count > 0 AndAlso TypeOf Respuestas.Peek() Is DialogResult Then r = CType(Respuestas.Dequeue(), DialogResult)
                If r = DialogResult.OK AndAlso CType(Campo(f, "msgbox_buttons"), MessageBoxButtons) = MessageBoxButtons.YesNo Then r = DialogResult.Yes
                f.DialogResult = r
            ElseIf tipo = "DialogForm" Then
                Dim dlg As Object = Campo(f, "owner")
                Dim ruta As String = Nothing
                If Respuestas.Count > 0 AndAlso TypeOf Respuestas.Peek() Is String Then ruta = CStr(Respuestas.Dequeue())
                If ruta Is Nothing Then
                    f.DialogResult = DialogResult.Cancel
                ElseIf TypeOf dlg Is FileDialog Then
                    CType(Campo(dlg, "fileNameComboBox"), ComboBox).Text = ruta
                    CType(Campo(dlg, "openSaveButton"), Button).PerformClick()
                ElseIf TypeOf dlg Is FolderBrowserDialog Then
                    CType(dlg, FolderBrowserDialog).SelectedPath = ruta
                    CType(Campo(dlg, "okButton"), Button).PerformClick()
                End If
            End If
        Next
    End Sub
End Module
