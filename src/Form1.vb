' Main window of the program: it shows voicemail or SMS messages in a SenseSDK list under a header
' combo, and each entry expands into rows of actions. Main opens LogIn when there are no
' arguments. Form1_Load then builds the controls, the child forms, the media player, the images
' and the notification, creates zensadex and fills the list from cache. updatePage has
' zensadex.getInbox load both message kinds, then passes a "New" list and the "Cached" messages
' not already new to gvListToSenseList, which builds each entry's child rows. Click handlers read
' a message id or phone number from the clicked row's Tag, call zensadex, and update the focused
' entry. The shared field messagesToRequest picks the kind shown, its thumbnails, the cache file
' from cacheDest, and whether Play rows are visible.
Imports System.ComponentModel

Public Class Form1
    Dim audiopath As Integer = 0
    
    'globals
    Public Const VERSION As String = "0.7.5"
    ''' <summary>
    ''' Folder of the running assembly; image and cache paths are built by appending to it, e.g.
    ''' APP_PATH &amp; "/img/tape.png".
    ''' </summary>
    Public APP_PATH As String = IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) 'executing path
    ''' <summary>
    ''' Thumbnails for read and unread entries; gvListToSenseList reloads both for the current kind,
    ''' and updateFocusedListItem reuses them when the read state changes.
    ''' </summary>
    Dim oldTape As Bitmap
    Dim newTape As Bitmap
    ''' <summary>
    ''' Thumbnail given to an entry just before it is hidden after deletion.
    ''' </summary>
    Dim Trash As Bitmap
    ''' <summary>
    ''' Either "voicemail" or "sms"; pageChangeReq is the only place that changes it after
    ''' construction.
    ''' </summary>
    Dim messagesToRequest As String = "voicemail"
    ''' <summary>
    ''' Running counts of new messages that autoUpdate adds to; they drop back to 0 only when the
    ''' notification is answered.
    ''' </summary>
    Dim notifVMail As Integer
    Dim notifSMS As Integer

    'Controls
    Dim header As StedySoft.SenseSDK.SenseComboControl

    'login
    Public username As String
    ''' <summary>
    ''' Read by Form1_Load and MenuItem4_Click to build zensadex, so these must hold values before
    ''' the form loads.
    ''' </summary>
    Public password As String
    Public phoneNum As String = ""
    ''' <summary>
    ''' Passed to the pooAccess constructor in Form1_Load.
    ''' </summary>
    Public zensadexNum As String = ""
    Public updateIntvl As Integer = 15

    'settings
    Public frmSettings As Settings

    'objects
    Public gvDialer As Dialer
    Public smsForm As SmsForm

    'POO
    Public poo As pooAccess

    'Media Player
    Public MediaPlayer1 As MediaPlayer

    'GV
    Public zensadex As googleVoice

    'list
    Dim mainList As StedySoft.SenseSDK.SenseListControl
    ''' <summary>
    ''' Set to the name of each handler as it is entered, so it holds the last one that ran.
    ''' </summary>
    Dim debug_lastsub As String = "none"

    ''' <summary>
    ''' Replaces the header with a fresh combo whose labels show online or offline state; item
    ''' values are "voicemail" then "sms", in the index order pageChangeReq expects (0 and 1).
    ''' </summary>
    Public Sub setHeaderText(ByVal online As Boolean)
        debug_lastsub = "setHeaderText"

        ' Disposes the existing header first, which is why Form1_Load creates a placeholder before
        ' the first call.
        header.Dispose()

        If online Then
            header = New StedySoft.SenseSDK.SenseComboControl
            header.Items.Add(New StedySoft.SenseSDK.SenseComboControl.Item("Voicemail", "voicemail"))
            header.Items.Add(New StedySoft.SenseSDK.SenseComboControl.Item("SMS", "sms"))
        Else
            header = New StedySoft.SenseSDK.SenseComboControl
            header.Items.Add(New StedySoft.SenseSDK.SenseComboControl.Item("Voicemail [Offline]", "voicemail"))
            header.Items.Add(New StedySoft.SenseSDK.SenseComboControl.Item("SMS [Offline]", "sms"))
        End If

        ' Index 0 is selected before the handler is attached, so this reset does not fire
        ' pageChangeReq, while the list may still be showing SMS.
        header.SelectedIndex = 0
        header.Dock = DockStyle.Top
        AddHandler header.OnSelectedIndexChanged, AddressOf pageChangeReq
        Me.Controls.Add(header)
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        debug_lastsub = "MenuItem3_Click"

        frmSettings.Show()
    End Sub

    ''' <summary>
    ''' With no arguments the LogIn form runs as the application's main form; with arguments only
    ''' the first one is shown in a message box and nothing else starts.
    ''' </summary>
    Public Shared Sub Main(ByVal args As String())
        If args.Length = 0 Then
            Dim myForm As New LogIn
            Application.Run(myForm)
        Else
            MsgBox(args(0))
        End If
    End Sub

    ''' <summary>
    ''' Runs after Form1_Closing: disposes the header and list, closes the three child forms,
    ''' unloads poo and the media player, then forces a garbage collection.
    ''' </summary>
    Private Sub Form1_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed

        header.Dispose()
        mainList.Dispose()

        frmSettings.Close()
        gvDialer.Close()
        smsForm.Close()

        poo.unload()
        MediaPlayer1.unload()

        GC.Collect()

    End Sub

    ''' <summary>
    ''' Empties the header items and the list before Form1_Closed disposes those controls.
    ''' </summary>
    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        header.Items.Clear()
        mainList.Clear()

    End Sub

    ''' <summary>
    ''' Close runs the Closing and Closed cleanup before Application.Exit ends the message loop.
    ''' </summary>
    Public Sub quitZensadex()
        Me.Close()
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Order matters here: mainList must exist before updatePage, and a placeholder header must
    ''' exist because setHeaderText disposes it.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Cursor.Current = Cursors.WaitCursor

        debug_lastsub = "Form1_Load"

        header = New StedySoft.SenseSDK.SenseComboControl
        mainList = New StedySoft.SenseSDK.SenseListControl
        mainList.Dock = Windows.Forms.DockStyle.Fill
        pnlMsgMain.Controls.Add(mainList)

        'Initialize all forms
        frmSettings = New Settings(Me)
        poo = New pooAccess(zensadexNum, Me)
        gvDialer = New Dialer(Me)
        smsForm = New SmsForm(Me)

        'initialize mediaplayer
        MediaPlayer1 = New MediaPlayer
        MediaPlayer1.Dock = Windows.Forms.DockStyle.Fill
        pnlPlayerCtrl.Controls.Add(MediaPlayer1)

        ' These files are opened at load; a missing image throws here and stops the load.
        oldTape = New Bitmap(APP_PATH & "/img/tape.png")
        newTape = New Bitmap(APP_PATH & "/img/tape-new.png")
        Trash = New Bitmap(APP_PATH & "/img/trash.png")

        notifSMS = 0
        notifVMail = 0

        'initialize notifications
        Notification1.Caption = "[ZENSADEX] - New Messages"
        Notification1.Icon = New Icon(APP_PATH & "/img/zensadex_icon.ico")
        ' The notification stays hidden until autoUpdate finds new messages.
        Notification1.Visible = False

        ' If signing in with the credentials throws, zensadex is built from the username alone and the
        ' header is marked Offline.
        Try
            zensadex = New googleVoice(username, password, phoneNum)
            setHeaderText(True)
        Catch ex As Exception
            zensadex = New googleVoice(username)
            handleError(ex)
            setHeaderText(False)
        End Try

        ' The first fill is cache-only, so only the "Cached" section appears until a later fetch.
        updatePage(True)
        ' Keeps the top-docked header above the list.
        header.BringToFront()

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Maps the header index to a kind (0 voicemail, 1 sms; other indexes are ignored) and
    ''' refreshes from cache only.
    ''' </summary>
    Private Sub pageChangeReq(ByVal sender As Object, ByVal index As Integer)
        Select Case index
            Case 0
                messagesToRequest = "voicemail"
                updatePage(True)
            Case 1
                messagesToRequest = "sms"
                updatePage(True)
        End Select
    End Sub

    ''' <summary>
    ''' Both kinds are loaded on every call whatever is shown, so both caches stay current. If
    ''' loading throws, the error is shown and the "Cached" section is still built. With cacheOnly
    ''' true the "New" section and its divider are skipped and the whole cache is listed.
    ''' </summary>
    Public Sub updatePage(Optional ByVal cacheOnly As Boolean = False)

        debug_lastsub = "updatePage"

        ' BeginUpdate and EndUpdate bracket the rebuild so the list redraws once.
        mainList.BeginUpdate()
        mainList.Clear()

        Dim listT As StedySoft.SenseSDK.SensePanelDividerItem

        Try
            zensadex.getInbox("voicemail", zensadex.inbox, zensadex.inboxCache, cacheOnly)
            zensadex.getInbox("sms", zensadex.sms, zensadex.smsCache, cacheOnly)

            If Not cacheOnly Then
                listT = New StedySoft.SenseSDK.SensePanelDividerItem("listTitleNew", "New")
                mainList.AddItem(listT)
                'begin new
                Select Case messagesToRequest
                    Case "voicemail"
                        gvListToSenseList(zensadex.inbox)
                    Case "sms"
                        gvListToSenseList(zensadex.sms)
                End Select
            End If

        Catch ex As Exception
            handleError(ex)
        End Try

        listT = New StedySoft.SenseSDK.SensePanelDividerItem("listTitleCached", "Cached")
        mainList.AddItem(listT)
        'begin cache
        Dim cacheMsgArr As ArrayList = New ArrayList

        ' A cached message is dropped when its id equals any new message's id; e.g. cached ids a,
        ' b, c with new id b leaves a and c under "Cached". Each cached entry is compared against
        ' every new entry.
        Select Case messagesToRequest
            Case "voicemail"
                If Not cacheOnly Then
                    For Each cache As gvMessage In zensadex.inboxCache
                        Dim display As Boolean = True

                        For Each inbx As gvMessage In zensadex.inbox
                            If cache.id = inbx.id Then
                                display = False
                            End If
                        Next

                        If display Then
                            cacheMsgArr.Add(cache)
                        End If
                    Next
                Else
                    ' On a cache-only refresh nothing new was fetched, so the whole cache is
                    ' shown. cacheMsgArr is then the same ArrayList object as zensadex.inboxCache.
                    cacheMsgArr = zensadex.inboxCache
                End If
            Case "sms"
                If Not cacheOnly Then
                    For Each cache As gvMessage In zensadex.smsCache
                        Dim display As Boolean = True

                        For Each sms As gvMessage In zensadex.sms
                            If cache.id = sms.id Then
                                display = False
                            End If
                        Next

                        If display Then
                            cacheMsgArr.Add(cache)
                        End If
                    Next
                Else
                    cacheMsgArr = zensadex.smsCache
                End If
        End Select

        gvListToSenseList(cacheMsgArr)

        mainList.EndUpdate()

    End Sub

    Public Sub aboutMe()
        StedySoft.SenseSDK.DrawingCE.SenseAPIs.SenseMessageBox.Show("Google Visual Voicemail" & vbCrLf & "Version: " & VERSION & vbCrLf & "Created By: Symelia", "About ZENSADEX")
    End Sub

    ''' <summary>
    ''' Adds one expandable entry per gvMessage. Its first child is the Read or Unread divider,
    ''' which updateFocusedListItem reads as Children(0). Then come a number row with call and reply
    ''' buttons, a date row, the transcript or conversation, Play, a read toggle and Delete. Tags on
    ''' action rows carry the message id or the phone number that the handlers use.
    ''' </summary>
    Private Sub gvListToSenseList(ByRef arrList As ArrayList)

        debug_lastsub = "gvListToSenseList"

        ' Thumbnails are swapped by kind, so updateFocusedListItem later uses the icons of the
        ' kind last listed.
        Select Case messagesToRequest
            Case "voicemail"
                oldTape = New Bitmap(APP_PATH & "/img/tape.png")
                newTape = New Bitmap(APP_PATH & "/img/tape-new.png")
            Case "sms"
                oldTape = New Bitmap(APP_PATH & "/img/sms.png")
                newTape = New Bitmap(APP_PATH & "/img/sms-new.png")
        End Select

        For Each item As gvMessage In arrList
            Dim messageItem As New StedySoft.SenseSDK.SensePanelMoreItem
            ' An empty friendlyName falls back to the display number, both here and for the reply
            ' button's Name.
            If item.friendlyName <> "" Then
                messageItem.PrimaryText = item.friendlyName
            Else
                messageItem.PrimaryText = item.displayNumber
            End If

            messageItem.SecondaryText = item.displayStartDateTime
            ' Name and Tag both hold the message id.
            messageItem.Name = item.id
            messageItem.Tag = item.id

            If item.isRead Then
                messageItem.Thumbnail = oldTape
                Dim divider As StedySoft.SenseSDK.SensePanelDividerItem
                divider = New StedySoft.SenseSDK.SensePanelDividerItem("listTitleRead", "Read")
                messageItem.Children.Add(divider)
            Else
                messageItem.Thumbnail = newTape
                Dim divider As StedySoft.SenseSDK.SensePanelDividerItem
                divider = New StedySoft.SenseSDK.SensePanelDividerItem("listTitleUnread", "Unread")
                messageItem.Children.Add(divider)
            End If

            mainList.AddItem(messageItem)

            Dim numberItem As New StedySoft.SenseSDK.SensePanelMoreItem
            numberItem.PrimaryText = item.displayNumber
            numberItem.SecondaryText = item.gcmessagelocation
            numberItem.Tag = item.phoneNumber

            messageItem.Children.Add(numberItem)
            Dim button As StedySoft.SenseSDK.SensePanelItem

            'call via dialer
            button = New StedySoft.SenseSDK.SensePanelItem
            button.PrimaryText = "Call via Cell"
            button.Tag = item.phoneNumber
            AddHandler button.OnClick, AddressOf openDialer
            numberItem.Children.Add(button)

            'call via gv
            button = New StedySoft.SenseSDK.SensePanelItem
            button.PrimaryText = "Call via Google Voice"
            button.Tag = item.phoneNumber
            AddHandler button.OnClick, AddressOf googleCall
            numberItem.Children.Add(button)

            'send via gv sms
            button = New StedySoft.SenseSDK.SensePanelItem
            button.PrimaryText = "Reply via GV SMS"
            button.Tag = item.phoneNumber
            ' The SMS button's Name carries the label that googleSMS shows as the recipient name.
            If item.friendlyName <> "" Then
                button.Name = item.friendlyName
            Else
                button.Name = item.displayNumber
            End If
            AddHandler button.OnClick, AddressOf googleSMS
            numberItem.Children.Add(button)

            'date/time
            button = New StedySoft.SenseSDK.SensePanelItem
            button.PrimaryText = item.displayStartDateTime
            button.SecondaryText = item.relativeStartTime
            messageItem.Children.Add(button)

            'message text
            If item.gcmessagetext <> "REQ SMS" Then
                Dim stringWidth As Integer
                Dim lines As Integer

                button = New StedySoft.SenseSDK.SensePanelItem

                stringWidth = measureString(item.gcmessagetext)

                button.PrimaryText = "Transcript:"
                messageItem.Children.Add(button)

                ' The Double quotient is rounded to the nearest Integer, ties to even: text width
                ' 250 on a 100-wide row gives 2.5, which rounds to 2 extra lines and 50 more
                ' pixels of height; 350 gives 3.5, which rounds to 4.
                lines = stringWidth / button.Width
                button.PrimaryTextAlignment = StedySoft.SenseSDK.DrawingCE.SenseAPIs.SenseFont.PanelTextAlignment.Left
                button.PrimaryTextLineHeight = StedySoft.SenseSDK.DrawingCE.SenseAPIs.SenseFont.PanelTextLineHeight.Single
                button.SecondaryTextAlignment = StedySoft.SenseSDK.DrawingCE.SenseAPIs.SenseFont.PanelTextAlignment.Left
                button.Height += lines * 25
                button.ShowSeparator = True
                button.SecondaryText = item.gcmessagetext

            Else 'sms request


                Dim divider As New StedySoft.SenseSDK.SensePanelDividerItem("smsHeader", "Conversation")
                messageItem.Children.Add(divider)

                ' Each conversation line is read as a string array: element 0 goes after "From",
                ' element 1 after "at", and element 2 is the text measured and shown below.
                For Each sms_line As String() In item.smslines

                    button = New StedySoft.SenseSDK.SensePanelItem
                    Dim outMsg As String = "From " & sms_line(0) & " at " & sms_line(1) & ":"
                    button.PrimaryText = outMsg
                    Dim stringWidth As Integer = measureString(sms_line(2))
                    messageItem.Children.Add(button)
                    Dim lines As Integer = stringWidth / button.Width
                    button.PrimaryTextAlignment = StedySoft.SenseSDK.DrawingCE.SenseAPIs.SenseFont.PanelTextAlignment.Left
                    button.PrimaryTextLineHeight = StedySoft.SenseSDK.DrawingCE.SenseAPIs.SenseFont.PanelTextLineHeight.Single
                    button.SecondaryTextAlignment = StedySoft.SenseSDK.DrawingCE.SenseAPIs.SenseFont.PanelTextAlignment.Left
                    button.Height += lines * 25
                    button.ShowSeparator = True
                    button.SecondaryText = sms_line(2)
                Next

            End If

            'is cached
            button = New StedySoft.SenseSDK.SensePanelItem
            button.PrimaryText = "Play"
            ' The label is fixed when the list is built; vmPlayClick changes it once the recording
            ' is cached.
            If zensadex.vmCached(item.id) Then
                button.SecondaryText = "Cached Locally"
            Else
                button.SecondaryText = "Must Download"
            End If

            ' For SMS the Play row is still created and wired, only hidden.
            If messagesToRequest <> "voicemail" Then
                button.Visible = False
            End If

            button.Tag = item.id
            messageItem.Children.Add(button)
            AddHandler button.OnClick, AddressOf vmPlayClick

            'toggle read
            button = New StedySoft.SenseSDK.SensePanelItem

            button.Tag = item.id

            ' The handler attached matches the current state; markRead and markUnRead swap it
            ' after a successful change.
            If item.isRead Then
                button.PrimaryText = "Mark as unread"
                AddHandler button.OnClick, AddressOf markUnRead
            Else
                button.PrimaryText = "Mark as read"
                AddHandler button.OnClick, AddressOf markRead
            End If
            messageItem.Children.Add(button)

            'delete message
            button = New StedySoft.SenseSDK.SensePanelItem
            button.PrimaryText = "Delete Message"

            button.Tag = item.id

            AddHandler button.OnClick, AddressOf deleteMessage
            messageItem.Children.Add(button)
        Next

    End Sub

    ''' <summary>
    ''' Before deleting, the player's source is released when it holds this message's cached file
    ''' (APP_PATH\cache\&lt;id&gt;.mp3). The entry is hidden and confirmed only when
    ''' zensadex.deleteMessage returns True; errors are shown and the list is left as it is.
    ''' </summary>
    Private Sub deleteMessage(ByVal sender As Object)
        debug_lastsub = "deleteMessage"

        Dim itm As StedySoft.SenseSDK.SensePanelItem = sender

        Cursor.Current = Cursors.WaitCursor

        Try
            If MediaPlayer1.getUrl = APP_PATH & "\cache\" & itm.Tag & ".mp3" Then
                MediaPlayer1.releaseUrl()
            End If

            If zensadex.deleteMessage(itm.Tag, cacheDest) Then
                updateFocusedListItem("delete")
                Cursor.Current = Cursors.Default
                StedySoft.SenseSDK.DrawingCE.SenseAPIs.SenseMessageBox.Show("Message deleted", "Info")
            End If

        Catch ex As Exception
            handleError(ex)
        End Try


        Cursor.Current = Cursors.Default
    End Sub

    Public Function cacheDest() As String

        Dim ret As String = ""

        Select Case messagesToRequest
            Case "voicemail"
                ret = "\cache\" & username & "-voicemail.xml"
            Case "sms"
                ret = "\cache\" & username & "-sms.xml"
        End Select

        Return ret

    End Function

    ''' <summary>
    ''' Shows the error with a normal cursor, then restores the cursor that was active, so a wait
    ''' cursor continues after the message is closed.
    ''' </summary>
    Public Sub handleError(ByVal e As Exception)
        Dim tmpCur As Cursor = Cursor.Current
        Cursor.Current = Cursors.Default
        StedySoft.SenseSDK.DrawingCE.SenseAPIs.SenseMessageBox.Show(e.Message, "Error!")
        Cursor.Current = tmpCur
    End Sub

    ''' <summary>
    ''' On success the same button becomes the opposite action: its handler, text, thumbnail and
    ''' divider change in place without rebuilding the list. On failure nothing changes.
    ''' </summary>
    Private Sub markUnRead(ByVal sender As Object)
        debug_lastsub = "markUnRead"

        Dim button As StedySoft.SenseSDK.SensePanelItem = sender

        Cursor.Current = Cursors.WaitCursor

        ' The message id comes from the button's Tag, and the cache file from cacheDest for the
        ' current kind.
        If zensadex.changeRead(button.Tag, False, cacheDest) Then
            RemoveHandler button.OnClick, AddressOf markUnRead
            button.PrimaryText = "Mark as read"
            updateFocusedListItem("unread")
            AddHandler button.OnClick, AddressOf markRead
        End If

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub markRead(ByVal sender As Object)
        debug_lastsub = "markRead"

        Dim button As StedySoft.SenseSDK.SensePanelItem = sender
        Cursor.Current = Cursors.WaitCursor

        If zensadex.changeRead(button.Tag, True, cacheDest) Then
            RemoveHandler button.OnClick, AddressOf markRead
            button.PrimaryText = "Mark as unread"    'changes text
            updateFocusedListItem("read")
            AddHandler button.OnClick, AddressOf markUnRead
        End If

        Cursor.Current = Cursors.Default


    End Sub

    ''' <summary>
    ''' The id in Tag goes to zensadex.playVoiceMail along with the player control.
    ''' </summary>
    Private Sub vmPlayClick(ByVal sender As Object)
        debug_lastsub = "vmPlayClick"

        Dim itm As StedySoft.SenseSDK.SensePanelItem = sender

        zensadex.playVoiceMail(itm.Tag, MediaPlayer1)
        ' Once the recording is in the cache, the row shows it as cached.
        If zensadex.vmCached(itm.Tag) Then itm.SecondaryText = "Cached Locally"

    End Sub

    ''' <summary>
    ''' Starts cprog.exe with "-url tel:" followed by the number taken from Tag.
    ''' </summary>
    Private Sub openDialer(ByVal sender As Object)
        debug_lastsub = "openDialer"

        Dim itm As StedySoft.SenseSDK.SensePanelItem = sender

        Process.Start("cprog.exe", "-url tel:" & itm.Tag)

    End Sub

    Private Sub googleCall(ByVal sender As Object)
        debug_lastsub = "googleCall"

        Dim itm As StedySoft.SenseSDK.SensePanelItem = sender
        makeGvCall(itm.Tag)
    End Sub

    ''' <summary>
    ''' The recipient list is cleared and then gets one row: the name from the button's Name with
    ''' the number as a sub-item.
    ''' </summary>
    Private Sub googleSMS(ByVal sender As Object)

        Dim itm As StedySoft.SenseSDK.SensePanelItem = sender

        Dim newRecipient As New ListViewItem(itm.Name)
        newRecipient.SubItems.Add(itm.Tag.ToString)

        smsForm.lstRecipients.Items.Clear()

        smsForm.lstRecipients.Items.Add(newRecipient)

        smsForm.Show()


    End Sub

    ''' <summary>
    ''' Measures text with a 6-point generic sans-serif font on a temporary 10x10 bitmap and returns
    ''' the width in pixels; there is no declared return type, so callers convert the result when
    ''' they assign it to an Integer.
    ''' </summary>
    Private Function measureString(ByVal aString As String)
        Dim myBitmap As New Bitmap(10, 10)
        Dim myGraphic As Graphics = Graphics.FromImage(myBitmap)

        Dim myFont As Font
        Dim myStrSize As SizeF

        myFont = New Font(FontFamily.GenericSansSerif, 6)
        'get string lenght
        myStrSize = myGraphic.MeasureString(aString, myFont)
        myFont.Dispose()
        myGraphic.Dispose()
        myBitmap.Dispose()
        Return myStrSize.Width
    End Function

    ''' <summary>
    ''' Works on mainList.ParentFocusedItem, expected to be the entry holding the clicked row, and
    ''' casts its first child to the divider. "read" and "unread" swap the thumbnail and label;
    ''' "delete" hides the entry instead of removing it; any other action does nothing.
    ''' </summary>
    Private Sub updateFocusedListItem(ByVal action As String)
        debug_lastsub = "updateFocusedListItem"

        Dim parentPanel As StedySoft.SenseSDK.SensePanelMoreItem = mainList.ParentFocusedItem
        Dim cDivider As StedySoft.SenseSDK.SensePanelDividerItem = parentPanel.Children(0)

        Select Case action
            Case "read"
                parentPanel.Thumbnail = oldTape
                cDivider.Text = "Read"
            Case "unread"
                parentPanel.Thumbnail = newTape
                cDivider.Text = "Unread"
            Case "delete"
                mainList.BeginUpdate()

                parentPanel.Thumbnail = Trash
                cDivider.Text = "Deleted"
                parentPanel.Visible = False

                mainList.EndUpdate()
        End Select


    End Sub

    ''' <summary>
    ''' updatePage runs without cacheOnly afterwards, so a full load is tried even when the
    ''' reconnect failed.
    ''' </summary>
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        Cursor.Current = Cursors.WaitCursor

        ' Reconnects only when offline. If the new sign-in throws, the previous zensadex is kept.
        If Not zensadex.isConnected Then
            Dim oldZensadex As googleVoice = zensadex

            Try
                zensadex = New googleVoice(username, password, phoneNum)
                setHeaderText(True)
            Catch ex As Exception
                handleError(ex)
                zensadex = oldZensadex
            End Try
        End If

        updatePage()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        aboutMe()
    End Sub

    ''' <summary>
    ''' The confirmation appears only when requestCall returns True.
    ''' </summary>
    Public Sub makeGvCall(ByVal number As String)

        If zensadex.requestCall(number) Then
            StedySoft.SenseSDK.DrawingCE.SenseAPIs.SenseMessageBox.Show("Call Requested, please wait...", "Info")
        End If

    End Sub

    Public Sub cancelGvCall()
        If zensadex.cancelCall Then
            StedySoft.SenseSDK.DrawingCE.SenseAPIs.SenseMessageBox.Show("Call Cancelled.", "Info")
        End If

    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        quitZensadex()
    End Sub

    ''' <summary>
    ''' Answering the notification hides it, resets both counters and brings this form forward.
    ''' </summary>
    Private Sub Notification1_ResponseSubmitted(ByVal sender As Object, ByVal e As Microsoft.WindowsCE.Forms.ResponseSubmittedEventArgs) Handles Notification1.ResponseSubmitted
        Dim notif As Microsoft.WindowsCE.Forms.Notification = sender
        notif.Visible = False
        notifVMail = 0
        notifSMS = 0
        Me.Show()
    End Sub

    Public Sub clearPlayerUrl()
        MediaPlayer1.releaseUrl()
    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        gvDialer.Show()
    End Sub

    ''' <summary>
    ''' Loads both kinds without cache-only and adds the new counts to the running totals, so they
    ''' build up until the notification is answered. For example, two runs that each find 2
    ''' voicemails report 4. The notification is rebuilt as HTML with a View submit button and
    ''' shown, then the list is refreshed from cache.
    ''' </summary>
    Public Sub autoUpdate()
        Dim newItms As Boolean = False

        zensadex.getInbox("voicemail", zensadex.inbox, zensadex.inboxCache, False)

        If zensadex.inbox.Count > 0 Then
            notifVMail += zensadex.inbox.Count
            newItms = True
        End If

        zensadex.getInbox("sms", zensadex.sms, zensadex.smsCache, False)

        If zensadex.sms.Count > 0 Then
            notifSMS += zensadex.sms.Count
            newItms = True
        End If

        If newItms Then
            ' The text is cleared before the HTML is rebuilt, so earlier content is never kept.
            Notification1.Text = ""

            Dim sb As New Text.StringBuilder
            sb.Append("<html><body>")
            sb.Append("<form method=""GET"" action=notify>")

            If notifVMail > 0 Then
                sb.Append("ZENSADEX has downloaded " & notifVMail & " new voicemail message(s). <br />")
            End If

            If notifSMS > 0 Then
                sb.Append("ZENSADEX has downloaded " & notifSMS & " new sms message(s). <br />")
            End If

            sb.Append("<input width='50px' height='50px' type='submit' value='View'>")
            sb.Append("</body></html>")

            Notification1.Text = sb.ToString()

            Notification1.Visible = True

            updatePage(True)
        End If

    End Sub

    Private Sub tmrAutoUpdate_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        autoUpdate()
    End Sub

    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        smsForm.Show()
    End Sub
End Class
