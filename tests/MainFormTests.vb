' Jobs of the main window (Form1): start, log in and out, ended items, item check, grid tools.
Public Class MainFormTests

    Private Shared Function Grid() As DataGridView
        Return Ui.Get(Function() F1.DataGridView1)
    End Function

    ''' <summary>
    ''' Arguments are column first, then row, as DataGridView.Item takes them; appending "" turns a
    ''' Nothing value into "", so an empty cell compares equal to "".
    ''' </summary>
    Private Shared Function Cell(col As Integer, row As Integer) As String
        Return Ui.Get(Function() F1.DataGridView1.Item(col, row).Value & "")
    End Function

    ' Selects the given grid rows only.
    Friend Shared Sub SelectRows(ParamArray rows() As Integer)
        Ui.Run(Sub()
                   F1.DataGridView1.ClearSelection()
                   For Each r As Integer In rows
                       F1.DataGridView1.Rows(r).Selected = True
                   Next
               End Sub)
    End Sub

    ' Logs out through ファイル > ログアウト and waits for the site's login page.
    Friend Shared Sub LogOut()
        App.LoggedIn()
        Ui.Post(Sub() F1.ログアウトToolStripMenuItem.PerformClick())
        Assert.Equal("モバオクからログアウトしました。", Ui.Answer())
        ' Waiting for an address ending in /_lo and a title containing ログイン keeps the next step
        ' from acting on the page that was still shown.
        Ui.WaitFor(Function() F1.WebBrowser1.Document IsNot Nothing AndAlso F1.WebBrowser1.Url.ToString.EndsWith("/_lo") AndAlso F1.WebBrowser1.Document.Title.Contains("ログイン"))
    End Sub

    <Fact>
    Sub Start_ShowsTrialNoticeAndLoadsEndedItemsPage()
        App.LoggedIn()
        Assert.Contains("評価版", App.TrialNotice)
        ' Only the start of the address is checked against finpageurl, so any query after it is
        ' allowed.
        Assert.StartsWith(finpageurl, Ui.Get(Function() F1.WebBrowser1.Url.ToString))
    End Sub

    <Fact>
    Sub LogIn_WrongPasswordShowsSiteErrorThenRightOneLogsIn()
        LogOut()
        Ui.Post(Sub() F1.ログインToolStripMenuItem.PerformClick())
        Dim dlg As login = Ui.Opened(Of login)()
        ' The dialog must open with Mail already filled in; after the site's error it opens again
        ' and must hold Pw rather than the typed "wrong", so the second click needs no typing.
        Assert.Equal(Mail, Ui.Get(Function() dlg.ComboBox1.Text))
        Ui.Post(Sub()
                    dlg.TextBox1.Text = "wrong"
                    dlg.Button1.PerformClick()
                End Sub)
        Assert.Equal("あなたのメールアドレスか、PC用暗証番号が正しくありません。", Ui.Answer())
        dlg = Ui.Opened(Of login)()
        Assert.Equal(Pw, Ui.Get(Function() dlg.TextBox1.Text))
        Ui.Post(Sub() dlg.Button1.PerformClick())
        App.WaitEndedItems()
        Assert.Equal("ようこそ" & Nick & "さん", Ui.Get(Function() F1.nickname_Label.Text))
    End Sub

    <Fact>
    Sub EndedItems_ReloadReadsEveryPageWithPriceAndDate()
        App.Reloaded()
        ' Titles come from both site pages, so a RowCount equal to their count shows that the
        ' reload also read page 2.
        Dim html As String = Site.Page("/_my2") & Site.Page("/_my2?p=2")
        Dim titles = Text.RegularExpressions.Regex.Matches(html, "_i\?i=\d+"">([^<]+)<").Cast(Of Text.RegularExpressions.Match).Select(Function(m) m.Groups(1).Value).ToList()
        Assert.True(titles.Count > 30)
        Assert.Equal(titles.Count, Ui.Get(Function() F1.DataGridView1.RowCount))
        ' A title that is a yen amount ("1,000円") is no price: prices stay with their items.
        Dim prices = Text.RegularExpressions.Regex.Matches(html, "<td>([0-9,]+円)</td>").Cast(Of Text.RegularExpressions.Match).ToList()
        ' Row r must hold number r+1 in column 0, the r-th link title in column 1 and the r-th
        ' cell price in column 2; for example, row 0 shows "1".
        For r As Integer = 0 To titles.Count - 1
            Assert.Equal(CStr(r + 1), Cell(0, r))
            Assert.Equal(titles(r), Cell(1, r))
            Assert.Equal(prices(r).Groups(1).Value, Cell(2, r))
        Next
        ' The item is found by its title rather than by its row, and its price and its date in
        ' column 7 are checked against fixed values.
        Dim last As Integer = titles.IndexOf("終了品31")
        Assert.Equal("1,310円", Cell(2, last))
        Assert.Equal("11/4", Cell(7, last))
        Assert.Equal("ようこそ" & Nick & "さん", Ui.Get(Function() F1.nickname_Label.Text))
        Assert.EndsWith("[評価版]", Ui.Get(Function() F1.Text))
    End Sub

    <Fact>
    Sub LogOut_EmptiesGridAndShowsNotLoggedIn()
        LogOut()
        Assert.Equal(0, Ui.Get(Function() F1.DataGridView1.RowCount))
        Assert.Equal("ログインしていません。", Ui.Get(Function() F1.nickname_Label.Text))
        Assert.False(Ui.Get(Function() F1.処理ToolStripMenuItem.Enabled))
        Assert.False(Ui.IsOpen(Of login)())
    End Sub

    <Fact>
    Sub CheckItem_OpensItemPageOrAsksForARow()
        App.LoggedIn()
        Ui.Run(Sub() F1.DataGridView1.CurrentCell = Nothing)
        Ui.Post(Sub() F1.Button1.PerformClick())
        Assert.Equal("商品を選択してください。", Ui.Answer())
        Dim title As String = Cell(1, 2)
        Ui.Run(Sub() F1.DataGridView1.CurrentCell = F1.DataGridView1.Item(1, 2))
        Ui.Post(Sub() F1.商品を確認するCToolStripMenuItem.PerformClick())
        Dim check As itemcheck = Ui.Opened(Of itemcheck)()
        Ui.WaitFor(Function() check.Text.Contains(title))
        Ui.Run(Sub() check.Close())
    End Sub

    <Fact>
    Sub BulkPrices_RefusesBadInputThenWritesAndClearsEveryRow()
        App.Reloaded()
        ' Each case is the relist box, the buy-now box and the start of the expected message; the
        ' first case, 500 against 400, gives buy-now smaller than relist, so TextBox1 is the
        ' relist price (column 3) and TextBox2 the buy-now price (column 6), within 1 to 9999999.
        For Each c In {({"500", "400", "即決価格が再出品価格より小さいです。"}),
                       ({"", "400", "再出品価格も入力してください。"}),
                       ({"", "", "再出品価格、即決価格が入力されていません。"}),
                       ({"0", "", "1円以上の金額を入力してください。"}),
                       ({"10000000", "", "9999999円以下の金額を入力してください。"}),
                       ({"5", "x", "数値を入力してください。"}),
                       ({"1a", "", "数値を入力してください。"})}
            Ui.Post(Sub()
                        F1.TextBox1.Text = c(0)
                        F1.TextBox2.Text = c(1)
                        F1.Button4.PerformClick()
                    End Sub)
            Assert.StartsWith(c(2), Ui.Answer())
            ' After every refusal, cell (3,0) must still be empty, which shows that a refused
            ' input writes no row.
            Assert.Equal("", Cell(3, 0))
        Next
        Ui.Post(Sub()
                    F1.TextBox1.Text = "500"
                    F1.TextBox2.Text = "900"
                    F1.Button4.PerformClick()
                End Sub)
        Assert.Equal("全アイテムの再出品価格と即決価格を一括変更しました。", Ui.Answer())
        Dim n As Integer = Ui.Get(Function() F1.DataGridView1.RowCount)
        For r As Integer = 0 To n - 1
            Assert.Equal("500", Cell(3, r))
            Assert.Equal("900", Cell(6, r))
        Next
        Ui.Post(Sub() F1.Button5.PerformClick())
        Assert.Equal("再出品価格と即決価格を全てクリアしました。", Ui.Answer())
        ' Only the last row is checked after Button5, on the grounds that the clearing reaches the
        ' end of the grid.
        Assert.Equal("", Cell(3, n - 1))
        Assert.Equal("", Cell(6, n - 1))
    End Sub

    ' Types a value into a price cell as the grid's editor and ends the edit.
    Private Shared Sub EditCell(col As Integer, row As Integer, value As String)
        ' The edit is posted because EndEdit can raise a validation message, which the caller then
        ' reads with Ui.Answer.
        Ui.Post(Sub()
                    F1.DataGridView1.CurrentCell = F1.DataGridView1.Item(col, row)
                    F1.DataGridView1.BeginEdit(True)
                    F1.DataGridView1.EditingControl.Text = value
                    F1.DataGridView1.EndEdit()
                End Sub)
    End Sub

    <Fact>
    Sub EditPriceCell_ChecksRangeAndBuyNowAgainstRelistOrEndPrice()
        App.Reloaded()
        EditCell(3, 0, "0")
        Assert.Equal("1円以上の金額を入力してください。", Ui.Answer())
        Assert.Equal("", Cell(3, 0))
        ' With no relist price set, buy-now 1 is refused against the end price; later, relist 700
        ' is kept, 600 is refused against it and 800 passes.
        EditCell(6, 0, "1")
        Assert.Equal("即決価格が終了価格より小さいです。", Ui.Answer())
        Assert.Equal("", Cell(6, 0))
        ' A price written as the grid shows it in column 2, with a comma and 円, counts as not a
        ' number here.
        EditCell(6, 0, "1,200円")
        Assert.Equal("数値を入力してください。", Ui.Answer())
        Assert.Equal("", Cell(6, 0))
        EditCell(3, 0, "700")
        ' A valid value raises no message, so the test knows it was accepted once edit mode ends.
        Ui.WaitFor(Function() Not F1.DataGridView1.IsCurrentCellInEditMode)
        EditCell(6, 0, "600")
        Assert.Equal("即決価格が再出品価格より小さいです。", Ui.Answer())
        Assert.Equal("", Cell(6, 0))
        EditCell(6, 0, "800")
        Ui.WaitFor(Function() Not F1.DataGridView1.IsCurrentCellInEditMode)
        Assert.Equal("700", Cell(3, 0))
        Assert.Equal("800", Cell(6, 0))
        ' Both prices are cleared again and the message is answered before the test ends.
        Ui.Post(Sub() F1.Button5.PerformClick())
        Ui.Answer()
    End Sub

    <Fact>
    Sub AutoRelistCount_SetAndClearedOnSelectedRowsOnly()
        App.Reloaded()
        SelectRows()
        Ui.Post(Sub() F1.Button6.PerformClick())
        Assert.Equal("商品を選択してください。", Ui.Answer())
        Dim last As Integer = Ui.Get(Function() F1.DataGridView1.RowCount) - 1
        SelectRows(1, last)
        Ui.Post(Sub()
                    ' Index 2 of ComboBox4 must write "2" into column 8 of the selected rows 1 and
                    ' last, while row 0 stays empty.
                    F1.ComboBox4.SelectedIndex = 2
                    F1.Button6.PerformClick()
                End Sub)
        Assert.Equal("選択アイテムの自動再出品回数をセットしました。", Ui.Answer())
        Assert.Equal("2", Cell(8, 1))
        Assert.Equal("2", Cell(8, last))
        Assert.Equal("", Cell(8, 0))
        SelectRows(last)
        ' Clearing with only the last row selected must leave row 1's count alone; row 1 is then
        ' cleared too.
        Ui.Post(Sub() F1.Button7.PerformClick())
        Assert.Equal("選択アイテムの自動再出品回数をクリアしました。", Ui.Answer())
        Assert.Equal("", Cell(8, last))
        Assert.Equal("2", Cell(8, 1))
        SelectRows(1)
        Ui.Post(Sub() F1.Button7.PerformClick())
        Ui.Answer()
    End Sub

    <Fact>
    Sub SelectAllAndNone()
        App.LoggedIn()
        ' Run is used here rather than Post because neither button is followed by a message to
        ' answer.
        Ui.Run(Sub() F1.Button8.PerformClick())
        Assert.Equal(Ui.Get(Function() F1.DataGridView1.RowCount), Ui.Get(Function() F1.DataGridView1.SelectedRows.Count))
        Ui.Run(Sub() F1.Button9.PerformClick())
        Assert.Equal(0, Ui.Get(Function() F1.DataGridView1.SelectedRows.Count))
    End Sub

    <Fact>
    Sub StatusBarClockTicks()
        App.Start()
        Dim first As String = Ui.Get(Function() F1.ToolStripStatusLabel2.Text)
        Ui.WaitFor(Function() F1.ToolStripStatusLabel2.Text <> first, 5)
        ' The clock text must be a four-digit year, two-digit month and day, a day name in
        ' full-width parentheses, then the time in hh:mm:ss.
        Assert.Matches("^\d{4}/\d{2}/\d{2}（.+） \d{2}:\d{2}:\d{2}$", Ui.Get(Function() F1.ToolStripStatusLabel2.Text))
    End Sub
End Class
