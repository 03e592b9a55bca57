Public Class FormRTD
    Inherits System.Windows.Forms.Form
End Class
