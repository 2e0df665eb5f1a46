''' <summary>
''' Drives the form that lists the user's ended auction items and relists selected ones. Loading the
''' ended-items page in WebBrowser1 starts everything: WebBrowser1_DocumentCompleted either shows
''' the login dialog or calls itemread, which reads the page HTML into pagehtml, pairs each item
''' link with the price and date scraped by fin_kingaku_kensaku and fin_day_kensaku, and follows
''' further pages while a page yields 30 items. f_saishuppin copies the selected rows into four
''' parallel list boxes, and Timer1_Tick then opens the saishuppin form for one item at a time,
''' stepping the shared index shuppinnum. Grid edits and the bulk-price box are checked so that
''' prices stay whole numbers from 1 to 9999999.
''' </summary>
Public Class Form1
    ''' <summary>
    ''' Body HTML of the page WebBrowser1 last loaded; the scraping helpers read it, so it must be
    ''' set before they run.
    ''' </summary>
    Private pagehtml As String
    ''' <summary>
    ''' Prices scraped from the current results page, 30 slots (0 to 29), matched to item links by
    ''' position.
    ''' </summary>
    Private fin_kingaku(29) As String
    ''' <summary>
    ''' End dates scraped from the current results page, matched to item links by position the same
    ''' way as fin_kingaku.
    ''' </summary>
    Private fin_day(29) As String
    ''' <summary>
    ''' Column and row of the grid cell last entered, recorded by DataGridView1_CellEnter so the key
    ''' filter knows which column is being typed into.
    ''' </summary>
    Private colNo, rowNo As Integer
    ''' <summary>
    ''' Editing control of the cell now being edited; its KeyPress handler is attached when editing
    ''' starts and removed when it ends.
    ''' </summary>
    Private TextEditCtrl As DataGridViewTextBoxEditingControl

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim column As DataGridViewColumn

        Me.Text = app_name
        WebBrowser1.ScriptErrorsSuppressed = True

        first_license_check() 'ライセンスチェック（初回）

        ' Navigation runs asynchronously: WebBrowser1_DocumentCompleted handles the page once it
        ' has loaded, while this method goes on to build the combo boxes and the grid.
        ToolStripStatusLabel1.Text = "読み込み中です..."

        '取引完了ページへの遷移
        WebBrowser1.Navigate(finpageurl)

        '再開品コンボボックスのセット
        ComboBox1.Items.Add("3日後")
        ' The indexes restored from the saishuppin settings below are the ones Button2_Click
        ' saves, so each combo box reopens on the user's last choice; on first run they fall back
        ' to index 0, 0 and 2.
        ComboBox1.Items.Add("4日後")
        ComboBox1.Items.Add("5日後")
        ComboBox1.Items.Add("6日後")
        ComboBox1.Items.Add("7日後")

        '前回終了したアイテムの自動セット
        ComboBox1.SelectedIndex = GetSetting("rembok", "saishuppin", "day", "0")

        '再開品時間帯コンボボックスのセット
        ComboBox2.Items.Add("0時～1時")
        ComboBox2.Items.Add("1時～2時")
        ComboBox2.Items.Add("2時～3時")
        ComboBox2.Items.Add("3時～4時")
        ComboBox2.Items.Add("4時～5時")
        ComboBox2.Items.Add("5時～6時")
        ComboBox2.Items.Add("6時～7時")
        ComboBox2.Items.Add("7時～8時")
        ComboBox2.Items.Add("8時～9時")
        ComboBox2.Items.Add("9時～10時")
        ComboBox2.Items.Add("10時～11時")
        ComboBox2.Items.Add("11時～12時")
        ComboBox2.Items.Add("12時～13時")
        ComboBox2.Items.Add("13時～14時")
        ComboBox2.Items.Add("14時～15時")
        ComboBox2.Items.Add("15時～16時")
        ComboBox2.Items.Add("16時～17時")
        ComboBox2.Items.Add("17時～18時")
        ComboBox2.Items.Add("18時～19時")
        ComboBox2.Items.Add("19時～20時")
        ComboBox2.Items.Add("20時～21時")
        ComboBox2.Items.Add("21時～22時")
        ComboBox2.Items.Add("22時～23時")
        ComboBox2.Items.Add("23時～0時")

        '前回終了したアイテムの自動セット
        ComboBox2.SelectedIndex = GetSetting("rembok", "saishuppin", "time", "0")

        '状態コンボボックスのセット
        ComboBox3.Items.Add("前回の状態のまま")
        ComboBox3.Items.Add("新品、未使用")
        ComboBox3.Items.Add("未使用に近い")
        ComboBox3.Items.Add("目立った傷や汚れなし")
        ComboBox3.Items.Add("やや傷や汚れあり")
        ComboBox3.Items.Add("傷や汚れあり")
        ComboBox3.Items.Add("全体的に状態が悪い")

        '前回終了したアイテムの状態の自動セット
        ComboBox3.SelectedIndex = GetSetting("rembok", "saishuppin", "condition", "2")

        '自動再出品回数コンボボックスのセット
        ComboBox4.Items.Add("0")
        ComboBox4.Items.Add("1")
        ComboBox4.Items.Add("2")
        ComboBox4.Items.Add("3")
        ' Index 3 is the item "3", so the default auto-relist count is 3.
        ComboBox4.SelectedIndex = 3

        'データグリッドビューの設定
        DataGridView1.ColumnCount = 9
        ' Column indexes are used directly throughout the form: 3 and 6 are the editable prices, 4
        ' and 5 hold the detail and relist URLs, and 8 holds the auto-relist count.
        DataGridView1.Columns(0).Name = "No" '商品ナンバー
        DataGridView1.Columns(1).Name = "タイトル" 'タイトル
        DataGridView1.Columns(2).Name = "終了価格" '終了価格
        DataGridView1.Columns(3).Name = "再出品価格" '再出品価格
        DataGridView1.Columns(4).Name = "詳細URL" '商品詳細リンク先URL
        DataGridView1.Columns(5).Name = "再出品URL" '商品再出品リンク先URL
        DataGridView1.Columns(6).Name = "即決価格" '即決価格
        DataGridView1.Columns(7).Name = "終了日" '終了日
        DataGridView1.Columns(8).Name = "自動再出品（回）" '自動再出品（回）
        ' The URL columns are hidden but still carry the addresses that finitemcheck and
        ' f_saishuppin navigate to.
        DataGridView1.Columns(4).Visible = False
        DataGridView1.Columns(5).Visible = False

        ' Sorting is disabled so rows stay in load order; Button6_Click and Button7_Click rely on
        ' that when they use the No value minus 1 as the row index.
        For Each column In DataGridView1.Columns
            column.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        ' Only columns 3 and 6 stay editable, so those are the only cells that
        ' DataGridView1_CellEndEdit has to validate.
        DataGridView1.Columns(0).ReadOnly = True
        DataGridView1.Columns(1).ReadOnly = True
        DataGridView1.Columns(2).ReadOnly = True
        DataGridView1.Columns(4).ReadOnly = True
        DataGridView1.Columns(5).ReadOnly = True
        DataGridView1.Columns(7).ReadOnly = True
        DataGridView1.Columns(8).ReadOnly = True
        DataGridView1.Columns("No").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridView1.Columns("No").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridView1.Columns("終了価格").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridView1.Columns("終了価格").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns("再出品価格").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridView1.Columns("再出品価格").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns("即決価格").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridView1.Columns("即決価格").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns("終了日").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridView1.Columns("終了日").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridView1.Columns("自動再出品（回）").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridView1.Columns("自動再出品（回）").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        form1_list_width_chousei()
        get_login_mailaddress()
        get_setting_registry()

    End Sub

    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted

        ' DocumentCompleted also fires for frames inside the page; comparing the browser's own Url
        ' with the event's Url keeps only the top-level document.
        If DirectCast(sender, WebBrowser).Url <> e.Url Then
            Return
        End If

        ' Pages are told apart by their title: a login page triggers the login dialog, and an
        ' items page triggers parsing.
        If WebBrowser1.Document.Title.Contains("ログイン") Then   'ログインページ
            pagehtml = WebBrowser1.Document.Body.InnerHtml
            If pagehtml.Contains("あなたのメールアドレスか、PC用暗証番号が正しくありません。") Then
                MsgBox("あなたのメールアドレスか、PC用暗証番号が正しくありません。", MsgBoxStyle.Exclamation, "メッセージ")
            End If
            ' After logout the site lands on a login page, and act_mode "logout" stops the dialog
            ' from popping up again at that point.
            If act_mode <> "logout" Then
                ToolStripStatusLabel1.Text = "ログインしてください。"
                Dim form_login As New login
                form_login.Owner = Me
                form_login.ShowDialog()
            End If
        ElseIf WebBrowser1.Document.Title.Contains("アイテム") Then   '取引完了アイテムページ
            ' The browser is hidden and the loading form is centred over this form while itemread
            ' parses; itemread closes loading once the last page has been read.
            WebBrowser1.Visible = False
            loading.Left = Me.Left + (Me.Width - loading.Width) \ 2
            loading.Top = Me.Top + (Me.Height - loading.Height) \ 2
            loading.Show()
            loading.TopMost = True
            itemread()
        End If

    End Sub

    '取引完了商品のチェック
    Private Function finitemcheck() As Integer

        ' Any runtime error jumps to err1; error 91 (object variable not set) occurs when
        ' CurrentRow is Nothing, meaning no row is selected.
        On Error GoTo err1

        ' Column 4 holds the item's detail URL, which is opened in the itemcheck form.
        itemcheck.WebBrowser1.Navigate(DataGridView1.CurrentRow.Cells(4).Value.ToString)
        itemcheck.Show()
        Return finitemcheck

