''' <summary>
''' Registers license numbers against the user's nickname and clears all registered licenses,
''' storing them in the per-user VB settings store under fixed "license" keys. On load, the form
''' calls get_license_registry and then reads the shared module variables License_to_nickname1 to 30
''' to list what is registered. It pre-fills the nickname box with the shared my_nickname.
''' Registering a license requires that nickname to match, then checks the license number through
''' license_to_nickname before writing it to the first free of 30 numbered slots. A successful
''' registration or a clear changes the shared evaluation-mode flags and the caption of Form1, which
''' other code reads after this form closes.
''' </summary>
Public Class License
    ''' <summary>
    ''' Validates the two inputs before any settings are touched, so auth_reg only ever runs with a
    ''' non-empty nickname and license number, and only when the nickname matches the one the
    ''' program obtained.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Both boxes must be filled. Either one empty shows a single combined error and stops
        ' here.
        If TextBox1.Text = "" Or TextBox2.Text = "" Then
            MsgBox("ニックネームもしくはライセンス番号が入力されていません。", MsgBoxStyle.Critical, "メッセージ")
            Exit Sub
        End If
        ' The typed nickname must equal my_nickname exactly, using the ordinary case-sensitive
        ' string comparison. This means a license can only be registered for the user's own
        ' nickname. License_Load pre-fills TextBox1 with this value, so it matches unless the user
        ' edits it.
        If my_nickname = TextBox1.Text Then
            Call auth_reg()
        Else
            ' Separates two failure causes. If my_nickname is empty, the program never obtained a
            ' nickname, so no typed value can match. For example, my_nickname = "" and TextBox1 =
            ' "abc" gives the "could not obtain nickname" message rather than "enter your own
            ' nickname".
            If my_nickname = "" Then
                MsgBox("ニックネームが取得できていません。", MsgBoxStyle.Critical, "メッセージ")
                Exit Sub
            End If
            ' Reached when my_nickname is known but differs from what was typed.
            MsgBox("ご自分のニックネームを入力してください。", MsgBoxStyle.Critical, "メッセージ")
            Exit Sub
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Closes without saving anything. Shared state and the registry are left as they were.
        Call Me.Close()
    End Sub

    ''' <summary>
    ''' Writes the license into the first empty slot of 30 (nicknameN/licenseN in the settings
    ''' store). It scans slots in order 1 to 30. At each slot, an empty reg_nicknameN is taken at
    ''' once. A filled slot holding the same nickname stops with a duplicate error. Any other filled
    ''' slot moves on to the next one. Example: slot 1 = "A" and slot 2 = "B", and the user enters
    ''' "C". Slots 1 and 2 are skipped and slot 3 is written. Entering "B" instead hits the
    ''' duplicate message at slot 2. The reg_nicknameN variables are read here but not updated after
    ''' a save.
    ''' </summary>
    Sub auth_reg()
        Dim ll As String = ""
        Dim my_license As String = ""
        ' Any runtime error from here on, such as one raised inside license_to_nickname or
        ' SaveSetting, jumps to label x. The user then sees the same "nickname or license wrong"
        ' message as a failed check.
        On Error GoTo x
        ' The license number must map back to the current nickname. This check runs before any
        ' slot is examined, so an invalid number never reaches the settings store, even when all
        ' 30 slots are full.
        If license_to_nickname(TextBox2.Text) <> my_nickname Then
            MsgBox("ニックネームもしくはライセンス番号が間違っています。", MsgBoxStyle.Critical, "メッセージ")
            Exit Sub
        End If
        ' A slot counts as free only when its nickname is empty. The matching license value is not
        ' checked.
        If reg_nickname1 = "" Then
            ' The nickname and license are saved as a pair with the same slot number. The reader
            ' of these keys can then pair nicknameN with licenseN.
            SaveSetting("rembok", "license", "nickname1", TextBox1.Text)
            SaveSetting("rembok", "license", "license1", TextBox2.Text)
            MsgBox("1個目のライセンスを登録しました。" & vbCrLf & vbCrLf & "正規版に切り替わりました。" & vbCrLf & "ご購入ありがとうございました。", MsgBoxStyle.Information, "メッセージ")
            ' Switching both evaluation flags off makes the rest of the program behave as the full
            ' version from now on, without a restart.
            hyoukamode = False
            hyoukaflg = False
            ' Updates the main window caption to the full-version title so the change is visible
            ' right away.
            Form1.Text = "モバオク自動再出品ツール rembok [正規版]"
            ' Closing the dialog here is followed by Exit Sub, so no later slot can also be
            ' written in the same call.
            Call Me.Close()
            Exit Sub
        Else
            ' Duplicate check for a filled slot. The same nickname may appear in only one slot.
            ' The check only compares slots visited before the first empty one is found.
            If reg_nickname1 = TextBox1.Text Then
                MsgBox("既に同じニックネームでライセンス登録済みです。", MsgBoxStyle.Critical, "メッセージ")
                Exit Sub
            End If
        End If
        ' Same slot logic as slot 1. It is reached only when slot 1 is filled with a different
        ' nickname. Each later block repeats this pattern with its own index, and the success
        ' message shows that index.
        If reg_nickname2 = "" Then
            SaveSetting("rembok", "license", "nickname2", TextBox1.Text)
            SaveSetting("rembok", "license", "license2", TextBox2.Text)
            MsgBox("2個目のライセンスを登録しました。" & vbCrLf & vbCrLf & "正規版に切り替わりました。" & vbCrLf & "ご購入ありがとうございました。", MsgBoxStyle.Information, "メッセージ")
            hyoukamode = False
            hyoukaflg = False
            Form1.Text = "モバオク自動再出品ツール rembok [正規版]"
            Call Me.Close()
            Exit Sub
        Else
            If reg_nickname2 = TextBox1.Text Then
                MsgBox("既に同じニックネームでライセンス登録済みです。", MsgBoxStyle.Critical, "メッセージ")
                Exit Sub
            End If
        End If
        ' Slot 3 is reached only when slots 1 and 2 both hold other nicknames.
        If reg_nickname3 = "" Then
            SaveSetting("rembok", "license", "nickname3", TextBox1.Text)
            SaveSetting("rembok", "license", "license3", TextBox2.Text)
            MsgBox("3個目のライセンスを登録しました。" & vbCrLf & vbCrLf & "正規版に切り替わりました。" & vbCrLf & "ご購入ありがとうございました。", MsgBoxStyle.Information, "メッセージ")
            hyoukamode = False
            hyoukaflg = False
            Form1.Text = "モバオク自動再出品ツール rembok [正規版]"
            Call Me.Close()
            Exit Sub
        Else
            If reg_nickname3 = TextBox1.Text Then
                MsgBox("既に同じニックネームでライセンス登録済みです。", MsgBoxStyle.Critical, "メッセージ")
                Exit Sub
            End If
        End If
        If reg_nickname4 = "" Then
            SaveSetting("rembok", "license", "nickname4", TextBox1.Text)
            SaveSetting("rembok", "license", "license4", TextBox2.Text)
            MsgBox("4個目のライセンスを登録しました。" & vbCrLf & vbCrLf & "正規版に切り替わりました。" & vbCrLf & "ご購入ありがとうございました。", MsgBoxStyle.Information, "メッセージ")
            hyoukamode = False
            hyoukaflg = False
            Form1.Text = "モバオク自動再出品ツール rembok [正規版]"
            Call Me.Close()
            Exit Sub
        Else
            If reg_nickname4 = TextBox1.Text Then
                MsgBox("既に同じニックネームでライセンス登録済みです。", MsgBoxStyle.Critical, "メッセージ")
                Exit Sub
            End If
        End If
        If reg_nickname5 = "" Then
            SaveSetting("rembok", "license", "nickname5", TextBox1.Text)
            SaveSetting("rembok", "license", "license5", TextBox2.Text)
            MsgBox("5個目のライセンスを登録しました。" & vbCrLf & vbCrLf & "正規版に切り替わりました。" & vbCrLf & "ご購入ありがとうございました。", MsgBoxStyle.Information, "メッセージ")
            hyoukamode = False
            hyoukaflg = False
            Form1.Text = "モバオク自動再出品ツール rembok [正規版]"
            Call Me.Close()
            Exit Sub
        Else
            If reg_nickname5 = TextBox1.Text Then
                MsgBox("既に同じニックネームでライセンス登録済みです。", MsgBoxStyle.Critical, "メッセージ")
                Exit Sub
            End If
        End If
        If reg_nickname6 = "" Then
            SaveSetting("rembok", "license", "nickname6", TextBox1.Text)
            SaveSetting("rembok", "license", "license6", TextBox2.Text)
            MsgBox("6個目のライセンスを登録しました。" & vbCrLf & vbCrLf & "正規版に切り替わりました。" & vbCrLf & "ご購入ありがとうございました。", MsgBoxStyle.Information, "メッセージ")
            hyoukamode = False
            hyoukaflg = False
            Form1.Text = "モバオク自動再出品ツール rembok [正規版]"
            Call Me.Close()
            Exit Sub
        Else
            If reg_nickname6 = TextBox1.Text Then
                MsgBox("既に同じニックネームでライセンス登録済みです。", MsgBoxStyle.Critical, "メッセージ")
                Exit Sub
            End If
        End If
        If reg_nickname7 = "" Then
            SaveSetting("rembok", "license", "nickname7", TextBox1.Text)
            SaveSetting("rembok", "license", "license7", TextBox2.Text)
            MsgBox("7個目のライセンスを登録しました。" & vbCrLf & vbCrLf & "正規版に切り替わりました。" & vbCrLf & "ご購入ありがとうございました。", MsgBoxStyle.Information, "メッセージ")
            hyoukamode = False
            hyoukaflg = False
            Form1.Text = "モバオク自動再出品ツール rembok [正規版]"
            Call Me.Close()
            Exit Sub
        Else
            If reg_nickname7 = TextBox1.Text Then
                MsgBox("既に同じニックネームでライセンス登録済みです。", MsgBoxStyle.Critical, "メッセージ")
                Exit Sub
            End If
        End If
        If reg_nickname8 = "" Then
            SaveSetting("rembok", "license", "nickname8", TextBox1.Text)
            SaveSetting("rembok", "license", "license8", TextBox2.Text)
            MsgBox("8個目のライセンスを登録しました。" & vbCrLf & vbCrLf & "正規版に切り替わりました。" & vbCrLf & "ご購入ありがとうございました。", MsgBoxStyle.Information, "メッセージ")
            hyoukamode = False
            hyoukaflg = False
            Form1.Text = "モバオク自動再出品ツール rembok [正規版]"
            Call Me.Close()
            Exit Sub
        Else
            If reg_nickname8 = TextBox1.Text Then
                MsgBox("既に同じニックネームでライセンス登録済みです。", MsgBoxStyle.Critical, "メッセージ")
                Exit Sub
            End If
        End If
        If reg_nickname9 = "" Then
            SaveSetting("rembok", "license", "nickname9", TextBox1.Text)
            SaveSetting("rembok", "license", "license9", TextBox2.Text)
            MsgBox("9個目のライセンスを登録しました。" & vbCrLf & vbCrLf & "正規版に切り替わりました。" & vbCrLf & "ご購入ありがとうございました。", MsgBoxStyle.Information, "メッセージ")
            hyoukamode = False
            hyoukaflg = False
            Form1.Text = "モバオク自動再出品ツール rembok [正規版]"
            Call Me.Close()
            Exit Sub
        Else
            If reg_nickname9 = TextBox1.Text Then
                MsgBox("既に同じニックネームでライセンス登録済みです。", MsgBoxStyle.Critical, "メッセージ")
                Exit Sub
            End If
        End If
        ' Slot 10. As in every block, the keys written are built from the literal slot number.
        ' Adding or renumbering slots means changing the key names, the reg_nicknameN variable,
        ' and the message text together.
        If reg_nickname10 = "" Then
            SaveSetting("rembok", "license", "nickname10", TextBox1.Text)
            SaveSetting("rembok", "license", "license10", TextBox2.Text)
            MsgBox("10個目のライセンスを登録しました。" & vbCrLf & vbCrLf & "正規版に切り替わりました。" & vbCrLf & "ご購入ありがとうございました。", MsgBoxStyle.Information, "メッセージ")
            hyoukamode = False
            hyoukaflg = False
            Form1.Text = "モバオク自動再出品ツール rembok [正規版]"
            Call Me.Close()
            Exit Sub
        Else
            If reg_nickname10 = TextBox1.Text Then
                MsgBox("既に同じニックネームでライセンス登録済みです。", MsgBoxStyle.Critical, "メッセージ")
                Exit Sub
            End If
        End If
        If reg_nickname11 = "" Then
            SaveSetting("rembok", "license", "nickname11", TextBox1.Text)
            SaveSetting("rembok", "license", "license11", TextBox2.Text)
            MsgBox("11個目のライセンスを登録しました。" & vbCrLf & vbCrLf & "正規版に切り替わりました。" & vbCrLf & "ご購入ありがとうございました。", MsgBoxStyle.Information, "メッセージ")
            hyoukamode = False
            hyoukaflg = False
            Form1.Text = "モバオク自動再出品ツール rembok [正規版]"
            Call Me.Close()
            Exit Sub
        Else
            If reg_nickname11 = TextBox1.Text Then
                MsgBox("既に同じニックネームでライセンス登録済みです。", MsgBoxStyle.Critical, "メッセージ")
                Exit Sub
            End If
        End If
        If reg_nickname12 = "" Then
            SaveSetting("rembok", "license", "nickname12", TextBox1.Text)
            SaveSetting("rembok", "license", "license12", TextBox2.Text)
            MsgBox("12個目のライセンスを登録しました。" & vbCrLf & vbCrLf & "正規版に切り替わりました。" & vbCrLf & "ご購入ありがとうございました。", MsgBoxStyle.Information, "メッセージ")
            hyoukamode = False
            hyoukaflg = False
            Form1.Text = "モバオク自動再出品ツール rembok [正規版]"
            Call Me.Close()
            Exit Sub
        Else
            If reg_nickname12 = TextBox1.Text Then
                MsgBox("既に同じニックネームでライセンス登録済みです。", MsgBoxStyle.Critical, "メッセージ")
                Exit Sub
            End If
        End If
        If reg_nickname13 = "" Then
            SaveSetting("rembok", "license", "nickname13", TextBox1.Text)
            SaveSetting("rembok", "license", "license13", TextBox2.Text)
            MsgBox("13個目のライセンスを登録しました。" & vbCrLf & vbCrLf & "正規版に切り替わりました。" & vbCrLf & "ご購入ありがとうございました。", MsgBoxStyle.Information, "メッセージ")
            hyoukamode = False
            hyoukaflg = False
            Form1.Text = "モバオク自動再出品ツール rembok [正規版]"
            Call Me.Close()
            Exit Sub
        Else
            If reg_nickname13 = TextBox1.Text Then
                MsgBox("既に同じニックネームでライセンス登録済みです。", MsgBoxStyle.Critical, "メッセージ")
                Exit Sub
            End If
        End If
        If reg_nickname14 = "" Then
            SaveSetting("rembok", "license", "nickname14", TextBox1.Text)
            SaveSetting("rembok", "license", "license14", TextBox2.Text)
            MsgBox("14個目のライセンスを登録しました。" & vbCrLf & vbCrLf & "正規版に切り替わりました。" & vbCrLf & "ご購入ありがとうございました。", MsgBoxStyle.Information, "メッセージ")
            hyoukamode = False
            hyoukaflg = False
            Form1.Text = "モバオク自動再出品ツール rembok [正規版]"
            Call Me.Close()
            Exit Sub
        Else
            If reg_nickname14 = TextBox1.Text Then
                MsgBox("既に同じニックネームでライセンス登録済みです。", MsgBoxStyle.Critical, "メッセージ")
                Exit Sub
            End If
        End If
        If reg_nickname15 = "" Then
            SaveSetting("rembok", "license", "nickname15", TextBox1.Text)
            SaveSetting("rembok", "license", "license15", TextBox2.Text)
            MsgBox("15個目のライセンスを登録しました。" & vbCrLf & vbCrLf & "正規版に切り替わりました。" & vbCrLf & "ご購入ありがとうございました。", MsgBoxStyle.Information, "メッセージ")
            hyoukamode = False
            hyoukaflg = False
            Form1.Text = "モバオク自動再出品ツール rembok [正規版]"
            Call Me.Close()
            Exit Sub
        Else
            If reg_nickname15 = TextBox1.Text Then
                MsgBox("既に同じニックネームでライセンス登録済みです。", MsgBoxStyle.Critical, "メッセージ")
                Exit Sub
            End If
        End If
        If reg_nickname16 = "" Then
            SaveSetting("rembok", "license", "nickname16", TextBox1.Text)
            SaveSetting("rembok", "license", "license16", TextBox2.Text)
            MsgBox("16個目のライセンスを登録しました。" & vbCrLf & vbCrLf & "正規版に切り替わりました。" & vbCrLf & "ご購入ありがとうございました。", MsgBoxStyle.Information, "メッセージ")
            hyoukamode = False
            hyoukaflg = False
            Form1.Text = "モバオク自動再出品ツール rembok [正規版]"
            Call Me.Close()
            Exit Sub
        Else
            If reg_nickname16 = TextBox1.Text Then
                MsgBox("既に同じニックネームでライセンス登録済みです。", MsgBoxStyle.Critical, "メッセージ")
                Exit Sub
            End If
        End If
        If reg_nickname17 = "" Then
            SaveSetting("rembok", "license", "nickname17", TextBox1.Text)
            SaveSetting("rembok", "license", "license17", TextBox2.Text)
            MsgBox("17個目のライセンスを登録しました。" & vbCrLf & vbCrLf & "正規版に切り替わりました。" & vbCrLf & "ご購入ありがとうございました。", MsgBoxStyle.Information, "メッセージ")
            hyoukamode = False
            hyoukaflg = False
            Form1.Text = "モバオク自動再出品ツール rembok [正規版]"
            Call Me.Close()
            Exit Sub
        Else
            If reg_nickname17 = TextBox1.Text Then
                MsgBox("既に同じニックネームでライセンス登録済みです。", MsgBoxStyle.Critical, "メッセージ")
                Exit Sub
            End If
        End If
        If reg_nickname18 = "" Then
            SaveSetting("rembok", "license", "nickname18", TextBox1.Text)
            SaveSetting("rembok", "license", "license18", TextBox2.Text)
            MsgBox("18個目のライセンスを登録しました。" & vbCrLf & vbCrLf & "正規版に切り替わりました。" & vbCrLf & "ご購入ありがとうございました。", MsgBoxStyle.Information, "メッセージ")
            hyoukamode = False
            hyoukaflg = False
            Form1.Text = "モバオク自動再出品ツール rembok [正規版]"
            Call Me.Close()
            Exit Sub
        Else
            If reg_nickname18 = TextBox1.Text Then
                MsgBox("既に同じニックネームでライセンス登録済みです。", MsgBoxStyle.Critical, "メッセージ")
                Exit Sub
            End If
        End If
        If reg_nickname19 = "" Then
            SaveSetting("rembok", "license", "nickname19", TextBox1.Text)
            SaveSetting("rembok", "license", "license19", TextBox2.Text)
            MsgBox("19個目のライセンスを登録しました。" & vbCrLf & vbCrLf & "正規版に切り替わりました。" & vbCrLf & "ご購入ありがとうございました。", MsgBoxStyle.Information, "メッセージ")
            hyoukamode = False
            hyoukaflg = False
            Form1.Text = "モバオク自動再出品ツール rembok [正規版]"
            Call Me.Close()
            Exit Sub
        Else
            If reg_nickname19 = TextBox1.Text Then
                MsgBox("既に同じニックネームでライセンス登録済みです。", MsgBoxStyle.Critical, "メッセージ")
                Exit Sub
            End If
        End If
        ' Slot 20. Like every block, it follows the rule that only an empty nickname marks a free
        ' slot.
        If reg_nickname20 = "" Then
            SaveSetting("rembok", "license", "nickname20", TextBox1.Text)
            SaveSetting("rembok", "license", "license20", TextBox2.Text)
            MsgBox("20個目のライセンスを登録しました。" & vbCrLf & vbCrLf & "正規版に切り替わりました。" & vbCrLf & "ご購入ありがとうございました。", MsgBoxStyle.Information, "メッセージ")
            hyoukamode = False
            hyoukaflg = False
            Form1.Text = "モバオク自動再出品ツール rembok [正規版]"
            Call Me.Close()
            Exit Sub
        Else
            If reg_nickname20 = TextBox1.Text Then
                MsgBox("既に同じニックネームでライセンス登録済みです。", MsgBoxStyle.Critical, "メッセージ")
                Exit Sub
            End If
        End If
        If reg_nickname21 = "" Then
            SaveSetting("rembok", "license", "nickname21", TextBox1.Text)
            SaveSetting("rembok", "license", "license21", TextBox2.Text)
            MsgBox("21個目のライセンスを登録しました。" & vbCrLf & vbCrLf & "正規版に切り替わりました。" & vbCrLf & "ご購入ありがとうございました。", MsgBoxStyle.Information, "メッセージ")
            hyoukamode = False
            hyoukaflg = False
            Form1.Text = "モバオク自動再出品ツール rembok [正規版]"
            Call Me.Close()
            Exit Sub
        Else
            If reg_nickname21 = TextBox1.Text Then
                MsgBox("既に同じニックネームでライセンス登録済みです。", MsgBoxStyle.Critical, "メッセージ")
                Exit Sub
            End If
        End If
        If reg_nickname22 = "" Then
            SaveSetting("rembok", "license", "nickname22", TextBox1.Text)
            SaveSetting("rembok", "license", "license22", TextBox2.Text)
            MsgBox("22個目のライセンスを登録しました。" & vbCrLf & vbCrLf & "正規版に切り替わりました。" & vbCrLf & "ご購入ありがとうございました。", MsgBoxStyle.Information, "メッセージ")
            hyoukamode = False
            hyoukaflg = False
            Form1.Text = "モバオク自動再出品ツール rembok [正規版]"
            Call Me.Close()
            Exit Sub
        Else
            If reg_nickname22 = TextBox1.Text Then
                MsgBox("既に同じニックネームでライセンス登録済みです。", MsgBoxStyle.Critical, "メッセージ")
                Exit Sub
            End If
        End If
        If reg_nickname23 = "" Then
            SaveSetting("rembok", "license", "nickname23", TextBox1.Text)
            SaveSetting("rembok", "license", "license23", TextBox2.Text)
            MsgBox("23個目のライセンスを登録しました。" & vbCrLf & vbCrLf & "正規版に切り替わりました。" & vbCrLf & "ご購入ありがとうございました。", MsgBoxStyle.Information, "メッセージ")
            hyoukamode = False
            hyoukaflg = False
            Form1.Text = "モバオク自動再出品ツール rembok [正規版]"
            Call Me.Close()
            Exit Sub
        Else
            If reg_nickname23 = TextBox1.Text Then
                MsgBox("既に同じニックネームでライセンス登録済みです。", MsgBoxStyle.Critical, "メッセージ")
                Exit Sub
            End If
        End If
        If reg_nickname24 = "" Then
            SaveSetting("rembok", "license", "nickname24", TextBox1.Text)
            SaveSetting("rembok", "license", "license24", TextBox2.Text)
            MsgBox("24個目のライセンスを登録しました。" & vbCrLf & vbCrLf & "正規版に切り替わりました。" & vbCrLf & "ご購入ありがとうございました。", MsgBoxStyle.Information, "メッセージ")
            hyoukamode = False
            hyoukaflg = False
            Form1.Text = "モバオク自動再出品ツール rembok [正規版]"
            Call Me.Close()
            Exit Sub
        Else
            If reg_nickname24 = TextBox1.Text Then
                MsgBox("既に同じニックネームでライセンス登録済みです。", MsgBoxStyle.Critical, "メッセージ")
                Exit Sub
            End If
        End If
        If reg_nickname25 = "" Then
            SaveSetting("rembok", "license", "nickname25", TextBox1.Text)
            SaveSetting("rembok", "license", "license25", TextBox2.Text)
            MsgBox("25個目のライセンスを登録しました。" & vbCrLf & vbCrLf & "正規版に切り替わりました。" & vbCrLf & "ご購入ありがとうございました。", MsgBoxStyle.Information, "メッセージ")
            hyoukamode = False
            hyoukaflg = False
            Form1.Text = "モバオク自動再出品ツール rembok [正規版]"
            Call Me.Close()
            Exit Sub
        Else
            If reg_nickname25 = TextBox1.Text Then
                MsgBox("既に同じニックネームでライセンス登録済みです。", MsgBoxStyle.Critical, "メッセージ")
                Exit Sub
            End If
        End If
        If reg_nickname26 = "" Then
            SaveSetting("rembok", "license", "nickname26", TextBox1.Text)
            SaveSetting("rembok", "license", "license26", TextBox2.Text)
            MsgBox("26個目のライセンスを登録しました。" & vbCrLf & vbCrLf & "正規版に切り替わりました。" & vbCrLf & "ご購入ありがとうございました。", MsgBoxStyle.Information, "メッセージ")
            hyoukamode = False
            hyoukaflg = False
            Form1.Text = "モバオク自動再出品ツール rembok [正規版]"
            Call Me.Close()
            Exit Sub
        Else
            If reg_nickname26 = TextBox1.Text Then
                MsgBox("既に同じニックネームでライセンス登録済みです。", MsgBoxStyle.Critical, "メッセージ")
                Exit Sub
            End If
        End If
        If reg_nickname27 = "" Then
            SaveSetting("rembok", "license", "nickname27", TextBox1.Text)
            SaveSetting("rembok", "license", "license27", TextBox2.Text)
            MsgBox("27個目のライセンスを登録しました。" & vbCrLf & vbCrLf & "正規版に切り替わりました。" & vbCrLf & "ご購入ありがとうございました。", MsgBoxStyle.Information, "メッセージ")
            hyoukamode = False
            hyoukaflg = False
            Form1.Text = "モバオク自動再出品ツール rembok [正規版]"
            Call Me.Close()
            Exit Sub
        Else
            If reg_nickname27 = TextBox1.Text Then
                MsgBox("既に同じニックネームでライセンス登録済みです。", MsgBoxStyle.Critical, "メッセージ")
                Exit Sub
            End If
        End If
        If reg_nickname28 = "" Then
            SaveSetting("rembok", "license", "nickname28", TextBox1.Text)
            SaveSetting("rembok", "license", "license28", TextBox2.Text)
            MsgBox("28個目のライセンスを登録しました。" & vbCrLf & vbCrLf & "正規版に切り替わりました。" & vbCrLf & "ご購入ありがとうございました。", MsgBoxStyle.Information, "メッセージ")
            hyoukamode = False
            hyoukaflg = False
            Form1.Text = "モバオク自動再出品ツール rembok [正規版]"
            Call Me.Close()
            Exit Sub
        Else
            If reg_nickname28 = TextBox1.Text Then
                MsgBox("既に同じニックネームでライセンス登録済みです。", MsgBoxStyle.Critical, "メッセージ")
                Exit Sub
            End If
        End If
        If reg_nickname29 = "" Then
            SaveSetting("rembok", "license", "nickname29", TextBox1.Text)
            SaveSetting("rembok", "license", "license29", TextBox2.Text)
            MsgBox("29個目のライセンスを登録しました。" & vbCrLf & vbCrLf & "正規版に切り替わりました。" & vbCrLf & "ご購入ありがとうございました。", MsgBoxStyle.Information, "メッセージ")
            hyoukamode = False
            hyoukaflg = False
            Form1.Text = "モバオク自動再出品ツール rembok [正規版]"
            Call Me.Close()
            Exit Sub
        Else
            If reg_nickname29 = TextBox1.Text Then
                MsgBox("既に同じニックネームでライセンス登録済みです。", MsgBoxStyle.Critical, "メッセージ")
                Exit Sub
            End If
        End If
        ' Slot 30 is the last slot checked. When it is free, it takes the registration as the
        ' others do.
        If reg_nickname30 = "" Then
            SaveSetting("rembok", "license", "nickname30", TextBox1.Text)
            SaveSetting("rembok", "license", "license30", TextBox2.Text)
            MsgBox("30個目のライセンスを登録しました。" & vbCrLf & vbCrLf & "正規版に切り替わりました。" & vbCrLf & "ご購入ありがとうございました。", MsgBoxStyle.Information, "メッセージ")
            hyoukamode = False
            hyoukaflg = False
            Form1.Text = "モバオク自動再出品ツール rembok [正規版]"
            Call Me.Close()
            Exit Sub
        Else
            ' A duplicate in the last slot still reports "already registered" instead of "limit
            ' reached".
            If reg_nickname30 = TextBox1.Text Then
                MsgBox("既に同じニックネームでライセンス登録済みです。", MsgBoxStyle.Critical, "メッセージ")
                Exit Sub
            End If
        End If
        ' Reached only when all 30 nickname slots are filled with nicknames other than the one
        ' typed. Nothing is written, and the user is told to clear licenses before adding more.
        MsgBox("最大ライセンス登録数に達しています。" & vbCrLf & "追加登録する場合は、ライセンスをクリアしてください。", MsgBoxStyle.Critical, "メッセージ")
        Exit Sub
' Error target for the On Error above. It shows the same text as a failed license check, so the
' user cannot tell a runtime error from a wrong number.
x:
        MsgBox("ニックネームもしくはライセンス番号が間違っています。", MsgBoxStyle.Critical, "メッセージ")
        Exit Sub
    End Sub

    ''' <summary>
    ''' Prepares the dialog from shared state. It refreshes the registered-license variables, shows
    ''' the current edition, lists the registered nicknames, and enables clearing only when
    ''' something is registered.
    ''' </summary>
    Private Sub License_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Reuses the main window's icon so the dialog matches Form1.
        Me.Icon = Form1.Icon
        ' Called before any License_to_nicknameN or hyoukamode value is read below, so the display
        ' reflects what get_license_registry loads.
        Call get_license_registry()
        ' The group box title shows evaluation or full version based on the shared hyoukamode
        ' flag.
        If hyoukamode = True Then
            GroupBox1.Text = "登録済ライセンス[評価版]"
        Else
            GroupBox1.Text = "登録済ライセンス[正規版]"
        End If

        ' Joins all 30 License_to_nicknameN values, one per line, in slot order. Empty slots still
        ' produce a line break, so the text is never empty even when nothing is registered.
        TextBox3.Text = License_to_nickname1 & vbCrLf & License_to_nickname2 & vbCrLf & License_to_nickname3 & vbCrLf & License_to_nickname4 & vbCrLf & License_to_nickname5 & vbCrLf & License_to_nickname6 & vbCrLf & License_to_nickname7 & vbCrLf & License_to_nickname8 & vbCrLf & License_to_nickname9 & vbCrLf & License_to_nickname10 & vbCrLf & License_to_nickname11 & vbCrLf & License_to_nickname12 & vbCrLf & License_to_nickname13 & vbCrLf & License_to_nickname14 & vbCrLf & License_to_nickname15 & vbCrLf & License_to_nickname16 & vbCrLf & License_to_nickname17 & vbCrLf & License_to_nickname18 & vbCrLf & License_to_nickname19 & vbCrLf & License_to_nickname20 & vbCrLf & License_to_nickname21 & vbCrLf & License_to_nickname22 & vbCrLf & License_to_nickname23 & vbCrLf & License_to_nickname24 & vbCrLf & License_to_nickname25 & vbCrLf & License_to_nickname26 & vbCrLf & License_to_nickname27 & vbCrLf & License_to_nickname28 & vbCrLf & License_to_nickname29 & vbCrLf & License_to_nickname30

        Dim rm_crlf As String
        ' Removing the line breaks tells whether any slot actually holds a value. Example: only
        ' slot 1 = "A" gives "A" plus 29 line breaks, which becomes "A" after stripping, so the
        ' clear button is enabled. All 30 empty gives "", so the clear button is disabled.
        rm_crlf = TextBox3.Text.Replace(vbCrLf, "")
        ' With nothing registered, clearing would have nothing to delete, so the button is turned
        ' off.
        If rm_crlf = "" Then
            Button3.Enabled = False
        Else
            Button3.Enabled = True
        End If
        ' Pre-fills the nickname box so the equality check in Button1_Click passes unless the user
        ' changes it.
        TextBox1.Text = my_nickname
    End Sub

    ''' <summary>
    ''' Deletes every registered license after confirmation and puts the program back into
    ''' evaluation mode. It also resets the shared variables so the rest of the program sees the
    ''' cleared state without re-reading the settings store.
    ''' </summary>
    Private Sub Button3_Click_1(sender As Object, e As EventArgs) Handles Button3.Click
        ' DeleteSetting raises an error when the section does not exist. That error, and any
        ' other, goes to x, which reports that license information may not exist.
        On Error GoTo x
        ' The OK/Cancel prompt warns that clearing reverts the program to the evaluation version.
        ' Any answer other than OK leaves everything unchanged.
        Dim res As MsgBoxResult = MsgBox("本当に全ての登録済ライセンスをクリアしてもいいですか？" & vbCrLf & "クリアすると正規版から評価版に戻ります。", MsgBoxStyle.OkCancel Or MsgBoxStyle.Exclamation, "メッセージ")
        If res = MsgBoxResult.Ok Then
            ' Removes the whole "license" section at once, including all nicknameN and licenseN
            ' keys from every slot. This step runs first, so if it fails, none of the variables
            ' below are reset.
            DeleteSetting("rembok", "license")
            ' Resets all 30 nickname variables. auth_reg treats an empty reg_nicknameN as a free
            ' slot, so registration starts again from slot 1.
            reg_nickname1 = ""
            reg_nickname2 = ""
            reg_nickname3 = ""
            reg_nickname4 = ""
            reg_nickname5 = ""
            reg_nickname6 = ""
            reg_nickname7 = ""
            reg_nickname8 = ""
            reg_nickname9 = ""
            reg_nickname10 = ""
            reg_nickname11 = ""
            reg_nickname12 = ""
            reg_nickname13 = ""
            reg_nickname14 = ""
            reg_nickname15 = ""
            reg_nickname16 = ""
            reg_nickname17 = ""
            reg_nickname18 = ""
            reg_nickname19 = ""
            reg_nickname20 = ""
            reg_nickname21 = ""
            reg_nickname22 = ""
            reg_nickname23 = ""
            reg_nickname24 = ""
            reg_nickname25 = ""
            reg_nickname26 = ""
            reg_nickname27 = ""
            reg_nickname28 = ""
            reg_nickname29 = ""
            reg_nickname30 = ""

            ' Resets the license numbers paired with each slot so no stale number remains in
            ' memory.
            reg_license1 = ""
            reg_license2 = ""
            reg_license3 = ""
            reg_license4 = ""
            reg_license5 = ""
            reg_license6 = ""
            reg_license7 = ""
            reg_license8 = ""
            reg_license9 = ""
            reg_license10 = ""
            reg_license11 = ""
            reg_license12 = ""
            reg_license13 = ""
            reg_license14 = ""
            reg_license15 = ""
            reg_license16 = ""
            reg_license17 = ""
            reg_license18 = ""
            reg_license19 = ""
            reg_license20 = ""
            reg_license21 = ""
            reg_license22 = ""
            reg_license23 = ""
            reg_license24 = ""
            reg_license25 = ""
            reg_license26 = ""
            reg_license27 = ""
            reg_license28 = ""
            reg_license29 = ""
            reg_license30 = ""

            ' Resets the display variables that License_Load joins into TextBox3. After this, they
            ' match the deleted settings section.
            License_to_nickname1 = ""
            License_to_nickname2 = ""
            License_to_nickname3 = ""
            License_to_nickname4 = ""
            License_to_nickname5 = ""
            License_to_nickname6 = ""
            License_to_nickname7 = ""
            License_to_nickname8 = ""
            License_to_nickname9 = ""
            License_to_nickname10 = ""
            License_to_nickname11 = ""
            License_to_nickname12 = ""
            License_to_nickname13 = ""
            License_to_nickname14 = ""
            License_to_nickname15 = ""
            License_to_nickname16 = ""
            License_to_nickname17 = ""
            License_to_nickname18 = ""
            License_to_nickname19 = ""
            License_to_nickname20 = ""
            License_to_nickname21 = ""
            License_to_nickname22 = ""
            License_to_nickname23 = ""
            License_to_nickname24 = ""
            License_to_nickname25 = ""
            License_to_nickname26 = ""
            License_to_nickname27 = ""
            License_to_nickname28 = ""
            License_to_nickname29 = ""
            License_to_nickname30 = ""
            ' Switches back to evaluation mode. Only hyoukamode is set here.
            hyoukamode = True
            ' Restores the evaluation-version title on the main window so the change shows right
            ' away.
            Form1.Text = "モバオク自動再出品ツール rembok [評価版]"
            ' Closes the dialog. Reopening it runs License_Load again, which then shows an empty
            ' list and a disabled clear button.
            Call Me.Close()
        End If
        ' Skips the error message for both the OK and Cancel paths.
        Exit Sub
' Error target for a failed clear. By the time this shows, the variables above may not have been
' reset.
x:
        MsgBox("ライセンスクリアできませんでした。ライセンス情報が存在しない可能性があります。", MsgBoxStyle.Critical, "メッセージ")
    End Sub
End Class
