Partial Public Class InEval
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

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Puede modificarse utilizando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbestab As System.Windows.Forms.ComboBox
    Friend WithEvents cbdisa As System.Windows.Forms.ComboBox
    Friend WithEvents cbperi As System.Windows.Forms.ComboBox
    Friend WithEvents cbano As System.Windows.Forms.ComboBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtred As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtmred As System.Windows.Forms.TextBox
    Friend WithEvents txtelab As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cbtipo As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtProv As System.Windows.Forms.TextBox
    Friend WithEvents txtDep As System.Windows.Forms.TextBox
    Friend WithEvents txtDist As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txtLider As System.Windows.Forms.TextBox
    Friend WithEvents cbtipo_inst As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cbfase As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents dtpff As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents dtpfi As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents dtpic As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnGenerar As System.Windows.Forms.Button
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(InEval))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.dtpff = New System.Windows.Forms.DateTimePicker
        Me.Label18 = New System.Windows.Forms.Label
        Me.dtpfi = New System.Windows.Forms.DateTimePicker
        Me.Label17 = New System.Windows.Forms.Label
        Me.dtpic = New System.Windows.Forms.DateTimePicker
        Me.Label6 = New System.Windows.Forms.Label
        Me.cbfase = New System.Windows.Forms.ComboBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.cbtipo_inst = New System.Windows.Forms.ComboBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.txtDist = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtProv = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtDep = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.cbtipo = New System.Windows.Forms.ComboBox
        Me.txtmred = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtred = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.cbano = New System.Windows.Forms.ComboBox
        Me.cbperi = New System.Windows.Forms.ComboBox
        Me.txtelab = New System.Windows.Forms.TextBox
        Me.txtLider = New System.Windows.Forms.TextBox
        Me.cbestab = New System.Windows.Forms.ComboBox
        Me.cbdisa = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.btnCerrar = New System.Windows.Forms.Button
        Me.btnGenerar = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.LightSlateGray
        Me.GroupBox1.Controls.Add(Me.dtpff)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.dtpfi)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.dtpic)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.cbfase)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.cbtipo_inst)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.txtDist)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.txtProv)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.txtDep)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.cbtipo)
        Me.GroupBox1.Controls.Add(Me.txtmred)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.txtred)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.cbano)
        Me.GroupBox1.Controls.Add(Me.cbperi)
        Me.GroupBox1.Controls.Add(Me.txtelab)
        Me.GroupBox1.Controls.Add(Me.txtLider)
        Me.GroupBox1.Controls.Add(Me.cbestab)
        Me.GroupBox1.Controls.Add(Me.cbdisa)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(19, 77)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox1.Size = New System.Drawing.Size(845, 403)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'dtpff
        '
        Me.dtpff.CalendarForeColor = System.Drawing.Color.Black
        Me.dtpff.CalendarMonthBackground = System.Drawing.Color.White
        Me.dtpff.CalendarTitleBackColor = System.Drawing.Color.SteelBlue
        Me.dtpff.CalendarTitleForeColor = System.Drawing.Color.White
        Me.dtpff.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpff.Location = New System.Drawing.Point(566, 231)
        Me.dtpff.Name = "dtpff"
        Me.dtpff.Size = New System.Drawing.Size(144, 23)
        Me.dtpff.TabIndex = 12
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.White
        Me.Label18.Location = New System.Drawing.Point(566, 212)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(135, 28)
        Me.Label18.TabIndex = 57
        Me.Label18.Text = "Fecha Final"
        '
        'dtpfi
        '
        Me.dtpfi.CalendarForeColor = System.Drawing.Color.Black
        Me.dtpfi.CalendarMonthBackground = System.Drawing.Color.White
        Me.dtpfi.CalendarTitleBackColor = System.Drawing.Color.SteelBlue
        Me.dtpfi.CalendarTitleForeColor = System.Drawing.Color.White
        Me.dtpfi.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpfi.Location = New System.Drawing.Point(307, 231)
        Me.dtpfi.Name = "dtpfi"
        Me.dtpfi.Size = New System.Drawing.Size(144, 23)
        Me.dtpfi.TabIndex = 11
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.White
        Me.Label17.Location = New System.Drawing.Point(307, 212)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(135, 28)
        Me.Label17.TabIndex = 55
        Me.Label17.Text = "Fecha Inicio"
        '
        'dtpic
        '
        Me.dtpic.CalendarForeColor = System.Drawing.Color.Black
        Me.dtpic.CalendarMonthBackground = System.Drawing.Color.White
        Me.dtpic.CalendarTitleBackColor = System.Drawing.Color.SteelBlue
        Me.dtpic.CalendarTitleForeColor = System.Drawing.Color.White
        Me.dtpic.Enabled = False
        Me.dtpic.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpic.Location = New System.Drawing.Point(16, 231)
        Me.dtpic.Name = "dtpic"
        Me.dtpic.Size = New System.Drawing.Size(144, 23)
        Me.dtpic.TabIndex = 10
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(16, 212)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(135, 28)
        Me.Label6.TabIndex = 53
        Me.Label6.Text = "Fecha Generacion"
        '
        'cbfase
        '
        Me.cbfase.BackColor = System.Drawing.Color.White
        Me.cbfase.DisplayMember = "Descripcion"
        Me.cbfase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbfase.Location = New System.Drawing.Point(384, 111)
        Me.cbfase.Name = "cbfase"
        Me.cbfase.Size = New System.Drawing.Size(163, 24)
        Me.cbfase.TabIndex = 5
        Me.cbfase.ValueMember = "Codigo"
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.White
        Me.Label16.Location = New System.Drawing.Point(384, 80)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(115, 19)
        Me.Label16.TabIndex = 47
        Me.Label16.Text = "Fase"
        '
        'cbtipo_inst
        '
        Me.cbtipo_inst.BackColor = System.Drawing.Color.White
        Me.cbtipo_inst.DisplayMember = "Descripcion"
        Me.cbtipo_inst.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbtipo_inst.Location = New System.Drawing.Point(16, 46)
        Me.cbtipo_inst.Name = "cbtipo_inst"
        Me.cbtipo_inst.Size = New System.Drawing.Size(327, 24)
        Me.cbtipo_inst.TabIndex = 1
        Me.cbtipo_inst.ValueMember = "Codigo"
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.White
        Me.Label15.Location = New System.Drawing.Point(16, 16)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(154, 18)
        Me.Label15.TabIndex = 45
        Me.Label15.Text = "Tipo de Institucion"
        '
        'txtDist
        '
        Me.txtDist.BackColor = System.Drawing.Color.White
        Me.txtDist.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDist.Enabled = False
        Me.txtDist.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDist.Location = New System.Drawing.Point(307, 342)
        Me.txtDist.Name = "txtDist"
        Me.txtDist.ReadOnly = True
        Me.txtDist.Size = New System.Drawing.Size(240, 23)
        Me.txtDist.TabIndex = 17
        Me.txtDist.Text = ""
        Me.txtDist.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.White
        Me.Label14.Location = New System.Drawing.Point(307, 323)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(106, 19)
        Me.Label14.TabIndex = 42
        Me.Label14.Text = "Distrito"
        '
        'txtProv
        '
        Me.txtProv.BackColor = System.Drawing.Color.White
        Me.txtProv.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtProv.Enabled = False
        Me.txtProv.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProv.Location = New System.Drawing.Point(16, 342)
        Me.txtProv.Name = "txtProv"
        Me.txtProv.ReadOnly = True
        Me.txtProv.Size = New System.Drawing.Size(250, 23)
        Me.txtProv.TabIndex = 16
        Me.txtProv.Text = ""
        Me.txtProv.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.White
        Me.Label12.Location = New System.Drawing.Point(16, 323)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(87, 19)
        Me.Label12.TabIndex = 40
        Me.Label12.Text = "Provincia"
        '
        'txtDep
        '
        Me.txtDep.BackColor = System.Drawing.Color.White
        Me.txtDep.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDep.Enabled = False
        Me.txtDep.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDep.Location = New System.Drawing.Point(566, 286)
        Me.txtDep.Name = "txtDep"
        Me.txtDep.ReadOnly = True
        Me.txtDep.Size = New System.Drawing.Size(250, 23)
        Me.txtDep.TabIndex = 15
        Me.txtDep.Text = ""
        Me.txtDep.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.White
        Me.Label13.Location = New System.Drawing.Point(566, 268)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(106, 18)
        Me.Label13.TabIndex = 38
        Me.Label13.Text = "Departamento"
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.White
        Me.Label11.Location = New System.Drawing.Point(552, 80)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(135, 19)
        Me.Label11.TabIndex = 37
        Me.Label11.Text = "Tipo"
        '
        'cbtipo
        '
        Me.cbtipo.BackColor = System.Drawing.Color.White
        Me.cbtipo.DisplayMember = "Descripcion"
        Me.cbtipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbtipo.Location = New System.Drawing.Point(552, 111)
        Me.cbtipo.Name = "cbtipo"
        Me.cbtipo.Size = New System.Drawing.Size(190, 24)
        Me.cbtipo.TabIndex = 6
        Me.cbtipo.ValueMember = "Codigo"
        '
        'txtmred
        '
        Me.txtmred.BackColor = System.Drawing.Color.White
        Me.txtmred.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtmred.Enabled = False
        Me.txtmred.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtmred.Location = New System.Drawing.Point(307, 286)
        Me.txtmred.Name = "txtmred"
        Me.txtmred.ReadOnly = True
        Me.txtmred.Size = New System.Drawing.Size(240, 23)
        Me.txtmred.TabIndex = 14
        Me.txtmred.Text = ""
        Me.txtmred.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(307, 268)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(87, 18)
        Me.Label10.TabIndex = 34
        Me.Label10.Text = "Micro - Red"
        '
        'txtred
        '
        Me.txtred.BackColor = System.Drawing.Color.White
        Me.txtred.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtred.Enabled = False
        Me.txtred.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtred.Location = New System.Drawing.Point(16, 286)
        Me.txtred.Name = "txtred"
        Me.txtred.ReadOnly = True
        Me.txtred.Size = New System.Drawing.Size(250, 23)
        Me.txtred.TabIndex = 13
        Me.txtred.Text = ""
        Me.txtred.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(752, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(38, 18)
        Me.Label8.TabIndex = 32
        Me.Label8.Text = "Año"
        '
        'cbano
        '
        Me.cbano.BackColor = System.Drawing.Color.White
        Me.cbano.DisplayMember = "Descripcion"
        Me.cbano.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbano.ItemHeight = 16
        Me.cbano.Location = New System.Drawing.Point(752, 46)
        Me.cbano.Name = "cbano"
        Me.cbano.Size = New System.Drawing.Size(86, 24)
        Me.cbano.TabIndex = 3
        Me.cbano.ValueMember = "Codigo"
        '
        'cbperi
        '
        Me.cbperi.BackColor = System.Drawing.Color.White
        Me.cbperi.DisplayMember = "Descripcion"
        Me.cbperi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbperi.Location = New System.Drawing.Point(752, 111)
        Me.cbperi.MaxLength = 1
        Me.cbperi.Name = "cbperi"
        Me.cbperi.Size = New System.Drawing.Size(86, 24)
        Me.cbperi.TabIndex = 7
        Me.cbperi.ValueMember = "Codigo"
        '
        'txtelab
        '
        Me.txtelab.BackColor = System.Drawing.Color.White
        Me.txtelab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtelab.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtelab.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtelab.Location = New System.Drawing.Point(384, 175)
        Me.txtelab.Name = "txtelab"
        Me.txtelab.Size = New System.Drawing.Size(432, 23)
        Me.txtelab.TabIndex = 9
        Me.txtelab.Text = ""
        '
        'txtLider
        '
        Me.txtLider.BackColor = System.Drawing.Color.White
        Me.txtLider.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLider.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtLider.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLider.Location = New System.Drawing.Point(16, 175)
        Me.txtLider.Name = "txtLider"
        Me.txtLider.Size = New System.Drawing.Size(360, 23)
        Me.txtLider.TabIndex = 8
        Me.txtLider.Text = ""
        '
        'cbestab
        '
        Me.cbestab.BackColor = System.Drawing.Color.White
        Me.cbestab.DisplayMember = "Descripcion"
        Me.cbestab.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbestab.Location = New System.Drawing.Point(16, 111)
        Me.cbestab.Name = "cbestab"
        Me.cbestab.Size = New System.Drawing.Size(360, 24)
        Me.cbestab.TabIndex = 4
        Me.cbestab.ValueMember = "Codigo"
        '
        'cbdisa
        '
        Me.cbdisa.BackColor = System.Drawing.Color.White
        Me.cbdisa.DisplayMember = "Descripcion"
        Me.cbdisa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbdisa.Location = New System.Drawing.Point(384, 46)
        Me.cbdisa.Name = "cbdisa"
        Me.cbdisa.Size = New System.Drawing.Size(326, 24)
        Me.cbdisa.TabIndex = 2
        Me.cbdisa.ValueMember = "Codigo"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(752, 80)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(57, 19)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "Periodo"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.LightSlateGray
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(384, 148)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(173, 27)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "Elaboración de Reportes"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.LightSlateGray
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(16, 148)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(106, 27)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "Evaluador Lider"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(16, 268)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(87, 18)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Red"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(16, 80)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(183, 27)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Establecimiento de Salud"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(384, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(154, 18)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Direccion de Salud"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.LightSlateGray
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(114, 72)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 5
        Me.PictureBox1.TabStop = False
        '
        'btnCerrar
        '
        Me.btnCerrar.BackColor = System.Drawing.Color.LightSlateGray
        Me.btnCerrar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCerrar.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCerrar.ForeColor = System.Drawing.Color.AliceBlue
        Me.btnCerrar.Image = CType(resources.GetObject("btnCerrar.Image"), System.Drawing.Image)
        Me.btnCerrar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCerrar.Location = New System.Drawing.Point(758, 489)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(106, 46)
        Me.btnCerrar.TabIndex = 10
        Me.btnCerrar.Text = "&Cerrar"
        Me.btnCerrar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnGenerar
        '
        Me.btnGenerar.BackColor = System.Drawing.Color.LightSlateGray
        Me.btnGenerar.Enabled = False
        Me.btnGenerar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGenerar.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGenerar.ForeColor = System.Drawing.Color.AliceBlue
        Me.btnGenerar.Image = CType(resources.GetObject("btnGenerar.Image"), System.Drawing.Image)
        Me.btnGenerar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGenerar.Location = New System.Drawing.Point(595, 489)
        Me.btnGenerar.Name = "btnGenerar"
        Me.btnGenerar.Size = New System.Drawing.Size(154, 46)
        Me.btnGenerar.TabIndex = 8
        Me.btnGenerar.Text = "&Nueva Evaluación"
        Me.btnGenerar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PictureBox3
        '
        Me.PictureBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(106, 0)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(470, 72)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 58
        Me.PictureBox3.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(557, 0)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(257, 62)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 59
        Me.PictureBox2.TabStop = False
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(58, 498)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(508, 28)
        Me.Label9.TabIndex = 58
        Me.Label9.Text = "Para crear la evaluación haga click en el boton Nueva evaluación"
        '
        'InEval
        '
        Me.AllowDrop = True
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 15)
        Me.BackColor = System.Drawing.Color.LightSlateGray
        Me.ClientSize = New System.Drawing.Size(883, 543)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.btnCerrar)
        Me.Controls.Add(Me.btnGenerar)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.Label9)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Name = "InEval"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Nueva Evaluación"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
