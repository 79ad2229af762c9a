Imports System.Collections.Generic
Imports System.Diagnostics
Imports System.IO
Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program once through its own Main, on a UI thread of its own, in an empty folder,
''' and runs each test step on that thread. Dialogs that the steps open are answered in order by
''' the answers queued with Answer; every message box text is kept in Messages.
''' </summary>
Friend Module Ui
    Friend ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "mrsmith-tests-" & Process.GetCurrentProcess().Id)
    Friend ReadOnly Messages As New List(Of String)
    Private ReadOnly Answers As New Queue(Of Action(Of Form))
    Private ReadOnly Answered As New HashSet(Of Form)
    Private MainForm As Mr_Smith
    Private Failure As String
    Private UiThread As Thread
    Private Ticker As Windows.Forms.Timer

    ''' <summary>The main form, after the splash and the condition dialog of the start.</summary>
    Friend ReadOnly Property Main As Mr_Smith
        Get
            SyncLock Answers
                If MainForm Is Nothing Then Start()
            End SyncLock
            Return MainForm
        End Get
    End Property

    Private Sub Start()
        Dim shown As New ManualResetEvent(False)
        Directory.CreateDirectory(Folder)
        Directory.SetCurrentDirectory(Folder)
        Answer(Of SetCondition)(Sub(d) d.OK_button.PerformClick())
        UiThread = New Thread(
            Sub()
                Ticker = New Windows.Forms.Timer With {.Interval = 50}
                AddHandler Ticker.Tick,
                    Sub()
                        If MainForm Is Nothing Then
                            For Each f As Form In Application.OpenForms
                                If TypeOf f Is Mr_Smith AndAlso f.Visible Then MainForm = f : shown.Set()
                            Next
                        End If
                        AnswerDialog()
                    End Sub
                Ticker.Start()
                Global.Mr_Smith_ver3.My.MyApplication.Main(New String() {})
            End Sub)
        UiThread.SetApartmentState(ApartmentState.STA)
        UiThread.IsBackground = True
        UiThread.Start()
        If Not shown.WaitOne(60000) Then Throw New TimeoutException("the main window did not show")
        Pump(500)
    End Sub

    ''' <summary>
    ''' Ends the started program before the test host shuts down: on its UI thread the forms are
    ''' closed and disposed and the message loop ends, and the UI thread is waited for. The main
    ''' form is only disposed, because closing it runs the program's exit path, whose End would
    ''' end the host.
    ''' </summary>
    Friend Sub Quit()
        If MainForm Is Nothing Then Exit Sub
        MainForm.Invoke(New Action(
            Sub()
                Ticker.Dispose()
                For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                    If f IsNot MainForm Then f.Close()
                    f.Dispose()
                Next
                Application.ExitThread()
            End Sub))
        If Not UiThread.Join(30000) Then Throw New TimeoutException("the program did not end")
    End Sub

    ''' <summary>Lets the UI thread handle its timers and paints for the given time.</summary>
    Friend Sub Pump(ms As Integer)
        Dim until As Date = Now.AddMilliseconds(ms)
        Run(Sub()
                Do
                    Application.DoEvents()
                    Thread.Sleep(10)
                Loop While Now < until
            End Sub)
    End Sub

    Private LastSeen As Form, SeenAt As Date

    ''' <summary>Answers the newest open dialog with the next queued answer.</summary>
    Private Sub AnswerDialog()
        Dim dialog As Form = Nothing
        ' Common dialogs show the same form again, so a form counts as answered only while shown.
        Answered.RemoveWhere(Function(f) Not f.Visible OrElse f.IsDisposed)
        For Each f As Form In Application.OpenForms
            If f IsNot MainForm AndAlso f.Visible AndAlso Not f.IsDisposed AndAlso Not Answered.Contains(f) Then dialog = f
        Next
        If dialog Is Nothing OrElse TypeOf dialog Is Opening Then Exit Sub
        If TypeOf dialog Is ThreadExceptionDialog Then
            ' An exception that no handler caught: the step fails with its text.
            Failure = "unhandled exception:"
            For Each c As Control In dialog.Controls
                Failure &= " " & c.Text
            Next
            Answered.Add(dialog)
            dialog.DialogResult = DialogResult.Abort
            Exit Sub
        End If
        If dialog.GetType().Name = "MessageBoxForm" Then
            Dim text As FieldInfo = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            Messages.Add(CStr(text.GetValue(dialog)))
        End If
        If Answers.Count = 0 Then
            ' A dialog nobody answers is cancelled after ten seconds, so a test fails instead of hanging.
            If dialog IsNot LastSeen Then LastSeen = dialog : SeenAt = Now
            If (Now - SeenAt).TotalSeconds < 10 Then Exit Sub
            Failure = "unanswered dialog " & dialog.GetType().Name & " " & dialog.Text
            Answered.Add(dialog)
            dialog.DialogResult = DialogResult.Cancel
            Exit Sub
        End If
        Answered.Add(dialog)
        ' Posted rather than run here, so the timer can tick again and answer the dialogs it opens.
        Dim act As Action(Of Form) = Answers.Dequeue()
        dialog.BeginInvoke(New Action(Sub()
                                          Try
                                              act(dialog)
                                          Catch ex As Exception
                                              ' A failed answer fails the step and ends its dialog.
                                              Failure = ex.Message
                                              If dialog.Visible Then dialog.DialogResult = DialogResult.Cancel
                                          End Try
                                      End Sub))
    End Sub

    ''' <summary>Queues the answer to the next dialog, which must be a T.</summary>
    Friend Sub Answer(Of T As Form)(act As Action(Of T))
        Answers.Enqueue(Sub(f)
                            If TypeOf f IsNot T Then
                                Failure = "expected " & GetType(T).Name & ", got " & f.GetType().Name & " " & f.Text
                                f.DialogResult = DialogResult.Cancel
                            Else
                                act(DirectCast(f, T))
                            End If
                        End Sub)
    End Sub

    ''' <summary>Queues the answer to the next message box.</summary>
    Friend Sub Answer(result As DialogResult)
        Answers.Enqueue(Sub(f) f.DialogResult = result)
    End Sub

    ''' <summary>Runs a step on the UI thread; every queued answer must be used by its end.</summary>
    Friend Sub Run(act As Action)
        MainForm.Invoke(act)
        MainForm.Invoke(New Action(AddressOf Application.DoEvents))
        Dim left As Integer = Answers.Count
        Answers.Clear()
        Answered.Clear()
        If Failure IsNot Nothing Then
            Dim f As String = Failure
            Failure = Nothing
            Throw New Xunit.Sdk.XunitException(f)
        End If
        If left > 0 Then Throw New Xunit.Sdk.XunitException(left & " dialog answer(s) not used")
        If Not MainForm.Enabled Then Throw New Xunit.Sdk.XunitException("a dialog left the main window disabled")
    End Sub

    ''' <summary>Raises a protected On... event method of a control, as Windows does.</summary>
    Friend Sub Raise(c As Control, name As String, e As EventArgs)
        c.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {e})
    End Sub

    ''' <summary>Types text into a box and leaves it, as a user does.</summary>
    Friend Sub Enter(box As TextBox, text As String)
        box.Text = text
        Raise(box, "OnLeave", EventArgs.Empty)
    End Sub

    ''' <summary>Answers a file dialog by typing the full path as File name and pressing Open or Save.</summary>
    Friend Sub AnswerFile(path As String)
        Answer(Of Form)(Sub(d)
                            Dim name As ComboBox = Nothing
                            For Each c As Control In d.Controls
                                If c.GetType() Is GetType(ComboBox) Then name = DirectCast(c, ComboBox)
                            Next
                            name.Text = path
                            ' An open dialog has Open and a save dialog Save, never both.
                            Press(d, "Open")
                            Press(d, "Save")
                        End Sub)
    End Sub

    ''' <summary>Answers a colour dialog by clicking the base colour square of that colour and OK.</summary>
    Friend Sub AnswerColor(color As Drawing.Color)
        Answer(Of Form)(Sub(d)
                            For Each c As Control In d.Controls
                                If c.GetType().Name = "BaseColorControl" Then
                                    For Each square As Control In c.Controls
                                        Dim p As PropertyInfo = square.GetType().GetProperty("InternalColor", BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance)
                                        If p IsNot Nothing AndAlso CType(p.GetValue(square), Drawing.Color).ToArgb() = color.ToArgb() Then
                                            Raise(square, "OnClick", EventArgs.Empty)
                                            Exit For
                                        End If
                                    Next
                                End If
                            Next
                            Press(d, "OK")
                        End Sub)
    End Sub

    ''' <summary>Presses the button of a dialog that has that text.</summary>
    Friend Sub Press(d As Form, text As String)
        For Each c As Control In d.Controls
            If c.Text = text Then DirectCast(c, Button).PerformClick()
        Next
    End Sub

    ''' <summary>File > New with the given conditions: one frequency, or a sweep of points.</summary>
    Friend Sub NewJob(Optional points As Integer = 1, Optional zoIm As String = "0")
        Dim m As Mr_Smith = Main
        If Not MkrSave Then Answer(DialogResult.No)
        Answer(Of SetCondition)(
            Sub(d)
                d.FrqSweepMode.Checked = points > 1
                If points > 1 Then
                    Enter(d.StaFrq, "500M") : Enter(d.StpFrq, "1.5G") : Enter(d.PointFrq, CStr(points))
                Else
                    Enter(d.CtrFrq, "1G")
                End If
                Enter(d.ZoReal, "50") : Enter(d.ZoImag, zoIm) : Enter(d.Ep, "1")
                d.OK_button.PerformClick()
            End Sub)
        Run(Sub() m.All_Clear.PerformClick())
        Pump(200)
    End Sub

    ''' <summary>Marker > Impedance, Admittance or Reflection coefficient with the typed values.</summary>
    Friend Sub AddMarker(re As String, im As String, Optional menu As MenuItem = Nothing)
        Dim m As Mr_Smith = Main
        Answer(Of SetMarker)(Sub(d)
                                 d.ZRe.Text = re : d.ZIm.Text = im
                                 If Sys.FrqSweep Then d.SET_Button.PerformClick()
                                 d.OK_button.PerformClick()
                             End Sub)
        Run(Sub() If menu Is Nothing Then m.Pset_Z.PerformClick() Else menu.PerformClick())
    End Sub

    ''' <summary>The impedance that marker n holds at frequency point f.</summary>
    Friend Function Z(n As Integer, Optional f As Integer = 0) As COMPLEX
        Dim mk As New Mr_Smith_Marker
        mk.LoadMarker(f, n, 0, Z.Re, Z.Im)
    End Function
End Module

''' <summary>Every test runs in this collection, whose end ends the program that the tests started.</summary>
<CollectionDefinition("Ui")>
Public Class UiCollection
    Implements ICollectionFixture(Of UiProgram)
End Class

Public Class UiProgram
    Implements IDisposable
    Public Sub Dispose() Implements IDisposable.Dispose
        Ui.Quit()
    End Sub
End Class
