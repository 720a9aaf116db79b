' Reads the Pocket Outlook contact store to turn phone numbers into display names and to build a
' flat contact list, and can watch incoming SMS. findNameInPoom checks a per-instance cache before
' scanning contacts, and it compares stored numbers by digits, * and # only, through stripNaN.
' When given a number, the constructor registers a MessageInterceptor that calls the caller's
' autoUpdate. unload disposes the session and the interceptor.
Imports Microsoft.WindowsMobile.PocketOutlook
Imports Microsoft.WindowsMobile.PocketOutlook.MessageInterception
Imports System.Text.RegularExpressions

Public Class pooAccess

#Region " DECLARATION "
    ''' <summary>
    ''' One session for the object's lifetime, disposed by unload.
    ''' </summary>
    Private poom As OutlookSession = New OutlookSession
    ''' <summary>
    ''' Holds {number, FileAs} pairs from successful lookups. Failed lookups are not stored, so they
    ''' rescan the contacts every time.
    ''' </summary>
    Private poomCache As ArrayList = New ArrayList()
    Private smsCatcher As MessageInterceptor
#End Region


#Region " CONSTRUCTOR "

    ''' <summary>
    ''' The default "0" means no interception. Any other value sets up notify-mode interception with
    ''' a body condition built from myNumber, and then sender must be a Form1 whose autoUpdate
    ''' becomes the handler.
    ''' </summary>
    Public Sub New(Optional ByVal myNumber As String = "0", Optional ByVal sender As Form1 = Nothing)
        If Not (myNumber = "0") Then
            smsCatcher = New MessageInterceptor(InterceptionAction.Notify)
            smsCatcher.MessageCondition = New MessageCondition(MessageProperty.Body, myNumber)
            AddHandler smsCatcher.MessageReceived, AddressOf sender.autoUpdate
        End If
    End Sub

#End Region

#Region " METHODS "
    ''' <summary>
    ''' A cache hit returns at once. Otherwise the first contact whose stripped numbers contain the
    ''' argument wins and is cached, and no match returns an empty string. For example, 5551234
    ''' matches a stored +1 (555) 123-4, which strips to 15551234.
    ''' </summary>
    Public Function findNameInPoom(ByVal number As String) As String
        For Each cacheEntry As String() In poomCache
            If (cacheEntry(0) = number) Then Return cacheEntry(1)
        Next

        For Each pimContact As Contact In poom.Contacts.Items
            If checkContactForNumber(pimContact, number) Then
                Dim cacheEntry As String() = New String() {number, pimContact.FileAs}
                poomCache.Add(cacheEntry)
                Return pimContact.FileAs
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' True if any of the six phone fields, stripped to digits, * and #, contains number as a
    ''' substring. The argument itself is not stripped, so it must already be in that form to match.
    ''' </summary>
    Private Function checkContactForNumber(ByVal pimContact As Contact, ByVal number As String)
        If (stripNaN(pimContact.MobileTelephoneNumber).Contains(number) Or _
            stripNaN(pimContact.HomeTelephoneNumber).Contains(number) Or _
            stripNaN(pimContact.Home2TelephoneNumber).Contains(number) Or _
            stripNaN(pimContact.CompanyTelephoneNumber).Contains(number) Or _
            stripNaN(pimContact.BusinessTelephoneNumber).Contains(number) Or _
            stripNaN(pimContact.Business2TelephoneNumber).Contains(number)) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Builds one String(8) per contact: index 0 holds FileAs, index 1 the count of non-empty
    ''' numbers as text, and 2 to 7 the six raw numbers, while index 8 stays Nothing. A contact with
    ''' only mobile and business numbers gets "2" at index 1.
    ''' </summary>
    Public Function getContactArrayList()
        Dim contactList As ArrayList = New ArrayList

        For Each pimContact As Contact In poom.Contacts.Items
            Dim contactArr As String() = New String(8) {}
            contactArr(0) = pimContact.FileAs
            contactArr(2) = pimContact.MobileTelephoneNumber
            contactArr(3) = pimContact.HomeTelephoneNumber
            contactArr(4) = pimContact.Home2TelephoneNumber
            contactArr(5) = pimContact.CompanyTelephoneNumber
            contactArr(6) = pimContact.BusinessTelephoneNumber
            contactArr(7) = pimContact.Business2TelephoneNumber

            Dim numberCount As Integer = 0

            If pimContact.MobileTelephoneNumber <> "" Then
                numberCount = numberCount + 1
            End If

            If pimContact.HomeTelephoneNumber <> "" Then
                numberCount = numberCount + 1
            End If

            If pimContact.Home2TelephoneNumber <> "" Then
                numberCount = numberCount + 1
            End If

            If pimContact.CompanyTelephoneNumber <> "" Then
                numberCount = numberCount + 1
            End If

            If pimContact.BusinessTelephoneNumber <> "" Then
                numberCount = numberCount + 1
            End If

            If pimContact.Business2TelephoneNumber <> "" Then
                numberCount = numberCount + 1
            End If

            contactArr(1) = numberCount

            contactList.Add(contactArr)
        Next

        Return contactList
    End Function

    ''' <summary>
    ''' Keeps only digits, * and #, so "+49 (30) 12-34" becomes "49301234".
    ''' </summary>
    Public Function stripNaN(ByVal input As String) As String
        Dim pattern = "[^0-9*#]" 'All chars except numbers and * and #
        Return Regex.Replace(input, pattern, "")
    End Function

    Public Sub unload()
        poom.Dispose()
        ' The interceptor exists only when the constructor got a number other than "0".
        If smsCatcher IsNot Nothing Then smsCatcher.Dispose()
    End Sub
#End Region

End Class
