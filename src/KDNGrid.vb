Namespace KnowDotNet.KDNGrid
    Public Class DataTableStyle
        Inherits DataGridTableStyle
    End Class
    Public Module CGrid
        Public Sub ClearTableStyles(ByVal grid As DataGrid)
        End Sub
        Public Function GetTableStyle(ByVal table As DataTable) As DataTableStyle
            Return New DataTableStyle
        End Function
        Public Sub AddColumn(ByVal style As DataGridTableStyle, ByVal column As DataGridColumnStyle)
        End Sub
        Public Sub SetGridStyle(ByVal grid As DataGrid, ByVal table As DataTable, ByVal style As DataGridTableStyle)
        End Sub
        Public Sub DisableAddNew(ByVal grid As DataGrid, ByVal form As Form)
        End Sub
    End Module
    Public Class CGridTextBoxStyle
        Inherits DataGridTextBoxColumn
        Public Sub New(ByVal mapping As String, ByVal width As Integer, ByVal alignment As HorizontalAlignment, ByVal readOnly_ As Boolean, ByVal header As String, ByVal nullText As String, ByVal format As String)
        End Sub
    End Class
    Public Class CGridMultiLineTextBoxStyle
        Inherits DataGridTextBoxColumn
        Public Sub New(ByVal mapping As String, ByVal width As Integer, ByVal alignment As HorizontalAlignment, ByVal readOnly_ As Boolean, ByVal header As String, ByVal nullText As String)
        End Sub
    End Class
    Public Class CGridCheckBoxStyle
        Inherits DataGridBoolColumn
        Public Sub New(ByVal mapping As String, ByVal width As Integer, ByVal alignment As HorizontalAlignment, ByVal readOnly_ As Boolean, ByVal header As String, ByVal nullText As String, ByVal falseValue As Object, ByVal trueValue As Object, ByVal allowNull As Boolean, ByVal nullValue As Object)
        End Sub
    End Class
End Namespace
