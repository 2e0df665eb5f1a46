''' <summary>
''' Edits the 20 saved logins (mailaddress0..19 / password0..19) and the default one in the
''' "login" section, then refreshes login_mailaddress and login_password.
''' </summary>
Public Class login_setting

    Private Sub login_setting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Me.Icon = Form1.Icon
        DataGridView1.Rows.Clear()
        DataGridView1.ColumnCount = 3
        DataGridView1.Columns(0).Name = "No"
        DataGridView1.Columns(1).Name = "メールアドレス"
        DataGridView1.Columns(2).Name = "PC用暗証番号"
        DataGridView1.Columns(0).ReadOnly = True
        DataGridView1.Columns(0).Width = 40
        DataGridView1.Columns(1).Width = 240
        ComboBox1.Items.Clear()
        For i = 0 To 19
            DataGridView1.Rows.Add(i + 1, GetSetting("rembok", "login", "mailaddress" & i, ""), GetSetting("rembok", "login", "password" & i, ""))
            ComboBox1.Items.Add(CStr(i + 1))
        Next
        ComboBox1.SelectedIndex = GetSetting("rembok", "login", "default", "0")
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim i As Integer
        DataGridView1.EndEdit()
        For i = 0 To 19
            SaveSetting("rembok", "login", "mailaddress" & i, CStr(DataGridView1.Item(1, i).Value))
            SaveSetting("rembok", "login", "password" & i, CStr(DataGridView1.Item(2, i).Value))
            ' get_login_mailaddress fills only the slots that have an address, so every slot is
            ' emptied first and a cleared address does not survive.
            login_mailaddress(i) = ""
            login_password(i) = ""
        Next
        SaveSetting("rembok", "login", "default", CStr(ComboBox1.SelectedIndex))
        get_login_mailaddress()
        MsgBox("ログインメールアドレスを保存しました。", MsgBoxStyle.Information, "メッセージ")
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

End Class
