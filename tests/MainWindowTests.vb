Imports System.Xml

''' <summary>transroster's main window (FrmMain), driven as a user drives it.</summary>
Public Class MainWindowTests

    ''' <summary>
    ''' With no autos stored and activation cancelled, one auto is added through the form. Both the
    ''' saved XML and the log file are then checked.
    ''' </summary>
    <Fact>
    Public Sub AddSavesTheAutoAndWritesItsLogHeader()
        Dim Folder As String = LayFolder()
        Using Answers As New Dialogs
            Dim Main = OpenMain(Answers)
            ' The activation title comes first, then the reminder shown after Cancel, matching the
            ' two answers OpenMain queues.
            Assert.Equal({"Activate your Product", "Please Note, this product requires activation to function properly."}, Answers.Seen)
            ' No autos stored: new-record mode, the first make and its models selected.
            Assert.False(Ctl(Of ComboBox)(Main, "CmbAuto").Enabled)
            Assert.Equal("CHEVROLET", Ctl(Of ComboBox)(Main, "CmbMakes").Text)
            Assert.Equal("MALIBU", Ctl(Of ComboBox)(Main, "CmbModels").Text)
            ' CmdAdd starts a new record. Choosing FORD reloads the model box, which then holds
            ' ESCAPE; ESCAPE is saved though no model is picked.
            Ctl(Of Button)(Main, "CmdAdd").PerformClick()
            Ctl(Of TextBox)(Main, "TxtYear").Text = "2019"
            Ctl(Of ComboBox)(Main, "CmbMakes").SelectedItem = "FORD"
            Ctl(Of TextBox)(Main, "TxtVin").Text = "VIN123"
            Ctl(Of TextBox)(Main, "TxtMiles").Text = "12000"
            Ctl(Of TextBox)(Main, "TxtAverage").Text = "40"
            Ctl(Of Button)(Main, "CmdSave").PerformClick()

            Dim Auto As XmlElement = LoadAutos(Folder).SelectSingleNode("/autos/auto")
            ' The element order matches the order AutoXml lays records. servicemiles is the
            ' schedule entry found for 12000, which is 15000.
            Assert.Equal({"year", "make", "model", "vin", "mileage", "average", "lastdate", "servicemiles", "ServiceComplete"},
                         Auto.ChildNodes.Cast(Of XmlNode).Select(Function(n) n.Name))
            Assert.Equal({"2019", "FORD", "ESCAPE", "VIN123", "12000", "40", CStr(Today), "15000", "False"},
                         Auto.ChildNodes.Cast(Of XmlNode).Select(Function(n) n.InnerText))
            Assert.Equal("VIN123", Ctl(Of ComboBox)(Main, "CmbAuto").Text)
            ' Worked example: 15000 service miles less 12000 current leaves 3000 miles; at 40 a
            ' day that is 75 days, so the service is due today plus 75.
            Assert.Equal("Next Service at 15000 miles due by " & CStr(Today.AddDays(75)), Ctl(Of Label)(Main, "LblNextService").Text)
            ' The log header names year, make, model and vin in that order.
            Assert.StartsWith("2019 FORD ESCAPE VIN# VIN123 Maintenance Log", File.ReadAllText(Path.Combine(Folder, "logs", "VIN123.txt")))
            Main.Hide()
        End Using
    End Sub

    ''' <summary>
    ''' Each case fills a valid record and then spoils one field. The last box seen must be the
    ''' refusal, and autos.xml must stay empty. An empty vin has its own message; a bad year, bad
    ''' mileage or empty average share the general one.
    ''' </summary>
    <Theory>
    <InlineData("TxtVin", "", "You need to enter a valid VIN Number to create a record.")>
    <InlineData("TxtYear", "two", "Invalid Entry, check values before saving this record.")>
    <InlineData("TxtMiles", "12k", "Invalid Entry, check values before saving this record.")>
    <InlineData("TxtAverage", "", "Invalid Entry, check values before saving this record.")>
    Public Sub SaveRefusesAMistake(ByVal Field As String, ByVal Value As String, ByVal Message As String)
        Dim Folder As String = LayFolder()
        Using Answers As New Dialogs
            Dim Main = OpenMain(Answers)
            Ctl(Of TextBox)(Main, "TxtYear").Text = "2019"
            Ctl(Of TextBox)(Main, "TxtVin").Text = "VIN123"
            Ctl(Of TextBox)(Main, "TxtMiles").Text = "12000"
            Ctl(Of TextBox)(Main, "TxtAverage").Text = "40"
            Ctl(Of TextBox)(Main, Field).Text = Value
            ' This OK is queued only now, since the two answers OpenMain queued are used up at
            ' start; it closes the refusal box.
            Answers.Add(DialogResult.OK)
            Ctl(Of Button)(Main, "CmdSave").PerformClick()
            Assert.Equal(Message, Answers.Seen.Last())
            Assert.Empty(LoadAutos(Folder).SelectNodes("/autos/auto"))
            Main.Hide()
        End Using
    End Sub

    ''' <summary>
    ''' With two autos stored, the window lists both vins in file order, shows the first record and
    ''' selects its make and model.
    ''' </summary>
    <Fact>
    Public Sub OpenListsTheAutosAndMakesAndShowsTheFirst()
        LayFolder(AutoXml("VIN1", 12000, 40, Today, 15000) & AutoXml("VIN2", 31000, 20, Today, 35000))
        Using Answers As New Dialogs
            Dim Main = OpenMain(Answers)
            ' The link is the web path with /index.html added.
            Assert.NotNull(Ctl(Of PictureBox)(Main, "Piclogo").Image)
            Assert.Equal("http://www.rosterpublisher.example/transroster/index.html", Ctl(Of LinkLabel)(Main, "LblLink").Text)
            Assert.Equal({"VIN1", "VIN2"}, Ctl(Of ComboBox)(Main, "CmbAuto").Items.Cast(Of String))
            Assert.Equal({"CHEVROLET", "FORD", "HONDA", "TOYOTA"}, Ctl(Of ComboBox)(Main, "CmbMakes").Items.Cast(Of String))
            Assert.Equal("VIN1", Ctl(Of ComboBox)(Main, "CmbAuto").Text)
            Assert.Equal("VIN1", Ctl(Of TextBox)(Main, "TxtVin").Text)
            Assert.Equal("HONDA", Ctl(Of ComboBox)(Main, "CmbMakes").Text)
            Assert.Equal("CIVIC", Ctl(Of ComboBox)(Main, "CmbModels").Text)
            Main.Hide()
        End Using
    End Sub

    ''' <summary>
    ''' Selecting a make replaces the model list with that make's models only.
    ''' </summary>
    <Fact>
    Public Sub PickingAMakeListsItsModels()
        LayFolder()
        Using Answers As New Dialogs
            Dim Main = OpenMain(Answers)
            Ctl(Of ComboBox)(Main, "CmbMakes").SelectedItem = "TOYOTA"
            Assert.Equal({"CAMRY", "COROLLA", "TACOMA"}, Ctl(Of ComboBox)(Main, "CmbModels").Items.Cast(Of String))
            Main.Hide()
        End Using
    End Sub

    <Fact>
    Public Sub TypingInTheMakeBoxCompletesIt()
        LayFolder()
        Using Answers As New Dialogs
            Dim Main = OpenMain(Answers)
            Dim Makes = Ctl(Of ComboBox)(Main, "CmbMakes")
            ' The key press is raised first; then the key reaches the text.
            PressKey(Makes, "h"c)
            ' Setting the text and the caret stands in for the key reaching the box, and Pump lets
            ' any work queued by the key press run.
            Makes.Text = "h"
            Makes.Select(1, 0)
            Pump()
            ' The completed part ONDA is left selected after the typed h, so the next key typed
            ' replaces it. The model box follows the new make to ACCORD.
            Assert.Equal("HONDA", Makes.Text)
            Assert.Equal("ONDA", Makes.SelectedText)
            Assert.Equal("ACCORD", Ctl(Of ComboBox)(Main, "CmbModels").Text)
            Main.Hide()
        End Using
    End Sub

    ''' <summary>
    ''' Worked example: VIN2 was last saved 10 days ago at 40 a day, so 12000 plus 400 gives 12400.
    ''' That mileage and today's date are written back to autos.xml.
    ''' </summary>
    <Fact>
    Public Sub SelectingAnAutoCarriesItsMileageForward()
        Dim Folder As String = LayFolder(AutoXml("VIN1", 12000, 40, Today, 15000) & AutoXml("VIN2", 12000, 40, Today.AddDays(-10), 15000))
        Using Answers As New Dialogs
            Dim Main = OpenMain(Answers)
            ' VIN1 was saved today: nothing to carry forward.
            Assert.Equal("12000", Ctl(Of TextBox)(Main, "TxtMiles").Text)
            Ctl(Of ComboBox)(Main, "CmbAuto").SelectedIndex = 1
            Assert.Equal("VIN2", Ctl(Of TextBox)(Main, "TxtVin").Text)
            Assert.Equal("12400", Ctl(Of TextBox)(Main, "TxtMiles").Text)
            Dim Auto As XmlNode = LoadAutos(Folder).SelectNodes("/autos/auto")(1)
            Assert.Equal("12400", Auto("mileage").InnerText)
            Assert.Equal(CStr(Today), Auto("lastdate").InnerText)
            ' 15000 less 12400 leaves 2600 miles; at 40 a day that is 65 days.
            Assert.Equal("Next Service at 15000 miles due by " & CStr(Today.AddDays(65)), Ctl(Of Label)(Main, "LblNextService").Text)
            Main.Hide()
        End Using
    End Sub

    ''' <summary>
    ''' The first record is edited with a new vin. It keeps its place and takes VIN9, but its log
    ''' stays under VIN1.txt and the header still names VIN1.
    ''' </summary>
    <Fact>
    Public Sub SavingAnEditedAutoUpdatesItsRecordUnderTheOldVin()
        Dim Folder As String = LayFolder(AutoXml("VIN1", 12000, 40, Today, 15000) & AutoXml("VIN2", 31000, 20, Today, 35000))
        Using Answers As New Dialogs
            Dim Main = OpenMain(Answers)
            Ctl(Of TextBox)(Main, "TxtYear").Text = "2016"
            Ctl(Of TextBox)(Main, "TxtVin").Text = "VIN9"
            Ctl(Of TextBox)(Main, "TxtMiles").Text = "13000"
            Ctl(Of Button)(Main, "CmdSave").PerformClick()
            Dim Autos As XmlNodeList = LoadAutos(Folder).SelectNodes("/autos/auto")
            Assert.Equal({"2016", "HONDA", "CIVIC", "VIN9", "13000", "40", CStr(Today), "15000", "False"},
                         Autos(0).ChildNodes.Cast(Of XmlNode).Select(Function(n) n.InnerText))
            Assert.Equal("VIN2", Autos(1)("vin").InnerText)
            Dim Log As String = Path.Combine(Folder, "logs", "VIN1.txt")
            Assert.StartsWith("2016 HONDA CIVIC VIN# VIN1 Maintenance Log", File.ReadAllText(Log))
            ' The entries written in the log since stay through the next save.
            File.AppendAllText(Log, "06/01/2026" & vbTab & "15000" & vbTab & "15000")
            ' A second save with the same fields must leave the appended line last in the file.
            Ctl(Of Button)(Main, "CmdSave").PerformClick()
            Assert.EndsWith("06/01/2026" & vbTab & "15000" & vbTab & "15000", File.ReadAllText(Log))
            Main.Hide()
        End Using
    End Sub

    ''' <summary>
    ''' No keeps both records. Yes removes the first record, its log and its entry in CmbAuto.
    ''' Deleting VIN2, which has no log, still reports success.
    ''' </summary>
    <Fact>
    Public Sub DeleteAsksFirst()
        Dim Folder As String = LayFolder(AutoXml("VIN1", 12000, 40, Today, 15000) & AutoXml("VIN2", 31000, 20, Today, 35000))
        Dim Log As String = Path.Combine(Folder, "logs", "VIN1.txt")
        File.WriteAllText(Log, "log")
        Using Answers As New Dialogs
            Dim Main = OpenMain(Answers)
            ' Answers are queued just before each click, so each click's boxes take only the
            ' answers meant for them.
            Answers.Add(DialogResult.No)
            Ctl(Of Button)(Main, "CmdDelete").PerformClick()
            Assert.Equal("Are you sure you want to delete VIN# VIN1?", Answers.Seen.Last())
            Assert.Equal(2, LoadAutos(Folder).SelectNodes("/autos/auto").Count)

            Answers.Add(DialogResult.Yes)
            Answers.Add(DialogResult.OK)
            Ctl(Of Button)(Main, "CmdDelete").PerformClick()
            Assert.Equal("VIN1# successfully removed.", Answers.Seen.Last())
            Assert.Equal({"VIN2"}, LoadAutos(Folder).SelectNodes("/autos/auto/vin").Cast(Of XmlNode).Select(Function(n) n.InnerText))
            Assert.False(File.Exists(Log))
            Assert.Equal({"VIN2"}, Ctl(Of ComboBox)(Main, "CmbAuto").Items.Cast(Of String))

            ' VIN2 has no log yet.
            Answers.Add(DialogResult.Yes)
            Answers.Add(DialogResult.OK)
            Ctl(Of Button)(Main, "CmdDelete").PerformClick()
            Assert.Equal("VIN2# successfully removed.", Answers.Seen.Last())
            Assert.Empty(LoadAutos(Folder).SelectNodes("/autos/auto"))
            Main.Hide()
        End Using
    End Sub

    ''' <summary>
    ''' With an auto stored, the schedule opens at that auto's service miles, 15000. With none
    ''' stored, it opens at 5000.
    ''' </summary>
    <Theory>
    <InlineData(True, "Scheduled Maintenance for 15000 Miles")>
    <InlineData(False, "Scheduled Maintenance for 5000 Miles")>
    Public Sub ScheduleOpensAtTheServiceMiles(ByVal WithAuto As Boolean, ByVal Title As String)
        LayFolder(If(WithAuto, AutoXml("VIN1", 12000, 40, Today, 15000), ""))
        Using Answers As New Dialogs
            Dim Main = OpenMain(Answers)
            ' OK closes the schedule's notice box. Pump lets the new FrmSchedule load, and Last
            ' takes the most recently opened one.
            Answers.Add(DialogResult.OK)
            Ctl(Of Button)(Main, "CmdSchedule").PerformClick()
            Pump()
            Dim Schedule As Form = Application.OpenForms.OfType(Of AutoReminder.FrmSchedule)().Last()
            Assert.Equal(Title, Schedule.Text)
            Schedule.Close()
            Main.Hide()
        End Using
    End Sub

    ''' <summary>
    ''' autos.xml is read fresh from disk on each call, so the checks see what the program last
    ''' wrote.
    ''' </summary>
    Private Function LoadAutos(ByVal Folder As String) As XmlDocument
        Dim Doc As New XmlDocument
        Doc.Load(Path.Combine(Folder, "autos.xml"))
        Return Doc
    End Function
End Class
