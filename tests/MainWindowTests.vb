Imports System.Xml

''' <summary>transroster's main window (FrmMain), driven as a user drives it.</summary>
Public Class MainWindowTests

    <Fact>
    Public Sub T4_AddSavesTheAutoAndWritesItsLogHeader()
        Dim Folder As String = LayFolder()
        Using Answers As New Dialogs
            Dim Main = OpenMain(Answers)
            Assert.Equal({"Activate your Product", "Please Note, this product requires activation to function properly."}, Answers.Seen)
            Ctl(Of Button)(Main, "CmdAdd").PerformClick()
            Ctl(Of TextBox)(Main, "TxtYear").Text = "2019"
            Ctl(Of ComboBox)(Main, "CmbMakes").SelectedItem = "FORD"
            Ctl(Of TextBox)(Main, "TxtVin").Text = "VIN123"
            Ctl(Of TextBox)(Main, "TxtMiles").Text = "12000"
            Ctl(Of TextBox)(Main, "TxtAverage").Text = "40"
            Ctl(Of Button)(Main, "CmdSave").PerformClick()

            Dim Auto As XmlElement = LoadAutos(Folder).SelectSingleNode("/autos/auto")
            Assert.Equal({"year", "make", "model", "vin", "mileage", "average", "lastdate", "servicemiles", "ServiceComplete"},
                         Auto.ChildNodes.Cast(Of XmlNode).Select(Function(n) n.Name))
            Assert.Equal({"2019", "FORD", "ESCAPE", "VIN123", "12000", "40", CStr(Today), "15000", "False"},
                         Auto.ChildNodes.Cast(Of XmlNode).Select(Function(n) n.InnerText))
            Assert.Equal("VIN123", Ctl(Of ComboBox)(Main, "CmbAuto").Text)
            Assert.Equal("Next Service at 15000 miles due by " & CStr(Today.AddDays(75)), Ctl(Of Label)(Main, "LblNextService").Text)
            Assert.StartsWith("2019 FORD ESCAPE VIN# VIN123 Maintenance Log", File.ReadAllText(Path.Combine(Folder, "logs", "VIN123.txt")))
            Main.Hide()
        End Using
    End Sub

    <Fact>
    Public Sub T4_EmptyVinIsRefused()
        Dim Folder As String = LayFolder()
        Using Answers As New Dialogs
            Dim Main = OpenMain(Answers)
            Answers.Add(DialogResult.OK)
            Ctl(Of TextBox)(Main, "TxtYear").Text = "2019"
            Ctl(Of Button)(Main, "CmdSave").PerformClick()
            Pump()
            Assert.Equal("You need to enter a valid VIN Number to create a record.", Answers.Seen.Last())
            Assert.Empty(LoadAutos(Folder).SelectNodes("/autos/auto"))
            Main.Hide()
        End Using
    End Sub

    Private Function LoadAutos(ByVal Folder As String) As XmlDocument
        Dim Doc As New XmlDocument
        Doc.Load(Path.Combine(Folder, "autos.xml"))
        Return Doc
    End Function
End Class
