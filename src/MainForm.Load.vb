' Starts the game on form load by decrypting three data files into a temp folder, reading them
' into settings and the event script list, and then deleting the temp copies. Settings are read
' first, then Lite-only values are forced, and screen geometry is laid out from the resolution
' before controls are resized and images loaded. Font sizes and the two message drawers are then
' chosen by resolution height. The plain event script is wrapped into event and label blocks split
' at each "exit;" line. If any of the three files is missing, a warning is shown and the form
' closes.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The key is built from the two codes joined and converted from hex, and every later
        ' decryption call uses it.
        CryptoKey = HexBinConvert.HexToString(PrimaryCode & SecondaryCode)

        DataFolderPath = GetMyPath() & "Data"
        TempFolderPath = System.IO.Path.GetTempPath & "\Velnonor_Temp"
        ' All three files must exist before anything is read, because each one is decrypted and
        ' read in turn below.
        If My.Computer.FileSystem.FileExists(DataFolderPath & "\UserSetting.dat") = True _
            And My.Computer.FileSystem.FileExists(DataFolderPath & "\GameSetting.dat") = True _
            And My.Computer.FileSystem.FileExists(DataFolderPath & "\EventScript.dat") = True Then
            My.Computer.FileSystem.CreateDirectory(TempFolderPath) 'テンポラリフォルダ作成

            MakeLocalAppFolder()
            '参照する設定ファイルの読み込み
            Crypto.Decryption(LocalAppFolderPath, "UserSetting.dat", CryptoKey) 'UserSetting.datの復号
            ' Reads the decrypted copy from the temp folder, which is why that folder is created
            ' first.
            XmlSerialize.U_DeSerialize(TempFolderPath & "\UserSetting.dat", US)
            Crypto.Decryption(DataFolderPath, "GameSetting.dat", CryptoKey) 'GameSetting.datの復号
            ' Clearing the height before the read means a 0 afterwards shows the read left it
            ' unset, so the fallback picks 480x480 when ScreenRatio is 0 and 640x480 otherwise.
            GameSetting.Resol_Height = 0
            ReadTittleFormSetting()
            If GameSetting.Resol_Height = 0 Then 'Ver1.0でビルドされたデータとの互換性を保つための例外処理
                If GameSetting.ScreenRatio = 0 Then
                    GameSetting.Resol_Width = 480
                    GameSetting.Resol_Height = 480
                Else
                    GameSetting.Resol_Width = 640
                    GameSetting.Resol_Height = 480
                End If
            End If
            ReadSelectFormSetting()
            ReadGameFormComnSetting()

            ' Must run after the resolution fallback, because every position and size it computes
            ' scales from Resol_Width and Resol_Height, and before FormResize, which uses them.
            SetGameFormCtrlProperty() 'ゲームフォーム上の一部ピクチャーボックスの共通設定

            ' Runs after the setting reads, so the values it assigns replace whatever was loaded.
            LiteVersionSetting()
            ControlSetting()
            Velnonor.Resize.FormResize() 'ゲームフォーム上のコントロール全般のリサイズ

            ReadTittleFormImg()
            ReadSelectFormImg()
            ReadGameFormComnImg()

            '解像度別の設定
            Dim MW_F_Size As Integer, Later_F_Size As Integer, IW_M_Size As Integer
            ' Heights of 480 and 600 get their own sizes, and any other height gets the largest
            ' set (16, 24, 19).
            If GameSetting.Resol_Height = 480 Then
                MW_F_Size = 10 : Later_F_Size = 15 : IW_M_Size = 12
            ElseIf GameSetting.Resol_Height = 600 Then
                MW_F_Size = 13 : Later_F_Size = 19 : IW_M_Size = 15
            Else
                MW_F_Size = 16 : Later_F_Size = 24 : IW_M_Size = 19
            End If
            MW_Font = New Font("MS UI Gothic", MW_F_Size, GameSetting.MW_FontStyle)
            Later_Font = New Font("MS UI Gothic", Later_F_Size, GameSetting.MW_FontStyle)
            Life_Font = New Font("MS UI Gothic", MW_F_Size, GameSetting.LifeFontStyle)
            GameSetting.IW_Margin = IW_M_Size
            GameSetting.MW_Margin = IW_M_Size

            MW_FontColor = Color.FromArgb(GameSetting.MW_FontColor_A, GameSetting.MW_FontColor_R, GameSetting.MW_FontColor_G, GameSetting.MW_FontColor_B)
            MW_ShadowColor = Color.FromArgb(GameSetting.MW_ShadowColor_A, GameSetting.MW_ShadowColor_R, GameSetting.MW_ShadowColor_G, GameSetting.MW_ShadowColor_B)
            MW_RectColor = Color.FromArgb(GameSetting.MW_RectColor_A, GameSetting.MW_RectColor_R, GameSetting.MW_RectColor_G, GameSetting.MW_RectColor_B)
            ' The info window gets its own font from IW_FontStyle but the same point size as the
            ' message window, and both windows share the same margin.
            md_InfoWnd = New MsgDraw( _
                InfoWndPic, TempInfoWndPic, InfoFramePic, GameSetting.IW_Margin, _
                New Font("MS UI Gothic", MW_F_Size, GameSetting.IW_FontStyle), Color.FromArgb(GameSetting.IW_FontColor_A, GameSetting.IW_FontColor_R, GameSetting.IW_FontColor_G, GameSetting.IW_FontColor_B), _
                GameSetting.IW_ShadowOpt, Color.FromArgb(GameSetting.IW_ShadowColor_A, GameSetting.IW_ShadowColor_R, GameSetting.IW_ShadowColor_G, GameSetting.IW_ShadowColor_B))
            md_MsgWnd = New MsgDraw( _
                MsgWndPic, TempMsgWndPic, FramePic, GameSetting.MW_Margin, _
                MW_Font, MW_FontColor, _
                GameSetting.MW_ShadowOpt, MW_ShadowColor)


            ' The temp copies are deleted only after every step above that reads them has run.
            My.Computer.FileSystem.DeleteFile(TempFolderPath & "\UserSetting.dat") 'UserSetting.datの削除
            My.Computer.FileSystem.DeleteFile(TempFolderPath & "\GameSetting.dat") 'GameSetting.datの削除
            Crypto.Decryption(DataFolderPath, "EventScript.dat", CryptoKey) 'EventScript.datの復号
            ' Encoding.Default is the system ANSI code page, so the script text must have been
            ' written in that encoding.
            Dim sr As New System.IO.StreamReader(TempFolderPath & "\EventScript.dat", System.Text.Encoding.Default)
            Dim line As String

            Do While sr.EndOfStream = False
                line = sr.ReadLine()
                ' Blank lines are dropped, so index positions below count only non-empty lines.
                If line = "" Then
                Else
                    EventScript.Items.Add(line)
                End If
            Loop
            Dim EflagM As Boolean = False
            For n As Integer = 0 To EventScript.Items.Count - 1
                If CStr(EventScript.Items.Item(n)) = "<label メイン>" Then
                    EflagM = True
                    Exit For
                End If
            Next
            ' A script with no "<label メイン>" line counts as plain: each event is a name line
            ' followed by body lines up to "exit;". For example, "a", "say;", "exit;", "b",
            ' "exit;" becomes "<event a>", "<label メイン>", "say;", "exit;", "</label メイン>",
            ' "</event a>", "<event b>", "<label メイン>", "exit;", "</label メイン>", "</event b>".
            If EventScript.Items.Count > 0 And EflagM = False Then
                Dim tempStr1 As String = CStr(EventScript.Items.Item(0)) 'スクリプトの先頭行
                EventScript.Items.RemoveAt(0)
                EventScript.Items.Insert(0, "<event " & tempStr1 & ">")
                EventScript.Items.Insert(1, "<label メイン>")
                Dim n As Integer = 2
                Do While n <= EventScript.Items.Count - 1
                    ' Closing tags are added only after an "exit;" line, so a body that does not
                    ' end with one gets no closing tags.
                    If CStr(EventScript.Items.Item(n)) = "exit;" Then
                        EventScript.Items.Insert(n + 1, "</label メイン>")
                        EventScript.Items.Insert(n + 2, "</event " & tempStr1 & ">")
                        Dim Gover_Eflag As Boolean = False
                        Dim Ending_Suffix As String = ""
                        Dim tempCnt As Integer = 2
                        ' An event named as one of the three endings also gets a matching gameover
                        ' event with an empty main label, adding 5 lines, so tempCnt becomes 7.
                        If tempStr1 = "#e_ending" Then
                            Gover_Eflag = True : Ending_Suffix = "#e_"
                        ElseIf tempStr1 = "#n_ending" Then
                            Gover_Eflag = True : Ending_Suffix = "#n_"
                        ElseIf tempStr1 = "#h_ending" Then
                            Gover_Eflag = True : Ending_Suffix = "#h_"
                        End If
                        If Gover_Eflag = True Then
                            EventScript.Items.Insert(n + 3, "<event " & Ending_Suffix & "gameover>")
                            EventScript.Items.Insert(n + 4, "<label メイン>")
                            EventScript.Items.Insert(n + 5, "exit;")
                            EventScript.Items.Insert(n + 6, "</label メイン>")
                            EventScript.Items.Insert(n + 7, "</event " & Ending_Suffix & "gameover>")
                            tempCnt += 5
                        End If
                        ' When no line follows the inserted block, the script is finished and the
                        ' scan stops.
                        If n + tempCnt + 1 > EventScript.Items.Count - 1 Then
                            Exit Do
                        End If
                        ' The line right after the inserted block is taken as the next event's
                        ' name and wrapped the same way.
                        tempStr1 = CStr(EventScript.Items.Item(n + tempCnt + 1))
                        EventScript.Items.RemoveAt(n + tempCnt + 1)
                        EventScript.Items.Insert(n + tempCnt + 1, "<event " & tempStr1 & ">")
                        EventScript.Items.Insert(n + tempCnt + 2, "<label メイン>")
                        ' This lands n on the inserted label, and the n += 1 below moves it to the
                        ' first body line of the new event.
                        n = n + tempCnt + 2
                    End If
                    n += 1
                Loop
            End If
            sr.Close()
            My.Computer.FileSystem.DeleteFile(TempFolderPath & "\EventScript.dat") 'EventScript.datの削除

            ' Runs after the script list is fully wrapped.
            SelectScriptConv()
            SetEventAdminInfo()
        Else
            MessageBox.Show( _
                "このファイルは『ツクって じゃんけんPon! Lite』で作成されたゲームを起動するためのプログラムです。" & vbCrLf _
              & "ゲーム起動には別途『ツクって じゃんけんPon! Lite』でビルドされた設定ファイルが必要です。", _
                "警告", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Forces the Lite limits: one entry, no select form, extra or voice, and trial mode on.
    ''' </summary>
    Private Sub LiteVersionSetting()
        GameSetting.PlayMode = 0
        GameSetting.SelectFormFlag = False
        GameSetting.EntryCount = 1
        GameSetting.ExtraFlag = False
        GameSetting.VoiceFlag = False
        GameSetting.TrialMode = True
    End Sub

    'ゲームフォーム上の一部ピクチャーボックスの共通設定(基準解像度での配置)
    Private Sub SetGameFormCtrlProperty()
        Dim W As Integer = GameSetting.Resol_Width
        Dim H As Integer = GameSetting.Resol_Height
        ' At 480 lines u is 1, and at 600 lines it is 1.25, so the margin m becomes 8 or 10.
        Dim u As Double = H / 480                   '縦480を基準とした比率
        Dim m As Integer = CInt(8 * u)              '余白
        Dim i As Integer

        'ライフ画像(左上にプレイヤー、右上にコンピュータ、6個ずつが画面の半分に収まる大きさ)
        Dim L As Integer = CInt(Math.Min((16 + 8 * GameSetting.LifeImgSize) * u, (W / 2 - m) / 6 - 2))
        GameSetting.Life_Size = New Size(L, L)
        For i = 0 To 5
            GameSetting.P_Life_Point(i) = New Point(m + i * (L + 2), m)
            ' Computer lives mirror the player's, counting leftward from the right margin.
            GameSetting.C_Life_Point(i) = New Point(W - m - L - i * (L + 2), m)
        Next
        'ライフカウント(life_opt 0 の時、1個目のライフ画像の内側)
        GameSetting.LifeCount_Size = New Size(L * 2, L)
        GameSetting.LifeCount_Point(0) = New Point(m + L + 2, m)
        ' The right counter, 2L wide, ends 2 pixels left of the first computer life image at W - m
        ' - L.
        GameSetting.LifeCount_Point(1) = New Point(W - m - L * 3 - 2, m)

        'メッセージウィンドウ(左下)と顔グラフィック(右下)
        Dim F As Integer = CInt(90 * u)
        GameSetting.FacePic_Size = New Size(F, F)
        GameSetting.FacePic_Point = New Point(W - m - F, H - m - F)
        ' The message window takes the width left beside the face picture after three margins; at
        ' 640x480 that is 640 - 24 - 90 = 526.
        GameSetting.MsgWnd_Size = New Size(W - m * 3 - F, F)
        GameSetting.MsgWnd_Point = New Point(m, H - m - F)

        'プレイヤーの手(メッセージウィンドウの上の中央)、左右選択の画像も同じ段
        Dim C As Integer = CInt(64 * u)
        ' The hand row sits one margin above the message window; at 640x480 it is 480 - 16 - 90 -
        ' 64 = 310.
        Dim HandTop As Integer = H - m * 2 - F - C
        GameSetting.P_Choice_Size = New Size(C, C)
        For i = 0 To 2
            ' Three hands with margin gaps are centred; at 640 width the x values are 216, 288 and
            ' 360.
            GameSetting.P_Choice_Point(i) = New Point((W - C * 3 - m * 2) \ 2 + i * (C + m), HandTop)
        Next
        GameSetting.LR_Choice_Point(0) = New Point(W \ 2 - m - C, HandTop)
        GameSetting.LR_Choice_Point(1) = New Point(W \ 2 + m, HandTop)

        'コンピュータの手(ライフの下の中央)、左右選択時の画像も同じ位置
        GameSetting.C_Choice_Size = New Size(C, C)
        ' Placed one margin below the life row, so it sits at y = m * 2 + L.
        GameSetting.C_Choice_Point = New Point((W - C) \ 2, m * 2 + L)
        GameSetting.LR_ComChoice_Size = GameSetting.C_Choice_Size
        GameSetting.LR_ComChoice_Point = GameSetting.C_Choice_Point

        'LATER-TIMEウィンドウ(コンピュータの手の下)とMORE-TIMEウィンドウ(手の段までの中央)
        GameSetting.LaterWnd_Size = New Size(W \ 2, CInt(48 * u))
        GameSetting.LaterWnd_Point = New Point(W \ 4, m * 3 + L + C)
        GameSetting.MoreWnd_Size = New Size(W * 2 \ 3, CInt(96 * u))
        ' Centred vertically in the gap between the bottom of the computer hand and the top of the
        ' player hand row.
        GameSetting.MoreWnd_Point = New Point(W \ 6, (m * 2 + L + C + HandTop - GameSetting.MoreWnd_Size.Height) \ 2)

        'スタッフロールウインドウ
        GameSetting.Staffroll_Size = New Size(W * 8 \ 10, H * 3 \ 4)
        GameSetting.Staffroll_Point = New Point(W \ 10, H \ 8)

        '立ち絵(中央・左・右、下端揃え)
        GameSetting.StandPic_Point(0) = New Point((W - GameSetting.StandPic_Width) \ 2, H - GameSetting.StandPic_Height)
        GameSetting.StandPic_Point(1) = New Point(0, H - GameSetting.StandPic_Height)
        GameSetting.StandPic_Point(2) = New Point(W - GameSetting.StandPic_Width, H - GameSetting.StandPic_Height)
    End Sub
End Class
