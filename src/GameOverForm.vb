''' <summary>
''' Game-over screen that stands in for the main form. Loading hides the main form, and showing
''' copies the title form's caption and icon, stops effects and voice, then shows the game-over
''' picture and music. Closing hands control back to the title form.
''' </summary>
Public Class GameOverForm

    Private Sub GameOverForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MainForm.Visible = False
        FormResize(4)
    End Sub

    Private Sub GameOverForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        Me.Text = TittleForm.Text
        Me.Icon = TittleForm.Icon

        ' Effects and voice still playing from the game are stopped before the game-over music
        ' starts.
        TittleForm.s.SE_Stop()
        TittleForm.s.Voice_Stop()
        LoadPicture(MainPic, MainForm.GameOverImg)


        TittleForm.s.BGM_Play(MainForm.GameOverBGM, False)


    End Sub

    Private Sub GameOverForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Any close, not only a left click, runs this hand-back: set the flag, close the main
        ' form, then place and show the title form with its music.
        TittleForm.GameClearFlag = True
        MainForm.Close()

        FormResize(0)

        TittleForm.Location = Me.Location
        TittleForm.Visible = True

        TittleForm.s.BGM_Play(TittleForm.TittleBGM, True)

    End Sub


    Private Sub MainPic_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MainPic.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then

            ' The options dialog runs modally, and it is disposed afterwards because ShowDialog
            ' leaves it undisposed.
            Dim OptionFormDialog As New OptionForm(TittleForm.s, TittleForm.uSetting, 4)
            OptionFormDialog.ShowDialog()
            OptionFormDialog.Dispose()


        ElseIf e.Button = Windows.Forms.MouseButtons.Left Then
            Me.Close()

        End If

    End Sub
End Class
