Public Class hyouka

    Dim tmp_score As Integer

    ''' <summary>
    ''' Runs on every completed document, so each page load refills the rating form; a page
    ''' without score elements, such as the one after the rating is sent, is left as it is.
    ''' </summary>
    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        ' torihikiflg 0 uses the k_ settings and 1 the h_ settings; any other value leaves the
        ' page untouched.
        If WebBrowser1.Document.All.GetElementsByName("score").Count = 0 Then Exit Sub
        If torihikiflg = 0 Then
            ' The saved score is an index into the elements named "score", so "0" checks the first
            ' one.
            tmp_score = GetSetting("rembok", "setting", "k_hyouka_score", "0")
            WebBrowser1.Document.All.GetElementsByName("score")(tmp_score).SetAttribute("CHECKED", True)
            WebBrowser1.Document.All.GetElementsByName("comment")(0).InnerText = GetSetting("rembok", "setting", "k_hyouka_message", "")
        ElseIf torihikiflg = 1 Then
            tmp_score = GetSetting("rembok", "setting", "h_hyouka_score", "0")
            WebBrowser1.Document.All.GetElementsByName("score")(tmp_score).SetAttribute("CHECKED", True)
            WebBrowser1.Document.All.GetElementsByName("comment")(0).InnerText = GetSetting("rembok", "setting", "h_hyouka_message", "")
        End If

    End Sub

    Private Sub hyouka_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = Form1.Icon
        WebBrowser1.ScriptErrorsSuppressed = True
    End Sub
End Class
