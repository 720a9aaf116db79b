Imports Microsoft.WindowsCE.Forms


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Me.mainMenu1 = New System.Windows.Forms.MainMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.MenuItem6 = New System.Windows.Forms.MenuItem()
        Me.MenuItem7 = New System.Windows.Forms.MenuItem()
        Me.MenuItem4 = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.MenuItem5 = New System.Windows.Forms.MenuItem()
        Me.pnlPlayerCtrl = New System.Windows.Forms.Panel()
        Me.pnlMsgMainHold = New System.Windows.Forms.Panel()
        Me.pnlMsgMain = New System.Windows.Forms.Panel()
        Me.pnlBuffer = New System.Windows.Forms.Panel()
        Me.Notification1 = New Microsoft.WindowsCE.Forms.Notification()
        Me.pnlMsgMainHold.SuspendLayout()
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
        Me.MenuItem2.MenuItems.Add(Me.MenuItem6)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem7)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem4)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem3)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem5)
        Me.MenuItem2.Text = "Menu"
        '
        'MenuItem6
        '
        Me.MenuItem6.Text = "Dialer"
        '
        'MenuItem7
        '
        Me.MenuItem7.Text = "New SMS"
        '
        'MenuItem4
        '
        Me.MenuItem4.Text = "Update"
        '
        'MenuItem3
        '
        Me.MenuItem3.Text = "Settings"
        '
        'MenuItem5
        '
        Me.MenuItem5.Text = "About"
        '
        'pnlPlayerCtrl
        '
        Me.pnlPlayerCtrl.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlPlayerCtrl.Location = New System.Drawing.Point(0, 223)
        Me.pnlPlayerCtrl.Name = "pnlPlayerCtrl"
        Me.pnlPlayerCtrl.Size = New System.Drawing.Size(240, 45)
        '
        'pnlMsgMainHold
        '
        Me.pnlMsgMainHold.Controls.Add(Me.pnlMsgMain)
        Me.pnlMsgMainHold.Controls.Add(Me.pnlBuffer)
        Me.pnlMsgMainHold.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMsgMainHold.Location = New System.Drawing.Point(0, 0)
        Me.pnlMsgMainHold.Name = "pnlMsgMainHold"
        Me.pnlMsgMainHold.Size = New System.Drawing.Size(240, 223)
        '
        'pnlMsgMain
        '
        Me.pnlMsgMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMsgMain.Location = New System.Drawing.Point(0, 28)
        Me.pnlMsgMain.Name = "pnlMsgMain"
        Me.pnlMsgMain.Size = New System.Drawing.Size(240, 195)
        '
        'pnlBuffer
        '
        Me.pnlBuffer.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlBuffer.Location = New System.Drawing.Point(0, 0)
        Me.pnlBuffer.Name = "pnlBuffer"
        Me.pnlBuffer.Size = New System.Drawing.Size(240, 28)
        '
        'Notification1
        '
        Me.Notification1.Text = "Notification1"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.pnlMsgMainHold)
        Me.Controls.Add(Me.pnlPlayerCtrl)
        Me.KeyPreview = True
        Me.Menu = Me.mainMenu1
        Me.Name = "Form1"
        Me.Text = "ZENSADEX"
        Me.pnlMsgMainHold.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents pnlPlayerCtrl As System.Windows.Forms.Panel
    Friend WithEvents pnlMsgMainHold As System.Windows.Forms.Panel
    Friend WithEvents Notification1 As Microsoft.WindowsCE.Forms.Notification
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents pnlBuffer As System.Windows.Forms.Panel
    Friend WithEvents pnlMsgMain As System.Windows.Forms.Panel
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem

End Class
