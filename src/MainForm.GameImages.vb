Option Strict Off
Option Explicit On

Imports System
Imports System.IO
Imports System.Text
Imports Microsoft.VisualBasic.VBMath

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "起動時の処理"

    ''' <summary>
    ''' ゲーム画面関連画像を読み込む
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ReadGameFormImg()
        ' Scans GameSetting.dat for the section between the chosen difficulty's start and end
        ' tags. Each "key;path" line inside it loads one picture. FileName holds the start tag
        ' until the section is found, then is reused for each key.
        Dim FileName As String = ""
        Dim EndTag As String
        Dim Flag As Boolean = False
        Dim FileStream As New StreamReader(TempFolderPath & "\GameSetting.dat", System.Text.Encoding.Default)
        Dim ReadStr, HeadStr As String
        Dim FileNamePoint As Integer
        EndTag = ""

        ' ChoiceCharNo 0, 1 and 2 select the easy, normal and hard sections.
        Select Case ChoiceCharNo
            Case 0
                FileName = "<easy>"
                EndTag = "</easy>"
            Case 1
                FileName = "<normal>"
                EndTag = "</normal>"
            Case 2
                FileName = "<hard>"
                EndTag = "</hard>"
        End Select

        ' Lines before the start tag are skipped. Inside the section, blank lines are ignored and
        ' lines with a semicolon are entries. A line without one ends the loop only if it equals
        ' the end tag. If the end tag is missing, reading continues to the end of the file.
        Do Until FileStream.EndOfStream = True
            ReadStr = FileStream.ReadLine()
            If Flag = False Then
                If ReadStr = FileName Then Flag = True
            Else
                If ReadStr <> "" Then
                    ' The split is at the first semicolon, so the path may hold more semicolons.
                    ' For example "pw_img;a;b.png" gives key "pw_img" and path "a;b.png".
                    FileNamePoint = ReadStr.IndexOf(";")
                    If FileNamePoint > -1 Then
                        HeadStr = ReadStr.Substring(FileNamePoint + 1)
                        FileName = ReadStr.Remove(FileNamePoint)
                        ' Keys match exactly and case-sensitively, and unknown keys are ignored.
                        ' The optional screens store LoadPicture's return value in their own flag,
                        ' while the others discard it.
                        Select Case FileName
                            Case "p_life_img1" : PictureDraw.LoadPicture(P_LifePic(0), HeadStr)
                            Case "p_life_img2" : PictureDraw.LoadPicture(P_LifePic(1), HeadStr)
                            Case "p_life_img3" : PictureDraw.LoadPicture(P_LifePic(2), HeadStr)
                            Case "p_life_img4" : PictureDraw.LoadPicture(P_LifePic(3), HeadStr)
                            Case "p_life_img5" : PictureDraw.LoadPicture(P_LifePic(4), HeadStr)
                            Case "p_life_img6" : PictureDraw.LoadPicture(P_LifePic(5), HeadStr)
                            Case "c_life_img1" : PictureDraw.LoadPicture(C_LifePic(0), HeadStr)
                            Case "c_life_img2" : PictureDraw.LoadPicture(C_LifePic(1), HeadStr)
                            Case "c_life_img3" : PictureDraw.LoadPicture(C_LifePic(2), HeadStr)
                            Case "c_life_img4" : PictureDraw.LoadPicture(C_LifePic(3), HeadStr)
                            Case "c_life_img5" : PictureDraw.LoadPicture(C_LifePic(4), HeadStr)
                            Case "c_life_img6" : PictureDraw.LoadPicture(C_LifePic(5), HeadStr)
                            Case "c_leftface_img" : PictureDraw.LoadPicture(C_LeftFacePic, HeadStr)
                            Case "c_rightface_img" : PictureDraw.LoadPicture(C_RightFacePic, HeadStr)
                            Case "c_centerface_img" : PictureDraw.LoadPicture(C_CenterFacePic, HeadStr)
                            Case "p_leftface_img" : PictureDraw.LoadPicture(P_LeftFacePic, HeadStr)
                            Case "p_rightface_img" : PictureDraw.LoadPicture(P_RightFacePic, HeadStr)
                            Case "turnsleft_img" : PictureDraw.LoadPicture(TurnsPic(0), HeadStr)
                            Case "turnsright_img" : PictureDraw.LoadPicture(TurnsPic(1), HeadStr)
                            Case "starting_img" : PictureDraw.LoadPicture(MainPic, HeadStr)
                            Case "st_face_img" : PictureDraw.LoadPicture(FacePic, HeadStr)
                            Case "pw_img" : PW_PicFlag = PictureDraw.LoadPicture(PW_Pic, HeadStr)
                            Case "pw_face_img" : PW_FacePicFlag = PictureDraw.LoadPicture(PW_FacePic, HeadStr)
                            Case "cw_img" : CW_PicFlag = PictureDraw.LoadPicture(CW_Pic, HeadStr)
                            Case "cw_face_img" : CW_FacePicFlag = PictureDraw.LoadPicture(CW_FacePic, HeadStr)
                            Case "draw_img" : DrawPicFlag = PictureDraw.LoadPicture(DrawPic, HeadStr)
                            Case "d_face_img" : DrawFacePicFlag = PictureDraw.LoadPicture(DrawFacePic, HeadStr)
                            Case "more_img" : MorePicFlag = PictureDraw.LoadPicture(MorePic, HeadStr)
                            Case "more_face_img" : MoreFacePicFlag = PictureDraw.LoadPicture(MoreFacePic, HeadStr)
                            Case "more_y_img" : MoreYesPicFlag = PictureDraw.LoadPicture(MoreYesPic, HeadStr)
                            Case "more_y_face_img" : MoreYesFacePicFlag = PictureDraw.LoadPicture(MoreYesFacePic, HeadStr)
                            Case "more_n_img" : MoreNoPicFlag = PictureDraw.LoadPicture(MoreNoPic, HeadStr)
                            Case "more_n_face_img" : MoreNoFacePicFlag = PictureDraw.LoadPicture(MoreNoFacePic, HeadStr)
                            Case "gameover_img" : PictureDraw.LoadPicture(GameOverPic, HeadStr)
                        End Select
                    Else
                        If ReadStr = EndTag Then Exit Do
                    End If
                End If
            End If
        Loop
        FileStream.Close()
    End Sub

    Private Sub ResourceCheckTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResourceCheckTimer.Tick
        ' Both values are available bytes and are refreshed on every timer tick.
        Me.Text = "物理メモリ：" & My.Computer.Info.AvailablePhysicalMemory & ", 仮想メモリ：" & My.Computer.Info.AvailableVirtualMemory
    End Sub

#End Region

End Class
