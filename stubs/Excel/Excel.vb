' Stand-in for Microsoft.Office.Interop.Excel: Excel, the host program, is not on these machines.
' A workbook is kept as sheets of cells and read and written as SpreadsheetML 2003 XML, a format
' Excel opens. It holds only the members that Fimp.ToExcel, General.AbrirExcel, General.DumpData
' and ComEv call. Values, sheet names, sheet copies, cleared and deleted ranges are real; formats
' (PasteSpecial of formats, RowHeight, Font.Bold) are taken and not kept, and Visible shows no
' window.
Imports System.Collections.Generic
Imports System.Globalization
Imports System.Xml

Namespace Global.Microsoft.Office.Interop.Excel
    Public Enum XlPasteType
        xlPasteFormats = -4122
    End Enum
    Public Enum XlPasteSpecialOperation
        xlPasteSpecialOperationNone = -4142
    End Enum

    Public Class Application
        Public Visible As Boolean
        Public ReadOnly Workbooks As New Workbooks
        Public Sub Quit()
        End Sub
    End Class

    Public Class ApplicationClass
        Inherits Application
    End Class

    Public Class Workbooks
        Inherits List(Of Workbook)

        Public Function Open(ByVal ruta As String) As Workbook
            Dim libro As New Workbook
            libro.Leer(ruta)
            Add(libro)
            Return libro
        End Function

        ''' <summary>A new workbook with one empty sheet, as Excel makes it.</summary>
        Public Overloads Function Add() As Workbook
            Dim libro As New Workbook
            libro.Worksheets.Agregar(New Worksheet With {.Name = "Hoja1"}, 0)
            Add(libro)
            Return libro
        End Function
    End Class

    Public Class Workbook
        Friend Const ss As String = "urn:schemas-microsoft-com:office:spreadsheet"
        Public ReadOnly Worksheets As New Sheets
        Private ruta As String

        Friend Sub Leer(ByVal ruta As String)
            Me.ruta = ruta
            Dim doc As New XmlDocument
            doc.Load(ruta)
            For Each nodoHoja As XmlElement In doc.DocumentElement.GetElementsByTagName("Worksheet", ss)
                Dim hoja As New Worksheet With {.Name = nodoHoja.GetAttribute("Name", ss)}
                Dim fila As Integer = 0
                For Each nodoFila As XmlElement In nodoHoja.GetElementsByTagName("Row", ss)
                    fila = Indice(nodoFila, fila)
                    Dim col As Integer = 0
                    For Each nodoCelda As XmlElement In nodoFila.GetElementsByTagName("Cell", ss)
                        col = Indice(nodoCelda, col)
                        For Each dato As XmlElement In nodoCelda.GetElementsByTagName("Data", ss)
                            If dato.GetAttribute("Type", ss) = "Number" Then
                                hoja.Celda(fila, col) = Double.Parse(dato.InnerText, CultureInfo.InvariantCulture)
                            Else
                                hoja.Celda(fila, col) = dato.InnerText
                            End If
                        Next
                    Next
                Next
                Worksheets.Agregar(hoja, Worksheets.Lista.Count)
            Next
        End Sub

        ' A row or cell without ss:Index follows the one before it.
        Private Shared Function Indice(ByVal nodo As XmlElement, ByVal anterior As Integer) As Integer
            If nodo.HasAttribute("Index", ss) Then Return CInt(nodo.GetAttribute("Index", ss))
            Return anterior + 1
        End Function

        Public Sub SaveAs(ByVal ruta As String)
            Me.ruta = ruta
            Save()
        End Sub

        Public Sub Save()
            Dim doc As New XmlDocument
            doc.AppendChild(doc.CreateXmlDeclaration("1.0", "utf-8", Nothing))
            doc.AppendChild(doc.CreateProcessingInstruction("mso-application", "progid=""Excel.Sheet"""))
            Dim libro As XmlElement = doc.AppendChild(doc.CreateElement("Workbook", ss))
            libro.SetAttribute("xmlns:ss", ss)
            For Each hoja As Worksheet In Worksheets.Lista
                Dim nodoHoja As XmlElement = libro.AppendChild(doc.CreateElement("Worksheet", ss))
                Atributo(nodoHoja, "Name", hoja.Name)
                Dim tabla As XmlElement = nodoHoja.AppendChild(doc.CreateElement("Table", ss))
                For Each fila As KeyValuePair(Of Integer, SortedDictionary(Of Integer, Object)) In hoja.Celdas
                    If fila.Value.Count = 0 Then Continue For
                    Dim nodoFila As XmlElement = tabla.AppendChild(doc.CreateElement("Row", ss))
                    Atributo(nodoFila, "Index", fila.Key)
                    For Each celda As KeyValuePair(Of Integer, Object) In fila.Value
                        Dim nodoCelda As XmlElement = nodoFila.AppendChild(doc.CreateElement("Cell", ss))
                        Atributo(nodoCelda, "Index", celda.Key)
                        Dim dato As XmlElement = nodoCelda.AppendChild(doc.CreateElement("Data", ss))
                        If Not TypeOf celda.Value Is String AndAlso IsNumeric(celda.Value) Then
                            Atributo(dato, "Type", "Number")
                            dato.InnerText = Convert.ToString(celda.Value, CultureInfo.InvariantCulture)
                        Else
                            Atributo(dato, "Type", "String")
                            dato.InnerText = celda.Value.ToString()
                        End If
                    Next
                Next
            Next
            doc.Save(ruta)
        End Sub

        Private Shared Sub Atributo(ByVal nodo As XmlElement, ByVal nombre As String, ByVal valor As Object)
            Dim a As XmlAttribute = nodo.OwnerDocument.CreateAttribute("ss", nombre, ss)
            a.Value = valor.ToString()
            nodo.Attributes.Append(a)
        End Sub

        Public Sub Close(ByVal guardar As Boolean)
            If guardar Then Save()
        End Sub
    End Class

    Public Class Sheets
        Friend ReadOnly Lista As New List(Of Worksheet)

        ''' <summary>The sheet at a position counted from 1.</summary>
        Public Function Item(ByVal i As Object) As Object
            Return Lista(CInt(i) - 1)
        End Function

        Friend Sub Agregar(ByVal hoja As Worksheet, ByVal posicion As Integer)
            hoja.Hojas = Me
            Lista.Insert(posicion, hoja)
        End Sub
    End Class

    Public Class Worksheet
        Public Name As String
        Friend Hojas As Sheets
        ' Rows by number, each with its cells by column number.
        Friend ReadOnly Celdas As New SortedDictionary(Of Integer, SortedDictionary(Of Integer, Object))

        ''' <summary>A cell ("D3") or a block ("B10:H10"); a reversed block such as B11:H5 is B5:H11, as in Excel.</summary>
        Public Function Range(ByVal r As String) As Range
            Dim partes() As String = r.Split(":"c)
            Dim d() As Integer = Referencia(partes(0))
            Dim h() As Integer = Referencia(partes(partes.Length - 1))
            Return New Range(Me, Math.Min(d(0), h(0)), Math.Min(d(1), h(1)), Math.Max(d(0), h(0)), Math.Max(d(1), h(1)))
        End Function

        ' "AB12" gives {12, 28}.
        Private Shared Function Referencia(ByVal celda As String) As Integer()
            Dim col As Integer = 0
            Dim i As Integer = 0
            While Char.IsLetter(celda(i))
                col = col * 26 + Asc(Char.ToUpper(celda(i))) - 64
                i += 1
            End While
            Return New Integer() {CInt(celda.Substring(i)), col}
        End Function

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 1, 1, 1048576, 16384)
            End Get
        End Property

        ''' <summary>Copies the sheet, with its cells, before or after another sheet of the workbook.</summary>
        Public Sub Copy(Optional ByVal antes As Object = Nothing, Optional ByVal despues As Object = Nothing)
            Dim copia As New Worksheet With {.Name = Name & " (2)"}
            For Each fila As KeyValuePair(Of Integer, SortedDictionary(Of Integer, Object)) In Celdas
                copia.Celdas(fila.Key) = New SortedDictionary(Of Integer, Object)(fila.Value)
            Next
            If antes IsNot Nothing Then
                Hojas.Agregar(copia, Hojas.Lista.IndexOf(antes))
            Else
                Hojas.Agregar(copia, Hojas.Lista.IndexOf(despues) + 1)
            End If
        End Sub

        ' An empty value leaves the cell empty.
        Friend Property Celda(ByVal fila As Integer, ByVal col As Integer) As Object
            Get
                Dim cols As SortedDictionary(Of Integer, Object) = Nothing
                Dim valor As Object = Nothing
                If Celdas.TryGetValue(fila, cols) Then cols.TryGetValue(col, valor)
                Return valor
            End Get
            Set(ByVal valor As Object)
                If valor Is Nothing OrElse IsDBNull(valor) OrElse valor.ToString() = "" Then
                    If Celdas.ContainsKey(fila) Then Celdas(fila).Remove(col)
                Else
                    If Not Celdas.ContainsKey(fila) Then Celdas(fila) = New SortedDictionary(Of Integer, Object)
                    Celdas(fila)(col) = valor
                End If
            End Set
        End Property
    End Class

    Public Class Range
        Private ReadOnly hoja As Worksheet
        Private ReadOnly fila1, col1, fila2, col2 As Integer
        Public RowHeight As Object
        Public ReadOnly Font As New Font

        Friend Sub New(ByVal hoja As Worksheet, ByVal fila1 As Integer, ByVal col1 As Integer, ByVal fila2 As Integer, ByVal col2 As Integer)
            Me.hoja = hoja
            Me.fila1 = fila1
            Me.col1 = col1
            Me.fila2 = fila2
            Me.col2 = col2
        End Sub

        ''' <summary>The value of the first cell; set, every cell of the range takes it.</summary>
        Public Property Value As Object
            Get
                Return hoja.Celda(fila1, col1)
            End Get
            Set(ByVal valor As Object)
                For f As Integer = fila1 To fila2
                    For c As Integer = col1 To col2
                        hoja.Celda(f, c) = valor
                    Next
                Next
            End Set
        End Property

        ''' <summary>The cell at a row and column counted from the range's first cell, from 1.</summary>
        Default Public Property Item(ByVal fila As Object, ByVal col As Object) As Object
            Get
                Dim f As Integer = fila1 + CInt(fila) - 1
                Dim c As Integer = col1 + CInt(col) - 1
                Return New Range(hoja, f, c, f, c)
            End Get
            Set(ByVal valor As Object)
                hoja.Celda(fila1 + CInt(fila) - 1, col1 + CInt(col) - 1) = valor
            End Set
        End Property

        Public Sub ClearContents()
            Mover(0)
        End Sub

        ''' <summary>Removes the cells and moves the cells below, in the same columns, up into their place.</summary>
        Public Sub Delete()
            Mover(fila2 - fila1 + 1)
        End Sub

        ' Empties the range's cells; with a height, the cells below it in its columns go up that
        ' many rows. Rows are taken in order, so each one is moved after it was emptied.
        Private Sub Mover(ByVal alto As Integer)
            For Each f As Integer In New List(Of Integer)(hoja.Celdas.Keys)
                If f < fila1 OrElse (alto = 0 AndAlso f > fila2) Then Continue For
                For Each c As Integer In New List(Of Integer)(hoja.Celdas(f).Keys)
                    If c < col1 OrElse c > col2 Then Continue For
                    Dim valor As Object = hoja.Celda(f, c)
                    hoja.Celda(f, c) = Nothing
                    If f > fila2 Then hoja.Celda(f - alto, c) = valor
                Next
            Next
        End Sub

        Public Sub Copy()
        End Sub

        Public Sub PasteSpecial(ByVal t As XlPasteType, ByVal o As XlPasteSpecialOperation)
        End Sub
    End Class

    Public Class Font
        Public Bold As Object
    End Class
End Namespace
