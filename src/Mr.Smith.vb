' Main window of a Smith chart program that lays out and scales the chart, maps mouse positions to
' reflection-coefficient points, keeps the marker list and marker-type box in step with the marker
' tables, enables menus from the shared Enable flags, and prints the chart and marker text over
' several pages. Redraws are coordinated through two shared flags: MaskRedraw blocks the
' paint-driven menu refresh, and MaskFrqLocusRedraw blocks chart redraws from marker-list
' selection changes. Chart geometry lives in Mr_Smith_common.Scale for the screen and PrintScale
' for paper. LastMarker, ActiveMarker and Active_frq are shared indices that several methods save,
' change and restore. The reset commands clear tables, show the SetCondition dialog, and then call
' InitChart only after Scrn.Init is True again.
Option Strict Off
Option Explicit On

Imports Mr_Smith_ver3.Mr_Smith_common
Imports Mr_Smith_ver3.Plot_Graph

Partial Public Class Mr_Smith
    Inherits Form

	Private Sub Mr_Smith_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        Dim NewPoint As Point


        ' Layout runs only after Scrn.Init is set. All_Clear and DefoultScreen clear that flag
        ' while their dialogs are open, so resizes during setup are ignored. The side panel keeps
        ' a fixed 200 pixels. For example, a 1000-pixel-wide form puts the splitter at X=800 and
        ' makes MainWindow 800 wide.
        If Scrn.Init Then
            MaskRedraw = True
            NewPoint.X = Me.Width - 200
            NewPoint.Y = Splitter1.Location.Y
			Splitter1.Location = NewPoint
			MainWindow.Width = Me.Width - 200
			' The scale must be recomputed from the new MainWindow width before the refresh.
			' MaskRedraw is cleared before Refresh so that the Paint handler runs its menu-enable
			' branch.
			SetScaleValue()
			MaskRedraw = False
			MainWindow.Refresh()
			' The screen and chart sizes are recorded only after the refresh, from the controls'
			' final sizes.
			Scrn.Width = Me.Width
            Scrn.Height = Me.Height
            Scrn.ChartWidth = MainWindow.Width
            Scrn.ChartHeight = MainWindow.Height
        End If

	End Sub
    Private Sub AspectScroll_Change()

    End Sub

	''' <summary>
	''' Fills the shared ParamRotate record: the caller's title and its length, the active marker
	''' number, and the text of the selected marker line and its length.
	''' </summary>
	Private Sub SetParamRotate(ByVal TTL As String)

		ParamRotate.Title = TTL
        ParamRotate.LenTitle = Len(TTL)
		ParamRotate.Marker = ActiveMarker
		ParamRotate.MarkerWord = MarkerList.Text
        ParamRotate.LenMarkerWord = Len(MarkerList.Text)

	End Sub

	''' <summary>
	''' Runs after a rotate operation: the window is repainted first, then the marker list is
	''' rebuilt from the marker tables.
	''' </summary>
	Private Sub RotateReturnProcess()


		MainWindow.Refresh()
		RenewalMarkerList()

    End Sub

    Private Sub ChgZoMsg()
        Beep()
    End Sub
    ''' <summary>
    ''' Draws the chart type held in Sys.ChartType and checks only the matching menu item. A value
    ''' other than chZ, chY or chI draws nothing and leaves the checks as they were.
    ''' </summary>
    Friend Sub DrawChart()
        Dim DrawChartPrg As New Draw_Chart

        Select Case Sys.ChartType
            Case chZ
                Z_chart.Checked = True
                Y_chart.Checked = False
                I_chart.Checked = False
                DrawChartPrg.DrawChartZ()
            Case chY
                Z_chart.Checked = False
                Y_chart.Checked = True
                I_chart.Checked = False
                DrawChartPrg.DrawChartY()
            Case chI
                Z_chart.Checked = False
                Y_chart.Checked = False
                I_chart.Checked = True
                DrawChartPrg.DrawChartI()


        End Select


    End Sub

    ''' <summary>
    ''' Sets each menu item's Enabled state from the shared Enable flags, with MaskRedraw held True
    ''' while doing so. The circle and rotate submenus are opened only when
    ''' Mr_Smith_Marker.ChkAllFrqMkrSetting reports true. Otherwise those two top-level menus are
    ''' disabled, their child items keep their previous state, and the options menu and cursor items
    ''' are still updated.
    ''' </summary>
    Private Sub EnableMainMenu()

        Dim Marker As New Mr_Smith_Marker

        MaskRedraw = True


        M_tool.Enabled = True
		HelpMenu.Enabled = True

		LoadMkrListFromFile.Enabled = Enable.File.Open
		SaveMkrForFile.Enabled = Enable.File.Save
		SaveMkrForFileAsNewName.Enabled = Enable.File.SaveAs
		PageSetup.Enabled = Enable.File.SetPage
		PrintPreview.Enabled = Enable.File.Preview
		HardCopy.Enabled = Enable.File.Print
		ImportMkr.Enabled = Enable.File.ImportMkr
		ImportCsr.Enabled = Enable.File.ImportCsr


		Pset_Z.Enabled = Enable.Marker.Impedance
		Pset_Y.Enabled = Enable.Marker.Addmitance
		Pset_S11.Enabled = Enable.Marker.Refrection
		EraseMarker.Enabled = Enable.Marker.EraseMkr
		Edit_Marker.Enabled = Enable.Marker.EditMkr
        If Marker.ChkAllFrqMkrSetting() Then
            M_Circle.Enabled = True
            M_option.Enabled = True
            M_Rotate.Enabled = True

            SerialElement.Enabled = Enable.Rotate.Serial
            PararelElement.Enabled = Enable.Rotate.Pararel
            ComplexElement.Enabled = Enable.Rotate.Complex
            Rotate_Line.Enabled = Enable.Rotate.Line


            CircleConstR.Enabled = Enable.Circle.ConstR
            CircleConstG.Enabled = Enable.Circle.ConstG
            CircleConstX.Enabled = Enable.Circle.ConstX
            CircleConstB.Enabled = Enable.Circle.ConstB
            ConjugatePoint.Enabled = Enable.Circle.Conjugate
            CircleConstSWR.Enabled = Enable.Circle.ConstSWR

            EraseCircleR.Enabled = Enable.Circle.EraseCsr.EraseR
            EraseCircleX.Enabled = Enable.Circle.EraseCsr.EraseX
            EraseCircleG.Enabled = Enable.Circle.EraseCsr.EraseG
            EraseCircleB.Enabled = Enable.Circle.EraseCsr.EraseB
            EraseConj.Enabled = Enable.Circle.EraseCsr.EraseConj
            EraseCircleSWR.Enabled = Enable.Circle.EraseCsr.EraseSWR

            DrawSWRCircle.Enabled = Enable.Chart.SWRcursor.Draw
            DrawQcursor.Enabled = Enable.Chart.Qcursor.Draw
            EraseSWRCircle.Enabled = Enable.Chart.SWRcursor.Ers
            EraseQcursor.Enabled = Enable.Chart.Qcursor.Ers
            EraseImportCsr.Enabled = Enable.Chart.ImpCursorErase
        Else
            M_Circle.Enabled = False
            M_Rotate.Enabled = False
            M_option.Enabled = True

            DrawSWRCircle.Enabled = Enable.Chart.SWRcursor.Draw
            DrawQcursor.Enabled = Enable.Chart.Qcursor.Draw
            EraseSWRCircle.Enabled = Enable.Chart.SWRcursor.Ers
            EraseQcursor.Enabled = Enable.Chart.Qcursor.Ers
            EraseImportCsr.Enabled = Enable.Chart.ImpCursorErase


        End If

        ' The chart-type check marks come from the Enable flags here. DrawChart sets them from
        ' Sys.ChartType instead.
        Z_chart.Checked = Enable.Chart.Zchart
        Y_chart.Checked = Enable.Chart.Ychart
        I_chart.Checked = Enable.Chart.Ichart


        MaskRedraw = False

    End Sub

    ''' <summary>
    ''' Asks the user to confirm deleting ActiveMarker, using the form's caption as the dialog
    ''' title. vbDefaultButton2 makes Cancel the default, so pressing Enter does not delete.
    ''' </summary>
    Private Function EraseMarkMsg() As MsgBoxResult

        Dim Msg As String
        Dim Style As MsgBoxStyle
        Dim Resp As MsgBoxResult
        Dim Title As String

        Beep()

		' Str puts a leading space before a positive number, so marker 3 shows as " 3" inside the
		' message.
		Msg = "マーカー " & Str(ActiveMarker) & " を削除します"
		Style = vbOKCancel + vbCritical + vbDefaultButton2
		Title = Text

		Resp = MsgBox(Msg, Style, Title)

		EraseMarkMsg = Resp

    End Function

    ''' <summary>
    ''' Resets the panel for the current conditions: the Zo text, the frequency list, the sweep
    ''' fields, and a cleared chart surface. Then it repaints with MaskRedraw False so the Paint
    ''' handler re-enables the menus.
    ''' </summary>
    Private Sub InitChart()

        Dim GM As New Mr_Smith_common
        Dim utl As New UTL1
        Dim ZoStr As String
        Dim ZoStrR, ZoStrP As String
        Dim ii As Integer

        ZoStr = ""
        ZoStrR = ""
        ZoStrP = ""


        MaskRedraw = True

        GM.dispZ(Mr_Smith_common.Zo, ZoStr, ZoStrR, ZoStrP)

        Zo.Text = ZoStrR & ZoStr & ZoStrP
        ' A Zo with a non-zero imaginary part disables the Q cursor item. ChangeCondition_Click
        ' enables it again only when Zo.Im is zero.
        If (Mr_Smith_common.Zo.Im <> 0.0#) Then
            DrawQcursor.Enabled = False
        End If

        frequency.Items.Clear()

        ' The list gets one entry per point, indices 0 to Sys.Point - 1, from the frequency table.
        ' Active_frq must fall in that range, or the Items lookup below throws.
        For ii = 0 To Sys.Point - 1

            frequency.Items.Add(utl.GMK(Mr_Smith_common.frequency(ii)))

        Next ii

        frequency.Text = frequency.Items(Active_frq)

        ' The start and stop fields are filled and editable only in sweep mode. Otherwise they are
        ' blanked and disabled.
        If Sys.FrqSweep = True Then
            StaFrq.Text = utl.GMK(Sys.StartFrq)
            StpFrq.Text = utl.GMK(Sys.StopFrq)
            StaFrq.Enabled = True
            StpFrq.Enabled = True
        Else
            StaFrq.Text = ""
            StpFrq.Text = ""
            StaFrq.Enabled = False
            StpFrq.Enabled = False
        End If


        ' The Graphics object is disposed at the end of the Using block. Only the SmithChart
        ' surface is cleared to white here.
        Using g As Graphics = SmithChart.CreateGraphics()
            g.Clear(System.Drawing.Color.White)
        End Using


        MaskRedraw = False
        MainWindow.Refresh()

    End Sub

    ''' <summary>
    ''' Builds one display line for the marker at index LastMarker from a complex value and a marker
    ''' type (mkZ, mkY, mkS, mkW or mkG), then adds or replaces that line and selects it. The Z, Y
    ''' and G types format through Mr_Smith_common.dispZ. The S and W types show a UTL1.GMK value
    ''' followed by an angle in degrees.
    ''' </summary>
    Friend Sub ListMarker(ByVal Re As Double, ByVal Im As Double, ByVal Tp As Integer)

        Dim GM As New Mr_Smith_common
        Dim utl As New UTL1
        Dim MkrInf As COMPLEX
        Dim MkrStrR As String
        Dim MkrStr As String
        Dim MkrStrP As String
        Dim MkrUnit As String
        Dim Disp As String

        MkrStrR = ""
        MkrStr = ""
        MkrStrP = ""
        MkrUnit = ""


        With MkrInf

            .Re = Re
            .Im = Im

        End With


        Select Case Tp

            Case mkZ
                GM.dispZ(MkrInf, MkrStrR, MkrStr, MkrStrP)
                MkrUnit = "Ω"

            Case mkY
                GM.dispZ(MkrInf, MkrStrR, MkrStr, MkrStrP)
                MkrUnit = "S"

            Case mkS

                MkrStr = utl.GMK(Re)
				' Str(Im) is cut to its first 8 characters. For example, -12.345678 gives
				' "-12.3456".
				MkrStrP = Strings.Left(Str(Im), 8)
				MkrStrR = "U ∠"
				MkrUnit = "deg"

            Case mkW

                MkrStr = utl.GMK(Re)
				MkrStrP = Strings.Left(Str(Im), 8)
                MkrStrR = "U ∠"
                MkrUnit = "deg"

            Case mkG

                GM.dispZ(MkrInf, MkrStrR, MkrStr, MkrStrP)
                MkrUnit = "U"


        End Select

        ' For LastMarker=2, the line starts with " 2: " because of Str's leading space for
        ' positive numbers, followed by the value parts and the unit.
        Disp = Str(LastMarker) & ": " & MkrStr & MkrStrR & MkrStrP & MkrUnit

        Markers.Visible = True
        MarkerList.Visible = True
        MarkerType.Visible = True

        ' A new line is added only when LastMarker is past the end of the list. Otherwise the
        ' existing line is replaced.
        If MarkerList.Items.Count <= LastMarker Then
            MarkerList.Items.Add(Disp)
        Else
            MarkerList.SelectedIndex = LastMarker
            MarkerList.Items(LastMarker) = Disp
        End If

        ' The line is selected in both cases. This raises MarkerList_SelectedIndexChanged, which
        ' sets ActiveMarker to LastMarker.
        MarkerList.SelectedIndex = LastMarker

    End Sub

	Private Sub ListUpPMarker()

		Dim ActiveFrqPoint As Integer
        Dim StartPoint As Integer
		Dim SaveLastMarker As Integer
		Dim SaveActiveMarker As Integer

		SaveLastMarker = LastMarker
		SaveActiveMarker = ActiveMarker

        For ActiveFrqPoint = 0 To 2

            For StartPoint = 0 To SaveLastMarker

                LastMarker = StartPoint
                ActiveMarker = StartPoint

                With Mkr(ActiveFrqPoint, StartPoint)
                End With
                With Mkr(ActiveFrqPoint, StartPoint)
                End With
                With Mkr(ActiveFrqPoint, StartPoint)
                End With

            Next StartPoint

        Next ActiveFrqPoint

        LastMarker = SaveLastMarker
        ActiveMarker = SaveActiveMarker

    End Sub
	''' <summary>
	''' Asks whether to add the mouse marker to the marker list. vbDefaultButton2 makes No the
	''' default answer.
	''' </summary>
	Private Function MouseMarkMsg() As MsgBoxResult

        Dim Msg As String
        Dim Style As MsgBoxStyle
        Dim Resp As MsgBoxResult
        Dim Title As String

        Beep()

		Msg = "マウスマーカをマーカリストに追加しますか"
		Style = vbYesNo + vbQuestion + vbDefaultButton2
		Title = "Mr.Smith"

		Resp = MsgBox(Msg, Style, Title)

		MouseMarkMsg = Resp

	End Function

    Private Sub Option1_Click()
        Dim Marker As New Mr_Smith_Marker
        Dim utl As New UTL1
        Dim dbRe, dbIm As Double

        Marker.LoadMarker(Active_frq, ActiveMarker, mkS, dbRe, dbIm)

        utl.GMK(dbRe)
        Strings.Left(Str(dbIm), 8)

        Mkr(Active_frq, ActiveMarker).Tp = mkS

    End Sub
    ''' <summary>
    ''' Converts a marker value to a pair of doubles the same way ListMarker builds its text:
    ''' through dispZ for the Z, Y and G types, and through UTL1.GMK and an 8-character Str cut for
    ''' S and W. CDbl then parses the resulting strings back into numbers.
    ''' </summary>
    Private Sub PrintMarker(ByVal Re As Double, ByVal Im As Double, ByVal Tp As Integer)

        Dim GM As New Mr_Smith_common
        Dim utl As New UTL1
        Dim MkrInf As COMPLEX
        Dim MkrStr As String
        Dim MkrStrP As String
        Dim MkrStrR As String
        Dim MkrRe As Double
        Dim MkrIm As Double

        MkrStr = ""
        MkrStrP = ""
        MkrStrR = ""

        With MkrInf
            .Re = Re
            .Im = Im
        End With

        Select Case Tp

            Case mkZ

                GM.dispZ(MkrInf, MkrStrR, MkrStr, MkrStrP)
                MkrRe = CDbl(MkrStr)
                MkrIm = CDbl(MkrStrP)

            Case mkY
                GM.dispZ(MkrInf, MkrStrR, MkrStr, MkrStrP)
                MkrRe = CDbl(MkrStr)
                MkrIm = CDbl(MkrStrP)

            Case mkS

                MkrRe = CDbl(utl.GMK(Re))
                MkrIm = CDbl(Strings.Left(Str(Im), 8))
                MkrStrR = "u ∠"

            Case mkW

                MkrRe = CDbl(utl.GMK(Re))
                MkrIm = CDbl(Strings.Left(Str(Im), 8))
                MkrStrR = "u ∠"

            Case mkG

                GM.dispZ(MkrInf, MkrStrR, MkrStr, MkrStrP)
                MkrRe = CDbl(MkrStr)
                MkrIm = CDbl(MkrStrP)

        End Select

    End Sub
    ''' <summary>
    ''' Shows the value under the mouse. The pixel is first mapped onto the reflection-coefficient
    ''' plane around (Scale.Xo, Scale.Yo).
    ''' </summary>
    Private Sub ReadOutMarker(ByVal MouseX As Integer, ByVal MouseY As Integer)

        Dim GM As New Mr_Smith_common
        Dim gamRe, gamIm As Double
        Dim ZIN As COMPLEX
        Dim ReOut, ImOut As Double
        Dim ReOutY, ImOutY As Double
        Dim ImpStr As String
        Dim RImpStr As String
        Dim PhsStr As String
        Dim Unit As String

		ImpStr = ""
        RImpStr = ""
        PhsStr = ""
        Unit = ""

        Dim MouseXd As Double = MouseX
        Dim MouseYd As Double = MouseY

		' Dividing by the radius puts the chart's outer circle at magnitude 1. With Xo=400, Yo=300
		' and radius=270, the mouse at (535, 300) gives gamRe=0.5 and gamIm=0.
		gamRe = (MouseXd - Mr_Smith_common.Scale.Xo) / Mr_Smith_common.Scale.radius
        ' The sign is flipped because screen Y grows downward, while the imaginary axis grows
        ' upward.
        gamIm = -(MouseYd - Mr_Smith_common.Scale.Yo) / Mr_Smith_common.Scale.radius

        GM.GammatoZ(gamRe, gamIm, ReOut, ImOut)

        Select Case Sys.ChartType

            Case chZ, chI

                ZIN.Re = ReOut
                ZIN.Im = ImOut
                Unit = "Ω"

            Case chY

                GM.YtoZ(ReOut, ImOut, ReOutY, ImOutY)

                ZIN.Re = ReOutY
                ZIN.Im = ImOutY
                Unit = "S"

        End Select


        GM.dispZ(ZIN, ImpStr, RImpStr, PhsStr)

        MouseMarker.Text = RImpStr & " " & ImpStr & PhsStr & Unit

    End Sub

    ''' <summary>
    ''' Uses the same pixel-to-gamma mapping as ReadOutMarker. It plots the point on SmithChart,
    ''' loads MkrSetSts as a mouse command, and runs MarkerSetting. If the setting did not finish,
    ''' the point is plotted again with the second plotGM value.
    ''' </summary>
    Private Sub ReadOutMkrSave(ByVal MouseX As Integer, ByVal MouseY As Integer)

        Dim SmithPlot As Plot_Graph = Smith_Chart
        Dim gamRe, gamIm As Double

        gamIm = MouseY
        gamRe = MouseX

		gamRe = (gamRe - Mr_Smith_common.Scale.Xo) / Mr_Smith_common.Scale.radius
        gamIm = -(gamIm - Mr_Smith_common.Scale.Yo) / Mr_Smith_common.Scale.radius

        SmithPlot.plotGM(SmithChart, gamRe, gamIm, 7)

        MkrSetSts.MousePoint.Re = gamRe
        MkrSetSts.MousePoint.Im = gamIm
        MkrSetSts.MarkerType = Sys.ChartType
        MkrSetSts.Command = opMouse

		MarkerSetting()

		If MkrSetSts.EndStatus = False Then
			SmithPlot.plotGM(SmithChart, gamRe, gamIm, 15)

		End If

	End Sub

	''' <summary>
	''' Opens the SetMarker dialog only when Mr_Smith_Marker.CheckMarkIndex reports true. Otherwise
	''' EndStatus is forced False, so callers such as ReadOutMkrSave treat the setting as not
	''' finished.
	''' </summary>
	Friend Sub MarkerSetting()

        Dim SetMarkerWindow As New SetMarker
        Dim Marker As New Mr_Smith_Marker
        Dim Chart As New Draw_Chart
        Dim GM As New Mr_Smith_common


		MaskRedraw = True
        If Marker.CheckMarkIndex() Then
            SetMarkerWindow.ShowDialog()

            MainWindow.Cursor = Cursors.WaitCursor
            ' The main window is redrawn after the dialog whether or not the setting ended. The
            ' wait cursor is shown during the redraw, and the crosshair is put back afterwards.
            Chart.RedrawMainWindow()
            MainWindow.Cursor = Cursors.Cross

            ' Only a finished setting resets FirstClick, rebuilds the list and re-derives the menu
            ' states. InitMainMenuEnable must run before EnableMainMenu, because EnableMainMenu
            ' only copies the flags that call prepares.
            If MkrSetSts.EndStatus Then
                MkrSetSts.FirstClick = True
                RenewalMarkerList()
                GM.InitMainMenuEnable()
                EnableMainMenu()
            End If
        Else
            MkrSetSts.EndStatus = False
        End If

    End Sub

	Friend Sub RenewalMarkerList()

		Dim GM As New Mr_Smith_common
		Dim i As Integer
		Dim lastMakerBuffer As Integer
		Dim activeMarkerBuffer As Integer

		lastMakerBuffer = LastMarker
		activeMarkerBuffer = ActiveMarker
        ' MaskFrqLocusRedraw is held True while the list is rebuilt. Clearing the list and setting
        ' SelectedIndex raise SelectedIndexChanged, and that handler must not redraw the chart for
        ' each change. Clearing sets ActiveMarker to -1, so the active marker is kept aside.
        MaskFrqLocusRedraw = True

        If MkrSetSts.Clear = False Then

            Markers.Visible = True
            MarkerType.Visible = True

            MarkerList.Items.Clear()

            Markers.Visible = True
            MarkerList.Visible = True
            MarkerType.Visible = True

			For i = 0 To lastMakerBuffer
				MarkerList.Items.Add(GM.GenMkrDisplayText(i))
			Next i

            ' Restoring the saved index raises SelectedIndexChanged, which sets ActiveMarker back.
            ' SetMkrTypeGroupBox is also called directly, so the type box matches even when the
            ' handler had nothing new to do.
            MarkerList.SelectedIndex = activeMarkerBuffer
			SetMkrTypeGroupBox()
		Else
			Markers.Visible = False
			MarkerType.Visible = False

			MarkerList.Items.Clear()
		End If

        MaskFrqLocusRedraw = False

	End Sub

	''' <summary>
	''' Sets the marker-type box from the active marker at the active frequency. LoadMarker with
	''' opNop returns the stored record. Both option checkboxes are cleared and disabled first, so
	''' no state from the previous marker remains.
	''' </summary>
	Friend Sub SetMkrTypeGroupBox()

		Dim ZMkrData As Marker
		Dim Marker As New Mr_Smith_Marker
		Dim BufferRe As Double
		Dim BufferIm As Double
		Dim Mkr_No As Integer
		Dim Frq_No As Integer

		Mkr_No = ActiveMarker
        Frq_No = Active_frq

		SelectNormarize.Checked = False
		SelectNormarize.Enabled = False
		SelectReIm.Checked = False
		SelectReIm.Enabled = False

        ZMkrData = Marker.LoadMarker(Frq_No, Mkr_No, opNop, BufferRe, BufferIm)

		' A record with Check False disables the whole type box.
		If ZMkrData.Check = True Then

			MarkerType.Enabled = True

			' Normalisation can be chosen only for Z and Y markers, and it follows the stored Norm
			' flag. The Re/Im option is enabled for mkS and mkG, and it is checked only for mkG.
			Select Case ZMkrData.Tp
				Case mkZ
					SelectZmarker.Checked = True
					SelectNormarize.Enabled = True
                    If ZMkrData.Norm = True Then
                        SelectNormarize.Checked = True
                    End If
                Case mkY
                    SelectYmarker.Checked = True

                    SelectNormarize.Enabled = True
                    If ZMkrData.Norm = True Then
                        SelectNormarize.Checked = True
                    End If
                Case mkS
                    SelectGmarker.Checked = True
                    SelectReIm.Enabled = True


                    SelectReIm.Checked = False

                Case mkW
                    SelectSmarker.Enabled = True
                    SelectSmarker.Checked = True

                Case mkG
                    SelectGmarker.Checked = True
                    SelectReIm.Enabled = True
                    SelectReIm.Checked = True
			End Select
		Else
			MarkerType.Enabled = False

		End If

    End Sub
    ''' <summary>
    ''' Centres the chart in MainWindow. The radius is 90% of half the shorter side. For an 800x600
    ''' window this gives Xo=400, Yo=300 and radius=0.9*300=270.
    ''' </summary>
    Private Sub SetScaleValue()


        Mr_Smith_common.Scale.Xo = MainWindow.Width / 2

        Mr_Smith_common.Scale.Yo = MainWindow.Height / 2


        If MainWindow.Height <= MainWindow.Width Then
            Mr_Smith_common.Scale.radius = MainWindow.Height / 2 * 0.9
        Else
            Mr_Smith_common.Scale.radius = MainWindow.Width / 2 * 0.9
        End If

    End Sub

    ''' <summary>
    ''' Sets PrintScale from the printable area. The shorter side decides the radius, and the centre
    ''' is placed one half-side below the area's top plus 20 units. For X=50, Y=60, W=700, H=900,
    ''' this gives Xo=400, radius=315 and Yo=350+60+20=430.
    ''' </summary>
    Private Sub SetPrintScaleValue(ByVal PrintAria As Rectangle)

        Dim PrintWidth As Double
        Dim WIDTHY As Double


        PrintWidth = PrintAria.Width
        WIDTHY = PrintAria.Height

        PrintScale.Xo = PrintWidth / 2 + PrintAria.X


        If WIDTHY <= PrintWidth Then
            PrintScale.radius = WIDTHY / 2 * 0.9
            PrintScale.Yo = WIDTHY / 2 + PrintAria.Y + 20
        Else
            PrintScale.radius = PrintWidth / 2 * 0.9
            PrintScale.Yo = PrintWidth / 2 + PrintAria.Y + 20
        End If


    End Sub

    ''' <summary>
    ''' Runs once, because the timer disables itself. InitChart then runs with MaskRedraw cleared,
    ''' so its closing refresh re-enables the menus.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False

        MaskRedraw = False

        Call InitChart()

    End Sub

    Private Sub ZoImag_TextChanged(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' A change of frequency (Sys.FrqChanged) resets the window: it restores the Q cursor rule for
    ''' Zo, hides the marker panels, marks the title as new, and reinitialises the chart. Any other
    ''' change only redraws the chart.
    ''' </summary>
    Private Sub ChangeCondition_Click(sender As Object, e As EventArgs) Handles ChangeCondition.Click


        Dim SetCondition As New SetCondition
        Dim DrawChartPrg As New Draw_Chart


        MaskRedraw = True

        SetCondition.ShowDialog()

        If Sys.FrqChanged = True Then

            If Mr_Smith_common.Zo.Im = 0.0# Then
                DrawQcursor.Enabled = True
            Else
                DrawQcursor.Enabled = False
            End If

            Text = Sys.Title & " [新規]"
            Markers.Visible = False
            MarkerType.Visible = False
            Scrn.Init = True
            MaskRedraw = False
            InitChart()
        Else
            MainWindow.Cursor = Cursors.WaitCursor
            DrawChartPrg.RedrawMainWindow()
            MainWindow.Cursor = Cursors.Cross
        End If

    End Sub

    ''' <summary>
    ''' Switches the active frequency to the selected entry, redraws, and then rebuilds the marker
    ''' list for that frequency.
    ''' </summary>
    Private Sub frequency_SelectedIndexChanged(sender As Object, e As EventArgs) Handles frequency.SelectedIndexChanged

        Dim DrawChartPrg As New Draw_Chart

        Active_frq = frequency.SelectedIndex

        MainWindow.Cursor = Cursors.WaitCursor
        DrawChartPrg.RedrawMainWindow()
        MainWindow.Cursor = Cursors.Cross

        RenewalMarkerList()


    End Sub

    ''' <summary>
    ''' When MaskRedraw is clear, the paint sets it, refreshes the menu flags, and starts Timer2.
    ''' Setting the mask first keeps repaints from repeating this until some code clears MaskRedraw
    ''' again.
    ''' </summary>
    Private Sub MainWindow_Paint(sender As Object, e As PaintEventArgs) Handles MainWindow.Paint

        Dim GM As New Mr_Smith_common
        If MaskRedraw = False Then
            MaskRedraw = True
            GM.InitMainMenuEnable()
            Timer2.Enabled = True
        End If

    End Sub

    Private Sub MouseMarker_Click(sender As Object, e As EventArgs) Handles MouseMarker.Click

    End Sub

    ''' <summary>
    ''' Every size or style change sets MaskRedraw, so the paints they cause skip the menu refresh.
    ''' Mr_Smith_Resize clears the flag again after its layout.
    ''' </summary>
    Private Sub MainWindow_Resize(sender As Object, e As EventArgs) Handles MainWindow.Resize
        MaskRedraw = True
    End Sub

    Private Sub MainWindow_SizeChanged(sender As Object, e As EventArgs) Handles MainWindow.SizeChanged
        MaskRedraw = True
    End Sub

    Private Sub MainWindow_StyleChanged(sender As Object, e As EventArgs) Handles MainWindow.StyleChanged
        MaskRedraw = True
    End Sub

    Private Sub Mr_Smith_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        MaskRedraw = True
    End Sub

    Private Sub Mr_Smith_StyleChanged(sender As Object, e As EventArgs) Handles Me.StyleChanged
        MaskRedraw = True
    End Sub

    ''' <summary>
    ''' Clearing the list reports an index of -1, and that value is copied into ActiveMarker here.
    ''' This is why RenewalMarkerList saves the active marker before clearing.
    ''' </summary>
    Private Sub MarkerList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles MarkerList.SelectedIndexChanged

        Dim Chart As New Draw_Chart

        ActiveMarker = MarkerList.SelectedIndex
        SetMkrTypeGroupBox()

        ' The chart is redrawn on selection only in sweep mode, and not while RenewalMarkerList
        ' holds MaskFrqLocusRedraw.
        If MaskFrqLocusRedraw = False Then
            If Sys.FrqSweep Then
                MainWindow.Cursor = Cursors.WaitCursor
                Chart.RedrawMainWindow()
                MainWindow.Cursor = Cursors.Cross
            End If
        End If
    End Sub

    ''' <summary>
    ''' After SaveCheck allows it, the marker table is emptied first, then the conditions are asked
    ''' for again and the circle table is reset. JobName becomes "new", and the chart is initialised
    ''' with Scrn.Init back on.
    ''' </summary>
    Private Sub All_Clear_Click(sender As Object, e As EventArgs) Handles All_Clear.Click

        Dim SetConditionWindow As New SetCondition
        Dim GM As New Mr_Smith_common
        Dim Marker As New Mr_Smith_Marker

        If SaveCheck("クリア") Then

            Marker.ClearMarkerTable()

            Scrn.Init = False
            SetConditionWindow.ShowDialog()

			GM.CircleTableInitialise()

            JobName = "new"
            Text = Sys.Title & " [新規]"

            Markers.Visible = False
            MarkerType.Visible = False

            Scrn.Init = True
            MaskRedraw = False
            InitChart()
        End If

    End Sub

    ''' <summary>
    ''' Prints one page per call. PrintPageCount counts the text lines used so far: 0 selects the
    ''' first-page layout, and the page goes on while LastMarker is still at or above the count.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(sender As Object, e As Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        Dim Chart As New Print_Chart
        Dim PrintAriaPosition As Rectangle
        Dim PrintStartPointXd As Double
        Dim PrintStartPointYd As Double
        Dim PrintStartPointX As Single
        Dim PrintStartPointY As Single
        Dim PrintString As String
        Dim titleMargin As Integer
        Dim Title As String

        Title = JobName

        On Error GoTo PrintError

        If PrintPageCount = 0 Then

            PrintAriaPosition = e.MarginBounds
            PrintStartPointXd = PrintAriaPosition.X
            PrintStartPointYd = PrintAriaPosition.Y
            e.Graphics.DrawString(Title, New Font("ＭＳ ゴシック", 12, FontStyle.Regular), _
               New SolidBrush(Color.Black), PrintStartPointXd, PrintStartPointYd)

            SetPrintScaleValue(PrintAriaPosition)

            PrintStartPointX = PrintAriaPosition.X
            ' The marker text starts below a square of the area's width. With MarginBounds X=100,
            ' Y=100, W=650, H=900, it starts at Y=750. Since 900-750=150 is more than 40, 150/20
            ' text lines are allowed.
            PrintStartPointY = PrintAriaPosition.Width + PrintAriaPosition.Y

            If e.MarginBounds.Height - PrintStartPointY > 40 Then
                PrintLineCount = (e.MarginBounds.Height - PrintStartPointY) / 20
            Else
                PrintLineCount = 0
            End If

            PrintString = Chart.GenActMarkerString()

            Chart.PrintMainWindow(e)

            e.Graphics.DrawString(PrintString, New Font("ＭＳ ゴシック", 12, FontStyle.Regular), _
               New SolidBrush(Color.Black), PrintStartPointX, PrintStartPointY)

            ' The extra 1 accounts for the first page, which also carries the chart.
            PrintPageCount = PrintPageCount + PrintLineCount + 1

        ElseIf PrintPageCount > 0 Then

            PrintStartPointXd = e.MarginBounds.X
            PrintStartPointYd = e.MarginBounds.Y


            PrintAriaPosition = e.MarginBounds
            PrintStartPointXd = PrintAriaPosition.X
            PrintStartPointYd = PrintAriaPosition.Y
            e.Graphics.DrawString(Title, New Font("ＭＳ ゴシック", 12, FontStyle.Regular), _
               New SolidBrush(Color.Black), PrintStartPointXd, PrintStartPointYd)


            ' Later pages have no chart. The text starts 30 units below the margin top, and the
            ' lines are counted from there to the area height.
            titleMargin = 30
            PrintStartPointX = e.MarginBounds.X
            PrintStartPointY = e.MarginBounds.Y + titleMargin
            PrintLineCount = (e.MarginBounds.Height - PrintStartPointY) / 20

            PrintString = Chart.GenActMarkerString()

            e.Graphics.DrawString(PrintString, _
                 New Font("ＭＳ ゴシック", 12, FontStyle.Regular), _
                 New SolidBrush(Color.Black), PrintStartPointX, PrintStartPointY)

            PrintPageCount = PrintPageCount + PrintLineCount

        End If

        If LastMarker >= PrintPageCount Then
            e.HasMorePages = True
        Else
            ' The count is reset at the end so that the next print or preview starts again with
            ' the first-page branch.
            PrintPageCount = 0
            e.HasMorePages = False
        End If

        Exit Sub

' A printing error shows the printer message through PerrMsg, and the page handler returns.
PrintError:
        Call PerrMsg("プリンタエラー")
        On Error GoTo 0

    End Sub

    Private Sub PrintPreview_Click(sender As Object, e As EventArgs) Handles PrintPreview.Click

        On Error GoTo PreviewError

        ' Mono's preview leaves its preview controller on the document, and Print would only
        ' preview again, so the document's own controller is put back afterwards.
        Dim Controller As Printing.PrintController = PrintDocument1.PrintController
        PrintPreviewDialog1.Document = PrintDocument1
        PrintPreviewDialog1.ShowDialog()
        PrintDocument1.PrintController = Controller

        Exit Sub

PreviewError:
        Call PerrMsg("プリンタエラー")
        On Error GoTo 0

    End Sub

    ''' <summary>
    ''' Runs SaveCheckMain with the caller's title, then beeps and shows a critical message asking
    ''' the user to check the printer settings. The MsgBox result is converted to Boolean under
    ''' Option Strict Off, and callers in this class ignore it.
    ''' </summary>
    Private Function PerrMsg(ByVal Title As String) As Boolean

        Dim Msg As String = "プリンタの設定を確認して下さい"
        Dim RESULT As Boolean

        RESULT = SaveCheckMain(Title, Msg)

        Beep()

        RESULT = MsgBox(Msg, MsgBoxStyle.Critical, Title)

        Return RESULT

	End Function

    Private Sub PageSetup_Click(sender As Object, e As EventArgs) Handles PageSetup.Click

        On Error GoTo SetupError

        ' The page settings are attached to PrintDocument1, so later previews and prints use them.
        PageSetupDialog1.Document = PrintDocument1
        PageSetupDialog1.ShowDialog()

        Exit Sub

SetupError:
        Call PerrMsg("プリンタエラー")
        On Error GoTo 0

    End Sub

	''' <summary>
	''' Puts the shared colour fields back to their fixed default values. DefoultScreen calls it
	''' before resetting the other parameters.
	''' </summary>
	Private Sub DefoultClor()

        color0 = Color.Black
        color1 = Color.DarkBlue
        color2 = Color.DarkGreen
        color3 = Color.DarkCyan
        color4 = Color.DarkRed
        color5 = Color.DarkMagenta
        color6 = Color.Yellow
        color7 = Color.LightGray
        color8 = Color.Gray
        color9 = Color.Blue
        color10 = Color.Green
        color11 = Color.Cyan
        color12 = Color.Red
        color13 = Color.Magenta
        color14 = Color.Yellow
        color15 = Color.White
        color16 = Color.Black

        color21 = Color.Green
        color22 = Color.DarkRed
        color31 = Color.DarkKhaki
        color32 = Color.DarkKhaki
        color41 = Color.DarkBlue
        color42 = Color.DarkBlue
        color43 = Color.DarkBlue
        color51 = Color.Black
        color52 = Color.Gray

    End Sub

    ''' <summary>
    ''' After SaveCheck allows it, this restores the default colours and parameters, empties the
    ''' marker table, asks for conditions, and resets the circle table. Scrn.Init stays False and
    ''' MaskRedraw stays True until just before InitChart, so no resize layout or paint-driven menu
    ''' refresh runs in between.
    ''' </summary>
    Private Sub DefoultScreen_Click(sender As Object, e As EventArgs) Handles DefoultScreen.Click


        Dim GM As New Mr_Smith_common
        Dim Marker As New Mr_Smith_Marker
        Dim SetConditionWindow As New SetCondition

        If SaveCheck("デフォルト設定に戻す") Then

            DefoultClor()

            Scrn.Init = False
            MaskRedraw = True

            Marker.ClearMarkerTable()

            GM.SetDefaultParametars()
            SetScaleparameter()

            SetConditionWindow.ShowDialog()

            GM.CircleTableInitialise()

            Text = Sys.Title & " [新規]"
            Markers.Visible = False
            MarkerType.Visible = False

            Scrn.Init = True
            MaskRedraw = False
            InitChart()
        End If

    End Sub

End Class
