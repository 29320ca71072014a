' Runs the title screen of a game runtime. On load it checks that both settings files exist in the
' Data folder. It then decrypts the per-game user settings from LocalAppData and the game settings
' from Data into a temp folder, reads them, deletes the plaintext copies and applies the
' trial-mode overrides. On show it either fades out a PR image or goes straight to drawing the
' buttons and starting the title BGM. Clicks swap button images, may play a sound effect that a
' timer polls until it ends, and then open the next form or close. On closing, the user settings
' are serialized, encrypted and the temp folder is removed.
Imports System.IO
Imports System.Text

Public Class TittleForm

    ''' <summary>
    ''' Played with looping enabled by TittleDraw once the title screen appears.
    ''' </summary>
    Public TittleBGM As String

    ''' <summary>
    ''' The literal "Nothing" means no sound effect, and the click handlers then act at once instead
    ''' of waiting on a timer.
    ''' </summary>
    Private TittleSE As String

    Public StaffRollBGM As String

    ''' <summary>
    ''' Button geometry is filled from the st_btn_*, ex_btn_*, et_btn_* and btn_width/btn_height
    ''' keys in ReadSetting.
    ''' </summary>
    Public StartBtn_Left As Integer
    Public StartBtn_Top As Integer

    Public ExitBtn_Left As Integer
    Public ExitBtn_Top As Integer

    ''' <summary>
    ''' Defaults to 0 so the Extra position stays at the origin when the et_btn keys are absent from
    ''' the settings file.
    ''' </summary>
    Public ExtraBtn_Left As Integer = 0
    Public ExtraBtn_Top As Integer = 0

    Public Btn_Width As Integer
    Public Btn_Height As Integer

    ''' <summary>
    ''' StartSetting uses 0 to go to level select or the main form, depending on LevelSelectFlag,
    ''' and 1 to go straight to the main form; other values open nothing.
    ''' </summary>
    Public PlayMode As Short

    Private LevelSelectFlag As Boolean

    Public ExtraFlag As Boolean

    Public VoiceFlag As Boolean

    Public ScreenMode As Short

    Public StaffRollMode As Short

    Public StaffRollMsg As String()

    ''' <summary>
    ''' Set only when the pr_img key names a real image; TittleForm_Shown uses it to decide whether
    ''' to fade a PR picture before the title.
    ''' </summary>
    Private PRFlag As Boolean = False

    Private TrialMode As Boolean

    Public uSetting As New UserSetting()

    Public s As New MciSound()

    ''' <summary>
    ''' The two hex strings are joined in this order and converted by HexBinConvert.HexToString into
    ''' CryptoKey at load, so changing either string or their order changes the key for every
    ''' encrypted file.
    ''' </summary>
    Private PrimaryCode As String = "9bc6ae8992bb8887a8cc"
    Private SecondaryCode As String = "8ab890bcbbc7b7aecdac8a9597ca8b"

    Public CryptoKey As String
    Public TempFolderPath As String
    Public DataFolderPath As String
    Public LocalAppFolderPath As String

    Public LevelCount As Short

    Public SelectionLevel As Short

    ''' <summary>
    ''' Set when the settings files are missing, so FormClosing skips saving into a temp folder that
    ''' was never created.
    ''' </summary>
    Private StartingErrorFlag As Boolean = False
    ''' <summary>
    ''' True from a button click until its action starts; while set, hover/leave swaps and the
    ''' right-click options dialog are ignored.
    ''' </summary>
    Private BtnClickFlag As Boolean = False

    ''' <summary>
    ''' Tells PlayStartTimer_Tick whether to restore the Start or the Extra button images once the
    ''' sound effect ends.
    ''' </summary>
    Public ExtraPlayFlag As Boolean

    Public GameClearFlag As Boolean

    Public EventCancelFlag As Boolean

    ' フォームロード時の処理
    Private Sub TittleForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The key must exist before any Decryption call below.
        CryptoKey = HexBinConvert.HexToString((PrimaryCode + SecondaryCode))

        ' GetMyPath always ends in a backslash, so "Data" is appended as a subfolder of the exe
        ' folder.
        DataFolderPath = GetMyPath() + "Data"
        TempFolderPath = Path.GetTempPath() + "\Velnonor_Temp"

        ' ゲーム設定ファイルの有無確認
        If My.Computer.FileSystem.FileExists(DataFolderPath + "\UserSetting.dat") And _
        My.Computer.FileSystem.FileExists(DataFolderPath + "\GameSetting.dat") Then
            ' Data,Tempフォルダ有り
            ' 一時フォルダ作成
            My.Computer.FileSystem.CreateDirectory(TempFolderPath)

            ' AppData内にユーザー情報フォルダを作成
            MakeLocalAppFolder()

            ' ユーザー設定ファイル読み込み
            Crypto.Decryption(LocalAppFolderPath, "UserSetting.dat", CryptoKey)
            ' Reads the plaintext produced by the previous Decryption from TempFolderPath, which
            ' is why the temp folder and MakeLocalAppFolder have to come first.
            XmlSerialize.DeSerialize((TempFolderPath + "\UserSetting.dat"), Me.uSetting)

            ' ゲーム設定ファイル読み込み
            Crypto.Decryption(DataFolderPath, "GameSetting.dat", CryptoKey)
            ' ReadSetting parses the decrypted GameSetting.dat from the temp folder and closes its
            ' reader before returning, so the deletes below can remove the file.
            ReadSetting()

            ' The plaintext copies are removed right after parsing, so only encrypted files stay
            ' on disk while the game runs.
            My.Computer.FileSystem.DeleteFile(TempFolderPath + "\UserSetting.dat")
            My.Computer.FileSystem.DeleteFile(TempFolderPath + "\GameSetting.dat")

            Velnonor.Resize.FormResize(0)

            ' The buttons and their rollover images become children of MainPic, so they are drawn
            ' over the title background and positioned relative to it.
            MainPic.Controls.Add(StartBtnPic)
            MainPic.Controls.Add(ExitBtnPic)
            MainPic.Controls.Add(ExtraBtnPic)
            MainPic.Controls.Add(StartRolloverPic)
            MainPic.Controls.Add(ExitRolloverPic)
            MainPic.Controls.Add(ExtraRolloverPic)


            ' 体験モード設定
            LiteVersionSetting()

            ' LiteVersionSetting has just forced TrialMode to True, overriding any trial_mode
            ' value from the file, so this branch runs whenever the settings files were found.
            If TrialMode = True Then
                FreeLicenseLinkLabel.Visible = True
                MainPic.Controls.Add(FreeLicenseLinkLabel)
                ' The link spans the whole label text, and LinkClicked opens the LinkData of link
                ' 0.
                FreeLicenseLinkLabel.Links.Add(0, (FreeLicenseLinkLabel.Text).Length, "http://gamemaker-home.example/")
                FreeLicenseLinkLabel.LinkVisited = True
            End If
        Else
            ' Data or Tempフォルダ無し
            MessageBox.Show("このファイルは『ツクって じゃんけんPon! Lite』で作成されたゲームを起動するためのプログラムです。" + vbCrLf + _
                            "ゲーム起動には別途『ツクって じゃんけんPon! Lite』でビルドされた設定ファイルが必要です。", _
                            "警告", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' The flag has to be set before Close so that FormClosing does not serialize or
            ' encrypt anything.
            StartingErrorFlag = True
            Close()
        End If
    End Sub

    ' AppData\Local内にユーザー情報保存用フォルダを作成
    Private Sub MakeLocalAppFolder()
        ' For an exe at a drive root such as C:\, LastIndexOf returns 2 and the substring after it
        ' is empty, which the check below replaces with "Game".
        Dim title As String
        Dim index As Integer
        ' Exeファイルのあるフォルダの名称を取得する
        index = My.Application.Info.DirectoryPath.LastIndexOf("\")
        ' The save folder is named after the exe's own folder, so each game keeps separate
        ' progress. For example, an exe in C:\Games\Foo saves under LocalAppData\Velnonor\Foo.
        title = My.Application.Info.DirectoryPath.Substring(index + 1)
        If (title = "") Then
            title = "Game"
        End If
        LocalAppFolderPath = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) + "\Velnonor\" + title
        ' The template from Data is copied only when no save exists yet, so existing progress in
        ' LocalAppData is kept across launches.
        If My.Computer.FileSystem.FileExists(LocalAppFolderPath & "\UserSetting.dat") = False Then
            My.Computer.FileSystem.CopyFile(GetMyPath() + "Data\UserSetting.dat", LocalAppFolderPath + "\UserSetting.dat", True)
        End If
    End Sub

    ' Liteバージョン用設定
    Private Sub LiteVersionSetting()
        ' Runs after ReadSetting, so these values replace play_mode, lv_select, lv_count, extra,
        ' voice and trial_mode from the settings file.
        PlayMode = 0
        LevelSelectFlag = False
        LevelCount = 1
        ExtraFlag = False
        VoiceFlag = False
        TrialMode = True
    End Sub

    ' フォームシェイプ時の処理
    Private Sub TittleForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' With a PR image the title is drawn later by FadeOutTimer_Tick; otherwise it is drawn
        ' immediately.
        If PRFlag = True Then
            PRPic.Visible = True
            FadeOutTimer.Enabled = True
        Else
            TittleDraw()
        End If
    End Sub

    ' タイトル画面描画
    Private Sub TittleDraw()
        StartBtnPic.Visible = True
        ExitBtnPic.Visible = True

        ' A saved title that differs from the current form text means the save belongs to another
        ' game, so its three true-end flags are cleared to keep Extra from being unlocked by that
        ' game's progress.
        If uSetting.GameTittle <> Me.Text Then
            uSetting.GameTittle = Me.Text
            For i = 0 To 2
                uSetting.TrueEndFlag(i) = False
            Next i
        End If

        If ExtraFlag = True Then
            ' The Extra button appears only when Extra is enabled and at least one of the three
            ' true endings has been reached.
            If uSetting.TrueEndFlag(0) Or uSetting.TrueEndFlag(1) Or uSetting.TrueEndFlag(2) Then
                ExtraBtnPic.Visible = True
            End If
        End If

        s.BGM_Play(TittleBGM, True)
    End Sub

    ' フォームクロ−ズ時の処理
    Private Sub TittleForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' 設定切り出し時非暗号化データを保存
        If StartingErrorFlag = False Then
            ' Saving follows the same temp-folder round trip as loading: plain XML is written to
            ' TempFolderPath, encrypted, and the plaintext is deleted.
            XmlSerialize.Serialize(TempFolderPath + "\UserSetting.dat", Me.uSetting)
            Crypto.Encryption("UserSetting.dat", CryptoKey)
            s.BGM_Stop()
            My.Computer.FileSystem.DeleteFile(TempFolderPath + "\UserSetting.dat")
            Try
                ' Failures while removing the temp folder are swallowed so that closing still
                ' completes.
                My.Computer.FileSystem.DeleteDirectory(TempFolderPath, FileIO.DeleteDirectoryOption.DeleteAllContents)
            Catch ex As Exception
            End Try
        End If
    End Sub

    ' ゲームのフォルダパス取得
    Private Function GetMyPath() As String
        ' Application.StartupPath may or may not end with a backslash, so one is added to let
        ' callers append folder names directly.
        Dim current_dir As String = Application.StartupPath
        If current_dir.EndsWith("\") = False Then
            current_dir = current_dir & "\"
        End If
        Return current_dir
    End Function

    ' ゲーム設定読込
    Private Sub ReadSetting()
        ' Lines are skipped until "<tittle>", then each "key;value" line is split at its first
        ' semicolon and dispatched by key until "</tittle>". For example "lv_count;3" gives head
        ' "lv_count" and value "3", so LevelCount becomes 3. Unknown keys and blank lines are
        ' ignored. A non-numeric value for a CInt, CShort or CBool key throws out of this method.
        Dim reader As StreamReader
        Dim PathName As String
        Dim CandidateFlag As Boolean = False
        Dim read_line As String
        Dim comma_point As Integer
        Dim seprit_index As Integer
        Dim staff_roll_msg As String() = New String(0) {}

        ' Encoding.Default reads the file in the system's default encoding, so the settings must
        ' be written in that encoding for text such as titles to read back correctly.
        reader = New StreamReader((Me.TempFolderPath + "\GameSetting.dat"), System.Text.Encoding.Default)

        Do Until reader.EndOfStream = True
            read_line = reader.ReadLine()

            If CandidateFlag = False Then
                ' ゲームデータでない場合読み飛ばし
                If read_line = "<tittle>" Then
                    CandidateFlag = True
                End If
            Else
                ' ゲームデータの場合読込
                If read_line <> "" Then
                    ' Only the first semicolon splits the line, so a value may contain further
                    ' semicolons.
                    comma_point = read_line.IndexOf(";")

                    If comma_point > -1 Then
                        ' ";"が見つかった場合
                        PathName = read_line.Substring(comma_point + 1)
                        Dim head_string = read_line.Remove(comma_point)

                        Select Case head_string
                            Case "tittle_txt"
                                ' タイトルフォームのテキストを取得
                                If PathName <> "" Then
                                    ' An empty value keeps the form's existing caption.
                                    Me.Text = PathName
                                End If

                            Case "icon_img"
                                ' タイトルバーのアイコンを取得
                                If PathName <> "Nothing" Then
                                    Try
                                        ' The icon is decrypted into the temp folder, loaded and
                                        ' deleted again; any failure along the way is ignored and
                                        ' the current icon stays.
                                        Crypto.Decryption(DataFolderPath + "\Img", PathName, CryptoKey)
                                        Me.Icon = New Icon(Me.TempFolderPath + "\" + PathName)
                                        My.Computer.FileSystem.DeleteFile(TempFolderPath + "\" + PathName)
                                    Catch ex As Exception
                                    End Try

                                End If

                            Case "tittle_img"
                                ' タイトルフォームの背景を描画
                                PictureDraw.LoadPicture(MainPic, PathName)

                            ' "Nothing" as the value means no PR screen, and PRFlag then stays
                            ' False.
                            Case "pr_img"
                                ' PR画像描画
                                If PathName <> "Nothing" Then
                                    PRFlag = True
                                    PictureDraw.LoadPicture(PRPic, PathName)
                                End If

                            Case "start_img"
                                ' スタートボタンの画像描画
                                PictureDraw.LoadPicture(StartBtnPic, PathName)

                            Case "st_rollover_img"
                                ' スタートボタンにカーソルを合わせた時の画像描画
                                PictureDraw.LoadPicture(StartRolloverPic, PathName)

                            Case "exit_img"
                                ' 終了ボタンの画像描画
                                PictureDraw.LoadPicture(ExitBtnPic, PathName)

                            Case "ex_rollover_img"
                                ' 終了ボタンにカーソルを合わせた時の画像描画
                                PictureDraw.LoadPicture(ExitRolloverPic, PathName)

                            Case "extra_img"
                                ' EXTRAゲームモードボタンの画像描画
                                PictureDraw.LoadPicture(ExtraBtnPic, PathName)

                            Case "et_rollover_img"
                                ' EXTRAゲームモードボタンにカーソルを合わせた時の画像描画
                                PictureDraw.LoadPicture(ExtraRolloverPic, PathName)

                            ' Button positions and sizes must be integer text, because CInt throws
                            ' on other input.
                            Case "st_btn_left"
                                ' タイトル画面「1」プレイボタンのフォーム左辺からの距離を取得
                                StartBtn_Left = CInt(PathName)

                            Case "st_btn_top"
                                ' タイトル画面「1」プレイボタンのフォーム上辺からの距離を取得
                                StartBtn_Top = CInt(PathName)

                            Case "ex_btn_left"
                                ' タイトル画面「Exit」ボタンのフォーム左辺からの距離を取得
                                ExitBtn_Left = CInt(PathName)

                            Case "ex_btn_top"
                                ' タイトル画面「Exit」ボタンのフォーム上辺からの距離を取得
                                ExitBtn_Top = CInt(PathName)

                            Case "et_btn_left"
                                ' タイトル画面「Extra」ボタンのフォーム左辺からの距離を取得
                                ExtraBtn_Left = CInt(PathName)

                            Case "et_btn_top"
                                ' タイトル画面「Extra」ボタンのフォーム上辺からの距離を取得
                                ExtraBtn_Top = CInt(PathName)

                            Case "btn_width"
                                ' ボタンの横幅を取得
                                Btn_Width = CInt(PathName)

                            Case "btn_height"
                                ' ボタンの縦幅を取得
                                Btn_Height = CInt(PathName)

                            Case "play_mode"
                                ' ゲームスタート後の処理取得
                                PlayMode = CShort(PathName)

                            Case "lv_select"
                                ' メインゲーム前のレベル選択画面有無の取得
                                LevelSelectFlag = CBool(PathName)

                            Case "lv_count"
                                ' メインゲームのレベル上限を取得
                                LevelCount = CShort(PathName)

                            Case "extra"
                                ' EXTRAゲーム有無の取得
                                ExtraFlag = CBool(PathName)

                            Case "voice"
                                ' ボイス有無の取得
                                VoiceFlag = CBool(PathName)

                            Case "screen_mode"
                                ' 画面モード(フルスクリーン・枠付・枠無しウィンドウ)の取得
                                ScreenMode = CShort(PathName)

                            Case "tittle_bgm"
                                ' タイトル画面BGM取得
                                TittleBGM = PathName

                            Case "tittle_se"
                                ' タイトル画面SE取得
                                TittleSE = PathName

                            Case "staffroll_mode"
                                ' エンドロールの表示モード取得
                                StaffRollMode = CShort(PathName)

                            ' MsgString.MsgPreservation fills the local array and returns an
                            ' index. StaffRollMsg then becomes a clone of that array, so the field
                            ' does not share the local array.
                            Case "staffroll_msg"
                                ' エンドロールのメッセージ取得
                                seprit_index = MsgString.MsgPreservation(PathName, staff_roll_msg)
                                ReDim StaffRollMsg(seprit_index)
                                StaffRollMsg = CType(staff_roll_msg.Clone, String())

                            Case "staffroll_bgm"
                                ' エンドロールBGM取得
                                StaffRollBGM = PathName

                            Case "trial_mode"
                                ' 体験モードであるかを取得
                                TrialMode = CBool(PathName)

                        End Select
                    Else
                        ' Lines without a semicolon are ignored unless they are the closing tag,
                        ' which ends parsing even if more lines follow.
                        If comma_point = -1 Then
                            If read_line = "</tittle>" Then
                                Exit Do
                            End If
                        End If
                    End If
                End If
            End If
        Loop

        reader.Close()
    End Sub


    ' スタートボタン左クリック処理
    Private Sub StartRolloverPic_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles StartRolloverPic.MouseUp
        ' Disabling the rollover image blocks repeated clicks. With a sound effect, PlayStartTimer
        ' waits for it to finish; without one, the button images are restored and the game starts
        ' at once.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            BtnClickFlag = True
            StartRolloverPic.Enabled = False
            ExtraPlayFlag = False

            If TittleSE <> "Nothing" Then
                s.SE_Play(TittleSE)
                PlayStartTimer.Enabled = True
            Else
                BtnClickFlag = False
                StartRolloverPic.Enabled = True
                StartBtnPic.Visible = True
                StartRolloverPic.Visible = False
                StartSetting()
            End If
        End If
    End Sub

    ' 開始後の設定
    Private Sub StartSetting()
        ' The flags are reset for each new run, and the next form opens at this form's screen
        ' location so the window appears not to move.
        GameClearFlag = False
        EventCancelFlag = False
        Select Case PlayMode
            Case 0
                If LevelSelectFlag = True Then
                    LevelSelectForm.Location = Location
                    LevelSelectForm.Show()
                Else
                    SelectionLevel = 0
                    MainForm.Location = Location
                    MainForm.Show()
                End If

            Case 1
                SelectionLevel = 0
                MainForm.Location = Location
                MainForm.Show()
        End Select
    End Sub

    Private Sub PlayStartTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PlayStartTimer.Tick
        ' Polls until the click sound finishes, then restores whichever button ExtraPlayFlag marks
        ' and starts the game.
        If s.SEPlaying = False Then
            PlayStartTimer.Enabled = False
            BtnClickFlag = False
            If ExtraPlayFlag = False Then
                StartRolloverPic.Enabled = True
                StartBtnPic.Visible = True
                StartRolloverPic.Visible = False
            Else
                ExtraRolloverPic.Enabled = True
                ExtraBtnPic.Visible = True
                ExtraRolloverPic.Visible = False
            End If

            StartSetting()
        End If
    End Sub

    ' 終了ボタン左クリック処理
    Private Sub ExitRolloverPic_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ExitRolloverPic.MouseUp
        ' The Exit button follows the same pattern as Start: with a sound effect, closing waits on
        ' FormCloseTimer so the sound is heard.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            BtnClickFlag = True
            ExitRolloverPic.Enabled = False
            If TittleSE <> "Nothing" Then
                s.SE_Play(TittleSE)
                FormCloseTimer.Enabled = True
            Else
                Me.Close()
            End If
        End If
    End Sub

    Private Sub FormCloseTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles FormCloseTimer.Tick
        ' The timer stops before Close so the tick cannot close the form twice.
        If s.SEPlaying = False Then
            FormCloseTimer.Enabled = False
            Me.Close()
        End If
    End Sub

    ' EXTRA起動ボタン左クリック処理
    Private Sub ExtraRolloverPic_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ExtraRolloverPic.MouseUp
        ' The only difference from the Start handler is ExtraPlayFlag being True, which tells
        ' PlayStartTimer_Tick to restore the Extra images afterwards.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            BtnClickFlag = True
            ExtraRolloverPic.Enabled = False
            ExtraPlayFlag = True

            If TittleSE <> "Nothing" Then
                s.SE_Play(TittleSE)
                PlayStartTimer.Enabled = True
            Else
                BtnClickFlag = False
                ExtraRolloverPic.Enabled = True
                ExtraBtnPic.Visible = True
                ExtraRolloverPic.Visible = False
                StartSetting()
            End If
        End If
    End Sub

    ' ボタンにカーソルを合わせた時の処理
    Private Sub StartBtnPic_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles StartBtnPic.MouseHover
        ' Hover on the normal image shows its rollover twin, and MouseLeave on the rollover
        ' switches back, because only the visible control of each pair receives mouse events.
        If BtnClickFlag = False Then
            StartRolloverPic.Visible = True
            StartBtnPic.Visible = False
        End If
    End Sub

    ' ボタンからカーソルを離した時の処理
    Private Sub StartRolloverPic_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles StartRolloverPic.MouseLeave
        If BtnClickFlag = False Then
            StartBtnPic.Visible = True
            StartRolloverPic.Visible = False
        End If
    End Sub

    ' ボタンにカーソルを合わせた時の処理
    Private Sub ExitBtnPic_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExitBtnPic.MouseHover
        If BtnClickFlag = False Then
            ExitRolloverPic.Visible = True
            ExitBtnPic.Visible = False
        End If
    End Sub

    ' ボタンからカーソルを離した時の処理
    Private Sub ExitRolloverPic_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExitRolloverPic.MouseLeave
        If BtnClickFlag = False Then
            ExitBtnPic.Visible = True
            ExitRolloverPic.Visible = False
        End If
    End Sub

    ' ボタンにカーソルを合わせた時の処理
    Private Sub ExtraBtnPic_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExtraBtnPic.MouseHover
        If BtnClickFlag = False Then
            ExtraRolloverPic.Visible = True
            ExtraBtnPic.Visible = False
        End If
    End Sub

    ' ボタンからカーソルを離した時の処理
    Private Sub ExtraRolloverPic_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExtraRolloverPic.MouseLeave
        If BtnClickFlag = False Then
            ExtraBtnPic.Visible = True
            ExtraRolloverPic.Visible = False
        End If
    End Sub


    ' フォームクリック時の処理
    Private Sub MainPic_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MainPic.MouseUp
        ' A right click on the background opens the options dialog modally with the shared sound
        ' player and user settings; the last argument is 0. The dialog is disposed once it closes.
        If BtnClickFlag = False Then
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Dim optform As New OptionForm(s, Me.uSetting, 0)
                optform.ShowDialog()
                optform.Dispose()
            End If
        End If
    End Sub

    ' フェードアウトタイマー処理
    Private Sub FadeOutTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles FadeOutTimer.Tick
        ' The whole PR sequence runs inside one tick on the UI thread: fade, fill with the back
        ' colour, a blocking one-second Sleep, hide, then draw the title. The timer is switched
        ' off at the end so the sequence runs only once.
        PictureDraw.FadeOut(PRPic, PRPic.Image, 1)
        PictureDraw.DrawBackColor(PRPic, PRPic.Width, PRPic.Height)
        System.Threading.Thread.Sleep(1000)
        PRPic.Visible = False
        TittleDraw()
        FadeOutTimer.Enabled = False
    End Sub

    Private Sub FreeLicenseLinkLabel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles FreeLicenseLinkLabel.LinkClicked
        ' Passes the link data to the shell, which opens it with the default handler.
        System.Diagnostics.Process.Start(FreeLicenseLinkLabel.Links.Item(0).LinkData.ToString)
    End Sub
End Class
