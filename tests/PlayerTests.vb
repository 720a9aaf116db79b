Imports StedySoft.SenseSDK

''' <summary>Play and the player bar, Call via Cell and Exit, on the stand-ins of the phone's parts.</summary>
Public Class PlayerTests
    ''' <summary>
    ''' The player's buttons and trackbar sit one level down, inside its child panels, so this
    ''' flattens each child's controls and keeps those of type T.
    ''' </summary>
    Private Shared Function Bar(Of T As Control)(ByVal main As Form1) As List(Of T)
        Return main.MediaPlayer1.Controls.Cast(Of Control).SelectMany(Function(p) p.Controls.OfType(Of T)).ToList()
    End Function

    Private Shared Function Button(ByVal main As Form1, ByVal text As String) As SenseButtonControl
        ' Single throws unless exactly one bar button carries the caption, so every lookup also
        ' checks that the caption is unique.
        Return Bar(Of SenseButtonControl)(main).Single(Function(b) b.Text = text)
    End Function

    <Fact>
    Public Sub PlayRunsTheBarAndPlayPauseToggles()
        Using phone As New Phone
            Dim main As Form1 = phone.LogIn()
            Ui.Run(Sub()
                       ' Update fetches the voicemail list first, and the Play row is then found
                       ' under the contact's row.
                       MenuClick(main, "Update")
                       Click(Row(main, "Play", Row(main, "Adams, Alice")))
                   End Sub)
            ' getState is compared as an integer: 3 after Play, 2 after one press of the
            ' play/pause button, and 3 again after the next press.
            Assert.Equal(3, Ui.Get(Function() CInt(main.MediaPlayer1.getState())))
            ' The trackbar moving above zero shows that playback is advancing.
            Ui.WaitFor(Function() Bar(Of SenseTrackbarControl)(main).Single().Value > 0)
            Ui.Run(Sub() Click(Button(main, ">/||")))
            Assert.Equal(2, Ui.Get(Function() CInt(main.MediaPlayer1.getState())))
            Ui.Run(Sub() Click(Button(main, ">/||")))
            Assert.Equal(3, Ui.Get(Function() CInt(main.MediaPlayer1.getState())))
            ' The user drags the bar to the middle, then rewinds.
            Ui.Run(Sub()
                       Dim seek As SenseTrackbarControl = Bar(Of SenseTrackbarControl)(main).Single()
                       ' Setting Value raises no scroll handling by itself, so OnScroll is invoked
                       ' as a drag would; the bar reaching 50 or more shows the seek took effect,
                       ' and rewinding must bring it below 50.
                       seek.Value = 50
                       Ui.Invoke(seek, "OnScroll", EventArgs.Empty)
                   End Sub)
            Ui.WaitFor(Function() Bar(Of SenseTrackbarControl)(main).Single().Value >= 50)
            Ui.Run(Sub() Click(Button(main, "|<<")))
            Ui.WaitFor(Function() Bar(Of SenseTrackbarControl)(main).Single().Value < 50)
            ' No message box at all means none of these steps reported an error.
            Assert.Empty(Ui.Boxes)
        End Using
    End Sub

    <Fact>
    Public Sub SpeakerHeadsetTogglesDuringPlay()
        Using phone As New Phone
            Dim main As Form1 = phone.LogIn()
            Ui.Run(Sub()
                       MenuClick(main, "Update")
                       Click(Row(main, "Play", Row(main, "Adams, Alice")))
                       ' Speaker must leave the state at 3, and after HSet a button captioned Spkr
                       ' is found again.
                       Click(Button(main, "Spkr"))
                       Assert.Equal(3, CInt(main.MediaPlayer1.getState()))
                       Click(Button(main, "HSet"))
                       Assert.NotNull(Button(main, "Spkr"))
                   End Sub)
            Assert.Empty(Ui.Boxes)
        End Using
    End Sub

    <Fact>
    Public Sub CallViaCellStartsThePhonesDialer()
        Dim log As String = Path.Combine(Phone.AppDir, "dialed.log")
        File.Delete(log)
        Using phone As New Phone
            Dim main As Form1 = phone.LogIn()
            Ui.Run(Sub()
                       MenuClick(main, "Update")
                       Click(Row(main, "Call via Cell", Row(main, "Adams, Alice")))
                   End Sub)
            Ui.WaitFor(Function() File.Exists(log))
            Assert.Equal("Dialing +15552010001", File.ReadAllText(log).Trim())
        End Using
    End Sub

    <Fact>
    Public Sub ExitClosesEveryScreen()
        Using phone As New Phone
            Dim main As Form1 = phone.LogIn()
            Ui.Run(Sub()
                       MenuClick(main, "Dialer")
                       ' Opening the Dialer first gives Exit a second screen to close; afterwards
                       ' no form may remain and no message box may have appeared.
                       MenuClick(main, "Exit")
                   End Sub)
            Assert.Equal(0, Ui.Get(Function() Application.OpenForms.Count))
            Assert.Empty(Ui.Boxes)
        End Using
    End Sub
End Class
