' Stand-in for the auction site www.mbok.jp (モバオク): in-memory state, loaded from the data file.
' The format of the data file is described in the comment lines at the top of site.txt.

Public Class Account
    Public Mail As String
    Public Pw As String
    Public Nick As String
    Public UserId As String
End Class

Public Class Item
    Public Id As String
    Public Owner As String          ' mail address of the owner account
    Public Title As String
    Public Price As Integer         ' end price (ended) or current price (running)
    Public BuyNow As Integer        ' 0 = none
    Public EndTime As DateTime      ' end date (ended) or end date-time (running)
    Public Bids As Integer
    Public Condition As String
    Public Retry As Integer         ' auto-relist count
End Class

Public Class Trade
    Public Id As String
    Public Owner As String
    Public Side As String           ' buy / sell
    Public Title As String
    Public Price As Integer
    Public OtherNick As String
    Public OtherId As String
    Public Status As String
    Public Score As String = ""
    Public Comment As String = ""
End Class

Public Class Session
    Public Acc As Account
    Public Reauth As Boolean
End Class

Public Module Store
    Public Conditions() As String = {"前回の状態のまま", "新品、未使用", "未使用に近い", "目立った傷や汚れなし", "やや傷や汚れあり", "傷や汚れあり", "全体的に状態が悪い"}

    Public Accounts As New List(Of Account)
    Public Ended As New List(Of Item)
    Public Running As New List(Of Item)
    Public Trades As New List(Of Trade)
    Public Sessions As New Dictionary(Of String, Session)

    Public Sub Load(path As String)
        Dim started As DateTime = Now
        For Each raw As String In System.IO.File.ReadAllLines(path, System.Text.Encoding.UTF8)
            Dim line As String = raw.Trim()
            If line = "" OrElse line.StartsWith("#") Then Continue For
            Dim f() As String = line.Split("|"c)
            For k As Integer = 0 To f.Length - 1
                f(k) = f(k).Trim()
            Next
            Select Case f(0)
                Case "account"
                    Accounts.Add(New Account With {.Mail = f(1), .Pw = f(2), .Nick = f(3), .UserId = f(4)})
                Case "ended"
                    Dim it As New Item With {.Id = f(1), .Owner = f(2), .Title = f(3), .Price = CInt(f(4)), .EndTime = ParseDate(f(5)), .Condition = "目立った傷や汚れなし"}
                    If f.Length > 6 AndAlso f(6) <> "" Then it.Condition = f(6)
                    If f.Length > 7 AndAlso f(7) <> "" Then it.BuyNow = CInt(f(7))
                    Ended.Add(it)
                Case "running"
                    Dim it As New Item With {.Id = f(1), .Owner = f(2), .Title = f(3), .Price = CInt(f(4)), .EndTime = ParseEnd(f(6), started), .Bids = CInt(f(7)), .Condition = "目立った傷や汚れなし"}
                    If f(5) <> "" Then it.BuyNow = CInt(f(5))
                    If f.Length > 8 AndAlso f(8) <> "" Then it.Condition = f(8)
                    Running.Add(it)
                Case "trade"
                    Trades.Add(New Trade With {.Id = f(1), .Owner = f(2), .Side = f(3), .Title = f(4), .Price = CInt(f(5)), .OtherNick = f(6), .OtherId = f(7), .Status = f(8)})
            End Select
        Next
    End Sub

    ' yyyy-MM-dd, or -N for N days before today
    Private Function ParseDate(s As String) As DateTime
        If s.StartsWith("-") Then Return Today.AddDays(-CInt(s.Substring(1)))
        Return DateTime.ParseExact(s, "yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture)
    End Function

    ' yyyy-MM-dd HH:mm, or +NdNhNm relative to the start of the server
    Private Function ParseEnd(s As String, started As DateTime) As DateTime
        If Not s.StartsWith("+") Then Return DateTime.ParseExact(s, "yyyy-MM-dd HH:mm", Globalization.CultureInfo.InvariantCulture)
        Dim t As DateTime = started
        For Each m As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(s, "(\d+)([dhm])")
            Dim n As Integer = CInt(m.Groups(1).Value)
            Select Case m.Groups(2).Value
                Case "d" : t = t.AddDays(n)
                Case "h" : t = t.AddHours(n)
                Case "m" : t = t.AddMinutes(n)
            End Select
        Next
        Return t
    End Function

    Public Function FindAccount(mail As String, pw As String) As Account
        For Each a As Account In Accounts
            If a.Mail = mail AndAlso a.Pw = pw Then Return a
        Next
        Return Nothing
    End Function

    Public Function FindItem(list As List(Of Item), id As String, owner As String) As Item
        For Each it As Item In list
            If it.Id = id AndAlso (owner Is Nothing OrElse it.Owner = owner) Then Return it
        Next
        Return Nothing
    End Function

    Public Function FindTrade(id As String, owner As String) As Trade
        For Each t As Trade In Trades
            If t.Id = id AndAlso t.Owner = owner Then Return t
        Next
        Return Nothing
    End Function

    Public Function NickOf(mail As String) As String
        For Each a As Account In Accounts
            If a.Mail = mail Then Return a.Nick
        Next
        Return ""
    End Function
End Module
