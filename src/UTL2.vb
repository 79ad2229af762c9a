''' <summary>
''' Frequencies are in hertz and lengths in metres, because Lamda divides c in m/s by f. Example at
''' 1 GHz: Lamda ≈ 0.2998 m, ko ≈ 20.96 rad/m, beta with Ep = 4 ≈ 41.92 rad/m, and Omega ≈ 6.283e9
''' rad/s. f = 0 makes Lamda infinite and ko and beta zero, and a negative Ep makes beta NaN.
''' </summary>
Public Class UTL2
    '√-1=j  電気工学では数学のiをj、虚数単位とする
    '位相定数、波数　　β＝βo √Ep
    Friend Function beta(ByVal f As Double, ByVal Ep As Double) As Double
        '               V1.01
        '15,Jul,2015    Initilaize Vb Module
        '               V1.01a
        '17,Jul,2015    add beta()
        '
        beta = 2 * MathConst.Pie / Lamda(f) * Math.Sqrt(Ep)
    End Function
    'ラジアンを度に変換
    Friend Function RadtoDeg(ByVal Rad As Double) As Double
        '               V1.01
        '15,Jul,2015    Initilaize Vb Module
        '               V1.01a
        '17,Jul,2015    add RadtoDeg() function
        '
        RadtoDeg = Rad * 180 / MathConst.Pie
    End Function
    '自由空間波数　　βo＝２π／波長
    Friend Function ko(ByVal f As Double) As Double
        '               V1.01
        '15,Jul,2015    Initilaize Vb Module
        '               V1.01a
        '17,Jul,2015    add ko() function ok
        '
        ko = 2 * MathConst.Pie / Lamda(f)
    End Function
    '波長　　λ＝ｃ／ｆ
    Friend Function Lamda(ByVal f As Double) As Double
        '               V1.01
        '15,Jul,2015    Initilaize Vb Module
        '               V1.01a
        '17,Jul,2015    add Lamda() function
        '
        Lamda = MathConst.c / f
    End Function

    '角周波数　　      ω＝2πｆ
    Friend Function Omega(ByVal f As Double) As Double
        '               V1.01
        '15,Jul,2015    Initilaize Vb Module
        '               V1.01a
        '17,Jul,2015    add Omega() function
        '
        Omega = 2 * MathConst.Pie * f
    End Function
    '度をラジアンに変換
    Friend Function DegtoRad(ByVal Deg As Double) As Double
        '               V1.01
        '15,Jul,2015    Initilaize Vb Module
        '               V1.01a
        '17,Jul,2015    add DegtoRad() function
        '
        DegtoRad = Deg * MathConst.Pie / 180
    End Function
End Class
