' Reads the title-screen and level-select sections of GameSetting.dat in the temp folder into
' GameSetting fields and form controls. Each section is scanned twice by separate methods: one
' pass stores numbers, flags, text and window properties, and the other loads pictures into
' picture boxes. All four methods share one line format: an opening tag line, then key;value
' lines, up to the matching closing tag. Unknown keys are ignored. GameSetting.dat must already be
' in TempFolderPath before any of them is called, since each opens it directly and reads from the
' top.
Imports System.IO
Imports System.Text

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    '=======================================================================
    'タイトル画面のデータ欄を読み込む
    'GameSettingの対応部分を書き込む
    '-----------------------------------------------------------------------
    Private Sub ReadTittleFormSetting()
        ' Each reader method opens its own StreamReader on the same file and starts at its first
        ' line, so the four methods do not depend on each other's position in the file. Text is
        ' decoded with the system default encoding.
        Dim _ReadData As StreamReader = New StreamReader(TempFolderPath & "\GameSetting.dat", Encoding.Default)

        Dim _Command As String      '命令分離用
        Dim _Data As String         'データ分離用
        Dim _str As String          '入力データ
        Dim _index As Integer       '制御文字検索用路
        ' Stays False until the exact line <tittle> is read; every line before it, other sections
        ' included, is skipped. If the tag never appears, no setting is changed.
        Dim _flag As Boolean = False    '<tittle>タグが見つかっているか？
        Dim _count As Integer
        ' One-element buffer handed to MsgPreservation for the staff-roll text.
        Dim _tempMsg(0) As String

        'ファイルを任意の行までループで飛ばす
        While _ReadData.EndOfStream = False
            _str = _ReadData.ReadLine()

            If _flag = False Then
                ' The comparison is exact and case-sensitive, so a tag line with leading or
                ' trailing spaces is not recognised.
                If _str = "<tittle>" Then
                    _flag = True
                End If
            Else
                'タグが見つかっている時の処理
                If _str <> "" Then
                    '空行以外が読み込まれた
                    _index = _str.IndexOf(";")  '制御文字列を探す

                    ' Only the first semicolon splits the line, so "tittle_txt;A;B" gives key
                    ' tittle_txt and value "A;B". Lines without a semicolon are not settings; they
                    ' are only checked for the closing tag and are otherwise ignored.
                    If _index > -1 Then
                        'タグじゃない
                        _Data = _str.Substring(_index + 1)  '項目名部分を削除しデータ部分だけ取得
                        ' Remove(_index) keeps the text before the semicolon as the key; a line
                        ' that starts with ';' gives an empty key that matches no Case.
                        _Command = _str.Remove(_index)

                        'コマンドに応じた処理
                        Select Case _Command
                            ' Numeric keys convert the raw value with CInt, CShort or CByte.
                            ' Non-numeric text makes the conversion throw, and the exception
                            ' leaves this method, so later keys in the section are not read. CInt
                            ' rounds halves to even, so "2.5" becomes 2.
                            Case "version_info"
                                'バージョン情報
                                GameSetting.VersionInfo = CInt(_Data)
                            ' An empty value keeps the current window caption.
                            Case "tittle_txt"
                                'タイトルに書くテキスト
                                If _Data <> "" Then Me.Text = _Data
                            Case "icon_img"
                                'アイコンに使う画像

                                If _Data <> "Nothing" Then
                                    ' The literal text Nothing means no icon. Any exception from
                                    ' the three steps is swallowed; if it happens before the Icon
                                    ' assignment, the form keeps its previous icon.
                                    Try
                                        ' After this call, the code expects a file named by the
                                        ' value in TempFolderPath. It loads that file as the icon
                                        ' and then deletes it from the temp folder.
                                        Crypto.Decryption(DataFolderPath & "\Img", _Data, CryptoKey)
                                        Me.Icon = New Icon(TempFolderPath & "\" & _Data)
                                        My.Computer.FileSystem.DeleteFile(TempFolderPath & "\" & _Data)
                                    Catch ex As Exception
                                    End Try
                                End If

                            ' These coordinates and sizes are only stored in GameSetting; no
                            ' button is moved by this method.
                            Case "st_btn_left"
                                'スタートボタンの座標
                                GameSetting.StartBtn_Left = CInt(_Data)
                            Case "st_btn_top"
                                GameSetting.StartBtn_Top = CInt(_Data)
                            Case "ex_btn_left"
                                'エグジットボタンの座標
                                GameSetting.ExitBtn_Left = CInt(_Data)
                            Case "ex_btn_top"
                                GameSetting.ExitBtn_Top = CInt(_Data)
                            Case "et_btn_left"
                                'エクストラボタンの座標
                                GameSetting.ExtraBtn_Left = CInt(_Data)
                            Case "et_btn_top"
                                GameSetting.ExtraBtn_Top = CInt(_Data)
                            ' btn_width and btn_height also occur in the level_select section.
                            ' Because each reader looks only inside its own tags, here they set
                            ' the title buttons, and in ReadSelectFormSetting they set the level
                            ' buttons.
                            Case "btn_width"
                                'ボタンの横幅
                                GameSetting.Btn_Width = CInt(_Data)
                            Case "btn_height"
                                'ボタンの縦幅
                                GameSetting.Btn_Height = CInt(_Data)
                            ' CShort accepts -32768 to 32767; a larger number such as "40000"
                            ' throws an OverflowException.
                            Case "play_mode"
                                'プレイモード
                                GameSetting.PlayMode = CShort(_Data)
                            ' CBool accepts True or False text, and also numbers, where 0 gives
                            ' False and any other number gives True; "1" sets the flag.
                            Case "lv_select"
                                'レベル選択モード
                                GameSetting.SelectFormFlag = CBool(_Data)
                            Case "lv_count"
                                'レベルカウント
                                GameSetting.EntryCount = CShort(_Data)
                            Case "extra"
                                'エクストラモード
                                GameSetting.ExtraFlag = CBool(_Data)
                            Case "voice"
                                'ボイスモード
                                GameSetting.VoiceFlag = CBool(_Data)
                            Case "screen_mode"
                                'スクリーンモード
                                GameSetting.ScreenRatio = CShort(_Data)
                            Case "tittle_bgm"
                                'タイトル画面のBGM
                                GameSetting.TittleBGM = _Data
                            Case "tittle_se"
                                'タイトル画面のSE
                                GameSetting.TittleSE = _Data
                            Case "staffroll_mode"
                                'スタッフロールモード
                                GameSetting.StaffrollMode = CShort(_Data)
                            Case "staffroll_msg"
                                'スタッフロールメッセージ
                                _count = MsgPreservation(_Data, _tempMsg)
                                ReDim GameSetting.StaffrollMsg(_count)
                                ' The clone replaces the array that ReDim just made, so the field
                                ' ends with _tempMsg's length and contents, in a new array not
                                ' shared with the local buffer.
                                GameSetting.StaffrollMsg = CType(_tempMsg.Clone(), String())

                            Case "staffroll_bgm"
                                'スタッフロール中にかかるBGM
                                GameSetting.StaffRollBGM = _Data
                            Case "trial_mode"
                                'お試し期間中か？
                                GameSetting.TrialMode = CBool(_Data)
                            ' The resolution is only stored; the form size is not changed here.
                            Case "resol_width"
                                'スクリーン横幅
                                GameSetting.Resol_Width = CInt(_Data)
                            Case "resol_height"
                                'スクリーン縦幅
                                GameSetting.Resol_Height = CInt(_Data)
                        End Select
                    Else
                        '終了タグを拾ってループを出る
                        If _str = "</tittle>" Then Exit While
                    End If
                End If
            End If
        End While

        ' Reached either at </tittle> or at the end of the file when the closing tag is missing.
        _ReadData.Close()


    End Sub

    '=======================================================================
    'タイトル画面で使う画像を切り出し
    '-----------------------------------------------------------------------
    Private Sub ReadTittleFormImg()
        ' Makes a second pass over the same <tittle> section, handling only the image keys that
        ' the settings pass ignores. Each value is passed to PictureDraw.LoadPicture together with
        ' its target picture box; if a key appears twice, the later line loads last.
        Dim _ReadData As StreamReader = New StreamReader(TempFolderPath & "\GameSetting.dat", Encoding.Default)

        Dim _Command As String      '命令分離用
        Dim _Data As String         'データ分離用
        Dim _str As String          '入力データ
        Dim _index As Integer       '制御文字検索用路
        Dim _flag As Boolean = False    '<tittle>タグが見つかっているか？

        'ファイルを任意の行までループで飛ばす
        While _ReadData.EndOfStream = False
            _str = _ReadData.ReadLine()

            If _flag = False Then
                If _str = "<tittle>" Then
                    _flag = True
                End If
            Else
                'タグが見つかった時の処理
                If _str <> "" Then
                    '空行以外が読み込まれた
                    _index = _str.IndexOf(";")  '制御文字列を探す

                    ' Same split as the settings pass: the first semicolon separates key from
                    ' value, and lines without one only end the loop at </tittle>.
                    If _index > -1 Then
                        'タグじゃない
                        _Data = _str.Substring(_index + 1)  '項目名部分を削除しデータ部分だけ取得
                        _Command = _str.Remove(_index)

                        'コマンドに応じた処理
                        Select Case _Command
                            Case "tittle_img"
                                'タイトルフォームに描く画像
                                Call PictureDraw.LoadPicture(TittlePic, _Data)
                            ' PRFlag is only ever set to True here. A value of Nothing skips both
                            ' the flag and the load, leaving PRFlag as it already was.
                            Case "pr_img"
                                'PR画面に書く画像
                                If _Data <> "Nothing" Then
                                    GameSetting.PRFlag = True
                                    Call PictureDraw.LoadPicture(PRPic, _Data)
                                End If
                            Case "start_img"
                                Call PictureDraw.LoadPicture(StartPic, _Data)
                            ' Normal and rollover pictures for each button are separate controls,
                            ' each loaded from its own key.
                            Case "st_rollover_img"
                                'スタートボタンにマウスオーバー時画像
                                Call PictureDraw.LoadPicture(Ro_StartPic, _Data)
                            Case "exit_img"
                                'エグジットボタンに描く画像
                                Call PictureDraw.LoadPicture(ExitPic, _Data)
                            Case "ex_rollover_img"
                                Call PictureDraw.LoadPicture(Ro_ExitPic, _Data)
                            Case "extra_img"
                                Call PictureDraw.LoadPicture(ExtraPic, _Data)
                            Case "et_rollover_img"
                                Call PictureDraw.LoadPicture(Ro_ExtraPic, _Data)
                        End Select
                    Else
                        '終了タグを拾ってループを出る
                        If _str = "</tittle>" Then Exit While
                    End If
                End If
            End If
        End While

        ' Reached at </tittle> or at the end of the file.
        _ReadData.Close()


    End Sub

    '=======================================================================
    'レベル選択画面のデータ欄を読み込む
    'GameSettingの対応部分を書き込む
    '-----------------------------------------------------------------------
    Private Sub ReadSelectFormSetting()
        ' Scans the <level_select> section. Index 0, 1 and 2 in the array fields are the easy,
        ' normal and hard entries, matching the e_, n_ and h_ key prefixes and the easy, normal
        ' and hard message keys.
        Dim _ReadData As StreamReader = New StreamReader(TempFolderPath & "\GameSetting.dat", Encoding.Default)

        Dim _Command As String  '命令分離用
        Dim _Data As String         'データ分離用
        Dim _str As String          '入力データ
        Dim _index As Integer       '制御文字検索用路
        Dim _flag As Boolean = False    '<level_select>タグが見つかったか？
        ' Used as the loop counter for the z-order list.
        Dim _count As Integer

        'ファイルを任意の行までループで飛ばす
        While _ReadData.EndOfStream = False
            _str = _ReadData.ReadLine()

            If _flag = False Then
                If _str = "<level_select>" Then
                    _flag = True
                End If
            Else
                'タグが見つかった時の処理
                If _str <> "" Then
                    '空行以外が読み込まれた
                    _index = _str.IndexOf(";")  '制御文字列を探す

                    If _index > -1 Then
                        'タグじゃない
                        _Data = _str.Substring(_index + 1)  '項目名部分を削除しデータ部分だけ取得
                        _Command = _str.Remove(_index)

                        'コマンドに応じた処理
                        Select Case _Command
                            ' CByte accepts 0 to 255; "256" or "-1" throws an OverflowException.
                            ' Each colour channel is a separate key.
                            Case "bgcolor_a"
                                'レベル選択背景カラー
                                GameSetting.SelectBgColor_A = CByte(_Data)
                            Case "bgcolor_r"
                                'レベル選択背景カラー
                                GameSetting.SelectBgColor_R = CByte(_Data)
                            Case "bgcolor_g"
                                'レベル選択背景カラー
                                GameSetting.SelectBgColor_G = CByte(_Data)
                            Case "bgcolor_b"
                                'レベル選択背景カラー
                                GameSetting.SelectBgColor_B = CByte(_Data)
                            ' The fixed indexes 0 to 2 require SelectBtn_Top and SelectBtn_Left to
                            ' already hold at least three elements.
                            Case "e_btn_top"
                                'イージーボタン座標
                                GameSetting.SelectBtn_Top(0) = CInt(_Data)
                            Case "e_btn_left"
                                GameSetting.SelectBtn_Left(0) = CInt(_Data)
                            Case "n_btn_top"
                                'ノーマルボタン座標
                                GameSetting.SelectBtn_Top(1) = CInt(_Data)
                            Case "n_btn_left"
                                GameSetting.SelectBtn_Left(1) = CInt(_Data)
                            Case "h_btn_top"
                                'ハードボタン座標
                                GameSetting.SelectBtn_Top(2) = CInt(_Data)
                            Case "h_btn_left"
                                GameSetting.SelectBtn_Left(2) = CInt(_Data)
                            Case "btn_width"
                                'ボタンの横幅
                                GameSetting.SelectBtn_Width = CInt(_Data)
                            Case "btn_height"
                                'ボタンの縦幅
                                GameSetting.SelectBtn_Height = CInt(_Data)
                            ' Each info_pic value is also copied to the matching DecidPic field,
                            ' so the decision picture defaults to the info picture's place and
                            ' size.
                            Case "info_pic_top"
                                'インフォメーション座標
                                GameSetting.InfoPic_Top = CInt(_Data)
                                ' A decid_pic line later in the section overrides this copy, while
                                ' one placed before it is overwritten. For example,
                                ' info_pic_top;40 then decid_pic_top;60 gives DecidPic_Top 60, and
                                ' the reverse order gives 40.
                                GameSetting.DecidPic_Top = GameSetting.InfoPic_Top
                            Case "info_pic_left"
                                GameSetting.InfoPic_Left = CInt(_Data)
                                GameSetting.DecidPic_Left = GameSetting.InfoPic_Left
                            Case "info_pic_width"
                                GameSetting.InfoPic_Width = CInt(_Data)
                                GameSetting.DecidPic_Width = GameSetting.InfoPic_Width
                            Case "info_pic_height"
                                GameSetting.InfoPic_Height = CInt(_Data)
                                GameSetting.DecidPic_Height = GameSetting.InfoPic_Height
                            Case "decid_pic_top"
                                '難易度決定ピクチャー座標
                                GameSetting.DecidPic_Top = CInt(_Data)
                            Case "decid_pic_left"
                                GameSetting.DecidPic_Left = CInt(_Data)
                            Case "decid_pic_width"
                                GameSetting.DecidPic_Width = CInt(_Data)
                            Case "decid_pic_height"
                                GameSetting.DecidPic_Height = CInt(_Data)
                            Case "msgwnd_bgcolor_a"
                                'インフォメーションウィンドウの背景カラー
                                GameSetting.IW_BgColor_A = CByte(_Data)
                            Case "msgwnd_bgcolor_r"
                                GameSetting.IW_BgColor_R = CByte(_Data)
                            Case "msgwnd_bgcolor_g"
                                GameSetting.IW_BgColor_G = CByte(_Data)
                            Case "msgwnd_bgcolor_b"
                                GameSetting.IW_BgColor_B = CByte(_Data)
                            Case "msgwnd_fcolor_a"
                                'インフォメーションウィンドウの文字カラー
                                GameSetting.IW_FontColor_A = CByte(_Data)
                            Case "msgwnd_fcolor_r"
                                GameSetting.IW_FontColor_R = CByte(_Data)
                            Case "msgwnd_fcolor_g"
                                GameSetting.IW_FontColor_G = CByte(_Data)
                            Case "msgwnd_fcolor_b"
                                GameSetting.IW_FontColor_B = CByte(_Data)
                            Case "msgwnd_shadow_color_a"
                                'インフォメーションウィンドウの文字の影の色
                                GameSetting.IW_ShadowColor_A = CByte(_Data)
                            Case "msgwnd_shadow_color_r"
                                GameSetting.IW_ShadowColor_R = CByte(_Data)
                            Case "msgwnd_shadow_color_g"
                                GameSetting.IW_ShadowColor_G = CByte(_Data)
                            Case "msgwnd_shadow_color_b"
                                GameSetting.IW_ShadowColor_B = CByte(_Data)
                            Case "msgwnd_top"
                                'インフォメーションウィンドウ座標
                                GameSetting.InfoWnd_Top = CInt(_Data)
                            Case "msgwnd_left"
                                GameSetting.InfoWnd_Left = CInt(_Data)
                            Case "msgwnd_width"
                                'インフォメーションウィンドウの横幅
                                GameSetting.InfoWnd_Width = CInt(_Data)
                            Case "msgwnd_height"
                                'インフォメーションウィンドウの縦幅
                                GameSetting.InfoWnd_Height = CInt(_Data)
                            ' The number is cast to the FontStyle flags, so values combine: 0 is
                            ' Regular, 1 Bold, 2 Italic, 4 Underline and 8 Strikeout, and "3"
                            ' gives Bold with Italic.
                            Case "font_style"
                                'インフォメーションウィンドウの文字フォント
                                GameSetting.IW_FontStyle = CType(CInt(_Data), FontStyle)
                            Case "msgwnd_shadow_opt"
                                'インフォメーションウィンドウの文字に影を付けるか？
                                GameSetting.IW_ShadowOpt = CBool(_Data)
                            ' Messages and voice names are stored as raw text, with any semicolons
                            ' after the first one kept.
                            Case "easy_msg"
                                'インフォメーションウィンドウイージー選択時に表示する文字列
                                GameSetting.InfoMsg(0) = _Data
                            Case "normal_msg"
                                'インフォメーションウィンドウノーマル選択時に表示する文字列
                                GameSetting.InfoMsg(1) = _Data
                            Case "hard_msg"
                                'インフォメーションウィンドウハード選択時に表示する文字列
                                GameSetting.InfoMsg(2) = _Data
                            Case "easy_voice"
                                'インフォメーションウィンドウイージー選択時に再生するボイス
                                GameSetting.InfoVoice(0) = _Data
                            Case "normal_voice"
                                'インフォメーションウィンドウノーマル選択時に再生するボイス
                                GameSetting.InfoVoice(1) = _Data
                            Case "hard_voice"
                                'インフォメーションウィンドウハード選択時に再生するボイス
                                GameSetting.InfoVoice(2) = _Data
                            Case "info_pic_enabled"
                                'インフォメーションピクチャーを使うか？
                                GameSetting.InfoPic_Enabled = CBool(_Data)
                            Case "msgwnd_enabled"
                                'インフォメーションウィンドウを使うか？
                                GameSetting.InfoWnd_Enabled = CBool(_Data)
                            Case "lv_select_bgm"
                                GameSetting.SelectBGM = _Data
                            Case "lv_select_se"
                                GameSetting.SelectSE = _Data
                            ' Splits a comma list into three z-order values. For "2,0,1": turn 0
                            ' stores 2 and leaves "0,1", turn 1 stores 0 and leaves "1", and turn
                            ' 2 finds no comma and stores 1. For "2,0,1,3", turn 2 stores 1, and
                            ' the trailing 3 is never read.
                            Case "select_btn_zorder"
                                For _count = 0 To 2
                                    ' _index is reused here for commas; the outer loop sets it
                                    ' afresh for the next line, so line parsing is not disturbed.
                                    _index = _Data.IndexOf(",")
                                    If _index > -1 Then
                                        ' Remove keeps the number before the comma; Substring then
                                        ' drops that number and the comma for the next turn.
                                        GameSetting.TempSelectBtn_ZOrder(_count) = CInt(_Data.Remove(_index))
                                        _Data = _Data.Substring(_index + 1)
                                    Else
                                        ' With no comma left, the whole remainder is used. The
                                        ' same remainder is used on every later turn, so "2,0"
                                        ' gives 2, 0, 0.
                                        GameSetting.TempSelectBtn_ZOrder(_count) = CInt(_Data)
                                    End If
                                Next

                            Case "mono_effect"
                                '白黒エフェクトを施すか？
                                GameSetting.SelectBtn_MonoEffect = CBool(_Data)
                            Case "btn_visible"
                                GameSetting.SelectBtn_Visible = CBool(_Data)
                        End Select
                    Else
                        '終了タグを拾ってループを出る
                        If _str = "</level_select>" Then Exit While
                    End If
                End If
            End If
        End While

        ' Reached at </level_select> or at the end of the file.
        _ReadData.Close()

    End Sub

    '=======================================================================
    'レベル選択画面で使う画像を切り出し
    '-----------------------------------------------------------------------
    Private Sub ReadSelectFormImg()
        ' Second pass over <level_select> for images. Several keys copy a loaded image into a
        ' companion control as a default, so the order of lines in the section decides which
        ' picture each control ends with.
        Dim _ReadData As StreamReader = New StreamReader(TempFolderPath & "\GameSetting.dat", Encoding.Default)

        Dim _Command As String      '命令分離用
        Dim _Data As String         'データ分離用
        Dim _str As String          '入力データ
        Dim _index As Integer       '制御文字検索用路
        Dim _flag As Boolean = False    '<level_select>タグが見つかった後か？

        'ファイルを任意の行までループで飛ばす
        While _ReadData.EndOfStream = False
            _str = _ReadData.ReadLine()

            If _flag = False Then
                If _str = "<level_select>" Then
                    _flag = True
                End If
            Else
                '<level_select>タグが見つかった後の処理
                If _str <> "" Then
                    '空行以外が読み込まれた
                    _index = _str.IndexOf(";")  '制御文字列を探す

                    If _index > -1 Then
                        'タグじゃない
                        _Data = _str.Substring(_index + 1)  '項目名部分を削除しデータ部分だけ取得
                        _Command = _str.Remove(_index)

                        'コマンドに応じた処理
                        Select Case _Command
                            Case "bg_img"
                                'レベル選択背景画像
                                Call PictureDraw.LoadPicture(SelectBgPic, _Data)
                            Case "e_btn_img"
                                'イージーボタン画像
                                Call PictureDraw.LoadPicture(SelectPic(0), _Data)
                                ' The rollover box gets the same Image object as the normal
                                ' button, so unless an e_rollover_img line comes after this one,
                                ' the button looks the same when hovered. An e_rollover_img line
                                ' earlier in the section is overwritten by this copy.
                                Ro_SelectPic(0).Image = SelectPic(0).Image
                            Case "n_btn_img"
                                'ノーマルボタン画像
                                Call PictureDraw.LoadPicture(SelectPic(1), _Data)
                                Ro_SelectPic(1).Image = SelectPic(1).Image
                            Case "h_btn_img"
                                'ハードボタン画像
                                Call PictureDraw.LoadPicture(SelectPic(2), _Data)
                                Ro_SelectPic(2).Image = SelectPic(2).Image
                            Case "e_rollover_img"
                                'イージーボタンロールオーバー画像
                                Call PictureDraw.LoadPicture(Ro_SelectPic(0), _Data)
                            Case "n_rollover_img"
                                'ノーマルボタンロールオーバー画像
                                Call PictureDraw.LoadPicture(Ro_SelectPic(1), _Data)
                            Case "h_rollover_img"
                                'ハードボタンロールオーバー画像
                                Call PictureDraw.LoadPicture(Ro_SelectPic(2), _Data)
                            Case "easy_img"
                                'イージー選択時インフォメーション画面
                                Call PictureDraw.LoadPicture(InfoPic(0), _Data)
                                ' DecidPic(0) likewise gets the info image as its default. With
                                ' easy_img followed by e_decid_img, the two boxes show different
                                ' images; with e_decid_img first, both end up showing the easy_img
                                ' picture.
                                DecidPic(0).Image = InfoPic(0).Image
                            Case "normal_img"
                                'ノーマル選択時インフォメーション画面
                                Call PictureDraw.LoadPicture(InfoPic(1), _Data)
                                DecidPic(1).Image = InfoPic(1).Image
                            Case "hard_img"
                                'ハード選択時インフォメーション画面
                                Call PictureDraw.LoadPicture(InfoPic(2), _Data)
                                DecidPic(2).Image = InfoPic(2).Image
                            ' Decision images load into the same boxes that the info keys fill by
                            ' default, so they must come after easy_img, normal_img and hard_img
                            ' to take effect.
                            Case "e_decid_img"
                                'イージー決定時インフォメーション画面
                                Call PictureDraw.LoadPicture(DecidPic(0), _Data)
                            Case "n_decid_img"
                                'ノーマル決定時インフォメーション画面
                                Call PictureDraw.LoadPicture(DecidPic(1), _Data)
                            Case "h_decid_img"
                                'ハード決定時インフォメーション画面
                                Call PictureDraw.LoadPicture(DecidPic(2), _Data)
                            Case "msg_frame_img"
                                'インフォメーションフレーム画像
                                Call PictureDraw.LoadPicture(InfoFramePic, _Data)
                        End Select
                    Else
                        '終了タグを拾ってループを出る
                        If _str = "</level_select>" Then Exit While
                    End If
                End If
            End If
        End While

        ' Reached at </level_select> or at the end of the file.
        _ReadData.Close()

    End Sub

End Class
