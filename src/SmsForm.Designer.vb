<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SmsForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.
    ' Do not modify it using the code editor.
    Private mainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents pnlMsgMain As System.Windows.Forms.Panel
    Friend WithEvents pnlAddressees As System.Windows.Forms.Panel
    Friend WithEvents pnlHeader As System.Windows.Forms.Panel
    Friend WithEvents pnlButtons As System.Windows.Forms.Panel
    Friend WithEvents pnlAddressControls As System.Windows.Forms.Panel
    Friend WithEvents pnlBtnRemove As System.Windows.Forms.Panel
    Friend WithEvents pnlBtnAdd As System.Windows.Forms.Panel
    Friend WithEvents pnlBtnSend As System.Windows.Forms.Panel
    Friend WithEvents pnlBtnClear As System.Windows.Forms.Panel
    Friend WithEvents pnlAddNumber As System.Windows.Forms.Panel
    Friend WithEvents txtSMSBody As System.Windows.Forms.TextBox
    Friend WithEvents pnlPNumCont As System.Windows.Forms.Panel
    Friend WithEvents pnlBtnAddNum As System.Windows.Forms.Panel
    Friend WithEvents pnlAddNumNum As System.Windows.Forms.Panel
    Friend WithEvents pnlContactListContainer As System.Windows.Forms.Panel
    Friend WithEvents pnlAddContactTitle As System.Windows.Forms.Panel
    Friend WithEvents pnlAddContactControls As System.Windows.Forms.Panel
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents lstRecipients As System.Windows.Forms.ListView
    Friend WithEvents Contact As System.Windows.Forms.ColumnHeader
    Friend WithEvents Number As System.Windows.Forms.ColumnHeader
    Friend WithEvents pnlAddContactScrl As System.Windows.Forms.Panel
    Friend WithEvents SectionLinkYZ As System.Windows.Forms.LinkLabel
    Friend WithEvents SectionLinkWX As System.Windows.Forms.LinkLabel
    Friend WithEvents SectionLinkUV As System.Windows.Forms.LinkLabel
    Friend WithEvents SectionLinkST As System.Windows.Forms.LinkLabel
    Friend WithEvents SectionLinkQR As System.Windows.Forms.LinkLabel
    Friend WithEvents SectionLinkOP As System.Windows.Forms.LinkLabel
    Friend WithEvents SectionLinkMN As System.Windows.Forms.LinkLabel
    Friend WithEvents SectionLinkKL As System.Windows.Forms.LinkLabel
    Friend WithEvents SectionLinkIJ As System.Windows.Forms.LinkLabel
    Friend WithEvents SectionLinkGH As System.Windows.Forms.LinkLabel
    Friend WithEvents SectionLinkEF As System.Windows.Forms.LinkLabel
    Friend WithEvents SectionLinkCD As System.Windows.Forms.LinkLabel
    Friend WithEvents SectionLinkAB As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlContactList As System.Windows.Forms.Panel
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.pnlMsgMain = New System.Windows.Forms.Panel
        Me.txtSMSBody = New System.Windows.Forms.TextBox
        Me.pnlPNumCont = New System.Windows.Forms.Panel
        Me.pnlAddNumNum = New System.Windows.Forms.Panel
        Me.pnlBtnAddNum = New System.Windows.Forms.Panel
        Me.pnlAddressees = New System.Windows.Forms.Panel
        Me.lstRecipients = New System.Windows.Forms.ListView
        Me.Contact = New System.Windows.Forms.ColumnHeader
        Me.Number = New System.Windows.Forms.ColumnHeader
        Me.pnlAddressControls = New System.Windows.Forms.Panel
        Me.pnlAddNumber = New System.Windows.Forms.Panel
        Me.pnlBtnRemove = New System.Windows.Forms.Panel
        Me.pnlBtnAdd = New System.Windows.Forms.Panel
        Me.pnlHeader = New System.Windows.Forms.Panel
        Me.pnlButtons = New System.Windows.Forms.Panel
        Me.pnlBtnSend = New System.Windows.Forms.Panel
        Me.pnlBtnClear = New System.Windows.Forms.Panel
        Me.pnlContactListContainer = New System.Windows.Forms.Panel
        Me.pnlAddContactTitle = New System.Windows.Forms.Panel
        Me.pnlAddContactControls = New System.Windows.Forms.Panel
        Me.pnlAddContactScrl = New System.Windows.Forms.Panel
        Me.SectionLinkYZ = New System.Windows.Forms.LinkLabel
        Me.SectionLinkWX = New System.Windows.Forms.LinkLabel
        Me.SectionLinkUV = New System.Windows.Forms.LinkLabel
        Me.SectionLinkST = New System.Windows.Forms.LinkLabel
        Me.SectionLinkQR = New System.Windows.Forms.LinkLabel
        Me.SectionLinkOP = New System.Windows.Forms.LinkLabel
        Me.SectionLinkMN = New System.Windows.Forms.LinkLabel
        Me.SectionLinkKL = New System.Windows.Forms.LinkLabel
        Me.SectionLinkIJ = New System.Windows.Forms.LinkLabel
        Me.SectionLinkGH = New System.Windows.Forms.LinkLabel
        Me.SectionLinkEF = New System.Windows.Forms.LinkLabel
        Me.SectionLinkCD = New System.Windows.Forms.LinkLabel
        Me.SectionLinkAB = New System.Windows.Forms.LinkLabel
        Me.pnlContactList = New System.Windows.Forms.Panel
        Me.pnlMsgMain.SuspendLayout()
        Me.pnlPNumCont.SuspendLayout()
        Me.pnlAddressees.SuspendLayout()
        Me.pnlAddressControls.SuspendLayout()
        Me.pnlButtons.SuspendLayout()
        Me.pnlContactListContainer.SuspendLayout()
        Me.pnlAddContactScrl.SuspendLayout()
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
        'pnlMsgMain
        '
        Me.pnlMsgMain.Controls.Add(Me.txtSMSBody)
        Me.pnlMsgMain.Controls.Add(Me.pnlPNumCont)
        Me.pnlMsgMain.Controls.Add(Me.pnlAddressees)
        Me.pnlMsgMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMsgMain.Location = New System.Drawing.Point(0, 25)
        Me.pnlMsgMain.Name = "pnlMsgMain"
        Me.pnlMsgMain.Size = New System.Drawing.Size(240, 210)
        '
        'txtSMSBody
        '
        Me.txtSMSBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSMSBody.Location = New System.Drawing.Point(0, 115)
        Me.txtSMSBody.MaxLength = 480
        Me.txtSMSBody.Multiline = True
        Me.txtSMSBody.Name = "txtSMSBody"
        Me.txtSMSBody.Size = New System.Drawing.Size(240, 95)
        Me.txtSMSBody.TabIndex = 4
        '
        'pnlPNumCont
        '
        Me.pnlPNumCont.Controls.Add(Me.pnlAddNumNum)
        Me.pnlPNumCont.Controls.Add(Me.pnlBtnAddNum)
        Me.pnlPNumCont.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPNumCont.Location = New System.Drawing.Point(0, 90)
        Me.pnlPNumCont.Name = "pnlPNumCont"
        Me.pnlPNumCont.Size = New System.Drawing.Size(240, 25)
        Me.pnlPNumCont.Visible = False
        '
        'pnlAddNumNum
        '
        Me.pnlAddNumNum.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlAddNumNum.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlAddNumNum.Location = New System.Drawing.Point(0, 0)
        Me.pnlAddNumNum.Name = "pnlAddNumNum"
        Me.pnlAddNumNum.Size = New System.Drawing.Size(187, 25)
        '
        'pnlBtnAddNum
        '
        Me.pnlBtnAddNum.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlBtnAddNum.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlBtnAddNum.Location = New System.Drawing.Point(187, 0)
        Me.pnlBtnAddNum.Name = "pnlBtnAddNum"
        Me.pnlBtnAddNum.Size = New System.Drawing.Size(53, 25)
        '
        'pnlAddressees
        '
        Me.pnlAddressees.Controls.Add(Me.lstRecipients)
        Me.pnlAddressees.Controls.Add(Me.pnlAddressControls)
        Me.pnlAddressees.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAddressees.Location = New System.Drawing.Point(0, 0)
        Me.pnlAddressees.Name = "pnlAddressees"
        Me.pnlAddressees.Size = New System.Drawing.Size(240, 90)
        '
        'lstRecipients
        '
        Me.lstRecipients.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.lstRecipients.Columns.Add(Me.Contact)
        Me.lstRecipients.Columns.Add(Me.Number)
        Me.lstRecipients.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstRecipients.FullRowSelect = True
        Me.lstRecipients.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstRecipients.Location = New System.Drawing.Point(0, 0)
        Me.lstRecipients.Name = "lstRecipients"
        Me.lstRecipients.Size = New System.Drawing.Size(240, 65)
        Me.lstRecipients.TabIndex = 2
        Me.lstRecipients.View = System.Windows.Forms.View.Details
        '
        'Contact
        '
        Me.Contact.Text = "Name"
        Me.Contact.Width = 115
        '
        'Number
        '
        Me.Number.Text = "Number"
        Me.Number.Width = 105
        '
        'pnlAddressControls
        '
        Me.pnlAddressControls.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlAddressControls.Controls.Add(Me.pnlAddNumber)
        Me.pnlAddressControls.Controls.Add(Me.pnlBtnRemove)
        Me.pnlAddressControls.Controls.Add(Me.pnlBtnAdd)
        Me.pnlAddressControls.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlAddressControls.Location = New System.Drawing.Point(0, 65)
        Me.pnlAddressControls.Name = "pnlAddressControls"
        Me.pnlAddressControls.Size = New System.Drawing.Size(240, 25)
        '
        'pnlAddNumber
        '
        Me.pnlAddNumber.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlAddNumber.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlAddNumber.Location = New System.Drawing.Point(73, 0)
        Me.pnlAddNumber.Name = "pnlAddNumber"
        Me.pnlAddNumber.Size = New System.Drawing.Size(94, 25)
        '
        'pnlBtnRemove
        '
        Me.pnlBtnRemove.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlBtnRemove.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlBtnRemove.Location = New System.Drawing.Point(167, 0)
        Me.pnlBtnRemove.Name = "pnlBtnRemove"
        Me.pnlBtnRemove.Size = New System.Drawing.Size(73, 25)
        '
        'pnlBtnAdd
        '
        Me.pnlBtnAdd.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlBtnAdd.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlBtnAdd.Location = New System.Drawing.Point(0, 0)
        Me.pnlBtnAdd.Name = "pnlBtnAdd"
        Me.pnlBtnAdd.Size = New System.Drawing.Size(73, 25)
        '
        'pnlHeader
        '
        Me.pnlHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(240, 25)
        '
        'pnlButtons
        '
        Me.pnlButtons.Controls.Add(Me.pnlBtnSend)
        Me.pnlButtons.Controls.Add(Me.pnlBtnClear)
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButtons.Location = New System.Drawing.Point(0, 235)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Size = New System.Drawing.Size(240, 33)
        '
        'pnlBtnSend
        '
        Me.pnlBtnSend.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlBtnSend.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBtnSend.Location = New System.Drawing.Point(0, 0)
        Me.pnlBtnSend.Name = "pnlBtnSend"
        Me.pnlBtnSend.Size = New System.Drawing.Size(120, 33)
        '
        'pnlBtnClear
        '
        Me.pnlBtnClear.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlBtnClear.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlBtnClear.Location = New System.Drawing.Point(120, 0)
        Me.pnlBtnClear.Name = "pnlBtnClear"
        Me.pnlBtnClear.Size = New System.Drawing.Size(120, 33)
        '
        'pnlContactListContainer
        '
        Me.pnlContactListContainer.Anchor = (((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.pnlContactListContainer.Controls.Add(Me.pnlContactList)
        Me.pnlContactListContainer.Controls.Add(Me.pnlAddContactScrl)
        Me.pnlContactListContainer.Controls.Add(Me.pnlAddContactTitle)
        Me.pnlContactListContainer.Controls.Add(Me.pnlAddContactControls)
        Me.pnlContactListContainer.Location = New System.Drawing.Point(11, 3)
        Me.pnlContactListContainer.Name = "pnlContactListContainer"
        Me.pnlContactListContainer.Size = New System.Drawing.Size(219, 262)
        Me.pnlContactListContainer.Visible = False
        '
        'pnlAddContactTitle
        '
        Me.pnlAddContactTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAddContactTitle.Location = New System.Drawing.Point(0, 0)
        Me.pnlAddContactTitle.Name = "pnlAddContactTitle"
        Me.pnlAddContactTitle.Size = New System.Drawing.Size(219, 25)
        '
        'pnlAddContactControls
        '
        Me.pnlAddContactControls.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.pnlAddContactControls.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlAddContactControls.Location = New System.Drawing.Point(0, 234)
        Me.pnlAddContactControls.Name = "pnlAddContactControls"
        Me.pnlAddContactControls.Size = New System.Drawing.Size(219, 28)
        '
        'pnlAddContactScrl
        '
        Me.pnlAddContactScrl.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.pnlAddContactScrl.Controls.Add(Me.SectionLinkYZ)
        Me.pnlAddContactScrl.Controls.Add(Me.SectionLinkWX)
        Me.pnlAddContactScrl.Controls.Add(Me.SectionLinkUV)
        Me.pnlAddContactScrl.Controls.Add(Me.SectionLinkST)
        Me.pnlAddContactScrl.Controls.Add(Me.SectionLinkQR)
        Me.pnlAddContactScrl.Controls.Add(Me.SectionLinkOP)
        Me.pnlAddContactScrl.Controls.Add(Me.SectionLinkMN)
        Me.pnlAddContactScrl.Controls.Add(Me.SectionLinkKL)
        Me.pnlAddContactScrl.Controls.Add(Me.SectionLinkIJ)
        Me.pnlAddContactScrl.Controls.Add(Me.SectionLinkGH)
        Me.pnlAddContactScrl.Controls.Add(Me.SectionLinkEF)
        Me.pnlAddContactScrl.Controls.Add(Me.SectionLinkCD)
        Me.pnlAddContactScrl.Controls.Add(Me.SectionLinkAB)
        Me.pnlAddContactScrl.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlAddContactScrl.Location = New System.Drawing.Point(194, 25)
        Me.pnlAddContactScrl.Name = "pnlAddContactScrl"
        Me.pnlAddContactScrl.Size = New System.Drawing.Size(25, 209)
        '
        'SectionLinkYZ
        '
        Me.SectionLinkYZ.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.SectionLinkYZ.Dock = System.Windows.Forms.DockStyle.Top
        Me.SectionLinkYZ.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.SectionLinkYZ.ForeColor = System.Drawing.Color.White
        Me.SectionLinkYZ.Location = New System.Drawing.Point(0, 192)
        Me.SectionLinkYZ.Name = "SectionLinkYZ"
        Me.SectionLinkYZ.Size = New System.Drawing.Size(25, 16)
        Me.SectionLinkYZ.TabIndex = 12
        Me.SectionLinkYZ.Text = "YZ"
        Me.SectionLinkYZ.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'SectionLinkWX
        '
        Me.SectionLinkWX.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.SectionLinkWX.Dock = System.Windows.Forms.DockStyle.Top
        Me.SectionLinkWX.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.SectionLinkWX.ForeColor = System.Drawing.Color.White
        Me.SectionLinkWX.Location = New System.Drawing.Point(0, 176)
        Me.SectionLinkWX.Name = "SectionLinkWX"
        Me.SectionLinkWX.Size = New System.Drawing.Size(25, 16)
        Me.SectionLinkWX.TabIndex = 11
        Me.SectionLinkWX.Text = "WX"
        Me.SectionLinkWX.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'SectionLinkUV
        '
        Me.SectionLinkUV.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.SectionLinkUV.Dock = System.Windows.Forms.DockStyle.Top
        Me.SectionLinkUV.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.SectionLinkUV.ForeColor = System.Drawing.Color.White
        Me.SectionLinkUV.Location = New System.Drawing.Point(0, 160)
        Me.SectionLinkUV.Name = "SectionLinkUV"
        Me.SectionLinkUV.Size = New System.Drawing.Size(25, 16)
        Me.SectionLinkUV.TabIndex = 10
        Me.SectionLinkUV.Text = "UV"
        Me.SectionLinkUV.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'SectionLinkST
        '
        Me.SectionLinkST.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.SectionLinkST.Dock = System.Windows.Forms.DockStyle.Top
        Me.SectionLinkST.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.SectionLinkST.ForeColor = System.Drawing.Color.White
        Me.SectionLinkST.Location = New System.Drawing.Point(0, 144)
        Me.SectionLinkST.Name = "SectionLinkST"
        Me.SectionLinkST.Size = New System.Drawing.Size(25, 16)
        Me.SectionLinkST.TabIndex = 9
        Me.SectionLinkST.Text = "ST"
        Me.SectionLinkST.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'SectionLinkQR
        '
        Me.SectionLinkQR.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.SectionLinkQR.Dock = System.Windows.Forms.DockStyle.Top
        Me.SectionLinkQR.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.SectionLinkQR.ForeColor = System.Drawing.Color.White
        Me.SectionLinkQR.Location = New System.Drawing.Point(0, 128)
        Me.SectionLinkQR.Name = "SectionLinkQR"
        Me.SectionLinkQR.Size = New System.Drawing.Size(25, 16)
        Me.SectionLinkQR.TabIndex = 8
        Me.SectionLinkQR.Text = "QR"
        Me.SectionLinkQR.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'SectionLinkOP
        '
        Me.SectionLinkOP.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.SectionLinkOP.Dock = System.Windows.Forms.DockStyle.Top
        Me.SectionLinkOP.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.SectionLinkOP.ForeColor = System.Drawing.Color.White
        Me.SectionLinkOP.Location = New System.Drawing.Point(0, 112)
        Me.SectionLinkOP.Name = "SectionLinkOP"
        Me.SectionLinkOP.Size = New System.Drawing.Size(25, 16)
        Me.SectionLinkOP.TabIndex = 7
        Me.SectionLinkOP.Text = "OP"
        Me.SectionLinkOP.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'SectionLinkMN
        '
        Me.SectionLinkMN.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.SectionLinkMN.Dock = System.Windows.Forms.DockStyle.Top
        Me.SectionLinkMN.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.SectionLinkMN.ForeColor = System.Drawing.Color.White
        Me.SectionLinkMN.Location = New System.Drawing.Point(0, 96)
        Me.SectionLinkMN.Name = "SectionLinkMN"
        Me.SectionLinkMN.Size = New System.Drawing.Size(25, 16)
        Me.SectionLinkMN.TabIndex = 6
        Me.SectionLinkMN.Text = "MN"
        Me.SectionLinkMN.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'SectionLinkKL
        '
        Me.SectionLinkKL.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.SectionLinkKL.Dock = System.Windows.Forms.DockStyle.Top
        Me.SectionLinkKL.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.SectionLinkKL.ForeColor = System.Drawing.Color.White
        Me.SectionLinkKL.Location = New System.Drawing.Point(0, 80)
        Me.SectionLinkKL.Name = "SectionLinkKL"
        Me.SectionLinkKL.Size = New System.Drawing.Size(25, 16)
        Me.SectionLinkKL.TabIndex = 5
        Me.SectionLinkKL.Text = "KL"
        Me.SectionLinkKL.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'SectionLinkIJ
        '
        Me.SectionLinkIJ.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.SectionLinkIJ.Dock = System.Windows.Forms.DockStyle.Top
        Me.SectionLinkIJ.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.SectionLinkIJ.ForeColor = System.Drawing.Color.White
        Me.SectionLinkIJ.Location = New System.Drawing.Point(0, 64)
        Me.SectionLinkIJ.Name = "SectionLinkIJ"
        Me.SectionLinkIJ.Size = New System.Drawing.Size(25, 16)
        Me.SectionLinkIJ.TabIndex = 4
        Me.SectionLinkIJ.Text = "IJ"
        Me.SectionLinkIJ.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'SectionLinkGH
        '
        Me.SectionLinkGH.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.SectionLinkGH.Dock = System.Windows.Forms.DockStyle.Top
        Me.SectionLinkGH.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.SectionLinkGH.ForeColor = System.Drawing.Color.White
        Me.SectionLinkGH.Location = New System.Drawing.Point(0, 48)
        Me.SectionLinkGH.Name = "SectionLinkGH"
        Me.SectionLinkGH.Size = New System.Drawing.Size(25, 16)
        Me.SectionLinkGH.TabIndex = 3
        Me.SectionLinkGH.Text = "GH"
        Me.SectionLinkGH.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'SectionLinkEF
        '
        Me.SectionLinkEF.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.SectionLinkEF.Dock = System.Windows.Forms.DockStyle.Top
        Me.SectionLinkEF.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.SectionLinkEF.ForeColor = System.Drawing.Color.White
        Me.SectionLinkEF.Location = New System.Drawing.Point(0, 32)
        Me.SectionLinkEF.Name = "SectionLinkEF"
        Me.SectionLinkEF.Size = New System.Drawing.Size(25, 16)
        Me.SectionLinkEF.TabIndex = 2
        Me.SectionLinkEF.Text = "EF"
        Me.SectionLinkEF.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'SectionLinkCD
        '
        Me.SectionLinkCD.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.SectionLinkCD.Dock = System.Windows.Forms.DockStyle.Top
        Me.SectionLinkCD.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.SectionLinkCD.ForeColor = System.Drawing.Color.White
        Me.SectionLinkCD.Location = New System.Drawing.Point(0, 16)
        Me.SectionLinkCD.Name = "SectionLinkCD"
        Me.SectionLinkCD.Size = New System.Drawing.Size(25, 16)
        Me.SectionLinkCD.TabIndex = 1
        Me.SectionLinkCD.Text = "CD"
        Me.SectionLinkCD.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'SectionLinkAB
        '
        Me.SectionLinkAB.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.SectionLinkAB.Dock = System.Windows.Forms.DockStyle.Top
        Me.SectionLinkAB.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.SectionLinkAB.ForeColor = System.Drawing.Color.White
        Me.SectionLinkAB.Location = New System.Drawing.Point(0, 0)
        Me.SectionLinkAB.Name = "SectionLinkAB"
        Me.SectionLinkAB.Size = New System.Drawing.Size(25, 16)
        Me.SectionLinkAB.TabIndex = 0
        Me.SectionLinkAB.Text = "AB"
        Me.SectionLinkAB.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlContactList
        '
        Me.pnlContactList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlContactList.Location = New System.Drawing.Point(0, 25)
        Me.pnlContactList.Name = "pnlContactList"
        Me.pnlContactList.Size = New System.Drawing.Size(194, 209)
        '
        'SmsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.pnlContactListContainer)
        Me.Controls.Add(Me.pnlMsgMain)
        Me.Controls.Add(Me.pnlHeader)
        Me.Controls.Add(Me.pnlButtons)
        Me.Menu = Me.mainMenu1
        Me.Name = "SmsForm"
        Me.Text = "ZENSADEX"
        Me.pnlMsgMain.ResumeLayout(False)
        Me.pnlPNumCont.ResumeLayout(False)
        Me.pnlAddressees.ResumeLayout(False)
        Me.pnlAddressControls.ResumeLayout(False)
        Me.pnlButtons.ResumeLayout(False)
        Me.pnlContactListContainer.ResumeLayout(False)
        Me.pnlAddContactScrl.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
