Public Class Frmcontacter
    Inherits System.Windows.Forms.Form
    Public Shared defform As New Frmcontacter
End Class
