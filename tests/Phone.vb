Imports StedySoft.SenseSDK

''' <summary>
''' The program as a user starts it: the voice service stand-in on a free port with the sample
''' mailbox, the sample contacts, a new SMS inbox folder, no settings and no cache. LogIn opens the
''' main screen through the login screen; Dispose closes every screen and stops the service.
''' </summary>
Public Class Phone
    Implements IDisposable

    Public Shared ReadOnly AppDir As String = Path.GetDirectoryName(GetType(Form1).Assembly.Location)
    Public Shared ReadOnly Root As String = Path.GetFullPath(Path.Combine(AppDir, "..", "..", "..", ".."))
    Public Const User As String = "demo@example.com"
    Public Const PhoneNumber As String = "5550001111"
    Public Const GvNumber As String = "5552229999"
    Public ReadOnly SmsInbox As String = Path.Combine(Path.GetTempPath(), "zensadex-sms-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly service As Process
    Private ReadOnly lines As New List(Of String)

    Public Sub New()
        File.Delete(Path.Combine(AppDir, "Settings.xml"))
        If Directory.Exists(Path.Combine(AppDir, "cache")) Then Directory.Delete(Path.Combine(AppDir, "cache"), True)
        Directory.CreateDirectory(SmsInbox)
        ' The start command runs the program in its folder, where the dialer stand-in lies.
        Environment.CurrentDirectory = AppDir
        Environment.SetEnvironmentVariable("POOM_CONTACTS", Path.Combine(Root, "stubs", "contacts.xml"))
        Environment.SetEnvironmentVariable("SMS_INBOX", SmsInbox)
        Dim start As New ProcessStartInfo("mono", """" & Path.Combine(AppDir, "VoiceService.exe") & """ 0 """ & Path.Combine(Root, "stubs", "VoiceService", "mailbox.xml") & """")
        start.UseShellExecute = False
        start.RedirectStandardOutput = True
        service = Process.Start(start)
        AddHandler service.OutputDataReceived, Sub(sender, e)
                                                    SyncLock lines
                                                        If e.Data IsNot Nothing Then lines.Add(e.Data)
                                                    End SyncLock
                                                End Sub
        service.BeginOutputReadLine()
        Dim address As String = Nothing
        While address Is Nothing
            Threading.Thread.Sleep(50)
            SyncLock lines
                address = lines.FirstOrDefault(Function(l) l.StartsWith("Listening on "))
            End SyncLock
        End While
        Environment.SetEnvironmentVariable("GV_BASE_URL", address.Replace("Listening on ", ""))
        Ui.Boxes.Clear()
    End Sub

    ''' <summary>What the service has printed so far, waiting a moment for the line that is looked for.</summary>
    Public Function Printed(ByVal expected As String) As Boolean
        For attempt As Integer = 1 To 30
            SyncLock lines
                If lines.Contains(expected) Then Return True
            End SyncLock
            Threading.Thread.Sleep(100)
        Next
        Return False
    End Function

    ''' <summary>Fills the login screen and presses Log In, with this phone's numbers already in Settings.xml.</summary>
    Public Function LogIn(Optional ByVal password As String = "letmein", Optional ByVal phoneNum As String = PhoneNumber) As Form1
        File.WriteAllText(Path.Combine(AppDir, "Settings.xml"), "<Settings><phoneNum value=""" & phoneNum & """ /><zensadexNum value=""" & GvNumber & """ /></Settings>")
        Return Ui.Get(Function()
                          Dim screen As New LogIn
                          screen.Show()
                          Find(Of SenseTextboxControl)(screen, "stxtUname").Text = User
                          Find(Of SenseTextboxControl)(screen, "stxtPass").Text = password
                          Click(Find(Of SenseButtonControl)(screen, "sbtnLogin"))
                          Return Application.OpenForms.OfType(Of Form1).Single()
                      End Function)
    End Function

    Public Shared Function CacheFile(ByVal kind As String) As String
        Return Path.Combine(AppDir, "cache", User & "-" & kind & ".xml")
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            Ui.Run(Sub()
                       For Each screen As Form In Application.OpenForms.Cast(Of Form).ToArray()
                           If Not screen.IsDisposed Then screen.Close()
                       Next
                   End Sub)
        Finally
            service.Kill()
            Directory.Delete(SmsInbox, True)
        End Try
    End Sub
End Class
