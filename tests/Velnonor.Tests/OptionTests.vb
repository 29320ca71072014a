Imports System.IO
Imports System.Windows.Forms
Imports Velnonor
Imports Xunit

''' <summary>
''' Drives the default MainForm through the escape-key interrupt dialog and the options dialog, and
''' checks the screen, settings and scaling after each answer. Each test rebuilds the game with Game
''' and runs its body on a UI thread through OnUi. AnswerDialog is armed before the action that
''' opens a modal dialog, because that action does not return until the dialog's own loop has run
''' the handler and closed it. Sharing the Player collection keeps these tests from running in
''' parallel with others that use the same form and folders.
''' </summary>
<Collection("Player")>
Public Class InterruptTests
    <Fact>
    Public Sub EscapeDuringPlayAsksAndYesReturnsToTitle()
        Game(True)
        OnUi(Sub()
                 Dim f = StartToTitle()
                 StartGame(f)
                 ' OnKeyDown is invoked by reflection with Escape, so the form's own key handling
                 ' runs; the lambda is reused for both answers.
                 Dim escape = Sub() CallPrivate(f, "OnKeyDown", New KeyEventArgs(Keys.Escape))
                 ' The returned array is already filled when escape() returns, because that call
                 ' blocks until No has closed the dialog.
                 Dim seen = AnswerDialog(Sub(d) Press(d, "No"))
                 escape()
                 Assert.Equal("ゲーム中断", seen(0))
                 ' No keeps play going: ShownForm 2 is the game screen that StartGame waits for.
                 Assert.Equal(2, f.ShownForm)
                 Assert.True(f.MainPic.Visible And f.Visible)
                 AnswerDialog(Sub(d) Press(d, "Yes"))
                 escape()
                 ' Yes goes back to the title, ShownForm 0, and hides the game picture.
                 Assert.Equal(0, f.ShownForm)
                 Assert.True(f.TittlePic.Visible And f.Visible)
                 Assert.False(f.MainPic.Visible)
                 Quit(f)
             End Sub)
    End Sub
End Class

<Collection("Player")>
Public Class OptionTests
    ''' <summary>
    ''' Setting Value alone does not raise a TrackBar's Scroll event, so OnScroll is invoked as well
    ''' to run the form's handler.
    ''' </summary>
    Private Shared Sub Slide(ByVal t As TrackBar, ByVal value As Integer)
        t.Value = value
        CallPrivate(t, "OnScroll", EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub OptionsSetVolumesSpeedAndScreenMode()
        Game(True)
        OnUi(Sub()
                 Dim f = StartToTitle()
                 AnswerDialog(Sub(d)
                                  Dim o = CType(d, OptionForm)
                                  ' Slider positions are scaled when stored: BGM 3 becomes 300, SE
                                  ' 4 becomes 400 and message speed 5 becomes 50.
                                  Slide(o.BGMTrackBar, 3)
                                  Slide(o.SETrackBar, 4)
                                  Slide(o.MsgSpeedTrackBar, 5)
                                  o.FullScMode.Checked = True
                                  ' The dialog is closed with Close rather than OK, yet the
                                  ' asserts below expect every change to hold.
                                  o.Close()
                              End Sub)
                 ' A right click on the title picture opens the options dialog.
                 Click(f.TittlePic, MouseButtons.Right)
                 Assert.Equal(300, f.us.BGMVolume)
                 Assert.Equal(400, f.us.SEVolume)
                 Assert.Equal(50, f.us.MsgSpeed)
                 Assert.True(f.ms.BGMPlaying)
                 Assert.Equal(FormBorderStyle.None, f.FormBorderStyle)
                 ' Full screen scales by screen height over design height; a 1080-pixel screen
                 ' over a 540 design height gives 2.0, so a 100-wide button becomes 200.
                 Dim ratio As Double = Screen.PrimaryScreen.Bounds.Height / GameSetting.Resol_Height
                 Assert.Equal(ratio, GameSetting.DrawRatio, 3)
                 Assert.Equal(CInt(GameSetting.Btn_Width * ratio), f.StartPic.Width)
                 Assert.Equal(CInt(GameSetting.MsgWnd_Size.Width * ratio), f.MsgWndPic.Width)

                 StartGame(f)
                 ' The message speed of 50 becomes the draw timer's interval in milliseconds.
                 Assert.Equal(50, Msg(f).DrawMsgTimer.Interval)
                 AnswerDialog(Sub(d)
                                  Dim o = CType(d, OptionForm)
                                  o.WndMode.Checked = True
                                  o.OkBtn.PerformClick()
                              End Sub)
                 ' On the game screen MainPic opens the dialog; window mode with OK restores the
                 ' fixed border and a ratio of 1.0.
                 Click(f.MainPic, MouseButtons.Right)
                 Assert.Equal(FormBorderStyle.FixedSingle, f.FormBorderStyle)
                 Assert.Equal(1.0, GameSetting.DrawRatio)
                 Assert.Equal(GameSetting.MsgWnd_Size.Width, f.MsgWndPic.Width)
                 Quit(f)
             End Sub)
    End Sub
End Class
