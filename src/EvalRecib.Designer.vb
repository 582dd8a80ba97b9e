<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EvalRecib
    Inherits System.Windows.Forms.Form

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
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnExportar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents dgrepor As System.Windows.Forms.DataGrid
    Friend WithEvents OFD As System.Windows.Forms.OpenFileDialog
    Friend WithEvents GB As System.Windows.Forms.GroupBox
    Friend WithEvents rbTodo As System.Windows.Forms.RadioButton
    Friend WithEvents rbNuevo As System.Windows.Forms.RadioButton
    Friend WithEvents rbExiste As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtFilename As System.Windows.Forms.TextBox
    Friend WithEvents btnObtener As System.Windows.Forms.Button
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(EvalRecib))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnExportar = New System.Windows.Forms.Button
        Me.btnCerrar = New System.Windows.Forms.Button
        Me.dgrepor = New System.Windows.Forms.DataGrid
        Me.OFD = New System.Windows.Forms.OpenFileDialog
        Me.GB = New System.Windows.Forms.GroupBox
        Me.rbExiste = New System.Windows.Forms.RadioButton
        Me.rbNuevo = New System.Windows.Forms.RadioButton
        Me.rbTodo = New System.Windows.Forms.RadioButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnObtener = New System.Windows.Forms.Button
        Me.txtFilename = New System.Windows.Forms.TextBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        CType(Me.dgrepor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnExportar
        '
        Me.btnExportar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExportar.BackColor = System.Drawing.Color.LightSlateGray
        Me.btnExportar.Enabled = False
        Me.btnExportar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExportar.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExportar.ForeColor = System.Drawing.Color.White
        Me.btnExportar.Image = CType(resources.GetObject("btnExportar.Image"), System.Drawing.Image)
        Me.btnExportar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExportar.Location = New System.Drawing.Point(480, 414)
        Me.btnExportar.Name = "btnExportar"
        Me.btnExportar.Size = New System.Drawing.Size(152, 46)
        Me.btnExportar.TabIndex = 62
        Me.btnExportar.Text = "Recepcionar  Archivo"
        Me.btnExportar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnExportar, "Genera los Resultados")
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
        Me.btnCerrar.Location = New System.Drawing.Point(646, 414)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(80, 46)
        Me.btnCerrar.TabIndex = 61
        Me.btnCerrar.Text = "Cerrar"
        Me.btnCerrar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dgrepor
        '
        Me.dgrepor.AlternatingBackColor = System.Drawing.Color.Lavender
        Me.dgrepor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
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
        Me.dgrepor.Location = New System.Drawing.Point(16, 160)
        Me.dgrepor.Name = "dgrepor"
        Me.dgrepor.ParentRowsBackColor = System.Drawing.Color.Gainsboro
        Me.dgrepor.ParentRowsForeColor = System.Drawing.Color.MidnightBlue
        Me.dgrepor.PreferredRowHeight = 0
        Me.dgrepor.SelectionBackColor = System.Drawing.Color.CadetBlue
        Me.dgrepor.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        Me.dgrepor.Size = New System.Drawing.Size(710, 240)
        Me.dgrepor.TabIndex = 67
        '
        'GB
        '
        Me.GB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GB.Controls.Add(Me.rbExiste)
        Me.GB.Controls.Add(Me.rbNuevo)
        Me.GB.Controls.Add(Me.rbTodo)
        Me.GB.ForeColor = System.Drawing.Color.White
        Me.GB.Location = New System.Drawing.Point(16, 410)
        Me.GB.Name = "GB"
        Me.GB.Size = New System.Drawing.Size(416, 48)
        Me.GB.TabIndex = 68
        Me.GB.TabStop = False
        Me.GB.Text = "Filtrar para Recepcionar"
        Me.GB.Visible = False
        '
        'rbExiste
        '
        Me.rbExiste.Location = New System.Drawing.Point(248, 16)
        Me.rbExiste.Name = "rbExiste"
        Me.rbExiste.TabIndex = 2
        Me.rbExiste.Text = "Existentes"
        '
        'rbNuevo
        '
        Me.rbNuevo.Location = New System.Drawing.Point(120, 16)
        Me.rbNuevo.Name = "rbNuevo"
        Me.rbNuevo.TabIndex = 1
        Me.rbNuevo.Text = "Nuevos"
        '
        'rbTodo
        '
        Me.rbTodo.Location = New System.Drawing.Point(8, 16)
        Me.rbTodo.Name = "rbTodo"
        Me.rbTodo.TabIndex = 0
        Me.rbTodo.Text = "Todos"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.btnObtener)
        Me.GroupBox1.Controls.Add(Me.txtFilename)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.White
        Me.GroupBox1.Location = New System.Drawing.Point(16, 64)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(710, 88)
        Me.GroupBox1.TabIndex = 69
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Archivo de Evaluaciones"
        '
        'btnObtener
        '
        Me.btnObtener.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnObtener.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnObtener.Location = New System.Drawing.Point(454, 56)
        Me.btnObtener.Name = "btnObtener"
        Me.btnObtener.Size = New System.Drawing.Size(240, 24)
        Me.btnObtener.TabIndex = 1
        Me.btnObtener.Text = "&Selecionar Archivo de Evaluaciones"
        '
        'txtFilename
        '
        Me.txtFilename.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFilename.ForeColor = System.Drawing.Color.White
        Me.txtFilename.Location = New System.Drawing.Point(8, 24)
        Me.txtFilename.Name = "txtFilename"
        Me.txtFilename.ReadOnly = True
        Me.txtFilename.Size = New System.Drawing.Size(686, 21)
        Me.txtFilename.TabIndex = 0
        Me.txtFilename.Text = ""
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(400, 0)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(340, 62)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 106
        Me.PictureBox2.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(-2, 0)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(504, 62)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 105
        Me.PictureBox3.TabStop = False
        '
        'EvalRecib
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.LightSlateGray
        Me.ClientSize = New System.Drawing.Size(736, 471)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GB)
        Me.Controls.Add(Me.dgrepor)
        Me.Controls.Add(Me.btnExportar)
        Me.Controls.Add(Me.btnCerrar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Name = "EvalRecib"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Recepción De Evaluaciones"
        CType(Me.dgrepor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
