'複素数の四則演算
Friend Class CalComp
    '絶対値 |a|
    Friend Function CAbs(ByVal a As COMPLEX) As Double
        ' The magnitude is the square root of Re² + Im². For example, 3 + 4j gives 5.
        CAbs = Math.Sqrt(a.Re * a.Re + a.Im * a.Im)
    End Function
    '和 r = a + b
    Friend Sub Cadd(ByVal a As COMPLEX, ByVal b As COMPLEX, ByRef r As COMPLEX)
        r.Re = a.Re + b.Re
        r.Im = a.Im + b.Im
    End Sub
    '差 r = a - b
    Friend Sub Csub(ByVal a As COMPLEX, ByVal b As COMPLEX, ByRef r As COMPLEX)
        r.Re = a.Re - b.Re
        r.Im = a.Im - b.Im
    End Sub
    '積 a * b
    Friend Function Cmpl(ByVal a As COMPLEX, ByVal b As COMPLEX) As COMPLEX
        ' Expands (a.Re + j·a.Im)(b.Re + j·b.Im) with j² = -1. For example, (1 + 2j)(3 + 4j) gives
        ' -5 + 10j.
        Cmpl.Re = a.Re * b.Re - a.Im * b.Im
        Cmpl.Im = a.Re * b.Im + a.Im * b.Re
    End Function
    '商 a / b
    Friend Function Cdev(ByVal a As COMPLEX, ByVal b As COMPLEX) As COMPLEX
        ' The quotient is a times the conjugate of b, divided by |b|², which d holds.
        Dim d As Double = b.Re * b.Re + b.Im * b.Im
        ' For example, (1 + 2j) / (1 + j) gives d = 2, Re = 1.5 and Im = 0.5.
        Cdev.Re = (a.Re * b.Re + a.Im * b.Im) / d
        Cdev.Im = (a.Im * b.Re - a.Re * b.Im) / d
    End Function
    '逆数 r = 1 / a
    Friend Sub Cinv(ByVal a As COMPLEX, ByRef r As COMPLEX)
        Dim one As COMPLEX
        one.Re = 1.0#
        ' The reciprocal reuses Cdev with one as the numerator. For example, 1 / 2j gives -0.5j.
        r = Cdev(one, a)
    End Sub
End Class
