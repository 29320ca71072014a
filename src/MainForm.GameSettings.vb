' Loads the scenario file GameSetting.dat from TempFolderPath into the shared GameSetting object
' and the form's picture boxes. The file is plain text in sections: a tag line such as <easy>
' opens a section, the matching closing tag ends it, and each line between holds key;value.
' ReadGameFormComnSetting and ReadGameFormComnImg both read only the <easy> section, one for
' display settings and one for images, while ReadGameFormSetting reads the section chosen by
' ChoiceCharNo for life values, event flags, messages, voices and music. Each method opens its own
' reader, and keys a method does not handle are skipped, so one section can hold keys for more
' than one reader.
Imports System.IO
Imports System.Text

Partial Public Class MainForm
    Inherits Form

    'シナリオファイル「GameSetting.dat」の一般設定項目読み込み
    Private Sub ReadGameFormComnSetting()

        Dim sR As StreamReader
        Dim data As String
        Dim value As String
        ' Stays False until the start tag line is seen, so key lines before it, including those of
        ' other sections, are ignored.
        Dim readFlag As Boolean = False

        ' The file is decoded with Encoding.Default, so its Japanese text reads correctly only if
        ' it was saved in the encoding that property gives on the running machine.
        sR = New StreamReader(TempFolderPath & "\" & "GameSetting.dat", Encoding.Default)
        ' The reader is closed even when a value fails to convert, so the file is not left locked.
        Try
            Do While sR.EndOfStream = False

                data = sR.ReadLine()

                If readFlag = False Then
                    ' Only an exact whole-line match starts reading; a tag with spaces around it
                    ' is not recognised.
                    If data = "<easy>" Then
                        readFlag = True
                    End If
                Else
                    ' Blank lines inside the section are skipped before the end-tag check, so they
                    ' never end the section.
                    If data <> "" Then
                        Dim pos As Integer
                        ' The split is at the first semicolon only, so a value may itself contain
                        ' semicolons: "choice_se;se;01.wav" gives key "choice_se" and value
                        ' "se;01.wav". Nothing is trimmed, so a space beside the semicolon stays
                        ' in the key or the value.
                        pos = data.IndexOf(";")
                        If pos > -1 Then
                            value = data.Substring(pos + 1)
                            data = data.Remove(pos)
                            ' Keys not listed here are ignored without error. If a key appears
                            ' twice, the later line overwrites the earlier value.
                            Select Case data
                                Case "com_face" '顔画像フラグ
                                    ' CBool takes "True" or "False" in any case, or numeric text
                                    ' where any nonzero number gives True. Other text throws
                                    ' InvalidCastException, and no key after it is read.
                                    GameSetting.FaceFlag = CBool(value)
                                Case "event_bgm" 'イベントBGMフラグ
                                    GameSetting.EventBGMFlag = CBool(value)
                                Case "hidecontrol" '通常時のコントロールパネル表示フラグ
                                    GameSetting.HideControlFlag = CBool(value)
                                Case "event_img_copy" 'イベント画像のコピーフラグ
                                    GameSetting.EventImgCopy = CBool(value)
                                Case "msgwnd_bgcolor_a" 'メッセージウインドウ背景色アルファ値
                                    ' CByte accepts 0 to 255. A value such as "256" or "-1" throws
                                    ' OverflowException, and the loop stops there.
                                    GameSetting.MW_BgColor_A = CByte(value)
                                Case "msgwnd_bgcolor_r" 'メッセージウインドウ背景色赤色値
                                    GameSetting.MW_BgColor_R = CByte(value)
                                Case "msgwnd_bgcolor_g" 'メッセージウインドウ背景色緑色値
                                    GameSetting.MW_BgColor_G = CByte(value)
                                Case "msgwnd_bgcolor_b" 'メッセージウインドウ背景色青色値
                                    GameSetting.MW_BgColor_B = CByte(value)
                                Case "msgwnd_fcolor_a" 'メッセージウインドウ文字色アルファ値
                                    GameSetting.MW_FontColor_A = CByte(value)
                                Case "msgwnd_fcolor_r" 'メッセージウインドウ文字色赤色値
                                    GameSetting.MW_FontColor_R = CByte(value)
                                Case "msgwnd_fcolor_g" 'メッセージウインドウ文字色緑色値
                                    GameSetting.MW_FontColor_G = CByte(value)
                                Case "msgwnd_fcolor_b" 'メッセージウインドウ文字色青色値
                                    GameSetting.MW_FontColor_B = CByte(value)
                                Case "msgwnd_rectcolor_a" 'メッセージウインドウの外側の色のアルファ値
                                    GameSetting.MW_RectColor_A = CByte(value)
                                Case "msgwnd_rectcolor_r" 'メッセージウインドウの外側の色の赤色値
                                    GameSetting.MW_RectColor_R = CByte(value)
                                Case "msgwnd_rectcolor_g" 'メッセージウインドウの外側の色の緑色値
                                    GameSetting.MW_RectColor_G = CByte(value)
                                Case "msgwnd_rectcolor_b" 'メッセージウインドウの外側の色の青色値
                                    GameSetting.MW_RectColor_B = CByte(value)
                                Case "msgwnd_shadow_color_a" 'メッセージウインドウ文字影色アルファ値
                                    GameSetting.MW_ShadowColor_A = CByte(value)
                                Case "msgwnd_shadow_color_r" 'メッセージウインドウ文字影色赤色値
                                    GameSetting.MW_ShadowColor_R = CByte(value)
                                Case "msgwnd_shadow_color_g" 'メッセージウインドウ文字影色緑色値
                                    GameSetting.MW_ShadowColor_G = CByte(value)
                                Case "msgwnd_shadow_color_b" 'メッセージウインドウ文字影色青色値
                                    GameSetting.MW_ShadowColor_B = CByte(value)
                                Case "font_style" 'フォントスタイル
                                    ' The integer is a FontStyle flag combination (Bold 1, Italic
                                    ' 2, Underline 4, Strikeout 8), so "5" gives Bold plus
                                    ' Underline and "0" gives Regular. The cast does not check
                                    ' that the number is a valid combination.
                                    GameSetting.MW_FontStyle = CType(CInt(value), FontStyle)
                                Case "msgwnd_shadow_opt" 'メッセージウインドウの文字の影付きオプション
                                    GameSetting.MW_ShadowOpt = CBool(value)
                                Case "life_opt" 'ライフゲージオプション
                                    ' CShort accepts -32768 to 32767. Text outside that range
                                    ' throws.
                                    GameSetting.LifeOpt = CShort(value)
                                Case "life_img_size" 'ライフ画像のサイズ
                                    GameSetting.LifeImgSize = CShort(value)
                                Case "life_fontstyle" 'フォントスタイル
                                    GameSetting.LifeFontStyle = CType(CInt(value), FontStyle)
                                Case "choice_se" '選択肢カーソル時のSE
                                    ' Sound and music names are stored as raw text. Nothing here
                                    ' checks that the named file exists.
                                    GameSetting.ChoiceSE = value
                                Case "click_se" 'クリック時のSE
                                    GameSetting.ClickSE = value
                                Case "gameover_bgm" 'ゲームオーバー時のBGM
                                    GameSetting.GameOverBGM = value
                                Case "stand_pic_width" '戦闘立ち絵の幅
                                    GameSetting.StandPic_Width = CInt(value)
                                Case "stand_pic_height" '戦闘立ち絵の高さ
                                    GameSetting.StandPic_Height = CInt(value)
                            End Select
                        ElseIf data = "</easy>" Then
                            ' Reading stops at the first closing tag. Without one, the loop runs
                            ' to the end of the file and applies any matching keys it finds in
                            ' later sections.
                            Exit Do
                        End If
                    End If
                End If
            Loop
        Finally
            sR.Close()
        End Try

    End Sub


    'シナリオファイル「GameSetting.dat」の一般設定項目読み込み
    Private Sub ReadGameFormComnImg()

        Dim sR As StreamReader
        Dim data As String
        Dim value As String
        Dim readFlag As Boolean = False

        ' This reads the same <easy> section as ReadGameFormComnSetting, so the frame and choice
        ' images come from that section whatever ChoiceCharNo is set to.
        sR = New StreamReader(TempFolderPath & "\" & "GameSetting.dat", Encoding.Default)
        ' The scan follows the same rules as above: start at <easy>, split each non-blank line at
        ' its first semicolon, and stop at </easy>.
        Do While sR.EndOfStream = False

            data = sR.ReadLine()

            If readFlag = False Then
                If data = "<easy>" Then
                    readFlag = True
                End If
            Else
                If data <> "" Then
                    Dim pos As Integer
                    pos = data.IndexOf(";")
                    If pos > -1 Then
                        value = data.Substring(pos + 1)
                        data = data.Remove(pos)
                        Select Case data
                            Case "msg_frame_img" '会話ウインドウ枠の画像ファイル名
                                ' The value is passed unchanged to PictureDraw.LoadPicture as the
                                ' image to load into FramePic.
                                PictureDraw.LoadPicture(FramePic, value)
                            Case "choice_img1" '選択用画像（１）
                                ' choice_imgN loads into ChoicePic(N-1). The grey copy for
                                ' NoChoicePic(0) is built from ChoicePic(0).Image right after
                                ' loading, so it follows the image just loaded for the same index.
                                PictureDraw.LoadPicture(ChoicePic(0), value)
                                'モノクロ画像の処理
                                NoChoicePic(0).Image = PictureDraw.MonotoneEffect(ChoicePic(0).Image, 0)
                            Case "choice_img2" '選択用画像（２）
                                ' The same pairing for the second choice: NoChoicePic(1) is
                                ' derived from the image just loaded into ChoicePic(1).
                                PictureDraw.LoadPicture(ChoicePic(1), value)
                                'モノクロ画像の処理
                                NoChoicePic(1).Image = PictureDraw.MonotoneEffect(ChoicePic(1).Image, 0)
                            Case "choice_img3" '選択用画像（３）
                                ' The same pairing for the third choice: NoChoicePic(2) is derived
                                ' from the image just loaded into ChoicePic(2).
                                PictureDraw.LoadPicture(ChoicePic(2), value)
                                'モノクロ画像の処理
                                NoChoicePic(2).Image = PictureDraw.MonotoneEffect(ChoicePic(2).Image, 0)
                        End Select
                    ElseIf data = "</easy>" Then
                        Exit Do
                    End If
                End If
            End If
        Loop

        ' The reader is closed only after the loop ends, either at </easy> or at the end of the
        ' file.
        sR.Close()

    End Sub


    'シナリオファイル「GameSetting.dat」の読み込み
    Private Sub ReadGameFormSetting()

        Dim sR As StreamReader
        Dim data As String
        Dim value As String
        Dim pos As Integer
        Dim readFlag As Boolean = False
        ' Both tags start empty and are filled by the ChoiceCharNo switch below.
        Dim chkStr As String = ""
        Dim endStr As String = ""
        Dim tempMsg(0) As String '補助用配列変数
        Dim msgcnt As Integer

        sR = New StreamReader(TempFolderPath & "\" & "GameSetting.dat", Encoding.Default)

        ' ChoiceCharNo picks the section: 0 for <easy>, 1 for <normal>, 2 for <hard>. For any
        ' other value both tags stay empty. Reading then starts at the first blank line and,
        ' because blank lines are skipped before the end check, continues to the end of the file.
        Select Case ChoiceCharNo
            Case 0
                chkStr = "<easy>"
                endStr = "</easy>"
            Case 1
                chkStr = "<normal>"
                endStr = "</normal>"
            Case 2
                chkStr = "<hard>"
                endStr = "</hard>"
        End Select

        ' Each of the three readers opens and scans the file on its own, so their calling order
        ' only matters for what they share.
        ' The reader is closed even when a value fails to convert, so the file is not left locked.
        Try
            ' The scan follows the same rules as the <easy> readers, but uses the chosen section's
            ' tags.
            Do While sR.EndOfStream = False
                data = sR.ReadLine()
                If readFlag = False Then
                    If data = chkStr Then
                        readFlag = True
                    End If
                Else
                    If data <> "" Then
                        pos = data.IndexOf(";")
                        If pos > -1 Then
                            value = data.Substring(pos + 1)
                            data = data.Remove(pos)
                            Select Case data
                                Case "janken_mode" '文字じゃんけんモード
                                    GameSetting.JankenMode = CShort(value)
                                Case "p_life" '主人公ライフ値
                                    GameSetting.P_LifeValue = CShort(value)
                                    'ライフデータの初期化
                                    P_LifeCount = GameSetting.P_LifeValue
                                    P_LifeIndex = 0
                                Case "c_life" '相手ライフ値
                                    GameSetting.C_LifeValue = CShort(value)
                                    'ライフデータの初期化
                                    C_LifeCount = GameSetting.C_LifeValue
                                    C_LifeIndex = 0
                                Case "opening" 'オープニングフラグ
                                    GameSetting.OpeningFlag = CBool(value)
                                Case "event1" 'イベントフラグ１
                                    GameSetting.EventFlag1 = CShort(value)
                                Case "event2" 'イベントフラグ２
                                    GameSetting.EventFlag2 = CShort(value)
                                Case "event3" 'イベントフラグ３
                                    GameSetting.EventFlag3 = CShort(value)
                                Case "event4" 'イベントフラグ４
                                    GameSetting.EventFlag4 = CShort(value)
                                Case "event5" 'イベントフラグ５
                                    GameSetting.EventFlag5 = CShort(value)
                                Case "event6" 'イベントフラグ６
                                    GameSetting.EventFlag6 = CShort(value)
                                Case "event7" 'イベントフラグ７
                                    GameSetting.EventFlag7 = CShort(value)
                                Case "event8" 'イベントフラグ８
                                    GameSetting.EventFlag8 = CShort(value)
                                Case "event9" 'イベントフラグ９
                                    GameSetting.EventFlag9 = CShort(value)
                                Case "event10" 'イベントフラグ１０
                                    GameSetting.EventFlag10 = CShort(value)
                                Case "more" 'モアフラグ
                                    GameSetting.MoreFlag = CBool(value)
                                Case "subending" 'サブエンディングフラグ
                                    GameSetting.SubEndingFlag = CBool(value)
                                Case "waittime" '秒数ウェイト時間（秒）
                                    ' CInt rounds fractional text and throws on text that is not
                                    ' numeric.
                                    GameSetting.WaitTime = CInt(value)
                                Case "starting_msg" 'スタートメッセージ
                                    GameSetting.StartingMsg = value
                                Case "janken_msg1" 'スタート時じゃんけん開始メッセージ
                                    ' msgcnt is used as the upper bound of the new arrays, so a
                                    ' return of 2 gives three slots, 0 to 2. JankenVoice1 is
                                    ' resized to match, with every entry Nothing, so each message
                                    ' has a voice slot even when no janken_voice1 key follows.
                                    ' ReDim without Preserve discards contents, so janken_voice1
                                    ' must come after janken_msg1 in the section, or its list is
                                    ' wiped.
                                    msgcnt = MsgPreservation(value, tempMsg)
                                    ReDim GameSetting.JankenMsg1(msgcnt)
                                    ReDim GameSetting.JankenVoice1(msgcnt)
                                    ' tempMsg is reused for every multi-line key, so Clone gives this
                                    ' setting its own array instead of sharing one with later keys.
                                    GameSetting.JankenMsg1 = CType(tempMsg.Clone(), String())
                                ' Single-line messages are kept as raw text. Only keys routed
                                ' through MsgPreservation become arrays.
                                Case "janken_msg2" '引き分け時じゃんけん開始メッセージ
                                    GameSetting.JankenMsg2 = value
                                Case "janken_msg3" '買ったor負けたあとのじゃんけん開始メッセージ
                                    GameSetting.JankenMsg3 = value
                                Case "turns_msg1" '先攻or後攻のメッセージ
                                    GameSetting.TurnsMsg1 = value
                                Case "turns_msg2" '相手の先攻or後攻のメッセージ
                                    GameSetting.TurnsMsg2 = value
                                Case "later_msg1" '後攻，一言目
                                    GameSetting.LaterMsg1 = value
                                Case "later_msg2" '後攻，二言目
                                    GameSetting.LaterMsg2 = value
                                Case "later_msg3" '後攻，三言目
                                    GameSetting.LaterMsg3 = value
                                Case "later_msg4" '後攻，四言目
                                    GameSetting.LaterMsg4 = value
                                Case "timeover_msg" 'しゃべり終わりのメッセージ
                                    GameSetting.TimeOverMsg = value
                                Case "pw_msg" '勝った時のメッセージ
                                    GameSetting.PW_Msg = value
                                Case "pw_next_msg" '続行選択時に相手が勝っていたときのメッセージ
                                    msgcnt = MsgPreservation(value, tempMsg)
                                    ' This follows the same pattern as janken_msg1: PW_NextVoice
                                    ' is reset to the message bound, so pw_next_voice must appear
                                    ' after pw_next_msg.
                                    ReDim GameSetting.PW_NextMsg(msgcnt)
                                    ReDim GameSetting.PW_NextVoice(msgcnt)
                                    GameSetting.PW_NextMsg = CType(tempMsg.Clone(), String())
                                Case "cw_msg" '負けた時のメッセージ
                                    GameSetting.CW_Msg = value
                                Case "cw_next_msg" '続行選択時に相手が負けていたときのメッセージ
                                    msgcnt = MsgPreservation(value, tempMsg)
                                    ' CW_NextVoice is reset here as well, so cw_next_voice must
                                    ' appear after cw_next_msg.
                                    ReDim GameSetting.CW_NextMsg(msgcnt)
                                    ReDim GameSetting.CW_NextVoice(msgcnt)
                                    GameSetting.CW_NextMsg = CType(tempMsg.Clone(), String())
                                Case "draw_msg" 'あいこの時のメッセージ
                                    GameSetting.DrawMsg = value
                                Case "more_msg" 'もあに移行する時のメッセージ
                                    msgcnt = MsgPreservation(value, tempMsg)
                                    ' MoreVoice is reset here as well, so more_voice must appear
                                    ' after more_msg.
                                    ReDim GameSetting.MoreMsg(msgcnt)
                                    ReDim GameSetting.MoreVoice(msgcnt)
                                    GameSetting.MoreMsg = CType(tempMsg.Clone(), String())
                                Case "more_y_msg" 'もあに移行する時の相手のメッセージ
                                    GameSetting.MoreYesMsg = value
                                Case "more_n_msg" 'もあに移行しない時の相手のメッセージ
                                    GameSetting.MoreNoMsg = value
                                Case "starting_voice" 'スタートメッセージ
                                    GameSetting.StartingVoice = value
                                Case "janken_voice1" 'スタート時じゃんけん開始メッセージ
                                    msgcnt = MsgPreservation(value, tempMsg)
                                    ' The voice array takes its length from the voice list itself,
                                    ' not from the message list. A voice list shorter or longer
                                    ' than its messages is kept as given.
                                    ReDim GameSetting.JankenVoice1(msgcnt)
                                    GameSetting.JankenVoice1 = CType(tempMsg.Clone(), String())
                                Case "janken_voice2" '引き分け時じゃんけん開始メッセージ
                                    GameSetting.JankenVoice2 = value
                                Case "janken_voice3" '買ったor負けたあとのじゃんけん開始メッセージ
                                    GameSetting.JankenVoice3 = value
                                Case "turns_voice1" '先攻or後攻のメッセージ
                                    GameSetting.TurnsVoice1 = value
                                Case "turns_voice2" '相手の先攻or後攻のメッセージ
                                    GameSetting.TurnsVoice2 = value
                                Case "timeover_voice" 'しゃべり終わりのメッセージ
                                    GameSetting.TimeOverVoice = value
                                Case "pw_voice" '勝った時のメッセージ
                                    GameSetting.PW_Voice = value
                                Case "pw_next_voice" '続行選択時に相手が勝っていたときのメッセージ
                                    ' This replaces the empty slots set up by pw_next_msg with the
                                    ' voice list's own clone.
                                    msgcnt = MsgPreservation(value, tempMsg)
                                    ReDim GameSetting.PW_NextVoice(msgcnt)
                                    GameSetting.PW_NextVoice = CType(tempMsg.Clone(), String())
                                Case "cw_voice" '負けた時のメッセージ
                                    GameSetting.CW_Voice = value
                                Case "cw_next_voice" '続行選択時に相手が負けていたときのメッセージ
                                    ' This replaces the empty slots set up by cw_next_msg with the
                                    ' voice list's own clone.
                                    msgcnt = MsgPreservation(value, tempMsg)
                                    ReDim GameSetting.CW_NextVoice(msgcnt)
                                    GameSetting.CW_NextVoice = CType(tempMsg.Clone(), String())
                                Case "draw_voice" 'あいこの時のメッセージ
                                    GameSetting.DrawVoice = value
                                Case "more_voice" 'もあに移行する時のメッセージ
                                    ' This replaces the empty slots set up by more_msg with the
                                    ' voice list's own clone.
                                    msgcnt = MsgPreservation(value, tempMsg)
                                    ReDim GameSetting.MoreVoice(msgcnt)
                                    GameSetting.MoreVoice = CType(tempMsg.Clone(), String())
                                Case "more_y_voice" 'もありを選択した時のメッセージ
                                    GameSetting.MoreYesVoice = value
                                Case "more_n_voice" 'もあなしを選択した時のメッセージ
                                    GameSetting.MoreNoVoice = value
                                Case "main_bgm" 'じゃんけんメインのBGM
                                    GameSetting.MainBGM = value
                                Case "more_bgm" 'もあーるのBGM
                                    GameSetting.MoreBGM = value
                                Case "route_setting" 'ルート設定
                                    ' The route setting is stored as raw text, with no parsing at
                                    ' this point.
                                    GameSetting.RouteSetting = value
                            End Select
                        ElseIf data = endStr Then
                            ' Only the closing tag of the chosen section ends the scan. Other
                            ' sections' tags have no semicolon and are skipped, so if they lie
                            ' inside it, their keys are still applied.
                            Exit Do
                        End If
                    End If
                End If
            Loop
        Finally
            ' The reader is closed once the scan stops, whether it ended normally or on a
            ' conversion error.
            sR.Close()
        End Try

    End Sub

End Class
