Imports System.Windows.Forms
Imports Velnonor
Imports Xunit

<Collection("Player")>
Public Class GameTests
    <Fact>
    Public Sub StartRunsOpeningThenJankenStartMessages()
        Game(True)
        OnUi(Sub()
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
End Class
