<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProgressForm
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
        Me.pb = New System.Windows.Forms.ProgressBar()
        Me.exitRun = New System.Windows.Forms.Button()
        Me.sum_pb = New System.Windows.Forms.ProgressBar()
        Me.SuspendLayout()
        '
        'pb
        '
        Me.pb.Location = New System.Drawing.Point(23, 12)
        Me.pb.Name = "pb"
        Me.pb.Size = New System.Drawing.Size(321, 20)
        Me.pb.TabIndex = 0
        '
        'exitRun
        '
        Me.exitRun.Location = New System.Drawing.Point(269, 76)
        Me.exitRun.Name = "exitRun"
        Me.exitRun.Size = New System.Drawing.Size(75, 23)
        Me.exitRun.TabIndex = 1
        Me.exitRun.Text = "取消"
        Me.exitRun.UseVisualStyleBackColor = True
        '
        'sum_pb
        '
        Me.sum_pb.Location = New System.Drawing.Point(23, 38)
        Me.sum_pb.Name = "sum_pb"
        Me.sum_pb.Size = New System.Drawing.Size(321, 20)
        Me.sum_pb.TabIndex = 0
        '
        'ProgressForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(366, 114)
        Me.ControlBox = False
        Me.Controls.Add(Me.exitRun)
        Me.Controls.Add(Me.sum_pb)
        Me.Controls.Add(Me.pb)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ProgressForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "创建拼图中..."
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pb As System.Windows.Forms.ProgressBar
    Friend WithEvents exitRun As System.Windows.Forms.Button
    Friend WithEvents sum_pb As System.Windows.Forms.ProgressBar
End Class
