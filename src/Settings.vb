Imports System.Security.Cryptography
Imports Microsoft.WindowsCE.Forms
Imports System.IO
Imports System.Xml
Imports StedySoft.SenseSDK
Imports StedySoft.SenseSDK.DrawingCE.SenseAPIs


''' <summary>
''' Form that edits the values held on the owning Form1: the constructor fills those values from
''' Settings.xml, Load shows them as editable rows, and the Save row writes the rows back to the
''' file and into Form1.
''' </summary>
Public Class Settings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stays Nothing until Load creates it, which is why the Closing and Closed handlers check it
    ''' before use.
    ''' </summary>
    Dim settingsList As SenseListControl
    ' Log In's auto-login box has no row here, so Save writes it back as it was read.
    Dim autologin As String
    ''' <summary>
    ''' Holds the four text rows in the order Load adds them; settingsSave walks only this list, so
    ''' a row that is added to settingsList but not here is never saved.
    ''' </summary>
    Friend settingsControls As New ArrayList()

    ''' <summary>
    ''' Form1 whose fields hold the live settings; settingsRead fills them, Load copies them into
    ''' rows, and settingsSave writes the edited rows back into them.
    ''' </summary>
    Friend creator As Form1

    Public Sub New(ByRef mainForm As Form1)
        MyBase.New()

        ' Must be set before settingsRead, which reads creator.APP_PATH and writes into creator's
        ' fields.
        creator = mainForm

        ' Runs before Load, so creator's fields already hold the file's values when Load copies
        ' them into the rows.
        Call settingsRead()

        'This call is required by the Windows Form Designer.
        InitializeComponent()


    End Sub


    ''' <summary>
    ''' Encrypts with DES, whose .NET defaults are CBC mode and PKCS7 padding, and returns Base64
    ''' text. For example, "hello" is 5 bytes, is padded to one 8-byte block and becomes 12 Base64
    ''' characters; 8 bytes of input pad to 16 bytes and become 24 characters.
    ''' </summary>
    Public Function Encrypt(ByVal strText As String, ByVal strEncrKey As String) As String
        ' Decrypt uses the same IV, so the two must change together or saved passwords stop
        ' decrypting.
        Dim btIV() As Byte = {18, 52, 86, 120, 144, 171, 205, 239}
        Try
            ' DES needs exactly 8 key bytes. The key string must have at least 8 characters, and
            ' those characters must each be one byte in UTF-8, or this call or CreateEncryptor
            ' throws.
            Dim byKey() As Byte = System.Text.Encoding.UTF8.GetBytes(strEncrKey.Substring(0, 8))
            Dim byInput() As Byte = System.Text.Encoding.UTF8.GetBytes(strText)
            Dim des As New DESCryptoServiceProvider
            Dim ms As New MemoryStream
            Dim cs As New CryptoStream(ms, des.CreateEncryptor(byKey, btIV), CryptoStreamMode.Write)
            cs.Write(byInput, 0, byInput.Length)
            cs.FlushFinalBlock()
            Return Convert.ToBase64String(ms.ToArray)
        Catch ex As Exception
            ' The caller gets the exception text in place of Base64, and settingsSave writes
            ' whatever string comes back.
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Reverses Encrypt with the same IV and the same 8-character key rule. Bad Base64, a different
    ''' key or bad padding all end in the Catch block, so a damaged password attribute reads back as
    ''' an empty string.
    ''' </summary>
    Public Function Decrypt(ByVal strText As String, ByVal sDecrKey As String) As String
        Dim btIV() As Byte = {18, 52, 86, 120, 144, 171, 205, 239}
        Dim inputByteArray(strText.Length) As Byte
        Try
            Dim byKey() As Byte = System.Text.Encoding.UTF8.GetBytes(sDecrKey.Substring(0, 8))
            Dim des As New DESCryptoServiceProvider
            inputByteArray = Convert.FromBase64String(strText)
            Dim ms As New MemoryStream
            Dim cs As New CryptoStream(ms, des.CreateDecryptor(byKey, btIV), CryptoStreamMode.Write)
            cs.Write(inputByteArray, 0, inputByteArray.Length)
            cs.FlushFinalBlock()
            Dim encoding As System.Text.Encoding = System.Text.Encoding.UTF8
            ' Decodes as UTF-8 to match the encoding Encrypt used for its input.
            Return encoding.GetString(ms.ToArray, 0, ms.ToArray.Length)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Private Sub Settings_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' Closing has already emptied the list, so this only releases the control itself.
        If settingsList IsNot Nothing Then settingsList.Dispose()
    End Sub

    Private Sub Settings_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        If settingsList IsNot Nothing Then
            settingsList.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Each text row goes into settingsControls before settingsList, so settingsSave sees exactly
    ''' these four rows. The three action items go only into the list and are never saved.
    ''' </summary>
    Private Sub Settings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim settingsHeader As New SenseHeaderControl()

        'Set Caption and docking
        settingsHeader.Text = "Settings"
        settingsHeader.Dock = DockStyle.Fill

        'Add the new header to the header panel
        settingsPnlHead.Controls.Add(settingsHeader)

        'Initialize the SenseListControl
        settingsList = New SenseListControl
        settingsList.Dock = DockStyle.Fill

        'Add the sense list to the parent control
        settingsPnlList.Controls.Add(settingsList)

        'Add custom list items
        settingsList.BeginUpdate()


        ' The tag becomes the XML element name, and settingsRead and settingsSave's Select Case
        ' both match on it.
        Dim setUsr As SensePanelTextboxItem = createTextListItem("Username", "username")
        setUsr.Text = creator.username
        settingsControls.Add(setUsr)
        ' Count - 1 is the row just added to settingsControls.
        settingsList.AddItem(settingsControls(settingsControls.Count - 1))

        Dim setPsw As SensePanelTextboxItem = createTextListItem("Password", "password")
        ' The mask only affects display: creator.password holds plain text, and only the file copy
        ' is encrypted.
        setPsw.PasswordChar = "*"c
        setPsw.Text = creator.password
        settingsControls.Add(setPsw)
        settingsList.AddItem(settingsControls(settingsControls.Count - 1))

        Dim setPnum As SensePanelTextboxItem = createTextListItem("This phone's number", "phoneNum")
        setPnum.Text = creator.phoneNum
        settingsControls.Add(setPnum)
        settingsList.AddItem(settingsControls(settingsControls.Count - 1))


        Dim setZensadexNum As SensePanelTextboxItem = createTextListItem("Google Voice number", "zensadexNum")
        setZensadexNum.Text = creator.zensadexNum
        settingsControls.Add(setZensadexNum)
        settingsList.AddItem(settingsControls(settingsControls.Count - 1))

        Dim saveBtn As New SensePanelItem
        saveBtn.Name = "btnSave"
        saveBtn.PrimaryText = "Save"
        saveBtn.SecondaryText = "Save your settings"
        ' SensePanelItem.OnClick passes only the sender, which matches settingsSave's
        ' one-parameter signature.
        AddHandler saveBtn.OnClick, AddressOf settingsSave
        settingsList.AddItem(saveBtn)

        Dim clearBtn As New SensePanelItem
        clearBtn.Name = "clrVC"
        clearBtn.PrimaryText = "Clear voice cache"
        clearBtn.SecondaryText = "Delete downloaded voicemail"
        AddHandler clearBtn.OnClick, AddressOf clearVoiceCache
        settingsList.AddItem(clearBtn)

        ' The variable is reused for the next item; the first item is already in the list and
        ' keeps its handler.
        clearBtn = New SensePanelItem
        clearBtn.Name = "clrAC"
        clearBtn.PrimaryText = "Clear cache"
        clearBtn.SecondaryText = "Delete all downloaded content"
        AddHandler clearBtn.OnClick, AddressOf clearCache
        settingsList.AddItem(clearBtn)

        ' Ends the batch started by BeginUpdate, so the list lays out once for all seven items.
        settingsList.EndUpdate()

    End Sub


    ''' <summary>
    ''' Streams through the file and copies each recognised element's value attribute into creator
    ''' or autologin. Unknown names, including the root, are skipped, and a later duplicate element
    ''' overwrites an earlier one. If the file is missing, creator keeps its current values.
    ''' </summary>
    Public Sub settingsRead()
        If File.Exists(creator.APP_PATH & "\Settings.xml") Then
            Using xmlr As New XmlTextReader(creator.APP_PATH & "\Settings.xml")
                xmlr.WhitespaceHandling = WhitespaceHandling.None
                ' Skips the declaration to the root element, so the loop's Read calls visit the
                ' setting elements under it.
                xmlr.MoveToContent()
                Dim na As String
                While (xmlr.Read())
                    na = xmlr.Name
                    If na = "username" Then
                        creator.username = xmlr.GetAttribute("value")
                    ElseIf na = "password" Then
                        ' The file holds Encrypt's output, so it is decrypted with the same key
                        ' string that settingsSave uses.
                        creator.password = Decrypt(xmlr.GetAttribute("value"), "blowfish")
                    ElseIf na = "phoneNum" Then
                        creator.phoneNum = xmlr.GetAttribute("value")
                    ElseIf na = "zensadexNum" Then
                        creator.zensadexNum = xmlr.GetAttribute("value")
                    ElseIf na = "updateIntvl" Then
                        ' CInt throws if the attribute is missing or is not numeric text.
                        creator.updateIntvl = CInt(xmlr.GetAttribute("value"))
                    ElseIf na = "autologin" Then
                        autologin = xmlr.GetAttribute("value")
                    End If

                End While
            End Using
        End If
    End Sub

    ''' <summary>
    ''' One tag string serves as both Tag and Name, so a row can be found by name as well as matched
    ''' on save.
    ''' </summary>
    Private Function createTextListItem(ByVal label As String, ByVal tag As String) As SensePanelTextboxItem
        Dim ret As New SensePanelTextboxItem
        ret.Tag = tag
        ret.Name = tag
        ret.LabelText = label
        Return ret
    End Function

    ''' <summary>
    ''' Clears the player URL, then deletes only top-level files in the cache folder whose names end
    ''' in the lowercase ".mp3" (the match is case-sensitive). A failed delete shows its message and
    ''' the loop carries on, and the success message appears even after such failures.
    ''' </summary>
    Private Sub clearVoiceCache(ByVal sender As Object)
        creator.clearPlayerUrl()
        If Directory.Exists(creator.APP_PATH & "\cache\") = True Then

            For Each f As String In Directory.GetFiles(creator.APP_PATH & "\cache\")
                If f.EndsWith(".mp3") Then
                    Try : File.Delete(f)
                    Catch e As Exception : SenseMessageBox.Show(e.Message, "Error!", SenseMessageBoxButtons.OK)
                    End Try
                End If

            Next
            SenseMessageBox.Show("Voicemail cache cleared", "Info", SenseMessageBoxButtons.OK)
        Else
            SenseMessageBox.Show("Cache directory does not exist.", "Error", SenseMessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' Same flow as clearVoiceCache, but it deletes every top-level file. Directory.GetFiles does
    ''' not recurse, so subfolders and their contents stay.
    ''' </summary>
    Private Sub clearCache(ByVal sender As Object)
        creator.clearPlayerUrl()
        If Directory.Exists(creator.APP_PATH & "\cache\") = True Then

            For Each f As String In Directory.GetFiles(creator.APP_PATH & "\cache\")
                Try : File.Delete(f)
                Catch e As Exception : SenseMessageBox.Show(e.Message, "Error!", SenseMessageBoxButtons.OK)
                End Try
            Next
            SenseMessageBox.Show("Cache cleared", "Info", SenseMessageBoxButtons.OK)
        Else
            SenseMessageBox.Show("Cache directory does not exist.", "Error", SenseMessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the whole file from the rows rather than editing it, and updates creator as it
    ''' goes. A row that throws is passed to handleError and skipped, so the file is still written
    ''' with the other rows.
    ''' </summary>
    Private Sub settingsSave(ByVal sender As Object)
        Dim xDoc As New XmlDocument()
        Dim inode As XmlElement
        Dim settingsDeclare As XmlProcessingInstruction
        Dim settingsRoot As XmlElement = xDoc.CreateElement("Settings")
        xDoc.AppendChild(settingsRoot)

        Dim numericItem As SensePanelNumericItem
        Dim textItem As SensePanelTextboxItem

        For j As Integer = 0 To (settingsControls.Count - 1)
            Try

                If TypeOf (settingsControls(j)) Is SensePanelNumericItem Then
                    numericItem = DirectCast(settingsControls(j), SensePanelNumericItem)
                    ' The numeric path stores the row's Value under its Tag and also sets
                    ' creator.updateIntvl.
                    inode = xDoc.CreateElement(CStr(numericItem.Tag))
                    inode.SetAttribute("value", CStr(numericItem.Value))
                    creator.updateIntvl = numericItem.Value
                    settingsRoot.AppendChild(inode)

                ElseIf TypeOf (settingsControls(j)) Is SensePanelTextboxItem Then
                    textItem = DirectCast(settingsControls(j), SensePanelTextboxItem)
                    inode = xDoc.CreateElement(CStr(textItem.Tag))

                    ' A text row whose Tag matches no Case still gets its element appended at 258,
                    ' but with no value attribute.
                    Select Case textItem.Tag
                        Case "username"
                            inode.SetAttribute("value", textItem.Text)
                            creator.username = textItem.Text
                        Case "password"
                            ' The file gets the ciphertext, while creator keeps the plain text
                            ' typed in the row.
                            inode.SetAttribute("value", Encrypt(textItem.Text, "blowfish"))
                            creator.password = textItem.Text
                        Case "phoneNum"
                            inode.SetAttribute("value", textItem.Text)
                            creator.phoneNum = textItem.Text
                            creator.zensadex.phoneNum = creator.phoneNum
                        Case "zensadexNum"
                            inode.SetAttribute("value", textItem.Text)
                            creator.zensadexNum = textItem.Text
                            ' Unloads the current creator.poo and builds a new one from the new
                            ' number on every save, even when the number has not changed.
                            creator.poo.unload()
                            creator.poo = New pooAccess(creator.zensadexNum, creator)
                    End Select
                    settingsRoot.AppendChild(inode)
                End If

            Catch ex As Exception
                creator.handleError(ex)
            End Try
        Next

        ' Written after the rows, using whatever settingsRead left in autologin; if the file had
        ' no such element, that is Nothing.
        inode = xDoc.CreateElement("autologin")
        inode.SetAttribute("value", autologin)
        settingsRoot.AppendChild(inode)

        settingsDeclare = xDoc.CreateProcessingInstruction("xml", "version='1.0' encoding='UTF-8'")
        ' The root was appended first, so inserting before ChildNodes(0) puts the declaration at
        ' the top of the document.
        xDoc.InsertBefore(settingsDeclare, xDoc.ChildNodes(0))

        ' Replaces any existing Settings.xml in full.
        xDoc.Save(creator.APP_PATH & "\Settings.xml")
        SenseMessageBox.Show("Settings Saved", "Info", SenseMessageBoxButtons.OK)
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        creator.quitZensadex()
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        ' Hides the form instead of closing it, so the list and any unsaved edits stay in place
        ' and creator keeps its earlier values.
        Me.Hide()

    End Sub
End Class
