''' <summary>
''' Asks again for the account password during a bulk cancel, puts it into the page held by
''' itemcancel and submits that page.
''' </summary>
Public Class c_saininshou
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Fills the first "_pw" field on itemcancel's page and submits that page's second form.
        itemcancel.WebBrowser1.Document.All.GetElementsByName("_pw")(0).InnerText = TextBox1.Text
        itemcancel.WebBrowser1.Document.Forms(1).InvokeMember("submit")
        Me.Close()
    End Sub

    Private Sub c_saininshou_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = Form1.Icon
        ' A missing default account leaves the box and label as designed.
        On Error Resume Next
        TextBox1.Text = login_password(GetSetting("rembok", "login", "default", 0))
        If login_mailaddress(GetSetting("rembok", "login", "default", 0)) <> "" Then
            Label2.Text = login_mailaddress(GetSetting("rembok", "login", "default", 0)) & vbCrLf & "のパスワードがセットされています。"
        End If
    End Sub

End Class
