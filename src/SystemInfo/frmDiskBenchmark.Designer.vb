Namespace SystemInfo
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDiskBenchmark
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDiskBenchmark))
        Me.cmbDriveLetters = New System.Windows.Forms.ComboBox()
        Me.cmbFileSize = New System.Windows.Forms.ComboBox()
        Me.cmbRepeat = New System.Windows.Forms.ComboBox()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.btnXAll = New DevComponents.DotNetBar.ButtonX()
        Me.lblRead = New System.Windows.Forms.Label()
        Me.lblWrite = New System.Windows.Forms.Label()
        Me.lblSeqRead = New System.Windows.Forms.Label()
        Me.lblSeqWrite = New System.Windows.Forms.Label()
        Me.btnXSeq = New DevComponents.DotNetBar.ButtonX()
        Me.btnx512K = New DevComponents.DotNetBar.ButtonX()
        Me.lbl512KWrite = New System.Windows.Forms.Label()
        Me.lbl512KRead = New System.Windows.Forms.Label()
        Me.btnx4K = New DevComponents.DotNetBar.ButtonX()
        Me.lbl4KWrite = New System.Windows.Forms.Label()
        Me.lbl4KRead = New System.Windows.Forms.Label()
        Me.gpOptions = New System.Windows.Forms.GroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.gpOptions.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmbDriveLetters
        '
        Me.cmbDriveLetters.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDriveLetters.FormattingEnabled = True
        Me.cmbDriveLetters.Location = New System.Drawing.Point(10, 18)
        Me.cmbDriveLetters.Name = "cmbDriveLetters"
        Me.cmbDriveLetters.Size = New System.Drawing.Size(254, 23)
        Me.cmbDriveLetters.TabIndex = 7
        '
        'cmbFileSize
        '
        Me.cmbFileSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFileSize.FormattingEnabled = True
        Me.cmbFileSize.Location = New System.Drawing.Point(277, 18)
        Me.cmbFileSize.Name = "cmbFileSize"
        Me.cmbFileSize.Size = New System.Drawing.Size(65, 23)
        Me.cmbFileSize.TabIndex = 8
        '
        'cmbRepeat
        '
        Me.cmbRepeat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRepeat.FormattingEnabled = True
        Me.cmbRepeat.Location = New System.Drawing.Point(355, 18)
        Me.cmbRepeat.Name = "cmbRepeat"
        Me.cmbRepeat.Size = New System.Drawing.Size(65, 23)
        Me.cmbRepeat.TabIndex = 9
        '
        'BackgroundWorker1
        '
        '
        'btnXAll
        '
        Me.btnXAll.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXAll.Font = New System.Drawing.Font("微软雅黑", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnXAll.Location = New System.Drawing.Point(12, 17)
        Me.btnXAll.Name = "btnXAll"
        Me.btnXAll.Size = New System.Drawing.Size(94, 48)
        Me.btnXAll.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.btnXAll.TabIndex = 13
        Me.btnXAll.Tag = "btnxAll"
        Me.btnXAll.Text = "All"
        '
        'lblRead
        '
        Me.lblRead.AutoSize = True
        Me.lblRead.Font = New System.Drawing.Font("微软雅黑", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblRead.Location = New System.Drawing.Point(48, 6)
        Me.lblRead.Name = "lblRead"
        Me.lblRead.Size = New System.Drawing.Size(103, 21)
        Me.lblRead.TabIndex = 14
        Me.lblRead.Text = "Reading"
        '
        'lblWrite
        '
        Me.lblWrite.AutoSize = True
        Me.lblWrite.Font = New System.Drawing.Font("微软雅黑", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblWrite.Location = New System.Drawing.Point(46, 6)
        Me.lblWrite.Name = "lblWrite"
        Me.lblWrite.Size = New System.Drawing.Size(107, 21)
        Me.lblWrite.TabIndex = 15
        Me.lblWrite.Text = "Writing"
        '
        'lblSeqRead
        '
        Me.lblSeqRead.BackColor = System.Drawing.Color.MediumAquamarine
        Me.lblSeqRead.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblSeqRead.Location = New System.Drawing.Point(122, 107)
        Me.lblSeqRead.Name = "lblSeqRead"
        Me.lblSeqRead.Size = New System.Drawing.Size(198, 48)
        Me.lblSeqRead.TabIndex = 16
        Me.lblSeqRead.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSeqWrite
        '
        Me.lblSeqWrite.BackColor = System.Drawing.Color.MediumAquamarine
        Me.lblSeqWrite.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblSeqWrite.Location = New System.Drawing.Point(348, 107)
        Me.lblSeqWrite.Name = "lblSeqWrite"
        Me.lblSeqWrite.Size = New System.Drawing.Size(198, 48)
        Me.lblSeqWrite.TabIndex = 17
        Me.lblSeqWrite.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnXSeq
        '
        Me.btnXSeq.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXSeq.Font = New System.Drawing.Font("微软雅黑", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnXSeq.Location = New System.Drawing.Point(12, 107)
        Me.btnXSeq.Name = "btnXSeq"
        Me.btnXSeq.Size = New System.Drawing.Size(94, 48)
        Me.btnXSeq.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.btnXSeq.TabIndex = 18
        Me.btnXSeq.Text = "Seq"
        '
        'btnx512K
        '
        Me.btnx512K.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnx512K.Font = New System.Drawing.Font("微软雅黑", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnx512K.Location = New System.Drawing.Point(12, 197)
        Me.btnx512K.Name = "btnx512K"
        Me.btnx512K.Size = New System.Drawing.Size(94, 48)
        Me.btnx512K.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.btnx512K.TabIndex = 21
        Me.btnx512K.Text = "512K"
        '
        'lbl512KWrite
        '
        Me.lbl512KWrite.BackColor = System.Drawing.Color.MediumAquamarine
        Me.lbl512KWrite.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbl512KWrite.Location = New System.Drawing.Point(348, 197)
        Me.lbl512KWrite.Name = "lbl512KWrite"
        Me.lbl512KWrite.Size = New System.Drawing.Size(198, 48)
        Me.lbl512KWrite.TabIndex = 20
        Me.lbl512KWrite.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl512KRead
        '
        Me.lbl512KRead.BackColor = System.Drawing.Color.MediumAquamarine
        Me.lbl512KRead.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbl512KRead.Location = New System.Drawing.Point(122, 197)
        Me.lbl512KRead.Name = "lbl512KRead"
        Me.lbl512KRead.Size = New System.Drawing.Size(198, 48)
        Me.lbl512KRead.TabIndex = 19
        Me.lbl512KRead.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnx4K
        '
        Me.btnx4K.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnx4K.Font = New System.Drawing.Font("微软雅黑", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnx4K.Location = New System.Drawing.Point(12, 287)
        Me.btnx4K.Name = "btnx4K"
        Me.btnx4K.Size = New System.Drawing.Size(94, 48)
        Me.btnx4K.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.btnx4K.TabIndex = 24
        Me.btnx4K.Text = "4K"
        '
        'lbl4KWrite
        '
        Me.lbl4KWrite.BackColor = System.Drawing.Color.MediumAquamarine
        Me.lbl4KWrite.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbl4KWrite.Location = New System.Drawing.Point(348, 287)
        Me.lbl4KWrite.Name = "lbl4KWrite"
        Me.lbl4KWrite.Size = New System.Drawing.Size(198, 48)
        Me.lbl4KWrite.TabIndex = 23
        Me.lbl4KWrite.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl4KRead
        '
        Me.lbl4KRead.BackColor = System.Drawing.Color.MediumAquamarine
        Me.lbl4KRead.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbl4KRead.Location = New System.Drawing.Point(122, 287)
        Me.lbl4KRead.Name = "lbl4KRead"
        Me.lbl4KRead.Size = New System.Drawing.Size(198, 48)
        Me.lbl4KRead.TabIndex = 22
        Me.lbl4KRead.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gpOptions
        '
        Me.gpOptions.Controls.Add(Me.cmbDriveLetters)
        Me.gpOptions.Controls.Add(Me.cmbFileSize)
        Me.gpOptions.Controls.Add(Me.cmbRepeat)
        Me.gpOptions.Location = New System.Drawing.Point(117, 10)
        Me.gpOptions.Name = "gpOptions"
        Me.gpOptions.Size = New System.Drawing.Size(430, 53)
        Me.gpOptions.TabIndex = 25
        Me.gpOptions.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblRead)
        Me.Panel1.Location = New System.Drawing.Point(122, 68)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(198, 33)
        Me.Panel1.TabIndex = 26
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lblWrite)
        Me.Panel2.Location = New System.Drawing.Point(348, 68)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(198, 33)
        Me.Panel2.TabIndex = 27
        '
        'frmDiskBenchmark
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(561, 359)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.gpOptions)
        Me.Controls.Add(Me.btnx4K)
        Me.Controls.Add(Me.lbl4KWrite)
        Me.Controls.Add(Me.lbl4KRead)
        Me.Controls.Add(Me.btnx512K)
        Me.Controls.Add(Me.lbl512KWrite)
        Me.Controls.Add(Me.lbl512KRead)
        Me.Controls.Add(Me.btnXSeq)
        Me.Controls.Add(Me.lblSeqWrite)
        Me.Controls.Add(Me.lblSeqRead)
        Me.Controls.Add(Me.btnXAll)
        Me.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDiskBenchmark"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Disk Benchmark"
        Me.gpOptions.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents cmbDriveLetters As System.Windows.Forms.ComboBox
    Friend WithEvents cmbFileSize As System.Windows.Forms.ComboBox
    Friend WithEvents cmbRepeat As System.Windows.Forms.ComboBox
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnXAll As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lblRead As Label
    Friend WithEvents lblWrite As Label
    Friend WithEvents lblSeqRead As Label
    Friend WithEvents lblSeqWrite As Label
    Friend WithEvents btnXSeq As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnx512K As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbl512KWrite As Label
    Friend WithEvents lbl512KRead As Label
    Friend WithEvents btnx4K As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbl4KWrite As Label
    Friend WithEvents lbl4KRead As Label
    Friend WithEvents gpOptions As GroupBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
End Class
End Namespace
