''' <summary>The auto-update that an incoming SMS starts, and a reconnect by Update.</summary>
Public Class AutoUpdateTests
    ''' <summary>
    ''' Searches the open forms by caption on every call, so it returns Nothing once the
    ''' notification has closed, and the check after View depends on that.
    ''' </summary>
    Private Shared Function Notification() As Form
        Return Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Text = "[ZENSADEX] - New Messages")
    End Function

    <Fact>
    Public Sub AnSmsHoldingTheGoogleVoiceNumberFetchesBothFeedsAndNotifies()
        Using phone As New Phone
            Dim main As Form1 = phone.LogIn()
            ' The main screen is hidden first so the later check can show that View brings it
            ' back.
            Ui.Run(Sub() main.Hide())
            ' A file dropped into the SMS inbox folder stands for an incoming text, and text
            ' holding the service number is what starts the update.
            File.WriteAllText(Path.Combine(phone.SmsInbox, "1.txt"), "New voicemail for " & Phone.GvNumber)
            Ui.WaitFor(Function() Notification() IsNot Nothing)
            Ui.Run(Sub()
                       Dim text As String = Notification().Controls.OfType(Of Label).Single().Text
                       Assert.Contains("downloaded 3 new voicemail message(s).", text)
                       Assert.Contains("downloaded 2 new sms message(s).", text)
                       ' View must close the notification and show the main screen again.
                       Click(Notification().Controls.OfType(Of Button).Single(Function(b) b.Text = "View"))
                       Assert.Null(Notification())
                       Assert.True(main.Visible)
                       ' One more message at the service; the counts start again from zero.
                       main.zensadex.sendSMS("5557778888", "hello")
                   End Sub)
            ' This notification must count only the one SMS sent above, with no voicemail line,
            ' because the counts restart after View.
            File.WriteAllText(Path.Combine(phone.SmsInbox, "2.txt"), "Text from " & Phone.GvNumber)
            Ui.WaitFor(Function() Notification() IsNot Nothing)
            Ui.Run(Sub()
                       Dim text As String = Notification().Controls.OfType(Of Label).Single().Text
                       Assert.DoesNotContain("voicemail", text)
                       Assert.Contains("downloaded 1 new sms message(s).", text)
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub ACallAfterAReconnectRingsThisPhone()
        Using phone As New Phone
            ' With a wrong password the main screen starts unconnected, so the call can reach the
            ' service only after Update reconnects with the corrected password.
            Dim main As Form1 = phone.LogIn("wrong")
            Ui.Run(Sub()
                       ' As Settings' Save does, then Update reconnects.
                       main.password = "letmein"
                       MenuClick(main, "Update")
                       main.makeGvCall("5552010001")
                   End Sub)
            ' Printed polls the service output 30 times, 100 ms apart, for about three seconds;
            ' the number rung is the one LogIn wrote as this phone's.
            Assert.True(phone.Printed("Call requested: ringing " & Phone.PhoneNumber & " to connect 5552010001"))
        End Using
    End Sub
End Class
