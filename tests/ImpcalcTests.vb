''' <summary>impcalc's public complex arithmetic.</summary>
Public Class ImpcalcTests
    Private ReadOnly calc As New impcalc()

    Private Shared Function Z(re As Double, im As Double) As impcalc.FUKUSOSU
        Return New impcalc.FUKUSOSU With {.real = re, .image = im}
    End Function

    Private Shared Sub Same(re As Double, im As Double, v As impcalc.FUKUSOSU)
        Assert.Equal(re, v.real, 9)
        Assert.Equal(im, v.image, 9)
    End Sub

    <Fact>
    Public Sub Element_impedances_at_a_frequency()
        ' ω = 2π·50; rlccompimp gives R + j(ωL − 1/(ωC)), and with C = 0 the capacitor term drops
        ' out, leaving ωL; rlcimp is the magnitude and hypot(3 + j4) is 5.
        Dim w = 2 * impcalc.PI * 50
        Same(10, w * 0.1 - 1 / (w * 0.001), calc.rlccompimp(50, 10, 0.1, 0.001))
        Same(10, w * 0.1, calc.rlccompimp(50, 10, 0.1, 0))
        Assert.Equal(Math.Sqrt(100 + (w * 0.1) ^ 2), calc.rlcimp(50, 10, 0.1, 0), 9)
        Assert.Equal(5.0, calc.hypot(Z(3, 4)))
    End Sub

    <Fact>
    Public Sub Series_and_parallel_combination()
        ' Series adds parts, (10 + j2) + (3 − j4) = 13 − j2; two 10 Ω in parallel give 5 Ω, and 1
        ' ∥ j1 = j/(1 + j) = 0.5 + j0.5.
        Same(13, -2, calc.seriimp(10, 2, 3, -4))
        Same(5, 0, calc.paraimp(10, 0, 10, 0))
        Same(0.5, 0.5, calc.paraimp(1, 0, 0, 1))
    End Sub

    <Fact>
    Public Sub Complex_arithmetic()
        ' (1 + 2j)/(3 + 4j) = (11 + 2j)/25 = 0.44 + 0.08j; csqr squares, (1 + 2j)² = −3 + 4j, and
        ' cinv gives (1 − 2j)/5.
        Same(4, 6, calc.cadd(Z(1, 2), Z(3, 4)))
        Same(-2, -2, calc.csub(Z(1, 2), Z(3, 4)))
        Same(-5, 10, calc.cmul(Z(1, 2), Z(3, 4)))
        Same(0.44, 0.08, calc.cdiv(Z(1, 2), Z(3, 4)))
        Same(-3, 4, calc.csqr(Z(1, 2)))
        Same(0.2, -0.4, calc.cinv(Z(1, 2)))
    End Sub
End Class
