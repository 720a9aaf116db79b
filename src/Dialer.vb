' Builds a phone dialer screen out of SenseSDK controls, in which keypad buttons add characters to
' lblDialNum and a backspace key deletes one character on a short press or clears the whole number
' when held past one second. Send and cancel buttons pass the request to the owning Form1. Each
' time the form gains focus, the contact list is rebuilt from creator.poo.getContactArrayList()
' and placed in pnlContactHolder, and tapping a contact puts its number in the dial label. A hide
' button swaps the keypad for thirteen letter-pair links, each of which scrolls the contact list
' to the first name starting with either letter. The contactList field is shared by the focus,
' closing and scroll handlers, so scrolling needs GotFocus to have built a list first.
Imports StedySoft.SenseSDK

Public Class Dialer
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Owning form passed to the constructor; contact data comes through its poo member, and call
    ''' requests and quitting are handed to it.
    ''' </summary>
    Friend creator As Form1
    Private dialerNum As SenseTextboxControl
    ''' <summary>
    ''' Height of pnlDialPad saved when the keypad is hidden and put back when it is shown; stays 0
    ''' until the first hide.
    ''' </summary>
    Private oldPadHeight As Integer = 0
    ''' <summary>
    ''' Tick count one second after the backspace key went down; endFullDelete compares it with the
    ''' release time.
    ''' </summary>
    Private fullDelTimeStamp As Long
    ''' <summary>
    ''' List currently shown in pnlContactHolder; Nothing until the first focus gain, then replaced
    ''' on every later one.
    ''' </summary>
    Private contactList As SenseListControl

