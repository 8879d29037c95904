<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormHelp
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(12, 12)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(616, 340)
        Me.TextBox1.TabIndex = 1
        Me.TextBox1.Multiline = True
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Lines = New String() {"このツールは、インカムスにログインして、キーワードごとに商品を検索し、商品のタグを集めてページ（HTML）を作り、FTPでアップロードします。", "", "■ 用意するファイル（すべて Shift-JIS で保存してください）", "・Incomes\Keyword.txt : 検索するキーワードを1行に1つ書きます。ファイルの場所は「設定変更」で変えられます。", "・Incomes\loginData.txt : 1行目に「ID,パスワード」を書きます。", "・Incomes\ftp.txt : 「FTPユーザー,パスワード,FTPの基準フォルダ,公開URLの基準」を書きます。「FTPディレクトリ自動生成」が有効なときは1行、無効なときはキーワードごとに1行です。", "・template_body.txt : ページのひな形です。%ASP%、%KEYWORD%、%ITEM%、%PAGING% が置き換わります。", "・template_item.txt : 商品1件分のひな形です。%ITEM_TITLE%、%ITEM_URL%、%ITEM_IMAGE%、%ITEM_PRICE%、%ITEM_NO% が置き換わります。", "", "■ ボタン", "・実行/再開 : 処理を始めます。中止したときは続きから再開します。", "・一時中止 : 処理を止めます。", "・設定変更 : 取得件数、ページング件数、FTPなどの設定を変えます。", "", "■ 処理が書き出すファイル", "・Temp\index.html、index2.html … : アップロードするページ", "・RegistList.txt : 「キーワード,公開URL」の一覧", "・pastKeywordList.txt : 処理したキーワード", "・ftpDirectoryIndex.txt : FTPフォルダの番号"}
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(553, 361)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "閉じる"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'FormHelp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(640, 396)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.TextBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.CancelButton = Me.Button1
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ヘルプ"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
