' Builds complex impedances of series resistor, inductor and capacitor circuits and combines
' impedances in series or parallel. The magnitude comes from hypot, and parallel combination goes
' through cinv, which divides one by the value via cdiv. rlcimp, rlccompimp, seriimp and paraimp
' all overwrite the shared fields c_z and c_z1, so overlapping calls on one instance share that
' scratch state.
Option Strict Off
Option Explicit On
Public Class impcalc
    Structure FUKUSOSU
        Dim real As Double
        Dim image As Double
    End Structure
    Public Const PI As Double = 3.141592
    Private c_z, c_z1 As FUKUSOSU
    Public Function rlcimp(ByVal c_freq As Double, ByVal c_r As Double, ByVal c_l As Double, ByVal c_c As Double) As Double
        ' A zero capacitance drops the capacitive term, so the reactance is inductive only; for
        ' example, resistance 3 with inductive reactance 4 gives a magnitude of 5.
        If c_c <> 0 Then
            c_z.real = c_r
            c_z.image = 2 * PI * c_freq * c_l - 1 / (2 * PI * c_freq * c_c)
        ElseIf c_c = 0 Then
            c_z.real = c_r
            c_z.image = 2 * PI * c_freq * c_l
        End If
        Return hypot(c_z)
    End Function

    Public Function hypot(ByVal a As FUKUSOSU) As Double
        Return Math.Sqrt(a.real ^ 2 + a.image ^ 2)
    End Function

    ''' <summary>
    ''' Uses the same reactance rule as rlcimp, but returns the complex value instead of its
    ''' magnitude.
    ''' </summary>
    Public Function rlccompimp(ByVal c_freq As Double, ByVal c_r As Double, ByVal c_l As Double, ByVal c_c As Double) As FUKUSOSU
        If c_c <> 0 Then
            c_z.real = c_r
            c_z.image = 2 * PI * c_freq * c_l - 1 / (2 * PI * c_freq * c_c)
        ElseIf c_c = 0 Then
            c_z.real = c_r
            c_z.image = 2 * PI * c_freq * c_l
        End If
        rlccompimp = c_z
    End Function

    Public Function seriimp(ByVal z1r As Double, ByVal z1i As Double, ByVal zr As Double, ByVal zi As Double) As FUKUSOSU
        c_z1.real = z1r
        c_z1.image = z1i
        c_z.real = zr
        c_z.image = zi
        c_z = cadd(c_z1, c_z)
        Return c_z
    End Function
    ''' <summary>
    ''' Adds the reciprocals and inverts the sum, so two 2-ohm resistances give 1/(0.5+0.5) = 1.
    ''' </summary>
    Public Function paraimp(ByVal z1r As Double, ByVal z1i As Double, ByVal zr As Double, ByVal zi As Double) As FUKUSOSU
        c_z1.real = z1r
        c_z1.image = z1i
        c_z.real = zr
        c_z.image = zi
        c_z = cinv(cadd(cinv(c_z1), cinv(c_z)))
        Return c_z
    End Function

    Public Function cadd(ByVal a As FUKUSOSU, ByVal b As FUKUSOSU) As FUKUSOSU
        Dim c As FUKUSOSU
        c.real = a.real + b.real
        c.image = a.image + b.image
        Return c
    End Function
    Public Function csub(ByVal a As FUKUSOSU, ByVal b As FUKUSOSU) As FUKUSOSU
        Dim c As FUKUSOSU
        c.real = a.real - b.real
        c.image = a.image - b.image
        Return c
    End Function
    Public Function cmul(ByVal a As FUKUSOSU, ByVal b As FUKUSOSU) As FUKUSOSU
        Dim c As FUKUSOSU
        c.real = a.real * b.real - a.image * b.image
        c.image = a.real * b.image + a.image * b.real
        Return c
    End Function
    Public Function cdiv(ByVal a As FUKUSOSU, ByVal b As FUKUSOSU) As FUKUSOSU
        Dim c As FUKUSOSU
        Dim x As Double
        ' x is the squared magnitude of b, and the numerators multiply a by the conjugate of b; a
        ' zero b makes x zero, so the results become infinite or NaN.
        x = b.real * b.real + b.image * b.image
        c.real = (a.real * b.real + a.image * b.image) / x
        c.image = (a.image * b.real - a.real * b.image) / x
        Return c
    End Function

    Public Function csqr(ByVal a As FUKUSOSU) As FUKUSOSU
        csqr.real = cmul(a, a).real
        csqr.image = cmul(a, a).image
    End Function

    Public Function cinv(ByVal a As FUKUSOSU) As FUKUSOSU
        Dim result, x As FUKUSOSU
        x.real = 1
        x.image = 0
        result.real = cdiv(x, a).real
        result.image = cdiv(x, a).image
        Return result
    End Function
End Class
