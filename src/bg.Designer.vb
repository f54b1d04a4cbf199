<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class bg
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(bg))
        Me.trayIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.trayMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.showHelpMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.quitMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.trayMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'trayIcon
        '
        Me.trayIcon.ContextMenuStrip = Me.trayMenu
        '
        'trayMenu
        '
        Me.trayMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.showHelpMenuItem, Me.quitMenuItem})
        Me.trayMenu.Name = "trayMenu"
        '
        'showHelpMenuItem
        '
        Me.showHelpMenuItem.Name = "showHelpMenuItem"
        resources.ApplyResources(Me.showHelpMenuItem, "showHelpMenuItem")
        '
        'quitMenuItem
        '
        Me.quitMenuItem.Name = "quitMenuItem"
        resources.ApplyResources(Me.quitMenuItem, "quitMenuItem")
        '
        'bg
        '
        Me.ClientSize = New System.Drawing.Size(120, 40)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Location = New System.Drawing.Point(-32000, -32000)
        Me.Name = "bg"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "bg"
        Me.trayMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents trayIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents trayMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents showHelpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents quitMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
