<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSQLConverter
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSQLConverter))
        Dim tmrChkCSV As System.Windows.Forms.Timer
        Me.n_Icon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.conMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuStart = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuStop = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRestart = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuConfiguration = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripSeparator
        Me.ShowInfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuWebsite = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuChkVersion = New System.Windows.Forms.ToolStripMenuItem
        Me.TechnicalSupportsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuUserManual = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem
        tmrChkCSV = New System.Windows.Forms.Timer(Me.components)
        Me.conMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'tmrChkCSV
        '
        tmrChkCSV.Enabled = True
        tmrChkCSV.Interval = 1000
        AddHandler tmrChkCSV.Tick, AddressOf Me.tmrChkCSV_Tick
        '
        'n_Icon
        '
        Me.n_Icon.ContextMenuStrip = Me.conMenu
        Me.n_Icon.Icon = CType(resources.GetObject("n_Icon.Icon"), System.Drawing.Icon)
        Me.n_Icon.Visible = True
        '
        'conMenu
        '
        Me.conMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuStart, Me.mnuStop, Me.mnuRestart, Me.ToolStripSeparator1, Me.mnuConfiguration, Me.ExitToolStripMenuItem, Me.ShowInfoToolStripMenuItem, Me.ToolStripSeparator2, Me.mnuExit})
        Me.conMenu.Name = "conMenu"
        Me.conMenu.Size = New System.Drawing.Size(138, 154)
        Me.conMenu.Text = "Menu"
        '
        'mnuStart
        '
        Me.mnuStart.Enabled = False
        Me.mnuStart.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuStart.Image = CType(resources.GetObject("mnuStart.Image"), System.Drawing.Image)
        Me.mnuStart.Name = "mnuStart"
        Me.mnuStart.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.mnuStart.ShowShortcutKeys = False
        Me.mnuStart.Size = New System.Drawing.Size(137, 22)
        Me.mnuStart.Text = "Start"
        Me.mnuStart.ToolTipText = "Start data conversion"
        '
        'mnuStop
        '
        Me.mnuStop.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuStop.Image = CType(resources.GetObject("mnuStop.Image"), System.Drawing.Image)
        Me.mnuStop.Name = "mnuStop"
        Me.mnuStop.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.mnuStop.ShowShortcutKeys = False
        Me.mnuStop.Size = New System.Drawing.Size(152, 22)
        Me.mnuStop.Text = "Stop"
        Me.mnuStop.ToolTipText = "Stop data conversion..."
        '
        'mnuRestart
        '
        Me.mnuRestart.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuRestart.Name = "mnuRestart"
        Me.mnuRestart.Size = New System.Drawing.Size(152, 22)
        Me.mnuRestart.Text = "Restart"
        Me.mnuRestart.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(149, 6)
        '
        'mnuConfiguration
        '
        Me.mnuConfiguration.Image = CType(resources.GetObject("mnuConfiguration.Image"), System.Drawing.Image)
        Me.mnuConfiguration.Name = "mnuConfiguration"
        Me.mnuConfiguration.ShortcutKeyDisplayString = ""
        Me.mnuConfiguration.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F8), System.Windows.Forms.Keys)
        Me.mnuConfiguration.ShowShortcutKeys = False
        Me.mnuConfiguration.Size = New System.Drawing.Size(152, 22)
        Me.mnuConfiguration.Text = "Configuration"
        Me.mnuConfiguration.ToolTipText = "Configure the operation and database"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(149, 6)
        '
        'ShowInfoToolStripMenuItem
        '
        Me.ShowInfoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuWebsite, Me.mnuChkVersion, Me.TechnicalSupportsToolStripMenuItem, Me.ToolStripSeparator3, Me.mnuUserManual, Me.ToolStripSeparator4, Me.mnuAbout})
        Me.ShowInfoToolStripMenuItem.Image = CType(resources.GetObject("ShowInfoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ShowInfoToolStripMenuItem.Name = "ShowInfoToolStripMenuItem"
        Me.ShowInfoToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ShowInfoToolStripMenuItem.Text = "Flatdata Info"
        '
        'mnuWebsite
        '
        Me.mnuWebsite.Name = "mnuWebsite"
        Me.mnuWebsite.Size = New System.Drawing.Size(187, 22)
        Me.mnuWebsite.Text = "Visit Developer Website"
        Me.mnuWebsite.ToolTipText = "Go to the Brightpine website."
        '
        'mnuChkVersion
        '
        Me.mnuChkVersion.Name = "mnuChkVersion"
        Me.mnuChkVersion.Size = New System.Drawing.Size(187, 22)
        Me.mnuChkVersion.Text = "Check Latest Version"
        Me.mnuChkVersion.ToolTipText = "Get the latest software version."
        '
        'TechnicalSupportsToolStripMenuItem
        '
        Me.TechnicalSupportsToolStripMenuItem.Name = "TechnicalSupportsToolStripMenuItem"
        Me.TechnicalSupportsToolStripMenuItem.Size = New System.Drawing.Size(187, 22)
        Me.TechnicalSupportsToolStripMenuItem.Text = "Technical Supports"
        Me.TechnicalSupportsToolStripMenuItem.ToolTipText = "Email Brightpine techniical support team."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(184, 6)
        '
        'mnuUserManual
        '
        Me.mnuUserManual.Name = "mnuUserManual"
        Me.mnuUserManual.Size = New System.Drawing.Size(187, 22)
        Me.mnuUserManual.Text = "User Manual"
        Me.mnuUserManual.ToolTipText = "Open Flatdata user manual."
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(184, 6)
        '
        'mnuAbout
        '
        Me.mnuAbout.Image = CType(resources.GetObject("mnuAbout.Image"), System.Drawing.Image)
        Me.mnuAbout.Name = "mnuAbout"
        Me.mnuAbout.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F3), System.Windows.Forms.Keys)
        Me.mnuAbout.ShowShortcutKeys = False
        Me.mnuAbout.Size = New System.Drawing.Size(187, 22)
        Me.mnuAbout.Text = "A&bout"
        Me.mnuAbout.ToolTipText = "View software information."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(149, 6)
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Size = New System.Drawing.Size(152, 22)
        Me.mnuExit.Text = "E&xit"
        Me.mnuExit.ToolTipText = "Terminate Flatdata "
        '
        'frmSQLConverter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(243, 144)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSQLConverter"
        Me.Text = "Flatdata Engine"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.conMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents n_Icon As System.Windows.Forms.NotifyIcon
    Friend WithEvents conMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ShowInfoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuConfiguration As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuWebsite As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuChkVersion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuRestart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TechnicalSupportsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUserManual As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator

End Class
