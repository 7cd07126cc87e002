Public Class frmoptions
    Inherits System.Windows.Forms.Form
End Class
