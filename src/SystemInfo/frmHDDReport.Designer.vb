Namespace SystemInfo
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHDDReport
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
        Me.cmbDrive = New System.Windows.Forms.ComboBox()
        Me.pbHelp = New System.Windows.Forms.PictureBox()
        Me.lblPowerOnCount = New System.Windows.Forms.Label()
        Me.lblPowerOnHours = New System.Windows.Forms.Label()
        Me.lblTemperature = New System.Windows.Forms.Label()
        Me.btnXClose = New DevComponents.DotNetBar.ButtonX()
        Me.btnXRefresh = New DevComponents.DotNetBar.ButtonX()
        Me.BalloonTip1 = New DevComponents.DotNetBar.BalloonTip()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.atDriveSmartInfo = New DevComponents.AdvTree.AdvTree()
        Me.chID = New DevComponents.AdvTree.ColumnHeader()
        Me.chName = New DevComponents.AdvTree.ColumnHeader()
        Me.chCurrentValue = New DevComponents.AdvTree.ColumnHeader()
        Me.chWorst = New DevComponents.AdvTree.ColumnHeader()
        Me.chThreshold = New DevComponents.AdvTree.ColumnHeader()
        Me.chRAWValue = New DevComponents.AdvTree.ColumnHeader()
        Me.chIdeal = New DevComponents.AdvTree.ColumnHeader()
        Me.chStatus = New DevComponents.AdvTree.ColumnHeader()
        Me.NodeConnector2 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle2 = New DevComponents.DotNetBar.ElementStyle()
        Me.ElementStyle3 = New DevComponents.DotNetBar.ElementStyle()
        CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.atDriveSmartInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmbDrive
        '
        Me.cmbDrive.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDrive.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.cmbDrive.FormattingEnabled = True
        Me.cmbDrive.Location = New System.Drawing.Point(130, 18)
        Me.cmbDrive.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbDrive.Name = "cmbDrive"
        Me.cmbDrive.Size = New System.Drawing.Size(497, 28)
        Me.cmbDrive.TabIndex = 3
        '
        'pbHelp
        '
        Me.pbHelp.BackColor = System.Drawing.Color.Transparent
        Me.pbHelp.Location = New System.Drawing.Point(751, 19)
        Me.pbHelp.Name = "pbHelp"
        Me.pbHelp.Size = New System.Drawing.Size(24, 24)
        Me.pbHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbHelp.TabIndex = 232
        Me.pbHelp.TabStop = False
        '
        'lblPowerOnCount
        '
        Me.lblPowerOnCount.AutoSize = True
        Me.lblPowerOnCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblPowerOnCount.ForeColor = System.Drawing.Color.DarkRed
        Me.lblPowerOnCount.Location = New System.Drawing.Point(267, 56)
        Me.lblPowerOnCount.Name = "lblPowerOnCount"
        Me.lblPowerOnCount.Size = New System.Drawing.Size(115, 19)
        Me.lblPowerOnCount.TabIndex = 231
        Me.lblPowerOnCount.Text = "Power On Count"
        '
        'lblPowerOnHours
        '
        Me.lblPowerOnHours.AutoSize = True
        Me.lblPowerOnHours.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblPowerOnHours.ForeColor = System.Drawing.Color.DarkRed
        Me.lblPowerOnHours.Location = New System.Drawing.Point(517, 56)
        Me.lblPowerOnHours.Name = "lblPowerOnHours"
        Me.lblPowerOnHours.Size = New System.Drawing.Size(150, 19)
        Me.lblPowerOnHours.TabIndex = 230
        Me.lblPowerOnHours.Text = "Power On Hours"
        '
        'lblTemperature
        '
        Me.lblTemperature.AutoSize = True
        Me.lblTemperature.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblTemperature.ForeColor = System.Drawing.Color.DarkRed
        Me.lblTemperature.Location = New System.Drawing.Point(24, 56)
        Me.lblTemperature.Name = "lblTemperature"
        Me.lblTemperature.Size = New System.Drawing.Size(95, 19)
        Me.lblTemperature.TabIndex = 229
        Me.lblTemperature.Text = "Temperature"
        '
        'btnXClose
        '
        Me.btnXClose.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXClose.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btnXClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnXClose.Location = New System.Drawing.Point(700, 7)
        Me.btnXClose.Name = "btnXClose"
        Me.btnXClose.Size = New System.Drawing.Size(86, 30)
        Me.btnXClose.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnXClose.TabIndex = 230
        Me.btnXClose.Text = "Close"
        '
        'btnXRefresh
        '
        Me.btnXRefresh.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXRefresh.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btnXRefresh.Location = New System.Drawing.Point(608, 7)
        Me.btnXRefresh.Name = "btnXRefresh"
        Me.btnXRefresh.Size = New System.Drawing.Size(86, 30)
        Me.btnXRefresh.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnXRefresh.TabIndex = 231
        Me.btnXRefresh.Text = "Refresh"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.cmbDrive)
        Me.Panel2.Controls.Add(Me.pbHelp)
        Me.Panel2.Controls.Add(Me.lblTemperature)
        Me.Panel2.Controls.Add(Me.lblPowerOnCount)
        Me.Panel2.Controls.Add(Me.lblPowerOnHours)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(795, 96)
        Me.Panel2.TabIndex = 233
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.Control
        Me.Panel3.Controls.Add(Me.btnXRefresh)
        Me.Panel3.Controls.Add(Me.btnXClose)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 520)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(795, 44)
        Me.Panel3.TabIndex = 234
        '
        'atDriveSmartInfo
        '
        Me.atDriveSmartInfo.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.atDriveSmartInfo.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.atDriveSmartInfo.BackgroundStyle.Class = "TreeBorderKey1"
        Me.atDriveSmartInfo.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.atDriveSmartInfo.Columns.Add(Me.chID)
        Me.atDriveSmartInfo.Columns.Add(Me.chName)
        Me.atDriveSmartInfo.Columns.Add(Me.chCurrentValue)
        Me.atDriveSmartInfo.Columns.Add(Me.chWorst)
        Me.atDriveSmartInfo.Columns.Add(Me.chThreshold)
        Me.atDriveSmartInfo.Columns.Add(Me.chRAWValue)
        Me.atDriveSmartInfo.Columns.Add(Me.chIdeal)
        Me.atDriveSmartInfo.Columns.Add(Me.chStatus)
        Me.atDriveSmartInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.atDriveSmartInfo.DoubleClickTogglesNode = False
        Me.atDriveSmartInfo.DragDropEnabled = False
        Me.atDriveSmartInfo.DragDropNodeCopyEnabled = False
        Me.atDriveSmartInfo.ExpandWidth = 0
        Me.atDriveSmartInfo.GridColumnLines = False
        Me.atDriveSmartInfo.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.atDriveSmartInfo.Location = New System.Drawing.Point(0, 96)
        Me.atDriveSmartInfo.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.atDriveSmartInfo.Name = "atDriveSmartInfo"
        Me.atDriveSmartInfo.NodesConnector = Me.NodeConnector2
        Me.atDriveSmartInfo.NodeStyle = Me.ElementStyle2
        Me.atDriveSmartInfo.PathSeparator = ";"
        Me.atDriveSmartInfo.Size = New System.Drawing.Size(795, 424)
        Me.atDriveSmartInfo.Styles.Add(Me.ElementStyle2)
        Me.atDriveSmartInfo.Styles.Add(Me.ElementStyle3)
        Me.atDriveSmartInfo.TabIndex = 235
        '
        'chID
        '
        Me.chID.Name = "chID"
        Me.chID.Text = "ID"
        Me.chID.Width.Absolute = 35
        '
        'chName
        '
        Me.chName.Name = "chName"
        Me.chName.Text = "Name"
        Me.chName.Width.Absolute = 210
        '
        'chCurrentValue
        '
        Me.chCurrentValue.Name = "chCurrentValue"
        Me.chCurrentValue.Text = "Current Value"
        Me.chCurrentValue.Width.Absolute = 85
        '
        'chWorst
        '
        Me.chWorst.Name = "chWorst"
        Me.chWorst.Text = "Worst"
        Me.chWorst.Width.Absolute = 85
        '
        'chThreshold
        '
        Me.chThreshold.Name = "chThreshold"
        Me.chThreshold.Text = "Threshold"
        Me.chThreshold.Width.Absolute = 85
        '
        'chRAWValue
        '
        Me.chRAWValue.Name = "chRAWValue"
        Me.chRAWValue.Text = "RAW Value"
        Me.chRAWValue.Width.Absolute = 85
        '
        'chIdeal
        '
        Me.chIdeal.Name = "chIdeal"
        Me.chIdeal.Text = "Ideal"
        Me.chIdeal.Width.Absolute = 80
        '
        'chStatus
        '
        Me.chStatus.Name = "chStatus"
        Me.chStatus.Text = "Status"
        Me.chStatus.Width.Absolute = 65
        '
        'NodeConnector2
        '
        Me.NodeConnector2.LineColor = System.Drawing.SystemColors.WindowText
        '
        'ElementStyle2
        '
        Me.ElementStyle2.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle2.Name = "ElementStyle2"
        Me.ElementStyle2.TextColor = System.Drawing.SystemColors.WindowText
        '
        'ElementStyle3
        '
        Me.ElementStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.ElementStyle3.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(138, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.ElementStyle3.BackColorGradientAngle = 90
        Me.ElementStyle3.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ElementStyle3.BorderBottomWidth = 1
        Me.ElementStyle3.BorderColor = System.Drawing.Color.DarkGray
        Me.ElementStyle3.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ElementStyle3.BorderLeftWidth = 1
        Me.ElementStyle3.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ElementStyle3.BorderRightWidth = 1
        Me.ElementStyle3.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ElementStyle3.BorderTopWidth = 1
        Me.ElementStyle3.CornerDiameter = 4
        Me.ElementStyle3.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle3.Description = "BlueWithBackground"
        Me.ElementStyle3.Name = "ElementStyle3"
        Me.ElementStyle3.PaddingBottom = 1
        Me.ElementStyle3.PaddingLeft = 1
        Me.ElementStyle3.PaddingRight = 1
        Me.ElementStyle3.PaddingTop = 1
        Me.ElementStyle3.TextColor = System.Drawing.Color.Black
        '
        'frmHDDReport
        '
        Me.AcceptButton = Me.btnXRefresh
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.CancelButton = Me.btnXClose
        Me.ClientSize = New System.Drawing.Size(795, 564)
        Me.Controls.Add(Me.atDriveSmartInfo)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel3)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmHDDReport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "HDD SMART Report"
        CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        CType(Me.atDriveSmartInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmbDrive As ComboBox
    Friend WithEvents btnXClose As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lblPowerOnCount As Label
    Friend WithEvents lblPowerOnHours As Label
    Friend WithEvents lblTemperature As Label
    Friend WithEvents btnXRefresh As DevComponents.DotNetBar.ButtonX
    Friend WithEvents pbHelp As PictureBox
    Friend WithEvents BalloonTip1 As DevComponents.DotNetBar.BalloonTip
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Panel3 As Panel
    Friend WithEvents atDriveSmartInfo As DevComponents.AdvTree.AdvTree
    Friend WithEvents chID As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents chName As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents chCurrentValue As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents chWorst As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents chThreshold As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents chRAWValue As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents chIdeal As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents chStatus As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents NodeConnector2 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle2 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents ElementStyle3 As DevComponents.DotNetBar.ElementStyle
End Class
End Namespace
