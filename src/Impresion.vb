Public Class Impresion
    Public Event Titulos()
    Public Event Cuerpo()
    Public Print As Boolean
    Public SigPag As Boolean
    Public X, Y, MSuperior, MDerecho As Single
    Public Buf As New ArrayList
    Public Sub GenerarReporte(ByVal horizontal As Boolean, ByVal papel As String)
    End Sub
    Public Sub Imprimir(ByVal texto As String, Optional ByVal seguir As Boolean = False)
    End Sub
    Public Sub SalLinea(ByVal n As Integer)
    End Sub
    Public Sub Fuente(ByVal nombre As String, ByVal tamano As Single, ByVal estilo As FontStyle)
    End Sub
    Public Sub Fuente(ByVal estilo As FontStyle)
    End Sub
    Public Sub Imagen(ByVal img As Image, ByVal x As Single, ByVal y As Single, ByVal w As Single, ByVal h As Single)
    End Sub
    Public Sub CabPagina(ByVal izq As String, ByVal centro As String, ByVal der As String)
    End Sub
    Public Sub PiePagina(ByVal izq As String, ByVal centro As String, ByVal der As String)
    End Sub
End Class
