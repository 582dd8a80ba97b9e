Namespace Global.Microsoft.Office.Interop.Excel
    Public Enum XlPasteType
        xlPasteFormats = -4122
    End Enum
    Public Enum XlPasteSpecialOperation
        xlPasteSpecialOperationNone = -4142
    End Enum
    Public Class Application
        Public Visible As Boolean
        Public Workbooks As New Workbooks
        Public Sub Quit()
        End Sub
    End Class
    Public Class ApplicationClass
        Inherits Application
    End Class
    Public Class Workbooks
        Inherits System.Collections.Generic.List(Of Workbook)
        Public Function Open(ByVal ruta As String) As Workbook
            Return Nothing
        End Function
    End Class
    Public Class Workbook
        Public Worksheets As Sheets
        Public Sub SaveAs(ByVal ruta As String)
        End Sub
        Public Sub Save()
        End Sub
        Public Sub Close(ByVal guardar As Boolean)
        End Sub
    End Class
    Public Class Sheets
        Public Function Item(ByVal i As Object) As Object
            Return Nothing
        End Function
    End Class
    Public Class Worksheet
        Public Name As String
        Public Function Range(ByVal r As String) As Range
            Return Nothing
        End Function
        Public Sub Copy(Optional ByVal antes As Object = Nothing, Optional ByVal despues As Object = Nothing)
        End Sub
    End Class
    Public Class Range
        Public Value As Object
        Public RowHeight As Object
        Public Font As Object
        Default Public Property Item(ByVal fila As Object, ByVal col As Object) As Object
            Get
                Return Nothing
            End Get
            Set(ByVal value As Object)
            End Set
        End Property
        Public Sub ClearContents()
        End Sub
        Public Sub Delete()
        End Sub
        Public Sub Copy()
        End Sub
        Public Sub PasteSpecial(ByVal t As XlPasteType, ByVal o As XlPasteSpecialOperation)
        End Sub
    End Class
End Namespace
