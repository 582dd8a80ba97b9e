''' <summary>
''' Drives the two spreadsheet exports, Formato Impresion (Fimp) and Comparacion Evaluaciones
''' (ComEv), from their menu entries, answering their dialogs through Respuestas, and reads back
''' each written workbook with Libro. Libro loads the export as SpreadsheetML XML and flattens it
''' into a dictionary keyed like "M1!D3", honouring ss:Index so skipped rows and columns keep their
''' positions. The template test saves the .config text first and restores it in Finally, because
''' the export stores the template folder there. The comparison tests check the grid order and
''' global figures, then the one row per evaluation, and the message shown when nothing can be
''' compared.
''' </summary>
Public Class ExcelTests

    ' Formato Impresion: the template, missing beside the database, is asked for and kept in the
    ' .config; the export has one sheet per macroprocess with its name, standards and criteria,
    ' and nothing left over from the sheet it was copied from.
    <Fact>
    Public Sub FormatoImpresionEscribeUnaHojaPorMacroproceso()
        SyncLock Bloqueo
            NuevaBase(Catalogos())
            ' The text is kept so the Finally can restore it after the export writes rutaformato.
            Dim config As String = File.ReadAllText(General.ficConfig)
            Try
                Dim p As frmPrincipal = Principal()
                p.Mnu_Eval_For.PerformClick()
                Dim f As Fimp = Hijo(Of Fimp)(p)
                f.cbtipo.SelectedValue = "I-1"
                f.btnGenerar.PerformClick()
                Assert.Equal("Total de 5 Criterios para el Tipo de Establecimiento I-1", f.dgcrit.CaptionText)

                Dim plantilla As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Formatos", "Imp_Reg_Eval_Estab.Eval")
                ' The queued path answers the file dialog that asks for the template.
                Respuestas.Enqueue(plantilla)
                f.btnexportar.PerformClick()
                Assert.StartsWith("Ya se realizó la Exportación", Assert.Single(Mensajes))
                ' The stored value is the template's folder with a trailing backslash.
                Assert.Equal(Path.GetDirectoryName(plantilla) & "\", General.cfgGetValue("configuration/appSettings", "rutaformato", ""))

                Dim hojas As New List(Of String)
                ' The export is written under Carpeta\Impresion and named after the facility type.
                Dim c As Dictionary(Of String, String) = Libro(Path.Combine(Carpeta, "Impresion", "Formato I-1.xls"), hojas)
                Assert.Equal({"M1", "M2"}, hojas)
                Assert.Equal("Direccionamiento", c("M1!D3"))
                ' Each standard code is followed by two spaces.
                Assert.Equal("M1-1  M1-2  ", c("M1!D7"))
                Assert.Equal({"M1-1-1", "M1-1-2", "M1-2-1"}, {c("M1!B10"), c("M1!B11"), c("M1!B12")})
                Assert.Equal("Atencion Ambulatoria", c("M2!D3"))
                Assert.Equal("M2-1  ", c("M2!D7"))
                ' B9 holds the column header, and the criteria start at B10.
                Assert.Equal({"M2-1-1", "M2-1-2", "Criterio"}, {c("M2!B10"), c("M2!B11"), c("M2!B9")})
                ' M2 has two criteria, so B12 stays empty, with no cell carried over from the
                ' copied sheet.
                Assert.False(c.ContainsKey("M2!B12"))
                p.Close()
            Finally
                File.WriteAllText(General.ficConfig, config)
            End Try
        End SyncLock
    End Sub

    ' Comparacion Evaluaciones: the finished evaluations of two facilities, listed best first with
    ' their global figures, and written one row each with their categories' percentages.
    <Fact>
    Public Sub ComparacionEscribeUnaFilaPorEvaluacion()
        SyncLock Bloqueo
            NuevaBase(Catalogos())
            ' Two Calculada evaluations share type, phase, year and period, and each has two
            ' categories with result, percentage and maximum.
            Ejecutar("INSERT INTO Rpta_Evaluacion_Criterio (Cod_Estable, Des_Est, Tipo_Est, Des_TEst, Id_fase, Fase, Ano, Periodo, Estado, Id_Tipo_Inst, Institucion) VALUES " &
                     "('1001', 'Centro de Salud Uno', 'I-1', 'Puesto de Salud', 'AUT', 'Autoevaluacion', 2026, 1, 'Calculada', 1, 'MINSA'), " &
                     "('1002', 'Centro de Salud Dos', 'I-1', 'Puesto de Salud', 'AUT', 'Autoevaluacion', 2026, 1, 'Calculada', 1, 'MINSA');" &
                     "INSERT INTO Rpta_Evaluacion_Categoria VALUES ('1001', 'I-1', 'AUT', 2026, 1, 'C1', 'Gestion', 3, 50, 6), " &
                     "('1001', 'I-1', 'AUT', 2026, 1, 'C2', 'Atencion', 3, 75, 4), ('1002', 'I-1', 'AUT', 2026, 1, 'C1', 'Gestion', 6, 100, 6), " &
                     "('1002', 'I-1', 'AUT', 2026, 1, 'C2', 'Atencion', 1, 25, 4);")
            Dim p As frmPrincipal = Principal()
            p.Mnu_Rep_Com.PerformClick()
            Dim f As ComEv = Hijo(Of ComEv)(p)
            f.btnGenerar.PerformClick()
            Dim dt As DataTable = f.dgrepor.DataSource
            ' 1002 totals 6 + 1 = 7 of 6 + 4 = 10, which is 70%; 1001 totals 3 + 3 = 6, which is
            ' 60%; the higher total comes first.
            Assert.Equal({"1002", "7", "70", "1001", "6", "60"},
                         {CStr(dt.Rows(0)("Codigo")), dt.Rows(0)("Resultado").ToString, dt.Rows(0)("Porcentaje").ToString,
                          CStr(dt.Rows(1)("Codigo")), dt.Rows(1)("Resultado").ToString, dt.Rows(1)("Porcentaje").ToString})

            f.btnexportar.PerformClick()
            Assert.StartsWith("Ya se realizó la Exportación", Assert.Single(Mensajes))
            ' The file name is built from institution type, facility type, phase and year-period.
            Dim c As Dictionary(Of String, String) = Libro(Path.Combine(Carpeta, "Impresion", "Comparacion 1 I-1 AUT 2026-1.xls"), New List(Of String))
            Dim filas As New List(Of String)
            For fila As Integer = 1 To 3
                filas.Add(String.Join("|", c("Comparacion!A" & fila), c("Comparacion!B" & fila), c("Comparacion!C" & fila),
                                      c("Comparacion!D" & fila), c("Comparacion!E" & fila), c("Comparacion!F" & fila)))
            Next
            ' Row 1 holds the headers, with one column per category named after it; rows 2 and 3
            ' follow the grid's order.
            Assert.Equal({"Codigo|Establecimiento|Resultado|Porcentaje|Gestion|Atencion",
                          "1002|Centro de Salud Dos|7|70|100|25", "1001|Centro de Salud Uno|6|60|50|75"}, filas)

            f.Close()
            Assert.True(p.Mnu_Rep_Com.Enabled)
            p.Close()
        End SyncLock
    End Sub

    ' Comparacion before any evaluation has results: its message only, and Cerrar, focused past
    ' the empty grid, closes it and gives the menu entry back.
    <Fact>
    Public Sub ComparacionSinResultadosSoloAvisa()
        SyncLock Bloqueo
            NuevaBase(Catalogos())
            Dim p As frmPrincipal = Principal()
            p.Mnu_Rep_Com.PerformClick()
            Dim f As ComEv = Hijo(Of ComEv)(p)
            f.btnCerrar.Focus()
            f.btnCerrar.PerformClick()
            ' DoEvents lets the close finish and the timer answer the message box.
            Application.DoEvents()
            Assert.Equal("No Existe Ninguna Evaluaciòn para Poder Comparar", TodosLosMensajes())
            Assert.True(p.Mnu_Rep_Com.Enabled)
            p.Close()
        End SyncLock
    End Sub

    ' The cells of a SpreadsheetML workbook by "Sheet!B10"; the sheet names go to hojas in order.
    Private Function Libro(ByVal ruta As String, ByVal hojas As List(Of String)) As Dictionary(Of String, String)
        ' Elements and attributes are looked up in the SpreadsheetML namespace.
        Const ss As String = "urn:schemas-microsoft-com:office:spreadsheet"
        Dim doc As New Xml.XmlDocument
        doc.Load(ruta)
        Dim celdas As New Dictionary(Of String, String)
        For Each h As Xml.XmlElement In doc.GetElementsByTagName("Worksheet", ss)
            hojas.Add(h.GetAttribute("Name", ss))
            Dim fila As Integer = 0
            For Each r As Xml.XmlElement In h.GetElementsByTagName("Row", ss)
                ' ss:Index sets the row number outright; otherwise the row is one past the
                ' previous one, starting at 1.
                fila = If(r.HasAttribute("Index", ss), CInt(r.GetAttribute("Index", ss)), fila + 1)
                Dim col As Integer = 0
                For Each d As Xml.XmlElement In r.GetElementsByTagName("Cell", ss)
                    ' Columns follow the same rule; Chr(64 + col) turns 1 into A and 4 into D,
                    ' which holds for columns 1 to 26.
                    col = If(d.HasAttribute("Index", ss), CInt(d.GetAttribute("Index", ss)), col + 1)
                    ' A later cell with the same key overwrites the earlier one.
                    celdas(h.GetAttribute("Name", ss) & "!" & Chr(64 + col) & fila) = d.InnerText
                Next
            Next
        Next
        ' Cells the export never wrote are absent, which ContainsKey checks rely on.
        Return celdas
    End Function

End Class
