Partial Public Class Mr_Smith
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> 
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Mr_Smith))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.M_program = New System.Windows.Forms.MenuItem
        Me.All_Clear = New System.Windows.Forms.MenuItem
        Me.LoadMkrListFromFile = New System.Windows.Forms.MenuItem
        Me.SaveMkrForFile = New System.Windows.Forms.MenuItem
        Me.SaveMkrForFileAsNewName = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.PageSetup = New System.Windows.Forms.MenuItem
        Me.PrintPreview = New System.Windows.Forms.MenuItem
        Me.HardCopy = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.ImportMkr = New System.Windows.Forms.MenuItem
        Me.InportMagPhase = New System.Windows.Forms.MenuItem
        Me.InportReIm = New System.Windows.Forms.MenuItem
        Me.InportZ = New System.Windows.Forms.MenuItem
        Me.ImportCsr = New System.Windows.Forms.MenuItem
        Me.ImportCsrMagPhs = New System.Windows.Forms.MenuItem
        Me.ImportCsrReIm = New System.Windows.Forms.MenuItem
        Me.ImportCsrZ = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.All_End = New System.Windows.Forms.MenuItem
        Me.M_marker = New System.Windows.Forms.MenuItem
        Me.Pset_Z = New System.Windows.Forms.MenuItem
        Me.Pset_Y = New System.Windows.Forms.MenuItem
        Me.Pset_S11 = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.EraseMarker = New System.Windows.Forms.MenuItem
        Me.Edit_Marker = New System.Windows.Forms.MenuItem
        Me.M_Rotate = New System.Windows.Forms.MenuItem
        Me.SerialElement = New System.Windows.Forms.MenuItem
        Me.Rotate_SX = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.Rotate_SC = New System.Windows.Forms.MenuItem
        Me.Rotate_SL = New System.Windows.Forms.MenuItem
        Me.Rotate_SR = New System.Windows.Forms.MenuItem
        Me.PararelElement = New System.Windows.Forms.MenuItem
        Me.Rotate_PX = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.Rotate_PC = New System.Windows.Forms.MenuItem
        Me.Rotate_PL = New System.Windows.Forms.MenuItem
        Me.Rotate_PR = New System.Windows.Forms.MenuItem
        Me.ComplexElement = New System.Windows.Forms.MenuItem
        Me.Rotate_Z = New System.Windows.Forms.MenuItem
        Me.Rotate_Y = New System.Windows.Forms.MenuItem
        Me.Rotate_Line = New System.Windows.Forms.MenuItem
        Me.Rotate_Line_M = New System.Windows.Forms.MenuItem
        Me.Rotate_Line_W = New System.Windows.Forms.MenuItem
        Me.Rotate_Line_P = New System.Windows.Forms.MenuItem
        Me.M_Circle = New System.Windows.Forms.MenuItem
        Me.CircleConstR = New System.Windows.Forms.MenuItem
        Me.CircleConstG = New System.Windows.Forms.MenuItem
        Me.CircleConstX = New System.Windows.Forms.MenuItem
        Me.CircleConstB = New System.Windows.Forms.MenuItem
        Me.ConjugatePoint = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.CircleConstSWR = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.EraseCarsor = New System.Windows.Forms.MenuItem
        Me.EraseCircleR = New System.Windows.Forms.MenuItem
        Me.EraseCircleG = New System.Windows.Forms.MenuItem
        Me.EraseCircleX = New System.Windows.Forms.MenuItem
        Me.EraseCircleB = New System.Windows.Forms.MenuItem
        Me.EraseConj = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.EraseCircleSWR = New System.Windows.Forms.MenuItem
        Me.M_option = New System.Windows.Forms.MenuItem
        Me.Z_chart = New System.Windows.Forms.MenuItem
        Me.Y_chart = New System.Windows.Forms.MenuItem
        Me.I_chart = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.SWRcursor = New System.Windows.Forms.MenuItem
        Me.DrawSWRCircle = New System.Windows.Forms.MenuItem
        Me.EraseSWRCircle = New System.Windows.Forms.MenuItem
        Me.Qcursor = New System.Windows.Forms.MenuItem
        Me.DrawQcursor = New System.Windows.Forms.MenuItem
        Me.EraseQcursor = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.EraseImportCsr = New System.Windows.Forms.MenuItem
        Me.M_tool = New System.Windows.Forms.MenuItem
        Me.MenuItem15 = New System.Windows.Forms.MenuItem
        Me.ChgCondition = New System.Windows.Forms.MenuItem
        Me.SelectColor = New System.Windows.Forms.MenuItem
        Me.DefoultScreen = New System.Windows.Forms.MenuItem
        Me.HelpMenu = New System.Windows.Forms.MenuItem
        Me.Help_Mr_Smith = New System.Windows.Forms.MenuItem
        Me.Info_Ver = New System.Windows.Forms.MenuItem
        Me.Condition = New System.Windows.Forms.GroupBox
        Me.Zo = New System.Windows.Forms.Label
        Me.StpFrq = New System.Windows.Forms.Label
        Me.StaFrq = New System.Windows.Forms.Label
        Me.frequency = New System.Windows.Forms.ComboBox
        Me.ChangeCondition = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.MouseMarkerFrame = New System.Windows.Forms.GroupBox
        Me.MouseMarker = New System.Windows.Forms.Label
        Me.Markers = New System.Windows.Forms.GroupBox
        Me.MarkerType = New System.Windows.Forms.GroupBox
        Me.SelectReIm = New System.Windows.Forms.CheckBox
        Me.SelectSmarker = New System.Windows.Forms.RadioButton
        Me.SelectNormarize = New System.Windows.Forms.CheckBox
        Me.SelectGmarker = New System.Windows.Forms.RadioButton
        Me.SelectYmarker = New System.Windows.Forms.RadioButton
        Me.SelectZmarker = New System.Windows.Forms.RadioButton
        Me.MarkerList = New System.Windows.Forms.ListBox
        Me.Splitter4 = New System.Windows.Forms.Splitter
        Me.Splitter3 = New System.Windows.Forms.Splitter
        Me.Label6 = New System.Windows.Forms.Label
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.Splitter2 = New System.Windows.Forms.Splitter
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MainWindow = New System.Windows.Forms.PictureBox
        Me.Condition.SuspendLayout()
        Me.MouseMarkerFrame.SuspendLayout()
        Me.Markers.SuspendLayout()
        Me.MarkerType.SuspendLayout()
        CType(Me.MainWindow, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.M_program, Me.M_marker, Me.M_Rotate, Me.M_Circle, Me.M_option, Me.M_tool, Me.HelpMenu})
        '
        'M_program
        '
        Me.M_program.Index = 0
        Me.M_program.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.All_Clear, Me.LoadMkrListFromFile, Me.SaveMkrForFile, Me.SaveMkrForFileAsNewName, Me.MenuItem12, Me.PageSetup, Me.PrintPreview, Me.HardCopy, Me.MenuItem13, Me.MenuItem9, Me.MenuItem14, Me.All_End})
        Me.M_program.Text = "ファイル（&F)"
        '
        'All_Clear
        '
        Me.All_Clear.Index = 0
        Me.All_Clear.Text = "新規"
        '
        'LoadMkrListFromFile
        '
        Me.LoadMkrListFromFile.Index = 1
        Me.LoadMkrListFromFile.Text = "開く"
        '
        'SaveMkrForFile
        '
        Me.SaveMkrForFile.Index = 2
        Me.SaveMkrForFile.Text = "保存"
        '
        'SaveMkrForFileAsNewName
        '
        Me.SaveMkrForFileAsNewName.Index = 3
        Me.SaveMkrForFileAsNewName.Text = "名前を付けて保存"
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 4
        Me.MenuItem12.Text = "-"
        '
        'PageSetup
        '
        Me.PageSetup.Index = 5
        Me.PageSetup.Text = "ページ設定"
        '
        'PrintPreview
        '
        Me.PrintPreview.Index = 6
        Me.PrintPreview.Text = "印刷プレビュー"
        '
        'HardCopy
        '
        Me.HardCopy.Index = 7
        Me.HardCopy.Text = "印刷"
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 8
        Me.MenuItem13.Text = "-"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 9
        Me.MenuItem9.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ImportMkr, Me.ImportCsr})
        Me.MenuItem9.Text = "インポート"
        '
        'ImportMkr
        '
        Me.ImportMkr.Index = 0
        Me.ImportMkr.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.InportMagPhase, Me.InportReIm, Me.InportZ})
        Me.ImportMkr.Text = "マーカリスト"
        '
        'InportMagPhase
        '
        Me.InportMagPhase.Index = 0
        Me.InportMagPhase.Text = "Mag/Phase"
        '
        'InportReIm
        '
        Me.InportReIm.Index = 1
        Me.InportReIm.Text = "Re+Im"
        '
        'InportZ
        '
        Me.InportZ.Index = 2
        Me.InportZ.Text = "R+jX"
        '
        'ImportCsr
        '
        Me.ImportCsr.Index = 1
        Me.ImportCsr.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ImportCsrMagPhs, Me.ImportCsrReIm, Me.ImportCsrZ})
        Me.ImportCsr.Text = "カーソルデータ"
        '
        'ImportCsrMagPhs
        '
        Me.ImportCsrMagPhs.Index = 0
        Me.ImportCsrMagPhs.Text = "Mag/Phase"
        '
        'ImportCsrReIm
        '
        Me.ImportCsrReIm.Index = 1
        Me.ImportCsrReIm.Text = "Re+Im"
        '
        'ImportCsrZ
        '
        Me.ImportCsrZ.Index = 2
        Me.ImportCsrZ.Text = "R+jX"
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 10
        Me.MenuItem14.Text = "-"
        '
        'All_End
        '
        Me.All_End.Index = 11
        Me.All_End.Shortcut = System.Windows.Forms.Shortcut.CtrlQ
        Me.All_End.Text = "終了"
        '
        'M_marker
        '
        Me.M_marker.Index = 1
        Me.M_marker.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Pset_Z, Me.Pset_Y, Me.Pset_S11, Me.MenuItem8, Me.EraseMarker, Me.Edit_Marker})
        Me.M_marker.Text = "マーカ（&M)"
        '
        'Pset_Z
        '
        Me.Pset_Z.Index = 0
        Me.Pset_Z.Shortcut = System.Windows.Forms.Shortcut.CtrlZ
        Me.Pset_Z.Text = "Impedance R+jX"
        '
        'Pset_Y
        '
        Me.Pset_Y.Index = 1
        Me.Pset_Y.Shortcut = System.Windows.Forms.Shortcut.CtrlY
        Me.Pset_Y.Text = "Admittance G+jB"
        '
        'Pset_S11
        '
        Me.Pset_S11.Index = 2
        Me.Pset_S11.Text = "Reflection Coefficient"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 3
        Me.MenuItem8.Text = "-"
        '
        'EraseMarker
        '
        Me.EraseMarker.Index = 4
        Me.EraseMarker.Text = "Erace marker (DEL)"
        '
        'Edit_Marker
        '
        Me.Edit_Marker.Index = 5
        Me.Edit_Marker.Text = "Edit marker"
        '
        'M_Rotate
        '
        Me.M_Rotate.Index = 2
        Me.M_Rotate.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.SerialElement, Me.PararelElement, Me.ComplexElement, Me.Rotate_Line})
        Me.M_Rotate.Text = "回転（&R）"
        '
        'SerialElement
        '
        Me.SerialElement.Index = 0
        Me.SerialElement.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Rotate_SX, Me.MenuItem6, Me.Rotate_SC, Me.Rotate_SL, Me.Rotate_SR})
        Me.SerialElement.Text = "Series element"
        '
        'Rotate_SX
        '
        Me.Rotate_SX.Index = 0
        Me.Rotate_SX.Text = "X"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 1
        Me.MenuItem6.Text = "-"
        '
        'Rotate_SC
        '
        Me.Rotate_SC.Index = 2
        Me.Rotate_SC.Text = "Series C"
        '
        'Rotate_SL
        '
        Me.Rotate_SL.Index = 3
        Me.Rotate_SL.Text = "Series L"
        '
        'Rotate_SR
        '
        Me.Rotate_SR.Index = 4
        Me.Rotate_SR.Text = "Series R"
        '
        'PararelElement
        '
        Me.PararelElement.Index = 1
        Me.PararelElement.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Rotate_PX, Me.MenuItem7, Me.Rotate_PC, Me.Rotate_PL, Me.Rotate_PR})
        Me.PararelElement.Text = "Parallel element"
        '
        'Rotate_PX
        '
        Me.Rotate_PX.Index = 0
        Me.Rotate_PX.Text = "B"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 1
        Me.MenuItem7.Text = "-"
        '
        'Rotate_PC
        '
        Me.Rotate_PC.Index = 2
        Me.Rotate_PC.Text = "parallel C"
        '
        'Rotate_PL
        '
        Me.Rotate_PL.Index = 3
        Me.Rotate_PL.Text = "parallel L"
        '
        'Rotate_PR
        '
        Me.Rotate_PR.Index = 4
        Me.Rotate_PR.Text = "parallel R"
        '
        'ComplexElement
        '
        Me.ComplexElement.Index = 2
        Me.ComplexElement.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Rotate_Z, Me.Rotate_Y})
        Me.ComplexElement.Text = "Complex element"
        '
        'Rotate_Z
        '
        Me.Rotate_Z.Index = 0
        Me.Rotate_Z.Text = "parallel Z"
        '
        'Rotate_Y
        '
        Me.Rotate_Y.Index = 1
        Me.Rotate_Y.Text = "Series Y"
        '
        'Rotate_Line
        '
        Me.Rotate_Line.Index = 3
        Me.Rotate_Line.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Rotate_Line_M, Me.Rotate_Line_W, Me.Rotate_Line_P})
        Me.Rotate_Line.Text = "Connect line"
        '
        'Rotate_Line_M
        '
        Me.Rotate_Line_M.Index = 0
        Me.Rotate_Line_M.Text = "Physical length [m]"
        '
        'Rotate_Line_W
        '
        Me.Rotate_Line_W.Index = 1
        Me.Rotate_Line_W.Text = "Electrical length [λ]"
        '
        'Rotate_Line_P
        '
        Me.Rotate_Line_P.Index = 2
        Me.Rotate_Line_P.Text = "Phase value [deg]"
        '
        'M_Circle
        '
        Me.M_Circle.Index = 3
        Me.M_Circle.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.CircleConstR, Me.CircleConstG, Me.CircleConstX, Me.CircleConstB, Me.ConjugatePoint, Me.MenuItem1, Me.CircleConstSWR, Me.MenuItem2, Me.EraseCarsor})
        Me.M_Circle.Text = "カーソル（&C）"
        '
        'CircleConstR
        '
        Me.CircleConstR.Index = 0
        Me.CircleConstR.Text = "Constant R"
        '
        'CircleConstG
        '
        Me.CircleConstG.Index = 1
        Me.CircleConstG.Text = "Constant G"
        '
        'CircleConstX
        '
        Me.CircleConstX.Index = 2
        Me.CircleConstX.Text = "Constant X"
        '
        'CircleConstB
        '
        Me.CircleConstB.Index = 3
        Me.CircleConstB.Text = "Constant B"
        '
        'ConjugatePoint
        '
        Me.ConjugatePoint.Index = 4
        Me.ConjugatePoint.Text = "Conjugate"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 5
        Me.MenuItem1.Text = "-"
        '
        'CircleConstSWR
        '
        Me.CircleConstSWR.Index = 6
        Me.CircleConstSWR.Text = "Constant SWR"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 7
        Me.MenuItem2.Text = "-"
        '
        'EraseCarsor
        '
        Me.EraseCarsor.Index = 8
        Me.EraseCarsor.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.EraseCircleR, Me.EraseCircleG, Me.EraseCircleX, Me.EraseCircleB, Me.EraseConj, Me.MenuItem3, Me.EraseCircleSWR})
        Me.EraseCarsor.Text = "Erase circle"
        '
        'EraseCircleR
        '
        Me.EraseCircleR.Index = 0
        Me.EraseCircleR.Text = "Constant R"
        '
        'EraseCircleG
        '
        Me.EraseCircleG.Index = 1
        Me.EraseCircleG.Text = "Constant G"
        '
        'EraseCircleX
        '
        Me.EraseCircleX.Index = 2
        Me.EraseCircleX.Text = "Constant X"
        '
        'EraseCircleB
        '
        Me.EraseCircleB.Index = 3
        Me.EraseCircleB.Text = "Constant B"
        '
        'EraseConj
        '
        Me.EraseConj.Index = 4
        Me.EraseConj.Text = "Conjugate"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 5
        Me.MenuItem3.Text = "-"
        '
        'EraseCircleSWR
        '
        Me.EraseCircleSWR.Index = 6
        Me.EraseCircleSWR.Text = "Constant SWR"
        '
        'M_option
        '
        Me.M_option.Index = 4
        Me.M_option.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Z_chart, Me.Y_chart, Me.I_chart, Me.MenuItem4, Me.SWRcursor, Me.Qcursor, Me.MenuItem5})
        Me.M_option.Text = "チャート（&W）"
        '
        'Z_chart
        '
        Me.Z_chart.Checked = True
        Me.Z_chart.Index = 0
        Me.Z_chart.Text = "Impedance chart"
        '
        'Y_chart
        '
        Me.Y_chart.Index = 1
        Me.Y_chart.Text = "Admittance chart"
        '
        'I_chart
        '
        Me.I_chart.Index = 2
        Me.I_chart.Text = "Immittance chart"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 3
        Me.MenuItem4.Text = "-"
        '
        'SWRcursor
        '
        Me.SWRcursor.Index = 4
        Me.SWRcursor.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.DrawSWRCircle, Me.EraseSWRCircle})
        Me.SWRcursor.Text = "SWR cursor"
        '
        'DrawSWRCircle
        '
        Me.DrawSWRCircle.Index = 0
        Me.DrawSWRCircle.Text = "Draw"
        '
        'EraseSWRCircle
        '
        Me.EraseSWRCircle.Index = 1
        Me.EraseSWRCircle.Text = "Erase"
        '
        'Qcursor
        '
        Me.Qcursor.Index = 5
        Me.Qcursor.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.DrawQcursor, Me.EraseQcursor})
        Me.Qcursor.Text = "Q cursor"
        '
        'DrawQcursor
        '
        Me.DrawQcursor.Index = 0
        Me.DrawQcursor.Text = "Draw"
        '
        'EraseQcursor
        '
        Me.EraseQcursor.Index = 1
        Me.EraseQcursor.Text = "Erase"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 6
        Me.MenuItem5.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.EraseImportCsr})
        Me.MenuItem5.Text = "Import cursor"
        '
        'EraseImportCsr
        '
        Me.EraseImportCsr.Index = 0
        Me.EraseImportCsr.Text = "Erase"
        '
        'M_tool
        '
        Me.M_tool.Index = 5
        Me.M_tool.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem15})
        Me.M_tool.Text = "ツール（&T）"
        '
        'MenuItem15
        '
        Me.MenuItem15.Index = 0
        Me.MenuItem15.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ChgCondition, Me.SelectColor, Me.DefoultScreen})
        Me.MenuItem15.Text = "設定"
        '
        'ChgCondition
        '
        Me.ChgCondition.Index = 0
        Me.ChgCondition.Text = "計算条件の変更"
        '
        'SelectColor
        '
        Me.SelectColor.Index = 1
        Me.SelectColor.Text = "色の選択"
        '
        'DefoultScreen
        '
        Me.DefoultScreen.Index = 2
        Me.DefoultScreen.Text = "デフォルト設定"
        '
        'HelpMenu
        '
        Me.HelpMenu.Index = 6
        Me.HelpMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Help_Mr_Smith, Me.Info_Ver})
        Me.HelpMenu.Text = "ヘルプ（&H）"
        '
        'Help_Mr_Smith
        '
        Me.Help_Mr_Smith.Index = 0
        Me.Help_Mr_Smith.Text = "contents"
        '
        'Info_Ver
        '
        Me.Info_Ver.Index = 1
        Me.Info_Ver.Text = "about"
        '
        'Condition
        '
        Me.Condition.Controls.Add(Me.Zo)
        Me.Condition.Controls.Add(Me.StpFrq)
        Me.Condition.Controls.Add(Me.StaFrq)
        Me.Condition.Controls.Add(Me.frequency)
        Me.Condition.Controls.Add(Me.ChangeCondition)
        Me.Condition.Controls.Add(Me.Label8)
        Me.Condition.Controls.Add(Me.Label9)
        Me.Condition.Controls.Add(Me.Label4)
        Me.Condition.Controls.Add(Me.Label7)
        Me.Condition.Controls.Add(Me.Label5)
        Me.Condition.Controls.Add(Me.Label3)
        Me.Condition.Controls.Add(Me.Label2)
        Me.Condition.Controls.Add(Me.Label1)
        Me.Condition.Dock = System.Windows.Forms.DockStyle.Top
        Me.Condition.Location = New System.Drawing.Point(433, 0)
        Me.Condition.Name = "Condition"
        Me.Condition.Size = New System.Drawing.Size(250, 120)
        Me.Condition.TabIndex = 1
        Me.Condition.TabStop = False
        Me.Condition.Text = "Condition"
        '
        'Zo
        '
        Me.Zo.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Zo.Location = New System.Drawing.Point(32, 91)
        Me.Zo.Name = "Zo"
        Me.Zo.Size = New System.Drawing.Size(60, 16)
        Me.Zo.TabIndex = 18
        Me.Zo.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'StpFrq
        '
        Me.StpFrq.Location = New System.Drawing.Point(96, 64)
        Me.StpFrq.Name = "StpFrq"
        Me.StpFrq.Size = New System.Drawing.Size(64, 16)
        Me.StpFrq.TabIndex = 17
        Me.StpFrq.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'StaFrq
        '
        Me.StaFrq.Location = New System.Drawing.Point(96, 48)
        Me.StaFrq.Name = "StaFrq"
        Me.StaFrq.Size = New System.Drawing.Size(64, 16)
        Me.StaFrq.TabIndex = 16
        Me.StaFrq.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frequency
        '
        Me.frequency.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frequency.Location = New System.Drawing.Point(80, 21)
        Me.frequency.Name = "frequency"
        Me.frequency.Size = New System.Drawing.Size(84, 26)
        Me.frequency.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.frequency, "軌跡の表示周波数を選択します")
        '
        'ChangeCondition
        '
        Me.ChangeCondition.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChangeCondition.Location = New System.Drawing.Point(123, 88)
        Me.ChangeCondition.Name = "ChangeCondition"
        Me.ChangeCondition.Size = New System.Drawing.Size(60, 24)
        Me.ChangeCondition.TabIndex = 14
        Me.ChangeCondition.Text = "Change"
        Me.ToolTip1.SetToolTip(Me.ChangeCondition, "計算周波数とZoを変更します")
        '
        'Label8
        '
        Me.Label8.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.Label8.Location = New System.Drawing.Point(164, 48)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(24, 16)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Hz"
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.Location = New System.Drawing.Point(16, 48)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(72, 16)
        Me.Label9.TabIndex = 12
        Me.Label9.Text = "△ : Start frq"
        '
        'Label4
        '
        Me.Label4.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.Label4.Location = New System.Drawing.Point(164, 64)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(24, 16)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Hz"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(16, 64)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 16)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "× : Stop frq"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Symbol", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label5.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.Label5.Location = New System.Drawing.Point(93, 91)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(24, 16)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "W"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(8, 91)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(24, 16)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Z0"
        '
        'Label2
        '
        Me.Label2.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.Label2.Location = New System.Drawing.Point(164, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(24, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Hz"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "display frq"
        '
        'MouseMarkerFrame
        '
        Me.MouseMarkerFrame.Controls.Add(Me.MouseMarker)
        Me.MouseMarkerFrame.Dock = System.Windows.Forms.DockStyle.Top
        Me.MouseMarkerFrame.Location = New System.Drawing.Point(433, 120)
        Me.MouseMarkerFrame.Name = "MouseMarkerFrame"
        Me.MouseMarkerFrame.Size = New System.Drawing.Size(250, 48)
        Me.MouseMarkerFrame.TabIndex = 2
        Me.MouseMarkerFrame.TabStop = False
        Me.MouseMarkerFrame.Text = "Mouse Position"
        '
        'MouseMarker
        '
        Me.MouseMarker.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MouseMarker.Location = New System.Drawing.Point(16, 20)
        Me.MouseMarker.Name = "MouseMarker"
        Me.MouseMarker.Size = New System.Drawing.Size(168, 21)
        Me.MouseMarker.TabIndex = 0
        Me.MouseMarker.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Markers
        '
        Me.Markers.Controls.Add(Me.MarkerType)
        Me.Markers.Controls.Add(Me.MarkerList)
        Me.Markers.Controls.Add(Me.Splitter4)
        Me.Markers.Controls.Add(Me.Splitter3)
        Me.Markers.Controls.Add(Me.Label6)
        Me.Markers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Markers.Location = New System.Drawing.Point(436, 171)
        Me.Markers.Name = "Markers"
        Me.Markers.Size = New System.Drawing.Size(247, 276)
        Me.Markers.TabIndex = 3
        Me.Markers.TabStop = False
        Me.Markers.Text = "Markers"
        '
        'MarkerType
        '
        Me.MarkerType.Controls.Add(Me.SelectReIm)
        Me.MarkerType.Controls.Add(Me.SelectSmarker)
        Me.MarkerType.Controls.Add(Me.SelectNormarize)
        Me.MarkerType.Controls.Add(Me.SelectGmarker)
        Me.MarkerType.Controls.Add(Me.SelectYmarker)
        Me.MarkerType.Controls.Add(Me.SelectZmarker)
        Me.MarkerType.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.MarkerType.Location = New System.Drawing.Point(6, 149)
        Me.MarkerType.Name = "MarkerType"
        Me.MarkerType.Size = New System.Drawing.Size(238, 119)
        Me.MarkerType.TabIndex = 2
        Me.MarkerType.TabStop = False
        Me.MarkerType.Text = "Marker type"
        '
        'SelectReIm
        '
        Me.SelectReIm.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SelectReIm.Location = New System.Drawing.Point(96, 67)
        Me.SelectReIm.Name = "SelectReIm"
        Me.SelectReIm.Size = New System.Drawing.Size(81, 16)
        Me.SelectReIm.TabIndex = 5
        Me.SelectReIm.Text = "(Re+jIm)"
        Me.ToolTip1.SetToolTip(Me.SelectReIm, "反射係数表示をRe+jIm表示に切り替えます")
        '
        'SelectSmarker
        '
        Me.SelectSmarker.Location = New System.Drawing.Point(8, 85)
        Me.SelectSmarker.Name = "SelectSmarker"
        Me.SelectSmarker.Size = New System.Drawing.Size(103, 28)
        Me.SelectSmarker.TabIndex = 3
        Me.SelectSmarker.Text = "SWR / Phase"
        Me.ToolTip1.SetToolTip(Me.SelectSmarker, "選択されたマーカをVSWR∠θで表示します")
        '
        'SelectNormarize
        '
        Me.SelectNormarize.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SelectNormarize.Location = New System.Drawing.Point(96, 31)
        Me.SelectNormarize.Name = "SelectNormarize"
        Me.SelectNormarize.Size = New System.Drawing.Size(81, 16)
        Me.SelectNormarize.TabIndex = 4
        Me.SelectNormarize.Text = "(Normalize)"
        Me.ToolTip1.SetToolTip(Me.SelectNormarize, "Zo(Yo)で正規化表示に切り替えます")
        '
        'SelectGmarker
        '
        Me.SelectGmarker.Location = New System.Drawing.Point(8, 61)
        Me.SelectGmarker.Name = "SelectGmarker"
        Me.SelectGmarker.Size = New System.Drawing.Size(103, 28)
        Me.SelectGmarker.TabIndex = 2
        Me.SelectGmarker.Text = "Reflection coefficient"
        Me.ToolTip1.SetToolTip(Me.SelectGmarker, "選択されたマーカを反射係数（dB∠θ）で表示します")
        '
        'SelectYmarker
        '
        Me.SelectYmarker.Location = New System.Drawing.Point(8, 37)
        Me.SelectYmarker.Name = "SelectYmarker"
        Me.SelectYmarker.Size = New System.Drawing.Size(103, 28)
        Me.SelectYmarker.TabIndex = 1
        Me.SelectYmarker.Text = "Admittance"
        Me.ToolTip1.SetToolTip(Me.SelectYmarker, "選択されたマーカをG+jBで表示します。")
        '
        'SelectZmarker
        '
        Me.SelectZmarker.Location = New System.Drawing.Point(8, 13)
        Me.SelectZmarker.Name = "SelectZmarker"
        Me.SelectZmarker.Size = New System.Drawing.Size(103, 28)
        Me.SelectZmarker.TabIndex = 0
        Me.SelectZmarker.Text = "Impedance"
        Me.ToolTip1.SetToolTip(Me.SelectZmarker, "選択されたマーカをR+jXで表示します")
        '
        'MarkerList
        '
        Me.MarkerList.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MarkerList.ItemHeight = 12
        Me.MarkerList.Location = New System.Drawing.Point(30, 33)
        Me.MarkerList.Name = "MarkerList"
        Me.MarkerList.Size = New System.Drawing.Size(144, 76)
        Me.MarkerList.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.MarkerList, "操作するマーカを選択します")
        '
        'Splitter4
        '
        Me.Splitter4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter4.Location = New System.Drawing.Point(6, 268)
        Me.Splitter4.Name = "Splitter4"
        Me.Splitter4.Size = New System.Drawing.Size(238, 5)
        Me.Splitter4.TabIndex = 4
        Me.Splitter4.TabStop = False
        '
        'Splitter3
        '
        Me.Splitter3.Location = New System.Drawing.Point(3, 15)
        Me.Splitter3.Name = "Splitter3"
        Me.Splitter3.Size = New System.Drawing.Size(3, 258)
        Me.Splitter3.TabIndex = 3
        Me.Splitter3.TabStop = False
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(16, 17)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(112, 16)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Markers list"
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(433, 168)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 279)
        Me.Splitter1.TabIndex = 4
        Me.Splitter1.TabStop = False
        '
        'Splitter2
        '
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter2.Location = New System.Drawing.Point(436, 168)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(247, 3)
        Me.Splitter2.TabIndex = 5
        Me.Splitter2.TabStop = False
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.FileName = "MrSmith"
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'Timer2
        '
        Me.Timer2.Interval = 1
        '
        'MainWindow
        '
        Me.MainWindow.BackColor = System.Drawing.SystemColors.Window
        Me.MainWindow.Cursor = System.Windows.Forms.Cursors.Cross
        Me.MainWindow.Dock = System.Windows.Forms.DockStyle.Left
        Me.MainWindow.Location = New System.Drawing.Point(0, 0)
        Me.MainWindow.Name = "MainWindow"
        Me.MainWindow.Size = New System.Drawing.Size(433, 447)
        Me.MainWindow.TabIndex = 0
        Me.MainWindow.TabStop = False
        '
        'Mr_Smith
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(683, 447)
        Me.Controls.Add(Me.Markers)
        Me.Controls.Add(Me.Splitter2)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.MouseMarkerFrame)
        Me.Controls.Add(Me.Condition)
        Me.Controls.Add(Me.MainWindow)
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Menu = Me.MainMenu1
        Me.Name = "Mr_Smith"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Mr.Smith ver3.3"
        Me.Condition.ResumeLayout(False)
        Me.MouseMarkerFrame.ResumeLayout(False)
        Me.Markers.ResumeLayout(False)
        Me.MarkerType.ResumeLayout(False)
        CType(Me.MainWindow, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
