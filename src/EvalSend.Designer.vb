Partial Class EvalSend
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnGenerar As System.Windows.Forms.Button
    Friend WithEvents btnExportar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents dgrepor As System.Windows.Forms.DataGrid
    Friend WithEvents cbTipo_Inst As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbfiltro As System.Windows.Forms.ComboBox
    Friend WithEvents GB As System.Windows.Forms.GroupBox
    Friend WithEvents rbTodos As System.Windows.Forms.RadioButton
    Friend WithEvents rbdes As System.Windows.Forms.RadioButton
    Friend WithEvents SFD As CP.Windows.Forms.ShellFolderBrowser
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(EvalSend))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnExportar = New System.Windows.Forms.Button
        Me.btnGenerar = New System.Windows.Forms.Button
        Me.btnCerrar = New System.Windows.Forms.Button
        Me.dgrepor = New System.Windows.Forms.DataGrid
        Me.cbTipo_Inst = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cbfiltro = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.GB = New System.Windows.Forms.GroupBox
        Me.rbdes = New System.Windows.Forms.RadioButton
        Me.rbTodos = New System.Windows.Forms.RadioButton
        Me.SFD = New CP.Windows.Forms.ShellFolderBrowser
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        CType(Me.dgrepor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnExportar
        '
        Me.btnExportar.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.btnExportar.BackColor = System.Drawing.Color.LightSlateGray
        Me.btnExportar.Enabled = False
        Me.btnExportar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExportar.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExportar.ForeColor = System.Drawing.Color.White
        Me.btnExportar.Image = CType(resources.GetObject("btnExportar.Image"), System.Drawing.Image)
        Me.btnExportar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExportar.Location = New System.Drawing.Point(547, 480)
        Me.btnExportar.Name = "btnExportar"
        Me.btnExportar.Size = New System.Drawing.Size(211, 53)
        Me.btnExportar.TabIndex = 62
        Me.btnExportar.Text = "Generar Archivo de Envio"
        Me.btnExportar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnExportar, "Genera los Resultados")
        '
        'btnGenerar
        '
        Me.btnGenerar.BackColor = System.Drawing.Color.LightSlateGray
        Me.btnGenerar.Enabled = False
        Me.btnGenerar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGenerar.ForeColor = System.Drawing.Color.AliceBlue
        Me.btnGenerar.Image = CType(resources.GetObject("btnGenerar.Image"), System.Drawing.Image)
        Me.btnGenerar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGenerar.Location = New System.Drawing.Point(768, 74)
        Me.btnGenerar.Name = "btnGenerar"
        Me.btnGenerar.Size = New System.Drawing.Size(106, 46)
        Me.btnGenerar.TabIndex = 59
        Me.btnGenerar.Text = "&Generar"
        Me.btnGenerar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnCerrar
        '
        Me.btnCerrar.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.btnCerrar.BackColor = System.Drawing.Color.LightSlateGray
        Me.btnCerrar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCerrar.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCerrar.ForeColor = System.Drawing.Color.White
        Me.btnCerrar.Image = CType(resources.GetObject("btnCerrar.Image"), System.Drawing.Image)
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(775, 480)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(96, 53)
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
        Me.dgrepor.CaptionText = "* Para Seleccionar las Evaluaciones, hay que darle doble click sobre el check (Da" & _
            " Enfoque, Select)"
        Me.dgrepor.DataMember = ""
        Me.dgrepor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.dgrepor.ForeColor = System.Drawing.Color.MidnightBlue
        Me.dgrepor.GridLineColor = System.Drawing.Color.Gainsboro
        Me.dgrepor.GridLineStyle = System.Windows.Forms.DataGridLineStyle.None
        Me.dgrepor.HeaderBackColor = System.Drawing.Color.MidnightBlue
        Me.dgrepor.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.dgrepor.HeaderForeColor = System.Drawing.Color.WhiteSmoke
        Me.dgrepor.LinkColor = System.Drawing.Color.Teal
        Me.dgrepor.Location = New System.Drawing.Point(19, 129)
        Me.dgrepor.Name = "dgrepor"
        Me.dgrepor.ParentRowsBackColor = System.Drawing.Color.Gainsboro
        Me.dgrepor.ParentRowsForeColor = System.Drawing.Color.MidnightBlue
        Me.dgrepor.PreferredRowHeight = 0
        Me.dgrepor.SelectionBackColor = System.Drawing.Color.CadetBlue
        Me.dgrepor.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        Me.dgrepor.Size = New System.Drawing.Size(852, 342)
        Me.dgrepor.TabIndex = 67
        '
        'cbTipo_Inst
        '
        Me.cbTipo_Inst.BackColor = System.Drawing.Color.White
        Me.cbTipo_Inst.DisplayMember = "Descripcion"
        Me.cbTipo_Inst.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTipo_Inst.Location = New System.Drawing.Point(19, 92)
        Me.cbTipo_Inst.Name = "cbTipo_Inst"
        Me.cbTipo_Inst.Size = New System.Drawing.Size(346, 24)
        Me.cbTipo_Inst.TabIndex = 99
        Me.cbTipo_Inst.ValueMember = "Codigo"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(19, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(154, 18)
        Me.Label3.TabIndex = 100
        Me.Label3.Text = "Tipo Institucion"
        '
        'cbfiltro
        '
        Me.cbfiltro.BackColor = System.Drawing.Color.White
        Me.cbfiltro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbfiltro.Items.AddRange(New Object() {"Todos", "No Enviados"})
        Me.cbfiltro.Location = New System.Drawing.Point(384, 92)
        Me.cbfiltro.Name = "cbfiltro"
        Me.cbfiltro.Size = New System.Drawing.Size(365, 24)
        Me.cbfiltro.TabIndex = 97
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(384, 74)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(154, 18)
        Me.Label2.TabIndex = 98
        Me.Label2.Text = "Filtrar"
        '
        'GB
        '
        Me.GB.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.GB.Controls.Add(Me.rbdes)
        Me.GB.Controls.Add(Me.rbTodos)
        Me.GB.ForeColor = System.Drawing.Color.White
        Me.GB.Location = New System.Drawing.Point(19, 478)
        Me.GB.Name = "GB"
        Me.GB.Size = New System.Drawing.Size(327, 46)
        Me.GB.TabIndex = 101
        Me.GB.TabStop = False
        Me.GB.Text = "Seleccionar"
        Me.GB.Visible = False
        '
        'rbdes
        '
        Me.rbdes.Location = New System.Drawing.Point(134, 18)
        Me.rbdes.Name = "rbdes"
        Me.rbdes.Size = New System.Drawing.Size(125, 19)
        Me.rbdes.TabIndex = 1
        Me.rbdes.Text = "Deseleccionar"
        '
        'rbTodos
        '
        Me.rbTodos.Location = New System.Drawing.Point(10, 18)
        Me.rbTodos.Name = "rbTodos"
        Me.rbTodos.Size = New System.Drawing.Size(124, 19)
        Me.rbTodos.TabIndex = 0
        Me.rbTodos.Text = "Todos"
        '
        'SFD
        '
        Me.SFD.BrowseFlags = CP.Windows.Forms.BrowseFlags.ReturnOnlyFSDirs
        Me.SFD.Title = "Seleccionar Carpeta de Destino"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.LightSlateGray
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(114, 72)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 102
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(528, 0)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(301, 62)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 104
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
        Me.PictureBox3.TabIndex = 103
        Me.PictureBox3.TabStop = False
        '
        'EvalSend
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 15)
        Me.BackColor = System.Drawing.Color.LightSlateGray
        Me.ClientSize = New System.Drawing.Size(883, 543)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.GB)
        Me.Controls.Add(Me.cbTipo_Inst)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cbfiltro)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.dgrepor)
        Me.Controls.Add(Me.btnExportar)
        Me.Controls.Add(Me.btnCerrar)
        Me.Controls.Add(Me.btnGenerar)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Name = "EvalSend"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Envio de Evaluaciones"
        CType(Me.dgrepor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
