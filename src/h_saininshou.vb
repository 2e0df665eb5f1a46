''' <summary>
''' Prompts for the password that the trading-list browser page asks for again. On load it prefills
''' the stored password of the default login. The button writes the text into that page's "_pw"
''' field, submits Forms(1), centers the loading form over this dialog and closes.
''' </summary>
Public Class h_saininshou


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        torihiki_list.WebBrowser1.Document.All.GetElementsByName("_pw")(0).InnerText = TextBox1.Text
        torihiki_list.WebBrowser1.Document.Forms(1).InvokeMember("submit")
        '暗証番号を認証中…
        loading_disp()
        Me.Close()
    End Sub

    Private Sub h_saininshou_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = Form1.Icon
        loading.Close()
        ' Settings lookups that fail are skipped, so the box and label keep their designed
        ' contents.
        On Error Resume Next
        TextBox1.Text = login_password(GetSetting("rembok", "login", "default", "0"))
        If login_mailaddress(GetSetting("rembok", "login", "default", "0")) <> "" Then
            Label2.Text = login_mailaddress(GetSetting("rembok", "login", "default", "0")) & vbCrLf & "のパスワードがセットされています。"
        End If
    End Sub
    Sub loading_disp()
        loading.Left = Me.Left + (Me.Width - loading.Width) \ 2
        loading.Top = Me.Top + (Me.Height - loading.Height) \ 2
        loading.Show()
        loading.TopMost = True
    End Sub

End Class
