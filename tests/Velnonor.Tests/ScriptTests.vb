Imports Velnonor
Imports Xunit

''' <summary>
''' Checks how the loaded script is rewritten into the form's list of lines, and how route text and
''' route conditions are handled. The sample's plain script is wrapped into event blocks with a メイン
''' label. SelectScriptConv, RouteSettingConv and RouteJudgment are run by reflection on set inputs,
''' and their results are compared line by line.
''' </summary>
<Collection("Player")>
Public Class ScriptTests
    ''' <summary>
    ''' After loading, the EventScript list box holds the script one line per item.
    ''' </summary>
    Private Shared Function Lines(ByVal f As MainForm) As String()
        Return f.EventScript.Items.Cast(Of String)().ToArray()
    End Function

    <Fact>
    Public Sub PlainScriptIsWrappedIntoEventsWithAGameOverAfterTheEnding()
        Game(True)
        OnUi(Sub()
                 Dim f = StartToTitle()
                 Dim s = Lines(f)
                 ' Each event block opens with its event line and a メイン label line before its
                 ' first command.
                 Assert.Equal({"<event #e_opening>", "<label メイン>", "play_bgm;opening_bgm.wav"}, s.Take(3))
                 Dim n As Integer = Array.IndexOf(s, "<event #e_event1>")
                 ' Each block ends with exit; followed by the label and event close lines, right
                 ' before the next event opens.
                 Assert.Equal({"exit;", "</label メイン>", "</event #e_opening>"}, s.Skip(n - 3).Take(3))
                 Assert.Equal("<label メイン>", s(n + 1))
                 n = Array.IndexOf(s, "</event #e_ending>")
                 ' A gameover event holding only exit; is placed right after the ending event and
                 ' before the subending event, which closes the script.
                 Assert.Equal({"<event #e_gameover>", "<label メイン>", "exit;", "</label メイン>", "</event #e_gameover>", "<event #e_subending>"}, s.Skip(n + 1).Take(6))
                 Assert.Equal("</event #e_subending>", s.Last())
                 Quit(f)
             End Sub)
    End Sub

    <Fact>
    Public Sub SelectLinesKeepAllButTheLastOfThreeOrMoreChoices()
        Game(True)
        OnUi(Sub()
                 Dim f = StartToTitle()
                 f.EventScript.Items.Clear()
                 ' The three inputs are a three-choice select, a two-choice select, and a line
                 ' where select; follows another command.
                 f.EventScript.Items.AddRange(New Object() {"select;<""A"":a>,<""B"":b>,<""C"":c>", "select;<""A"":a>,<""B"":b>", "set_txt;select;"})
                 CallPrivate(f, "SelectScriptConv")
                 ' Only the three-choice select loses its last choice; the other two lines stay
                 ' unchanged.
                 Assert.Equal({"select;<""A"":a>,<""B"":b>", "select;<""A"":a>,<""B"":b>", "set_txt;select;"}, Lines(f))
                 Quit(f)
             End Sub)
    End Sub

    <Fact>
    Public Sub RouteSettingKeepsFiveChoicesAndEndsEachRouteWithMain()
        Game(True)
        OnUi(Sub()
                 Dim f = StartToTitle()
                 Dim conv = Function(s As String) CStr(CallPrivate(f, "RouteSettingConv", s))
                 ' A route's last entry becomes the choice leading to メイン; route b already ends
                 ' with that choice and is left as it is.
                 Assert.Equal("a//<e\1 :x>,<e\2 :y>,< :メイン>$$b//< :メイン>$$", conv("a//<e\1 :x>,<e\2 :y>,<z>$$b//< :メイン>$$"))
                 ' Seven choices are cut to the first five, and the メイン choice is added, six in
                 ' all.
                 Assert.Equal("a//<1>,<2>,<3>,<4>,<5>,< :メイン>$$", conv("a//<1>,<2>,<3>,<4>,<5>,<6>,<7>$$"))
                 ' A route with a single entry yields an empty string.
                 Assert.Equal("", conv("a//<1>"))
                 Quit(f)
             End Sub)
    End Sub

    <Fact>
    Public Sub RouteConditionsCombineLabelFlagsWithAndOr()
        Game(True)
        OnUi(Sub()
                 Dim f = StartToTitle()
                 ' GetField returns the form's own inner array, so setting an element of flags
                 ' changes what RouteJudgment reads.
                 Dim names = GetField(Of String()())(f, "AdminLabelName")(Array.IndexOf(GetField(Of String())(f, "AdminEventName"), "#e_opening"))
                 Dim flags = GetField(Of Boolean()())(f, "AdminLabelFlag")(Array.IndexOf(GetField(Of String())(f, "AdminEventName"), "#e_opening"))
                 flags(Array.IndexOf(names, "yes")) = True
                 ' The #e_ prefix joins each event part, so opening\yes names label yes of
                 ' #e_opening; op is the joining text as it appears in req.
                 Dim judge = Function(req As String, op As String) CBool(CallPrivate(f, "RouteJudgment", "#e_", req, op))
                 ' With only yes set, And is false whenever one side is unset or names an unknown
                 ' label, in either order.
                 Assert.False(judge("opening\yes And opening\no", " And "))
                 Assert.False(judge("opening\yes And opening\nothing", " And "))
                 Assert.False(judge("opening\no And opening\yes", " And "))
                 Assert.True(judge("opening\no Or opening\yes", " Or "))
                 Assert.True(judge("opening\yes Or opening\no", " Or "))
                 ' An Or of an unset label and a label of an unknown event is false.
                 Assert.False(judge("opening\no Or nothing\yes", " Or "))
                 flags(Array.IndexOf(names, "no")) = True
                 ' Once no is set too, the same And holds.
                 Assert.True(judge("opening\yes And opening\no", " And "))
                 Quit(f)
             End Sub)
    End Sub
End Class
