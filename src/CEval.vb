''' <summary>
''' Modificar Evaluacion Finalizada: la pantalla de DigEval sobre las evaluaciones 'Finalizada' de
''' Rpta_Evaluacion_Criterio. Guardar cambia sus respuestas y la deja 'Finalizada'.
''' </summary>
Public Class CEval

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        Tabla = "Rpta_Evaluacion_Criterio"
        Origen = "Rpta_Evaluacion_Criterio where Estado='Finalizada'"
    End Sub

    Protected Overrides Sub Devolver(ByVal p As frmPrincipal)
        p.mnu_Mod_Eval.Enabled = True
        p.tbbModif.Enabled = True
    End Sub

    ' Una evaluacion finalizada sigue asi, con la Respuesta de todos sus criterios.
    Protected Overrides Function EstadoGuardar(ByVal faltan As Integer) As String
        If faltan > 0 Then Return ""
        Return "Finalizada"
    End Function

End Class
