' Keeps settings shared across the program in module-level fields, along with two helpers.
' GetSettings loads settings.xml from the current directory. It fills the logo, index path, web
' path and registration flag from the attributes of the root's first child element, by position.
' If loading fails, it shows the error and only BoolEval is reset. OpenEmail builds a mailto URI
' with escaped subject and body and passes it to the Windows shell through ShellExecute.
Imports System.io
Imports System.Reflection
Imports System.Xml
Imports System.Data.OleDb
Imports System.Runtime.InteropServices

Module ModMain
    ''' <summary>
    ''' Win32 show-window code passed as nShowCmd to ShellExecute.
    ''' </summary>
    Const SW_SHOW = 5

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
    Public IntMileage As Integer
    Public Autos As New IDAuto.IDAuto

    Public Sub GetSettings()
        BoolEval = False
        Dim XmlDoc As New Xml.XmlDocument
        Try
            XmlDoc.Load("settings.xml")
        Catch
            MsgBox(Err.Number & vbCrLf & Err.Description)
            Exit Sub
        End Try
        Dim SubNode As XmlNode
        SubNode = XmlDoc.DocumentElement.ChildNodes.Item(0)

        ' Attributes are read by index, so their order in settings.xml decides which field gets
        ' which value.
        StrLogo = SubNode.Attributes().Item(0).InnerXml
        StrIndexPath = SubNode.Attributes().Item(1).InnerXml
        strWebPath = SubNode.Attributes().Item(2).InnerXml
        ' CBool throws if the fourth attribute's text is not convertible to Boolean, such as
        ' "True" or "1".
        BoolRegistered = CBool(SubNode.Attributes().Item(3).InnerXml)
        StrScheduleWebSite = strWebPath
    End Sub

    Public Sub ShowWarnMessage()
        MsgBox("This Schedule does not necessarily reflect the schedule that is recommended by your manufacturer." & vbCrLf & _
               "Please refer to you owners manual for manufacturer recommendations.", MsgBoxStyle.Exclamation, "Maintenance Notice:")
    End Sub

    Private Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, _
         ByVal lpOperation As String, _
         ByVal lpFile As String, _
         ByVal lpParameters As String, _
         ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer

    Public Function OpenEmail(ByVal EmailAddress As String, Optional ByRef Subject As String = _
                              "", Optional ByRef Body As String = "") As Boolean
        '   Open the default email client, with the option of having subject
        '   and body text filled in for the user.
        Dim ReturnValue As Integer
        Dim TempMailAddress As String
        '   Format the mail address
        TempMailAddress = EmailAddress
        ' The check ignores case, so "MailTo:x" is left unchanged rather than prefixed again.
        If LCase(Left(TempMailAddress, 7)) <> "mailto:" Then _
            TempMailAddress = "mailto:" & TempMailAddress
        If Subject <> "" Then TempMailAddress = TempMailAddress & "?subject=" & _
                            Uri.EscapeDataString(Subject)
        If Body <> "" Then
            ' Body joins with "&" only after a subject, for example subject "Hi" and body "a b"
            ' give "mailto:x?subject=Hi&body=a%20b".
            TempMailAddress = TempMailAddress & _
                              IIf(Subject = "", "?", "&")
            TempMailAddress = TempMailAddress & "body=" & Uri.EscapeDataString(Body)
        End If
        ' ShellExecute returns a value greater than 32 on success and 32 or less on failure.
        ReturnValue = ShellExecute(0, "open", TempMailAddress, Nothing, Nothing, SW_SHOW)
        '   If there is an error, return False
        Return ReturnValue > 32
    End Function
End Module
