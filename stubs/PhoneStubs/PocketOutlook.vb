' Stand-in for Microsoft.WindowsMobile.PocketOutlook, the phone's contact store and SMS
' interception. The contacts are read from the XML file named by the environment variable
' POOM_CONTACTS; each new file in the folder named by SMS_INBOX is one incoming SMS.
Imports System.IO
Imports System.Xml

Namespace Microsoft.WindowsMobile.PocketOutlook

    Public Class Contact
        Public Property FileAs As String = ""
        Public Property MobileTelephoneNumber As String = ""
        Public Property HomeTelephoneNumber As String = ""
        Public Property Home2TelephoneNumber As String = ""
        Public Property CompanyTelephoneNumber As String = ""
        Public Property BusinessTelephoneNumber As String = ""
        Public Property Business2TelephoneNumber As String = ""
    End Class

    Public Class ContactFolder
        ''' <summary>The contacts of the file, read anew on each call; none without a file.</summary>
        Public ReadOnly Property Items() As List(Of Contact)
            Get
                Dim contacts As New List(Of Contact)
                Dim file As String = Environment.GetEnvironmentVariable("POOM_CONTACTS")
                If String.IsNullOrEmpty(file) OrElse Not System.IO.File.Exists(file) Then Return contacts
                Dim doc As New XmlDocument
                doc.Load(file)
                For Each e As XmlElement In doc.DocumentElement.GetElementsByTagName("contact")
                    contacts.Add(New Contact With {
                        .FileAs = e.GetAttribute("FileAs"),
                        .MobileTelephoneNumber = e.GetAttribute("MobileTelephoneNumber"),
                        .HomeTelephoneNumber = e.GetAttribute("HomeTelephoneNumber"),
                        .Home2TelephoneNumber = e.GetAttribute("Home2TelephoneNumber"),
                        .CompanyTelephoneNumber = e.GetAttribute("CompanyTelephoneNumber"),
                        .BusinessTelephoneNumber = e.GetAttribute("BusinessTelephoneNumber"),
                        .Business2TelephoneNumber = e.GetAttribute("Business2TelephoneNumber")})
                Next
                Return contacts
            End Get
        End Property
    End Class

    Public Class OutlookSession
        Implements IDisposable

        Public ReadOnly Contacts As New ContactFolder

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Namespace MessageInterception

        Public Enum InterceptionAction
            Notify
        End Enum

        Public Enum MessageProperty
            Body
        End Enum

        Public Class MessageCondition
            Friend ReadOnly Value As String

            Public Sub New(ByVal [property] As MessageProperty, ByVal value As String)
                Me.Value = value
            End Sub
        End Class

        ''' <summary>
        ''' Watches the SMS_INBOX folder from a timer of the thread that made it, so MessageReceived
        ''' is raised on that thread. Files already there at the start are old messages.
        ''' </summary>
        Public Class MessageInterceptor
            Implements IDisposable

            Private ReadOnly folder As String = Environment.GetEnvironmentVariable("SMS_INBOX")
            Private ReadOnly seen As New HashSet(Of String)
            Private WithEvents poll As New Timer With {.Interval = 500}

            Public Property MessageCondition As MessageCondition

            Public Event MessageReceived As EventHandler

            Public Sub New(ByVal action As InterceptionAction)
                If String.IsNullOrEmpty(folder) Then Return
                If Directory.Exists(folder) Then seen.UnionWith(Directory.GetFiles(folder))
                poll.Start()
            End Sub

            Private Sub poll_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles poll.Tick
                If Not Directory.Exists(folder) Then Return
                For Each file As String In Directory.GetFiles(folder)
                    If seen.Add(file) AndAlso System.IO.File.ReadAllText(file).Contains(MessageCondition.Value) Then
                        RaiseEvent MessageReceived(Me, EventArgs.Empty)
                    End If
                Next
            End Sub

            ''' <summary>Stops watching the folder.</summary>
            Public Sub Dispose() Implements IDisposable.Dispose
                poll.Dispose()
            End Sub
        End Class

    End Namespace

End Namespace
