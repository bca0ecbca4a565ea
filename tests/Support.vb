Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: a fresh copy of the program folder to work in, the controls of a form
''' by name, and the answers to the dialogs that the code opens.
''' </summary>
Public Module Support
    ' The build's program folder, and the data that the build lays in it.
    Public ReadOnly ProgramFolder As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../bin"))
    Public ReadOnly DataFolder As String = Path.GetFullPath(Path.Combine(ProgramFolder, "../004_WindowsApplication2/data"))

    ''' <summary>
    ''' Lays the programs and their shipped data, with the autos given, in a new temporary folder
    ''' and makes it the working folder.
    ''' </summary>
    Public Function LayFolder(Optional ByVal AutosXml As String = "") As String
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "transroster-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(Folder, "logs"))
        For Each Source As String In Directory.GetFiles(ProgramFolder)
            File.Copy(Source, Path.Combine(Folder, Path.GetFileName(Source)))
        Next
        For Each Source As String In Directory.GetFiles(DataFolder, "*", SearchOption.AllDirectories)
            Dim Target As String = Folder & Source.Substring(DataFolder.Length)
            Directory.CreateDirectory(Path.GetDirectoryName(Target))
            File.Copy(Source, Target, True)
        Next
        File.WriteAllText(Path.Combine(Folder, "autos.xml"), "<autos>" & AutosXml & "</autos>")
        Directory.SetCurrentDirectory(Folder)
        Return Folder
    End Function

    ''' <summary>An auto record in the order AddAuto writes it.</summary>
    Public Function AutoXml(ByVal Vin As String, ByVal Mileage As Integer, ByVal Average As Integer, ByVal LastDate As Date, ByVal ServiceMiles As Integer) As String
        Return "<auto><year>2015</year><make>HONDA</make><model>CIVIC</model><vin>" & Vin & "</vin><mileage>" & Mileage &
            "</mileage><average>" & Average & "</average><lastdate>" & CStr(LastDate) & "</lastdate><servicemiles>" & ServiceMiles &
            "</servicemiles><ServiceComplete>False</ServiceComplete></auto>"
    End Function

    Public Function Ctl(Of T As Control)(ByVal Owner As Control, ByVal Name As String) As T
        Return CType(Owner.Controls.Find(Name, True)(0), T)
    End Function

    ''' <summary>Raises KeyPress on a control, as a key typed into it does before the key reaches its text.</summary>
    Public Sub PressKey(ByVal Target As Control, ByVal Key As Char)
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Target, New Object() {New KeyPressEventArgs(Key)})
    End Sub

    ''' <summary>Lets the form's queued work run.</summary>
    Public Sub Pump()
        For i As Integer = 1 To 5
            Application.DoEvents()
        Next
    End Sub

    ''' <summary>Shows transroster's main window as the program does, Cancel answering its activation.</summary>
    Public Function OpenMain(ByVal Answers As Dialogs) As WindowsApplication2.FrmMain
        Answers.Add(New Action(Of Form)(AddressOf CancelActivation))
        Answers.Add(DialogResult.OK)
        Return ShowMain()
    End Function

    ''' <summary>Shows transroster's main window as a new start of the program does.</summary>
    Public Function ShowMain() As WindowsApplication2.FrmMain
        AutoReminder.ModMain.Autos = New IDAuto.IDAuto
        Dim Main As New WindowsApplication2.FrmMain
        Main.Show()
        Pump()
        Return Main
    End Function

    Public Sub CancelActivation(ByVal Activate As Form)
        Ctl(Of Button)(Activate, "CmdCancel").PerformClick()
    End Sub

    ''' <summary>Runs the test's steps with the web sites out of reach: nothing listens on port 1.</summary>
    Public Sub Offline(ByVal Steps As Action)
        Dim Proxy As Net.IWebProxy = Net.WebRequest.DefaultWebProxy
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy("http://127.0.0.1:1")
        Try
            Steps()
        Finally
            Net.WebRequest.DefaultWebProxy = Proxy
        End Try
    End Sub
End Module

''' <summary>
''' Answers each modal window that opens while it is in use, in turn: a DialogResult closes a
''' message box with that button, a Sub handles any other window. Every message and title seen is
''' kept; a window with no answer left is closed with Cancel, so no test waits on it.
''' </summary>
Public Class Dialogs
    Implements IDisposable

    Public ReadOnly Seen As New List(Of String)
    Private ReadOnly Answers As New Queue(Of Object)
    Private ReadOnly Answered As New HashSet(Of Form)
    Private WithEvents Watch As New Timer With {.Interval = 50, .Enabled = True}

    Public Sub New(ByVal ParamArray Given() As Object)
        For Each Answer As Object In Given
            Add(Answer)
        Next
    End Sub

    Public Sub Add(ByVal Answer As Object)
        Answers.Enqueue(Answer)
    End Sub

    Private Sub Watch_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Watch.Tick
        For Each Open As Form In Application.OpenForms.Cast(Of Form)().Reverse().ToList()
            If Not Open.Modal OrElse Not Open.Visible OrElse Answered.Contains(Open) Then Continue For
            Answered.Add(Open)
            Dim Text As FieldInfo = Open.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            Seen.Add(If(Text Is Nothing, Open.Text, CStr(Text.GetValue(Open))))
            Dim Answer As Object = If(Answers.Count > 0, Answers.Dequeue(), DialogResult.Cancel)
            ' Answered after this tick returns: a window that the answer opens needs the timer again.
            Open.BeginInvoke(New MethodInvoker(Sub()
                                                   If TypeOf Answer Is DialogResult Then
                                                       Open.DialogResult = CType(Answer, DialogResult)
                                                   Else
                                                       CType(Answer, Action(Of Form))(Open)
                                                   End If
                                               End Sub))
            Exit For
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Watch.Dispose()
    End Sub
End Class
