Imports System.Windows.Forms
Imports Velnonor
Imports Xunit

''' <summary>
''' Plays single janken rounds in each janken_mode through ToRound and checks how the form judges
''' hands and takes lives, reading its private fields by reflection. JudgmentResult is 0 for a draw,
''' 1 when the computer loses a life and 2 when the player does, and both life counts start at 2.
''' Mode 0 is a plain round, mode 1 adds a left-right phase, and mode 2 shows the computer's hand
''' first under a time limit.
''' </summary>
<Collection("Player")>
Public Class RoundTests
    ''' <summary>
    ''' Hand p beats hand (p + 1) Mod 3: p = 1 and c = 2 give 1, p = 1 and c = 0 give 2, and equal
    ''' hands give 0.
    ''' </summary>
    Private Shared Function Expected(ByVal p As Integer, ByVal c As Integer) As Integer
        If p = c Then Return 0
        Return If((p + 1) Mod 3 = c, 1, 2)
    End Function

    <Fact>
    Public Sub PlainRoundJudgesHandsAndTakesALife()
        Game(True)
        OnUi(Sub()
                 Dim f = ToRound(0)
                 ' Clicking hand 1 runs the round at once; the computer's hand is read afterwards,
                 ' so the expected result follows whatever it picked.
                 Click(f.ChoicePic1, MouseButtons.Left, 100)
                 Dim c As Integer = GetField(Of Short)(f, "C_ChoiceValue")
                 Dim result As Integer = GetField(Of Short)(f, "JudgmentResult")
                 Assert.Equal(Expected(1, c), result)
                 ' Only the loser's count drops from 2 to 1; a draw leaves both at 2.
                 Assert.Equal(If(result = 1, 1, 2), GetField(Of Integer)(f, "C_LifeCount"))
                 Assert.Equal(If(result = 2, 1, 2), GetField(Of Integer)(f, "P_LifeCount"))
                 ' After a pick, the other two hands are swapped for their NoChoice pictures.
                 Assert.False(f.ChoicePic0.Visible Or f.ChoicePic2.Visible)
                 Assert.True(f.NoChoicePic0.Visible And f.NoChoicePic2.Visible)
                 Quit(f)
             End Sub)
    End Sub

    <Fact>
    Public Sub LeftRightRoundFollowsAWinOrLoss()
        Game(True)
        OnUi(Sub()
                 Dim f = ToRound(1)
                 ' Both lives start at 2, so the sum falls below 4 only once a round has ended in
                 ' a win or a loss.
                 Dim lives = Function() GetField(Of Integer)(f, "C_LifeCount") + GetField(Of Integer)(f, "P_LifeCount")
                 For i As Integer = 1 To 30
                     ' In the left-right phase the hand pictures and the computer's hand picture
                     ' give way to the left, right and LR pictures.
                     If f.LeftChoicePic.Visible Then
                         Assert.False(f.ChoicePic0.Visible Or f.ComChoicePic.Visible)
                         Assert.True(f.RightChoicePic.Visible And f.LR_ComChoicePic.Visible)
                         Click(f.LeftChoicePic, MouseButtons.Left, 100)
                     Else
                         ' Otherwise a hand is clicked, cycling through 1, 2 and 0 as i grows.
                         Click(f.ChoicePic(i Mod 3), MouseButtons.Left, 100)
                     End If
                     If lives() < 4 Then Exit For
                 Next
                 ' The left-right judgment decides the round: JudgmentResult must equal
                 ' J_JudgmentResult, and the computer loses a life only when it is 1.
                 Dim j As Integer = GetField(Of Short)(f, "J_JudgmentResult")
                 Assert.Equal(j, GetField(Of Short)(f, "JudgmentResult"))
                 Assert.Equal(If(j = 1, 1, 2), GetField(Of Integer)(f, "C_LifeCount"))
                 Assert.False(f.LeftChoicePic.Visible)
                 Quit(f)
             End Sub)
    End Sub

    <Fact>
    Public Sub LaterRoundTimesOutIntoALoss()
        Game(True)
        OnUi(Sub()
                 Dim f = ToRound(2)
                 WaitUntil(Function() f.LaterWndPic.Visible)
                 Assert.True(f.ComChoicePic.Visible)
                 ' The wait allows the whole WaitTime limit plus 3 seconds for the time-over
                 ' message to finish drawing.
                 WaitUntil(Function() GetField(Of Boolean)(f, "TimeOverFlag") AndAlso Not Msg(f).MW_Drawing, GameSetting.WaitTime + 3000)
                 Assert.False(f.LaterWndPic.Visible)
                 ' After one more click the round stands as a loss: result 2, with the player down
                 ' to 1 life.
                 Advance(f)
                 Assert.Equal(2, GetField(Of Short)(f, "JudgmentResult"))
                 Assert.Equal(1, GetField(Of Integer)(f, "P_LifeCount"))
                 Quit(f)
             End Sub)
    End Sub

    <Fact>
    Public Sub LaterRoundPickInTimeWins()
        Game(True)
        OnUi(Sub()
                 Dim f = ToRound(2)
                 ' PlayLaterRound reads the computer's shown hand and LaterValue, then clicks the
                 ' winning hand before the limit runs out.
                 PlayLaterRound(f, True)
                 Assert.Equal(1, GetField(Of Short)(f, "JudgmentResult"))
                 Assert.Equal(1, GetField(Of Integer)(f, "C_LifeCount"))
                 ' A pick in time stops the limit timer.
                 Assert.False(f.LimitTimer.Enabled)
                 Quit(f)
             End Sub)
    End Sub

    <Fact>
    Public Sub LifeCountersReplaceLifePicturesWhenLifeOptIsZero()
        ' Game replaces the GameSetting.txt line starting with life_opt; by this line before
        ' building.
        Game(True, setting:="life_opt;0")
        OnUi(Sub()
                 Dim f = ToRound(2)
                 ' With life_opt 0, each side shows one life picture plus a counter picture
                 ' instead of one picture per life.
                 Assert.True(f.PLifeCountPic.Visible And f.CLifeCountPic.Visible And f.P_LifePic0.Visible)
                 Assert.False(f.P_LifePic1.Visible Or f.C_LifePic1.Visible)
                 Dim before As Drawing.Image = f.PLifeCountPic.Image
                 PlayLaterRound(f, False)
                 Assert.Equal(1, GetField(Of Integer)(f, "P_LifeCount"))
                 ' A lost life swaps in a new counter image object, and the player's counter sits
                 ' 2 pixels right of the single life picture.
                 Assert.NotSame(before, f.PLifeCountPic.Image)
                 Assert.Equal(f.P_LifePic0.Right + 2, f.PLifeCountPic.Left)
                 Quit(f)
             End Sub)
    End Sub
End Class
