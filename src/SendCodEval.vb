Public Class SendCodEval
    Inherits System.Windows.Forms.Form
End Class
