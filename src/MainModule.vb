'Print_Chart と Mr_Smith.Files が使う操作コードの列挙
Friend Module MainModule
    'チャートの種別 (Sys.ChartType)
    Friend Enum ChartKind
        Chart_Z = 0
        Chart_Y = 1
        Chart_I = 2
    End Enum
    'カーソルの計算種別 (CsrRec().Operation)
    Friend Enum CsrOperation
        none = 0
        x = 1
        b = 2
        r = 3
        g = 4
        s = 5
        Q = 6
        rx = 7
    End Enum
    'マーカの計算種別 (Mkr().Operation)
    Friend Enum MkrOperation
        none = 0
        r = 1
        x = 2
        b = 3
        bs = 4
        rs = 5
        g = 11
        Ls = 12
        Cs = 13
        gs = 14
        Rp = 15
        Lm = 21
        Lw = 22
        Ld = 23
    End Enum
    'インポートカーソルの計算種別
    Friend Enum Operate
        CsrSetOverLay = 21
    End Enum
    'マーカリストのインポート形式 (LoadMkrCsv の tp)
    Friend Enum LoadCsv
        FrqSweepcsvVKTZ = 0
        FrqSweepcsvMag = 2
        FrqSweepcsvReIm = 3
    End Enum
End Module
