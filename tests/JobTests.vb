Imports System.Diagnostics
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Each job is tried on the built ShutdownPlanner.exe, started as a user starts it, with stubs/ first
' on PATH; its windows are answered with xdotool, and what reached the stand-in shutdown is read
' from the test's own record files.
Public Class JobTests
    Implements IDisposable

    ReadOnly Children As New List(Of Process)
    ReadOnly Logs As New List(Of String)

    Function NewLog() As String
        Logs.Add(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".log"))
        Return Logs.Last()
    End Function

    Function Start(delay As String, log As String) As Process
        Dim stubs As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until Directory.Exists(Path.Combine(stubs, "stubs"))
            stubs = Path.GetDirectoryName(stubs.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Dim info As New ProcessStartInfo(GetType(Form1).Assembly.Location, delay) With {.UseShellExecute = False}
        info.EnvironmentVariables("PATH") = Path.Combine(stubs, "stubs") & Path.PathSeparator & Environment.GetEnvironmentVariable("PATH")
        info.EnvironmentVariables("SHUTDOWN_LOG") = log
        Children.Add(Process.Start(info))
        Return Children.Last()
    End Function

    Shared Function Records(log As String) As String()
        Return If(File.Exists(log), File.ReadAllLines(log), New String() {})
    End Function

    Shared Function WaitRecord(log As String) As String()
        Dim clock = Stopwatch.StartNew()
        Do Until Records(log).Length > 0 OrElse clock.Elapsed.TotalSeconds > 25
            Thread.Sleep(200)
        Loop
        Return Records(log)
    End Function

    <Fact>
    Sub Job1_DelayOnTheCommandLineIsCountedDownThenSent()
        Dim colon = NewLog(), words = NewLog()
        Dim clock = Stopwatch.StartNew()
        Start("0:11", colon)
        Start("11 seconds", words)
        WaitRecord(colon)
        WaitRecord(words)
        Assert.True(clock.Elapsed.TotalSeconds >= 10, "sent after " & clock.Elapsed.TotalSeconds & " s")
        Thread.Sleep(2000)
        Assert.Equal({"-s -t 00"}, Records(colon))
        Assert.Equal({"-s -t 00"}, Records(words))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each child In Children
            If Not child.HasExited Then child.Kill()
            child.WaitForExit()
        Next
        For Each log In Logs
            File.Delete(log)
        Next
    End Sub
End Class
