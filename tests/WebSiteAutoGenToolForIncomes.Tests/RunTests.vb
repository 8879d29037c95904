' Drives Form1's run and publishing steps by reflection against a real FTP server started once for
' the test class. FtpServer, shared through IClassFixture, runs pyftpdlib on a free loopback port
' with write access to a fresh temp folder. Publish gives each call its own random subfolder under
' that root, so tests do not see each other's uploads. Publish fills Form1's item lists directly
' and then calls DoFTP, so the assertions cover paging, templating, folder numbering and the
' record files. The run-button tests stop where the login page would be loaded.
Imports System.IO

''' <summary>
''' A real FTP server, Debian's pyftpdlib, on a free port of 127.0.0.1, serving a new folder.
''' </summary>
Public Class FtpServer
    Implements IDisposable

    ''' <summary>
    ''' A random name under the temp folder; Dispose deletes it together with every upload.
    ''' </summary>
    Friend ReadOnly Root As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Friend ReadOnly Port As Integer
    Private ReadOnly Server As Process

    Public Sub New()
        Directory.CreateDirectory(Root)
        ' Binding to port 0 lets the system choose a free port. The listener is stopped at once so
        ' the server can bind that port.
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        listener.Start()
        Port = CType(listener.LocalEndpoint, Net.IPEndPoint).Port
        listener.Stop()
        ' -w gives the login write access, so uploads and folder creation succeed. Standard error
        ' is redirected and drained by BeginErrorReadLine, so a full pipe cannot block the server.
        Server = Process.Start(New ProcessStartInfo("/usr/bin/python3", $"-m pyftpdlib -i 127.0.0.1 -p {Port} -u user -P pass -d {Root} -w") With {.UseShellExecute = False, .RedirectStandardError = True})
        Server.BeginErrorReadLine()
        ' Polls up to 100 times at 100 ms, about 10 s in all, until a TCP connect succeeds, since
        ' the server only listens once Python has started.
        For i As Integer = 1 To 100
            Try
                Using client As New Net.Sockets.TcpClient("127.0.0.1", Port)
                End Using
                Exit For
            Catch ex As Net.Sockets.SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The server is killed and waited for, so it has stopped before Root and its contents are
        ' deleted.
        Server.Kill()
        Server.WaitForExit()
        Directory.Delete(Root, True)
    End Sub
End Class

