Imports System.Drawing.Printing

''' <summary>
''' Prints a report page by page on a PrintDocument: for each page it raises Titulos, then Cuerpo,
''' then lays out the lines kept from the pages before. What the body writes past the page's foot
''' (or after SigPag = True) is kept in Buf and printed on the pages that follow, under their
''' titles; a line "%NEX%" begins a new page and "%FIN%" ends the report. Positions are in the
''' page's units (hundredths of an inch).
''' </summary>
Public Class Impresion
    Public Event Titulos()
    Public Event Cuerpo()
    ''' <summary>True: the pages go to the printer; False: a print preview window shows them.</summary>
    Public Print As Boolean
    ''' <summary>True: what the body writes next goes on a new page.</summary>
    Public SigPag As Boolean
    ''' <summary>Where the next text goes, the top margin and the right edge of the printable area.</summary>
    Public X, Y, MSuperior, MDerecho As Single
    ''' <summary>Lines of the body that did not fit on the page yet.</summary>
    Public Buf As New ArrayList

    Private WithEvents Doc As New PrintDocument
    Private g As Graphics
    Private Area As Rectangle
    Private Letra As New Font("Courier New", 10)
    Private Alto As Single
    Private EnCuerpo As Boolean
    Private Formato As New StringFormat(StringFormat.GenericTypographic)

    Private Class Linea
        Public Texto As String
        Public Seguir As Boolean
        Public Letra As Font
    End Class

    ''' <summary>Runs the document on paper named papel, to the printer or to the preview as Print says.</summary>
    Public Sub GenerarReporte(ByVal horizontal As Boolean, ByVal papel As String)
        Formato.FormatFlags = Formato.FormatFlags Or StringFormatFlags.MeasureTrailingSpaces
        For Each p As PaperSize In Doc.PrinterSettings.PaperSizes
            If p.PaperName = papel Then Doc.DefaultPageSettings.PaperSize = p
        Next
        ' Landscape goes as the paper turned, not as PageSettings.Landscape: CUPS turns every page
        ' after the first of a job that Mono sends as landscape once more, cutting it.
        If horizontal Then
            Dim p As PaperSize = Doc.DefaultPageSettings.PaperSize
            Doc.DefaultPageSettings.PaperSize = New PaperSize(p.PaperName, p.Height, p.Width)
        End If
        If Print Then
            Doc.Print()
        Else
            Dim vista As New PrintPreviewDialog
            vista.Document = Doc
            vista.WindowState = FormWindowState.Maximized
            vista.ShowDialog()
            vista.Dispose()
        End If
    End Sub

    Private Sub Doc_BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs) Handles Doc.BeginPrint
        Buf.Clear()
    End Sub

    Private Sub Doc_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles Doc.PrintPage
        Dim sigue As Boolean = Buf.Count > 0
        g = e.Graphics : Area = e.MarginBounds
        X = Area.Left : Y = Area.Top : MSuperior = Area.Top : MDerecho = Area.Right : Alto = 0
        If Not Doc.PrintController.IsPreview Then
            ' Mono's printer Graphics draws lines in hundredths of an inch but text as if they were
            ' points: the page goes in points, scaled so that its units stay hundredths (the same
            ' Graphics serves every page).
            g.PageUnit = GraphicsUnit.Point
            g.Transform = New Drawing2D.Matrix(0.72, 0, 0, 0.72, 0, 0)
        End If
        RaiseEvent Titulos()
        EnCuerpo = True
        RaiseEvent Cuerpo()
        EnCuerpo = False
        ' The lines kept from the pages before, until the page is full.
        Do While sigue And Buf.Count > 0
            Dim l As Linea = Buf(0)
            If l.Texto = "%FIN%" Then Buf.Clear() : Exit Do
            If l.Texto = "%NEX%" Then Buf.RemoveAt(0) : Exit Do
            If Y + l.Letra.GetHeight(100) > Area.Bottom Then Exit Do
            Buf.RemoveAt(0)
            Escribir(l)
        Loop
        If Buf.Count > 0 AndAlso CType(Buf(0), Linea).Texto = "%FIN%" Then Buf.Clear()
        e.HasMorePages = Buf.Count > 0
    End Sub

    ''' <summary>Writes texto and goes to the next line, or stays on the line when seguir is True.</summary>
    Public Sub Imprimir(ByVal texto As String, Optional ByVal seguir As Boolean = False)
        Dim l As New Linea With {.Texto = texto, .Seguir = seguir, .Letra = Letra}
        If EnCuerpo And (SigPag Or Buf.Count > 0 Or texto = "%NEX%" Or texto = "%FIN%" Or Y + Letra.GetHeight(100) > Area.Bottom) Then
            Buf.Add(l)
        Else
            Escribir(l)
        End If
    End Sub

    Private Sub Escribir(ByVal l As Linea)
        g.DrawString(l.Texto, l.Letra, Brushes.Black, X, Y, Formato)
        Alto = Math.Max(Alto, l.Letra.GetHeight(100))
        If l.Seguir Then
            X += g.MeasureString(l.Texto, l.Letra, New PointF(X, Y), Formato).Width
        Else
            X = Area.Left : Y += Alto : Alto = 0
        End If
    End Sub

    Public Sub SalLinea(ByVal n As Integer)
        For i As Integer = 1 To n
            Imprimir("")
        Next
    End Sub

    ''' <summary>Sets the font; Courier New, where it is not installed, comes out as Liberation Mono (same widths).</summary>
    Public Sub Fuente(ByVal nombre As String, ByVal tamano As Single, ByVal estilo As FontStyle)
        Letra = New Font(nombre, tamano, estilo)
        If nombre = "Courier New" And Letra.Name <> nombre Then Letra = New Font("Liberation Mono", tamano, estilo)
    End Sub

    Public Sub Fuente(ByVal estilo As FontStyle)
        Letra = New Font(Letra, estilo)
    End Sub

    Public Sub Imagen(ByVal img As Image, ByVal x As Single, ByVal y As Single, ByVal w As Single, ByVal h As Single)
        g.DrawImage(img, x, y, w, h)
    End Sub

    ''' <summary>Writes a line in the top margin: izq at the left, centro in the middle, der at the right.</summary>
    Public Sub CabPagina(ByVal izq As String, ByVal centro As String, ByVal der As String)
        Extremos(izq, centro, der, (Area.Top - Letra.GetHeight(100)) / 2)
    End Sub

    ''' <summary>Writes a line in the bottom margin, as CabPagina does in the top one.</summary>
    Public Sub PiePagina(ByVal izq As String, ByVal centro As String, ByVal der As String)
        Extremos(izq, centro, der, Area.Bottom + (Area.Top - Letra.GetHeight(100)) / 2)
    End Sub

    Private Sub Extremos(ByVal izq As String, ByVal centro As String, ByVal der As String, ByVal arriba As Single)
        Dim r As New RectangleF(Area.Left, arriba, Area.Width, Letra.GetHeight(100))
        Dim f As New StringFormat
        g.DrawString(izq, Letra, Brushes.Black, r, f)
        f.Alignment = StringAlignment.Center
        g.DrawString(centro, Letra, Brushes.Black, r, f)
        f.Alignment = StringAlignment.Far
        g.DrawString(der, Letra, Brushes.Black, r, f)
    End Sub
End Class
