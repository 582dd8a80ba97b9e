' Main window that starts only after a first modal form is accepted, and that opens every feature
' as a child form inside itself. Main shows frmmain and, on DialogResult.OK, runs this form as the
' application's main form. Each menu handler creates a new child form, passes it to MostrarHijo
' with this form as parent, and then disables its own menu item so that form is opened once from
' the menu. Toolbar clicks are routed by button index to the same menu handlers and also disable
' the matching toolbar button. Exceptions raised while starting up, showing a child or showing the
' about box are caught and shown in a message box.
Partial Public Class frmPrincipal

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The message loop starts only when frmmain returns OK. Any other result, such as Cancel or
    ''' closing the dialog, lets Main return without ever showing this form, and the application
    ''' ends.
    ''' </summary>
    Public Shared Sub Main()
        Try
            Dim fp As New frmmain
            Dim resul As DialogResult = fp.ShowDialog()

            If (resul = DialogResult.OK) Then
                ' The first form is closed before Application.Run, so this window is the only one
                ' tied to the message loop.
                fp.Close()
                System.Windows.Forms.Application.Run(New frmPrincipal)
            End If
        Catch ex As System.Exception
            ' Any exception during startup, including one from this form's constructor, ends up
            ' here. Main then returns, so the application exits after the message is dismissed.
            System.Windows.Forms.MessageBox.Show("Error:" & vbCrLf & ex.Message, "Inicio Aplicacion", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Child forms are hosted inside fp. If fp is not an MDI container, setting MdiParent throws an
    ''' exception. That exception is caught here and shown as a message box, not passed back to the
    ''' caller.
    ''' </summary>
    Public Sub MostrarHijo(ByVal f As System.Windows.Forms.Form, ByVal fp As System.Windows.Forms.Form)
        Try
            f.MdiParent = fp
            f.Show()
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show("Error:" & vbCrLf & ex.Message, "Menu Principal", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub Mnu_Eval_For_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_Eval_For.Click
        Dim frm As New Fimp()
        Me.MostrarHijo(frm, Me)
        ' The item is disabled after MostrarHijo returns. Because MostrarHijo swallows its own
        ' errors, this happens even when the child could not be shown.
        Me.Mnu_Eval_For.Enabled = False
    End Sub

    Private Sub Mnu_Eval_In_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_Eval_In.Click
        Dim frm As New InEval
        Me.MostrarHijo(frm, Me)
        Me.Mnu_Eval_In.Enabled = False
    End Sub

    Private Sub Mnu_Eval_Re_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_Eval_Re.Click
        Dim frm As New frmreport
        Me.MostrarHijo(frm, Me)
        Me.Mnu_Eval_Re.Enabled = False
    End Sub

    Private Sub Mnu_Eval_Salir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_Eval_Salir.Click
        ' Closes all open forms and ends the message loop started by Application.Run in Main.
        System.Windows.Forms.Application.Exit()
    End Sub

    Private Sub Mnu_Eval_Dig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_Eval_Dig.Click
        Dim frm As New DigEval
        Me.MostrarHijo(frm, Me)
        Me.Mnu_Eval_Dig.Enabled = False
    End Sub

    Private Sub mnu_Mod_Eval_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Mod_Eval.Click
        Dim frm As New CEval()
        Me.MostrarHijo(frm, Me)
        Me.mnu_Mod_Eval.Enabled = False
    End Sub

    Private Sub Mnu_Rep_Res_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_Rep_Res.Click
        Dim frm As New EvExt()
        Me.MostrarHijo(frm, Me)
        Me.Mnu_Rep_Res.Enabled = False
    End Sub

    Private Sub Mnu_Rep_Com_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_Rep_Com.Click
        Dim frm As New ComEv()
        Me.MostrarHijo(frm, Me)
        Me.Mnu_Rep_Com.Enabled = False
    End Sub

    Private Sub Mnu_Con_En_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_Con_En.Click
        Dim frm As New EvalSend
        Me.MostrarHijo(frm, Me)
        Me.Mnu_Con_En.Enabled = False
    End Sub

    Private Sub frmPrincipal_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged

    End Sub

    Private Sub Mnu_Con_Re_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_Con_Re.Click
        Dim frm As New EvalRecib
        Me.MostrarHijo(frm, Me)
        Me.Mnu_Con_Re.Enabled = False
    End Sub

    Private Sub Mnu_Her_Rec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_Her_Rec.Click
        Dim frm As New GetCodEval
        Me.MostrarHijo(frm, Me)
        Me.Mnu_Her_Rec.Enabled = False
    End Sub

    Private Sub Mnu_Her_Env_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_Her_Env.Click
        Dim frm As New SendCodEval
        Me.MostrarHijo(frm, Me)
        Me.Mnu_Her_Env.Enabled = False
    End Sub

    Private Sub frmPrincipal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The status bar shows the date and time once, at load, formatted for the current culture.
        Me.sbphora.Text = Now.ToString
    End Sub

    Private Sub Mnu_Her_Mt_Es_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_Her_Mt_Es.Click
        Dim fr As New MnteUsuarios
        Me.MostrarHijo(fr, Me)
        Me.Mnu_Her_Mt_Es.Enabled = False
    End Sub

    Private Sub Mnu_Rep_Lis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_Rep_Lis.Click
        Dim frm As New RepEvals
        Me.MostrarHijo(frm, Me)
        Me.Mnu_Rep_Lis.Enabled = False
    End Sub

    Private Sub TbMain_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles TbMain.ButtonClick
        ' Button positions come from Buttons.IndexOf. Indexes 5 and 8 have no case, so clicking
        ' them does nothing. For example, the button at index 6 calls Mnu_Rep_Res_Click and then
        ' disables tbbResulEVal. The toolbar event args can be passed on because they derive from
        ' EventArgs.
        Select Case TbMain.Buttons.IndexOf(e.Button)
            Case 0
                'Formato Impresion
                Me.Mnu_Eval_For_Click(Me.Mnu_Eval_For, e)
                ' Opening a form from the toolbar disables both the menu item and the toolbar
                ' button. Opening it from the menu disables only the menu item.
                Me.tbbFormato.Enabled = False
            Case 1
                'Nueva Evaluacion
                Me.Mnu_Eval_In_Click(Me.Mnu_Eval_In, e)
                Me.tbbGenEval.Enabled = False
            Case 2
                'Digitar Eval
                Me.Mnu_Eval_Dig_Click(Me.Mnu_Eval_Dig, e)
                Me.tbbDig.Enabled = False
            Case 3
                'Modifcar Eval
                Me.mnu_Mod_Eval_Click(Me.mnu_Mod_Eval, e)
                Me.tbbModif.Enabled = False
            Case 4
                'Generar Resultados
                Me.Mnu_Eval_Re_Click(Me.Mnu_Eval_Re, e)
                Me.tbbResult.Enabled = False
            Case 6
                'Resultados
                Me.Mnu_Rep_Res_Click(Me.Mnu_Rep_Res, e)
                Me.tbbResulEVal.Enabled = False
            Case 7
                'Comparador
                Me.Mnu_Rep_Com_Click(Me.Mnu_Rep_Com, e)
                Me.tbbComp.Enabled = False
            Case 9
                'Salir
                System.Windows.Forms.Application.Exit()
        End Select
    End Sub


    ''' <summary>
    ''' The about box is shown modally, outside the MDI child mechanism.
    ''' </summary>
    Private Sub Mnu_Ayu_Ac_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_Ayu_Ac.Click
        Dim fr As New AcercaDe()
        Try
            fr.ShowDialog()
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show("Error:" & vbCrLf & ex.Message, "Menu Principal", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try
        ' Dispose runs after the Try block, so it also runs when ShowDialog failed. A form shown
        ' with ShowDialog is not disposed when it closes, so it has to be disposed here.
        fr.Dispose()
    End Sub
End Class
