Public Class frmreport
    Inherits System.Windows.Forms.Form
End Class
