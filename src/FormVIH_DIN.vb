Public Class FormVIH_DIN
    Inherits System.Windows.Forms.Form
End Class
