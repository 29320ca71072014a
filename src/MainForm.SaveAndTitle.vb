' Loads, merges and saves the game's progress data and runs the main form's title screen.
' SetEventAdminInfo indexes every event and label in EventScript into the Admin arrays. It then
' either rebuilds sd from them or merges a decrypted Save.dat into that shape, with
' UserSettingConversion carrying clear flags over from old-format user settings. ControlSetting
' builds and layers the picture-box controls, and the Shown handler leads to TittleFormShown. The
' Start button waits for its sound effect before PlayStart opens the selection or game screen, and
' ShownForm decides in FormClosing whether closing saves and exits or returns to the title.
Imports System.Threading

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "スクリプト・セーブデータ関連プロシージャ"
    ''' <summary>
    ''' Rewrites select lines that have at least two option separators, dropping the text after the
    ''' last separator; e.g. select;&lt;"a"&gt;,&lt;"b"&gt;,&lt;"c"&gt; becomes
    ''' select;&lt;"a"&gt;,&lt;"b"&gt;, while a line with fewer separators stays unchanged.
    ''' </summary>
    Private Sub SelectScriptConv()
        Dim i, n, cnt As Integer
        Dim endFlag As Boolean
        Dim rest, result As String
        For i = 0 To EventScript.Items.Count - 1
            ' IndexOf = 0 means the line starts with "select;"; a line containing it elsewhere is
            ' ignored.
            n = CStr(EventScript.Items(i)).IndexOf("select;")
            If n = 0 Then
                ' Skips the 7 characters of "select;" and the 2 after them, so for the example
                ' above rest begins as a">,<"b">,<"c">.
                rest = CStr(EventScript.Items(i)).Substring(9)
                result = ""
                endFlag = False
                cnt = 0
                Do While Not endFlag
                    ' Each pass copies rest up to and including the 4-character separator into
                    ' result and counts it; the example's first pass gives result a">,<" and rest
                    ' b">,<"c">, and the second leaves rest c">.
                    n = rest.IndexOf(">,<""")
                    If n > -1 Then
                        result &= rest.Remove(n + 4)
                        rest = rest.Substring(n + 4)
                        cnt += 1
                    Else
                        ' Removing the last 3 characters strips the trailing ,<" but keeps the
                        ' closing >, and the prefix restores the two characters skipped at the
                        ' start.
                        If cnt >= 2 Then
                            ' Remove then Insert at the same index keeps Items.Count constant, so
                            ' the For bounds stay valid.
                            EventScript.Items.RemoveAt(i)
                            EventScript.Items.Insert(i, "select;<""" & result.Remove(result.Length - 3))
                        End If
                        endFlag = True
                    End If
                Loop
            End If
        Next
    End Sub
    ''' <summary>
    ''' Derives a per-install folder under the user's local application data from the last segment
    ''' of the executable's directory, and seeds it with the default UserSetting.dat when none
    ''' exists there.
    ''' </summary>
    Private Sub MakeLocalAppFolder()
        Dim folderName As String
        Dim n As Integer = My.Application.Info.DirectoryPath.LastIndexOf("\")
        folderName = My.Application.Info.DirectoryPath.Substring(n + 1)
        ' An empty last segment, as when the directory path ends with a backslash, falls back to
        ' "Game".
        If folderName = "" Then
            folderName = "Game"
        End If
        LocalAppFolderPath = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\Velnonor\" & folderName
        ' Only a missing file is replaced by the default from the Data folder, so existing user
        ' settings survive restarts.
        If Not My.Computer.FileSystem.FileExists(LocalAppFolderPath & "\UserSetting.dat") Then
            My.Computer.FileSystem.CopyFile(GetMyPath() & "Data\UserSetting.dat", LocalAppFolderPath & "\UserSetting.dat", True)
        End If
    End Sub
    ''' <summary>
    ''' Always returns the startup path ending in a backslash, so callers such as MakeLocalAppFolder
    ''' can append "Data\UserSetting.dat" directly.
    ''' </summary>
    Private Function GetMyPath() As String
        Dim myPath As String = Application.StartupPath
        If Not myPath.EndsWith("\") Then
            myPath &= "\"
        End If
        Return myPath
    End Function
    ''' <summary>
    ''' Does nothing when the script is empty, leaving the Admin arrays and sd as they were.
    ''' </summary>
    Private Sub SetEventAdminInfo()
        If EventScript.Items.Count > 0 Then
            Dim eventCount As Integer = 0
            Dim eventName, line As String
            Dim lineNo, i, labelCount As Integer
            Dim labelName As String
            Dim j, k, l, m As Integer
            Dim found As Boolean
            Dim adminIdx, tempIdx, adminLbl, tempLbl, charNo As Integer
            ' The first pass only counts "<event " lines so the outer arrays are sized once; the
            ' second pass fills them in the same order, so the eventCount - 1 indexes line up.
            For i = 0 To EventScript.Items.Count - 1
                If CStr(EventScript.Items(i)).IndexOf("<event ") = 0 Then
                    eventCount += 1
                End If
            Next
            ReDim AdminEventName(eventCount - 1)
            ReDim AdminLabelName(eventCount - 1)
            ReDim AdminLabelFlag(eventCount - 1)
            ' Each event starts with a one-element label array; an event with no labels keeps that
            ' single slot with a Nothing name and a False flag, so inner arrays are never empty.
            For i = 0 To eventCount - 1
                ReDim AdminLabelName(i)(0)
                ReDim AdminLabelFlag(i)(0)
            Next
            lineNo = 0
            eventCount = 0
            Do While lineNo <= EventScript.Items.Count - 1
                line = CStr(EventScript.Items(lineNo))
                ' Moves past this line first, so a line outside an event, or an event without
                ' its end tag, cannot stop the scan from advancing.
                lineNo += 1
                If line.IndexOf("<event ") = 0 Then
                    eventCount += 1
                    ' Substring(7) drops "<event " and Remove drops the final ">", so "<event
                    ' intro>" gives "intro".
                    eventName = line.Substring(7)
                    eventName = eventName.Remove(eventName.Length - 1)
                    AdminEventName(eventCount - 1) = eventName
                    labelCount = 0
                    ' Scans from the line after the header up to the exact "</event NAME>" line,
                    ' collecting each "<label X>" line in order; other lines, including nested
                    ' event headers, are passed over.
                    For j = lineNo To EventScript.Items.Count - 1
                        line = CStr(EventScript.Items(j))
                        If line <> "</event " & eventName & ">" Then
                            If line.IndexOf("<label ") = 0 Then
                                labelCount += 1
                                ' Preserve keeps earlier labels; the first label reuses the slot
                                ' made above, because labelCount - 1 is then 0.
                                ReDim Preserve AdminLabelName(eventCount - 1)(labelCount - 1)
                                ReDim Preserve AdminLabelFlag(eventCount - 1)(labelCount - 1)
                                labelName = line.Substring(7)
                                labelName = labelName.Remove(labelName.Length - 1)
                                AdminLabelName(eventCount - 1)(labelCount - 1) = labelName
                                AdminLabelFlag(eventCount - 1)(labelCount - 1) = False
                            End If
                        Else
                            ' Resumes the outer scan after the end tag, so the event's label lines
                            ' are not visited again.
                            lineNo = j + 1
                            Exit For
                        End If
                    Next
                End If
            Loop
            ' With no save file, sd is rebuilt from the script alone.
            If My.Computer.FileSystem.FileExists(LocalAppFolderPath & "\Save.dat") Then
                Crypto.Decryption(LocalAppFolderPath, "Save.dat", CryptoKey)
                ' The save is deserialized from the temp folder rather than the local folder,
                ' right after Decryption.
                XmlSerialize.S_DeSerialize(TempFolderPath & "\Save.dat", sd)
                ' A save whose GameTittle differs from the form's Text is discarded and rebuilt,
                ' so progress carries over only for the same title.
                If sd.GameTittle <> Text Then
                    SaveDataReSetting()
                    UserSettingConversion()
                Else
                    ' Runs while sd still holds the title read from the file, which decides
                    ' whether old-format clear flags are taken over.
                    UserSettingConversion()
                    ' Copies the loaded event and label arrays into the Temp arrays, because the
                    ' sd arrays are reallocated below in the shape of the current script.
                    ReDim TempEventName(sd.SaveEventName.Length - 1)
                    ReDim TempLabelName(TempEventName.Length - 1)
                    ReDim TempLabelFlag(TempEventName.Length - 1)
                    For k = 0 To TempLabelName.Length - 1
                        ReDim TempLabelName(k)(sd.SaveLabelName(k).Length - 1)
                        ReDim TempLabelFlag(k)(sd.SaveLabelFlag(k).Length - 1)
                    Next
                    For k = 0 To TempEventName.Length - 1
                        TempEventName(k) = sd.SaveEventName(k)
                    Next
                    For l = 0 To TempLabelName.Length - 1
                        For m = 0 To TempLabelName(l).Length - 1
                            TempLabelName(l)(m) = sd.SaveLabelName(l)(m)
                            TempLabelFlag(l)(m) = sd.SaveLabelFlag(l)(m)
                        Next
                    Next
                    ' From here sd takes the Admin shape, with the script's event order and label
                    ' counts, so events or labels no longer in the script are dropped.
                    ReDim sd.SaveEventName(AdminEventName.Length - 1)
                    ReDim sd.SaveLabelName(AdminLabelName.Length - 1)
                    ReDim sd.SaveLabelFlag(AdminLabelFlag.Length - 1)
                    For k = 0 To sd.SaveLabelName.Length - 1
                        ReDim sd.SaveLabelName(k)(AdminLabelName(k).Length - 1)
                        ReDim sd.SaveLabelFlag(k)(AdminLabelFlag(k).Length - 1)
                    Next
                    ' Events are matched by name; the first Temp event with that name wins, and
                    ' Exit For leaves tempIdx on it.
                    For adminIdx = 0 To AdminEventName.Length - 1
                        found = False
                        For tempIdx = 0 To TempEventName.Length - 1
                            If AdminEventName(adminIdx) = TempEventName(tempIdx) Then
                                found = True
                                Exit For
                            End If
                        Next
                        If found Then
                            sd.SaveEventName(adminIdx) = TempEventName(tempIdx)
                            ' Each current label takes the saved flag of the saved label with the
                            ' same name, else the Admin default False; e.g. saved a:True, b:True
                            ' and script labels b, c give b:True, c:False.
                            For adminLbl = 0 To AdminLabelName(adminIdx).Length - 1
                                found = False
                                For tempLbl = 0 To TempLabelName(tempIdx).Length - 1
                                    If AdminLabelName(adminIdx)(adminLbl) = TempLabelName(tempIdx)(tempLbl) Then
                                        found = True
                                        Exit For
                                    End If
                                Next
                                If found Then
                                    sd.SaveLabelName(adminIdx)(adminLbl) = TempLabelName(tempIdx)(tempLbl)
                                    sd.SaveLabelFlag(adminIdx)(adminLbl) = TempLabelFlag(tempIdx)(tempLbl)
                                Else
                                    sd.SaveLabelName(adminIdx)(adminLbl) = AdminLabelName(adminIdx)(adminLbl)
                                    sd.SaveLabelFlag(adminIdx)(adminLbl) = AdminLabelFlag(adminIdx)(adminLbl)
                                End If
                            Next
                        Else
                            ' An event new to the script gets all its labels from the Admin arrays
                            ' with False flags.
                            sd.SaveEventName(adminIdx) = AdminEventName(adminIdx)
                            ' tempIdx is reused here only as a label index.
                            For tempIdx = 0 To AdminLabelName(adminIdx).Length - 1
                                sd.SaveLabelName(adminIdx)(tempIdx) = AdminLabelName(adminIdx)(tempIdx)
                                sd.SaveLabelFlag(adminIdx)(tempIdx) = AdminLabelFlag(adminIdx)(tempIdx)
                            Next
                        End If
                    Next
                    ' Clears clear flags for slots at or beyond GameSetting.EntryCount; with
                    ' EntryCount 2 only slot 2 is reset, and with 3 or more none are.
                    For charNo = 0 To 2
                        If charNo > GameSetting.EntryCount - 1 Then
                            sd.GameClearFlag(charNo) = False
                        End If
                    Next
                    ' Only the temp copy is deleted; the file in the local folder stays.
                    My.Computer.FileSystem.DeleteFile(TempFolderPath & "\Save.dat")
                End If
            Else
                SaveDataReSetting()
                UserSettingConversion()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds sd for the current script: version 111, the form's Text as title, every event and
    ''' label from the Admin arrays with their False flags, and the clear flags reset. The Admin
    ''' arrays must already be filled by SetEventAdminInfo.
    ''' </summary>
    Private Sub SaveDataReSetting()
        sd.VersionInfo = 111
        sd.GameTittle = Text
        ' Each inner array copies the length of the matching Admin label array, including the
        ' single placeholder slot of an event without labels.
        ReDim sd.SaveEventName(AdminEventName.Length - 1)
        ReDim sd.SaveLabelName(sd.SaveEventName.Length - 1)
        ReDim sd.SaveLabelFlag(sd.SaveEventName.Length - 1)
        Dim i, j As Integer
        For i = 0 To sd.SaveLabelName.Length - 1
            ReDim sd.SaveLabelName(i)(AdminLabelName(i).Length - 1)
            ReDim sd.SaveLabelFlag(i)(AdminLabelFlag(i).Length - 1)
        Next
        For i = 0 To sd.SaveEventName.Length - 1
            sd.SaveEventName(i) = AdminEventName(i)
        Next
        For i = 0 To sd.SaveLabelName.Length - 1
            For j = 0 To sd.SaveLabelName(i).Length - 1
                sd.SaveLabelName(i)(j) = AdminLabelName(i)(j)
                sd.SaveLabelFlag(i)(j) = AdminLabelFlag(i)(j)
            Next
        Next
        ' Needs GameClearFlag to hold at least three elements, one per slot 0 to 2.
        For i = 0 To 2
            sd.GameClearFlag(i) = False
        Next
    End Sub
    ''' <summary>
    ''' Acts only on user settings stamped version 100. When their title matches sd's, the three
    ''' TrueEndFlag values move into sd.GameClearFlag; either way us is stamped 111 with an empty
    ''' title and cleared flags, so a later call does nothing.
    ''' </summary>
    Private Sub UserSettingConversion()
        If us.VersionInfo = 100 Then
            Dim i As Integer
            If us.GameTittle = sd.GameTittle Then
                For i = 0 To 2
                    sd.GameClearFlag(i) = us.TrueEndFlag(i)
                Next
            End If
            us.VersionInfo = 111
            us.GameTittle = ""
            For i = 0 To 2
                us.TrueEndFlag(i) = False
            Next
        End If
    End Sub
#End Region
#Region "イベントプロシージャ(MainForm)"
    Private Sub MainForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Only the title screen lets the form close and save; the other handled screens cancel the
        ' close and can return to the title, and any other ShownForm value closes without saving.
        Select Case ShownForm
            Case FormNo.GameTittle
                ' MeStartingFlag is set only once the title has been reached, so closing while the
                ' intro picture still shows saves nothing.
                If MeStartingFlag Then
                    'バージョン設定
                    us.VersionInfo = 111
                    sd.VersionInfo = 111

                    'UserSetting.datとSave.datの作成
                    XmlSerialize.U_Serialize(TempFolderPath & "\UserSetting.dat", us)
                    Crypto.Encryption("UserSetting.dat", CryptoKey)
                    XmlSerialize.S_Serialize(TempFolderPath & "\Save.dat", sd)
                    Crypto.Encryption("Save.dat", CryptoKey)

                    'BGMを停止・フォントを破棄
                    ms.BGM_Stop()
                    MW_Font.Dispose()
                    Later_Font.Dispose()
                    Life_Font.Dispose()

                    'Temp内の.datを削除・Tempフォルダを削除
                    My.Computer.FileSystem.DeleteFile(TempFolderPath & "\UserSetting.dat")
                    My.Computer.FileSystem.DeleteFile(TempFolderPath & "\Save.dat")
                    ' A failure removing the temp folder is swallowed so it does not stop the form
                    ' from closing.
                    Try
                        My.Computer.FileSystem.DeleteDirectory(TempFolderPath, FileIO.DeleteDirectoryOption.DeleteAllContents)
                    Catch ex As Exception

                    End Try
                End If
            Case FormNo.SelectChar
                ' While a Start click is waiting on PlayStartTimer, the close is cancelled without
                ' a prompt.
                If BtnClickFlag = False Then
                    Dim r As DialogResult
                    ' A YesNo box returns only Yes or No, so the close is always cancelled here;
                    ' Yes also hides the selection screen and shows the title.
                    r = MessageBox.Show("タイトルに戻りますか？", "ゲーム中断", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If r = Windows.Forms.DialogResult.Yes Then
                        e.Cancel = True
                        SelectBgPic.Visible = False
                        Call TittleFormShown()
                    ElseIf r = Windows.Forms.DialogResult.No Then
                        e.Cancel = True
                    End If
                Else
                    e.Cancel = True
                End If
            ' For ShownForm 2, Yes stops message drawing, sound effects, voice and each listed
            ' timer before hiding MainPic, so none keeps running behind the title.
            Case 2
                Dim r As DialogResult
                r = MessageBox.Show("タイトルに戻りますか？", "ゲーム中断", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If r = Windows.Forms.DialogResult.Yes Then
                    e.Cancel = True
                    If md_MsgWnd.MW_Drawing Then
                        md_MsgWnd.DrawMsgTimer.Enabled = False
                        md_MsgWnd.MW_Drawing = False
                    End If
                    ms.SE_Stop()
                    ms.Voice_Stop()

                    SelectEffectTimer.Enabled = False
                    RandamDrawTimer.Enabled = False
                    LR_RandamDrawTimer.Enabled = False
                    StaffrollTimer.Enabled = False
                    ComChoiceTimer.Enabled = False
                    LimitTimer.Enabled = False
                    MainPic.Visible = False
                    Call TittleFormShown()
                ElseIf r = Windows.Forms.DialogResult.No Then
                    e.Cancel = True
                End If
            ' ShownForm 3 returns to the title without a prompt.
            Case 3
                e.Cancel = True
                GameOverPic.Visible = False
                Call TittleFormShown()
        End Select
    End Sub
    Private Sub MainForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Escape goes through Close, so it follows MainForm_FormClosing's rules: save and exit on
        ' the title, prompt or return elsewhere.
        If e.KeyCode = Keys.Escape Then
            Close()
        End If
    End Sub
    Private Sub MainForm_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' With PRFlag the intro picture shows first and PR_FadeOutTimer reaches the title later;
        ' otherwise the title appears at once and closing from it will save.
        If GameSetting.PRFlag Then
            PRPic.Visible = True
            PR_FadeOutTimer.Enabled = True
        Else
            MeStartingFlag = True
            Call TittleFormShown()
        End If
    End Sub
#End Region
#Region "コントロール追加プロシージャ"
    ''' <summary>
    ''' Parents the title, selection and game-screen controls to their background pictures, creates
    ''' the selection boxes at run time, and applies colours and stacking from GameSetting.
    ''' </summary>
    Private Sub ControlSetting()
        BackColor = Color.Black
        TittlePic.Controls.Add(Ro_StartBtnPic)
        TittlePic.Controls.Add(Ro_ExitBtnPic)
        TittlePic.Controls.Add(Ro_ExtraBtnPic)
        TittlePic.Controls.Add(StartBtnPic)
        TittlePic.Controls.Add(ExitBtnPic)
        TittlePic.Controls.Add(ExtraBtnPic)
        TittlePic.Controls.Add(FreeLicenseLinkLabel)
        ' Makes the whole label text one link with its target address; setting LinkVisited draws
        ' it in the visited-link colour.
        FreeLicenseLinkLabel.Links.Add(0, FreeLicenseLinkLabel.Text.Length, "http://freelicense.example/")
        FreeLicenseLinkLabel.LinkVisited = True
        StartBtnPic.Visible = True
        ExitBtnPic.Visible = True
        If GameSetting.TrialMode Then
            FreeLicenseLinkLabel.Visible = True 'トライアル
        End If
        '二つのボタン
        ReDim SelectBtnPic(2)
        ReDim Ro_SelectBtnPic(2)
        'キャラクター選択
        ReDim SelectPic(2)
        ReDim Ro_SelectPic(2)
        ReDim InfoPic(2)
        ReDim DecidPic(2)
        SelectBgPic.BackColor = Color.FromArgb(GameSetting.SelectBgColor_A, GameSetting.SelectBgColor_R, GameSetting.SelectBgColor_G, GameSetting.SelectBgColor_B)
        ' Layout is suspended while the eighteen boxes are created and the two button arrays are
        ' added.
        SuspendLayout()
        For i = 0 To 2
            Call MakePictureBox(SelectBtnPic(i), "SelectBtnPic_", i)
            Call MakePictureBox(Ro_SelectBtnPic(i), "Ro_SelectBtnPic_", i)
            Call MakePictureBox(SelectPic(i), "SelectPic_", i)
            Call MakePictureBox(Ro_SelectPic(i), "Ro_SelectPic_", i)
            Call MakePictureBox(InfoPic(i), "CharPic1_", i)
            Call MakePictureBox(DecidPic(i), "CharPic2_", i)

            Ro_SelectBtnPic(i).Cursor = Cursors.Hand
            ' One handler serves all three boxes; each box's Tag holds its index.
            AddHandler SelectBtnPic(i).MouseHover, AddressOf SelectBtnPic_MouseHover
            AddHandler Ro_SelectBtnPic(i).MouseUp, AddressOf Ro_SelectBtnPic_MouseUp
        Next
        SelectBgPic.Controls.AddRange(SelectBtnPic)
        SelectBgPic.Controls.AddRange(Ro_SelectBtnPic)
        ResumeLayout(False)
        SelectBgPic.Controls.Add(CharInfoPic)
        SelectBgPic.Controls.Add(CharDecidPic)
        SelectBgPic.Controls.Add(InfoWndBgPic)
        InfoWndBgPic.Controls.Add(InfoWndPic)
        For i = 0 To 2
            SelectBtnPic(i).Visible = True
            Ro_SelectBtnPic(i).Visible = True
        Next
        CharInfoPic.Visible = True
        CharDecidPic.Visible = True
        InfoWndBgPic.Visible = True
        InfoWndPic.Visible = True

        ' Stacks the buttons by TempSelectBtn_ZOrder: for z from 0 to 2 the matching button is
        ' brought to front, so higher z ends on top, and SelectBtn_ZOrder(z) records its index.
        ' E.g. {2,0,1} gives SelectBtn_ZOrder {1,2,0} with button 0 topmost; an unmatched z keeps
        ' its old entry.
        For z = 0 To 2
            For k = 0 To 2
                If GameSetting.TempSelectBtn_ZOrder(k) = z Then
                    SelectBtnPic(k).BringToFront()
                    GameSetting.SelectBtn_ZOrder(z) = k
                    Exit For
                End If
            Next
        Next
        ' Bringing the Ro_ boxes forward in the same order places all of them above every plain
        ' button with the same relative stacking.
        For i = 0 To 2
            Ro_SelectBtnPic(GameSetting.SelectBtn_ZOrder(i)).BringToFront()
        Next

        ' Brought forward last, so these pictures cover every selection button.
        CharInfoPic.BringToFront()
        CharDecidPic.BringToFront()
        InfoWndBgPic.BringToFront()
        InfoWndPic.BackColor = Color.FromArgb(GameSetting.IW_BgColor_A, GameSetting.IW_BgColor_R, GameSetting.IW_BgColor_G, GameSetting.IW_BgColor_B)

        ' Groups designer controls into arrays for access by index; the element order fixes each
        ' index.
        P_LifePic = New PictureBox() {P_LifePic0, P_LifePic1, P_LifePic2, P_LifePic3, P_LifePic4, P_LifePic5}
        C_LifePic = New PictureBox() {C_LifePic0, C_LifePic1, C_LifePic2, C_LifePic3, C_LifePic4, C_LifePic5}
        ChoicePic = New PictureBox() {ChoicePic0, ChoicePic1, ChoicePic2}
        NoChoicePic = New PictureBox() {NoChoicePic0, NoChoicePic1, NoChoicePic2}
        LR_ChoicePic = New PictureBox() {LeftChoicePic, RightChoicePic}
        TurnsPic = New PictureBox() {TurnsLeftPic, TurnsRightPic}
        StandPic = New PictureBox() {CenterStandPic, LeftStandPic, RightStandPic}
        For i = 0 To ChoicePic.Length - 1
            AddHandler ChoicePic(i).MouseUp, AddressOf ChoicePic_MouseUp
        Next
        For i = 0 To LR_ChoicePic.Length - 1
            AddHandler LR_ChoicePic(i).MouseUp, AddressOf LR_ChoicePic_MouseUp
        Next

        MainPic.Controls.AddRange(P_LifePic)
        MainPic.Controls.AddRange(C_LifePic)
        MainPic.Controls.Add(PLifeCountPic)
        MainPic.Controls.Add(CLifeCountPic)
        MainPic.Controls.AddRange(ChoicePic)
        MainPic.Controls.AddRange(NoChoicePic)
        MainPic.Controls.AddRange(LR_ChoicePic)
        MainPic.Controls.Add(ComChoicePic)
        MainPic.Controls.Add(FacePic)
        MainPic.Controls.Add(MsgWndPic)
        MainPic.Controls.Add(MoreWndPic)
        MainPic.Controls.Add(LaterWndPic)
        MainPic.Controls.Add(LR_ComChoicePic)
        MainPic.Controls.Add(StaffrollPic)

        MsgWndPic.BackColor = Color.FromArgb(GameSetting.MW_BgColor_A, GameSetting.MW_BgColor_R, GameSetting.MW_BgColor_G, GameSetting.MW_BgColor_B)
        MoreWndPic.BackColor = Color.FromArgb(GameSetting.MW_BgColor_A, GameSetting.MW_BgColor_R, GameSetting.MW_BgColor_G, GameSetting.MW_BgColor_B)
        LaterWndPic.BackColor = Color.FromArgb(GameSetting.MW_BgColor_A, GameSetting.MW_BgColor_R, GameSetting.MW_BgColor_G, GameSetting.MW_BgColor_B)
    End Sub
    ''' <summary>
    ''' Creates a hidden, transparent 30x30 box at the origin; ByRef places the new instance
    ''' straight into the caller's array slot. The name joins prefix and index, so "SelectBtnPic_"
    ''' and 1 give "SelectBtnPic_1", and Tag keeps the index as an Integer.
    ''' </summary>
    Private Sub MakePictureBox(ByRef p As PictureBox, ByVal pName As String, ByVal pTag As Integer)
        p = New PictureBox
        p.Name = pName & CStr(pTag)
        p.BackColor = Color.Transparent
        p.SizeMode = PictureBoxSizeMode.StretchImage
        p.Location = New Point(0, 0)
        p.Size = New Size(30, 30)
        p.Tag = pTag
        p.Visible = False
    End Sub
#End Region
#Region "TittleForm関連プロシージャ"
    ''' <summary>
    ''' Fades the intro picture, paints its back colour, then blocks the UI thread for one second
    ''' before showing the title and stopping the timer.
    ''' </summary>
    Private Sub PR_FadeOutTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PR_FadeOutTimer.Tick
        Call PictureDraw.FadeOut(PRPic, PRPic.Image, 1)
        Call PictureDraw.DrawBackColor(PRPic)
        Call Thread.Sleep(1000)
        ' Set before TittleFormShown so that a close from the title will save.
        MeStartingFlag = True
        PRPic.Visible = False
        Call TittleFormShown()
        PR_FadeOutTimer.Enabled = False
    End Sub
    ''' <summary>
    ''' Sets ShownForm to the title, which FormClosing relies on. The Extra button becomes visible
    ''' only with ExtraFlag and at least one clear flag set.
    ''' </summary>
    Private Sub TittleFormShown()
        If GameSetting.ExtraFlag Then
            If (sd.GameClearFlag(0) Or sd.GameClearFlag(1) Or sd.GameClearFlag(2)) Then
                ExtraBtnPic.Visible = True
            End If
        End If
        Call DrawStartBtnPic()
        Call DrawExitBtnPic()
        Call DrawExtraBtnPic()
        TittlePic.Visible = True
        ShownForm = FormNo.GameTittle
        ms.BGM_Play(GameSetting.TittleBGM, True)
    End Sub
    ''' <summary>
    ''' Each Draw method rebuilds TempTittleBtnPic's bitmap, paints other title buttons into it at
    ''' their on-screen bounds, and passes that bitmap with the button's own image to CompoundPic.
    ''' </summary>
    Public Sub DrawStartBtnPic() 'Start選択解除(等倍) | Extra選択解除(等倍)
        With TempTittleBtnPic
            Dim g As Graphics
            'TempTittleBtnPicの再設定
            .Refresh()
            ' A fresh bitmap sized to TempTittleBtnPic replaces the previous composite on every
            ' call.
            .Image = New Bitmap(.Width, .Height)
            g = Graphics.FromImage(.Image)
            'Extraボタン描画
            If GameSetting.ExtraFlag Then
                g.DrawImage(ExtraPic.Image, ExtraBtnPic.Left, ExtraBtnPic.Top, ExtraBtnPic.Width, ExtraBtnPic.Height)
            End If
            'Exitボタン描画
            g.DrawImage(ExitPic.Image, ExitBtnPic.Left, ExitBtnPic.Top, ExitBtnPic.Width, ExitBtnPic.Height)
            Call CompoundPic(StartBtnPic, StartPic.Image, .Image)
            Call CompoundPic(Ro_StartBtnPic, Ro_StartPic.Image, .Image)
            g.Dispose()
        End With
    End Sub
    Public Sub DrawExitBtnPic() 'Exit選択解除(等倍) | Extra選択解除(等倍)
        With TempTittleBtnPic
            Dim g As Graphics
            'TempTittleBtnPicの再設定
            .Refresh()
            .Image = New Bitmap(.Width, .Height)
            g = Graphics.FromImage(.Image)
            If GameSetting.ExtraFlag Then
                g.DrawImage(ExtraPic.Image, ExtraBtnPic.Left, ExtraBtnPic.Top, ExtraBtnPic.Width, ExtraBtnPic.Height)
            End If
            Call CompoundPic(ExitBtnPic, ExitPic.Image, .Image)
            g.DrawImage(StartPic.Image, StartBtnPic.Left, StartBtnPic.Top, StartBtnPic.Width, StartBtnPic.Height)
            Call CompoundPic(Ro_ExitBtnPic, Ro_ExitPic.Image, .Image)
            g.Dispose()
        End With
    End Sub
    ''' <summary>
    ''' Does nothing when ExtraFlag is off; the plain Extra button gets its image through ImageCopy,
    ''' and only the Ro_ version is composited.
    ''' </summary>
    Public Sub DrawExtraBtnPic() 'Extra選択解除(等倍) | Start選択解除(等倍)
        If GameSetting.ExtraFlag Then
            With TempTittleBtnPic
                Dim g As Graphics
                'TempTittleBtnPicの再設定
                .Refresh()
                .Image = New Bitmap(.Width, .Height)
                g = Graphics.FromImage(.Image)
                g.DrawImage(ExitPic.Image, ExitBtnPic.Left, ExitBtnPic.Top, ExitBtnPic.Width, ExitBtnPic.Height)
                g.DrawImage(StartPic.Image, StartBtnPic.Left, StartBtnPic.Top, StartBtnPic.Width, StartBtnPic.Height)
                Call ImageCopy(ExtraPic, ExtraBtnPic)
                Call CompoundPic(Ro_ExtraBtnPic, Ro_ExtraPic.Image, .Image)
                g.Dispose()
            End With
        End If
    End Sub
    ''' <summary>
    ''' Left button only. BtnClickFlag blocks repeat clicks and the selection-screen close prompt
    ''' until PlayStartTimer finishes, and ExtraPlayFlag False makes that timer restore the Start
    ''' boxes rather than the Extra ones.
    ''' </summary>
    Private Sub Ro_StartBtnPic_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Ro_StartBtnPic.MouseUp
        If e.Button = MouseButtons.Left Then
            If Not (BtnClickFlag) Then
                BtnClickFlag = True
                ExtraPlayFlag = False
                ms.SE_Play(GameSetting.TittleSE)
                PlayStartTimer.Enabled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Polls until ms reports the sound effect finished, then stops itself and clears BtnClickFlag
    ''' before calling PlayStart.
    ''' </summary>
    Private Sub PlayStartTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlayStartTimer.Tick
        If ms.SEPlaying = False Then
            PlayStartTimer.Enabled = False
            BtnClickFlag = False
            If Not (ExtraPlayFlag) Then
                StartBtnPic.Visible = True
                Ro_StartBtnPic.Visible = False
            Else
                ExtraBtnPic.Visible = True
                Ro_ExtraBtnPic.Visible = False
            End If
            Call PlayStart()
        End If
    End Sub
    Private Sub PlayStart()
        ' With TittleSE set to "Nothing" a one-second pause is added before the title music stops.
        If GameSetting.TittleSE = "Nothing" Then
            Call Thread.Sleep(1000)
        End If

        ms.BGM_Stop()
        ' PlayMode 0 opens the selection screen when SelectFormFlag is set, else starts the game
        ' with ChoiceCharNo 0; PlayMode 1 always starts with ChoiceCharNo 0. Any other value stops
        ' the music and leaves the title showing.
        Select Case GameSetting.PlayMode
            Case 0 'メニュー形式
                If GameSetting.SelectFormFlag Then
                    TittlePic.Visible = False
                    SelectFormShown()
                Else
                    ChoiceCharNo = 0
                    TittlePic.Visible = False
                    GameFormShown()
                End If
            Case 1 '旧Mjlite形式
                ChoiceCharNo = 0
                TittlePic.Visible = False
                GameFormShown()
        End Select
    End Sub
#End Region
End Class
