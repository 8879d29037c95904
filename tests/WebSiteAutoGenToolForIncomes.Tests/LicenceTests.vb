''' <summary>
''' The licence check at start, the trial counter and the licence dialogs.
''' </summary>
Public Class LicenceTests
    Inherits StartFolderTest

    <Fact>
    Public Sub WrongAndEmptyKeysAreRefusedWithoutAnException()
        Using f As New Form1
            ' Three keys are refused: one that is valid Base64 but does not decrypt, one that is
            ' not Base64 at all, and an empty one. In each case DecryptString catches the failure
            ' and gives "", and the test expects Ninsyou to return False rather than throw.
            Assert.False(Run(f, "Ninsyou", "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdef", "19800102"))
            Assert.False(Run(f, "Ninsyou", "!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!", "19800102"))
            Assert.False(Run(f, "Ninsyou", "", "19800102"))
            ' With freshly reset settings, the stored code is expected to be refused as well.
            Assert.False(Run(f, "NinsyouCheck"))
        End Using
    End Sub

    <Fact>
    Public Sub TrialCounterCountsTenStartsAndStaysAtTheLimit()
        Using f As New Form1
            Assert.Equal(0, Run(f, "GetKKType"))
            ' Eleven calls: the count climbs by one each time and is expected to stop at 10, so
            ' after the 11th call GetKKType still gives 10.
            For i As Integer = 1 To 11
                Run(f, "AddKKType")
                Assert.Equal(Math.Min(i, 10), Run(f, "GetKKType"))
            Next
            ' A stored value that GetKKType does not recognise is expected to count as the limit,
            ' leaving no trial starts.
            Settings.KKType = "unknown"
            Assert.Equal(10, Run(f, "GetKKType"))
        End Using
    End Sub

    <Fact>
    Public Sub CancelledLicenceDialogStartsTheTrialAndTheLimitClosesTheWindow()
        ' Every licence dialog is answered with キャンセル, so the stored code keeps failing and Form1
        ' starts as a trial.
        Using closer As New ModalCloser(Sub(d) If TypeOf d Is FormLicense Then CType(d, FormLicense).Button2.PerformClick())
            Using f As New Form1
                f.Show()
                Assert.EndsWith(" 【試用版】", f.Text)
                ' KKType holds this text after the first start, and the dialog's message with [
                ' 1回目] confirms it was the first.
                Assert.Equal("gjgvrjljls", Settings.KKType)
            End Using
            Assert.Contains(closer.Seen, Function(s) s.Contains("ライセンスキーを入力してください。[ 1回目]"))

            ' This stored value is expected to mean the limit is reached: after Show, the window
            ' is hidden and the title carries no trial mark.
            Settings.KKType = "uefnenn"
            Using f As New Form1
                f.Show()
                Assert.False(f.Visible)
                Assert.DoesNotContain("【試用版】", f.Text)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub LicenceDialogShowsAndStoresKeyAndBirthdayOnOkOnly()
        Settings.Code = "stored"
        Dim shown As String = Nothing
        Dim enter As Action(Of FormLicense, Button) =
            Sub(d, button)
                shown = d.TextBox1.Text
                d.TextBox1.Text = "wrong-key"
                d.NumericUpDown1.Value = 1980
                d.NumericUpDown2.Value = 1
                d.NumericUpDown3.Value = 2
                button.PerformClick()
            End Sub
        ' The first pass clicks キャンセル, so the edits must not reach the settings: Code stays
        ' "stored" and birthdayYear keeps its reset value 0.
        Using closer As New ModalCloser(Sub(w) enter(w, CType(w, FormLicense).Button2)), d As New FormLicense
            d.ShowDialog()
        End Using
        Assert.Equal(New Object() {"stored", "stored", 0}, New Object() {shown, Settings.Code, Settings.birthdayYear})

        ' The second pass clicks OK, which trims the text and saves all four values.
        Using closer As New ModalCloser(Sub(w) enter(w, CType(w, FormLicense).Button1)), d As New FormLicense
            d.ShowDialog()
        End Using
        Assert.Equal(New Object() {"wrong-key", 1980, 1, 2}, New Object() {Settings.Code, Settings.birthdayYear, Settings.birthdayMonth, Settings.birthdayDay})
    End Sub

    <Fact>
    Public Sub TrialWaitClosesByItselfAfterTenSeconds()
        Dim watch As Stopwatch = Stopwatch.StartNew()
        ' An interval of 15000 makes the closer's first tick come after the dialog's own 10-second
        ' timer. An empty Seen therefore shows the dialog closed itself, and the 9.5–14 s range
        ' allows for timer delay.
        Using closer As New ModalCloser(Nothing, 15000), d As New FormLicenseSleep
            d.ShowDialog()
            Assert.InRange(watch.Elapsed.TotalSeconds, 9.5, 14)
            Assert.Empty(closer.Seen)
        End Using
    End Sub
End Class
