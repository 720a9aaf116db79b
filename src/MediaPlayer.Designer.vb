<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MediaPlayer
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlPlayerRWD = New System.Windows.Forms.Panel
        Me.pnlPlayerPos = New System.Windows.Forms.Panel
        Me.tmrPos = New System.Windows.Forms.Timer
        Me.pnlPlayerSpkr = New System.Windows.Forms.Panel
        Me.pnlPlayerPlay = New System.Windows.Forms.Panel
        Me.SuspendLayout()
        '
        'pnlPlayerRWD
        '
        Me.pnlPlayerRWD.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlPlayerRWD.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlPlayerRWD.Location = New System.Drawing.Point(0, 15)
        Me.pnlPlayerRWD.Name = "pnlPlayerRWD"
        Me.pnlPlayerRWD.Size = New System.Drawing.Size(80, 30)
        '
        'pnlPlayerPos
        '
        Me.pnlPlayerPos.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlPlayerPos.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPlayerPos.Location = New System.Drawing.Point(0, 0)
        Me.pnlPlayerPos.Name = "pnlPlayerPos"
        Me.pnlPlayerPos.Size = New System.Drawing.Size(240, 15)
        '
        'tmrPos
        '
        '
        'pnlPlayerSpkr
        '
        Me.pnlPlayerSpkr.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlPlayerSpkr.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlPlayerSpkr.Location = New System.Drawing.Point(160, 15)
        Me.pnlPlayerSpkr.Name = "pnlPlayerSpkr"
        Me.pnlPlayerSpkr.Size = New System.Drawing.Size(80, 30)
        '
        'pnlPlayerPlay
        '
        Me.pnlPlayerPlay.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlPlayerPlay.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPlayerPlay.Location = New System.Drawing.Point(80, 15)
        Me.pnlPlayerPlay.Name = "pnlPlayerPlay"
        Me.pnlPlayerPlay.Size = New System.Drawing.Size(80, 30)
        '
        'MediaPlayer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Controls.Add(Me.pnlPlayerPlay)
        Me.Controls.Add(Me.pnlPlayerSpkr)
        Me.Controls.Add(Me.pnlPlayerRWD)
        Me.Controls.Add(Me.pnlPlayerPos)
        Me.Name = "MediaPlayer"
        Me.Size = New System.Drawing.Size(240, 45)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlPlayerRWD As System.Windows.Forms.Panel
    Friend WithEvents pnlPlayerPos As System.Windows.Forms.Panel
    Friend WithEvents tmrPos As System.Windows.Forms.Timer
    Friend WithEvents pnlPlayerSpkr As System.Windows.Forms.Panel
    Friend WithEvents pnlPlayerPlay As System.Windows.Forms.Panel

End Class
