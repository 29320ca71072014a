' Loads the game screen's pictures for the selected difficulty, and shows free memory in the
' window title. ReadGameFormImg reads key and path pairs from GameSetting.dat in TempFolderPath.
' It hands each path, with the form field the key names, to PictureDraw.LoadPicture, and for some
' keys it keeps the load result in a matching flag field. GameSetting.dat must already be in
' TempFolderPath when ReadGameFormImg runs, because the reader opens it directly.
' ResourceCheckTimer_Tick rewrites the caption with current free memory on each tick.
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
        ' tags. Each "key;path" line inside it loads one picture. HeadStr holds the start tag
        ' until the section is found, then is reused for each key.
        Dim HeadStr As String = ""
        Dim EndTag As String
        Dim Flag As Boolean = False
        ' Encoding.Default decodes with the runtime's default encoding, so the tags and keys must
        ' be stored in that encoding to compare equal.
        Dim Reader As New StreamReader(TempFolderPath & "\GameSetting.dat", System.Text.Encoding.Default)
        Dim ReadStr, FileName As String
        Dim FileNamePoint As Integer
        EndTag = ""

        ' ChoiceCharNo 0, 1 and 2 select the easy, normal and hard sections, and each has its own
        ' start and end tag.
        Select Case ChoiceCharNo
            Case 0
                HeadStr = "<easy>"
                EndTag = "</easy>"
            Case 1
                HeadStr = "<normal>"
                EndTag = "</normal>"
            Case 2
                HeadStr = "<hard>"
                EndTag = "</hard>"
        End Select

        ' Until the start tag is seen, each line is only compared with it. The whole line must
        ' equal the tag, so extra spaces keep the section from being found. If no end tag follows,
        ' reading runs to the end of the file.
        Do Until Reader.EndOfStream = True
            ReadStr = Reader.ReadLine()
            If Flag = False Then
                If ReadStr = HeadStr Then Flag = True
            Else
                If ReadStr <> "" Then
                    ' Only the first semicolon splits the line, so the path may itself contain
                    ' semicolons. For example, "pw_img;img\pw.png" gives the key "pw_img" and the
                    ' path "img\pw.png".
                    FileNamePoint = ReadStr.IndexOf(";")
                    If FileNamePoint > -1 Then
                        FileName = ReadStr.Substring(FileNamePoint + 1)
                        HeadStr = ReadStr.Remove(FileNamePoint)
                        ' A key that matches no case is skipped silently. A key repeated in the
                        ' section calls LoadPicture again for the same target.
                        Select Case HeadStr
                            Case "p_life_img1" : PictureDraw.LoadPicture(P_LifePic(0), FileName)
                            Case "p_life_img2" : PictureDraw.LoadPicture(P_LifePic(1), FileName)
                            Case "p_life_img3" : PictureDraw.LoadPicture(P_LifePic(2), FileName)
                            Case "p_life_img4" : PictureDraw.LoadPicture(P_LifePic(3), FileName)
                            Case "p_life_img5" : PictureDraw.LoadPicture(P_LifePic(4), FileName)
                            Case "p_life_img6" : PictureDraw.LoadPicture(P_LifePic(5), FileName)
                            Case "c_life_img1" : PictureDraw.LoadPicture(C_LifePic(0), FileName)
                            Case "c_life_img2" : PictureDraw.LoadPicture(C_LifePic(1), FileName)
                            Case "c_life_img3" : PictureDraw.LoadPicture(C_LifePic(2), FileName)
                            Case "c_life_img4" : PictureDraw.LoadPicture(C_LifePic(3), FileName)
                            Case "c_life_img5" : PictureDraw.LoadPicture(C_LifePic(4), FileName)
                            Case "c_life_img6" : PictureDraw.LoadPicture(C_LifePic(5), FileName)
                            Case "c_leftface_img" : PictureDraw.LoadPicture(C_LeftFacePic, FileName)
                            Case "c_rightface_img" : PictureDraw.LoadPicture(C_RightFacePic, FileName)
                            Case "c_centerface_img" : PictureDraw.LoadPicture(C_CenterFacePic, FileName)
                            Case "p_leftface_img" : PictureDraw.LoadPicture(P_LeftFacePic, FileName)
                            Case "p_rightface_img" : PictureDraw.LoadPicture(P_RightFacePic, FileName)
                            Case "turnsleft_img" : PictureDraw.LoadPicture(TurnsPic(0), FileName)
                            Case "turnsright_img" : PictureDraw.LoadPicture(TurnsPic(1), FileName)
                            Case "starting_img" : PictureDraw.LoadPicture(MainPic, FileName)
                            Case "st_face_img" : PictureDraw.LoadPicture(FacePic, FileName)
                            ' For the pw, cw, draw and more keys, the value LoadPicture returns is
                            ' stored in the matching flag field. For the other keys, that value is
                            ' discarded.
                            Case "pw_img" : PW_PicFlag = PictureDraw.LoadPicture(PW_Pic, FileName)
                            Case "pw_face_img" : PW_FacePicFlag = PictureDraw.LoadPicture(PW_FacePic, FileName)
                            Case "cw_img" : CW_PicFlag = PictureDraw.LoadPicture(CW_Pic, FileName)
                            Case "cw_face_img" : CW_FacePicFlag = PictureDraw.LoadPicture(CW_FacePic, FileName)
                            Case "draw_img" : DrawPicFlag = PictureDraw.LoadPicture(DrawPic, FileName)
                            Case "d_face_img" : DrawFacePicFlag = PictureDraw.LoadPicture(DrawFacePic, FileName)
                            Case "more_img" : MorePicFlag = PictureDraw.LoadPicture(MorePic, FileName)
                            Case "more_face_img" : MoreFacePicFlag = PictureDraw.LoadPicture(MoreFacePic, FileName)
                            Case "more_y_img" : MoreYesPicFlag = PictureDraw.LoadPicture(MoreYesPic, FileName)
                            Case "more_y_face_img" : MoreYesFacePicFlag = PictureDraw.LoadPicture(MoreYesFacePic, FileName)
                            Case "more_n_img" : MoreNoPicFlag = PictureDraw.LoadPicture(MoreNoPic, FileName)
                            Case "more_n_face_img" : MoreNoFacePicFlag = PictureDraw.LoadPicture(MoreNoFacePic, FileName)
                            Case "gameover_img" : PictureDraw.LoadPicture(GameOverPic, FileName)
                        End Select
                    Else
                        ' Only lines without a semicolon are compared with the end tag. A key line
                        ' therefore never ends the section, and any other semicolon-free line is
                        ' passed over.
                        If ReadStr = EndTag Then Exit Do
                    End If
                End If
            End If
        Loop
        ' Releases the handle on GameSetting.dat.
        Reader.Close()
    End Sub

    ''' <summary>
    ''' Puts the free physical and virtual memory, in bytes as My.Computer.Info reports them, into
    ''' the window caption. This replaces any caption on every tick.
    ''' </summary>
    Private Sub ResourceCheckTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResourceCheckTimer.Tick
        Me.Text = "物理メモリ：" & My.Computer.Info.AvailablePhysicalMemory & ", 仮想メモリ：" & My.Computer.Info.AvailableVirtualMemory
    End Sub

#End Region

End Class
