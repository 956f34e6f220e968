Imports System.Runtime.InteropServices

' J14 about and J15 exit.
Public Class AppTests

    ''' <summary>
    ''' These libc calls work on raw file descriptors, so the test can point the process's own
    ''' descriptor 1 at a file; a child process started afterwards inherits that file as its
    ''' standard output, which Console.SetOut would not give it.
    ''' </summary>
    <DllImport("libc")> Private Shared Function dup(ByVal fd As Integer) As Integer
    End Function
    <DllImport("libc")> Private Shared Function dup2(ByVal fd As Integer, ByVal target As Integer) As Integer
    End Function
    <DllImport("libc")> Private Shared Function open(ByVal path As String, ByVal flags As Integer, ByVal mode As Integer) As Integer
    End Function
    <DllImport("libc")> Private Shared Function close(ByVal fd As Integer) As Integer
    End Function

    <Fact>
    Public Sub AboutShowsTheVersionAndItsLinkStartsTheBrowser()
        ' Start resets the shared state and shows the main form, which the About menu item needs.
        Start(Cfg)
        Main.MenuItem3.PerformClick()
        Dim about As About = Application.OpenForms.OfType(Of About).Last()
        Assert.Equal("Version 1.2 02 Feb 2005", about.RevisionLabel.Text)

        ' The browser stand-in prints to the standard output it inherits, here a file.
        Environment.SetEnvironmentVariable("PATH", IO.Path.Combine(Root, "stubs") & ":" & Environment.GetEnvironmentVariable("PATH"))
        Dim sOut As String = IO.Path.Combine(NewFolder(), "out.txt")
        ' The flags and mode are passed to open as given; the descriptor it returns is used only
        ' for the dup2 below.
        Dim fd As Integer = open(sOut, &H241, &O644)
        ' dup keeps a second descriptor for the real standard output so the Finally block can put
        ' it back; once dup2 has copied fd onto 1, fd itself is closed.
        Dim saved As Integer = dup(1)
        dup2(fd, 1)
        close(fd)
        Try
            ' OnLinkClicked is not public, so reflection calls it with the first link, raising the
            ' same event as a user's click without any mouse input.
            GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
                .Invoke(about.LinkLabel1, {New LinkLabelLinkClickedEventArgs(about.LinkLabel1.Links(0))})
            ' The child writes after its own start-up, so the file is polled every 100 ms until it
            ' has text or 10 seconds pass.
            Dim waited As Stopwatch = Stopwatch.StartNew()
            Do While New IO.FileInfo(sOut).Length = 0 And waited.ElapsedMilliseconds < 10000
                Threading.Thread.Sleep(100)
            Loop
        Finally
            ' Standard output is restored before any assertion, even when the click throws, so
            ' later output reaches the console again.
            dup2(saved, 1)
            close(saved)
        End Try
        Assert.Equal("IExplore.exe opened www.mapsite.example", IO.File.ReadAllText(sOut).Trim())
        about.AboutFormOkButton.PerformClick()
        Assert.False(about.Visible)
    End Sub

    ''' <summary>
    ''' Runs xdotool with the given arguments, kills it if it has not ended within 30 seconds, and
    ''' returns its trimmed standard output.
    ''' </summary>
    Private Shared Function Xdotool(ByVal args As String) As String
        Dim p As Process = Process.Start(New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        If Not p.WaitForExit(30000) Then p.Kill()
        Return p.StandardOutput.ReadToEnd().Trim()
    End Function

    <Fact>
    Public Sub ExitEndsTheProgramStartedAsAUserStartsIt()
        Dim sFolder As String = IO.Path.Combine(Root, "src", "bin", "Debug", "net48")
        ' The program runs under mono from its build folder as its working folder; MONO_IOMAP is
        ' set so that Windows-style paths resolve there.
        Dim info As New ProcessStartInfo("mono", "MAPFool.exe") With {.UseShellExecute = False, .WorkingDirectory = sFolder}
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        Dim program As Process = Process.Start(info)
        Try
            ' With --sync xdotool waits until a visible window of this process titled exactly
            ' MAPFool exists; the first line of its output is that window's id.
            Dim window As String = Xdotool("search --sync --onlyvisible --pid " & program.Id & " --name ^MAPFool$").Split({vbLf}, StringSplitOptions.None)(0)
            Assert.NotEqual("", window)
            Threading.Thread.Sleep(1000)
            Assert.False(program.HasExited)
            ' Alt+F, then X after a pause for the menu to open, is expected to end the program
            ' with exit code 0 within 15 seconds.
            Xdotool("key --window " & window & " alt+f")
            Threading.Thread.Sleep(500)
            Xdotool("key --window " & window & " x")
            Assert.True(program.WaitForExit(15000))
            Assert.Equal(0, program.ExitCode)
        Finally
            ' A program still running after a failure is killed so it does not outlive the test.
            If Not program.HasExited Then program.Kill()
        End Try
    End Sub

End Class
