''' <summary>
''' Edits the relist settings that get_setting_registry reads: s_stop, s_sokketu and s_wait (the
''' index of the wait choices of saishuppin.shuppin_wait2).
''' </summary>
Public Class shuppin_setting

    Private Sub shuppin_setting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = Form1.Icon
        ComboBox1.Items.Clear()
        ' The position in this list is what s_wait stores: index 0 is 2 seconds, index 8 is 10
        ' seconds and index 10 is 30 seconds.
        For Each s As String In New String() {"2", "3", "4", "5", "6", "7", "8", "9", "10", "20", "30"}
            ComboBox1.Items.Add(s & "秒")
        Next
        ' Only a stored "1" checks the box; the "0" default or any other text leaves it clear,
        ' matching the "1" or "0" written on save.
        CheckBox1.Checked = (GetSetting("rembok", "setting", "s_stop", "0") = "1")
        CheckBox2.Checked = (GetSetting("rembok", "setting", "s_sokketu", "0") = "1")
        ' The saved text is converted implicitly to the index, so it has to be a number from 0 to
        ' 10 to match the eleven choices.
        ComboBox1.SelectedIndex = GetSetting("rembok", "setting", "s_wait", "0")
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        SaveSetting("rembok", "setting", "s_stop", IIf(CheckBox1.Checked, "1", "0"))
        SaveSetting("rembok", "setting", "s_sokketu", IIf(CheckBox2.Checked, "1", "0"))
        SaveSetting("rembok", "setting", "s_wait", CStr(ComboBox1.SelectedIndex))
        ' The three values are saved before this call, so it rereads the values just saved.
        get_setting_registry()
        MsgBox("設定を保存しました。", MsgBoxStyle.Information, "メッセージ")
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

End Class