''' <summary>
''' The start of a run, publishing by FTP and the keyword file.
''' </summary>
Public Class RunTests
    Inherits StartFolderTest
    Implements IClassFixture(Of FtpServer)

    Private ReadOnly Server As FtpServer

    Public Sub New(server As FtpServer)
        Me.Server = server
        ' The base constructor has already run and recreated Incomes, so this login file is
        ' written into the fresh folder before every test.
        WriteFile("Incomes/loginData.txt", "id1,pass1")
    End Sub

    <Fact>
    Public Sub RunButtonReadsTheFilesWaitsAsTrialAndRequestsTheLoginPage()
        WriteFile("Incomes/Keyword.txt", "バッグ" & vbCrLf & "時計" & vbCrLf)
        WriteFile("Incomes/ftp.txt", "user,pass,127.0.0.1/www,example.com")
        Using closer As New ModalCloser(), f As New Form1
            Run(f, "Button1_Click_1", f.Button1, EventArgs.Empty)
            Assert.False(f.Button1.Enabled)
            ' Two keywords with none done yet show as [ 0/2 ] in the title.
            Assert.EndsWith(" [ 0/2 ]", f.Text)
            Assert.Equal("id1", GetField(f, "loginId"))
            Assert.Equal("http://incomes-plus.jp/affiliater_pc/login.php", GetField(f, "readerUrl"))
            ' The run goes on through Timer1; it is stopped so that no page load follows within
            ' the test.
            Assert.True(f.Timer1.Enabled)
            f.Timer1.Enabled = False
            ' Without a licence the run is a trial, so the trial wait window is the only modal
            ' window, and the closer shuts it early.
            Assert.Equal({"試用版 試用版のため、処理を一時停止しています。" & vbCrLf & "しばらくすると処理を再開します。"}, closer.Seen)
        End Using
    End Sub

    <Fact>
    Public Sub RunWithoutAKeywordFileGoesOnWithAnEmptyList()
        WriteFile("Incomes/ftp.txt", "user,pass,127.0.0.1/www,example.com")
        Using closer As New ModalCloser(), f As New Form1
            Run(f, "Button1_Click_1", f.Button1, EventArgs.Empty)
            ' With no keyword file the list is empty, [ 0/0 ], and the run still reaches the login
            ' page.
            Assert.EndsWith(" [ 0/0 ]", f.Text)
            Assert.Equal("http://incomes-plus.jp/affiliater_pc/login.php", GetField(f, "readerUrl"))
            f.Timer1.Enabled = False
        End Using
    End Sub

    ''' <summary>
    ''' Reads the files as a run does, then publishes count collected items of the keyword バッグ
    ''' into a new folder on the server, whose name it returns, logging in with the password.
    ''' </summary>
    Private Function Publish(count As Integer, password As String, ParamArray existing() As String) As String
        Dim base As String = Path.GetRandomFileName()
        ' Prepend("") makes the base folder itself first, then each given numbered folder inside
        ' it, so the server already lists them.
        For Each folder As String In existing.Prepend("")
            Directory.CreateDirectory(Path.Combine(Server.Root, base, folder))
        Next
        ' IsMakeFTPDir makes DoFTP create a numbered folder. ShowErrorMessage turns each FTP error
        ' into a message box, which the window count below relies on.
        Settings.IsMakeFTPDir = True
        Settings.UsePassive = True
        Settings.ShowErrorMessage = True
        WriteFile("Incomes/Keyword.txt", "バッグ")
        ' The fields are user, password, host:port with base folder, and public URL base; the host
        ' carries this server's port.
        WriteFile("Incomes/ftp.txt", $"user,{password},127.0.0.1:{Server.Port}/{base},example.com/pub")
        Using closer As New ModalCloser(), f As New Form1
            Run(f, "ReadUserInfo")
            ' Index 0 points at the first keyword, バッグ, the one whose items are published.
            SetField(f, "currentIndex", 0L)
            For i As Integer = 1 To count
                ' Item i gets title i, a link tag and the price "i,980", so the 25th item shows as
                ' 価格：25,980円 on the third page.
                CType(GetField(f, "linkTitleList"), ArrayList).Add("title" & i)
                CType(GetField(f, "linkItemList"), ArrayList).Add("<a href=""http://shop/" & i & """>tag" & i & "</a>")
                CType(GetField(f, "linkPriceList"), ArrayList).Add(i & ",980")
            Next
            Run(f, "DoFTP")
            ' The trial's end message, after a box of its own for each error.
            Assert.Equal(If(password = "pass", 1, 2), closer.Seen.Count)
        End Using
        Return Path.Combine(Server.Root, base)
    End Function

    <Fact>
    Public Sub PublishingUploadsPagedHtmlIntoTheNextFolderAndRecordsTheKeyword()
        ' 25 items split by the reset PagingTarget of 10 give three pages: items 1–10, 11–20 and
        ' 21–25.
        Dim folder As String = Path.Combine(Publish(25, "pass"), "1")
        Dim pages() As String = {"index.html", "index2.html", "index3.html"}
        Assert.Equal(pages, Directory.GetFiles(folder).Select(Function(p) Path.GetFileName(p)).OrderBy(Function(p) p))
        pages = pages.Select(Function(p) File.ReadAllText(Path.Combine(folder, p), SJIS)).ToArray()
        ' No % is left, so every placeholder such as %PAGING% or %ITEM_NO% was replaced.
        Assert.All(pages, Sub(p) Assert.DoesNotContain("%", p))
        Assert.Contains("<title>バッグ</title>", pages(0))
        Assert.Contains("<h2>10. title10</h2>", pages(0))
        Assert.Contains("<a href=""http://shop/11"">tag11</a>", pages(1))
        Assert.Contains("価格：25,980円", pages(2))
        ' The paging line links forward only on the first page, both ways on the middle one, and
        ' back only on the last.
        Assert.Contains("<p><a href=""index2.html"">次へ</a></p>", pages(0))
        Assert.Contains("<p><a href=""index.html"">前へ</a>　<a href=""index3.html"">次へ</a></p>", pages(1))
        Assert.Contains("<p><a href=""index2.html"">前へ</a>　</p>", pages(2))
        Assert.Equal("バッグ", ReadFile("pastKeywordList.txt").Trim())
        ' The keyword with its public URL: the base example.com/pub plus folder number 1.
        Assert.Equal("バッグ,http://example.com/pub/1/" & vbCrLf, ReadFile("RegistList.txt"))
        Assert.Equal("1", ReadFile("ftpDirectoryIndex.txt"))
    End Sub

    <Fact>
    Public Sub FolderSearchSkipsTheNumbersTheServerAlreadyLists()
        ' With folder search on and folders 1 and 2 already on the server, the next free number,
        ' 3, is used and stored.
        Settings.IsMakeFTPDirSearch = True
        Dim base As String = Publish(1, "pass", "1", "2")
        Assert.True(File.Exists(Path.Combine(base, "3", "index.html")))
        Assert.Equal("3", ReadFile("ftpDirectoryIndex.txt"))
    End Sub

    <Fact>
    Public Sub PublishingWithARefusedLoginGivesUpInsteadOfTryingFolderAfterFolder()
        ' A refused login creates no folder, and the stored index is still expected to read 1;
        ' Publish meanwhile sees two windows, the error box and the end message.
        Assert.Empty(Directory.GetDirectories(Publish(1, "wrong")))
        Assert.Equal("1", ReadFile("ftpDirectoryIndex.txt"))
    End Sub

    <Fact>
    Public Sub WriteUserInfoDropsBlankedKeywordsOnlyWhenDeletingIsOn()
        WriteFile("Incomes/Keyword.txt", "original")
        Using f As New Form1
            ' The list has blank entries. The file is rewritten only when IsDeleteKeyword is on,
            ' and then the blanks are dropped and the rest joined by CRLF with none at the end.
            SetField(f, "userList", New String() {"a", "", "", "", "b", "", "c"})
            Run(f, "WriteUserInfo")
            Assert.Equal("original", ReadFile("Incomes/Keyword.txt"))
            Settings.IsDeleteKeyword = True
            Run(f, "WriteUserInfo")
            Assert.Equal("a" & vbCrLf & "b" & vbCrLf & "c", ReadFile("Incomes/Keyword.txt"))
        End Using
    End Sub
End Class
