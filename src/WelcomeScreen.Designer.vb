<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WelcomeScreen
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WelcomeScreen))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.WelcomePage1 = New TorriNia.Utilities.PrtScrn.WelcomePage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.HelpPage1 = New TorriNia.Utilities.PrtScrn.HelpPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.SettingsPage1 = New TorriNia.Utilities.PrtScrn.SettingsPage()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.AboutPage1 = New TorriNia.Utilities.PrtScrn.AboutPage()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.WelcomePage1)
        Me.TabPage1.Name = "TabPage1"
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'WelcomePage1
        '
        Me.WelcomePage1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WelcomePage1.Name = "WelcomePage1"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.HelpPage1)
        Me.TabPage2.Name = "TabPage2"
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'HelpPage1
        '
        Me.HelpPage1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HelpPage1.Name = "HelpPage1"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.SettingsPage1)
        Me.TabPage3.Name = "TabPage3"
        resources.ApplyResources(Me.TabPage3, "TabPage3")
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'SettingsPage1
        '
        Me.SettingsPage1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SettingsPage1.Name = "SettingsPage1"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.AboutPage1)
        Me.TabPage4.Name = "TabPage4"
        resources.ApplyResources(Me.TabPage4, "TabPage4")
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'AboutPage1
        '
        Me.AboutPage1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AboutPage1.Name = "AboutPage1"
        '
        'WelcomeScreen
        '
        Me.ClientSize = New System.Drawing.Size(560, 420)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "WelcomeScreen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents WelcomePage1 As TorriNia.Utilities.PrtScrn.WelcomePage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents HelpPage1 As TorriNia.Utilities.PrtScrn.HelpPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents SettingsPage1 As TorriNia.Utilities.PrtScrn.SettingsPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents AboutPage1 As TorriNia.Utilities.PrtScrn.AboutPage
End Class
