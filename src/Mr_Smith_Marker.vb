Imports Mr_Smith_ver3.Mr_Smith_common

Public Class Mr_Smith_Marker

    '     Check all of Marker Setting
    '         Return Value:   True    Marker Setting
    '                         False   No Marker Setting
    '
    Friend Function ChkAllFrqMkrSetting() As Boolean

        ' Returns True only when the table is not clear and every sweep point has the last slot
        ' set. With Sys.Point = 0 and a table that is not clear, it is True.
        Dim Frqn As Integer

        If MkrSetSts.Clear = False Then
            '
            '     ONE or MORE Marker Setting
            '
            ChkAllFrqMkrSetting = True
            For Frqn = 0 To Sys.Point - 1
                ChkAllFrqMkrSetting = ChkAllFrqMkrSetting And Mr_Smith_common.Mkr(Frqn, LastMarker).Check
            Next Frqn

        Else
            '
            '     NO Marker Setting
            '
            ChkAllFrqMkrSetting = False
        End If

    End Function

    '     Check All of Marker Setting
    '         Return Value:   True    No Marker Setting
    '                         False   Exist Marker Setting
    '
    Friend Function ChkFrqMkrNotSetting() As Boolean

        Dim Frqn As Integer

        ' ORs the last slot over all points, then negates. The result is True only when no point
        ' has it set, and it is True when Sys.Point is 0.
        ChkFrqMkrNotSetting = False
        For Frqn = 0 To Sys.Point - 1
            ChkFrqMkrNotSetting = ChkFrqMkrNotSetting Or Mr_Smith_common.Mkr(Frqn, LastMarker).Check
        Next Frqn

        ChkFrqMkrNotSetting = (Not ChkFrqMkrNotSetting)

    End Function

    '--------------------------------------------------------------------------
    '     Check Index of Marker Table is over Array  
    '             Return Value:   True    Index Under Array
    '                             False   Index Over Array
    '--------------------------------------------------------------------------
    Friend Function CheckMarkIndex() As Boolean

        Dim MkrNum As Short
        Dim marknum As Short

        MkrNum = CShort(LastMarker)

        ' Slot 31 is the highest of the 32 slots. Once it is filled at every point, no further
        ' marker is allowed.
        marknum = MaxMarker
        If (MkrNum >= (marknum - 1)) And (ChkAllFrqMkrSetting = True) Then

            Beep()
            MsgBox("設定できるマーカの数は" + Str(31) + "番までです", MsgBoxStyle.Critical, "Mr.Smith")
            Return False

        End If

        Return True

    End Function

    '     Delete Marker
    '        - Regist Active Marker Name ""
    '        - Regist Marker ID = 255
    '        - Clear Active Marker Complex
    '        - Delete Marker Setting
    '
    Friend Sub DeleteMarker()

        Dim i As Integer
        Dim MkrN As Integer
        Dim M As Marker
        Dim txt As String

        txt = ""

        ' Any marker whose Operand refers to the deleted marker is unlinked by setting Operand
        ' 255, Operation 0 and empty text. This runs before the shift, while ActiveMarker still
        ' names the slot being deleted.
        For MkrN = 0 To LastMarker
            '
            '    Check Marker Clear Active Marker
            '
            For i = 0 To Sys.Point - 1
                If (Mkr(i, MkrN).Operand = ActiveMarker) Then
                    Mkr(i, MkrN).Operand = 255
                    Mkr(i, MkrN).Operation = opNew
                    Mkr(i, MkrN).Txt = txt
                    Mkr(i, MkrN).LenTxt = Len(Mkr(i, MkrN).Txt)
                End If
            Next i
        Next MkrN

        '          
        '    Clear Complex of Active Marker
        '             
        For i = 0 To Sys.Point - 1
            Mkr(i, ActiveMarker).Check = False
        Next i

        '          
        '    Replace Marker Array  
        '            
        For MkrN = ActiveMarker + 1 To LastMarker
            ' Each later slot moves down one place, closing the gap left by the deleted marker,
            ' and an Operand that names a moved marker moves with it.
            For i = 0 To Sys.Point - 1
                M = Mkr(i, MkrN)
                If M.Operand > ActiveMarker And M.Operand <> 255 Then M.Operand = M.Operand - 1
                Mkr(i, MkrN - 1) = M
            Next i
        Next MkrN
        ' The top slot keeps its old values but is marked unset, so a marker added there later
        ' starts unset at every point. The decrement below leaves it outside the used range.
        For i = 0 To Sys.Point - 1
            Mkr(i, LastMarker).Check = False
        Next i

        ' When the only marker is deleted, the index would reach -1. It is held at 0, and the
        ' table is flagged clear so that later checks treat it as empty.
        LastMarker = LastMarker - 1
        If LastMarker < 0 Then
            MkrSetSts.Clear = True
            LastMarker = 0
        End If
        ' Keeps ActiveMarker inside the shortened range.
        If ActiveMarker > LastMarker Then
            ActiveMarker = LastMarker
        End If

    End Sub

    '     Increment Marker Index
    '         Return Value:   True    Last Index
    '                         False   Over Marker Total
    '
    Friend Function IncrimentMrkIndex() As Boolean

        ' The index saturates at 31. Reaching 31 still returns True, so the caller writes into
        ' slot 31 again. Only a value above 31 returns False.
        Select Case LastMarker
            Case Is > 31
                '
                '     Over Marker Table is Stopped 
                '
                LastMarker = 31
                '                 
                IncrimentMrkIndex = False

            Case Is = 31
                '
                '     MAX of Marker Total = Last Index
                '
                LastMarker = 31

                IncrimentMrkIndex = True

            Case Is < 31
                '
                '     Incriment
                '
                LastMarker = LastMarker + 1

                IncrimentMrkIndex = True

        End Select

    End Function

    '     Marker All Clear
    '         - Clear Marker Control Block
    '         - Clear Active Marker Index
    '         - Clear Last Marker Index
    '         - Clear Marker Table
    '
    Friend Function ClearMarkerTable() As Boolean
        Dim i As Integer
        Dim MkrNum As Integer

        '
        '   補助マーカ領域確保
        '    
        ReDim Mkr(Sys.Point, 31)
        ' VB upper bounds are inclusive. With Sys.Point = 101 there are rows 0 to 101 and slots 0
        ' to 31, which is 32 markers. The loops fill only rows 0 to 100.
        ReDim BUMkr(Sys.Point)

        ClearMarkerTable = False

        '          
        '    Clear Marker Table
        '             
        For i = 0 To Sys.Point - 1
            '
            '        Set Marker Number of each Ponit
            '        
            For MkrNum = 0 To 31
                Mkr(i, MkrNum).frq = frequency(i)  ' Frequence
                Mkr(i, MkrNum).Re = 0   ' Active Marker of Real
                Mkr(i, MkrNum).Im = 0   ' Active Marker of Imagin
                Mkr(i, MkrNum).Operand = 0   ' Set of Marker No
                Mkr(i, MkrNum).Operation = opNop  ' Operation of Marker 
                Mkr(i, MkrNum).Norm = False  ' Normalize -> Low or High Impedance
                Mkr(i, MkrNum).LenTxt = 0
                Mkr(i, MkrNum).Txt = ""
                Mkr(i, MkrNum).Tp = mkZ   ' Marker Type
                Mkr(i, MkrNum).Check = False      ' Marker Point of Setting Check
            Next MkrNum

            '
            '         Marker corres to freq 
            '
            BUMkr(i).frq = frequency(i)
            BUMkr(i).Re = 0
            BUMkr(i).Im = 0
            BUMkr(i).Operand = 0
            BUMkr(i).Operation = opNop
            BUMkr(i).Norm = False
            BUMkr(i).LenTxt = 0
            BUMkr(i).Txt = ""
            BUMkr(i).Tp = mkZ
            BUMkr(i).Check = False
        Next i

        '
        '   Initilaize   
        '
        ActiveMarker = 0
        LastMarker = 0

        '
        '   No Marker setting 
        '
        MkrSetSts.Clear = True
        ClearMarkerTable = True

        ' The five working values in Tmp are reset along with the table.
        For i = 0 To 4
            Tmp(i).Re = 0
            Tmp(i).Im = 0
        Next i

        Return True
    End Function

    '     Marker Set
    '         AddSbt Marker to path on LastMarker &Setting Place 
    '
    Friend Sub SaveMarker (ByVal frq As Short,
                            ByVal Re As Double,
                             ByVal Im As Double,
                              ByVal Tp As Integer,
                               ByVal Txt As String,
                                 ByVal Operate As Integer,
                                  ByVal OpeParam As COMPLEX)
        Dim cParam As New Mr_Smith_common
        Dim _Re As Double
        Dim _Im As Double
        Dim Work As Double
        Dim zRe As Double
        Dim zIm As Double

        ' Every input form is converted to the reflection form before storing. Tp 0 is impedance,
        ' 1 is admittance (taken through impedance), 2 is polar, 3 is already reflection, and 4 is
        ' an SWR magnitude with Im as the angle. Any other Tp stores 0 and 0.
        Select Case Tp
            Case mkZ
                cParam.ZtoGamma(Re, Im, _Re, _Im)
                Mr_Smith_common.Mkr(frq, LastMarker).Norm = False
            Case mkY
                cParam.YtoZ(Re, Im, zRe, zIm)
                cParam.ZtoGamma(zRe, zIm, _Re, _Im)
                Mr_Smith_common.Mkr(frq, LastMarker).Norm = False
            Case mkS
                cParam.XY(Re, Im, _Re, _Im)
                Mr_Smith_common.Mkr(frq, LastMarker).Norm = False
            Case mkG
                _Re = Re
                _Im = Im
                Mr_Smith_common.Mkr(frq, LastMarker).Norm = False
            Case mkW
                Work = cParam.SWRtoGamma(Re)
                cParam.XY(Work, Im, _Re, _Im)
                Mr_Smith_common.Mkr(frq, LastMarker).Norm = False
        End Select

        Mr_Smith_common.Mkr(frq, LastMarker).Re = _Re
        Mr_Smith_common.Mkr(frq, LastMarker).Im = _Im
        Mr_Smith_common.Mkr(frq, LastMarker).Tp = Tp
        Mr_Smith_common.Mkr(frq, LastMarker).Txt = Txt
        Mr_Smith_common.Mkr(frq, LastMarker).LenTxt = Len(Txt)
        Mr_Smith_common.Mkr(frq, LastMarker).Operation = Operate      ' Operation
        ' Operand records ActiveMarker, not the slot written. DeleteMarker finds dependants
        ' through this field.
        Mr_Smith_common.Mkr(frq, LastMarker).Operand = ActiveMarker      ' Marker Number
        Mr_Smith_common.Mkr(frq, LastMarker).OpeParam = OpeParam  
        ' Setting Check and clearing MkrSetSts.Clear together lets ChkAllFrqMkrSetting start
        ' checking the table.
        Mr_Smith_common.Mkr(frq, LastMarker).Check = True

        ' Set Marker Operation 
        MkrSetSts.Clear = False

    End Sub

    '     Marker Set
    '         AddSbt Marker to path on ActiveMarker &Setting Place 
    '
    Friend Sub SaveMarkerA(ByVal frq As Short,
                            ByVal Re As Double,
                             ByVal Im As Double,
                              ByVal Tp As Integer,
                               ByVal Txt As String,
                                 ByVal Operate As Integer,
                                  ByVal OpeParam As COMPLEX)
        Dim cParam As New Mr_Smith_common
        Dim _Re As Double
        Dim _Im As Double
        Dim Work As Double
        Dim zRe As Double
        Dim zIm As Double

        Select Case Tp
            Case mkZ
                cParam.ZtoGamma(Re, Im, _Re, _Im)
                Mr_Smith_common.Mkr(frq, ActiveMarker).Norm = False
            Case mkY
                cParam.YtoZ(Re, Im, zRe, zIm)
                cParam.ZtoGamma(zRe, zIm, _Re, _Im)
                Mr_Smith_common.Mkr(frq, ActiveMarker).Norm = False
            Case mkS
                cParam.XY(Re, Im, _Re, _Im)
                Mr_Smith_common.Mkr(frq, ActiveMarker).Norm = False
            Case mkG
                _Re = Re
                _Im = Im
                Mr_Smith_common.Mkr(frq, ActiveMarker).Norm = False
            Case mkW
                Work = cParam.SWRtoGamma(Re)
                cParam.XY(Work, Im, _Re, _Im)
                Mr_Smith_common.Mkr(frq, ActiveMarker).Norm = False
        End Select

        ' Same as SaveMarker, but writes into the ActiveMarker slot instead of the LastMarker
        ' slot.
        Mr_Smith_common.Mkr(frq, ActiveMarker).Re = _Re
        Mr_Smith_common.Mkr(frq, ActiveMarker).Im = _Im
        Mr_Smith_common.Mkr(frq, ActiveMarker).Tp = Tp
        Mr_Smith_common.Mkr(frq, ActiveMarker).Txt = Txt
        Mr_Smith_common.Mkr(frq, ActiveMarker).LenTxt = Len(Txt)
        Mr_Smith_common.Mkr(frq, ActiveMarker).Operation = Operate      ' Operation
        Mr_Smith_common.Mkr(frq, ActiveMarker).Operand = ActiveMarker      ' Marker Number
        Mr_Smith_common.Mkr(frq, ActiveMarker).OpeParam = OpeParam
        Mr_Smith_common.Mkr(frq, ActiveMarker).Check = True

        ' Set Marker Operation 
        MkrSetSts.Clear = False

    End Sub

    '     Call Marker
    '         Marker of aimed MKRnumber
    '
    '            Tp = 255  Disp
    '            Tp <> 255 ALL Locus of Reflection Cofficient
    '
    '
    Friend Function LoadMarker(fn As Integer, Mn As Integer,
                                ByVal Tp As Integer,
                                 ByRef Re As Double,
                                  ByRef Im As Double) As Marker

        Dim cParam As New Mr_Smith_common
        Dim _Re As Double
        Dim _Im As Double
        Dim zRe As Double
        Dim zIm As Double
        Dim Cmp As COMPLEX
        Dim m As Marker

        ' frq, fn must be a sweep index below Sys.Point.
        m = Mkr(fn, Mn)

        '
        ' Original Marker Type ?
        '
        With Cmp

            .Re = m.Re
            _Re = .Re
            .Im = m.Im
            _Im = .Im

        End With

        ' A Tp of 255 asks for the stored type, so the values come back in the form they were
        ' entered. Any unlisted Tp leaves Re and Im unchanged.
        If Tp = opNop Then
            Tp = Mkr(fn, Mn).Tp
        End If

        Select Case Tp
            Case mkZ

                cParam.GammatoZ(_Re, _Im, Re, Im)

            Case mkY

                cParam.GammatoZ(_Re, _Im, zRe, zIm)
                cParam.YtoZ(zRe, zIm, Re, Im)

            Case mkS

                cParam.Rtheta(_Re, _Im, Re, Im)

            Case mkG

                Re = _Re
                Im = _Im

            Case mkW

                cParam.Rtheta(_Re, _Im, Re, Im)
                ' Re is overwritten with the standing wave ratio computed from the stored
                ' reflection. Im keeps the angle from Rtheta.
                Re = cParam.GammatoSWR(Cmp)

        End Select

        Return m

    End Function

End Class
