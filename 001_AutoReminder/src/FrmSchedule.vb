' Shows a maintenance check sheet for a chosen mileage in an embedded browser. On load it
' downloads schedule.xml from the schedule site and saves a copy in the current directory. It then
' fills the mileage list from the IDAuto schedule and preselects IntMileage, so the caller must
' set IntMileage before showing the form. Choosing a mileage sends the browser to the check sheet
' for that mileage, and the toolbar buttons go back, go forward, go home and print.
Imports Microsoft.VisualBasic
Imports System.Xml
Imports System.Drawing.Image
Imports AxSHDocVw
Imports SHDocVw
Imports IDAuto
Imports System.Data.SqlClient

Public Class FrmSchedule
    Dim schedAutos As New IDAuto.IDAuto

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub FrmSchedule_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim xmldoc As New XmlDocument
        ' With no resolver, references inside the document to external DTDs or entities are not
        ' fetched.
        xmldoc.XmlResolver = Nothing
        Try
            xmldoc.Load(AutoReminder.StrScheduleWebSite & "/schedule.xml")
            xmldoc.Save(CurDir() & "/schedule.xml")
        Catch
            MsgBox("Internet Connection not present. Trans-Roster is currently working offline." & _
            vbCrLf & "Check sheet may not be available for current mileage. " & vbCrLf & "Establish internet connection and try again.")
        End Try
        ' The logo path depends on the current directory and sits outside the Try.
        Piclogo.Image = Image.FromFile(CurDir() & "/img/logo.bmp")
        StrSchedText = "Auto Maintenance Schedule"
        LblMileage.Text = StrSchedText
        ShowWarnMessage()
        ' IntMileage comes from ModMain.Main, which sets it just before ShowDialog.
        Me.Text = "Scheduled Maintenance for " & CStr(IntMileage) & " Miles"
        With schedAutos
            .OpenSchedule()
            ' The loop variable is the xMileage member itself, so it still holds the last entry
            ' after the loop; the first attribute of each entry becomes a list item.
            For Each .xMileage In .MileageList
                CmbMileage.Items.Add(.xMileage.Attributes(0).Value)
            Next
        End With
        CmbMileage.Text = CStr(IntMileage)
    End Sub
    Private Sub CmbMileage_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbMileage.SelectedIndexChanged
        ' The combo text goes into the query unchanged, e.g. 30000 gives
        ' checksheet.asp?miles=30000.
        WebMaintenance.Navigate(AutoReminder.StrScheduleWebSite & "/checksheet.asp?miles=" & CmbMileage.Text)
        Me.Text = "Scheduled Maintenance for " & CmbMileage.Text & " Miles"
    End Sub

    Private Sub TbNavigate_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles TbNavigate.ButtonClick
        Dim strButtonClick As String
        ' Tags that match no case below make the click do nothing.
        strButtonClick = e.Button.Tag
        Select Case strButtonClick
            Case "forward"
                ' Moving past either end of the history raises an error; it is skipped here, so
                ' the click has no effect.
                On Error Resume Next
                WebMaintenance.GoForward()
            Case "back"
                On Error Resume Next
                WebMaintenance.GoBack()
            Case "home"
                WebMaintenance.Navigate(StrIndexPath)
            Case "print"
                Call PrintCheckSheet()
        End Select

    End Sub
    Private Sub PrintCheckSheet()
        Try
            ' DODEFAULT leaves it to the browser whether to prompt before printing; any failure is
            ' shown in a message box.
            WebMaintenance.ExecWB(OLECMDID.OLECMDID_PRINT, OLECMDEXECOPT.OLECMDEXECOPT_DODEFAULT)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error When trying to Print", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

End Class
