''' <summary>
''' Lists the user's purchase or sales transactions, chosen by torihikiflg, by loading the site's
''' list pages in WebBrowser1 and scraping them into DataGridView1. Load and Button1 request page 1,
''' and each completed page runs torihiki_input, which fills three 30-slot arrays (statuses,
''' other-party names, amounts) and then pairs the j-th transaction link on the page with the j-th
''' entry of each array. A page with 30 or more transaction links triggers a request for the next
''' page, so rows pile up in all_tori_num until a shorter page closes the loading window. Hidden
''' columns 4 and 5 keep the transaction and evaluation addresses used by double-click and Button2,
''' and Button3 exports the visible columns to a Shift-JIS CSV.
''' </summary>
Public Class torihiki_list
    '再読み込みボタン押下時
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Paging and the row counter are reset before page 1 is requested again, so torihiki_input
        ' rebuilds the list from page 1 and its row indexes start at 0 again.
        tori_finpagenum = 1
        all_tori_num = 0
        loading_disp()
        ToolStripStatusLabel1.Text = "再読み込み中です..."
        ' RowCount is read once when the loop starts, so removing row 0 that many times empties
        ' the grid; for example, 45 rows give 45 removals.
        For tori_line_num = 0 To DataGridView1.RowCount - 1
            DataGridView1.Rows.RemoveAt(0)
        Next
        ' 0 selects purchases and 1 selects sales; any other value leaves the browser where it is.
        If torihikiflg = 0 Then
            WebBrowser1.Navigate(kounyutorihikiurl)
        ElseIf torihikiflg = 1 Then
            WebBrowser1.Navigate(hanbaitorihikiurl)
        End If
    End Sub
    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        ' The browser's Url is compared with the event's Url so that only the top-level document
        ' is scraped, not frames inside it, and so each page is handled once.
        If DirectCast(sender, System.Windows.Forms.WebBrowser).Url = e.Url Then
            torihiki_input()
        End If
    End Sub
    Private Function torihiki_input() As Integer
        Dim i, j As Integer
        Dim tr_title, torihiki_url, tr8_url As String
        ' The re-authentication page opens h_saininshou; a login page means the session has ended,
        ' so the loading window and this form close.
        If WebBrowser1.Document.Title.Contains("パスワード再認証") Then
            h_saininshou.Show()
        Else
            If WebBrowser1.Document.Title.Contains("ログイン") Then
                loading.Close()
                MsgBox("メイン画面から再度ログインしてください。", MsgBoxStyle.Exclamation, "メッセージ")
                Me.Close()
                Exit Function
            Else
                ' The body HTML is kept in pagehtml because the status and amount searches run
                ' regexes over the page text, while rakusatusha_kensaku reads the DOM links
                ' directly.
                pagehtml = WebBrowser1.Document.Body.InnerHtml
                hyouka_kensaku()
                rakusatusha_kensaku()
                kingaku_kensaku()
                ' j counts transaction links on this page only and indexes the three arrays, so
                ' the n-th transaction link is matched with the n-th status, name and amount found
                ' on the page; all_tori_num is the row index across all pages.
                For i = 0 To WebBrowser1.Document.GetElementsByTagName("a").Count - 1
                    tr_title = WebBrowser1.Document.GetElementsByTagName("a")(i).InnerText
                    torihiki_url = WebBrowser1.Document.GetElementsByTagName("a")(i).GetAttribute("href").ToString
                    If tr_title Is Nothing Then Continue For
                    If torihiki_url.Contains("https://www.mbok.jp/_tr1?tr=") Then
                        ' The evaluation page address is made by swapping the transaction path for
                        ' the evaluation path and keeping the same tr value; it goes into hidden
                        ' column 5.
                        tr8_url = torihiki_url.Replace("https://www.mbok.jp/_tr1?tr=", "https://www.mbok.jp/_tr8?tr=")
                        DataGridView1.Rows.Add(torihiki_hyouka(j), tr_title, kingaku(j), rakusatusha(j), torihiki_url, tr8_url) '一覧に追加
                        ' all_tori_num equals the index of the row just added, because the grid
                        ' was emptied and counting began at 0 with it.
                        If torihiki_hyouka(j) = "評価前" Then
                            DataGridView1.Rows.Item(all_tori_num).Cells(0).Style.ForeColor = Color.Red
                        Else
                            DataGridView1.Rows.Item(all_tori_num).Cells(0).Style.ForeColor = Color.Gray
                        End If
                        j = j + 1
                        all_tori_num = all_tori_num + 1
                    End If
                Next
                ' For example, 42 transactions give 30 links on page 1, so p=2 is requested; page
                ' 2 gives 12, so the loading window closes and the status reads 42.
                If j >= 30 Then 'HTMLっとる的に30件ごとにページがわかれる
                    tori_finpagenum = tori_finpagenum + 1
                    WebBrowser1.Navigate(IIf(torihikiflg = 0, kounyutorihikiurl, hanbaitorihikiurl) & "?p=" & tori_finpagenum)
                Else
                    loading.Close()
                End If
            End If
            ' This runs after every list page, so the column widths and the running count are
            ' refreshed as each page arrives.
            list_width_chousei()
            ToolStripStatusLabel1.Text = all_tori_num & "件の取引アイテムがあります。"
        End If
    End Function
    ''' <summary>
    ''' The arrays hold 30 slots, one per transaction on a page, and are overwritten page by page
    ''' without being cleared.
    ''' </summary>
    Dim pagehtml As String
    Private torihiki_hyouka(29) As String
    Private rakusatusha(29) As String
    Dim kingaku(29) As String
    Dim all_tori_num As Integer = 0

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Button2 opens the hyouka form on the evaluation address kept in hidden column 5 of the
        ' selected row.
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub
        hyouka.Show()
        hyouka.WebBrowser1.Navigate(DataGridView1.CurrentRow.Cells(5).Value.ToString)
    End Sub
    Private Sub torihiki_list_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '初期設定
        Me.Icon = Form1.Icon
        WebBrowser1.ScriptErrorsSuppressed = True
        tori_finpagenum = 1
        ' Navigate returns before the page loads, and DocumentCompleted is raised later on this
        ' thread, so the columns set up below already exist when torihiki_input adds rows.
        loading_disp()
        If torihikiflg = 0 Then
            Me.Text = "購入取引リスト"
            WebBrowser1.Navigate(kounyutorihikiurl)
        ElseIf torihikiflg = 1 Then
            Me.Text = "販売取引リスト"
            WebBrowser1.Navigate(hanbaitorihikiurl)
        End If

        'リストの列数とタイトル付加
        DataGridView1.ColumnCount = 6
        DataGridView1.Columns(0).Name = "評価"
        DataGridView1.Columns(1).Name = "タイトル"
        DataGridView1.Columns(2).Name = "落札額"
        If torihikiflg = 0 Then
            DataGridView1.Columns(3).Name = "出品者"
        ElseIf torihikiflg = 1 Then
            DataGridView1.Columns(3).Name = "落札者"
        End If
        DataGridView1.Columns(4).Name = "取引URL"
        DataGridView1.Columns(5).Name = "評価URL"

        DataGridView1.Columns(4).Visible = False 'URLは表示しない.
        DataGridView1.Columns(5).Visible = False 'URLは表示しない.
        DataGridView1.Columns("評価").HeaderCell.Style.Alignment = _
        DataGridViewContentAlignment.MiddleCenter
        DataGridView1.Columns("評価").DefaultCellStyle.Alignment = _
                DataGridViewContentAlignment.MiddleCenter
        DataGridView1.Columns("落札額").DefaultCellStyle.Alignment = _
                DataGridViewContentAlignment.MiddleCenter
        DataGridView1.Columns("落札額").DefaultCellStyle.Alignment = _
                DataGridViewContentAlignment.MiddleRight
        For Each c As DataGridViewColumn In DataGridView1.Columns
            c.SortMode = DataGridViewColumnSortMode.NotSortable 'すべてのカラムのソートを禁止する
        Next c
        list_width_chousei()
    End Sub
    Private Function hyouka_kensaku() As Integer
        Dim matche As System.Text.RegularExpressions.Match
        ' Captures the bracketed status word, e.g. "[評価済]" gives "評価済", storing matches in page
        ' order from index 0.
        Dim reg As System.Text.RegularExpressions.Regex = New System.Text.RegularExpressions.Regex("\[(モバペイ支払前|モバペイ支払済|手続き待|評価前|評価済|未手続き|不成立)\]", _
                                                                                                   System.Text.RegularExpressions.RegexOptions.IgnoreCase + _
                                                                                                   System.Text.RegularExpressions.RegexOptions.Compiled)
        Dim matches As System.Text.RegularExpressions.MatchCollection = reg.Matches(pagehtml)
        Dim i As Integer = 0
        For Each matche In matches
            torihiki_hyouka(i) = matche.Groups(1).Value
            i = i + 1
        Next
    End Function
    Private Function kingaku_kensaku() As Integer
        Dim i As Integer
        Dim matche As System.Text.RegularExpressions.Match
        ' Picks a table cell that ends in 円, e.g. ">1,200円</td>" gives "1,200円", so a title such
        ' as "1,000円" is not taken; at most 30 are kept.
        Dim reg As System.Text.RegularExpressions.Regex = New System.Text.RegularExpressions.Regex("\>([0-9,]+円)\</td>", _
                                                                                                   System.Text.RegularExpressions.RegexOptions.IgnoreCase + _
                                                                                                   System.Text.RegularExpressions.RegexOptions.Compiled)
        Dim matches As System.Text.RegularExpressions.MatchCollection = reg.Matches(pagehtml)
        i = 0
        For Each matche In matches
            If i > UBound(kingaku) Then Exit For
            kingaku(i) = matche.Groups(1).Value
            i = i + 1
        Next
    End Function
    Private Function rakusatusha_kensaku() As Integer
        Dim i As Integer
        Dim j As Integer = 0
        Dim tr_title, u_url As String
        ' The text of each link whose href holds the user-page prefix is taken, in page order, as
        ' the other party's name for the j-th transaction.
        For i = 0 To WebBrowser1.Document.GetElementsByTagName("a").Count - 1
            tr_title = WebBrowser1.Document.GetElementsByTagName("a")(i).InnerText
            u_url = WebBrowser1.Document.GetElementsByTagName("a")(i).GetAttribute("href").ToString
            If tr_title Is Nothing Then Continue For
            If u_url.Contains("https://www.mbok.jp/_u?u=") Then
                rakusatusha(j) = tr_title
                j = j + 1
            End If
        Next
    End Function
    Private Function list_width_chousei() As Integer
        ' Only the four visible columns are sized; the hidden address columns are left alone.
        DataGridView1.AutoResizeColumn(0)
        DataGridView1.AutoResizeColumn(1)
        DataGridView1.AutoResizeColumn(2)
        DataGridView1.AutoResizeColumn(3)
    End Function
    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' Double-clicking any cell opens itemcheck on the transaction address kept in hidden
        ' column 4 of the current row.
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub
        itemcheck.Show()
        itemcheck.WebBrowser1.Navigate(DataGridView1.CurrentRow.Cells(4).Value.ToString)
    End Sub
    Public Sub loading_disp()
        ' Centres the loading window over this form with integer division; e.g. Left 100, Width
        ' 800 and a 200-wide window give Left 400.
        loading.Left = Me.Left + (Me.Width - loading.Width) \ 2
        loading.Top = Me.Top + (Me.Height - loading.Height) \ 2
        loading.Show()
        loading.TopMost = True
    End Sub

    Private Sub torihiki_list_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Fixed margins keep the grid and the three buttons inside the form, with the buttons 90
        ' pixels above the bottom edge.
        DataGridView1.Width = Me.Width - 35
        DataGridView1.Height = Me.Height - 120
        Button1.Top = Me.Height - 90
        Button2.Top = Me.Height - 90
        Button3.Top = Me.Height - 90
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' all_tori_num is the number of grid rows written below, so zero means there is nothing to
        ' export.
        If all_tori_num <= 0 Then
            MsgBox("出力するデータがありません。", MsgBoxStyle.Critical, "メッセージ")
            Exit Sub
        End If
        'エンコーディングを指定（適宜変更）
        Const enc = "Shift-JIS"
        Dim myEncoding As System.Text.Encoding = System.Text.Encoding.GetEncoding(enc)

        With SaveFileDialog1
            'ファイル名に拡張子を自動設定する
            .AddExtension = True
            'ダイアログを閉じる前に現在のディレクトリを復元する
            .RestoreDirectory = True
            '既存ファイル名への上書き警告メッセージがあるか
            .OverwritePrompt = True
            '[ファイルの種類]に表示される選択肢を指定する
            .Filter = "CSV（カンマ区切り）|*.csv"
            'タイトルを設定する
            .Title = "取引リストを保存する"
            '現在のディレクトリを表示する
            .InitialDirectory = My.Application.Info.DirectoryPath
            '[ファイル名]に表示する文字列
            .FileName = Date.Now.ToString("yyyyMMddHHmmss") & ".csv"
        End With

        'ダイアログを表示する
        Dim btn As DialogResult = SaveFileDialog1.ShowDialog()

        'OKボタンがクリックされたとき
        If btn = DialogResult.OK Then

' From here on, any error while opening or writing the file jumps to ERRORMSG and shows the
' failure message.
On Error GoTo ERRORMSG

            ' False makes the writer overwrite an existing file rather than append, using the
            ' Shift-JIS encoding chosen above.
            Dim strm As New System.IO.StreamWriter(SaveFileDialog1.FileName, False, myEncoding)

            If torihikiflg = 0 Then
                strm.WriteLine("評価,タイトル,落札額,出品者")
            ElseIf torihikiflg = 1 Then
                strm.WriteLine("評価,タイトル,落札額,落札者")
            End If
            ' Only the four visible columns are written; each field is wrapped in double quotes,
            ' and quotes inside the title and the other party are doubled, e.g. a"b becomes "a""b".
            For line = 0 To all_tori_num - 1
                ' Status and amount are not escaped because their regexes only allow status words
                ' and digits, commas and 円, which contain no quotes.
                strm.WriteLine("""" & DataGridView1.Rows.Item(line).Cells(0).Value & """" & "," & _
                                       """" & Replace(CStr(DataGridView1.Rows.Item(line).Cells(1).Value), """", """""") & """" & "," & _
                                       """" & DataGridView1.Rows.Item(line).Cells(2).Value & """" & "," & _
                                       """" & Replace(CStr(DataGridView1.Rows.Item(line).Cells(3).Value), """", """""") & """")
            Next

            strm.Close()
            MsgBox("取引リストを保存しました。", MsgBoxStyle.Information, "メッセージ")
            ' Leaves before the ERRORMSG label so a successful save does not also show the failure
            ' message.
            Exit Sub
ERRORMSG:
            MsgBox("取引リスト保存に失敗しました。" & vbCrLf & "ファイルが使用中もしくは上書き禁止になっていないか確認してください。", MsgBoxStyle.Critical, "メッセージ")
        ElseIf btn = DialogResult.Cancel Then
            Exit Sub
        End If

    End Sub

End Class
