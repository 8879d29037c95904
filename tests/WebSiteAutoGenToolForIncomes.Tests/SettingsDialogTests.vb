''' <summary>
''' The settings dialog, DebugUtil and ToolListUtil.
''' </summary>
Public Class SettingsDialogTests
    Inherits StartFolderTest

    <Fact>
    Public Sub LoadShowsStoredValuesAndUnknownCountsCheckTheirDefaultButtons()
        ' Each stored value differs from its reset value, so Load must have copied it. 50 and 500
        ' have option buttons of their own.
        Settings.DocumentReadTimer = 2500
        Settings.FTPTimeout = 3000
        Settings.IsUnique = True
        Settings.UsePassive = True
        Settings.ProcessEndExe = "/bin/true"
        Settings.PagingTarget = 50
        Settings.GetTarget = 500
        Dim shown As String = ""
        Using closer As New ModalCloser(Sub(f)
                                            Dim d As Form2 = f
                                            shown = String.Join(",", d.NumericUpDown1.Value, d.NumericUpDown2.Value, d.CheckBox5.Checked, d.CheckBox6.Checked, d.CheckBox2.Checked, d.TextBox1.Text, d.TextBox2.Text, d.btnPage_50.Checked, d.btnAll_500.Checked)
                                        End Sub)
            ShowForm2()
            ' The keyword path shown is the one the base constructor stored.
            Assert.Equal("2500,3000,True,True,False,/bin/true," & Settings.KeywordFilePath & ",True,True", shown)

            ' 30 and 250 have no buttons, and the test expects Load to check the 10 and 100
            ' buttons instead.
            Settings.PagingTarget = 30
            Settings.GetTarget = 250
            Using d As New Form2
                d.ShowDialog()
                Assert.True(d.btnPage_10.Checked)
                Assert.True(d.btnAll_100.Checked)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub OkStoresTheControlsAndCancelStoresNothing()
        Dim edit As Action(Of Form2) =
            Sub(d)
                ' Every value differs from the reset defaults, so the OK pass shows each one
                ' stored and the キャンセル pass shows none.
                d.NumericUpDown1.Value = 4000
                d.NumericUpDown2.Value = 5000
                d.CheckBox3.Checked = True
                d.CheckBox7.Checked = True
                d.TextBox1.Text = "/bin/echo"
                d.TextBox2.Text = "/tmp/k.txt"
                d.btnPage_100.Checked = True
                d.btnAll_1000.Checked = True
            End Sub
        Using closer As New ModalCloser(Sub(f)
                                            edit(f)
                                            CType(f, Form2).Button2.PerformClick()
                                        End Sub)
            ShowForm2()
        End Using
        ' The reset values 1000, False and 10 are still there after キャンセル.
        Assert.Equal(1000, Settings.DocumentReadTimer)
        Assert.False(Settings.IsMakeFTPDir)
        Assert.Equal(10, Settings.PagingTarget)

        Using closer As New ModalCloser(Sub(f)
                                            edit(f)
                                            CType(f, Form2).Button1.PerformClick()
                                        End Sub)
            ShowForm2()
        End Using
        ' DocumentReadTimer is compared as 4000L, so the setting must be a Long to match. The two
        ' checked boxes turn up as IsMakeFTPDir and ShowErrorMessage being True.
        Assert.Equal(New Object() {4000L, 5000, True, True, "/bin/echo", "/tmp/k.txt", 100, 1000},
                     New Object() {Settings.DocumentReadTimer, Settings.FTPTimeout, Settings.IsMakeFTPDir, Settings.ShowErrorMessage, Settings.ProcessEndExe, Settings.KeywordFilePath, Settings.PagingTarget, Settings.GetTarget})
    End Sub

    <Fact>
    Public Sub ClearHistorySetsCurrentIndexToMinusOne()
        Settings.currentIndex = 5
        Using closer As New ModalCloser(Sub(f) CType(f, Form2).Button3.PerformClick())
            ShowForm2()
        End Using
        ' Button3 stores -1 as a Long, whatever index was stored before.
        Assert.Equal(-1L, Settings.currentIndex)
    End Sub

    Private Shared Sub ShowForm2()
        Using d As New Form2
            d.ShowDialog()
        End Using
    End Sub

    <Fact>
    Public Sub DebugUtilWritesItsLogOnlyInDebugMode()
        ' With DebugMode off, not even the log file is created.
        Settings.DebugMode = False
        DebugUtil.DebugWriter("hidden")
        Assert.False(IO.File.Exists(IO.Path.Combine(StartPath, "Debug.log")))

        Settings.DebugMode = True
        DebugUtil.DebugWriter("shown")
        ' No closer runs here, so a message box would block; the test relies on ShowErrorMessage
        ' being off after Reset. The full ToString, type name then message, follows the earlier
        ' line.
        DebugUtil.CatchException(New InvalidOperationException("broken"))
        Dim log As String = ReadFile("Debug.log")
        Assert.StartsWith("shown" & vbCrLf & "System.InvalidOperationException: broken", log)
    End Sub

    <Fact>
    Public Sub ToolListUtilWritesTheRunningAndTheFinishedLine()
        ' Each call overwrites the file, so it always holds a single line: True while running,
        ' False after.
        ToolListUtil.WriteToolListFilePath(True)
        Assert.Equal(Application.ExecutablePath & ",True", ReadFile("ToolList.txt"))
        ToolListUtil.WriteToolListFilePath(False)
        Assert.Equal(Application.ExecutablePath & ",False", ReadFile("ToolList.txt"))
    End Sub
End Class
