Partial Class ComEv
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents btnexportar As System.Windows.Forms.Button
    Friend WithEvents dgrepor As System.Windows.Forms.DataGrid
    Friend WithEvents btnGenerar As System.Windows.Forms.Button
    Friend WithEvents cbTipo_Inst As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbfase As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbtipo As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbano As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cbperi As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnCerrar = New System.Windows.Forms.Button
        Me.btnexportar = New System.Windows.Forms.Button
        Me.dgrepor = New System.Windows.Forms.DataGrid
        Me.btnGenerar = New System.Windows.Forms.Button
        Me.cbTipo_Inst = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cbfase = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cbtipo = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cbano = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.cbperi = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        CType(Me.dgrepor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCerrar
        '
        Me.btnCerrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCerrar.BackColor = System.Drawing.Color.LightSlateGray
        Me.btnCerrar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCerrar.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCerrar.ForeColor = System.Drawing.Color.AliceBlue
        Me.btnCerrar.Location = New System.Drawing.Point(775, 487)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(96, 46)
        Me.btnCerrar.TabIndex = 9
        Me.btnCerrar.Text = "&Cerrar"
        '
        'btnexportar
        '
        Me.btnexportar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnexportar.BackColor = System.Drawing.Color.LightSlateGray
        Me.btnexportar.Enabled = False
        Me.btnexportar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnexportar.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnexportar.ForeColor = System.Drawing.Color.AliceBlue
        Me.btnexportar.Location = New System.Drawing.Point(583, 487)
        Me.btnexportar.Name = "btnexportar"
        Me.btnexportar.Size = New System.Drawing.Size(173, 46)
        Me.btnexportar.TabIndex = 8
        Me.btnexportar.Text = "&Exportar Comparacion"
        Me.ToolTip1.SetToolTip(Me.btnexportar, "Genera Un Archivo con la comparacion de Evaluaciones")
        '
        'dgrepor
        '
        Me.dgrepor.AlternatingBackColor = System.Drawing.Color.Lavender
        Me.dgrepor.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgrepor.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgrepor.BackgroundColor = System.Drawing.Color.LightGray
        Me.dgrepor.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgrepor.CaptionBackColor = System.Drawing.Color.LightSteelBlue
        Me.dgrepor.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.dgrepor.CaptionForeColor = System.Drawing.Color.MidnightBlue
        Me.dgrepor.CaptionText = "   Evaluaciones"
        Me.dgrepor.DataMember = ""
        Me.dgrepor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.dgrepor.ForeColor = System.Drawing.Color.MidnightBlue
        Me.dgrepor.GridLineColor = System.Drawing.Color.Gainsboro
        Me.dgrepor.GridLineStyle = System.Windows.Forms.DataGridLineStyle.None
        Me.dgrepor.HeaderBackColor = System.Drawing.Color.MidnightBlue
        Me.dgrepor.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.dgrepor.HeaderForeColor = System.Drawing.Color.WhiteSmoke
        Me.dgrepor.LinkColor = System.Drawing.Color.Teal
        Me.dgrepor.Location = New System.Drawing.Point(10, 138)
        Me.dgrepor.Name = "dgrepor"
        Me.dgrepor.ParentRowsBackColor = System.Drawing.Color.Gainsboro
        Me.dgrepor.ParentRowsForeColor = System.Drawing.Color.MidnightBlue
        Me.dgrepor.PreferredRowHeight = 0
        Me.dgrepor.SelectionBackColor = System.Drawing.Color.CadetBlue
        Me.dgrepor.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        Me.dgrepor.Size = New System.Drawing.Size(861, 333)
        Me.dgrepor.TabIndex = 15
        '
        'btnGenerar
        '
        Me.btnGenerar.BackColor = System.Drawing.Color.LightSlateGray
        Me.btnGenerar.Enabled = False
        Me.btnGenerar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGenerar.ForeColor = System.Drawing.Color.AliceBlue
        Me.btnGenerar.Location = New System.Drawing.Point(749, 74)
        Me.btnGenerar.Name = "btnGenerar"
        Me.btnGenerar.Size = New System.Drawing.Size(115, 46)
        Me.btnGenerar.TabIndex = 6
        Me.btnGenerar.Text = "&Generar"
        '
        'cbTipo_Inst
        '
        Me.cbTipo_Inst.BackColor = System.Drawing.Color.White
        Me.cbTipo_Inst.DisplayMember = "Descripcion"
        Me.cbTipo_Inst.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTipo_Inst.Location = New System.Drawing.Point(10, 92)
        Me.cbTipo_Inst.Name = "cbTipo_Inst"
        Me.cbTipo_Inst.Size = New System.Drawing.Size(192, 24)
        Me.cbTipo_Inst.TabIndex = 1
        Me.cbTipo_Inst.ValueMember = "Codigo"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(10, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(153, 18)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Tipo Institucion"
        '
        'cbfase
        '
        Me.cbfase.BackColor = System.Drawing.Color.White
        Me.cbfase.DisplayMember = "Descripcion"
        Me.cbfase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbfase.Location = New System.Drawing.Point(211, 92)
        Me.cbfase.Name = "cbfase"
        Me.cbfase.Size = New System.Drawing.Size(192, 24)
        Me.cbfase.TabIndex = 2
        Me.cbfase.ValueMember = "Codigo"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(211, 74)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(154, 18)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Fase"
        '
        'cbtipo
        '
        Me.cbtipo.BackColor = System.Drawing.Color.White
        Me.cbtipo.DisplayMember = "Descripcion"
        Me.cbtipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbtipo.Location = New System.Drawing.Point(413, 92)
        Me.cbtipo.Name = "cbtipo"
        Me.cbtipo.Size = New System.Drawing.Size(173, 24)
        Me.cbtipo.TabIndex = 3
        Me.cbtipo.ValueMember = "Codigo"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(413, 74)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(153, 18)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Tipo"
        '
        'cbano
        '
        Me.cbano.BackColor = System.Drawing.Color.White
        Me.cbano.DisplayMember = "Descripcion"
        Me.cbano.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbano.Location = New System.Drawing.Point(595, 92)
        Me.cbano.Name = "cbano"
        Me.cbano.Size = New System.Drawing.Size(87, 24)
        Me.cbano.TabIndex = 4
        Me.cbano.ValueMember = "Codigo"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(595, 74)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(39, 18)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Año"
        '
        'cbperi
        '
        Me.cbperi.BackColor = System.Drawing.Color.White
        Me.cbperi.DisplayMember = "Descripcion"
        Me.cbperi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbperi.Location = New System.Drawing.Point(691, 92)
        Me.cbperi.Name = "cbperi"
        Me.cbperi.Size = New System.Drawing.Size(48, 24)
        Me.cbperi.TabIndex = 5
        Me.cbperi.ValueMember = "Codigo"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(691, 74)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(58, 18)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "Periodo"
        '
        'ComEv
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 15)
        Me.BackColor = System.Drawing.Color.LightSlateGray
        Me.ClientSize = New System.Drawing.Size(883, 543)
        Me.Controls.Add(Me.cbTipo_Inst)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cbfase)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cbtipo)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cbano)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.cbperi)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.btnGenerar)
        Me.Controls.Add(Me.dgrepor)
        Me.Controls.Add(Me.btnexportar)
        Me.Controls.Add(Me.btnCerrar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Name = "ComEv"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Comparación de Evaluaciones"
        CType(Me.dgrepor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
