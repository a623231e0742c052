Namespace SystemInfo
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Me.components = New System.ComponentModel.Container()
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Системная плата", 1, 1)
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("BIOS", 2, 2)
        Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Центральный процессор", 3, 3)
        Dim TreeNode4 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Память", 4, 4)
        Dim TreeNode5 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Диск", 5, 5)
        Dim TreeNode6 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Логический диск", 6, 6)
        Dim TreeNode7 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Видео", 7, 7)
        Dim TreeNode8 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Аудио", 8, 8)
        Dim TreeNode9 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Сеть", 9, 9)
        Dim TreeNode10 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Внешнее устройство", 10, 10)
        Dim TreeNode11 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Аппаратные средства", New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode2, TreeNode3, TreeNode4, TreeNode5, TreeNode6, TreeNode7, TreeNode8, TreeNode9, TreeNode10})
        Dim TreeNode12 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Компьютерная система", 12, 12)
        Dim TreeNode13 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Операционная система", 13, 13)
        Dim TreeNode14 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Ключ продукта Microsoft", 14, 14)
        Dim TreeNode15 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Учетная запись пользователя", 15, 15)
        Dim TreeNode16 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Системная папка", 16, 16)
        Dim TreeNode17 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Среда", 17, 17)
        Dim TreeNode18 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Рабочий стол", 18, 18)
        Dim TreeNode19 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Установленные кодеки", 19, 19)
        Dim TreeNode20 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Журнал событий", 20, 20)
        Dim TreeNode21 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Текущие исправления", 21, 21)
        Dim TreeNode22 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Программное обеспечение", 11, 11, New System.Windows.Forms.TreeNode() {TreeNode12, TreeNode13, TreeNode14, TreeNode15, TreeNode16, TreeNode17, TreeNode18, TreeNode19, TreeNode20, TreeNode21})
        Dim TreeNode23 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Информация о лицензии", 23, 23)
        Dim TreeNode24 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Системный отчет", 24, 24)
        Dim TreeNode25 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Внешний IP адрес", 25, 25)
        Dim TreeNode26 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Другое", 22, 22, New System.Windows.Forms.TreeNode() {TreeNode23, TreeNode24, TreeNode25})
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me.components)
        Me.HotFixIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.DesktopIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.SystemFolderIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.UserAccountIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.CodecIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.EventLogIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.ProductKeyIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.ExpandableSplitter1 = New DevComponents.DotNetBar.ExpandableSplitter
        Me.MainToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.EnvironmentIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.OsIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.tvKind = New System.Windows.Forms.TreeView
        Me.LeftPanelIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.ComputerSystemIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.CpuIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.BiosIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.MainboardIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.HardwareInfoIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.MemoryIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.DriveIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.VideoIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.SoftwareIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.ExternalIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.NetworkIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.AudioIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.LogicalDiskIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.Bar1 = New DevComponents.DotNetBar.Bar
        Me.liCurrentTime = New DevComponents.DotNetBar.LabelItem
        Me.liUpTime = New DevComponents.DotNetBar.LabelItem
        Me.BICWPK = New DevComponents.DotNetBar.ButtonItem
        Me.Bar2 = New DevComponents.DotNetBar.Bar
        Me.btiCollapse = New DevComponents.DotNetBar.ButtonItem
        Me.BIExportToHtml = New DevComponents.DotNetBar.ButtonItem
        Me.tvDetails = New System.Windows.Forms.TreeView
        Me.StyleManagerControl = New DevComponents.DotNetBar.StyleManager(Me.components)
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Bar2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RefreshTimer
        '
        '
        'HotFixIcons
        '
        Me.HotFixIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.HotFixIcons.ImageSize = New System.Drawing.Size(16, 16)
        Me.HotFixIcons.TransparentColor = System.Drawing.Color.Transparent
        '
        'DesktopIcons
        '
        Me.DesktopIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.DesktopIcons.ImageSize = New System.Drawing.Size(16, 16)
        Me.DesktopIcons.TransparentColor = System.Drawing.Color.Transparent
        '
        'SystemFolderIcons
        '
        Me.SystemFolderIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.SystemFolderIcons.ImageSize = New System.Drawing.Size(16, 16)
        Me.SystemFolderIcons.TransparentColor = System.Drawing.Color.Transparent
        '
        'UserAccountIcons
        '
        Me.UserAccountIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.UserAccountIcons.ImageSize = New System.Drawing.Size(16, 16)
        Me.UserAccountIcons.TransparentColor = System.Drawing.Color.Transparent
        '
        'CodecIcons
        '
        Me.CodecIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.CodecIcons.ImageSize = New System.Drawing.Size(16, 16)
        Me.CodecIcons.TransparentColor = System.Drawing.Color.Transparent
        '
        'EventLogIcons
        '
        Me.EventLogIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.EventLogIcons.ImageSize = New System.Drawing.Size(16, 16)
        Me.EventLogIcons.TransparentColor = System.Drawing.Color.Transparent
        '
        'ProductKeyIcons
        '
        Me.ProductKeyIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ProductKeyIcons.ImageSize = New System.Drawing.Size(16, 16)
        Me.ProductKeyIcons.TransparentColor = System.Drawing.Color.Transparent
        '
        'ExpandableSplitter1
        '
        Me.ExpandableSplitter1.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.ExpandableSplitter1.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter1.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.ExpandableSplitter1.ExpandFillColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.ExpandableSplitter1.ExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter1.ExpandLineColor = System.Drawing.SystemColors.ControlText
        Me.ExpandableSplitter1.ExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitter1.GripDarkColor = System.Drawing.SystemColors.ControlText
        Me.ExpandableSplitter1.GripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitter1.GripLightColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.ExpandableSplitter1.GripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.ExpandableSplitter1.HotBackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(75, Byte), Integer))
        Me.ExpandableSplitter1.HotBackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(207, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.ExpandableSplitter1.HotBackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground2
        Me.ExpandableSplitter1.HotBackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground
        Me.ExpandableSplitter1.HotExpandFillColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.ExpandableSplitter1.HotExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter1.HotExpandLineColor = System.Drawing.SystemColors.ControlText
        Me.ExpandableSplitter1.HotExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitter1.HotGripDarkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.ExpandableSplitter1.HotGripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter1.HotGripLightColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.ExpandableSplitter1.HotGripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.ExpandableSplitter1.Location = New System.Drawing.Point(230, 0)
        Me.ExpandableSplitter1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ExpandableSplitter1.Name = "ExpandableSplitter1"
        Me.ExpandableSplitter1.Size = New System.Drawing.Size(3, 549)
        Me.ExpandableSplitter1.Style = DevComponents.DotNetBar.eSplitterStyle.Mozilla
        Me.ExpandableSplitter1.TabIndex = 35
        Me.ExpandableSplitter1.TabStop = False
        '
        'MainToolTip
        '
        Me.MainToolTip.AutoPopDelay = 30000
        Me.MainToolTip.InitialDelay = 200
        Me.MainToolTip.ReshowDelay = 100
        Me.MainToolTip.ShowAlways = True
        '
        'EnvironmentIcons
        '
        Me.EnvironmentIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.EnvironmentIcons.ImageSize = New System.Drawing.Size(16, 16)
        Me.EnvironmentIcons.TransparentColor = System.Drawing.Color.Transparent
        '
        'OsIcons
        '
        Me.OsIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.OsIcons.ImageSize = New System.Drawing.Size(16, 16)
        Me.OsIcons.TransparentColor = System.Drawing.Color.Transparent
        '
        'tvKind
        '
        Me.tvKind.Dock = System.Windows.Forms.DockStyle.Left
        Me.tvKind.ImageIndex = 0
        Me.tvKind.ImageList = Me.LeftPanelIcons
        Me.tvKind.ItemHeight = 20
        Me.tvKind.Location = New System.Drawing.Point(0, 0)
        Me.tvKind.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tvKind.Name = "tvKind"
        TreeNode1.ImageIndex = 1
        TreeNode1.Name = ""
        TreeNode1.SelectedImageIndex = 1
        TreeNode1.Tag = "mainboard"
        TreeNode1.Text = "Системная плата"
        TreeNode2.ImageIndex = 2
        TreeNode2.Name = ""
        TreeNode2.SelectedImageIndex = 2
        TreeNode2.Tag = "bios"
        TreeNode2.Text = "BIOS"
        TreeNode3.ImageIndex = 3
        TreeNode3.Name = ""
        TreeNode3.SelectedImageIndex = 3
        TreeNode3.Tag = "cpu"
        TreeNode3.Text = "Центральный процессор"
        TreeNode4.ImageIndex = 4
        TreeNode4.Name = ""
        TreeNode4.SelectedImageIndex = 4
        TreeNode4.Tag = "memory"
        TreeNode4.Text = "Память"
        TreeNode5.ImageIndex = 5
        TreeNode5.Name = ""
        TreeNode5.SelectedImageIndex = 5
        TreeNode5.Tag = "drive"
        TreeNode5.Text = "Диск"
        TreeNode6.ImageIndex = 6
        TreeNode6.Name = ""
        TreeNode6.SelectedImageIndex = 6
        TreeNode6.Tag = "logicaldisk"
        TreeNode6.Text = "Логический диск"
        TreeNode7.ImageIndex = 7
        TreeNode7.Name = ""
        TreeNode7.SelectedImageIndex = 7
        TreeNode7.Tag = "video"
        TreeNode7.Text = "Видео"
        TreeNode8.ImageIndex = 8
        TreeNode8.Name = ""
        TreeNode8.SelectedImageIndex = 8
        TreeNode8.Tag = "audio"
        TreeNode8.Text = "Аудио"
        TreeNode9.ImageIndex = 9
        TreeNode9.Name = ""
        TreeNode9.SelectedImageIndex = 9
        TreeNode9.Tag = "network"
        TreeNode9.Text = "Сеть"
        TreeNode10.ImageIndex = 10
        TreeNode10.Name = ""
        TreeNode10.SelectedImageIndex = 10
        TreeNode10.Tag = "external"
        TreeNode10.Text = "Внешнее устройство"
        TreeNode11.Name = ""
        TreeNode11.NodeFont = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Bold)
        TreeNode11.Tag = "hardwareinfo"
        TreeNode11.Text = "Аппаратные средства"
        TreeNode12.ImageIndex = 12
        TreeNode12.Name = ""
        TreeNode12.SelectedImageIndex = 12
        TreeNode12.Tag = "computer"
        TreeNode12.Text = "Компьютерная система"
        TreeNode13.ImageIndex = 13
        TreeNode13.Name = ""
        TreeNode13.SelectedImageIndex = 13
        TreeNode13.Tag = "OS"
        TreeNode13.Text = "Операционная система"
        TreeNode14.ImageIndex = 14
        TreeNode14.Name = ""
        TreeNode14.SelectedImageIndex = 14
        TreeNode14.Tag = "microsoftkey"
        TreeNode14.Text = "Ключ продукта Microsoft"
        TreeNode15.ImageIndex = 15
        TreeNode15.Name = ""
        TreeNode15.SelectedImageIndex = 15
        TreeNode15.Tag = "useraccount"
        TreeNode15.Text = "Учетная запись пользователя"
        TreeNode16.ImageIndex = 16
        TreeNode16.Name = ""
        TreeNode16.SelectedImageIndex = 16
        TreeNode16.Tag = "systemfolder"
        TreeNode16.Text = "Системная папка"
        TreeNode17.ImageIndex = 17
        TreeNode17.Name = ""
        TreeNode17.SelectedImageIndex = 17
        TreeNode17.Tag = "environment"
        TreeNode17.Text = "Среда"
        TreeNode18.ImageIndex = 18
        TreeNode18.Name = ""
        TreeNode18.SelectedImageIndex = 18
        TreeNode18.Tag = "desktop"
        TreeNode18.Text = "Рабочий стол"
        TreeNode19.ImageIndex = 19
        TreeNode19.Name = ""
        TreeNode19.SelectedImageIndex = 19
        TreeNode19.Tag = "codec"
        TreeNode19.Text = "Установленные кодеки"
        TreeNode20.ImageIndex = 20
        TreeNode20.Name = ""
        TreeNode20.SelectedImageIndex = 20
        TreeNode20.Tag = "eventlog"
        TreeNode20.Text = "Журнал событий"
        TreeNode21.ImageIndex = 21
        TreeNode21.Name = ""
        TreeNode21.SelectedImageIndex = 21
        TreeNode21.Tag = "update"
        TreeNode21.Text = "Текущие исправления"
        TreeNode22.ImageIndex = 11
        TreeNode22.Name = ""
        TreeNode22.NodeFont = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Bold)
        TreeNode22.SelectedImageIndex = 11
        TreeNode22.Tag = "softwareinfo"
        TreeNode22.Text = "Программное обеспечение"
        TreeNode23.ImageIndex = 23
        TreeNode23.Name = ""
        TreeNode23.SelectedImageIndex = 23
        TreeNode23.Tag = "license"
        TreeNode23.Text = "Информация о лицензии"
        TreeNode24.ImageIndex = 24
        TreeNode24.Name = ""
        TreeNode24.SelectedImageIndex = 24
        TreeNode24.Tag = "report"
        TreeNode24.Text = "Системный отчет"
        TreeNode25.ImageIndex = 25
        TreeNode25.Name = ""
        TreeNode25.SelectedImageIndex = 25
        TreeNode25.Tag = "externalipaddress"
        TreeNode25.Text = "Внешний IP адрес"
        TreeNode26.ImageIndex = 22
        TreeNode26.Name = ""
        TreeNode26.NodeFont = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Bold)
        TreeNode26.SelectedImageIndex = 22
        TreeNode26.Tag = "otherinfo"
        TreeNode26.Text = "Другое"
        Me.tvKind.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode11, TreeNode22, TreeNode26})
        Me.tvKind.SelectedImageIndex = 0
        Me.tvKind.Size = New System.Drawing.Size(230, 549)
        Me.tvKind.TabIndex = 34
        '
        'LeftPanelIcons
        '
        Me.LeftPanelIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.LeftPanelIcons.ImageSize = New System.Drawing.Size(16, 16)
        Me.LeftPanelIcons.TransparentColor = System.Drawing.Color.Transparent
        '
        'ComputerSystemIcons
        '
        Me.ComputerSystemIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ComputerSystemIcons.ImageSize = New System.Drawing.Size(16, 16)
        Me.ComputerSystemIcons.TransparentColor = System.Drawing.Color.Transparent
        '
        'CpuIcons
        '
        Me.CpuIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.CpuIcons.ImageSize = New System.Drawing.Size(16, 16)
        Me.CpuIcons.TransparentColor = System.Drawing.Color.Transparent
        '
        'BiosIcons
        '
        Me.BiosIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.BiosIcons.ImageSize = New System.Drawing.Size(16, 16)
        Me.BiosIcons.TransparentColor = System.Drawing.Color.Transparent
        '
        'MainboardIcons
        '
        Me.MainboardIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.MainboardIcons.ImageSize = New System.Drawing.Size(16, 16)
        Me.MainboardIcons.TransparentColor = System.Drawing.Color.Transparent
        '
        'HardwareInfoIcons
        '
        Me.HardwareInfoIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.HardwareInfoIcons.ImageSize = New System.Drawing.Size(16, 16)
        Me.HardwareInfoIcons.TransparentColor = System.Drawing.Color.Transparent
        '
        'MemoryIcons
        '
        Me.MemoryIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.MemoryIcons.ImageSize = New System.Drawing.Size(16, 16)
        Me.MemoryIcons.TransparentColor = System.Drawing.Color.Transparent
        '
        'DriveIcons
        '
        Me.DriveIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.DriveIcons.ImageSize = New System.Drawing.Size(16, 16)
        Me.DriveIcons.TransparentColor = System.Drawing.Color.Transparent
        '
        'VideoIcons
        '
        Me.VideoIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.VideoIcons.ImageSize = New System.Drawing.Size(16, 16)
        Me.VideoIcons.TransparentColor = System.Drawing.Color.Transparent
        '
        'SoftwareIcons
        '
        Me.SoftwareIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.SoftwareIcons.ImageSize = New System.Drawing.Size(16, 16)
        Me.SoftwareIcons.TransparentColor = System.Drawing.Color.Transparent
        '
        'ExternalIcons
        '
        Me.ExternalIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ExternalIcons.ImageSize = New System.Drawing.Size(16, 16)
        Me.ExternalIcons.TransparentColor = System.Drawing.Color.Transparent
        '
        'NetworkIcons
        '
        Me.NetworkIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.NetworkIcons.ImageSize = New System.Drawing.Size(16, 16)
        Me.NetworkIcons.TransparentColor = System.Drawing.Color.Transparent
        '
        'AudioIcons
        '
        Me.AudioIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.AudioIcons.ImageSize = New System.Drawing.Size(16, 16)
        Me.AudioIcons.TransparentColor = System.Drawing.Color.Transparent
        '
        'LogicalDiskIcons
        '
        Me.LogicalDiskIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.LogicalDiskIcons.ImageSize = New System.Drawing.Size(16, 16)
        Me.LogicalDiskIcons.TransparentColor = System.Drawing.Color.Transparent
        '
        'Bar1
        '
        Me.Bar1.BarType = DevComponents.DotNetBar.eBarType.StatusBar
        Me.Bar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Bar1.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.liCurrentTime, Me.liUpTime, Me.BICWPK})
        Me.Bar1.Location = New System.Drawing.Point(233, 521)
        Me.Bar1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Bar1.Name = "Bar1"
        Me.Bar1.Size = New System.Drawing.Size(639, 28)
        Me.Bar1.Stretch = True
        Me.Bar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.Bar1.TabIndex = 40
        Me.Bar1.TabStop = False
        Me.Bar1.Text = "Bar1"
        '
        'liCurrentTime
        '
        Me.liCurrentTime.Name = "liCurrentTime"
        '
        'liUpTime
        '
        Me.liUpTime.BeginGroup = True
        Me.liUpTime.Name = "liUpTime"
        '
        'BICWPK
        '
        Me.BICWPK.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.BICWPK.Image = CType(resources.GetObject("BICWPK.Image"), System.Drawing.Image)
        Me.BICWPK.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.BICWPK.Name = "BICWPK"
        Me.BICWPK.Text = "Очистить ключ продукта Windows"
        '
        'Bar2
        '
        Me.Bar2.AntiAlias = True
        Me.Bar2.BarType = DevComponents.DotNetBar.eBarType.ToolBar
        Me.Bar2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Bar2.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Bar2.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btiCollapse, Me.BIExportToHtml})
        Me.Bar2.Location = New System.Drawing.Point(233, 0)
        Me.Bar2.Name = "Bar2"
        Me.Bar2.Size = New System.Drawing.Size(639, 33)
        Me.Bar2.Stretch = True
        Me.Bar2.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.Bar2.TabIndex = 41
        Me.Bar2.TabStop = False
        Me.Bar2.Text = "Bar2"
        '
        'btiCollapse
        '
        Me.btiCollapse.Name = "btiCollapse"
        '
        'BIExportToHtml
        '
        Me.BIExportToHtml.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.BIExportToHtml.Image = CType(resources.GetObject("BIExportToHtml.Image"), System.Drawing.Image)
        Me.BIExportToHtml.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.BIExportToHtml.Name = "BIExportToHtml"
        Me.BIExportToHtml.Text = "Экспорт в Html"
        '
        'tvDetails
        '
        Me.tvDetails.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tvDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvDetails.ItemHeight = 22
        Me.tvDetails.Location = New System.Drawing.Point(233, 33)
        Me.tvDetails.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tvDetails.Name = "tvDetails"
        Me.tvDetails.Size = New System.Drawing.Size(639, 488)
        Me.tvDetails.TabIndex = 42
        '
        'StyleManagerControl
        '
        Me.StyleManagerControl.ManagerStyle = DevComponents.DotNetBar.eStyle.Office2007Blue
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(872, 549)
        Me.Controls.Add(Me.tvDetails)
        Me.Controls.Add(Me.Bar2)
        Me.Controls.Add(Me.Bar1)
        Me.Controls.Add(Me.ExpandableSplitter1)
        Me.Controls.Add(Me.tvKind)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Bar2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents HotFixIcons As System.Windows.Forms.ImageList
    Friend WithEvents DesktopIcons As System.Windows.Forms.ImageList
    Friend WithEvents SystemFolderIcons As System.Windows.Forms.ImageList
    Friend WithEvents UserAccountIcons As System.Windows.Forms.ImageList
    Friend WithEvents CodecIcons As System.Windows.Forms.ImageList
    Friend WithEvents EventLogIcons As System.Windows.Forms.ImageList
    Friend WithEvents ProductKeyIcons As System.Windows.Forms.ImageList
    Friend WithEvents ExpandableSplitter1 As DevComponents.DotNetBar.ExpandableSplitter
    Friend WithEvents MainToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents EnvironmentIcons As System.Windows.Forms.ImageList
    Friend WithEvents OsIcons As System.Windows.Forms.ImageList
    Friend WithEvents tvKind As System.Windows.Forms.TreeView
    Friend WithEvents LeftPanelIcons As System.Windows.Forms.ImageList
    Friend WithEvents ComputerSystemIcons As System.Windows.Forms.ImageList
    Friend WithEvents CpuIcons As System.Windows.Forms.ImageList
    Friend WithEvents BiosIcons As System.Windows.Forms.ImageList
    Friend WithEvents MainboardIcons As System.Windows.Forms.ImageList
    Friend WithEvents HardwareInfoIcons As System.Windows.Forms.ImageList
    Friend WithEvents MemoryIcons As System.Windows.Forms.ImageList
    Friend WithEvents DriveIcons As System.Windows.Forms.ImageList
    Friend WithEvents VideoIcons As System.Windows.Forms.ImageList
    Friend WithEvents SoftwareIcons As System.Windows.Forms.ImageList
    Friend WithEvents ExternalIcons As System.Windows.Forms.ImageList
    Friend WithEvents NetworkIcons As System.Windows.Forms.ImageList
    Friend WithEvents AudioIcons As System.Windows.Forms.ImageList
    Friend WithEvents LogicalDiskIcons As System.Windows.Forms.ImageList
    Friend WithEvents Bar1 As DevComponents.DotNetBar.Bar
    Friend WithEvents Bar2 As DevComponents.DotNetBar.Bar
    Friend WithEvents BIExportToHtml As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents tvDetails As System.Windows.Forms.TreeView
    Friend WithEvents liCurrentTime As DevComponents.DotNetBar.LabelItem
    Friend WithEvents liUpTime As DevComponents.DotNetBar.LabelItem
    Friend WithEvents StyleManagerControl As DevComponents.DotNetBar.StyleManager
    Friend WithEvents BICWPK As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btiCollapse As DevComponents.DotNetBar.ButtonItem
End Class
End Namespace
