Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports Velnonor

''' <summary>
''' Runs the player's own MainForm (the default instance that My.Application shows) on a UI thread
''' of the test's own, and works it as a player would: clicks reach the controls' own mouse events.
''' </summary>
Public Module Player
    Public ReadOnly Dir As String = AppDomain.CurrentDomain.BaseDirectory
    Public ReadOnly UserDir As String = Path.Combine(Path.GetTempPath(), "velnonor-tests-user")

    Sub New()
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", UserDir)
    End Sub

    ''' <summary>
    ''' Builds the sample game with the editor stand-in, or removes the game folder. A setting
    ''' (a "key;value" line of GameSetting.txt) may be changed first.
    ''' </summary>
    Public Sub Game(ByVal built As Boolean, Optional ByVal freshUser As Boolean = True, Optional ByVal setting As String = Nothing)
        If Directory.Exists(Path.Combine(Dir, "Data")) Then Directory.Delete(Path.Combine(Dir, "Data"), True)
        If freshUser AndAlso Directory.Exists(UserDir) Then Directory.Delete(UserDir, True)
        If Not built Then Exit Sub
        Dim sample As String = Path.Combine(Dir, "sample")
        If setting IsNot Nothing Then
            Dim copy As String = Path.Combine(Path.GetTempPath(), "velnonor-sample")
            Directory.CreateDirectory(copy)
            File.Copy(Path.Combine(sample, "EventScript.txt"), Path.Combine(copy, "EventScript.txt"), True)
            Dim key As String = setting.Remove(setting.IndexOf(";") + 1)
            File.WriteAllLines(Path.Combine(copy, "GameSetting.txt"),
                               File.ReadAllLines(Path.Combine(sample, "GameSetting.txt")).Select(Function(l) If(l.StartsWith(key), setting, l)))
            sample = copy
        End If
        Editor.Main(New String() {sample, Dir})
    End Sub

    ''' <summary>Runs body on a new UI thread and rethrows what it threw.</summary>
    Public Sub OnUi(ByVal body As Action)
        Dim failure As Exception = Nothing
        Dim t As New Thread(Sub()
                                Try
                                    body()
                                Catch ex As Exception
                                    failure = ex
                                End Try
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        If Not t.Join(TimeSpan.FromMinutes(3)) Then Throw New TimeoutException("UI thread did not finish")
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    Public ReadOnly Property Form As MainForm
        Get
            Return Global.Velnonor.My.MyProject.Forms.MainForm
        End Get
    End Property

    ''' <summary>Shows the form and waits for the title screen.</summary>
    Public Function StartToTitle() As MainForm
        Dim f As MainForm = Form
        f.Show()
        WaitUntil(Function() f.TittlePic.Visible AndAlso f.MeStartingFlag, 20000)
        Return f
    End Function

    Public Sub Pump(ByVal ms As Integer)
        Dim until As DateTime = DateTime.Now.AddMilliseconds(ms)
        Do
            Application.DoEvents()
            Thread.Sleep(10)
        Loop While DateTime.Now < until
    End Sub

    Public Sub WaitUntil(ByVal cond As Func(Of Boolean), Optional ByVal timeout As Integer = 10000)
        Dim until As DateTime = DateTime.Now.AddMilliseconds(timeout)
        Do Until cond()
            If DateTime.Now > until Then Throw New TimeoutException("condition not met")
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>A click as the control's MouseUp sees it, then the events it starts run.</summary>
    Public Sub Click(ByVal c As Control, Optional ByVal button As MouseButtons = MouseButtons.Left, Optional ByVal wait As Integer = 300)
        CallPrivate(c, "OnMouseUp", New MouseEventArgs(button, 1, 0, 0, 0))
        Pump(wait)
    End Sub

    Public Sub Hover(ByVal c As Control)
        CallPrivate(c, "OnMouseHover", EventArgs.Empty)
    End Sub

    ''' <summary>Puts the real cursor on a point of the control, for handlers that read Cursor.Position.</summary>
    Public Sub MoveTo(ByVal c As Control, ByVal x As Integer, ByVal y As Integer)
        Cursor.Position = c.PointToScreen(New Drawing.Point(x, y))
        CallPrivate(c, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, x, y, 0))
    End Sub

    ''' <summary>
    ''' Answers the next modal dialog (a MessageBox or the options form) from inside its own loop:
    ''' act gets the dialog and its message text. Returns the caption and text seen.
    ''' </summary>
    Public Function AnswerDialog(ByVal act As Action(Of Form)) As String()
        Dim seen(1) As String
        Dim owner As Form = Form
        Dim tm As New Windows.Forms.Timer With {.Interval = 200}
        AddHandler tm.Tick, Sub()
                                For Each d As Form In Application.OpenForms
                                    If d IsNot owner AndAlso d.Visible AndAlso d.Modal Then
                                        tm.Stop()
                                        seen(0) = d.Text
                                        Dim text As FieldInfo = d.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                                        If text IsNot Nothing Then seen(1) = CStr(text.GetValue(d))
                                        act(d)
                                        Exit For
                                    End If
                                Next
                            End Sub
        tm.Start()
        Return seen
    End Function

    ''' <summary>Presses the dialog's button with this text (OK, Yes, No).</summary>
    Public Sub Press(ByVal d As Form, ByVal text As String)
        For Each b As Button In AllButtons(d)
            If b.Text = text Then b.PerformClick() : Exit Sub
        Next
        Throw New InvalidOperationException("no button " & text)
    End Sub

    Private Iterator Function AllButtons(ByVal c As Control) As IEnumerable(Of Button)
        For Each child As Control In c.Controls
            If TypeOf child Is Button Then Yield CType(child, Button)
            For Each b As Button In AllButtons(child)
                Yield b
            Next
        Next
    End Function

    Public Function GetField(Of T)(ByVal o As Object, ByVal name As String) As T
        Return CType(o.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(o), T)
    End Function

    Public Sub SetField(ByVal o As Object, ByVal name As String, ByVal value As Object)
        o.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).SetValue(o, value)
    End Sub

    Public Function CallPrivate(ByVal o As Object, ByVal name As String, ParamArray args() As Object) As Object
        Return o.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(o, args)
    End Function

    ''' <summary>Leaves the form without the close dialogs, as the end of a test.</summary>
    Public Sub Quit(ByVal f As MainForm)
        f.ms.BGM_Stop()
        f.Dispose()
    End Sub
End Module

''' <summary>Steps of play on the game screen, each waiting for what it starts.</summary>
Public Module Play
    Public Function Msg(ByVal f As MainForm) As MsgDraw
        Return GetField(Of MsgDraw)(f, "md_MsgWnd")
    End Function

    ''' <summary>A left click on the message window, then waits until its message is drawn.</summary>
    Public Sub Advance(ByVal f As MainForm)
        Click(f.MsgWndPic, MouseButtons.Left, 100)
        WaitUntil(Function() Not Msg(f).MW_Drawing)
    End Sub

    ''' <summary>Start on the title: waits for the game screen.</summary>
    Public Sub StartGame(ByVal f As MainForm)
        Click(f.Ro_StartBtnPic)
        WaitUntil(Function() f.ShownForm = 2 AndAlso Not Msg(f).MW_Drawing)
    End Sub

    ''' <summary>Clicks through the opening, taking choice 0 or 1 at its select, up to the start message.</summary>
    Public Sub PlayOpening(ByVal f As MainForm, ByVal choice As Integer)
        Do Until GetField(Of Boolean)(f, "SelectFlag")
            Advance(f)
        Loop
        MoveTo(f.MsgWndPic, 20, 12 + 20 * choice)
        Click(f.MsgWndPic, MouseButtons.Left, 100)
        WaitUntil(Function() Not GetField(Of Boolean)(f, "SelectFlag"))
        Do While GetField(Of Boolean)(f, "EventShowFlag")
            Advance(f)
        Loop
    End Sub

    ''' <summary>Clicks through the janken start messages until the hands take a pick.</summary>
    Public Sub ToFirstRound(ByVal f As MainForm)
        Do Until GetField(Of Boolean)(f, "GamePlayFlag")
            Advance(f)
        Loop
    End Sub
