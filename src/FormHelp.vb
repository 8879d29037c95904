''' <summary>
''' Help dialog opened from the main window's ヘルプ button: the text says what the program does and
''' which files it reads and writes; 閉じる closes it.
''' </summary>
Public Class FormHelp

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Try
            Me.Close()
        Catch ex As Exception
            DebugUtil.CatchException(ex)
        End Try
    End Sub
End Class
