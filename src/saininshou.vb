''' <summary>
''' Handles the re-authentication prompt that saishuppin opens. On load it prefills the password
''' saved for the default login. The button writes that password into the page's _pw field, submits
''' Forms(1) and closes, so the browser goes on to load the next page.
''' </summary>
Public Class saininshou
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        saishuppin.WebBrowser1.Document.All.GetElementsByName("_pw")(0).InnerText = TextBox1.Text
        saishuppin.WebBrowser1.Document.Forms(1).InvokeMember("submit")
        Me.Close()
    End Sub

    Private Sub saininshou_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub

    Private Sub saininshou_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = Form1.Icon
        ' Errors from the stored-setting lookups are skipped, leaving the designer defaults in
        ' place.
        On Error Resume Next

        TextBox1.Text = Module1.login_password(GetSetting("rembok", "login", "default", 0))

        If Module1.login_mailaddress(GetSetting("rembok", "login", "default", 0)) <> "" Then
            Label2.Text = Module1.login_mailaddress(GetSetting("rembok", "login", "default", 0)) & vbCrLf & "のパスワードがセットされています。"
        End If

    End Sub

End Class
