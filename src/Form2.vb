''' <summary>
''' Settings dialog backed by My.Settings: Load copies each stored value into its control, OK copies
''' the controls back and saves, Cancel only closes, and the clear-history button resets
''' currentIndex.
''' </summary>
Public Class Form2


    ''' <summary>
    ''' Every control is written to My.Settings before Save and Close run. If any step throws, the
    ''' warning box appears, the dialog stays open, nothing is saved, and settings already assigned
    ''' keep their new values in memory for this run.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Try
            ''処理待ち時間
            My.Settings.DocumentReadTimer = CLng(Me.NumericUpDown1.Value)
            ''FTPタイムアウト時間
            My.Settings.FTPTimeout = CInt(Me.NumericUpDown2.Value)
            ''処理終了時にメッセージを表示する
            My.Settings.ShowProcessEndMessage = Me.CheckBox1.Checked
            ''使用済みキーワードは自動的に削除する
            My.Settings.IsDeleteKeyword = Me.CheckBox2.Checked
            ''FTPディレクトリ自動生成機能を有効にする
            My.Settings.IsMakeFTPDir = Me.CheckBox3.Checked
            ''一番低い数字からFTPディレクトリを生成する
            My.Settings.IsMakeFTPDirSearch = Me.CheckBox4.Checked
            ''キーワード重複防止機能を有効にする
            My.Settings.IsUnique = Me.CheckBox5.Checked
            ''FTP送信時にPASVモードを使用する
            My.Settings.UsePassive = Me.CheckBox6.Checked
            ''エラーメッセージを表示する
            My.Settings.ShowErrorMessage = Me.CheckBox7.Checked
            ''処理終了時に起動するプログラムのファイルパス
            My.Settings.ProcessEndExe = Me.TextBox1.Text
            ''キーワードファイル取得先のパス
            My.Settings.KeywordFilePath = Me.TextBox2.Text
            ''ページング時の件数
            If Me.btnPage_10.Checked = True Then
                ' The buttons share a group box, so at most one is checked. If none is, the chain
                ' matches nothing and PagingTarget keeps its previous value.
                My.Settings.PagingTarget = 10
            ElseIf Me.btnPage_20.Checked = True Then
                My.Settings.PagingTarget = 20
            ElseIf Me.btnPage_50.Checked = True Then
                My.Settings.PagingTarget = 50
            ElseIf Me.btnPage_100.Checked = True Then
                My.Settings.PagingTarget = 100
            End If
            ''単一キーワード・範囲キーワード取得時の件数
            If Me.btnAll_10.Checked = True Then
                ' Same pattern for GetTarget: the first checked button wins, and if none is
                ' checked the stored value stays as it was.
                My.Settings.GetTarget = 10
            ElseIf Me.btnAll_20.Checked = True Then
                My.Settings.GetTarget = 20
            ElseIf Me.btnAll_50.Checked = True Then
                My.Settings.GetTarget = 50
            ElseIf Me.btnAll_100.Checked = True Then
                My.Settings.GetTarget = 100
            ElseIf Me.btnAll_200.Checked = True Then
                My.Settings.GetTarget = 200
            ElseIf Me.btnAll_300.Checked = True Then
                My.Settings.GetTarget = 300
            ElseIf Me.btnAll_500.Checked = True Then
                My.Settings.GetTarget = 500
            ElseIf Me.btnAll_1000.Checked = True Then
                My.Settings.GetTarget = 1000
            End If

            ' Save runs before Close, so the dialog only closes once the values are saved.
            My.Settings.Save()
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "警告", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Try
            ' Nothing is written here, but Load may already have saved a default KeywordFilePath,
            ' so Cancel does not undo that.
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "警告", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' The empty-path default is saved first, so TextBox2 below always shows a non-empty path.
    ''' </summary>
    Private Sub Form2_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            ''キーワードファイルが設定されていない場合、起動フォルダの Incomes\Keyword.txt を設定する
            If String.IsNullOrEmpty(My.Settings.KeywordFilePath) Then
                ' The default is built from the folder the program started in, plus
                ' Incomes\Keyword.txt.
                My.Settings.KeywordFilePath = Application.StartupPath & "\Incomes\Keyword.txt"
                My.Settings.Save()
            End If

            ''処理待ち時間
            Me.NumericUpDown1.Value = My.Settings.DocumentReadTimer
            ''FTPタイムアウト時間
            Me.NumericUpDown2.Value = My.Settings.FTPTimeout
            ''処理終了時にメッセージを表示する
            Me.CheckBox1.Checked = My.Settings.ShowProcessEndMessage
            ''使用済みキーワードは自動的に削除する
            Me.CheckBox2.Checked = My.Settings.IsDeleteKeyword
            ''FTPディレクトリ自動生成機能を有効にする
            Me.CheckBox3.Checked = My.Settings.IsMakeFTPDir
            ''一番低い数字からFTPディレクトリを生成する
            Me.CheckBox4.Checked = My.Settings.IsMakeFTPDirSearch
            ''キーワード重複防止機能を有効にする
            Me.CheckBox5.Checked = My.Settings.IsUnique
            ''FTP送信時にPASVモードを使用する
            Me.CheckBox6.Checked = My.Settings.UsePassive
            ''エラーメッセージを表示する
            Me.CheckBox7.Checked = My.Settings.ShowErrorMessage
            ''処理終了時に起動するプログラムのファイルパス
            Me.TextBox1.Text = My.Settings.ProcessEndExe

            ''キーワードファイル取得先のパス
            Me.TextBox2.Text = My.Settings.KeywordFilePath


            ''ページング時の件数
            Select Case My.Settings.PagingTarget
                ' Only 10, 20, 50 and 100 match a button.
                Case 10
                    Me.btnPage_10.Checked = True

                Case 20
                    Me.btnPage_20.Checked = True

                Case 50
                    Me.btnPage_50.Checked = True

                Case 100
                    Me.btnPage_100.Checked = True

                ' Any other stored value, such as 30, checks the 10 button, which is also the
                ' designer's default, so pressing OK stores 10.
                Case Else
                    Me.btnPage_10.Checked = True
            End Select

            ''単一キーワード・範囲キーワード取得時の件数
            Select Case My.Settings.GetTarget

                ' Only the eight listed counts match a button.
                Case 10
                    Me.btnAll_10.Checked = True

                Case 20
                    Me.btnAll_20.Checked = True

                Case 50
                    Me.btnAll_50.Checked = True

                Case 100
                    Me.btnAll_100.Checked = True

                Case 200
                    Me.btnAll_200.Checked = True

                Case 300
                    Me.btnAll_300.Checked = True

                Case 500
                    Me.btnAll_500.Checked = True

                Case 1000
                    Me.btnAll_1000.Checked = True

                Case Else
                    ' An unknown GetTarget, such as 0 or 250, checks the 100 button, not the
                    ' designer-checked 10, so pressing OK stores 100.
                    Me.btnAll_100.Checked = True
            End Select

        Catch ex As Exception
            MessageBox.Show(ex.Message, "警告", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        Try
            ' Save is not called here, so the -1 stays in memory until something calls
            ' My.Settings.Save, such as OK in this dialog.
            My.Settings.currentIndex = -1
        Catch ex As Exception
            MessageBox.Show(ex.Message, "警告", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
End Class
