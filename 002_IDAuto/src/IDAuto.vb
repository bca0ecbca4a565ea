' Keeps one vehicle's details in Object-typed properties and moves them to and from autos.xml,
' whose autos root holds one auto element per vehicle with nine children in a fixed order: year,
' make, model, vin, mileage, average, lastdate, servicemiles, ServiceComplete. Each loading method
' builds a fresh XmlDocument in the shared xDoc field, so only the properties and the public node
' lists carry state from one call to the next. Lookup, update and delete find records by comparing
' the fourth child, the VIN, by position. OpenSchedule finds the current and next service mileages
' in schedule.xml, and GetServiceDate turns the miles left, divided by AverageMiles as miles per
' day, into a due date.
Imports System
Imports System.xml

Public Class IDAuto
    ''' <summary>
    ''' Shared by the methods that load autos.xml, makes.xml or a model file; each of them replaces
    ''' it, and some set it to Nothing when done.
    ''' </summary>
    Private xDoc As xml.XmlDocument
    Public AutoList As xml.XmlNodeList
    Public MakeList As xml.XmlNodeList
    Public ModelList As xml.XmlNodeList
    Public MileageList As xml.XmlNodeList
    Private IntYear As Integer
    Private IntCurrentMileage As Integer
    Private IntAverageMiles As Integer
    Private IntServiceMiles As Integer
    Private StrMake As String
    Private StrModel As String
    Private StrVinNumber As String
    Private DtmNextServiceDate As Date
    ''' <summary>
    ''' LngMiles and LngNextMiles are written only by OpenSchedule and read back through
    ''' GetServiceMiles and GetNextServiceMiles.
    ''' </summary>
    Private LngMiles As Long
    Private LngNextMiles As Long
    Private BoolServiceComplete As Boolean
    ''' <summary>
    ''' IntDiff, IntDateAdd and IntDifDays are working values that GetServiceDate fills.
    ''' </summary>
    Private IntDiff As Integer
    Private IntDifDays As Integer
    Private IntDateAdd As Integer
    ''' <summary>
    ''' These nodes are reused as loop variables by the record and schedule methods, so they hold
    ''' whatever node was visited last.
    ''' </summary>
    Public xAuto As xml.XmlNode
    Public xMake As xml.XmlNode
    Public xModel As xml.XmlNode
    Public xMileage As xml.XmlNode
    ''' <summary>
    ''' Each setter converts its Object value to the field's type, so XML text such as "2004"
    ''' becomes an Integer; text that does not convert throws an InvalidCastException.
    ''' </summary>
    Public Property Year() As Object
        Get
            Return IntYear
        End Get
        Set(ByVal Value As Object)
            IntYear = Value
        End Set
    End Property
    Public Property Make() As Object
        Get
            Return StrMake
        End Get
        Set(ByVal Value As Object)
            StrMake = Value
        End Set
    End Property
    Public Property Model() As Object
        Get
            Return StrModel
        End Get
        Set(ByVal Value As Object)
            StrModel = Value
        End Set
    End Property
    Public Property CurrentMileage() As Object
        Get
            Return IntCurrentMileage
        End Get
        Set(ByVal Value As Object)
            IntCurrentMileage = Value
        End Set
    End Property
    Public Property ServiceDate() As Object
        Get
            Return DtmNextServiceDate
        End Get
        Set(ByVal Value As Object)
            DtmNextServiceDate = Value
        End Set
    End Property
    Public Property AverageMiles() As Object
        Get
            Return IntAverageMiles
        End Get
        Set(ByVal Value As Object)
            IntAverageMiles = Value
        End Set
    End Property
    Public Property VinNumber() As Object
        Get
            Return StrVinNumber
        End Get
        Set(ByVal Value As Object)
            StrVinNumber = Value
        End Set
    End Property
    Public Property ServiceMiles() As Object
        Get
            Return IntServiceMiles
        End Get
        Set(ByVal Value As Object)
            IntServiceMiles = Value
        End Set
    End Property
    Public Property ServiceComplete() As Object
        Get
            Return BoolServiceComplete
        End Get
        Set(ByVal Value As Object)
            BoolServiceComplete = Value
        End Set
    End Property

    Public Sub AddAuto()
        xDoc = New Xml.XmlDocument
        xDoc.XmlResolver = Nothing
        xDoc.Load("autos.xml")
        ' The new elements belong to xDoc but stay outside the tree until they are appended below.
        Dim xNewAuto As Xml.XmlElement = xDoc.CreateElement("auto")
        Dim xyear As Xml.XmlElement = xDoc.CreateElement("year")
        Dim xNewMake As Xml.XmlElement = xDoc.CreateElement("make")
        Dim xNewModel As Xml.XmlElement = xDoc.CreateElement("model")
        Dim xvin As Xml.XmlElement = xDoc.CreateElement("vin")
        Dim xNewMileage As Xml.XmlElement = xDoc.CreateElement("mileage")
        Dim xaverage As Xml.XmlElement = xDoc.CreateElement("average")
        Dim xlastdate As Xml.XmlElement = xDoc.CreateElement("lastdate")
        Dim xservicemiles As Xml.XmlElement = xDoc.CreateElement("servicemiles")
        Dim xservicecomplete As Xml.XmlElement = xDoc.CreateElement("ServiceComplete")
        ' AppendChild returns the node it adds, so each chained call puts a field inside xNewAuto.
        ' Appending xNewAuto again moves it to the end of autos, where it already is, so the
        ' record is neither duplicated nor reordered.
        xDoc.Item("autos").AppendChild(xNewAuto).AppendChild(xyear)
        xyear.InnerText = Year
        xDoc.Item("autos").AppendChild(xNewAuto).AppendChild(xNewMake)
        xNewMake.InnerText = Make
        xDoc.Item("autos").AppendChild(xNewAuto).AppendChild(xNewModel)
        xNewModel.InnerText = Model
        xDoc.Item("autos").AppendChild(xNewAuto).AppendChild(xvin)
        xvin.InnerText = VinNumber
        xDoc.Item("autos").AppendChild(xNewAuto).AppendChild(xNewMileage)
        ' Uses the field directly; the nine children must stay in this order, because every reader
        ' finds them by position.
        xNewMileage.InnerText = IntCurrentMileage
        xDoc.Item("autos").AppendChild(xNewAuto).AppendChild(xaverage)
        xaverage.InnerText = AverageMiles
        xDoc.Item("autos").AppendChild(xNewAuto).AppendChild(xlastdate)
        ' lastdate is stamped with today's date as text in the current culture's format, not a
        ' property value.
        xlastdate.InnerText = Today
        xDoc.Item("autos").AppendChild(xNewAuto).AppendChild(xservicemiles)
        xservicemiles.InnerText = ServiceMiles
        xDoc.Item("autos").AppendChild(xNewAuto).AppendChild(xservicecomplete)
        ' A Boolean is written as "True" or "False".
        xservicecomplete.InnerText = ServiceComplete
        xDoc.Save("autos.xml")
    End Sub

    Public Sub LoadAutos()
        Try
            xDoc = New xml.XmlDocument
            xDoc.XmlResolver = Nothing
            xDoc.Load("autos.xml")
            ' Selects auto elements directly under the autos root; on any load error the list
            ' keeps its previous value and a message box shows the error.
            AutoList = xDoc.SelectNodes("/autos/auto")
        Catch ex As Exception
            MsgBox(Err.Number & Err.Description)
        End Try
    End Sub
    Public Sub LoadMakes()
        Try
            xDoc = New xml.XmlDocument
            xDoc.XmlResolver = Nothing
            xDoc.Load("makes.xml")
            MakeList = xDoc.SelectNodes("/makes/make")
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub
    Public Sub LoadModels(ByVal SelectedMake As String)
        Try
            xDoc = New xml.XmlDocument
            xDoc.XmlResolver = Nothing
            ' The file name is the selected make plus .xml in a makes folder under the current
            ' directory; an unknown make fails to load and only shows a message.
            xDoc.Load(CurDir() & "/makes/" & SelectedMake & ".xml")
            ModelList = xDoc.SelectNodes("/models/model")
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub
    Public Sub LoadSelectedAuto(ByVal VinNum As String)
        Try
            Dim val As String
            xDoc = New xml.XmlDocument
            xDoc.XmlResolver = Nothing
            xDoc.Load("autos.xml")
            AutoList = xDoc.SelectNodes("/autos/auto")
            ' The loop does not stop at a match, so if two records share a VIN the last one wins;
            ' if none matches, the properties keep their earlier values.
            For Each xAuto In AutoList
                val = xAuto.ChildNodes.Item(3).InnerText
                If val = VinNum Then
                    Year = xAuto.ChildNodes.Item(0).InnerText
                    Make = xAuto.ChildNodes.Item(1).InnerText
                    Model = xAuto.ChildNodes.Item(2).InnerText
                    VinNumber = xAuto.ChildNodes.Item(3).InnerText
                    CurrentMileage = xAuto.ChildNodes.Item(4).InnerText
                    AverageMiles = xAuto.ChildNodes.Item(5).InnerText
                    ' The stored lastdate text is parsed back into the next-service-date field.
                    ServiceDate = xAuto.ChildNodes.Item(6).InnerText
                    ServiceMiles = xAuto.ChildNodes.Item(7).InnerText
                    ServiceComplete = xAuto.ChildNodes.Item(8).InnerText
                End If
            Next
            xDoc = Nothing
        Catch
            MsgBox(Err.Description)
        End Try

    End Sub
    Public Sub DeleteAuto(ByVal VinNum As String)
        Try
            Dim val As Object
            xDoc = New xml.XmlDocument
            xDoc.XmlResolver = Nothing
            xDoc.Load("autos.xml")
            AutoList = xDoc.SelectNodes("/autos/auto")
            For Each xAuto In AutoList
                val = xAuto.ChildNodes.Item(3).InnerText
                If val = VinNum Then
                    ' DefaultButton2 makes No the default, so pressing Enter keeps the record.
                    Dim ConfirmRemove As Long = MsgBox("Are you sure you want to delete VIN# " & val & "?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Confirm Delete of VIN# " & val)
                    ' MsgBox returns a MsgBoxResult, which is held as a Long here and compared
                    ' against the enum values.
                    Select Case ConfirmRemove
                        Case MsgBoxResult.Yes
                            xDoc.Item("autos").RemoveChild(xAuto)
                            ' The log file, if there is one, is removed before autos.xml is saved.
                            ' Any error from here on reaches the catch, and the removal is not saved.
                            If Dir(CurDir() & "\logs\" & val & ".txt") <> "" Then Kill(CurDir() & "\logs\" & val & ".txt")
                            MsgBox(val & "# successfully removed.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
                        Case MsgBoxResult.No
                            ' Leaves before the save, so autos.xml is left exactly as it was.
                            Exit Sub
                    End Select

                End If
            Next
            ' Written back even when no VIN matched, which rewrites the file unchanged.
            xDoc.Save("autos.xml")
            xDoc = Nothing
        Catch
            MsgBox(Err.Description)
        End Try
    End Sub
    Public Sub UpdateSelectedAuto(ByVal OldVinNum As String, ByVal NewVinNum As String)
        Try
            Dim val As String
            xDoc = New xml.XmlDocument
            xDoc.XmlResolver = Nothing
            xDoc.Load("autos.xml")
            AutoList = xDoc.SelectNodes("/autos/auto")
            For Each xAuto In AutoList
                val = xAuto.ChildNodes.Item(3).InnerText
                ' The record is found by its old VIN, so the VIN can change in the same call as
                ' the other fields.
                If val = OldVinNum Then
                    xAuto.ChildNodes.Item(0).InnerText = Year
                    xAuto.ChildNodes.Item(1).InnerText = Make
                    xAuto.ChildNodes.Item(2).InnerText = Model
                    xAuto.ChildNodes.Item(3).InnerText = NewVinNum
                    xAuto.ChildNodes.Item(4).InnerText = CurrentMileage
                    xAuto.ChildNodes.Item(5).InnerText = AverageMiles
                    ' lastdate is reset to today on every update, not taken from ServiceDate.
                    xAuto.ChildNodes.Item(6).InnerText = Today
                    xAuto.ChildNodes.Item(7).InnerText = ServiceMiles
                    xAuto.ChildNodes.Item(8).InnerText = ServiceComplete
                End If
            Next
            ' Saves even if nothing matched; in that case the file's content does not change.
            xDoc.Save("autos.xml")
            xDoc = Nothing
        Catch
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Both getters reload schedule.xml on each call, and both depend on CurrentMileage already
    ''' being set.
    ''' </summary>
    Public Function GetServiceMiles()
        OpenSchedule()
        Return LngMiles
    End Function
    Public Function GetNextServiceMiles()
        OpenSchedule()
        Return LngNextMiles
    End Function

    Public Sub OpenSchedule()
        ' This local document shadows the xDoc field, so the schedule does not replace the
        ' document held by the other methods.
        Dim xDoc As New Xml.XmlDocument
        xDoc.XmlResolver = Nothing
        xDoc.Load("schedule.xml")
        ' Every child of the root is taken as a schedule entry, so each one needs at least one
        ' attribute and the entries need ascending order.
        MileageList = xDoc.DocumentElement.ChildNodes
        Dim i As Long = 0
        ' Finds the first schedule entry whose first attribute is at least CurrentMileage; the
        ' entry after it gives LngNextMiles. With entries 3000, 6000 and 9000 and a mileage of
        ' 4500, the results are 6000 and 9000. At or past the last entry, both are the last entry.
        Do
            xMileage = xDoc.DocumentElement.ChildNodes(i)
            LngMiles = Val(xMileage.Attributes(0).Value)
            i = i + 1
        Loop Until LngMiles >= CurrentMileage Or i = MileageList.Count
        ' When the loop ran out of entries, xMileage is still the last entry, so LngNextMiles
        ' equals LngMiles.
        If i < MileageList.Count Then xMileage = xDoc.DocumentElement.ChildNodes(i)

        LngNextMiles = Val(xMileage.Attributes(0).Value)
    End Sub

    Public Function GetServiceDate(ByVal IntMiles As Integer)
        ' A negative difference means the vehicle is already past IntMiles.
        IntDiff = IntMiles - CurrentMileage
        ' Assigning the Double quotient to an Integer rounds it. For example, 1000 miles left at
        ' 30 a day gives 33.33, stored as 33 days. An AverageMiles of zero never gets there: the
        ' last date there is. A mileage already past IntMiles gives a date in the past.
        If AverageMiles = 0 Then
            DtmNextServiceDate = Date.MaxValue.Date
        Else
            IntDateAdd = IntDiff / AverageMiles
            DtmNextServiceDate = DateAdd(DateInterval.Day, IntDateAdd, Today)
        End If
        ' The day count runs from today to the computed date; it is zero when the date is today.
        IntDifDays = DateDiff(DateInterval.Day, Today, DtmNextServiceDate)
        ' Also stored through the property so that later reads of ServiceDate return the new date.
        ServiceDate = DtmNextServiceDate
        Return ServiceDate

    End Function
End Class
