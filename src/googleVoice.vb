' Wraps a web voice and SMS service over HTTP and keeps a per-user XML cache of its inbox. The
' first constructor logs in through ClientLogin, storing the auth token and the _rnr_se form
' value; each later call sends the token as a header, and the actions that post form data also
' send _rnr_se. The two request helpers never throw; they return text starting with "Error: ", and
' every caller checks that prefix. getInbox fetches a feed whose XML holds a JSON part and an HTML
' part, merges the parsed messages into the cache file, then rebuilds a list of gvMessage objects
' from that file. Voicemail audio is downloaded into the same cache folder as id.mp3 and played
' through the player passed in.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Security.Cryptography
Imports System.Text.RegularExpressions
Imports System.Xml
Imports WMPLib


''' <summary>
''' Holds the login state, the service base URL and the message lists that callers hand to getInbox;
''' every API call needs a successful login first.
''' </summary>
Public Class googleVoice
    '\\Public functions and vars\\
    'Vars
    Public isConnected As Boolean = False

    'functions
    Public Sub New(ByVal username As String, ByVal password As String, ByRef phoneNum As String)
        ' Login runs at once. phoneNum is taken ByRef, but only its current value is stored, so
        ' later changes to the caller's variable aren't seen.
        Me.phoneNum = phoneNum
        Me.username = username
        logIn(username, password)

        ' token stays empty when the request failed or the reply had no Auth= line, so this is the
        ' only login check; an empty rnr_se is not caught here.
        If token = "" Then
            'THROW NOT REALLY CONNECTED, SOMETHING FUBAR
            Throw New Exception("Could not log in.")
        Else 'Success!
            ' getInbox, requestCall, sendSMS and playVoiceMail test this flag before going online.
            isConnected = True
        End If
    End Sub
    ''' <summary>
    ''' Offline constructor: no login happens and isConnected stays False, so getInbox can only read
    ''' the cache and playback can only use files already downloaded.
    ''' </summary>
    Public Sub New(ByVal username As String)
        Me.username = username
    End Sub

    '\\Private functions and vars\\

    'vars
    Dim token As String = ""
    ''' <summary>
    ''' Stored already URL-encoded by logIn, so callers append it to form data as is.
    ''' </summary>
    Dim rnr_se As String = ""
    Public phoneNum As String = ""
    ''' <summary>
    ''' If with two arguments returns the environment variable when it is not Nothing, otherwise the
    ''' default; each endpoint is built by appending a path to this.
    ''' </summary>
    Dim baseUrl As String = If(Environment.GetEnvironmentVariable("GV_BASE_URL"), "https://www.google.com")
    ''' <summary>
    ''' Used in this class only to look up a friendly name for a message's phone number while
    ''' parsing.
    ''' </summary>
    Public poom As pooAccess = New pooAccess("0", Nothing)
    Dim username As String = ""
    ''' <summary>
    ''' These four public lists are not filled by the class itself; callers pass them to getInbox as
    ''' dest and cacheDest.
    ''' </summary>
    Public inbox As ArrayList = New ArrayList
    Public inboxCache As ArrayList = New ArrayList
    Public sms As ArrayList = New ArrayList
    Public smsCache As ArrayList = New ArrayList

    'functions
    Private Function makePOSTRequest(ByVal url As String, ByVal post As String, Optional headers As String = "") As String
        ' Any failure, including the WebException that GetResponse raises for an HTTP error
        ' status, comes back as a string starting with "Error: " instead of an exception.
        Try
            'Build the request
            Dim wRequest As HttpWebRequest = CType(WebRequest.Create(url), HttpWebRequest)

            'Try to add the REQUEST TOKEN
            If Not headers = "" Then
                ' headers is a single "Name: value" line that Headers.Add parses, so only one
                ' header can be passed.
                wRequest.Headers.Add(headers)
            End If

            'Set others
            wRequest.AllowWriteStreamBuffering = True
            ' Redirects are not followed, so the caller sees whatever the first reply carries.
            wRequest.AllowAutoRedirect = False
            wRequest.Method = "POST"
            ' ContentLength counts characters while StreamWriter writes UTF-8 bytes, so post must
            ' stay ASCII for the two to agree.
            wRequest.ContentLength = post.Length
            wRequest.ContentType = "application/x-www-form-urlencoded"

            'write to the server
            Dim sw As StreamWriter = New StreamWriter(wRequest.GetRequestStream)
            ' The writer has to be closed before GetResponse, because closing it also closes the
            ' request stream and ends the body.
            sw.Write(post)
            sw.Close()

            'reqest data
            Dim wResponse As HttpWebResponse = CType(wRequest.GetResponse, HttpWebResponse)

            'output data
            Dim sr As StreamReader = New StreamReader(wResponse.GetResponseStream)
            Dim wResponseData As String = sr.ReadToEnd()

            wResponse.Close()
            Return wResponseData
        Catch ex As Exception
            Return "Error: " + ex.Message
        End Try
    End Function
    ''' <summary>
    ''' GET counterpart of makePOSTRequest with the same "Error: " convention; AllowAutoRedirect
    ''' keeps its default here, so redirects are followed.
    ''' </summary>
    Private Function makeWebRequest(ByVal url As String, Optional ByVal headers As String = "") As String
        Try
            Dim wRequest As HttpWebRequest = CType(WebRequest.Create(url), HttpWebRequest)

            'Try to add the REQUEST TOKEN
            If Not headers = "" Then
                wRequest.Headers.Add(headers)
            End If

            Dim wResponse As HttpWebResponse = CType(wRequest.GetResponse, HttpWebResponse)

            Dim sr As StreamReader = New StreamReader(wResponse.GetResponseStream)
            Dim wResponseData As String = sr.ReadToEnd()


            wResponse.Close()

            Return wResponseData
        Catch ex As Exception
            Return "Error: " + ex.Message
        End Try
    End Function

#Region "Google Voice API Calls"
    ''' <summary>
    ''' Posts the credentials as form fields. The reply is a set of key=value lines, and everything
    ''' after "Auth=" to the end, minus trailing CR and LF, becomes the token, so Auth has to be the
    ''' last line of the reply.
    ''' </summary>
    Private Sub logIn(ByVal username As String, ByVal password As String)
        Dim url As String = baseUrl + "/accounts/ClientLogin"
        ' Email and password are encoded so that &, = and spaces can't break the form; for
        ' example, a password of "a b&c" is sent as a+b%26c.
        Dim postData As String = "accountType=GOOGLE&Email=" + Me.URLEncode(username) + "&Passwd=" + URLEncode(password) + "&service=grandcentral&source=symelia-ZENSADEX-0.7.5"
        Dim wResponseData As String = makePOSTRequest(url, postData)

        ' An error string or a reply without Auth= leaves token empty, and New then throws.
        If wResponseData.Contains("Auth=") Then
            'gets the token from the respose from google 
            token = wResponseData.Substring(wResponseData.IndexOf("Auth=") + 5).TrimEnd(ControlChars.Cr, ControlChars.Lf)
            ' The token has to exist first, because GetRnrSe sends it as the Authorization header;
            ' the value is encoded once, here.
            rnr_se = URLEncode(GetRnrSe())
        End If
    End Sub

    Private Function GetRnrSe() As String
        'Goes to the grandcentral section to aquire rnr_se
        Dim rnr_seUrl As String = baseUrl + "/voice/"
        ' The token is URL-encoded inside the header value, in the same way every later request
        ' sends it.
        Dim data As String = makeWebRequest(rnr_seUrl, "Authorization: GoogleLogin auth=" + URLEncode(token))

        'parse the data for the rnr_se value
        Return parseGetRnrSe(data)
    End Function
    ''' <summary>
    ''' Finds the hidden _rnr_se input and cuts out its value by quote positions rather than reading
    ''' the regex group. The last quote closes the value; after it is dropped, the new last quote is
    ''' the one that opens the value. For value="abc" the result is abc.
    ''' </summary>
    Private Function parseGetRnrSe(ByVal source As String) As String
        Try
            Dim rnrRegex As Regex = New Regex("name=""_rnr_se"" type=""hidden"" value=""([^""]*)""")
            Dim answer As Match = rnrRegex.Match(source)
            ' With no match, Value is empty and LastIndexOf gives -1, so Substring(0, -1) throws;
            ' the Catch reports this and returns an empty string.
            Dim quotePos As Integer = answer.Value.LastIndexOf("""")

            'strip out the value field of the answer.
            Dim beforeLastQuote As String = answer.Value.Substring(0, quotePos)
            quotePos = beforeLastQuote.LastIndexOf("""")

            Return beforeLastQuote.Substring(quotePos + 1)
        Catch ex As Exception
            Form1.handleError(New Exception("Did not recieve _rnr_se!"))
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' type selects both the feed path and the cache file name; a value other than voicemail or sms
    ''' leaves both empty.
    ''' </summary>
    Public Sub getInbox(ByVal type As String, ByRef dest As ArrayList, ByRef cacheDest As ArrayList, Optional cacheOnly As Boolean = False)
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        'determine which one we need.
        Dim selected As String = ""
        Dim cacheFile As String = ""
        Select Case type
            Case "voicemail"
                selected = "/voice/inbox/recent/voicemail/"
                cacheFile = "\cache\" + username + "-voicemail.xml"
            Case "sms"
                selected = "/voice/inbox/recent/sms/"
                cacheFile = "\cache\" + username + "-sms.xml"
        End Select

        'make the request if Connected
        If isConnected = True And cacheOnly = False Then
            Try
                getGVPage(baseUrl + selected, dest, cacheFile)
            Catch ex As Exception
                'There was an error grabbing the page or parsing it, for now, pass it up.
                Form1.handleError(ex)
            End Try

        End If

        ' Runs even when offline or after a failed refresh, so cacheDest always shows whatever the
        ' cache file holds.
        xmlCacheToArrayList(Form1.APP_PATH + cacheFile, cacheDest)
        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' cacheDest is a path relative to Form1.APP_PATH, in the same form as the cacheFile that
    ''' getInbox builds.
    ''' </summary>
    Public Function changeRead(ByVal id As String, ByVal isRead As Boolean, ByVal cacheDest As String) As Boolean
        'creates the actuall url
        Dim url As String = baseUrl + "/voice/inbox/mark/"
        Dim read As Integer
        ' Marking message abc as read posts messages=abc&read=1&_rnr_se=...; the id is appended
        ' without encoding.
        If isRead = True Then
            read = 1
        Else
            read = 0
        End If
        Dim data As String = "messages=" + id + "&read=" + CStr(read) + "&_rnr_se=" + rnr_se

        'makes the request
        Dim res As String = makePOSTRequest(url, data, "Authorization: GoogleLogin auth=" + URLEncode(token))

        'figures out if the call succeeded
        If Not res.StartsWith("Error:") Then

            'change cache if requested and it exists.
            If File.Exists(Form1.APP_PATH + cacheDest) Then
                ' The cache is touched only after the server accepted the change, so a failed call
                ' leaves the file as it was.
                Dim doc As XmlDocument = New XmlDocument
                Dim fs As FileStream = File.OpenRead(Form1.APP_PATH + cacheDest)
                fs.Position = 0
                doc.Load(fs)
                Dim root As XmlElement = doc.DocumentElement
                ' The read stream is closed before the save, because the same path is deleted and
                ' rewritten below.
                fs.Close()
                fs.Dispose()

                ' The id must already have an element in the cache file. Otherwise messageElement is
                ' Nothing and the exception leaves this function, because this line is outside the
                ' Try.
                Dim messageElement As XmlElement = CType(root.GetElementsByTagName("id-" + id).Item(0), XmlElement)
                ' The stored text is True or False as Boolean.ToString writes it, the same form
                ' parseJsonToGVM stores.
                messageElement.RemoveAttribute("isRead")
                messageElement.SetAttribute("isRead", isRead.ToString)

                Try
                    If File.Exists(Form1.APP_PATH + cacheDest) Then
                        ' The delete is needed because OpenWrite doesn't truncate; a shorter
                        ' document written over the old file would leave the old file's tail
                        ' behind.
                        File.Delete(Form1.APP_PATH + cacheDest)
                    End If
                    Dim f2 As FileStream = File.OpenWrite(Form1.APP_PATH + cacheDest)
                    doc.Save(f2)
                    f2.Close()
                    f2.Dispose()
                Catch ex As Exception
                    Form1.handleError(ex)
                End Try
            End If

            ' True means the server call succeeded, even if rewriting the cache failed and was
            ' reported.
            Return True
        Else
            Form1.handleError(New Exception(res))
            Return False
        End If
    End Function
    ''' <summary>
    ''' Sends the message to trash on the server (trash=1), then removes its cache element and its
    ''' downloaded recording. It has no declared return type, so it returns a boxed Boolean as
    ''' Object.
    ''' </summary>
    Public Function deleteMessage(ByVal id As String, ByVal cacheDest As String)
        'creates the request and url
        Dim url As String = baseUrl + "/voice/inbox/deleteMessages/"
        Dim data As String = "messages=" + id + "&trash=1" + "&_rnr_se=" + rnr_se

        'makes the request
        Dim res As String = makePOSTRequest(url, data, "Authorization: GoogleLogin auth=" + URLEncode(token))

        'figures out if the call succeeded
        If Not res.StartsWith("Error:") Then

            'change cache if requested and it exists.
            If File.Exists(Form1.APP_PATH + cacheDest) Then
                Dim doc As XmlDocument = New XmlDocument
                Dim fs As FileStream = File.OpenRead(Form1.APP_PATH + cacheDest)
                fs.Position = 0
                doc.Load(fs)
                Dim root As XmlElement = doc.DocumentElement
                fs.Close()
                fs.Dispose()

                ' RemoveChild needs the element to be a direct child of root, which holds for the
                ' elements parseJsonToGVM appends; an id without an element throws here, outside
                ' the Try.
                Dim messageElement As XmlElement = CType(root.GetElementsByTagName("id-" + id).Item(0), XmlElement)
                root.RemoveChild(messageElement)

                Try
                    If File.Exists(Form1.APP_PATH + cacheDest) Then
                        File.Delete(Form1.APP_PATH + cacheDest)
                    End If
                    Dim f2 As FileStream = File.OpenWrite(Form1.APP_PATH + cacheDest)
                    doc.Save(f2)
                    f2.Close()
                    f2.Dispose()
                Catch ex As Exception
                    Form1.handleError(ex)
                End Try

                'delete cached voicemail on app_path
                If File.Exists(Form1.APP_PATH + "\cache\" + id + ".mp3") Then
                    File.Delete(Form1.APP_PATH + "\cache\" + id + ".mp3")
                End If
            End If


            Return True
        Else
            Form1.handleError(New Exception(res))
            Return False
        End If
    End Function

    ''' <summary>
    ''' Sends the literal text undefined for both numbers. Success needs the reply to contain ok" :
    ''' true with spaces around the colon, while requestCall and sendSMS look for the compact
    ''' ok":true.
    ''' </summary>
    Public Function cancelCall() As Boolean
        'creates the request and url
        Dim url As String = baseUrl + "/voice/call/cancel/"
        Dim data As String = "outgoingNumber=undefined&forwardingNumber=undefined&cancelType=C2C&_rnr_se=" + rnr_se

        'makes the request
        Dim res As String = makePOSTRequest(url, data, "Authorization: GoogleLogin auth=" + URLEncode(token))

        'figures out if the call succeeded
        If Not res.StartsWith("Error:") Then
            If res.Contains("ok"" : true") Then
                Return True
            Else
                Form1.handleError(New Exception(res))
                Return False
            End If
        Else
            Form1.handleError(New Exception(res))
            Return False
        End If

    End Function


    ''' <summary>
    ''' Asks the service to ring phoneNum, the forwarding number given at construction, and connect
    ''' it to number. A failed guard is reported and then falls out of the Function without a
    ''' Return, which yields the default False.
    ''' </summary>
    Public Function requestCall(ByVal number As String) As Boolean
        If isConnected = True Then
            If Not phoneNum = "" Then
                If Not number = "" Then
                    'creates the request and url
                    Dim url As String = baseUrl + "/voice/call/connect/"
                    ' number and phoneNum are appended without encoding, so they must already be
                    ' safe in a form, for example digits only.
                    Dim data As String = "outgoingNumber=" + number + "&forwardingNumber=" + phoneNum + "&subscriberNumber=undefined&phoneType=2&remember=0" + "&_rnr_se=" + rnr_se

                    'makes the request
                    Dim res As String = makePOSTRequest(url, data, "Authorization: GoogleLogin auth=" + URLEncode(token))

                    'figures out if the call succeeded
                    If Not res.StartsWith("Error:") Then
                        ' A reply without an error prefix can still mean refusal, so the ok flag
                        ' in its body decides the result.
                        If res.Contains("ok"":true") Then
                            Return True
                        Else
                            Form1.handleError(New Exception(res))
                            Return False
                        End If

                    Else
                        Form1.handleError(New Exception(res))
                        Return False
                    End If
                Else
                    Form1.handleError(New Exception("No number received to call."))
                End If
            Else
                Form1.handleError(New Exception("You have not set your phone number." + vbCrLf + "Please update your settings."))
            End If
        Else
            Form1.handleError(New Exception("Not connected."))
        End If
    End Function

    ''' <summary>
    ''' Same guard pattern as requestCall: a failed guard is reported and the Function returns the
    ''' default False.
    ''' </summary>
    Public Function sendSMS(ByVal number As String, ByVal message As String) As Boolean
        If isConnected = True Then
            If Not number = "" Then
                'creates the request and url
                Dim url As String = baseUrl + "/voice/sms/send/"
                ' Only the text is encoded, so "hi there" is sent as text=hi+there.
                Dim data As String = "phoneNumber=" + number + "&text=" + URLEncode(message) + "&_rnr_se=" + rnr_se

                'makes the request
                Dim res As String = makePOSTRequest(url, data, "Authorization: GoogleLogin auth=" + URLEncode(token))

                'figures out if the sms succeeded
                If Not res.StartsWith("Error:") Then
                    If res.Contains("ok"":true") Then
                        Return True
                    Else
                        ' The recipient number is included in the report, so the failing send can
                        ' be identified.
                        Form1.handleError(New Exception("On Num: " + number + vbCrLf + "Got: " + res))
                        Return False
                    End If
                Else
                    Form1.handleError(New Exception(res))
                    Return False
                End If
            Else
                Form1.handleError(New Exception("No number received to sms."))
            End If

        Else
            Form1.handleError(New Exception("Not connected."))
        End If
    End Function
#End Region

#Region "URL Encoding"
    ''' <summary>
    ''' Characters in ALLOWED_PARAMETER_CHARACTERS are copied unchanged; &amp; and = are not among
    ''' them, so a value can't end a form field. A space becomes "+", and anything else becomes % plus
    ''' its hex code, padded to two digits. For example, "a b@" becomes "a+b%40" and a tab becomes
    ''' "%09". Empty input or any exception returns "".
    ''' </summary>
    Function URLEncode(ByVal sRawURL As String) As String
        Try
            Dim iLoop As Integer
            Dim sRtn As String
            Dim sTmp As String
            sRtn = ""

            If Len(sRawURL) > 0 Then
                ' Mid and InStr are 1-based, so the loop runs from 1 to the length and visits each
                ' character once.
                For iLoop = 1 To Len(sRawURL)
                    sTmp = Mid(sRawURL, iLoop, 1)
                    If InStr(1, ALLOWED_PARAMETER_CHARACTERS, sTmp) = 0 Then
                        ' Hex gives uppercase digits without padding, so a code below 16 needs the
                        ' leading zero that is added below.
                        sTmp = Hex(Asc(sTmp))
                        If sTmp = "20" Then
                            sTmp = "+"
                        ElseIf Len(sTmp) = 1 Then
                            sTmp = "%0" + sTmp
                        Else
                            sTmp = "%" + sTmp
                        End If
                    End If
                    sRtn = sRtn + sTmp
                Next
                Return sRtn
            Else
                Return ""
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Characters in this set pass through unencoded, so :, /, ?, $ and braces appear raw inside
    ''' form values.
    ''' </summary>
    Private Const ALLOWED_PARAMETER_CHARACTERS As String = "1234567890" + _
             "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz:/.?_-$(){}~"
#End Region

#Region "Google Voice Message and parsing"
    ''' <summary>
    ''' Scans each node of the feed XML and keeps the text content of the json and html elements; an
    ''' element that isn't found leaves its variable empty.
    ''' </summary>
    Private Sub getGVPage(ByVal url As String, ByRef destination As ArrayList, ByVal cacheDest As String)
        Dim data As String = makeWebRequest(url, "Authorization: GoogleLogin auth=" + URLEncode(token))
        ' An error string isn't XML, so it is reported here and destination keeps its previous
        ' contents.
        If data.StartsWith("Error:") Then
            Form1.handleError(New Exception(data))
            Exit Sub
        End If
        Dim sReader As StringReader = New StringReader(data)

        Dim reader As XmlTextReader = New XmlTextReader(sReader)

        Dim json As String = ""
        Dim html As String = ""

        reader.MoveToContent()
        While reader.Read()
            Select Case reader.Name
                Case "json"
                    json = reader.ReadElementContentAsString()
                Case "html"
                    html = reader.ReadElementContentAsString()
            End Select
        End While


        'send JSON to parser to parse and add to the destination arrayList
        parseJsonToGVM(json, html, destination, cacheDest)
    End Sub
    ''' <summary>
    ''' Merges one feed page into the XML cache. Each message updates or creates an id-&lt;id&gt;
    ''' element under the root, and only messages whose element didn't exist yet are added to
    ''' destination. The cache is loaded once before the loop and saved once after it.
    ''' </summary>
    Private Sub parseJsonToGVM(ByVal json As String, ByVal html As String, ByRef destination As ArrayList, ByVal cacheDest As String)
        'makes sure that json contains more then just an empty doument.
        If Not json.Contains("totalSize"":0") Then
            Dim inboxCache As XmlDocument = New XmlDocument



            'clear the destination arraylist
            destination.Clear()

            Dim root As XmlElement
            'get cache if it exists
            If File.Exists(Form1.APP_PATH + cacheDest) Then
                Dim fs As FileStream = File.OpenRead(Form1.APP_PATH + cacheDest)
                fs.Position = 0
                inboxCache.Load(fs)
                root = inboxCache.DocumentElement
                fs.Close()
                fs.Dispose()
            Else 'create cache
                ' A new cache gets the root element vmCache for both the voicemail file and the
                ' sms file.
                root = inboxCache.CreateElement("vmCache")
                inboxCache.AppendChild(root)
            End If
            'BEHOLD, The leveled parser! 
            Dim id As String = ""
            Dim GCphoneNumber As String = ""
            Dim displayNumber As String = ""
            Dim friendlyName As String = ""
            Dim displayStartDateTime As String = ""
            Dim displayStartTime As String = ""
            Dim startTime As String = ""
            Dim relativeStartTime As String = ""
            Dim note As String = ""
            Dim star As String = ""
            Dim labels As String = ""
            Dim type As String = ""
            Dim children As String = ""
            Dim isRead As Boolean = False
            Dim isSpam As Boolean = False
            Dim isTrash As Boolean = False

            ' Splitting on }, gives one piece per message, provided the messages hold no nested
            ' objects.
            Dim parsedData() As String = Regex.Split(json, "},")
            For Each data As String In parsedData
                ' The pieces that hold the totalSize and resultsPerPage counters are skipped.
                If data.StartsWith("""totalSize") = False And data.StartsWith("""resultsPerPage") = False Then
                    Try
                        'start parsing out the labels
                        Dim position As Integer = data.LastIndexOf(":{") + 2
                        Dim length As Integer = data.Length - position
                        Dim messageJson As String = data.Substring(position, length)

                        'lets deal with labels
                        Dim labelsLoc As Integer = messageJson.IndexOf("""labels"":[""")
                        ' Labels are an array whose commas would break the field split, so the
                        ' whole "labels":["..."], entry is cut out up to the first ], after it. As
                        ' a result, the labels case below only sees arrays that this cut skipped,
                        ' such as [].
                        Dim labelsEndLoc As Integer = messageJson.IndexOf("],") + 2
                        Dim labelsLen As Integer = labelsEndLoc - labelsLoc

                        If labelsLoc > 0 Then
                            messageJson = messageJson.Remove(labelsLoc, labelsLen)
                        End If


                        'time to cleanout the quotes from each line
                        ' Each field is split on ," and then on ": and the key and value are
                        ' stripped of quotes. For example, "displayNumber":"(555) 123-4567" gives
                        ' key displayNumber and value (555) 123-4567. A value that contains ," or
                        ' ": is cut at that point.
                        Dim fields As String() = Regex.Split(messageJson, ",""")

                        For Each field As String In fields
                            ' A field without ": gives keyValue a single entry; if its key matches
                            ' a case, reading keyValue(1) throws and the whole message is reported
                            ' as a parse error.
                            Dim keyValue As String() = Regex.Split(field, """:")
                            Select Case keyValue(0).Trim(ControlChars.Quote)
                                Case "id"
                                    id = keyValue(1).Trim(ControlChars.Quote)
                                Case "phoneNumber"
                                    GCphoneNumber = keyValue(1).Trim(ControlChars.Quote)
                                Case "displayNumber"
                                    displayNumber = keyValue(1).Trim(ControlChars.Quote)
                                Case "startTime"
                                    startTime = keyValue(1).Trim(ControlChars.Quote)
                                Case "displayStartDateTime"
                                    displayStartDateTime = keyValue(1).Trim(ControlChars.Quote)
                                Case "displayStartTime"
                                    displayStartTime = keyValue(1).Trim(ControlChars.Quote)
                                Case "relativeStartTime"
                                    relativeStartTime = keyValue(1).Trim(ControlChars.Quote)
                                Case "note"
                                    note = keyValue(1).Trim(ControlChars.Quote)
                                Case "star"
                                    star = keyValue(1).Trim(ControlChars.Quote)
                                Case "labels"
                                    labels = keyValue(1).Trim(ControlChars.Quote)
                                Case "type"
                                    type = keyValue(1).Trim(ControlChars.Quote)
                                Case "children"
                                    children = keyValue(1).Trim(ControlChars.Quote)
                                Case "isRead"
                                    ' Only the exact text true sets a flag; any other value gives
                                    ' False.
                                    If keyValue(1).Trim(ControlChars.Quote) = "true" Then
                                        isRead = True
                                    Else
                                        isRead = False
                                    End If
                                Case "isSpam"
                                    If keyValue(1).Trim(ControlChars.Quote) = "true" Then
                                        isSpam = True
                                    Else
                                        isSpam = False
                                    End If
                                Case "isTrash"
                                    If keyValue(1).Trim(ControlChars.Quote) = "true" Then
                                        isTrash = True
                                    Else
                                        isTrash = False
                                    End If
                            End Select
                        Next

                        'get a name if it exists in the POOM cache
                        friendlyName = poom.findNameInPoom(GCphoneNumber.Substring(2))


                        'check to see if the id already exists in the cache
                        'if so, update it rather then add a new entry.
                        Dim existsNodeElements As XmlNodeList = inboxCache.GetElementsByTagName("id-" + id)

                        'now get the HTML info
                        Dim htmlStrings As ArrayList = getHTMLforId(id, html)

                        ' Only messages new to the cache reach destination; for known messages,
                        ' only their cached attributes are refreshed.
                        If existsNodeElements.Count = 0 Then
                            'Now add the new message to the new arraylist
                            destination.Add(New gvMessage(id, GCphoneNumber, displayNumber, startTime, displayStartDateTime, displayStartTime, relativeStartTime, note, star, labels, type, children, htmlStrings(0), htmlStrings(1), isRead, isSpam, isTrash, friendlyName, htmlStrings(2)))


                            'add node to the inboxCache in cache   
                            Dim messageElement As XmlElement = inboxCache.CreateElement("id-" + id)

                            'now add proper attributes
                            messageElement.SetAttribute("id", id)
                            messageElement.SetAttribute("phoneNumber", GCphoneNumber)
                            messageElement.SetAttribute("displayNumber", displayNumber)
                            messageElement.SetAttribute("friendlyName", friendlyName)
                            messageElement.SetAttribute("startTime", startTime)
                            messageElement.SetAttribute("displayStartDateTime", displayStartDateTime)
                            messageElement.SetAttribute("displayStartTime", displayStartTime)
                            messageElement.SetAttribute("relativeStartTime", relativeStartTime)
                            messageElement.SetAttribute("note", note)
                            messageElement.SetAttribute("star", star)
                            messageElement.SetAttribute("labels", labels)
                            messageElement.SetAttribute("type", type)
                            messageElement.SetAttribute("children", children)
                            messageElement.SetAttribute("gcmessagelocation", htmlStrings(0))
                            messageElement.SetAttribute("gcmessagetext", htmlStrings(1))
                            messageElement.SetAttribute("isRead", isRead.ToString)
                            messageElement.SetAttribute("isSpam", isSpam.ToString)
                            messageElement.SetAttribute("isTrash", isTrash.ToString)
                            ' An SMS thread has no single text, so its rows are stored as smsline
                            ' children with isSMS set to 1; xmlCacheToArrayList reads them back
                            ' from these.
                            If Not htmlStrings(1) = "REQ SMS" Then
                                messageElement.SetAttribute("isSMS", "0")
                            Else
                                messageElement.SetAttribute("isSMS", "1")
                                ' Each row has four slots, of which getHTMLforId fills three:
                                ' sender, time and text.
                                For Each line As String() In htmlStrings(2)
                                    Dim smsLine As XmlElement = inboxCache.CreateElement("smsline")
                                    smsLine.SetAttribute("fromNum", line(0))
                                    smsLine.SetAttribute("timeStamp", line(1))
                                    smsLine.SetAttribute("text", line(2))
                                    messageElement.AppendChild(smsLine)
                                Next
                            End If
                            root.AppendChild(messageElement)
                        Else
                            'simply update info in the XML cache
                            Dim messageElement As XmlElement = CType(existsNodeElements.Item(0), XmlElement)

                            'now add proper attributes
                            messageElement.SetAttribute("phoneNumber", GCphoneNumber)
                            messageElement.SetAttribute("displayNumber", displayNumber)
                            messageElement.SetAttribute("friendlyName", friendlyName)
                            messageElement.SetAttribute("startTime", startTime)
                            messageElement.SetAttribute("displayStartDateTime", displayStartDateTime)
                            messageElement.SetAttribute("displayStartTime", displayStartTime)
                            messageElement.SetAttribute("relativeStartTime", relativeStartTime)
                            messageElement.SetAttribute("note", note)
                            messageElement.SetAttribute("star", star)
                            messageElement.SetAttribute("labels", labels)
                            messageElement.SetAttribute("type", type)
                            messageElement.SetAttribute("children", children)
                            messageElement.SetAttribute("gcmessagelocation", htmlStrings(0))
                            messageElement.SetAttribute("gcmessagetext", htmlStrings(1))
                            messageElement.SetAttribute("isRead", isRead.ToString)
                            messageElement.SetAttribute("isSpam", isSpam.ToString)
                            messageElement.SetAttribute("isTrash", isTrash.ToString)
                            If Not htmlStrings(1) = "REQ SMS" Then
                                messageElement.SetAttribute("isSMS", "0")
                            Else
                                messageElement.SetAttribute("isSMS", "1")
                                ' Clearing InnerXml drops the old smsline children, so the thread
                                ' isn't duplicated on each refresh.
                                messageElement.InnerXml = ""
                                For Each line As String() In htmlStrings(2)
                                    Dim smsLine As XmlElement = inboxCache.CreateElement("smsline")
                                    smsLine.SetAttribute("fromNum", line(0))
                                    smsLine.SetAttribute("timeStamp", line(1))
                                    smsLine.SetAttribute("text", line(2))
                                    messageElement.AppendChild(smsLine)
                                Next
                            End If
                        End If
                    Catch ex As Exception
                        ' A bad message is reported and skipped, and the cache is still saved. If
                        ' the failure came before this message's id was read, the id shown is the
                        ' previous message's.
                        Form1.handleError(New Exception("JSON Parse error." + vbCrLf + "(ID: " + id + ")"))
                    End Try
                End If
            Next

            'SAVE CACHE
            'Does the cache folder exist?
            If Not Directory.Exists(Form1.APP_PATH + "\cache\") Then
                Directory.CreateDirectory(Form1.APP_PATH + "\cache\")
            End If
            'save the cache
            If File.Exists(Form1.APP_PATH + cacheDest) Then
                ' Deleted first for the same truncation reason as in changeRead.
                File.Delete(Form1.APP_PATH + cacheDest)
            End If
            Dim saveStream As FileStream = File.OpenWrite(Form1.APP_PATH + cacheDest)
            inboxCache.Save(saveStream)
            saveStream.Close()
            saveStream.Dispose()


            'Done modifying inboxCache.
        Else
            ' An empty feed has no new messages either.
            destination.Clear()
        End If
    End Sub
    ''' <summary>
    ''' Reads the html line by line up to the first line containing id, then walks that message's
    ''' block, counting each &lt;div as an open and each &lt;/div as a close until the depth returns
    ''' to zero. The depth starts at 1 for the line that holds the id.
    ''' </summary>
    Private Function getHTMLforId(ByVal id As String, ByVal html As String) As ArrayList
        Dim htmlLines As ArrayList = New ArrayList
        Dim sms As ArrayList = New ArrayList
        Dim incSMS As Boolean = False
        Dim htmlReader As StringReader = New StringReader(html)
        Dim currLine As String
        Dim gcMessageLocation As String = ""
        Dim gcMessageText As String = ""
        Dim messageHtml As String = ""
        Dim counter As Integer = 0

        While htmlReader.Peek <> -1
            currLine = htmlReader.ReadLine
            ' Contains matches the id anywhere in the line, so the first line that mentions it
            ' starts the block.
            If currLine.Contains(id) Then
                counter = 1
                'found one, add the current one
                messageHtml += currLine

                While counter > 0

                    ' ReadLine returns Nothing at the end of the text, and the Contains calls then
                    ' throw, so the block must close before the text ends.
                    currLine = htmlReader.ReadLine
                    'add lines with Div's until the next </div> line
                    If currLine.Contains("<div") Then
                        counter += 1
                    End If

                    If currLine.Contains("gc-message-location") Then
                        ' Takes the link text between target="_blank"> (16 characters, hence + 16)
                        ' and </a>. When </a> is missing, locLen is negative and the location
                        ' stays empty.
                        Dim locStart As Integer = currLine.IndexOf("target=""_blank"">") + 16
                        Dim locEnd As Integer = currLine.IndexOf("</a>")
                        Dim locLen As Integer = locEnd - locStart
                        If locLen > 0 Then
                            gcMessageLocation = currLine.Substring(locStart, locLen)

                        Else
                            gcMessageLocation = ""
                        End If
                    End If

                    'IMPORTANT INFO RIGHT HERE
                    If currLine.Contains("gc-message-message-display") Then
                        'now drop down to <div>, if last was not SMS, then this one will .getText()
                        Dim firstLine = True
                        While firstLine = True
                            firstLine = False
                            currLine = htmlReader.ReadLine
                            'this is a message to be displayed.
                            While Not currLine.Contains("</div>")
                                currLine = htmlReader.ReadLine
                                If currLine.Contains("<div class=""gc-message-sms-row"">") Then
                                    firstLine = True

                                    ' SMS rows are read by fixed line offsets: sender, one skipped
                                    ' line, text, then time, with tags stripped. A sender line of
                                    ' Me: is stored as Me.
                                    currLine = htmlReader.ReadLine 'caputres display number
                                    If currLine.Contains("<span class=""gc-message-sms-from"">") Then
                                        incSMS = True
                                        Dim smsRow As String() = New String(3) {}
                                        currLine = htmlReader.ReadLine
                                        smsRow(0) = currLine.Trim().TrimEnd(":"c) 'reads the sender
                                        currLine = htmlReader.ReadLine ' captures text we need to read * not currently used.
                                        currLine = htmlReader.ReadLine
                                        smsRow(2) = stripHTML(currLine) 'captures text we need to put to a sms line.
                                        currLine = htmlReader.ReadLine 'Captures Time, we need to strip html out
                                        smsRow(1) = stripHTML(currLine)
                                        smsRow(1) = smsRow(1).Trim

                                        sms.Add(smsRow)

                                    End If
                                End If
                                gcMessageText += currLine
                            End While

                            ' A newline separates the text taken from successive rows.
                            If firstLine Then
                                gcMessageText += vbCrLf
                            End If
                        End While
                    End If

                    'add lines with Div's until the next </div> line
                    If currLine.Contains("</div") Then
                        counter -= 1
                    End If

                    messageHtml += currLine
                End While

                ' Only the first matching block is used.
                Exit While
            End If
        End While

        'post process stuff.
        messageHtml = messageHtml.Trim()


        'add data to collection to return.
        htmlLines.Add(gcMessageLocation)
        ' If any SMS row was found, the text is replaced by the marker REQ SMS and the rows carry
        ' the content instead.
        If incSMS = False Then
            Dim plainText As String = stripHTML(gcMessageText)
            ' Only &#39; is decoded; any other HTML entity stays in the text.
            htmlLines.Add(plainText.Trim.Replace("&#39;", "'")) ' gets rid of white space and makes apostrophes correct.
        Else
            htmlLines.Add("REQ SMS")
        End If
        htmlLines.Add(sms)
        Return htmlLines
    End Function
#End Region

#Region "Voice Mail Saving and Playing"
    ''' <summary>
    ''' Reads the whole response in chunks of up to 100001 bytes, because Byte(100000) declares an
    ''' upper bound, and writes it once all of it is read. The result is "done" or the exception
    ''' message.
    ''' </summary>
    Private Function downloadFile(ByVal source As String, ByVal destination As String, Optional ByVal headers As String = "") As String
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Try
            Dim total As Integer 'number of bytes we've received
            Dim numBytesToRead As Integer
            Dim wRequest As HttpWebRequest = CType(WebRequest.Create(source), HttpWebRequest)
            'Try to add the REQUEST TOKEN
            If Not headers = "" Then
                wRequest.Headers.Add(headers)
            End If


            'get the response stream
            Dim respStream As Stream = wRequest.GetResponse.GetResponseStream

            'Create a byte array with counter
            Dim buff As Byte() = New Byte(100000) {}
            ' All chunks collect here, so the file is created only after the whole download
            ' succeeded.
            Dim received As MemoryStream = New MemoryStream

            'get the bytes to the local machine
            numBytesToRead = buff.Length() 'Set the bytes to read to the length of the byte array
            total = 0

            ' numBytesToRead never changes, so the loop ends only when Read returns 0 at the end
            ' of the stream.
            While numBytesToRead > 0
                ' Read may return fewer bytes than asked for, so each chunk is kept in received
                ' until the stream ends.
                Dim n As Integer = respStream.Read(buff, 0, numBytesToRead)

                If n = 0 Then
                    Exit While
                End If
                total += n
                received.Write(buff, 0, n)
            End While
            Dim saveFile As FileStream = New FileStream(destination, FileMode.Create, FileAccess.Write)
            ' total equals the sum of all counts read, which is the length of received.
            saveFile.Write(received.ToArray(), 0, total)
            respStream.Close()
            saveFile.Close()
            Windows.Forms.Cursor.Current = Cursors.Default
            Return "done"
        Catch ex As Exception
            Windows.Forms.Cursor.Current = Cursors.Default
            Return ex.Message
        End Try
    End Function


    ''' <summary>
    ''' Checks whether id.mp3 is already in the cache folder. id is untyped and &amp; turns any
    ''' value into text; the Boolean is returned boxed as Object.
    ''' </summary>
    Public Function vmCached(ByVal id) As Object

        If File.Exists(Form1.APP_PATH + "\cache\" & id & ".mp3") Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Sub playVoiceMail(ByVal id As String, ByRef player As MediaPlayer)

        Try
            Dim vmLoc As String
            Dim cacheDest As String
            Dim currPlaying As String
            Dim playerWasReady As Boolean = False

            'check to see if player was ready.
            If Not player.getState = WMPPlayState.wmppsPlaying Then
                ' True whenever the player isn't in the playing state, for example when it is
                ' paused or stopped.
                playerWasReady = True
            End If

            'Determine the location of the file
            vmLoc = baseUrl + "/voice/media/send_voicemail/" + URLEncode(id)

            'check if the cache lives
            cacheDest = Form1.APP_PATH + "\cache\"
            If Not Directory.Exists(cacheDest) Then
                Directory.CreateDirectory(cacheDest)
            End If

            cacheDest = cacheDest + id + ".mp3"

            ' play is given cacheDest here, so comparing getUrl with that full path shows whether
            ' this recording is the current one.
            currPlaying = player.getUrl

            ' Only when this same file is already playing is nothing done. Otherwise the recording
            ' is downloaded when missing and online, then played; a failed download is reported.
            If cacheDest <> currPlaying Or playerWasReady = True Then

                If Not File.Exists(cacheDest) Then
                    'file does not exist, so download it. (IF CONNECTED!)
                    If isConnected = True Then
                        Windows.Forms.Cursor.Current = Cursors.WaitCursor
                        Dim downloaded As String = downloadFile(vmLoc, cacheDest, "Authorization: GoogleLogin auth=" + URLEncode(token))
                        Windows.Forms.Cursor.Current = Cursors.Default
                        ' downloadFile reports failure as its message text, which is turned here
                        ' into an exception for the Catch.
                        If downloaded <> "done" Then Throw New Exception(downloaded)
                    End If
                End If

                player.play(cacheDest)
            End If

        Catch ex As Exception
            Form1.handleError(ex)
        End Try

    End Sub
#End Region

#Region "HTML stripper"
    ''' <summary>
    ''' Cuts from the first &lt; through the first &gt; and recurses until either character is
    ''' missing, so &lt;b&gt;hi&lt;/b&gt; becomes hi. It is declared without As, so it returns
    ''' Object.
    ''' </summary>
    Private Function stripHTML(ByVal html As String)
        Dim first As Integer = html.IndexOf("<")
        Dim second As Integer = html.IndexOf(">")

        If Not first = -1 And Not second = -1 Then
            Dim diff As Integer = (second - first) + 1
            html = html.Remove(first, diff)
            html = stripHTML(html)
        End If
        Return html
    End Function
#End Region

#Region "CACHE"
    ''' <summary>
    ''' Rebuilds destination from the cache file, with one gvMessage per id-* element in document
    ''' order. When the file is missing, destination keeps its contents but is still sorted and
    ''' reversed.
    ''' </summary>
    Private Sub xmlCacheToArrayList(ByVal source As String, ByRef destination As ArrayList)
        If File.Exists(source) Then
            'load source into arraylist
            destination.Clear()
            Dim reader As XmlTextReader = New XmlTextReader(source) 'Create the reader object
            reader.MoveToContent()
            While reader.Read()
                ' End tags carry the same id-* name, so they are excluded here; smsline elements
                ' don't start with id- and never match.
                If (reader.Name.StartsWith("id-") And Not reader.NodeType = XmlNodeType.EndElement) Then
                    Dim message As gvMessage = New gvMessage(reader.GetAttribute("id"), _
                                    reader.GetAttribute("phoneNumber"), _
                                    reader.GetAttribute("displayNumber"), _
                                    reader.GetAttribute("startTime"), _
                                    reader.GetAttribute("displayStartDateTime"), _
                                    reader.GetAttribute("displayStartTime"), _
                                    reader.GetAttribute("relativeStartTime"), _
                                    reader.GetAttribute("note"), _
                                    reader.GetAttribute("star"), _
                                    reader.GetAttribute("labels"), _
                                    reader.GetAttribute("type"), _
                                    reader.GetAttribute("children"), _
                                    reader.GetAttribute("gcmessagelocation"), _
                                    reader.GetAttribute("gcmessagetext"), _
                                    reader.GetAttribute("isRead"), _
                                    reader.GetAttribute("isSpam"), _
                                    reader.GetAttribute("isTrash"), _
                                    reader.GetAttribute("friendlyName"), _
                                    Nothing)

                    'now lets deal with the sms stuff
                    If reader.GetAttribute("isSMS") = 1 Then
                        ' The reader is still on the message's start tag, so reading on to that
                        ' element's end tag collects every smsline child in order. The attribute
                        ' text is compared with the number 1, so "1" is converted before the
                        ' comparison.
                        Do Until (reader.Name.StartsWith("id-") And reader.NodeType = XmlNodeType.EndElement)
                            reader.Read()
                            If reader.Name = "smsline" Then
                                message.addSMSLine(reader.GetAttribute("fromNum"), reader.GetAttribute("timeStamp"), reader.GetAttribute("text"))
                            End If
                        Loop
                    End If

                    destination.Add(message)
                End If
            End While
            reader.Close()
        End If

        ' Sort uses the elements' own comparison, which gvMessage supplies; Reverse then puts the
        ' list in descending order of it.
        destination.Sort()
        destination.Reverse()
    End Sub

#End Region

End Class
