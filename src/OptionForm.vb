' Lets the user edit a UserSetting object held by the caller. On Load, its volume, screen mode and
' message speed are copied into the controls. Each trackbar scroll writes its value back at once,
' and volume scrolls also push the new level to any MciSound channel that is playing, so there is
' no cancel step. Screen mode is written only when the form closes, and FormResize runs after
' that.
Imports System.Windows.Forms


Public Class OptionForm
    Private ms As MciSound              'MciSoundインスタンス格納場所
    Private us As UserSetting

    '初期設定
    Sub New(ByVal msValue As MciSound, ByVal usValue As UserSetting)
        ' この呼び出しは、Windowsフォームデザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期設定を追加します。
        '変数にコピー
        ms = msValue
        us = usValue
    End Sub

    Private Sub OptionForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = MainForm.Icon

        ' Settings are stored at 100 times the trackbar position, and CInt rounds halves to even,
        ' so a stored 450 shows as 4 and is saved back as 400.
        BGMTrackBar.Value = CInt(us.BGMVolume / 100)
        SETrackBar.Value = CInt(us.SEVolume / 100)
        VoiceTrackBar.Value = CInt(us.VoiceVolume / 100)

        If VoiceFlag Then
            VoiceControl.Enabled = True
        Else
            VoiceControl.Enabled = False
        End If

        'ウインドウサイズ
        WndMode.Text = "ウインドウ (" & Resol_Width & "×" & Resol_Height & ")"

        ' A ScreenMode other than these two leaves both radio buttons in their designer state.
        Select Case us.ScreenMode
            Case ScreenMode.Window
                WndMode.Checked = True

            Case ScreenMode.FullScreen
                FullScMode.Checked = True

        End Select

        ' Message speed uses a factor of 10, so a stored 25 shows as 2.
        MsgSpeedTrackBar.Value = CInt(us.MsgSpeed / 10)

        ' This runs after the VoiceFlag step, so the voice slider and its labels end up hidden
        ' whatever VoiceFlag is.
        Call LiteVersionSetting()
    End Sub

    Private Sub LiteVersionSetting()
        VoiceControl.Text = ""
        VoiceTrackBar.Visible = False
        MinusLabel3.Visible = False
        PlusLabel3.Visible = False
    End Sub

    Private Sub OptionForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Every close path reaches this, OkBtn included. Any state other than WndMode checked is
        ' saved as full screen.
        If WndMode.Checked = True Then
            us.ScreenMode = ScreenMode.Window
        Else
            us.ScreenMode = ScreenMode.FullScreen
        End If

        'リサイズ
        FormResize()
    End Sub

    Private Sub BGMTrackBar_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BGMTrackBar.Scroll
        ' This reverses the Load scaling, and the change is kept even if the form is closed
        ' without OK.
        us.BGMVolume = BGMTrackBar.Value * 100

        If ms.BGMPlaying Then
            ms.BGM_SetVolume()
        End If
    End Sub

    Private Sub SETrackBar_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SETrackBar.Scroll
        us.SEVolume = SETrackBar.Value * 100

        If ms.SEPlaying Then
            ms.SE_SetVolume()
        End If
    End Sub

    Private Sub VoiceTrackBar_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VoiceTrackBar.Scroll
        us.VoiceVolume = VoiceTrackBar.Value * 100

        If ms.VoicePlaying Then
            ms.Voice_SetVolume()
        End If
    End Sub

    Private Sub MsgSpeedTrackBar_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsgSpeedTrackBar.Scroll
        us.MsgSpeed = MsgSpeedTrackBar.Value * 10
    End Sub

    Private Sub OkBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkBtn.Click
        ' Closing raises FormClosing, which saves the screen mode.
        Me.Close()
    End Sub

End Class
