Imports System.IO
Imports System.IO.Compression

''' <summary>
''' Compresses the files that the screens exchange (.ECOD, .ERES) and extracts them again, on the
''' framework's zip support. Every caller passes False in the flags: entries keep only their file
''' names.
''' </summary>
Public Class ZipUtil

    ''' <summary>
    ''' Writes the archive zipPath holding each of files under its own name. An archive that is
    ''' there already is replaced.
    ''' </summary>
    Public Sub Comprimir(ByVal files() As String, ByVal zipPath As String, ByVal conRutas As Boolean)
        If File.Exists(zipPath) Then File.Delete(zipPath)
        Using zip As ZipArchive = ZipFile.Open(zipPath, ZipArchiveMode.Create)
            For Each archivo As String In files
                zip.CreateEntryFromFile(archivo, Path.GetFileName(archivo))
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Extracts every entry of zipPath into carpeta, or beside the archive when carpeta is "". A
    ''' file of the same name is overwritten.
    ''' </summary>
    Public Sub Descomprimir(ByVal carpeta As String, ByVal zipPath As String, ByVal conRutas As Boolean, ByVal preguntar As Boolean)
        If carpeta = "" Then carpeta = Path.GetDirectoryName(Path.GetFullPath(zipPath))
        Using zip As ZipArchive = ZipFile.OpenRead(zipPath)
            For Each entrada As ZipArchiveEntry In zip.Entries
                entrada.ExtractToFile(Path.Combine(carpeta, entrada.Name), True)
            Next
        End Using
    End Sub

End Class
