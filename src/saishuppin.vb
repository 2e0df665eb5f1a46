''' <summary>
''' Relists an item in an embedded browser, moving one step forward each time a page finishes
''' loading. DocumentCompleted first checks for a re-authentication page and hands it to saininshou
''' as a modal dialog. It then checks for the text that ends the run, and otherwise uses proc_num to
''' fill in the input form or confirm it. The wait helpers keep pumping window messages so pages go
''' on loading. shuppinflg is set when the form finishes or closes, while Button1 clears it and
''' stops Form1.Timer1.
''' </summary>
Public Class saishuppin
    Private pagehtml As String
    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        Me.Text = "再出品(" & shuppinnum & "件目) - " & WebBrowser1.Url.ToString

        ' Comparing the sender's Url with e.Url skips the DocumentCompleted events raised for
        ' frames, so only the top-level page load drives the steps.
        If CType(sender, WebBrowser).Url = e.Url Then
            If WebBrowser1.Document.Title.Contains("パスワード再認証") Then
                Dim newform As New saininshou
                newform.Owner = Me

                ' The dialog submits the password page itself, and returning here leaves proc_num
                ' unchanged, so the page that loads afterwards resumes at the same step.
                newform.ShowDialog()
                Exit Sub
            End If

            pagehtml = WebBrowser1.Document.Body.InnerHtml

            ' When the page holds this notice, the step resets to 0, a two-second pause runs and
            ' the form closes. The completion message appears only if Form1.Timer1 has stopped.
            If pagehtml.Contains("★値下げ再出品を設定した場合は、100円以上にしてください") Then
                proc_num = 0
                shuppin_wait1()
                shuppinflg = True
                Me.Close()
                If Form1.Timer1.Enabled = False Then
                    Form1.ToolStripStatusLabel1.Text = shuppinnum & "件再出品しました。"

                    MsgBox("選択したアイテムの再出品が全て終了しました。", vbInformation, "メッセージ")
                End If
                Exit Sub
            End If

            ' Case 0 fills the input page and clicks submit, and case 1 submits the next page;
            ' either way the next step is set before the following page loads. Step 2 leaves the
            ' page that loads during the wait after case 1 alone.
            Select Case proc_num
                Case 0
                    WebBrowser1.Visible = True
                    ' Dropdowns are set by selectedindex, so the Form1 combo boxes must list their
                    ' options in the same order as the page's period, hour and item_condition
                    ' selects.
                    WebBrowser1.Document.All.GetElementsByName("period")(0).SetAttribute("selectedindex", CStr(Form1.ComboBox1.SelectedIndex))
                    WebBrowser1.Document.All.GetElementsByName("hour")(0).SetAttribute("selectedindex", CStr(Form1.ComboBox2.SelectedIndex))
                    '前回の状態ならいじらない
                    If Form1.ComboBox3.Text = "前回の状態のまま" Then
                    Else
                        WebBrowser1.Document.All.GetElementsByName("item_condition")(0).SetAttribute("selectedindex", CStr(Form1.ComboBox3.SelectedIndex))
                    End If

                    If henkou_kakaku <> "" Then
                        WebBrowser1.Document.All.GetElementsByName("pri")(0).InnerText = henkou_kakaku
                    End If

                    ' An empty sokketu_kakaku keeps the page's own value unless s_sokketuclear is
                    ' 1, which blanks the field.
                    If sokketu_kakaku <> "" Then
                        WebBrowser1.Document.All.GetElementsByName("upri")(0).InnerText = sokketu_kakaku
                    Else
                        '消すがセットされていたら空白にする
                        If s_sokketuclear = 1 Then
                            WebBrowser1.Document.All.GetElementsByName("upri")(0).InnerText = ""
                        End If
                    End If

                    If auto_saishuppin_num <> "" Then
                        WebBrowser1.Document.All.GetElementsByName("retry_init")(0).SetAttribute("selectedindex", auto_saishuppin_num)
                    End If
                    ' Waits two seconds while still processing window messages before clicking
                    ' submit.
                    shuppin_wait1()

                    WebBrowser1.Document.GetElementById("submit").InvokeMember("Click")

                    ' No messages are pumped between the click and this assignment, so the next
                    ' page's load event sees step 1.
                    proc_num = 1

                Case 1
                    ' When s_checkstop is 1, nothing is submitted on the confirmation page and the
                    ' step returns to 0; Load hides Button1 in that mode.
                    If s_checkstop = 0 Then

                        proc_num = 2
                        WebBrowser1.Document.Forms(2).InvokeMember("submit")
                        shuppin_wait2()
                        shuppinflg = True

                        ' The form is closed and the total reported only once Form1.Timer1 is off;
                        ' otherwise it stays open.
                        If Form1.Timer1.Enabled = False Then
                            Me.Close()
                            Form1.ToolStripStatusLabel1.Text = shuppinnum & "件再出品しました。"
                            MsgBox("選択したアイテムの再出品が全て終了しました。", vbInformation, "メッセージ")
                        End If
                    End If
                    proc_num = 0
            End Select
        End If
    End Sub

    Private Sub saishuppin_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Any close, whether after a finished item or from the window's close box, sets
        ' shuppinflg.
        shuppinflg = True
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Stopping Form1.Timer1 also stops the next run, and hyoukaflg is raised only in
        ' hyoukamode.
        Form1.Timer1.Enabled = False
        shuppinflg = False
        If hyoukamode = True Then
            hyoukaflg = True
        End If
        MsgBox("再出品を強制STOPしました。", vbExclamation, "メッセージ")
        Me.Close()
    End Sub

    Private Sub saishuppin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = Form1.Icon
        WebBrowser1.ScriptErrorsSuppressed = True

        If s_checkstop = 1 Then
            Button1.Visible = False
        Else
            Button1.Visible = True
        End If


    End Sub


    ''' <summary>
    ''' Busy-waits two seconds while calling DoEvents so the UI and browser keep running; events
    ''' such as DocumentCompleted can fire inside the wait.
    ''' </summary>
    Sub shuppin_wait1()
        Dim mydate As DateTime
        mydate = DateAdd(DateInterval.Second, 2, Now)

        Do While Now < mydate
            Application.DoEvents()
        Loop
    End Sub


    Sub shuppin_wait2()
        Dim mydate As DateTime
        Dim st As Integer
        ' s_wait values 0 to 8 map to 2 to 10 seconds, 9 to 20, 10 to 30, and anything else to 2;
        ' for example, s_wait 3 gives 5 seconds.
        Select Case s_wait
            Case 0
                st = 2
            Case 1
                st = 3
            Case 2
                st = 4
            Case 3
                st = 5
            Case 4
                st = 6
            Case 5
                st = 7
            Case 6
                st = 8
            Case 7
                st = 9
            Case 8
                st = 10
            Case 9
                st = 20
            Case 10
                st = 30
            Case Else
                st = 2
        End Select


        mydate = DateAdd(DateInterval.Second, st, Now)
        Do While Now < mydate
            Application.DoEvents()
            ' Seconds truncates the remaining TimeSpan, so a 5-second wait shows 4s just after it
            ' starts and 0s during its final second.
            ToolStripStatusLabel1.Text = "wait time：" & mydate.Subtract(Now).Seconds.ToString & "s"
            ' The 1 ms sleep keeps the loop from running a core flat out between message checks.
            System.Threading.Thread.Sleep(1)
        Loop

    End Sub

End Class
