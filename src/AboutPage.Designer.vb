<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AboutPage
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AboutPage))
        Me.page4 = New System.Windows.Forms.TableLayoutPanel()
        Me.page6 = New System.Windows.Forms.TableLayoutPanel()
        Me.copyrightstr = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.versionstr = New System.Windows.Forms.Label()
        Me.productnamestr = New System.Windows.Forms.Label()
        Me.page4.SuspendLayout()
        Me.page6.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'page4
        '
        Me.page4.AutoSize = True
        Me.page4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.page4.ColumnCount = 1
        Me.page4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.page4.Controls.Add(Me.page6, 0, 0)
        Me.page4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.page4.Location = New System.Drawing.Point(0, 0)
        Me.page4.Name = "page4"
        Me.page4.RowCount = 1
        Me.page4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.page4.Size = New System.Drawing.Size(465, 299)
        Me.page4.TabIndex = 4
        '
        'page6
        '
        Me.page6.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.page6.AutoSize = True
        Me.page6.ColumnCount = 2
        Me.page6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.page6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.page6.Controls.Add(Me.copyrightstr, 1, 2)
        Me.page6.Controls.Add(Me.PictureBox1, 0, 0)
        Me.page6.Controls.Add(Me.versionstr, 1, 1)
        Me.page6.Controls.Add(Me.productnamestr, 1, 0)
        Me.page6.Location = New System.Drawing.Point(142, 96)
        Me.page6.Name = "page6"
        Me.page6.RowCount = 3
        Me.page6.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.page6.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.page6.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.page6.Size = New System.Drawing.Size(180, 106)
        Me.page6.TabIndex = 2
        '
        'copyrightstr
        '
        Me.copyrightstr.AutoSize = True
        Me.copyrightstr.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.copyrightstr.Location = New System.Drawing.Point(109, 53)
        Me.copyrightstr.Margin = New System.Windows.Forms.Padding(3)
        Me.copyrightstr.Name = "copyrightstr"
        Me.copyrightstr.Size = New System.Drawing.Size(50, 12)
        Me.copyrightstr.TabIndex = 0
        Me.copyrightstr.Text = "copyright"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PictureBox1.Location = New System.Drawing.Point(3, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.page6.SetRowSpan(Me.PictureBox1, 3)
        Me.PictureBox1.Size = New System.Drawing.Size(100, 100)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'versionstr
        '
        Me.versionstr.AutoSize = True
        Me.versionstr.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.versionstr.Location = New System.Drawing.Point(109, 35)
        Me.versionstr.Margin = New System.Windows.Forms.Padding(3)
        Me.versionstr.Name = "versionstr"
        Me.versionstr.Size = New System.Drawing.Size(39, 12)
        Me.versionstr.TabIndex = 0
        Me.versionstr.Text = "version"
        '
        'productnamestr
        '
        Me.productnamestr.AutoSize = True
        Me.productnamestr.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.productnamestr.Location = New System.Drawing.Point(109, 20)
        Me.productnamestr.Margin = New System.Windows.Forms.Padding(3, 20, 3, 0)
        Me.productnamestr.Name = "productnamestr"
        Me.productnamestr.Size = New System.Drawing.Size(68, 12)
        Me.productnamestr.TabIndex = 0
        Me.productnamestr.Text = "ProductName"
        '
        'AboutPage
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.page4)
        Me.Name = "AboutPage"
        Me.Size = New System.Drawing.Size(465, 299)
        Me.page4.ResumeLayout(False)
        Me.page4.PerformLayout()
        Me.page6.ResumeLayout(False)
        Me.page6.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents page4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents page6 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents copyrightstr As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents versionstr As System.Windows.Forms.Label
    Friend WithEvents productnamestr As System.Windows.Forms.Label
End Class
