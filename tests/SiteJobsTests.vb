' Jobs that change the site: relist, running items and bulk cancel, trade lists and rating.
Imports System.Text.RegularExpressions

Public Class SiteJobsTests

    ''' <summary>
    ''' Returns the index of the first row whose column 1 text equals title, reading it on the UI
    ''' thread. First throws when no row matches, so a missing title fails the test right here.
    ''' </summary>
    Private Shared Function Row(grid As DataGridView, title As String) As Integer
        Return Ui.Get(Function() grid.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(1).Value) = title).Index)
    End Function

    ''' <summary>
    ''' Takes the item number after the first "i=" in a stored URL and reads that item page in a
    ''' separate session. For example, a URL ending in _i?i=123 gives /_i?i=123.
    ''' </summary>
    Private Shared Function ItemPage(url As String) As String
        Return Site.Page("/_i?i=" & url.Substring(url.IndexOf("i=") + 2))
    End Function

    ''' <summary>
    ''' Relists six ended items with their grid cells overridden, under the trial limit. Five are
    ''' tried, and 終了品32 is refused by the site. The sixth item stays ended, and a later relist from
    ''' the menu is refused.
    ''' </summary>
    <Fact>
    Sub Relist_SelectedItemsBecomeRunningWithGridValuesAndTrialStopsAfterFive()
        App.Reloaded()
        Dim grid As DataGridView = Ui.Get(Function() F1.DataGridView1)
        Dim titles() As String = {"終了品01", "終了品02", "終了品32", "終了品03", "終了品04", "終了品05"}
        ' Row indexes are looked up once, before any cell is edited, and the edits and the
        ' selection both use them.
        Dim rows() As Integer = titles.Select(Function(t) Row(grid, t)).ToArray()
        Ui.Run(Sub()
                   For Each r As Integer In rows
                       ' Columns 3, 6 and 8 feed the start price, the buy-now price and the auto
                       ' count. The asserts below read them back as 1,500円, 3,000円 and 2回.
                       grid.Item(3, r).Value = "1500"
                       grid.Item(6, r).Value = "3000"
                       grid.Item(8, r).Value = "2"
                   Next
                   ' The 80 yen item keeps its end price and gets an auto count: the site refuses it.
                   grid.Item(3, rows(2)).Value = ""
                   grid.Item(6, rows(2)).Value = ""
                   ' 終了品04 has no auto count and no buy-now price: the site's 3 and its buy-now price stay.
                   grid.Item(6, rows(4)).Value = ""
                   grid.Item(8, rows(4)).Value = ""
                   ' The three combo indexes are expected to appear on every relisted page as an
                   ' end date five days from today at 13 o'clock and the condition 新品、未使用.
                   F1.ComboBox1.SelectedIndex = 2
                   F1.ComboBox2.SelectedIndex = 13
                   F1.ComboBox3.SelectedIndex = 1
               End Sub)
        MainFormTests.SelectRows(rows)
        ' Clears earlier engine reports, so the check after the run sees only exceptions raised
        ' during this relist.
        Ui.HandlerErrors()
        Ui.Post(Sub() F1.Button2.PerformClick())
        ' The trial limit is announced before the run, and the run then goes on with the allowed
        ' items.
        Assert.StartsWith("評価版のため再出品数に制限があります。", Ui.Answer())
        ' Presses OK on each saininshou re-authentication dialog until the final message box
        ' appears, then answers that box.
        Assert.Equal("選択したアイテムの再出品が全て終了しました。", Ui.AnswerAfterReauth(Of saininshou)(Function(f) f.Button1))
        ' The page after the confirm page is not submitted again.
        Assert.Equal("", Ui.HandlerErrors())
        Dim queue() As String = Ui.Get(Function() F1.ListBox4.Items.Cast(Of String).ToArray())
        ' Six entries are queued, but shuppinnum counts the five items tried. That count includes
        ' 終了品32, even though the site refused it.
        Assert.Equal(6, queue.Length)
        Assert.Equal(5, Ui.Get(Function() shuppinnum))
        ' For example, a run on the 1st of a month expects an end on the 6th at some minute past
        ' 13:00.
        Dim ends As String = Today.AddDays(5).ToString("yyyy/MM/dd") & " 13:"
        For i As Integer = 0 To 5
            Dim page As String = ItemPage(queue(i))
            ' queue(5) is the item beyond the trial limit, so it is never submitted and stays
            ' ended, just like the refused 終了品32.
            If i = 5 Or page.Contains("終了品32") Then
                Assert.Contains("<td>終了</td>", page)
            Else
                Assert.Contains("<td>出品中</td>", page)
                Assert.Contains("<td>1,500円</td>", page)
                ' 終了品04 had its buy-now and count cells emptied, so its page keeps the site's
                ' 4,000円 and 3回. The other items get 3,000円 and 2回.
                Dim kept As Boolean = page.Contains("終了品04")
                Assert.Contains(If(kept, "<td>4,000円</td>", "<td>3,000円</td>"), page)
                Assert.Contains(If(kept, "<td>3回</td>", "<td>2回</td>"), page)
                Assert.Contains("<td>" & ends, page)
                Assert.Contains("<td>新品、未使用</td>", page)
            End If
        Next
        Ui.Post(Sub() F1.再出品RToolStripMenuItem.PerformClick())
        Assert.StartsWith("評価版のため再出品できません。", Ui.Answer())
    End Sub

    ''' <summary>
    ''' First run: s_stop and s_sokketu are set, and the run must halt at the site's confirm page.
    ''' Second run: both are cleared, and pressing the stop button must end the run after one item.
    ''' </summary>
    <Fact>
    Sub Relist_StopAtConfirmLeavesConfirmingToTheUserAndForcedStopEndsTheRun()
        App.Reloaded()
        Dim grid As DataGridView = Ui.Get(Function() F1.DataGridView1)
        Dim rows() As Integer = {Row(grid, "終了品06"), Row(grid, "終了品07"), Row(grid, "終了品08")}
        ' These values are written straight to the registry and reread by get_setting_registry, so
        ' the program uses them without going through the dialog. The Finally block removes both
        ' and rereads.
        SaveSetting("rembok", "setting", "s_stop", "1")
        SaveSetting("rembok", "setting", "s_sokketu", "1")
        Ui.Run(Sub() get_setting_registry())
        Try
            MainFormTests.SelectRows(rows(0))
            Ui.Post(Sub() F1.Button2.PerformClick())
            Ui.Answer()
            Dim f As saishuppin = Nothing
            ' Presses OK on each re-authentication dialog until a saishuppin window shows a page
            ' whose title contains 確認. f keeps that window for the checks that follow.
            Ui.WaitPressing(Of saininshou)(Function(d) d.Button1, Function()
                                                                     f = Application.OpenForms.OfType(Of saishuppin).FirstOrDefault()
                                                                     Return f IsNot Nothing AndAlso f.WebBrowser1.Document IsNot Nothing AndAlso f.WebBrowser1.Document.Title.Contains("確認")
                                                                 End Function)
            ' The pause gives the run time to move past the confirm page if it were going to, so
            ' the checks below show that it stayed there.
            Threading.Thread.Sleep(3000)
            ' Button1 is hidden while the window waits at the confirm page. During a running
            ' relist it is shown, as checked further down.
            Assert.False(Ui.Get(Function() f.Button1.Visible))
            Assert.Contains("確認", Ui.Get(Function() f.WebBrowser1.Document.Title))
            ' 終了品06 had a buy-now price and its row has none: s_sokketu empties it.
            Assert.Contains("<th>即決価格</th><td>なし</td>", Ui.Get(Function() f.WebBrowser1.Document.Body.InnerHtml))
            ' The item is still ended on the site because the confirm page was never submitted.
            Assert.Contains("<td>終了</td>", ItemPage(Ui.Get(Function() CStr(F1.ListBox4.Items(0)))))
            Ui.Run(Sub() f.Close())
        Finally
            DeleteSetting("rembok", "setting", "s_stop")
            DeleteSetting("rembok", "setting", "s_sokketu")
            Ui.Run(Sub() get_setting_registry())
        End Try
        ' hyoukaflg is cleared before the second run and is expected to be set again once that run
        ' ends.
        Ui.Run(Sub() hyoukaflg = False)
        MainFormTests.SelectRows(rows(1), rows(2))
        Ui.Post(Sub() F1.Button2.PerformClick())
        Ui.Answer()
        Dim s As saishuppin = Ui.Opened(Of saishuppin)()
        Assert.True(Ui.Get(Function() s.Button1.Visible))
        ' The stop button is pressed while the first of two selected items is in progress.
        Ui.Post(Sub() s.Button1.PerformClick())
        Assert.Equal("再出品を強制STOPしました。", Ui.Answer())
        ' The pause lets any pending timer tick fire. A run that kept going would then show up in
        ' Timer1 or in shuppinnum.
        Threading.Thread.Sleep(2000)
        Assert.False(Ui.Get(Function() F1.Timer1.Enabled))
        Assert.Equal(1, Ui.Get(Function() shuppinnum))
        ' The second queued item was never submitted, so it stays ended.
        Assert.Contains("<td>終了</td>", ItemPage(Ui.Get(Function() CStr(F1.ListBox4.Items(1)))))
        Assert.True(Ui.Get(Function() hyoukaflg))
    End Sub

    ' The session ends while list window f is open: its reload gets the login page, and the
    ' window and the loading window close.
    Private Shared Sub ReloadAfterLogOut(f As Form, reload As Button)
        MainFormTests.LogOut()
        ' Clears earlier reports, so the final check sees only exceptions thrown while reloading
        ' on the login page.
        Ui.HandlerErrors()
        Ui.Post(Sub() reload.PerformClick())
        Assert.Equal("メイン画面から再度ログインしてください。", Ui.Answer())
        ' Waits at most ten seconds until the list window is disposed and no loading window is
        ' visible.
        Ui.WaitFor(Function() f.IsDisposed AndAlso Not Application.OpenForms.OfType(Of loading).Any(Function(l) l.Visible), 10)
        Assert.Equal("", Ui.HandlerErrors())
    End Sub

    ' Opens リスト表示 > 出品中アイテムリスト and waits until every page is read.
    Private Shared Function RunningList() As shuppinchu
        App.LoggedIn()
        Ui.Post(Sub() F1.出品中アイテムリストToolStripMenuItem.PerformClick())
        Dim f As shuppinchu = Ui.Opened(Of shuppinchu)()
        Ui.WaitFor(Function() f.ToolStripStatusLabel1.Text.EndsWith("件の出品中アイテムがあります。") AndAlso
                       Not Application.OpenForms.OfType(Of loading).Any(Function(l) l.Visible))
        Return f
    End Function

    ''' <summary>
    ''' Compares the grid with titles and prices scraped from both pages of /_my1 in a separate
    ''' session. It then opens one item, saves the list as CSV, and finally reloads after logging
    ''' out.
    ''' </summary>
    <Fact>
    Sub RunningItems_ListedOverAllPagesOpenedAndWrittenToCsv()
        Dim f As shuppinchu = RunningList()
        Try
            ' The two pages are joined in order, so the grid must match them row for row across
            ' the page boundary.
            Dim html As String = Site.Page("/_my1") & Site.Page("/_my1?p=2")
            Dim titles = Regex.Matches(html, "_i\?i=\d+"">([^<]+)<").Cast(Of Match).Select(Function(m) m.Groups(1).Value).ToList()
            Assert.True(titles.Count > 30)
            Assert.Equal(titles, Ui.Get(Function() f.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value)).ToList()))
            ' The title "500円" is no price.
            Assert.Equal(Regex.Matches(html, "<td>([0-9,]+円)</td>").Cast(Of Match).Select(Function(m) m.Groups(1).Value).ToList(),
                         Ui.Get(Function() f.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(2).Value)).ToList()))
            ' 出品中02 is expected at 2,020円, with a remaining time such as 3日: a number followed by
            ' 日, 時間 or 分.
            Dim r2 As Integer = Row(f.DataGridView1, "出品中02")
            Assert.Equal("2,020円", Ui.Get(Function() CStr(f.DataGridView1.Item(2, r2).Value)))
            Assert.Matches("^\d+(日|時間|分)$", Ui.Get(Function() CStr(f.DataGridView1.Item(3, r2).Value)))

            Ui.Run(Sub()
                       f.DataGridView1.CurrentCell = f.DataGridView1.Item(1, r2)
                       ' OnCellDoubleClick is not public, so reflection raises the double-click
                       ' event, with the current cell already set to that row as a user's click
                       ' would leave it.
                       GetType(DataGridView).GetMethod("OnCellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.DataGridView1, {New DataGridViewCellEventArgs(1, r2)})
                   End Sub)
            Dim check As itemcheck = Ui.Opened(Of itemcheck)()
            ' The item window's caption is expected to name the double-clicked item.
            Ui.WaitFor(Function() check.Text.Contains("出品中02"))
            Ui.Run(Sub() check.Close())

            ' A unique temporary name keeps runs apart. The file is deleted once its lines have
            ' been read.
            Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "rembok-test-" & Guid.NewGuid.ToString & ".csv")
            Ui.Post(Sub() f.Button3.PerformClick())
            ' The file name box and the save button are private fields of FileDialog, read by
            ' reflection from the list's SaveFileDialog1.
            Dim dialogField = Function(name As String) GetType(FileDialog).GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f.SaveFileDialog1)
            ' Waits until the save button sits on a visible form, meaning the dialog is shown,
            ' before typing into it.
            Ui.WaitFor(Function() CType(dialogField("openSaveButton"), Button).FindForm() IsNot Nothing AndAlso CType(dialogField("openSaveButton"), Button).FindForm().Visible)
            Ui.Post(Sub()
                        CType(dialogField("fileNameComboBox"), ComboBox).Text = file
                        CType(dialogField("openSaveButton"), Button).PerformClick()
                    End Sub)
            Assert.Equal("出品中アイテムリストを保存しました。", Ui.Answer())
            ' Read as Shift-JIS. The file must hold a header plus one line per title, with each
            ' field quoted and the first row numbered 1.
            Dim lines() As String = IO.File.ReadAllLines(file, Text.Encoding.GetEncoding("Shift-JIS"))
            Assert.Equal("No,タイトル,価格,残り時間,商品URL", lines(0))
            Assert.Equal(titles.Count + 1, lines.Length)
            Assert.StartsWith("""1"",""" & titles(0) & """,""", lines(1))
            IO.File.Delete(file)
            ReloadAfterLogOut(f, Ui.Get(Function() f.Button2))
        Finally
            Ui.Run(Sub() f.Close())
        End Try
    End Sub

    ''' <summary>
    ''' Selects three running items and cancels them in bulk. The site keeps 出品中01 running, while
    ''' the other two end.
    ''' </summary>
    <Fact>
    Sub BulkCancel_SelectedItemsEndAndTheOneWithBidsStaysRunning()
        Dim f As shuppinchu = RunningList()
        Try
            Dim titles() As String = {"出品中03", "出品中01", "出品中04"}
            Dim rows() As Integer = titles.Select(Function(t) Row(f.DataGridView1, t)).ToArray()
            ' The item URLs are read from column 4 before the run, so the checks afterwards do not
            ' depend on the grid.
            Dim urls() As String = rows.Select(Function(r) Ui.Get(Function() CStr(f.DataGridView1.Item(4, r).Value))).ToArray()
            Ui.Run(Sub()
                       f.DataGridView1.ClearSelection()
                       For Each r As Integer In rows
                           f.DataGridView1.Rows(r).Selected = True
                       Next
                   End Sub)
            Ui.Post(Sub() f.Button1.PerformClick())
            ' Answering the confirmation box with OK starts the run.
            Assert.StartsWith("選択した商品を一括出品キャンセルしますか？", Ui.Answer())
            Assert.Equal("選択したアイテムの出品キャンセルが全て終了しました。", Ui.AnswerAfterReauth(Of c_saininshou)(Function(d) d.Button1))
            Assert.Contains("<td>終了</td>", ItemPage(urls(0)))
            Assert.Contains("<td>出品中</td>", ItemPage(urls(1)))
            Assert.Contains("<td>終了</td>", ItemPage(urls(2)))
        Finally
            Ui.Run(Sub() f.Close())
        End Try
    End Sub

    ' Opens a trade list from the menu, answering the re-authentication dialog when asked.
    Private Shared Function TradeList(item As Func(Of ToolStripMenuItem)) As torihiki_list
        App.LoggedIn()
        Ui.Post(Sub() item().PerformClick())
        Dim f As torihiki_list = Ui.Opened(Of torihiki_list)()
        ' The wait ends only once the status label ends with the item count text and no loading
        ' window is visible.
        Ui.WaitPressing(Of h_saininshou)(Function(d) d.Button1,
                                          Function() f.ToolStripStatusLabel1.Text.EndsWith("件の取引アイテムがあります。") AndAlso
                                              Not Application.OpenForms.OfType(Of loading).Any(Function(l) l.Visible))
        Return f
    End Function

    ''' <summary>
    ''' Returns the first four cells of a row, in the order status, title, price and the other
    ''' party.
    ''' </summary>
    Private Shared Function Cells(f As torihiki_list, row As Integer) As String()
        Return Ui.Get(Function() Enumerable.Range(0, 4).Select(Function(c) CStr(f.DataGridView1.Item(c, row).Value)).ToArray())
    End Function

    ''' <summary>
    ''' Checks all 32 purchase rows, then the three sales rows that open in the same form type.
    ''' </summary>
    <Fact>
    Sub TradeLists_PurchasesOverAllPagesAndSalesWithStatusPriceAndParty()
        Dim f As torihiki_list = TradeList(Function() F1.購入取引リストToolStripMenuItem)
        Assert.Equal(32, Ui.Get(Function() f.DataGridView1.RowCount))
        Assert.Equal({"未手続き", "購入品05", "505円", "出品者05"}, Cells(f, 4))
        Assert.Equal({"モバペイ支払前", "購入品31", "531円", "出品者31"}, Cells(f, 30))
        For r As Integer = 0 To 31
            Dim c() As String = Cells(f, r), row As Integer = r
            ' The title "1,000円" is no price.
            Assert.Equal(If(r = 8, "1,000円", "購入品" & (r + 1).ToString("00")), c(1))
            ' Row r is expected to hold 501 + r yen. For example, row 8 shows 509円 even though its
            ' title is 1,000円.
            Assert.Equal(501 + r & "円", c(2))
            ' Status cells reading 評価前 must be red, and every other status gray.
            Assert.Equal(If(c(0) = "評価前", Color.Red, Color.Gray), Ui.Get(Function() f.DataGridView1.Item(0, row).Style.ForeColor))
        Next
        f = TradeList(Function() F1.販売取引リストToolStripMenuItem)
        ' In the sales list, column 3 is named 落札者.
        Assert.Equal("落札者", Ui.Get(Function() f.DataGridView1.Columns(3).Name))
        Assert.Equal(3, Ui.Get(Function() f.DataGridView1.RowCount))
        Assert.Equal({"評価前", "販売品02", "902円", "落札者02"}, Cells(f, 1))
        ReloadAfterLogOut(f, Ui.Get(Function() f.Button1))
    End Sub

    ''' <summary>
    ''' Stores a score index and a message directly, then opens the rating page for row 6. It checks
    ''' that the page's form is filled from them, then submits it.
    ''' </summary>
    <Fact>
    Sub Rating_OpensRatingPageWithSavedScoreAndMessage()
        SaveSetting("rembok", "setting", "k_hyouka_score", "1")
        SaveSetting("rembok", "setting", "k_hyouka_message", "迅速な対応ありがとうございました")
        Dim f As torihiki_list = TradeList(Function() F1.購入取引リストToolStripMenuItem)
        Ui.Run(Sub() f.DataGridView1.CurrentCell = f.DataGridView1.Item(1, 6))
        Ui.Run(Sub() f.Button2.PerformClick())
        Dim h As hyouka = Ui.Opened(Of hyouka)()
        ' Row 6 is expected to lead to the trade page with tr=3007.
        Ui.WaitFor(Function() h.WebBrowser1.Document IsNot Nothing AndAlso h.WebBrowser1.Url.ToString.Contains("_tr8?tr=3007") AndAlso
                       h.WebBrowser1.Document.All.GetElementsByName("comment")(0).InnerText = "迅速な対応ありがとうございました")
        ' Score index 1 must tick the second of the three radio buttons named score.
        Dim checks() As String = Ui.Get(Function() h.WebBrowser1.Document.All.GetElementsByName("score").Cast(Of HtmlElement).Select(Function(e) e.GetAttribute("checked")).ToArray())
        Assert.Equal(3, checks.Length)
        ' An unchecked box reads back as either empty or False, so both forms are accepted.
        Assert.True(checks(1) <> "" And checks(1) <> "False")
        Assert.True(checks(0) = "" Or checks(0) = "False")
        ' The page after sending the rating has no score to fill.
        Ui.HandlerErrors()
        ' Submitting Forms(1) sends the rating the way the page's own form would.
        Ui.Run(Sub() h.WebBrowser1.Document.Forms(1).InvokeMember("submit"))
        Ui.WaitFor(Function() h.WebBrowser1.Document IsNot Nothing AndAlso h.WebBrowser1.Document.Title.Contains("評価完了"))
        Assert.Equal("", Ui.HandlerErrors())
        Ui.Run(Sub()
                   h.Close()
                   f.Close()
               End Sub)
    End Sub
End Class
