Namespace SystemInfo
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmViewLicense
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmViewLicense))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnXCancel = New DevComponents.DotNetBar.ButtonX
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx
        Me.btnXLED = New DevComponents.DotNetBar.ButtonX
        Me.btnXDLV = New DevComponents.DotNetBar.ButtonX
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.btnXCancel)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 294)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(501, 41)
        Me.Panel1.TabIndex = 4
        '
        'btnXCancel
        '
        Me.btnXCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXCancel.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnXCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnXCancel.Location = New System.Drawing.Point(406, 6)
        Me.btnXCancel.Name = "btnXCancel"
        Me.btnXCancel.Size = New System.Drawing.Size(86, 29)
        Me.btnXCancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnXCancel.TabIndex = 1
        Me.btnXCancel.Text = "Cancel"
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelEx1.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.PanelEx1.Location = New System.Drawing.Point(0, 0)
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Size = New System.Drawing.Size(501, 47)
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.Bottom
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.PanelEx1.TabIndex = 5
        Me.PanelEx1.Text = "Gets the system license information"
        '
        'btnXLED
        '
        Me.btnXLED.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXLED.BackColor = System.Drawing.Color.Transparent
        Me.btnXLED.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.btnXLED.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnXLED.Image = CType(resources.GetObject("btnXLED.Image"), System.Drawing.Image)
        Me.btnXLED.ImageTextSpacing = 6
        Me.btnXLED.Location = New System.Drawing.Point(62, 146)
        Me.btnXLED.Name = "btnXLED"
        Me.btnXLED.Size = New System.Drawing.Size(376, 63)
        Me.btnXLED.TabIndex = 7
        Me.btnXLED.Text = "<b>License Expiration Date</b>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "<br><font si" & _
            "ze=""-3""><font color=""#A0A0A0"">Checks if Windows is activated permanently</font></" & _
            "font></br>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & ""
        Me.btnXLED.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'btnXDLV
        '
        Me.btnXDLV.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXDLV.BackColor = System.Drawing.Color.Transparent
        Me.btnXDLV.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.btnXDLV.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnXDLV.Image = CType(resources.GetObject("btnXDLV.Image"), System.Drawing.Image)
        Me.btnXDLV.ImageTextSpacing = 6
        Me.btnXDLV.Location = New System.Drawing.Point(62, 65)
        Me.btnXDLV.Name = "btnXDLV"
        Me.btnXDLV.Size = New System.Drawing.Size(376, 63)
        Me.btnXDLV.TabIndex = 6
        Me.btnXDLV.Text = "<b>License Details</b>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "<br><font size=""-3"">" & _
            "<font color=""#A0A0A0"">Views the licensing status and activation ID</font></font><" & _
            "/br>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & ""
        Me.btnXDLV.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'frmViewLicense
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.CancelButton = Me.btnXCancel
        Me.ClientSize = New System.Drawing.Size(501, 335)
        Me.Controls.Add(Me.PanelEx1)
        Me.Controls.Add(Me.btnXLED)
        Me.Controls.Add(Me.btnXDLV)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmViewLicense"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Информация о лицензии"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        ResourceLoader.load_resources(Me)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnXCancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents btnXLED As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnXDLV As DevComponents.DotNetBar.ButtonX
End Class
End Namespace
