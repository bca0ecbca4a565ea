Imports System.Xml

''' <summary>The rules in IDAuto that the main window's jobs rest on.</summary>
Public Class IDAutoTests

    ''' <summary>
    ''' The schedule.xml that LayFolder copies decides these numbers. Both 12000 and 15000 give the
    ''' 15000 entry, so an entry equal to the mileage counts. 150000 gives itself for both the
    ''' service and the next service.
    ''' </summary>
    <Theory>
    <InlineData(12000, 15000, 20000)>
    <InlineData(15000, 15000, 20000)>
    <InlineData(150000, 150000, 150000)>
    Public Sub ScheduleFindsTheFirstEntryAtOrAboveTheMileageAndTheOneAfter(ByVal Mileage As Integer, ByVal Service As Integer, ByVal NextService As Integer)
        LayFolder()
        Dim Auto As New IDAuto.IDAuto With {.CurrentMileage = Mileage}
        Assert.Equal(Service, CInt(Auto.GetServiceMiles()))
        Assert.Equal(NextService, CInt(Auto.GetNextServiceMiles()))
    End Sub

    <Fact>
    Public Sub ServiceDateIsTheMilesLeftOverTheDailyAverageRounded()
        Dim Auto As New IDAuto.IDAuto With {.CurrentMileage = 12000, .AverageMiles = 30}
        ' 1000 miles at 30 a day: 33.3 days, rounded to 33.
        Assert.Equal(Today.AddDays(33), CDate(Auto.GetServiceDate(13000)))
        ' No miles a day: never due.
        Auto.AverageMiles = 0
        ' With a zero daily average the result is Date.MaxValue with its time cut off.
        Assert.Equal(Date.MaxValue.Date, CDate(Auto.GetServiceDate(13000)))
    End Sub

    <Fact>
    Public Sub RecordsAreFoundByTheirVin()
        ' VIN2 is the second record, and reading back its 31000 shows that the lookup goes by vin,
        ' not by position.
        Dim Folder As String = LayFolder(AutoXml("VIN1", 12000, 40, Today, 15000) & AutoXml("VIN2", 31000, 20, Today, 35000))
        Dim Auto As New IDAuto.IDAuto
        Auto.LoadSelectedAuto("VIN2")
        Assert.Equal(31000, CInt(Auto.CurrentMileage))

        ' The old vin finds the record and the new vin is written into it. VIN2 becomes VIN3 with
        ' 32000, and VIN1 stays first and unchanged.
        Auto.CurrentMileage = 32000
        Auto.UpdateSelectedAuto("VIN2", "VIN3")
        Dim Doc As New XmlDocument
        Doc.Load(Path.Combine(Folder, "autos.xml"))
        Assert.Equal({"VIN1 12000", "VIN3 32000"}, Doc.SelectNodes("/autos/auto").Cast(Of XmlNode).Select(Function(n) n("vin").InnerText & " " & n("mileage").InnerText))

        ' A log is written for VIN3 so the delete runs with one present. Yes answers the
        ' confirmation and OK closes the success box.
        File.WriteAllText(Path.Combine(Folder, "logs", "VIN3.txt"), "log")
        Using Answers As New Dialogs(DialogResult.Yes, DialogResult.OK)
            Auto.DeleteAuto("VIN3")
            Assert.Equal({"Are you sure you want to delete VIN# VIN3?", "VIN3# successfully removed."}, Answers.Seen)
        End Using
        Doc.Load(Path.Combine(Folder, "autos.xml"))
        Assert.Equal({"VIN1"}, Doc.SelectNodes("/autos/auto/vin").Cast(Of XmlNode).Select(Function(n) n.InnerText))
    End Sub
End Class
