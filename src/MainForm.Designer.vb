<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.FileFolder = New pptToImage.TextBoxEx()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SaveFolder = New pptToImage.TextBoxEx()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.FileName = New pptToImage.TextBoxEx()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.BlankImage = New pptToImage.TextBoxEx()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.PiecingMaxWidth = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.PiecingMaxHeight = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.PiecingMaxCount = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.RowImageCount = New System.Windows.Forms.NumericUpDown()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.PiecingMargins = New System.Windows.Forms.NumericUpDown()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ImageFrameWidth = New System.Windows.Forms.NumericUpDown()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.ImageColumnSpacing = New System.Windows.Forms.NumericUpDown()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.ImageRowSpacing = New System.Windows.Forms.NumericUpDown()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.PiecingType = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.PiecingBackColor = New System.Windows.Forms.Button()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.ImageFrameColor = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.BlankColor = New System.Windows.Forms.Button()
        Me.RepairBlank = New System.Windows.Forms.CheckBox()
        Me.DisplayHide = New System.Windows.Forms.CheckBox()
        Me.previewButton = New System.Windows.Forms.Button()
        Me.createButton = New System.Windows.Forms.Button()
        CType(Me.PiecingMaxWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PiecingMaxHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PiecingMaxCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RowImageCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PiecingMargins, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageFrameWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageColumnSpacing, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageRowSpacing, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "PPT文件夹"
        '
        'FileFolder
        '
        Me.FileFolder.BlankWarning = "为空时为当前文件夹"
        Me.FileFolder.Location = New System.Drawing.Point(100, 12)
        Me.FileFolder.Name = "FileFolder"
        Me.FileFolder.Size = New System.Drawing.Size(360, 21)
        Me.FileFolder.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "保存文件夹"
        '
        'SaveFolder
        '
        Me.SaveFolder.BlankWarning = "为空时保存在每个PPT文件旁边"
        Me.SaveFolder.Location = New System.Drawing.Point(100, 39)
        Me.SaveFolder.Name = "SaveFolder"
        Me.SaveFolder.Size = New System.Drawing.Size(360, 21)
        Me.SaveFolder.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "文件名"
        '
        'FileName
        '
        Me.FileName.BlankWarning = "%名称%为PPT文件的名称"
        Me.FileName.Location = New System.Drawing.Point(100, 66)
        Me.FileName.Name = "FileName"
        Me.FileName.Size = New System.Drawing.Size(360, 21)
        Me.FileName.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 97)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "占位图片"
        '
        'BlankImage
        '
        Me.BlankImage.BlankWarning = "为空时用补全色"
        Me.BlankImage.Location = New System.Drawing.Point(100, 93)
        Me.BlankImage.Name = "BlankImage"
        Me.BlankImage.Size = New System.Drawing.Size(360, 21)
        Me.BlankImage.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 124)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "最大宽度"
        '
        'PiecingMaxWidth
        '
        Me.PiecingMaxWidth.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.PiecingMaxWidth.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.PiecingMaxWidth.Location = New System.Drawing.Point(100, 120)
        Me.PiecingMaxWidth.Name = "PiecingMaxWidth"
        Me.PiecingMaxWidth.Size = New System.Drawing.Size(80, 21)
        Me.PiecingMaxWidth.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(252, 124)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "最大高度"
        '
        'PiecingMaxHeight
        '
        Me.PiecingMaxHeight.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.PiecingMaxHeight.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.PiecingMaxHeight.Location = New System.Drawing.Point(340, 120)
        Me.PiecingMaxHeight.Name = "PiecingMaxHeight"
        Me.PiecingMaxHeight.Size = New System.Drawing.Size(80, 21)
        Me.PiecingMaxHeight.TabIndex = 5
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 151)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "拼图个数"
        '
        'PiecingMaxCount
        '
        Me.PiecingMaxCount.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.PiecingMaxCount.Location = New System.Drawing.Point(100, 147)
        Me.PiecingMaxCount.Name = "PiecingMaxCount"
        Me.PiecingMaxCount.Size = New System.Drawing.Size(80, 21)
        Me.PiecingMaxCount.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(252, 151)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "每行图片数"
        '
        'RowImageCount
        '
        Me.RowImageCount.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.RowImageCount.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.RowImageCount.Location = New System.Drawing.Point(340, 147)
        Me.RowImageCount.Name = "RowImageCount"
        Me.RowImageCount.Size = New System.Drawing.Size(80, 21)
        Me.RowImageCount.TabIndex = 7
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(12, 178)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "边距"
        '
        'PiecingMargins
        '
        Me.PiecingMargins.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.PiecingMargins.Location = New System.Drawing.Point(100, 174)
        Me.PiecingMargins.Name = "PiecingMargins"
        Me.PiecingMargins.Size = New System.Drawing.Size(80, 21)
        Me.PiecingMargins.TabIndex = 8
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(252, 178)
        Me.Label10.Name = "Label10"
        Me.Label10.Text = "边框宽度"
        '
        'ImageFrameWidth
        '
        Me.ImageFrameWidth.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.ImageFrameWidth.Location = New System.Drawing.Point(340, 174)
        Me.ImageFrameWidth.Name = "ImageFrameWidth"
        Me.ImageFrameWidth.Size = New System.Drawing.Size(80, 21)
        Me.ImageFrameWidth.TabIndex = 9
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(12, 205)
        Me.Label11.Name = "Label11"
        Me.Label11.Text = "左右间距"
        '
        'ImageColumnSpacing
        '
        Me.ImageColumnSpacing.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.ImageColumnSpacing.Location = New System.Drawing.Point(100, 201)
        Me.ImageColumnSpacing.Name = "ImageColumnSpacing"
        Me.ImageColumnSpacing.Size = New System.Drawing.Size(80, 21)
        Me.ImageColumnSpacing.TabIndex = 10
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(252, 205)
        Me.Label12.Name = "Label12"
        Me.Label12.Text = "上下间距"
        '
        'ImageRowSpacing
        '
        Me.ImageRowSpacing.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.ImageRowSpacing.Location = New System.Drawing.Point(340, 201)
        Me.ImageRowSpacing.Name = "ImageRowSpacing"
        Me.ImageRowSpacing.Size = New System.Drawing.Size(80, 21)
        Me.ImageRowSpacing.TabIndex = 11
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(12, 232)
        Me.Label13.Name = "Label13"
        Me.Label13.Text = "拼图类型"
        '
        'PiecingType
        '
        Me.PiecingType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PiecingType.Items.AddRange(New Object() {"交叉型", "第一页大图2x2", "第一页大图1x1"})
        Me.PiecingType.Location = New System.Drawing.Point(100, 228)
        Me.PiecingType.Name = "PiecingType"
        Me.PiecingType.Size = New System.Drawing.Size(150, 20)
        Me.PiecingType.TabIndex = 12
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(12, 259)
        Me.Label14.Name = "Label14"
        Me.Label14.Text = "背景色"
        '
        'PiecingBackColor
        '
        Me.PiecingBackColor.Location = New System.Drawing.Point(100, 255)
        Me.PiecingBackColor.Name = "PiecingBackColor"
        Me.PiecingBackColor.Size = New System.Drawing.Size(80, 23)
        Me.PiecingBackColor.TabIndex = 13
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(252, 259)
        Me.Label15.Name = "Label15"
        Me.Label15.Text = "边框色"
        '
        'ImageFrameColor
        '
        Me.ImageFrameColor.Location = New System.Drawing.Point(340, 255)
        Me.ImageFrameColor.Name = "ImageFrameColor"
        Me.ImageFrameColor.Size = New System.Drawing.Size(80, 23)
        Me.ImageFrameColor.TabIndex = 14
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(12, 286)
        Me.Label16.Name = "Label16"
        Me.Label16.Text = "补全色"
        '
        'BlankColor
        '
        Me.BlankColor.Location = New System.Drawing.Point(100, 282)
        Me.BlankColor.Name = "BlankColor"
        Me.BlankColor.Size = New System.Drawing.Size(80, 23)
        Me.BlankColor.TabIndex = 15
        '
        'RepairBlank
        '
        Me.RepairBlank.Text = "补全空位"
        Me.RepairBlank.Location = New System.Drawing.Point(252, 282)
        Me.RepairBlank.Name = "RepairBlank"
        Me.RepairBlank.Size = New System.Drawing.Size(160, 21)
        Me.RepairBlank.TabIndex = 16
        '
        'DisplayHide
        '
        Me.DisplayHide.Text = "显示隐藏的幻灯片"
        Me.DisplayHide.Location = New System.Drawing.Point(12, 309)
        Me.DisplayHide.Name = "DisplayHide"
        Me.DisplayHide.Size = New System.Drawing.Size(200, 21)
        Me.DisplayHide.TabIndex = 17
        '
        'previewButton
        '
        Me.previewButton.Text = "预览"
        Me.previewButton.UseVisualStyleBackColor = True
        Me.previewButton.Location = New System.Drawing.Point(304, 342)
        Me.previewButton.Name = "previewButton"
        Me.previewButton.Size = New System.Drawing.Size(75, 23)
        Me.previewButton.TabIndex = 18
        '
        'createButton
        '
        Me.createButton.Text = "生成"
        Me.createButton.UseVisualStyleBackColor = True
        Me.createButton.Location = New System.Drawing.Point(385, 342)
        Me.createButton.Name = "createButton"
        Me.createButton.Size = New System.Drawing.Size(75, 23)
        Me.createButton.TabIndex = 19
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(472, 377)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.FileFolder)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.SaveFolder)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.FileName)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.BlankImage)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.PiecingMaxWidth)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.PiecingMaxHeight)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.PiecingMaxCount)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.RowImageCount)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.PiecingMargins)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.ImageFrameWidth)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.ImageColumnSpacing)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.ImageRowSpacing)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.PiecingType)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.PiecingBackColor)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.ImageFrameColor)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.BlankColor)
        Me.Controls.Add(Me.RepairBlank)
        Me.Controls.Add(Me.DisplayHide)
        Me.Controls.Add(Me.previewButton)
        Me.Controls.Add(Me.createButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PPT拼图"
        CType(Me.PiecingMaxWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PiecingMaxHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PiecingMaxCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RowImageCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PiecingMargins, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageFrameWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageColumnSpacing, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageRowSpacing, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents FileFolder As pptToImage.TextBoxEx
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents SaveFolder As pptToImage.TextBoxEx
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents FileName As pptToImage.TextBoxEx
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents BlankImage As pptToImage.TextBoxEx
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents PiecingMaxWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents PiecingMaxHeight As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents PiecingMaxCount As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents RowImageCount As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents PiecingMargins As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ImageFrameWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ImageColumnSpacing As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ImageRowSpacing As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents PiecingType As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents PiecingBackColor As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents ImageFrameColor As System.Windows.Forms.Button
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents BlankColor As System.Windows.Forms.Button
    Friend WithEvents RepairBlank As System.Windows.Forms.CheckBox
    Friend WithEvents DisplayHide As System.Windows.Forms.CheckBox
    Friend WithEvents previewButton As System.Windows.Forms.Button
    Friend WithEvents createButton As System.Windows.Forms.Button
End Class
