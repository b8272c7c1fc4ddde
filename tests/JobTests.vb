Imports System.Diagnostics
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Each job is tried on the built ShutdownPlanner.exe, started as a user starts it, with stubs/ first
' on PATH; its windows are answered with xdotool, and what reached the stand-in shutdown is read
' from the test's own record files.
Public Class JobTests
    Implements IDisposable

    Const MainWindow As String = "^Planned System Shutdown$"
    Const Parameters As String = "^Planned Shutdown Parameters$"
    ' Only the input box holds the prompt in a window of its own; the help box draws its text.
    Const InputPrompt As String = "^Please enter a planned shutdown delay"
    Const DaysBox As String = "^Extended Planned Shutdown Information$"

    ''' <summary>
    ''' Every process started and every log path handed out is kept here so that Dispose can kill
    ''' leftovers and delete the files, even when an assertion fails partway through a test.
    ''' </summary>
    ReadOnly Children As New List(Of Process)
    ReadOnly Logs As New List(Of String)

    ''' <summary>
    ''' Only a fresh unique name is made here; the file appears only if something writes to it,
    ''' which is why Records treats a missing file as no records.
    ''' </summary>
    Function NewLog() As String
        Logs.Add(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".log"))
        Return Logs.Last()
    End Function

    Function Start(delay As String, log As String) As Process
        ' Climbs from the test output directory one parent at a time until it reaches a folder
        ' that holds stubs.
        Dim stubs As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until Directory.Exists(Path.Combine(stubs, "stubs"))
            stubs = Path.GetDirectoryName(stubs.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Dim info As New ProcessStartInfo(GetType(Form1).Assembly.Location, delay) With {.UseShellExecute = False}
        ' With stubs first on PATH, a shutdown command the program runs resolves there first, and
        ' SHUTDOWN_LOG names the file this test reads, so children started together keep separate
        ' records.
        info.EnvironmentVariables("PATH") = Path.Combine(stubs, "stubs") & Path.PathSeparator & Environment.GetEnvironmentVariable("PATH")
        info.EnvironmentVariables("SHUTDOWN_LOG") = log
        Children.Add(Process.Start(info))
        Return Children.Last()
    End Function

    Shared Function Xdo(args As String) As String
        Dim info As New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using run As Process = Process.Start(info)
            ' Output is read asynchronously before waiting so that a full pipe cannot stall
            ' xdotool; after 15 s it is killed, and whatever it printed is still returned.
            Dim output = run.StandardOutput.ReadToEndAsync()
            If Not run.WaitForExit(15000) Then run.Kill()
            Return output.Result.Trim()
        End Using
    End Function

    ' The newest visible window whose title fits, or "" when none is there.
    Shared Function Find(title As String, Optional wait As Boolean = True) As String
        ' With --sync, xdotool blocks until a match appears. Several matches print one id per line
        ' and the last is taken. With wait false and no match, Split yields {""}, so "" is
        ' returned.
        Return Xdo("search " & If(wait, "--sync ", "") & "--onlyvisible --name """ & title & """").Split(ControlChars.Lf).Last()
    End Function

    Shared Sub Press(title As String, keys As String)
        Dim window = Find(title)
        Assert.NotEqual("", window)
        ' The pause lets the window settle before focus moves; --sync waits for the focus change,
        ' and the 300 ms between keys lets the dialog react to each one.
        Thread.Sleep(1000)
        Xdo("windowfocus --sync " & window)
        Xdo("key --delay 300 " & keys)
    End Sub

    Shared Function Records(log As String) As String()
        Return If(File.Exists(log), File.ReadAllLines(log), New String() {})
    End Function

    Shared Function WaitRecord(log As String) As String()
        Dim clock = Stopwatch.StartNew()
        ' Polls every 200 ms for up to about 25 s; on timeout the empty result is returned and the
        ' caller's assertion fails.
        Do Until Records(log).Length > 0 OrElse clock.Elapsed.TotalSeconds > 25
            Thread.Sleep(200)
        Loop
        Return Records(log)
    End Function

    Shared Sub AssertEndsUnplanned(child As Process, log As String)
        ' An unplanned end means the program exits by itself within 10 s with code 0 and nothing
        ' reaches the record file.
        Assert.True(child.WaitForExit(10000))
        Assert.Equal(0, child.ExitCode)
        Assert.Empty(Records(log))
    End Sub

    <Fact>
    Sub Job1_DelayOnTheCommandLineIsCountedDownThenSent()
        Dim colon = NewLog(), words = NewLog(), quoted = NewLog()
        Dim clock = Stopwatch.StartNew()
        Start("0:11", colon)
        Start("11 seconds", words)
        Start("""11 seconds""", quoted)
        WaitRecord(colon)
        WaitRecord(words)
        WaitRecord(quoted)
        ' The three children start together, so the clock measures from the first start; an 11 s
        ' countdown must not send before 10 s have passed.
        Assert.True(clock.Elapsed.TotalSeconds >= 10, "sent after " & clock.Elapsed.TotalSeconds & " s")
        ' The extra 2 s gives a late second line time to appear, so the equality checks below
        ' prove that exactly one record was sent.
        Thread.Sleep(2000)
        Assert.Equal({"-s -t 00"}, Records(colon))
        Assert.Equal({"-s -t 00"}, Records(words))
        Assert.Equal({"-s -t 00"}, Records(quoted))
    End Sub

    <Fact>
    Sub Job2_NoDelayAsksForOne_CancelPlansNothing()
        Dim answered = NewLog()
        Start("", answered)
        Find(InputPrompt)
        ' The keys type 11 into the prompt, an 11-second delay that ends in the same record as
        ' Job1.
        Press(Parameters, "1 1 Return")
        Assert.Equal({"-s -t 00"}, WaitRecord(answered))

        Dim cancelled = NewLog()
        ' A zero delay brings the input prompt just as no delay does, and Escape there exits
        ' without sending.
        Dim child = Start("00:00:00", cancelled)
        Find(InputPrompt)
        Press(Parameters, "Escape")
        AssertEndsUnplanned(child, cancelled)
    End Sub

    <Fact>
    Sub Job3_BadDelayShowsTheHelpThenAsksAgain()
        Dim log = NewLog()
        Dim child = Start("5", log)
        Find(Parameters)
        ' A bare 5 brings the help box, titled like the parameters window, while no input prompt
        ' is open yet.
        Assert.Equal("", Find(InputPrompt, wait:=False))
        Press(Parameters, "Return")
        Assert.NotEqual("", Find(InputPrompt))
        Press(Parameters, "Escape")
        AssertEndsUnplanned(child, log)

        ' A non-number in any field, or a unit with no number, brings the help box as well, and
        ' the days of a refused answer are not kept for the next one.
        For Each bad In {"90 s", "1:a:5", "a:1:2:3"}
            Dim refused = Start(bad, log)
            Assert.NotEqual("", Find(Parameters))
            ' Only the help box's appearance is checked, so each refused start is killed at once.
            refused.Kill()
            refused.WaitForExit()
        Next
        Dim answered = NewLog()
        ' Had the leading 1 of this refused answer been carried over, answering 11 would not give
        ' -s -t 00.
        Start("1:0:0:x", answered)
        Press(Parameters, "Return")
        Find(InputPrompt)
        Press(Parameters, "1 1 Return")
        Assert.Equal({"-s -t 00"}, WaitRecord(answered))
    End Sub

    <Fact>
    Sub Job5_ForcedShutdownTakesTheSliderDelayAndTheStartTime()
        Dim log = NewLog()
        Start("12", log)
        ' Keys move by tab order: space ticks the first control, and two Right presses on the next
        ' one lead to the 20 s forced record asserted below.
        Press(MainWindow, "Tab space Tab Right Right")
        Dim record = WaitRecord(log).Single()
        Assert.StartsWith("-s -t 20 -f -c ""This shutdown was initiated on: ", record)
        Assert.EndsWith("""", record)
        Assert.Equal("", Find(MainWindow, wait:=False))
    End Sub

    <Fact>
    Sub Job6_EscapeCancelsTheCountdown()
        Dim log = NewLog()
        Dim child = Start("11", log)
        Press(MainWindow, "Escape")
        AssertEndsUnplanned(child, log)
    End Sub

    <Fact>
    Sub Job7_DoubleClickOnTheDaysShowsTheRealCountAbove999Only()
        For Each days In {1000, 999}
            Dim child = Start(days & "d 11s", NewLog())
            Dim window = Find(MainWindow)
            Thread.Sleep(1000)
            ' 70,115 is relative to the main window; two clicks 100 ms apart make the
            ' double-click.
            Xdo("mousemove --window " & window & " 70 115 click --repeat 2 --delay 100 1")
            Thread.Sleep(1500)
            Assert.Equal(days > 999, Find(DaysBox, wait:=False) <> "")
            child.Kill()
            child.WaitForExit()
        Next
    End Sub

    <Fact>
    Sub GetVarTime_FirstTokenWithTheUnitWins_MissingUnitIsZero_AnyCase()
        Dim form As New Form1()
        Dim tokens = {"2h", "3S", "7s"}
        ' 3S and 7s both carry the unit, and the first one wins regardless of case; d appears in
        ' no token, so it gives 0.
        Assert.Equal(3, form.GetVarTime("s", tokens))
        Assert.Equal(2, form.GetVarTime("H", tokens))
        Assert.Equal(0, form.GetVarTime("d", tokens))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each child In Children
            ' Children are stopped before their logs are deleted; File.Delete does nothing for a
            ' log that was never created.
            If Not child.HasExited Then child.Kill()
            child.WaitForExit()
        Next
        For Each log In Logs
            File.Delete(log)
        Next
    End Sub
End Class
