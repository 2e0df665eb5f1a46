' Stand-in for the auction site www.mbok.jp (モバオク): HTML pages, built from the in-memory state.

Public Module Pages
    Private Const Site As String = "https://www.mbok.jp"
    Private Const PerPage As Integer = 30

    Private Function H(s As String) As String
        Return Web.HttpUtility.HtmlEncode(s)
    End Function

    Private Function U(s As String) As String
        Return Web.HttpUtility.UrlEncode(s, Text.Encoding.UTF8)
    End Function

    Private Function Yen(n As Integer) As String
        Return n.ToString("#,0", Globalization.CultureInfo.InvariantCulture) & "円"
    End Function

    Private Function HourLabel(h As Integer) As String
        Return h & "時～" & ((h + 1) Mod 24) & "時"
    End Function

    Private Function ScoreLabel(s As String) As String
        Select Case s
            Case "1" : Return "良い"
            Case "0" : Return "普通"
            Case Else : Return "悪い"
        End Select
    End Function

    Private Function ToInt(s As String, def As Integer, lo As Integer, hi As Integer) As Integer
        Dim n As Integer
        If Not Integer.TryParse(s, n) OrElse n < lo OrElse n > hi Then Return def
        Return n
    End Function

    Public Function Html(title As String, sess As Session, content As String) As String
        Dim sb As New Text.StringBuilder()
        sb.Append("<!DOCTYPE html>" & vbLf & "<html><head><meta charset=""utf-8""><title>" & H(title) & "</title></head>" & vbLf & "<body>" & vbLf)
        sb.Append("<form action=""" & Site & "/_s"" method=""get""><input type=""text"" name=""q""><input type=""submit"" value=""検索""></form>" & vbLf)
        If sess IsNot Nothing Then
            sb.Append("<div>ようこそ" & H(sess.Acc.Nick) & "さん</div>" & vbLf)
            sb.Append("<div><a href=""" & Site & "/_lo"">ログアウト</a></div>" & vbLf)
        End If
        sb.Append(content & vbLf & "</body></html>" & vbLf)
        Return sb.ToString()
    End Function

    Private Function ErrPage(sess As Session, msg As String) As String
        Return Html("モバオク - エラー", sess, "<p>" & msg & "</p>")
    End Function

    Private Function Slice(Of T)(list As List(Of T), p As Integer) As List(Of T)
        Dim r As New List(Of T)
        For k As Integer = (p - 1) * PerPage To Math.Min(list.Count, p * PerPage) - 1
            r.Add(list(k))
        Next
        Return r
    End Function

    Public Function Login(action As String, wrong As Boolean) As String
        Dim s As String = "<h1>ログイン</h1>" & vbLf
        If wrong Then s &= "<p>あなたのメールアドレスか、PC用暗証番号が正しくありません。</p>" & vbLf
        s &= "<form action=""" & H(action) & """ method=""post"">" & vbLf &
             "<div>メールアドレス <input type=""text"" name=""mail""></div>" & vbLf &
             "<div>PC用暗証番号 <input type=""password"" name=""_pw""></div>" & vbLf &
             "<input type=""submit"" value=""ログイン"">" & vbLf & "</form>"
        Return Html("モバオク - ログイン", Nothing, s)
    End Function

    Public Function Reauth(sess As Session, action As String, wrong As Boolean) As String
        Dim s As String = "<h1>パスワード再認証</h1>" & vbLf & "<p>続けるにはPC用暗証番号を入力してください。</p>" & vbLf
        If wrong Then s &= "<p>PC用暗証番号が正しくありません。</p>" & vbLf
        s &= "<form action=""" & H(action) & """ method=""post"">" & vbLf &
             "<div>PC用暗証番号 <input type=""password"" name=""_pw""></div>" & vbLf &
             "<input type=""submit"" value=""認証する"">" & vbLf & "</form>"
        Return Html("モバオク - パスワード再認証", sess, s)
    End Function

    Private Function MyItems(list As List(Of Item), sess As Session) As List(Of Item)
        Dim r As New List(Of Item)
        For Each it As Item In list
            If it.Owner = sess.Acc.Mail Then r.Add(it)
        Next
        Return r
    End Function

    Public Function EndedList(sess As Session, p As Integer) As String
        Dim rows As List(Of Item) = Slice(MyItems(Ended, sess), p)
        Dim sb As New Text.StringBuilder("<h1>終了アイテム</h1>" & vbLf)
        If rows.Count = 0 Then
            sb.Append("<p>終了アイテムはありません。</p>")
        Else
            sb.Append("<table>" & vbLf & "<tr><th>タイトル</th><th>終了価格</th><th>終了日</th></tr>" & vbLf)
            For Each it As Item In rows
                sb.Append("<tr><td><a href=""" & Site & "/_i?i=" & U(it.Id) & """>" & H(it.Title) & "</a></td><td>" & Yen(it.Price) & "</td><td>" & it.EndTime.Month & "/" & it.EndTime.Day & "</td></tr>" & vbLf)
            Next
            sb.Append("</table>")
        End If
        Return Html("モバオク - 終了アイテム", sess, sb.ToString())
    End Function

    Private Function TimeLeft(t As DateTime) As String
        Dim span As TimeSpan = t - Now
        If span.TotalDays >= 1 Then Return Math.Floor(span.TotalDays) & "日"
        If span.TotalHours >= 1 Then Return Math.Floor(span.TotalHours) & "時間"
        Return Math.Max(0, Math.Floor(span.TotalMinutes)) & "分"
    End Function

    Public Function RunningList(sess As Session, p As Integer) As String
        Dim rows As List(Of Item) = Slice(MyItems(Running, sess), p)
        Dim sb As New Text.StringBuilder("<h1>出品中アイテム</h1>" & vbLf)
        If rows.Count = 0 Then
            sb.Append("<p>出品中のアイテムはありません。</p>")
        Else
            sb.Append("<table>" & vbLf & "<tr><th>タイトル</th><th>現在価格</th><th>残り時間</th><th>入札</th></tr>" & vbLf)
            For Each it As Item In rows
                sb.Append("<tr><td><a href=""" & Site & "/_i?i=" & U(it.Id) & """>" & H(it.Title) & "</a></td><td>" & Yen(it.Price) & "</td><td>" & TimeLeft(it.EndTime) & "</td><td>" & it.Bids & "件</td></tr>" & vbLf)
            Next
            sb.Append("</table>")
        End If
        Return Html("モバオク - 出品中アイテム", sess, sb.ToString())
    End Function

    Public Function ItemPage(sess As Session, id As String) As String
        Dim it As Item = FindItem(Running, id, Nothing)
        Dim live As Boolean = it IsNot Nothing
        If Not live Then it = FindItem(Ended, id, Nothing)
        If it Is Nothing Then Return ErrPage(sess, "このアイテムは存在しません。")
        Dim s As String = "<h1>" & H(it.Title) & "</h1>" & vbLf & "<table>" & vbLf
        If live Then
            s &= "<tr><th>状態</th><td>出品中</td></tr>" & vbLf &
                 "<tr><th>現在価格</th><td>" & Yen(it.Price) & "</td></tr>" & vbLf &
                 "<tr><th>即決価格</th><td>" & If(it.BuyNow > 0, Yen(it.BuyNow), "なし") & "</td></tr>" & vbLf &
                 "<tr><th>入札数</th><td>" & it.Bids & "件</td></tr>" & vbLf &
                 "<tr><th>終了日時</th><td>" & it.EndTime.ToString("yyyy/MM/dd HH:mm") & "</td></tr>" & vbLf &
                 "<tr><th>自動再出品</th><td>" & it.Retry & "回</td></tr>" & vbLf
        Else
            s &= "<tr><th>状態</th><td>終了</td></tr>" & vbLf &
                 "<tr><th>終了価格</th><td>" & Yen(it.Price) & "</td></tr>" & vbLf &
                 "<tr><th>終了日</th><td>" & it.EndTime.ToString("yyyy/MM/dd") & "</td></tr>" & vbLf
        End If
        s &= "<tr><th>商品の状態</th><td>" & H(it.Condition) & "</td></tr>" & vbLf &
             "<tr><th>出品者</th><td>" & H(NickOf(it.Owner)) & "</td></tr>" & vbLf & "</table>"
        Return Html("モバオク - " & it.Title, sess, s)
    End Function

    ' ---- relist ----

    Private Function Opt(value As Integer, label As String, sel As String) As String
        Return "<option value=""" & value & """" & If(CStr(value) = sel, " selected", "") & ">" & H(label) & "</option>"
    End Function

    Private Function RelistForm(sess As Session, it As Item, v As Specialized.NameValueCollection, msg As String) As String
        Dim sb As New Text.StringBuilder("<h1>再出品</h1>" & vbLf & "<p>" & H(it.Title) & "</p>" & vbLf & "<p>現在の商品の状態：" & H(it.Condition) & "</p>" & vbLf)
        If msg <> "" Then sb.Append("<p>" & msg & "</p>" & vbLf)
        sb.Append("<form action=""" & Site & "/_ia_r?i=" & U(it.Id) & """ method=""post"">" & vbLf)
        sb.Append("<div>終了日 <select name=""period"">")
        For d As Integer = 3 To 7
            sb.Append(Opt(d, d & "日後", v("period")))
        Next
        sb.Append("</select></div>" & vbLf & "<div>終了時間帯 <select name=""hour"">")
        For hr As Integer = 0 To 23
            sb.Append(Opt(hr, HourLabel(hr), v("hour")))
        Next
        sb.Append("</select></div>" & vbLf & "<div>商品の状態 <select name=""item_condition"">")
        For c As Integer = 0 To Conditions.Length - 1
            sb.Append(Opt(c, Conditions(c), v("item_condition")))
        Next
        sb.Append("</select></div>" & vbLf)
        sb.Append("<div>開始価格 <input type=""text"" name=""pri"" value=""" & H(v("pri")) & """>円</div>" & vbLf)
        sb.Append("<div>即決価格 <input type=""text"" name=""upri"" value=""" & H(v("upri")) & """>円</div>" & vbLf)
        sb.Append("<div>自動再出品 <select name=""retry_init"">")
        For r As Integer = 0 To 3
            sb.Append(Opt(r, CStr(r), v("retry_init")))
        Next
        sb.Append("</select>回</div>" & vbLf)
        sb.Append("<input type=""submit"" id=""submit"" name=""submit"" value=""確認する"">" & vbLf & "</form>")
        Return Html("モバオク - 再出品", sess, sb.ToString())
    End Function

    ' Normalised relist values from a posted form; "" in msg when they are acceptable.
    Private Function RelistValues(f As Specialized.NameValueCollection, ByRef msg As String) As Specialized.NameValueCollection
        Dim v As New Specialized.NameValueCollection()
        v("period") = CStr(ToInt(f("period"), 3, 3, 7))
        v("hour") = CStr(ToInt(f("hour"), 0, 0, 23))
        v("item_condition") = CStr(ToInt(f("item_condition"), 0, 0, Conditions.Length - 1))
        v("retry_init") = CStr(ToInt(f("retry_init"), 0, 0, 3))
        v("pri") = If(f("pri"), "").Trim()
        v("upri") = If(f("upri"), "").Trim()
        Dim pri, upri As Integer
        msg = ""
        If Not Integer.TryParse(v("pri"), pri) OrElse pri < 1 Then
            msg = "開始価格を正しく入力してください。"
        ElseIf v("upri") <> "" AndAlso (Not Integer.TryParse(v("upri"), upri) OrElse upri < 1) Then
            msg = "即決価格を正しく入力してください。"
        ElseIf CInt(v("retry_init")) > 0 AndAlso pri < 100 Then
            msg = "★値下げ再出品を設定した場合は、100円以上にしてください"
        End If
        Return v
    End Function

    Public Function Relist(sess As Session, id As String, isPost As Boolean, f As Specialized.NameValueCollection) As String
        Dim it As Item = FindItem(Ended, id, sess.Acc.Mail)
        If it Is Nothing Then Return ErrPage(sess, "このアイテムは再出品できません。")
        Dim v As Specialized.NameValueCollection
        Dim msg As String = ""
        If Not isPost Then
            v = New Specialized.NameValueCollection()
            v("pri") = CStr(it.Price) : v("upri") = If(it.BuyNow > 0, CStr(it.BuyNow), "") : v("retry_init") = "3"
            Return RelistForm(sess, it, v, "")
        End If
        v = RelistValues(f, msg)
        If msg <> "" Then Return RelistForm(sess, it, v, msg)

        Dim cond As Integer = CInt(v("item_condition"))
        Dim hidden As String = ""
        For Each k As String In v.AllKeys
            hidden &= "<input type=""hidden"" name=""" & k & """ value=""" & H(v(k)) & """>" & vbLf
        Next
        Dim s As String = "<h1>再出品確認</h1>" & vbLf & "<table>" & vbLf &
            "<tr><th>タイトル</th><td>" & H(it.Title) & "</td></tr>" & vbLf &
            "<tr><th>終了日</th><td>" & v("period") & "日後 (" & Today.AddDays(CInt(v("period"))).ToString("yyyy/MM/dd") & ")</td></tr>" & vbLf &
            "<tr><th>終了時間帯</th><td>" & HourLabel(CInt(v("hour"))) & "</td></tr>" & vbLf &
            "<tr><th>商品の状態</th><td>" & H(If(cond = 0, it.Condition, Conditions(cond))) & "</td></tr>" & vbLf &
            "<tr><th>開始価格</th><td>" & Yen(CInt(v("pri"))) & "</td></tr>" & vbLf &
            "<tr><th>即決価格</th><td>" & If(v("upri") = "", "なし", Yen(CInt(v("upri")))) & "</td></tr>" & vbLf &
            "<tr><th>自動再出品</th><td>" & v("retry_init") & "回</td></tr>" & vbLf & "</table>" & vbLf &
            "<form action=""" & Site & "/_ia_r"" method=""get""><input type=""hidden"" name=""i"" value=""" & H(it.Id) & """><input type=""submit"" value=""修正する""></form>" & vbLf &
            "<form action=""" & Site & "/_ia_r2?i=" & U(it.Id) & """ method=""post"">" & vbLf & hidden &
            "<input type=""submit"" value=""出品する"">" & vbLf & "</form>"
        Return Html("モバオク - 再出品確認", sess, s)
    End Function

    Public Function RelistDone(sess As Session, id As String, isPost As Boolean, f As Specialized.NameValueCollection) As String
        Dim it As Item = FindItem(Ended, id, sess.Acc.Mail)
        If it Is Nothing OrElse Not isPost Then Return ErrPage(sess, "このアイテムは再出品できません。")
        Dim msg As String = ""
        Dim v As Specialized.NameValueCollection = RelistValues(f, msg)
        If msg <> "" Then Return ErrPage(sess, msg)
        Ended.Remove(it)
        it.Price = CInt(v("pri"))
        it.BuyNow = If(v("upri") = "", 0, CInt(v("upri")))
        If CInt(v("item_condition")) > 0 Then it.Condition = Conditions(CInt(v("item_condition")))
        it.Retry = CInt(v("retry_init"))
        it.EndTime = Today.AddDays(CInt(v("period"))).AddHours(CInt(v("hour")))
        it.Bids = 0
        Running.Add(it)
        Return Html("モバオク - 再出品完了", sess, "<h1>再出品完了</h1>" & vbLf & "<p>「" & H(it.Title) & "」を再出品しました。</p>")
    End Function

    ' ---- cancel ----

    Public Function Cancel(sess As Session, id As String, isPost As Boolean) As String
        Dim it As Item = FindItem(Running, id, sess.Acc.Mail)
        If it Is Nothing Then Return ErrPage(sess, "このアイテムは出品キャンセルできません。")
        If it.Bids > 0 Then
            Return Html("モバオク - 出品キャンセル", sess, "<h1>出品キャンセル</h1>" & vbLf & "<p>「" & H(it.Title) & "」には入札があります。入札のあるアイテムの出品キャンセルにはペナルティーが科されるため、ここでは出品キャンセルできません。</p>")
        End If
        If Not isPost Then
            Return Html("モバオク - 出品キャンセル", sess, "<h1>出品キャンセル</h1>" & vbLf & "<p>「" & H(it.Title) & "」の出品をキャンセルしますか？</p>" & vbLf &
                "<form action=""" & Site & "/_ia_c?i=" & U(it.Id) & """ method=""post""><input type=""submit"" value=""出品キャンセルする""></form>")
        End If
        Running.Remove(it)
        it.EndTime = Today
        Ended.Insert(0, it)
        Return Html("モバオク - 出品キャンセル完了", sess, "<h1>出品キャンセル完了</h1>" & vbLf & "<p>「" & H(it.Title) & "」の出品をキャンセルしました。</p>")
    End Function

    ' ---- trades ----

    Public Function TradeList(sess As Session, side As String, p As Integer) As String
        Dim all As New List(Of Trade)
        For Each t As Trade In Trades
            If t.Owner = sess.Acc.Mail AndAlso t.Side = side Then all.Add(t)
        Next
        Dim rows As List(Of Trade) = Slice(all, p)
        Dim name As String = If(side = "buy", "購入取引", "販売取引")
        Dim sb As New Text.StringBuilder("<h1>" & name & "</h1>" & vbLf)
        If rows.Count = 0 Then
            sb.Append("<p>取引はありません。</p>")
        Else
            sb.Append("<table>" & vbLf & "<tr><th>状態</th><th>タイトル</th><th>金額</th><th>" & If(side = "buy", "出品者", "落札者") & "</th></tr>" & vbLf)
            For Each t As Trade In rows
                sb.Append("<tr><td>[" & H(t.Status) & "]</td><td><a href=""" & Site & "/_tr1?tr=" & U(t.Id) & """>" & H(t.Title) & "</a></td><td>" & Yen(t.Price) & "</td><td><a href=""" & Site & "/_u?u=" & U(t.OtherId) & """>" & H(t.OtherNick) & "</a></td></tr>" & vbLf)
            Next
            sb.Append("</table>")
        End If
        Return Html("モバオク - " & name, sess, sb.ToString())
    End Function

    Public Function TradePage(sess As Session, id As String) As String
        Dim t As Trade = FindTrade(id, sess.Acc.Mail)
        If t Is Nothing Then Return ErrPage(sess, "この取引は存在しません。")
        Dim s As String = "<h1>" & H(t.Title) & "</h1>" & vbLf & "<table>" & vbLf &
            "<tr><th>取引</th><td>" & If(t.Side = "buy", "購入", "販売") & "</td></tr>" & vbLf &
            "<tr><th>状態</th><td>" & H(t.Status) & "</td></tr>" & vbLf &
            "<tr><th>金額</th><td>" & Yen(t.Price) & "</td></tr>" & vbLf &
            "<tr><th>取引相手</th><td><a href=""" & Site & "/_u?u=" & U(t.OtherId) & """>" & H(t.OtherNick) & "</a></td></tr>" & vbLf
        If t.Score <> "" Then
            s &= "<tr><th>評価</th><td>" & ScoreLabel(t.Score) & "</td></tr>" & vbLf &
                 "<tr><th>評価コメント</th><td>" & H(t.Comment) & "</td></tr>" & vbLf
        End If
        s &= "</table>" & vbLf & "<p><a href=""" & Site & "/_tr8?tr=" & U(t.Id) & """>評価する</a></p>"
        Return Html("モバオク - 取引 " & t.Title, sess, s)
    End Function

    Public Function Rate(sess As Session, id As String, isPost As Boolean, f As Specialized.NameValueCollection) As String
        Dim t As Trade = FindTrade(id, sess.Acc.Mail)
        If t Is Nothing Then Return ErrPage(sess, "この取引は存在しません。")
        Dim msg As String = ""
        If isPost Then
            Dim score As String = f("score")
            If score = "1" OrElse score = "0" OrElse score = "-1" Then
                t.Status = "評価済"
                t.Score = score
                t.Comment = If(f("comment"), "")
                Return Html("モバオク - 評価完了", sess, "<h1>評価完了</h1>" & vbLf & "<p>「" & H(t.Title) & "」の取引相手を評価しました。</p>")
            End If
            msg = "<p>評価を選んでください。</p>" & vbLf
        End If
        Dim s As String = "<h1>評価</h1>" & vbLf & "<p>" & H(t.Title) & " / " & H(t.OtherNick) & "</p>" & vbLf & msg &
            "<form action=""" & Site & "/_tr8?tr=" & U(t.Id) & """ method=""post"">" & vbLf &
            "<div><input type=""radio"" name=""score"" value=""1"">良い <input type=""radio"" name=""score"" value=""0"">普通 <input type=""radio"" name=""score"" value=""-1"">悪い</div>" & vbLf &
            "<div><textarea name=""comment""></textarea></div>" & vbLf &
            "<input type=""submit"" value=""評価する"">" & vbLf & "</form>"
        Return Html("モバオク - 評価", sess, s)
    End Function

    Public Function UserPage(sess As Session, id As String) As String
        Dim nick As String = Nothing
        For Each a As Account In Accounts
            If a.UserId = id Then nick = a.Nick
        Next
        If nick Is Nothing Then
            For Each t As Trade In Trades
                If t.OtherId = id Then nick = t.OtherNick
            Next
        End If
        If nick Is Nothing Then Return ErrPage(sess, "このユーザーは存在しません。")
        Return Html("モバオク - " & nick & " のプロフィール", sess, "<h1>" & H(nick) & "</h1>" & vbLf & "<p>ユーザーID：" & H(id) & "</p>")
    End Function
End Module
