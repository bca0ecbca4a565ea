Imports System.Reflection

''' <summary>The schedule window and autoreminder's check, with the stand-in web server.</summary>
Public Class ScheduleTests
    ''' <summary>
    ''' The notice box the schedule window shows when it opens; a Seen holding only this text means
    ''' no other box appeared.
    ''' </summary>
    Private Const Notice As String = "This Schedule does not necessarily reflect the schedule that is recommended by your manufacturer." & vbCrLf & "Please refer to you owners manual for manufacturer recommendations."

    ''' <summary>
    ''' GetSettings is called before the window is built, and IntMileage sets the mileage the window
    ''' opens at. Pump lets the load work and the notice answer run.
    ''' </summary>
    Private Function OpenSchedule(ByVal Miles As Integer) As AutoReminder.FrmSchedule
        AutoReminder.ModMain.GetSettings()
        AutoReminder.ModMain.IntMileage = Miles
        Dim Schedule As New AutoReminder.FrmSchedule
        Schedule.Show()
        Pump()
        Return Schedule
    End Function

    ''' <summary>
    ''' The browser control shows page text, so the page is read from its Text.
    ''' </summary>
    Private Function Page(ByVal Schedule As Form) As String
        Return Schedule.Controls.OfType(Of AxSHDocVw.AxWebBrowser)().Single().Text
    End Function

    ''' <summary>
    ''' ToolBar raises ButtonClick only from its protected OnButtonClick, so that method is invoked
    ''' by reflection with the button whose Tag matches.
    ''' </summary>
    Private Sub ClickTool(ByVal Schedule As Form, ByVal Tag As String)
        Dim Tools As ToolBar = Ctl(Of ToolBar)(Schedule, "TbNavigate")
        Dim Button As ToolBarButton = Tools.Buttons.Cast(Of ToolBarButton)().Single(Function(b) CStr(b.Tag) = Tag)
        GetType(ToolBar).GetMethod("OnButtonClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Tools, New Object() {New ToolBarButtonClickEventArgs(Button)})
    End Sub

    ''' <summary>
    ''' Opening replaces the copied schedule.xml with the served one, fills 30 mileages, selects the
    ''' one given and shows its check sheet.
    ''' </summary>
    <Fact>
    Public Sub OpensOnTheDownloadedScheduleAtTheMileage()
        Dim Folder As String = LayFolder()
        Using Answers As New Dialogs(DialogResult.OK)
            Dim Schedule = OpenSchedule(30000)
            Assert.Equal({Notice}, Answers.Seen)
            ' The served schedule lists the work of each entry; the shipped copy does not.
            Assert.Contains("<work>", File.ReadAllText(Path.Combine(Folder, "schedule.xml")))
            Assert.NotNull(Ctl(Of PictureBox)(Schedule, "Piclogo").Image)
            Assert.Equal("Auto Maintenance Schedule", Schedule.LblMileage.Text)
            Assert.Equal(30, Schedule.CmbMileage.Items.Count)
            Assert.Equal("30000", Schedule.CmbMileage.Text)
            Assert.Equal("Scheduled Maintenance for 30000 Miles", Schedule.Text)
            Assert.StartsWith("Check Sheet for 30000 Miles" & vbCrLf & "Change engine oil and filter", Page(Schedule))
            Schedule.Close()
        End Using
    End Sub

    ''' <summary>
    ''' With the proxy at port 1 the download fails. The offline box comes first, schedule.xml keeps
    ''' its earlier text, and the list still holds 30 entries.
    ''' </summary>
    <Fact>
    Public Sub OfflineKeepsTheOldSchedule()
        Dim Folder As String = LayFolder()
        Dim Before As String = File.ReadAllText(Path.Combine(Folder, "schedule.xml"))
        Offline(Sub()
                    Using Answers As New Dialogs(DialogResult.OK, DialogResult.OK)
                        Dim Schedule = OpenSchedule(30000)
                        Assert.StartsWith("Internet Connection not present. Trans-Roster is currently working offline.", Answers.Seen(0))
                        Assert.Equal(Before, File.ReadAllText(Path.Combine(Folder, "schedule.xml")))
                        Assert.Equal(30, Schedule.CmbMileage.Items.Count)
                        Schedule.Close()
                    End Using
                End Sub)
    End Sub

    ''' <summary>
    ''' Choosing 45000 shows its check sheet and puts that mileage in the title.
    ''' </summary>
    <Fact>
    Public Sub ChoosingAMileageShowsItsCheckSheet()
        LayFolder()
        Using Answers As New Dialogs(DialogResult.OK)
            Dim Schedule = OpenSchedule(30000)
            Schedule.CmbMileage.SelectedItem = "45000"
            Assert.StartsWith("Check Sheet for 45000 Miles", Page(Schedule))
            Assert.Equal("Scheduled Maintenance for 45000 Miles", Schedule.Text)
            Schedule.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Back on the first page leaves 30000 shown. After 45000 is chosen, back returns to 30000; the
    ''' second forward has nowhere to go, so 45000 stays. Home shows the index page.
    ''' </summary>
    <Fact>
    Public Sub ToolbarGoesBackForwardHomeAndPrints()
        LayFolder()
        Using Answers As New Dialogs(DialogResult.OK)
            Dim Schedule = OpenSchedule(30000)
            ClickTool(Schedule, "back")
            Assert.StartsWith("Check Sheet for 30000 Miles", Page(Schedule))
            Schedule.CmbMileage.SelectedItem = "45000"
            ClickTool(Schedule, "back")
            Assert.StartsWith("Check Sheet for 30000 Miles", Page(Schedule))
            ClickTool(Schedule, "forward")
            ClickTool(Schedule, "forward")
            Assert.StartsWith("Check Sheet for 45000 Miles", Page(Schedule))
            ClickTool(Schedule, "home")
            Assert.StartsWith("Trans-Roster" & vbCrLf & "Trans-Roster", Page(Schedule))

            ' Back from home returns to 45000. Print writes the shown text to Console.Out, which
            ' is swapped for a StringWriter and restored in Finally so later output is not caught.
            ClickTool(Schedule, "back")
            Dim Printer As New StringWriter
            Dim Out As TextWriter = Console.Out
            Console.SetOut(Printer)
            Try
                ClickTool(Schedule, "print")
            Finally
                Console.SetOut(Out)
            End Try
            Assert.StartsWith("Check Sheet for 45000 Miles", Printer.ToString())
            ' Navigating and printing raised no further box.
            Assert.Equal({Notice}, Answers.Seen)
            Schedule.Close()
        End Using
    End Sub

    ''' <summary>
    ''' VIN1 is 100 days old at 40 a day, adding 4000 miles, past its 15000 service. VIN3 is 60 days
    ''' old at 40 a day, adding 2400, past 30000. VIN2 was saved today. Each due auto shows the
    ''' notice and then its schedule, which the Close answer shuts.
    ''' </summary>
    <Fact>
    Public Sub TheScheduleOpensForEachAutoDue()
        Dim Due1 As String = AutoXml("VIN1", 12000, 40, Today.AddDays(-100), 15000)
        Dim NotDue As String = AutoXml("VIN2", 31000, 20, Today, 35000)
        Dim Due3 As String = AutoXml("VIN3", 28000, 40, Today.AddDays(-60), 30000)
        Dim Close As New Action(Of Form)(Sub(Form) Form.Close())
        LayFolder(Due1 & NotDue & Due3)
        Using Answers As New Dialogs(DialogResult.OK, Close, DialogResult.OK, Close)
            AutoReminder.ModMain.Main()
            Assert.Equal({Notice, "Scheduled Maintenance for 15000 Miles", Notice, "Scheduled Maintenance for 30000 Miles"}, Answers.Seen)
        End Using

        ' With only VIN2, which is not due, Main opens no window.
        LayFolder(NotDue)
        Using Answers As New Dialogs
            AutoReminder.ModMain.Main()
            Assert.Empty(Answers.Seen)
        End Using

        ' Settings that cannot be read: the error is shown, and the check goes on.
        File.Delete("settings.xml")
        ' A single box is seen, the error, since the only auto is not due.
        Using Answers As New Dialogs(DialogResult.OK)
            AutoReminder.ModMain.Main()
            Assert.Equal(1, Answers.Seen.Count)
        End Using
    End Sub
End Class
