Public Class Frmlogin
    Inherits System.Windows.Forms.Form
End Class
