<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Settings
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
        Me.settingsPnlList = New System.Windows.Forms.Panel
        Me.settingsPnlHead = New System.Windows.Forms.Panel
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
        'settingsPnlList
        '
        Me.settingsPnlList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.settingsPnlList.Location = New System.Drawing.Point(0, 25)
        Me.settingsPnlList.Name = "settingsPnlList"
        Me.settingsPnlList.Size = New System.Drawing.Size(240, 243)
        '
        'settingsPnlHead
        '
        Me.settingsPnlHead.Dock = System.Windows.Forms.DockStyle.Top
        Me.settingsPnlHead.Location = New System.Drawing.Point(0, 0)
        Me.settingsPnlHead.Name = "settingsPnlHead"
        Me.settingsPnlHead.Size = New System.Drawing.Size(240, 25)
        '
        'Settings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.settingsPnlList)
        Me.Controls.Add(Me.settingsPnlHead)
        Me.Menu = Me.mainMenu1
        Me.Name = "Settings"
        Me.Text = "ZENSADEX"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents settingsPnlList As System.Windows.Forms.Panel
    Friend WithEvents settingsPnlHead As System.Windows.Forms.Panel
End Class
