Namespace SystemInfo
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReport))
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnXCancel = New DevComponents.DotNetBar.ButtonX
        Me.btnXBUR = New DevComponents.DotNetBar.ButtonX
        Me.btnXPE = New DevComponents.DotNetBar.ButtonX
        Me.btnXSDR = New DevComponents.DotNetBar.ButtonX
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelEx1.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.PanelEx1.Location = New System.Drawing.Point(0, 0)
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Size = New System.Drawing.Size(533, 47)
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.Bottom
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.PanelEx1.TabIndex = 5
        Me.PanelEx1.Text = "Generates the various system reports"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.btnXCancel)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 319)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(533, 41)
        Me.Panel1.TabIndex = 9
        '
        'btnXCancel
        '
        Me.btnXCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXCancel.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnXCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnXCancel.Location = New System.Drawing.Point(438, 6)
        Me.btnXCancel.Name = "btnXCancel"
        Me.btnXCancel.Size = New System.Drawing.Size(86, 29)
        Me.btnXCancel.TabIndex = 0
        Me.btnXCancel.Text = "Cancel"
        '
        'btnXBUR
        '
        Me.btnXBUR.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXBUR.BackColor = System.Drawing.Color.Transparent
        Me.btnXBUR.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.btnXBUR.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnXBUR.Image = CType(resources.GetObject("btnXBUR.Image"), System.Drawing.Image)
        Me.btnXBUR.ImageTextSpacing = 6
        Me.btnXBUR.Location = New System.Drawing.Point(44, 218)
        Me.btnXBUR.Name = "btnXBUR"
        Me.btnXBUR.Size = New System.Drawing.Size(445, 63)
        Me.btnXBUR.TabIndex = 8
        Me.btnXBUR.Text = "<b>Отчет использования батареи</b>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "<br><f" & _
            "ont size=""-3""><font color=""#A0A0A0"">Генерирует отчет использования батареи дл" & _
            "я продолжительности 14 дней</font></font></br>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & ""
        Me.btnXBUR.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'btnXPE
        '
        Me.btnXPE.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXPE.BackColor = System.Drawing.Color.Transparent
        Me.btnXPE.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.btnXPE.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnXPE.Image = CType(resources.GetObject("btnXPE.Image"), System.Drawing.Image)
        Me.btnXPE.ImageTextSpacing = 6
        Me.btnXPE.Location = New System.Drawing.Point(44, 138)
        Me.btnXPE.Name = "btnXPE"
        Me.btnXPE.Size = New System.Drawing.Size(445, 63)
        Me.btnXPE.TabIndex = 7
        Me.btnXPE.Text = "<b>Отчет диагностики эффективности питания</b>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "<br><font" & _
            " size=""-3""><font color=""#A0A0A0"">Генерирует отчет диагностики эффективности питани" & _
            "я</font></font></br>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & ""
        Me.btnXPE.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'btnXSDR
        '
        Me.btnXSDR.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXSDR.BackColor = System.Drawing.Color.Transparent
        Me.btnXSDR.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.btnXSDR.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnXSDR.Image = CType(resources.GetObject("btnXSDR.Image"), System.Drawing.Image)
        Me.btnXSDR.ImageTextSpacing = 6
        Me.btnXSDR.Location = New System.Drawing.Point(44, 58)
        Me.btnXSDR.Name = "btnXSDR"
        Me.btnXSDR.Size = New System.Drawing.Size(445, 63)
        Me.btnXSDR.TabIndex = 6
        Me.btnXSDR.Text = "<b>System Diagnostic Report</b>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "<br><font size=""-3""><fon" & _
            "t color=""#A0A0A0"">Generates the system diagnostic report</font></font></br>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & ""
        Me.btnXSDR.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'frmReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.CancelButton = Me.btnXCancel
        Me.ClientSize = New System.Drawing.Size(533, 360)
        Me.Controls.Add(Me.PanelEx1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnXBUR)
        Me.Controls.Add(Me.btnXPE)
        Me.Controls.Add(Me.btnXSDR)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReport"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Report"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        ResourceLoader.load_resources(Me)

    End Sub
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnXCancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnXBUR As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnXPE As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnXSDR As DevComponents.DotNetBar.ButtonX
End Class
End Namespace
