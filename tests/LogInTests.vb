Imports StedySoft.SenseSDK

Public Class LogInTests
    Private ReadOnly settingsFile As String = Path.Combine(Path.GetDirectoryName(GetType(LogIn).Assembly.Location), "Settings.xml")

    <Fact>
    Public Sub SavedSettingsAreReadBackByANewLogIn()
        File.Delete(settingsFile)
        Ui.Run(Sub()
                   Using first As New LogIn
                       first.Show()
                       Find(Of SenseTextboxControl)(first, "stxtUname").Text = "alice@example.com"
                       Find(Of SenseTextboxControl)(first, "stxtPass").Text = "s3cret pass"
                       Find(Of CheckBox)(first, "chkAutologin").Checked = True
                       Ui.Invoke(first, "settingsSave")
                   End Using
               End Sub)
        Assert.DoesNotContain("s3cret", File.ReadAllText(settingsFile))

        Ui.Run(Sub()
                   Using second As New LogIn
                       second.Show()
                       Assert.Equal("alice@example.com", Find(Of SenseTextboxControl)(second, "stxtUname").Text)
                       Assert.Equal("s3cret pass", Find(Of SenseTextboxControl)(second, "stxtPass").Text)
                       Assert.True(Find(Of CheckBox)(second, "chkAutologin").Checked)
                   End Using
               End Sub)
    End Sub
End Class
