Partial Class EvExt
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
    Friend WithEvents dgrepor As System.Windows.Forms.DataGrid
    Friend WithEvents btnGenerar As System.Windows.Forms.Button
    Friend WithEvents cbfase As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbTipo_Inst As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents gbpares As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cbano As System.Windows.Forms.ComboBox
    Friend WithEvents cbperi As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cbtipo As System.Windows.Forms.ComboBox
    Friend WithEvents cbestab1 As System.Windows.Forms.ComboBox
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents btnVerPreview As System.Windows.Forms.Button
    Friend WithEvents LOGO As System.Windows.Forms.PictureBox
    Friend WithEvents cbestab2 As System.Windows.Forms.ComboBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents pnlpar As System.Windows.Forms.Panel

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(EvExt))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnVerPreview = New System.Windows.Forms.Button
        Me.btnImprimir = New System.Windows.Forms.Button
        Me.btnCerrar = New System.Windows.Forms.Button
        Me.dgrepor = New System.Windows.Forms.DataGrid
        Me.btnGenerar = New System.Windows.Forms.Button
        Me.cbfase = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cbTipo_Inst = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cbtipo = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.gbpares = New System.Windows.Forms.GroupBox
        Me.cbestab2 = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.cbestab1 = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.cbano = New System.Windows.Forms.ComboBox
        Me.cbperi = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.LOGO = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.pnlpar = New System.Windows.Forms.Panel
        CType(Me.dgrepor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbpares.SuspendLayout()
        Me.pnlpar.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnVerPreview
        '
        Me.btnVerPreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnVerPreview.BackColor = System.Drawing.Color.LightSlateGray
        Me.btnVerPreview.Enabled = False
        Me.btnVerPreview.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnVerPreview.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVerPreview.ForeColor = System.Drawing.Color.White
        Me.btnVerPreview.Image = CType(resources.GetObject("btnVerPreview.Image"), System.Drawing.Image)
        Me.btnVerPreview.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnVerPreview.Location = New System.Drawing.Point(557, 487)
        Me.btnVerPreview.Name = "btnVerPreview"
        Me.btnVerPreview.Size = New System.Drawing.Size(201, 46)
        Me.btnVerPreview.TabIndex = 62
        Me.btnVerPreview.Text = "Ver Resultados en pantalla"
        Me.btnVerPreview.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnVerPreview, "Ver Resultados en pantalla")
        '
        'btnImprimir
        '
        Me.btnImprimir.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImprimir.BackColor = System.Drawing.Color.LightSlateGray
        Me.btnImprimir.Enabled = False
        Me.btnImprimir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnImprimir.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImprimir.ForeColor = System.Drawing.Color.White
        Me.btnImprimir.Image = CType(resources.GetObject("btnImprimir.Image"), System.Drawing.Image)
        Me.btnImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImprimir.Location = New System.Drawing.Point(365, 487)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(173, 46)
        Me.btnImprimir.TabIndex = 85
        Me.btnImprimir.Text = "Imprimir Evaluación"
        Me.btnImprimir.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnImprimir, "Imprimir Evaluación")
        '
        'btnCerrar
        '
        Me.btnCerrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCerrar.BackColor = System.Drawing.Color.LightSlateGray
        Me.btnCerrar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCerrar.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCerrar.ForeColor = System.Drawing.Color.White
        Me.btnCerrar.Image = CType(resources.GetObject("btnCerrar.Image"), System.Drawing.Image)
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(775, 487)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(96, 46)
        Me.btnCerrar.TabIndex = 61
        Me.btnCerrar.Text = "Cerrar"
        Me.btnCerrar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
        Me.dgrepor.CaptionText = "   Cuestionario"
        Me.dgrepor.DataMember = ""
        Me.dgrepor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.dgrepor.ForeColor = System.Drawing.Color.MidnightBlue
        Me.dgrepor.GridLineColor = System.Drawing.Color.Gainsboro
        Me.dgrepor.GridLineStyle = System.Windows.Forms.DataGridLineStyle.None
        Me.dgrepor.HeaderBackColor = System.Drawing.Color.MidnightBlue
        Me.dgrepor.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.dgrepor.HeaderForeColor = System.Drawing.Color.WhiteSmoke
        Me.dgrepor.LinkColor = System.Drawing.Color.Teal
        Me.dgrepor.Location = New System.Drawing.Point(10, 222)
        Me.dgrepor.Name = "dgrepor"
        Me.dgrepor.ParentRowsBackColor = System.Drawing.Color.Gainsboro
        Me.dgrepor.ParentRowsForeColor = System.Drawing.Color.MidnightBlue
        Me.dgrepor.PreferredRowHeight = 0
        Me.dgrepor.SelectionBackColor = System.Drawing.Color.CadetBlue
        Me.dgrepor.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        Me.dgrepor.Size = New System.Drawing.Size(861, 249)
        Me.dgrepor.TabIndex = 67
        '
        'btnGenerar
        '
        Me.btnGenerar.BackColor = System.Drawing.Color.LightSlateGray
        Me.btnGenerar.Enabled = False
        Me.btnGenerar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGenerar.ForeColor = System.Drawing.Color.AliceBlue
        Me.btnGenerar.Image = CType(resources.GetObject("btnGenerar.Image"), System.Drawing.Image)
        Me.btnGenerar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGenerar.Location = New System.Drawing.Point(749, 83)
        Me.btnGenerar.Name = "btnGenerar"
        Me.btnGenerar.Size = New System.Drawing.Size(115, 46)
        Me.btnGenerar.TabIndex = 72
        Me.btnGenerar.Text = "&Generar"
        Me.btnGenerar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbfase
        '
        Me.cbfase.BackColor = System.Drawing.Color.White
        Me.cbfase.DisplayMember = "Descripcion"
        Me.cbfase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbfase.Location = New System.Drawing.Point(211, 92)
        Me.cbfase.Name = "cbfase"
        Me.cbfase.Size = New System.Drawing.Size(192, 24)
        Me.cbfase.TabIndex = 77
        Me.cbfase.ValueMember = "Codigo"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(211, 74)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(154, 18)
        Me.Label2.TabIndex = 78
        Me.Label2.Text = "Fase"
        '
        'cbTipo_Inst
        '
        Me.cbTipo_Inst.BackColor = System.Drawing.Color.White
        Me.cbTipo_Inst.DisplayMember = "Descripcion"
        Me.cbTipo_Inst.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTipo_Inst.Location = New System.Drawing.Point(10, 92)
        Me.cbTipo_Inst.Name = "cbTipo_Inst"
        Me.cbTipo_Inst.Size = New System.Drawing.Size(192, 24)
        Me.cbTipo_Inst.TabIndex = 79
        Me.cbTipo_Inst.ValueMember = "Codigo"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(10, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(153, 18)
        Me.Label3.TabIndex = 80
        Me.Label3.Text = "Tipo Institucion"
        '
        'cbtipo
        '
        Me.cbtipo.BackColor = System.Drawing.Color.White
        Me.cbtipo.DisplayMember = "Descripcion"
        Me.cbtipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbtipo.Location = New System.Drawing.Point(413, 92)
        Me.cbtipo.Name = "cbtipo"
        Me.cbtipo.Size = New System.Drawing.Size(173, 24)
        Me.cbtipo.TabIndex = 81
        Me.cbtipo.ValueMember = "Codigo"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(413, 74)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(153, 18)
        Me.Label4.TabIndex = 82
        Me.Label4.Text = "Tipo"
        '
        'gbpares
        '
        Me.gbpares.Controls.Add(Me.cbestab2)
        Me.gbpares.Controls.Add(Me.Label6)
        Me.gbpares.Controls.Add(Me.cbestab1)
        Me.gbpares.Controls.Add(Me.Label5)
        Me.gbpares.ForeColor = System.Drawing.Color.White
        Me.gbpares.Location = New System.Drawing.Point(10, 9)
        Me.gbpares.Name = "gbpares"
        Me.gbpares.Size = New System.Drawing.Size(729, 74)
        Me.gbpares.TabIndex = 83
        Me.gbpares.TabStop = False
        Me.gbpares.Text = "Seleccione los Establecimientos Para la Evaluacion Pares"
        '
        'cbestab2
        '
        Me.cbestab2.BackColor = System.Drawing.Color.White
        Me.cbestab2.DisplayMember = "Descripcion"
        Me.cbestab2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbestab2.Location = New System.Drawing.Point(365, 35)
        Me.cbestab2.Name = "cbestab2"
        Me.cbestab2.Size = New System.Drawing.Size(355, 24)
        Me.cbestab2.TabIndex = 45
        Me.cbestab2.ValueMember = "Codigo"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(365, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(192, 27)
        Me.Label6.TabIndex = 46
        Me.Label6.Text = "Establecimiento de Salud N° 2"
        '
        'cbestab1
        '
        Me.cbestab1.BackColor = System.Drawing.Color.White
        Me.cbestab1.DisplayMember = "Descripcion"
        Me.cbestab1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbestab1.Location = New System.Drawing.Point(10, 35)
        Me.cbestab1.Name = "cbestab1"
        Me.cbestab1.Size = New System.Drawing.Size(336, 24)
        Me.cbestab1.TabIndex = 43
        Me.cbestab1.ValueMember = "Codigo"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(10, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(201, 27)
        Me.Label5.TabIndex = 44
        Me.Label5.Text = "Establecimiento de Salud N° 1"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(595, 74)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(39, 18)
        Me.Label8.TabIndex = 48
        Me.Label8.Text = "Año"
        '
        'cbano
        '
        Me.cbano.BackColor = System.Drawing.Color.White
        Me.cbano.DisplayMember = "Descripcion"
        Me.cbano.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbano.ItemHeight = 16
        Me.cbano.Location = New System.Drawing.Point(595, 92)
        Me.cbano.Name = "cbano"
        Me.cbano.Size = New System.Drawing.Size(87, 24)
        Me.cbano.TabIndex = 45
        Me.cbano.ValueMember = "Codigo"
        '
        'cbperi
        '
        Me.cbperi.BackColor = System.Drawing.Color.White
        Me.cbperi.DisplayMember = "Descripcion"
        Me.cbperi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbperi.Location = New System.Drawing.Point(691, 92)
        Me.cbperi.MaxLength = 1
        Me.cbperi.Name = "cbperi"
        Me.cbperi.Size = New System.Drawing.Size(48, 24)
        Me.cbperi.TabIndex = 46
        Me.cbperi.ValueMember = "Codigo"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(691, 74)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(58, 18)
        Me.Label7.TabIndex = 47
        Me.Label7.Text = "Periodo"
        '
        'LOGO
        '
        Me.LOGO.Location = New System.Drawing.Point(739, 18)
        Me.LOGO.Name = "LOGO"
        Me.LOGO.Size = New System.Drawing.Size(120, 58)
        Me.LOGO.TabIndex = 84
        Me.LOGO.TabStop = False
        Me.LOGO.Visible = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(490, 0)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(332, 62)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 106
        Me.PictureBox2.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(605, 72)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 105
        Me.PictureBox3.TabStop = False
        '
        'pnlpar
        '
        Me.pnlpar.Controls.Add(Me.gbpares)
        Me.pnlpar.Enabled = False
        Me.pnlpar.Location = New System.Drawing.Point(0, 129)
        Me.pnlpar.Name = "pnlpar"
        Me.pnlpar.Size = New System.Drawing.Size(749, 93)
        Me.pnlpar.TabIndex = 107
        '
        'EvExt
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 15)
        Me.BackColor = System.Drawing.Color.LightSlateGray
        Me.ClientSize = New System.Drawing.Size(883, 543)
        Me.Controls.Add(Me.pnlpar)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.btnImprimir)
        Me.Controls.Add(Me.LOGO)
        Me.Controls.Add(Me.cbtipo)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cbTipo_Inst)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cbfase)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnGenerar)
        Me.Controls.Add(Me.dgrepor)
        Me.Controls.Add(Me.btnVerPreview)
        Me.Controls.Add(Me.btnCerrar)
        Me.Controls.Add(Me.cbperi)
        Me.Controls.Add(Me.cbano)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Name = "EvExt"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Resultados de Evaluación"
        CType(Me.dgrepor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbpares.ResumeLayout(False)
        Me.pnlpar.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
