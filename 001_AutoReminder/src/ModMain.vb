' Starts the program by reading settings into the module's shared fields and loading the autos.
' For each auto it estimates today's mileage to decide whether service is due. For a due auto it
' sets IntMileage and shows FrmSchedule modally, so autos are handled one at a time. GetSettings
' must run first, because the form builds its URLs from StrScheduleWebSite and StrIndexPath.
' OpenEmail builds a mailto URI and hands it to the shell.
Imports System.Xml
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports IDAuto
Public Module ModMain
    Public BoolEval As Boolean
    Public StrLogFile As String
    Public StrLogo As String
    Public StrMake As String
    Public StrServiceCenter As String
    Public StrCost As String
    Public StrScheduleWebSite As String
    Public StrSchedText As String
    Public strWebPath As String
    Public StrIndexPath As String
    Public BoolRegistered As Boolean
    Public DtmLogDate As Date
    ''' <summary>
    ''' Holds the service mileage of the auto being shown; FrmSchedule uses it for its title and its
    ''' starting selection.
    ''' </summary>
    Public IntMileage As Integer
    Public Autos As New IDAuto.IDAuto
    ''' <summary>
    ''' Opens the schedule at the service miles of each auto whose mileage, carried forward from
    ''' its last date at its daily average, has reached them.
    ''' </summary>
    <STAThread()> _
    Sub Main()
        ' If the settings file fails to load, the paths stay empty and the loop still runs.
        GetSettings()
        Autos.LoadAutos()
        For Each Autos.xAuto In Autos.AutoList
            ' Values are read by child position 4 to 7, so the auto XML must keep that order; the
            ' texts are converted implicitly, and a non-numeric value or a bad date raises an
            ' error.
            Autos.CurrentMileage = Autos.xAuto.ChildNodes.Item(4).InnerText
            Autos.AverageMiles = Autos.xAuto.ChildNodes.Item(5).InnerText
            Autos.ServiceDate = Autos.xAuto.ChildNodes.Item(6).InnerText
            Autos.ServiceMiles = Autos.xAuto.ChildNodes.Item(7).InnerText
            ' DateDiff counts whole days since the service date, e.g. 30000 current miles, 40 a
            ' day and 100 days give 30000 + 4000 = 34000, so the auto is due if ServiceMiles is
            ' 34000 or less.
            If Autos.CurrentMileage + (DateDiff(DateInterval.Day, Autos.ServiceDate, Today) * Autos.AverageMiles) >= Autos.ServiceMiles Then
                IntMileage = Autos.ServiceMiles
                Dim Schedule As New FrmSchedule
                ' ShowDialog blocks until the form closes, and only then is the next auto checked.
                Schedule.ShowDialog()
            End If
        Next
    End Sub
    Sub GetSettings()
        BoolEval = False
        Dim xmlDoc As New Xml.XmlDocument
        Try
            xmlDoc.Load("settings.xml")
        Catch
            MsgBox(Err.Number & vbCrLf & Err.Description)
            Exit Sub
        End Try
        ' Settings come from the attributes of the root's first child, read by position: logo,
        ' index path, web path, registered flag.
        Dim settingsNode As XmlNode = xmlDoc.DocumentElement.ChildNodes(0)
        StrLogo = settingsNode.Attributes(0).InnerXml
        StrIndexPath = settingsNode.Attributes(1).InnerXml
        strWebPath = settingsNode.Attributes(2).InnerXml
        ' The attribute text is converted to Boolean implicitly, so it must read as one, such as
        ' True or False.
        BoolRegistered = (settingsNode.Attributes(3).InnerXml)
        StrScheduleWebSite = strWebPath
    End Sub
    Sub ShowWarnMessage()
        MsgBox("This Schedule does not necessarily reflect the schedule that is recommended by your manufacturer." & vbCrLf & "Please refer to you owners manual for manufacturer recommendations.", MsgBoxStyle.Exclamation, "Maintenance Notice:")
    End Sub
#Region " Open Email "

    Private Declare Function ShellExecute Lib "shell32.dll" _
Alias "ShellExecuteA" (ByVal hwnd As Integer, _
ByVal lpOperation As String, _
ByVal lpFile As String, _
ByVal lpParameters As String, _
ByVal lpDirectory As String, _
ByVal nShowCmd As Integer) As Integer

    Private Const SW_SHOW = 5
    Function OpenEmail(ByVal EmailAddress As String, Optional ByRef Subject As String = "", Optional ByRef Body As String = "") As Boolean
        Dim lError As Integer
        Dim sCommand As String

        sCommand = EmailAddress
        ' The prefix check ignores case, so an address already given as a mailto URI is not
        ' prefixed twice.
        If LCase(Left(sCommand, 7)) <> "mailto:" Then
            sCommand = "mailto:" & sCommand
        End If
        If Subject <> "" Then
            sCommand = sCommand & "?subject=" & Uri.EscapeDataString(Subject)
        End If

        If Body <> "" Then
            sCommand = sCommand & _
                IIf(Subject = "", "?", "&")
            sCommand = sCommand & "body=" & Uri.EscapeDataString(Body)
        End If

        ' Opening a mailto URI starts whatever handler the system has registered for it, with no
        ' owner window.
        lError = ShellExecute(0&, "open", sCommand, vbNullString, vbNullString, SW_SHOW)
        ' ShellExecute returns above 32 on success.
        OpenEmail = (lError > 32)

    End Function
#End Region
End Module
