' Runs the title screen, the character-select screen and the start and end of a game round on the
' main form. Title and select buttons come in normal/rollover PictureBox pairs that swap on hover.
' A left click sets the shared BtnClickFlag, which locks out further input, plays a sound and
' starts a timer. Select-screen images are composited over the shared TempSelectBtnPic backdrop so
' each box looks transparent over the buttons behind it. A character click runs SeepTimer1, then
' CharDecided, MsgVoiceWaitTimer and SeepTimer2, and finally GameFormShown. GameSettingFormat then
' resets round state, builds GameSetting.RouteSetting from event-script labels, and either plays
' the opening event or calls GameStartSetting.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    '終了ボタンマウスアップ時処理
    Private Sub Ro_ExitBtnPic_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Ro_ExitBtnPic.MouseUp
        ' Only the left button counts. BtnClickFlag is shared by every handler here, so once any
        ' button is clicked, later clicks, hover swaps and option dialogs are ignored until
        ' SeepTimer2 clears it.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If BtnClickFlag = False Then
                BtnClickFlag = True
                'タイトルSEを再生
                ms.SE_Play(GameSetting.TittleSE)
                ' The form does not close yet; ExitTimer polls until the sound effect ends, so the
                ' title SE is heard in full.
                ExitTimer.Enabled = True
            End If
        End If
    End Sub

    'タイトルボタンをクリック時、クリック動作を行うまでを待機するタイマーイベント
    Private Sub ExitTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExitTimer.Tick
        'タイマーを停止
        If ms.SEPlaying = False Then
            ' The timer is stopped before Close so no further tick can call Close again while the
            ' form shuts down.
            ExitTimer.Enabled = False
            Me.Close()
        End If
    End Sub

    'エクストラボタンマウスアップ時処理
    Private Sub Ro_ExtraBtnPic_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Ro_ExtraBtnPic.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If BtnClickFlag = False Then
                BtnClickFlag = True
                ' ExtraPlayFlag switches the select screen to extra mode, where only characters
                ' with sd.GameClearFlag set are shown, drawn and selectable.
                ExtraPlayFlag = True
                'スタートSEを再生
                ms.SE_Play(GameSetting.TittleSE)
                ' The rest of the start sequence runs in the PlayStartTimer Tick handler once the
                ' timer fires.
                PlayStartTimer.Enabled = True
            End If
        End If
    End Sub

    'スタート(ロゴ)ボタンマウスオーバー時処理
    Private Sub StartBtnPic_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartBtnPic.MouseHover
        ' Hover is detected on the normal image and leave on the rollover image, because the
        ' rollover box is the one visible after the swap. The swap is skipped during a click so
        ' the pressed look stays.
        If BtnClickFlag = False Then
            Ro_StartBtnPic.Visible = True
            StartBtnPic.Visible = False
        End If
    End Sub

    'スタート(ロゴ)ボタンマウスリーブ時処理
    Private Sub Ro_StartBtnPic_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ro_StartBtnPic.MouseLeave
        ' Restores the normal image when the pointer leaves, unless a click is already being
        ' processed.
        If BtnClickFlag = False Then
            StartBtnPic.Visible = True
            Ro_StartBtnPic.Visible = False
        End If
    End Sub

    '終了(ロゴ)ボタンマウスオーバー時処理
    Private Sub ExitBtnPic_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitBtnPic.MouseHover
        ' Same hover swap as the start button, for the exit button.
        If BtnClickFlag = False Then
            Ro_ExitBtnPic.Visible = True
            ExitBtnPic.Visible = False
        End If
    End Sub

    '終了(ロゴ)ボタンマウスリーブ時処理
    Private Sub Ro_ExitBtnPic_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ro_ExitBtnPic.MouseLeave
        ' Reverses the exit button swap on leave, again only while no click is pending.
        If BtnClickFlag = False Then
            ExitBtnPic.Visible = True
            Ro_ExitBtnPic.Visible = False
        End If
    End Sub

    'エクストラ(ロゴ)ボタンマウスオーバー時処理
    Private Sub ExtraBtnPic_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExtraBtnPic.MouseHover
        ' Same hover swap for the extra button.
        If BtnClickFlag = False Then
            Ro_ExtraBtnPic.Visible = True
            ExtraBtnPic.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' A right-click on the title image opens the options dialog, but only while no button click is
    ''' in progress.
    ''' </summary>
    Private Sub TittlePic_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TittlePic.MouseUp
        'システム設定フォームを表示
        If BtnClickFlag = False Then
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ' OptionForm receives ms and us. ShowDialog blocks until it closes, and a form
                ' shown modally is not disposed on close, so Dispose is called here.
                Dim OptForm As New OptionForm(ms, us)
                OptForm.ShowDialog()
                OptForm.Dispose()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Process.Start hands the first link's LinkData string to the shell, which opens it with the
    ''' associated program.
    ''' </summary>
    Private Sub FreeLicenseLinkLabel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles FreeLicenseLinkLabel.LinkClicked
        'リンク先を開く
        Process.Start(Me.FreeLicenseLinkLabel.Links.Item(0).LinkData.ToString)
    End Sub

    'エクストラ(ロゴ)ボタンマウスリーブ時処理
    Private Sub Ro_ExtraBtnPic_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ro_ExtraBtnPic.MouseLeave
        If BtnClickFlag = False Then
            ExtraBtnPic.Visible = True
            Ro_ExtraBtnPic.Visible = False
        End If
    End Sub

