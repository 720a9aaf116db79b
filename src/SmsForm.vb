' A compose-SMS screen: the user builds a recipient list from contacts or typed numbers, writes a
' body, and sends one message per recipient through the owning Form1. Load creates the Sense SDK
' headers, buttons and number box and wires each button to its handler. The Add button rebuilds a
' pickable contact list from creator.poo.getContactArrayList. Tapping a number there adds a row to
' lstRecipients whose second column holds the number after creator.poo.stripNaN, and sendSMS dials
' that column. The lettered section links scroll the built contact list to the first name starting
' with either of two letters.
Imports Microsoft.WindowsMobile.PocketOutlook
Imports Microsoft.WindowsMobile.PocketOutlook.MessageInterception
Imports System.ComponentModel
Imports StedySoft.SenseSDK
Imports StedySoft.SenseSDK.DrawingCE

Public Class SmsForm

    ''' <summary>
    ''' Runs before Load, so creator is set before any handler reaches creator.poo, creator.zensadex
    ''' or creator.handleError.
    ''' </summary>
    Public Sub New(ByRef creator As Form1)
        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.creator = creator

    End Sub

    Private creator As Form1

    ''' <summary>
    ''' Replaced on every Add press. scrollList reads it, Closing clears it and Closed disposes it.
    ''' </summary>
    Private addContactList As SenseListControl
    Private pnumTextControl As SenseTextboxControl

    ''' <summary>
    ''' Closed fires after Closing, so the list is cleared first and then disposed.
    ''' </summary>
    Private Sub sms_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        If Not addContactList Is Nothing Then
            addContactList.Dispose()
        End If
    End Sub


    Private Sub sms_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        If Not addContactList Is Nothing Then
            addContactList.Clear()
        End If

    End Sub


    Private Sub sms_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Created empty so scrollList and the close handlers have a control before Add is ever
        ' pressed. A section-link click then loops over zero items.
        addContactList = New SenseListControl
        pnumTextControl = New SenseTextboxControl


        'SCROLLBAR PROPERTIES'
        SectionLinkAB.Height = pnlAddContactScrl.Height / 13
        ' With the line above, the thirteen links each get a thirteenth of the scroll panel
        ' height. The Double quotient is rounded back to an Integer, so a 260-pixel panel gives 20
        ' each, and a 250-pixel one gives 19 (19.23) with 3 pixels left over.
        SectionLinkCD.Height = pnlAddContactScrl.Height / 13
        SectionLinkEF.Height = pnlAddContactScrl.Height / 13
        SectionLinkGH.Height = pnlAddContactScrl.Height / 13
        SectionLinkIJ.Height = pnlAddContactScrl.Height / 13
        SectionLinkKL.Height = pnlAddContactScrl.Height / 13
        SectionLinkMN.Height = pnlAddContactScrl.Height / 13
        SectionLinkOP.Height = pnlAddContactScrl.Height / 13
        SectionLinkQR.Height = pnlAddContactScrl.Height / 13
        SectionLinkST.Height = pnlAddContactScrl.Height / 13
        SectionLinkUV.Height = pnlAddContactScrl.Height / 13
        SectionLinkWX.Height = pnlAddContactScrl.Height / 13
        SectionLinkYZ.Height = pnlAddContactScrl.Height / 13
        'HEADER CONTROL'

        Dim pnlHeaderHeaderControl As New SenseHeaderControl
        With pnlHeaderHeaderControl
            .Dock = DockStyle.Fill
            .Text = "New SMS"
        End With
        pnlHeader.Controls.Add(pnlHeaderHeaderControl)
        Dim pnlAddContactHeaderControl As New SenseHeaderControl
        With pnlAddContactHeaderControl
            .Dock = DockStyle.Fill
            .Text = "Add Contact"
        End With
        pnlAddContactTitle.Controls.Add(pnlAddContactHeaderControl)

        '/ADD CONTACT BUTTONS/

        Dim pnlAddContactCloseButton As New SenseButtonControl
        With pnlAddContactCloseButton
            .Dock = DockStyle.Fill
            .Text = "Close"
        End With
        pnlAddContactControls.Controls.Add(pnlAddContactCloseButton)
        AddHandler pnlAddContactCloseButton.Click, AddressOf cancelPushed

        Dim pnlAddButton As New SenseButtonControl
        With pnlAddButton
            .Dock = DockStyle.Fill
            .Text = "Add"
        End With
        pnlBtnAdd.Controls.Add(pnlAddButton)
        AddHandler pnlAddButton.Click, AddressOf addPushed

        Dim pnlAddNumberButton As New SenseButtonControl
        With pnlAddNumberButton
            .Dock = DockStyle.Fill
            .Text = "Add #"
        End With
        pnlAddNumber.Controls.Add(pnlAddNumberButton)
        AddHandler pnlAddNumberButton.Click, AddressOf addNumPushed

        Dim pnlRemButton As New SenseButtonControl
        With pnlRemButton
            .Dock = DockStyle.Fill
            .Text = "Remove"
        End With
        pnlBtnRemove.Controls.Add(pnlRemButton)
        AddHandler pnlRemButton.Click, AddressOf remPushed

        Dim pnlAddNumAddButton As New SenseButtonControl
        With pnlAddNumAddButton
            .Dock = DockStyle.Fill
            .Text = "Add"
        End With
        pnlBtnAddNum.Controls.Add(pnlAddNumAddButton)
        AddHandler pnlAddNumAddButton.Click, AddressOf addNumAdd

        '/ADD MESSAGE BUTTONS/

        Dim pnlSendButton As New SenseButtonControl
        With pnlSendButton
            .Dock = DockStyle.Fill
            .Text = "Send"
        End With
        pnlBtnSend.Controls.Add(pnlSendButton)
        AddHandler pnlSendButton.Click, AddressOf sendSMS

        Dim pnlClearButton As New SenseButtonControl
        With pnlClearButton
            .Dock = DockStyle.Fill
            .Text = "Clear"
        End With
        pnlBtnClear.Controls.Add(pnlClearButton)
        AddHandler pnlClearButton.Click, AddressOf clearAll

        pnumTextControl.Dock = DockStyle.Fill
        pnlAddNumNum.Controls.Add(pnumTextControl)


    End Sub

    ''' <summary>
    ''' Builds a fresh list on each call; the caller owns it and must dispose it. Each entry is a
    ''' String array: index 0 is the name, index 1 is a number count, and indices 2 onward hold
    ''' numbers that may be empty.
    ''' </summary>
    Public Function contactList() As SenseListControl
        Dim position As Integer
        Dim list As New SenseListControl
        list.Dock = DockStyle.Fill
        list.MinimumMovement = 0
        list.BeginUpdate()
        ' Items appear in the order this ArrayList returns them; nothing here sorts them.
        Dim MasterList As System.Collections.ArrayList = creator.poo.getContactArrayList()
        For Each contactArr As String() In MasterList
            ' Counts every entry, skipped ones included, so a Name is the 1-based position in
            ' MasterList and not in the built list.
            position += 1
            ' Index 1 is compared as a number, so entries with a count of 0 or less add nothing.
            If contactArr(1) > 0 Then
                If contactArr(1) > 1 Then
                    Dim multiContact As New SensePanelMoreItem
                    ' Example: {"Ann","2","555","","777"} gives a more-item "Ann" whose children
                    ' are a divider plus items named 2 ("555") and 4 ("777"); index 3 is skipped
                    ' as empty.
                    multiContact.Name = position
                    multiContact.PrimaryText = contactArr(0)
                    multiContact.SecondaryText = "Multiple Numbers"
                    Dim mainName As New SensePanelDividerItem(contactArr(0), contactArr(0))
                    multiContact.Children.Add(mainName)
                    For i = 2 To contactArr.Count - 1
                        If contactArr(i) <> "" Then
                            Dim item As New SensePanelItem
                            ' Name holds the array index of the number, not a running count of
                            ' children.
                            item.Name = i
                            item.SecondaryText = contactArr(i)
                            item.Tag = contactArr(0)
                            AddHandler item.OnClick, AddressOf contactPushed
                            multiContact.Children.Add(item)
                        End If

                    Next
                    list.AddItem(multiContact)
                Else
                    ' A count of exactly 1 makes a single row showing the first non-empty number.
                    ' If every number slot is empty, no row is added at all.
                    Dim item As New SensePanelItem
                    item.PrimaryText = contactArr(0)

                    item.Name = position
                    For i = 2 To contactArr.Count - 1
                        If contactArr(i) <> "" Then
                            item.SecondaryText = contactArr(i)
                            item.Tag = contactArr(0)
                            AddHandler item.OnClick, AddressOf contactPushed
                            list.AddItem(item)
                            Exit For
                        End If
                    Next
                End If
            End If
        Next

        list.EndUpdate()
        Return list
    End Function

    ''' <summary>
    ''' Adds the tapped number as a recipient row: Text and Tag get the contact name, and
    ''' SubItems(1) gets the stripped number. Tapping the same number twice adds two rows, and each
    ''' is sent to. If the sender is a SensePanelItem the first cast succeeds; any other type falls
    ''' to the catch and is cast to SensePanelMoreItem.
    ''' </summary>
    Private Sub contactPushed(ByVal sender As Object)
        Dim lvItem As New ListViewItem
        Try
            Dim item As SensePanelItem = CType(sender, SensePanelItem)
            lvItem.Text = item.Tag
            lvItem.SubItems.Add(creator.poo.stripNaN(item.SecondaryText))
            lvItem.Tag = item.Tag
        Catch ex As Exception
            Dim multiItem As SensePanelMoreItem = CType(sender, SensePanelMoreItem)
            lvItem.Text = multiItem.Tag
            lvItem.SubItems.Add(creator.poo.stripNaN(multiItem.SecondaryText))
            lvItem.Tag = multiItem.Tag
        End Try


        lstRecipients.Items.Add(lvItem)
    End Sub

    ''' <summary>
    ''' Only hides the picker. The built list stays until the next Add press replaces it.
    ''' </summary>
    Private Sub cancelPushed(ByVal sender As Object, ByVal e As EventArgs)
        pnlContactListContainer.Visible = False
    End Sub

    Private Sub addPushed(ByVal sender As Object, ByVal e As EventArgs)
        pnlContactList.Controls.Clear()
        ' The list is rebuilt from the contacts each time the screen opens, so it reflects current
        ' contacts. The old list is removed from the panel and disposed first.
        If addContactList IsNot Nothing Then addContactList.Dispose()
        addContactList = contactList()
        pnlContactList.Controls.Add(addContactList)
        pnlContactListContainer.Visible = True
    End Sub

    ''' <summary>
    ''' Toggles the typed-number panel, so a second press hides it again without adding anything.
    ''' </summary>
    Private Sub addNumPushed(ByVal sender As Object, ByVal e As EventArgs)
        pnlPNumCont.Visible = Not pnlPNumCont.Visible
    End Sub

    ''' <summary>
    ''' Indices are collected in ascending order and removed highest first, so earlier removals do
    ''' not shift later ones. With rows 1 and 3 selected, row 3 is removed, then row 1.
    ''' </summary>
    Private Sub remPushed(ByVal sender As Object, ByVal e As EventArgs)
        Dim indices As New ArrayList
        For Each eachitem As ListViewItem In lstRecipients.Items
            If eachitem.Selected Then
                indices.Add(eachitem.Index)
            End If
        Next
        indices.Reverse()
        For Each deleteThis As Integer In indices
            lstRecipients.Items.RemoveAt(deleteThis)
        Next
    End Sub

    Private Sub addNumAdd(ByVal sender As Object, ByVal e As EventArgs)
        ' An empty box is ignored. Otherwise the raw text is shown in the first column, and the
        ' stripped form is stored in SubItems(1) and Tag.
        If pnumTextControl.Text <> "" Then
            Dim lvItem As New ListViewItem
            lvItem.Text = pnumTextControl.Text
            lvItem.SubItems.Add(creator.poo.stripNaN(pnumTextControl.Text))

            lvItem.Tag = creator.poo.stripNaN(pnumTextControl.Text)

            lstRecipients.Items.Add(lvItem)
            pnlPNumCont.Visible = False
            pnumTextControl.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Used by the Clear button and after a send. It empties both recipients and body.
    ''' </summary>
    Private Sub clearAll(ByVal sender As Object, ByVal e As EventArgs)
        lstRecipients.Items.Clear()
        Me.txtSMSBody.Text = ""
    End Sub

    ''' <summary>
    ''' Checks recipients before the body, so with neither present only the recipient error is
    ''' reported. Each row is sent to its SubItems(1), the number column.
    ''' </summary>
    Private Sub sendSMS(ByVal sender As Object, ByVal e As EventArgs)
        Dim success As Integer = 0
        If lstRecipients.Items.Count > 0 Then
            If Me.txtSMSBody.Text <> "" Then
                For Each item As ListViewItem In lstRecipients.Items
                    ' This counts the sends that succeeded; a failed one has shown its error. If
                    ' sendSMS throws, the loop stops, no summary is shown and the form is not cleared.
                    If creator.zensadex.sendSMS(item.SubItems(1).Text, Me.txtSMSBody.Text) Then
                        success += 1
                    End If
                Next
                ' The summary and the clear happen even when success is 0, so failed recipients
                ' are removed from the list.
                SenseAPIs.SenseMessageBox.Show("Sent SMS to " & success & " recipient(s).", "Info", SenseMessageBoxButtons.OK)
                clearAll(Nothing, Nothing)
            Else
                creator.handleError(New System.Exception("Please create a message body."))
            End If
        Else
            creator.handleError(New System.Exception("Please add a recipient."))
        End If
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        creator.quitZensadex()
    End Sub

    ''' <summary>
    ''' Hides instead of closing, so Closing and Closed do not run and the recipients and body stay
    ''' for the next showing.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Scrolls to the first item, in list order, whose PrimaryText starts with either letter,
    ''' ignoring case under the current culture. Example: with items "Bob" then "Amy", the "a"/"b"
    ''' link stops at Bob. If nothing matches, the view does not move.
    ''' </summary>
    Private Sub scrollList(ByVal toSection1 As String, ByVal toSection2 As String)
        For i As Integer = 0 To addContactList.Count - 1
            Try
                ' Assigning an item that is not a SensePanelItem throws, and the catch retries the
                ' same index as a SensePanelMoreItem. If that also fails, the item is skipped and
                ' the loop goes on.
                Dim item As SensePanelItem = addContactList.Item(i)
                If item.PrimaryText.StartsWith(toSection1, StringComparison.CurrentCultureIgnoreCase) Or item.PrimaryText.StartsWith(toSection2, StringComparison.CurrentCultureIgnoreCase) Then
                    addContactList.ScrollIntoView(addContactList.Item(i))
                    Exit For
                End If
            Catch ex As Exception
                Try
                    Dim item As SensePanelMoreItem = addContactList.Item(i)
                    If item.PrimaryText.StartsWith(toSection1, StringComparison.CurrentCultureIgnoreCase) Or item.PrimaryText.StartsWith(toSection2, StringComparison.CurrentCultureIgnoreCase) Then
                        addContactList.ScrollIntoView(addContactList.Item(i))
                        Exit For
                    End If
                Catch ex2 As Exception

                End Try

            End Try
        Next
    End Sub


    ''' <summary>
    ''' Lower-case letters still match capitalised names because scrollList ignores case.
    ''' </summary>
    Private Sub SectionLinkAB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SectionLinkAB.Click
        scrollList("a", "b")
    End Sub

    Private Sub SectionLinkCD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SectionLinkCD.Click
        scrollList("c", "d")
    End Sub

    Private Sub SectionLinkEF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SectionLinkEF.Click
        scrollList("e", "f")
    End Sub

    Private Sub SectionLinkGH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SectionLinkGH.Click
        scrollList("g", "h")
    End Sub

    Private Sub SectionLinkIJ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SectionLinkIJ.Click
        scrollList("i", "j")
    End Sub

    Private Sub SectionLinkKL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SectionLinkKL.Click
        scrollList("k", "l")
    End Sub

    Private Sub SectionLinkMN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SectionLinkMN.Click
        scrollList("m", "n")
    End Sub

    Private Sub SectionLinkOP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SectionLinkOP.Click
        scrollList("o", "p")
    End Sub

    Private Sub SectionLinkQR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SectionLinkQR.Click
        scrollList("q", "r")
    End Sub

    Private Sub SectionLinkST_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SectionLinkST.Click
        scrollList("s", "t")
    End Sub

    Private Sub SectionLinkUV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SectionLinkUV.Click
        scrollList("u", "v")
    End Sub

    Private Sub SectionLinkWX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SectionLinkWX.Click
        scrollList("w", "x")
    End Sub

    ''' <summary>
    ''' The last of the thirteen links; together the pairs cover a to z, two letters per link.
    ''' </summary>
    Private Sub SectionLinkYZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SectionLinkYZ.Click
        scrollList("y", "z")
    End Sub
End Class
