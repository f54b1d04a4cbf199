<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WelcomePage
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WelcomePage))
        Me.grid = New System.Windows.Forms.TableLayoutPanel()
        Me.copyright = New System.Windows.Forms.Label()
        Me.heading = New System.Windows.Forms.Label()
        Me.versionlabel = New System.Windows.Forms.Label()
        Me.subHeading = New TorriNia.Utilities.PrtScrn.LinkLabelEx()
        Me.showCompatIssueLink = New TorriNia.Utilities.PrtScrn.LinkLabelEx()
        Me.grid.SuspendLayout()
        Me.SuspendLayout()
        '
        'grid
        '
        resources.ApplyResources(Me.grid, "grid")
        Me.grid.Controls.Add(Me.copyright, 0, 3)
        Me.grid.Controls.Add(Me.heading, 0, 0)
        Me.grid.Controls.Add(Me.versionlabel, 1, 0)
        Me.grid.Controls.Add(Me.subHeading, 0, 1)
        Me.grid.Controls.Add(Me.showCompatIssueLink, 0, 2)
        Me.grid.Name = "grid"
        '
        'copyright
        '
        resources.ApplyResources(Me.copyright, "copyright")
        Me.copyright.BackColor = System.Drawing.Color.Transparent
        Me.grid.SetColumnSpan(Me.copyright, 2)
        Me.copyright.ForeColor = System.Drawing.Color.DarkSeaGreen
        Me.copyright.Name = "copyright"
        '
        'heading
        '
        resources.ApplyResources(Me.heading, "heading")
        Me.heading.ForeColor = System.Drawing.Color.DarkGreen
        Me.heading.Name = "heading"
        '
        'versionlabel
        '
        resources.ApplyResources(Me.versionlabel, "versionlabel")
        Me.versionlabel.Name = "versionlabel"
        '
        'subHeading
        '
        resources.ApplyResources(Me.subHeading, "subHeading")
        Me.grid.SetColumnSpan(Me.subHeading, 2)
        Me.subHeading.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.subHeading.Name = "subHeading"
        Me.subHeading.TabStop = True
        Me.subHeading.UseCompatibleTextRendering = True
        '
        'showCompatIssueLink
        '
        resources.ApplyResources(Me.showCompatIssueLink, "showCompatIssueLink")
        Me.grid.SetColumnSpan(Me.showCompatIssueLink, 2)
        Me.showCompatIssueLink.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.showCompatIssueLink.Name = "showCompatIssueLink"
        Me.showCompatIssueLink.TabStop = True
        '
        'WelcomePage
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.grid)
        Me.Name = "WelcomePage"
        Me.grid.ResumeLayout(False)
        Me.grid.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grid As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents heading As System.Windows.Forms.Label
    Friend WithEvents versionlabel As System.Windows.Forms.Label
    Friend WithEvents subHeading As TorriNia.Utilities.PrtScrn.LinkLabelEx
    Friend WithEvents showCompatIssueLink As TorriNia.Utilities.PrtScrn.LinkLabelEx
    Friend WithEvents copyright As System.Windows.Forms.Label

End Class
