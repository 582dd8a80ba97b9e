Partial Public Class frmPrincipal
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
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents Mnu_Eval As System.Windows.Forms.MenuItem
    Friend WithEvents Mnu_Con As System.Windows.Forms.MenuItem
    Friend WithEvents Mnu_Eval_For As System.Windows.Forms.MenuItem
    Friend WithEvents Mnu_Eval_In As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents Mnu_Eval_Salir As System.Windows.Forms.MenuItem
    Friend WithEvents Mnu_Rep As System.Windows.Forms.MenuItem
    Friend WithEvents Mnu_Con_En As System.Windows.Forms.MenuItem
    Friend WithEvents Mnu_Con_Re As System.Windows.Forms.MenuItem
    Friend WithEvents Mnu_Her As System.Windows.Forms.MenuItem
    Friend WithEvents Mnu_Her_Mt As System.Windows.Forms.MenuItem
    Friend WithEvents Mnu_Her_Mt_Es As System.Windows.Forms.MenuItem
    Friend WithEvents Mnu_Ayu As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem25 As System.Windows.Forms.MenuItem
    Friend WithEvents Mnu_Ayu_Ac As System.Windows.Forms.MenuItem
    Friend WithEvents Mnu_Eval_Re As System.Windows.Forms.MenuItem
    Friend WithEvents Mnu_Eval_Dig As System.Windows.Forms.MenuItem
    Friend WithEvents Mnu_Rep_Com As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_Mod_Eval As System.Windows.Forms.MenuItem
    Friend WithEvents Mnu_Rep_Res As System.Windows.Forms.MenuItem
    Friend WithEvents Mnu_Her_Env As System.Windows.Forms.MenuItem
    Friend WithEvents Mnu_Her_Rec As System.Windows.Forms.MenuItem
    Friend WithEvents TbMain As System.Windows.Forms.ToolBar
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents tbbFormato As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbGenEval As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbDig As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbModif As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbResult As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbResulEVal As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbComp As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbsalir As System.Windows.Forms.ToolBarButton
    Friend WithEvents stmain As System.Windows.Forms.StatusBar
    Friend WithEvents sbp1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbp2 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbp3 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbpfecha As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbphora As System.Windows.Forms.StatusBarPanel
    Friend WithEvents Mnu_Rep_Lis As System.Windows.Forms.MenuItem
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmPrincipal))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.Mnu_Eval = New System.Windows.Forms.MenuItem
        Me.Mnu_Eval_For = New System.Windows.Forms.MenuItem
        Me.Mnu_Eval_In = New System.Windows.Forms.MenuItem
        Me.Mnu_Eval_Dig = New System.Windows.Forms.MenuItem
        Me.mnu_Mod_Eval = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.Mnu_Eval_Salir = New System.Windows.Forms.MenuItem
        Me.Mnu_Con = New System.Windows.Forms.MenuItem
        Me.Mnu_Con_En = New System.Windows.Forms.MenuItem
        Me.Mnu_Con_Re = New System.Windows.Forms.MenuItem
        Me.Mnu_Rep = New System.Windows.Forms.MenuItem
        Me.Mnu_Eval_Re = New System.Windows.Forms.MenuItem
        Me.Mnu_Rep_Res = New System.Windows.Forms.MenuItem
        Me.Mnu_Rep_Com = New System.Windows.Forms.MenuItem
        Me.Mnu_Rep_Lis = New System.Windows.Forms.MenuItem
        Me.Mnu_Her = New System.Windows.Forms.MenuItem
        Me.Mnu_Her_Mt = New System.Windows.Forms.MenuItem
        Me.Mnu_Her_Mt_Es = New System.Windows.Forms.MenuItem
        Me.Mnu_Her_Env = New System.Windows.Forms.MenuItem
        Me.Mnu_Her_Rec = New System.Windows.Forms.MenuItem
        Me.Mnu_Ayu = New System.Windows.Forms.MenuItem
        Me.MenuItem25 = New System.Windows.Forms.MenuItem
        Me.Mnu_Ayu_Ac = New System.Windows.Forms.MenuItem
        Me.TbMain = New System.Windows.Forms.ToolBar
        Me.tbbFormato = New System.Windows.Forms.ToolBarButton
        Me.tbbGenEval = New System.Windows.Forms.ToolBarButton
        Me.tbbDig = New System.Windows.Forms.ToolBarButton
        Me.tbbModif = New System.Windows.Forms.ToolBarButton
        Me.tbbResult = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton
        Me.tbbResulEVal = New System.Windows.Forms.ToolBarButton
        Me.tbbComp = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton
        Me.tbbsalir = New System.Windows.Forms.ToolBarButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.stmain = New System.Windows.Forms.StatusBar
        Me.sbp1 = New System.Windows.Forms.StatusBarPanel
        Me.sbp2 = New System.Windows.Forms.StatusBarPanel
        Me.sbp3 = New System.Windows.Forms.StatusBarPanel
        Me.sbpfecha = New System.Windows.Forms.StatusBarPanel
        Me.sbphora = New System.Windows.Forms.StatusBarPanel
        CType(Me.sbp1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbp2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbp3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbpfecha, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbphora, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Mnu_Eval, Me.Mnu_Con, Me.Mnu_Rep, Me.Mnu_Her, Me.Mnu_Ayu})
        '
        'Mnu_Eval
        '
        Me.Mnu_Eval.Index = 0
        Me.Mnu_Eval.MdiList = True
        Me.Mnu_Eval.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Mnu_Eval_For, Me.Mnu_Eval_In, Me.Mnu_Eval_Dig, Me.mnu_Mod_Eval, Me.MenuItem6, Me.Mnu_Eval_Salir})
        Me.Mnu_Eval.Text = "&Evaluaciones"
        '
        'Mnu_Eval_For
        '
        Me.Mnu_Eval_For.Index = 0
        Me.Mnu_Eval_For.Text = "&Formato Impresión"
        '
        'Mnu_Eval_In
        '
        Me.Mnu_Eval_In.Index = 1
        Me.Mnu_Eval_In.Text = "&Nueva Evaluación"
        '
        'Mnu_Eval_Dig
        '
        Me.Mnu_Eval_Dig.Index = 2
        Me.Mnu_Eval_Dig.Text = "&Digitar Evaluacón"
        '
        'mnu_Mod_Eval
        '
        Me.mnu_Mod_Eval.Index = 3
        Me.mnu_Mod_Eval.Text = "Mo&dificar Evaluación Finalizada"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 4
        Me.MenuItem6.Text = "-"
        '
        'Mnu_Eval_Salir
        '
        Me.Mnu_Eval_Salir.Index = 5
        Me.Mnu_Eval_Salir.Text = "&Salir"
        '
        'Mnu_Con
        '
        Me.Mnu_Con.Index = 1
        Me.Mnu_Con.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Mnu_Con_En, Me.Mnu_Con_Re})
        Me.Mnu_Con.Text = "C&onsolidacion"
        '
        'Mnu_Con_En
        '
        Me.Mnu_Con_En.Index = 0
        Me.Mnu_Con_En.Text = "En&vio"
        '
        'Mnu_Con_Re
        '
        Me.Mnu_Con_Re.Index = 1
        Me.Mnu_Con_Re.Text = "&Recepcion"
        '
        'Mnu_Rep
        '
        Me.Mnu_Rep.Index = 2
        Me.Mnu_Rep.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Mnu_Eval_Re, Me.Mnu_Rep_Res, Me.Mnu_Rep_Com, Me.Mnu_Rep_Lis})
        Me.Mnu_Rep.Text = "&Reportes"
        '
        'Mnu_Eval_Re
        '
        Me.Mnu_Eval_Re.Index = 0
        Me.Mnu_Eval_Re.Text = "&Generar Resultados de Evaluación"
        '
        'Mnu_Rep_Res
        '
        Me.Mnu_Rep_Res.Index = 1
        Me.Mnu_Rep_Res.Text = "&Resultados Evaluación "
        '
        'Mnu_Rep_Com
        '
        Me.Mnu_Rep_Com.Index = 2
        Me.Mnu_Rep_Com.Text = "&Comparación Evaluaciones"
        '
        'Mnu_Rep_Lis
        '
        Me.Mnu_Rep_Lis.Index = 3
        Me.Mnu_Rep_Lis.Text = "&Listado de Evaluaciones"
        '
        'Mnu_Her
        '
        Me.Mnu_Her.Index = 3
        Me.Mnu_Her.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Mnu_Her_Mt, Me.Mnu_Her_Env, Me.Mnu_Her_Rec})
        Me.Mnu_Her.Text = "&Herramientas"
        '
        'Mnu_Her_Mt
        '
        Me.Mnu_Her_Mt.Index = 0
        Me.Mnu_Her_Mt.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Mnu_Her_Mt_Es})
        Me.Mnu_Her_Mt.Text = "&Mantenimiento Tablas"
        '
        'Mnu_Her_Mt_Es
        '
        Me.Mnu_Her_Mt_Es.Index = 0
        Me.Mnu_Her_Mt_Es.Text = "&Usuarios"
        '
        'Mnu_Her_Env
        '
        Me.Mnu_Her_Env.Index = 1
        Me.Mnu_Her_Env.Text = "&Enviar Codigos"
        '
        'Mnu_Her_Rec
        '
        Me.Mnu_Her_Rec.Index = 2
        Me.Mnu_Her_Rec.Text = "&Recibir Codigos"
        '
        'Mnu_Ayu
        '
        Me.Mnu_Ayu.Index = 4
        Me.Mnu_Ayu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem25, Me.Mnu_Ayu_Ac})
        Me.Mnu_Ayu.Text = "A&yuda"
        '
        'MenuItem25
        '
        Me.MenuItem25.Index = 0
        Me.MenuItem25.Text = "-"
        '
        'Mnu_Ayu_Ac
        '
        Me.Mnu_Ayu_Ac.Index = 1
        Me.Mnu_Ayu_Ac.Text = "Acerca de ..."
        '
        'TbMain
        '
        Me.TbMain.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.TbMain.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbFormato, Me.tbbGenEval, Me.tbbDig, Me.tbbModif, Me.tbbResult, Me.ToolBarButton1, Me.tbbResulEVal, Me.tbbComp, Me.ToolBarButton2, Me.tbbsalir})
        Me.TbMain.ButtonSize = New System.Drawing.Size(32, 32)
        Me.TbMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.TbMain.DropDownArrows = True
        Me.TbMain.ImageList = Me.ImageList1
        Me.TbMain.Location = New System.Drawing.Point(0, 0)
        Me.TbMain.Name = "TbMain"
        Me.TbMain.ShowToolTips = True
        Me.TbMain.Size = New System.Drawing.Size(792, 44)
        Me.TbMain.TabIndex = 1
        Me.TbMain.Visible = False
        '
        'tbbFormato
        '
        Me.tbbFormato.ImageIndex = 0
        Me.tbbFormato.ToolTipText = "Genera un Formato de Evaluacion"
        '
        'tbbGenEval
        '
        Me.tbbGenEval.ToolTipText = "Genera una Evaluacion"
        '
        'tbbDig
        '
        Me.tbbDig.ToolTipText = "Digita una Evaluacion Geneada"
        '
        'tbbModif
        '
        Me.tbbModif.ToolTipText = "Modifica una Evaluacion Finalizada"
        '
        'tbbResult
        '
        Me.tbbResult.ToolTipText = "Genera Resultados de una Evaluacion Finalizada"
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbResulEVal
        '
        Me.tbbResulEVal.ToolTipText = "Muestra el Reporte de una Evaluacion"
        '
        'tbbComp
        '
        Me.tbbComp.ToolTipText = "Genera Un Archivo con la comparacion de Evaluaciones"
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbsalir
        '
        Me.tbbsalir.ToolTipText = "Sales de la Aplicacion"
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'stmain
        '
        Me.stmain.Location = New System.Drawing.Point(0, 529)
        Me.stmain.Name = "stmain"
        Me.stmain.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.sbp1, Me.sbp2, Me.sbp3, Me.sbpfecha, Me.sbphora})
        Me.stmain.ShowPanels = True
        Me.stmain.Size = New System.Drawing.Size(792, 24)
        Me.stmain.TabIndex = 3
        '
        'sbp1
        '
        Me.sbp1.Width = 120
        '
        'sbp2
        '
        Me.sbp2.Width = 200
        '
        'sbp3
        '
        Me.sbp3.Width = 150
        '
        'sbpfecha
        '
        Me.sbpfecha.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.sbpfecha.Width = 10
        '
        'sbphora
        '
        Me.sbphora.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.sbphora.Width = 296
        '
        'frmPrincipal
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(792, 553)
        Me.Controls.Add(Me.stmain)
        Me.Controls.Add(Me.TbMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Menu = Me.MainMenu1
        Me.Name = "frmPrincipal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Evaluaciones de Establecimiento"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.sbp1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbp2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbp3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbpfecha, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbphora, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
