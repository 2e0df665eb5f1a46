''' <summary>
''' Edits the rating score and message that hyouka fills into the site's rating page: k_ for
''' purchase trades (torihikiflg 0), h_ for sales trades (torihikiflg 1). The score is the index of
''' the page's "score" radio.
''' </summary>
Public Class setting

    Private Sub setting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = Form1.Icon
        ComboBox1.Items.Clear()
        ComboBox2.Items.Clear()
        For Each s As String In New String() {"良い", "普通", "悪い"}
            ComboBox1.Items.Add(s)
            ComboBox2.Items.Add(s)
        Next
        ComboBox1.SelectedIndex = GetSetting("rembok", "setting", "k_hyouka_score", "0")
        TextBox1.Text = GetSetting("rembok", "setting", "k_hyouka_message", "")
        ComboBox2.SelectedIndex = GetSetting("rembok", "setting", "h_hyouka_score", "0")
        TextBox2.Text = GetSetting("rembok", "setting", "h_hyouka_message", "")
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        SaveSetting("rembok", "setting", "k_hyouka_score", CStr(ComboBox1.SelectedIndex))
        SaveSetting("rembok", "setting", "k_hyouka_message", TextBox1.Text)
        SaveSetting("rembok", "setting", "h_hyouka_score", CStr(ComboBox2.SelectedIndex))
        SaveSetting("rembok", "setting", "h_hyouka_message", TextBox2.Text)
        MsgBox("評価メッセージを保存しました。", MsgBoxStyle.Information, "メッセージ")
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

End Class
