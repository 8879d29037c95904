''' <summary>
''' Lets a program that starts this one with "/a" see whether it is still running.
''' </summary>
Public Class ToolListUtil

	''' <summary>
	''' Writes "path,True" while running or "path,False" once the run has ended, as the only line of
	''' ToolList.txt in the start folder.
	''' </summary>
	Public Shared Sub WriteToolListFilePath(ByVal flag As Boolean)
		Try
			System.IO.File.WriteAllText(Application.StartupPath & "\ToolList.txt", Application.ExecutablePath & "," & flag.ToString, System.Text.Encoding.GetEncoding("Shift-JIS"))
		Catch ex As Exception
			DebugUtil.CatchException(ex)
		End Try
	End Sub
End Class
