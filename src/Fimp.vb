' Windows form that loads the assessment criteria for one establishment type into a grid and
' exports them to an Excel workbook built from a template file. Loading the form fills the type
' combo, and btnGenerar_Click queries Formato_Final into dtd and styles the grid.
' btnexportar_Click reads three path settings from configuration and asks the user for a template
' if it is missing, then calls ToExcel. ToExcel fills one worksheet per macroprocess with its
' standards and criteria. The shared Sql string and the dtd, dtm, dte and dtc tables are
' overwritten by each step, and ToExcel sizes its row cleanup from dtd.
Option Explicit On 

Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Data

Public Class Fimp

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    ''' <summary>
    ''' dtd keeps the criteria from the last btnGenerar_Click and is read by ToExcel. dtm, dte and
    ''' dtc hold the macroprocess, standard and criterion levels, and ToExcel refills them as it
    ''' walks down the levels.
    ''' </summary>
    Dim dtd As New System.Data.DataTable
    Dim dtm As New System.Data.DataTable
    Dim dte As New System.Data.DataTable
    Dim dtc As New System.Data.DataTable
    ''' <summary>
    ''' One query text shared by every handler; each one overwrites it before calling Consulta.
    ''' </summary>
    Dim Sql As String
    Dim frm As frmload
    ''' <summary>
    ''' Starts as a throwaway form in the export handler so its Finally block can always set
    ''' Enabled, even when the export stops before fp1 is pointed at the MDI parent.
    ''' </summary>
    Dim fp1 As Windows.Forms.Form

    ''' <summary>
    ''' Appending "" turns Nothing into an empty string. Doubling apostrophes keeps the value inside
    ''' a quoted SQL literal, so a'b becomes a''b.
    ''' </summary>
    Private Function SqlTexto(ByVal valor As Object) As String
        Return Replace(valor & "", "'", "''")
    End Function

    Private Sub Fimp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The Codigo and Descripcion aliases are the column names passed with the table to
            ' LLenarCombos.
            Sql = "Select Id_Test as Codigo,Des_Test as Descripcion from Establecimiento_Tipo"
            LLenarCombos(cbtipo, Consulta(Sql))
            cbtipo.Focus()
        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Impresion de Formatos", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Max_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
    End Sub

    Private Sub Form_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Try
            ' If this form is not an MDI child of frmPrincipal, the cast or the property access
            ' throws, and the Catch only shows the message.
            DirectCast(Me.MdiParent, frmPrincipal).Mnu_Eval_For.Enabled = True
            DirectCast(Me.MdiParent, frmPrincipal).tbbFormato.Enabled = True
        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Impresion de Formatos", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnGenerar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerar.Click
        Try
            ' The empty Respuesta column exists only so the grid has a column to show; every
            ' filter value goes through SqlTexto.
            Sql = "SELECT Cod_Categoria, Categoria, Cod_Macroproceso, Macroproceso, Cod_Estandar, Estandar, Cod_Criterio, Criterio, Leyenda, E, P, R,'' as Respuesta FROM Formato_Final Where Id_tEst='" & SqlTexto(cbtipo.SelectedValue) & "'"
            ' The codes sort by the number after the first hyphen, so E-2 comes before E-10 rather
            ' than in text order. With no hyphen, InStr gives 0, mid starts at 1 and val reads the
            ' whole code.
            Sql &= " order by Cod_Categoria,Cod_Macroproceso,val(mid(Cod_Estandar,InStr(1,Cod_Estandar,'-')+1)) asc,val(mid(Cod_Criterio,InStr(1,Cod_Criterio,'-')+1)) asc"
            dtd = Consulta(Sql)
            Me.dgcrit.DataSource = dtd
            Debug.Write(Sql)
            ' FormatearGrid reads dgcrit.DataSource, so the assignment above must come first.
            FormatearGrid()
            Me.dgcrit.CaptionVisible = True
            Me.dgcrit.CaptionText = "Total de " & dtd.Rows.Count.ToString & " Criterios para el Tipo de Establecimiento " & cbtipo.SelectedValue
            ' Reached only when the query and grid setup succeed; after an exception the button
            ' keeps its previous state.
            btnexportar.Enabled = True
        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Impresion de Formatos", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Exports the criteria shown in the grid. btnGenerar_Click must run first, because this
    ''' handler reads dgcrit.DataSource and also uses dtd through ToExcel.
    ''' </summary>
    Private Sub btnexportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexportar.Click
        Try
            ' The progress window appears and this form hides during the export; the Finally block
            ' reverses both.
            frm = New frmload
            fp1 = New Windows.Forms.Form
            frm.Show()
            Me.Hide()

            ' If the grid has no DataTable source, DtExp is Nothing and Rows throws, which the
            ' Catch reports.
            Dim DtExp As DataTable = Me.dgcrit.DataSource
            'Exportar archivo
            If DtExp.Rows.Count > 0 Then
                ' ruta is the output folder, rutaf the template folder and fimp the template file
                ' name; each falls back to a default when the setting is absent.
                Dim ruta As String = cfgGetValue("configuration/appSettings", _
                                "rutafimpresion", Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Acreditacion\Resultados  Acreditacion\Impresion\")
                Dim rutaf As String = cfgGetValue("configuration/appSettings", _
                               "rutaformato", Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Acreditacion\Config\Formatos\")
                Dim fimp As String = cfgGetValue("configuration/appSettings", _
                                "fimpresion", "Imp_Reg_Eval_Estab.Eval")

                If Not System.IO.Directory.Exists(ruta) Then System.IO.Directory.CreateDirectory(ruta)
                rutaf &= fimp
                ' CheckFileExists is False, so the dialog accepts any name; File.Exists in the
                ' condition below is the real check. A valid pick is saved to configuration so
                ' later exports find it without asking.
                If Not System.IO.File.Exists(rutaf) Then
                    Dim OpenFile As New OpenFileDialog
                    With OpenFile
                        .FileName = "Imp_Reg_Eval_Estab.Eval"
                        .DefaultExt = "*.Eval"
                        .Title = "Seleccione el Archivo Fuente para Impresion de Formato"
                        .Filter = "Archivo Fuente |*.Eval"
                        .CheckFileExists = False

                        If .ShowDialog = DialogResult.OK And .FileName.Length > 0 And System.IO.File.Exists(.FileName) Then
                            rutaf = .FileName
                            'save ruta formato
                            cfgSetValue("configuration/appSettings", _
                                "rutaformato", System.IO.Path.GetDirectoryName(rutaf) & "\")
                            'save cargar archivo
                            cfgSetValue("configuration/appSettings", _
                                            "fimpresion", System.IO.Path.GetFileName(rutaf))

                        End If
                    End With
                End If

                frm.lbltext.Text = " Exportando Formato ..."
                ' Still false when the dialog was cancelled or no valid file was chosen, which
                ' leads to the message in the Else branch.
                If System.IO.File.Exists(rutaf) Then
                    ' For type 3 the output is "Formato 3.xls" in the output folder. Any earlier
                    ' file at that path is deleted before ToExcel saves there.
                    ruta &= "Formato " & cbtipo.SelectedValue & ".xls"
                    System.IO.File.Delete(ruta)

                    ' The MDI parent stays disabled during the Excel work, and the Finally block
                    ' re-enables whatever form fp1 refers to by then.
                    fp1 = Me.MdiParent
                    fp1.Enabled = False

                    ' Lets the progress label repaint before the long ToExcel call blocks the UI
                    ' thread.
                    Application.DoEvents()
                    ToExcel(rutaf, ruta)

                    Dim result As DialogResult
                    result = MessageBox.Show("Ya se realizó la Exportación para el formato de impresion" & vbCrLf & "El Archivo esta ubicado en: " & vbCrLf & ruta & vbCrLf & "¿Desea Abrir el Archivo?", "Impresión de Formatos", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If result = DialogResult.Yes Then
                        AbrirExcel(ruta)
                    End If
                Else
                    MessageBox.Show("No existe el archivo Fuente:" & vbCrLf & rutaf & vbCrLf & "Por favor reestablezca el Archivo, para que pueda poder realizar la operacion", "Impresion de Formatos")
                End If
            Else
                MsgBox("No se puede exportar")
            End If

        Catch ex As Exception
            MessageBox.Show("Error:" & vbCrLf & ex.Message, "Impresion de Formatos", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' These run on every path, including the empty-table and missing-template branches.
            Me.Show()
            fp1.Enabled = True
            frm.Close()
        End Try
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Close()
    End Sub

    Private Sub cbtipo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbtipo.Leave
        AutoCompleteCombo_Leave(cbtipo)
    End Sub

    Private Sub cbtipo_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbtipo.SelectionChangeCommitted
    End Sub

    ''' <summary>
    ''' The thirteen column styles map one for one onto the columns selected in btnGenerar_Click, so
    ''' renaming a column in that query needs the same change here. Long text columns use the
    ''' multi-line style.
    ''' </summary>
    Sub FormatearGrid()

        Me.dgcrit.TableStyles.Clear()
        KnowDotNet.KDNGrid.CGrid.ClearTableStyles(Me.dgcrit)
        Dim dt As DataTable = Me.dgcrit.DataSource
        Dim tablestyle As DataGridTableStyle = KnowDotNet.KDNGrid.CGrid.GetTableStyle(dt)
        tablestyle.AlternatingBackColor = Color.LightGreen
        tablestyle.BackColor = Color.White
        ' Height 70 leaves room for wrapped text and matches the row height ToExcel uses in the
        ' sheets.
        tablestyle.PreferredRowHeight = 70

        Dim Cod_Cat As New KnowDotNet.KDNGrid.CGridTextBoxStyle("Cod_Categoria", 45, HorizontalAlignment.Center, True, "Codigo", String.Empty, "")
        Cod_Cat.TextBox.HideSelection = True
        KnowDotNet.KDNGrid.CGrid.AddColumn(tablestyle, Cod_Cat)

        Dim Cat As New KnowDotNet.KDNGrid.CGridTextBoxStyle("Categoria", 70, HorizontalAlignment.Left, True, "Categoria", String.Empty, "")
        Cat.TextBox.HideSelection = True
        KnowDotNet.KDNGrid.CGrid.AddColumn(tablestyle, Cat)

        Dim Cod_Mprc As New KnowDotNet.KDNGrid.CGridTextBoxStyle("Cod_Macroproceso", 45, HorizontalAlignment.Center, True, "Codigo", String.Empty, "")
        Cod_Mprc.TextBox.HideSelection = True
        KnowDotNet.KDNGrid.CGrid.AddColumn(tablestyle, Cod_Mprc)

        Dim macr As New KnowDotNet.KDNGrid.CGridMultiLineTextBoxStyle("Macroproceso", 90, HorizontalAlignment.Left, True, "Macroproceso", "")
        macr.TextBox.HideSelection = True
        KnowDotNet.KDNGrid.CGrid.AddColumn(tablestyle, macr)

        Dim Cod_Est As New KnowDotNet.KDNGrid.CGridTextBoxStyle("Cod_Estandar", 45, HorizontalAlignment.Center, True, "Codigo", String.Empty, "")
        Cod_Est.TextBox.HideSelection = True
        KnowDotNet.KDNGrid.CGrid.AddColumn(tablestyle, Cod_Est)

        Dim estand As New KnowDotNet.KDNGrid.CGridMultiLineTextBoxStyle("Estandar", 180, HorizontalAlignment.Left, True, "Estandar", "")
        estand.TextBox.HideSelection = True
        KnowDotNet.KDNGrid.CGrid.AddColumn(tablestyle, estand)

        Dim Cod_Crit As New KnowDotNet.KDNGrid.CGridTextBoxStyle("Cod_Criterio", 45, HorizontalAlignment.Center, True, "Codigo", String.Empty, "")
        Cod_Crit.TextBox.HideSelection = True
        KnowDotNet.KDNGrid.CGrid.AddColumn(tablestyle, Cod_Crit)

        Dim criter As New KnowDotNet.KDNGrid.CGridMultiLineTextBoxStyle("Criterio", 180, HorizontalAlignment.Left, True, "Criterio", "")
        criter.TextBox.HideSelection = True
        KnowDotNet.KDNGrid.CGrid.AddColumn(tablestyle, criter)

        Dim legend As New KnowDotNet.KDNGrid.CGridMultiLineTextBoxStyle("Leyenda", 120, HorizontalAlignment.Left, True, "Leyenda", "")
        legend.TextBox.HideSelection = True
        KnowDotNet.KDNGrid.CGrid.AddColumn(tablestyle, legend)

        Dim esstyle As New KnowDotNet.KDNGrid.CGridTextBoxStyle("E", 15, HorizontalAlignment.Center, True, "E", String.Empty, "")
        esstyle.TextBox.HideSelection = True
        KnowDotNet.KDNGrid.CGrid.AddColumn(tablestyle, esstyle)

        Dim psstyle As New KnowDotNet.KDNGrid.CGridTextBoxStyle("P", 15, HorizontalAlignment.Center, True, "P", String.Empty, "")
        psstyle.TextBox.HideSelection = True
        KnowDotNet.KDNGrid.CGrid.AddColumn(tablestyle, psstyle)

        Dim rstyle As New KnowDotNet.KDNGrid.CGridTextBoxStyle("R", 15, HorizontalAlignment.Center, True, "R", String.Empty, "")
        rstyle.TextBox.HideSelection = True
        KnowDotNet.KDNGrid.CGrid.AddColumn(tablestyle, rstyle)

        Dim respstyle As New KnowDotNet.KDNGrid.CGridTextBoxStyle("Respuesta", 65, HorizontalAlignment.Center, True, "Respuesta", String.Empty, "")
        respstyle.TextBox.HideSelection = True
        KnowDotNet.KDNGrid.CGrid.AddColumn(tablestyle, respstyle)

        KnowDotNet.KDNGrid.CGrid.SetGridStyle(Me.dgcrit, dt, tablestyle)

        KnowDotNet.KDNGrid.CGrid.DisableAddNew(Me.dgcrit, Me)

    End Sub

    ''' <summary>
    ''' Opens the template and immediately saves it under ruta, so the template file itself is not
    ''' changed and later saves go to the output file. Any exception reaches btnexportar_Click after
    ''' the Finally block closes Excel.
    ''' </summary>
    Sub ToExcel(ByVal rutaf As String, ByVal ruta As String)
        Dim depende As String

        Dim i As Integer

        Dim oBook As Excel.Workbook
        Dim oSheet As Excel.Worksheet
        Dim oSheets As Excel.Sheets
        Dim oApp As Excel.Application = New Excel.ApplicationClass
        Try

            oBook = oApp.Workbooks.Open(rutaf)
            oBook.SaveAs(ruta)

            oSheets = oBook.Worksheets

            'Datatable para el llenado del formato
            Sql = "SELECT Distinct Cod_Macroproceso, Macroproceso FROM Formato_Final Where Id_tEst='" & SqlTexto(cbtipo.SelectedValue) & "'"
            Sql &= " order by Cod_Macroproceso"

            dtm = Consulta(Sql)

            ' Sheet i is filled for the i-th macroprocess. Each new sheet comes from copying the
            ' filled sheet right after itself, so the template's first sheet carries the layout
            ' for all of them.
            For Each row As DataRow In dtm.Rows
                i += 1
                oSheet = CType(oSheets.Item(i), Excel.Worksheet)
                ' Excel rejects invalid or repeated sheet names, and such a macroprocess code ends
                ' the export with an exception.
                oSheet.Name = row.Item(0) 'COLOCADA EL NOMBRE AL SHEET
                oSheet.Range("D3").Value = row.Item(1)


                ' Row 10 is the pattern row: its values are cleared but its formats stay, to be
                ' copied onto each criterion row.
                oSheet.Range("B10:H10").ClearContents()
                ' Removes the leftover rows below the template row, which may still hold data copied
                ' from the previous sheet. The last row is 10 plus the total number of criteria loaded in
                ' the grid, e.g. B11:H130 for 120 criteria.
                oSheet.Range("B11:H" & dtd.Rows.Count + 10).Delete()

                Sql = "SELECT  Cod_Estandar, Estandar FROM Formato_Final Where Id_tEst='" & SqlTexto(Me.cbtipo.SelectedValue) & "' And Cod_Macroproceso='" & SqlTexto(row("Cod_Macroproceso")) & "'"
                Sql &= " group by cod_estandar,estandar order by cod_estandar,val(mid(Cod_Estandar,InStr(1,Cod_Estandar,'-')+1)) asc"
                dte = Consulta(Sql)

                ' X starts at 10, so the first criterion takes over the pattern row itself.
                Dim X As Integer = 10
                Application.DoEvents()
                For Each rowe As DataRow In dte.Rows
                    ' depende collects the standard codes, each followed by two spaces, e.g. "E-1
                    ' E-2  ". It is written to D7 and reset for the next sheet; Nothing &= a value
                    ' gives a string in VB.
                    depende &= rowe.Item(0)
                    Sql = "Select cod_estandar,cod_criterio,criterio FROM Formato_Final Where Id_tEst='" & SqlTexto(Me.cbtipo.SelectedValue) & "' And Cod_Estandar='" & SqlTexto(rowe("Cod_Estandar")) & "'"
                    ' The numeric part of the criterion code sorts first, with the full code text
                    ' as the tie-breaker.
                    Sql &= " group by  cod_estandar,Cod_Criterio,criterio order by cod_estandar,val(mid(Cod_Criterio,InStr(1,Cod_Criterio,'-')+1)) asc, cod_criterio asc"
                    dtc = Consulta(Sql)
                    Application.DoEvents()
                    For Each rowc As DataRow In dtc.Rows
                        ' Only formats are pasted from row 10, and only the criterion code,
                        ' rowc.Item(1), goes into column B of row X.
                        oSheet.Range("A10:H10").Copy()
                        oSheet.Range("A" & X).PasteSpecial(Excel.XlPasteType.xlPasteFormats, _
                            Excel.XlPasteSpecialOperation.xlPasteSpecialOperationNone)
                        oSheet.Range("B" & X).RowHeight = 70
                        oSheet.Range("B" & X & ":H" & X).Font.Bold = False
                        oSheet.Range("B" & X).Value = rowc.Item(1)


                        X += 1
                        Application.DoEvents()
                    Next
                    depende &= "  "
                    Application.DoEvents()
                Next


                oSheet.Range("D7").Value = depende  'ESTABLECIMIENTO RESPONSABLE
                depende = ""

                ' The sheet is copied only while more macroprocesses remain, so no empty sheet is
                ' left at the end.
                If (i < dtm.Rows.Count) Then
                    oSheet.Copy(, oSheet)
                End If
                Application.DoEvents()

            Next

            ' Save writes to ruta, because SaveAs already moved the workbook to that path.
            oBook.Save()
        Finally
            ' If Open failed, oBook is Nothing and only Quit and the oApp release run. Otherwise
            ' every open workbook closes without saving before the references are passed to
            ' EliminaReferencias.
            If Not oBook Is Nothing Then
                EliminaReferencias(oSheet)
                EliminaReferencias(oSheets)
                Dim wb As Excel.Workbook
                For Each wb In oApp.Workbooks
                    wb.Close(False)
                Next
                EliminaReferencias(oBook)
            End If
            oApp.Quit()
            EliminaReferencias(oApp)
        End Try
        ' Forces a garbage collection after the Excel objects have been released.
        System.GC.Collect()

    End Sub
End Class
