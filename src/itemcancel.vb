''' <summary>
''' Drives listing cancellations one page at a time as a two-state machine held in the shared
''' c_proc_num. In state 0 it waits two seconds, submits Forms(1) and moves to state 1. In state 1
''' it waits one second and sets cancelflg, and once shuppinchu's timer is off it closes and reports
''' the count. A page titled for password re-authentication opens c_saininshou instead. Closing the
''' form or pressing stop changes cancelflg and the timer that shuppinchu reads.
''' </summary>
Public Class itemcancel

    Dim pagehtml As String

    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        ' キャンセル件数表示
        Me.Text = "出品キャンセル(" & cancelnum & "件目) - " & WebBrowser1.Url.ToString
        ' Handles only the top-level document, so frames whose URL differs are skipped.
        If CType(sender, WebBrowser).Url = e.Url Then
            If WebBrowser1.Document.Title.Contains("パスワード再認証") Then
                '再認証が必要な時
                Dim f As New c_saininshou
                f.Owner = Me
                f.ShowDialog()
                Exit Sub
            End If

            WebBrowser1.Visible = True
            pagehtml = WebBrowser1.Document.Body.InnerHtml

            ' Any of these three phrases forces state 1, so the Select below runs the finishing
            ' branch instead of submitting.
            If pagehtml.Contains("ペナルティー") Then
                Call cancel_wait()
                c_proc_num = 1
                shuppinchu.ToolStripStatusLabel1.Text = "入札中商品のため出品キャンセルを中止しました。"
            ElseIf pagehtml.Contains("退会") Then
                Call cancel_wait()
                c_proc_num = 1
                shuppinchu.ToolStripStatusLabel1.Text = "入札中商品のため出品キャンセルを中止しました。"
            ElseIf pagehtml.Contains("予告なく") Then
                Call cancel_wait()
                c_proc_num = 1
                shuppinchu.ToolStripStatusLabel1.Text = "入札中商品のため出品キャンセルを中止しました。"
            End If

            Select Case c_proc_num
                Case 0
                    Call cancel_wait()
                    WebBrowser1.Document.Forms(1).InvokeMember("submit")
                    c_proc_num = 1
                Case 1
                    Call cancel_wait2()
                    cancelflg = True
                    ' The final message appears only after the timer is off; otherwise the form
                    ' stays open for the next item.
                    If shuppinchu.Timer1.Enabled = False Then
                        Me.Close()
                        cancelflg = False
                        shuppinchu.Timer1.Enabled = False
                        shuppinchu.ToolStripStatusLabel1.Text = cancelnum & "件出品キャンセルしました。"
                        MsgBox("選択したアイテムの出品キャンセルが全て終了しました。", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "メッセージ")
                    End If
                    c_proc_num = 0
            End Select

        End If
    End Sub

    Private Sub itemcancel_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        '中断フラグON
        cancelflg = True
    End Sub

    Private Sub itemcancel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = Form1.Icon
        WebBrowser1.ScriptErrorsSuppressed = True
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        shuppinchu.Timer1.Enabled = False
        cancelflg = False
        If hyoukamode Then
            cancelflg = True
        End If
        MsgBox("一括出品キャンセルを強制STOPしました。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "メッセージ")
        Me.Close()
    End Sub

    ''' <summary>
    ''' Waits two seconds while pumping messages so the browser and UI keep running. cancel_wait2
    ''' does the same for one second.
    ''' </summary>
    Sub cancel_wait()
        Dim endtime As Date
        endtime = DateAdd(DateInterval.Second, 2, Now)
        Do Until Now >= endtime
            Application.DoEvents()
            System.Threading.Thread.Sleep(1)
        Loop
    End Sub
    Sub cancel_wait2()
        Dim endtime As Date
        endtime = DateAdd(DateInterval.Second, 1, Now)
        Do Until Now >= endtime
            Application.DoEvents()
            System.Threading.Thread.Sleep(1)
        Loop
    End Sub

End Class
