Imports StedySoft.SenseSDK

Public Class LogInTests
    ''' <summary>
    ''' This is the same Settings.xml beside the program that Phone writes and deletes.
    ''' </summary>
    Private ReadOnly settingsFile As String = Path.Combine(Phone.AppDir, "Settings.xml")

    <Fact>
    Public Sub SavedSettingsAreReadBackByANewLogIn()
        ' Starting with no file means that whatever the second screen shows can only have come
        ' from this save.
        File.Delete(settingsFile)
        Ui.Run(Sub()
                   Using first As New LogIn
                       first.Show()
                       ' Stopping the login timer keeps it from acting while the fields are filled
                       ' and checked, and the second screen does the same.
                       first.tmrLogin.Enabled = False
                       Find(Of SenseTextboxControl)(first, "stxtUname").Text = "alice@example.com"
                       Find(Of SenseTextboxControl)(first, "stxtPass").Text = "s3cret pass"
                       first.chkAutologin.Checked = True
                       ' Ui.Invoke calls settingsSave by name, and it stores whatever the fields
                       ' hold at that moment.
                       Ui.Invoke(first, "settingsSave")
                   End Using
               End Sub)
        ' The password must not be in the file as plain text, yet the next screen shows it again,
        ' so it is stored in encoded form and read back.
        Assert.DoesNotContain("s3cret", File.ReadAllText(settingsFile))

        Ui.Run(Sub()
                   Using second As New LogIn
                       second.Show()
                       second.tmrLogin.Enabled = False
                       Assert.Equal("alice@example.com", Find(Of SenseTextboxControl)(second, "stxtUname").Text)
                       Assert.Equal("s3cret pass", Find(Of SenseTextboxControl)(second, "stxtPass").Text)
                       Assert.True(second.chkAutologin.Checked)
                   End Using
               End Sub)
    End Sub

    ''' <summary>Settings.xml as Log In leaves it, with the auto-login box ticked.</summary>
    Private Sub SaveAutoLogin()
        ' Builds the password value as a saved file holds it, through the screen's own Encrypt, so
        ' a new screen can read it back.
        Dim password As String = Ui.Get(Function() New LogIn().Encrypt("letmein", "blowfish"))
        File.WriteAllText(settingsFile, "<Settings><username value=""" & Phone.User & """ /><password value=""" & password & """ /><autologin value=""True"" /></Settings>")
    End Sub

    <Fact>
    Public Sub AutoLoginCountsDownThenLogsIn()
        Using phone As New Phone
            SaveAutoLogin()
            ' The screen is created and shown in separate calls so the test thread can poll it
            ' while its countdown runs.
            Dim screen As LogIn = Ui.Get(Function() New LogIn)
            Ui.Run(Sub() screen.Show())
            ' A caption ending in "2" shows the countdown has begun before the main form opens.
            Ui.WaitFor(Function() screen.chkAutologin.Text = "Log In Automatically... 2")
            Ui.WaitFor(Function() Application.OpenForms.OfType(Of Form1).Any())
            ' A header reading Voicemail shows the automatic login reached the main screen.
            Assert.Equal("Voicemail", Ui.Get(Function() Header(Application.OpenForms.OfType(Of Form1).Single())))
        End Using
    End Sub

    <Fact>
    Public Sub ClickingTheAutoLoginBoxStopsTheCountdownAndExitQuits()
        Using phone As New Phone
            SaveAutoLogin()
            Dim screen As LogIn = Ui.Get(Function() New LogIn)
            Ui.Run(Sub() screen.Show())
            Ui.WaitFor(Function() screen.chkAutologin.Text <> "Log In Automatically")
            ' Clicking the box mid-countdown must stop it: after 4.5 seconds no main form is open
            ' and the caption is plain again.
            Ui.Run(Sub() Click(screen.chkAutologin))
            Threading.Thread.Sleep(4500)
            Assert.False(Ui.Get(Function() Application.OpenForms.OfType(Of Form1).Any()))
            Assert.Equal("Log In Automatically", Ui.Get(Function() screen.chkAutologin.Text))
            Ui.Run(Sub() MenuClick(screen, "Exit"))
            Assert.True(screen.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub MainWithAnArgumentShowsItAndEnds()
        Ui.Boxes.Clear()
        ' When Main gets an argument it shows exactly one message box and never opens the login
        ' screen.
        Ui.Run(Sub() Form1.Main({"hello"}))
        Assert.Single(Ui.Boxes)
        Assert.False(Ui.Get(Function() Application.OpenForms.OfType(Of LogIn).Any()))
    End Sub
End Class
