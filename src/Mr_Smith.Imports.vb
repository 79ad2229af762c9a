Option Explicit On

Imports Microsoft.VisualBasic.Compatibility.VB6   'Collection型の取り扱い
Imports Microsoft.VisualBasic.FileIO   '順次読み込み
Imports Microsoft.Win32
Imports System.Math
Imports System.IO  'プリンターのカレントディレクトリを取得・設定

Partial Public Class Mr_Smith
    Inherits System.Windows.Forms.Form

End Class
