Imports System.Reflection

''' <summary>The tray program, run in a folder that holds the real builds.</summary>
Public Class TrayTests

    ''' <summary>The processes whose command line names the program given, as Mono names them all after itself.</summary>
    Private Function Started(ByVal Program As String) As List(Of Process)
        ' Reads each process's /proc/<id>/cmdline and keeps those containing Program as a
        ' substring, so a match on any argument counts, and processes with no cmdline file are
        ' skipped.
        Return Process.GetProcesses().Where(Function(p) File.Exists("/proc/" & p.Id & "/cmdline") AndAlso
                                                File.ReadAllText("/proc/" & p.Id & "/cmdline").Contains(Program)).ToList()
    End Function

    ''' <summary>
    ''' Polls Started up to 50 times, 100 ms apart, so it gives up after about 5 seconds; because it
    ''' tests at least Count, copies still running from earlier steps count toward the total.
    ''' </summary>
    Private Function Waited(ByVal Program As String, ByVal Count As Integer) As Boolean
        For i As Integer = 1 To 50
            If Started(Program).Count >= Count Then Return True
            Threading.Thread.Sleep(100)
        Next
        Return False
    End Function

    ''' <summary>
    ''' Kills every process whose command line matches, so copies left over from one test do not
    ''' raise the counts that Waited sees in the next.
    ''' </summary>
    Private Sub StopAll(ByVal Program As String)
        For Each Running As Process In Started(Program)
            Running.Kill()
        Next
    End Sub

    ''' <summary>
    ''' Reads a non-public instance property by name through reflection and casts it to T; a wrong
    ''' name makes GetProperty return Nothing and the call throws.
    ''' </summary>
    Private Function Member(Of T)(ByVal Tray As Form, ByVal Name As String) As T
        Return CType(Tray.GetType().GetProperty(Name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Tray), T)
    End Function

    <Fact>
    Public Sub TheTrayRunsTheRemindersAndTransRoster()
        ' An auto due keeps each autoreminder.exe open on its schedule window.
        LayFolder(AutoXml("VIN1", 12000, 40, Today.AddDays(-100), 15000))
        Dim Tray As New TrayReminder.FrmTray
        Try
            Tray.Show()
            Assert.True(Waited("autoreminder.exe", 1))
            Assert.True(Member(Of NotifyIcon)(Tray, "TrayIcon").Visible)
            Dim Shown As Date = Now
            ' Pumps messages until the form hides itself or 5 seconds pass; the assertion then
            ' needs the hide to take at least 1.5 seconds.
            Do While Tray.Visible And Now < Shown.AddSeconds(5)
                Pump()
            Loop
            Assert.InRange((Now - Shown).TotalSeconds, 1.5, 5)

            ' The day changes.
            Tray.GetType().GetField("DtmDate", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Tray, Today.AddDays(-1))
            ' With DtmDate set to yesterday, the tray sees a new day; the pause and Pump let it
            ' act, and a second copy is expected because the first stays open.
            Threading.Thread.Sleep(300)
            Pump()
            Assert.True(Waited("autoreminder.exe", 2))

            ' Each menu click must add one more process: a third autoreminder.exe, then the first
            ' transroster.exe.
            Member(Of MenuItem)(Tray, "MnuCheck").PerformClick()
            Assert.True(Waited("autoreminder.exe", 3))
            Member(Of MenuItem)(Tray, "MnuOpen").PerformClick()
            Assert.True(Waited("transroster.exe", 1))
        Finally
            Tray.Close()
            StopAll("autoreminder.exe")
            StopAll("transroster.exe")
        End Try
    End Sub

    <Fact>
    Public Sub TheTrayStartsWhenItsSettingsCannotBeRead()
        ' LayFolder returns a fresh folder; removing its settings.xml leaves the tray nothing to
        ' read, and it must show exactly one dialog yet keep its icon.
        File.Delete(Path.Combine(LayFolder(), "settings.xml"))
        Dim Tray As New TrayReminder.FrmTray
        Using Answers As New Dialogs(DialogResult.OK)
            Try
                Tray.Show()
                Assert.Equal(1, Answers.Seen.Count)
                Assert.True(Member(Of NotifyIcon)(Tray, "TrayIcon").Visible)
            Finally
                Tray.Close()
                StopAll("autoreminder.exe")
            End Try
        End Using
    End Sub

    ''' <summary>Windows named as the tray program's message boxes are, by X window id.</summary>
    Private Function TrayWindows() As String()
        ' The anchored pattern matches only the exact window name, and xdotool prints one id per
        ' line; RemoveEmptyEntries drops the trailing newline, so no match gives an empty array.
        Dim Search As Process = Process.Start(New ProcessStartInfo("xdotool", "search --name ^TrayReminder$") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim Ids As String = Search.StandardOutput.ReadToEnd()
        Search.WaitForExit()
        Return Ids.Split(New Char() {ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    Private Function StartTray(ByVal Folder As String) As Process
        ' The path is quoted for bash, and PROGRAM_FOLDER points both copies at the same folder.
        Dim Start As New ProcessStartInfo("bash", """" & Path.Combine(ProgramFolder, "../run") & """ TrayReminder.exe") With {.UseShellExecute = False}
        Start.EnvironmentVariables("PROGRAM_FOLDER") = Folder
        Return Process.Start(Start)
    End Function

    <Fact>
    Public Sub ASecondCopySaysSoAndEnds()
        Dim Folder As String = LayFolder()
        Dim First As Process = StartTray(Folder)
        Dim Second As Process = Nothing
        Try
            ' The first copy gets time to settle, so its windows fall into Before and only the
            ' second copy's windows are counted.
            Threading.Thread.Sleep(4000)
            Dim Before As String() = TrayWindows()
            Second = StartTray(Folder)
            ' The second copy opens a hidden window and its message box.
            Dim Opened As String() = {}
            For i As Integer = 1 To 100
                Opened = TrayWindows().Except(Before).ToArray()
                If Opened.Length >= 2 Or Second.HasExited Then Exit For
                Threading.Thread.Sleep(100)
            Next
            Assert.Equal(2, Opened.Length)
            Assert.False(Second.HasExited)
            ' OK sits at the foot of the message box, in the middle.
            For Each Window As String In Opened
                ' The --shell output sets WIDTH and HEIGHT; for a 300 by 120 window the click
                ' lands at 150, 98.
                Process.Start("bash", "-c 'eval $(xdotool getwindowgeometry --shell " & Window & "); xdotool mousemove --window " & Window & " $((WIDTH / 2)) $((HEIGHT - 22)) click 1'").WaitForExit()
            Next
            ' Only the second copy may end after its boxes are answered.
            Assert.True(Second.WaitForExit(10000))
            Assert.False(First.HasExited)
        Finally
            First.Kill()
            If Second IsNot Nothing AndAlso Not Second.HasExited Then Second.Kill()
        End Try
    End Sub
End Class
