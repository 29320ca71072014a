Imports System.IO
Imports System.Windows.Forms
Imports Velnonor
Imports Xunit

''' <summary>
''' Both test classes share the xUnit collection "Player", so their tests never run in parallel with
''' one another.
''' </summary>
<Collection("Player")>
Public Class EventTests
    ''' <summary>
    ''' Reads the private MW_Str field of the object Msg gives for the form; each test compares it
    ''' with one exact line of text.
    ''' </summary>
    Private Shared Function MsgText(ByVal f As MainForm) As String
        Return GetField(Of String)(Msg(f), "MW_Str")
    End Function

    <Fact>
    Public Sub LifeEventFollowsItsRouteAndSceneClickTogglesWindow()
        Game(True)
        OnUi(Sub()
                 ' Differs from the next test only in the second argument to ToRound, and with it
                 ' the first #e_event6 line expected: here "Only one life left!" comes before the
                 ' line that the next test sees first.
                 Dim f = ToRound(2, 1)
                 PlayLaterRound(f, False)
                 Advance(f)
                 Assert.Equal("#e_event6", GetField(Of String)(f, "ExeEventName"))
                 Assert.Equal("Only one life left!", MsgText(f))
                 ' The first click on MainPic must hide the message window, face and both choice
                 ' pictures; a second click must show the message window and face again.
                 Click(f.MainPic)
                 Assert.False(f.MsgWndPic.Visible Or f.FacePic.Visible Or f.ChoicePic1.Visible Or f.NoChoicePic1.Visible)
                 Click(f.MainPic)
                 Assert.True(f.MsgWndPic.Visible And f.FacePic.Visible)
                 Advance(f)
                 Assert.Equal("You wanted to play so much, don't give up now!", MsgText(f))
                 ' After the event ends, the last line drawn stays in MW_Str.
                 AdvanceUntil(f, Function() Not GetField(Of Boolean)(f, "EventShowFlag"))
                 Assert.Equal("Ha ha.", MsgText(f))
                 Quit(f)
             End Sub)
    End Sub

    <Fact>
    Public Sub LifeEventRouteTakesTheSeenLabel()
        Game(True)
        OnUi(Sub()
                 Dim f = ToRound(2)
                 PlayLaterRound(f, False)
                 Advance(f)
                 Assert.Equal("#e_event6", GetField(Of String)(f, "ExeEventName"))
                 Assert.Equal("You wanted to play so much, don't give up now!", MsgText(f))
                 Quit(f)
             End Sub)
    End Sub

    <Fact>
    Public Sub LosingAllLivesRunsGameOverThenClickReturnsToTitle()
        Game(True)
        OnUi(Sub()
                 Dim f = ToRound(2)
                 PlayLaterRound(f, False)
                 ' Steps on until the later window is shown or the choice timer runs, then loses a
                 ' second round; starting from ToRound(2), those two losses leave no lives.
                 AdvanceUntil(f, Function() f.LaterWndPic.Visible OrElse f.ComChoiceTimer.Enabled)
                 PlayLaterRound(f, False)
                 Assert.Equal(0, GetField(Of Integer)(f, "P_LifeCount"))
                 ' ShownForm 3 is the state in which GameOverPic is shown, MainPic is hidden and
                 ' Save.dat already exists; clicking it then sets ShownForm 0 with the title
                 ' shown.
                 AdvanceUntil(f, Function() f.ShownForm = 3)
                 Assert.True(f.GameOverPic.Visible)
                 Assert.False(f.MainPic.Visible)
                 Assert.True(File.Exists(Path.Combine(f.LocalAppFolderPath, "Save.dat")))
                 Click(f.GameOverPic)
                 Assert.Equal(0, f.ShownForm)
                 Assert.True(f.TittlePic.Visible)
                 Quit(f)
             End Sub)
    End Sub

    <Fact>
    Public Sub WinningThroughMoreYesEndsInEndingStaffRollAndTitle()
        Game(True)
        OnUi(Sub()
                 Dim f = ToMoreWindow()
                 ' Clicking without moving the cursor first must set MoreYesFlag; the next test
                 ' moves onto the second choice to get MoreNoFlag instead.
                 Click(f.MoreWndPic, MouseButtons.Left, 0)
                 WaitUntil(Function() GetField(Of Boolean)(f, "MoreYesFlag") AndAlso Not Msg(f).MW_Drawing)
                 Advance(f)
                 PlayLaterRound(f, True)
                 AdvanceUntil(f, Function() GetField(Of String)(f, "ExeEventName") = "#e_ending")
                 ' Shortened so the staff roll gets back to the title within the 20000 passed to
                 ' WaitUntil below.
                 f.StaffrollTimer.Interval = 200
                 Advance(f)
                 Assert.True(f.sd.GameClearFlag(0))
                 Assert.True(f.StaffrollPic.Visible)
                 WaitUntil(Function() f.ShownForm = 0 AndAlso f.TittlePic.Visible, 20000)
                 Assert.False(f.MainPic.Visible)
                 Quit(f)
             End Sub)
    End Sub

    <Fact>
    Public Sub MoreNoEndsInSubEnding()
        Game(True)
        OnUi(Sub()
                 Dim f = ToMoreWindow()
                 ' The cursor goes two pixels past the second choice's stored point before the
                 ' click.
                 Dim at As Drawing.Point = GetField(Of Drawing.Point())(f, "MoreStr_Point")(1)
                 MoveTo(f.MoreWndPic, at.X + 2, at.Y + 2)
                 Click(f.MoreWndPic, MouseButtons.Left, 0)
                 WaitUntil(Function() GetField(Of Boolean)(f, "MoreNoFlag") AndAlso Not Msg(f).MW_Drawing)
                 Advance(f)
                 Assert.Equal("#e_subending", GetField(Of String)(f, "ExeEventName"))
                 Assert.Equal("We can call it a tie for today.", MsgText(f))
                 Quit(f)
             End Sub)
    End Sub
End Class
