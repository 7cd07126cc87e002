Public Class Frmshowmsg
    Inherits System.Windows.Forms.Form
End Class
