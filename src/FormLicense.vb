''' <summary>
''' Licence dialog that Form1.Ninsyou2 shows while the stored code fails: Load shows the stored code
''' and birthday, OK stores and saves them, キャンセル only closes.
''' </summary>
Public Class FormLicense

    Private Sub FormLicense_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            Me.TextBox1.Text = My.Settings.Code
            Me.NumericUpDown1.Value = My.Settings.birthdayYear
            Me.NumericUpDown2.Value = My.Settings.birthdayMonth
            Me.NumericUpDown3.Value = My.Settings.birthdayDay
        Catch ex As Exception
            DebugUtil.CatchException(ex)
        End Try
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Try
            My.Settings.Code = Me.TextBox1.Text.Trim
            My.Settings.birthdayYear = CInt(Me.NumericUpDown1.Value)
            My.Settings.birthdayMonth = CInt(Me.NumericUpDown2.Value)
            My.Settings.birthdayDay = CInt(Me.NumericUpDown3.Value)
            My.Settings.Save()
            Me.Close()
        Catch ex As Exception
            DebugUtil.CatchException(ex)
        End Try
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Try
            Me.Close()
        Catch ex As Exception
            DebugUtil.CatchException(ex)
        End Try
    End Sub
End Class
