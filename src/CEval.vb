Public Class CEval
    Inherits System.Windows.Forms.Form
End Class
