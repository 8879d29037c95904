''' <summary>
''' The help dialog.
''' </summary>
Public Class HelpDialogTests
    Inherits StartFolderTest

    <Fact>
    Public Sub HelpButtonShowsTheHelpTextAndItsCloseButtonClosesIt()
        Dim text As String = Nothing
        Dim result As DialogResult
        ' ModalCloser's timer reaches the help dialog while Button4_Click is waiting on it. The
        ' answer copies the text before clicking 閉じる and then reads DialogResult, which the test
        ' expects to be Cancel after the close.
        Using closer As New ModalCloser(Sub(d)
                                            Dim help As FormHelp = d
                                            text = help.TextBox1.Text
                                            help.Button1.PerformClick()
                                            result = help.DialogResult
                                        End Sub), f As New Form1
            Run(f, "Button4_Click", f.Button4, EventArgs.Empty)
        End Using
        Assert.Equal(DialogResult.Cancel, result)
        ' Each part is a file, line format, placeholder or button name that the help text must
        ' mention.
        For Each part As String In {"Incomes\Keyword.txt", "ID,パスワード", "FTPユーザー,パスワード,FTPの基準フォルダ,公開URLの基準", "%PAGING%", "%ITEM_NO%", "実行/再開", "一時中止", "RegistList.txt", "ftpDirectoryIndex.txt"}
            Assert.Contains(part, text)
        Next
    End Sub
End Class
