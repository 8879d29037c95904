Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports mshtml
Imports System.Threading
Imports System.Drawing
Imports System.Text
Imports System.IO

''' <summary>
''' Main window that drives the run from timer ticks. DoNext3 searches a keyword, opens each
''' result's tag and scrapes it, and once enough tags are collected DoFTP writes and uploads the
''' pages, then navigates back so the next keyword starts. Progress is kept in currentIndex,
''' parentLinkIndex and the three link lists, and the window title doubles as the trial flag.
''' </summary>
Public Class Form1

	''' <summary>
	''' Stored by name in My.Settings.KKType to count trial starts. GetKKType maps the members, in
	''' declared order, to 0 through 10, and AddKKType moves one member forward.
	''' </summary>
	Private Enum KidouKaisuuType
		efwjlkwej '無効値
		gjgvrjljls '1回目
		vwreoijwer '2回目
		iewfwernvfknvk '3回目
		vcnoerwvnoewrho '4回目
		wenjfnhwoefn '5回目
		werjlwerj '6回目
		efwenflew '7回目
		uierfknkn '8回目
		fjoejwfj '9回目
		uefnenn '10回目
	End Enum

	Private Const IS_PREMIUM As Boolean = False

	Private ReadOnly MINIMUM_VALUE As Decimal = 5000

	''' <summary>
	''' Ninsyou appends this to the date digits to build the decryption key, so changing it makes
	''' every issued code fail.
	''' </summary>
	Private Const KEY_VALUE As String = "Enter_Key68w"
	''' <summary>
	''' Ninsyou accepts a code only when it decrypts to exactly this text.
	''' </summary>
	Private Const AN_VALUE As String = "Open_Key_Normal_051"
	Private Const AN_VALUE_PREMIUM As String = "Open_Key_Premium_81"

	Private PRODUCT_NAME As String = Application.ProductName
	''' <summary>
	''' Filled with the one-based keyword number and maxCount. Form1_Load rebuilds it from the
	''' current title so that a trial suffix added by Ninsyou2 stays visible.
	''' </summary>
	Private ME_TEXT As String = PRODUCT_NAME + " [ {0}/{1} ]"

	''' <summary>
	''' Every text file the form reads or writes uses this encoding, so the keyword, login, FTP and
	''' template files must be saved as Shift-JIS.
	''' </summary>
	Private ReadOnly TEXT_ENCODING As Encoding = Encoding.GetEncoding("Shift-JIS")

	''' <summary>
	''' Number of keywords loaded; used only as the total shown in the title.
	''' </summary>
	Private maxCount As Long = 0
	''' <summary>
	''' Index into userList of the keyword being worked on. -1 means none has started, and the
	''' keyword loop in DoNext3 increments before use, so -1 leads to the first entry.
	''' </summary>
	Private currentIndex As Long = -1

	''' <summary>
	''' One keyword per line. An entry set to an empty string marks a duplicate that WriteUserInfo
	''' drops from the file.
	''' </summary>
	Private userList() As String
	''' <summary>
	''' Lines of "user,password,ftp base,public base". IsMakeFTPDir decides whether the first line
	''' serves every keyword or the line at currentIndex is used.
	''' </summary>
	Private ftpList() As String

	''' <summary>
	''' Login page address, reloaded whenever a page cannot be filled in or shows the error title.
	''' </summary>
	Private readerUrl As String = ""
	Private pastId As String = ""
	''' <summary>
	''' Cleared only while the ID and password are being entered, so a call into DoNext3 that
	''' re-enters during that stretch returns without typing them again.
	''' </summary>
	Private isStart As Boolean = True
	Private pastUrl As String = ""

	Private loginId As String = ""
	Private loginPass As String = ""

	''' <summary>
	''' Parallel lists in which one index holds one product's title, tag HTML and price. They are
	''' reset on the admin top page and read by DoFTP.
	''' </summary>
	Private linkTitleList As New ArrayList
	Private linkItemList As New ArrayList
	Private linkPriceList As New ArrayList

	''' <summary>
	''' Processed keywords, one per CRLF line, saved to pastKeywordList.txt and consulted by the
	''' IsUnique check.
	''' </summary>
	Private pastKeywordList As String = ""
	''' <summary>
	''' "keyword,http address" lines for each keyword that produced pages, saved to RegistList.txt.
	''' </summary>
	Private registList As String = ""

	''' <summary>
	''' Number of the remote folder that receives the next pages; loaded from and saved to
	''' ftpDirectoryIndex.txt.
	''' </summary>
	Private ftpDirectoryIndex As Integer = 0

	''' <summary>
	''' Count of Input elements already walked on the current results page, so that returning to the
	''' list resumes near the last clicked tag button.
	''' </summary>
	Private parentLinkIndex As Integer = 0

	''' <summary>
	''' Page template with %ASP%, %KEYWORD%, %ITEM% and %PAGING% placeholders; templateItem is the
	''' per-product fragment. DoFTP fills both.
	''' </summary>
	Private templateBody As String = ""
	Private templateItem As String = ""

	''' <summary>
	''' Price text of the product being scraped, without the yen sign; reset before each tag click
	''' and on a parse failure.
	''' </summary>
	Private currentPrice As String = ""
	Private listUrl As String = ""

	Public Sub New()

		' この呼び出しは、Windows フォーム デザイナーで必要です。
		InitializeComponent()

		' InitializeComponent() 呼び出しの後で初期化を追加します。

	End Sub

	''' <summary>
	''' Disabling Button1 marks the run as active, and the chain restarts from the login page.
	''' </summary>
	Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
		OnOff(True)
	End Sub

	''' <summary>
	''' Only the buttons change; timer ticks that still arrive see Button1 enabled and return at
	''' once.
	''' </summary>
	Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
		OnOff(False)
	End Sub

	''' <summary>
	''' Keeps the browser panel filling the window while leaving 65 pixels for the button strip.
	''' </summary>
	Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
		Panel1.Height = Me.Height - 65
	End Sub

	''' <summary>
	''' Each file is read in its own Try, so a missing file only shows a message and the others
	''' still load. With IsDeleteKeyword off, the saved currentIndex is restored, so a restarted run
	''' resumes from the keyword it last recorded.
	''' </summary>
	Private Sub ReadUserInfo()
		If My.Settings.IsDeleteKeyword = False Then
			currentIndex = My.Settings.currentIndex
			' Clamps a corrupted saved index so that the first increment still lands on index 0 or
			' later.
			If currentIndex < -1 Then
				currentIndex = -1
			End If
		End If

		Try
			If String.IsNullOrEmpty(My.Settings.KeywordFilePath) Then
				My.Settings.KeywordFilePath = Application.StartupPath + "\Incomes\Keyword.txt"
				My.Settings.Save()
			End If
			Dim str As String = System.IO.File.ReadAllText(My.Settings.KeywordFilePath, Me.TEXT_ENCODING)
			' Splits on CRLF only and drops empty lines, so a file with bare LF line ends becomes
			' a single keyword.
			Me.userList = str.Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
			Me.maxCount = userList.GetLongLength(0)
		Catch ex As Exception
			MessageBox.Show("keyword.txt が見つからないか、読み込みに失敗しました。")
			' An unread file counts as an empty list, so a run ends instead of failing on it.
			Me.userList = New String() {}
		End Try

		Try
			Dim str As String = System.IO.File.ReadAllText(Application.StartupPath + "\Incomes\loginData.txt", Me.TEXT_ENCODING)
			Dim loginData() As String = str.Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
			' Only the first line is used, as "id,password". A line without a comma leaves one
			' element, and index 1 then throws into the Catch.
			Dim loginDataTemp() As String = loginData(0).Trim.Split(New String() {","}, StringSplitOptions.RemoveEmptyEntries)
			Me.loginId = loginDataTemp(0)
			Me.loginPass = loginDataTemp(1)
		Catch ex As Exception
			MessageBox.Show("Incomes\loginData.txt が見つからないか、読み込みに失敗しました。")
		End Try

		Try
			Dim str As String = System.IO.File.ReadAllText(Application.StartupPath + "\Incomes\ftp.txt", Me.TEXT_ENCODING)
			Me.ftpList = str.Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
			Me.maxCount = userList.GetLongLength(0)
		Catch ex As Exception
			MessageBox.Show("Incomes\ftp.txt が見つからないか、読み込みに失敗しました。")
		End Try

		'テンプレート
		Try
			templateBody = System.IO.File.ReadAllText(Application.StartupPath + "\template_body.txt", Me.TEXT_ENCODING)
		Catch ex As Exception
			MessageBox.Show("template_body.txt が見つからないか、読み込みに失敗しました。")
		End Try
		Try
			templateItem = System.IO.File.ReadAllText(Application.StartupPath + "\template_item.txt", Me.TEXT_ENCODING)
		Catch ex As Exception
			MessageBox.Show("template_item.txt が見つからないか、読み込みに失敗しました。")
		End Try

		Try
			' Trimmed and given a trailing CRLF so that keywords appended by DoFTP start on a
			' fresh line.
			pastKeywordList = System.IO.File.ReadAllText(Application.StartupPath + "\pastKeywordList.txt", Me.TEXT_ENCODING).Trim + vbCrLf
		Catch ex As Exception
			MessageBox.Show("pastKeywordList.txt が見つからないか、読み込みに失敗しました。")
		End Try

		Try
			ftpDirectoryIndex = Integer.Parse(System.IO.File.ReadAllText(Application.StartupPath + "\ftpDirectoryIndex.txt", Me.TEXT_ENCODING))
			' In folder-search mode numbering restarts at 1 on every load and DoFTP skips past
			' existing folders.
			If My.Settings.IsMakeFTPDirSearch = True Then
				ftpDirectoryIndex = 1
			End If
		Catch ex As Exception
			MessageBox.Show("ftpDirectoryIndex.txt が見つからないか、読み込みに失敗しました。")
		End Try
	End Sub


	''' <summary>
	''' Saves progress after each keyword. With IsDeleteKeyword on it also rewrites the keyword file
	''' without blanked entries.
	''' </summary>
	Private Sub WriteUserInfo()
		Try
			If My.Settings.IsDeleteKeyword = True Then
				'keyword.txtから削除
				Try
					If Not userList Is Nothing Then
						Dim items As String = String.Join(vbCrLf, userList)
						' Blank entries join into doubled CRLFs, and repeating the replace removes
						' runs of any length. Example: three blanks in a row give four CRLFs,
						' which two passes reduce to one.
						Do While (True)
							If items.IndexOf(vbCrLf & vbCrLf) > -1 Then
								items = items.Replace(vbCrLf & vbCrLf, vbCrLf)
							Else
								Exit Do
							End If
						Loop
						If String.IsNullOrEmpty(My.Settings.KeywordFilePath) Then
							My.Settings.KeywordFilePath = Application.StartupPath + "\Incomes\Keyword.txt"
							My.Settings.Save()
						End If
						System.IO.File.WriteAllText(My.Settings.KeywordFilePath, items.Trim, Me.TEXT_ENCODING)
					End If
				Catch ex As Exception
					DebugUtil.CatchException(ex)
				End Try
			End If

			'pastKeyword.txtを書き込む
			System.IO.File.WriteAllText(Application.StartupPath + "\pastKeywordList.txt", pastKeywordList, Me.TEXT_ENCODING)
			' RegistList.txt receives the published addresses. The folder number below reaches
			' WriteAllText through implicit conversion as plain decimal text, which matches
			' Integer.Parse in ReadUserInfo.
			System.IO.File.WriteAllText(Application.StartupPath + "\RegistList.txt", registList, Me.TEXT_ENCODING)

			'ftpDirectoryIndexを書き込む
			System.IO.File.WriteAllText(Application.StartupPath + "\ftpDirectoryIndex.txt", Me.ftpDirectoryIndex, Me.TEXT_ENCODING)

		Catch ex As Exception
			DebugUtil.CatchException(ex)
		End Try
	End Sub

	''' <summary>
	''' The code must be exactly 32 characters. The key is str2, then KEY_VALUE, then str2 reversed.
	''' </summary>
	Private Function Ninsyou(ByVal str As String, ByVal str2 As String) As Boolean
		If String.IsNullOrEmpty(str.Trim) Then
			Return False
		End If
		If str.Length <> 32 Then
			Return False
		End If
		' moji is taken before str2 grows, so only the original digits are reversed: "19800102"
		' gives the key "19800102" + KEY_VALUE + "20100891".
		Dim moji() As Char = str2.ToCharArray()
		str2 += KEY_VALUE
		For i As Integer = moji.Length - 1 To 0 Step -1
			str2 += moji(i)
		Next

		Dim decryptedString As String = EncryptUtil.DecryptString(str, str2)
		If decryptedString = AN_VALUE Then
			Return True
		Else
			Return False
		End If
	End Function

	Private Function NinsyouCheck()
		Dim str As String = My.Settings.Code
		' str2 is yyyyMMdd from the stored birthday with month and day zero-padded, so year 1980,
		' month 1, day 2 gives "19800102". With no declared return type, the function returns
		' Object holding the Boolean.
		Dim str2 As String = My.Settings.birthdayYear.ToString & My.Settings.birthdayMonth.ToString.PadLeft(2, "0"c) & My.Settings.birthdayDay.ToString.PadLeft(2, "0"c)
		Return Ninsyou(str, str2)
	End Function

	''' <summary>
	''' Startup licence check. While the stored code fails it shows the licence dialog. Giving up,
	''' or leaving the code empty, leads to trial handling, which counts starts in KKType and closes
	''' the form at the limit.
	''' </summary>
	Private Sub Ninsyou2()
		Try
			Dim count As Integer = 0
			Dim bl As Boolean = True
			Do While (NinsyouCheck() = False)
				bl = True
				count += 1
				' The fourth failed check leaves without showing another dialog, so the user gets
				' three tries.
				If count > 3 Then
					bl = False
					Exit Do
				End If
				FormLicense.LabelText.Text = "ライセンスキーを入力してください。[ " & count & "回目]"
				FormLicense.ShowDialog()
				If String.IsNullOrEmpty(My.Settings.Code) = True Then
					bl = False
					Exit Do
				End If
			Loop
			If bl = False Then
				' Starts are counted before use. Starts 1 to 10 move KKType from 0 to 10, and the
				' eleventh start sees 10 and closes.
				If GetKKType() >= KidouKaisuuType.uefnenn Then
					MessageBox.Show("ライセンスキーが違います。起動回数の上限に達しましたので終了します。", "メッセージ", MessageBoxButtons.OK, MessageBoxIcon.Warning)
					Me.Close()
					Exit Sub
				Else
					AddKKType()
				End If

				' DoNext2 and DoNext3 test Me.Text for the suffix appended below.
				MessageBox.Show("ライセンスキーが違います。試用版として起動します。", "メッセージ", MessageBoxButtons.OK, MessageBoxIcon.Warning)

				'試用版判定
				Me.Text = Me.Text + " 【試用版】"
			Else
				' A valid code resets the start count to zero.
				My.Settings.KKType = ""
			End If
			My.Settings.Save()
		Catch ex As Exception
			MessageBox.Show("起動処理でエラーが発生しました。アプリケーションを終了します。" + vbCrLf + ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
			Application.Exit()
		End Try
	End Sub

	''' <summary>
	''' Called for every keyword. While the code fails, the modal FormLicenseSleep blocks the run
	''' until it closes. Errors are ignored so that the run continues.
	''' </summary>
	Private Sub Ninsyou3()
		Try
			If NinsyouCheck() = False Then
				If Not Me.WebBrowser1.IsDisposed Then
					FormLicenseSleep.ShowDialog()
				End If
			End If
		Catch ex As Exception
			'スルー
		End Try
	End Sub

	''' <summary>
	''' On a failed check it publishes what has been collected through DoFTP and ends the
	''' application. It returns True only when the check passes.
	''' </summary>
	Private Function Ninsyou4()
		Try
			If NinsyouCheck() = False Then
				MessageBox.Show("試用版の使用回数制限に達しました。処理を終了します。", "メッセージ", MessageBoxButtons.OK, MessageBoxIcon.Warning)
				DoFTP()
				Application.Exit()
				Return False
			Else
				Return True
			End If
		Catch ex As Exception
			Application.Exit()
			Return False
		End Try
	End Function

	''' <summary>
	''' An empty value means 0, and any unrecognised text counts as 10, the limit.
	''' </summary>
	Private Function GetKKType() As Integer
		Select Case My.Settings.KKType
			Case ""
				Return 0
			Case KidouKaisuuType.efwjlkwej.ToString
				Return 0
			Case KidouKaisuuType.gjgvrjljls.ToString
				Return 1
			Case KidouKaisuuType.vwreoijwer.ToString
				Return 2
			Case KidouKaisuuType.iewfwernvfknvk.ToString
				Return 3
			Case KidouKaisuuType.vcnoerwvnoewrho.ToString
				Return 4
			Case KidouKaisuuType.wenjfnhwoefn.ToString
				Return 5
			Case KidouKaisuuType.werjlwerj.ToString
				Return 6
			Case KidouKaisuuType.efwenflew.ToString
				Return 7
			Case KidouKaisuuType.uierfknkn.ToString
				Return 8
			Case KidouKaisuuType.fjoejwfj.ToString
				Return 9
			Case Else '"uefnenn"
				Return 10
		End Select
	End Function

	''' <summary>
	''' An empty value or the first member goes to value 1. The last member stays where it is.
	''' </summary>
	Private Sub AddKKType()
		Select Case My.Settings.KKType
			Case ""
				My.Settings.KKType = KidouKaisuuType.gjgvrjljls.ToString()
			Case KidouKaisuuType.efwjlkwej.ToString()
				My.Settings.KKType = KidouKaisuuType.gjgvrjljls.ToString()
			Case KidouKaisuuType.gjgvrjljls.ToString()
				My.Settings.KKType = KidouKaisuuType.vwreoijwer.ToString()
			Case KidouKaisuuType.vwreoijwer.ToString()
				My.Settings.KKType = KidouKaisuuType.iewfwernvfknvk.ToString()
			Case KidouKaisuuType.iewfwernvfknvk.ToString()
				My.Settings.KKType = KidouKaisuuType.vcnoerwvnoewrho.ToString()
			Case KidouKaisuuType.vcnoerwvnoewrho.ToString()
				My.Settings.KKType = KidouKaisuuType.wenjfnhwoefn.ToString()
			Case KidouKaisuuType.wenjfnhwoefn.ToString()
				My.Settings.KKType = KidouKaisuuType.werjlwerj.ToString()
			Case KidouKaisuuType.werjlwerj.ToString()
				My.Settings.KKType = KidouKaisuuType.efwenflew.ToString()
			Case KidouKaisuuType.efwenflew.ToString()
				My.Settings.KKType = KidouKaisuuType.uierfknkn.ToString()
			Case KidouKaisuuType.uierfknkn.ToString()
				My.Settings.KKType = KidouKaisuuType.fjoejwfj.ToString()
			Case KidouKaisuuType.fjoejwfj.ToString()
				My.Settings.KKType = KidouKaisuuType.uefnenn.ToString()
			Case Else '"uefnenn"
				My.Settings.KKType = KidouKaisuuType.uefnenn.ToString()
		End Select
	End Sub

	''' <summary>
	''' The licence check runs before ME_TEXT is rebuilt, so the trial suffix is already in the
	''' title used for it.
	''' </summary>
	Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Try
			My.Settings.SettingsKey = Application.StartupPath
			My.Settings.Save()
			ToolListUtil.WriteToolListFilePath(True)

			Try
				My.Settings.AutoKidou = False
				' "/a" as the first command-line argument starts the run without a click. The flag
				' is reset on every launch.
				If My.Application.CommandLineArgs.Count > 0 Then
					If My.Application.CommandLineArgs(0) = "/a" Then
						My.Settings.AutoKidou = True
					End If
				End If
			Catch ex As Exception
			End Try

			Me.Text = PRODUCT_NAME '最初に指定
			Ninsyou2()

			' Once the trial count has reached its limit, an automatic start is refused.
			If GetKKType() >= KidouKaisuuType.uefnenn Then
				My.Settings.AutoKidou = False
			End If

			ME_TEXT = Me.Text + " [ {0}/{1} ]"
			OnOff(False)

			Me.Button1.Text = "実行/再開"
			Me.Button2.Text = "一時中止"

			' Timer1 is the page watchdog. It fires 5 seconds plus DocumentReadTimer milliseconds
			' after a navigation or load, whether or not loading has finished.
			Me.Timer1.Interval = 5000 + My.Settings.DocumentReadTimer

			WebBrowser1.ScriptErrorsSuppressed = True

			My.Settings.DebugMode = True
			Me.Height = Me.Height + 50
			ReadUserInfo()
			' The automatic start goes through DoProcess, which reads the input files a second
			' time.
			If IsAutoKidou() Then
				OnOff(True)
			End If
		Catch ex As Exception
			DebugUtil.CatchException(ex)
		End Try
	End Sub

	Private Sub Form1_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
		Button1.Focus()
	End Sub

	Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Try
			My.Settings.Save()
		Catch ex As Exception
			DebugUtil.CatchException(ex)
		End Try
	End Sub

	''' <summary>
	''' A failed settings read falls out without a Return, which yields the default False.
	''' </summary>
	Private Function IsAutoKidou() As Boolean
		Try
			If My.Settings.AutoKidou = True Then
				Return True
			Else
				Return False
			End If
		Catch ex As Exception

		End Try
	End Function

	''' <summary>
	''' フォームのコントロールの使用可能状態を設定するメソッド
	''' </summary>
	''' <param name="flg">true:実行中　false:停止中</param>
	''' <remarks></remarks>
	Private Sub OnOff(ByVal flg As Boolean)
		' Button1.Enabled is the stop flag that DoNext2 and DoNext3 check.
		Try
			If flg = True Then
				Me.Button1.Enabled = False
				Me.Button2.Enabled = True
				DoProcess()
			Else
				Me.Button1.Enabled = True
				Me.Button2.Enabled = False
			End If
		Catch ex As Exception
			DebugUtil.CatchException(ex)
		End Try
	End Sub

	''' <summary>
	''' メイン処理(起動時の処理)
	''' </summary>
	''' <remarks></remarks>
	Private Sub DoProcess()
		'ユーザーデータ等の読み込み
		ReadUserInfo()

		'1つ目のユーザーの処理を実行
		DoNext2()
	End Sub

	''' <summary>
	''' 処理を継続するかを判断して、処理を次に進める
	''' </summary>
	''' <remarks></remarks>
	Private Sub DoNext2()
		' Checks the stop flag and the trial limits, then loads the login page; DoNext3 picks the
		' keyword later. When no keywords are left it stops both timers, clears the saved index
		' and closes.
		Try
			If Me.Button1.Enabled Then
				'処理を終了
				Exit Sub
			End If

			' In trial mode, index 9 hands over to Ninsyou4; beyond 9, a trial title closes the
			' form.
			If currentIndex = 9 AndAlso Not Ninsyou4() Then
				Exit Sub
			End If

			If currentIndex > 9 AndAlso Me.Text.Contains("【試用版】") Then
				MessageBox.Show("試用版の使用回数制限に達しました。処理を終了します。")
				Me.Close()
				Exit Sub
			End If

			System.GC.Collect()
			System.GC.WaitForPendingFinalizers()

			' Any currentIndex below userList.Length counts as work left, including -1 at a fresh
			' start.
			If userList.Length > currentIndex Then
				Me.Text = String.Format(ME_TEXT, currentIndex + 1, maxCount)

				Ninsyou3()

				' Lets the login branch of DoNext3 fill in the form once this page loads.
				isStart = True

				'1-a.ログインページへ移動
				readerUrl = "http://incomes-plus.jp/affiliater_pc/login.php"
				DoUrl(readerUrl)
			Else
				' -1 is saved so that the next launch starts from the first keyword.
				Me.Timer1.Enabled = False
				Me.Timer2.Enabled = False

				'処理が終了したので、-1にして、現在の実行中のリストの内容をクリア
				My.Settings.currentIndex = -1
				My.Settings.Save()
				ToolListUtil.WriteToolListFilePath(False)

				MessageBox.Show("処理が終了しました。")
				Me.Close()
			End If
		Catch ex As Exception
			DebugUtil.CatchException(ex)
			' After an error the same step is attempted again.
			DoNext2()
		Finally

		End Try
	End Sub

	''' <summary>
	''' ページの読み込みが終わったら、ページに応じて処理を進める
	''' </summary>
	''' <remarks></remarks>
	Private Sub DoNext3()
		' Runs from both timers, identifies the loaded page by its URL and performs one step: log
		' in, open product links, search the next keyword or click the next tag button, read the
		' tag detail, then return to the list. Each step ends by clicking or navigating, and the
		' Finally re-arms Timer1 for the next page.
		Dim document As mshtml.HTMLDocument = Nothing
		Dim elements As IHTMLElementCollection = Nothing
		Dim ERROR_TEXT As String = "このページは表示できません"

		Try
			If Button1.Enabled Then
				Exit Sub
			End If

			document = WebBrowser1.Document.DomDocument
			Application.DoEvents()
			'2016/09/11 エラーの場合は、再読み込み
			If document.title.Contains(ERROR_TEXT) Then
				' currentIndex is stepped back so that the keyword loop's increment lands on this
				' keyword again after the reload.
				currentIndex = currentIndex - 1
				DoUrl(readerUrl)
				Exit Sub
			End If
			Dim url As String = document.url
			Dim orgBody As String = ""
			If Not document.body Is Nothing Then
				orgBody = document.body.innerText
			End If
			' The URL fragments are distinct: item_tag.php does not occur inside
			' item_tag_detail.php, so the detail page is never taken for the list.
			If url.Contains("incomes-plus.jp/affiliater_pc/login.php") Then
				If Me.isStart = False Then
					Exit Sub
				End If
				'ログイン情報(ID/Password)を入力
				isStart = False

				If Not HtmlUtil.SetHtmlTextArea(document, "data[affiliater][login_id]", Me.loginId) Then
					Call DoUrl(readerUrl)
					Exit Sub
				End If

				If Not HtmlUtil.SetHtmlTextArea(document, "data[affiliater][password]", Me.loginPass) Then
					Call DoUrl(readerUrl)
					Exit Sub
				End If

				isStart = True

				'1-d.OKボタン押下
				Me.Timer1.Enabled = False
				Me.Timer2.Enabled = False

				Application.DoEvents()

				' The button is pressed with a real mouse click. The form is shrunk to 200 by 200
				' at the screen's top-left and the button scrolled into view so that the fixed
				' cursor point set by SetMouseMove lands on it; changing either breaks login.
				Dim ele As HTMLInputElement = document.getElementById("commit")
				If Not ele Is Nothing Then
					Application.DoEvents()
					Me.WindowState = FormWindowState.Normal
					Application.DoEvents()
					Me.Activate()
					Application.DoEvents()
					Me.Focus()
					Application.DoEvents()
					Me.Left = 0
					Me.Top = 0
					Me.Width = 200
					Me.Height = 200
					ele.scrollIntoView()
					Application.DoEvents()
					SetMouseMove()
					Application.DoEvents()
					SetMouseClick()
				Else
					Application.DoEvents()
				End If

			ElseIf url.Contains("incomes-plus.jp/affiliater_pc/admin/index.php") Then
				'2.ページが切り替わる
				'	"商品リンク"のリンクをクリック
				WindowState = FormWindowState.Maximized
				Application.DoEvents()

				' This page starts each keyword, so the tag-button cursor and the lists are
				' cleared here; DoFTP navigates back here for that reason.
				parentLinkIndex = 0

				linkTitleList = New ArrayList
				linkItemList = New ArrayList
				linkPriceList = New ArrayList

				elements = document.getElementsByTagName("a")
				For Each element As HTMLAnchorElement In elements
					If element.innerText = "商品リンク" Then
						element.click()
						Exit For
					End If
				Next

			ElseIf url.Contains("http://incomes-plus.jp/affiliater_pc/admin/item_tag.php") Then
				'5.ページが切り替わったら、下記のリンクをクリック
				'検索キーワードを入れる
				Dim textFocusElement As HTMLTextAreaElement = document.getElementById("search_data[item_name]")
				' A filled box means results are showing. An empty box, or a body containing this
				' marker text, goes to the Else branch, which picks and searches the next keyword.
				If textFocusElement.value <> "" AndAlso Not orgBody.Contains("該当：件（/ページ）") Then
					'検索結果
					listUrl = url
					elements = document.getElementsByTagName("Input")
					Dim cnt As Integer = 0
					For Each element As HTMLInputElement In elements
						cnt += 1
						' Elements before parentLinkIndex are skipped, and the index grows by one
						' for each element examined. Example: clicking the third Input leaves 3;
						' CONTINUE2 lowers it to 2, so the next pass re-examines from the second
						' element and the title check skips the one already taken.
						If cnt < parentLinkIndex Then
							'continue
						Else
							parentLinkIndex += 1
							If element.value = "タグ発行" Then
								' The row HTML two levels up is compared with each collected
								' title. An empty collected title matches every row.
								Dim parentHtml As String = element.parentElement.parentElement.outerHTML
								Dim find As Boolean = False
								For Each targetItem As String In linkTitleList
									If parentHtml.Contains(targetItem) Then
										find = True
										Exit For
									End If
								Next
								If Not find Then
									currentPrice = ""
									element.click()
									Exit Sub
								End If
							End If
						End If
					Next
					' Every button on this page has been handled, so the next page of 30 opens
					' with the cursor reset; when there is no next page, the keyword is published.
					elements = document.getElementsByTagName("a")
					For Each element As HTMLAnchorElement In elements
						If Not element.innerText Is Nothing AndAlso element.innerText.StartsWith("次の30件") Then
							parentLinkIndex = 0
							element.click()
							Exit Sub
						End If
					Next
					DoFTP()
					Exit Sub
				Else
					' With nine items collected, Ninsyou4 may end the run; above nine, a trial
					' title publishes and closes.
					If linkItemList.Count = 9 AndAlso Not Ninsyou4() Then
						Exit Sub
					End If

					If linkItemList.Count > 9 AndAlso Me.Text.Contains("【試用版】") Then
						MessageBox.Show("試用版の使用回数制限に達しました。処理を終了します。")
						DoFTP()
						Me.Close()
						Exit Sub
					End If

					Dim keyword As String = ""
					Do While (True)
						' The index saved is the one before the increment, so a restart resumes at
						' the keyword being started now.
						My.Settings.currentIndex = currentIndex
						My.Settings.Save()
						currentIndex = currentIndex + 1
						' Running past the end leaves through Exit Try into the shutdown code
						' after End Try.
						If userList.Length <= currentIndex Then
							'処理するキーワードがないので終了
							Exit Try
						End If
						Me.Text = String.Format(ME_TEXT, currentIndex + 1, maxCount)
						keyword = userList(currentIndex).Trim
						If My.Settings.IsUnique Then
							' Split on CR only; Trim removes the LF left at the start of each
							' piece. A repeat is blanked, and WriteUserInfo drops it from the file
							' when IsDeleteKeyword is on.
							For Each pastKeyword As String In Me.pastKeywordList.Split(New Char() {vbCr})
								If keyword.Equals(pastKeyword.Trim) Then
									keyword = ""
									userList(currentIndex) = ""
									WriteUserInfo()
									Exit For
								End If
							Next
						End If
						If Not String.IsNullOrEmpty(keyword) Then
							Exit Do
						End If
						'空なら次へ
					Loop

					' currentIndex already points at this keyword, so after this reload the
					' keyword loop moves on to the next one.
					If Not HtmlUtil.SetHtmlTextArea(document, "search_data[item_name]", keyword) Then
						Call DoUrl(readerUrl)
						Exit Sub
					End If

					'＊＊＊１．検索したら、下記のリンクが増える。
					'
					'		URLは不定
					'		「html」FORMの「0」番目子要素の「1」番目子要素の「0」番目「Input」タグ(例：.html/cd/html/form[0]/input[0]
					'   "検索"のリンク
					'       「html」FORMの「0」番目子要素の「1」番目子要素の「1」番目「Input」タグ(例：.html/cd/html/form[0]/input[1]
					'   検索結果のタグ発行のリンク
					'		「html」FORMの「1」番目子要素の「1」番目子要素の「1」番目「Input」タグ(例：.html/cd/html/form[1]/input[1]
					'		「html」FORMの「1」番目子要素の「1」番目子要素の「5」番目「Input」タグ(例：.html/cd/html/form[1]/input[5]
					'		「html」FORMの「1」番目子要素の「1」番目子要素の「9」番目「Input」タグ(例：.html/cd/html/form[1]/input[9]
					'		「html」FORMの「1」番目子要素の「1」番目子要素の「13」番目「Input」タグ(例：.html/cd/html/form[1]/input[13]
					'		．．．n番目ずつ増加
					'
					'   検索結果のタグ発行のリンク(赤一色)
					'		「html」FORMの「1」番目子要素の「1」番目子要素の「2」番目「Input」タグ(例：.html/cd/html/form[1]/input[2]
					'		「html」FORMの「1」番目子要素の「1」番目子要素の「6」番目「Input」タグ(例：.html/cd/html/form[1]/input[6]
					'		「html」FORMの「1」番目子要素の「1」番目子要素の「10」番目「Input」タグ(例：.html/cd/html/form[1]/input[10]
					'		．．．n番目ずつ増加
					'

					'"検索"をクリック
					elements = document.getElementsByTagName("Input")
					' The results come back on item_tag.php with the box filled, which sends the
					' next pass into the results branch.
					For Each element As HTMLInputElement In elements
						If element.value = "検索" Then
							element.click()
							Exit For
						End If
					Next
					Application.DoEvents()
					Exit Sub
				End If
			ElseIf url.Contains("incomes-plus.jp/affiliater_pc/admin/item_tag_detail.php") Then
				'例：http://incomes-plus.jp/affiliater_pc/admin/item_tag.php?action=search&keyword=ku3en&page=all
				'＊＊６（省略可）．検索し終わると、select_data[media_id]というIDのドロップダウンが現れる
				'       選択する場合は、"インカムスリニューアル"をセット
				'＊＊７（省略可）．検索し終わると、select_data[code_id]というIDのドロップダウンが現れる
				'       選択する場合は、"インカムスリニューアル"をセット
				Dim mediaElement As HTMLSelectElement = document.getElementById("select_data[media_id]")
				' Each optional dropdown is set and confirmed, one per page load, before the tag
				' is read. If the media dropdown is missing, control falls to CONTINUE2 and
				' nothing is collected.
				If mediaElement Is Nothing Then
				Else
					If mediaElement.value = "" Then
						'まだメディア項目が設定されていない
						Call HtmlUtil.SetSelectOption(document, "select_data[media_id]", "インカムスリニューアル")
						Call HtmlUtil.ClickInputElement(document, "←(1)メディア選択")
						Exit Sub
					Else
						Dim codeElement As HTMLSelectElement = document.getElementById("select_data[code_id]")
						If codeElement Is Nothing Then
						ElseIf codeElement.value = "" Then
							Call HtmlUtil.SetSelectOption(document, "select_data[code_id]", "インカムスリニューアル")
							Call HtmlUtil.ClickInputElement(document, "←(2)コード選択")
							Exit Sub
						Else
							Dim body As String = ""
							Dim price As String = ""
							Dim title As String = ""
							Try
								' The first TextArea holds the tag, which is unescaped for angle
								' brackets only. Title and price come from mainContents.
								Dim textElement As HTMLTextAreaElement = document.getElementsByTagName("TextArea").item(0)
								If textElement Is Nothing Then
									GoTo CONTINUE2
								Else
									body = textElement.value
									body = body.Replace("&lt;", "<")
									body = body.Replace("&gt;", ">")
									currentPrice = ""
									Dim div As HTMLDivElement = document.getElementById("mainContents")
									If div Is Nothing Then
										GoTo CONTINUE2
									End If
									Dim tempStr As String = div.innerHTML

									' Example: "商品名</TH><TD>Bag A</TD>" is cut after the
									' three-character label, then after "<TD>" (matched
									' case-insensitively), then at the next "<", giving "Bag A".
									Dim ind As Integer = tempStr.IndexOf("商品名")
									If ind = -1 Then
										GoTo NEXT_OBJ
									End If
									tempStr = tempStr.Substring(ind + 3)
									ind = tempStr.IndexOf("<TD>", StringComparison.CurrentCultureIgnoreCase)
									If ind = -1 Then
										GoTo NEXT_OBJ
									End If
									tempStr = tempStr.Substring(ind + 4)
									ind = tempStr.IndexOf("<")
									If ind = -1 Then
										GoTo NEXT_OBJ
									End If
									tempStr = tempStr.Substring(0, ind)
									' Only NUL characters are trimmed, so surrounding spaces stay.
									title = tempStr.Trim(New Char() {Chr(0)})

									tempStr = div.innerHTML
									ind = tempStr.IndexOf("販売価格")
									If ind = -1 Then
										GoTo NEXT_OBJ
									End If
									' The price follows the same steps after the four-character
									' label, and yen signs are trimmed from both ends: "1,980円"
									' becomes "1,980".
									tempStr = tempStr.Substring(ind + 4)
									ind = tempStr.IndexOf("<TD>", StringComparison.CurrentCultureIgnoreCase)
									If ind = -1 Then
										GoTo NEXT_OBJ
									End If
									tempStr = tempStr.Substring(ind + 4)
									ind = tempStr.IndexOf("<")
									If ind = -1 Then
										GoTo NEXT_OBJ
									End If
									tempStr = tempStr.Substring(0, ind)
									currentPrice = tempStr.Trim(New Char() {"円"c})
								End If
							Catch ex As Exception
								DebugUtil.CatchException(ex)
								currentPrice = ""
							End Try
NEXT_OBJ:
							' A missing label jumps here with the fields read so far. The item is
							' still stored unless its tag equals the last one stored, which stops
							' a second pass over the same detail page from adding it twice.
							If linkItemList.Count > 0 Then
								If linkItemList(linkItemList.Count - 1) = body Then
									GoTo CONTINUE2
								End If
							End If
							linkItemList.Add(body)
							linkTitleList.Add(title)
							linkPriceList.Add(currentPrice)

							' GetTarget is the number of tags per keyword; reaching it publishes
							' at once instead of returning to the list.
							If linkItemList.Count >= My.Settings.GetTarget Then
								DoFTP()
								Exit Sub
							End If
						End If
					End If
				End If
CONTINUE2:
				' parentLinkIndex goes back one so that the list pass resumes just before the
				' clicked button. currentIndex goes back one so that a list with an empty search
				' box makes the keyword loop search this keyword again.
				parentLinkIndex = parentLinkIndex - 1
				currentIndex = currentIndex - 1
				Call HtmlUtil.ClickInputElement(document, "一覧へ戻る")
				Exit Sub
			End If
			Exit Sub

		Catch ex As Exception
			DebugUtil.CatchException(ex)
			DoNext2()
			Exit Sub
		Finally
			' Runs on every exit, including the Exit Sub paths, so Timer1 keeps re-running this
			' handler.
			Timer1.Enabled = True
		End Try

		' Reached only through Exit Try once the keywords are used up. It runs the optional
		' ProcessEndExe, clears the saved index and closes.
		Me.Timer1.Enabled = False

		If My.Settings.ProcessEndExe.Length > 0 Then
			Try
				System.Diagnostics.Process.Start(My.Settings.ProcessEndExe)
			Catch ex As Exception
				DebugUtil.CatchException(ex)
			End Try
		End If

		'なにもする場所がないので終了。
		'処理が終了したので、-1にして、現在の実行中のリストの内容をクリア
		Me.Timer1.Enabled = False
		Me.Timer2.Enabled = False
		My.Settings.currentIndex = -1
		My.Settings.Save()
		ToolListUtil.WriteToolListFilePath(False)
		If My.Settings.ShowProcessEndMessage Then
			MessageBox.Show("処理が終了しました。")
		End If
		Me.Close()
	End Sub

	''' <summary>
	''' SetMouseClick sends a left down and then a left up with no move flag, which clicks at the
	''' current cursor position.
	''' </summary>
	Private Const MOUSEEVENTF_LEFTUP As Integer = &H4
	Private Const MOUSEEVENTF_LEFTDOWN As Integer = &H2
	Private Const MOUSEEVENTF_MIDDLEDOWN As Integer = &H20
	Private Const MOUSEEVENTF_MIDDLEUP As Integer = &H40
	Private Const MOUSEEVENTF_RIGHTDOWN As Integer = &H8
	Private Const MOUSEEVENTF_RIGHTUP As Integer = &H10

	Private Declare Ansi Sub mouse_event Lib "user32" (ByVal dwFlags As Integer, ByVal dx As Integer, ByVal dy As Integer, ByVal cButtons As Integer, ByVal dwExtraInfo As IntPtr)

	Private Sub SetMouseMove()
		' Screen coordinates, not form coordinates.
		System.Windows.Forms.Cursor.Position = New Point(25, 35)
		Call Application.DoEvents()
	End Sub

	Private Sub SetMouseClick()
		Call mouse_event(MOUSEEVENTF_LEFTDOWN, 0, 0, 0, 0)
		Call Application.DoEvents()
		Call mouse_event(MOUSEEVENTF_LEFTUP, 0, 0, 0, 0)
		Call Application.DoEvents()
	End Sub

	''' <summary>
	''' Empties Temp, writes the collected items into paged HTML files there and uploads them to a
	''' numbered or per-keyword FTP folder. It then records the keyword and its address, and either
	''' loads the admin page for the next keyword or stops when the licence check fails.
	''' </summary>
	Private Sub DoFTP()
		Me.Timer1.Enabled = False

		Try
			' Temp is cleared so that only this keyword's pages are uploaded; a file that cannot
			' be deleted stays and is uploaded too.
			Dim oldFiles() As String = System.IO.Directory.GetFiles(Application.StartupPath & "\Temp")
			For Each oldFile As String In oldFiles
				Try
					System.IO.File.Delete(oldFile)
				Catch ex As Exception
					'何もしない
				End Try
			Next
		Catch ex As Exception
			DebugUtil.CatchException(ex)
		End Try
		Try
			Dim aspName As String = "インカムス"
			Dim body As String = "", itemHtml As String = ""
			Dim cnt As Integer = 0, page As Integer = 1
			' Example: 25 items with PagingTarget 10 give index.html (items 1 to 10), index2.html
			' (11 to 20) and index3.html (21 to 25). With no items, no file is written.
			For i As Integer = 0 To linkItemList.Count - 1
				itemHtml = Me.templateItem
				itemHtml = itemHtml.Replace("%ITEM_TITLE%", CStr(linkTitleList(i)))
				itemHtml = itemHtml.Replace("%ITEM_URL%", CStr(linkItemList(i)))
				' The URL and image placeholders both receive the whole tag HTML.
				itemHtml = itemHtml.Replace("%ITEM_IMAGE%", CStr(linkItemList(i)))
				itemHtml = itemHtml.Replace("%ITEM_PRICE%", CStr(linkPriceList(i)))
				itemHtml = itemHtml.Replace("%ITEM_NO%", i + 1)
				body &= itemHtml
				cnt += 1
				' A PagingTarget of zero or less closes a page after every item.
				If cnt >= My.Settings.PagingTarget OrElse i = linkItemList.Count - 1 Then
					'ファイルに書き込む
					itemHtml = Me.templateBody
					itemHtml = itemHtml.Replace("%ASP%", aspName)
					itemHtml = itemHtml.Replace("%KEYWORD%", userList(currentIndex))
					itemHtml = itemHtml.Replace("%ITEM%", body)
					Dim paging As String = ""
					Dim isFirst As Boolean = False, isEnd As Boolean = False
					' The first page gets no back link, the last gets no next link, and page 2 links
					' back to index.html.
					If i = linkItemList.Count - 1 Then
						If page = 1 Then
							isFirst = True
							isEnd = True
						Else
							isFirst = False
							isEnd = True
						End If
					Else
						If page = 1 Then
							isFirst = True
							isEnd = False
						Else
							isFirst = False
							isEnd = False
						End If
					End If
					If Not isFirst Then
						If page = 2 Then
							paging &= "<a href=""index.html"">前へ</a>　"
						Else
							paging &= "<a href=""index" & page - 1 & ".html"">前へ</a>　"
						End If
					End If
					If Not isEnd Then
						paging &= "<a href=""index" & page + 1 & ".html"">次へ</a>"
					End If
					itemHtml = itemHtml.Replace("%PAGING%", paging)
					Dim fileWriteName As String
					If page = 1 Then
						fileWriteName = "index.html"
					Else
						fileWriteName = "index" & page & ".html"
					End If
					System.IO.File.WriteAllText(Application.StartupPath & "\Temp\" & fileWriteName, itemHtml, Me.TEXT_ENCODING)
					itemHtml = ""
					body = ""
					page = page + 1
					cnt = 0
				End If
			Next

		Catch ex As Exception
			DebugUtil.CatchException(ex)
		End Try
		Dim f As String = ""
		Dim ftp() As String = Nothing
		Try
			' With IsMakeFTPDir, the first FTP line serves every keyword and the folder number is
			' counted up here unless search mode sets it later. Otherwise the line at currentIndex
			' is used, so ftp.txt needs a line for each keyword.
			If My.Settings.IsMakeFTPDir = True Then
				ftp = Me.ftpList(0).Trim.Split(New Char() {","c})
				If My.Settings.IsMakeFTPDirSearch = False Then
					ftpDirectoryIndex += 1
				End If
			Else
				ftp = Me.ftpList(currentIndex).Trim.Split(New Char() {","c})
			End If

			Dim web As New System.Net.WebClient()
			web.Credentials = New System.Net.NetworkCredential(ftp(0), ftp(1))
			f = ftp(2)
			If Not f.StartsWith("ftp://") Then
				f = "ftp://" & f
			End If
			If Not f.EndsWith("/") Then
				f += "/"
			End If

			If My.Settings.IsMakeFTPDir = True Then
				'まず、リストを取得して、空いているフォルダ番号を探す

				Dim ftpres As System.Net.FtpWebResponse = Nothing
				Dim ftpreq As System.Net.FtpWebRequest = Nothing
				Dim mkdir As Boolean = True
				' An NLST listing of the base decides the number. Without search mode, a folder
				' with the current number is reused and no MKD is sent. With search mode, the
				' number rises until it is absent from the listing.
				If linkItemList.Count > 0 Then
					Try
						Dim ftpUri As New Uri(f)
						System.Net.WebRequest.DefaultWebProxy = Nothing
						ftpreq = DirectCast(System.Net.WebRequest.Create(ftpUri), System.Net.FtpWebRequest)
						ftpreq.Credentials = New System.Net.NetworkCredential(ftp(0), ftp(1))
						ftpreq.Method = "NLST"
						ftpreq.KeepAlive = False
						ftpreq.UsePassive = My.Settings.UsePassive
						ftpreq.Timeout = My.Settings.FTPTimeout
						ftpreq.Proxy = Nothing
						ftpres = ftpreq.GetResponse()
						Dim strm As System.IO.StreamReader = New System.IO.StreamReader(ftpres.GetResponseStream())
						Dim list As String = strm.ReadToEnd
						If My.Settings.IsMakeFTPDirSearch = False Then
							For Each s As String In list.Split(New Char() {vbCr})
								Dim v() As String = s.Split(New Char() {" "c})
								Dim foldername As String = v(v.Length - 1).Trim
								If ftpDirectoryIndex.ToString.Equals(foldername) Then
									mkdir = False
									Exit For
								End If
							Next
						Else
							DebugUtil.DebugWriter(DateTime.Now.ToString)

							DebugUtil.DebugWriter("BEFORE>" & ftpDirectoryIndex)

							DebugUtil.DebugWriter("0>" & list)
							Dim lastName As String = ""
							Dim lists1 As String() = list.Split(New Char() {vbCr})
							Dim lists2 As String() = list.Split(New Char() {vbLf})
							Dim lists As String()
							' The line break that yields more pieces is used, so CRLF, CR-only and
							' LF-only listings all split.
							If lists1.Length > lists2.Length Then
								lists = lists1
							Else
								lists = lists2
							End If
							' Scans repeat until a full pass finds no match, comparing only the
							' last space-separated word of each line. A listing of 1, 2 and 3 with
							' index 1 ends at 4.
							Do While (True)
								Dim find As Boolean = False
								For Each s As String In lists
									Dim v() As String = s.Split(New Char() {" "c})
									Dim foldername As String = v(v.Length - 1).Trim
									foldername = foldername.Replace(vbCr, "").Replace(vbLf, "")
									lastName = foldername
									If ftpDirectoryIndex.ToString.Equals(foldername) Then
										find = True
										ftpDirectoryIndex += 1
										Exit For
									End If
								Next
								If find = False Then
									Exit Do
								End If
							Loop
							DebugUtil.DebugWriter("AFTER>" & ftpDirectoryIndex & "/" & lastName & "/" & lists1.Length & "/" & lists2.Length)
						End If

						strm.Close()
						ftpres.Close()
					Catch ex As Exception
						'OK
						DebugUtil.DebugWriter("LIST:" & ex.ToString)
						' A WebException is only written to the debug log; other errors are also
						' passed to CatchException. Either way, the number chosen so far is used.
						If Not ex.GetType.Equals(GetType(System.Net.WebException)) Then
							DebugUtil.CatchException(ex)
						End If
					Finally
						If ftpreq IsNot Nothing Then
							ftpreq.Abort()
							ftpreq = Nothing
						End If
						If ftpres IsNot Nothing Then
							ftpres.Close()
							ftpres = Nothing
						End If
					End Try
				End If
				' ff keeps the base so that each retry rebuilds f from it. An MKD refused with 550,
				' as on an existing folder, moves to the next number and tries again.
				Dim ff As String = f
Retry1:
				'未使用のフォルダ番号を探す
				Try
					f = ff & ftpDirectoryIndex.ToString & "/"
					' With mkdir False or no items, no request is sent and f just points at the
					' numbered folder.
					If mkdir AndAlso linkItemList.Count > 0 Then
						Dim uri As New Uri(f)
						ftpreq = DirectCast(System.Net.WebRequest.Create(uri), System.Net.FtpWebRequest)
						ftpreq.Credentials = New System.Net.NetworkCredential(ftp(0), ftp(1))
						ftpreq.Method = "MKD"
						ftpreq.KeepAlive = False
						ftpreq.UsePassive = My.Settings.UsePassive
						ftpreq.Timeout = My.Settings.FTPTimeout
						ftpreq.Proxy = Nothing
						ftpres = ftpreq.GetResponse()
					End If
				Catch ex As Exception
					'OK
					DebugUtil.DebugWriter("SEND:" & f & vbCrLf & ex.ToString)
					If Not ex.GetType.Equals(GetType(System.Net.WebException)) Then
						DebugUtil.CatchException(ex)
					End If
					' Any other failure, such as a refused login or no server, goes to the outer
					' Catch and skips the upload.
					Dim reply As System.Net.FtpWebResponse = TryCast(TryCast(ex, System.Net.WebException)?.Response, System.Net.FtpWebResponse)
					If reply Is Nothing OrElse reply.StatusCode <> System.Net.FtpStatusCode.ActionNotTakenFileUnavailable Then
						Throw
					End If
					ftpDirectoryIndex += 1
					GoTo Retry1
				Finally
					If ftpreq IsNot Nothing Then
						ftpreq.Abort()
						ftpreq = Nothing
					End If
					If ftpres IsNot Nothing Then
						ftpres.Close()
						ftpres = Nothing
					End If
				End Try
			End If
			' Each file goes to f plus its bare name and is deleted locally only after a
			' successful upload. A failure is logged and the loop continues.
			If linkItemList.Count > 0 Then
				Dim files() As String = System.IO.Directory.GetFiles(Application.StartupPath & "\Temp")
				For Each fn As String In files
					Dim aFileName As String
					Try
						aFileName = System.IO.Path.GetFileName(fn)
						web.UploadFile(f & aFileName, fn)
						System.IO.File.Delete(fn)
					Catch ex As Exception
						DebugUtil.DebugWriter("UP:" & f & fn.Substring(fn.LastIndexOf("\") + 1) & vbCrLf & fn & vbCrLf & ex.ToString)
						DebugUtil.CatchException(ex)
					End Try
				Next
			End If
			web.Dispose()
			web = Nothing
		Catch ex As Exception
			DebugUtil.CatchException(ex)
		End Try

		' The keyword is recorded as processed even when nothing was found or the upload failed.
		Me.pastKeywordList &= userList(currentIndex) & vbCrLf
		If linkItemList.Count > 0 Then
			f = f.Replace(ftp(2), ftp(3))
			Me.registList &= userList(currentIndex) & ",http://" & f.Replace("ftp://", "") & vbCrLf
		End If
		WriteUserInfo()
		' The admin page makes DoNext3 reset the lists and search the next keyword.
		If NinsyouCheck() = True Then
			DoUrl("http://incomes-plus.jp/affiliater_pc/admin/index.php?pg=sales_direct_link")
		Else
			Me.Timer1.Enabled = False
			Me.Timer2.Enabled = False
			My.Settings.currentIndex = -1
			My.Settings.Save()
			ToolListUtil.WriteToolListFilePath(False)
			MessageBox.Show("試用版の使用回数制限に達しました。処理を終了します。")
			Me.Close()
		End If
	End Sub

	''' <summary>
	''' WebBrowser1に指定されたURLを読み込む(Sleepをしていないので比重はあり)
	''' </summary>
	''' <param name="strUrl">対象のURL</param>
	''' <remarks></remarks>
	Private Sub DoUrl(ByVal strUrl As String)
		' Timer1 is armed before navigating, so DoNext3 still runs after the interval even if the
		' page never finishes loading. A malformed address throws from the Uri constructor.
		Me.Timer1.Enabled = True
		Dim uri As New System.Uri(strUrl)
		If Not WebBrowser1 Is Nothing Then
			If Not WebBrowser1.IsDisposed Then
				WebBrowser1.Navigate(uri)
			End If
		End If
	End Sub


	''' <summary>
	''' Restarts Timer1's full interval and arms the one-shot Timer2, so DoNext3 runs soon after
	''' each load and again from the watchdog if nothing moved on.
	''' </summary>
	Private Sub WebBrowser1_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
		Try
			'ドキュメントの読み込みが終わったとき、一度停止して、再度Timer1をスタートさせる
			Me.Timer1.Stop()
			Me.Timer1.Start()
			Me.Timer2.Enabled = True

		Catch ex As Exception
			DebugUtil.CatchException(ex)
		Finally

		End Try
	End Sub

	Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
		Try
			Form2.ShowDialog()
		Catch ex As Exception
			DebugUtil.CatchException(ex)
		End Try
	End Sub

	Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
		Try
			FormHelp.ShowDialog()
		Catch ex As Exception
			DebugUtil.CatchException(ex)
		End Try
	End Sub

	''' <summary>
	''' Stops a load still in progress and disables this timer; the Finally in DoNext3 turns it back
	''' on.
	''' </summary>
	Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
		Try
			WebBrowser1.Stop()
			Me.Timer1.Enabled = False
			DoNext3()
		Catch ex As Exception
			DebugUtil.CatchException(ex)
		End Try
	End Sub

	''' <summary>
	''' One-shot: it is turned off before DoNext3 runs and armed again only by the next
	''' DocumentCompleted.
	''' </summary>
	Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
		Try
			Me.Timer2.Enabled = False
			Me.DoNext3()
		Catch ex As Exception
			DebugUtil.CatchException(ex)
		End Try
	End Sub
End Class
