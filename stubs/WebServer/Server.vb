' Stand-in for the web sites the programs read: the publisher's site (states, cities, affiliates
' and their settings) and the schedule sites named by settings.xml (schedule.xml, checksheet.asp
' and the index page). It is reached as the programs' HTTP proxy, so the URLs in the code and the
' data stay as written, and it serves the files under the folder given, laid out by host and
' path. checksheet.asp?miles=N is built from the schedule.xml beside it.
' Usage: WebServer.exe <port> <folder>; it listens on 127.0.0.1 only.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Xml

Module Server
    Sub Main(ByVal Args() As String)
        Dim Root As String = Path.GetFullPath(Args(1))
        Dim Listener As New TcpListener(IPAddress.Loopback, CInt(Args(0)))
        Listener.Start()
        Do
            Using Client As TcpClient = Listener.AcceptTcpClient()
                Try
                    Answer(Client.GetStream(), Root)
                Catch ex As IOException
                End Try
            End Using
        Loop
    End Sub

    Private Sub Answer(ByVal Stream As NetworkStream, ByVal Root As String)
        Dim Reader As New StreamReader(Stream, Encoding.ASCII)
        Dim Request As String = Reader.ReadLine()
        ' A connection that sends nothing (a check that the server is up) gets no answer.
        If Request Is Nothing Then Exit Sub
        Dim Target As String = Request.Split(" "c)(1)
        Dim Host As String = ""
        Dim Header As String = Reader.ReadLine()
        Do While Header <> ""
            If Header.StartsWith("Host:", StringComparison.OrdinalIgnoreCase) Then Host = Header.Substring(5).Trim()
            Header = Reader.ReadLine()
        Loop
        ' A proxy request names the whole URL; a direct one only the path.
        Dim Url As New Uri(If(Target.StartsWith("/"), "http://" & Host & Target, Target))
        Dim FilePath As String = Path.Combine(Root, Url.Host, Uri.UnescapeDataString(Url.AbsolutePath).TrimStart("/"c))
        Dim Status As String = "200 OK"
        Dim Body As String
        Dim Schedule As String = Path.Combine(Path.GetDirectoryName(FilePath), "schedule.xml")
        If Path.GetFileName(FilePath) = "checksheet.asp" And File.Exists(Schedule) Then
            Body = CheckSheet(Schedule, Regex.Match(Url.Query, "miles=([^&]*)").Groups(1).Value)
        ElseIf File.Exists(FilePath) Then
            Body = File.ReadAllText(FilePath)
        Else
            Status = "404 Not Found"
            Body = "<html><body>Not Found: " & WebUtility.HtmlEncode(Url.ToString()) & "</body></html>"
        End If
        Dim Bytes As Byte() = Encoding.UTF8.GetBytes(Body)
        Dim Head As Byte() = Encoding.ASCII.GetBytes("HTTP/1.0 " & Status & vbCrLf & "Content-Length: " & Bytes.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
        Stream.Write(Head, 0, Head.Length)
        Stream.Write(Bytes, 0, Bytes.Length)
    End Sub

    ' The check sheet of the schedule entry whose miles (its first attribute) is Miles, listing
    ' the work that entry holds.
    Private Function CheckSheet(ByVal Schedule As String, ByVal Miles As String) As String
        Dim Doc As New XmlDocument
        Doc.Load(Schedule)
        Dim Page As New StringBuilder("<html><body>")
        For Each Entry As XmlNode In Doc.DocumentElement.ChildNodes
            If Entry.Attributes(0).Value = Miles Then
                Page.AppendLine("<h2>Check Sheet for " & Miles & " Miles</h2><ul>")
                For Each Work As XmlNode In Entry.ChildNodes
                    Page.AppendLine("<li>" & WebUtility.HtmlEncode(Work.InnerText) & "</li>")
                Next
                Return Page.Append("</ul></body></html>").ToString()
            End If
        Next
        Return Page.Append("<p>No check sheet is scheduled at " & WebUtility.HtmlEncode(Miles) & " miles.</p></body></html>").ToString()
    End Function
End Module