#Region "キャラ選択フォームの処理"
    'キャラ選択フォームが表示された時の初期処理
    Private Sub SelectFormShown()
        ' Prepares the select screen in this order: hide all buttons, build the button images,
        ' show the eligible ones, pick the initial cursor, draw it, then start the select BGM.
        Dim i As Integer
        ' キャラ選択ボタンを初期化
        For i = 0 To 2
            ' All three slots are hidden first, whatever EntryCount is, so slots at or beyond
            ' EntryCount stay hidden.
            SelectBtnPic(i).Visible = False
            Ro_SelectBtnPic(i).Visible = False
        Next i

        'キャラ選択ボタン画像を作成
        MakeSelectBtnImg()

        ' In normal mode every entry below EntryCount is shown. In extra mode only cleared
        ' characters are shown.
        For i = 0 To GameSetting.EntryCount - 1
            'キャラ選択ボタンの表示
            If ExtraPlayFlag = False Then
                SelectBtnPic(i).Visible = True
            Else
                If sd.GameClearFlag(i) = True Then
                    SelectBtnPic(i).Visible = True
                Else
                    SelectBtnPic(i).Visible = False
                End If
            End If
        Next i

        ' The initial cursor is 0 in normal mode. In extra mode it is the first cleared index; for
        ' example, GameClearFlag = {False, True, True} gives ChoiceCharNo = 1. If nothing is
        ' cleared, ChoiceCharNo keeps its previous value.
        If ExtraPlayFlag = False Then
            ChoiceCharNo = 0
        Else
            For i = 0 To GameSetting.EntryCount - 1
                If sd.GameClearFlag(i) = True Then
                    ChoiceCharNo = CShort(i)
                    Exit For
                End If
            Next i
        End If

        'キャラ表示
        CharChange()

        'キャラ選択背景の表示
        SelectBgPic.Visible = True
        ShownForm = FormNo.SelectChar

        ' The character info picture is shown only when GameSetting.InfoPic_Enabled is set.
        ' CharChange has already composited it.
        If GameSetting.InfoPic_Enabled = True Then
            'キャラ情報紹介を表示
            CharInfoPic.Visible = True
        Else
            'キャラ情報紹介を非表示
            CharInfoPic.Visible = False
        End If

        'キャラ選択説明メッセージを消去
        CharDecidPic.Visible = False

        '選択キャラのセリフを非表示
        'キャラ選択メッセージを消去
        InfoWndBgPic.Visible = False

        '選択BGMを再生
        ms.BGM_Play(GameSetting.SelectBGM, True)
    End Sub

    'キャラの情報を書き換え
    Private Sub CharChange()
        ' Hides every cursor within EntryCount, then shows the one for ChoiceCharNo. Called on
        ' entry and on each hover over a different character.
        Dim i As Integer
        For i = 0 To GameSetting.EntryCount - 1
            'キャラカーソルの非表示
            Ro_SelectBtnPic(i).Visible = False
        Next i
        'キャラカーソルの表示
        Ro_SelectBtnPic(ChoiceCharNo).Visible = True

        If GameSetting.InfoPic_Enabled = True Then
            'キャラ紹介用背景を作成
            MakeInfoWndBgImg()
            ' MakeInfoWndBgImg must run first: it redraws TempSelectBtnPic with the new cursor,
            ' and CompoundPic then crops that backdrop under CharInfoPic before drawing InfoPic on
            ' top.
            CompoundPic(CharInfoPic, InfoPic(ChoiceCharNo).Image, TempSelectBtnPic.Image)
        End If
    End Sub

    'キャラ選択ボタン画像の作成
    Public Sub MakeSelectBtnImg()
        ' Builds all button images in two passes over SelectBtn_ZOrder. The first pass gives each
        ' normal button the buttons drawn before it as background. The second gives each rollover
        ' image every other button as background.
        Dim i, x As Integer
        With TempSelectBtnPic
            .Refresh()
            ' A new Bitmap starts fully transparent, so the backdrop holds only what this method
            ' draws into it.
            .Image = New Bitmap(.Width, .Height)
            Dim g As Graphics = Graphics.FromImage(.Image)

            For x = 0 To GameSetting.EntryCount - 1
                ' ZOrder entries that point past the last entry are skipped. For example,
                ' EntryCount = 2 with ZOrder {2, 0, 1} draws 0, then 1.
                If GameSetting.SelectBtn_ZOrder(x) <= GameSetting.EntryCount - 1 Then
                    With SelectBtnPic(GameSetting.SelectBtn_ZOrder(x))
                        If ExtraPlayFlag = False Then
                            If GameSetting.SelectBtn_MonoEffect = True Then
                                ' CompoundPic runs before DrawImage, so this button's background
                                ' holds only the buttons lower in the z-order; the button is then
                                ' added to the backdrop for the next ones.
                                CompoundPic(SelectBtnPic(GameSetting.SelectBtn_ZOrder(x)), PictureDraw.MonotoneEffect(SelectPic(GameSetting.SelectBtn_ZOrder(x)).Image, 0), TempSelectBtnPic.Image)
                                'モノクロ処理後、描画
                                g.DrawImage(PictureDraw.MonotoneEffect(SelectPic(GameSetting.SelectBtn_ZOrder(x)).Image, 0), .Left, .Top, .Width, .Height)
                            Else
                                CompoundPic(SelectBtnPic(GameSetting.SelectBtn_ZOrder(x)), SelectPic(GameSetting.SelectBtn_ZOrder(x)).Image, TempSelectBtnPic.Image)
                                g.DrawImage(SelectPic(GameSetting.SelectBtn_ZOrder(x)).Image, .Left, .Top, .Width, .Height)
                            End If
                        Else
                            ' In extra mode an uncleared character is neither composited nor added
                            ' to the backdrop, so later buttons do not show it behind them.
                            If sd.GameClearFlag(GameSetting.SelectBtn_ZOrder(x)) = True Then
                                If GameSetting.SelectBtn_MonoEffect = True Then
                                    'モノクロ処理後、描画
                                    CompoundPic(SelectBtnPic(GameSetting.SelectBtn_ZOrder(x)), PictureDraw.MonotoneEffect(SelectPic(GameSetting.SelectBtn_ZOrder(x)).Image, 0), TempSelectBtnPic.Image)
                                    g.DrawImage(PictureDraw.MonotoneEffect(SelectPic(GameSetting.SelectBtn_ZOrder(x)).Image, 0), .Left, .Top, .Width, .Height)
                                Else
                                    CompoundPic(SelectBtnPic(GameSetting.SelectBtn_ZOrder(x)), SelectPic(GameSetting.SelectBtn_ZOrder(x)).Image, TempSelectBtnPic.Image)
                                    g.DrawImage(SelectPic(GameSetting.SelectBtn_ZOrder(x)).Image, .Left, .Top, .Width, .Height)
                                End If
                            End If
                        End If
                    End With
                End If
            Next x

            ' Second pass: for each rollover image, the backdrop is rebuilt from scratch.
            For i = 0 To GameSetting.EntryCount - 1
                If GameSetting.SelectBtn_ZOrder(i) <= GameSetting.EntryCount - 1 Then
                    .Refresh()
                    ' A fresh bitmap replaces the backdrop. The old Graphics is disposed and a new
                    ' one is bound to the new image, because the old one would still draw into the
                    ' discarded bitmap.
                    .Image = New Bitmap(.Width, .Height)
                    g.Dispose()
                    g = Graphics.FromImage(.Image)


                    'キャラ選択カーソル画像の作成
                    If ExtraPlayFlag = False Then
                        For x = 0 To GameSetting.EntryCount - 1
                            ' Unlike the first pass, every other valid button is drawn, including
                            ' those above i in the z-order, so the rollover shows all neighbours
                            ' behind it.
                            If GameSetting.SelectBtn_ZOrder(x) <= GameSetting.EntryCount - 1 And GameSetting.SelectBtn_ZOrder(i) <> GameSetting.SelectBtn_ZOrder(x) Then
                                With SelectBtnPic(GameSetting.SelectBtn_ZOrder(x))
                                    'モノクロ処理後、描画
                                    If GameSetting.SelectBtn_MonoEffect = True Then
                                        g.DrawImage(PictureDraw.MonotoneEffect(SelectPic(GameSetting.SelectBtn_ZOrder(x)).Image, 0), .Left, .Top, .Width, .Height)
                                    Else
                                        g.DrawImage(SelectPic(GameSetting.SelectBtn_ZOrder(x)).Image, .Left, .Top, .Width, .Height)
                                    End If
                                End With
                            End If
                        Next x
                        ' The rollover for ZOrder(i) is composited over a backdrop that excludes
                        ' its own normal image, so the cursor does not show its own button
                        ' underneath.
                        CompoundPic(Ro_SelectBtnPic(GameSetting.SelectBtn_ZOrder(i)), Ro_SelectPic(GameSetting.SelectBtn_ZOrder(i)).Image, TempSelectBtnPic.Image)
                    Else
                        ' In extra mode only cleared characters get a rollover image, and only
                        ' cleared neighbours appear in its backdrop.
                        If sd.GameClearFlag(GameSetting.SelectBtn_ZOrder(i)) = True Then
                            For x = 0 To GameSetting.EntryCount - 1
                                If GameSetting.SelectBtn_ZOrder(x) <= GameSetting.EntryCount - 1 And GameSetting.SelectBtn_ZOrder(i) <> GameSetting.SelectBtn_ZOrder(x) And sd.GameClearFlag(GameSetting.SelectBtn_ZOrder(x)) = True Then
                                    With SelectBtnPic(GameSetting.SelectBtn_ZOrder(x))
                                        'モノクロ処理後、描画
                                        If GameSetting.SelectBtn_MonoEffect = True Then
                                            g.DrawImage(PictureDraw.MonotoneEffect(SelectPic(GameSetting.SelectBtn_ZOrder(x)).Image, 0), .Left, .Top, .Width, .Height)
                                        Else
                                            g.DrawImage(SelectPic(GameSetting.SelectBtn_ZOrder(x)).Image, .Left, .Top, .Width, .Height)
                                        End If
                                    End With
                                End If
                            Next x
                            CompoundPic(Ro_SelectBtnPic(GameSetting.SelectBtn_ZOrder(i)), Ro_SelectPic(GameSetting.SelectBtn_ZOrder(i)).Image, TempSelectBtnPic.Image)
                        End If
                    End If
                End If
            Next i

            ' Closes the last Graphics. TempSelectBtnPic is left holding the last backdrop built;
            ' MakeInfoWndBgImg overwrites it before it is used again.
            g.Dispose()
        End With
    End Sub

    '背景を切り出して画像を合成
    Public Sub CompoundPic(ByVal p As PictureBox, ByVal Img As Image, ByVal TempImg As Image)
        ' Makes p look transparent. It copies the region of TempImg at p's own Left/Top and size
        ' into p, then stretches Img over it. For example, p at (100,50) sized 80×120 takes
        ' TempImg's rectangle (100,50,80,120). TempImg must therefore share the coordinate space
        ' of p's position.
        Dim g As Graphics
        Dim rc As Rectangle
        With p
            .Refresh()
            .Image = New Bitmap(.Width, .Height)
            g = Graphics.FromImage(.Image)
            'メモリイメージのキャンパスサイズの比率で切り取り位置とサイズを相対的に決定する
            rc = New Rectangle(p.Left, p.Top, .Width, .Height)
            'メモリイメージに背景画像を描出する
            g.DrawImage(TempImg, 0, 0, rc, GraphicsUnit.Pixel)
            ' Img is scaled to p's full client size, whatever its own dimensions.
            g.DrawImage(Img, 0, 0, .Width, .Height)
            g.Dispose()
        End With
    End Sub

    'キャラ紹介用背景を作成
    Public Sub MakeInfoWndBgImg()
        ' Rebuilds TempSelectBtnPic as every shown button except the chosen one, plus the chosen
        ' rollover cursor. It is the background used for CharInfoPic, CharDecidPic and the info
        ' window.
        Dim x As Integer
        With TempSelectBtnPic
            .Refresh()
            .Image = New Bitmap(.Width, .Height)
            Dim g As Graphics = Graphics.FromImage(.Image)

            ' After a click with SelectBtn_Visible off, CharDecided has hidden the buttons. The
            ' backdrop is therefore left as an empty transparent bitmap so composited images do
            ' not show buttons that are no longer visible.
            If GameSetting.SelectBtn_Visible = False And BtnClickFlag = True Then g.Dispose() : Exit Sub
            If ExtraPlayFlag = False Then
                For i = 0 To GameSetting.EntryCount - 1
                    ' The chosen character's normal image is skipped because its rollover cursor
                    ' is drawn in that spot afterwards.
                    If GameSetting.SelectBtn_ZOrder(i) <= GameSetting.EntryCount - 1 And GameSetting.SelectBtn_ZOrder(i) <> ChoiceCharNo Then
                        With SelectBtnPic(GameSetting.SelectBtn_ZOrder(i))
                            If GameSetting.SelectBtn_MonoEffect = True Then
                                'モノクロ処理後、描画
                                g.DrawImage(PictureDraw.MonotoneEffect(SelectPic(GameSetting.SelectBtn_ZOrder(i)).Image, 0), .Left, .Top, .Width, .Height)
                            Else
                                g.DrawImage(SelectPic(GameSetting.SelectBtn_ZOrder(i)).Image, .Left, .Top, .Width, .Height)
                            End If
                        End With
                    End If
                Next i
            Else
                For i = 0 To GameSetting.EntryCount - 1
                    ' Extra mode adds the cleared-only condition, matching which buttons
                    ' SelectFormShown made visible.
                    If GameSetting.SelectBtn_ZOrder(i) <= GameSetting.EntryCount - 1 And GameSetting.SelectBtn_ZOrder(i) <> ChoiceCharNo And sd.GameClearFlag(GameSetting.SelectBtn_ZOrder(i)) = True Then
                        With SelectBtnPic(GameSetting.SelectBtn_ZOrder(i))
                            If GameSetting.SelectBtn_MonoEffect = True Then
                                'モノクロ処理後、描画
                                g.DrawImage(PictureDraw.MonotoneEffect(SelectPic(GameSetting.SelectBtn_ZOrder(i)).Image, 0), .Left, .Top, .Width, .Height)
                            Else
                                g.DrawImage(SelectPic(GameSetting.SelectBtn_ZOrder(i)).Image, .Left, .Top, .Width, .Height)
                            End If
                        End With
                    End If
                Next i

            End If

            ' The cursor is drawn last so it sits above every button in the backdrop.
            With Ro_SelectBtnPic(ChoiceCharNo)
                'キャラ選択カーソルの描画
                g.DrawImage(Ro_SelectPic(ChoiceCharNo).Image, .Left, .Top, .Width, .Height)

            End With

            g.Dispose()
        End With
    End Sub

    'キャラ選択カーソルのマウスオーバー処理
    Private Sub SelectBtnPic_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Hover is ignored once a character has been clicked, so the choice cannot change during
        ' the decision sequence.
        If BtnClickFlag = True Then Exit Sub
        'キャラ番号の設定
        'キャラ選択時変化
        ChoiceCharNo = CShort(CType(sender, PictureBox).Tag)
        CharChange()
    End Sub

    'キャラ選択カーソルをクリック時の処理
    Private Sub Ro_SelectBtnPic_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' The flag is checked and set before the SE starts, so a second click during the
            ' sequence does nothing.
            If BtnClickFlag = True Then Exit Sub
            BtnClickFlag = True
            'キャラ選択SEの再生
            ms.SE_Play(GameSetting.SelectSE)
            ' CharDecided runs from SeepTimer1's Tick instead of inline, after the timer's
            ' interval has elapsed.
            SeepTimer1.Enabled = True
        End If
    End Sub

    'キャラ選択カーソルをクリックした時のイベントハンドラ
    Private Sub SeepTimer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SeepTimer1.Tick
        'キャラ選択時イベントハンドラのタイマーを停止
        SeepTimer1.Enabled = False

        'キャラ選択が決定されるまでの処理
        CharDecided()
    End Sub

    'キャラが選択された時の処理
    Private Sub CharDecided()
        ' Finalises the choice visually. It optionally hides the buttons, rebuilds the backdrop,
        ' swaps the info picture for the decision picture, shows the speech window and voice, and
        ' then hands off to MsgVoiceWaitTimer.
        Dim i As Integer
        ' Buttons are hidden before MakeInfoWndBgImg runs, which, with BtnClickFlag set, then
        ' leaves the backdrop empty.
        If GameSetting.SelectBtn_Visible = False Then
            'キャラ選択ボタンを非表示
            For i = 0 To GameSetting.EntryCount - 1
                SelectBtnPic(i).Visible = False
                Ro_SelectBtnPic(i).Visible = False
            Next i
        End If

        'キャラ紹介用背景を作成
        MakeInfoWndBgImg()

        ' CharInfoPic is replaced by CharDecidPic, which is composited over the same backdrop at
        ' its own position.
        If GameSetting.InfoPic_Enabled = True Then
            'キャラ情報紹介を非表示にする
            CharInfoPic.Visible = False

            'キャラ選択説明用メッセージの作成・描画
            CompoundPic(CharDecidPic, DecidPic(ChoiceCharNo).Image, TempSelectBtnPic.Image)
            CharDecidPic.Visible = True
        End If

        ' With the info window enabled, the line is typed out in md_InfoWnd and the voice is
        ' played together with it.
        If GameSetting.InfoWnd_Enabled = True Then
            'キャラ選択用セリフウィンドウに、紹介用背景を描出
            CompoundInfoWndPic()

            ' The window is cleared before the line starts, so no text from a previous message
            ' remains.
            md_InfoWnd.DrawMsgStr("")
            'キャラ選択メッセージの作成・描画
            InfoWndBgPic.Visible = True
            md_InfoWnd.DrawMsgChar(GameSetting.InfoMsg(ChoiceCharNo))
            ms.Voice_Play(GameSetting.InfoVoice(ChoiceCharNo))

            '文字描画待ち
            If ms.VoicePlaying = False Then
                ' The pause before entering the game depends on whether a voice started. Without
                ' one, the pause is 3000 ms when MsgSpeed is 10 or less and 2000 ms otherwise; for
                ' example, MsgSpeed 15 gives 2000. With a voice it is 1000 ms, since
                ' MsgVoiceWaitTimer already waits for the voice to end.
                If us.MsgSpeed <= 10 Then
                    SeepTimer2.Interval = 3000
                Else
                    SeepTimer2.Interval = 2000
                End If
            Else
                SeepTimer2.Interval = 1000
            End If
            ' Exit Sub keeps the path below, for when the info window is disabled, from playing
            ' the voice a second time.
            MsgVoiceWaitTimer.Enabled = True
            Exit Sub
        End If
        ' Without the info window only the voice plays. The pause is 3000 ms if no voice is
        ' playing and 1000 ms otherwise.
        ms.Voice_Play(GameSetting.InfoVoice(ChoiceCharNo))
        If ms.VoicePlaying = False Then
            SeepTimer2.Interval = 3000
        Else
            SeepTimer2.Interval = 1000
        End If
        MsgVoiceWaitTimer.Enabled = True
    End Sub

    ''' <summary>
    ''' Makes InfoWndBgPic look transparent over the button backdrop and the decision picture. It
    ''' merges both into TempInfoWndBgPic, then crops the area under InfoWndBgPic.
    ''' </summary>
    Public Sub CompoundInfoWndPic()
        Dim TempRec As Rectangle
        Dim g As Graphics
        With TempInfoWndBgPic
            .Refresh()
            .Image = New Bitmap(.Width, .Height)
            g = Graphics.FromImage(.Image)
            ' The button backdrop is stretched to TempInfoWndBgPic's size, so the later crop
            ' assumes both share one coordinate space.
            g.DrawImage(TempSelectBtnPic.Image, 0, 0, .Width, .Height)
            If GameSetting.InfoPic_Enabled = True Then
                'キャラ選択説明用メッセージの作成・描画
                With CharDecidPic
                    ' The decision picture is drawn at CharDecidPic's own position, so it shows
                    ' through the window where they overlap.
                    g.DrawImage(DecidPic(ChoiceCharNo).Image, .Left, .Top, .Width, .Height)
                End With
            End If
            g.Dispose()
        End With

        ' The crop uses InfoWndBgPic's Left/Top, the same technique as CompoundPic.
        With InfoWndBgPic

            .Refresh()
            .Image = New Bitmap(.Width, .Height)
            g = Graphics.FromImage(.Image)
            'メモリイメージのキャンパスサイズの比率で切り取り位置とサイズを相対的に決定する
            TempRec = New Rectangle(.Left, .Top, .Width, .Height)
            'メモリイメージに背景画像を描出する
            g.DrawImage(TempInfoWndBgPic.Image, 0, 0, TempRec, GraphicsUnit.Pixel)
            g.Dispose()
        End With
    End Sub

    Private Sub MsgVoiceWaitTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsgVoiceWaitTimer.Tick
        ' SeepTimer2 starts only after both the voice and the typed message have finished. A click
        ' on the info window can cut either one short.
        If ms.VoicePlaying = False And md_InfoWnd.MW_Drawing = False Then
            MsgVoiceWaitTimer.Enabled = False
            SeepTimer2.Enabled = True
        End If
    End Sub

    Private Sub SeepTimer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SeepTimer2.Tick
        ' Stopping SeepTimer2 first makes the transition run once. Clearing BtnClickFlag
        ' re-enables input for the game screen.
        SeepTimer2.Enabled = False
        'クリックフラグを下げる
        BtnClickFlag = False
        'BGM停止
        ms.BGM_Stop()
        'メインフォームを表示
        SelectBgPic.Visible = False

        GameFormShown()
    End Sub

    Private Sub infoWndPic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InfoWndPic.Click
        ' The first click while text is typing sets MW_Cancel. A click after typing stops the
        ' voice, which lets MsgVoiceWaitTimer move on.
        If md_InfoWnd.MW_Drawing = True Then
            'セリフ送り停止
            md_InfoWnd.MW_Cancel = True
        Else
            ms.Voice_Stop()
        End If
    End Sub

    Private Sub SelectBgPic_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SelectBgPic.MouseUp
        'ゲームオプションフォームを表示
        If BtnClickFlag = False Then
            ' A right-click on the select background opens the same options dialog as on the
            ' title, under the same BtnClickFlag guard.
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Dim OptForm As New OptionForm(ms, us)
                OptForm.ShowDialog()
                OptForm.Dispose()
            End If
        End If
    End Sub

