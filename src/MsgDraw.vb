''' <summary>
''' Draws message text over a frame image in a message window, either all at once or growing by one
''' character per timer tick. DrawMsgChar turns "&lt;br&gt;" markers into line breaks. It then
''' either draws at once or starts DrawMsgTimer, whose ticks pass DrawMsgStr longer and longer
''' prefixes. DrawMsgStr splits the text into lines and wraps any line that is too wide for the
''' margins, character by character. It ends with "…" when text would run past the bottom. Setting
''' MW_Cancel during typing makes the next tick draw the whole message and stop.
''' </summary>
Public Class MsgDraw

    Dim fnt As Font
    Dim FontColor As Color
    Dim ShadowOpt As Boolean
    Dim ShadowColor As Color
    Dim MW_Margin As Integer
    Dim MW_Str As String
    ''' <summary>
    ''' Number of characters of MW_Str shown on the next tick, counting up from 0 to the string
    ''' length.
    ''' </summary>
    Dim MW_Count As Integer
    ''' <summary>
    ''' True from the start of a timed display until the timer stops it.
    ''' </summary>
    Public MW_Drawing As Boolean = False
    Public MW_Cancel As Boolean '現在表示中のメッセージ表示をキャンセルする
    ''' <summary>
    ''' Drawing goes onto TempMsgWndPic's new bitmap over FramePic's image, and MsgWndPic is then
    ''' given that same bitmap.
    ''' </summary>
    Dim TempMsgWndPic, FramePic, MsgWndPic As PictureBox
    Public WithEvents DrawMsgTimer As New Timer

    Sub New(ByVal MsgWndPic_ As PictureBox, ByVal TempMsgWndPic_ As PictureBox, ByVal FramePic_ As PictureBox, ByVal MW_Margin_ As Integer, ByVal fnt_ As Font, ByVal FontColor_ As Color, ByVal ShadowOpt_ As Boolean, ByVal ShadowColor_ As Color)
        ' The timer stays off until DrawMsgChar starts a timed display.
        DrawMsgTimer.Enabled = False
        MsgWndPic = MsgWndPic_
        TempMsgWndPic = TempMsgWndPic_
        FramePic = FramePic_
        MW_Margin = MW_Margin_
        fnt = fnt_
        FontColor = FontColor_
        ShadowOpt = ShadowOpt_
        ShadowColor = ShadowColor_
    End Sub

    ''' <summary>
    ''' メッセージウィンドウにメッセージを徐々に表示する
    ''' </summary>
    ''' <param name="s"></param>
    ''' <remarks></remarks>
    Public Sub DrawMsgChar(ByVal s As String)
        ' MsgSpeed is used as the tick interval in milliseconds. Zero or less skips the effect and
        ' draws the whole message at once.
        If MainForm.us.MsgSpeed > 0 Then
            MW_Drawing = True
            MW_Cancel = False
            ' The count is reset, so a call made during typing replaces the old message and starts
            ' over.
            MW_Count = 0
            MW_Str = CarriageReturnConv(s) '改行コードを変換する
            DrawMsgTimer.Interval = MainForm.us.MsgSpeed
            DrawMsgTimer.Enabled = True
        Else
            DrawMsgStr(CarriageReturnConv(s)) '改行コードを変換する
        End If
    End Sub

    ''' <summary>
    ''' メッセージウィンドウにメッセージを順次描く
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub DrawMsgTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DrawMsgTimer.Tick
        If MW_Cancel = False Then
            ' The count starts at 0, so the first tick draws no text. For "Hi" the ticks draw "",
            ' "H" and "Hi", and the next tick stops the timer.
            If MW_Count <= MW_Str.Length Then
                DrawMsgStr(MW_Str.Substring(0, MW_Count))
                MW_Count += 1
            Else
                DrawMsgTimer.Enabled = False
                MW_Drawing = False
            End If
        Else
            ' On cancel the full message is drawn in one go, and DrawMsgStr cuts it with "…" again
            ' if it overflows.
            DrawMsgTimer.Enabled = False
            MW_Drawing = False
            DrawMsgStr(MW_Str)
        End If
    End Sub

    ''' <summary>
    ''' メッセージウィンドウへメッセージを描く
    ''' </summary>
    ''' <param name="s"></param>
    ''' <remarks></remarks>
    Public Sub DrawMsgStr(ByVal s As String)
        With TempMsgWndPic

            .Refresh()
            Dim OldImg As Image = .Image
            ' A new bitmap the size of the box is made on every call, so the old one can be freed
            ' after the swap below.
            .Image = New Bitmap(.Size.Width, .Size.Height)
            Dim g As Graphics = Graphics.FromImage(.Image)
            Dim DrawString As String
            ' The frame image is stretched to fill the whole box as the background.
            g.DrawImage(FramePic.Image, 0, 0, .Width, .Height)
            Dim s_Size As Size
            Dim DrawSize, ConfSize As Size
            ' DrawSize is the area inside MW_Margin on every side. The bottom limit used below,
            ' DrawSize.Height + MW_Margin, equals the box height minus one margin.
            DrawSize = New Size(.Width - (MW_Margin * 2), .Height - (MW_Margin * 2))
            Dim DrawPosition As Point = New Point(MW_Margin, MW_Margin)
            Dim i As Integer
            Dim CarriageReturnPoint As Integer
            Dim MsgArray(0) As String

            MsgSplit(s, MsgArray)

            Dim MsgOverFlag As Boolean = False
            For i = 0 To MsgArray.Length - 1
                If MsgOverFlag = True Then Exit For
                'テキストのサイズを取得する
                ' An empty line measures as zero, so a blank is measured for it to keep its height.
                s_Size = TextRenderer.MeasureText(g, If(MsgArray(i) = "", " ", MsgArray(i)), fnt, New Size(), TextFormatFlags.NoPrefix)
                ' Every measured line height gets 2 extra pixels, so rows are drawn that much
                ' further apart.
                s_Size.Height = s_Size.Height + 2
                If s_Size.Width > DrawSize.Width Then
                    ' Wraps an over-wide line: each pass cuts the longest prefix that fits, draws
                    ' it, and goes on with the rest until the rest fits.
                    Do While s_Size.Width > DrawSize.Width
                        DrawString = MsgArray(i) '文字列から一文字ずつ削っていく
                        ConfSize = s_Size
                        CarriageReturnPoint = DrawString.Length - 1
                        ' Each pass removes one character from the end and measures again.
                        ' Afterwards CarriageReturnPoint is the index of the last kept character.
                        ' For example, if "abcdefgh" fits only as "abcde", the point is 4 and
                        ' "fgh" moves to the next row.
                        Do
                            If CarriageReturnPoint > 0 Then '呼び出された時の文字列の長さが1以上なら
                                DrawString = DrawString.Remove(CarriageReturnPoint) '文字列の長さ分を削る
                                ConfSize = TextRenderer.MeasureText(g, DrawString, fnt, New Size(), TextFormatFlags.NoPrefix)
                                ConfSize.Height = ConfSize.Height + 2
                                CarriageReturnPoint = DrawString.Length - 1
                            Else '文字列の長さが0だったら（折り返しが途中止めとなったので強制的に折り返す）
                                DrawString = "…"
                                MsgOverFlag = True
                                Exit Do
                            End If
                        Loop While ConfSize.Width > DrawSize.Width

                        If MsgOverFlag = False Then
                            ' If text remains and a second row of this height would pass the
                            ' bottom limit, the last kept character becomes "…" and the message
                            ' ends. With "abcde" kept, the row reads "abcd…".
                            If MsgArray(i).Substring(CarriageReturnPoint + 1).Length > 0 And DrawPosition.Y + (s_Size.Height * 2) > DrawSize.Height + MW_Margin Then
                                DrawString = DrawString.Remove(CarriageReturnPoint) & "…"
                                MsgOverFlag = True
                            End If
                        End If

                        ' The shadow is drawn first, one pixel right and down, so the main text
                        ' covers it.
                        Me.DrawShadowText(g, DrawString, fnt, New Point(DrawPosition.X + 1, DrawPosition.Y + 1))
                        TextRenderer.DrawText(g, DrawString, fnt, DrawPosition, FontColor, TextFormatFlags.NoPrefix)

                        If MsgOverFlag = False Then
                            ' The rest of the line becomes the current line and is measured again
                            ' for the loop test. The row then moves down by the rest's height.
                            MsgArray(i) = MsgArray(i).Substring(CarriageReturnPoint + 1)
                            s_Size = TextRenderer.MeasureText(g, MsgArray(i), fnt, New Size(), TextFormatFlags.NoPrefix)
                            s_Size.Height = s_Size.Height + 2
                            DrawPosition.Y = DrawPosition.Y + s_Size.Height
                        Else
                            ' Setting MW_Cancel ends a running typing effect on its next tick,
                            ' which draws the full text and stops again at this same cut.
                            MW_Cancel = True
                            Exit Do
                        End If
                    Loop 'ここで、一行がFormを超えたか、文字がなくなるかしたらこのループを抜ける

                    ' After wrapping, the last part of the line is drawn if it has width. An
                    ' overflowed message draws nothing more.
                    If s_Size.Width > 0 And MsgOverFlag = False Then
                        Me.DrawShadowText(g, MsgArray(i), fnt, New Point(DrawPosition.X + 1, DrawPosition.Y + 1))
                        TextRenderer.DrawText(g, MsgArray(i), fnt, DrawPosition, FontColor, TextFormatFlags.NoPrefix)
                        DrawPosition.Y = DrawPosition.Y + s_Size.Height
                        ' Stops before the next line when one more row of this height would pass
                        ' the bottom limit. The lines after it are not drawn and get no "…".
                        If i + 1 < MsgArray.Length And DrawPosition.Y + s_Size.Height > DrawSize.Height + MW_Margin Then Exit For
                    End If
                Else
                    ' A line that fits the width is drawn whole on one row, with the same bottom
                    ' check after it.
                    Me.DrawShadowText(g, MsgArray(i), fnt, New Point(DrawPosition.X + 1, DrawPosition.Y + 1))
                    TextRenderer.DrawText(g, MsgArray(i), fnt, DrawPosition, FontColor, TextFormatFlags.NoPrefix)
                    DrawPosition.Y = DrawPosition.Y + s_Size.Height
                    If i + 1 < MsgArray.Length And DrawPosition.Y + s_Size.Height > DrawSize.Height + MW_Margin Then Exit For
                End If
            Next
            g.Dispose()
            ' The visible box receives the bitmap only after all drawing, so no half-drawn frame
            ' is shown. The bitmap that both boxes held before is then freed.
            MsgWndPic.Image = .Image
            If OldImg IsNot Nothing Then OldImg.Dispose()
        End With
    End Sub

    ''' <summary>
    ''' 改行コードを通常改行コードに変換する
    ''' </summary>
    ''' <param name="MsgLine">変換するメッセージ</param>
    ''' <returns>変換済みメッセージ</returns>
    ''' <remarks></remarks>
    Private Function CarriageReturnConv(ByVal MsgLine As String) As String
        Dim CarriageReturnPoint As Integer
        Dim MsgEndFlag As Boolean = False
        ' Replaces each "<br>" with a carriage return, searching again from the start after every
        ' change until none is left. For example, "A<br>B" becomes "A", CR, "B".
        Do
            CarriageReturnPoint = MsgLine.IndexOf("<br>")
            If CarriageReturnPoint > -1 Then
                MsgLine = MsgLine.Remove(CarriageReturnPoint) & vbCr & MsgLine.Substring(CarriageReturnPoint + 4)
            Else
                MsgEndFlag = True
            End If
        Loop Until MsgEndFlag = True
        Return MsgLine
    End Function

    ''' <summary>
    ''' 改行で文字列を配列にする
    ''' </summary>
    ''' <param name="s">分割する文字列</param>
    ''' <param name="TempArray">分割結果を返す配列</param>
    ''' <remarks></remarks>
    Private Sub MsgSplit(ByVal s As String, ByRef TempArray() As String)
        Dim MsgEndFlg As Boolean = False
        Dim CarriageReturnPoint As Integer
        Dim i As Integer = 0
        ' The caller's array is replaced rather than appended to, and it grows by one element per
        ' break through ReDim Preserve.
        ReDim TempArray(i)
        ' Each carriage return ends one element. A trailing break therefore yields a last empty
        ' element, and an empty string yields one empty element. For example, "A", CR, "B", CR
        ' gives {"A", "B", ""}.
        Do
            CarriageReturnPoint = s.IndexOf(vbCr)
            If CarriageReturnPoint > -1 Then
                TempArray(i) = s.Remove(CarriageReturnPoint)
                s = s.Substring(CarriageReturnPoint + 1)
                i += 1 : ReDim Preserve TempArray(i)
            Else
                TempArray(i) = s
                MsgEndFlg = True
            End If
        Loop Until MsgEndFlg = True
    End Sub

    ''' <summary>
    ''' メッセージの影描画を行う
    ''' </summary>
    ''' <param name="g">描画対象のグラフィック</param>
    ''' <param name="s">描画する文字列</param>
    ''' <param name="fnt">描画する文字列のフォント</param>
    ''' <param name="DrawPoint">描画する座標</param>
    ''' <remarks></remarks>
    Private Sub DrawShadowText(ByVal g As Graphics, ByVal s As String, ByVal fnt As Font, ByVal DrawPoint As Point)
        ' Nothing is drawn when ShadowOpt is off. Otherwise the text is drawn in ShadowColor at
        ' the point the caller passes.
        If ShadowOpt = True Then TextRenderer.DrawText(g, s, fnt, DrawPoint, ShadowColor, TextFormatFlags.NoPrefix)
    End Sub

End Class
