' Jobs of the settings, licence and version dialogs: what each saves is what the program reads.
Public Class SettingsTests

    ''' <summary>
    ''' Saves the relist dialog twice. The first save ticks both checkboxes and picks index 9.
    ''' Reopening shows that index as 20秒. The second save clears only CheckBox1. Each of the three
    ''' globals is checked against the control that feeds it.
    ''' </summary>
    <Fact>
    Sub RelistSettings_SavedAndReadBackByGetSettingRegistry()
        App.Start()
        ' Post is used rather than Run because the click opens a modal dialog, and Run would block
        ' until that dialog closed. Opened then waits until the dialog is visible.
        Ui.Post(Sub() F1.設定SToolStripMenuItem1.PerformClick())
        Dim dlg As shuppin_setting = Ui.Opened(Of shuppin_setting)()
        Ui.Post(Sub()
                    dlg.CheckBox1.Checked = True
                    dlg.CheckBox2.Checked = True
                    dlg.ComboBox1.SelectedIndex = 9
                    dlg.Button1.PerformClick()
                End Sub)
        ' Saving shows a message box. Answer closes it and returns only after the code behind the
        ' button has gone on, so the globals read next are already updated.
        Ui.Answer()
        Try
            ' The array is built in a single call on the UI thread, so all three values are read
            ' at the same moment. Index 9 comes back as the number 9 in s_wait.
            Assert.Equal({1, 1, 9}, Ui.Get(Function() {s_checkstop, s_sokketuclear, s_wait}))
            Ui.Post(Sub() F1.設定SToolStripMenuItem1.PerformClick())
            dlg = Ui.Opened(Of shuppin_setting)()
            ' Reopening loads the saved index back into the combo box, which then shows the text
            ' of item 9.
            Assert.Equal("20秒", Ui.Get(Function() dlg.ComboBox1.Text))
            Ui.Post(Sub()
                        dlg.CheckBox1.Checked = False
                        dlg.Button1.PerformClick()
                    End Sub)
            Ui.Answer()
            ' Only the first value drops to 0. The other two keep what the first save stored.
            Assert.Equal({0, 1, 9}, Ui.Get(Function() {s_checkstop, s_sokketuclear, s_wait}))
        Finally
            ' Deleting the whole section and rereading it means later tests in this process read
            ' the globals from a section that no longer holds these values.
            DeleteSetting("rembok", "setting")
            Ui.Run(Sub() get_setting_registry())
        End Try
    End Sub

    ''' <summary>
    ''' This dialog writes each side's score index and message to the registry, so the test reads
    ''' them with GetSetting instead of globals. Indexes 2 and 1 come back as the strings "2" and
    ''' "1".
    ''' </summary>
    <Fact>
    Sub RatingMessages_SavedForPurchaseAndSalesSides()
        App.Start()
        Ui.Post(Sub() F1.設定SToolStripMenuItem.PerformClick())
        Dim dlg As setting = Ui.Opened(Of setting)()
        Ui.Post(Sub()
                    dlg.ComboBox1.SelectedIndex = 2
                    dlg.TextBox1.Text = "購入ありがとうございました"
                    dlg.ComboBox2.SelectedIndex = 1
                    dlg.TextBox2.Text = "落札ありがとうございました"
                    dlg.Button1.PerformClick()
                End Sub)
        Ui.Answer()
        Assert.Equal("2", GetSetting("rembok", "setting", "k_hyouka_score"))
        Assert.Equal("購入ありがとうございました", GetSetting("rembok", "setting", "k_hyouka_message"))
        Assert.Equal("1", GetSetting("rembok", "setting", "h_hyouka_score"))
        Assert.Equal("落札ありがとうございました", GetSetting("rembok", "setting", "h_hyouka_message"))
    End Sub

    ''' <summary>
    ''' Fills row 19 of the address grid and makes it the default. It then empties that address and
    ''' switches the default back to row 0. Slot 19 afterwards reads as an empty string rather than
    ''' failing, so the arrays still reach index 19.
    ''' </summary>
    <Fact>
    Sub LoginAddresses_SavedAndAClearedOneLeavesTheArrays()
        App.Start()
        Ui.Post(Sub() F1.ログインメールアドレス設定AToolStripMenuItem.PerformClick())
        Dim dlg As login_setting = Ui.Opened(Of login_setting)()
        ' Row 0 shows the address that App.Start saved as mailaddress0. Column 1 holds the address
        ' and column 2 the password.
        Assert.Equal(Mail, Ui.Get(Function() dlg.DataGridView1.Item(1, 0).Value))
        Ui.Post(Sub()
                    dlg.DataGridView1.Item(1, 19).Value = "last@mobile.example"
                    dlg.DataGridView1.Item(2, 19).Value = "pw19"
                    dlg.ComboBox1.SelectedIndex = 19
                    dlg.Button1.PerformClick()
                End Sub)
        Ui.Answer()
        ' The default login is stored as the selected row index, written as text.
        Assert.Equal("19", GetSetting("rembok", "login", "default"))
        Assert.Equal({"last@mobile.example", "pw19"}, Ui.Get(Function() {login_mailaddress(19), login_password(19)}))
        Ui.Post(Sub() F1.ログインメールアドレス設定AToolStripMenuItem.PerformClick())
        dlg = Ui.Opened(Of login_setting)()
        Ui.Post(Sub()
                    dlg.DataGridView1.Item(1, 19).Value = ""
                    dlg.ComboBox1.SelectedIndex = 0
                    dlg.Button1.PerformClick()
                End Sub)
        Ui.Answer()
        ' Emptying the address cell clears slot 19, while slot 0 keeps the test account that the
        ' default now points to again.
        Assert.Equal("", Ui.Get(Function() login_mailaddress(19)))
        Assert.Equal(Mail, Ui.Get(Function() login_mailaddress(0)))
        Assert.Equal("0", GetSetting("rembok", "login", "default"))
    End Sub

    ''' <summary>
    ''' Tries three refused pairs in turn, each answered by its own message box. Afterwards it
    ''' checks that no nickname was stored and that hyoukamode is still set.
    ''' </summary>
    <Fact>
    Sub Licence_RefusesEmptyFieldOtherNicknameAndWrongKey()
        App.LoggedIn()
        Ui.Post(Sub() F1.ライセンス登録LToolStripMenuItem.PerformClick())
        Dim dlg As License = Ui.Opened(Of License)()
        ' The nickname field starts filled with the logged-in account's nickname, and Button3
        ' starts disabled.
        Assert.Equal(Nick, Ui.Get(Function() dlg.TextBox1.Text))
        Assert.False(Ui.Get(Function() dlg.Button3.Enabled))
        ' Each entry holds a nickname, a licence key and the expected message: first an empty key,
        ' then another nickname, then the right nickname with a key the site does not accept.
        For Each c In {({Nick, "", "ニックネームもしくはライセンス番号が入力されていません。"}),
                       ({"ほかのひと", "WRONGKEY", "ご自分のニックネームを入力してください。"}),
                       ({Nick, "WRONGKEY", "ニックネームもしくはライセンス番号が間違っています。"})}
            Ui.Post(Sub()
                        dlg.TextBox1.Text = c(0)
                        dlg.TextBox2.Text = c(1)
                        dlg.Button1.PerformClick()
                    End Sub)
            ' Answer returns the box text, so each case shows which check refused it. All three
            ' cases reuse the same open dialog.
            Assert.Equal(c(2), Ui.Answer())
        Next
        ' GetSetting returns an empty string for a missing value, so this proves that none of the
        ' refusals wrote nickname1.
        Assert.Equal("", GetSetting("rembok", "license", "nickname1"))
        Assert.True(Ui.Get(Function() hyoukamode))
        Ui.Run(Sub() dlg.Button2.PerformClick())
    End Sub

    <Fact>
    Sub Version_AboutBoxShowsTheProgramVersion()
        App.Start()
        Ui.Post(Sub() F1.バージョンVToolStripMenuItem.PerformClick())
        Dim dlg As AboutBox = Ui.Opened(Of AboutBox)()
        ' The expected version is read from Form1's assembly at run time, so the test carries no
        ' fixed number.
        Assert.Contains(GetType(Form1).Assembly.GetName().Version.ToString, Ui.Get(Function() dlg.Label2.Text))
        Assert.Contains("rembok", Ui.Get(Function() dlg.Label1.Text))
        Ui.Post(Sub() dlg.Button1.PerformClick())
        ' Waiting for Visible to turn false covers the box being hidden as well as being closed.
        Ui.WaitFor(Function() Not dlg.Visible)
    End Sub
End Class
