''' <summary>
''' Form whose Load handler and InitReport method both contain no code.
''' </summary>
Public Class FormPrint

    Private Sub reportDocument1_InitReport(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub FormPrint_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

    End Sub
End Class
