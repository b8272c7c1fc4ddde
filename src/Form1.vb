Imports System.Text.RegularExpressions
Imports System.Globalization

Public Class Form1
    Dim ShutdownCommand As String = "shutdown -s -t 00"
    Dim ShutdownFlagsEx As String = ""
    Dim Force As String = ""
    Const ForceFlag As String = " -f"
    Dim cTime As Date
    Dim H, M, S, D As Integer
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Delay_Text As String
        Dim exp As Regex
        Dim FieldCount As Integer
        Dim DefText As String = "Please enter a planned shutdown delay greater than 10 seconds as:" & StrDup(2, vbNewLine) & _
            "(D:H:M:S) or (H:M:S) or (M:S) or (S)" & StrDup(2, vbNewLine) & " OR" & StrDup(2, vbNewLine) & "(#D #H #M #S) E.G. 1d 3s <- Order is not important, multiples of same paramater are not observed."

        Delay_Text = Command()
        ' An empty command line or "00:00:00" goes straight to the prompt instead of the help box.
        If Delay_Text = "00:00:00" Or Delay_Text = "" Then GoTo AskTime
        GoTo CheckTime
GetTime:
        MsgBox(DefText, MsgBoxStyle.Information, "Planned Shutdown Parameters")
AskTime:
        Delay_Text = InputBox(DefText, "Planned Shutdown Parameters", "90")
