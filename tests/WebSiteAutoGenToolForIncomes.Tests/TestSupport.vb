Imports System.IO
Imports System.Reflection
Imports System.Text

' The tests share My.Settings and the start folder, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The program reads and writes its files in Application.StartupPath, which under the test host
''' is the host's own folder. Each test gets fresh settings and the shipped data files there;
''' Dispose removes all that the test and the program left.
''' </summary>
Public MustInherit Class StartFolderTest
    Implements IDisposable

    Friend Shared ReadOnly Settings As WebSiteAutoGenToolForIncomes.My.MySettings = WebSiteAutoGenToolForIncomes.My.Settings
    Friend Shared ReadOnly StartPath As String = Application.StartupPath
    Friend Shared ReadOnly SJIS As Encoding = Encoding.GetEncoding("Shift-JIS")
    Private Shared ReadOnly Shipped() As String = {"template_body.txt", "template_item.txt", "pastKeywordList.txt", "ftpDirectoryIndex.txt"}
    Private Shared ReadOnly Left() As String = {"RegistList.txt", "ToolList.txt", "Debug.log", "Incomes", "Temp"}

    Protected Sub New()
        Dispose()
        Settings.Reset()
        For Each name As String In Shipped
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, name), Path.Combine(StartPath, name))
        Next
        Directory.CreateDirectory(Path.Combine(StartPath, "Temp"))
        Directory.CreateDirectory(Path.Combine(StartPath, "Incomes"))
        Settings.KeywordFilePath = Path.Combine(StartPath, "Incomes", "Keyword.txt")
    End Sub

    Friend Shared Sub WriteFile(name As String, text As String)
        File.WriteAllText(Path.Combine(StartPath, name), text, SJIS)
    End Sub

    Friend Shared Function ReadFile(name As String) As String
        Return File.ReadAllText(Path.Combine(StartPath, name), SJIS)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each name As String In Shipped.Concat(Left)
            Dim p As String = Path.Combine(StartPath, name)
            If Directory.Exists(p) Then Directory.Delete(p, True)
            File.Delete(p)
        Next
    End Sub

    ''' <summary>
    ''' Calls a private method of the form, as its own events do.
    ''' </summary>
    Friend Shared Function Run(target As Object, name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, args)
    End Function

    Friend Shared Function GetField(target As Object, name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(target)
    End Function

    Friend Shared Sub SetField(target As Object, name As String, value As Object)
        target.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(target, value)
    End Sub
End Class

''' <summary>
''' Answers, from a UI timer that ticks every interval ms, each modal window that the code under test
''' opens: Answer may click one of its buttons, and a window still open afterwards is closed. Seen
''' records each window's title and the texts of its controls.
''' </summary>
Friend Class ModalCloser
    Implements IDisposable

    Private WithEvents Timer1 As New Timer
    Private ReadOnly Answer As Action(Of Form)
    Friend ReadOnly Seen As New List(Of String)

    Friend Sub New(Optional answer As Action(Of Form) = Nothing, Optional interval As Integer = 50)
        Me.Answer = answer
        Timer1.Interval = interval
        Timer1.Start()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToList()
            Seen.Add(f.Text & " " & String.Join(" ", f.Controls.Cast(Of Control)().Select(Function(c) c.Text)))
            If Answer IsNot Nothing Then Answer(f)
            If f.Visible Then f.Close()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Timer1.Dispose()
    End Sub
End Class
