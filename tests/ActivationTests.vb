Imports System.Xml

''' <summary>Activation: FrmActivate as transroster shows it at start, with the stand-in web server.</summary>
Public Class ActivationTests

    ''' <summary>
    ''' Opens the main window with its activation answered by choosing the affiliate given and
    ''' activating, then Cancel where the window stays open; the messages get the answers given.
    ''' </summary>
    Private Function Activate(ByVal Affiliate As String, ByVal Answers As Dialogs, ByVal ParamArray Messages() As Object) As WindowsApplication2.FrmMain
        ' Dialogs answers modal windows in turn, so this Sub is the answer to the activation
        ' window. It types the affiliate into CmbAffiliates and presses CmdRegister. CmdCancel is
        ' pressed only if the window is still visible afterwards, so both the closing case and the
        ' staying case finish.
        Answers.Add(New Action(Of Form)(Sub(Form)
                                            Ctl(Of ComboBox)(Form, "CmbAffiliates").Text = Affiliate
                                            Ctl(Of Button)(Form, "CmdRegister").PerformClick()
                                            If Form.Visible Then Ctl(Of Button)(Form, "CmdCancel").PerformClick()
                                        End Sub))
        ' These answers go to the message boxes that appear after the activation window, in order;
        ' any further box is closed by Dialogs with Cancel.
        For Each Message As Object In Messages
            Answers.Add(Message)
        Next
        ' ShowMain puts a fresh IDAuto in ModMain.Autos before showing FrmMain, so each call
        ' starts like a new run of the program.
        Return ShowMain()
    End Function

    ''' <summary>
    ''' For each affiliate, the webpath must reach three places: the first child of settings.xml,
    ''' ModMain.strWebPath, and the main window's link with /index.html added.
    ''' </summary>
    <Theory>
    <InlineData("Boise Auto Care", "http://www.boiseautocare.example/transroster")>
    <InlineData("Roster Auto Club", "http://www.rosterautoclub.example/transroster")>
    Public Sub ActivateNowTakesTheAffiliatesSettings(ByVal Affiliate As String, ByVal WebPath As String)
        Dim Folder As String = LayFolder()
        Using Answers As New Dialogs
            Dim Main = Activate(Affiliate, Answers)
            ' A single title seen means that registering these affiliates raised no message box.
            Assert.Equal({"Activate your Product"}, Answers.Seen)
            Dim Settings As New XmlDocument
            Settings.Load(Path.Combine(Folder, "settings.xml"))
            Assert.Equal(WebPath, Settings.DocumentElement.FirstChild.Attributes("webpath").Value)
            Assert.Equal(WebPath, AutoReminder.ModMain.strWebPath)
            Assert.Equal(WebPath & "/index.html", Ctl(Of LinkLabel)(Main, "LblLink").Text)
            Main.Hide()
        End Using
    End Sub

    ''' <summary>
    ''' An empty choice and an affiliate whose settings cannot be found each raise a message box.
    ''' Seen(1) is the box that follows the activation title, and settings.xml must match its
    ''' earlier text exactly.
    ''' </summary>
    <Theory>
    <InlineData("", "No Affiliate Selected, Please Verify your city and state.")>
    <InlineData("Treasure Valley Lube", "Unable to locate affilliate settings. Default settings will apply.")>
    Public Sub ActivationMistakesKeepTheSettings(ByVal Affiliate As String, ByVal Message As String)
        Dim Folder As String = LayFolder()
        Dim Before As String = File.ReadAllText(Path.Combine(Folder, "settings.xml"))
        Using Answers As New Dialogs
            ' Two OK answers are queued for the boxes that follow activation; the check reads only
            ' the first of them.
            Dim Main = Activate(Affiliate, Answers, DialogResult.OK, DialogResult.OK)
            Assert.Equal(Message, Answers.Seen(1))
            Assert.Equal(Before, File.ReadAllText(Path.Combine(Folder, "settings.xml")))
            Main.Hide()
        End Using
    End Sub

    ''' <summary>
    ''' After Cancel on activation, the reminder that activation is required is the second box, and
    ''' strWebPath holds the publisher's path.
    ''' </summary>
    <Fact>
    Public Sub CancelRestoresTheWebPath()
        LayFolder()
        Using Answers As New Dialogs
            Dim Main = OpenMain(Answers)
            Assert.Equal("Please Note, this product requires activation to function properly.", Answers.Seen(1))
            Assert.Equal("http://www.rosterpublisher.example/transroster", AutoReminder.ModMain.strWebPath)
            Main.Hide()
        End Using
    End Sub

    <Fact>
    Public Sub WithoutTheSiteActivationIsDisabled()
        LayFolder()
        ' Offline points the default proxy at port 1, so every request the activation window makes
        ' fails.
        Offline(Sub()
                    ' Dialogs is created inside Offline, so the proxy is already changed when the
                    ' window loads and shows its no-connection box.
                    Using Answers As New Dialogs(DialogResult.OK)
                        Dim Activation As New WindowsApplication2.FrmActivate
                        Activation.Show()
                        ' Pump lets the window's load work and the timer's OK answer run before
                        ' the checks.
                        Pump()
                        Assert.Equal("Connection not present." & vbCrLf & "Please connect to the internet prior to registration.", Answers.Seen(0))
                        Assert.False(Ctl(Of Button)(Activation, "CmdRegister").Enabled)
                        Activation.Hide()
                    End Using
                End Sub)
    End Sub
End Class
