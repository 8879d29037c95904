''' <summary>
''' Error and trace output for the whole program. Neither member throws, so a Catch block can call
''' them safely.
''' </summary>
Public Class DebugUtil

	''' <summary>
	''' Shows the message when ShowErrorMessage is on and always passes the full text to DebugWriter.
	''' </summary>
	Public Shared Sub CatchException(ByVal ex As Exception)
		Try
			If My.Settings.ShowErrorMessage Then
				MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
			End If
			DebugWriter(ex.ToString)
		Catch
			'何もしない
		End Try
	End Sub

	''' <summary>
	''' Appends the text as one line to Debug.log in the start folder, only while DebugMode is on.
	''' </summary>
	Public Shared Sub DebugWriter(ByVal text As String)
		Try
			If My.Settings.DebugMode Then
				System.IO.File.AppendAllText(Application.StartupPath & "\Debug.log", text & vbCrLf, System.Text.Encoding.GetEncoding("Shift-JIS"))
			End If
		Catch
			'何もしない
		End Try
	End Sub
End Class
