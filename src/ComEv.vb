Public Class ComEv
    Inherits System.Windows.Forms.Form
End Class
