' Plays background music, sound effects and voice clips through the Windows MCI string interface.
' Each kind has its own fixed alias (BGM, SE, Voice), so all three can sound at once, but each
' alias holds one clip. Every Play call first stops its own channel, then opens the file, plays it
' and applies the volume from MainForm.us. BGM and voice files are opened from TempFolderPath
' after a decryption step, and the copy is deleted when the alias closes. Effects and voices are
' polled by timers that close the alias once MCI reports the clip has stopped.
Imports System.Runtime.InteropServices

Public Class MciSound

#Region "構造体・宣言"

    ''' <summary>
    ''' mciSendStringA takes an ANSI command line. VBByRefStr lets the native call write back into
    ''' the reply string, so a caller that wants a reply must pass a preallocated buffer and its
    ''' length. The return value is 0 on success and an MCI error code otherwise.
    ''' </summary>
    <DllImport("winmm.dll", EntryPoint:="mciSendStringA", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Shared Function mciSendString( _
                             <MarshalAs(UnmanagedType.VBByRefStr)> ByRef _
                                  lpstrCommand As String, _
                             <MarshalAs(UnmanagedType.VBByRefStr)> ByRef _
                                  lpstrReturnString As String, _
                             ByVal uReturnLength As Integer, _
                             ByVal hwndCallback As Integer) As Integer
    End Function

#End Region

#Region "変数定義"

    '外部参照変数
    Private WithEvents BGMLoopTimer As New Timer
    Private WithEvents SEPlayCheckTimer As New Timer
    Private WithEvents VoicePlayCheckTimer As New Timer
    ''' <summary>
    ''' Each flag is true while its alias is open. The Stop methods and check timers act only when
    ''' it is set, which keeps close and delete from running twice for one clip.
    ''' </summary>
    Public BGMPlaying As Boolean = False
    Public SEPlaying As Boolean = False
    Public VoicePlaying As Boolean = False
    ' The decrypted copies that are open; each is deleted once its alias is closed.
    Private BGMFile, VoiceFile As String

#End Region

#Region "プロシージャ定義"

    ''' <summary>
    ''' Both check timers start disabled and are switched on by the matching Play call. The voice
    ''' check runs every second; the SE check keeps the Timer's default interval, since none is set
    ''' for it.
    ''' </summary>
    Public Sub New()
        SEPlayCheckTimer.Enabled = False
        VoicePlayCheckTimer.Enabled = False
        BGMLoopTimer.Interval = 1000
        VoicePlayCheckTimer.Interval = 1000
    End Sub

