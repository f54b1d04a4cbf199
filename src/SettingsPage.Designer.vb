<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SettingsPage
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SettingsPage))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel10 = New System.Windows.Forms.TableLayoutPanel()
        Me.silentmode = New System.Windows.Forms.CheckBox()
        Me.silentModePanel = New System.Windows.Forms.TableLayoutPanel()
        Me.freezescreen = New System.Windows.Forms.CheckBox()
        Me.freezenote = New System.Windows.Forms.Label()
        Me.openimage = New System.Windows.Forms.CheckBox()
        Me.askbeforeopen = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel8 = New System.Windows.Forms.TableLayoutPanel()
        Me.autosaveprompt = New System.Windows.Forms.CheckBox()
        Me.enableautosave = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel11 = New System.Windows.Forms.TableLayoutPanel()
        Me.autosavedir = New System.Windows.Forms.TextBox()
        Me.autosaveBrowseBtn = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.imgjpg = New System.Windows.Forms.RadioButton()
        Me.imgpng = New System.Windows.Forms.RadioButton()
        Me.imggif = New System.Windows.Forms.RadioButton()
        Me.imgbmp = New System.Windows.Forms.RadioButton()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnCreateShortcut = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnCreateCmdShortcut = New System.Windows.Forms.Button()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel9 = New System.Windows.Forms.TableLayoutPanel()
        Me.languageSelect = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TableLayoutPanel10.SuspendLayout()
        Me.silentModePanel.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TableLayoutPanel8.SuspendLayout()
        Me.TableLayoutPanel11.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TableLayoutPanel9.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'TabPage1
        '
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Controls.Add(Me.TableLayoutPanel10)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel10
        '
        resources.ApplyResources(Me.TableLayoutPanel10, "TableLayoutPanel10")
        Me.TableLayoutPanel10.Controls.Add(Me.silentmode, 0, 0)
        Me.TableLayoutPanel10.Controls.Add(Me.silentModePanel, 0, 2)
        Me.TableLayoutPanel10.Controls.Add(Me.Label9, 0, 1)
        Me.TableLayoutPanel10.Name = "TableLayoutPanel10"
        '
        'silentmode
        '
        resources.ApplyResources(Me.silentmode, "silentmode")
        Me.silentmode.Name = "silentmode"
        Me.silentmode.UseVisualStyleBackColor = True
        '
        'silentModePanel
        '
        resources.ApplyResources(Me.silentModePanel, "silentModePanel")
        Me.silentModePanel.Controls.Add(Me.freezescreen, 0, 0)
        Me.silentModePanel.Controls.Add(Me.freezenote, 0, 1)
        Me.silentModePanel.Controls.Add(Me.openimage, 0, 2)
        Me.silentModePanel.Controls.Add(Me.askbeforeopen, 0, 3)
        Me.silentModePanel.Name = "silentModePanel"
        '
        'freezescreen
        '
        resources.ApplyResources(Me.freezescreen, "freezescreen")
        Me.freezescreen.Name = "freezescreen"
        Me.freezescreen.UseVisualStyleBackColor = True
        '
        'freezenote
        '
        resources.ApplyResources(Me.freezenote, "freezenote")
        Me.freezenote.Name = "freezenote"
        '
        'openimage
        '
        resources.ApplyResources(Me.openimage, "openimage")
        Me.openimage.Name = "openimage"
        Me.openimage.UseVisualStyleBackColor = True
        '
        'askbeforeopen
        '
        resources.ApplyResources(Me.askbeforeopen, "askbeforeopen")
        Me.askbeforeopen.Name = "askbeforeopen"
        Me.askbeforeopen.UseVisualStyleBackColor = True
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'TabPage2
        '
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Controls.Add(Me.TableLayoutPanel8)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel8
        '
        resources.ApplyResources(Me.TableLayoutPanel8, "TableLayoutPanel8")
        Me.TableLayoutPanel8.Controls.Add(Me.autosaveprompt, 0, 1)
        Me.TableLayoutPanel8.Controls.Add(Me.enableautosave, 0, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.Label3, 0, 2)
        Me.TableLayoutPanel8.Controls.Add(Me.Label5, 0, 4)
        Me.TableLayoutPanel8.Controls.Add(Me.TableLayoutPanel11, 0, 3)
        Me.TableLayoutPanel8.Controls.Add(Me.FlowLayoutPanel1, 0, 5)
        Me.TableLayoutPanel8.Name = "TableLayoutPanel8"
        '
        'autosaveprompt
        '
        resources.ApplyResources(Me.autosaveprompt, "autosaveprompt")
        Me.autosaveprompt.Name = "autosaveprompt"
        Me.autosaveprompt.UseVisualStyleBackColor = True
        '
        'enableautosave
        '
        resources.ApplyResources(Me.enableautosave, "enableautosave")
        Me.enableautosave.Name = "enableautosave"
        Me.enableautosave.UseVisualStyleBackColor = True
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'TableLayoutPanel11
        '
        resources.ApplyResources(Me.TableLayoutPanel11, "TableLayoutPanel11")
        Me.TableLayoutPanel11.Controls.Add(Me.autosavedir, 0, 0)
        Me.TableLayoutPanel11.Controls.Add(Me.autosaveBrowseBtn, 1, 0)
        Me.TableLayoutPanel11.Name = "TableLayoutPanel11"
        '
        'autosavedir
        '
        resources.ApplyResources(Me.autosavedir, "autosavedir")
        Me.autosavedir.Name = "autosavedir"
        '
        'autosaveBrowseBtn
        '
        resources.ApplyResources(Me.autosaveBrowseBtn, "autosaveBrowseBtn")
        Me.autosaveBrowseBtn.Name = "autosaveBrowseBtn"
        Me.autosaveBrowseBtn.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.imgjpg)
        Me.FlowLayoutPanel1.Controls.Add(Me.imgpng)
        Me.FlowLayoutPanel1.Controls.Add(Me.imggif)
        Me.FlowLayoutPanel1.Controls.Add(Me.imgbmp)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'imgjpg
        '
        resources.ApplyResources(Me.imgjpg, "imgjpg")
        Me.imgjpg.Name = "imgjpg"
        Me.imgjpg.UseVisualStyleBackColor = True
        '
        'imgpng
        '
        resources.ApplyResources(Me.imgpng, "imgpng")
        Me.imgpng.Name = "imgpng"
        Me.imgpng.UseVisualStyleBackColor = True
        '
        'imggif
        '
        resources.ApplyResources(Me.imggif, "imggif")
        Me.imggif.Name = "imggif"
        Me.imggif.UseVisualStyleBackColor = True
        '
        'imgbmp
        '
        resources.ApplyResources(Me.imgbmp, "imgbmp")
        Me.imgbmp.Name = "imgbmp"
        Me.imgbmp.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        resources.ApplyResources(Me.TabPage4, "TabPage4")
        Me.TabPage4.Controls.Add(Me.TableLayoutPanel6)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel6
        '
        resources.ApplyResources(Me.TableLayoutPanel6, "TableLayoutPanel6")
        Me.TableLayoutPanel6.Controls.Add(Me.Label6, 0, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.btnCreateShortcut, 1, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.Label7, 0, 1)
        Me.TableLayoutPanel6.Controls.Add(Me.btnCreateCmdShortcut, 1, 1)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'btnCreateShortcut
        '
        resources.ApplyResources(Me.btnCreateShortcut, "btnCreateShortcut")
        Me.btnCreateShortcut.Name = "btnCreateShortcut"
        Me.btnCreateShortcut.UseVisualStyleBackColor = True
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'btnCreateCmdShortcut
        '
        resources.ApplyResources(Me.btnCreateCmdShortcut, "btnCreateCmdShortcut")
        Me.btnCreateCmdShortcut.Name = "btnCreateCmdShortcut"
        Me.btnCreateCmdShortcut.UseVisualStyleBackColor = True
        '
        'TabPage5
        '
        resources.ApplyResources(Me.TabPage5, "TabPage5")
        Me.TabPage5.Controls.Add(Me.TableLayoutPanel9)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel9
        '
        resources.ApplyResources(Me.TableLayoutPanel9, "TableLayoutPanel9")
        Me.TableLayoutPanel9.Controls.Add(Me.languageSelect, 0, 0)
        Me.TableLayoutPanel9.Controls.Add(Me.Label8, 0, 1)
        Me.TableLayoutPanel9.Name = "TableLayoutPanel9"
        '
        'languageSelect
        '
        resources.ApplyResources(Me.languageSelect, "languageSelect")
        Me.languageSelect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.languageSelect.FormattingEnabled = True
        Me.languageSelect.Items.AddRange(New Object() {resources.GetString("languageSelect.Items"), resources.GetString("languageSelect.Items1")})
        Me.languageSelect.Name = "languageSelect"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'SettingsPage
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "SettingsPage"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TableLayoutPanel10.ResumeLayout(False)
        Me.TableLayoutPanel10.PerformLayout()
        Me.silentModePanel.ResumeLayout(False)
        Me.silentModePanel.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TableLayoutPanel8.ResumeLayout(False)
        Me.TableLayoutPanel8.PerformLayout()
        Me.TableLayoutPanel11.ResumeLayout(False)
        Me.TableLayoutPanel11.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.TableLayoutPanel6.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TableLayoutPanel9.ResumeLayout(False)
        Me.TableLayoutPanel9.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel10 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents silentmode As System.Windows.Forms.CheckBox
    Friend WithEvents silentModePanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents freezescreen As System.Windows.Forms.CheckBox
    Friend WithEvents freezenote As System.Windows.Forms.Label
    Friend WithEvents openimage As System.Windows.Forms.CheckBox
    Friend WithEvents askbeforeopen As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel8 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents autosaveprompt As System.Windows.Forms.CheckBox
    Friend WithEvents enableautosave As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel11 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents autosavedir As System.Windows.Forms.TextBox
    Friend WithEvents autosaveBrowseBtn As System.Windows.Forms.Button
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents imgjpg As System.Windows.Forms.RadioButton
    Friend WithEvents imgpng As System.Windows.Forms.RadioButton
    Friend WithEvents imggif As System.Windows.Forms.RadioButton
    Friend WithEvents imgbmp As System.Windows.Forms.RadioButton
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel6 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnCreateShortcut As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnCreateCmdShortcut As System.Windows.Forms.Button
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel9 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents languageSelect As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label

End Class
