''' <summary>
''' UTL1 holds no fields, so every result depends only on the arguments passed in.
''' </summary>
Friend Class UTL1
    '                           V1.01b 2015/07/26
    '
    '単位変換
    '表示文字の文字列取得、成形
    '余分なスペースの削除、右寄せ置換、中央寄せ置換
    '文字列の入力バリデーション
    '
    Friend Function GMK(ByVal X As Double) As String
        '               V1.01
        '26,Jul,2015    Initilaize Vb Module
        '               V1.01a
        '13,Jul,2015    add GMK() of Function
        '               V1.01b
        '14,Jul,2015    add normalized value
        '
        '数値を、m,u,Gなどの単位に変換して文字列を作成する
        '出力例  G ---> "1.23456G"
        '
        '第1引数 X  変換したい値　　　リテラルや変数
        '
        Dim P As Integer
        ' GMK scales X in steps of 1000 to one of the prefixes p to G. Example: 0.0047 gives P =
        ' -1 and X = 4.7, so the result is "4.7m". Values from 1 up to below 1000 skip both loops
        ' and keep P at 0.
        Dim ans As String = ""
        P = 0
        Select Case Math.Abs(X)
            Case 0
                P = 0
            Case Is < 1
                ' The loop stops at p, so values below 1e-12 keep a mantissa under 1 and still get
                ' p.
                Do
                    P -= 1
                    X *= 1000
                Loop Until Math.Abs(X) >= 1 Or P <= -4
            Case Is >= 1000
                ' The loop stops at G, so 1e12 and above keep four or more integer digits before
                ' G.
                Do
                    P += 1
                    X /= 1000
                Loop Until Math.Abs(X) < 1000 Or P >= 3
        End Select
        Select Case P
            Case -4
                ans = "p"
            Case -3
                ans = "n"
            Case -2
                ans = "u"
            Case -1
                ans = "m"
            Case 0
                ans = " "
            Case 1
                ans = "k"
            Case 2
                ans = "M"
            Case 3
                ans = "G"
        End Select
        ' Left cuts the text rather than rounding it, and the sign and decimal point count toward
        ' the six characters. Example: 1234567 becomes 1234.567, then "1234.5k". When P is 0 the
        ' suffix is a space, so every result ends with one suffix character.
        GMK = Left(Format(X, ""), 6) + ans
    End Function

    Friend Function GMK2(ByVal X As Double, ByVal j As Integer, ByVal k As Integer, ByVal Center As Boolean) As String
        '               V1.01
        '26,Jul,2015    Initilaize Vb Module
        '               V1.01a
        '13,Jul,2015    add GMK2() of Function
        '
        '数値を、m,u,Gなどの単位に変換して文字列を作成する
        '出力例  G ---> "1.23456G"
        'J K Centerにより、スペース調整あり（LCD用）
        '
        '第1引数 X  変換したい値　　　リテラルや変数
        '第2引数 J  小数点以下の桁数　無限大は9
        '第3引数 K  文字列の長さ
        '第4引数 Center    文字列の左寄せは False、中央寄せは True
        '
        Dim P As Integer
        Dim ans As String = ""
        Dim S As String
        Dim I As Integer
        ' S gains one "#" per fractional digit, so Format rounds to at most j decimals and shows
        ' no trailing zeros.
        S = "###."
        ' When j is larger than k, it is reduced to k - 2.
        If j > k Then j = k - 2
        P = 0
        Select Case Math.Abs(X)
            Case 0
                P = 0
            Case Is < 1
                Do
                    P -= 1
                    X *= 1000
                Loop Until Math.Abs(X) >= 1 Or P <= -4
            Case Is >= 1000
                Do
                    P += 1
                    X /= 1000
                Loop Until Math.Abs(X) < 1000 Or P >= 3
        End Select
        Select Case P
            Case -4
                ans = "p"
            Case -3
                ans = "n"
            Case -2
                ans = "u"
            Case -1
                ans = "m"
            Case 0
                ans = " "
            Case 1
                ans = "k"
            Case 2
                ans = "M"
            Case 3
                ans = "G"
        End Select
        For I = 1 To j
            S += "#"
        Next I
        GMK2 = Format(X, S) + ans
        ' With Center False, spaces are added in front until the length is k. Longer results are
        ' not cut.
        Select Case Center
            Case False
                For I = Len(GMK2) + 1 To k
                    GMK2 = " " + GMK2
                Next I
            Case True
                ' CInt rounds halves to even. Example: k = 10 with a 5-character result gives 2.5,
                ' which rounds to 2, so the loop adds two pairs for 9 characters and the check
                ' below adds the tenth. A difference of 1 gives CInt(0.5) = 0 and skips the loop.
                If CInt((k - Len(GMK2)) / 2) <> 0 Then
                    ' The loop bound is fixed when the loop starts, and each pass adds two
                    ' characters.
                    For I = 1 To (k - Len(GMK2)) / 2
                        GMK2 = " " + GMK2 + " "
                    Next I
                End If
                If Len(GMK2) < k Then
                    GMK2 = " " + GMK2
                End If
        End Select
    End Function

    Friend Function KMG(ByVal Su As String) As Double
        '               V1.01
        '26,Jul,2015    Initilaize Vb Module
        '               V1.01a
        '13,Jul,2015    add KMG() of Function
        '
        '数値文字列をpFなどの単位付き文字列から数値に変換する
        '文字①列を数値に変換後KMGで数値を単位付文字列に表示しなおすとき
        '例     "1k" ------> 1e+3
        '       "1.3u"------>1.3e-6
        '
        '引　数  Su  数値文字列（単位付含）
        '
        '以下の文字は数値とみなす
        '0~9,.,pnumkMG,PNUMKMG
        '
        Dim ans As Double
        Dim T As String
        Dim I As Integer
        Dim S As Boolean = True
        ' Spaces are removed first, so "4.7 k" parses like "4.7k". An empty or all-space string
        ' becomes "0".
        Su = SPdel(Su)
        If Su = "" Then Su = "0"
        ' The last character is left out of this scan because the Select below reads it as a
        ' prefix letter. A minus sign is taken as the first character only, and any other
        ' character ends the scan with S False.
        For I = 1 To (Len(Su) - 1)
            T = Mid(Su, I, 1)
            Select Case T
                Case "0" To "9", "."
                    S = True
                Case Else
                    If I > 1 Or T <> "-" Then
                        S = False
                        Exit For
                    End If
            End Select
        Next I
        If S = True Then
            T = Right(Su, 1)
            ' Only lowercase "m" means milli and only uppercase "M" means mega; the other prefixes
            ' accept either case. Example: "4.7k" gives 4.7 * 10^3 = 4700.
            Select Case T
                Case "p", "P"
                    ans = Double.Parse(Left(Su, Len(Su) - 1)) * 10 ^ -12
                Case "n", "N"
                    ans = Double.Parse(Left(Su, Len(Su) - 1)) * 10 ^ -9
                Case "u", "U"
                    ans = Double.Parse(Left(Su, Len(Su) - 1)) * 10 ^ -6
                Case "m"
                    ans = Double.Parse(Left(Su, Len(Su) - 1)) * 10 ^ -3
                Case "k", "K"
                    ans = Double.Parse(Left(Su, Len(Su) - 1)) * 10 ^ 3
                Case "M"
                    ans = Double.Parse(Left(Su, Len(Su) - 1)) * 10 ^ 6
                Case "G", "g"
                    ans = Double.Parse(Left(Su, Len(Su) - 1)) * 10 ^ 9
                Case "0" To "9"
                    ' A trailing digit means there is no prefix, so the whole string is parsed.
                    ans = Double.Parse(Left(Su, Len(Su)))
                Case Else
                    ' Any other last character is dropped unparsed. "10pF" leaves "10p", which
                    ' Double.Parse rejects with a FormatException. Parsing follows the current
                    ' culture.
                    ans = Double.Parse(Left(Su, Len(Su) - 1))
            End Select
        Else
            ans = 0.0#
        End If
        KMG = ans
    End Function

    ''' <summary>
    ''' X = 0 gives negative infinity and a negative X gives NaN, as Math.Log does.
    ''' </summary>
    Friend Function Log10(ByVal X As Double) As Double
        '               V1.01
        '26,Jul,2015    Initilaize Vb Module
        '               V1.01a
        '13,Jul,2015    add Log10() function
        '
        '常用対数（底１０の対数）を求める
        '
        '引　数   X  対数をとる数値　リテラルや変数　正の値で0を含む
        '
        Log10 = Math.Log(X) / Math.Log(10)
    End Function

    ''' <summary>
    ''' Only the ASCII space is removed; tabs and full-width spaces remain. Len of Nothing is 0, so
    ''' Nothing returns "".
    ''' </summary>
    Friend Function SPdel(ByVal st As String) As String
        '               V1.01
        '26,Jul,2015    Initilaize Vb Module
        '               V1.01a
        '13,Jul,2015    add SPdel() function
        '
        '文字列中のスペースをすべて削除する
        '
        '引　数  st 文字列
        '
        Dim mozi As String = ""
        Dim ans As String = ""
        Dim i As Integer
        For i = 1 To Len(st)
            mozi = Mid(st, i, 1)
            If mozi <> " " Then
                ans += mozi
            End If
        Next
        SPdel = ans
    End Function
    Friend Function CentStr(ByVal St As String, ByVal i As Short) As String
        '               V1.01
        '               26,Jul,2015    Initilaize Vb Module
        '               V1.01a
        '               13,Jul,2015    add CentStr() function
        '
        '文字列の中央寄せ置換
        '
        '第１引数　文字列、数値
        '第２引数　置換後の文字列の最大長
        '戻り値　ＣＥＮＴＲＥ寄せの文字列
        '
        Dim j As Short
        Dim A As System.Text.StringBuilder = New System.Text.StringBuilder
        Dim B As System.Text.StringBuilder = New System.Text.StringBuilder
        ' j is the length after the right padding. Example: "abc" with i = 8 gives CInt(2.5) = 2,
        ' so j = 5, and the result is "   abc  ". Halves round to even, so the odd space may land
        ' on either side.
        j = CInt((i - St.Length) / 2) + St.Length
        A.Append(St)
        While A.Length < j
            A.Append(" ")
        End While
        ' A string longer than i skips both padding steps and is returned uncut.
        For j = 1 To i - A.Length
            B.Append(" ")
        Next j
        B.Append(A)
        Return B.ToString
    End Function
    Friend Function RightStr(ByVal St As String, ByVal i As Short) As String
        '               V1.01
        '               26,Jul,2015    Initilaize Vb Module
        '               V1.01a
        '               13,Jul,2015    add RightStr() function
        '
        '文字列の右寄せ置換
        '第１引数　文字列、数値
        '第２引数　置換後の文字列の最大長
        '戻り値　ＲＩＧＨＴ寄せの文字列
        '
        Dim j As Short
        Dim A As New System.Text.StringBuilder
        j = i - St.Length
        ' A string longer than i is cut to its first i characters.
        If j < 0 Then
            A.Append(Left(St, i))
        ElseIf j > 0 Then
            A.Append(" "c, j)
            A.Append(St)
        Else
            A.Append(St)
        End If
        Return A.ToString
    End Function
    Friend Function LeftStr(ByVal St As String, ByVal i As Short) As String
        '               V1.01
        '               26,Jul,2015    Initilaize Vb Module
        '               V1.01a
        '               13,Jul,2015    add LeftStr() function
        '
        '文字列の左寄せ置換
        '第１引数　文字列、数値
        '第２引数　置換後の文字列の最大長
        '戻り値　ＬＥＦＴ寄せの文字列
        '
        Dim j As Short
        Dim A As New System.Text.StringBuilder
        j = i - St.Length
        ' A string longer than i is cut to its first i characters.
        If j < 0 Then
            A.Append(Left(St, i))
        ElseIf j > 0 Then
            A.Append(St)
            A.Append(" "c, j)
        Else
            A.Append(St)
        End If

        Return A.ToString
    End Function

    ''' <summary>
    ''' Both bounds are inclusive. If min is greater than max, the result is always False.
    ''' </summary>
    Friend Function ValChk(ByVal Val As Integer, ByVal min As Integer, ByVal max As Integer) As Boolean
        '               V1.01
        '               26,Jul,2015    Initilaize Vb Module
        '               V1.01a
        '               13,Jul,2015    add ValChek() function in Integer Data Type
        '
        '整数値のバリデーションチェック整
        '第１引数    チェックする値
        '第２引数    チェック範囲の最小値
        '第３引数    チェック範囲の最大値
        '戻り値 True=範囲内 False=範囲外
        '
        '負値を許すときはmin <0 とする
        If Val < min Then '値が最小値より小さいとき
            ValChk = False
        ElseIf Val > max Then
            ValChk = False
        Else
            ValChk = True
        End If
    End Function
    ''' <summary>
    ''' NaN compares False against both bounds, so it is reported as in range.
    ''' </summary>
    Friend Function ValChk(ByVal Val As Double, ByVal min As Double, ByVal max As Double) As Boolean
        '               V1.01
        '               26,Jul,2015    Initilaize Vb Module
        '               V1.01a
        '               13,Jul,2015    add ValChek() function in Double Data Type
        '
        '浮動小数点数のバリデーションチェック
        '第１引数    チェックする値
        '第２引数    チェック範囲の最小値
        '第３引数    チェック範囲の最大値
        '戻り値 True=範囲内 False=範囲外
        '
        '負値を許すときはmin <0 とする
        If Val < min Then '値が最小値より小さいとき
            ValChk = False
        ElseIf Val > max Then
            ValChk = False
        Else
            ValChk = True
        End If
    End Function
    ''' <summary>
    ''' NaN compares False against min, so it is reported as in range.
    ''' </summary>
    Friend Function ValChk(ByVal Val As Double, ByVal min As Double) As Boolean
        '               V1.01
        '               26,Jul,2015    Initilaize Vb Module
        '               V1.01a
        '               13,Jul,2015    add ValChek() function in Double Data Type
        '
        '浮動小数点数のバリデーションチェック
        '第１引数    チェックする値
        '第２引数    チェック範囲の最小値
        '戻り値 True=範囲内 False=範囲外
        '
        '負値を許すときはmin <0 とする
        If Val < min Then '値が最小値より小さいとき
            ValChk = False
        Else
            ValChk = True
        End If
    End Function
    ''' <summary>
    ''' -0.0 equals 0 and returns False. NaN is not equal to 0, so it returns True.
    ''' </summary>
    Friend Function ValChk(ByVal Val As Double) As Boolean
        '               V1.01
        '               26,Jul,2015    Initilaize Vb Module
        '               V1.01a
        '               13,Jul,2015    add ValChek() function in Double Data Type
        '
        '浮動小数点数のバリデーションチェック
        '第１引数    チェックする値
        '戻り値 True=0以外 False=0
        '
        If Val = 0 Then '値が0のとき
            ValChk = False
        Else
            ValChk = True
        End If
    End Function
End Class
Friend Class MathConst
    ''' <summary>
    ''' Pie is rounded to eleven decimals, so results differ slightly from ones using Math.PI.
    ''' </summary>
    Friend Const Pie As Double = 3.14159265359
    ''' <summary>
    ''' c is in metres per second.
    ''' </summary>
    Friend Const c As Double = 2.99792458 * 10 ^ 8 '光速
End Class