err1:
        If Err.Number = 91 Then
            MsgBox("商品を選択してください。", MsgBoxStyle.Exclamation, "メッセージ")
        Else
            MsgBox("不明なエラーです。", MsgBoxStyle.Exclamation, "メッセージ")
        End If
        Return finitemcheck

    End Function


    Private Function itemread() As Integer
        ' rows counts the items on this page only, and it also indexes fin_kingaku and fin_day;
        ' allitemnum keeps the running total across pages.
        Dim rows As Integer = 0
        Dim tagname As String
        Dim tagurl As String
        Dim kidoukaurl As String
        Dim i As Integer
        pagehtml = WebBrowser1.Document.Body.InnerHtml
        get_finpage_nickname()
        get_license_registry()
        fin_kingaku_kensaku()
        fin_day_kensaku()
        ' The anchor collection is fetched again on every access, so the loop bound is taken from
        ' the page's anchor count at the start.
        For i = 0 To WebBrowser1.Document.GetElementsByTagName("a").Count - 1   'a要素のカウント分ループする
            tagname = WebBrowser1.Document.GetElementsByTagName("a")(i).InnerText   'a要素のテキストを出力
            tagurl = WebBrowser1.Document.GetElementsByTagName("a")(i).GetAttribute("href").ToString  'a要素のリンク先を出力

            ' Anchors with no text are skipped and use up no price or date slot.
            If tagname Is Nothing Then
                Continue For
            End If

            ' Only item-detail links count as items; swapping the detail path for the relist path
            ' while keeping the i= query value gives the relist URL stored in column 5.
            If tagurl.Contains("https://www.mbok.jp/_i?i=") Then
                kidoukaurl = tagurl.Replace("https://www.mbok.jp/_i?i=", "https://www.mbok.jp/_ia_r?i=")
                ' No continues from allitemnum, so numbering runs on across pages, e.g. items on
                ' page 2 start at 31. The price and date come from the nth match on the page, so
                ' the page must list links, prices and dates in the same order.
                DataGridView1.Rows.Add((allitemnum + 1), tagname, fin_kingaku(rows), "", tagurl, kidoukaurl, "", fin_day(rows))
                rows = rows + 1
                allitemnum = allitemnum + 1
            End If
        Next

        form1_list_width_chousei()

        If allitemnum = 0 Then
            ToolStripStatusLabel1.Text = "終了アイテムがありません。"
        Else
            ToolStripStatusLabel1.Text = allitemnum & "件の終了アイテムがあります。"
        End If

        ' A page that gives 30 items may be followed by another, so the next page is requested
        ' with ?p=; its DocumentCompleted runs itemread again, which appends more rows. Fewer than
        ' 30 items ends the chain.
        If rows >= 30 Then
            finpagenum = finpagenum + 1
            WebBrowser1.Navigate(finpageurl & "?p=" & finpagenum)
            ToolStripStatusLabel1.Text = allitemnum & "件の終了アイテムがあります。"
        Else
            loading.Close()
        End If

    End Function

    ''' <summary>
    ''' Builds the relist queue from the selected rows and starts Timer1, which works through it one
    ''' item per run of the saishuppin form.
    ''' </summary>
    Private Function f_saishuppin() As Integer
        Dim rows1 As Integer = 0
        ' shuppinnum is the queue position Timer1_Tick reads, so it is reset before the lists are
        ' refilled.
        shuppinnum = 0
        proc_num = 0
        ListBox1.Items.Clear()
        ListBox3.Items.Clear()
        ListBox4.Items.Clear()
        ListBox5.Items.Clear()
        ' ListBox4, ListBox3, ListBox1 and ListBox5 stay parallel: entry n of each holds the
        ' relist URL, relist price, buy-now price and auto-relist count of the same row. Empty
        ' cells are first set to "" so that ToString has a value to work on.
        For Each drow As DataGridViewRow In DataGridView1.SelectedRows
            ListBox4.Items.Add(drow.Cells(5).Value.ToString)
            If drow.Cells(3).Value = Nothing Then
                drow.Cells(3).Value = ""
            End If
            ListBox3.Items.Add(drow.Cells(3).Value.ToString)
            If drow.Cells(6).Value = Nothing Then
                drow.Cells(6).Value = ""
            End If
            ListBox1.Items.Add(drow.Cells(6).Value.ToString)
            If drow.Cells(8).Value = Nothing Then
                drow.Cells(8).Value = ""
            End If
            ListBox5.Items.Add(drow.Cells(8).Value.ToString)
            rows1 = rows1 + 1
        Next

        ' With nothing selected the queue is empty and the timer is not started.
        If rows1 = 0 Then
            MsgBox("商品を選択してください。", MsgBoxStyle.Exclamation, "メッセージ")
            Exit Function
        End If
        ' shuppinflg starts True so that the first timer tick opens the first item at once.
        Timer1.Enabled = True
        shuppinflg = True
    End Function

    ''' <summary>
    ''' Each tick first decides whether the queue is done, and then starts at most one item.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If hyoukamode = True Then
            ' In hyoukamode the run also stops once shuppinnum reaches hyoukaitemnum. For example,
            ' with hyoukaitemnum 3 and 5 selected items, items 0 to 2 are opened, and at
            ' shuppinnum 3 the timer stops and sets hyoukaflg. If the queue is shorter than the
            ' limit, it simply runs out, but hyoukaflg is still set.
            If hyoukaitemnum > ListBox4.Items.Count Then
                If shuppinnum > ListBox4.Items.Count - 1 Then
                    Timer1.Enabled = False
                    shuppinflg = False
                    hyoukaflg = True
                End If
            ElseIf shuppinnum >= hyoukaitemnum Then
                Timer1.Enabled = False
                shuppinflg = False
                hyoukaflg = True
            End If
        Else
            ' Outside hyoukamode the timer stops once every queued index has been used.
            If shuppinnum > ListBox4.Items.Count - 1 Then
                Timer1.Enabled = False
                shuppinflg = False
            End If
        End If

        ' shuppinflg is cleared here, so no further item starts on later ticks until it is True
        ' again; this keeps one saishuppin run at a time.
        If shuppinflg = True Then
            shuppinflg = False
            saishuppin.Left = Me.Left + (Me.Width - saishuppin.Width) \ 2
            saishuppin.Top = Me.Top + (Me.Height - saishuppin.Height) \ 2
            saishuppin.Show()
            ' The values for the item being opened are handed over through henkou_kakaku,
            ' sokketu_kakaku and auto_saishuppin_num before the index moves on.
            saishuppin.WebBrowser1.Navigate(ListBox4.Items(shuppinnum))
            henkou_kakaku = ListBox3.Items(shuppinnum)
            sokketu_kakaku = ListBox1.Items(shuppinnum)
            auto_saishuppin_num = ListBox5.Items(shuppinnum)
            shuppinnum = shuppinnum + 1
        End If
    End Sub

    ''' <summary>
    ''' Clears the grid and the queue lists and reloads the first results page; DocumentCompleted
    ''' then rebuilds the grid from scratch.
    ''' </summary>
    Private Function reload() As Integer
        Dim rows As Integer
        act_mode = "reload"
        ToolStripStatusLabel1.Text = "再読み込み中です..."
        ' allitemnum and finpagenum are reset so that numbering restarts at 1 and paging restarts
        ' at page 1.
        allitemnum = 0
        finpagenum = 1
        'データグリッドビューの全行削除
        For rows = 0 To DataGridView1.RowCount - 1
            ' The loop bound is evaluated once, so removing row 0 that many times empties the
            ' grid.
            DataGridView1.Rows.RemoveAt(0)
        Next
        ListBox1.Items.Clear()
        ListBox3.Items.Clear()
        ListBox4.Items.Clear()
        ListBox5.Items.Clear()
        WebBrowser1.Navigate(finpageurl)
    End Function

    ''' <summary>
    ''' Clears the grid and the queue, then navigates to the site's logout address.
    ''' </summary>
    Private Function logout() As Integer
        Dim rows As Integer
        act_mode = "logout"
        allitemnum = 0
        finpagenum = 1
        'データグリッドビューの全行削除
        For rows = 0 To DataGridView1.RowCount - 1
            DataGridView1.Rows.RemoveAt(0)
        Next
        WebBrowser1.Navigate("https://www.mbok.jp/_lo")
        ToolStripStatusLabel1.Text = "ログアウトしました。"
        ' Setting this exact text triggers nickname_Label_TextChanged, which disables the menus
        ' and group boxes that need a login.
        nickname_Label.Text = "ログインしていません。"
        ListBox1.Items.Clear()
        ListBox3.Items.Clear()
        ListBox4.Items.Clear()
        ListBox5.Items.Clear()
        MsgBox("モバオクからログアウトしました。", MsgBoxStyle.Information, "メッセージ")
    End Function

    Private Sub ListBox2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        finitemcheck()
    End Sub

    Private Sub バージョンVToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles バージョンVToolStripMenuItem.Click
        Dim form_about As New AboutBox
        form_about.Owner = Me
        form_about.ShowDialog()
    End Sub

    Private Sub 終了XToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 終了XToolStripMenuItem.Click
        End
    End Sub

    Private Sub ログアウトToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ログアウトToolStripMenuItem.Click
        logout()
    End Sub

    Private Sub 商品を確認するCToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 商品を確認するCToolStripMenuItem.Click
        finitemcheck()
    End Sub

    Private Sub 再出品RToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 再出品RToolStripMenuItem.Click
        Button2.PerformClick()
    End Sub

    Private Sub 販売取引リストToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 販売取引リストToolStripMenuItem.Click
        ' torihikiflg (1 here, 0 in the handler below) is set before torihiki_list is shown.
        torihikiflg = 1
        torihiki_list.Left = Me.Left + (Me.Width - torihiki_list.Width) \ 2
        torihiki_list.Top = Me.Top + (Me.Height - torihiki_list.Height) \ 2
        ' Closing the default instance first means Show opens a fresh form rather than just
        ' bringing an already open one forward.
        torihiki_list.Close()
        torihiki_list.Show()
    End Sub

    Private Sub 購入取引リストToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 購入取引リストToolStripMenuItem.Click
        torihikiflg = 0
        torihiki_list.Left = Me.Left + (Me.Width - torihiki_list.Width) \ 2
        torihiki_list.Top = Me.Top + (Me.Height - torihiki_list.Height) \ 2
        torihiki_list.Close()
        torihiki_list.Show()
    End Sub

    Private Sub ログインToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ログインToolStripMenuItem.Click
        Call reload()
    End Sub


    ''' <summary>
    ''' Resizes only the visible columns; the hidden URL columns 4 and 5 are skipped.
    ''' </summary>
    Private Function form1_list_width_chousei() As Integer
        DataGridView1.AutoResizeColumn(0)
        DataGridView1.AutoResizeColumn(1)
        DataGridView1.AutoResizeColumn(2)
        DataGridView1.AutoResizeColumn(3)
        DataGridView1.AutoResizeColumn(6)
        DataGridView1.AutoResizeColumn(7)
        DataGridView1.AutoResizeColumn(8)
    End Function

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick

        ' Double-clicking any column except the price columns 3 and 6 opens the item page; on
        ' those two columns a double-click edits the cell instead.
        Select Case e.ColumnIndex
            Case 0, 1, 2, 4, 5, 7, 8, 9
                finitemcheck()
            Case Else
                Exit Sub
        End Select
    End Sub

    Private Sub DataGridView1_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEnter

        colNo = e.ColumnIndex
        rowNo = e.RowIndex
        ' IME is disabled on the price columns so that typed keys arrive as plain digits, which
        ' TextEditCtrl_KeyPress accepts.
        Select Case e.ColumnIndex
            Case 0, 1, 2, 4, 5, 7, 8, 9
                DataGridView1.ImeMode = ImeMode.Hiragana
            Case 3, 6
                DataGridView1.ImeMode = ImeMode.Disable
            Case Else
        End Select

    End Sub

    Private Sub DataGridView1_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DataGridView1.EditingControlShowing

        ' Every grid column is a default text column, so the editing control is always a text box
        ' editing control.
        Me.TextEditCtrl = CType(e.Control, DataGridViewTextBoxEditingControl)
        ' The handler is attached each time editing starts and detached in
        ' DataGridView1_CellEndEdit, so handlers do not pile up across edits.
        AddHandler Me.TextEditCtrl.KeyPress, AddressOf TextEditCtrl_KeyPress

    End Sub

    '即決価格、再出品価格は数字入力するように制限をかける
    Private Sub TextEditCtrl_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' colNo is the column recorded by DataGridView1_CellEnter. Column 2 is read-only, which
        ' leaves 3 and 6 as the only price columns the user can edit.
        Select Case colNo
            Case 2, 3, 6
                Select Case e.KeyChar
                    Case ControlChars.Back
                        '[Back Space]キーは有効
                        Return
                    Case "0"c To "9"c
                        '数字キーは有効
                        Return
                    Case Else
                        '上記の条件にマッチしない場合は無効
                        e.Handled = True
                End Select
            Case Else
        End Select

    End Sub

    Private Sub DataGridView1_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit

        ' Both price cells of the current row are checked below, whichever cell was edited.
        RemoveHandler Me.TextEditCtrl.KeyPress, AddressOf TextEditCtrl_KeyPress

        ' The whole cell value must be digits: TextEditCtrl_KeyPress limits what can be typed to
        ' digits, but pasted text is not filtered. Accepted prices run from 1 to 9999999 yen.
        If DataGridView1.CurrentRow.Cells(3).Value <> "" Then   '再出品価格が空でなかったら
            If System.Text.RegularExpressions.Regex.IsMatch(DataGridView1.CurrentRow.Cells(3).Value, "^[0-9]+$") = True Then   '数字であれば
                ' A relist price outside 1 to 9999999 is cleared with a message, and the buy-now
                ' check below then sees the cleared value.
                If DataGridView1.CurrentRow.Cells(3).Value < 1 Then   '1円以下なら
                    MsgBox("1円以上の金額を入力してください。", MsgBoxStyle.Exclamation, "メッセージ")
                    DataGridView1.CurrentRow.Cells(3).Value = ""
                ElseIf DataGridView1.CurrentRow.Cells(3).Value > 9999999 Then
                    MsgBox("9999999円以下の金額を入力してください。", MsgBoxStyle.Exclamation, "メッセージ")
                    DataGridView1.CurrentRow.Cells(3).Value = ""
                End If
            Else
                MsgBox("数値を入力してください。", MsgBoxStyle.Exclamation, "メッセージ")
                DataGridView1.CurrentRow.Cells(3).Value = ""
            End If
        End If

        ' The buy-now price must be within range and also not below the price the item will relist
        ' at.
        If DataGridView1.CurrentRow.Cells(6).Value <> "" Then   '即決価格が空でなかったら
            If System.Text.RegularExpressions.Regex.IsMatch(DataGridView1.CurrentRow.Cells(6).Value, "^[0-9]+$") = True Then   '数字であれば
                If DataGridView1.CurrentRow.Cells(6).Value < 1 Then   '1円以下なら
                    MsgBox("1円以上の金額を入力してください。", MsgBoxStyle.Exclamation, "メッセージ")
                    DataGridView1.CurrentRow.Cells(6).Value = ""
                    Exit Sub
                ElseIf DataGridView1.CurrentRow.Cells(6).Value > 9999999 Then
                    MsgBox("9999999円以下の金額を入力してください。", MsgBoxStyle.Exclamation, "メッセージ")
                    DataGridView1.CurrentRow.Cells(6).Value = ""
                    Exit Sub
                End If

                ' When a relist price is set, the buy-now price is compared with it; for example,
                ' relist 1000 and buy-now 800 clears the buy-now price.
                If DataGridView1.CurrentRow.Cells(3).Value <> "" Then   '再出品価格が空でない場合
                    If CSng(DataGridView1.CurrentRow.Cells(6).Value) < CSng(DataGridView1.CurrentRow.Cells(3).Value) Then
                        MsgBox("即決価格が再出品価格より小さいです。", MsgBoxStyle.Exclamation, "メッセージ")
                        DataGridView1.CurrentRow.Cells(6).Value = ""
                    End If
                Else   '再出品価格が空の場合
                    ' Without a relist price, the ending price in column 2 is used, with 円 and
                    ' commas removed: "1,200円" becomes 1200, so a buy-now price of 500 is cleared.
                    If CSng(DataGridView1.CurrentRow.Cells(6).Value) < CSng(DataGridView1.CurrentRow.Cells(2).Value.Replace("円", "").Replace(",", "")) Then
                        MsgBox("即決価格が終了価格より小さいです。", MsgBoxStyle.Exclamation, "メッセージ")
                        DataGridView1.CurrentRow.Cells(6).Value = ""
                    End If
                End If
            Else
                MsgBox("数値を入力してください。", MsgBoxStyle.Exclamation, "メッセージ")
                DataGridView1.CurrentRow.Cells(6).Value = ""
            End If
        End If

    End Sub

    ''' <summary>
    ''' Slots the current page does not fill are not cleared, so they keep values from an earlier
    ''' page.
    ''' </summary>
    Private Function fin_kingaku_kensaku() As Integer

        Dim i As Integer
        Dim m1 As System.Text.RegularExpressions.Match
        ' This captures yen amounts that fill a table cell, e.g. ">1,200円</td>" gives "1,200円", so
        ' a title such as "1,000円" is not taken. They are stored in page order, up to the 30 that
        ' fin_kingaku holds.
        Dim r1 As New System.Text.RegularExpressions.Regex( _
            "\>([0-9,]+円)\</td>", _
            System.Text.RegularExpressions.RegexOptions.IgnoreCase Or System.Text.RegularExpressions.RegexOptions.Compiled)
        Dim ms1 As System.Text.RegularExpressions.MatchCollection

        ' Match オブジェクトの取得
        ms1 = r1.Matches(pagehtml)

        i = 0
        For Each m1 In ms1
            If i > UBound(fin_kingaku) Then Exit For
            fin_kingaku(i) = m1.Groups(1).Value

            i = i + 1
        Next

    End Function

    ''' <summary>
    ''' Like fin_kingaku_kensaku, it only overwrites as many slots as it finds matches.
    ''' </summary>
    Private Function fin_day_kensaku() As Integer

        Dim i As Integer
        Dim m1 As System.Text.RegularExpressions.Match
        ' This captures a table cell holding digits, a slash and digits. Matches are stored in
        ' page order, up to 30, the same way as fin_kingaku.
        Dim r1 As New System.Text.RegularExpressions.Regex( _
            ">([0-9]+/[0-9]+)</td>", _
            System.Text.RegularExpressions.RegexOptions.IgnoreCase Or System.Text.RegularExpressions.RegexOptions.Compiled)
        Dim ms1 As System.Text.RegularExpressions.MatchCollection

        ' Match オブジェクトの取得
        ms1 = r1.Matches(pagehtml)

        i = 0
        For Each m1 In ms1
            If i > UBound(fin_day) Then Exit For
            fin_day(i) = m1.Groups(1).Value

            i = i + 1
        Next

    End Function

    ''' <summary>
    ''' TextBox1 takes the bulk relist price and allows only digits and Backspace; pasted text is
    ''' checked later by price_check.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Select Case e.KeyChar
            Case ControlChars.Back
                '[Back Space]キーは有効
                Return
            Case "0"c To "9"c
                '数字キーは有効
                Return
            Case Else
                '上記の条件にマッチしない場合は無効
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' TextBox2 takes the bulk buy-now price, with the same digit-only filter as TextBox1.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Select Case e.KeyChar
            Case ControlChars.Back
                '[Back Space]キーは有効
                Return
            Case "0"c To "9"c
                '数字キーは有効
                Return
            Case Else
                '上記の条件にマッチしない場合は無効
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Applies the two bulk prices to every row in the grid, not only the selected ones.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim rows As Integer

        ' price_check shows its own message and returns 1 on a bad value; an empty box passes.
        If price_check(TextBox1.Text) = 1 Then
            Exit Sub
        End If

        If price_check(TextBox2.Text) = 1 Then
            Exit Sub
        End If

        ' With both prices set, the relist price may not exceed the buy-now price: 1500 and 1000
        ' is rejected, while 1000 and 1500 passes.
        If TextBox1.Text <> "" And TextBox2.Text <> "" Then
            If CSng(TextBox1.Text) > CSng(TextBox2.Text) Then
                MsgBox("即決価格が再出品価格より小さいです。", MsgBoxStyle.Exclamation, "メッセージ")
                Exit Sub
            End If
        End If

        ' The accepted combinations are a relist price alone or both prices; a buy-now price alone
        ' or neither price is refused.
        If TextBox1.Text = "" And TextBox2.Text <> "" Then
            MsgBox("再出品価格も入力してください。" & vbCrLf _
                & "再出品価格を変更しない場合でも再出品価格に入力する必要があります。", MsgBoxStyle.Exclamation, "メッセージ")
            Exit Sub
        End If

        If TextBox1.Text = "" And TextBox2.Text = "" Then
            MsgBox("再出品価格、即決価格が入力されていません。", MsgBoxStyle.Exclamation, "メッセージ")
            Exit Sub
        End If


        ' An empty TextBox2 also clears column 6 in every row.
        For rows = 0 To DataGridView1.RowCount - 1
            DataGridView1.Item(3, rows).Value = TextBox1.Text
            DataGridView1.Item(6, rows).Value = TextBox2.Text
        Next

        MsgBox("全アイテムの再出品価格と即決価格を一括変更しました。", MsgBoxStyle.Information, "メッセージ")

    End Sub


    ''' <summary>
    ''' Returns 0 when the text is empty or a whole number from 1 to 9999999, and 1 after showing a
    ''' message otherwise. For example, "0" fails the lower bound, "12a" fails the digits test, and
    ''' "" passes.
    ''' </summary>
    Private Function price_check(ByVal price As String)

        ' [0-9] matches ASCII digits only, so signs, decimals and full-width digits fall into the
        ' "enter a number" branch.
        If System.Text.RegularExpressions.Regex.IsMatch(price, "^[0-9]+$") = True Then   '数字であれば
            If CDbl(price) < 1 Then   '1円以下なら
                MsgBox("1円以上の金額を入力してください。", MsgBoxStyle.Exclamation, "メッセージ")
                Return 1
            ElseIf CDbl(price) > 9999999 Then
                MsgBox("9999999円以下の金額を入力してください。", MsgBoxStyle.Exclamation, "メッセージ")
                Return 1
            End If
        Else
            If price <> "" Then
                MsgBox("数値を入力してください。", MsgBoxStyle.Exclamation, "メッセージ")
                Return 1
            End If
        End If

        Return 0

    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        finitemcheck()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        'コンボボックスの値を保存する
        SaveSetting("rembok", "saishuppin", "day", CStr(ComboBox1.SelectedIndex))
        ' The indexes saved here are the ones Form1_Load restores on the next start.
        SaveSetting("rembok", "saishuppin", "time", CStr(ComboBox2.SelectedIndex))
        SaveSetting("rembok", "saishuppin", "condition", CStr(ComboBox3.SelectedIndex))

        ' hyoukaflg is set by Timer1_Tick when a hyoukamode run reaches its limit, and from then
        ' on this button refuses to relist.
        If hyoukaflg = False Then
            If hyoukamode = True Then
                If MsgBox("評価版のため再出品数に制限があります。" & vbCrLf _
                    & "制限なく使用するためにはライセンスを購入する必要があります。" _
                    & vbCrLf & vbCrLf & "以下の内容で一括再出品しますか？" _
                    & vbCrLf & vbCrLf & "終了日：" & ComboBox1.Text & vbCrLf & "終了時間帯：" & ComboBox2.Text, MsgBoxStyle.Question + MsgBoxStyle.OkCancel, "メッセージ") = MsgBoxResult.Ok Then
                    f_saishuppin()
                End If
            Else
                If MsgBox("以下の内容で一括再出品しますか？" _
                    & vbCrLf & vbCrLf & "終了日：" & ComboBox1.Text & vbCrLf & "終了時間帯：" & ComboBox2.Text & vbCrLf & "商品の状態：" & ComboBox3.Text, MsgBoxStyle.Question + MsgBoxStyle.OkCancel, "メッセージ") = MsgBoxResult.Ok Then
                    f_saishuppin()
                End If
            End If
        Else
            MsgBox("評価版のため再出品できません。" & vbCrLf _
                & "ソフトを再起動すれば再出品できるようになります。" _
                & vbCrLf & vbCrLf & "正規版は制限がありませんのでご安心ください。" _
                & vbCrLf & "お気に召しましたら正規版ライセンスのご購入宜しくお願い致します。", MsgBoxStyle.Critical, "メッセージ")
            ' Opens the license page in the default browser.
            Process.Start("http://software.example/rembok/index.html#license")
        End If
    End Sub


    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Call reload()
    End Sub

    ''' <summary>
    ''' Empties both price columns in every row, which makes relisting fall back to the prices the
    ''' queue receives as "".
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        Dim rows As Integer
        For rows = 0 To DataGridView1.RowCount - 1
            DataGridView1.Item(3, rows).Value = ""
            DataGridView1.Item(6, rows).Value = ""
        Next

        MsgBox("再出品価格と即決価格を全てクリアしました。", MsgBoxStyle.Information, "メッセージ")

    End Sub

    ''' <summary>
    ''' Fixed offsets from the form size keep the grid filling the window and the group boxes pinned
    ''' near the bottom edge.
    ''' </summary>
    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        DataGridView1.Width = Me.Width - 43
        DataGridView1.Height = Me.Height - 253
        GroupBox1.Top = Me.Height - 152
        GroupBox2.Top = Me.Height - 152
        GroupBox3.Top = Me.Height - 152
        GroupBox4.Top = Me.Height - 205
        GroupBox5.Top = Me.Height - 205
    End Sub

    Private Sub get_finpage_nickname()

        Dim m1 As System.Text.RegularExpressions.Match
        ' (.*) is greedy and does not cross a line break, so "ようこそABCさん" yields "ABC", but a later
        ' さん on the same line would be captured as well.
        Dim r1 As New System.Text.RegularExpressions.Regex( _
            "ようこそ(.*)さん", _
            System.Text.RegularExpressions.RegexOptions.IgnoreCase Or System.Text.RegularExpressions.RegexOptions.Compiled)
        Dim ms1 As System.Text.RegularExpressions.MatchCollection

        ' Match オブジェクトの取得
        ms1 = r1.Matches(pagehtml)

        ' When there are several matches, the last one wins. InnerHtml is HTML-encoded, so "&amp;"
        ' is turned back into "&" before display.
        For Each m1 In ms1
            my_nickname = m1.Groups(1).Value
        Next

        my_nickname = my_nickname.Replace("&amp;", "&")

        nickname_Label.Text = "ようこそ" & my_nickname & "さん"

    End Sub

    Private Sub ライセンス登録LToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ライセンス登録LToolStripMenuItem.Click
        License.ShowDialog()
    End Sub

    Private Sub 設定SToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 設定SToolStripMenuItem.Click
        setting.ShowDialog()
    End Sub

    Private Sub nickname_Label_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nickname_Label.TextChanged

        ' The label text acts as the login state: the exact logged-out text disables everything
        ' that needs a session, and any other text enables it. GroupBox5 is not touched in either
        ' case.
        If nickname_Label.Text = "ログインしていません。" Then
            ログインToolStripMenuItem.Enabled = True
            ログアウトToolStripMenuItem.Enabled = False
            処理ToolStripMenuItem.Enabled = False
            取引リストToolStripMenuItem.Enabled = False
            ライセンス登録LToolStripMenuItem.Enabled = False
            GroupBox1.Enabled = False
            GroupBox2.Enabled = False
            GroupBox3.Enabled = False
            GroupBox4.Enabled = False
        Else
            ログインToolStripMenuItem.Enabled = False
            ログアウトToolStripMenuItem.Enabled = True
            処理ToolStripMenuItem.Enabled = True
            取引リストToolStripMenuItem.Enabled = True
            ライセンス登録LToolStripMenuItem.Enabled = True
            GroupBox1.Enabled = True
            GroupBox2.Enabled = True
            GroupBox3.Enabled = True
            GroupBox4.Enabled = True
        End If

    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' "ddd" gives the abbreviated day name in the current culture, shown between the date and
        ' the time.
        ToolStripStatusLabel2.Text = Now.ToString("yyyy/MM/dd") & "（" & Now.ToString("ddd") & "） " & Now.ToString("HH:mm:ss")
    End Sub

    Private Sub ログインメールアドレス設定AToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ログインメールアドレス設定AToolStripMenuItem.Click
        login_setting.ShowDialog()
    End Sub

    ''' <summary>
    ''' Writes the count chosen in ComboBox4 into column 8 of each selected row; f_saishuppin later
    ''' copies that column into ListBox5.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        If ComboBox4.Text = "" Then
            MsgBox("自動再出品回数を選択してください。", MsgBoxStyle.Exclamation, "メッセージ")
            Exit Sub
        End If

        Dim rows1 As Integer = 0
        For Each drow As DataGridViewRow In DataGridView1.SelectedRows
            ' The target row is found from the No value minus 1, which matches the row index
            ' because numbering starts at 1 after each reload and the grid cannot be sorted.
            DataGridView1.Item(8, CInt(drow.Cells(0).Value) - 1).Value = ComboBox4.Text
            rows1 = rows1 + 1
        Next

        If rows1 = 0 Then
            MsgBox("商品を選択してください。", MsgBoxStyle.Exclamation, "メッセージ")
        Else
            MsgBox("選択アイテムの自動再出品回数をセットしました。", MsgBoxStyle.Information, "メッセージ")
        End If
    End Sub

    ''' <summary>
    ''' Clears column 8 for the selected rows, using the same No-to-row mapping as Button6_Click.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Dim rows1 As Integer = 0
        For Each drow As DataGridViewRow In DataGridView1.SelectedRows
            DataGridView1.Item(8, CInt(drow.Cells(0).Value) - 1).Value = ""
            rows1 = rows1 + 1
        Next

        If rows1 = 0 Then
            MsgBox("商品を選択してください。", MsgBoxStyle.Exclamation, "メッセージ")
        Else
            MsgBox("選択アイテムの自動再出品回数をクリアしました。", MsgBoxStyle.Information, "メッセージ")
        End If
    End Sub

    Private Sub 設定SToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 設定SToolStripMenuItem1.Click
        shuppin_setting.ShowDialog()
    End Sub

    Private Sub 出品中アイテムリストToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 出品中アイテムリストToolStripMenuItem.Click
        shuppinchu.Show()
    End Sub

    ''' <summary>
    ''' The selection made here is what f_saishuppin, Button6_Click and Button7_Click act on.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        DataGridView1.SelectAll()
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        DataGridView1.ClearSelection()
    End Sub
End Class
