' Runs scripted events and draws their pictures and choices on the form. EventProcessing copies
' one event block from EventScript into ExeEventScript and picks a starting label from the route
' rules in GameSetting.RouteSetting. ScriptProcessing then runs "command;argument" lines from
' LinePointer until a wait, select or exit. Labels reached are marked in AdminLabelFlag, and
' outside extra play also in sd.SaveLabelFlag; route conditions read the first, and extra play
' reads the second to decide what may be shown. Stand pictures are layered over TempMainPic into
' MainPic by z-order, and choice lines are laid out, hovered and drawn into the message window.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "メソッド"
    '***************************************************
    'イベント処理
    '***************************************************
    Private Function EventProcessing(ByVal Sign As String, ByVal EventName As String) As Boolean
        ' Stays True until the exact "<event name>" line is found; a missing event shows an error
        ' and returns True.
        Dim Missing As Boolean = True
        Dim i, j As Integer
        Dim Temp As String
        Dim RequirementStr As String
        Dim RouteFlag As Boolean

        ' ExeEventName holds the prefixed name for the whole run; SetExeLabelFlag, GetExeLabelFlag
        ' and the opening/ending checks in ScriptProcessing all match against it.
        ExeEventName = Sign & EventName
        ' Lines are compared whole, so markers must match exactly, with no extra spaces.
        For i = 0 To EventScript.Items.Count - 1
            If "<event " & ExeEventName & ">" = CType(EventScript.Items(i), String) Then
                Missing = False
                ExeEventScript.Items.Clear()
                j = i + 1
                ' Copies the body lines up to the closing marker; if there is no closing marker,
                ' every line after the opening one is copied.
                Do While j <= EventScript.Items.Count - 1
                    If "</event " & ExeEventName & ">" = CType(EventScript.Items(j), String) Then
                        ' Exit For leaves both loops, so only the first block with this name is
                        ' used.
                        Exit For
                    Else
                        ExeEventScript.Items.Add(EventScript.Items(j))
                    End If
                    j += 1
                Loop
            End If
        Next
        If Not Missing Then
            EventShowFlag = True
            ' RouteSetting holds entries of the form "name//rules", each followed by "$$"; text
            ' after the last "$$" is never searched. The name is compared without Sign.
            RequirementStr = GameSetting.RouteSetting
            Temp = ""
            RouteFlag = False
            Do Until RouteFlag = True
                j = RequirementStr.IndexOf("$$")
                If j > -1 Then
                    Temp = RequirementStr.Remove(j)
                    RequirementStr = RequirementStr.Substring(j + 2)
                    ' Each entry must contain "//"; the part before it is the event name and the
                    ' part after it is the rule list.
                    j = Temp.IndexOf("//")
                    If EventName = Temp.Remove(j) Then
                        Temp = Temp.Substring(j + 2)
                        RouteFlag = True
                    End If
                Else
                    MessageBox.Show("指定されたイベントのルート設定がありません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return True
                End If
            Loop
            ' Drops the leading "<" so the rule list can be split on ">,<". With "<ch\a :L2>,<>",
            ' the rule "ch\a :L2" is read first, then ">" is left, which has no separator and
            ' leads to the default jump.
            Temp = Temp.Substring(1)
            RouteFlag = False
            Dim Requirement, JumpName As String
            Dim EventCurrentLb As Integer
            JumpName = ""
            ' Rules are tried in order. The first rule whose condition holds and whose target
            ' label exists in ExeEventScript wins. If the condition holds but the label is absent,
            ' the next rule is tried.
            Do Until RouteFlag = True
                j = Temp.IndexOf(">,<")
                If j > -1 Then
                    RequirementStr = Temp.Remove(j)
                    Temp = Temp.Substring(j + 3)
                    ' An empty rule, as in "<>,<", is skipped.
                    If Not RequirementStr = "" Then
                        Dim i2, i3 As Integer
                        ' A rule reads "condition :label", split at the first " :".
                        j = RequirementStr.IndexOf(" :")
                        Requirement = RequirementStr.Remove(j)
                        JumpName = RequirementStr.Substring(j + 2)
                        ' " And " is checked first, so a condition containing both words is split
                        ' only on " And ", and each piece is looked up whole.
                        If Requirement.IndexOf(" And ") > -1 Then
                            If RouteJudgment(Sign, Requirement, " And ") = True Then
                                If SetLinePointer(JumpName) = True Then
                                    RouteFlag = True
                                End If
                            End If
                        ElseIf Requirement.IndexOf(" Or ") > -1 Then
                            If RouteJudgment(Sign, Requirement, " Or ") = True Then
                                If SetLinePointer(JumpName) = True Then
                                    RouteFlag = True
                                End If
                            End If
                        Else
                            ' A single condition "event\label" is split at the first backslash,
                            ' and the event name gets Sign added so it matches AdminEventName.
                            j = Requirement.IndexOf("\")
                            Dim ReqEventName, ReqLabelName As String
                            ReqEventName = Sign & Requirement.Remove(j)
                            ReqLabelName = Requirement.Substring(j + 1)
                            ' i is reused as the found event index, with -1 meaning unknown. An
                            ' unknown event or label counts as not met.
                            i = -1
                            For i2 = 0 To AdminEventName.Length - 1
                                If ReqEventName = AdminEventName(i2) Then
                                    i = i2
                                    Exit For
                                End If
                            Next
                            EventCurrentLb = -1
                            If Not i = -1 Then
                                For i3 = 0 To AdminLabelName(i).Length - 1
                                    If ReqLabelName = AdminLabelName(i)(i3) Then
                                        EventCurrentLb = i3
                                        Exit For
                                    End If
                                Next
                                If Not EventCurrentLb = -1 Then
                                    If AdminLabelFlag(i)(EventCurrentLb) Then
                                        If SetLinePointer(JumpName) = True Then
                                            RouteFlag = True
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                Else    'デフォルトジャンプ実行
                    ' Reached when no rule is left, so the event starts at label "メイン". If the
                    ' event has no such label, LinePointer keeps whatever value it had, but the
                    ' label is still marked as reached.
                    JumpName = "メイン"
                    For j = 0 To ExeEventScript.Items.Count - 1
                        If "<label " & JumpName & ">" = CType(ExeEventScript.Items(j), String) Then
                            LinePointer = j + 1
                            Exit For
                        End If
                    Next
                    SetExeLabelFlag(JumpName)
                    RouteFlag = True
                End If
            Loop
            ' In extra play the event runs only when the chosen label is set in sd.SaveLabelFlag.
            ' SetLinePointer marks only AdminLabelFlag there, so this checks the saved record, not
            ' the mark it just made.
            If ExtraPlayFlag = False Then
                Return ScriptProcessing()
            Else
                If GetExeLabelFlag(JumpName) = True Then
                    Return ScriptProcessing()
                Else
                    ' Otherwise the player is sent back to the title, and the function returns
                    ' False, the default value.
                    MessageBox.Show("このルートのイベントは未閲覧のため実行出来ません", "ゲーム中断", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    MainPic.Visible = False
                    TittleFormShown()
                End If
            End If
        Else
            MessageBox.Show("指定されたイベントがありません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Evaluates "ev\label" terms joined by Logical against AdminLabelFlag, adding Sign to each
    ''' event name. For " And ", the first false, unknown or missing term ends the loop with False,
    ''' and True needs every term set. For " Or ", the first set term gives True. In both cases the
    ''' last term decides when no earlier term ended the loop. For example, "a\x Or b\y" looks up
    ''' event Sign &amp; "a" with label "x", then Sign &amp; "b" with label "y".
    ''' </summary>
    Private Function RouteJudgment(ByVal Sign As String, ByVal Requirement As String, ByVal Logical As String) As Boolean
        Dim i, j As Integer
        Dim AllEndFlag As Boolean
        Dim ReqEventName, ReqLabelName, Temp As String
        Dim EventCurrentEp, EventCurrentLb As Integer
        Dim Pointer As Integer
        Dim JudgeRequirement As Boolean
        JudgeRequirement = False
        AllEndFlag = False
        Do Until AllEndFlag = True
            Pointer = Requirement.IndexOf(Logical)
            If Pointer > -1 Then
                Temp = Requirement.Remove(Pointer)
                ' Requirement is cut past the separator each pass, so the loop ends once no
                ' separator is left.
                Requirement = Requirement.Substring(Pointer + Logical.Length)
                Pointer = Temp.IndexOf("\")
                ReqEventName = Sign & Temp.Remove(Pointer)
                ReqLabelName = Temp.Substring(Pointer + 1)
                EventCurrentEp = -1
                For i = 0 To AdminEventName.Length - 1
                    If ReqEventName = AdminEventName(i) Then
                        EventCurrentEp = i
                        Exit For
                    End If
                Next
                EventCurrentLb = -1
                If Not EventCurrentEp = -1 Then
                    For j = 0 To AdminLabelName(EventCurrentEp).Length - 1
                        If ReqLabelName = AdminLabelName(EventCurrentEp)(j) Then
                            EventCurrentLb = j
                            Exit For
                        End If
                    Next
                    If Not EventCurrentLb = -1 Then
                        If AdminLabelFlag(EventCurrentEp)(EventCurrentLb) Then
                            If Logical = " Or " Then
                                JudgeRequirement = True
                                AllEndFlag = True
                            End If
                        Else
                            If Logical = " And " Then
                                AllEndFlag = True
                            End If
                        End If
                    Else
                        If Logical = " And " Then
                            AllEndFlag = True
                        End If
                    End If
                Else
                    If Logical = " And " Then
                        AllEndFlag = True
                    End If
                End If
            Else
                ' The last, or only, term is checked here, and its flag becomes the result unless
                ' an earlier term already decided it.
                Pointer = Requirement.IndexOf("\")
                ReqEventName = Sign & Requirement.Remove(Pointer)
                ReqLabelName = Requirement.Substring(Pointer + 1)
                EventCurrentEp = -1
                For i = 0 To AdminEventName.Length - 1
                    If ReqEventName = AdminEventName(i) Then
                        EventCurrentEp = i
                        Exit For
                    End If
                Next
                EventCurrentLb = -1
                If Not EventCurrentEp = -1 Then
                    For j = 0 To AdminLabelName(EventCurrentEp).Length - 1
                        If ReqLabelName = AdminLabelName(EventCurrentEp)(j) Then
                            EventCurrentLb = j
                            Exit For
                        End If
                    Next
                    If Not EventCurrentLb = -1 Then
                        If AdminLabelFlag(EventCurrentEp)(EventCurrentLb) Then
                            JudgeRequirement = True
                        End If
                    End If
                End If
                AllEndFlag = True
            End If
        Loop
        Return JudgeRequirement
    End Function

    ''' <summary>
    ''' Moves LinePointer to the line after the first "&lt;label name&gt;" in ExeEventScript and
    ''' marks that label as reached. Returns False and leaves LinePointer unchanged when no such
    ''' label exists.
    ''' </summary>
    Private Function SetLinePointer(ByVal DestLabelName As String) As Boolean
        Dim J As Integer
        Dim Flag As Boolean = False
        For J = 0 To ExeEventScript.Items.Count - 1
            If "<label " & DestLabelName & ">" = CType(ExeEventScript.Items(J), String) Then
                LinePointer = J + 1
                SetExeLabelFlag(DestLabelName)
                Flag = True
                Exit For
            End If
        Next
        Return Flag
    End Function

    ''' <summary>
    ''' Marks a label of the running event as reached. AdminEventName, AdminLabelName,
    ''' AdminLabelFlag and sd.SaveLabelFlag share the same (event)(label) indices, so they must have
    ''' the same shape. An unknown name changes nothing.
    ''' </summary>
    Private Sub SetExeLabelFlag(ByVal ExeLabelName As String)
        Dim i, j As Integer
        For i = 0 To AdminEventName.Length - 1
            If ExeEventName = AdminEventName(i) Then
                For j = 0 To AdminLabelName(i).Length - 1
                    If ExeLabelName = AdminLabelName(i)(j) Then
                        AdminLabelFlag(i)(j) = True
                        ' Extra play marks the label only for this session and leaves the saved
                        ' record as it was.
                        If ExtraPlayFlag = True Then
                            Exit Sub
                        Else
                            sd.SaveLabelFlag(i)(j) = True
                        End If
                        Exit Sub
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reads the saved flag from sd.SaveLabelFlag, not the session flag, for a label of the running
    ''' event; unknown names give False.
    ''' </summary>
    Private Function GetExeLabelFlag(ByVal ExeLabelName As String) As Boolean
        Dim i, j As Integer
        For i = 0 To AdminEventName.Length - 1
            If ExeEventName = AdminEventName(i) Then
                For j = 0 To AdminLabelName(i).Length - 1
                    If ExeLabelName = AdminLabelName(i)(j) Then
                        Return sd.SaveLabelFlag(i)(j)
                    End If
                Next
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Runs lines from LinePointer. Returns False when a wait or select pauses the run, or when the
    ''' end of the lines is reached, which gives the Boolean default. Returns True only on exit.
    ''' </summary>
    Private Function ScriptProcessing() As Boolean
        Dim Command, EventScriptLine, Work As String
        Dim i As Integer

        Do Until LinePointer > ExeEventScript.Items.Count - 1
            EventScriptLine = CType(ExeEventScript.Items(LinePointer), String)
            i = EventScriptLine.IndexOf(";")
            ' Lines without ";", such as label markers, are skipped. The command is the text
            ' before the first ";" and the argument is everything after it, so the argument may
            ' itself contain ";". Unknown commands are ignored.
            If Not i = -1 Then
                Work = EventScriptLine.Substring(i + 1)
                Command = EventScriptLine.Remove(i)

                Select Case Command
                    Case "set_img"
                        If PictureDraw.LoadPicture(MainPic, Work) = True Then
                            EventPicFlag = True
                        End If
                        ' The new picture becomes the background in TempMainPic, and the stand
                        ' pictures are layered back on top of it.
                        ImageCopy(MainPic, TempMainPic)
                        ReDrawStandPic()
                    Case "set_face_img"
                        If PictureDraw.LoadPicture(FacePic, Work) = True Then
                            EventFacePicFlag = True
                        End If
                    Case "set_txt"
                        md_MsgWnd.DrawMsgChar(Work)
                    Case "play_bgm"
                        ' The opening, ending and subending events play music even when
                        ' GameSetting.EventBGMFlag is off.
                        If ExeEventName = Sign & "opening" Or ExeEventName = Sign & "ending" Or ExeEventName = Sign & "subending" Then
                            ' A track already playing under the same name is not restarted.
                            If ms.BGMPlaying = True And EventBGM = Work Then
                            Else
                                EventBGM = Work
                                ms.BGM_Play(Work, True)
                            End If
                        Else
                            If GameSetting.EventBGMFlag Then
                                If ms.BGMPlaying = True And EventBGM = Work Then
                                Else
                                    EventBGM = Work
                                    ms.BGM_Play(Work, True)
                                End If
                            End If
                        End If
                    Case "play_voice"
                        ms.Voice_Play(Work)
                    Case "wait"
                        ' Moves past the wait first, so the next call continues with the following
                        ' line.
                        LinePointer += 1
                        If Not ExeEventName = Sign & "opening" Then
                            ' If the event has not set a picture by now, the saved background is
                            ' copied into MainPic. The flag makes this happen only once. The
                            ' opening event is left as it is.
                            If EventPicFlag = False Then
                                ImageCopy(TempMainPic, MainPic)
                                EventPicFlag = True
                            End If
                            If GameSetting.FaceFlag Then
                                If EventFacePicFlag = False Then
                                    ImageCopy(TempFacePic, FacePic)
                                    EventFacePicFlag = True
                                End If
                            End If
                        End If
                        Return False
                    Case "set_stand_img"
                        DrawStandPic(Work)
                    Case "del_stand_img"
                        DeleteStandPic(CType(Work, Integer))
                    Case "select"
                        Dim strCtr2, strCtr As Integer
                        Dim strCountFlag As Boolean
                        Dim RequirementStr As String
                        strCtr2 = 0
                        strCountFlag = False
                        RequirementStr = Work
                        ' Counts options by the separator >,<" (quote included): n separators mean
                        ' n+1 options.
                        Do Until strCountFlag = True
                            i = RequirementStr.IndexOf(">,<""")
                            If i > -1 Then
                                strCtr2 += 1
                                RequirementStr = RequirementStr.Substring(i + 4)
                            Else
                                strCtr2 += 1
                                strCountFlag = True
                            End If
                        Loop
                        ReDim SelectStr(strCtr2 - 1, 2)
                        ' For an argument like <"Yes":L1>,<"No":L2>, this drops the leading <" and
                        ' the trailing >, leaving Yes":L1>,<"No":L2. That splits into ("Yes","L1")
                        ' and ("No","L2").
                        Work = Work.Substring(2)
                        Work = Work.Remove(Work.Length - 1)

                        For strCtr = 0 To strCtr2 - 1
                            i = Work.IndexOf(">,<""")
                            If Not i = -1 Then
                                RequirementStr = Work.Remove(i)
                                Work = Work.Substring(i + 4)

                                i = RequirementStr.IndexOf(""":")
                                SelectStr(strCtr, 0) = RequirementStr.Remove(i)
                                SelectStr(strCtr, 1) = RequirementStr.Substring(i + 2)
                                ' Column 2 holds whether the target label is in the save record.
                                ' Extra play uses it to grey out choices and block them.
                                SelectStr(strCtr, 2) = GetExeLabelFlag(SelectStr(strCtr, 1))
                            Else
                                i = Work.IndexOf(""":")
                                SelectStr(strCtr, 0) = Work.Remove(i)
                                SelectStr(strCtr, 1) = Work.Substring(i + 2)
                                SelectStr(strCtr, 2) = GetExeLabelFlag(SelectStr(strCtr, 1))
                            End If
                        Next

                        ' LinePointer stays on the select line, and the choice UI takes over from
                        ' here.
                        ms.Voice_Stop()
                        DrawSelectStr()
                        Return False
                    Case "set_def_img"
                        ' The argument is a five-character prefix, then the main picture name,
                        ' then ">,<フェイス:" and the face name, then a closing ">". The marker is
                        ' eight characters long, hence i + 8.
                        Work = Work.Substring(5)
                        Work = Work.Remove(Work.Length - 1)
                        i = Work.IndexOf(">,<フェイス:")
                        PictureDraw.LoadPicture(BackupMainPic, Work.Remove(i))
                        If GameSetting.FaceFlag Then
                            PictureDraw.LoadPicture(BackupFacePic, Work.Substring(i + 8))
                        End If
                    Case "set_pw_img"
                        Work = Work.Substring(5)
                        Work = Work.Remove(Work.Length - 1)
                        i = Work.IndexOf(">,<フェイス:")
                        ' The load results are kept, so code that draws these pictures can tell
                        ' whether they loaded.
                        PW_PicFlag = PictureDraw.LoadPicture(PW_Pic, Work.Remove(i))
                        If GameSetting.FaceFlag Then
                            PW_FacePicFlag = PictureDraw.LoadPicture(PW_FacePic, Work.Substring(i + 8))
                        End If
                    Case "set_cw_img"
                        Work = Work.Substring(5)
                        Work = Work.Remove(Work.Length - 1)
                        i = Work.IndexOf(">,<フェイス:")
                        CW_PicFlag = PictureDraw.LoadPicture(CW_Pic, Work.Remove(i))
                        If GameSetting.FaceFlag Then
                            CW_FacePicFlag = PictureDraw.LoadPicture(CW_FacePic, Work.Substring(i + 8))
                        End If
                    Case "set_draw_img"
                        Work = Work.Substring(5)
                        Work = Work.Remove(Work.Length - 1)
                        i = Work.IndexOf(">,<フェイス:")
                        DrawPicFlag = PictureDraw.LoadPicture(DrawPic, Work.Remove(i))
                        If GameSetting.FaceFlag Then
                            DrawFacePicFlag = PictureDraw.LoadPicture(DrawFacePic, Work.Substring(i + 8))
                        End If
                    Case "exit"
                        ' Clears EventShowFlag so the caller knows the event has ended;
                        ' LinePointer is left on the exit line.
                        EventShowFlag = False
                        Return True
                End Select
            End If
            LinePointer += 1
        Loop
    End Function

    ''' <summary>
    ''' Replaces the image with a new blank bitmap of the box's size, which draws as fully
    ''' transparent. The Graphics object is created and freed without drawing anything.
    ''' </summary>
    Private Sub PictureBoxImgFormat(ByVal p As Windows.Forms.PictureBox)
        p.Refresh()
        p.Image = New Bitmap(p.Width, p.Height)
        Dim g As Graphics = Graphics.FromImage(p.Image)
        g.Dispose()
    End Sub

    ''' <summary>
    ''' Copies p1's image into a new bitmap scaled to p2's size and gives that bitmap to p2.
    ''' p1.Image must not be Nothing, or DrawImage throws.
    ''' </summary>
    Private Sub ImageCopy(ByVal p1 As PictureBox, ByVal p2 As PictureBox)
        p2.Refresh()
        p2.Image = New Bitmap(p2.Width, p2.Height)
        Dim g As Graphics = Graphics.FromImage(p2.Image)
        g.DrawImage(p1.Image, 0, 0, p2.Width, p2.Height)
        g.Dispose()
    End Sub

    ''' <summary>
    ''' The argument is "file,slot", split at the last comma. The slot number is converted
    ''' implicitly and must be 0 to 2. Without a comma, nothing happens.
    ''' </summary>
    Private Sub DrawStandPic(ByVal FileName As String)
        Dim i, StandPos As Integer
        i = FileName.LastIndexOf(",")
        If Not i = -1 Then
            StandPos = FileName.Substring(i + 1)
            FileName = FileName.Remove(i)
            ' A slot that was not showing is given the top rank, so it is drawn after the others
            ' and appears in front.
            If StandPicFlag(StandPos) = False Then   '最初は一番後ろへ
                ChangeStand_ZOrder(StandPos)
            End If
            StandPicFlag(StandPos) = True
            EventPicFlag = True
            PictureDraw.LoadPicture(StandPic(StandPos), FileName)
            ReDrawStandPic()
        End If
    End Sub

    ''' <summary>
    ''' TempStandPic_ZOrder maps slot to rank and StandPic_ZOrder maps rank to slot, where rank 2 is
    ''' drawn last. Example: ranks [2,1,0] and slot 2 is shown. Slot 2 becomes 2, slot 0 drops to 1
    ''' and slot 1 drops to 0, giving [1,0,2], so the draw order is slots 1, 0, 2. A slot already at
    ''' rank 2 keeps the ranks as they are. Each case keeps the ranks a permutation of 0 to 2.
    ''' </summary>
    Private Sub ChangeStand_ZOrder(ByVal StandPos As Integer)
        Dim i, j As Integer
        If TempStandPic_ZOrder(StandPos) < 2 Then
            For i = 0 To 2
                If i = StandPos Then
                    TempStandPic_ZOrder(i) = 2
                Else
                    If TempStandPic_ZOrder(i) > 0 Then
                        TempStandPic_ZOrder(i) -= 1
                    End If
                End If
            Next
        End If
        ' Rebuilds the inverse map. A rank that no slot holds leaves the old entry in place.
        For i = 0 To 2
            For j = 0 To 2
                If TempStandPic_ZOrder(j) = i Then
                    StandPic_ZOrder(i) = j
                    Exit For
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' The slot keeps its rank, but its picture is blanked, so it draws as nothing until it is set
    ''' again.
    ''' </summary>
    Private Sub DeleteStandPic(ByVal StandPos As Integer)
        StandPicFlag(StandPos) = False
        PictureBoxImgFormat(StandPic(StandPos))
        ReDrawStandPic()
    End Sub


    ''' <summary>
    ''' Builds the frame from the TempMainPic background plus all three stand pictures in rank
    ''' order, each at its own bounds. Every StandPic image must be non-Nothing, because hidden
    ''' slots are drawn too, only as blanks.
    ''' </summary>
    Private Sub ReDrawStandPic()
        MainPic.Refresh()
        Dim OldImg As Image = MainPic.Image
        MainPic.Image = New Bitmap(MainPic.Width, MainPic.Height)
        Dim g As Graphics = Graphics.FromImage(MainPic.Image)
        g.DrawImage(TempMainPic.Image, 0, 0, MainPic.Width, MainPic.Height)
        Dim i As Integer
        For i = 0 To 2
            With StandPic(StandPic_ZOrder(i))
                g.DrawImage(StandPic(StandPic_ZOrder(i)).Image, .Left, .Top, .Width, .Height)
            End With
        Next
        g.Dispose()
        ' The old image is freed only after MainPic holds the new one.
        If OldImg IsNot Nothing Then OldImg.Dispose()
    End Sub

    '===ライン単位選択分岐===
    Private Sub MsgWndPic_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MsgWndPic.MouseMove
        ' Hover only acts during a choice and while the select effect timer is off.
        If SelectFlag Then
            If SelectEffectTimer.Enabled = True Then Exit Sub
            Dim pt As Point = MsgWndPic.PointToClient(Cursor.Position)
            ' Only one to three choices are hit-tested; with more, hovering does nothing.
            Select Case SelectStr.GetLength(0)
                Case 1
                    ' Bounds are stored unscaled and multiplied by DrawRatio. Example: a point of
                    ' (10,20), a size of 100x30 and a ratio of 1.5 give x from 15 to 165 and y
                    ' from 30 to 75.
                    If pt.X >= (SelectStrPoint(0).X * GameSetting.DrawRatio) And pt.X <= (SelectStrPoint(0).X + SelectStrSize(0).Width) * GameSetting.DrawRatio And _
                       pt.Y >= (SelectStrPoint(0).Y * GameSetting.DrawRatio) And pt.Y <= (SelectStrPoint(0).Y + SelectStrSize(0).Height) * GameSetting.DrawRatio Then
                        If ExtraPlayFlag = False Then
                            ChoiceSelectNo = 0
                            DrawSelectStrRect()
                        Else
                            ' In extra play an unseen choice cannot be highlighted. Leaving every
                            ' choice keeps the last ChoiceSelectNo.
                            If CType(SelectStr(0, 2), Boolean) = True Then
                                ChoiceSelectNo = 0
                                DrawSelectStrRect()
                            End If
                        End If
                    End If
                Case 2
                    ' ElseIf means that where bounds overlap, the earlier choice wins.
                    If pt.X >= SelectStrPoint(0).X * GameSetting.DrawRatio And pt.X <= (SelectStrPoint(0).X + SelectStrSize(0).Width) * GameSetting.DrawRatio And _
                       pt.Y >= SelectStrPoint(0).Y * GameSetting.DrawRatio And pt.Y <= (SelectStrPoint(0).Y + SelectStrSize(0).Height) * GameSetting.DrawRatio Then
                        If ExtraPlayFlag = False Then
                            ChoiceSelectNo = 0
                            DrawSelectStrRect()
                        Else
                            If CType(SelectStr(0, 2), Boolean) = True Then
                                ChoiceSelectNo = 0
                                DrawSelectStrRect()
                            End If
                        End If
                    ElseIf pt.X >= SelectStrPoint(1).X * GameSetting.DrawRatio And pt.X <= (SelectStrPoint(1).X + SelectStrSize(1).Width) * GameSetting.DrawRatio And _
                           pt.Y >= SelectStrPoint(1).Y * GameSetting.DrawRatio And pt.Y <= (SelectStrPoint(1).Y + SelectStrSize(1).Height) * GameSetting.DrawRatio Then
                        If ExtraPlayFlag = False Then
                            ChoiceSelectNo = 1
                            DrawSelectStrRect()
                        Else
                            If CType(SelectStr(1, 2), Boolean) = True Then
                                ChoiceSelectNo = 1
                                DrawSelectStrRect()
                            End If
                        End If
                    End If
                Case 3
                    If pt.X >= SelectStrPoint(0).X * GameSetting.DrawRatio And pt.X <= (SelectStrPoint(0).X + SelectStrSize(0).Width) * GameSetting.DrawRatio And _
                       pt.Y >= SelectStrPoint(0).Y * GameSetting.DrawRatio And pt.Y <= (SelectStrPoint(0).Y + SelectStrSize(0).Height) * GameSetting.DrawRatio Then
                        If ExtraPlayFlag = False Then
                            ChoiceSelectNo = 0
                            DrawSelectStrRect()
                        Else
                            If CType(SelectStr(0, 2), Boolean) = True Then
                                ChoiceSelectNo = 0
                                DrawSelectStrRect()
                            End If
                        End If
                    ElseIf pt.X >= SelectStrPoint(1).X * GameSetting.DrawRatio And pt.X <= (SelectStrPoint(1).X + SelectStrSize(1).Width) * GameSetting.DrawRatio And _
                           pt.Y >= SelectStrPoint(1).Y * GameSetting.DrawRatio And pt.Y <= (SelectStrPoint(1).Y + SelectStrSize(1).Height) * GameSetting.DrawRatio Then
                        If ExtraPlayFlag = False Then
                            ChoiceSelectNo = 1
                            DrawSelectStrRect()
                        Else
                            If CType(SelectStr(1, 2), Boolean) = True Then
                                ChoiceSelectNo = 1
                                DrawSelectStrRect()
                            End If
                        End If
                    ElseIf pt.X >= SelectStrPoint(2).X * GameSetting.DrawRatio And pt.X <= (SelectStrPoint(2).X + SelectStrSize(2).Width) * GameSetting.DrawRatio And _
                           pt.Y >= SelectStrPoint(2).Y * GameSetting.DrawRatio And pt.Y <= (SelectStrPoint(2).Y + SelectStrSize(2).Height) * GameSetting.DrawRatio Then
                        If ExtraPlayFlag = False Then
                            ChoiceSelectNo = 2
                            DrawSelectStrRect()
                        Else
                            If CType(SelectStr(2, 2), Boolean) = True Then
                                ChoiceSelectNo = 2
                                DrawSelectStrRect()
                            End If
                        End If
                    End If
            End Select
        End If
    End Sub

    'ライン単位選択分岐の選択肢をメッセージウィンドウに配置して描画
    Private Sub DrawSelectStr()
        Dim i As Integer
        'メッセージ描画中であれば強制終了
        If md_MsgWnd.MW_Drawing = True Then
            ' Stops the message animation so its timer does not draw over the choices.
            md_MsgWnd.DrawMsgTimer.Enabled = False
            md_MsgWnd.MW_Drawing = False
        End If

        ' Bounds are in TempMsgWndPic's unscaled units, one choice per line inside the margin.
        ReDim SelectStrSize(SelectStr.GetLength(0) - 1)
        ReDim SelectStrPoint(SelectStr.GetLength(0) - 1)
        Dim y As Integer = GameSetting.MW_Margin
        For i = 0 To SelectStr.GetLength(0) - 1
            ' NoPrefix keeps "&" in choice text from being read as a mnemonic.
            SelectStrSize(i) = TextRenderer.MeasureText(SelectStr(i, 0), MW_Font, Nothing, TextFormatFlags.NoPrefix)
            SelectStrPoint(i) = New Point(GameSetting.MW_Margin, y)
            y += SelectStrSize(i).Height + 2
        Next

        ' Extra play starts on the first seen choice, and -1 when no choice was seen.
        ChoiceSelectNo = 0
        If ExtraPlayFlag = True Then
            ChoiceSelectNo = -1
            For i = 0 To SelectStr.GetLength(0) - 1
                If CType(SelectStr(i, 2), Boolean) = True Then
                    ChoiceSelectNo = CShort(i)
                    Exit For
                End If
            Next
        End If
        ' Blink starts on, so the current choice is highlighted on the first draw; an index of -1
        ' highlights nothing.
        Blink = True
        SelectFlag = True
        DrawSelectStrRect()
    End Sub

    'ライン単位選択分岐用選択文字描画
    Private Sub DrawSelectStrRect()
        Dim i As Integer

        ' Redraws the window frame, then the highlight bar behind the chosen line, then each
        ' choice text with a shadow offset by one pixel.
        TempMsgWndPic.Refresh()
        Dim OldImg As Image = TempMsgWndPic.Image
        TempMsgWndPic.Image = New Bitmap(TempMsgWndPic.Size.Width, TempMsgWndPic.Size.Height)
        Dim g As Graphics = Graphics.FromImage(TempMsgWndPic.Image)
        g.DrawImage(FramePic.Image, 0, 0, TempMsgWndPic.Width, TempMsgWndPic.Height)

        For i = 0 To SelectStr.GetLength(0) - 1
            ' The bar is drawn only while Blink is on, so toggling Blink and redrawing makes the
            ' highlight flash.
            If ChoiceSelectNo = i And Blink = True Then
                Using RectBrush As New SolidBrush(MW_RectColor)
                    g.FillRectangle(RectBrush, SelectStrPoint(i).X, SelectStrPoint(i).Y, SelectStrSize(i).Width, SelectStrSize(i).Height)
                End Using
            End If

            If ExtraPlayFlag = False Then
                DrawShadowText(g, SelectStr(i, 0), MW_Font, New Point(SelectStrPoint(i).X + 1, SelectStrPoint(i).Y + 1), GameSetting.MW_ShadowOpt, MW_ShadowColor)
                TextRenderer.DrawText(g, SelectStr(i, 0), MW_Font, SelectStrPoint(i), MW_FontColor, TextFormatFlags.NoPrefix)
            Else
                If CType(SelectStr(i, 2), Boolean) = True Then
                    DrawShadowText(g, SelectStr(i, 0), MW_Font, New Point(SelectStrPoint(i).X + 1, SelectStrPoint(i).Y + 1), GameSetting.MW_ShadowOpt, MW_ShadowColor)
                    TextRenderer.DrawText(g, SelectStr(i, 0), MW_Font, SelectStrPoint(i), MW_FontColor, TextFormatFlags.NoPrefix)
                Else
                    ' In extra play an unseen choice is drawn in grey, matching the hover rule
                    ' that blocks it.
                    DrawShadowText(g, SelectStr(i, 0), MW_Font, New Point(SelectStrPoint(i).X + 1, SelectStrPoint(i).Y + 1), GameSetting.MW_ShadowOpt, Color.DarkGray)
                    TextRenderer.DrawText(g, SelectStr(i, 0), MW_Font, SelectStrPoint(i), Color.Gainsboro, TextFormatFlags.NoPrefix)
                End If
            End If
        Next
        g.Dispose()

        ' After this, both boxes share one Bitmap. The next call gives TempMsgWndPic a new one, so
        ' MsgWndPic keeps showing this frame until then, and the frame they shared before is freed.
        MsgWndPic.Image = TempMsgWndPic.Image
        If OldImg IsNot Nothing Then OldImg.Dispose()
    End Sub

#End Region
End Class
