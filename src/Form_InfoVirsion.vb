Public Class Form_InfoVirsion

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub Form_InfoVirsion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The labels are filled only here, so later changes to these Sys values do not show while
        ' the form stays open.
        VersionNo.Text = Sys.Version
        Date_Time.Text = Sys.Time_stamp
        Auther.Text = My.Application.Info.Copyright
    End Sub

    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs)

    End Sub

    Private Sub Label5_Click(sender As Object, e As EventArgs) Handles Label5.Click

    End Sub
End Class
