Public Class RepEvals
    Inherits System.Windows.Forms.Form
End Class