End Module

''' <summary>Rounds of janken_mode 2, where the computer shows its hand first, so a test can pick the outcome.</summary>
Public Module LaterRounds
    ''' <summary>Waits for the computer's hand and the later window, then picks the hand that wins or loses.</summary>
    Public Sub PlayLaterRound(ByVal f As MainForm, ByVal win As Boolean)
        WaitUntil(Function() f.LaterWndPic.Visible)
        Dim c As Integer = GetField(Of Short)(f, "C_ChoiceValue")
        Dim beat As Integer = If(GetField(Of Short)(f, "LaterValue") <= 1, (c + 2) Mod 3, (c + 1) Mod 3)
        Click(f.ChoicePic(If(win, beat, c)), MouseButtons.Left, 100)
        WaitUntil(Function() Not Msg(f).MW_Drawing)
    End Sub

    ''' <summary>Start, the opening with its choice, and the start messages, in this janken_mode.</summary>
    Public Function ToRound(ByVal mode As Short, Optional ByVal choice As Integer = 0) As MainForm
        Dim f = StartToTitle()
        StartGame(f)
        GameSetting.JankenMode = mode
        PlayOpening(f, choice)
        ToFirstRound(f)
        Return f
    End Function

    ''' <summary>Two won rounds in janken_mode 2 and the messages up to the "more" window.</summary>
    Public Function ToMoreWindow() As MainForm
        Dim f = ToRound(2)
        PlayLaterRound(f, True)
        AdvanceUntil(f, Function() f.LaterWndPic.Visible OrElse f.ComChoiceTimer.Enabled)
        PlayLaterRound(f, True)
        AdvanceUntil(f, Function() f.MoreWndPic.Visible)
        Return f
    End Function

    ''' <summary>Clicks the message window until cond holds.</summary>
    Public Sub AdvanceUntil(ByVal f As MainForm, ByVal cond As Func(Of Boolean))
        For i As Integer = 1 To 20
            If cond() Then Exit Sub
            Advance(f)
        Next
        Throw New TimeoutException("not reached by clicks")
    End Sub
End Module
