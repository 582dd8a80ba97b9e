' Stand-in for System.Data.OleDb with the Jet provider, which can't be had here (Mono's OleDb
' throws). Compiled into the program, it takes the place of the framework's types and hands the
' work on to SQLite through Debian's Mono.Data.Sqlite. It opens the file named by "Data Source="
' and takes the Jet SQL of the program as written: DELETE * FROM, + joining text, val, mid,
' InStr(start, text, find), cstr, and ? parameters bound by position.
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Implements IDisposable

        Private Shared funcionesRegistradas As Boolean = False
        Friend Conn As SqliteConnection
        Friend Transaccion As OleDbTransaction

        Public Sub New(ByVal connectionString As String)
            Dim ruta As String = ""
            ' Only the Data Source key is read; Provider and every other key in the string are
            ' ignored, unlike the framework's connection, which hands them to the provider.
            For Each parte As String In connectionString.Split(";"c)
                Dim i As Integer = parte.IndexOf("="c)
                If i > 0 AndAlso parte.Substring(0, i).Trim().ToLower() = "data source" Then ruta = parte.Substring(i + 1).Trim()
            Next
            ruta = ruta.Replace("\"c, IO.Path.DirectorySeparatorChar)
            If Not funcionesRegistradas Then
                SqliteFunction.RegisterFunction(GetType(JetVal))
                SqliteFunction.RegisterFunction(GetType(JetMid2))
                SqliteFunction.RegisterFunction(GetType(JetMid3))
                SqliteFunction.RegisterFunction(GetType(JetInStr))
                SqliteFunction.RegisterFunction(GetType(JetCStr))
                funcionesRegistradas = True
            End If
            Conn = New SqliteConnection("Data Source=" & ruta & ";Version=3")
        End Sub

        Public Sub Open()
            Try
                ' SQLite creates an empty file when none exists at the path, where Jet's Open
                ' throws because the database cannot be found.
                Conn.Open()
            Catch ex As SqliteException
                Throw New OleDbException(ex.Message, ex)
            End Try
        End Sub

        Public Function BeginTransaction() As OleDbTransaction
            Transaccion = New OleDbTransaction(Me, Conn.BeginTransaction())
            Return Transaccion
        End Function

        ' Closing with a transaction still pending rolls it back, as Jet does.
        Public Sub Close()
            If Transaccion IsNot Nothing Then Transaccion.Rollback()
            Conn.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
            Conn.Dispose()
        End Sub
    End Class

    Public Class OleDbTransaction
        Private ReadOnly conexion As OleDbConnection
        Friend ReadOnly Trans As SqliteTransaction

        Friend Sub New(ByVal conexion As OleDbConnection, ByVal trans As SqliteTransaction)
            Me.conexion = conexion
            Me.Trans = trans
        End Sub

        Public Sub Commit()
            Trans.Commit()
            conexion.Transaccion = Nothing
        End Sub

        Public Sub Rollback()
            ' A transaction that was already committed or rolled back is passed over silently
            ' here, while the framework's Rollback throws InvalidOperationException on it.
            If conexion.Transaccion Is Me Then
                Trans.Rollback()
                conexion.Transaccion = Nothing
            End If
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Friend ReadOnly Valores As New ArrayList

        Public Sub AddWithValue(ByVal parameterName As String, ByVal value As Object)
            Valores.Add(value)
        End Sub
    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Private ReadOnly sql As String
        Private ReadOnly conexion As OleDbConnection
        Public Property Transaction As OleDbTransaction
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            sql = cmdText
            conexion = connection
        End Sub

        Private Function Crear() As SqliteCommand
            ' A connection with a pending transaction runs only commands that carry it.
            If conexion.Transaccion IsNot Nothing AndAlso Transaction IsNot conexion.Transaccion Then
                Throw New InvalidOperationException("El comando no tiene la transaccion pendiente de la conexion.")
            End If
            Dim n As Integer = 0
            Dim cmd As New SqliteCommand(JetSql.Traducir(sql, n), conexion.Conn)
            If Transaction IsNot Nothing Then cmd.Transaction = Transaction.Trans
            For i As Integer = 0 To n - 1
                Dim valor As Object = If(i < Parameters.Valores.Count, Parameters.Valores(i), DBNull.Value)
                cmd.Parameters.Add(New SqliteParameter("@p" & i, If(valor, DBNull.Value)))
            Next
            Return cmd
        End Function

        ' Runs paso on the SQLite command; a database error reaches the caller as an OleDbException.
        Friend Function Ejecutar(Of T)(ByVal paso As Func(Of SqliteCommand, T)) As T
            Try
                Using cmd As SqliteCommand = Crear()
                    Return paso(cmd)
                End Using
            Catch ex As SqliteException
                Throw New OleDbException(ex.Message, ex)
            End Try
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return Ejecutar(Function(cmd) cmd.ExecuteNonQuery())
        End Function

        ''' <summary>
        ''' The body is empty here, because each SQLite command lives only for one call of Ejecutar
        ''' and is disposed there.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Implements IDisposable

        Private ReadOnly comando As OleDbCommand

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As OleDbConnection)
            comando = New OleDbCommand(selectCommandText, selectConnection)
        End Sub

        Public Sub New(ByVal selectCommand As OleDbCommand)
            comando = selectCommand
        End Sub

        Public Function Fill(ByVal dataSet As DataSet) As Integer
            Return comando.Ejecutar(Function(cmd) New SqliteDataAdapter(cmd).Fill(dataSet))
        End Function

        Public Function Fill(ByVal dataTable As DataTable) As Integer
            Return comando.Ejecutar(Function(cmd) New SqliteDataAdapter(cmd).Fill(dataTable))
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class OleDbException
        Inherits Common.DbException

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub
    End Class

    ' Rewrites the Jet dialect that the program writes into SQLite's.
    Friend Module JetSql

        Public Function Traducir(ByVal sql As String, ByRef parametros As Integer) As String
            sql = Regex.Replace(sql, "\bdelete\s+\*\s+from\b", "DELETE FROM", RegexOptions.IgnoreCase)

            Dim sb As New StringBuilder
            Dim funciones As New Stack
            ' What the last token was: "'" a text literal, "cstr" the end of a cstr(...) call.
            Dim ultimo As String = ""
            Dim i As Integer = 0
            parametros = 0
            While i < sql.Length
                Dim ch As Char = sql(i)
                Dim token As String = ch
                Dim tipo As String = ""
                Dim consumido As Integer = 1
                If ch = "'"c Then
                    Dim j As Integer = i + 1
                    While j < sql.Length AndAlso Not (sql(j) = "'"c AndAlso Not (j + 1 < sql.Length AndAlso sql(j + 1) = "'"c))
                        j += If(sql(j) = "'"c, 2, 1)
                    End While
                    token = sql.Substring(i, Math.Min(j, sql.Length - 1) - i + 1)
                    tipo = "'"
                    consumido = token.Length
                ElseIf ch = "?"c Then
                    sb.Append("@p" & parametros)
                    parametros += 1
                    token = ""
                ElseIf ch = "("c Then
                    funciones.Push(Regex.Match(sb.ToString(), "(\w*)\s*$").Groups(1).Value.ToLower())
                ElseIf ch = ")"c Then
                    tipo = If(funciones.Count > 0, CStr(funciones.Pop()), "")
                ElseIf ch = "+"c Then
                    Dim despues As String = sql.Substring(i + 1).TrimStart().ToLower()
                    ' + becomes || only next to a text literal or a cstr call, so + between two
                    ' text columns stays a numeric sum in SQLite, where Jet would join the text.
                    If ultimo = "'" OrElse ultimo = "cstr" OrElse despues.StartsWith("'") OrElse despues.StartsWith("cstr(") Then token = "||"
                ElseIf Char.IsLetter(ch) OrElse ch = "_"c Then
                    token = Regex.Match(sql.Substring(i), "^\w+").Value
                    consumido = token.Length
                End If
                sb.Append(token)
                i += consumido
                If Not Char.IsWhiteSpace(ch) Then ultimo = tipo
            End While
            Return sb.ToString()
        End Function

        Friend Function Texto(ByVal valor As Object) As String
            If valor Is Nothing OrElse TypeOf valor Is DBNull Then Return Nothing
            If TypeOf valor Is Double Then Return CDbl(valor).ToString(Globalization.CultureInfo.InvariantCulture)
            Return Convert.ToString(valor, Globalization.CultureInfo.InvariantCulture)
        End Function
    End Module

    ' Val(text): the number at the start of the text, 0 when there is none.
    <SqliteFunction(Name:="val", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class JetVal
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Dim s As String = If(JetSql.Texto(args(0)), "").Replace(" ", "")
            Dim m As Match = Regex.Match(s, "^[+-]?(\d+\.?\d*|\.\d+)([eE][+-]?\d+)?")
            If Not m.Success Then Return 0
            Return Double.Parse(m.Value, Globalization.CultureInfo.InvariantCulture)
        End Function
    End Class

    ' Mid(text, start[, length]), counting from 1.
    <SqliteFunction(Name:="mid", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class JetMid2
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Dim s As String = JetSql.Texto(args(0))
            If s Is Nothing Then Return DBNull.Value
            Return Mid(s, CInt(args(1)))
        End Function
    End Class

    <SqliteFunction(Name:="mid", Arguments:=3, FuncType:=FunctionType.Scalar)>
    Friend Class JetMid3
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Dim s As String = JetSql.Texto(args(0))
            If s Is Nothing Then Return DBNull.Value
            Return Mid(s, CInt(args(1)), CInt(args(2)))
        End Function
    End Class

    ' InStr(start, text, find): the position of find from start on, counting from 1; 0 if absent.
    <SqliteFunction(Name:="instr", Arguments:=3, FuncType:=FunctionType.Scalar)>
    Friend Class JetInStr
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Dim s As String = JetSql.Texto(args(1))
            Dim f As String = JetSql.Texto(args(2))
            If s Is Nothing OrElse f Is Nothing Then Return DBNull.Value
            Return InStr(CInt(args(0)), s, f)
        End Function
    End Class

    <SqliteFunction(Name:="cstr", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class JetCStr
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Dim s As String = JetSql.Texto(args(0))
            Return If(s, CObj(DBNull.Value))
        End Function
    End Class

End Namespace
