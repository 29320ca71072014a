' Lays out the window and the PictureBoxes on MainForm for the chosen screen mode. FormResize
' sizes TittlePic and the form, sets the shared scale factor DrawRatio, and then calls
' ControlResize. ControlResize places each other box in one of three ways: by copying TittlePic's
' rectangle, by scaling base-resolution layout constants by DrawRatio, or by copying a box placed
' earlier, so the order of its calls matters. SetPictureBoxProperty applies each size and
' location. On the title and character-select screens the affected images are redrawn after
' resizing.
Imports System

Public Class Resize
    ''' <summary>
    ''' In window mode the game shows at its base resolution with DrawRatio 1. In full-screen mode
    ''' it is scaled to the screen, keeping the Resol_Width:Resol_Height aspect and centering the
    ''' picture with bars on the spare side. Any other ScreenMode value leaves the sizes and
    ''' DrawRatio as they were, but ControlResize still runs.
    ''' </summary>
    Public Shared Sub FormResize()
        Dim f As Form = MainForm
        'フォームのクライアント
        Dim tp As PictureBox = MainForm.TittlePic
        Dim ClientWidth As Integer
        Dim ClientHeight As Integer


        Select Case MainForm.us.ScreenMode
            'ウインドウモード
            Case ScreenMode.Window
                'フォームのサイズ設定
                tp.Location = New System.Drawing.Point(0, 0)
                ' TittlePic is the reference rectangle that ControlResize copies into the
                ' full-area boxes.
                tp.Size = New System.Drawing.Size(Resol_Width, Resol_Height)
                f.Size = New System.Drawing.Size(Resol_Width + 6, Resol_Height + 27)
                DrawRatio = 1
                f.FormBorderStyle = FormBorderStyle.FixedSingle
                f.WindowState = FormWindowState.Normal
                '通常(フル)モード
            Case ScreenMode.FullScreen
                'スクリーンの幅を取得
                ClientWidth = My.Computer.Screen.Bounds.Width
                'スクリーンの高さを取得
                ClientHeight = My.Computer.Screen.Bounds.Height

                ' VB's / is floating-point division, so the aspects are compared as Doubles; equal
                ' aspects fill the whole screen with one scale factor.
                If Resol_Width / Resol_Height = ClientWidth / ClientHeight Then
                    '描画用比率設定
                    DrawRatio = ClientWidth / Resol_Width

                    tp.Size = New System.Drawing.Size(ClientWidth, ClientHeight)
                    tp.Location = New System.Drawing.Point(0, 0)
                ElseIf Resol_Width / Resol_Height < ClientWidth / ClientHeight Then
                    ' When the game aspect is narrower than the screen, it is scaled by height and
                    ' centered horizontally. For 640x480 on 1920x1080, DrawRatio = 1080/480 =
                    ' 2.25, the width is 1440 and the left edge is (1920-1440)/2 = 240.
                    DrawRatio = ClientHeight / Resol_Height

                    ' The Double result is implicitly converted to Integer for Point, rounding to
                    ' nearest with ties to even.
                    tp.Location = New System.Drawing.Point((ClientWidth - (Resol_Width * DrawRatio)) / 2, 0)
                    tp.Size = New System.Drawing.Size(Resol_Width * (ClientHeight / Resol_Height), ClientHeight)
                Else
                    ' When the game aspect is wider than the screen, it is scaled by width and
                    ' centered vertically. For 800x600 on 1280x1024, DrawRatio = 1.6, the height
                    ' is 960 and the top edge is (1024-960)/2 = 32.
                    DrawRatio = ClientWidth / Resol_Width

                    tp.Location = New System.Drawing.Point(0, (ClientHeight - (Resol_Height * DrawRatio)) / 2)
                    tp.Size = New System.Drawing.Size(ClientWidth, Resol_Height * (ClientWidth / Resol_Width))
                End If

                f.FormBorderStyle = FormBorderStyle.None
                ' Borderless and maximized, so the form matches the screen bounds the sizes above
                ' were computed from.
                f.WindowState = FormWindowState.Maximized
        End Select

        '各コントロールのサイズをリサイズ
        ControlResize(f)
    End Sub

    ''' <summary>
    ''' Must run after DrawRatio and TittlePic are set. A box that copies another box's rectangle,
    ''' such as Ro_StartPic from StartPic, depends on the source being placed earlier in this
    ''' method. Moving a source line below its copies leaves them at the old layout.
    ''' </summary>
    Public Shared Sub ControlResize(ByVal f As Form)
        Dim ProfileFontSize As Double
        Dim I As Integer

        ' A box given TittlePic's Width, Height, Left and Top covers exactly the title picture's
        ' area at every scale.
        With MainForm
            'フォームのクライアント
            'PR画像
            SetPictureBoxProperty(.PRPic, .TittlePic.Width, .TittlePic.Height, .TittlePic.Left, .TittlePic.Top)
            '一時表示用ボタンピクチャー
            SetPictureBoxProperty(.TempTittleBtnPic, .TittlePic.Width, .TittlePic.Height, .TittlePic.Left, .TittlePic.Top)


            'スタート
            SetPictureBoxProperty(.StartPic, Btn_Width * DrawRatio, Btn_Height * DrawRatio, StartBtn_Left * DrawRatio, StartBtn_Top * DrawRatio)
            '終了
            SetPictureBoxProperty(.ExitPic, .StartPic.Width, .StartPic.Height, ExitBtn_Left * DrawRatio, ExitBtn_Top * DrawRatio)
            'おまけ
            SetPictureBoxProperty(.ExtraPic, .StartPic.Width, .StartPic.Height, ExtraBtn_Left * DrawRatio, ExtraBtn_Top * DrawRatio)
            'スタートボタン
            SetPictureBoxProperty(.Ro_StartPic, .StartPic.Width, .StartPic.Height, .StartPic.Left, .StartPic.Top)
            '終了ボタン
            SetPictureBoxProperty(.Ro_ExitPic, .ExitPic.Width, .ExitPic.Height, .ExitPic.Left, .ExitPic.Top)
            'おまけボタン
            SetPictureBoxProperty(.Ro_ExtraPic, .ExtraPic.Width, .ExtraPic.Height, .ExtraPic.Left, .ExtraPic.Top)
            'スタートボタン
            SetPictureBoxProperty(.StartBtnPic, .StartPic.Width, .StartPic.Height, .StartPic.Left, .StartPic.Top)
            '終了ボタン
            SetPictureBoxProperty(.ExitBtnPic, .ExitPic.Width, .ExitPic.Height, .ExitPic.Left, .ExitPic.Top)
            'おまけボタン
            SetPictureBoxProperty(.ExtraBtnPic, .ExtraPic.Width, .ExtraPic.Height, .ExtraPic.Left, .ExtraPic.Top)

            'スタートボタン
            SetPictureBoxProperty(.Ro_StartBtnPic, .StartPic.Width, .StartPic.Height, .StartPic.Left, .StartPic.Top)
            '終了ボタン
            SetPictureBoxProperty(.Ro_ExitBtnPic, .ExitPic.Width, .ExitPic.Height, .ExitPic.Left, .ExitPic.Top)
            'おまけボタン
            SetPictureBoxProperty(.Ro_ExtraBtnPic, .ExtraPic.Width, .ExtraPic.Height, .ExtraPic.Left, .ExtraPic.Top)


            ' The three title buttons are redrawn to fit their new box sizes, but only while the
            ' title screen is shown and MeStartingFlag is set.
            If .MeStartingFlag = True And .ShownForm = FormNo.GameTittle Then
                '３つボタン描画
                .DrawStartBtnPic()
                .DrawExitBtnPic()
                .DrawExtraBtnPic()
            End If


            'プロフィール文字
            If Resol_Height = 480 Then
                ' Text scale depends on the base height: 480 gives 1, 600 gives 1.25 and any other
                ' height gives 1.6. DrawRatio then scales it again.
                ProfileFontSize = 1
            ElseIf Resol_Height = 600 Then
                ProfileFontSize = 1.25
            Else
                ProfileFontSize = 1.6
            End If

            ' For base 600 at DrawRatio 2.25, CInt(9*1.25*2.25) = CInt(25.3125) gives 25 points.
            ' The label is then placed by its right and bottom edges, inset 12 and 6 units times
            ' the same factors from TittlePic's width and height.
            .FreeLicenseLinkLabel.Font = New Font("MS UI Gothic", CInt(9 * ProfileFontSize * DrawRatio), FontStyle.Regular)
            .FreeLicenseLinkLabel.Location = New Drawing.Point(.TittlePic.Width - (.FreeLicenseLinkLabel.Width + 12 * ProfileFontSize * DrawRatio), _
                                                               .TittlePic.Height - (.FreeLicenseLinkLabel.Height + 6 * ProfileFontSize * DrawRatio))


            SetPictureBoxProperty(.SelectBgPic, .TittlePic.Width, .TittlePic.Height, .TittlePic.Left, .TittlePic.Top)

            SetPictureBoxProperty(.TempSelectBtnPic, .TittlePic.Width, .TittlePic.Height, .TittlePic.Left, .TittlePic.Top)

            SetPictureBoxProperty(.TempInfoWndBgPic, .TittlePic.Width, .TittlePic.Height, .TittlePic.Left, .TittlePic.Top)

            '選択ﾋﾟｸﾁｬｰのサイズ設定
            SetPictureBoxProperty(.CharInfoPic, InfoPic_Width * DrawRatio, InfoPic_Height * DrawRatio, _
                                                InfoPic_Left * DrawRatio, InfoPic_Top * DrawRatio)

            SetPictureBoxProperty(.CharDecidPic, DecidPic_Width * DrawRatio, DecidPic_Height * DrawRatio, _
                                                 DecidPic_Left * DrawRatio, DecidPic_Top * DrawRatio)

            ' Each of the three select buttons gets its own scaled base position, and its
            ' Ro_SelectPic, SelectBtnPic and Ro_SelectBtnPic boxes copy it. All three InfoPic and
            ' DecidPic boxes share the single CharInfoPic and CharDecidPic rectangles.
            For I = 0 To 2
                '選択ボタン描画
                SetPictureBoxProperty(.SelectPic(I), SelectBtn_Width * DrawRatio, SelectBtn_Height * DrawRatio, _
                                                      SelectBtn_Left(I) * DrawRatio, _
                                                      SelectBtn_Top(I) * DrawRatio)
                'セレクト
                SetPictureBoxProperty(.Ro_SelectPic(I), .SelectPic(I).Width, .SelectPic(I).Height, .SelectPic(I).Left, .SelectPic(I).Top)
                'スタートボタン
                SetPictureBoxProperty(.SelectBtnPic(I), .SelectPic(I).Width, .SelectPic(I).Height, .SelectPic(I).Left, .SelectPic(I).Top)
                'セレクトショット
                SetPictureBoxProperty(.Ro_SelectBtnPic(I), .SelectPic(I).Width, .SelectPic(I).Height, .SelectPic(I).Left, .SelectPic(I).Top)

                'キャラ情報ピクチャーボックス
                SetPictureBoxProperty(.InfoPic(I), .CharInfoPic.Width, .CharInfoPic.Height, .CharInfoPic.Left, .CharInfoPic.Top)
                'キャラ決定ピクチャーボックス
                SetPictureBoxProperty(.DecidPic(I), .CharDecidPic.Width, .CharDecidPic.Height, .CharDecidPic.Left, .CharDecidPic.Top)
            Next I

            'inputwndメニュー
            '情報ウインドウ
            SetPictureBoxProperty(.TempInfoWndPic, InfoWnd_Width, InfoWnd_Height, InfoWnd_Left, InfoWnd_Top)
            ' TempInfoWndPic above keeps the unscaled base size and position, while InfoWndBgPic
            ' is scaled by DrawRatio. The same split recurs for TempMsgWndPic, TempMoreWndPic,
            ' TempLaterWndPic, TempStaffrollPic and TempLifeCountPic.
            SetPictureBoxProperty(.InfoWndBgPic, InfoWnd_Width * DrawRatio, InfoWnd_Height * DrawRatio, InfoWnd_Left * DrawRatio, InfoWnd_Top * DrawRatio)
            ' InfoWndPic takes the background's size but sits at 0,0, not at InfoWndBgPic's
            ' location.
            SetPictureBoxProperty(.InfoWndPic, .InfoWndBgPic.Width, .InfoWndBgPic.Height, 0, 0)
            '情報ウインドウ枠
            SetPictureBoxProperty(.InfoFramePic, .InfoWndBgPic.Width, .InfoWndBgPic.Height, .InfoWndBgPic.Left, .InfoWndBgPic.Top)
            '一応描画関連のリサイズ終了後
            If .ShownForm = FormNo.SelectChar Then
                '選択ボタン画
                .MakeSelectBtnImg()
                'で、キャラ情報もでてたら(モード１〜３の場合）
                If InfoPic_Enabled = True Then
                    ' Runs only on the select screen, after the select boxes, CharInfoPic and
                    ' InfoPic have their new sizes. CompoundPic uses the InfoPic of the currently
                    ' chosen character.
                    .MakeInfoWndBgImg()
                    'キャラの顔、情報ウィンドウ、セレクトボタン合成
                    .CompoundPic(.CharInfoPic, .InfoPic(.ChoiceCharNo).Image, .TempSelectBtnPic.Image)
                End If
            End If

            '背景ピクチャー
            SetPictureBoxProperty(.MainPic, .TittlePic.Width, .TittlePic.Height, .TittlePic.Left, .TittlePic.Top)
            '一時表示用背景ピクチャー
            SetPictureBoxProperty(.TempMainPic, .TittlePic.Width, .TittlePic.Height, .TittlePic.Left, .TittlePic.Top)
            'ゲームオーバーイメージピクチャーボックス
            SetPictureBoxProperty(.GameOverPic, .TittlePic.Width, .TittlePic.Height, .TittlePic.Left, .TittlePic.Top)

            '落とした玉ハイライト用ピクチャーのサイズ設定
            SetPictureBoxProperty(.PW_Pic, .TittlePic.Width, .TittlePic.Height, .TittlePic.Left, .TittlePic.Top)
            SetPictureBoxProperty(.CW_Pic, .TittlePic.Width, .TittlePic.Height, .TittlePic.Left, .TittlePic.Top)

            '描画用のピクチャー作成
            SetPictureBoxProperty(.DrawPic, .TittlePic.Width, .TittlePic.Height, .TittlePic.Left, .TittlePic.Top)
            'more表示
            SetPictureBoxProperty(.MorePic, .TittlePic.Width, .TittlePic.Height, .TittlePic.Left, .TittlePic.Top)
            'yesボタン
            SetPictureBoxProperty(.MoreYesPic, .TittlePic.Width, .TittlePic.Height, .TittlePic.Left, .TittlePic.Top)
            'noボタン
            SetPictureBoxProperty(.MoreNoPic, .TittlePic.Width, .TittlePic.Height, .TittlePic.Left, .TittlePic.Top)
            'バックアップメインピクチャーボックスのサイズ設定
            SetPictureBoxProperty(.BackupMainPic, .TittlePic.Width, .TittlePic.Height, .TittlePic.Left, .TittlePic.Top)


            For I = 0 To 5
                'プレイヤーライフゲージピクチャーボックスの設定
                SetPictureBoxProperty(.P_LifePic(I), Life_Size.Width * DrawRatio, Life_Size.Height * DrawRatio, _
                                                     P_Life_Point(I).X * DrawRatio, P_Life_Point(I).Y * DrawRatio)
                'コンピューターライフゲージピクチャーボックスの設定
                SetPictureBoxProperty(.C_LifePic(I), .P_LifePic(I).Width, .P_LifePic(I).Height, _
                                                       C_Life_Point(I).X * DrawRatio, .P_LifePic(I).Top)

            Next I

            ' The life-count boxes are resized only when LifeOpt is 0; otherwise they keep their
            ' previous layout.
            If LifeOpt = 0 Then
                'ライフカウントのサイズ設定
                SetPictureBoxProperty(.TempLifeCountPic, LifeCount_Size.Width, LifeCount_Size.Height, LifeCount_Point(0).X, LifeCount_Point(0).Y)

                'プレイヤーライフカウント
                SetPictureBoxProperty(.PLifeCountPic, LifeCount_Size.Width * DrawRatio, LifeCount_Size.Height * DrawRatio, _
                                                     LifeCount_Point(0).X * DrawRatio, LifeCount_Point(0).Y * DrawRatio)

                'コンピューターライフカウント
                SetPictureBoxProperty(.CLifeCountPic, .PLifeCountPic.Width, .PLifeCountPic.Height, _
                                                      LifeCount_Point(1).X * DrawRatio, .PLifeCountPic.Top)
            End If

            '	グー・チョキ・パーの描画
            For I = 0 To 2
                ' ChoicePic(0..2) each get a scaled base point, and NoChoicePic(I) gets exactly
                ' the same rectangle as ChoicePic(I).
                SetPictureBoxProperty(.ChoicePic(I), P_Choice_Size.Width * DrawRatio, P_Choice_Size.Height * DrawRatio, _
                                                     P_Choice_Point(I).X * DrawRatio, P_Choice_Point(I).Y * DrawRatio)
                SetPictureBoxProperty(.NoChoicePic(I), .ChoicePic(I).Width, .ChoicePic(I).Height, _
                                                       .ChoicePic(I).Left, .ChoicePic(I).Top)
            Next I

            ' Both TurnsPic boxes get the same LR_ComChoice rectangle, while LR_ChoicePic(I) uses
            ' the player choice size at LR_Choice_Point(I).
            For I = 0 To 1
                'ターンの描画
                SetPictureBoxProperty(.TurnsPic(I), LR_ComChoice_Size.Width * DrawRatio, LR_ComChoice_Size.Height * DrawRatio, _
                                                     LR_ComChoice_Point.X * DrawRatio, LR_ComChoice_Point.Y * DrawRatio)
                'プレイヤーのグー・チョキ・パーの描画
                SetPictureBoxProperty(.LR_ChoicePic(I), P_Choice_Size.Width * DrawRatio, P_Choice_Size.Height * DrawRatio, _
                                                            LR_Choice_Point(I).X * DrawRatio, LR_Choice_Point(I).Y * DrawRatio)
            Next I

            '=========================mode1操作用サイズフェイス
            'フェイスのサイズ設定
            SetPictureBoxProperty(.FacePic, FacePic_Size.Width * DrawRatio, FacePic_Size.Height * DrawRatio, _
                                                FacePic_Point.X * DrawRatio, FacePic_Point.Y * DrawRatio)

            'プレイヤー
            SetPictureBoxProperty(.PW_FacePic, .FacePic.Width, .FacePic.Height, .FacePic.Left, .FacePic.Top)

            'コンピューター
            SetPictureBoxProperty(.CW_FacePic, .FacePic.Width, .FacePic.Height, .FacePic.Left, .FacePic.Top)

            '描画用のピクチャー作成
            SetPictureBoxProperty(.DrawFacePic, .FacePic.Width, .FacePic.Height, .FacePic.Left, .FacePic.Top)
            'moreFacePic
            SetPictureBoxProperty(.MoreFacePic, .FacePic.Width, .FacePic.Height, .FacePic.Left, .FacePic.Top)
            'moreYesFacePic
            SetPictureBoxProperty(.MoreYesFacePic, .FacePic.Width, .FacePic.Height, .FacePic.Left, .FacePic.Top)
            'moreNoFacePic
            SetPictureBoxProperty(.MoreNoFacePic, .FacePic.Width, .FacePic.Height, .FacePic.Left, .FacePic.Top)
            'バックアップフェイスイメージピクチャー
            SetPictureBoxProperty(.BackupFacePic, .FacePic.Width, .FacePic.Height, .FacePic.Left, .FacePic.Top)


            'フェイスのバックアップ
            SetPictureBoxProperty(.TempFacePic, .FacePic.Width, .FacePic.Height, .FacePic.Left, .FacePic.Top)

            '	グー・チョキ・パーの描画
            'コンピューター
            SetPictureBoxProperty(.ComChoicePic, C_Choice_Size.Width * DrawRatio, C_Choice_Size.Height * DrawRatio, _
                                                 C_Choice_Point.X * DrawRatio, C_Choice_Point.Y * DrawRatio)

            'プレイヤーのグー・チョキ・パーの描画
            SetPictureBoxProperty(.P_LeftFacePic, .LR_ChoicePic(0).Width, .LR_ChoicePic(0).Height, .LR_ChoicePic(0).Left, .LR_ChoicePic(0).Top)
            ' P_LeftFacePic and P_RightFacePic follow LR_ChoicePic(0) and (1), which the loop
            ' above must already have placed.
            SetPictureBoxProperty(.P_RightFacePic, .LR_ChoicePic(1).Width, .LR_ChoicePic(1).Height, .LR_ChoicePic(1).Left, .LR_ChoicePic(1).Top)

            'コンのグー・チョキ・パのサイズ
            SetPictureBoxProperty(.LR_ComChoicePic, LR_ComChoice_Size.Width * DrawRatio, LR_ComChoice_Size.Height * DrawRatio, _
                                                 LR_ComChoice_Point.X * DrawRatio, LR_ComChoice_Point.Y * DrawRatio)

            'コンのグー・チョキ・パのバック
            SetPictureBoxProperty(.C_LeftFacePic, .LR_ComChoicePic.Width, .LR_ComChoicePic.Height, .LR_ComChoicePic.Left, .LR_ComChoicePic.Top)
            ' C_LeftFacePic, C_RightFacePic and C_CenterFacePic all share the LR_ComChoicePic
            ' rectangle placed just above.
            SetPictureBoxProperty(.C_RightFacePic, .LR_ComChoicePic.Width, .LR_ComChoicePic.Height, .LR_ComChoicePic.Left, .LR_ComChoicePic.Top)
            SetPictureBoxProperty(.C_CenterFacePic, .LR_ComChoicePic.Width, .LR_ComChoicePic.Height, .LR_ComChoicePic.Left, .LR_ComChoicePic.Top)


            'メッセージウィンドウのバックグラウンドピクチャーボックス
            SetPictureBoxProperty(.TempMsgWndPic, MsgWnd_Size.Width, MsgWnd_Size.Height, MsgWnd_Point.X, MsgWnd_Point.Y)

            'メッセージウィンドウ
            SetPictureBoxProperty(.MsgWndPic, MsgWnd_Size.Width * DrawRatio, MsgWnd_Size.Height * DrawRatio, _
                                              MsgWnd_Point.X * DrawRatio, MsgWnd_Point.Y * DrawRatio)
            'メッセージウィンドウ枠
            SetPictureBoxProperty(.FramePic, .MsgWndPic.Width, .MsgWndPic.Height, .MsgWndPic.Left, .MsgWndPic.Top)

            'more用バックグラウンドピクチャー
            SetPictureBoxProperty(.TempMoreWndPic, MoreWnd_Size.Width, MoreWnd_Size.Height, MoreWnd_Point.X, MoreWnd_Point.Y)

            'more表示
            SetPictureBoxProperty(.MoreWndPic, MoreWnd_Size.Width * DrawRatio, MoreWnd_Size.Height * DrawRatio, MoreWnd_Point.X * DrawRatio, MoreWnd_Point.Y * DrawRatio)


            'com手レター用バックグラウンドピクチャー
            SetPictureBoxProperty(.TempLaterWndPic, LaterWnd_Size.Width, LaterWnd_Size.Height, LaterWnd_Point.X, LaterWnd_Point.Y)

            'com手レター
            SetPictureBoxProperty(.LaterWndPic, LaterWnd_Size.Width * DrawRatio, LaterWnd_Size.Height * DrawRatio, LaterWnd_Point.X * DrawRatio, LaterWnd_Point.Y * DrawRatio)

            'スタッフロールウインドウ用バックグラウンドピクチャー
            SetPictureBoxProperty(.TempStaffrollPic, Staffroll_Size.Width, Staffroll_Size.Height, Staffroll_Point.X, Staffroll_Point.Y)

            'スタッフロールウインドウ
            SetPictureBoxProperty(.StaffrollPic, Staffroll_Size.Width * DrawRatio, Staffroll_Size.Height * DrawRatio, Staffroll_Point.X * DrawRatio, Staffroll_Point.Y * DrawRatio)


            '立ち絵
            For I = 0 To 2
                ' StandPic(0..2) share one scaled size, but each uses its own StandPic_Point.
                SetPictureBoxProperty(.StandPic(I), StandPic_Width * DrawRatio, StandPic_Height * DrawRatio, StandPic_Point(I).X * DrawRatio, StandPic_Point(I).Y * DrawRatio)
            Next I
        End With
    End Sub

    ''' <summary>
    ''' Width, Height, Left and Top are Integer, so the Double products that callers pass (a base
    ''' value times DrawRatio) are converted on entry with ties rounding to even. So 25*1.5 = 37.5
    ''' becomes 38, and 27*1.5 = 40.5 becomes 40.
    ''' </summary>
    Public Shared Sub SetPictureBoxProperty(ByVal p As PictureBox, ByVal Width As Integer, ByVal Height As Integer, _
                                            ByVal Left As Integer, ByVal Top As Integer)
        p.Size = New System.Drawing.Size(Width, Height)
        p.Location = New System.Drawing.Point(Left, Top)
    End Sub

End Class
