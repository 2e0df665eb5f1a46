''' <summary>
''' Opened by Form1 when the site shows its login page. Offers the saved addresses, fills the
''' site's login form in Form1.WebBrowser1 and submits it.
''' </summary>
Public Class login
    ' slot(n) is the login_mailaddress index of ComboBox1 item n.
    Private slot As New List(Of Integer)

    Private Sub login_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Me.Icon = Form1.Icon
        For i = 0 To 19
            If login_mailaddress(i) <> "" Then
                ComboBox1.Items.Add(login_mailaddress(i))
                slot.Add(i)
            End If
        Next
        ' The address saved as "default" is chosen first, else the first saved one.
        i = slot.IndexOf(CInt(GetSetting("rembok", "login", "default", "0")))
        If i < 0 And slot.Count > 0 Then i = 0
        ComboBox1.SelectedIndex = i
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.SelectedIndex >= 0 Then
            TextBox1.Text = login_password(slot(ComboBox1.SelectedIndex))
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If ComboBox1.Text = "" Or TextBox1.Text = "" Then
            MsgBox("メールアドレスとPC用暗証番号を入力してください。", MsgBoxStyle.Exclamation, "メッセージ")
            Exit Sub
        End If
        ' A saved address becomes the default for the next login.
        If ComboBox1.Items.IndexOf(ComboBox1.Text) >= 0 Then
            SaveSetting("rembok", "login", "default", CStr(slot(ComboBox1.Items.IndexOf(ComboBox1.Text))))
        End If
        ' The login form is the page's second form, after the site's header form.
        Form1.WebBrowser1.Document.All.GetElementsByName("mail")(0).InnerText = ComboBox1.Text
        Form1.WebBrowser1.Document.All.GetElementsByName("_pw")(0).InnerText = TextBox1.Text
        Form1.WebBrowser1.Document.Forms(1).InvokeMember("submit")
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

End Class
