Public Class Frmabout
    Inherits System.Windows.Forms.Form
End Class
