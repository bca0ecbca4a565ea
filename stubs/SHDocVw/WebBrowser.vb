' Stand-in for Internet Explorer's ActiveX browser control (AxSHDocVw.AxWebBrowser) and the two
' SHDocVw enumerations that FrmSchedule passes to it. There is no COM here: this control fetches
' the page over HTTP (through the default proxy) and shows its text, keeps the pages seen for
' GoBack and GoForward, and "prints" by writing the shown text to standard output.
Imports System.ComponentModel
Imports System.Net
Imports System.Text.RegularExpressions
Imports System.Windows.Forms

Namespace SHDocVw
    Public Enum OLECMDID
        OLECMDID_PRINT = 6
    End Enum

    Public Enum OLECMDEXECOPT
        OLECMDEXECOPT_DODEFAULT = 0
    End Enum
End Namespace

Namespace AxSHDocVw
    Public Class AxWebBrowser
        Inherits TextBox
        Implements ISupportInitialize

        Private ReadOnly History As New List(Of String)
        Private Position As Integer = -1

        Public Sub New()
            Multiline = True
            Me.ReadOnly = True
            ScrollBars = ScrollBars.Vertical
        End Sub

        ' The designer hands in the saved ActiveX state; there is none to keep.
        Public Property OcxState As AxHost.State

        Public Sub Navigate(ByVal URL As String)
            History.RemoveRange(Position + 1, History.Count - Position - 1)
            History.Add(URL)
            Position = History.Count - 1
            Show(URL)
        End Sub

        Public Sub GoBack()
            If Position <= 0 Then Throw New InvalidOperationException("Unspecified error")
            Position -= 1
            Show(History(Position))
        End Sub

        Public Sub GoForward()
            If Position >= History.Count - 1 Then Throw New InvalidOperationException("Unspecified error")
            Position += 1
            Show(History(Position))
        End Sub

        Public Sub ExecWB(ByVal cmdID As SHDocVw.OLECMDID, ByVal cmdexecopt As SHDocVw.OLECMDEXECOPT)
            If cmdID = SHDocVw.OLECMDID.OLECMDID_PRINT Then Console.Out.WriteLine(Text)
        End Sub

        Private Overloads Sub Show(ByVal URL As String)
            Dim Page As String
            Try
                Using Client As New WebClient
                    Page = Client.DownloadString(URL)
                End Using
                Page = WebUtility.HtmlDecode(Regex.Replace(Page, "<[^>]*>", ""))
            Catch ex As WebException
                Page = "This page cannot be displayed." & vbCrLf & URL & vbCrLf & ex.Message
            End Try
            Text = Regex.Replace(Page.Trim(), "\s*\n\s*", vbCrLf)
        End Sub

        Private Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Private Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
