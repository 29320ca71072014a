' Runs the end of each round and what follows it: deciding win or lose, updating life counters,
' the "play again?" window, the staff roll, the game-over screen and saving. Judgment and
' Later_Judgment choose an outcome and pass control to PlayerWin, PlayerLose or RePlayJanken. The
' outcome handlers set JudgmentResult, back up MainPic and FacePic, then overlay the outcome
' pictures. DrawMoreWndStr stores the text positions and sizes in MoreStr_Point and MoreStr_Size,
' and DrawMoreStrRect and the mouse handlers reuse them, so DrawMoreWndStr must run first. The
' staff roll advances one message per StaffrollTimer tick through MsgPointer and ends on the title
' screen.
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.TextFormatFlags  'MoreWndPicの文字列を描画する際に必要
Imports System.Threading   '処理速度制限のためSleepを使用する場合必要

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Judgment関連"
    ''' <summary>
    ''' Picks 0 or 1 at random as the computer's side and compares it with LR_ChoiceValue. When
    ''' J_JudgmentResult is 1, a match is a player win; otherwise a match is a player loss. Any
    ''' mismatch hides this round's controls, shows the choice controls again and restarts janken.
    ''' </summary>
    Private Sub Judgment(ByVal LR_ChoiceValue As Integer)
        Dim CharValue As Integer = New Random().Next(2)
        If J_JudgmentResult = 1 Then
            If CharValue = 0 Then
                ImageCopy(C_LeftFacePic, LR_ComChoicePic)
            Else
                ImageCopy(C_RightFacePic, LR_ComChoicePic)
            End If
            ' DoEvents lets the copied picture paint before Sleep blocks the UI thread for one
            ' second; without it the result would appear only after the pause.
            My.Application.DoEvents()
            Thread.Sleep(1000)
            If LR_ChoiceValue = CharValue Then
                LR_ChoiceControlDraw(False)
                PlayerWin()
            Else
                ChoiceControlDraw(True)
                LR_ChoiceControlDraw(False)
                RePlayJanken()
                md_MsgWnd.DrawMsgChar(GameSetting.JankenMsg2)
                ms.Voice_Play(GameSetting.JankenVoice2)
            End If
        Else
            ' Only this branch stops the cycling timer before showing the computer's final side,
            ' so the random pick is not overwritten on screen.
            LR_RandamDrawTimer.Enabled = False  'タイマー停止
            ImageCopy(TurnsPic(CharValue), LR_ComChoicePic)
            My.Application.DoEvents()
            Thread.Sleep(1000)
            If LR_ChoiceValue = CharValue Then
                LR_ChoiceControlDraw(False)
                PlayerLose()
            Else
                ChoiceControlDraw(True)
                LR_ChoiceControlDraw(False)
                RePlayJanken()
                md_MsgWnd.DrawMsgChar(GameSetting.JankenMsg2)
                ms.Voice_Play(GameSetting.JankenVoice2)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows or hides the computer's side picture and both player choice pictures together.
    ''' </summary>
    Private Sub LR_ChoiceControlDraw(ByVal DrawFlag As Boolean)
        LR_ComChoicePic.Visible = DrawFlag
        LR_ChoicePic(0).Visible = DrawFlag
        LR_ChoicePic(1).Visible = DrawFlag
    End Sub

    ''' <summary>
    ''' Values 0 and 1 of LaterValue win on the pairs (0,1), (1,2) and (2,0) of P_ChoiceValue and
    ''' C_ChoiceValue; any other LaterValue uses the reversed pairs. Example: P=0 and C=1 wins under
    ''' LaterValue 0 but loses under LaterValue 2. Equal values match neither table, so a tie always
    ''' goes to PlayerLose.
    ''' </summary>
    Private Sub Later_Judgment(ByVal SleepTime As Integer)
        My.Application.DoEvents()
        Thread.Sleep(SleepTime)
        If LaterValue = 0 Or LaterValue = 1 Then
            If P_ChoiceValue = 0 And C_ChoiceValue = 1 Then
                PlayerWin()
            ElseIf P_ChoiceValue = 1 And C_ChoiceValue = 2 Then
                PlayerWin()
            ElseIf P_ChoiceValue = 2 And C_ChoiceValue = 0 Then
                PlayerWin()
            Else
                PlayerLose()
            End If
        Else
            If P_ChoiceValue = 0 And C_ChoiceValue = 2 Then
                PlayerWin()
            ElseIf P_ChoiceValue = 1 And C_ChoiceValue = 0 Then
                PlayerWin()
            ElseIf P_ChoiceValue = 2 And C_ChoiceValue = 1 Then
                PlayerWin()
            Else
                PlayerLose()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets JudgmentResult to 1 and takes one life from the computer. The count never goes below 0;
    ''' at 0 only the message, voice and pictures run.
    ''' </summary>
    Private Sub PlayerWin()
        JudgmentResult = 1
        If C_LifeCount > 0 Then
            'コンピュータの体力を減らす
            C_LifeCount -= 1
            ' With LifeOpt 0, life is shown as text, for example "2×". Otherwise the icon at
            ' C_LifeIndex is turned monotone and the index moves on to the next icon.
            If GameSetting.LifeOpt = 0 Then
                DrawLifeCount(CLifeCountPic, C_LifeCount & "×")
            Else
                C_LifePic(C_LifeIndex).Image = MonotoneEffect(C_LifePic(C_LifeIndex).Image, 0)
                C_LifeIndex += 1
            End If
        End If
        md_MsgWnd.DrawMsgChar(GameSetting.PW_Msg)
        ms.Voice_Play(GameSetting.PW_Voice)
        ' The current main and face images are copied to backups before the win pictures replace
        ' them, so later code can restore the scene.
        ImageCopy(MainPic, BackupMainPic)
        If GameSetting.FaceFlag = True Then ImageCopy(FacePic, BackupFacePic)
        If PW_PicFlag = True Then ImageCopy(PW_Pic, MainPic)
        If PW_FacePicFlag = True Then ImageCopy(PW_FacePic, FacePic)
    End Sub

    ''' <summary>
    ''' Sets JudgmentResult to 2. While ExtraPlayFlag is True the player loses no life, though the
    ''' loss message, voice and pictures still play. The text form puts the sign first, for example
    ''' "×2".
    ''' </summary>
    Private Sub PlayerLose()
        JudgmentResult = 2
        If ExtraPlayFlag = False Then
            If P_LifeCount > 0 Then
                'プレイヤーの体力を減らす
                P_LifeCount -= 1
                If GameSetting.LifeOpt = 0 Then
                    DrawLifeCount(PLifeCountPic, "×" & P_LifeCount)
                Else
                    P_LifePic(P_LifeIndex).Image = MonotoneEffect(P_LifePic(P_LifeIndex).Image, 0)
                    P_LifeIndex += 1
                End If
            End If
        End If
        md_MsgWnd.DrawMsgChar(GameSetting.CW_Msg)
        ms.Voice_Play(GameSetting.CW_Voice)
        ImageCopy(MainPic, BackupMainPic)
        If GameSetting.FaceFlag = True Then ImageCopy(FacePic, BackupFacePic)
        If CW_PicFlag = True Then ImageCopy(CW_Pic, MainPic)
        If CW_FacePicFlag = True Then ImageCopy(CW_FacePic, FacePic)
    End Sub

    ''' <summary>
    ''' Sets JudgmentResult to 0 and shows the draw message and pictures. Life counts are not
    ''' changed.
    ''' </summary>
    Private Sub PlayerDraw()
        JudgmentResult = 0
        md_MsgWnd.DrawMsgChar(GameSetting.DrawMsg)
        ms.Voice_Play(GameSetting.DrawVoice)
        ImageCopy(MainPic, BackupMainPic)
        If GameSetting.FaceFlag = True Then ImageCopy(FacePic, BackupFacePic)
        If DrawPicFlag = True Then ImageCopy(DrawPic, MainPic)
        If DrawFacePicFlag = True Then ImageCopy(DrawFacePic, FacePic)
    End Sub
#End Region

#Region "Randam描画関連"
    ''' <summary>
    ''' Each tick shows the next of the three choice pictures. The reset happens before ChoicePic is
    ''' used, so the index stays within 0 to 2.
    ''' </summary>
    Private Sub RandamDrawTimer_Tick( _
ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RandamDrawTimer.Tick
        'Tickイベント内でランダムにPicture描画
        If RandamDraw = 3 Then RandamDraw = 0
        ImageCopy(ChoicePic(RandamDraw), ComChoicePic)
        RandamDraw += 1
    End Sub

    ''' <summary>
    ''' Shares RandamDraw with the three-picture timer but wraps at 2, alternating the two TurnsPic
    ''' images.
    ''' </summary>
    Private Sub LR_RandamDrawTimer_Tick( _
ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LR_RandamDrawTimer.Tick
        'Tickイベント内でランダムにPicture描画
        If RandamDraw = 2 Then RandamDraw = 0
        ImageCopy(TurnsPic(RandamDraw), LR_ComChoicePic)
        RandamDraw += 1
    End Sub
#End Region

    ''' <summary>
    ''' Adds 100 to ElapsedTime per tick, so GameSetting.WaitTime is read in those units. After the
    ''' limit, the choices are disabled and the round is treated as if the player chose.
    ''' </summary>
    Private Sub LimitTimer_Tick( _
ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LimitTimer.Tick
        If ElapsedTime < GameSetting.WaitTime Then
            ElapsedTime += 100
        Else
            'Tickイベント後にじゃんけんの選択を無効化などで処理
            Dim Count As Integer
            For Count = 0 To 2
                ChoicePic(Count).Visible = False
                NoChoicePic(Count).Visible = True
            Next Count
            md_MsgWnd.DrawMsgChar(GameSetting.TimeOverMsg)
            ms.Voice_Play(GameSetting.TimeOverVoice)
            '----------------------------------------
            P_ChoiceValue = C_ChoiceValue   'コンピュータの値を取得
            P_ChoiceFlag = True 'プレイヤーが選択を終えたことを示すフラグを立てる
            TimeOverFlag = True         'タイムオーバーになったことを示すフラグを立てる
            LaterWndPic.Visible = False 'LaterWndPicを見えなくする
            LimitTimer.Enabled = False  'タイマーを停止
        End If
    End Sub

#Region "MoreWndPic処理"
    ''' <summary>
    ''' Draws the "play again?" heading and both options onto an off-screen bitmap, then hands that
    ''' bitmap to MoreWndPic. The heading is centred across the full width, and each option is
    ''' centred within its own half.
    ''' </summary>
    Private Sub DrawMoreWndStr()
        'もう一回しますか/終了します関連文字列描画
        Dim gr As Graphics '描画先となるGraphicsオブジェクト
        With TempMoreWndPic
            .Refresh()
            .Image = New Bitmap(.Size.Width, .Size.Height)
            '描画先とするImageオブジェクトを作成する
            gr = Graphics.FromImage(.Image)
            '背景描画
            gr.DrawImage(FramePic.Image, 0, 0, .Width, .Height)
            '選択用文字列描画
            MoreModStr(2) = ModificationStr(gr, MW_Font, GameSetting.MoreStr(2), TempMoreWndPic.Width - GameSetting.MW_Margin * 2)
            ' The positions and sizes stored here are in bitmap pixels. DrawMoreStrRect redraws
            ' from them, and the mouse hit test scales them by DrawRatio.
            MoreStr_Size(2) = TextRenderer.MeasureText(gr, MoreModStr(2), MW_Font, Nothing, NoPrefix)
            MoreStr_Point(2).X = ((TempMoreWndPic.Width - MoreStr_Size(2).Width) / 2)
            ' Centres a block two heading-lines high, leaving room for the option row below.
            ' Example: height 100 with a 20-pixel line gives Y = (100 - 40) / 2 = 30.
            MoreStr_Point(2).Y = ((TempMoreWndPic.Height - MoreStr_Size(2).Height * 2) / 2)
            ' The shadow is drawn one pixel right and down before the main text, so the text ends
            ' up on top.
            DrawShadowText(gr, MoreModStr(2), MW_Font, New Point(MoreStr_Point(2).X + 1, MoreStr_Point(2).Y + 1), GameSetting.MW_ShadowOpt, MW_ShadowColor)
            TextRenderer.DrawText(gr, MoreModStr(2), MW_Font, MoreStr_Point(2), MW_FontColor, NoPrefix)
            'もう一回しますor終了描画
            MoreModStr(0) = ModificationStr(gr, MW_Font, GameSetting.MoreStr(0), (TempMoreWndPic.Width / 2) - GameSetting.MW_Margin * 2)
            MoreStr_Size(0) = TextRenderer.MeasureText(gr, MoreModStr(0), MW_Font, Nothing, NoPrefix)
            MoreStr_Point(0).X = (((TempMoreWndPic.Width / 2) - MoreStr_Size(0).Width) / 2)
            ' The option row starts 4 pixels below the heading.
            MoreStr_Point(0).Y = (MoreStr_Point(2).Y + MoreStr_Size(2).Height + 4)
            DrawShadowText(gr, MoreModStr(0), MW_Font, New Point(MoreStr_Point(0).X + 1, MoreStr_Point(0).Y + 1), GameSetting.MW_ShadowOpt, MW_ShadowColor)
            TextRenderer.DrawText(gr, MoreModStr(0), MW_Font, MoreStr_Point(0), MW_FontColor, NoPrefix)
            'やっぱりやめますor終了しない描画
            MoreModStr(1) = ModificationStr(gr, MW_Font, GameSetting.MoreStr(1), (TempMoreWndPic.Width / 2) - GameSetting.MW_Margin * 2)
            MoreStr_Size(1) = TextRenderer.MeasureText(gr, MoreModStr(1), MW_Font, Nothing, NoPrefix)
            ' Offsets by half the width so option 1 is centred in the right half. Example: width
            ' 400 with text 100 wide gives X = 200 + (200 - 100) / 2 = 250.
            MoreStr_Point(1).X = ((TempMoreWndPic.Width / 2) + ((TempMoreWndPic.Width / 2) - MoreStr_Size(1).Width) / 2)
            MoreStr_Point(1).Y = MoreStr_Point(0).Y
            DrawShadowText(gr, MoreModStr(1), MW_Font, New Point(MoreStr_Point(1).X + 1, MoreStr_Point(1).Y + 1), GameSetting.MW_ShadowOpt, MW_ShadowColor)
            TextRenderer.DrawText(gr, MoreModStr(1), MW_Font, MoreStr_Point(1), MW_FontColor, NoPrefix)
            gr.Dispose()
            MoreWndPic.Image = .Image
        End With
        ' Starts with option 0 selected and the highlight on, so the first DrawMoreStrRect marks
        ' it.
        MoreChoice = 0
        Blink = True
        DrawMoreStrRect()
    End Sub

    ''' <summary>
    ''' Drops one trailing character at a time until the text measures no wider than DrawSize_Width.
    ''' If any trimming happened, it removes one more character and appends "…". Example: if
    ''' "ABCDEF" first fits as "ABCD", the result is "ABC…". Text that fits is returned unchanged.
    ''' </summary>
    Private Function ModificationStr(ByVal g As Graphics, ByVal fnt As Font, ByVal s As String, ByVal DrawSize_Width As Integer) As String
        Dim n As Integer
        Dim checkch As Boolean
        Dim TempSize As Size
        TempSize = TextRenderer.MeasureText(g, s, fnt, Nothing, NoPrefix)
        n = s.Length - 1
        checkch = False
        While TempSize.Width > DrawSize_Width
            checkch = True
            ' Stops trimming at a single character. The final Remove then empties it, leaving just
            ' "…".
            If n <= 0 Then Exit While
            s = s.Remove(n)
            TempSize = TextRenderer.MeasureText(g, s, fnt, Nothing, NoPrefix)
            n = s.Length - 1
        End While
        If checkch = True Then s = s.Remove(n) & "…"
        Return s
    End Function

    ''' <summary>
    ''' Ignored while the click blink is running, so the selection cannot change mid-effect. The
    ''' stored rectangles are multiplied by DrawRatio to match the displayed scale. A pointer
    ''' outside both options keeps the current choice.
    ''' </summary>
    Private Sub MoreWndPic_MouseMove( _
ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MoreWndPic.MouseMove
        If MoreEffectTimer.Enabled = False Then
            Dim p As Point = MoreWndPic.PointToClient(Cursor.Position)
            If p.X >= MoreStr_Point(0).X * GameSetting.DrawRatio And p.X <= (MoreStr_Point(0).X + MoreStr_Size(0).Width) * GameSetting.DrawRatio And _
                p.Y >= MoreStr_Point(0).Y * GameSetting.DrawRatio And p.Y <= (MoreStr_Point(0).Y + MoreStr_Size(0).Height) * GameSetting.DrawRatio Then
                MoreChoice = 0
                DrawMoreStrRect()
            ElseIf p.X >= MoreStr_Point(1).X * GameSetting.DrawRatio And p.X <= (MoreStr_Point(1).X + MoreStr_Size(1).Width) * GameSetting.DrawRatio And _
                p.Y >= MoreStr_Point(1).Y * GameSetting.DrawRatio And p.Y <= (MoreStr_Point(1).Y + MoreStr_Size(1).Height) * GameSetting.DrawRatio Then
                MoreChoice = 1
                DrawMoreStrRect()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the whole window image from scratch on each call, using the layout stored by
    ''' DrawMoreWndStr. The highlight rectangle is drawn under the chosen option's text, and only
    ''' while Blink is True.
    ''' </summary>
    Private Sub DrawMoreStrRect()
        Dim gr As Graphics 'Graphicsオブジェクト
        Dim i As Integer
        With TempMoreWndPic
            .Refresh()
            .Image = New Bitmap(.Size.Width, .Size.Height)
            gr = Graphics.FromImage(.Image)
            '背景描画
            gr.DrawImage(FramePic.Image, 0, 0, .Width, .Height)
            'もう一回しますか描画
            DrawShadowText(gr, MoreModStr(2), MW_Font, New Point(MoreStr_Point(2).X + 1, MoreStr_Point(2).Y + 1), GameSetting.MW_ShadowOpt, MW_ShadowColor)
            TextRenderer.DrawText(gr, MoreModStr(2), MW_Font, MoreStr_Point(2), MW_FontColor, NoPrefix)
            'もう一回します/終了描画
            For i = 0 To 1
                If MoreChoice = i And Blink = True Then
                    Using RectBrush As New SolidBrush(MW_RectColor)
                        gr.FillRectangle(RectBrush, MoreStr_Point(i).X, MoreStr_Point(i).Y, MoreStr_Size(i).Width, MoreStr_Size(i).Height)
                    End Using
                End If
                DrawShadowText(gr, MoreModStr(i), MW_Font, New Point(MoreStr_Point(i).X + 1, MoreStr_Point(i).Y + 1), GameSetting.MW_ShadowOpt, MW_ShadowColor)
                TextRenderer.DrawText(gr, MoreModStr(i), MW_Font, MoreStr_Point(i), MW_FontColor, NoPrefix)
            Next i
            gr.Dispose()
            MoreWndPic.Image = .Image
        End With
    End Sub

    ''' <summary>
    ''' Draws the shadow copy only when shadows are enabled; the caller passes the already offset
    ''' point.
    ''' </summary>
    Private Sub DrawShadowText(ByVal g As Graphics, ByVal s As String, ByVal fnt As Font, ByVal DrawPoint As Point, ByVal ShadowOpt As Boolean, ByVal ShadowColor As Color)
        '文字の影描画
        If ShadowOpt = True Then
            TextRenderer.DrawText(g, s, fnt, DrawPoint, ShadowColor, NoPrefix)
        End If
    End Sub

    ''' <summary>
    ''' A left click starts the blink sequence at BlinkCount 3. Clicks during the effect are
    ''' ignored, so the sequence cannot restart.
    ''' </summary>
    Private Sub MoreWndPic_MouseUp( _
ByVal sender As Object, ByVal e As MouseEventArgs) Handles MoreWndPic.MouseUp
        If e.Button = MouseButtons.Left Then
            If MoreEffectTimer.Enabled = False Then
                'MoreEffectTimerが無効になっている-> タイマー有効+最初の処理
                ms.SE_Play(GameSetting.ClickSE)
                BlinkCount = 3
                MoreEffectTimer.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Counts BlinkCount down from 3 to 0, setting Blink to off, on, off, on and redrawing each
    ''' time. On the fifth tick the timer stops, waits one second, hides the window and runs the
    ''' chosen action.
    ''' </summary>
    Private Sub MoreEffectTimer_Tick( _
ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoreEffectTimer.Tick
        If BlinkCount >= 0 Then
            If BlinkCount = 3 Then
                Blink = False
            ElseIf BlinkCount = 2 Then
                Blink = True
            ElseIf BlinkCount = 1 Then
                Blink = False
            ElseIf BlinkCount = 0 Then
                Blink = True
            End If
            DrawMoreStrRect()
            BlinkCount -= 1
        Else
            MoreEffectTimer.Enabled = False
            Thread.Sleep(1000)
            MoreWndPic.Visible = False
            If MoreChoice = 0 Then
                'もう一回
                MorePlaying()
            ElseIf MoreChoice = 1 Then
                'メニューに戻る
                MoreCancel()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Also resets JudgmentResult to 0. The choice controls are shown again only in JankenMode 1.
    ''' </summary>
    Private Sub MorePlaying()
        ' もう一回します ボタン
        MoreYesFlag = True
        md_MsgWnd.DrawMsgChar(GameSetting.MoreYesMsg)
        ms.Voice_Play(GameSetting.MoreYesVoice)
        EventEndSetting(True)
        If MoreYesPicFlag = True Then ImageCopy(MoreYesPic, MainPic)
        If MoreYesFacePicFlag = True Then ImageCopy(MoreYesFacePic, FacePic)
        JudgmentResult = 0
        If GameSetting.JankenMode = 1 Then ChoiceControlDraw(True)
    End Sub

    Private Sub MoreCancel()
        ' 終了します ボタン
        MoreNoFlag = True
        md_MsgWnd.DrawMsgChar(GameSetting.MoreNoMsg)
        ms.Voice_Play(GameSetting.MoreNoVoice)
        If MoreNoPicFlag = True Then ImageCopy(MoreNoPic, MainPic)
        If MoreNoFacePicFlag = True Then ImageCopy(MoreNoFacePic, FacePic)
    End Sub
#End Region

    ''' <summary>
    ''' Serializes to a plain file in TempFolderPath, encrypts it, then deletes the plain file so
    ''' only the encrypted output remains.
    ''' </summary>
    Private Sub WriteSaveData()
        'セーブデータをセーブデータにシリアライズ
        S_Serialize(TempFolderPath & "\Save.dat", sd)
        '暗号化
        Encryption("Save.dat", CryptoKey)
        '暗号化前データを削除
        My.Computer.FileSystem.DeleteFile(TempFolderPath & "\Save.dat")
    End Sub

#Region "スタッフロール関連"
    ''' <summary>
    ''' Hides the face and message window and prepares a monotone copy of the main image. It fades
    ''' out the original, then swaps the copy in.
    ''' </summary>
    Private Sub DrawStaffroll()
        FacePic.Visible = False
        MsgWndPic.Visible = False
        PictureBoxImgFormat(StaffrollPic)
        TempMainPic.Image = MonotoneEffect(MainPic.Image, 1)
        FadeOut(MainPic, MainPic.Image, 0)
        MainPic.Image = TempMainPic.Image
        '千鶴がじゃんけんに負けた通常のメッセージウィンドウ状態から
        'スタッフロールに加工するEffectタイマーに移行
        If GameSetting.StaffrollMode = 0 Then
            StaffrollPic.Visible = True
            StaffrollTimer.Enabled = True
            ms.BGM_Play(GameSetting.StaffRollBGM, False)
        Else
            StaffrollTimer.Enabled = True
            Thread.Sleep(2000)
            ms.BGM_Play(GameSetting.StaffRollBGM, False)
            FadeOut(MainPic, MainPic.Image, 1)
            DrawBackColor(MainPic)
            StaffrollPic.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Draws one staff-roll message per tick and advances MsgPointer. Once every message has been
    ''' drawn, it fades to the background colour, waits, stops the timer and returns to the title
    ''' screen.
    ''' </summary>
    Private Sub StaffrollTimer_Tick( _
ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StaffrollTimer.Tick
        If MsgPointer < GameSetting.StaffrollMsg.Length Then
            'MesssPointerの値がStaffrollを格納する配列の要素数を下回ったときの処理
            DrawString()
            MsgPointer += 1
        Else
            '上昇処理の最後のイベントに
            StaffrollPic.Visible = False
            '暗転
            FadeOut(MainPic, MainPic.Image, 1)
            DrawBackColor(MainPic)
            Thread.Sleep(2000)
            StaffrollTimer.Enabled = False
            MainPic.Visible = False
            TittleFormShown()
        End If
    End Sub


    ''' <summary>
    ''' Renders the message at MsgPointer into a fresh bitmap; any "&lt;br&gt;" in it is first
    ''' turned into line breaks.
    ''' </summary>
    Private Sub DrawString()
        '上昇する文字列を描画
        Dim gr As Graphics
        With TempStaffrollPic
            .Refresh() '前回の描画結果を削除する
            .Image = New Bitmap(.Width, .Height)
            '描画先とするImageオブジェクトを作成する
            gr = Graphics.FromImage(.Image)
            '解像度係数
            Dim Par As Double
            ' Scales the font by resolution height: 480 gives 1.0, 600 gives 1.25, and any other
            ' height gives 1.6. Example: at 600, mode 1 uses CInt(14 * 1.25) = CInt(17.5) = 18.
            If GameSetting.Resol_Height = 480 Then
                Par = 1.0
            ElseIf GameSetting.Resol_Height = 600 Then
                Par = 1.25
            Else
                Par = 1.6
            End If
            If GameSetting.StaffrollMode = 0 Then
                ' Mode 0 builds the text as a path so it can be filled white and outlined.
                Dim CharacterPath As GraphicsPath = New GraphicsPath()
                Dim CharacterFamily As New FontFamily("ＭＳ ゴシック")
                CharacterPath.AddString( _
                LineFeedConv(GameSetting.StaffrollMsg(MsgPointer)), _
                CharacterFamily, _
                FontStyle.Bold, _
                CInt(20 * Par), New Point(0, 0), StringFormat.GenericDefault)
                gr.FillPath(Brushes.White, CharacterPath)   'テキストの文字の塗りつぶし処理
                gr.DrawPath(Pens.DarkSlateGray, CharacterPath)   'テキストの文字のアウトライン描画色を指定
                CharacterPath.Dispose()
                CharacterFamily.Dispose()
            Else
                ' Mode 1 draws plain white text wrapped inside the whole picture area.
                Dim drawRect As New RectangleF(0, 0, TempStaffrollPic.Width, TempStaffrollPic.Height)
                gr.FillRectangle(Brushes.Transparent, drawRect)
                Using StaffFont As New Font("ＭＳ ゴシック", CInt(14 * Par), FontStyle.Bold)
                    gr.DrawString(LineFeedConv(GameSetting.StaffrollMsg(MsgPointer)), StaffFont, Brushes.White, drawRect)
                End Using
            End If
            '後始末
            gr.Dispose()
            '描画
            StaffrollPic.Image = .Image
        End With
    End Sub

    ''' <summary>
    ''' A right click opens the options dialog modally and disposes it afterwards. A left click
    ''' during an event toggles the message window. The other controls toggle with it unless the
    ''' event is the opening, ending, subending or gameover event, or HideControlFlag is set.
    ''' </summary>
    Private Sub MainPic_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MainPic.MouseUp
        If e.Button = MouseButtons.Right Then
            Dim OptionFrm As New OptionForm(ms, us)
            OptionFrm.ShowDialog()
            OptionFrm.Dispose()
        ElseIf e.Button = MouseButtons.Left AndAlso EventShowFlag = True Then
            If MsgWndDrawFlag = True Then
                MsgWindowDraw(False)
                If ExeEventName <> Sign & "opening" And ExeEventName <> Sign & "ending" And ExeEventName <> Sign & "subending" And ExeEventName <> Sign & "gameover" Then
                    If GameSetting.HideControlFlag = False Then ControlDraw(False)
                End If
            Else
                MsgWindowDraw(True)
                If ExeEventName <> Sign & "opening" And ExeEventName <> Sign & "ending" And ExeEventName <> Sign & "subending" And ExeEventName <> Sign & "gameover" Then
                    If GameSetting.HideControlFlag = False Then ControlDraw(True)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The face picture follows only when FaceFlag is set. MsgWndDrawFlag records the state that
    ''' the next click toggles.
    ''' </summary>
    Private Sub MsgWindowDraw(ByVal DrawFlag As Boolean)
        MsgWndPic.Visible = DrawFlag
        If GameSetting.FaceFlag = True Then FacePic.Visible = DrawFlag
        MsgWndDrawFlag = DrawFlag
    End Sub

    Private Sub StaffRollPic_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles StaffrollPic.MouseUp
        If e.Button = MouseButtons.Right Then
            Dim OptionFrm As New OptionForm(ms, us)
            OptionFrm.ShowDialog()
            OptionFrm.Dispose()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Splits MsgLine on "&lt;p&gt;" into TempArray and returns the index of the last element, one
    ''' less than the element count. Example: "a&lt;p&gt;b&lt;p&gt;c" gives {"a","b","c"} and
    ''' returns 2. Text without "&lt;p&gt;" gives one element and 0. A trailing "&lt;p&gt;" leaves
    ''' an empty last element.
    ''' </summary>
    Private Function MsgPreservation(ByVal MsgLine As String, ByRef TempArray() As String) As Integer
        Dim Flag As Boolean = False
        Dim Count As Integer = 0
        ReDim TempArray(Count)
        While Flag = False
            Dim P As Integer = MsgLine.IndexOf("<p>")
            If P > -1 Then
                '改行
                TempArray(Count) = MsgLine.Remove(P)
                MsgLine = MsgLine.Substring(P + 3)
                Count += 1
                ReDim Preserve TempArray(Count)
            Else
                '最後の行
                TempArray(Count) = MsgLine
                Flag = True
            End If
        End While
        Return Count
    End Function

    ''' <summary>
    ''' Replaces every "&lt;br&gt;" with a CRLF. Example: "A&lt;br&gt;B" becomes "A", a line break,
    ''' then "B". The inserted CRLF cannot form a new "&lt;br&gt;", so the loop ends.
    ''' </summary>
    Private Function LineFeedConv(ByVal MsgLine As String) As String
        Dim Flag As Boolean = False
        While Flag = False
            Dim P As Integer = MsgLine.IndexOf("<br>")
            If P > -1 Then
                Dim TempStr As String = MsgLine.Remove(P)
                MsgLine = TempStr & vbCrLf & MsgLine.Substring(P + 4)
            Else
                Flag = True
            End If
        End While
        Return MsgLine
    End Function

#Region "ゲームオーバー関連"
    ''' <summary>
    ''' Stops the voice and writes the save data before switching to the game-over picture.
    ''' ShownForm is set to 3 and the game-over BGM plays.
    ''' </summary>
    Private Sub GameOverFormShown()
        ms.Voice_Stop()
        WriteSaveData()
        MainPic.Visible = False
        GameOverPic.Visible = True
        ShownForm = 3
        ms.BGM_Play(GameSetting.GameOverBGM, False)
    End Sub

    ''' <summary>
    ''' A right click opens the options dialog. A left click hides the game-over picture and returns
    ''' to the title screen.
    ''' </summary>
    Private Sub GameOverPic_MouseUp( _
ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GameOverPic.MouseUp
        If e.Button = MouseButtons.Right Then
            Dim OptionFrm As New OptionForm(ms, us)
            OptionFrm.ShowDialog()
            OptionFrm.Dispose()
        ElseIf e.Button = MouseButtons.Left Then
            GameOverPic.Visible = False
            TittleFormShown()
        End If
    End Sub
#End Region

End Class
