<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PreviewForm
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.loading = New System.Windows.Forms.PictureBox()
        Me.imgBox = New System.Windows.Forms.PictureBox()
        Me.Panel1.SuspendLayout()
        CType(Me.loading, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.loading)
        Me.Panel1.Controls.Add(Me.imgBox)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(616, 529)
        Me.Panel1.TabIndex = 3
        '
        'loading
        '
        Me.loading.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.loading.Image = My.Resources.Resources.loading
        Me.loading.Location = New System.Drawing.Point(292, 244)
        Me.loading.Name = "loading"
        Me.loading.Size = New System.Drawing.Size(32, 32)
        Me.loading.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.loading.TabIndex = 2
        Me.loading.TabStop = False
        '
        'imgBox
        '
        Me.imgBox.BackColor = System.Drawing.SystemColors.Control
        Me.imgBox.Location = New System.Drawing.Point(3, 3)
        Me.imgBox.Name = "imgBox"
        Me.imgBox.Size = New System.Drawing.Size(67, 40)
        Me.imgBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgBox.TabIndex = 1
        Me.imgBox.TabStop = False
        Me.imgBox.Visible = False
        '
        'PreviewForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(616, 529)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "PreviewForm"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "预览"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.loading, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents imgBox As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents loading As System.Windows.Forms.PictureBox
End Class
