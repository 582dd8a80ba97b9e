''' <summary>
''' Column styles of the DataGrid screens (Fimp, MnteUsuarios, EvalSend, EvalRecib, EvExt): each
''' screen clears the grid's styles, takes a table style mapped to its table, adds its columns in
''' the order it reads them back (grid(row, col) counts by column style) and sets it on the grid.
''' </summary>
Namespace KnowDotNet.KDNGrid
    Public Class DataTableStyle
        Inherits DataGridTableStyle
    End Class

    Public Module CGrid
        Public Sub ClearTableStyles(ByVal grid As DataGrid)
            grid.TableStyles.Clear()
        End Sub

        ''' <summary>A table style that the grid uses for this table.</summary>
        Public Function GetTableStyle(ByVal table As DataTable) As DataTableStyle
            Dim style As New DataTableStyle
            style.MappingName = table.TableName
            Return style
        End Function

        Public Sub AddColumn(ByVal style As DataGridTableStyle, ByVal column As DataGridColumnStyle)
            style.GridColumnStyles.Add(column)
        End Sub

        Public Sub SetGridStyle(ByVal grid As DataGrid, ByVal table As DataTable, ByVal style As DataGridTableStyle)
            grid.TableStyles.Add(style)
            ' Under Mono the grid paints the rows in its own colours, and a row keeps the height it
            ' was made with: the style's colours go to the grid, and the rows are dropped (unbound
            ' and read-only, the grid holds none) before the table is bound again.
            grid.BackColor = style.BackColor
            grid.AlternatingBackColor = style.AlternatingBackColor
            Dim soloLectura As Boolean = grid.ReadOnly
            grid.ReadOnly = True
            grid.DataSource = Nothing
            grid.ReadOnly = soloLectura
            grid.DataSource = table
        End Sub

        ''' <summary>The grid offers no new row: the view behind it allows none.</summary>
        Public Sub DisableAddNew(ByVal grid As DataGrid, ByVal form As Form)
            Dim cm As CurrencyManager = CType(form.BindingContext(grid.DataSource, grid.DataMember), CurrencyManager)
            CType(cm.List, DataView).AllowNew = False
        End Sub
    End Module

    Public Class CGridTextBoxStyle
        Inherits DataGridTextBoxColumn

        Public Sub New(ByVal mapping As String, ByVal width As Integer, ByVal alignment As HorizontalAlignment, ByVal readOnly_ As Boolean, ByVal header As String, ByVal nullText As String, ByVal format As String)
            Me.MappingName = mapping
            Me.Width = width
            Me.Alignment = alignment
            Me.ReadOnly = readOnly_
            Me.HeaderText = header
            Me.NullText = nullText
            Me.Format = format
        End Sub
    End Class

    ''' <summary>A text column whose long texts wrap within the row's height.</summary>
    Public Class CGridMultiLineTextBoxStyle
        Inherits CGridTextBoxStyle

        Public Sub New(ByVal mapping As String, ByVal width As Integer, ByVal alignment As HorizontalAlignment, ByVal readOnly_ As Boolean, ByVal header As String, ByVal nullText As String)
            MyBase.New(mapping, width, alignment, readOnly_, header, nullText, "")
            Me.TextBox.Multiline = True
            Me.TextBox.WordWrap = True
        End Sub

        Protected Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As Brush, ByVal foreBrush As Brush, ByVal alignToRight As Boolean)
            Dim valor As Object = GetColumnValueAtRow(source, rowNum)
            Dim texto As String = NullText
            If Not IsDBNull(valor) Then texto = valor.ToString
            Dim formato As New StringFormat
            If Alignment = HorizontalAlignment.Center Then formato.Alignment = StringAlignment.Center
            If Alignment = HorizontalAlignment.Right Then formato.Alignment = StringAlignment.Far
            g.FillRectangle(backBrush, bounds)
            g.DrawString(texto, DataGridTableStyle.DataGrid.Font, foreBrush, RectangleF.op_Implicit(bounds), formato)
        End Sub
    End Class

    ''' <summary>
    ''' A check box column over a column of any type: the box is ticked when the cell holds
    ''' trueValue, and a tick writes trueValue (falseValue when cleared) into the cell.
    ''' </summary>
    Public Class CGridCheckBoxStyle
        Inherits DataGridBoolColumn

        Public Sub New(ByVal mapping As String, ByVal width As Integer, ByVal alignment As HorizontalAlignment, ByVal readOnly_ As Boolean, ByVal header As String, ByVal nullText As String, ByVal falseValue As Object, ByVal trueValue As Object, ByVal allowNull As Boolean, ByVal nullValue As Object)
            Me.MappingName = mapping
            Me.Width = width
            Me.Alignment = alignment
            Me.ReadOnly = readOnly_
            Me.HeaderText = header
            Me.NullText = nullText
            Me.FalseValue = falseValue
            Me.TrueValue = trueValue
            Me.AllowNull = allowNull
            Me.NullValue = nullValue
        End Sub

        ' The cell's own value is what the box compares with TrueValue, FalseValue and NullValue;
        ' an empty cell reads as NullValue.
        Protected Overrides Function GetColumnValueAtRow(ByVal lm As CurrencyManager, ByVal row As Integer) As Object
            Dim valor As Object = PropertyDescriptor.GetValue(lm.List(row))
            If IsDBNull(valor) Then Return NullValue
            Return valor
        End Function

        ' A tick gives TrueValue or FalseValue (NullValue when allowed): that value goes into the cell.
        Protected Overrides Sub SetColumnValueAtRow(ByVal lm As CurrencyManager, ByVal row As Integer, ByVal value As Object)
            If Object.Equals(value, NullValue) Then value = DBNull.Value
            PropertyDescriptor.SetValue(lm.List(row), value)
        End Sub
    End Class
End Namespace