#Region " Windows Form Designer generated code "


    ''' <summary>
    ''' Stores the owning form before designer setup, because every call request and contact lookup
    ''' goes through it.
    ''' </summary>
    Public Sub New(ByRef creator As Form1)
        MyBase.New()
        Me.creator = creator

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
#End Region

    ''' <summary>
    ''' Runs after Dialer_Closing has emptied the list, so only the disposal is left.
    ''' </summary>
    Private Sub Dialer_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        If Not contactList Is Nothing Then
            contactList.Dispose()
        End If
    End Sub

    Private Sub Dialer_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If Not contactList Is Nothing Then
            contactList.Clear()
        End If
    End Sub

    ''' <summary>
    ''' The old list is removed from the panel, cleared and disposed before a new one is built, so
    ''' only one list is live at a time and its contents reflect the data at the moment of focus.
    ''' </summary>
    Private Sub Dialer_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        pnlContactHolder.Controls.Clear()
        If Not contactList Is Nothing Then
            contactList.Clear()
            contactList.Dispose()
        End If
        contactList = contactListGen()
        pnlContactHolder.Controls.Add(contactList)
    End Sub

    ''' <summary>
    ''' Every digit and symbol key shares phoneButtonPushed, which appends the key's Tag rather than
    ''' its Text, so label and typed character could differ without changing the handler.
    ''' </summary>
    Private Sub Dialer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        dialerNum = New SenseTextboxControl
        Dim senseTitle As New SenseHeaderControl
        senseTitle.Text = "Dialer"
        senseTitle.Dock = DockStyle.Fill
        pnlHead.Controls.Add(senseTitle)

        Dim dialerButton As SenseButtonControl
        dialerButton = New SenseButtonControl
        dialerButton.Dock = DockStyle.Fill
        dialerButton.Text = "1"
        dialerButton.Tag = "1"
        AddHandler dialerButton.Click, AddressOf phoneButtonPushed
        pnlDial1.Controls.Add(dialerButton)

        dialerButton = New SenseButtonControl
        dialerButton.Dock = DockStyle.Fill
        dialerButton.Text = "2"
        dialerButton.Tag = "2"
        AddHandler dialerButton.Click, AddressOf phoneButtonPushed
        pnlDial2.Controls.Add(dialerButton)

        dialerButton = New SenseButtonControl
        dialerButton.Dock = DockStyle.Fill
        dialerButton.Text = "3"
        dialerButton.Tag = "3"
        AddHandler dialerButton.Click, AddressOf phoneButtonPushed
        pnlDial3.Controls.Add(dialerButton)

        dialerButton = New SenseButtonControl
        dialerButton.Dock = DockStyle.Fill
        dialerButton.Text = "4"
        dialerButton.Tag = "4"
        AddHandler dialerButton.Click, AddressOf phoneButtonPushed
        pnlDial4.Controls.Add(dialerButton)

        dialerButton = New SenseButtonControl
        dialerButton.Dock = DockStyle.Fill
        dialerButton.Text = "5"
        dialerButton.Tag = "5"
        AddHandler dialerButton.Click, AddressOf phoneButtonPushed
        pnlDial5.Controls.Add(dialerButton)

        dialerButton = New SenseButtonControl
        dialerButton.Dock = DockStyle.Fill
        dialerButton.Text = "6"
        dialerButton.Tag = "6"
        AddHandler dialerButton.Click, AddressOf phoneButtonPushed
        pnlDial6.Controls.Add(dialerButton)

        dialerButton = New SenseButtonControl
        dialerButton.Dock = DockStyle.Fill
        dialerButton.Text = "7"
        dialerButton.Tag = "7"
        AddHandler dialerButton.Click, AddressOf phoneButtonPushed
        pnlDial7.Controls.Add(dialerButton)

        dialerButton = New SenseButtonControl
        dialerButton.Dock = DockStyle.Fill
        dialerButton.Text = "8"
        dialerButton.Tag = "8"
        AddHandler dialerButton.Click, AddressOf phoneButtonPushed
        pnlDial8.Controls.Add(dialerButton)

        dialerButton = New SenseButtonControl
        dialerButton.Dock = DockStyle.Fill
        dialerButton.Text = "9"
        dialerButton.Tag = "9"
        AddHandler dialerButton.Click, AddressOf phoneButtonPushed
        pnlDial9.Controls.Add(dialerButton)

        dialerButton = New SenseButtonControl
        dialerButton.Dock = DockStyle.Fill
        dialerButton.Text = "*"
        dialerButton.Tag = "*"
        AddHandler dialerButton.Click, AddressOf phoneButtonPushed
        pnlDialStar.Controls.Add(dialerButton)

        dialerButton = New SenseButtonControl
        dialerButton.Dock = DockStyle.Fill
        dialerButton.Text = "0"
        dialerButton.Tag = "0"
        AddHandler dialerButton.Click, AddressOf phoneButtonPushed
        pnlDial0.Controls.Add(dialerButton)

        dialerButton = New SenseButtonControl
        dialerButton.Dock = DockStyle.Fill
        dialerButton.Text = "#"
        dialerButton.Tag = "#"
        AddHandler dialerButton.Click, AddressOf phoneButtonPushed
        pnlDialPound.Controls.Add(dialerButton)

        ' Backspace uses MouseDown and MouseUp instead of Click so that press length decides
        ' between deleting one character and clearing all.
        dialerButton = New SenseButtonControl
        dialerButton.Dock = DockStyle.Fill
        dialerButton.Text = "<-"
        dialerButton.Tag = "bksp"
        AddHandler dialerButton.MouseDown, AddressOf startFullDelete
        AddHandler dialerButton.MouseUp, AddressOf endFullDelete
        pnlDialBksp.Controls.Add(dialerButton)

        ' The send, cancel and hide buttons carry no Tag because their handlers never read one.
        dialerButton = New SenseButtonControl
        dialerButton.Dock = DockStyle.Fill
        dialerButton.Text = "Request Call"
        AddHandler dialerButton.Click, AddressOf sendPushed
        pnlDialSend.Controls.Add(dialerButton)

        dialerButton = New SenseButtonControl
        dialerButton.Dock = DockStyle.Fill
        dialerButton.Text = "Cancel Request"
        AddHandler dialerButton.Click, AddressOf cancelPushed
        pnlDialEnd.Controls.Add(dialerButton)

        dialerButton = New SenseButtonControl
        dialerButton.Dock = DockStyle.Fill
        dialerButton.Text = "V"
        AddHandler dialerButton.Click, AddressOf hidePushed
        pnlDialHide.Controls.Add(dialerButton)
    End Sub


    ''' <summary>
    ''' Each source row is a String array with the name at index 0, a count at index 1 and phone
    ''' numbers from index 2 on, some possibly empty. A count of 0 or less skips the row, a count
    ''' above 1 gives an expandable item, and anything else gives a single item. Example:
    ''' {"Ann","2","555-1","","555-2"} gives a more-item with children named 2 and 4.
    ''' </summary>
    Function contactListGen() As SenseListControl
        Dim contactListLocal As New SenseListControl
        contactListLocal.Dock = DockStyle.Fill
        contactListLocal.MinimumMovement = 0
        ' BeginUpdate and EndUpdate bracket all additions so the list is laid out once rather than
        ' per item.
        contactListLocal.BeginUpdate()
        Dim contactList As ArrayList = creator.poo.getContactArrayList()
        Dim position As Integer = 0
        Dim contactItem As SensePanelItem
        For Each contactArr As String() In contactList
            ' position counts every source row, including rows that are left out, so item names
            ' follow the position in the source list.
            position += 1
            ' CDbl throws on a count that is not numeric, which stops the whole build for every
            ' later row as well.
            If CDbl(contactArr(1)) > 0 Then
                If CDbl(contactArr(1)) > 1 Then
                    Dim moreitem As New SensePanelMoreItem()
                    moreitem.Name = position
                    moreitem.PrimaryText = contactArr(0)
                    moreitem.SecondaryText = "Multiple Numbers"
                    ' The divider takes the contact name as both its arguments and heads the child
                    ' list.
                    Dim divItem As New SensePanelDividerItem(contactArr(0), contactArr(0))
                    moreitem.Children.Add(divItem)
                    For i As Integer = 2 To contactArr.Count - 1
                        If Not contactArr(i) = "" Then
                            contactItem = New SensePanelItem
                            ' Child names come from the array index, not from position, so
                            ' children of different contacts can share a name.
                            contactItem.Name = i
                            contactItem.PrimaryText = contactArr(i)
                            ' Tag keeps the number after stripNaN for dialing, while PrimaryText
                            ' shows it as written.
                            contactItem.Tag = creator.poo.stripNaN(contactArr(i))
                            AddHandler contactItem.OnClick, AddressOf contactPushed
                            moreitem.Children.Add(contactItem)
                        End If
                    Next
                    contactListLocal.AddItem(moreitem)
                Else
                    contactItem = New SensePanelItem
                    contactItem.PrimaryText = contactArr(0)
                    contactItem.Name = position
                    ' Only the first non-empty number is used, and Exit For adds the item just
                    ' once; if every number is empty, nothing is added for that contact, although
                    ' position still advanced.
                    For i As Integer = 2 To contactArr.Count - 1
                        If Not contactArr(i) = "" Then
                            contactItem.SecondaryText = contactArr(i)
                            contactItem.Tag = creator.poo.stripNaN(contactArr(i))
                            AddHandler contactItem.OnClick, AddressOf contactPushed
                            contactListLocal.AddItem(contactItem)
                            Exit For
                        End If
                    Next
                End If
            End If
        Next
        contactListLocal.EndUpdate()
        Return contactListLocal
    End Function

    ''' <summary>
    ''' Replaces the dialed number rather than appending to it.
    ''' </summary>
    Private Sub contactPushed(ByVal sender As Object)
        Dim senseSender As SensePanelItem = CType(sender, StedySoft.SenseSDK.SensePanelItem)
        lblDialNum.Text = senseSender.Tag
    End Sub

    Private Sub phoneButtonPushed(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim senseSender As SenseButtonControl = CType(sender, StedySoft.SenseSDK.SenseButtonControl)
        ' The "bksp" branch drops the last character and does nothing on an empty label.
        If senseSender.Tag <> "bksp" Then
            lblDialNum.Text &= senseSender.Tag
        Else
            If lblDialNum.Text.Length > 0 Then
                lblDialNum.Text = lblDialNum.Text.Substring(0, lblDialNum.Text.Length - 1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' One second is 10,000,000 ticks of 100 nanoseconds added to the press time.
    ''' </summary>
    Private Sub startFullDelete(ByVal sender As Object, ByVal e As System.EventArgs)
        fullDelTimeStamp = Now.AddSeconds(1).Ticks()
    End Sub

    ''' <summary>
    ''' Example: press at T sets the deadline to T+1s, so releasing at T+1.5s clears the label and
    ''' releasing at T+0.3s removes one character; release exactly at the deadline removes one.
    ''' </summary>
    Private Sub endFullDelete(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim currentStamp As Long = Now.Ticks()
        If fullDelTimeStamp < currentStamp Then
            lblDialNum.Text = ""
        Else
            If lblDialNum.Text.Length > 0 Then
                lblDialNum.Text = lblDialNum.Text.Substring(0, lblDialNum.Text.Length - 1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sends the label text as it stands, which may be empty.
    ''' </summary>
    Private Sub sendPushed(ByVal sender As Object, ByVal e As System.EventArgs)
        creator.makeGvCall(lblDialNum.Text)
    End Sub

    Private Sub cancelPushed(ByVal sender As Object, ByVal e As System.EventArgs)
        creator.cancelGvCall()
    End Sub

    ''' <summary>
    ''' The / operator yields a Double that is rounded on assignment to Height, so a 270-pixel panel
    ''' gives 20.77 and each of the thirteen links gets 21.
    ''' </summary>
    Private Sub resizeQikScrl()
        ScrollAbLink.Height = pnlContactScrl.Height / 13
        ScrollCdLink.Height = pnlContactScrl.Height / 13
        ScrollEfLink.Height = pnlContactScrl.Height / 13
        ScrollGhLink.Height = pnlContactScrl.Height / 13
        ScrollIjLink.Height = pnlContactScrl.Height / 13
        ScrollKlLink.Height = pnlContactScrl.Height / 13
        ScrollMnLink.Height = pnlContactScrl.Height / 13
        ScrollOpLink.Height = pnlContactScrl.Height / 13
        ScrollQrLink.Height = pnlContactScrl.Height / 13
        ScrollStLink.Height = pnlContactScrl.Height / 13
        ScrollUvLink.Height = pnlContactScrl.Height / 13
        ScrollWxLink.Height = pnlContactScrl.Height / 13
        ScrollYzLink.Height = pnlContactScrl.Height / 13
    End Sub


    ''' <summary>
    ''' Toggles between keypad and letter links. On hide the current pad height is saved before
    ''' shrinking it to 60, and on show that saved value is restored, so showing before any hide
    ''' would set the height to 0. The button's text switches between "^" and "V".
    ''' </summary>
    Private Sub hidePushed(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim senseSender As SenseButtonControl = CType(sender, StedySoft.SenseSDK.SenseButtonControl)
        If pnlNumPad.Visible = True Then
            senseSender.Text = "^"
            pnlNumPad.Visible = False
            pnlContactScrl.Visible = True
            oldPadHeight = pnlDialPad.Height
            pnlDialPad.Height = 60
            ' Link heights are set only on the hide branch, after the pad has shrunk.
            resizeQikScrl()
        Else
            senseSender.Text = "V"
            pnlNumPad.Visible = True
            pnlContactScrl.Visible = False
            pnlDialPad.Height = oldPadHeight
        End If

    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        creator.quitZensadex()
    End Sub

    ''' <summary>
    ''' Hides instead of closing, so the form survives and GotFocus rebuilds the list when it
    ''' returns.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Scans top-level items in order and scrolls to the first whose name starts with either
    ''' letter, ignoring case under the current culture, then stops; if none match, nothing moves.
    ''' Each item is first cast to SensePanelItem, and if that cast throws, to SensePanelMoreItem;
    ''' items fitting neither are skipped silently.
    ''' </summary>
    Private Sub scrollList(ByVal toSection1 As String, ByVal toSection2 As String)
        ' contactList must already be set, since Count is called on it directly.
        For counter As Integer = 0 To contactList.Count() - 1
            Try
                Dim pnlChild As SensePanelItem = CType(contactList.Item(counter), SensePanelItem)
                If pnlChild.PrimaryText.StartsWith(toSection1, StringComparison.CurrentCultureIgnoreCase) Or pnlChild.PrimaryText.StartsWith(toSection2, StringComparison.CurrentCultureIgnoreCase) Then
                    contactList.ScrollIntoView(contactList.Item(counter))
                    Exit For
                End If
            Catch ex As Exception
                Try
                    Dim pnlChild As SensePanelMoreItem = CType(contactList.Item(counter), SensePanelMoreItem)
                    If pnlChild.PrimaryText.StartsWith(toSection1, StringComparison.CurrentCultureIgnoreCase) Or pnlChild.PrimaryText.StartsWith(toSection2, StringComparison.CurrentCultureIgnoreCase) Then
                        contactList.ScrollIntoView(contactList.Item(counter))
                        Exit For
                    End If
                Catch ex2 As Exception
                End Try
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Each link passes its own letter pair; for example, if no name starts with "c", the Cd link
    ''' lands on the first name starting with "d".
    ''' </summary>
    Private Sub ScrollAbLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScrollAbLink.Click
        scrollList("a", "b")
    End Sub

    Private Sub ScrollCdLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScrollCdLink.Click
        scrollList("c", "d")
    End Sub

    Private Sub ScrollEfLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScrollEfLink.Click
        scrollList("e", "f")
    End Sub

    Private Sub ScrollGhLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScrollGhLink.Click
        scrollList("g", "h")
    End Sub

    Private Sub ScrollIjLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScrollIjLink.Click
        scrollList("i", "j")
    End Sub

    Private Sub ScrollKlLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScrollKlLink.Click
        scrollList("k", "l")
    End Sub

    Private Sub ScrollMnLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScrollMnLink.Click
        scrollList("m", "n")
    End Sub

    Private Sub ScrollOpLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScrollOpLink.Click
        scrollList("o", "p")
    End Sub

    Private Sub ScrollQrLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScrollQrLink.Click
        scrollList("q", "r")
    End Sub

    Private Sub ScrollStLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScrollStLink.Click
        scrollList("s", "t")
    End Sub

    Private Sub ScrollUvLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScrollUvLink.Click
        scrollList("u", "v")
    End Sub

    Private Sub ScrollWxLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScrollWxLink.Click
        scrollList("w", "x")
    End Sub

    Private Sub ScrollYzLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScrollYzLink.Click
        scrollList("y", "z")
    End Sub
End Class
