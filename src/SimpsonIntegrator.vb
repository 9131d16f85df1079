''' <summary>
''' Numerical integration by Simpson's rule; convertiWGS84toED50 uses it for the meridian arc.
''' </summary>
Public Class SimpsonIntegrator

    ''' <summary>
    ''' Doubles the number of intervals until two successive Simpson estimates of the integral of
    ''' f from a to b differ by less than accuracy.
    ''' </summary>
    Public Shared Function Integrate(ByVal f As Func(Of Double, Double), ByVal a As Double, ByVal b As Double, ByVal accuracy As Double) As Double
        Dim n As Integer = 2
        Dim previous As Double = Simpson(f, a, b, n)
        Do
            n *= 2
            Dim current As Double = Simpson(f, a, b, n)
            If Math.Abs(current - previous) < accuracy Or n >= 1048576 Then Return current
            previous = current
        Loop
    End Function

    Private Shared Function Simpson(ByVal f As Func(Of Double, Double), ByVal a As Double, ByVal b As Double, ByVal n As Integer) As Double
        Dim h As Double = (b - a) / n
        Dim sum As Double = f(a) + f(b)
        For i As Integer = 1 To n - 1
            sum += If(i Mod 2 = 1, 4, 2) * f(a + i * h)
        Next
        Return sum * h / 3
    End Function
End Class
