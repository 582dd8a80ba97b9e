Partial Public Class CEval
    Inherits DigEval

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Puede modificarse utilizando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'btnFinalizar
        '
        Me.btnFinalizar.Visible = False
        '
        'CEval
        '
        Me.Name = "CEval"
        Me.Text = "Modificar Evaluación Finalizada"
        Me.ResumeLayout(False)

    End Sub

End Class
