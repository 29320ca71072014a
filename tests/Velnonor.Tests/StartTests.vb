Imports System.IO
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Covers the form's start and end. A missing game folder gives a warning and closes the form, and
''' a built game shows a splash, then the title with its buttons and music. Exit writes the settings
''' and save files, and a second launch is checked. The first two classes drive the default MainForm
''' on a UI thread. SecondLaunchTests instead starts the program as separate mono processes and
''' counts windows by name with xdotool.
''' </summary>
<Collection("Player")>
Public Class StartTests
    <Fact>
    Public Sub WithoutGameFolderWarnsAndCloses()
        Game(False)
        OnUi(Sub()
                 ' Game(False) removed the Data folder, so Load, run by Show, finds no game to
                 ' load.
                 Dim f = Form
                 ' Armed before Show, because the warning appears modally during Show and can only
                 ' be answered from inside its loop.
                 Dim seen = AnswerDialog(Sub(d) Press(d, "OK"))
                 ' Under Mono, Shown still runs after Load has closed the form, and may throw there.
                 Try
                     f.Show()
                 Catch ex As ArgumentNullException
                 End Try
                 Pump(500)
                 ' The caption comes from the dialog's Text; seen(1) is read from a msgbox_text
                 ' field and stays unset for a dialog type without one.
                 Assert.Equal("警告", seen(0))
                 Assert.Contains("設定ファイルが必要です", seen(1))
                 ' Either result counts as closed, since the form may be disposed or only hidden
                 ' after the warning.
                 Assert.True(f.IsDisposed Or Not f.Visible)
             End Sub)
    End Sub
End Class

<Collection("Player")>
Public Class TitleTests
    <Fact>
    Public Sub StartShowsSplashThenTitleWithButtonsLinkAndBgm()
        Game(True)
        OnUi(Sub()
                 Dim f = Form
                 f.Show()
                 Assert.Equal("Sample Janken", f.Text)
                 ' Right after Show the splash is up, and the script's events are already listed
                 ' before the title appears.
                 Assert.True(f.PRPic.Visible)
                 Assert.Contains("#e_opening", GetField(Of String())(f, "AdminEventName"))
                 WaitUntil(Function() f.TittlePic.Visible AndAlso f.MeStartingFlag, 20000)
                 ' The splash is gone once the title is up.
                 Assert.False(f.PRPic.Visible)
                 Assert.True(f.StartBtnPic.Visible And f.ExitBtnPic.Visible And f.FreeLicenseLinkLabel.Visible)
                 Assert.True(f.ms.BGMPlaying)
                 ' Hovering the start button swaps in its rollover picture, which StartGame later
                 ' clicks.
                 Hover(f.StartBtnPic)
                 Assert.True(f.Ro_StartBtnPic.Visible)
                 Assert.False(f.StartBtnPic.Visible)
                 Quit(f)
             End Sub)
    End Sub

    <Fact>
    Public Sub ExitPlaysSeThenWritesEncryptedSettingsAndSave()
        Game(True)
        OnUi(Sub()
                 Dim f = StartToTitle()
                 ' The paths are read while the form is alive, because it is disposed before they
                 ' are checked.
                 Dim userFolder As String = f.LocalAppFolderPath, temp As String = f.TempFolderPath
                 ' With no pump after the click, the sound effect is checked while the exit is
                 ' still under way.
                 Click(f.Ro_ExitBtnPic, MouseButtons.Left, 0)
                 Assert.True(f.ms.SEPlaying)
                 WaitUntil(Function() f.IsDisposed)
                 ' Neither file contains an XML declaration when read as UTF-8, so neither is
                 ' written as plain XML.
                 For Each name As String In {"UserSetting.dat", "Save.dat"}
                     Dim data As Byte() = File.ReadAllBytes(Path.Combine(userFolder, name))
                     Assert.DoesNotContain("<?xml", Text.Encoding.UTF8.GetString(data))
                 Next
                 ' The temporary folder is removed on exit.
                 Assert.False(Directory.Exists(temp))
             End Sub)
    End Sub
End Class

<Collection("Player")>
Public Class SecondLaunchTests
    ''' <summary>
    ''' Lists every window name through xdotool and counts the lines that equal name exactly.
    ''' </summary>
    Private Shared Function Windows(ByVal name As String) As Integer
        Dim p = Process.Start(New ProcessStartInfo("xdotool", "search --name . getwindowname %@") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim found As String = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return found.Split(New Char() {ControlChars.Lf}).Count(Function(line) line = name)
    End Function

    <Fact>
    Public Sub SecondLaunchMakesTheRunningCopySayItIsRunning()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "velnonor-second-launch")
        Directory.CreateDirectory(folder)
        ' The executable is copied alone into its own folder, so it runs with no game folder
        ' beside it.
        File.Copy(Path.Combine(Dir, "Velnonor.exe"), Path.Combine(folder, "Velnonor.exe"), True)
        Dim launch = Function() Process.Start(New ProcessStartInfo("mono", Path.Combine(folder, "Velnonor.exe")) With {.UseShellExecute = False})
        Dim first = launch()
        Try
            ' The first copy is counted by its single window with the warning caption.
            WaitUntil(Function() Windows("警告") = 1, 20000)
            Dim second = launch()
            ' The second copy must exit on its own within 20 seconds.
            Assert.True(second.WaitForExit(20000))
            ' A second window with that caption must then appear while the first copy keeps
            ' running.
            WaitUntil(Function() Windows("警告") = 2, 10000)
            Assert.False(first.HasExited)
        Finally
            ' The first copy is killed whatever the outcome, since it is still running at its
            ' window.
            first.Kill()
        End Try
    End Sub
End Class
