Imports System.IO
Imports System.Windows.Forms
Imports Velnonor
Imports Xunit

''' <summary>
''' Checks how seen labels and clear flags carry between runs. A played opening is written on exit
''' and read back on the next start, and saves are matched to the game title. Saved events and
''' labels are merged by name with the current script, and an old user setting is converted only
''' once. Runs that read an earlier run's save rebuild the game with freshUser False so the user
''' folder is kept. WriteSaveData, SetEventAdminInfo and UserSettingConversion are called by
''' reflection on the live form.
''' </summary>
<Collection("Player")>
Public Class SaveTests
    ''' <summary>
    ''' Finds the event by name, then the label by name in that event's list, and returns its flag;
    ''' both names must exist, since an IndexOf of -1 makes the array access throw.
    ''' </summary>
    Private Shared Function SavedFlag(ByVal sd As SaveData, ByVal eventName As String, ByVal label As String) As Boolean
        Dim i As Integer = Array.IndexOf(sd.SaveEventName, eventName)
        Return sd.SaveLabelFlag(i)(Array.IndexOf(sd.SaveLabelName(i), label))
    End Function

    ''' <summary>
    ''' Plays the opening with choice 0 under the given save title, then leaves the game so the next
    ''' run can read what this exit wrote.
    ''' </summary>
    Private Shared Sub PlayOpeningAndExit(ByVal tittle As String)
        OnUi(Sub()
                 Dim f = StartToTitle()
                 StartGame(f)
                 PlayOpening(f, 0)
                 ' This title is stored in the save, and the next start compares it with its own.
                 f.sd.GameTittle = tittle
                 ' Yes is armed for the dialog that Close raises; the exit button click and the
                 ' wait for disposal then finish the run.
                 AnswerDialog(Sub(d) Press(d, "Yes"))
                 f.Close()
                 Click(f.Ro_ExitBtnPic, MouseButtons.Left, 0)
                 WaitUntil(Function() f.IsDisposed)
             End Sub)
    End Sub

    <Fact>
    Public Sub NextStartReadsSeenLabelsBack()
        Game(True)
        PlayOpeningAndExit("Sample Janken")
        ' freshUser False keeps the user folder, so the new start reads the save written above.
        Game(True, freshUser:=False)
        OnUi(Sub()
                 Dim f = StartToTitle()
                 ' Choice 0 marks the opening's yes label, while its no label and a label of a
                 ' later event stay unset.
                 Assert.True(SavedFlag(f.sd, "#e_opening", "yes"))
                 Assert.False(SavedFlag(f.sd, "#e_opening", "no"))
                 Assert.False(SavedFlag(f.sd, "#e_event6", "eager"))
                 Quit(f)
             End Sub)
    End Sub

    <Fact>
    Public Sub SaveOfAnotherTitleStartsFresh()
        Game(True)
        PlayOpeningAndExit("Another Game")
        Game(True, freshUser:=False)
        OnUi(Sub()
                 Dim f = StartToTitle()
                 ' A save under another title is not used: the title is the script's own and the
                 ' opening flag is unset.
                 Assert.Equal("Sample Janken", f.sd.GameTittle)
                 Assert.False(SavedFlag(f.sd, "#e_opening", "yes"))
                 Quit(f)
             End Sub)
    End Sub

    <Fact>
    Public Sub SaveMergesWithTheScriptsEventsAndLabelsByName()
        Game(True)
        OnUi(Sub()
                 Dim f = StartToTitle()
                 ' The save carries the form's own title; event Gone and label l2 exist only in
                 ' the save.
                 Dim sd As New SaveData With {.GameTittle = f.Text,
                     .SaveEventName = {"A", "Gone"},
                     .SaveLabelName = {New String() {"l1", "l2"}, New String() {"x"}},
                     .SaveLabelFlag = {New Boolean() {True, True}, New Boolean() {True}}}
                 sd.GameClearFlag = {True, True, True}
                 f.sd = sd
                 ' WriteSaveData stores this made-up save before the script is replaced below.
                 CallPrivate(f, "WriteSaveData")
                 f.EventScript.Items.Clear()
                 f.EventScript.Items.AddRange(New Object() {"<event B>", "<label l4>", "</event B>", "exit;",
                                                           "<event A>", "<label l3>", "<label l1>", "</event A>"})
                 ' The merge keeps script order, B then A, drops names found only in the save,
                 ' starts new labels at False and keeps l1's saved True.
                 CallPrivate(f, "SetEventAdminInfo")
                 Assert.Equal({"B", "A"}, f.sd.SaveEventName)
                 Assert.Equal({"l4"}, f.sd.SaveLabelName(0))
                 Assert.Equal({False}, f.sd.SaveLabelFlag(0))
                 Assert.Equal({"l3", "l1"}, f.sd.SaveLabelName(1))
                 Assert.Equal({False, True}, f.sd.SaveLabelFlag(1))
                 ' Of the clear flags, only the first keeps its saved True after the merge.
                 Assert.Equal({True, False, False}, f.sd.GameClearFlag)
                 Quit(f)
             End Sub)
    End Sub

    <Fact>
    Public Sub DamagedSettingsOrSaveFileIsClosedForTheNextWrite()
        Dim damaged As String = Path.Combine(Path.GetTempPath(), "velnonor-damaged.dat")
        Dim us As New UserSetting, sd As New SaveData
        File.WriteAllText(damaged, "<UserSetting")
        ' XmlSerializer reports the truncated document as an InvalidOperationException.
        Assert.ThrowsAny(Of InvalidOperationException)(Sub() XmlSerialize.U_DeSerialize(damaged, us))
        ' Writing the same path right after the failed read must succeed, so the read must not
        ' leave the file open.
        XmlSerialize.U_Serialize(damaged, us)
        File.WriteAllText(damaged, "<SaveData")
        Assert.ThrowsAny(Of InvalidOperationException)(Sub() XmlSerialize.S_DeSerialize(damaged, sd))
        XmlSerialize.S_Serialize(damaged, sd)
    End Sub

    <Fact>
    Public Sub Version100UserSettingMovesTrueEndFlagsOnce()
        Game(True)
        OnUi(Sub()
                 Dim f = StartToTitle()
                 ' With VersionInfo 100 and a title that matches the save, TrueEndFlag moves into
                 ' GameClearFlag.
                 f.us.VersionInfo = 100
                 f.us.GameTittle = f.sd.GameTittle
                 f.us.TrueEndFlag = {True, False, True}
                 CallPrivate(f, "UserSettingConversion")
                 Assert.Equal({True, False, True}, f.sd.GameClearFlag)
                 ' The conversion marks the setting as 111 and clears the old flags.
                 Assert.Equal(111, f.us.VersionInfo)
                 Assert.Equal({False, False, False}, f.us.TrueEndFlag)
                 f.sd.GameClearFlag = {False, False, False}
                 ' A second call at 111 changes nothing, so the cleared flags stay cleared.
                 CallPrivate(f, "UserSettingConversion")
                 Assert.Equal({False, False, False}, f.sd.GameClearFlag)

                 ' With a title that differs from the save's, version 100 flags are not moved.
                 f.us.VersionInfo = 100
                 f.us.GameTittle = "Another Game"
                 f.us.TrueEndFlag = {True, True, True}
                 CallPrivate(f, "UserSettingConversion")
                 Assert.Equal({False, False, False}, f.sd.GameClearFlag)
                 Quit(f)
             End Sub)
    End Sub
End Class