#Region "BGM操作"

    ''' <summary>
    ''' BGMを再生する
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub BGM_Play(ByVal FileName As String, Optional ByVal Looping As Boolean = True)
        Dim wkstr As String
        Dim re As String = ""
        Dim ret As Integer

        ' Stopping first frees the BGM alias, because MCI will not open a second device under an
        ' alias that is in use. It also deletes the previous temporary copy.
        BGM_Stop()
        ' The literal file name "Nothing" means silence: the old music is stopped and nothing new
        ' is opened.
        If FileName <> "Nothing" Then
            'BGMの解凍処理
            Crypto.Decryption(MainForm.DataFolderPath & "\BGM", FileName, MainForm.CryptoKey)
            ' The path is quoted so spaces in it survive MCI's command parsing. The type mpegvideo
            ' selects the MCI device that handles compressed audio such as MP3.
            wkstr = String.Format("open ""{0}"" type mpegvideo alias BGM", MainForm.TempFolderPath & "\" & FileName)
            ret = mciSendString(wkstr, re, 0, 0)
            If ret = 0 Then
                If Looping Then
                    ' With repeat, MCI restarts the clip when it ends, so music loops without any
                    ' polling.
                    wkstr = "play BGM repeat"
                    re = ""
                    mciSendString(wkstr, re, 0, 0)
                Else
                    wkstr = "play BGM"
                    re = ""
                    mciSendString(wkstr, re, 0, 0)
                End If
                BGMPlaying = True
                ' Volume is applied after play because setaudio needs the alias already open.
                BGM_SetVolume()
                'BGMを閉じたら削除する
                BGMFile = MainForm.TempFolderPath & "\" & FileName
            Else
                MessageBox.Show("指定ファイル（" & FileName & "）を再生できません" & ControlChars.CrLf & "ファイルは有効なサウンドファイルではありません", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
    End Sub

    ''' <summary>
    ''' BGMの音量を変える
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub BGM_SetVolume()
        ' With no BGM alias open, MCI returns an error code, which is ignored here.
        Dim wkstr As String = "setaudio BGM volume to " & MainForm.us.BGMVolume
        mciSendString(wkstr, "", 0, 0)
    End Sub

    ''' <summary>
    ''' BGMを停止する
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub BGM_Stop()
        Dim wkstr As String
        If BGMPlaying = True Then
            wkstr = "stop BGM"
            ' Stop comes before close, and close must come before the delete, because the open
            ' device holds the file.
            mciSendString(wkstr, "", 0, 0)
            wkstr = "close BGM"
            mciSendString(wkstr, "", 0, 0)
            My.Computer.FileSystem.DeleteFile(BGMFile)
            BGMPlaying = False
        End If
    End Sub

#End Region

#Region "SE操作"

    ''' <summary>
    ''' SEを再生する
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SE_Play(ByVal FileName As String)
        Dim wkstr As String
        Dim re As String = ""
        Dim ret As Integer

        SE_Stop()
        If FileName <> "Nothing" Then
            ' Effects are played from DataFolderPath\SE as stored, with no decryption step and no
            ' temporary copy to delete.
            wkstr = String.Format("open ""{0}"" type mpegvideo alias SE", MainForm.DataFolderPath & "\SE\" & FileName)
            ret = mciSendString(wkstr, re, 0, 0)
            If ret = 0 Then
                wkstr = "play SE"
                re = ""
                mciSendString(wkstr, re, 0, 0)
                SEPlaying = True
                SE_SetVolume()
                ' The check timer closes the alias once the effect ends, so a finished effect does
                ' not keep SE open.
                SEPlayCheckTimer.Enabled = True
            Else
                MessageBox.Show("指定ファイル（" & FileName & "）を再生できません" & ControlChars.CrLf & "ファイルは有効なサウンドファイルではありません", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
    End Sub

    ''' <summary>
    ''' SEの音量を変える
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SE_SetVolume()
        Dim wkstr As String = "setaudio SE volume to " & MainForm.us.SEVolume
        mciSendString(wkstr, "", 0, 0)
    End Sub

    ''' <summary>
    ''' SEを停止する
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SE_Stop()
        Dim wkstr As String
        If SEPlaying = True Then
            SEPlayCheckTimer.Enabled = False
            wkstr = "stop SE"
            mciSendString(wkstr, "", 0, 0)
            wkstr = "close SE"
            ' Unlike BGM and voice, there is no file to delete here.
            mciSendString(wkstr, "", 0, 0)
            SEPlaying = False
        End If
    End Sub

    ''' <summary>
    ''' SEのプレイチェック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub SEPlayCheckTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SEPlayCheckTimer.Tick
        Dim statusstr As String
        Dim wkstr As String

        ' MCI writes the mode word into this 255-character buffer of nulls. The unused nulls are
        ' then stripped so the text can be compared with "stopped".
        statusstr = New String(ControlChars.NullChar, 255)
        wkstr = "status SE mode"
        mciSendString(wkstr, statusstr, Len(statusstr), 0)
        statusstr = Replace(statusstr, ControlChars.NullChar, "")
        ' Any other mode, such as playing, leaves the timer running so the check repeats on the
        ' next tick.
        If statusstr = "stopped" Then
            SEPlayCheckTimer.Enabled = False
            wkstr = "close SE"
            mciSendString(wkstr, "", 0, 0)
            SEPlaying = False
        End If
    End Sub

#End Region

#Region "ボイス操作"

    ''' <summary>
    ''' ボイスを再生する
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Voice_Play(ByVal FileName As String)
        Dim wkstr As String
        Dim re As String = ""
        Dim ret As Integer

        ' When VoiceFlag is off, the call returns at once without stopping a voice that is already
        ' playing.
        If GameSetting.VoiceFlag Then
            Voice_Stop()
            If FileName <> "Nothing" Then
                'ボイスの解凍処理
                Crypto.Decryption(MainForm.DataFolderPath & "\Voice", FileName, MainForm.CryptoKey)
                wkstr = String.Format("open ""{0}"" type mpegvideo alias Voice", MainForm.TempFolderPath & "\" & FileName)
                ret = mciSendString(wkstr, re, 0, 0)
                If ret = 0 Then
                    wkstr = "play Voice"
                    re = ""
                    mciSendString(wkstr, re, 0, 0)
                    VoicePlaying = True
                    Voice_SetVolume()
                    ' The check timer deletes the temporary copy when the clip ends by itself.
                    ' Voice_Stop deletes it when the clip is cut short.
                    VoicePlayCheckTimer.Enabled = True
                    'Voiceを閉じたら削除する
                    VoiceFile = MainForm.TempFolderPath & "\" & FileName
                Else
                    MessageBox.Show("指定ファイル（" & FileName & "）を再生できません" & ControlChars.CrLf & "ファイルは有効なサウンドファイルではありません", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' ボイスの音量を変える
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Voice_SetVolume()
        Dim wkstr As String = "setaudio Voice volume to " & MainForm.us.VoiceVolume
        mciSendString(wkstr, "", 0, 0)
    End Sub

    ''' <summary>
    ''' ボイスを停止する
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Voice_Stop()
        Dim wkstr As String
        If VoicePlaying = True Then
            VoicePlayCheckTimer.Enabled = False
            wkstr = "stop Voice"
            mciSendString(wkstr, "", 0, 0)
            wkstr = "close Voice"
            mciSendString(wkstr, "", 0, 0)
            ' Delete follows close because the device keeps the temporary file open until the
            ' alias is closed.
            My.Computer.FileSystem.DeleteFile(VoiceFile)
            VoicePlaying = False
        End If
    End Sub

    ''' <summary>
    ''' Voiceのプレイチェック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub VoicePlayCheckTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VoicePlayCheckTimer.Tick
        Dim statusstr As String
        Dim wkstr As String

        statusstr = New String(ControlChars.NullChar, 255)
        wkstr = "status Voice mode"
        mciSendString(wkstr, statusstr, Len(statusstr), 0)
        statusstr = Replace(statusstr, ControlChars.NullChar, "")
        ' After a natural end the flag goes false here, so a later Voice_Stop skips a second close
        ' and delete.
        If statusstr = "stopped" Then
            VoicePlayCheckTimer.Enabled = False
            wkstr = "close Voice"
            mciSendString(wkstr, "", 0, 0)
            My.Computer.FileSystem.DeleteFile(VoiceFile)
            VoicePlaying = False
        End If
    End Sub

#End Region

#End Region

End Class
