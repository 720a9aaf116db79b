<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Dialer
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
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.pnlHead = New System.Windows.Forms.Panel
        Me.pnlDialPad = New System.Windows.Forms.Panel
        Me.pnlNumPad = New System.Windows.Forms.Panel
        Me.Panel14 = New System.Windows.Forms.Panel
        Me.pnlDial0 = New System.Windows.Forms.Panel
        Me.pnlDialPound = New System.Windows.Forms.Panel
        Me.pnlDialStar = New System.Windows.Forms.Panel
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.pnlDial8 = New System.Windows.Forms.Panel
        Me.pnlDial9 = New System.Windows.Forms.Panel
        Me.pnlDial7 = New System.Windows.Forms.Panel
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.pnlDial5 = New System.Windows.Forms.Panel
        Me.pnlDial6 = New System.Windows.Forms.Panel
        Me.pnlDial4 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.pnlDial2 = New System.Windows.Forms.Panel
        Me.pnlDial3 = New System.Windows.Forms.Panel
        Me.pnlDial1 = New System.Windows.Forms.Panel
        Me.pnlCallControls = New System.Windows.Forms.Panel
        Me.pnlDialHide = New System.Windows.Forms.Panel
        Me.pnlDialEnd = New System.Windows.Forms.Panel
        Me.pnlDialSend = New System.Windows.Forms.Panel
        Me.pnlFill2 = New System.Windows.Forms.Panel
        Me.pnlFill1 = New System.Windows.Forms.Panel
        Me.pnlNumContainer = New System.Windows.Forms.Panel
        Me.lblDialNum = New System.Windows.Forms.Label
        Me.pnlDialBksp = New System.Windows.Forms.Panel
        Me.pnlContactScrl = New System.Windows.Forms.Panel
        Me.ScrollYzLink = New System.Windows.Forms.LinkLabel
        Me.ScrollWxLink = New System.Windows.Forms.LinkLabel
        Me.ScrollUvLink = New System.Windows.Forms.LinkLabel
        Me.ScrollStLink = New System.Windows.Forms.LinkLabel
        Me.ScrollQrLink = New System.Windows.Forms.LinkLabel
        Me.ScrollOpLink = New System.Windows.Forms.LinkLabel
        Me.ScrollMnLink = New System.Windows.Forms.LinkLabel
        Me.ScrollKlLink = New System.Windows.Forms.LinkLabel
        Me.ScrollIjLink = New System.Windows.Forms.LinkLabel
        Me.ScrollGhLink = New System.Windows.Forms.LinkLabel
        Me.ScrollEfLink = New System.Windows.Forms.LinkLabel
        Me.ScrollCdLink = New System.Windows.Forms.LinkLabel
        Me.ScrollAbLink = New System.Windows.Forms.LinkLabel
        Me.pnlContactHolder = New System.Windows.Forms.Panel
        Me.pnlDialPad.SuspendLayout()
        Me.pnlNumPad.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlCallControls.SuspendLayout()
        Me.pnlNumContainer.SuspendLayout()
        Me.pnlContactScrl.SuspendLayout()
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.MenuItem1)
        Me.mainMenu1.MenuItems.Add(Me.MenuItem2)
        '
        'MenuItem1
        '
        Me.MenuItem1.Text = "Exit"
        '
        'MenuItem2
        '
        Me.MenuItem2.Text = "Cancel"
        '
        'pnlHead
        '
        Me.pnlHead.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHead.Location = New System.Drawing.Point(0, 0)
        Me.pnlHead.Name = "pnlHead"
        Me.pnlHead.Size = New System.Drawing.Size(240, 25)
        '
        'pnlDialPad
        '
        Me.pnlDialPad.Controls.Add(Me.pnlNumPad)
        Me.pnlDialPad.Controls.Add(Me.pnlCallControls)
        Me.pnlDialPad.Controls.Add(Me.pnlFill2)
        Me.pnlDialPad.Controls.Add(Me.pnlFill1)
        Me.pnlDialPad.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlDialPad.Location = New System.Drawing.Point(0, 101)
        Me.pnlDialPad.Name = "pnlDialPad"
        Me.pnlDialPad.Size = New System.Drawing.Size(240, 167)
        '
        'pnlNumPad
        '
        Me.pnlNumPad.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.pnlNumPad.Controls.Add(Me.Panel14)
        Me.pnlNumPad.Controls.Add(Me.Panel10)
        Me.pnlNumPad.Controls.Add(Me.Panel6)
        Me.pnlNumPad.Controls.Add(Me.Panel2)
        Me.pnlNumPad.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlNumPad.Location = New System.Drawing.Point(15, 0)
        Me.pnlNumPad.Name = "pnlNumPad"
        Me.pnlNumPad.Size = New System.Drawing.Size(210, 137)
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.pnlDial0)
        Me.Panel14.Controls.Add(Me.pnlDialPound)
        Me.Panel14.Controls.Add(Me.pnlDialStar)
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel14.Location = New System.Drawing.Point(0, 102)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(210, 34)
        '
        'pnlDial0
        '
        Me.pnlDial0.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.pnlDial0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDial0.Location = New System.Drawing.Point(70, 0)
        Me.pnlDial0.Name = "pnlDial0"
        Me.pnlDial0.Size = New System.Drawing.Size(70, 34)
        '
        'pnlDialPound
        '
        Me.pnlDialPound.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.pnlDialPound.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlDialPound.Location = New System.Drawing.Point(140, 0)
        Me.pnlDialPound.Name = "pnlDialPound"
        Me.pnlDialPound.Size = New System.Drawing.Size(70, 34)
        '
        'pnlDialStar
        '
        Me.pnlDialStar.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.pnlDialStar.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlDialStar.Location = New System.Drawing.Point(0, 0)
        Me.pnlDialStar.Name = "pnlDialStar"
        Me.pnlDialStar.Size = New System.Drawing.Size(70, 34)
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.pnlDial8)
        Me.Panel10.Controls.Add(Me.pnlDial9)
        Me.Panel10.Controls.Add(Me.pnlDial7)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(0, 68)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(210, 34)
        '
        'pnlDial8
        '
        Me.pnlDial8.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.pnlDial8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDial8.Location = New System.Drawing.Point(70, 0)
        Me.pnlDial8.Name = "pnlDial8"
        Me.pnlDial8.Size = New System.Drawing.Size(70, 34)
        '
        'pnlDial9
        '
        Me.pnlDial9.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.pnlDial9.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlDial9.Location = New System.Drawing.Point(140, 0)
        Me.pnlDial9.Name = "pnlDial9"
        Me.pnlDial9.Size = New System.Drawing.Size(70, 34)
        '
        'pnlDial7
        '
        Me.pnlDial7.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.pnlDial7.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlDial7.Location = New System.Drawing.Point(0, 0)
        Me.pnlDial7.Name = "pnlDial7"
        Me.pnlDial7.Size = New System.Drawing.Size(70, 34)
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.pnlDial5)
        Me.Panel6.Controls.Add(Me.pnlDial6)
        Me.Panel6.Controls.Add(Me.pnlDial4)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 34)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(210, 34)
        '
        'pnlDial5
        '
        Me.pnlDial5.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.pnlDial5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDial5.Location = New System.Drawing.Point(70, 0)
        Me.pnlDial5.Name = "pnlDial5"
        Me.pnlDial5.Size = New System.Drawing.Size(70, 34)
        '
        'pnlDial6
        '
        Me.pnlDial6.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.pnlDial6.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlDial6.Location = New System.Drawing.Point(140, 0)
        Me.pnlDial6.Name = "pnlDial6"
        Me.pnlDial6.Size = New System.Drawing.Size(70, 34)
        '
        'pnlDial4
        '
        Me.pnlDial4.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.pnlDial4.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlDial4.Location = New System.Drawing.Point(0, 0)
        Me.pnlDial4.Name = "pnlDial4"
        Me.pnlDial4.Size = New System.Drawing.Size(70, 34)
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.pnlDial2)
        Me.Panel2.Controls.Add(Me.pnlDial3)
        Me.Panel2.Controls.Add(Me.pnlDial1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(210, 34)
        '
        'pnlDial2
        '
        Me.pnlDial2.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.pnlDial2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDial2.Location = New System.Drawing.Point(70, 0)
        Me.pnlDial2.Name = "pnlDial2"
        Me.pnlDial2.Size = New System.Drawing.Size(70, 34)
        '
        'pnlDial3
        '
        Me.pnlDial3.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.pnlDial3.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlDial3.Location = New System.Drawing.Point(140, 0)
        Me.pnlDial3.Name = "pnlDial3"
        Me.pnlDial3.Size = New System.Drawing.Size(70, 34)
        '
        'pnlDial1
        '
        Me.pnlDial1.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.pnlDial1.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlDial1.Location = New System.Drawing.Point(0, 0)
        Me.pnlDial1.Name = "pnlDial1"
        Me.pnlDial1.Size = New System.Drawing.Size(70, 34)
        '
        'pnlCallControls
        '
        Me.pnlCallControls.Controls.Add(Me.pnlDialHide)
        Me.pnlCallControls.Controls.Add(Me.pnlDialEnd)
        Me.pnlCallControls.Controls.Add(Me.pnlDialSend)
        Me.pnlCallControls.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlCallControls.Location = New System.Drawing.Point(15, 137)
        Me.pnlCallControls.Name = "pnlCallControls"
        Me.pnlCallControls.Size = New System.Drawing.Size(210, 30)
        '
        'pnlDialHide
        '
        Me.pnlDialHide.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.pnlDialHide.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDialHide.Location = New System.Drawing.Point(88, 0)
        Me.pnlDialHide.Name = "pnlDialHide"
        Me.pnlDialHide.Size = New System.Drawing.Size(34, 30)
        '
        'pnlDialEnd
        '
        Me.pnlDialEnd.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.pnlDialEnd.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlDialEnd.Location = New System.Drawing.Point(122, 0)
        Me.pnlDialEnd.Name = "pnlDialEnd"
        Me.pnlDialEnd.Size = New System.Drawing.Size(88, 30)
        '
        'pnlDialSend
        '
        Me.pnlDialSend.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.pnlDialSend.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlDialSend.Location = New System.Drawing.Point(0, 0)
        Me.pnlDialSend.Name = "pnlDialSend"
        Me.pnlDialSend.Size = New System.Drawing.Size(88, 30)
        '
        'pnlFill2
        '
        Me.pnlFill2.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.pnlFill2.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlFill2.Location = New System.Drawing.Point(225, 0)
        Me.pnlFill2.Name = "pnlFill2"
        Me.pnlFill2.Size = New System.Drawing.Size(15, 167)
        '
        'pnlFill1
        '
        Me.pnlFill1.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.pnlFill1.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlFill1.Location = New System.Drawing.Point(0, 0)
        Me.pnlFill1.Name = "pnlFill1"
        Me.pnlFill1.Size = New System.Drawing.Size(15, 167)
        '
        'pnlNumContainer
        '
        Me.pnlNumContainer.Controls.Add(Me.lblDialNum)
        Me.pnlNumContainer.Controls.Add(Me.pnlDialBksp)
        Me.pnlNumContainer.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlNumContainer.Location = New System.Drawing.Point(0, 25)
        Me.pnlNumContainer.Name = "pnlNumContainer"
        Me.pnlNumContainer.Size = New System.Drawing.Size(240, 30)
        '
        'lblDialNum
        '
        Me.lblDialNum.BackColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(62, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.lblDialNum.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDialNum.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        Me.lblDialNum.ForeColor = System.Drawing.SystemColors.Info
        Me.lblDialNum.Location = New System.Drawing.Point(0, 0)
        Me.lblDialNum.Name = "lblDialNum"
        Me.lblDialNum.Size = New System.Drawing.Size(199, 30)
        Me.lblDialNum.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnlDialBksp
        '
        Me.pnlDialBksp.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.pnlDialBksp.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlDialBksp.Location = New System.Drawing.Point(199, 0)
        Me.pnlDialBksp.Name = "pnlDialBksp"
        Me.pnlDialBksp.Size = New System.Drawing.Size(41, 30)
        '
        'pnlContactScrl
        '
        Me.pnlContactScrl.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.pnlContactScrl.Controls.Add(Me.ScrollYzLink)
        Me.pnlContactScrl.Controls.Add(Me.ScrollWxLink)
        Me.pnlContactScrl.Controls.Add(Me.ScrollUvLink)
        Me.pnlContactScrl.Controls.Add(Me.ScrollStLink)
        Me.pnlContactScrl.Controls.Add(Me.ScrollQrLink)
        Me.pnlContactScrl.Controls.Add(Me.ScrollOpLink)
        Me.pnlContactScrl.Controls.Add(Me.ScrollMnLink)
        Me.pnlContactScrl.Controls.Add(Me.ScrollKlLink)
        Me.pnlContactScrl.Controls.Add(Me.ScrollIjLink)
        Me.pnlContactScrl.Controls.Add(Me.ScrollGhLink)
        Me.pnlContactScrl.Controls.Add(Me.ScrollEfLink)
        Me.pnlContactScrl.Controls.Add(Me.ScrollCdLink)
        Me.pnlContactScrl.Controls.Add(Me.ScrollAbLink)
        Me.pnlContactScrl.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlContactScrl.Location = New System.Drawing.Point(215, 55)
        Me.pnlContactScrl.Name = "pnlContactScrl"
        Me.pnlContactScrl.Size = New System.Drawing.Size(25, 46)
        Me.pnlContactScrl.Visible = False
        '
        'ScrollYzLink
        '
        Me.ScrollYzLink.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ScrollYzLink.Dock = System.Windows.Forms.DockStyle.Top
        Me.ScrollYzLink.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.ScrollYzLink.ForeColor = System.Drawing.Color.White
        Me.ScrollYzLink.Location = New System.Drawing.Point(0, 192)
        Me.ScrollYzLink.Name = "ScrollYzLink"
        Me.ScrollYzLink.Size = New System.Drawing.Size(25, 16)
        Me.ScrollYzLink.TabIndex = 12
        Me.ScrollYzLink.Text = "YZ"
        Me.ScrollYzLink.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ScrollWxLink
        '
        Me.ScrollWxLink.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ScrollWxLink.Dock = System.Windows.Forms.DockStyle.Top
        Me.ScrollWxLink.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.ScrollWxLink.ForeColor = System.Drawing.Color.White
        Me.ScrollWxLink.Location = New System.Drawing.Point(0, 176)
        Me.ScrollWxLink.Name = "ScrollWxLink"
        Me.ScrollWxLink.Size = New System.Drawing.Size(25, 16)
        Me.ScrollWxLink.TabIndex = 11
        Me.ScrollWxLink.Text = "WX"
        Me.ScrollWxLink.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ScrollUvLink
        '
        Me.ScrollUvLink.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ScrollUvLink.Dock = System.Windows.Forms.DockStyle.Top
        Me.ScrollUvLink.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.ScrollUvLink.ForeColor = System.Drawing.Color.White
        Me.ScrollUvLink.Location = New System.Drawing.Point(0, 160)
        Me.ScrollUvLink.Name = "ScrollUvLink"
        Me.ScrollUvLink.Size = New System.Drawing.Size(25, 16)
        Me.ScrollUvLink.TabIndex = 10
        Me.ScrollUvLink.Text = "UV"
        Me.ScrollUvLink.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ScrollStLink
        '
        Me.ScrollStLink.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ScrollStLink.Dock = System.Windows.Forms.DockStyle.Top
        Me.ScrollStLink.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.ScrollStLink.ForeColor = System.Drawing.Color.White
        Me.ScrollStLink.Location = New System.Drawing.Point(0, 144)
        Me.ScrollStLink.Name = "ScrollStLink"
        Me.ScrollStLink.Size = New System.Drawing.Size(25, 16)
        Me.ScrollStLink.TabIndex = 9
        Me.ScrollStLink.Text = "ST"
        Me.ScrollStLink.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ScrollQrLink
        '
        Me.ScrollQrLink.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ScrollQrLink.Dock = System.Windows.Forms.DockStyle.Top
        Me.ScrollQrLink.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.ScrollQrLink.ForeColor = System.Drawing.Color.White
        Me.ScrollQrLink.Location = New System.Drawing.Point(0, 128)
        Me.ScrollQrLink.Name = "ScrollQrLink"
        Me.ScrollQrLink.Size = New System.Drawing.Size(25, 16)
        Me.ScrollQrLink.TabIndex = 8
        Me.ScrollQrLink.Text = "QR"
        Me.ScrollQrLink.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ScrollOpLink
        '
        Me.ScrollOpLink.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ScrollOpLink.Dock = System.Windows.Forms.DockStyle.Top
        Me.ScrollOpLink.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.ScrollOpLink.ForeColor = System.Drawing.Color.White
        Me.ScrollOpLink.Location = New System.Drawing.Point(0, 112)
        Me.ScrollOpLink.Name = "ScrollOpLink"
        Me.ScrollOpLink.Size = New System.Drawing.Size(25, 16)
        Me.ScrollOpLink.TabIndex = 7
        Me.ScrollOpLink.Text = "OP"
        Me.ScrollOpLink.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ScrollMnLink
        '
        Me.ScrollMnLink.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ScrollMnLink.Dock = System.Windows.Forms.DockStyle.Top
        Me.ScrollMnLink.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.ScrollMnLink.ForeColor = System.Drawing.Color.White
        Me.ScrollMnLink.Location = New System.Drawing.Point(0, 96)
        Me.ScrollMnLink.Name = "ScrollMnLink"
        Me.ScrollMnLink.Size = New System.Drawing.Size(25, 16)
        Me.ScrollMnLink.TabIndex = 6
        Me.ScrollMnLink.Text = "MN"
        Me.ScrollMnLink.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ScrollKlLink
        '
        Me.ScrollKlLink.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ScrollKlLink.Dock = System.Windows.Forms.DockStyle.Top
        Me.ScrollKlLink.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.ScrollKlLink.ForeColor = System.Drawing.Color.White
        Me.ScrollKlLink.Location = New System.Drawing.Point(0, 80)
        Me.ScrollKlLink.Name = "ScrollKlLink"
        Me.ScrollKlLink.Size = New System.Drawing.Size(25, 16)
        Me.ScrollKlLink.TabIndex = 5
        Me.ScrollKlLink.Text = "KL"
        Me.ScrollKlLink.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ScrollIjLink
        '
        Me.ScrollIjLink.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ScrollIjLink.Dock = System.Windows.Forms.DockStyle.Top
        Me.ScrollIjLink.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.ScrollIjLink.ForeColor = System.Drawing.Color.White
        Me.ScrollIjLink.Location = New System.Drawing.Point(0, 64)
        Me.ScrollIjLink.Name = "ScrollIjLink"
        Me.ScrollIjLink.Size = New System.Drawing.Size(25, 16)
        Me.ScrollIjLink.TabIndex = 4
        Me.ScrollIjLink.Text = "IJ"
        Me.ScrollIjLink.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ScrollGhLink
        '
        Me.ScrollGhLink.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ScrollGhLink.Dock = System.Windows.Forms.DockStyle.Top
        Me.ScrollGhLink.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.ScrollGhLink.ForeColor = System.Drawing.Color.White
        Me.ScrollGhLink.Location = New System.Drawing.Point(0, 48)
        Me.ScrollGhLink.Name = "ScrollGhLink"
        Me.ScrollGhLink.Size = New System.Drawing.Size(25, 16)
        Me.ScrollGhLink.TabIndex = 3
        Me.ScrollGhLink.Text = "GH"
        Me.ScrollGhLink.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ScrollEfLink
        '
        Me.ScrollEfLink.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ScrollEfLink.Dock = System.Windows.Forms.DockStyle.Top
        Me.ScrollEfLink.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.ScrollEfLink.ForeColor = System.Drawing.Color.White
        Me.ScrollEfLink.Location = New System.Drawing.Point(0, 32)
        Me.ScrollEfLink.Name = "ScrollEfLink"
        Me.ScrollEfLink.Size = New System.Drawing.Size(25, 16)
        Me.ScrollEfLink.TabIndex = 2
        Me.ScrollEfLink.Text = "EF"
        Me.ScrollEfLink.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ScrollCdLink
        '
        Me.ScrollCdLink.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ScrollCdLink.Dock = System.Windows.Forms.DockStyle.Top
        Me.ScrollCdLink.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.ScrollCdLink.ForeColor = System.Drawing.Color.White
        Me.ScrollCdLink.Location = New System.Drawing.Point(0, 16)
        Me.ScrollCdLink.Name = "ScrollCdLink"
        Me.ScrollCdLink.Size = New System.Drawing.Size(25, 16)
        Me.ScrollCdLink.TabIndex = 1
        Me.ScrollCdLink.Text = "CD"
        Me.ScrollCdLink.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ScrollAbLink
        '
        Me.ScrollAbLink.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ScrollAbLink.Dock = System.Windows.Forms.DockStyle.Top
        Me.ScrollAbLink.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.ScrollAbLink.ForeColor = System.Drawing.Color.White
        Me.ScrollAbLink.Location = New System.Drawing.Point(0, 0)
        Me.ScrollAbLink.Name = "ScrollAbLink"
        Me.ScrollAbLink.Size = New System.Drawing.Size(25, 16)
        Me.ScrollAbLink.TabIndex = 0
        Me.ScrollAbLink.Text = "AB"
        Me.ScrollAbLink.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlContactHolder
        '
        Me.pnlContactHolder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlContactHolder.Location = New System.Drawing.Point(0, 55)
        Me.pnlContactHolder.Name = "pnlContactHolder"
        Me.pnlContactHolder.Size = New System.Drawing.Size(215, 46)
        '
        'Dialer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.pnlContactHolder)
        Me.Controls.Add(Me.pnlContactScrl)
        Me.Controls.Add(Me.pnlNumContainer)
        Me.Controls.Add(Me.pnlDialPad)
        Me.Controls.Add(Me.pnlHead)
        Me.Menu = Me.mainMenu1
        Me.Name = "Dialer"
        Me.Text = "ZENSADEX"
        Me.pnlDialPad.ResumeLayout(False)
        Me.pnlNumPad.ResumeLayout(False)
        Me.Panel14.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.pnlCallControls.ResumeLayout(False)
        Me.pnlNumContainer.ResumeLayout(False)
        Me.pnlContactScrl.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlHead As System.Windows.Forms.Panel
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents pnlDialPad As System.Windows.Forms.Panel
    Friend WithEvents pnlFill2 As System.Windows.Forms.Panel
    Friend WithEvents pnlFill1 As System.Windows.Forms.Panel
    Friend WithEvents pnlNumContainer As System.Windows.Forms.Panel
    Friend WithEvents lblDialNum As System.Windows.Forms.Label
    Friend WithEvents pnlDialBksp As System.Windows.Forms.Panel
    Friend WithEvents pnlNumPad As System.Windows.Forms.Panel
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents pnlDial0 As System.Windows.Forms.Panel
    Friend WithEvents pnlDialPound As System.Windows.Forms.Panel
    Friend WithEvents pnlDialStar As System.Windows.Forms.Panel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents pnlDial8 As System.Windows.Forms.Panel
    Friend WithEvents pnlDial9 As System.Windows.Forms.Panel
    Friend WithEvents pnlDial7 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents pnlDial5 As System.Windows.Forms.Panel
    Friend WithEvents pnlDial6 As System.Windows.Forms.Panel
    Friend WithEvents pnlDial4 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents pnlDial2 As System.Windows.Forms.Panel
    Friend WithEvents pnlDial3 As System.Windows.Forms.Panel
    Friend WithEvents pnlDial1 As System.Windows.Forms.Panel
    Friend WithEvents pnlCallControls As System.Windows.Forms.Panel
    Friend WithEvents pnlDialHide As System.Windows.Forms.Panel
    Friend WithEvents pnlDialEnd As System.Windows.Forms.Panel
    Friend WithEvents pnlDialSend As System.Windows.Forms.Panel
    Friend WithEvents pnlContactScrl As System.Windows.Forms.Panel
    Friend WithEvents ScrollYzLink As System.Windows.Forms.LinkLabel
    Friend WithEvents ScrollWxLink As System.Windows.Forms.LinkLabel
    Friend WithEvents ScrollUvLink As System.Windows.Forms.LinkLabel
    Friend WithEvents ScrollStLink As System.Windows.Forms.LinkLabel
    Friend WithEvents ScrollQrLink As System.Windows.Forms.LinkLabel
    Friend WithEvents ScrollOpLink As System.Windows.Forms.LinkLabel
    Friend WithEvents ScrollMnLink As System.Windows.Forms.LinkLabel
    Friend WithEvents ScrollKlLink As System.Windows.Forms.LinkLabel
    Friend WithEvents ScrollIjLink As System.Windows.Forms.LinkLabel
    Friend WithEvents ScrollGhLink As System.Windows.Forms.LinkLabel
    Friend WithEvents ScrollEfLink As System.Windows.Forms.LinkLabel
    Friend WithEvents ScrollCdLink As System.Windows.Forms.LinkLabel
    Friend WithEvents ScrollAbLink As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlContactHolder As System.Windows.Forms.Panel
End Class
