''' <summary>
''' Modal wait that Form1.Ninsyou3 shows before each keyword while the licence code fails. Timer1
''' closes it after its interval of 10 seconds.
''' </summary>
Public Class FormLicenseSleep

    Private Sub FormLicenseSleep_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Timer1.Enabled = True
    End Sub

    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        Try
            Me.Timer1.Enabled = False
            Me.Close()
        Catch ex As Exception
            DebugUtil.CatchException(ex)
        End Try
    End Sub
End Class
