''' <summary>
''' Shows an item page in a browser for checking. When a document completes, the window title takes
''' the page title and URL and the status bar clears. Meanwhile, the browser's status text is
''' mirrored into the status bar as it changes.
''' </summary>
Public Class itemcheck

    Private Sub itemcheck_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = Form1.Icon
        WebBrowser1.ScriptErrorsSuppressed = True
    End Sub

    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        Me.Text = "商品確認 - " & WebBrowser1.Document.Title & " " & WebBrowser1.Url.ToString
        ToolStripStatusLabel1.Text = ""
    End Sub

    Private Sub WebBrowser1_StatusTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles WebBrowser1.StatusTextChanged
        ToolStripStatusLabel1.Text = WebBrowser1.StatusText
    End Sub
End Class
