' Plays one named event from the main form's script list as a slideshow with text, face image,
' music and voice, and ends with either a return to the title, the start or continuation of the
' game, or a staff roll. The Shown handler finds the event's label line and runs commands until a
' "wait" or "exit". Each left click on the message window resumes from LinePointer. The "exit"
' command sets EventExitFlag and either closes the form or starts the staff roll, whose timer
' closes the form after the last message. FormClosing then reads EventExitFlag, EventName and
' TittleForm.PlayMode to decide where play goes next.
Imports System.Drawing.Drawing2D
Imports System.Threading

Public Class EventForm
    'イベント段名
    Private EventName As String

    'コンピュータの顔表示フラグ
    Private ComFaceFlag As Boolean

    'イベント終了フラグ
    Private EventExitFlag As Boolean

    'メッセージポインタ
    Private MsgPointer As Integer

    'メッセージウィンドウの表示ステータス（True:表示 False:非表示）
    Private MsgWindowDrawFlag As Boolean

    'スクリプトの行ポインタ
    Private LinePointer As Integer

    'スタッフロール描画用フラグ
    Private StaffRollPicFlag As Boolean


    ''' <summary>
    ''' eName must match a label line in MainForm.EventScript exactly; cFlag decides whether the
    ''' face picture is shown and later toggled with the message window.
    ''' </summary>
    Sub New(ByVal eName As String, ByVal cFlag As Boolean)
        InitializeComponent()

        EventName = eName
        ComFaceFlag = cFlag
    End Sub

    Private Sub EventForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The main form stays hidden while the event runs and is shown again or closed by
        ' FormClosing.
        MainForm.Visible = False

        MeFormResize()

        'イベント終了フラグをFalseにする
        EventExitFlag = False

        ' MsgPointer is unused by the script and serves only as the index into
        ' TittleForm.StaffRollMsg during the staff roll, so it must start at 0.
        MsgPointer = 0

        MsgWindowDrawFlag = True

        'コンピュータ提供があればコンピュータの顔を表示する
        If ComFaceFlag Then
            ComFacePic.Visible = True
        Else
            ComFacePic.Visible = False
        End If

        'メッセージウィンドウをMainFormのものと一緒にする。
        MsgWindowFrame.Image = MainForm.MsgWindowFrame.Image
        MsgWindowFrame.BackColor = MainForm.MsgWindowFrame.BackColor
        MsgWindow.BackColor = MainForm.MsgWindow.BackColor
        MsgWindow.ForeColor = MainForm.MsgWindow.ForeColor

        'MainPic上に配置
        MainPic.Controls.Add(ComFacePic)
        ' Making these controls children of MainPic lets them draw over its image instead of over
        ' the form.
        MainPic.Controls.Add(MsgWindow)
        MainPic.Controls.Add(MsgWindowFrame)
        MainPic.Controls.Add(StaffRollPic)
    End Sub

    Private Sub EventForm_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        ' The form copies its caption and icon from the title form each time it is shown.
        Me.Text = TittleForm.Text
        Me.Icon = TittleForm.Icon

        'スクリプト中でPlayAudioを実行できるように、全サウンドバッファを停止
        TittleForm.s.BGM_Stop()
        TittleForm.s.SE_Stop()
        TittleForm.s.Voice_Stop()

        '　最初の行から探索をかける
        LinePointer = 0

        Dim PairFlag As Boolean
        ' The search stops right after the first line equal to EventName, leaving LinePointer on
        ' the first command of the event; an empty list leaves PairFlag False and shows the error.
        Do While LinePointer < MainForm.EventScript.Items.Count
            Dim line As String = CStr(MainForm.EventScript.Items(LinePointer))
            If EventName = line Then    '　段名が見つかったら

                '　見つかった行を飛ばす
                LinePointer += 1

                '　ペアが見つかったフラグをTrueにする
                PairFlag = True

                '　後々の処理で使えるよう、段名の"○_"の部分を取除いておく
                EventName = EventName.Substring(3)
                ' After Substring(3), EventName holds only the part after the first three
                ' characters, such as "opening", which FormClosing and the exit command compare
                ' against.
                Exit Do
            Else
                PairFlag = False
            End If

            '　次の行へ
            LinePointer += 1
        Loop

        '　ペアが見つかっていれば実行を開始、無ければエラーメッセージを表示
        If PairFlag Then
            ScriptProcessing()
        Else
            Dim result As DialogResult = MessageBox.Show("指定されたイベントがありません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            If result = Windows.Forms.DialogResult.OK Then
                Me.Close()
            End If
        End If
    End Sub

    Private Sub EventForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' EventExitFlag is False only when the user closes the window before an "exit" command, so
        ' this branch is an interruption rather than a normal end.
        If EventExitFlag = False Then
            '　終了確認メッセージを表示する
            Dim result As DialogResult = MessageBox.Show("タイトルに戻りますか？", "ゲーム中断", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
            If result = Windows.Forms.DialogResult.OK Then
                TittleForm.s.Voice_Stop()

                '　ゲームを中断してタイトルへ
                TittleForm.EventCancelFlag = True
                ' Setting EventCancelFlag before closing the main form lets the title form tell an
                ' interrupted game from a cleared one.
                MainForm.Close()

                FormResize(0) ' iniファイルの内容に従ってタイトル画面のサイズを再設定する

                TittleForm.Location = Me.Location
                TittleForm.Visible = True
                TittleForm.s.BGM_Play(TittleForm.TittleBGM, True)
            ElseIf result = Windows.Forms.DialogResult.Cancel Then
                ' Cancelling keeps the event open at the current script line.
                e.Cancel = True
            End If
        Else
            TittleForm.s.BGM_Stop()

            '　オープニングであればメインフォームを表示してゲーム開始
            If EventName = "opening" Then
                TittleForm.s.Voice_Stop()

                MainForm.Location = Me.Location

                FormResize(2) 'メイン画面のサイズを再設定する

                MainForm.Visible = True

                ' For the opening, the main form takes this form's position and resized layout
                ' before the game starts.
                MainForm.GameStartSetting()
            ElseIf EventName = "ending" Or EventName = "subending" Then
                ' PlayMode 0 ends after one level. In PlayMode 1 an "ending" moves on to the next
                ' level until the last one, and a "subending" goes back to the title.
                Select Case TittleForm.PlayMode
                    Case 0
                        If EventName = "ending" Then
                            If TittleForm.ExtraFlag Then
                                ' In PlayMode 0 the true-end flag is stored per selected level,
                                ' but only when ExtraFlag is set.
                                TittleForm.uSetting.TrueEndFlag(TittleForm.SelectionLevel) = True
                                TittleForm.ExtraBtnPic.Visible = True
                            End If
                        End If

                        Me.ReturnToTittle()

                    Case 1
                        If EventName = "subending" Then
                            Me.ReturnToTittle()

                        Else
                            If TittleForm.SelectionLevel < TittleForm.LevelCount - 1 Then
                                TittleForm.s.Voice_Stop()

                                Me.Visible = False
                                ' Advancing SelectionLevel and calling GameSettingFormat starts
                                ' the next level directly without going back to the title.
                                TittleForm.SelectionLevel += 1

                                MainForm.Location = Me.Location

                                MainForm.GameSettingFormat()
                            Else
                                If TittleForm.ExtraFlag Then
                                    ' After the last level in PlayMode 1 the true-end flag is
                                    ' stored at index 0.
                                    TittleForm.uSetting.TrueEndFlag(0) = True
                                    TittleForm.ExtraBtnPic.Visible = True
                                End If

                                Me.ReturnToTittle()
                            End If
                        End If
                End Select
            End If
        End If
    End Sub

    'メインフォームを閉じてタイトルへ
    Private Sub ReturnToTittle()
        ' The staff roll timer is stopped so no further ticks draw text or close the form after
        ' the title is shown.
        If StaffRollTimer.Enabled = True Then
            StaffRollTimer.Enabled = False
        End If

        'タイトルへ
        TittleForm.GameClearFlag = True

        MainForm.Close()

        TittleForm.Location = Me.Location

        FormResize(0) ' iniファイルの内容に従ってタイトル画面のサイズを再設定する

        TittleForm.Visible = True

        TittleForm.s.BGM_Play(TittleForm.TittleBGM, True)
    End Sub

    ''' <summary>
    ''' Each line has the form command;arguments and is split at the first semicolon. Lines without
    ''' a semicolon and unknown commands are skipped. Execution runs until "wait" or "exit", and the
    ''' next call resumes at LinePointer.
    ''' </summary>
    Private Sub ScriptProcessing()

        'スクリプトコマンド実行
        Do While LinePointer < MainForm.EventScript.Items.Count
            Dim Cmd, args As String

            Dim line As String = CStr(MainForm.EventScript.Items(LinePointer))

            'コマンドを取得
            Dim commaCount As Integer = line.IndexOf(";")
            If commaCount > -1 Then
                args = line.Substring(commaCount + 1)

                'コマンドの部分を取得
                Cmd = line.Remove(commaCount)

                Select Case Cmd
                    Case "set_img"
                        '画像を表示
                        PictureDraw.LoadPicture(MainPic, args)


                    Case "set_face_img"
                        '画像を表示
                        PictureDraw.LoadPicture(ComFacePic, args)


                    Case "set_txt"
                        '文字列を変換
                        MsgWindow.Text = MsgString.LineFeedConversion(args)


                    Case "play_bgm"
                        'BGMを鳴らす
                        TittleForm.s.BGM_Play(args, True)


                    Case "play_voice"
                        '人物がしゃべる
                        TittleForm.s.Voice_Play(args)


                    ' Stepping past the wait line before returning makes the next click resume on
                    ' the following command instead of stopping here again.
                    Case "wait"
                        '次の行へ
                        LinePointer += 1

                        '終了
                        Exit Sub


                    Case "exit"
                        '次の行へ
                        LinePointer += 1

                        ' Setting EventExitFlag before any Close call makes FormClosing take the
                        ' normal-end branch.
                        EventExitFlag = True

                        If EventName = "ending" Or EventName = "subending" Then
                            TittleForm.s.BGM_Stop()
                            TittleForm.s.Voice_Stop()

                            ' The conditions here match those in FormClosing: the staff roll plays
                            ' whenever FormClosing would return to the title after an ending, and
                            ' Close is called directly when the next level follows.
                            Select Case TittleForm.PlayMode
                                Case 0

                                    'スタッフロールへ
                                    DrawStaffRoll()

                                Case 1
                                    If EventName = "subending" Then
                                        DrawStaffRoll()
                                    Else
                                        If TittleForm.SelectionLevel < TittleForm.LevelCount - 1 Then
                                            Me.Close()
                                        Else
                                            'スタッフロールへ
                                            DrawStaffRoll()

                                        End If
                                    End If
                            End Select
                        Else
                            Me.Close()
                        End If

                        '終了
                        Exit Sub
                End Select

            End If

            '-------------------------------------------------------------------

            '次の行へ
            LinePointer += 1

        Loop

    End Sub

    ''' <summary>
    ''' The last scene becomes a monotone background behind the staff roll text. StaffRollMode 0
    ''' overlays the text on that image at once. Any other mode waits two seconds, fades to black,
    ''' then shows the text.
    ''' </summary>
    Private Sub DrawStaffRoll()
        'コンピュータの顔を非表示にする
        ComFacePic.Visible = False

        'メッセージウィンドウを消す
        MsgWindow.Visible = False
        MsgWindowFrame.Visible = False

        'スタッフロール描画用フラグをFalseにする
        StaffRollPicFlag = False

        'SubPicにMainPicを描画する
        SubPic.Image = PictureDraw.MonotoneEffect(MainPic.Image, 1)

        'Xフェードで消す
        PictureDraw.FadeOut(MainPic, MainPic.Image, 0)
        ' SubPic holds the monotone copy during the fade, and this line makes it MainPic's image
        ' afterwards.
        MainPic.Image = SubPic.Image


        If TittleForm.StaffRollMode = 0 Then
            'スタッフロール表示とBGM再生
            StaffRollPic.Visible = True
            StaffRollTimer.Enabled = True
            ' The staff roll music is started without looping.
            TittleForm.s.BGM_Play(TittleForm.StaffRollBGM, False)
        Else
            'スタッフロールタイマー始動
            StaffRollTimer.Enabled = True
            Thread.Sleep(2000)

            'BGM再生
            TittleForm.s.BGM_Play(TittleForm.StaffRollBGM, False)

            '黒い画像を表示する
            PictureDraw.FadeOut(MainPic, MainPic.Image, 1)
            PictureDraw.DrawBackColor(MainPic, MainPic.Width, MainPic.Height)

            'スタッフロールを表示
            StaffRollPic.Visible = True
        End If
    End Sub

    Private Sub StaffRollTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles StaffRollTimer.Tick
        ' Each tick allocates a new bitmap in DrawString, so the previous one is disposed first.
        If StaffRollPicFlag = True Then
            StaffRollPic.Image.Dispose()
            StaffRollPic.Image = Nothing

            StaffRollPicFlag = False
        End If

        ' Each tick shows one entry of StaffRollMsg. With three entries, ticks show entries 0, 1
        ' and 2, and the fourth tick ends the roll.
        If MsgPointer < TittleForm.StaffRollMsg.Length Then
            DrawString(StaffRollPic, StaffRollPic.Width, StaffRollPic.Height)
            MsgPointer += 1
        Else
            StaffRollPic.Visible = False
            PictureDraw.FadeOut(MainPic, MainPic.Image, 1)
            PictureDraw.DrawBackColor(MainPic, MainPic.Width, MainPic.Height)

            Thread.Sleep(2000)

            'タイマーを止める
            StaffRollTimer.Enabled = False

            'フォームを閉じる
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' The text is drawn into a new bitmap the size of the picture box and set as its image.
    ''' StaffRollMode 0 draws white outlined text from a GraphicsPath at the top-left, and other
    ''' modes draw bold white text wrapped inside the full rectangle.
    ''' </summary>
    Private Sub DrawString(ByVal ControlName As PictureBox, ByVal p_Width As Integer, ByVal p_Height As Integer)
        ControlName.Image = New Bitmap(p_Width, p_Height)
        Dim g As Graphics = Graphics.FromImage(ControlName.Image)
        Dim FontSize As Integer
        Dim path As GraphicsPath
        Dim fontStyleS As Integer
        Dim StaffFont As Font
        Dim StaffFamily As FontFamily
        Dim StaffRollWindow As RectangleF

        If TittleForm.StaffRollMode = 0 Then
            path = New GraphicsPath()
            ' fontStyleS 1 is FontStyle.Bold, passed as an integer because GraphicsPath.AddString
            ' takes the style as an int.
            fontStyleS = 1

            ' The font size grows with the larger screen size, 20 to 25 here and 14 to 17 in the
            ' other mode.
            If TittleForm.uSetting.ScreenSize = 0 Then FontSize = 20 Else FontSize = 25
            StaffFamily = New FontFamily("ＭＳ ゴシック")
            path.AddString(MsgString.LineFeedConversion(TittleForm.StaffRollMsg(MsgPointer)), StaffFamily, fontStyleS, FontSize, New Point(0, 0), System.Drawing.StringFormat.GenericDefault)
            g.FillPath(Brushes.White, path)
            g.DrawPath(Pens.DarkSlateGray, path)
            path.Dispose()
            StaffFamily.Dispose()
        Else
            'スタッフロール用ウィンドウ
            StaffRollWindow = New RectangleF(0, 0, p_Width, p_Height)
            g.FillRectangle(Brushes.Transparent, StaffRollWindow)

            If TittleForm.uSetting.ScreenSize = 0 Then FontSize = 14 Else FontSize = 17
            StaffFont = New Font("ＭＳ ゴシック", FontSize, FontStyle.Bold)
            g.DrawString(MsgString.LineFeedConversion(TittleForm.StaffRollMsg(MsgPointer)), StaffFont, Brushes.White, StaffRollWindow)
            StaffFont.Dispose()
        End If

        ' This flag makes the next tick dispose this bitmap before drawing the next one.
        StaffRollPicFlag = True

        g.Dispose()

    End Sub

    Private Sub MsgWindow_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MsgWindow.MouseUp
        '左クリックしたときの動作
        If e.Button = Windows.Forms.MouseButtons.Left Then

            '声を止める
            TittleForm.s.Voice_Stop()

            ' The left click on the message text is what moves the script past a "wait".
            ScriptProcessing()
        End If
    End Sub

    Private Sub MainPic_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MainPic.MouseUp
        '右クリックしたときの動作
        If e.Button = Windows.Forms.MouseButtons.Right Then
            'オプションフォームを表示する。
            Dim DispOption As New OptionForm(TittleForm.s, TittleForm.uSetting, 3)
            DispOption.ShowDialog()
            DispOption.Dispose()

            MeFormResize()

        ElseIf e.Button = Windows.Forms.MouseButtons.Left Then
            '左クリックしたときの動作
            If EventExitFlag = False Then
                If MsgWindowDrawFlag = True Then
                    MsgWindowDraw(False)
                Else
                    MsgWindowDraw(True)
                End If
            End If
        End If
    End Sub

    'メッセージウィンドウの表示・非表示処理
    Private Sub MsgWindowDraw(ByVal DrawFlag As Boolean)
        MsgWindowFrame.Visible = DrawFlag
        MsgWindow.Visible = DrawFlag
        ' The face picture is toggled only for events that have one, so a hidden face never
        ' reappears.
        If ComFaceFlag = True Then
            ComFacePic.Visible = DrawFlag
        End If

        MsgWindowDrawFlag = DrawFlag
    End Sub

    Private Sub StaffRollPic_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles StaffRollPic.MouseUp
        '右クリックしたときの動作
        If e.Button = Windows.Forms.MouseButtons.Right Then
            'オプションフォームを表示する。
            Dim DispOption As New OptionForm(TittleForm.s, TittleForm.uSetting, 3)
            DispOption.ShowDialog()
            DispOption.Dispose()

            ' The options dialog can change the screen size, so the layout is recalculated
            ' afterwards.
            MeFormResize()
        End If
    End Sub

    ''' <summary>
    ''' Every size and position is a base value times Z, 1 or 1.25 by the screen-size setting. For
    ''' example, with ScreenMode 1 and the larger size, the form is 640×1.25+6 = 806 wide and
    ''' 480×1.25+27 = 627 high, and the staff roll picture is CInt(535×1.25) = 669 wide.
    ''' </summary>
    Private Sub MeFormResize()
        Dim i_Width, i_Height As Integer
        Dim Z As Double

        If TittleForm.ScreenMode = 0 Then i_Width = 480 Else i_Width = 640
        i_Height = 480

        Dim Message_Left As Integer = i_Width - 105

        If TittleForm.uSetting.ScreenSize = 0 Then Z = 1 Else Z = 1.25


        Me.Width = CInt(i_Width * Z + 6)
        Me.Height = CInt(i_Height * Z + 27)

        'ComFacePic
        SetPicProperty(ComFacePic, CInt(87 * Z), CInt(87 * Z), CInt(MainForm.ComFacePic_Left * Z), CInt(383 * Z))

        'StaffRoll
        SetPicProperty(StaffRollPic, CInt(Message_Left * Z), CInt(360 * Z), CInt(49 * Z), CInt(59 * Z))

        'MsgWindowFrame
        SetPicProperty(MsgWindowFrame, CInt(MainForm.MsgWnd_Width * Z), CInt(87 * Z), CInt(12 * Z), CInt(383 * Z))

        'MsgWindow
        SetLabelProperty(MsgWindow, MsgWindowFrame.Width - CInt(25 * Z), MsgWindowFrame.Height - CInt(23 * Z), MsgWindowFrame.Left + CInt(13 * Z), MsgWindowFrame.Top + CInt(12 * Z))

        SetFontStyle(MsgWindow, MainForm.FontStyle, CInt(12 * Z))

    End Sub

End Class
