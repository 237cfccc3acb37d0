Imports System.IO

''' <summary>
''' Starts the program as the README's start command does, as a process of its own, and works it
''' through the X server with xdotool.
''' </summary>
Public Class ProcessTests
    ''' <summary>
    ''' Each call starts a separate process: the executable named App in the program folder, with
    ''' App.exe as its one argument, run from that folder without the shell.
    ''' </summary>
    Private Function Launch() As Process
        Return Process.Start(New ProcessStartInfo(Path.Combine(Folder, "App"), "App.exe") With {.WorkingDirectory = Folder, .UseShellExecute = False})
    End Function

    Private Function Xdotool(ByVal args As String) As String
        ' timeout 30 caps each xdotool run, so a --sync search that never finds its window cannot
        ' hang the test; the output is read to the end before waiting, so a full pipe cannot stall
        ' the tool.
        Dim tool As Process = Process.Start(New ProcessStartInfo("timeout", "30 xdotool " & args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim output As String = tool.StandardOutput.ReadToEnd()
        tool.WaitForExit()
        Return output.Trim()
    End Function

    ''' <summary>
    ''' The first visible window whose name matches, once there is one.
    ''' </summary>
    Private Function WindowNamed(ByVal pattern As String) As String
        ' With --sync the search waits until a match exists; it prints one window id per line and
        ' only the first is kept.
        Return Xdotool("search --sync --onlyvisible --name '" & pattern & "'").Split(CChar(vbLf))(0)
    End Function

    <Fact>
    Public Sub J1_J10_ASecondStartIsRefusedAndEndOrEscEndsTheCalibratedProgram()
        Dim first As Process = Launch()
        Dim second As Process = Nothing
        Try
            Dim ruler As String = WindowNamed("^PCS")
            second = Launch()
            ' While the first ruler runs, a second start is expected to show a window named
            ' exactly App, to keep its process alive and to add no second ruler window; Return
            ' then dismisses that window and its process must end.
            Dim message As String = WindowNamed("^App$")
            Assert.False(second.HasExited)
            Assert.Single(Xdotool("search --onlyvisible --name '^PCS'").Split(CChar(vbLf)))
            Xdotool("key --window " & message & " Return")
            Assert.True(second.WaitForExit(30000))

            Assert.False(first.HasExited)
            ' A click at 80,12 in the uncalibrated ruler is expected to end the first process.
            Xdotool("mousemove --window " & ruler & " 80 12 click 1")
            Assert.True(first.WaitForExit(30000))

            first = Launch()
            ruler = WindowNamed("^PCS")
            ' After clicking at 70,263 the values 100 and 4000 are typed, each confirmed with
            ' Return; the click at 20,450 is then expected to calibrate, and Escape to end the
            ' calibrated program.
            Xdotool("mousemove --window " & ruler & " 70 263 click 1 sleep 0.5 type 100")
            Xdotool("key Return sleep 0.5 type 4000")
            Xdotool("key Return sleep 0.5 mousemove --window " & ruler & " 20 450 click 1 sleep 2 key Escape")
            Assert.True(first.WaitForExit(30000))
        Finally
            ' An assertion that fails early can leave either process running; killing it stops it
            ' from keeping the window open or refusing the starts of later tests.
            For Each started As Process In {first, second}
                If started IsNot Nothing AndAlso Not started.HasExited Then started.Kill()
            Next
        End Try
    End Sub
End Class
