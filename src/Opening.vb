''' <summary>
''' Splash form that shows the version and timestamp from Mr_Smith_common.Sys, then, on the first
''' tick of a five-second timer, sets a shared ending flag and closes itself.
''' </summary>
Public Class Opening
    Private Sub Opening_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        VersionNo.Text = Mr_Smith_common.Sys.Version
        Date_Time.Text = Mr_Smith_common.Sys.Time_stamp


        Me.Cursor = Cursors.AppStarting
        ' The interval is in milliseconds, so 5000 means five seconds.
        OpeningWait.Interval = 5000
        OpeningWait.Enabled = True
    End Sub

    Private Sub OpeningWait_Tick(sender As Object, e As EventArgs) Handles OpeningWait.Tick
        ' Set before Close, so the flag is already true when the form goes away.
        Mr_Smith_common.Opening_Window_Ending_Flag = True

        Me.Cursor = Cursors.Default 'マウスカーソルを戻す
        OpeningWait.Enabled = False
        Me.Close()
        Me.Dispose()

    End Sub

    Private Sub Label4_Click(sender As Object, e As EventArgs) Handles Label4.Click

    End Sub
End Class