#End Region


#Region "ゲームフォームの初期処理"
    'ゲームフォームが表示された時の初期処理
    Private Sub GameFormShown()
        ' Settings are decrypted first, then both readers run, then the temp GameSetting.dat is
        ' removed. Reordering these steps would leave the readers without the file or leave it on
        ' disk.
        Crypto.Decryption(DataFolderPath, "GameSetting.dat", CryptoKey)

        ' ルート指定をクリア
        GameSetting.RouteSetting = ""

        'ゲームフォームの設定ファイル読込
        ReadGameFormSetting()

        'ゲームフォームに使用される画像をリソースから読み込み
        ReadGameFormImg()

        My.Computer.FileSystem.DeleteFile(TempFolderPath & "\" & "GameSetting.dat")

        'ライフ表示
        For i As Integer = 0 To 5
            ' All six life icons per side are hidden; GameStartSetting shows the ones the life
            ' option needs.
            P_LifePic(i).Visible = False
            C_LifePic(i).Visible = False
        Next

        PLifeCountPic.Visible = False
        CLifeCountPic.Visible = False

        'コンピュータの選択表示
        ComChoicePic.Visible = False

        'プレイヤーの選択表示
        LR_ChoicePic(0).Visible = False
        ' Both left/right choice indicators and the computer's indicator start hidden.
        LR_ChoicePic(1).Visible = False
        LR_ComChoicePic.Visible = False

        'もっとウィンドウの消去
        MoreWndPic.Visible = False
        'あとでウィンドウの消去
        LaterWndPic.Visible = False

        'メッセージウィンドウの表示
        MsgWndPic.Visible = True
        ' The message window is cleared so text from a previous round or character does not
        ' remain.
        md_MsgWnd.DrawMsgStr("")

        'スタッフロールの初期化
        StaffrollPic.Visible = False
        PictureBoxImgFormat(StaffrollPic)

        'プレイヤーの選択表示
        For i As Integer = 0 To 2
            ' The three choice images and their unselected images start hidden; GameStartSetting
            ' reveals the choice images.
            ChoicePic(i).Visible = False
            NoChoicePic(i).Visible = False
        Next

        'プレイヤーの表示
        If GameSetting.FaceFlag = True Then
            FacePic.Visible = True
        Else
            FacePic.Visible = False
        End If

        'コンピュータのコントロール(仮)
        ComChoicePic.Image = ChoicePic(0).Image

        'キャラの表示
        MainPic.Visible = True

        ' ShownForm marks the game screen as the current view for code that checks it.
        ShownForm = 2

        '各変数初期化
        GameSettingFormat()
        '各パーツの初期表示及び、初期処理
    End Sub

    ''' <summary>
    ''' Resets per-round state, picks the event label prefix for ChoiceCharNo, builds and normalises
    ''' RouteSetting, then either plays the opening event or goes straight to GameStartSetting.
    ''' </summary>
    Public Sub GameSettingFormat()
        Dim x, j, i As Integer
        Dim ScriptLine, RouteName As String
        'ゲームスタート出力フラグ(シーン選択時使用)

        GamePlayFlag = False
        'もっと見る選択時のフラグ
        MoreEventFlag = False
        'yesを選択したかどうかのフラグ
        MoreYesFlag = False
        'NOを選択したかどうかのフラグ
        MoreNoFlag = False
        'イベントの表示
        EventShowFlag = False

        NextJankenFlag = False

        SelectFlag = False

        'イベント中に開始されたBGM名
        EventBGM = "Nothing"
        'じゃんけんを開始した時の、プレイヤーの選択情報
        RandamDraw = 0

        'メッセージの描画初期化
        MsgPointer = 0
        'メッセージウィンドウを表示するかどうか
        MsgWndDrawFlag = True

        'タイムオーバーフラグを初期化
        TimeOverFlag = False

        'ゲームスタートメッセージ後のイベントからのラベルフラグを初期化
        For j = 0 To AdminLabelFlag.Length - 1
            ' AdminLabelFlag is jagged, so each inner array is walked with its own length and
            ' every flag is cleared.
            For i = 0 To AdminLabelFlag(j).Length - 1
                AdminLabelFlag(j)(i) = False
            Next
        Next

        'Sign
        Select Case ChoiceCharNo
            ' Each character index maps to the prefix used by its event labels. An index outside
            ' 0–2 leaves Sign unchanged from the previous round.
            Case 0
                Sign = ("#e_")
                '<event #e_opening>
            Case 1
                Sign = ("#n_")
                '<event #n_opening>
            Case 2
                Sign = ("#h_")
                '<event #h_opening>
        End Select

        'ルート選択設定

        If GameSetting.RouteSetting = "" Then
            ' Every script line that starts with "<event " plus Sign becomes a route entry. For
            ' example, with Sign "#e_", "<event #e_opening>" gives Substring(6+1+3) = "opening>",
            ' which the next step trims to "opening". That appends "opening//< :メイン>$$".
            For x = 0 To EventScript.Items.Count - 1
                ScriptLine = EventScript.Items.Item(x)
                RouteName = ""
                ' IndexOf must equal 0, so the tag has to begin the line; matches later in the
                ' line are ignored.
                If ScriptLine.IndexOf("<event " & Sign) = 0 Then
                    'RouteName = 同一サインを除外したラベル名
                    RouteName = ScriptLine.Substring(6 + 1 + Sign.Length)
                    RouteName = RouteName.Remove(RouteName.Length - 1)
                    'RouteSetting = ルート名と選択肢
                    GameSetting.RouteSetting += RouteName & "//< :メイン>" & "$$"
                End If
            Next
        End If
        ' Normalisation runs even when RouteSetting came from the settings file, so both sources
        ' end up in the same format.
        GameSetting.RouteSetting = RouteSettingConv(GameSetting.RouteSetting)
        'RouteSetting = "イベントラベル名//[選択番号]>…>$$…イベントラベル名//< :メイン>$$"

        '画像の初期化
        'オープニングを再生するかどうかの処理
        If GameSetting.OpeningFlag = True Then
            ' Stand-picture z-order is reset to 0,1,2 and the flags cleared before the opening
            ' event draws anything.
            For i = 0 To 2
                TempStandPic_ZOrder(i) = i
                StandPic_ZOrder(i) = i
                StandPicFlag(i) = False
                PictureBoxImgFormat(StandPic(i))
            Next

            ' MainPic is saved to BackupMainPic before the opening changes it; GameStartSetting
            ' copies it back afterwards.
            ImageCopy(MainPic, BackupMainPic)


            ' TempMainPic starts from the same image as MainPic.
            ImageCopy(MainPic, TempMainPic)


            If GameSetting.FaceFlag = True Then
                ' The face icon is backed up only when it is in use, matching the restore in
                ' GameStartSetting.
                ImageCopy(FacePic, BackupFacePic)
            End If

            'イベント開始(Open)
            If EventProcessing(Sign, "opening") = True Then
                'メッセージ描画中であれば強制終了
                If md_MsgWnd.MW_Drawing = True Then
                    ' When EventProcessing returns True, any message still typing is stopped by
                    ' disabling its timer and clearing MW_Drawing, so the start message is not
                    ' mixed with it.
                    md_MsgWnd.DrawMsgTimer.Enabled = False
                    md_MsgWnd.MW_Drawing = False
                End If
                GameStartSetting()
            End If
        Else
            GameStartSetting()
        End If
    End Sub

    'ルートの設定を組み直し処理
    Private Function RouteSettingConv(ByVal TempRouteSetting As String) As String
        ' Splits the input on "$$". Each entry keeps its label up to "//<", then at most five
        ' ">,<"-terminated options, then gets " :メイン>$$" appended. For example,
        ' "a//<1>,<2>,<3>,<4>,<5>,<6>,< :メイン>$$" becomes "a//<1>,<2>,<3>,<4>,<5>,< :メイン>$$". Text
        ' after the last "$$" is dropped.
        RouteSettingConv = ""
        Dim TempStr As String
        Dim i, k As Integer
        Dim ExitFlag As Boolean = False
        '1つ目ルートを選択、2つ目以降がある場合、(2つ目以降のルートを削除)
        While ExitFlag = False
            i = TempRouteSetting.IndexOf("$$")
            If i > -1 Then
                'ルート名を取り出し
                TempStr = TempRouteSetting.Remove(i)
                '残りのルート設定を更新
                TempRouteSetting = TempRouteSetting.Substring(i + 2)
                '選択肢のセットの無いルート設定を作成

                'インデックスの設定
                i = TempStr.IndexOf("//<")
                ' Each entry is expected to contain "//<", because Remove needs the non-negative
                ' index IndexOf finds.
                RouteSettingConv &= TempStr.Remove(i) & "//<"
                TempStr = TempStr.Substring(i + 3)

                'RouteSettingConv = (2つ目以降のルートを削除)
                '余剰選択肢の除外
                Dim ExitFlag2 As Boolean = False
                k = 0
                While ExitFlag2 = False

                    i = TempStr.IndexOf(">,<")
                    If i > -1 Then
                        RouteSettingConv &= TempStr.Remove(i) & ">,<"
                        TempStr = TempStr.Substring(i + 3)
                        k = k + 1
                        If k >= 5 Then
                            ExitFlag2 = True
                        End If
                    Else
                        ExitFlag2 = True
                    End If
                End While

                ' Every entry ends with the same closing segment, whatever followed the kept
                ' options.
                RouteSettingConv &= " " & ":メイン>$$"
            Else
                ExitFlag = True
            End If
        End While
        'RouteSettingConv = "イベントラベル名,(<[選択番号]>,<…>,<)…イベントラベル名//< :メイン>$$"
    End Function

#Region "各種処理"
    '--各種処理(ゲーム開始時処理)--------------------------------------------------

    'ゲーム開始時処理
    Public Sub GameStartSetting()
        ' Shows life displays and choice controls, restores images saved before the opening, then
        ' starts the start message, voice and main BGM.
        Dim i, x As Integer
        'ライフカウント設定

        If GameSetting.LifeOpt = 0 Then
            'ライフ数を更新
            P_LifePic(0).Visible = True
            C_LifePic(0).Visible = True

            'アラビア数字ライフ用フォント(※非標準)
            DrawLifeCount(PLifeCountPic, "×" & P_LifeCount)
            ' The computer count puts "×" after the number and is right-aligned by DrawLifeCount,
            ' mirroring the player side.
            DrawLifeCount(CLifeCountPic, C_LifeCount & "×")

            PLifeCountPic.Visible = True
            CLifeCountPic.Visible = True
        Else
            'ライフ数を更新
            For i = 0 To GameSetting.P_LifeValue - 1
                P_LifePic(i).Visible = True
            Next

            For i = 0 To GameSetting.C_LifeValue - 1
                C_LifePic(i).Visible = True
            Next
        End If

        '項目の表示設定
        For i = 0 To 2
            ChoicePic(i).Visible = True
        Next i
        ComChoicePic.Visible = True

        'オープニング背景・顔(アイコン)を復元
        If GameSetting.OpeningFlag = True Then
            ' Restores the images backed up before the opening, so changes the opening made to the
            ' main and face pictures do not remain.
            ImageCopy(BackupMainPic, MainPic)

            If GameSetting.FaceFlag = True Then
                ImageCopy(BackupFacePic, FacePic)
            End If
        End If

        '開始時メッセージ処理
        md_MsgWnd.DrawMsgChar(GameSetting.StartingMsg)

        '開始時ボイス処理
        ms.Voice_Play(GameSetting.StartingVoice)

        'BGM処理
        ms.BGM_Play(GameSetting.MainBGM, True)

        'プレイヤーの選択を受け付ける
        P_ChoiceFlag = True
    End Sub

    'ライフカウント表示メソッド
    Private Sub DrawLifeCount(ByVal p As PictureBox, ByVal s As String)
        ' Renders s into a fresh TempLifeCountPic bitmap and hands that bitmap to p. Each call
        ' creates a new bitmap, so the box filled by the previous call keeps its own image.
        Dim w As Integer
        Dim g As Graphics
        Dim z As Integer
        With TempLifeCountPic
            .Refresh()
            .Image = New Bitmap(.Width, .Height)
            g = Graphics.FromImage(.Image)
            w = 0
            z = p.Name.IndexOf("CLifeCountPic")
            ' Right-alignment is chosen by the box's Name. For example, a 100 px box with 40 px of
            ' text gives w = 60; text wider than the box is clamped, giving w = 0.
            If z > -1 Then
                Dim size As Size = TextRenderer.MeasureText(g, s, Life_Font, Nothing,
                                                            TextFormatFlags.NoPrefix)

                If size.Width > .Width Then size.Width = .Width
                w = .Width - size.Width
            End If

            ' A gray copy one pixel right and down is drawn first as a shadow under the white
            ' text.
            TextRenderer.DrawText(g, s, Life_Font, New Point(w + 1, 1), Color.Gray,
                                TextFormatFlags.NoPrefix)

            TextRenderer.DrawText(g, s, Life_Font, New Point(w, 0), Color.White,
                                                    TextFormatFlags.NoPrefix)
            g.Dispose()
            p.Image = .Image
        End With
    End Sub

#End Region

#Region "各種処理(イベント対応)"
    'イベント開始処理
    Private Sub EventStartSetting()
        ' Prepares the screen for an event. It resets stand pictures, optionally hides the
        ' controls, clears the message and stops SE and voice. BGM is stopped only when
        ' EventBGMFlag is set, and EventBGM is reset then.
        Dim i As Integer

        'キャラクターの立ち絵を初期化
        For i = 0 To 2
            TempStandPic_ZOrder(i) = i
            StandPic_ZOrder(i) = i
            StandPicFlag(i) = False
            PictureBoxImgFormat(StandPic(i))
        Next

        '立ち絵・顔(アイコン)を初期化
        EventPicFlag = False
        EventFacePicFlag = False


        'ライフ・選択項目を一時的に非表示
        If GameSetting.HideControlFlag = True Then
            ' Controls are hidden only when HideControlFlag is set; EventEndSetting restores them
            ' under the same flag.
            ControlDraw(False)
        End If

        'メッセージウィンドウを消去
        md_MsgWnd.DrawMsgStr("")

        '現在再生されているSE,voi,BGMを停止
        ms.SE_Stop()
        ms.Voice_Stop()

        If GameSetting.EventBGMFlag = True Then
            EventBGM = "Nothing"
            ms.BGM_Stop()
        End If
    End Sub

    'イベント終了処理
    Private Sub EventEndSetting(Optional ByVal MoreEvent As Boolean = False)
        'ライフ・選択項目を表示
        If GameSetting.HideControlFlag = True Then
            ' MoreEvent = True leaves the SE playing, so a sound from the event carries into what
            ' follows.
            ControlDraw(True)
        End If
        If MoreEvent = False Then
            'SE停止
            ms.SE_Stop()
        End If
        ' Main BGM restarts only under EventBGMFlag, the same condition under which
        ' EventStartSetting stopped it.
        If GameSetting.EventBGMFlag = True Then
            '一時的にイベントBGMを停止したメインBGMを再生
            ms.BGM_Play(GameSetting.MainBGM, True)
        End If
    End Sub
#End Region

#Region "各種処理(エンディング)"
    'エンディング開始処理
    Private Sub EndingStartSetting()
        ' Like EventStartSetting, but controls are always hidden and BGM always stops. The
        ' backed-up images are copied into the Temp copies, with the same argument order used for
        ' the backups.
        Dim i As Integer

        'キャラクターの立ち絵を初期化
        For i = 0 To 2
            TempStandPic_ZOrder(i) = i
            StandPic_ZOrder(i) = i
            StandPicFlag(i) = False
            PictureBoxImgFormat(StandPic(i))
        Next

        '立ち絵・顔(アイコン)を初期化
        EventPicFlag = False
        EventFacePicFlag = False

        ImageCopy(BackupMainPic, TempMainPic)
        If GameSetting.FaceFlag = True Then
            ImageCopy(BackupFacePic, TempFacePic)
        End If

        ControlDraw(False)

        'メッセージウィンドウを消去
        md_MsgWnd.DrawMsgStr("")

        '現在再生されているSE,voi,BGMを停止
        ms.SE_Stop()
        ms.Voice_Stop()
        'メインBGMを停止
        EventBGM = "Nothing"
        ms.BGM_Stop()
    End Sub

    'エンディング終了処理
    Private Sub EndingEndSetting()
        'エンディング音声を停止
        ms.Voice_Stop()
        ' PlayMode 0 sets the clear flag only when the event that ran was this character's ending,
        ' for example "#e_ending". It then always saves and rolls the staff credits. PlayMode 1 is
        ' sequential play. Other modes do nothing after stopping audio.
        ms.BGM_Stop()

        '各モード処理
        Select Case GameSetting.PlayMode
            Case 0
                If ExeEventName = (Sign & "ending") Then
                    sd.GameClearFlag(ChoiceCharNo) = True
                End If

                '総当たりクリアのセーブ＆スタッフロールへ
                WriteSaveData()
                DrawStaffroll()
            Case 1
                ' A "subending" ends sequential play at once with a save and the staff roll.
                If ExeEventName = (Sign & "subending") Then
                    '一般クリアのセーブ＆スタッフロールへ
                    WriteSaveData()
                    DrawStaffroll()
                Else
                    If ChoiceCharNo < GameSetting.EntryCount - 1 Then
                        'メインフォーム初期化(キャラを順番にプレイ)
                        WriteSaveData()
                        ' Progress is saved before the index advances. For example, EntryCount 3
                        ' with ChoiceCharNo 1 moves to 2, and GameFormShown reruns with Sign
                        ' "#h_".
                        ChoiceCharNo += 1

                        ' MainPic is hidden before the game screen is rebuilt; GameFormShown makes
                        ' it visible again.
                        MainPic.Visible = False
                        GameFormShown()
                    Else
                        'スタッフロールへ
                        sd.GameClearFlag(0) = True
                        ' After the last character, only slot 0 is flagged as cleared. That slot
                        ' is what extra mode checks to offer character 0.
                        WriteSaveData()
                        DrawStaffroll()
                    End If
                End If
        End Select
    End Sub
#End Region

#Region "各種処理(コントロール部)"
    'ライフ・選択項目のコントロール部を隠す処理
    Private Sub ControlDraw(ByVal DrawFlag As Boolean)
        ' Shows or hides the lives and choice controls together; used around events and at the
        ' ending.
        LifeControlDraw(DrawFlag)
        ChoiceControlDraw(DrawFlag)
    End Sub

    'ライフのコントロール部
    Private Sub LifeControlDraw(ByVal DrawFlag As Boolean)
        Dim i As Integer

        ' The same LifeOpt branches as GameStartSetting, so exactly the icons shown there are
        ' toggled here.
        If GameSetting.LifeOpt = 0 Then
            'ライフ数を更新
            P_LifePic(0).Visible = DrawFlag
            C_LifePic(0).Visible = DrawFlag
            PLifeCountPic.Visible = DrawFlag
            CLifeCountPic.Visible = DrawFlag
        Else
            'ライフ数を非表示
            For i = 0 To GameSetting.P_LifeValue - 1
                P_LifePic(i).Visible = DrawFlag
            Next

            For i = 0 To GameSetting.C_LifeValue - 1
                C_LifePic(i).Visible = DrawFlag
            Next
        End If
    End Sub

    '選択項目のコントロール部
    Private Sub ChoiceControlDraw(ByVal DrawFlag As Boolean)
        ' The current choice toggles ChoicePic, and the other two toggle NoChoicePic. ChoicePic
        ' for the other indices is left as it was.
        Dim i As Integer

        '選択処理
        ChoicePic(P_ChoiceValue).Visible = DrawFlag
        For i = 0 To 2
            If i <> P_ChoiceValue Then
                NoChoicePic(i).Visible = DrawFlag
            End If
        Next i
        ComChoicePic.Visible = DrawFlag
    End Sub

#End Region


#End Region
End Class
