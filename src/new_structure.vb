'複素数用
Public Structure COMPLEX    '複素数
    ''' <summary>
    ''' Dim in a Structure declares Public fields, so COMPLEX, MenuEnable, ROTATE, OptionMenu and
    ''' constants expose their fields beyond the assembly, unlike the Friend fields elsewhere. Re
    ''' and Im start at 0.
    ''' </summary>
    Dim Re, Im As Double    '実部と虚部
End Structure
'Enable Menu用の構造体
Public Structure MenuEnable 'メニューでChartに影響するコマンドは対応するメニューを使用不可にする構造体
    ''' <summary>
    ''' The nested menus are held by value, so copying a MenuEnable copies every flag, and changing
    ''' a field of the copy leaves the original unchanged.
    ''' </summary>
    Dim File As FileMenu
    Dim Marker As MarkerMenu
    Dim Rotate As RotateMenu
    Dim Circle As CircleMenu
    Dim Chart As ChartMenu
End Structure
'Chart　Screen寸法用の構造体
Public Structure ChartScreen
    Friend LocX As Integer  'Window内部のX軸開始位置
    Friend LocY As Integer  'Window内部のY軸開始位置
    Friend Width As Integer  'チャート全体の幅
    Friend Height As Integer  'チャート全体の高さ
    Friend ChartWidth As Integer  '実効チャート部分の幅
    Friend ChartHeight As Integer  '実効チャート部分の高さ
    Friend Init As Boolean
End Structure
Public Structure ChartSystem
    ''' <summary>
    ''' String fields of a new structure start as Nothing, not "", until they are assigned. Booleans
    ''' start False and numbers start at 0.
    ''' </summary>
    Friend Title As String   'Chart名
    Friend Version As String
    Friend Time_stamp As String
    Friend ChartType As Integer  'チャートのデータ形式
    Friend StartFrq As Double   'Sweep周波数範囲の開始
    Friend StopFrq As Double   'Sweep周波数範囲の終了
    Friend CenterFrq As Double  '中心周波数
    Friend Point As Integer  '周波数ポイント数
    Friend FrqSweep As Boolean  '周波数Sweepの有り無し
    Friend FrqChanged As Boolean
End Structure
Public Structure ChartScale
    Friend Xo As Double
    Friend Yo As Double
    Friend radius As Double
End Structure
Public Structure ChartCsrMenu
    Friend Draw As Boolean
    Friend Ers As Boolean
End Structure
Public Structure ChartMenu
    Friend Zchart, Ychart, Ichart As Boolean   '表示Chartの種別
    Friend SWRcursor As ChartCsrMenu
    Friend Qcursor As ChartCsrMenu
    Friend ImpCursorErase As Boolean   'Cursor消去メニューの表示
End Structure
Public Structure CursorStatus   'Cursorの状態
    Friend Operation As Integer   'Cursorの計算種別
    Friend Operand As COMPLEX      'Cursor座標の数値
    Friend OperandTxt As String    '座標数値のCursor上の表示名称
    Friend MkrNum As Integer   'Cursorに結合されているMarker数
End Structure
Public Structure Marker     'Markerの属性構造体変数
    Friend frq As Double   'Markerの持つ周波数
    ''' <summary>
    ''' Marker keeps its value as separate Re and Im fields rather than a COMPLEX.
    ''' </summary>
    Friend Re As Double    'Markerの持つ複素数値の実数部
    Friend Im As Double    'Markerの持つ複素数値の虚数部
    Friend Tp As Integer   'Markerの種別（Zchart用,Ychart用,Ichart用)
    Friend Operand As Integer  'Markerのオペレータ
    Friend Operation As Integer    'Markerの計算種別
    Friend OpeParam As COMPLEX     'Makerのパラメータ
    Friend Txt As String   'Marker名
    ''' <summary>
    ''' LenTxt is its own field, so it does not follow changes to Txt by itself.
    ''' </summary>
    Friend LenTxt As Integer   'Marker名の長さ
    Friend Norm As Boolean     '値が正規化されているか
    Friend Check As Boolean   'Markerは有効なデータが入っているか
End Structure
Public Structure ROTATE   '回転方法の属性構造体変数
    Dim Mode As Integer '回転方法　　直列，並列，複素数，線路
    Dim Title As String 'すべての回転メニューの見出しは 並列 = 表示　複素数 = 表示　直線 = 表示
    ''' <summary>
    ''' LenTitle and LenMarkerWord are their own fields and do not follow changes to Title or
    ''' MarkerWord.
    ''' </summary>
    Dim LenTitle As Integer 'すべての回転メニューの見出しの長さ
    Dim Elvalue As String   '回転素子の値　1.0k ｵｰﾑ　等
    Dim Elvalue2 As String  '回転素子の値（２つある）　1.0k Ｔｏ 10k　等
    Dim Marker As Integer   'それぞれの回転で選択されるMarkerは異なる　表示されているMarker数
    Dim MarkerWord As String    'すべての回転メニューのMarker名は同じである　CirR1　CirG1 など
    Dim LenMarkerWord As Integer    'その長さ
    Dim Frag As Boolean '回転メニューが有効かどうか（複素数回転は2つのMarkerがあるときのみ有効）
    Dim FragR As Boolean    '素子の値が負なら　速度向上が求まらない
End Structure
Public Structure OptionMenu '/Option メニュー用  (Strのメニュー形から距離への変換をする）
    Dim Mode As String  'メニュー上の表示名 Q. , G/Co,Pha.A,Lg.M.,D.Cw等
    Dim ParamRe As Double   'メニュー毎の入力パラメータ 複素数実数部
    Dim ParamIm As Double   'メニュー毎の入力パラメータ 複素数虚数部
End Structure
Public Structure CircleMenu 'Circle コンスタント回転 円の総称
    Friend ConstR, ConstG, ConstX, ConstB, Conjugate, ConstSWR As Boolean   'それぞれの円の選択
    Friend EraseCsr As EraseCirMenu  '確定済み選択肢の表示
End Structure
Public Structure EraseCirMenu '円の消去の種別
    Friend EraseR, EraseG, EraseX, EraseB, EraseConj, EraseSWR As Boolean
End Structure
Public Structure FileMenu
    Friend Open, Save, SaveAs, Print, SetPage, Preview As Boolean  '表示可否　true=表示　false=非表示
    Friend ImportMkr, ImportCsr As Boolean   '表示可否　true=表示　false=非表示
End Structure
Public Structure MarkerMenu 'Makerの属性構造体変数
    Friend Impedance, Addmitance, Refrection As Boolean    'Markerのオペランド コマンドIZB・IZS ｱﾄﾞ ｱﾝｾｲ はデフォルトである
    Friend EraseMkr, EditMkr As Boolean 'Markerの消去の種別
End Structure
Public Structure MarkerSettingStatus    'Marker設定の状態
    Friend Clear As Boolean    '条件をクリアしているか
    Friend FirstClick As Boolean
    Friend Command As Integer     'IZB,IYB,IZS等のコマンド
    Friend MousePoint As COMPLEX   'Mouseの座標
    Friend MarkerType As Integer   'IZB,IYB,mkrBzc,mkrComp等
    Friend EndStatus As Boolean    '入力が終了している
End Structure
Public Structure RotateMenu
    Friend Serial, Pararel, Complex, Line As Boolean
End Structure
Public Structure constants
    ''' <summary>
    ''' These fields start at 0 until they are assigned, unlike the MathConst constants.
    ''' </summary>
    Dim Pie As Double
    Dim c As Double
    Dim Rad As Double
    Dim Deg As Double
End Structure
