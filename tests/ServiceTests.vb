Imports StedySoft.SenseSDK

''' <summary>The jobs that talk to the voice service, against its stand-in, through the main screen.</summary>
Public Class ServiceTests
    ''' <summary>
    ''' Alice's name as her rows and gvMessage.friendlyName show it. AliceId is the id of her
    ''' voicemail: it appears in the voicemail cache lines and names her cached recording as AliceId
    ''' &amp; ".mp3".
    ''' </summary>
    Private Const Alice As String = "Adams, Alice"
    Private Const AliceId As String = "4f1a0c2e9b7d3a61"

    ''' <summary>
    ''' Each InlineData row runs the test once. The right password gives the plain header and no
    ''' error box. The wrong one gives the offline header and the "Could not log in." box.
    ''' </summary>
    <Theory>
    <InlineData("letmein", "Voicemail")>
    <InlineData("wrong", "Voicemail [Offline]")>
    Public Sub LogInSignsInOrGoesOffline(ByVal password As String, ByVal header As String)
        Using phone As New Phone
            Dim main As Form1 = phone.LogIn(password)
            ' Header reads the selected item of the screen's single SenseComboControl. Ui.Get runs
            ' that read on the screen thread, which owns the control.
            Assert.Equal(header, Ui.Get(Function() Screens.Header(main)))
            ' Boxes collects the text of every modal box that Ui's timer closed, so the error text
            ' must be there exactly when the password is "wrong".
            Assert.Equal(password = "wrong", Ui.Boxes.Contains("Could not log in."))
        End Using
    End Sub

    <Fact>
    Public Sub UpdateCachesBothFeedsAndListsThemUnderNewWithContactNames()
        Using phone As New Phone
            Dim main As Form1 = phone.LogIn()
            ' Ui.Run waits for the click to finish on the screen thread and rethrows anything it
            ' threw, so the assertions below see the finished update.
            Ui.Run(Sub() MenuClick(main, "Update"))
            ' The empty name is a voicemail with no contact name. The delete test finds its row by
            ' the number instead.
            Assert.Equal({Alice, "Miller, Mia", ""}, main.zensadex.inbox.Cast(Of gvMessage).Select(Function(m) m.friendlyName))
            Assert.Equal({"Baker, Bob", ""}, main.zensadex.sms.Cast(Of gvMessage).Select(Function(m) m.friendlyName))
            ' Both feeds are checked on disk as well as in memory. Alice's id is written with an
            ' "id-" prefix.
            Assert.Contains("id-" & AliceId, File.ReadAllText(Phone.CacheFile("voicemail")))
            Assert.Contains("Great, see you there.", File.ReadAllText(Phone.CacheFile("sms")))
            ' The messages read back from the cache keep their kind.
            Assert.Equal({"2", "2", "2"}, main.zensadex.inboxCache.Cast(Of gvMessage).Select(Function(m) m.type))
            ' Row lookups touch controls, so they all run inside one Ui.Run, and any failed
            ' assertion is rethrown to the test.
            Ui.Run(Sub()
                       Dim shown As List(Of SensePanelRow) = Rows(main)
                       ' Rows lists the rows in display order, with each message row followed by
                       ' its children, so index 0 is the first divider.
                       Assert.Equal("New", Label(shown(0)))
                       ' Alice's row comes before the "Cached" divider, that is, under New.
                       Assert.True(shown.IndexOf(Row(main, Alice)) < shown.IndexOf(Row(main, "Cached")))
                       Assert.Equal("Springfield, IL", Row(main, "(555) 201-0001").SecondaryText)
                       ' Passing Alice's row as after makes Row search from her row onward. The
                       ' Transcript child found is therefore hers and not an earlier message's.
                       Assert.Equal("Hi, it's Alice. Call me back when you get this, it's about Saturday.", Row(main, "Transcript:", Row(main, Alice)).SecondaryText)
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub ChoosingAPageListsItsCachedMessages()
        Using phone As New Phone
            Dim main As Form1 = phone.LogIn()
            Ui.Run(Sub()
                       MenuClick(main, "Update")
                       ' ChoosePage calls the combo's non-public Choose through reflection, taking
                       ' the same path as a user's pick. Here index 1 is the text page and index 0
                       ' the voicemail page.
                       ChoosePage(main, 1)
                       Assert.Equal("Cached", Label(Rows(main)(0)))
                       Assert.Equal("Are we still on for lunch?", Row(main, "From Baker, Bob at 11:02 AM:", Row(main, "Baker, Bob")).SecondaryText)
                       ' First throws InvalidOperationException when no row matches, so this
                       ' proves Alice's voicemail is absent from this page.
                       Assert.Throws(Of InvalidOperationException)(Function() Row(main, Alice))
                       ChoosePage(main, 0)
                       Assert.NotNull(Row(main, Alice))
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub MarkReadAndUnreadTellsTheServiceAndChangesCacheAndRow()
        Using phone As New Phone
            Dim main As Form1 = phone.LogIn()
            Ui.Run(Sub() MenuClick(main, "Update"))
            ' Ui.Run executes synchronously, so each pass sees its own value of read. The first
            ' pass marks the message read and the second undoes it.
            For Each read As Boolean In {True, False}
                Ui.Run(Sub()
                           Dim message As SensePanelMoreItem = Row(main, Alice)
                           ' The mark row's label flips after each click, so each pass looks for
                           ' the label the previous pass left.
                           Dim mark As SensePanelItem = Row(main, If(read, "Mark as read", "Mark as unread"), message)
                           ' The old thumbnail reference is kept to prove the click puts in a new
                           ' icon object.
                           Dim picture As Object = message.Thumbnail
                           Click(mark)
                           Assert.NotSame(picture, message.Thumbnail)
                           Assert.Equal(If(read, "Mark as unread", "Mark as read"), mark.PrimaryText)
                           Assert.Equal(If(read, "Read", "Unread"), message.Children(0).Text)
                           ' A new fetch writes the service's state over the cache.
                           MenuClick(main, "Update")
                       End Sub)
                ' After the Update inside Run, Alice's single cache line must carry isRead with
                ' read.ToString(), "True" or "False", showing the service kept the change.
                Assert.Contains("isRead=""" & read.ToString() & """", File.ReadAllLines(Phone.CacheFile("voicemail")).Single(Function(l) l.Contains(AliceId)))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub DeleteTellsTheServiceAndRemovesTheMessage()
        Using phone As New Phone
            Dim main As Form1 = phone.LogIn()
            Ui.Run(Sub()
                       MenuClick(main, "Update")
                       Dim message As SensePanelMoreItem = Row(main, Alice)
                       ' Playing first downloads the recording, so the delete below can be shown
                       ' to remove the cached mp3 too.
                       Click(Row(main, "Play", message))
                       Click(Row(main, "Delete Message", message))
                       Assert.False(File.Exists(Path.Combine(Phone.AppDir, "cache", AliceId & ".mp3")))
                       ' The deleted row is hidden, not removed, so visibility is what is
                       ' asserted.
                       Assert.False(message.Visible)
                       Assert.DoesNotContain(AliceId, File.ReadAllText(Phone.CacheFile("voicemail")))
                       ' With every voicemail deleted, Update lists none under New.
                       For Each name As String In {"Miller, Mia", "(555) 987-0123"}
                           ' Each message row is found by name, then its own Delete Message child.
                           Click(Row(main, "Delete Message", Row(main, name)))
                       Next
                       MenuClick(main, "Update")
                   End Sub)
            ' The timer closes boxes during Run, so their texts are checked once Run returns.
            Assert.Contains("Message deleted", Ui.Boxes)
            Assert.DoesNotContain(AliceId, File.ReadAllText(Phone.CacheFile("voicemail")))
            Assert.DoesNotContain(main.zensadex.inbox.Cast(Of gvMessage), Function(m) m.id = AliceId)
            Assert.Empty(main.zensadex.inbox)
        End Using
    End Sub

    <Fact>
    Public Sub CallViaGoogleVoiceRingsThisPhoneAndCancelEndsIt()
        Using phone As New Phone
            Dim main As Form1 = phone.LogIn()
            Ui.Run(Sub()
                       MenuClick(main, "Update")
                       Click(Row(main, "Call via Google Voice", Row(main, Alice)))
                   End Sub)
            Assert.Contains("Call Requested, please wait...", Ui.Boxes)
            ' The target number comes from Alice's row: "(555) 201-0001" becomes 15552010001 when
            ' the country code 1 is prefixed.
            Assert.True(phone.Printed("Call requested: ringing " & Phone.PhoneNumber & " to connect 15552010001"))
            Ui.Run(Sub() main.cancelGvCall())
            Assert.Contains("Call Cancelled.", Ui.Boxes)
            Assert.True(phone.Printed("Call cancelled"))
            ' With no call in progress, a second cancel shows the service's raw reply. Boxes.Last
            ' is the newest box.
            Ui.Run(Sub() main.cancelGvCall())
            Assert.Equal("{ ""ok"" : false }", Ui.Boxes.Last())
        End Using
    End Sub

    ''' <summary>
    ''' The first row shows that being offline fails first, even with a number set. The second shows
    ''' that signing in without this phone's number fails with the settings message.
    ''' </summary>
    <Theory>
    <InlineData("wrong", Phone.PhoneNumber, "Not connected.")>
    <InlineData("letmein", "", "You have not set your phone number." & vbCrLf & "Please update your settings.")>
    Public Sub CallFailsOfflineOrWithoutThisPhonesNumber(ByVal password As String, ByVal phoneNum As String, ByVal message As String)
        Using phone As New Phone
            Dim main As Form1 = phone.LogIn(password, phoneNum)
            Ui.Run(Sub() main.makeGvCall("5552010001"))
            Assert.Equal(message, Ui.Boxes.Last())
        End Using
    End Sub

    <Fact>
    Public Sub ReplyViaSmsSendsToTheThreadsNumber()
        Using phone As New Phone
            Dim main As Form1 = phone.LogIn()
            Ui.Run(Sub()
                       MenuClick(main, "Update")
                       ChoosePage(main, 1)
                       Click(Row(main, "Reply via GV SMS", Row(main, "Baker, Bob")))
                       ' The "&" checks escaping: the cache stores the text as &amp;.
                       Find(Of TextBox)(main.smsForm, "txtSMSBody").Text = "Running late & sorry"
                       ' The send panel itself is not clicked; its first child control is.
                       Click(main.smsForm.Controls.Find("pnlBtnSend", True)(0).Controls(0))
                       ' Updating afterward refetches the feed, so the sent text must reach the
                       ' sms cache.
                       MenuClick(main, "Update")
                   End Sub)
            Assert.Contains("Sent SMS to 1 recipient(s).", Ui.Boxes)
            Assert.True(phone.Printed("SMS to 15552010002: Running late & sorry"))
            Assert.Contains("text=""Running late &amp; sorry""", File.ReadAllText(Phone.CacheFile("sms")))
        End Using
    End Sub

    <Fact>
    Public Sub PlayDownloadsTheRecordingIntoTheCache()
        Using phone As New Phone
            Dim main As Form1 = phone.LogIn()
            Ui.Run(Sub()
                       MenuClick(main, "Update")
                       Dim play As SensePanelItem = Row(main, "Play", Row(main, Alice))
                       Assert.Equal("Must Download", play.SecondaryText)
                       ' Offline, as after a failed sign-in, nothing is downloaded.
                       Dim online As googleVoice = main.zensadex
                       ' A googleVoice built from the user alone has not signed in. The signed-in
                       ' instance is kept and put back so the next click can download.
                       main.zensadex = New googleVoice(Phone.User)
                       Click(play)
                       Assert.Equal("Must Download", play.SecondaryText)
                       main.zensadex = online
                       Click(play)
                       Assert.Equal("Cached Locally", play.SecondaryText)
                   End Sub)
            ' The cached recording must match the source file under Phone.Root byte for byte in
            ' length.
            Assert.Equal(New FileInfo(Path.Combine(Phone.Root, "stubs", "VoiceService", "voicemail.mp3")).Length, New FileInfo(Path.Combine(Phone.AppDir, "cache", AliceId & ".mp3")).Length)
        End Using
    End Sub
End Class
