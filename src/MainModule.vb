'Mr_Smith.Files と Mr_Smith.CsvImport が使うマーカリストのインポート形式
Friend Module MainModule
    'マーカリストのインポート形式 (LoadMkrCsv の tp)
    Friend Enum LoadCsv
        FrqSweepcsvVKTZ = 0
        FrqSweepcsvMag = 2
        FrqSweepcsvReIm = 3
    End Enum
End Module
