Partial Public Class RepEvals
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
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbTipo_Inst As System.Windows.Forms.ComboBox
    Friend WithEvents dgrepor As System.Windows.Forms.DataGrid
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label3 = New System.Windows.Forms.Label
        Me.cbTipo_Inst = New System.Windows.Forms.ComboBox
        Me.dgrepor = New System.Windows.Forms.DataGrid
        Me.btnCerrar = New System.Windows.Forms.Button
        CType(Me.dgrepor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(19, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(154, 18)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Tipo Institucion"
        '
        'cbTipo_Inst
        '
        Me.cbTipo_Inst.BackColor = System.Drawing.Color.White
        Me.cbTipo_Inst.DisplayMember = "Descripcion"
        Me.cbTipo_Inst.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTipo_Inst.Location = New System.Drawing.Point(19, 38)
        Me.cbTipo_Inst.Name = "cbTipo_Inst"
        Me.cbTipo_Inst.Size = New System.Drawing.Size(346, 24)
        Me.cbTipo_Inst.TabIndex = 1
        Me.cbTipo_Inst.ValueMember = "Codigo"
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
        Me.dgrepor.CaptionText = "Evaluaciones"
        Me.dgrepor.DataMember = ""
        Me.dgrepor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.dgrepor.ForeColor = System.Drawing.Color.MidnightBlue
        Me.dgrepor.GridLineColor = System.Drawing.Color.Gainsboro
        Me.dgrepor.GridLineStyle = System.Windows.Forms.DataGridLineStyle.None
        Me.dgrepor.HeaderBackColor = System.Drawing.Color.MidnightBlue
        Me.dgrepor.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.dgrepor.HeaderForeColor = System.Drawing.Color.WhiteSmoke
        Me.dgrepor.LinkColor = System.Drawing.Color.Teal
        Me.dgrepor.Location = New System.Drawing.Point(19, 74)
        Me.dgrepor.Name = "dgrepor"
        Me.dgrepor.ParentRowsBackColor = System.Drawing.Color.Gainsboro
        Me.dgrepor.ParentRowsForeColor = System.Drawing.Color.MidnightBlue
        Me.dgrepor.PreferredRowHeight = 0
        Me.dgrepor.ReadOnly = True
        Me.dgrepor.SelectionBackColor = System.Drawing.Color.CadetBlue
        Me.dgrepor.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        Me.dgrepor.Size = New System.Drawing.Size(845, 400)
        Me.dgrepor.TabIndex = 2
        '
        'btnCerrar
        '
        Me.btnCerrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCerrar.BackColor = System.Drawing.Color.LightSlateGray
        Me.btnCerrar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCerrar.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCerrar.ForeColor = System.Drawing.Color.AliceBlue
        Me.btnCerrar.Location = New System.Drawing.Point(758, 489)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(106, 46)
        Me.btnCerrar.TabIndex = 3
        Me.btnCerrar.Text = "&Cerrar"
        '
        'RepEvals
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 15)
        Me.BackColor = System.Drawing.Color.LightSlateGray
        Me.ClientSize = New System.Drawing.Size(883, 543)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cbTipo_Inst)
        Me.Controls.Add(Me.dgrepor)
        Me.Controls.Add(Me.btnCerrar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Name = "RepEvals"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Listado de Evaluaciones"
        CType(Me.dgrepor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
