<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mainForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(mainForm))
        Me.tmrSettle = New System.Windows.Forms.Timer(Me.components)
        Me.niWatcher = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.mnuTray = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuPreferences = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuStatusLog = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTray.SuspendLayout()
        Me.SuspendLayout()
        '
        'niWatcher
        '
        Me.niWatcher.ContextMenuStrip = Me.mnuTray
        Me.niWatcher.Icon = CType(resources.GetObject("niWatcher.Icon"), System.Drawing.Icon)
        Me.niWatcher.Text = "iTunes Watcher"
        Me.niWatcher.Visible = True
        '
        'mnuTray
        '
        Me.mnuTray.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuExit, Me.cmnuPreferences, Me.cmnuStatusLog, Me.HelpToolStripMenuItem})
        Me.mnuTray.Name = "mnuTray"
        Me.mnuTray.Size = New System.Drawing.Size(153, 114)
        '
        'cmnuExit
        '
        Me.cmnuExit.Name = "cmnuExit"
        Me.cmnuExit.Size = New System.Drawing.Size(152, 22)
        Me.cmnuExit.Text = "Exit"
        '
        'cmnuPreferences
        '
        Me.cmnuPreferences.Name = "cmnuPreferences"
        Me.cmnuPreferences.Size = New System.Drawing.Size(152, 22)
        Me.cmnuPreferences.Text = "Preferences"
        '
        'cmnuStatusLog
        '
        Me.cmnuStatusLog.Name = "cmnuStatusLog"
        Me.cmnuStatusLog.Size = New System.Drawing.Size(152, 22)
        Me.cmnuStatusLog.Text = "Status Log"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'mainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(447, 262)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "mainForm"
        Me.ShowInTaskbar = False
        Me.Text = "iTunes Watcher"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.mnuTray.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tmrSettle As System.Windows.Forms.Timer
    Friend WithEvents niWatcher As System.Windows.Forms.NotifyIcon
    Friend WithEvents mnuTray As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuPreferences As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuStatusLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
