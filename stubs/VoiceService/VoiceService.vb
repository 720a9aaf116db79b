' Stand-in for the voice web service that ZENSADEX talks to: an HttpListener on 127.0.0.1 that keeps
' a mailbox, read at start from an XML file, and answers the requests that googleVoice makes.
' Usage: VoiceService PORT MAILBOX.xml (PORT 0 takes a free port). It prints the address it
' listens on, then each call and SMS that it is asked for.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Xml

Module VoiceService
    Private mailbox As XmlDocument
    Private mailboxFolder As String
    Private ReadOnly token As String = Guid.NewGuid().ToString("N")
    Private ReadOnly rnrSe As String = Guid.NewGuid().ToString("N")
    Private callPending As Boolean

    Sub Main(ByVal args As String())
        Dim port As Integer = CInt(args(0))
        If port = 0 Then
            Dim probe As New TcpListener(IPAddress.Loopback, 0)
            probe.Start()
            port = CType(probe.LocalEndpoint, IPEndPoint).Port
            probe.Stop()
        End If
        mailbox = New XmlDocument
        mailbox.Load(args(1))
        mailboxFolder = Path.GetDirectoryName(Path.GetFullPath(args(1)))

        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Console.WriteLine("Listening on http://127.0.0.1:" & port)
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Try
                Answer(context)
            Catch ex As Exception
                Console.WriteLine("Error: " & ex.Message)
                context.Response.Abort()
            End Try
        Loop
    End Sub

    Private Sub Answer(ByVal c As HttpListenerContext)
        Dim url As String = c.Request.Url.AbsolutePath
        Dim form As Dictionary(Of String, String) = ReadForm(c.Request)

        If url = "/accounts/ClientLogin" Then
            Dim account As XmlElement = mailbox.DocumentElement("account")
            If Field(form, "Email") = account.GetAttribute("email") And Field(form, "Passwd") = account.GetAttribute("password") Then
                ' The reply has only the SID and Auth lines, and only Email and Passwd are
                ' checked; ClientLogin also returns an LSID line.
                Reply(c, 200, "SID=" & Guid.NewGuid().ToString("N") & vbLf & "Auth=" & token & vbLf)
            Else
                Reply(c, 403, "Error=BadAuthentication" & vbLf)
            End If
            Return
        End If

        ' Everything else needs the token, and every POST the _rnr_se of the /voice/ page too.
        If c.Request.Headers("Authorization") <> "GoogleLogin auth=" & token Or (c.Request.HttpMethod = "POST" And Field(form, "_rnr_se") <> rnrSe) Then
            Reply(c, 401, "Unauthorized")
            Return
        End If

        Dim message As XmlElement = FindMessage(Field(form, "messages"))
        Select Case url
            Case "/voice/"
                ' This page holds nothing but the hidden _rnr_se field, where the real /voice/
                ' page is a full web page that carries this value among much else.
                Reply(c, 200, "<html><body><form><input name=""_rnr_se"" type=""hidden"" value=""" & rnrSe & """/></form></body></html>")
            Case "/voice/inbox/recent/voicemail/"
                Reply(c, 200, Feed("voicemail"))
            Case "/voice/inbox/recent/sms/"
                Reply(c, 200, Feed("sms"))
            Case "/voice/inbox/mark/"
                If message IsNot Nothing Then message.SetAttribute("read", If(Field(form, "read") = "1", "true", "false"))
                Reply(c, 200, "{""ok"":" & (message IsNot Nothing).ToString().ToLower() & "}")
            Case "/voice/inbox/deleteMessages/"
                If message IsNot Nothing Then message.SetAttribute("trash", "true")
                Reply(c, 200, "{""ok"":" & (message IsNot Nothing).ToString().ToLower() & "}")
            Case "/voice/call/connect/"
                Dim outgoing As String = Field(form, "outgoingNumber")
                Dim forwarding As String = Field(form, "forwardingNumber")
                If outgoing = "" Or forwarding = "" Then
                    Reply(c, 200, "{""ok"":false}")
                Else
                    ' No phone is rung: the request is only printed. One flag stands for at most
                    ' one pending call, so a second connect replaces the first rather than adding
                    ' to it.
                    callPending = True
                    Console.WriteLine("Call requested: ringing " & forwarding & " to connect " & outgoing)
                    Reply(c, 200, "{""ok"":true,""data"":{""code"":0}}")
                End If
            Case "/voice/call/cancel/"
                Console.WriteLine(If(callPending, "Call cancelled", "No call to cancel"))
                Reply(c, 200, If(callPending, "{ ""ok"" : true }", "{ ""ok"" : false }"))
                callPending = False
            Case "/voice/sms/send/"
                SendSms(Field(form, "phoneNumber"), Field(form, "text"))
                Reply(c, 200, "{""ok"":true}")
            Case Else
                Dim recording As XmlElement = Nothing
                If url.StartsWith("/voice/media/send_voicemail/") Then recording = FindMessage(Uri.UnescapeDataString(url.Substring(28)))
                If recording Is Nothing OrElse recording.Name <> "voicemail" Then
                    Reply(c, 404, "Not found")
                Else
                    Dim bytes As Byte() = File.ReadAllBytes(Path.Combine(mailboxFolder, recording.GetAttribute("recording")))
                    c.Response.ContentType = "audio/mpeg"
                    c.Response.OutputStream.Write(bytes, 0, bytes.Length)
                    c.Response.Close()
                End If
        End Select
    End Sub

    Private Function ReadForm(ByVal request As HttpListenerRequest) As Dictionary(Of String, String)
        Dim form As New Dictionary(Of String, String)
        If Not request.HasEntityBody Then Return form
        For Each pair As String In New StreamReader(request.InputStream).ReadToEnd().Split("&"c)
            Dim parts As String() = pair.Split({"="c}, 2)
            If parts.Length = 2 Then form(parts(0)) = Uri.UnescapeDataString(parts(1).Replace("+", " ")).Trim()
        Next
        Return form
    End Function

    Private Function Field(ByVal form As Dictionary(Of String, String), ByVal name As String) As String
        Dim value As String = ""
        form.TryGetValue(name, value)
        Return value
    End Function

    Private Function FindMessage(ByVal id As String) As XmlElement
        Return mailbox.DocumentElement.ChildNodes.OfType(Of XmlElement).FirstOrDefault(Function(m) id <> "" And m.GetAttribute("id") = id)
    End Function

    Private Sub Reply(ByVal c As HttpListenerContext, ByVal status As Integer, ByVal body As String)
        Dim bytes As Byte() = Encoding.UTF8.GetBytes(body)
        c.Response.StatusCode = status
        c.Response.OutputStream.Write(bytes, 0, bytes.Length)
        c.Response.Close()
    End Sub

    ''' <summary>
    ''' The messages of one kind that are not in the trash, as json fields and html blocks in the
    ''' shape that googleVoice.parseJsonToGVM and getHTMLforId read: one html line for each piece,
    ''' and an SMS row as sender, a skipped line, text and time, with one line between two rows.
    ''' </summary>
    Private Function Feed(ByVal kind As String) As String
        Dim json As New StringBuilder
        Dim html As New StringBuilder
        Dim messages As List(Of XmlElement) = mailbox.DocumentElement.GetElementsByTagName(kind).OfType(Of XmlElement).Where(Function(m) m.GetAttribute("trash") <> "true").ToList()
        For Each m As XmlElement In messages
            Dim id As String = m.GetAttribute("id")
            Dim time As DateTime = DateTimeOffset.FromUnixTimeMilliseconds(CLng(m.GetAttribute("time"))).LocalDateTime
            If json.Length > 0 Then json.Append(",")
            json.AppendFormat("""{0}"":{{""id"":""{0}"",""phoneNumber"":""{1}"",""displayNumber"":""{2}"",""startTime"":""{3}"",""displayStartDateTime"":""{4:M/d/yy h:mm tt}"",""displayStartTime"":""{4:h:mm tt}"",""relativeStartTime"":""{5}"",""note"":"""",""star"":false,""labels"":[""inbox"",""{6}""],""type"":{7},""children"":"""",""isRead"":{8},""isSpam"":false,""isTrash"":false}}",
                              id, m.GetAttribute("number"), m.GetAttribute("display"), m.GetAttribute("time"), time, Ago(time), kind, If(kind = "sms", 10, 2), m.GetAttribute("read"))

            html.AppendLine("<div id=""" & id & """ class=""gc-message"">")
            html.AppendLine("<div class=""gc-message-location""><a href=""#"" target=""_blank"">" & m.GetAttribute("location") & "</a></div>")
            html.AppendLine("<div class=""gc-message-message-display"">")
            If kind = "voicemail" Then
                html.AppendLine("<span class=""gc-word-list"">")
                html.AppendLine(m.InnerText)
                html.AppendLine("</span></div>")
            Else
                For Each row As XmlElement In m.GetElementsByTagName("row")
                    html.AppendLine()
                    html.AppendLine("<div class=""gc-message-sms-row"">")
                    html.AppendLine("<span class=""gc-message-sms-from"">")
                    html.AppendLine(row.GetAttribute("from") & ":")
                    html.AppendLine("</span>")
                    html.AppendLine("<span class=""gc-message-sms-text"">" & row.InnerText & "</span>")
                    html.AppendLine("<span class=""gc-message-sms-time"">" & row.GetAttribute("time") & "</span>")
                    html.AppendLine("</div>")
                Next
                html.AppendLine("</div>")
            End If
            html.AppendLine("</div>")
        Next
        Return "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbLf & "<response>" & vbLf &
               "<json><![CDATA[{""messages"":{" & json.ToString() & "},""totalSize"":" & messages.Count & ",""resultsPerPage"":10}]]></json>" & vbLf &
               "<html><![CDATA[" & html.ToString() & "]]></html>" & vbLf & "</response>"
    End Function

    Private Function Ago(ByVal time As DateTime) As String
        Dim span As TimeSpan = DateTime.Now - time
        If span.TotalDays >= 1 Then Return Int(span.TotalDays) & " day(s) ago"
        If span.TotalHours >= 1 Then Return Int(span.TotalHours) & " hour(s) ago"
        Return Int(span.TotalMinutes) & " minute(s) ago"
    End Function

    ''' <summary>Adds the text from "Me" to the thread of that number, or to a new thread.</summary>
    Private Sub SendSms(ByVal number As String, ByVal text As String)
        Dim wanted As String = Digits(number)
        Dim thread As XmlElement = mailbox.DocumentElement.GetElementsByTagName("sms").OfType(Of XmlElement).FirstOrDefault(
            Function(t) wanted <> "" And (Digits(t.GetAttribute("number")).EndsWith(wanted) Or wanted.EndsWith(Digits(t.GetAttribute("number")))))
        If thread Is Nothing Then
            thread = mailbox.CreateElement("sms")
            thread.SetAttribute("id", Guid.NewGuid().ToString("N").Substring(0, 16))
            thread.SetAttribute("number", If(wanted.Length = 10, "+1", "+") & wanted)
            thread.SetAttribute("display", number)
            thread.SetAttribute("read", "true")
            mailbox.DocumentElement.AppendChild(thread)
        End If
        thread.SetAttribute("time", DateTimeOffset.Now.ToUnixTimeMilliseconds().ToString())
        thread.SetAttribute("trash", "false")
        Dim row As XmlElement = mailbox.CreateElement("row")
        row.SetAttribute("from", "Me")
        row.SetAttribute("time", DateTime.Now.ToString("h:mm tt"))
        row.InnerText = text
        thread.AppendChild(row)
        Console.WriteLine("SMS to " & number & ": " & text)
    End Sub

    Private Function Digits(ByVal number As String) As String
        Return New String(number.Where(AddressOf Char.IsDigit).ToArray())
    End Function
End Module
