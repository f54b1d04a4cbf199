<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ScreenRecordToolbar
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ScreenRecordToolbar))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.recWidth = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.recHeight = New System.Windows.Forms.NumericUpDown()
        Me.recPreset = New System.Windows.Forms.ComboBox()
        Me.recFps = New System.Windows.Forms.ComboBox()
        Me.recCursor = New System.Windows.Forms.CheckBox()
        Me.btnRec = New System.Windows.Forms.Button()
        Me.btnShowArea = New System.Windows.Forms.CheckBox()
        Me.btnSelectArea = New System.Windows.Forms.Button()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.recWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.recHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.recFps, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel3, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.recCursor, 0, 3)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(184, 80)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(253, 200)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(3, 146)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3, 8, 3, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(27, 15)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "FPS"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(3, 84)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3, 8, 3, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 15)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Size"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.recWidth, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label7, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.recHeight, 2, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.recPreset, 0, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(36, 76)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(217, 62)
        Me.TableLayoutPanel2.TabIndex = 2
        '
        'recWidth
        '
        Me.recWidth.Dock = System.Windows.Forms.DockStyle.Fill
        Me.recWidth.Location = New System.Drawing.Point(3, 35)
        Me.recWidth.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.recWidth.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.recWidth.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.recWidth.Name = "recWidth"
        Me.recWidth.Size = New System.Drawing.Size(93, 23)
        Me.recWidth.TabIndex = 5
        Me.recWidth.Value = New Decimal(New Integer() {640, 0, 0, 0})
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label7.AutoSize = True
        Me.Label7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label7.Location = New System.Drawing.Point(102, 39)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(13, 15)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "x"
        '
        'recHeight
        '
        Me.recHeight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.recHeight.Location = New System.Drawing.Point(121, 35)
        Me.recHeight.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.recHeight.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.recHeight.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.recHeight.Name = "recHeight"
        Me.recHeight.Size = New System.Drawing.Size(93, 23)
        Me.recHeight.TabIndex = 7
        Me.recHeight.Value = New Decimal(New Integer() {360, 0, 0, 0})
        '
        'recPreset
        '
        Me.TableLayoutPanel2.SetColumnSpan(Me.recPreset, 3)
        Me.recPreset.Dock = System.Windows.Forms.DockStyle.Fill
        Me.recPreset.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.recPreset.FormattingEnabled = True
        Me.recPreset.Location = New System.Drawing.Point(3, 4)
        Me.recPreset.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.recPreset.Name = "recPreset"
        Me.recPreset.Size = New System.Drawing.Size(211, 23)
        Me.recPreset.TabIndex = 8
        '
        'recFps
        '
        Me.recFps.Dock = System.Windows.Forms.DockStyle.Fill
        Me.recFps.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.recFps.FormattingEnabled = True
        Me.recFps.Items.AddRange(New Object() {"15 fps", "25 fps", "30 fps", "60 fps"})
        Me.recFps.Location = New System.Drawing.Point(39, 142)
        Me.recFps.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.recFps.Name = "recFps"
        Me.recFps.Size = New System.Drawing.Size(211, 23)
        Me.recFps.TabIndex = 3
        '
        'recCursor
        '
        Me.recCursor.AutoSize = True
        Me.recCursor.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.recCursor.Checked = True
        Me.recCursor.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TableLayoutPanel1.SetColumnSpan(Me.recCursor, 2)
        Me.recCursor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.recCursor.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.recCursor.Location = New System.Drawing.Point(3, 177)
        Me.recCursor.Margin = New System.Windows.Forms.Padding(3, 8, 3, 4)
        Me.recCursor.Name = "recCursor"
        Me.recCursor.Size = New System.Drawing.Size(247, 19)
        Me.recCursor.TabIndex = 5
        Me.recCursor.Text = "Draw Cursor"
        Me.recCursor.UseVisualStyleBackColor = True
        '
        'btnRec
        '
        Me.btnRec.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnRec.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnRec.BackColor = System.Drawing.Color.Tomato
        Me.btnRec.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnRec.Location = New System.Drawing.Point(184, 4)
        Me.btnRec.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnRec.Name = "btnRec"
        Me.btnRec.Size = New System.Drawing.Size(60, 60)
        Me.btnRec.TabIndex = 2
        Me.btnRec.Text = "REC"
        Me.btnRec.UseVisualStyleBackColor = False
        '
        'btnShowArea
        '
        Me.btnShowArea.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnShowArea.Appearance = System.Windows.Forms.Appearance.Button
        Me.btnShowArea.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnShowArea.Location = New System.Drawing.Point(69, 4)
        Me.btnShowArea.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnShowArea.Name = "btnShowArea"
        Me.btnShowArea.Size = New System.Drawing.Size(60, 60)
        Me.btnShowArea.TabIndex = 3
        Me.btnShowArea.Text = "show rect"
        Me.btnShowArea.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnShowArea.UseVisualStyleBackColor = True
        '
        'btnSelectArea
        '
        Me.btnSelectArea.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnSelectArea.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnSelectArea.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnSelectArea.Location = New System.Drawing.Point(3, 4)
        Me.btnSelectArea.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnSelectArea.Name = "btnSelectArea"
        Me.btnSelectArea.Size = New System.Drawing.Size(60, 60)
        Me.btnSelectArea.TabIndex = 0
        Me.btnSelectArea.Text = "select rect"
        Me.btnSelectArea.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.AutoSize = True
        Me.TableLayoutPanel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel3.ColumnCount = 3
        Me.TableLayoutPanel1.SetColumnSpan(Me.TableLayoutPanel3, 2)
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.btnSelectArea, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.btnShowArea, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.btnRec, 2, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 4)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(247, 68)
        Me.TableLayoutPanel3.TabIndex = 6
        '
        'ScreenRecordToolbar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(868, 552)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Microsoft JhengHei UI", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.Name = "ScreenRecordToolbar"
        Me.Text = "Screen Record (beta)"
        Me.TopMost = True
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.recWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.recHeight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents recWidth As NumericUpDown
    Friend WithEvents Label7 As Label
    Friend WithEvents recHeight As NumericUpDown
    Friend WithEvents recPreset As ComboBox
    Friend WithEvents recFps As ComboBox
    Friend WithEvents recCursor As CheckBox
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
    Friend WithEvents btnSelectArea As Button
    Friend WithEvents btnShowArea As CheckBox
    Friend WithEvents btnRec As Button
End Class
