' Runs the janken (rock-paper-scissors) rounds of the main form. Clicks on the message window, the
' three choice pictures and the two left/right pictures, together with three timers, move the game
' through the start message, rounds, life-based events, the continue prompt, endings and game
' over. Shared form fields hold the state: SelectFlag, GamePlayFlag, EventShowFlag, NextJankenFlag
' and P_ChoiceFlag decide what the next click does, and MsgPointer indexes a multi-part message
' shown one element per click. GameSetting.JankenMode sets the flow. In mode 2, ComChoiceTimer
' picks for the computer first and the player answers under a time limit; in modes 0 and 1 the
' player clicks first and J_Judgment then picks and judges. Events start with EventProcessing and
' continue with ScriptProcessing, and when either reports an end, message drawing is stopped
' before the next step.
Option Strict On

Imports System.Threading

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Blinks the chosen option, then jumps the event script to that option's label.
    ''' MsgWndPic_MouseUp sets BlinkCount to 3 and enables this timer. Ticks at 3, 2, 1 and 0
    ''' alternate Blink between False and True and redraw, so the option flashes twice. The fifth
    ''' tick sees BlinkCount at -1, so it stops the timer and runs the label. After the labelled
    ''' script ends, control goes to the follow-up for the current event: opening, ending, game
    ''' over, or the next round.
    ''' </summary>
    Private Sub SelectEffectTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectEffectTimer.Tick
        '選択肢の点滅処理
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
            DrawSelectStrRect()
            ' BlinkCount is a Short, so under Option Strict the Integer result of the subtraction
            ' must be converted back with CShort.
            BlinkCount = CShort(BlinkCount - 1)
        Else
            ' The timer is stopped first, so later ticks cannot run the label a second time.
            SelectEffectTimer.Enabled = False
            ' Clearing SelectFlag sends later MsgWndPic_MouseUp clicks back to the normal message
            ' and event branches.
            SelectFlag = False
            Dim result As Boolean = False
            Dim i As Integer
            '選択されたラベルを探して実行する
            For i = 0 To ExeEventScript.Items.Count - 1
                ' A script line matches only if it is exactly "<label " plus the name in column 1
                ' of the chosen SelectStr row plus ">", with no extra spaces.
                If "<label " & SelectStr(ChoiceSelectNo, 1) & ">" = CStr(ExeEventScript.Items(i)) Then
                    SetExeLabelFlag(SelectStr(ChoiceSelectNo, 1))
                    ' Sleep blocks the UI thread for half a second, which leaves the last blink
                    ' frame on screen before the window is cleared.
                    Thread.Sleep(500)
                    md_MsgWnd.DrawMsgStr("")
                    ' Execution resumes on the line after the label, so the label line itself is
                    ' not processed again.
                    LinePointer = i + 1
                    ' ScriptProcessing runs from LinePointer. A False return means the event has
                    ' not finished, so the loop ends here and later clicks continue the script
                    ' through the EventShowFlag branches of MsgWndPic_MouseUp.
                    result = ScriptProcessing()
                    If result = False Then
                        Exit For
                    End If
                    ' A message that is still being typed out is stopped before the follow-up, so
                    ' its timer does not keep drawing over the next message.
                    If md_MsgWnd.MW_Drawing = True Then
                        md_MsgWnd.DrawMsgTimer.Enabled = False
                        md_MsgWnd.MW_Drawing = False
                    End If
                    ' ExeEventName holds Sign plus the event name, so each comparison needs the
                    ' same prefix. "ending" and "subending" share one follow-up.
                    If ExeEventName = Sign & "opening" Then
                        GameStartSetting()
                    ElseIf ExeEventName = Sign & "ending" Or ExeEventName = Sign & "subending" Then
                        EndingEndSetting()
                    ElseIf ExeEventName = Sign & "gameover" Then
                        GameOverFormShown()
                    Else
                        ' Any other event name is a mid-game life event. JudgmentResult 1 takes
                        ' the player-win next message; every other value takes the computer-win
                        ' one.
                        NextJankenFlag = True
                        If JudgmentResult = 1 Then
                            NextJanken(GameSetting.PW_NextMsg, GameSetting.PW_NextVoice)
                        Else
                            NextJanken(GameSetting.CW_NextMsg, GameSetting.CW_NextVoice)
                        End If
                    End If
                    ' Only the first matching label runs.
                    Exit For
                End If
                'ラベルが見つからなかった場合
                If i = ExeEventScript.Items.Count - 1 Then
                    MessageBox.Show("ラベル（" & SelectStr(ChoiceSelectNo, 1) & ") が存在しないため、イベントを実行出来ません", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' EventShowFlag is cleared so the event counts as over. The same follow-up as
                    ' for a finished event then runs, so the game does not stall on the missing
                    ' label.
                    EventShowFlag = False
                    If ExeEventName = Sign & "opening" Then
                        GameStartSetting()
                    ElseIf ExeEventName = Sign & "ending" Or ExeEventName = Sign & "subending" Then
                        EndingEndSetting()
                    ElseIf ExeEventName = Sign & "gameover" Then
                        GameOverFormShown()
                    Else
                        NextJankenFlag = True
                        If JudgmentResult = 1 Then
                            NextJanken(GameSetting.PW_NextMsg, GameSetting.PW_NextVoice)
                        Else
                            NextJanken(GameSetting.CW_NextMsg, GameSetting.CW_NextVoice)
                        End If
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Left clicks on the message window advance whatever the game is doing. The branch is picked
    ''' from the flags in this order: option selection, message still drawing, opening event, start
    ''' message, time over, a round with both lives above zero, computer out of lives, player out of
    ''' lives. Each multi-part message is shown one element per click through MsgPointer, and every
    ''' branch resets MsgPointer to 0 after the last element.
    ''' </summary>
    Private Sub MsgWndPic_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MsgWndPic.MouseUp
        '左クリック時
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            Dim result As Boolean = False
            If SelectFlag = True Then
                '選択肢表示中
                If SelectEffectTimer.Enabled = False Then
                    ' A ChoiceSelectNo of -1 means no option can be taken, because its event has
                    ' not been viewed yet. The player is offered a return to the title screen
                    ' instead.
                    If ChoiceSelectNo <> -1 Then
                        ms.SE_Play(GameSetting.ClickSE)
                        ' Starting at 3 gives four blink frames before the label runs, as traced
                        ' in SelectEffectTimer_Tick.
                        BlinkCount = 3
                        SelectEffectTimer.Enabled = True
                    Else
                        ' Only Yes hides MainPic and goes to the title screen; No leaves the
                        ' options on screen and waiting.
                        Dim answer As DialogResult = MessageBox.Show("表示されている選択肢のイベントは未閲覧のため選択出来ません" & vbCrLf & "タイトルに戻りますか？", "ゲーム中断", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If answer = DialogResult.Yes Then
                            MainPic.Visible = False
                            TittleFormShown()
                        End If
                    End If
                End If
            ElseIf md_MsgWnd.MW_Drawing = True Then
                'メッセージ描画中はキャンセル
                md_MsgWnd.MW_Cancel = True
            ElseIf GamePlayFlag = False And EventShowFlag = True Then
                'オープニングイベント
                ms.Voice_Stop()
                ' The opening event advances one script step per click. A True result means it has
                ' finished, so drawing is stopped and the round setup begins.
                result = ScriptProcessing()
                If result = True Then
                    If md_MsgWnd.MW_Drawing = True Then
                        md_MsgWnd.DrawMsgTimer.Enabled = False
                        md_MsgWnd.MW_Drawing = False
                    End If
                    GameStartSetting()
                End If
            ElseIf GamePlayFlag = False And EventShowFlag = False Then
                'じゃんけん開始メッセージ
                Do While MsgPointer < GameSetting.JankenMsg1.Length
                    md_MsgWnd.DrawMsgChar(GameSetting.JankenMsg1(MsgPointer))
                    ' The voice array is read with the same index as the message, so JankenVoice1
                    ' must be at least as long as JankenMsg1.
                    ms.Voice_Play(GameSetting.JankenVoice1(MsgPointer))
                    MsgPointer += 1
                    If MsgPointer = GameSetting.JankenMsg1.Length Then
                        GamePlayFlag = True
                        MsgPointer = 0
                        JankenStart()
                    End If
                    Exit Do
                Loop
            ElseIf GamePlayFlag = True And P_ChoiceFlag = True And TimeOverFlag = True Then
                '時間切れ
                TimeOverFlag = False
                ' A click after time runs out judges the round with 0 as the argument, where a
                ' mode 2 pick in ChoicePic_MouseUp passes 1000.
                Later_Judgment(0)
            ElseIf GamePlayFlag = True And P_ChoiceFlag = True And TimeOverFlag = False Then
                ' Lives above zero on both sides mean the match goes on. A life of zero is handled
                ' by the branches further down.
                If C_LifeCount > 0 And P_LifeCount > 0 Then
                    ' JudgmentResult 0 is a tie. The computer-win next message is replayed element
                    ' by element, and a new round starts after its last element.
                    If JudgmentResult = 0 Then
                        'あいこ
                        If GameSetting.JankenMode = 1 Then
                            ' In mode 1 the choice controls are redrawn before the tie message,
                            ' the same way NextJanken does it.
                            ChoiceControlDraw(True)
                        End If
                        Do While MsgPointer < GameSetting.CW_NextMsg.Length
                            md_MsgWnd.DrawMsgChar(GameSetting.CW_NextMsg(MsgPointer))
                            ms.Voice_Play(GameSetting.CW_NextVoice(MsgPointer))
                            ' The images are restored from the backups only on the first element,
                            ' so later clicks on the same message do not copy them again.
                            If MsgPointer = 0 Then
                                ImageCopy(BackupMainPic, MainPic)
                                If GameSetting.FaceFlag = True Then
                                    ImageCopy(BackupFacePic, FacePic)
                                End If
                            End If
                            MsgPointer += 1
                            Exit Do
                        Loop
                        If MsgPointer = GameSetting.CW_NextMsg.Length Then
                            MsgPointer = 0
                            JankenStart()
                        End If
                    ElseIf EventShowFlag = False And NextJankenFlag = False Then
                        'ライフに応じたイベントの開始
                        ImageCopy(BackupMainPic, TempMainPic)
                        If GameSetting.FaceFlag = True Then
                            ImageCopy(BackupFacePic, TempFacePic)
                        End If
                        ' After a player win, the computer's life is checked against EventFlag1 to
                        ' 5; after a loss, the player's life is checked against EventFlag6 to 10.
                        ' Select Case takes the first equal flag: if EventFlag1 and EventFlag2 are
                        ' both 3 and C_LifeCount is 3, only event1 runs.
                        If JudgmentResult = 1 Then
                            Select Case C_LifeCount
                                Case GameSetting.EventFlag1
                                    EventStartSetting()
                                    result = EventProcessing(Sign, "event1")
                                Case GameSetting.EventFlag2
                                    EventStartSetting()
                                    result = EventProcessing(Sign, "event2")
                                Case GameSetting.EventFlag3
                                    EventStartSetting()
                                    result = EventProcessing(Sign, "event3")
                                Case GameSetting.EventFlag4
                                    EventStartSetting()
                                    result = EventProcessing(Sign, "event4")
                                Case GameSetting.EventFlag5
                                    EventStartSetting()
                                    result = EventProcessing(Sign, "event5")
                                Case Else
                                    ' No event matches this life. result stays False, so the block
                                    ' below is skipped and NextJanken is called only here.
                                    NextJankenFlag = True
                                    NextJanken(GameSetting.PW_NextMsg, GameSetting.PW_NextVoice)
                            End Select
                        Else
                            Select Case P_LifeCount
                                Case GameSetting.EventFlag6
                                    EventStartSetting()
                                    result = EventProcessing(Sign, "event6")
                                Case GameSetting.EventFlag7
                                    EventStartSetting()
                                    result = EventProcessing(Sign, "event7")
                                Case GameSetting.EventFlag8
                                    EventStartSetting()
                                    result = EventProcessing(Sign, "event8")
                                Case GameSetting.EventFlag9
                                    EventStartSetting()
                                    result = EventProcessing(Sign, "event9")
                                Case GameSetting.EventFlag10
                                    EventStartSetting()
                                    result = EventProcessing(Sign, "event10")
                                Case Else
                                    NextJankenFlag = True
                                    NextJanken(GameSetting.CW_NextMsg, GameSetting.CW_NextVoice)
                            End Select
                        End If
                        ' True means the event ran to its end in one call. Otherwise it continues
                        ' on later clicks through the EventShowFlag branch below.
                        If result = True Then
                            If md_MsgWnd.MW_Drawing = True Then
                                md_MsgWnd.DrawMsgTimer.Enabled = False
                                md_MsgWnd.MW_Drawing = False
                            End If
                            NextJankenFlag = True
                            If JudgmentResult = 1 Then
                                NextJanken(GameSetting.PW_NextMsg, GameSetting.PW_NextVoice)
                            Else
                                NextJanken(GameSetting.CW_NextMsg, GameSetting.CW_NextVoice)
                            End If
                        End If
                    ElseIf EventShowFlag = True And NextJankenFlag = False Then
                        'イベント実行中
                        ms.Voice_Stop()
                        ' The voice is stopped first, so the last line's audio does not overlap
                        ' the next script step.
                        result = ScriptProcessing()
                        If result = True Then
                            If md_MsgWnd.MW_Drawing = True Then
                                md_MsgWnd.DrawMsgTimer.Enabled = False
                                md_MsgWnd.MW_Drawing = False
                            End If
                            NextJankenFlag = True
                            If JudgmentResult = 1 Then
                                NextJanken(GameSetting.PW_NextMsg, GameSetting.PW_NextVoice)
                            Else
                                NextJanken(GameSetting.CW_NextMsg, GameSetting.CW_NextVoice)
                            End If
                        End If
                    ElseIf EventShowFlag = False And NextJankenFlag = True Then
                        '次のじゃんけんへ
                        If JudgmentResult = 1 Then
                            ' Once an event has ended, each click shows the next element of the
                            ' next-round message, until NextJanken clears NextJankenFlag at the
                            ' start of the round.
                            NextJanken(GameSetting.PW_NextMsg, GameSetting.PW_NextVoice)
                        Else
                            NextJanken(GameSetting.CW_NextMsg, GameSetting.CW_NextVoice)
                        End If
                    End If
                ElseIf C_LifeCount = 0 Then
                    'コンピュータのライフが0
                    If GameSetting.MoreFlag = True Then
                        ' When GameSetting.MoreFlag allows continuing after the computer's life
                        ' reaches zero, a continue prompt is used. Until the player answers,
                        ' clicks first play MoreMsg element by element and then show the prompt
                        ' window. MoreYesFlag and MoreNoFlag hold the answer.
                        If MoreYesFlag = False And MoreNoFlag = False Then
                            If MoreEventFlag = False Then
                                Do While MsgPointer < GameSetting.MoreMsg.Length
                                    ' Setup runs only on the first element: the event state, the
                                    ' name "more_event", the optional BGM, and the continue
                                    ' pictures if they are loaded, otherwise the backup pictures.
                                    If MsgPointer = 0 Then
                                        EventStartSetting()
                                        ExeEventName = "more_event"
                                        If GameSetting.EventBGMFlag = True Then
                                            ms.BGM_Play(GameSetting.MoreBGM, True)
                                        End If
                                        If MorePicFlag = True Then
                                            ImageCopy(MorePic, MainPic)
                                        Else
                                            ImageCopy(BackupMainPic, MainPic)
                                        End If
                                        If MoreFacePicFlag = True Then
                                            ImageCopy(MoreFacePic, FacePic)
                                        ElseIf GameSetting.FaceFlag = True Then
                                            ImageCopy(BackupFacePic, FacePic)
                                        End If
                                    End If
                                    md_MsgWnd.DrawMsgChar(GameSetting.MoreMsg(MsgPointer))
                                    ms.Voice_Play(GameSetting.MoreVoice(MsgPointer))
                                    MsgPointer += 1
                                    Exit Do
                                Loop
                                If MsgPointer = GameSetting.MoreMsg.Length Then
                                    MsgPointer = 0
                                    ' MoreEventFlag marks the message as complete, so the next
                                    ' click shows the prompt window instead of replaying MoreMsg.
                                    MoreEventFlag = True
                                End If
                            ElseIf MoreEventFlag = True Then
                                ms.Voice_Stop()
                                DrawMoreWndStr()
                                MoreWndPic.Visible = True
                            End If
                        ElseIf MoreYesFlag = True Then
                            ' After continuing, JudgmentResult picks the path. 0 starts a new
                            ' round with JankenMsg2, and 1 runs the ending. 2 runs game over,
                            ' unless ExtraPlayFlag is set, in which case play goes on as after a
                            ' tie.
                            If JudgmentResult = 0 Then
                                md_MsgWnd.DrawMsgChar(GameSetting.JankenMsg2)
                                ms.Voice_Play(GameSetting.JankenVoice2)
                                ImageCopy(BackupMainPic, MainPic)
                                If GameSetting.FaceFlag = True Then
                                    ImageCopy(BackupFacePic, FacePic)
                                End If
                                JankenStart()
                            ElseIf JudgmentResult = 1 Then
                                ' EventShowFlag False means the ending has not started, so it is
                                ' set up and run. On later clicks the flag is True and the script
                                ' is continued instead. Each ending and game over below uses the
                                ' same start-or-continue pair.
                                If EventShowFlag = False Then
                                    EndingStartSetting()
                                    result = EventProcessing(Sign, "ending")
                                    If result = True Then
                                        If md_MsgWnd.MW_Drawing = True Then
                                            md_MsgWnd.DrawMsgTimer.Enabled = False
                                            md_MsgWnd.MW_Drawing = False
                                        End If
                                        EndingEndSetting()
                                    End If
                                Else
                                    ms.Voice_Stop()
                                    result = ScriptProcessing()
                                    If result = True Then
                                        If md_MsgWnd.MW_Drawing = True Then
                                            md_MsgWnd.DrawMsgTimer.Enabled = False
                                            md_MsgWnd.MW_Drawing = False
                                        End If
                                        EndingEndSetting()
                                    End If
                                End If
                            ElseIf JudgmentResult = 2 Then
                                If ExtraPlayFlag = False Then
                                    If EventShowFlag = False Then
                                        EndingStartSetting()
                                        result = EventProcessing(Sign, "gameover")
                                        If result = True Then
                                            If md_MsgWnd.MW_Drawing = True Then
                                                md_MsgWnd.DrawMsgTimer.Enabled = False
                                                md_MsgWnd.MW_Drawing = False
                                            End If
                                            GameOverFormShown()
                                        End If
                                    Else
                                        ms.Voice_Stop()
                                        result = ScriptProcessing()
                                        If result = True Then
                                            If md_MsgWnd.MW_Drawing = True Then
                                                md_MsgWnd.DrawMsgTimer.Enabled = False
                                                md_MsgWnd.MW_Drawing = False
                                            End If
                                            GameOverFormShown()
                                        End If
                                    End If
                                Else
                                    If GameSetting.JankenMode = 1 Then
                                        ChoiceControlDraw(True)
                                    End If
                                    Do While MsgPointer < GameSetting.CW_NextMsg.Length
                                        md_MsgWnd.DrawMsgChar(GameSetting.CW_NextMsg(MsgPointer))
                                        ms.Voice_Play(GameSetting.CW_NextVoice(MsgPointer))
                                        If MsgPointer = 0 Then
                                            ImageCopy(BackupMainPic, MainPic)
                                            If GameSetting.FaceFlag = True Then
                                                ImageCopy(BackupFacePic, FacePic)
                                            End If
                                        End If
                                        MsgPointer += 1
                                        Exit Do
                                    Loop
                                    If MsgPointer = GameSetting.CW_NextMsg.Length Then
                                        MsgPointer = 0
                                        JankenStart()
                                    End If
                                End If
                            End If
                        ElseIf MoreNoFlag = True Then
                            ' If the player declines to continue, the sub-ending runs when
                            ' GameSetting.SubEndingFlag is set; otherwise the game-over event
                            ' runs.
                            If GameSetting.SubEndingFlag = True Then
                                If EventShowFlag = False Then
                                    EndingStartSetting()
                                    result = EventProcessing(Sign, "subending")
                                    If result = True Then
                                        If md_MsgWnd.MW_Drawing = True Then
                                            md_MsgWnd.DrawMsgTimer.Enabled = False
                                            md_MsgWnd.MW_Drawing = False
                                        End If
                                        EndingEndSetting()
                                    End If
                                Else
                                    ms.Voice_Stop()
                                    result = ScriptProcessing()
                                    If result = True Then
                                        If md_MsgWnd.MW_Drawing = True Then
                                            md_MsgWnd.DrawMsgTimer.Enabled = False
                                            md_MsgWnd.MW_Drawing = False
                                        End If
                                        EndingEndSetting()
                                    End If
                                End If
                            ElseIf EventShowFlag = False Then
                                EndingStartSetting()
                                result = EventProcessing(Sign, "gameover")
                                If result = True Then
                                    If md_MsgWnd.MW_Drawing = True Then
                                        md_MsgWnd.DrawMsgTimer.Enabled = False
                                        md_MsgWnd.MW_Drawing = False
                                    End If
                                    GameOverFormShown()
                                End If
                            Else
                                ms.Voice_Stop()
                                result = ScriptProcessing()
                                If result = True Then
                                    If md_MsgWnd.MW_Drawing = True Then
                                        md_MsgWnd.DrawMsgTimer.Enabled = False
                                        md_MsgWnd.MW_Drawing = False
                                    End If
                                    GameOverFormShown()
                                End If
                            End If
                        End If
                    ElseIf EventShowFlag = False Then
                        ' Without the continue option, a computer life of zero always leads to the
                        ' ending event.
                        EndingStartSetting()
                        result = EventProcessing(Sign, "ending")
                        If result = True Then
                            If md_MsgWnd.MW_Drawing = True Then
                                md_MsgWnd.DrawMsgTimer.Enabled = False
                                md_MsgWnd.MW_Drawing = False
                            End If
                            EndingEndSetting()
                        End If
                    Else
                        ms.Voice_Stop()
                        result = ScriptProcessing()
                        If result = True Then
                            If md_MsgWnd.MW_Drawing = True Then
                                md_MsgWnd.DrawMsgTimer.Enabled = False
                                md_MsgWnd.MW_Drawing = False
                            End If
                            EndingEndSetting()
                        End If
                    End If
                ElseIf P_LifeCount = 0 Then
                    'プレイヤーのライフが0
                    If EventShowFlag = False Then
                        ' A player life of zero leads to the game-over event, which is started and
                        ' then continued over later clicks like the endings.
                        EndingStartSetting()
                        result = EventProcessing(Sign, "gameover")
                        If result = True Then
                            If md_MsgWnd.MW_Drawing = True Then
                                md_MsgWnd.DrawMsgTimer.Enabled = False
                                md_MsgWnd.MW_Drawing = False
                            End If
                            GameOverFormShown()
                        End If
                    Else
                        ms.Voice_Stop()
                        result = ScriptProcessing()
                        If result = True Then
                            If md_MsgWnd.MW_Drawing = True Then
                                md_MsgWnd.DrawMsgTimer.Enabled = False
                                md_MsgWnd.MW_Drawing = False
                            End If
                            GameOverFormShown()
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    'じゃんけんを開始する
    Private Sub JankenStart()
        Dim i As Integer
        ' RandamDrawTimer is enabled at each round start and disabled once the computer's choice
        ' is fixed, in LaterComChoice or J_Judgment.
        RandamDrawTimer.Enabled = True
        ' In mode 2, NoChoicePic hides the player's choices until the computer has picked. Other
        ' modes show the three choices at once and wait for a click. In both cases, clearing
        ' P_ChoiceFlag lets ChoicePic_MouseUp accept a pick again.
        If GameSetting.JankenMode = 2 Then
            For i = 0 To 2
                ChoicePic(i).Visible = False
                NoChoicePic(i).Visible = True
            Next
            P_ChoiceFlag = False
            ' While a voice plays, the timer checks every 100 ms and fires as soon as voice and
            ' message drawing have both ended. With no voice, the first check comes after 2000 ms.
            If ms.VoicePlaying = True Then
                ComChoiceTimer.Interval = 100
            Else
                ComChoiceTimer.Interval = 2000
            End If
            ComChoiceTimer.Enabled = True
        Else
            For i = 0 To 2
                ChoicePic(i).Visible = True
                NoChoicePic(i).Visible = False
            Next
            P_ChoiceFlag = False
        End If
    End Sub

    '次のじゃんけんへ進むメッセージを表示する
    Private Sub NextJanken(ByVal NextMsg As String(), ByVal NextVoice As String())
        ' Shows the next-round message one element per call, indexed by MsgPointer. After the last
        ' element it starts the round the same way JankenStart does and also clears
        ' NextJankenFlag. NextVoice is read with the same index, so it must be at least as long as
        ' NextMsg.
        Dim i As Integer
        If GameSetting.JankenMode = 1 Then
            ChoiceControlDraw(True)
        End If
        Do While MsgPointer < NextMsg.Length
            md_MsgWnd.DrawMsgChar(NextMsg(MsgPointer))
            ms.Voice_Play(NextVoice(MsgPointer))
            ' On the first element the event state is ended and the images restored. With
            ' EventImgCopy set, the image saved in TempMainPic comes back unless EventPicFlag is
            ' set; otherwise the backup image is used.
            If MsgPointer = 0 Then
                EventEndSetting(False)
                If GameSetting.EventImgCopy = True Then
                    If EventPicFlag = False Then
                        ImageCopy(TempMainPic, MainPic)
                    End If
                Else
                    ImageCopy(BackupMainPic, MainPic)
                End If
                If GameSetting.FaceFlag = True Then
                    ImageCopy(BackupFacePic, FacePic)
                End If
            End If
            MsgPointer += 1
            Exit Do
        Loop
        ' Reaching the length ends the message. With two elements, the second call leaves
        ' MsgPointer at 2, so it is reset to 0 and the round opens.
        If MsgPointer = NextMsg.Length Then
            MsgPointer = 0
            RandamDrawTimer.Enabled = True
            If GameSetting.JankenMode = 2 Then
                For i = 0 To 2
                    ChoicePic(i).Visible = False
                    NoChoicePic(i).Visible = True
                Next
                NextJankenFlag = False
                P_ChoiceFlag = False
                If ms.VoicePlaying = True Then
                    ComChoiceTimer.Interval = 100
                Else
                    ComChoiceTimer.Interval = 2000
                End If
                ComChoiceTimer.Enabled = True
            Else
                For i = 0 To 2
                    ChoicePic(i).Visible = True
                    NoChoicePic(i).Visible = False
                Next
                NextJankenFlag = False
                P_ChoiceFlag = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles a click on one of the three player choices. Each picture's Tag holds its index, 0 to
    ''' 2, which becomes P_ChoiceValue. Clicks count only while P_ChoiceFlag is False.
    ''' </summary>
    Private Sub ChoicePic_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        '左クリック時
        If e.Button = System.Windows.Forms.MouseButtons.Left AndAlso P_ChoiceFlag = False Then
            ' Modes 0 and 1 play the choice voice here. In mode 2, LaterComChoice plays it when
            ' the computer picks.
            If GameSetting.JankenMode = 0 Or GameSetting.JankenMode = 1 Then
                ms.Voice_Play(GameSetting.JankenVoice3)
            End If
            ms.SE_Play(GameSetting.ChoiceSE)
            ' Mode 1 leaves P_ChoiceFlag False, so this handler does not lock the choices in that
            ' mode.
            If GameSetting.JankenMode = 0 Or GameSetting.JankenMode = 2 Then
                P_ChoiceFlag = True
            End If
            'プレイヤーが選択した値を取得する
            P_ChoiceValue = CShort(DirectCast(sender, PictureBox).Tag)
            Dim i As Integer
            ' The other two choices are swapped for their NoChoicePic, so only the picked one
            ' stays shown.
            For i = 0 To 2
                If i <> P_ChoiceValue Then
                    NoChoicePic(i).Visible = True
                    ChoicePic(i).Visible = False
                End If
            Next
            ' Mode 2 already has the computer's choice, so the time limit is stopped and judging
            ' goes to Later_Judgment. Other modes pick for the computer now in J_Judgment.
            If GameSetting.JankenMode = 2 Then
                LimitTimer.Enabled = False
                LaterWndPic.Visible = False
                Later_Judgment(1000)
            Else
                ' Typing of the current message is stopped, so JankenMsg3 replaces it at once.
                If md_MsgWnd.MW_Drawing = True Then
                    md_MsgWnd.DrawMsgTimer.Enabled = False
                    md_MsgWnd.MW_Drawing = False
                End If
                md_MsgWnd.DrawMsgStr(GameSetting.JankenMsg3)
                J_Judgment()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Waits until message drawing and voice are both idle before the computer picks. The timer
    ''' then turns itself off, so the pick happens once per round.
    ''' </summary>
    Private Sub ComChoiceTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComChoiceTimer.Tick
        If md_MsgWnd.MW_Drawing = False And ms.VoicePlaying = False Then
            LaterComChoice()
            ComChoiceTimer.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Computer pick for mode 2. It shows the chosen image in ComChoicePic and reveals the three
    ''' player choices. It then shows the time-limit box and starts LimitTimer with ElapsedTime
    ''' reset, so the limit counts from this moment.
    ''' </summary>
    Private Sub LaterComChoice()
        Dim i As Integer
        'ランダム選択開始
        ms.Voice_Play(GameSetting.JankenVoice3)
        ' Random.Next(3) returns 0, 1 or 2, the same indexes as the ChoicePic Tags.
        C_ChoiceValue = CShort(New Random().Next(3))
        RandamDrawTimer.Enabled = False
        ImageCopy(ChoicePic(C_ChoiceValue), ComChoicePic)
        For i = 0 To 2
            ChoicePic(i).Visible = True
            NoChoicePic(i).Visible = False
        Next
        'メッセージウィンドウは通常メッセージと同じ動作
        md_MsgWnd.DrawMsgStr(GameSetting.JankenMsg3)
        LaterSetting()
        ElapsedTime = 0
        LimitTimer.Enabled = True
    End Sub

    'ランダムにより選択画像を表示に合わせ、時間制限値を決定する
    Private Sub LaterSetting()
        Dim seed As Integer
        ' The seed is the tick count plus 0 to 9 from a default Random. Next(4) then gives 0 to 3,
        ' and that value picks one of the four LaterMsg texts.
        seed = Environment.TickCount + New Random().Next(10)
        LaterValue = CShort(New Random(seed).Next(4))
        ' LaterValue stays set after this call, as a Short from 0 to 3.
        Select Case LaterValue
            Case 0
                DrawLaterWndStr(GameSetting.LaterMsg1)
            Case 1
                DrawLaterWndStr(GameSetting.LaterMsg2)
            Case 2
                DrawLaterWndStr(GameSetting.LaterMsg3)
            Case 3
                DrawLaterWndStr(GameSetting.LaterMsg4)
        End Select
        LaterWndPic.Visible = True
    End Sub

    'LaterWndPicに制限時間を表すメッセージを作って表示する
    Private Sub DrawLaterWndStr(ByVal LaterStr As String)
        ' Draws LaterStr centred on the frame image, with a shadow, and cuts it with an ellipsis
        ' if it is too wide.
        Dim backG As Graphics
        Dim index As Integer
        Dim loc As Point
        Dim textSize As Size

        'フォーム幅に収まる最大の文字列を作る
        With TempLaterWndPic
            .Refresh()
            Dim OldImg As Image = .Image
            ' A fresh bitmap the size of the box is made on every call. The old one is freed only
            ' after LaterWndPic has taken the new one.
            .Image = New Bitmap(.Size.Width, .Size.Height)
            backG = Graphics.FromImage(.Image)
            backG.DrawImage(FramePic.Image, 0, 0, .Width, .Height)
            textSize = TextRenderer.MeasureText(backG, LaterStr, Later_Font, Nothing, TextFormatFlags.NoPrefix)
            index = LaterStr.Length - 1
            'LaterWndPicの幅を越えている場合
            If textSize.Width > .Width - GameSetting.MW_Margin * 2 Then
                ' Characters are removed from the end one at a time, and the text is measured
                ' again until it fits. One more is then removed to make room for the ellipsis: if
                ' "ABCDEFG" first fits as "ABCD", the result is "ABC…".
                While textSize.Width > .Width - GameSetting.MW_Margin * 2
                    LaterStr = LaterStr.Remove(index)
                    textSize = TextRenderer.MeasureText(backG, LaterStr, Later_Font, Nothing, TextFormatFlags.NoPrefix)
                    index = LaterStr.Length - 1
                End While
                LaterStr = LaterStr.Remove(index) + "…"
            End If
            ' Centring uses the last measured size, which after cutting is the size before the
            ' ellipsis replaced the final character. For a 200-pixel box and 120-pixel text, X is
            ' 40.
            loc.X = CInt((.Width - textSize.Width) / 2)
            loc.Y = CInt((.Height - textSize.Height) / 2)
            ' The shadow is drawn one pixel right and down first, so the main text painted next
            ' sits on top of it.
            DrawShadowText(backG, LaterStr, Later_Font, New Point(loc.X + 1, loc.Y + 1), GameSetting.MW_ShadowOpt, MW_ShadowColor)
            TextRenderer.DrawText(backG, LaterStr, Later_Font, loc, MW_FontColor, TextFormatFlags.NoPrefix)
            backG.Dispose()
            ' The image is built on TempLaterWndPic and only then handed to LaterWndPic, so the
            ' visible box receives the finished image in one step. The one they shared is freed.
            LaterWndPic.Image = .Image
            If OldImg IsNot Nothing Then OldImg.Dispose()
        End With
    End Sub

    'プレイヤーが選択した後判定が実行され、結果に対応した処理が行われる
    Private Sub J_Judgment()
        ' The computer's choice is drawn at random and shown. DoEvents lets the new image paint
        ' before the one-second pause blocks the UI thread.
        C_ChoiceValue = CShort(New Random().Next(3))
        RandamDrawTimer.Enabled = False
        ImageCopy(ChoicePic(C_ChoiceValue), ComChoicePic)
        My.Application.DoEvents()
        Thread.Sleep(1000)
        ' 0 beats 1, 1 beats 2 and 2 beats 0; equal values draw, and any other pair loses. For
        ' example, P 1 against C 2 is a win and P 1 against C 0 is a loss. Mode 0 calls PlayerWin,
        ' PlayerDraw or PlayerLose; other modes go to the J_ versions, which set up the left/right
        ' pick.
        If P_ChoiceValue = C_ChoiceValue Then
            If GameSetting.JankenMode = 0 Then
                PlayerDraw()
            Else
                J_PlayerDraw()
            End If
        ElseIf P_ChoiceValue = 0 And C_ChoiceValue = 1 Then
            If GameSetting.JankenMode = 0 Then
                PlayerWin()
            Else
                J_PlayerWin()
            End If
        ElseIf P_ChoiceValue = 1 And C_ChoiceValue = 2 Then
            If GameSetting.JankenMode = 0 Then
                PlayerWin()
            Else
                J_PlayerWin()
            End If
        ElseIf P_ChoiceValue = 2 And C_ChoiceValue = 0 Then
            If GameSetting.JankenMode = 0 Then
                PlayerWin()
            Else
                J_PlayerWin()
            End If
        Else
            If GameSetting.JankenMode = 0 Then
                PlayerLose()
            Else
                J_PlayerLose()
            End If
        End If
    End Sub

    ''' <summary>
    ''' After a player win: J_JudgmentResult is 1, TurnsMsg1 is shown, and both left/right pictures
    ''' show the TurnsPic images and take clicks. The computer's centre picture shows
    ''' C_CenterFacePic.
    ''' </summary>
    Private Sub J_PlayerWin()
        ChoiceControlDraw(False)
        J_JudgmentResult = 1
        md_MsgWnd.DrawMsgChar(GameSetting.TurnsMsg1)
        ms.Voice_Play(GameSetting.TurnsVoice1)
        'それぞれに選択画像を表示
        ImageCopy(TurnsPic(0), LR_ChoicePic(0))
        ImageCopy(TurnsPic(1), LR_ChoicePic(1))
        'プレイヤーの選択画像だけクリック可能にする
        Dim i As Integer
        For i = 0 To 1
            LR_ChoicePic(i).Enabled = True
            LR_ChoicePic(i).Visible = True
        Next
        ImageCopy(C_CenterFacePic, LR_ComChoicePic)
        LR_ComChoicePic.Visible = True
    End Sub

    ''' <summary>
    ''' After a loss: J_JudgmentResult is 2, and the left/right pictures show the player's face
    ''' images. PictureBoxImgFormat resets the computer's picture, and LR_RandamDrawTimer starts
    ''' from RandamDraw 0.
    ''' </summary>
    Private Sub J_PlayerLose()
        '選択画像は非表示にするが半透明にはしない
        ChoiceControlDraw(False)
        J_JudgmentResult = 2
        md_MsgWnd.DrawMsgChar(GameSetting.TurnsMsg1)
        ms.Voice_Play(GameSetting.TurnsVoice1)
        ImageCopy(P_LeftFacePic, LR_ChoicePic(0))
        ImageCopy(P_RightFacePic, LR_ChoicePic(1))
        Dim i As Integer
        For i = 0 To 1
            LR_ChoicePic(i).Enabled = True
            LR_ChoicePic(i).Visible = True
        Next
        PictureBoxImgFormat(LR_ComChoicePic)
        LR_ComChoicePic.Visible = True
        RandamDraw = 0
        LR_RandamDrawTimer.Enabled = True
    End Sub

    ''' <summary>
    ''' A tie restarts the round at once, then shows DrawMsg with its voice.
    ''' </summary>
    Private Sub J_PlayerDraw()
        'もう一度じゃんけん繰り返し
        RePlayJanken()
        md_MsgWnd.DrawMsgChar(GameSetting.DrawMsg)
        ms.Voice_Play(GameSetting.DrawVoice)
    End Sub

    'じゃんけんをやり直す
    Private Sub RePlayJanken()
        ' Matches the non-mode-2 branch of JankenStart: the choices are shown, RandamDrawTimer
        ' runs, and P_ChoiceFlag is cleared so a new pick is accepted.
        Dim index As Integer
        RandamDrawTimer.Enabled = True
        For index = 0 To 2
            ChoicePic(index).Visible = True
            NoChoicePic(index).Visible = False
        Next
        P_ChoiceFlag = False
    End Sub

    ''' <summary>
    ''' Handles the left/right pick. The Tag holds 0 or 1 and is passed to Judgment. The clicked
    ''' picture is disabled, and the other is made monochrome and disabled. No further pick is taken
    ''' until J_PlayerWin or J_PlayerLose copies fresh images in.
    ''' </summary>
    Private Sub LR_ChoicePic_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        '左クリック時
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            'ボイス、効果音再生
            ms.Voice_Play(GameSetting.TurnsVoice2)
            ms.SE_Play(GameSetting.ChoiceSE)
            P_ChoiceFlag = True
            'プレイヤーが選択した値を取得する
            Dim choice As Integer = CInt(DirectCast(sender, PictureBox).Tag)
            LR_ChoicePic(choice).Enabled = False
            'プレイヤー選択以外の画像を白黒にする
            For index As Integer = 0 To 1
                If index <> choice Then
                    ' MonotoneEffect's result replaces the image in the box, so the colour version
                    ' is not kept here.
                    LR_ChoicePic(index).Image = PictureDraw.MonotoneEffect(LR_ChoicePic(index).Image, 0)
                    LR_ChoicePic(index).Enabled = False
                End If
            Next
            'メッセージの表記
            If md_MsgWnd.MW_Drawing = True Then
                md_MsgWnd.DrawMsgTimer.Enabled = False
                md_MsgWnd.MW_Drawing = False
            End If
            md_MsgWnd.DrawMsgStr(GameSetting.TurnsMsg2)
            'じゃんけん判定
            Judgment(choice)
        End If

    End Sub
End Class
