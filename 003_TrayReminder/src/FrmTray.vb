' Runs a hidden tray-icon form that starts autoreminder.exe at startup and again whenever the date
' has moved past the last check. Load reads the settings and exits if another process with the
' same name exists. It then runs a check, records today in DtmDate and starts Timer2. Timer2's
' single tick hides the form and enables Timer1, whose ticks compare Today with DtmDate. The menu
' items and a double-click on the tray icon start the external programs directly.
Imports System.Reflection
Imports System.io
Imports System.Runtime.InteropServices

Public Class FrmTray

    <STAThread()> _
    Public Shared Sub Main()
        System.Windows.Forms.Application.Run(New FrmTray())
    End Sub
    ''' <summary>
    ''' Date of the last reminder check. It starts at the Date default, which is earlier than any
    ''' real Today.
    ''' </summary>
    Dim DtmDate As Date
    Public Sub New()
        MyBase.New()
        InitializeComponent()

    End Sub

#Region "Trayicon menu"

    Private Sub MnuOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuOpen.Click
        Call Shell("transroster.exe", AppWinStyle.NormalFocus)

    End Sub

    Private Sub MnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuExit.Click
        End
    End Sub

    Private Sub MnuCheck_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuCheck.Click
        Call Shell("autoreminder.exe", AppWinStyle.MinimizedFocus)
    End Sub
#End Region

    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        If Today > DtmDate Then
            ' The timer is off during the check so that no further tick starts another check
            ' before DtmDate is updated.
            Timer1.Enabled = False
            CheckReminders()
            Timer1.Enabled = True
        End If
    End Sub

    Private Sub CheckReminders()
        Me.Visible = False
        ' On the first call DtmDate still holds its default, so Today is later and the reminder
        ' program starts.
        If Today > DtmDate Then Shell("autoreminder.exe", AppWinStyle.NormalFocus)
        DtmDate = Today
    End Sub

    Private Sub FrmTray_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call GetSettings()
        Dim thisProcname As String = Process.GetCurrentProcess.ProcessName
        ' UBound greater than 0 means at least two processes share this name, counting this one.
        If UBound(Process.GetProcessesByName(thisProcname)) > 0 Then
            MsgBox("Reminder is already running.", MsgBoxStyle.Critical, Assembly.GetExecutingAssembly.GetName.Name)
            End
        End If
        CheckReminders()
        DtmDate = Today
        TrayIcon.Visible = True
        Timer2.Enabled = True
    End Sub

    Private Sub TrayIcon_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrayIcon.DoubleClick
        Call Shell("autoreminder.exe", AppWinStyle.NormalFocus)
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Timer1.Enabled = True
        Me.Hide()
        Timer2.Enabled = False
    End Sub
End Class
