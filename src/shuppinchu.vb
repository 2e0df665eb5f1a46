' Loads the user's active listings page by page in the embedded browser, scrapes each item link
' with its price and time-left strings, and fills the grid, from which items can be bulk-cancelled
' or exported to CSV. Each completed document runs shuppinchu_input, which refreshes the kingaku
' and timeleft arrays from pagehtml and pairs the n-th item link with the n-th price and time. A
' page with at least 30 item links triggers navigation to the next page, so loading repeats until
' a shorter page arrives. Bulk cancellation copies cancel URLs into ListBox1, and Timer1 opens
' them through itemcancel, tracked by cancelnum and cancelflg.
Imports System.Text.RegularExpressions

Public Class shuppinchu
    Dim pagehtml As String
    ''' <summary>
    ''' Running row count across all pages; it numbers the No column and bounds the CSV loop, and
    ''' only Button2_Click resets it.
    ''' </summary>
    Dim all_shuppin_num As Integer = 0
    ''' <summary>
    ''' Price strings for the current page in 30 slots (0 to 29), matching the 30-item page size;
    ''' each page overwrites slots but never clears them.
    ''' </summary>
    Dim kingaku(29) As String
    ''' <summary>
    ''' Time-left strings for the current page, in the same 30 slots as kingaku.
    ''' </summary>
    Dim timeleft(29) As String

    'フォームロード後
    Private Sub shuppinchu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = Form1.Icon

        WebBrowser1.ScriptErrorsSuppressed = True
        ' Page counter that shuppinchu_input advances; starting at 1 means the first request
        ' carries no page query.
        shuppinchu_finpagenum = 1             'ページ番号を1に
        loading_disp()                       'ロード画面表示
        ' Navigation is asynchronous, so the columns below exist before DocumentCompleted adds
        ' rows.
        WebBrowser1.Navigate(shuppinchuurl)

        '列
        DataGridView1.ColumnCount = 6
        DataGridView1.Columns(0).Name = "No"
        DataGridView1.Columns(1).Name = "タイトル"
        DataGridView1.Columns(2).Name = "価格"
        DataGridView1.Columns(3).Name = "残り時間"
        DataGridView1.Columns(4).Name = "商品URL"
        DataGridView1.Columns(5).Name = "キャンセルURL"

        '5・6列目は表示しない
        DataGridView1.Columns(4).Visible = False  '商品URL
        DataGridView1.Columns(5).Visible = False  'キャンセルURL

        '列タイトル位置合わせ
        DataGridView1.Columns("No").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridView1.Columns("No").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridView1.Columns("価格").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridView1.Columns("価格").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns("残り時間").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridView1.Columns("残り時間").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        'ソート不可
        For Each column As DataGridViewColumn In DataGridView1.Columns
            column.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        '列幅調整
        list_width_chousei()
    End Sub

    'ロード画面表示
    Public Sub loading_disp()
        ' Centres the loading form over this form using integer division.
        loading.Left = Me.Left + (Me.Width - loading.Width) \ 2
        loading.Top = Me.Top + (Me.Height - loading.Height) \ 2
        loading.Show()                        'ロード画面表示
        loading.TopMost = True
    End Sub

    '列幅調整
    Private Function list_width_chousei() As Integer
        ' Only the four visible columns are sized; this runs again after each page so widths
        ' follow new rows.
        DataGridView1.AutoResizeColumn(0)     '0列目調整
        DataGridView1.AutoResizeColumn(1)     '1列目調整
        DataGridView1.AutoResizeColumn(2)     '2列目調整
        DataGridView1.AutoResizeColumn(3)     '3列目調整

    End Function

    'ページロード後イベント
    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        ' DocumentCompleted also fires for frames; only the top-level document's URL equals the
        ' browser's, so each page is parsed once.
        If CType(sender, WebBrowser).Url = e.Url Then '一度のみ実行する
            shuppinchu_input()
        End If
    End Sub

    '出品中アイテム表示
    Private Function shuppinchu_input() As Integer
        Dim anum As Integer = 0
        ' A re-authentication page opens h_saininshou instead of parsing, and the loading form
        ' stays open.
        If WebBrowser1.Document.Title.Contains("パスワード再認証") Then
            h_saininshou.Show()
        Else
            'ログイン画面だった場合
            If WebBrowser1.Document.Title.Contains("ログイン") Then
                loading.Close()
                MsgBox("メイン画面から再度ログインしてください。", vbExclamation, "メッセージ")
                Me.Close()
                Exit Function
            Else
                ' Both regex searches below read this snapshot of the current page.
                pagehtml = WebBrowser1.Document.Body.InnerHtml
                kingaku_kensaku()
                timeleft_kensaku()
                ' Every anchor is checked; an item link takes the next price and time slot by
                ' anum, so the pairing holds only if links, prices and times appear in the same
                ' order in the HTML.
                For i = 0 To WebBrowser1.Document.GetElementsByTagName("a").Count - 1
                    Dim title As String = WebBrowser1.Document.GetElementsByTagName("a")(i).InnerText  'タグの中の文字列
                    Dim url As String = WebBrowser1.Document.GetElementsByTagName("a")(i).GetAttribute("href").ToString  'リンク
                    If title Is Nothing Then Continue For
                    If url.Contains("https://www.mbok.jp/_i?i=") And Not title = " " Then    '商品ページ
                        ' The cancel URL keeps the item's i= query value and swaps only the path,
                        ' so both URLs refer to the same item.
                        Dim cancelurl As String = url.Replace("https://www.mbok.jp/_i?i=", "https://www.mbok.jp/_ia_c?i=")
                        DataGridView1.Rows.Add((all_shuppin_num + 1), title, kingaku(anum), timeleft(anum), url, cancelurl)
                        anum = anum + 1
                        all_shuppin_num = all_shuppin_num + 1
                    End If
                Next
                '次のページが存在するか
                If anum >= 30 Then
                    shuppinchu_finpagenum = shuppinchu_finpagenum + 1
                    WebBrowser1.Navigate(shuppinchuurl & "?p=" & shuppinchu_finpagenum)
                Else '次のページが無い場合
                    loading.Close()
                End If
            End If
            ' Runs after every parsed page, so the status shows the cumulative count so far.
            list_width_chousei()
            ToolStripStatusLabel1.Text = all_shuppin_num & "件の出品中アイテムがあります。"
        End If
    End Function

    '価格取得
    Private Function kingaku_kensaku() As Integer
        Dim n As Integer = 0
        Dim m As Match
        ' Captures a table cell that ends in 円, e.g. ">1,200円</td>" gives "1,200円", so a title
        ' such as "500円" is not taken; at most 30 are kept.
        Dim reg As Regex = New Regex("\>([0-9,]+円)\</td>", RegexOptions.IgnoreCase Or RegexOptions.Compiled)  '正規表現
        Dim ms As MatchCollection = reg.Matches(pagehtml)                '同じ文字列が複数存在する場合
        n = 0
        For Each m In ms                      '一致した文字列
            If n > UBound(kingaku) Then Exit For
            kingaku(n) = m.Groups(1).Value  '正規表現で（）で抽出した文字列
            n = n + 1
        Next
    End Function

    '残り時間取得
    Private Function timeleft_kensaku() As Integer
        Dim n As Integer = 0

        Dim m As Match
        ' Captures a number ending in 日, 時間 or 分 between tags, e.g. ">3日<" gives "3日".
        Dim reg As Regex = New Regex("\>([0-9,]+(日|時間|分))\<", RegexOptions.IgnoreCase Or RegexOptions.Compiled)  '正規表現
        Dim ms As MatchCollection = reg.Matches(pagehtml)                '同じ文字列が複数存在する場合
        n = 0
        For Each m In ms                      '一致した文字列
            timeleft(n) = m.Groups(1).Value  '正規表現で（）で抽出した文字列
            n = n + 1
        Next
    End Function

    'ダブルクリックで商品開く
    Private Sub DataGridView1_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        itemcheck.Show()
        ' Opens the hidden item URL of the current row in the itemcheck form.
        itemcheck.WebBrowser1.Navigate(DataGridView1.CurrentRow.Cells(4).Value.ToString)
    End Sub

    '一括出品キャンセル
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' In evaluation mode, hyoukaflg is set by a confirmed run or by Timer1_Tick; after that,
        ' this button only shows the message and opens the license page.
        If hyoukamode AndAlso hyoukaflg Then
            MsgBox("評価版のご利用はここまでとなっています。" & vbCrLf & "ソフトを再起動すればご利用できるようになります。" & vbCrLf & vbCrLf & "正規版は制限がありませんのでご安心ください。" & vbCrLf & "お気に召しましたら正規版ライセンスのご購入宜しくお願い致します。", vbCritical, "メッセージ")
            Process.Start("http://www.vendor.example/software/rembok/index.html#license")
        Else
            Dim ans = MsgBox("選択した商品を一括出品キャンセルしますか？" & vbCrLf & "出品キャンセルした商品は終了アイテムとなります。" & vbCrLf & "商品自体削除されるわけではございません。" & vbCrLf & vbCrLf & "出品キャンセルで生じた損害等は一切責任を負えませんのでご注意ください。", vbOKCancel + vbQuestion, "メッセージ")
            '結果（押されたボタンの値）により判別
            If ans = vbOK Then
                If hyoukamode = True Then
                    ' The flag is set before the run starts, so an evaluation session allows one
                    ' batch.
                    hyoukaflg = True
                End If
                item_cancel()
            Else
            End If
        End If
    End Sub
    '選択アイテム出品キャンセル
    Private Function item_cancel() As Integer
        ' cancelnum indexes ListBox1, so resetting it makes the new batch start at the first URL.
        cancelnum = 0
        ListBox1.Items.Clear()                '一覧を消す
        Dim anum As Integer = 0
        ' 選択行ループ
        For Each r As DataGridViewRow In DataGridView1.SelectedRows()
            ' Collects cancel URLs from hidden column 5 in SelectedRows order.
            ListBox1.Items.Add(r.Cells(5).Value.ToString)
            anum = anum + 1
        Next
        If anum = 0 Then
            MsgBox("商品を選択してください。", vbExclamation, "メッセージ")
        Else
            ' cancelflg lets the first tick open the first URL.
            Timer1.Enabled = True             'タイマー
            cancelflg = True
        End If
    End Function

    'キャンセル遷移間隔
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Each tick first checks stop conditions, then opens at most one URL. In evaluation mode,
        ' hyoukaitemnum caps the count: with a cap of 3 and 5 selected items, the timer stops on
        ' the tick where cancelnum reaches 3, after three pages have opened.
        If hyoukamode Then
            If hyoukaitemnum > ListBox1.Items.Count Then
                If cancelnum > ListBox1.Items.Count - 1 Then  '商品が終了
                    Timer1.Enabled = False
                    cancelflg = False
                    hyoukaflg = True
                End If
            Else
                If cancelnum >= hyoukaitemnum Then
                    Timer1.Enabled = False
                    cancelflg = False
                    hyoukaflg = True
                End If
            End If

        Else
            ' With 2 URLs, the timer stops on the tick where cancelnum becomes 2, after both have
            ' opened.
            If cancelnum > ListBox1.Items.Count - 1 Then  '商品が終了
                Timer1.Enabled = False
                cancelflg = False
            End If
        End If
        ' cancelflg is cleared once a page opens; within this class only item_cancel sets it True,
        ' so a later URL opens only after the flag is raised again.
        If cancelflg Then
            cancelflg = False
            'キャンセル画面の位置を設定
            itemcancel.Left = Me.Left + (Me.Width - itemcancel.Width) \ 2  'フォームの位置
            itemcancel.Top = Me.Top + (Me.Height - itemcancel.Height) \ 2  'フォームの位置
            itemcancel.Show()
            itemcancel.WebBrowser1.Navigate(ListBox1.Items(cancelnum))  'キャンセルページを開く
            cancelnum = cancelnum + 1         'カウントを+1
        End If
    End Sub

    '再読み込み
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' A reload resets the page counter and row count so numbering restarts at 1.
        shuppinchu_finpagenum = 1             'ページ番号を1に
        all_shuppin_num = 0
        loading_disp()                       'ロード表示
        ToolStripStatusLabel1.Text = "再読み込み中です..."
        ' RowCount is read once at loop start, and removing index 0 that many times empties the
        ' grid.
        For i = 0 To DataGridView1.RowCount - 1
            DataGridView1.Rows.RemoveAt(0)
        Next
        WebBrowser1.Navigate(shuppinchuurl)
    End Sub

    '画面リサイズ
    Private Sub shuppinchu_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Fixed margins keep the grid and the buttons inside the resized form.
        DataGridView1.Width = Me.Width - 35
        DataGridView1.Height = Me.Height - 120
        Button1.Top = Me.Height - 90
        Button2.Top = Me.Height - 90
        Button3.Top = Me.Height - 90
    End Sub
    'csv書き出し
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Uses the scraped row count rather than the grid's row count.
        If all_shuppin_num <= 0 Then
            MsgBox("出力するデータがありません。", vbCritical, "メッセージ")
            Exit Sub
        End If
        ' Shift-JIS is used so the Japanese titles and headers are written in that code page.
        Dim myEncoding As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift-JIS")
        With SaveFileDialog1
            .AddExtension = True             '拡張子の自動付与
            .RestoreDirectory = True         '保存先のディレクトリを復元する
            .OverwritePrompt = True          '重複時のメッセージの指定
            .Filter = "CSV（カンマ区切り）|*.csv"    'CSVファイルを定義
            .Title = "出品中アイテムリストを保存する"      'ダイアログのタイトル
            '初期表示するディレクトリを定義
            .InitialDirectory = My.Application.Info.DirectoryPath
            'デフォルトのファイル名を定義
            .FileName = "item" & DateTime.Now.ToString("yyyyMMddHHmmss") & ".csv"
        End With

        'ダイアログを表示する
        Dim btn As DialogResult = SaveFileDialog1.ShowDialog
        If btn = DialogResult.OK Then
            ' From here to Exit Sub, any runtime error jumps to ErrorHandler and shows the failure
            ' message.
            On Error GoTo ErrorHandler
            'OKボタンがクリックされたとき、ファイルに書き出す
            Dim bw As New System.IO.StreamWriter(SaveFileDialog1.FileName, False, myEncoding)
            '見出し行
            bw.WriteLine("No,タイトル,価格,残り時間,商品URL")
            For I = 0 To all_shuppin_num - 1
                ' Every field is wrapped in double quotes, but only the title doubles embedded
                ' quotes, e.g. A"B is written as "A""B"; the cancel URL column is not exported.
                bw.WriteLine("""" & DataGridView1.Rows(I).Cells(0).Value & """" & "," & """" & Replace(CStr(DataGridView1.Rows(I).Cells(1).Value), """", """""") & """" & "," & """" & DataGridView1.Rows(I).Cells(2).Value & """" & "," & """" & DataGridView1.Rows(I).Cells(3).Value & """" & "," & """" & DataGridView1.Rows(I).Cells(4).Value & """")
            Next
            bw.Close()
            MsgBox("出品中アイテムリストを保存しました。", vbInformation, "メッセージ")
            ' Exit Sub keeps the success path from falling through into ErrorHandler.
            Exit Sub
ErrorHandler:
            MsgBox("出品中アイテムリスト保存に失敗しました。" & vbCrLf & "ファイルが使用中もしくは上書き禁止になっていないか確認してください。", vbCritical, "メッセージ")
        Else
        End If
    End Sub

End Class
