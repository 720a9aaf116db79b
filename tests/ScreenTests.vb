Imports StedySoft.SenseSDK

''' <summary>The screens that need no service of their own: Dialer, New SMS, Settings and About.</summary>
Public Class ScreenTests
    ''' <summary>
    ''' Keys sit inside nested panels, so the whole control tree is searched, and First takes the
    ''' earliest match in depth-first order when captions repeat.
    ''' </summary>
    Private Shared Function Key(ByVal screen As Form, ByVal text As String) As SenseButtonControl
        Return Descendants(screen).OfType(Of SenseButtonControl).First(Function(b) b.Text = text)
    End Function

    Private Shared Function Descendants(ByVal root As Control) As IEnumerable(Of Control)
        ' Each child is followed directly by its own descendants, giving depth-first pre-order,
        ' and a control with no children adds nothing.
        Return root.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(Descendants(c)))
    End Function

    Private Shared Function Recipients(ByVal sms As SmsForm) As String()
        ' Each recipient becomes "name=number" from the item text and its first subitem, so one
        ' array comparison checks both columns and their order.
        Return sms.lstRecipients.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & "=" & i.SubItems(1).Text).ToArray()
    End Function

    ''' <summary>Logs in and opens the Dialer from the menu, once it has built its contact list.</summary>
    Private Shared Function OpenDialer(ByVal phone As Phone) As Dialer
        Dim main As Form1 = phone.LogIn()
        Ui.Run(Sub() MenuClick(main, "Dialer"))
        ' The contact list is built after the dialer opens, so callers wait until List finds it
        ' before reading rows.
        Ui.WaitFor(Function() List(main.gvDialer) IsNot Nothing)
        Return main.gvDialer
    End Function

    <Fact>
    Public Sub DialerKeypadAndBackspace()
        Using phone As New Phone
            Dim main As Form1 = phone.LogIn()
            Ui.Run(Sub()
                       MenuClick(main, "Dialer")
                       Dim dialer As Dialer = main.gvDialer
                       ' Digits, * and # are appended to the shown number in the order pressed.
                       For Each digit As String In {"5", "5", "1", "*", "#"}
                           Click(Key(dialer, digit))
                       Next
                       Assert.Equal("551*#", dialer.lblDialNum.Text)
                       ' A quick press of the back key, down then straight up, removes one
                       ' character: "551*#" becomes "551*".
                       Press(Key(dialer, "<-"), "OnMouseDown")
                       Press(Key(dialer, "<-"), "OnMouseUp")
                       Assert.Equal("551*", dialer.lblDialNum.Text)
                       Press(Key(dialer, "<-"), "OnMouseDown")
                       ' Holding the key for 1.1 seconds before release clears the whole number
                       ' instead.
                       Threading.Thread.Sleep(1100)
                       Press(Key(dialer, "<-"), "OnMouseUp")
                       Assert.Equal("", dialer.lblDialNum.Text)
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub DialerContactsPutTheirNumberIn()
        Using phone As New Phone
            Dim dialer As Dialer = OpenDialer(phone)
            Ui.Run(Sub()
                       ' The contacts appear as "Last, First" labels in this order.
                       Assert.Equal({"Adams, Alice", "Baker, Bob", "Miller, Mia", "Young, Yuri"}, Enumerable.Range(0, List(dialer).Count).Select(Function(i) Label(List(dialer).Item(i))))
                       Click(Row(dialer, "Adams, Alice"))
                       ' A contact with one number fills it in digits only, while Bob's row
                       ' expands into children: his name row followed by one row per number.
                       Assert.Equal("15552010001", dialer.lblDialNum.Text)
                       Dim bob As SensePanelMoreItem = Row(dialer, "Baker, Bob")
                       Assert.Equal({"Baker, Bob", "(555) 201-0002", "555-201-0012", "+1 555 201 0022"}, bob.Children.Select(Function(r) Label(r)))
                       ' Children(2) is Bob's second number, because Children(0) is the name row,
                       ' and "555-201-0012" goes in as "5552010012".
                       Click(bob.Children(2))
                       Assert.Equal("5552010012", dialer.lblDialNum.Text)
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub DialerHidesTheKeypadForLetterLinks()
        Using phone As New Phone
            Dim dialer As Dialer = OpenDialer(phone)
            Ui.Run(Sub()
                       ' The pad height is kept so that ^ can be checked to restore the keypad at
                       ' the same size.
                       Dim padHeight As Integer = dialer.pnlDialPad.Height
                       ' The V key swaps the number pad for the scrolling contact list.
                       Click(Key(dialer, "V"))
                       Assert.False(dialer.pnlNumPad.Visible)
                       Assert.True(dialer.pnlContactScrl.Visible)
                       Click(Row(dialer, "Baker, Bob"))
                       Click(dialer.ScrollYzLink)
                       ' The YZ link must move the list away from the top, and the AB link must
                       ' bring it back to zero.
                       Assert.NotEqual(0, List(dialer).AutoScrollPosition.Y)
                       Click(dialer.ScrollAbLink)
                       Assert.Equal(0, List(dialer).AutoScrollPosition.Y)
                       Click(Key(dialer, "^"))
                       Assert.True(dialer.pnlNumPad.Visible)
                       Assert.Equal(padHeight, dialer.pnlDialPad.Height)
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub DialerRequestsAndCancelsACallAndCancelHides()
        Using phone As New Phone
            Dim main As Form1 = phone.LogIn()
            Ui.Run(Sub()
                       MenuClick(main, "Dialer")
                       For Each digit As String In {"5", "5", "5", "1", "2", "1", "2"}
                           Click(Key(main.gvDialer, digit))
                       Next
                       ' Request Call and Cancel Request each show one message box, in that order,
                       ' and Cancel hides the dialer without disposing it, since it is still read
                       ' afterwards.
                       Click(Key(main.gvDialer, "Request Call"))
                       Click(Key(main.gvDialer, "Cancel Request"))
                       MenuClick(main.gvDialer, "Cancel")
                       Assert.False(main.gvDialer.Visible)
                   End Sub)
            Assert.Equal({"Call Requested, please wait...", "Call Cancelled."}, Ui.Boxes)
            ' The service must print this phone's number as the one rung and the typed digits as
            ' the number to connect.
            Assert.True(phone.Printed("Call requested: ringing " & Phone.PhoneNumber & " to connect 5551212"))
        End Using
    End Sub

    <Fact>
    Public Sub NewSmsAddsRecipientsFromContactsAndByNumber()
        Using phone As New Phone
            Dim main As Form1 = phone.LogIn()
            Ui.Run(Sub()
                       MenuClick(main, "New SMS")
                       Dim sms As SmsForm = main.smsForm
                       ' The first control in pnlBtnAdd opens the contact list over the form.
                       Click(sms.pnlBtnAdd.Controls(0))
                       Assert.True(sms.pnlContactListContainer.Visible)
                       Click(Row(sms, "Adams, Alice"))
                       ' A number row is picked by its secondary text; clicking Bob's own row
                       ' afterwards adds no further recipient, as the final list shows.
                       Click(Rows(sms).OfType(Of SensePanelItem).Single(Function(r) r.SecondaryText = "555-201-0012"))
                       Click(Row(sms, "Baker, Bob"))
                       Click(sms.SectionLinkYZ)
                       Assert.NotEqual(0, List(sms).AutoScrollPosition.Y)
                       Click(Key(sms, "Close"))
                       Assert.False(sms.pnlContactListContainer.Visible)
                       Click(Key(sms, "Add #"))
                       ' The same button is clicked twice: first it opens the number entry panel,
                       ' then with text typed it adds the entry and closes the panel.
                       Dim addNumber As SenseButtonControl = sms.pnlBtnAddNum.Controls.OfType(Of SenseButtonControl).Single()
                       Click(addNumber)
                       Assert.True(sms.pnlPNumCont.Visible)
                       sms.pnlAddNumNum.Controls(0).Text = "(555) 444-1212"
                       Click(addNumber)
                       Assert.False(sms.pnlPNumCont.Visible)
                       ' A typed number keeps its text as the name and is stored as digits only:
                       ' "(555) 444-1212" becomes "5554441212".
                       Assert.Equal({"Adams, Alice=15552010001", "Baker, Bob=5552010012", "(555) 444-1212=5554441212"}, Recipients(sms))
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub NewSmsRemoveAndClear()
        Using phone As New Phone
            Dim main As Form1 = phone.LogIn()
            Ui.Run(Sub()
                       MenuClick(main, "New SMS")
                       Dim sms As SmsForm = main.smsForm
                       For Each number As String In {"111", "222", "333"}
                           ' Items are added directly, each with the same name and number, so
                           ' Remove can be checked without going through contacts.
                           sms.lstRecipients.Items.Add(New ListViewItem({number, number}))
                       Next
                       sms.lstRecipients.Items(0).Selected = True
                       sms.lstRecipients.Items(2).Selected = True
                       ' Remove drops every selected item, here the first and third, leaving only
                       ' "222".
                       Click(Key(sms, "Remove"))
                       Assert.Equal({"222=222"}, Recipients(sms))
                       sms.txtSMSBody.Text = "draft"
                       ' Clear must empty both the recipient list and the message body.
                       Click(Key(sms, "Clear"))
                       Assert.Empty(Recipients(sms))
                       Assert.Equal("", sms.txtSMSBody.Text)
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub NewSmsNeedsARecipientAndABodyAndCountsOnlyWhatWasSent()
        Using phone As New Phone
            ' The wrong password makes the login itself show "Could not log in.", which is the
            ' first expected box.
            Dim main As Form1 = phone.LogIn("wrong")
            Ui.Run(Sub()
                       MenuClick(main, "New SMS")
                       Dim sms As SmsForm = main.smsForm
                       sms.txtSMSBody.Text = "hello"
                       ' Send checks recipients, then the body, then the connection; only a full
                       ' message reaches the connection check, and the count after it is 0 because
                       ' nothing was sent.
                       Click(Key(sms, "Send"))
                       sms.lstRecipients.Items.Add(New ListViewItem({"Bob", "5552010002"}))
                       sms.txtSMSBody.Text = ""
                       Click(Key(sms, "Send"))
                       sms.txtSMSBody.Text = "hello"
                       Click(Key(sms, "Send"))
                   End Sub)
            Assert.Equal({"Could not log in.", "Please add a recipient.", "Please create a message body.", "Not connected.", "Sent SMS to 0 recipient(s)."}, Ui.Boxes)
        End Using
    End Sub

    <Fact>
    Public Sub SettingsShowsSavesAndAppliesAtOnce()
        Using phone As New Phone
            Dim main As Form1 = phone.LogIn()
            Ui.Run(Sub()
                       MenuClick(main, "Settings")
                       Dim fields As SensePanelTextboxItem() = Rows(main.frmSettings).OfType(Of SensePanelTextboxItem).ToArray()
                       ' The rows come in the order user, password, phone number and service
                       ' number.
                       Assert.Equal({Phone.User, "letmein", Phone.PhoneNumber, Phone.GvNumber}, fields.Select(Function(f) f.Text))
                       fields(2).Text = "5553332222"
                       fields(3).Text = "5554445555"
                       ' Save must apply the numbers at once to main and to its zensadex object,
                       ' with no restart.
                       Click(Row(main.frmSettings, "Save"))
                       Assert.Equal("5553332222", main.phoneNum)
                       Assert.Equal("5553332222", main.zensadex.phoneNum)
                       Assert.Equal("5554445555", main.zensadexNum)
                       main.phoneNum = ""
                       ' A new Settings built on main reloads from the file and restores the
                       ' blanked phoneNum, which shows Save wrote it.
                       Dim again As New Settings(main)
                       Assert.Equal("5553332222", main.phoneNum)
                       Assert.Equal("letmein", main.password)
                       MenuClick(main.frmSettings, "Cancel")
                       Assert.False(main.frmSettings.Visible)
                   End Sub)
            Assert.Contains("Settings Saved", Ui.Boxes)
            Assert.DoesNotContain("letmein", File.ReadAllText(Path.Combine(Phone.AppDir, "Settings.xml")))
            ' Log In's auto-login setting, which has no row on this screen, is kept.
            Assert.Contains("<autologin value=""False"" />", File.ReadAllText(Path.Combine(Phone.AppDir, "Settings.xml")))
        End Using
    End Sub

    <Fact>
    Public Sub SettingsClearsTheVoiceCacheThenTheWholeCache()
        Using phone As New Phone
            Dim main As Form1 = phone.LogIn()
            Dim cache As String = Path.Combine(Phone.AppDir, "cache")
            Ui.Run(Sub()
                       MenuClick(main, "Settings")
                       ' Clearing before anything is cached reports a missing directory, which
                       ' makes it the first message in Ui.Boxes.
                       Click(Row(main.frmSettings, "Clear cache"))
                       MenuClick(main, "Update")
                       Click(Row(main, "Play", Row(main, "Adams, Alice")))
                       ' Playing a voicemail leaves an .mp3 in the cache beside the list files.
                       Assert.Contains(Directory.GetFiles(cache), Function(f) f.EndsWith(".mp3"))
                       ' Clear voice cache removes only the .mp3 files and keeps the voicemail
                       ' list file, and Clear cache then removes every file.
                       Click(Row(main.frmSettings, "Clear voice cache"))
                       Assert.DoesNotContain(Directory.GetFiles(cache), Function(f) f.EndsWith(".mp3"))
                       Assert.True(File.Exists(Phone.CacheFile("voicemail")))
                       Click(Row(main.frmSettings, "Clear cache"))
                       Assert.Empty(Directory.GetFiles(cache))
                   End Sub)
            Assert.Equal({"Cache directory does not exist.", "Voicemail cache cleared", "Cache cleared"}, Ui.Boxes)
        End Using
    End Sub

    <Fact>
    Public Sub AboutShowsTheVersion()
        Using phone As New Phone
            Dim main As Form1 = phone.LogIn()
            Ui.Run(Sub() MenuClick(main, "About"))
            ' The box text must contain Form1.VERSION, and Single requires About to show exactly
            ' one box.
            Assert.Contains("Version: " & Form1.VERSION, Ui.Boxes.Single())
        End Using
    End Sub
End Class
