Option Explicit On
Public Class TextBoxCF

    Private Fahrenheit As Boolean = False
    Private Absolut As Boolean = True

    Public Event LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)

    Public WriteOnly Property EditFahrenheit()
        Set(ByVal value)
            Fahrenheit = value
        End Set
    End Property

    Public WriteOnly Property RdOnly()
        Set(ByVal value)
            TextBox1.ReadOnly = value
        End Set
    End Property

    Public WriteOnly Property Absolute()
        Set(ByVal value)
            Absolut = value
        End Set
    End Property

    Public Property Text()
        Get
            ' With Fahrenheit on, the box holds Fahrenheit and this returns Celsius; TextV returns
            ' the raw box text.
            If (Fahrenheit = False) Then
                Return (TextBox1.Text)
            Else
                Return (convFarToCels(TextBox1.Text))
            End If
        End Get
        Set(ByVal value)
            ' Empty text is stored unconverted, since CDbl cannot parse it.
            If (value = "") Then
                TextBox1.Text = value
            Else
                If (Fahrenheit = False) Then
                    TextBox1.Text = value
                Else
                    TextBox1.Text = convCelsToFar(value)
                End If
            End If
        End Set
    End Property

    Public Property TextV()
        Get
            Return (TextBox1.Text)
        End Get
        Set(ByVal value)
            TextBox1.Text = value
        End Set
    End Property

    ' --------------------------------------------------------------------------------------------------------------------------
    '
    ' This function is used to convert a value in the Celsius system, to another value in the Fahrenheit system.
    ' Absolut have to be defined before. If Absolut is False, the Fahrenheit value will be calculated without adding 32.
    '
    ' --------------------------------------------------------------------------------------------------------------------------
    Public Function convCelsToFar(ByVal st As String) As String
        Dim d As Double, a As String
        ' Dots become commas so that CDbl, which follows the current culture, reads them as the
        ' decimal separator where that is a comma.
        st = Replace(st, ".", ",")
        d = CDbl(st)
        ' Example: 25 gives 77.0 as an absolute value and 45.0 as a difference. Output is rounded
        ' to one decimal.
        If Absolut = True Then
            a = Format(d * 1.8 + 32, "0.0").ToString
        Else
            a = Format(d * 1.8, "0.0").ToString
        End If
        Return (a)
    End Function

    ' --------------------------------------------------------------------------------------------------------------------------
    '
    ' This function is used to convert a value in the Fahrenheit system, to another value in the Celsius system.
    ' Absolut have to be defined before. If Absolut is False, the Celsius value will be calculated without
    ' subtracting 32.
    '
    ' --------------------------------------------------------------------------------------------------------------------------
    Public Function convFarToCels(ByVal st As String) As String
        Dim d As Double, a As String
        st = Replace(st, ".", ",")
        Try
            d = CDbl(st)
        Catch ex As Exception
            ' Non-numeric text comes back unparsed, with only its dots replaced.
            Return (st)
        End Try
        ' Example: 77 gives 25 as an absolute value. This result is not rounded.
        If Absolut = True Then
            d = CDbl(st) - 32
            d = d / 1.8
            a = d.ToString
        Else
            d = CDbl(st)
            d = d / 1.8
            a = d.ToString
        End If
        Return (a)
    End Function

    ''' <summary>
    ''' Passes the inner box's focus loss on to the host.
    ''' </summary>
    Private Sub TextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus
        RaiseEvent LostFocus(sender, e)
    End Sub

End Class
