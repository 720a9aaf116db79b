Imports System.Xml
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports System.IO.File
Imports System.Security.Cryptography
Public Class LogIn
    ''' <summary>
    ''' Settings.xml is always read and written in this directory, which is the folder holding the
    ''' running assembly rather than the current working directory.
    ''' </summary>
    Public APP_PATH As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)

    ''' <summary>
    ''' Filled by settingsRead from Settings.xml and copied into the form's controls on load;
    ''' password holds the decrypted text, not the stored Base64.
    ''' </summary>
    Dim username As String
    Dim password As String
    Dim autologin As String
    ''' <summary>
    ''' Countdown for automatic login, in timer ticks; tmrLogin_Tick lowers it to 1 before logging
    ''' in, so starting from 4 the login happens on the fourth qualifying tick.
    ''' </summary>
    Dim autoLoginDelay As Integer = 4
    ''' <summary>
    ''' Set once the timed login fires, so a later tick cannot call doLogin a second time.
    ''' </summary>
    Dim loginStarted As Boolean = False

    ''' <summary>
    ''' Does nothing if the file is absent, which leaves the three fields Nothing, so the load
    ''' handler shows empty boxes and an unchecked box.
    ''' </summary>
    Sub settingsRead()
        If System.IO.File.Exists(APP_PATH & "\Settings.xml") Then
            Using reader As New XmlTextReader(APP_PATH & "\Settings.xml")
                reader.WhitespaceHandling = WhitespaceHandling.None
                reader.MoveToContent()
                ' Every node is matched by name alone, at any depth; if a name appears more than
                ' once, the last one read wins.
                Do While reader.Read()
                    Select Case reader.Name
                        Case "username"
                            username = reader.GetAttribute("value")
                        Case "password"
                            ' The stored value is Base64 DES ciphertext made by Encrypt with the
                            ' same key string, so both calls must pass the same key.
                            password = Decrypt(reader.GetAttribute("value"), "blowfish")
                        Case "autologin"
                            autologin = reader.GetAttribute("value")
                    End Select
                Loop
            End Using
        End If
    End Sub
    ''' <summary>
    ''' Reverses Encrypt: it Base64-decodes the text, runs it through a DES decryptor keyed with the
    ''' first 8 characters of sDecrKey as UTF-8 and the fixed IV, then decodes the plaintext bytes
    ''' as UTF-8.
    ''' </summary>
    Public Function Decrypt(ByVal strText As String, ByVal sDecrKey As String) As String
        Dim byKey() As Byte = {}
        ' Must match the IV in Encrypt byte for byte; DES takes an 8-byte IV and an 8-byte key.
        Dim IV() As Byte = {&H12, &H34, &H56, &H78, &H90, &HAB, &HCD, &HEF}
        Dim inputByteArray(strText.Length) As Byte

        Try
            ' "blowfish" is eight ASCII letters, so this gives exactly the 8 bytes DES needs.
            byKey = System.Text.Encoding.UTF8.GetBytes(sDecrKey.Substring(0, 8))
            Dim des As New DESCryptoServiceProvider()
            inputByteArray = Convert.FromBase64String(strText)
            Dim ms As New MemoryStream()
            Dim cs As New CryptoStream(ms, des.CreateDecryptor(byKey, IV), CryptoStreamMode.Write)
            cs.Write(inputByteArray, 0, inputByteArray.Length)
            ' Flushing the final block removes the padding and writes the last plaintext bytes
            ' into ms; reading ms before this would lose them.
            cs.FlushFinalBlock()
            Dim encoding As System.Text.Encoding = System.Text.Encoding.UTF8
            Return encoding.GetString(ms.ToArray(), 0, ms.ToArray().Length)
        Catch ex As Exception
            ' Any failure, such as malformed Base64 or a mismatched key, returns an empty string,
            ' so the password box simply comes up blank.
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Encodes the text as UTF-8, encrypts it with DES using the same key derivation and IV as
    ''' Decrypt, and returns Base64 so the result can sit in an XML attribute.
    ''' </summary>
    Public Function Encrypt(ByVal strText As String, ByVal strEncrKey As String) As String
        Dim byKey() As Byte = {}
        Dim IV() As Byte = {&H12, &H34, &H56, &H78, &H90, &HAB, &HCD, &HEF}
        Try
            byKey = System.Text.Encoding.UTF8.GetBytes(strEncrKey.Substring(0, 8))
            Dim inputByteArray() As Byte
            inputByteArray = Encoding.UTF8.GetBytes(strText)
            Dim des As New DESCryptoServiceProvider()
            Dim ms As New MemoryStream()
            Dim cs As New CryptoStream(ms, des.CreateEncryptor(byKey, IV), CryptoStreamMode.Write)
            cs.Write(inputByteArray, 0, inputByteArray.Length)
            cs.FlushFinalBlock()
            ' Output is padded up to whole 8-byte blocks; for example, a 5-byte password becomes 8
            ' bytes, which is 12 Base64 characters.
            Return Convert.ToBase64String(ms.ToArray())
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    Private Sub LogIn_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        settingsRead()
        stxtUname.Text = username
        stxtPass.Text = password
        ' Compared as text against "True", which is what Boolean.ToString writes in settingsSave.
        If autologin = "True" Then
            chkAutologin.Checked = True
        Else
            chkAutologin.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Saves the three settings; an existing file keeps its other elements, with only these three
    ''' children of the root replaced or added, while a missing file is built from scratch.
    ''' </summary>
    Private Sub settingsSave()

        Dim xmlSettingsDoc As New XmlDocument

        If System.IO.File.Exists(APP_PATH & "\Settings.xml") Then
            xmlSettingsDoc.Load(APP_PATH & "\Settings.xml")
            Dim xmlSettingsRoot As XmlNode = xmlSettingsDoc.DocumentElement()

            'Username
            Dim xmlSettingNode As XmlElement = xmlSettingsDoc.CreateElement("username")
            xmlSettingNode.SetAttribute("value", stxtUname.Text)

            Dim existingNode As XmlNode
            Dim inUse As Boolean = False
            ' Replaces only the first direct child of the root named username; ReplaceChild leaves
            ' the child count unchanged, and Exit For ends the scan at once.
            For s As Integer = 0 To xmlSettingsRoot.ChildNodes.Count - 1
                existingNode = xmlSettingsRoot.ChildNodes.Item(s)
                If existingNode.Name = "username" Then
                    xmlSettingsRoot.ReplaceChild(xmlSettingNode, existingNode)
                    inUse = True
                    Exit For
                End If
            Next
            If Not inUse Then
                xmlSettingsRoot.AppendChild(xmlSettingNode)
            End If

            'Password
            inUse = False
            xmlSettingNode = xmlSettingsDoc.CreateElement("password")
            ' Written encrypted; settingsRead decrypts it with the same key string.
            xmlSettingNode.SetAttribute("value", Encrypt(stxtPass.Text, "blowfish"))

            For s As Integer = 0 To xmlSettingsRoot.ChildNodes.Count - 1
                existingNode = xmlSettingsRoot.ChildNodes.Item(s)
                If existingNode.Name = "password" Then
                    xmlSettingsRoot.ReplaceChild(xmlSettingNode, existingNode)
                    inUse = True
                    Exit For
                End If
            Next
            If Not inUse Then
                xmlSettingsRoot.AppendChild(xmlSettingNode)
            End If

            'Autologin
            inUse = False
            xmlSettingNode = xmlSettingsDoc.CreateElement("autologin")
            ' Stored as "True" or "False", matching the check in LogIn_Load.
            xmlSettingNode.SetAttribute("value", chkAutologin.Checked.ToString)

            For s As Integer = 0 To xmlSettingsRoot.ChildNodes.Count - 1
                existingNode = xmlSettingsRoot.ChildNodes.Item(s)
                If existingNode.Name = "autologin" Then
                    xmlSettingsRoot.ReplaceChild(xmlSettingNode, existingNode)
                    inUse = True
                    Exit For
                End If
            Next
            If Not inUse Then
                xmlSettingsRoot.AppendChild(xmlSettingNode)
            End If

            xmlSettingsDoc.Save(APP_PATH & "\Settings.xml")
        Else
            'create nodes
            Dim xmlSettingsRoot As XmlElement = xmlSettingsDoc.CreateElement("Settings")
            xmlSettingsDoc.AppendChild(xmlSettingsRoot)

            'Username
            Dim xmlSettingNode As XmlElement = xmlSettingsDoc.CreateElement("username")
            xmlSettingNode.SetAttribute("value", stxtUname.Text)
            xmlSettingsRoot.AppendChild(xmlSettingNode)

            'Password
            xmlSettingNode = xmlSettingsDoc.CreateElement("password")
            xmlSettingNode.SetAttribute("value", Encrypt(stxtPass.Text, "blowfish"))
            xmlSettingsRoot.AppendChild(xmlSettingNode)

            'Autologin
            xmlSettingNode = xmlSettingsDoc.CreateElement("autologin")
            xmlSettingNode.SetAttribute("value", chkAutologin.Checked.ToString)
            xmlSettingsRoot.AppendChild(xmlSettingNode)

            'now to add the xml version note on the top
            Dim newNodeInstruct As XmlProcessingInstruction = xmlSettingsDoc.CreateProcessingInstruction("xml", "version='1.0' encoding='UTF-8'")
            ' Inserted before the root element so the saved file starts with the XML declaration.
            xmlSettingsDoc.InsertBefore(newNodeInstruct, xmlSettingsDoc.ChildNodes(0))

            'save as settings file
            xmlSettingsDoc.Save(APP_PATH & "\Settings.xml")
        End If
    End Sub

    Private Sub sbtnLogin_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sbtnLogin.Click
        ' Stops the countdown first so a tick cannot start a second login.
        tmrLogin.Enabled = False
        doLogin()
    End Sub

    Private Sub doLogin()
        ' Saving comes before the form switch, so the typed values and checkbox state are stored
        ' on every login, whether manual or timed.
        settingsSave()
        tmrLogin.Enabled = False

        Form1.Show()
        ' The login form is hidden rather than closed while the default Form1 instance is shown.
        Me.Hide()
    End Sub

    Private Sub tmrLogin_Tick_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrLogin.Tick
        ' All three conditions are checked on each tick; clearing either text box pauses the
        ' countdown without resetting it.
        If chkAutologin.Checked = True And stxtUname.Text <> "" And stxtPass.Text <> "" Then
            If autoLoginDelay > 1 Then
                autoLoginDelay = autoLoginDelay - 1
                chkAutologin.Text = "Log In Automatically... " & autoLoginDelay
            Else
                ' Keeps repeat ticks from logging in again once the delay has reached 1.
                If loginStarted = False Then
                    loginStarted = True
                    doLogin()
                    tmrLogin.Enabled = False
                End If

            End If
        End If
    End Sub

    Private Sub chkAutologin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutologin.Click
        ' Any click on the box, whether checking or unchecking, stops the countdown, and nothing
        ' here restarts the timer.
        tmrLogin.Enabled = False
        chkAutologin.Text = "Log In Automatically"
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Me.Close()
        ' Closing this form alone does not end the program; Application.Exit closes all forms,
        ' including Form1.
        Application.Exit()
    End Sub
End Class
