Public Class FormGrafici
    Inherits System.Windows.Forms.Form
End Class
