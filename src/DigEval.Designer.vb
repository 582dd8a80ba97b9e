Partial Public Class DigEval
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
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbeval As System.Windows.Forms.ComboBox
    Friend WithEvents dgcrit As System.Windows.Forms.DataGrid
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents btnFinalizar As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.cbeval = New System.Windows.Forms.ComboBox
        Me.dgcrit = New System.Windows.Forms.DataGrid
        Me.Label9 = New System.Windows.Forms.Label
        Me.btnGuardar = New System.Windows.Forms.Button
        Me.btnFinalizar = New System.Windows.Forms.Button
        Me.btnCerrar = New System.Windows.Forms.Button
        CType(Me.dgcrit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(19, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(154, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Evaluación"
        '
        'cbeval
        '
        Me.cbeval.BackColor = System.Drawing.Color.White
        Me.cbeval.DisplayMember = "Descripcion"
        Me.cbeval.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbeval.Location = New System.Drawing.Point(19, 38)
        Me.cbeval.Name = "cbeval"
        Me.cbeval.Size = New System.Drawing.Size(700, 24)
        Me.cbeval.TabIndex = 1
        Me.cbeval.ValueMember = "Codigo"
        '
        'dgcrit
        '
        Me.dgcrit.AlternatingBackColor = System.Drawing.Color.Lavender
        Me.dgcrit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgcrit.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgcrit.BackgroundColor = System.Drawing.Color.LightGray
        Me.dgcrit.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgcrit.CaptionBackColor = System.Drawing.Color.LightSteelBlue
        Me.dgcrit.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.dgcrit.CaptionForeColor = System.Drawing.Color.MidnightBlue
        Me.dgcrit.CaptionText = "Criterios de la Evaluación"
        Me.dgcrit.DataMember = ""
        Me.dgcrit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.dgcrit.ForeColor = System.Drawing.Color.MidnightBlue
        Me.dgcrit.GridLineColor = System.Drawing.Color.Gainsboro
        Me.dgcrit.GridLineStyle = System.Windows.Forms.DataGridLineStyle.None
        Me.dgcrit.HeaderBackColor = System.Drawing.Color.MidnightBlue
        Me.dgcrit.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.dgcrit.HeaderForeColor = System.Drawing.Color.WhiteSmoke
        Me.dgcrit.LinkColor = System.Drawing.Color.Teal
        Me.dgcrit.Location = New System.Drawing.Point(19, 74)
        Me.dgcrit.Name = "dgcrit"
        Me.dgcrit.ParentRowsBackColor = System.Drawing.Color.Gainsboro
        Me.dgcrit.ParentRowsForeColor = System.Drawing.Color.MidnightBlue
        Me.dgcrit.PreferredRowHeight = 0
        Me.dgcrit.SelectionBackColor = System.Drawing.Color.CadetBlue
        Me.dgcrit.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        Me.dgcrit.Size = New System.Drawing.Size(845, 400)
        Me.dgcrit.TabIndex = 2
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(19, 489)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(440, 46)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "Escriba los puntos de cada criterio en la columna Respuesta y haga click en Guardar"
        '
        'btnGuardar
        '
        Me.btnGuardar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGuardar.BackColor = System.Drawing.Color.LightSlateGray
        Me.btnGuardar.Enabled = False
        Me.btnGuardar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGuardar.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGuardar.ForeColor = System.Drawing.Color.AliceBlue
        Me.btnGuardar.Location = New System.Drawing.Point(494, 489)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(120, 46)
        Me.btnGuardar.TabIndex = 3
        Me.btnGuardar.Text = "&Guardar"
        '
        'btnFinalizar
        '
        Me.btnFinalizar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFinalizar.BackColor = System.Drawing.Color.LightSlateGray
        Me.btnFinalizar.Enabled = False
        Me.btnFinalizar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFinalizar.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFinalizar.ForeColor = System.Drawing.Color.AliceBlue
        Me.btnFinalizar.Location = New System.Drawing.Point(626, 489)
        Me.btnFinalizar.Name = "btnFinalizar"
        Me.btnFinalizar.Size = New System.Drawing.Size(120, 46)
        Me.btnFinalizar.TabIndex = 4
        Me.btnFinalizar.Text = "&Finalizar"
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
        Me.btnCerrar.TabIndex = 5
        Me.btnCerrar.Text = "&Cerrar"
        '
        'DigEval
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 15)
        Me.BackColor = System.Drawing.Color.LightSlateGray
        Me.ClientSize = New System.Drawing.Size(883, 543)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cbeval)
        Me.Controls.Add(Me.dgcrit)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.btnFinalizar)
        Me.Controls.Add(Me.btnCerrar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Name = "DigEval"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Digitar Evaluación"
        CType(Me.dgcrit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
