Public Class Frmtimeset
    Inherits System.Windows.Forms.Form
    Public Shared defform As New Frmtimeset
    Friend Timer1 As New System.Windows.Forms.Timer
End Class