CheckTime:
        ' An empty answer, which is what Cancel in the InputBox returns, closes the form without
        ' scheduling anything.
        If Delay_Text.Length = 0 Then
            Me.Close()
            Exit Sub
        Else
            If Delay_Text = "00:00:00" Then GoTo GetTime
        End If
        'Clean up the string a bit, remove the spaces and for instance: "3 seconds" becomes 3s (prep the string for day, hour counting.
        Delay_Text = LCase(Delay_Text)
        ' Plural forms are replaced before singular ones, so "seconds" becomes "s" and not "ss".
        ' Spaced forms go first, so "3 seconds" becomes "3s" and not "3 s".
        Delay_Text = Delay_Text.Replace(" seconds", "s")
        Delay_Text = Delay_Text.Replace(" second", "s")
        Delay_Text = Delay_Text.Replace(" minutes", "m")
        Delay_Text = Delay_Text.Replace(" minute", "m")
        Delay_Text = Delay_Text.Replace(" hours", "h")
        Delay_Text = Delay_Text.Replace(" hour", "h")
        Delay_Text = Delay_Text.Replace(" days", "d")
        Delay_Text = Delay_Text.Replace(" day", "d")
        Delay_Text = Delay_Text.Replace("seconds", "s")
        Delay_Text = Delay_Text.Replace("second", "s")
        Delay_Text = Delay_Text.Replace("minutes", "m")
        Delay_Text = Delay_Text.Replace("minute", "m")
        Delay_Text = Delay_Text.Replace("hours", "h")
        Delay_Text = Delay_Text.Replace("hour", "h")
        Delay_Text = Delay_Text.Replace("days", "d")
        Delay_Text = Delay_Text.Replace("day", "d")

        Dim Command_Args_Values() As String = Split(Delay_Text, ":")
        Dim Command_Args_Conv(2) As String
        FieldCount = Command_Args_Values.Length
        ' Any unit letter d, h, m or s anywhere in the text sends parsing to the space-separated
        ' branch, whatever the colon count.
        exp = New Regex("\d*(?i)[d|h|m|s]")
        If exp.Match(Delay_Text).Success Then FieldCount = 0
        ' Days left by an answer that was refused must not carry over to the next one.
        D = 0

        Select Case FieldCount
            Case 0 'Detect hours minutes and seconds with spaces as a delimiter.
                ' Text that has both a unit letter and a colon, or is a single character such as
                ' "s", cannot be split into tokens and is asked for again.
                If Delay_Text.Contains(":") Or Delay_Text.Length = 1 Then
                    GoTo GetTime
                Else
                    Command_Args_Values = Split(Delay_Text, " ")
                    D = GetVarTime("d", Command_Args_Values)
                    Command_Args_Conv(0) = GetVarTime("h", Command_Args_Values)
                    Command_Args_Conv(1) = GetVarTime("m", Command_Args_Values)
                    Command_Args_Conv(2) = GetVarTime("s", Command_Args_Values)
                End If
            Case 1 'Individual seconds:
                Command_Args_Conv(2) = Command_Args_Values(0)
            Case 2 'Minutes and Seconds: MM:SS
                Command_Args_Conv(1) = Command_Args_Values(0)
                Command_Args_Conv(2) = Command_Args_Values(1)
            Case 3 'Hours Minutes Seconds: HH:MM:SS
                Command_Args_Conv = Command_Args_Values
            Case 4
                Try
                    D = Command_Args_Values(0)
                Catch
                    GoTo GetTime
                End Try
                Command_Args_Conv(0) = Command_Args_Values(1)
                Command_Args_Conv(1) = Command_Args_Values(2)
                Command_Args_Conv(2) = Command_Args_Values(3)
            Case Else
                GoTo GetTime
        End Select
        Command_Args_Values = Command_Args_Conv
        'From here to the next end comment is a conversion routine we need to add the extra minutes and hours if any.
        'Pull away the seconds above 59 and add it to the minutes. Same process is used for removing the hours.
        Try
            ' The values are still strings here, so non-numeric input fails at these comparisons and
            ' goes back to the prompt. For example, "90" becomes 1 minute 30 seconds.
            While Command_Args_Values(2) > 59
                Command_Args_Values(1) += 1
                Command_Args_Values(2) -= 60
            End While
            While Command_Args_Values(1) > 59
                Command_Args_Values(0) += 1
                Command_Args_Values(1) -= 60
            End While
            ' Hours past 23 roll into days. For example, "0:30:0:0" ends as 1 day 6 hours.
            While Command_Args_Values(0) > 23
                D += 1
                Command_Args_Values(0) -= 24
            End While
        Catch
            GoTo GetTime
        End Try
        If D > 999 Then Label8.Visible = True
        '-----------END CONVERSION----------
        H = Command_Args_Values(0)
        M = Command_Args_Values(1)
        S = Command_Args_Values(2)
        ' Anything under 10 seconds in total is refused.
        If D = 0 And H = 0 And M = 0 And S < 10 Then GoTo GetTime
        ' The full value is shown first, then S is lowered, so each tick shows the next second. S
        ' = -1 means a borrow from minutes, hours or days is due.
        FOut()
        S -= 1
        ' This start time goes into the shutdown comment when forcing is on.
        cTime = Now
        Timer1.Enabled = True
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        TrackBar1.Visible = CheckBox1.Checked
        UpdateTrack()
        Label10.Visible = CheckBox1.Checked
        Label9.Visible = CheckBox1.Checked
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If S = -1 And M > 0 Then
            M -= 1
            S = 59
        ElseIf S = -1 And M = 0 And H > 0 Then
            S = 59
            M = 59
            H -= 1
        ElseIf S = -1 And M = 0 And H = 0 And D > 0 Then
            S = 59
            M = 59
            H = 23
            D -= 1
        End If
        FOut()
        S -= 1
        ' This runs only after 00:00:00 has been shown for one tick.
        If H = 0 And M = 0 And S = -1 And D = 0 Then
            Timer1.Stop()
            If CheckBox1.Checked = True Then
                Me.Visible = False
                ' The track bar runs from 0 to 19, giving an extra delay of 0 to 190 seconds.
                ShutdownCommand = "shutdown -s -t " & (TrackBar1.Value * 10) & " -f -c " & Chr(34) & "This shutdown was initiated on: " & cTime.ToString("f", New CultureInfo("en-US")) & Chr(34)
            End If
            PerformShutdown()
        End If
    End Sub

    Sub FOut()
        Dim H_Temp As String = ""
        Dim D_Temp As String
        Dim M_Temp As String = ""
        Dim S_Temp As String = ""
        Dim D_SP As String = ""
        D_Temp = ""
        ' Days are padded to three digits, so 7 shows as "007" and 42 as "042".
        If D < 100 Then 'Pad an extra 0 infront of D
            D_SP = "0"
        End If
        If D < 10 Then 'Pad a 2nd 0 behind the 1st 0 infront of it.
            D_SP = "00"
        End If
        ' Above 999 days the display stays at 999 and shows the "+" mark. Double-clicking the days
        ' shows the real count.
        If D > 999 Then
            D_Temp = 999 'Do not generate a truncation error in the interface.
            Label8.Visible = True
        Else
            D_Temp = Convert.ToString(D)
            Label8.Visible = False
        End If
        If H < 10 Then H_Temp = "0"
        If M < 10 Then M_Temp = "0"
        If S < 10 Then S_Temp = "0"
        Label3.Text = D_SP & D_Temp
        Label2.Text = H_Temp & Convert.ToString(H) & ":" & M_Temp & Convert.ToString(M) & ":" & S_Temp & Convert.ToString(S)
    End Sub

    Sub PerformShutdown()
        Shell(ShutdownCommand & Force & ShutdownFlagsEx, AppWinStyle.Hide)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Nothing is sent to the system before the countdown ends, so stopping here cancels
        ' everything.
        Timer1.Stop()
        Application.Exit()
    End Sub

    ''' <summary>
    ''' The first token holding the unit wins, so repeated units are ignored. A missing unit, or a
    ''' unit with no number before it, returns 0.
    ''' </summary>
    Function GetVarTime(ByVal code As String, ByVal VarStr() As String) As Integer
        Dim Find1 As New Regex("(\d*" & LCase(code) & ")")
        Dim token As String
        For Each token In VarStr
            If Find1.Match(LCase(token)).Success Then
                Dim Find1Rslt As Match = Regex.Match(Find1.Match(LCase(token)).Value, "\d*")
                Return Val(Find1Rslt.Value)
            End If
        Next
    End Function

    Private Sub Label3_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label3.DoubleClick
        If D > 999 Then 'If days over 999 then let the user click on it and a pop up will show the days till the countdown is over.
            MsgBox("As of [" & Now.ToString("f", New CultureInfo("en-US")) & "] " & D & " Days are scheduled to pass.", MsgBoxStyle.Information, "Extended Planned Shutdown Information")
        End If
    End Sub

    Private Sub TrackBar1_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll
        UpdateTrack()
    End Sub

    Sub UpdateTrack()
        Label10.Text = (TrackBar1.Value * 10) & " second delay"
    End Sub

End Class
