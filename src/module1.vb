''' <summary>
''' Holds the program-wide state for a tool that re-lists items on the mbok.jp auction site, and
''' loads that state from the per-user VB registry settings under the "rembok" application name.
''' Login credentials, run settings and thirty nickname/license pairs are read into public fields
''' that other code reads directly. get_license_registry decodes each stored license through
''' change_chr2 and license_to_nickname. It compares the result with the stored nickname and
''' my_nickname, then switches hyoukamode and the Form1 title between full and evaluation mode.
''' my_nickname must be set before that check runs, and change_chr1 is the exact inverse of
''' change_chr2's letter mapping.
''' </summary>
Module Module1
    ''' <summary>
    ''' Built once when the module initialises, from the assembly version; get_license_registry
    ''' appends a mode tag only to the Form1 title, so this base string itself never carries the
    ''' tag.
    ''' </summary>
    Public app_name As String = "モバオク自動再出品ツール rembok ver" & My.Application.Info.Version.ToString
    ''' <summary>
    ''' Read by every slot comparison in get_license_registry; it stays empty until other code
    ''' assigns it, so it must be filled before that check is called.
    ''' </summary>
    Public my_nickname As String = ""

    '再出品済み件数
    Public proc_num As Integer = 0

    'ライセンスから逆算されるニックネーム
    Public License_to_nickname1 As String = ""
    Public License_to_nickname2 As String = ""
    Public License_to_nickname3 As String = ""
    Public License_to_nickname4 As String = ""
    Public License_to_nickname5 As String = ""
    Public License_to_nickname6 As String = ""
    Public License_to_nickname7 As String = ""
    Public License_to_nickname8 As String = ""
    Public License_to_nickname9 As String = ""
    Public License_to_nickname10 As String = ""
    Public License_to_nickname11 As String = ""
    Public License_to_nickname12 As String = ""
    Public License_to_nickname13 As String = ""
    Public License_to_nickname14 As String = ""
    Public License_to_nickname15 As String = ""
    Public License_to_nickname16 As String = ""
    Public License_to_nickname17 As String = ""
    Public License_to_nickname18 As String = ""
    Public License_to_nickname19 As String = ""
    Public License_to_nickname20 As String = ""
    Public License_to_nickname21 As String = ""
    Public License_to_nickname22 As String = ""
    Public License_to_nickname23 As String = ""
    Public License_to_nickname24 As String = ""
    Public License_to_nickname25 As String = ""
    Public License_to_nickname26 As String = ""
    Public License_to_nickname27 As String = ""
    Public License_to_nickname28 As String = ""
    Public License_to_nickname29 As String = ""
    Public License_to_nickname30 As String = ""

    Public act_mode As String = ""
    '評価版モードの表示切替
    Public hyoukamode As Boolean = True
    '評価版モード制限件数
    Public hyoukaitemnum As Integer = 5
    '評価版モード制限を越えたか判定するフラグ
    Public hyoukaflg As Boolean = False
    Public shuppinflg As Boolean = False

    '合計件数
    Public allitemnum As Integer = 0

    '最終ページ数(出品中)
    Public finpagenum As Integer = 1
    '最終ページ数(取引中(購入))
    Public tori_finpagenum As Integer = 1

    '最終ページurl
    Public finpageurl As String = "https://www.mbok.jp/_my2"
    '取引中フラグ（0:出品中　1:取引中(購入)　2:取引中(管理)
    Public torihikiflg As Integer = 0
    ''' <summary>
    ''' Fixed page URLs for the purchase-trade, sales-trade and listing views; nothing in this
    ''' module changes them, unlike finpageurl, which starts at the _my2 page.
    ''' </summary>
    Public kounyutorihikiurl As String = "https://www.mbok.jp/_my6"
    Public hanbaitorihikiurl As String = "https://www.mbok.jp/_my3"
    Public shuppinchuurl As String = "https://www.mbok.jp/_my1"
    Public shuppinchu_finpagenum As Integer = 1

    ''' <summary>
    ''' A fixed list of five addresses; nothing in this module reads it.
    ''' </summary>
    Public RegistUserID() As String =
     {"user01@mobile.example", "user02@mobile.example", "user03@mobile.example", "user04@mobile.example", "test@mobile.example"}
    ''' <summary>
    ''' Twenty credential slots, indices 0 to 19, filled by get_login_mailaddress; a slot with no
    ''' saved address keeps Nothing, so anything reading these arrays has to allow for Nothing
    ''' entries.
    ''' </summary>
    Public login_mailaddress(19) As String
    Public login_password(19) As String

    Sub get_login_mailaddress()
        Dim i As Integer

        ' Registry key names carry the same index as the array slot, so key mailaddress0 fills
        ' login_mailaddress(0) and key password0 fills login_password(0).
        For i = 0 To 19
            ' The address is read twice, once to test and once to store. The password is loaded
            ' only when its address is non-empty, so a password saved without an address is
            ' ignored, and an empty key leaves a previously filled slot unchanged.
            If (GetSetting("rembok", "login", "mailaddress" & i, "") <> "") Then
                login_mailaddress(i) = GetSetting("rembok", "login", "mailaddress" & i, "")
                login_password(i) = GetSetting("rembok", "login", "password" & i, "")
            End If
        Next

    End Sub

    Public cancelflg As Boolean = False
    Public c_proc_num As Integer = 0

    ''' <summary>
    ''' Reads three run settings, each defaulting to "0" when the key is absent. The returned
    ''' strings are converted implicitly into the Integer fields below, so a stored value that is
    ''' not numeric raises an InvalidCastException out of this sub.
    ''' </summary>
    Sub get_setting_registry()
        s_checkstop = GetSetting("rembok", "setting", "s_stop", "0")
        s_sokketuclear = GetSetting("rembok", "setting", "s_sokketu", "0")
        s_wait = GetSetting("rembok", "setting", "s_wait", "0")
    End Sub
    ''' <summary>
    ''' Declared after the sub that fills them, which VB allows for module fields; all three stay 0
    ''' until get_setting_registry runs.
    ''' </summary>
    Public s_checkstop As Integer
    Public s_sokketuclear As Integer
    Public s_wait As Integer

    ''' <summary>
    ''' Loads the thirty nickname/license pairs, decodes each license, then chooses full or
    ''' evaluation mode. It must run after my_nickname is set and while Form1 is usable, because it
    ''' writes Form1.Text in every path.
    ''' </summary>
    Sub get_license_registry()
        reg_nickname1 = GetSetting("rembok", "license", "nickname1", "")
        reg_nickname2 = GetSetting("rembok", "license", "nickname2", "")
        reg_nickname3 = GetSetting("rembok", "license", "nickname3", "")
        reg_nickname4 = GetSetting("rembok", "license", "nickname4", "")
        reg_nickname5 = GetSetting("rembok", "license", "nickname5", "")
        reg_nickname6 = GetSetting("rembok", "license", "nickname6", "")
        reg_nickname7 = GetSetting("rembok", "license", "nickname7", "")
        reg_nickname8 = GetSetting("rembok", "license", "nickname8", "")
        reg_nickname9 = GetSetting("rembok", "license", "nickname9", "")
        reg_nickname10 = GetSetting("rembok", "license", "nickname10", "")
        reg_nickname11 = GetSetting("rembok", "license", "nickname11", "")
        reg_nickname12 = GetSetting("rembok", "license", "nickname12", "")
        reg_nickname13 = GetSetting("rembok", "license", "nickname13", "")
        reg_nickname14 = GetSetting("rembok", "license", "nickname14", "")
        reg_nickname15 = GetSetting("rembok", "license", "nickname15", "")
        reg_nickname16 = GetSetting("rembok", "license", "nickname16", "")
        reg_nickname17 = GetSetting("rembok", "license", "nickname17", "")
        reg_nickname18 = GetSetting("rembok", "license", "nickname18", "")
        reg_nickname19 = GetSetting("rembok", "license", "nickname19", "")
        reg_nickname20 = GetSetting("rembok", "license", "nickname20", "")
        reg_nickname21 = GetSetting("rembok", "license", "nickname21", "")
        reg_nickname22 = GetSetting("rembok", "license", "nickname22", "")
        reg_nickname23 = GetSetting("rembok", "license", "nickname23", "")
        reg_nickname24 = GetSetting("rembok", "license", "nickname24", "")
        reg_nickname25 = GetSetting("rembok", "license", "nickname25", "")
        reg_nickname26 = GetSetting("rembok", "license", "nickname26", "")
        reg_nickname27 = GetSetting("rembok", "license", "nickname27", "")
        reg_nickname28 = GetSetting("rembok", "license", "nickname28", "")
        reg_nickname29 = GetSetting("rembok", "license", "nickname29", "")
        reg_nickname30 = GetSetting("rembok", "license", "nickname30", "")
        ' Missing keys come back as the default empty string rather than Nothing, so every
        ' comparison below works on strings.
        reg_license1 = GetSetting("rembok", "license", "license1", "")
        reg_license2 = GetSetting("rembok", "license", "license2", "")
        reg_license3 = GetSetting("rembok", "license", "license3", "")
        reg_license4 = GetSetting("rembok", "license", "license4", "")
        reg_license5 = GetSetting("rembok", "license", "license5", "")
        reg_license6 = GetSetting("rembok", "license", "license6", "")
        reg_license7 = GetSetting("rembok", "license", "license7", "")
        reg_license8 = GetSetting("rembok", "license", "license8", "")
        reg_license9 = GetSetting("rembok", "license", "license9", "")
        reg_license10 = GetSetting("rembok", "license", "license10", "")
        reg_license11 = GetSetting("rembok", "license", "license11", "")
        reg_license12 = GetSetting("rembok", "license", "license12", "")
        reg_license13 = GetSetting("rembok", "license", "license13", "")
        reg_license14 = GetSetting("rembok", "license", "license14", "")
        reg_license15 = GetSetting("rembok", "license", "license15", "")
        reg_license16 = GetSetting("rembok", "license", "license16", "")
        reg_license17 = GetSetting("rembok", "license", "license17", "")
        reg_license18 = GetSetting("rembok", "license", "license18", "")
        reg_license19 = GetSetting("rembok", "license", "license19", "")
        reg_license20 = GetSetting("rembok", "license", "license20", "")
        reg_license21 = GetSetting("rembok", "license", "license21", "")
        reg_license22 = GetSetting("rembok", "license", "license22", "")
        reg_license23 = GetSetting("rembok", "license", "license23", "")
        reg_license24 = GetSetting("rembok", "license", "license24", "")
        reg_license25 = GetSetting("rembok", "license", "license25", "")
        reg_license26 = GetSetting("rembok", "license", "license26", "")
        reg_license27 = GetSetting("rembok", "license", "license27", "")
        reg_license28 = GetSetting("rembok", "license", "license28", "")
        reg_license29 = GetSetting("rembok", "license", "license29", "")
        reg_license30 = GetSetting("rembok", "license", "license30", "")

        ' Each slot is decoded on its own; a malformed license yields "" rather than an exception,
        ' because license_to_nickname catches every failure.
        License_to_nickname1 = license_to_nickname(reg_license1)
        License_to_nickname2 = license_to_nickname(reg_license2)
        License_to_nickname3 = license_to_nickname(reg_license3)
        License_to_nickname4 = license_to_nickname(reg_license4)
        License_to_nickname5 = license_to_nickname(reg_license5)
        License_to_nickname6 = license_to_nickname(reg_license6)
        License_to_nickname7 = license_to_nickname(reg_license7)
        License_to_nickname8 = license_to_nickname(reg_license8)
        License_to_nickname9 = license_to_nickname(reg_license9)
        License_to_nickname10 = license_to_nickname(reg_license10)
        License_to_nickname11 = license_to_nickname(reg_license11)
        License_to_nickname12 = license_to_nickname(reg_license12)
        License_to_nickname13 = license_to_nickname(reg_license13)
        License_to_nickname14 = license_to_nickname(reg_license14)
        License_to_nickname15 = license_to_nickname(reg_license15)
        License_to_nickname16 = license_to_nickname(reg_license16)
        License_to_nickname17 = license_to_nickname(reg_license17)
        License_to_nickname18 = license_to_nickname(reg_license18)
        License_to_nickname19 = license_to_nickname(reg_license19)
        License_to_nickname20 = license_to_nickname(reg_license20)
        License_to_nickname21 = license_to_nickname(reg_license21)
        License_to_nickname22 = license_to_nickname(reg_license22)
        License_to_nickname23 = license_to_nickname(reg_license23)
        License_to_nickname24 = license_to_nickname(reg_license24)
        License_to_nickname25 = license_to_nickname(reg_license25)
        License_to_nickname26 = license_to_nickname(reg_license26)
        License_to_nickname27 = license_to_nickname(reg_license27)
        License_to_nickname28 = license_to_nickname(reg_license28)
        License_to_nickname29 = license_to_nickname(reg_license29)
        License_to_nickname30 = license_to_nickname(reg_license30)

        ' A slot counts only when its own decoded license, its own stored nickname and my_nickname
        ' are all equal, so a license from slot 2 cannot pass with the nickname stored in slot 5.
        ' The first matching slot ends the sub, so later slots are never examined. And evaluates
        ' both sides, which has no effect here since neither side has side effects.
        If my_nickname = License_to_nickname1 And my_nickname = reg_nickname1 Then
            hyoukamode = False
            Form1.Text = app_name & " [正規版]"
            Exit Sub
        ElseIf my_nickname = License_to_nickname2 And my_nickname = reg_nickname2 Then
            hyoukamode = False
            Form1.Text = app_name & " [正規版]"
            Exit Sub
        ElseIf my_nickname = License_to_nickname3 And my_nickname = reg_nickname3 Then
            Form1.Text = app_name & " [正規版]"
            hyoukamode = False
            Exit Sub
        ElseIf my_nickname = License_to_nickname4 And my_nickname = reg_nickname4 Then
            Form1.Text = app_name & " [正規版]"
            hyoukamode = False
            Exit Sub
        ElseIf my_nickname = License_to_nickname5 And my_nickname = reg_nickname5 Then
            Form1.Text = app_name & " [正規版]"
            hyoukamode = False
            Exit Sub
        ElseIf my_nickname = License_to_nickname6 And my_nickname = reg_nickname6 Then
            Form1.Text = app_name & " [正規版]"
            hyoukamode = False
            Exit Sub
        ElseIf my_nickname = License_to_nickname7 And my_nickname = reg_nickname7 Then
            Form1.Text = app_name & " [正規版]"
            hyoukamode = False
            Exit Sub
        ElseIf my_nickname = License_to_nickname8 And my_nickname = reg_nickname8 Then
            Form1.Text = app_name & " [正規版]"
            hyoukamode = False
            Exit Sub
        ElseIf my_nickname = License_to_nickname9 And my_nickname = reg_nickname9 Then
            Form1.Text = app_name & " [正規版]"
            hyoukamode = False
            Exit Sub
        ElseIf my_nickname = License_to_nickname10 And my_nickname = reg_nickname10 Then
            Form1.Text = app_name & " [正規版]"
            hyoukamode = False
            Exit Sub
        ElseIf my_nickname = License_to_nickname11 And my_nickname = reg_nickname11 Then
            Form1.Text = app_name & " [正規版]"
            hyoukamode = False
            Exit Sub
        ElseIf my_nickname = License_to_nickname12 And my_nickname = reg_nickname12 Then
            Form1.Text = app_name & " [正規版]"
            hyoukamode = False
            Exit Sub
        ElseIf my_nickname = License_to_nickname13 And my_nickname = reg_nickname13 Then
            Form1.Text = app_name & " [正規版]"
            hyoukamode = False
            Exit Sub
        ElseIf my_nickname = License_to_nickname14 And my_nickname = reg_nickname14 Then
            Form1.Text = app_name & " [正規版]"
            hyoukamode = False
            Exit Sub
        ElseIf my_nickname = License_to_nickname15 And my_nickname = reg_nickname15 Then
            Form1.Text = app_name & " [正規版]"
            hyoukamode = False
            Exit Sub
        ElseIf my_nickname = License_to_nickname16 And my_nickname = reg_nickname16 Then
            Form1.Text = app_name & " [正規版]"
            hyoukamode = False
            Exit Sub
        ElseIf my_nickname = License_to_nickname17 And my_nickname = reg_nickname17 Then
            Form1.Text = app_name & " [正規版]"
            hyoukamode = False
            Exit Sub
        ElseIf my_nickname = License_to_nickname18 And my_nickname = reg_nickname18 Then
            Form1.Text = app_name & " [正規版]"
            hyoukamode = False
            Exit Sub
        ElseIf my_nickname = License_to_nickname19 And my_nickname = reg_nickname19 Then
            Form1.Text = app_name & " [正規版]"
            hyoukamode = False
            Exit Sub
        ElseIf my_nickname = License_to_nickname20 And my_nickname = reg_nickname20 Then
            Form1.Text = app_name & " [正規版]"
            hyoukamode = False
            Exit Sub
        ElseIf my_nickname = License_to_nickname21 And my_nickname = reg_nickname21 Then
            Form1.Text = app_name & " [正規版]"
            hyoukamode = False
            Exit Sub
        ElseIf my_nickname = License_to_nickname22 And my_nickname = reg_nickname22 Then
            Form1.Text = app_name & " [正規版]"
            hyoukamode = False
            Exit Sub
        ElseIf my_nickname = License_to_nickname23 And my_nickname = reg_nickname23 Then
            Form1.Text = app_name & " [正規版]"
            hyoukamode = False
            Exit Sub
        ElseIf my_nickname = License_to_nickname24 And my_nickname = reg_nickname24 Then
            Form1.Text = app_name & " [正規版]"
            hyoukamode = False
            Exit Sub
        ElseIf my_nickname = License_to_nickname25 And my_nickname = reg_nickname25 Then
            Form1.Text = app_name & " [正規版]"
            hyoukamode = False
            Exit Sub
        ElseIf my_nickname = License_to_nickname26 And my_nickname = reg_nickname26 Then
            Form1.Text = app_name & " [正規版]"
            hyoukamode = False
            Exit Sub
        ElseIf my_nickname = License_to_nickname27 And my_nickname = reg_nickname27 Then
            Form1.Text = app_name & " [正規版]"
            hyoukamode = False
            Exit Sub
        ElseIf my_nickname = License_to_nickname28 And my_nickname = reg_nickname28 Then
            Form1.Text = app_name & " [正規版]"
            hyoukamode = False
            Exit Sub
        ElseIf my_nickname = License_to_nickname29 And my_nickname = reg_nickname29 Then
            Form1.Text = app_name & " [正規版]"
            hyoukamode = False
            Exit Sub
        ElseIf my_nickname = License_to_nickname30 And my_nickname = reg_nickname30 Then
            Form1.Text = app_name & " [正規版]"
            hyoukamode = False
            Exit Sub

        Else
            ' Reached only when no slot matched; hyoukamode is set back to True here, so calling
            ' the sub again after my_nickname changes can return the program to evaluation mode.
            Form1.Text = app_name & " [評価版]"
            hyoukamode = True
        End If

    End Sub
    Public sokketu_kakaku As String
    Public auto_saishuppin_num As String
    Public henkou_kakaku As String

    Public cancelnum As Integer
    Public shuppinnum As Integer

    ''' <summary>
    ''' One field per slot, 1 to 30, matching registry keys nickname1 to nickname30; each is Nothing
    ''' until get_license_registry runs.
    ''' </summary>
    Public reg_nickname1 As String
    Public reg_nickname2 As String
    Public reg_nickname3 As String
    Public reg_nickname4 As String
    Public reg_nickname5 As String
    Public reg_nickname6 As String
    Public reg_nickname7 As String
    Public reg_nickname8 As String
    Public reg_nickname9 As String
    Public reg_nickname10 As String
    Public reg_nickname11 As String
    Public reg_nickname12 As String
    Public reg_nickname13 As String
    Public reg_nickname14 As String
    Public reg_nickname15 As String
    Public reg_nickname16 As String
    Public reg_nickname17 As String
    Public reg_nickname18 As String
    Public reg_nickname19 As String
    Public reg_nickname20 As String
    Public reg_nickname21 As String
    Public reg_nickname22 As String
    Public reg_nickname23 As String
    Public reg_nickname24 As String
    Public reg_nickname25 As String
    Public reg_nickname26 As String
    Public reg_nickname27 As String
    Public reg_nickname28 As String
    Public reg_nickname29 As String
    Public reg_nickname30 As String

    ''' <summary>
    ''' Matching license fields for the same thirty slots, read from keys license1 to license30 and
    ''' decoded in slot order.
    ''' </summary>
    Public reg_license1 As String
    Public reg_license2 As String
    Public reg_license3 As String
    Public reg_license4 As String
    Public reg_license5 As String
    Public reg_license6 As String
    Public reg_license7 As String
    Public reg_license8 As String
    Public reg_license9 As String
    Public reg_license10 As String
    Public reg_license11 As String
    Public reg_license12 As String
    Public reg_license13 As String
    Public reg_license14 As String
    Public reg_license15 As String
    Public reg_license16 As String
    Public reg_license17 As String
    Public reg_license18 As String
    Public reg_license19 As String
    Public reg_license20 As String
    Public reg_license21 As String
    Public reg_license22 As String
    Public reg_license23 As String
    Public reg_license24 As String
    Public reg_license25 As String
    Public reg_license26 As String
    Public reg_license27 As String
    Public reg_license28 As String
    Public reg_license29 As String
    Public reg_license30 As String

    ''' <summary>
    ''' Turns a stored license string into the nickname it encodes, returning "" when any step
    ''' fails. The parameter is untyped, so it arrives as Object and is passed on to change_chr2
    ''' unchanged.
    ''' </summary>
    Function license_to_nickname(ByVal i_license)
        Try
            Dim i As Integer
            Dim j As Integer
            Dim s As String
            Dim L_To_R As String
            ' Maps the license letters back to hexadecimal digits. "H" has no entry in
            ' change_chr2, so it survives unchanged and acts as the separator between
            ' per-character chunks.
            s = change_chr2(i_license)
            Dim sAry() As String
            ' Split keeps empty pieces: three separators give four chunks, and a leading or
            ' trailing "H" produces an empty chunk at that end.
            sAry = Split(s, "H")
            L_To_R = ""
            ' Every chunk, including an empty one, becomes exactly one character of the result, so
            ' the nickname length equals the chunk count.
            For i = 0 To sAry.Length - 1

                Dim temp As String

                temp = ""
                ' Builds the chunk in reverse, so each chunk stores its hex digits lowest-first:
                ' chunk "AF" becomes "FA".
                For j = Len(sAry(i)) To 1 Step -1
                    temp = temp + Mid(sAry(i), j, 1)
                Next
                ' Parses the reversed digits as hexadecimal, so "FA" gives 250. An empty chunk
                ' leaves only "&H", which fails to convert and drops into the Catch, so the whole
                ' result becomes "".
                j = CLng("&H" & temp)

                ' Subtracts a fixed offset: 250 becomes 97, which ChrW turns into "a". A chunk
                ' worth less than 153 gives a negative number, which ChrW rejects, and that also
                ' ends in "".
                j -= 153

                ' Characters are appended in chunk order, so the first chunk after the split gives
                ' the first character of the nickname.
                L_To_R = L_To_R + ChrW(j)
            Next
            license_to_nickname = L_To_R
        Catch
            license_to_nickname = ""
        End Try
    End Function

    ''' <summary>
    ''' Maps hexadecimal digits 0-9 and A-F, one character at a time, to the letter alphabet used in
    ''' stored licenses; it reverses change_chr2 exactly. Any other character, including a lowercase
    ''' hex digit, is copied through unchanged.
    ''' </summary>
    Function change_chr1(ByVal pre_license)
        Dim i As Integer
        Dim str1, s_result As String
        s_result = ""
        For i = 1 To Len(pre_license)
            str1 = Mid$(pre_license, i, 1)
            ' Select Case compares strings in binary mode unless the project sets Option Compare
            ' Text, so "a" does not match Case "A".
            Select Case str1
                Case "0"
                    str1 = "Y"
                Case "1"
                    str1 = "W"
                Case "2"
                    str1 = "V"
                Case "3"
                    str1 = "U"
                Case "4"
                    str1 = "T"
                Case "5"
                    str1 = "S"
                Case "6"
                    str1 = "R"
                Case "7"
                    str1 = "Q"
                Case "8"
                    str1 = "P"
                Case "9"
                    str1 = "N"
                Case "A"
                    str1 = "M"
                Case "B"
                    str1 = "L"
                Case "C"
                    str1 = "K"
                Case "D"
                    str1 = "J"
                Case "E"
                    str1 = "I"
                Case "F"
                    str1 = "G"
            End Select
            s_result = s_result & str1
        Next i
        change_chr1 = s_result
    End Function
    ''' <summary>
    ''' Reverses change_chr1, mapping the sixteen letters back to 0-9 and A-F. Characters outside
    ''' the table, such as "H", pass through unchanged, and license_to_nickname relies on that to
    ''' split chunks.
    ''' </summary>
    Function change_chr2(ByVal pre_license)

        Dim i As Integer
        Dim str1, s_result As String

        s_result = ""
        For i = 1 To Len(pre_license)
            str1 = Mid$(pre_license, i, 1)
            ' Letters absent from the table are kept as they are, so the output can contain
            ' characters that later fail the hex parse in license_to_nickname.
            Select Case str1
                Case "Y"
                    str1 = "0"
                Case "W"
                    str1 = "1"
                Case "V"
                    str1 = "2"
                Case "U"
                    str1 = "3"
                Case "T"
                    str1 = "4"
                Case "S"
                    str1 = "5"
                Case "R"
                    str1 = "6"
                Case "Q"
                    str1 = "7"
                Case "P"
                    str1 = "8"
                Case "N"
                    str1 = "9"
                Case "M"
                    str1 = "A"
                Case "L"
                    str1 = "B"
                Case "K"
                    str1 = "C"
                Case "J"
                    str1 = "D"
                Case "I"
                    str1 = "E"
                Case "G"
                    str1 = "F"
            End Select
            s_result = s_result & str1
        Next i
        change_chr2 = s_result
    End Function

    ''' <summary>
    ''' Shows the evaluation notice when no nickname has been saved. It inspects only nickname keys
    ''' 1 to 10, decodes no license and leaves hyoukamode untouched, so it only informs the user.
    ''' </summary>
    Sub first_license_check()
        Dim s_nickname As String = ""
        Dim i As Integer
        ' The first non-empty stored nickname ends the sub without any message.
        For i = 1 To 10
            s_nickname = GetSetting("rembok", "license", "nickname" & i, "")
            If (s_nickname <> "") Then
                Exit Sub
            End If
        Next

        ' Reached only when all ten checked slots are empty; the message states that evaluation
        ' mode limits use and re-listing counts, and that a full license removes the limits.
        MsgBox("本ソフトは現在評価版のため、" & vbCrLf & _
                    "使用回数、再出品数に制限があります。" & vbCrLf & vbCrLf & _
                "正規版ライセンスをご購入いただきますと制限なくご使用できます。" & vbCrLf & _
                "お気に召しましたら正規版ライセンスのご購入宜しくお願い致します。", _
                MsgBoxStyle.Information, "メッセージ")

    End Sub
End Module
