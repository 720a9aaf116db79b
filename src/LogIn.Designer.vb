<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LogIn
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Private mainMenu1 As System.Windows.Forms.MainMenu

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LogIn))
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.sbtnLogin = New StedySoft.SenseSDK.SenseButtonControl
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.chkAutologin = New System.Windows.Forms.CheckBox
        Me.pnlPassCont = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.stxtPass = New StedySoft.SenseSDK.SenseTextboxControl
        Me.pnlUnameCont = New System.Windows.Forms.Panel
        Me.stxtUname = New StedySoft.SenseSDK.SenseTextboxControl
        Me.Label1 = New System.Windows.Forms.Label
        Me.tmrLogin = New System.Windows.Forms.Timer
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.pnlPassCont.SuspendLayout()
        Me.pnlUnameCont.SuspendLayout()
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.MenuItem1)
        '
        'PictureBox1
        '
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(240, 34)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel2.Controls.Add(Me.sbtnLogin)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 240)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(240, 28)
        '
        'sbtnLogin
        '
        Me.sbtnLogin.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.sbtnLogin.Location = New System.Drawing.Point(3, 0)
        Me.sbtnLogin.Name = "sbtnLogin"
        Me.sbtnLogin.Size = New System.Drawing.Size(234, 28)
        Me.sbtnLogin.TabIndex = 23
        Me.sbtnLogin.Text = "Log In"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.pnlPassCont)
        Me.Panel1.Controls.Add(Me.pnlUnameCont)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 34)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(240, 206)
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel3.Controls.Add(Me.chkAutologin)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 96)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(240, 21)
        '
        'chkAutologin
        '
        Me.chkAutologin.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.chkAutologin.Location = New System.Drawing.Point(3, 0)
        Me.chkAutologin.Name = "chkAutologin"
        Me.chkAutologin.Size = New System.Drawing.Size(233, 20)
        Me.chkAutologin.TabIndex = 14
        Me.chkAutologin.Text = "Log In Automatically"
        '
        'pnlPassCont
        '
        Me.pnlPassCont.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlPassCont.Controls.Add(Me.Label2)
        Me.pnlPassCont.Controls.Add(Me.stxtPass)
        Me.pnlPassCont.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPassCont.Location = New System.Drawing.Point(0, 48)
        Me.pnlPassCont.Name = "pnlPassCont"
        Me.pnlPassCont.Size = New System.Drawing.Size(240, 48)
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(3, 2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(233, 15)
        Me.Label2.Text = "Password"
        '
        'stxtPass
        '
        Me.stxtPass.AcceptsReturn = False
        Me.stxtPass.AcceptsTab = False
        Me.stxtPass.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.stxtPass.HideSelection = True
        Me.stxtPass.Location = New System.Drawing.Point(3, 20)
        Me.stxtPass.MaxLength = 32767
        Me.stxtPass.Multiline = False
        Me.stxtPass.Name = "stxtPass"
        Me.stxtPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.stxtPass.ReadOnly = False
        Me.stxtPass.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.stxtPass.Size = New System.Drawing.Size(234, 26)
        Me.stxtPass.TabIndex = 30
        Me.stxtPass.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.stxtPass.WordWrap = False
        '
        'pnlUnameCont
        '
        Me.pnlUnameCont.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlUnameCont.Controls.Add(Me.stxtUname)
        Me.pnlUnameCont.Controls.Add(Me.Label1)
        Me.pnlUnameCont.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlUnameCont.Location = New System.Drawing.Point(0, 0)
        Me.pnlUnameCont.Name = "pnlUnameCont"
        Me.pnlUnameCont.Size = New System.Drawing.Size(240, 48)
        '
        'stxtUname
        '
        Me.stxtUname.AcceptsReturn = False
        Me.stxtUname.AcceptsTab = False
        Me.stxtUname.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.stxtUname.HideSelection = True
        Me.stxtUname.Location = New System.Drawing.Point(3, 18)
        Me.stxtUname.MaxLength = 32767
        Me.stxtUname.Multiline = False
        Me.stxtUname.Name = "stxtUname"
        Me.stxtUname.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.stxtUname.ReadOnly = False
        Me.stxtUname.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.stxtUname.Size = New System.Drawing.Size(234, 26)
        Me.stxtUname.TabIndex = 31
        Me.stxtUname.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.stxtUname.WordWrap = False
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(240, 15)
        Me.Label1.Text = "Username"
        '
        'tmrLogin
        '
        Me.tmrLogin.Enabled = True
        Me.tmrLogin.Interval = 1000
        '
        'MenuItem1
        '
        Me.MenuItem1.Text = "Exit"
        '
        'LogIn
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Menu = Me.mainMenu1
        Me.Name = "LogIn"
        Me.Text = "ZENSADEX"
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.pnlPassCont.ResumeLayout(False)
        Me.pnlUnameCont.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Private WithEvents sbtnLogin As StedySoft.SenseSDK.SenseButtonControl
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pnlPassCont As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents stxtPass As StedySoft.SenseSDK.SenseTextboxControl
    Friend WithEvents pnlUnameCont As System.Windows.Forms.Panel
    Private WithEvents stxtUname As StedySoft.SenseSDK.SenseTextboxControl
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents chkAutologin As System.Windows.Forms.CheckBox
    Friend WithEvents tmrLogin As System.Windows.Forms.Timer
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
End Class
