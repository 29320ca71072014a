Imports System.Windows.Forms
Imports Velnonor
Imports Xunit

<Collection("Player")>
Public Class GameTests
    <Fact>
    Public Sub StartRunsOpeningThenJankenStartMessages()
        Game(True)
        OnUi(Sub()
                 ' Starting a game hides the title, shows MainPic and runs #e_opening; after the
                 ' opening, ChoicePic0 is shown, and the first round begins with no player choice
                 ' yet and RandamDrawTimer running.
                 Dim f = StartToTitle()
                 StartGame(f)
                 Assert.True(f.MainPic.Visible)
                 Assert.False(f.TittlePic.Visible)
                 Assert.Equal("#e_opening", GetField(Of String)(f, "ExeEventName"))
                 Assert.True(GetField(Of Boolean)(f, "EventShowFlag"))
                 PlayOpening(f, 0)
                 Assert.True(f.ChoicePic0.Visible)
                 ToFirstRound(f)
                 Assert.False(GetField(Of Boolean)(f, "P_ChoiceFlag"))
                 Assert.True(f.RandamDrawTimer.Enabled)
                 Quit(f)
             End Sub)
    End Sub

    <Fact>
    Public Sub SelectHighlightsChoiceUnderCursorAndClickJumpsToItsLabel()
        Game(True)
        OnUi(Sub()
                 Dim f = StartToTitle()
                 StartGame(f)
                 ' Advances one step at a time until a selection is offered, with the first choice
                 ' (0) highlighted by default.
                 Do Until GetField(Of Boolean)(f, "SelectFlag")
                     Advance(f)
                 Loop
                 Assert.Equal(0, GetField(Of Short)(f, "ChoiceSelectNo"))
                 Dim at As Drawing.Point = GetField(Of Drawing.Point())(f, "SelectStrPoint")(1)
                 ' Moving two pixels past the second choice's stored point must highlight choice 1
                 ' without a click; the click then starts SelectEffectTimer, and only after it
                 ' stops and drawing ends does the label's first line show with SelectFlag
                 ' cleared.
                 MoveTo(f.MsgWndPic, at.X + 2, at.Y + 2)
                 Assert.Equal(1, GetField(Of Short)(f, "ChoiceSelectNo"))
                 Click(f.MsgWndPic, MouseButtons.Left, 0)
                 Assert.True(f.SelectEffectTimer.Enabled)
                 WaitUntil(Function() Not f.SelectEffectTimer.Enabled AndAlso Not Msg(f).MW_Drawing)
                 Assert.Equal("Too bad, you play anyway.", GetField(Of String)(Msg(f), "MW_Str"))
                 Assert.False(GetField(Of Boolean)(f, "SelectFlag"))
                 Quit(f)
             End Sub)
    End Sub
End Class
