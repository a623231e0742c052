' Main window of a system-information viewer. The left tree, tvKind, lists categories; choosing
' one clears the right tree, tvDetails, attaches that category's image list and refills it through
' one of the four reader objects held in fields. Load runs three startup checks that end the
' process if any fails, scales and fills the image lists, selects the first category so the
' details pane is filled before the form first appears, and starts the clock timer. Three
' categories open modal dialogs instead of filling the tree. The details tree can be collapsed or
' expanded from a button whose Tag records its state, or exported to an HTML file and opened. For
' the product-key category, a button runs slmgr.vbs to clear the installed key and then rebuilds
' the list.
Namespace SystemInfo
Public Class frmMain
    ''' <summary>
    ''' One reader and one builder, with the hardware and OS readers of Module1, serve every category
    ''' selection for the life of the form.
    ''' </summary>
    Dim hardwareReader As New SystemInfo2.HardwareReport.HardwareReader
    Dim reportBuilder As New SystemInfo2.HardwareReport.ReportBuilder
    Dim hardwareInfo As New GetHardwareInfo
    Dim osInfo As New GetOSInfo
    ''' <summary>
    ''' Wait form shown while a category is read; a new one is created on each selection and closed
    ''' at the end of tvKind_AfterSelect.
    ''' </summary>
    Dim openWait As Form

    ''' <summary>
    ''' Runs before the form is first shown, so the End statements below stop the process before any
    ''' window appears. The order matters: the image lists must be filled before the first category
    ''' is selected, because that selection fills tvDetails immediately.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = My.Application.Info.Title & " v" & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor
        ' Each of the three checks ends the whole process at once with End if it fails. They run
        ' in this order: Windows version, then another running instance, then registration and
        ' password. No FormClosing or other shutdown handlers run after End.
        If Not W7MPCL.DetectWindowsVersion.WindowsVersionOK Then
            End
        End If
        If W7MPCL.InstanceRunning.InstanceRunning Then
            End
        End If
        If Not W7MPCL.RegisterPWDOK.RegisteredAndPasswordOK(Me) Then
            End
        End If

        W7MPCL.DotNetBarColorSchemeType.SetDotNetBarColorSchemeStyle(Me.StyleManagerControl)
        ' Row heights of both trees are set for the current DPI, matching the image sizes scaled
        ' below.
        W7MPCL.DPI.SetTreeViewItemHeight(tvKind)
        W7MPCL.DPI.SetTreeViewItemHeight(tvDetails)

        '设置tvKind树状图ImageList
        LeftPanelIcons.ImageSize = New Point(LeftPanelIcons.ImageSize.Width * W7MPCL.DPI.GetDPIScale, LeftPanelIcons.ImageSize.Height * W7MPCL.DPI.GetDPIScale)
        ' The line above multiplies the list's size by GetDPIScale before any image goes in, e.g.
        ' 24×24 at a scale of 1.5 becomes 36×36. The numbered comments give each image's index in
        ' the list; inserting or removing an entry shifts every later index.
        LeftPanelIcons.Images.Add(My.Resources.Hardware24) '0 硬件信息
        LeftPanelIcons.Images.Add(My.Resources.MotherBoard24) '1 系统板
        LeftPanelIcons.Images.Add(My.Resources.Bios24) '2 BIOS
        LeftPanelIcons.Images.Add(My.Resources.CPU24) '3 CPU
        LeftPanelIcons.Images.Add(My.Resources.Memory24) '4 内存
        LeftPanelIcons.Images.Add(My.Resources.Drive24) '5 驱动器
        LeftPanelIcons.Images.Add(My.Resources.LogicalDisk24) '6 逻辑磁盘
        LeftPanelIcons.Images.Add(My.Resources.Video24) '7视频
        LeftPanelIcons.Images.Add(My.Resources.Audio24) '8音频
        LeftPanelIcons.Images.Add(My.Resources.Network24) '9网络
        LeftPanelIcons.Images.Add(My.Resources.ExternalDevice24) '10外部装置
        LeftPanelIcons.Images.Add(My.Resources.Software24) '11软件信息
        LeftPanelIcons.Images.Add(My.Resources.Computer24) '12计算机系统
        LeftPanelIcons.Images.Add(My.Resources.OS24) '13操作系统
        LeftPanelIcons.Images.Add(My.Resources.Key24) '14microsoft产品密钥
        LeftPanelIcons.Images.Add(My.Resources.UserAccount24) '15用户账户
        LeftPanelIcons.Images.Add(My.Resources.SystemFolder24) '16系统文件夹
        LeftPanelIcons.Images.Add(My.Resources.Environment24) '17运行环境
        LeftPanelIcons.Images.Add(My.Resources.Desktop24) '18新桌面
        LeftPanelIcons.Images.Add(My.Resources.Installed24) '19已安装的编解码器
        LeftPanelIcons.Images.Add(My.Resources.Log24) '20事件日志
        LeftPanelIcons.Images.Add(My.Resources.HotFix24) '21当前修补程序
        LeftPanelIcons.Images.Add(My.Resources.Information24) '22其他信息
        LeftPanelIcons.Images.Add(My.Resources.License24) '23授权
        LeftPanelIcons.Images.Add(My.Resources.Report24) '24报告 
        LeftPanelIcons.Images.Add(My.Resources.IP24) '25外部IP地址

        '设置tvDetails树状图ImageList
        HardwareInfoIcons.ImageSize = New Point(HardwareInfoIcons.ImageSize.Width * W7MPCL.DPI.GetDPIScale, HardwareInfoIcons.ImageSize.Height * W7MPCL.DPI.GetDPIScale)
        ' Each list from here on is attached to tvDetails only when its category is chosen in
        ' tvKind_AfterSelect, replacing whatever list was attached before.
        HardwareInfoIcons.Images.Add(My.Resources.MotherBoard24) '0 系统板
        HardwareInfoIcons.Images.Add(My.Resources.Bios24) '1 BIOS
        HardwareInfoIcons.Images.Add(My.Resources.CPU24) '2 CPU
        HardwareInfoIcons.Images.Add(My.Resources.Memory24) '3 内存
        HardwareInfoIcons.Images.Add(My.Resources.LogicalDisk24) '4 逻辑磁盘
        HardwareInfoIcons.Images.Add(My.Resources.DisplayCard24) '5 显卡
        HardwareInfoIcons.Images.Add(My.Resources.Video24) '6视频
        HardwareInfoIcons.Images.Add(My.Resources.Audio24) '7声卡
        HardwareInfoIcons.Images.Add(My.Resources.Modem24) '8调制解调器
        HardwareInfoIcons.Images.Add(My.Resources.Keyboard24) '9键盘
        HardwareInfoIcons.Images.Add(My.Resources.Mouse24) '10鼠标
        HardwareInfoIcons.Images.Add(My.Resources.Hardware24) '11其他硬件
        HardwareInfoIcons.Images.Add(My.Resources.Score24) '12计分
        HardwareInfoIcons.Images.Add(My.Resources.Host24) '13主机名
        HardwareInfoIcons.Images.Add(My.Resources.Error24) '14错误
        HardwareInfoIcons.Images.Add(My.Resources.Warning24) '15警告
        HardwareInfoIcons.Images.Add(My.Resources.Information24) '16提示信息

        '设置Mainboard产品树状图ImageList
        MainboardIcons.ImageSize = New Point(MainboardIcons.ImageSize.Width * W7MPCL.DPI.GetDPIScale, MainboardIcons.ImageSize.Height * W7MPCL.DPI.GetDPIScale)
        MainboardIcons.Images.Add(My.Resources.UserAccount24) '0 系统板信息
        MainboardIcons.Images.Add(My.Resources.Information24) '1 系统插槽
        MainboardIcons.Images.Add(My.Resources.IDEController24) '2 端口连接器
        MainboardIcons.Images.Add(My.Resources.Chip24) '3 集成外设
        MainboardIcons.Images.Add(My.Resources.USB24) '4 USB
        MainboardIcons.Images.Add(My.Resources.SerialPort24) '5 串行端口
        MainboardIcons.Images.Add(My.Resources.ParallelPort24) '6 并行端口
        MainboardIcons.Images.Add(My.Resources.Interface24) '7 系统Bus 
        MainboardIcons.Images.Add(My.Resources.Bios24) '8 Bios
        MainboardIcons.Images.Add(My.Resources.Memory24) '9 内存信息

        '设置BIOS树状图ImageList
        BiosIcons.ImageSize = New Point(BiosIcons.ImageSize.Width * W7MPCL.DPI.GetDPIScale, BiosIcons.ImageSize.Height * W7MPCL.DPI.GetDPIScale)
        BiosIcons.Images.Add(My.Resources.Bios24) '0 Bios信息
        BiosIcons.Images.Add(My.Resources.Information24) '1 Bios更多信息
        BiosIcons.Images.Add(My.Resources.UserAccount24) '2 发售商
        BiosIcons.Images.Add(My.Resources.Date24) '3 发布日期
        BiosIcons.Images.Add(My.Resources.Yes24) '4特性

        '设置CPU树状图ImageList
        CpuIcons.ImageSize = New Point(CpuIcons.ImageSize.Width * W7MPCL.DPI.GetDPIScale, CpuIcons.ImageSize.Height * W7MPCL.DPI.GetDPIScale)
        CpuIcons.Images.Add(My.Resources.CPU24) '0 CPU信息
        CpuIcons.Images.Add(My.Resources.UserAccount24) '1 发售商
        CpuIcons.Images.Add(My.Resources.Information24) '2 更多信息
        CpuIcons.Images.Add(My.Resources.Speed24) '3 速度
        CpuIcons.Images.Add(My.Resources.Cache24) '4 缓存
        CpuIcons.Images.Add(My.Resources.Power24) '5 功耗
        CpuIcons.Images.Add(My.Resources.Voltage24) '6 电压
        CpuIcons.Images.Add(My.Resources.Usage24) '7 使用情况

        '设置Memory产品树状图ImageList
        MemoryIcons.ImageSize = New Point(MemoryIcons.ImageSize.Width * W7MPCL.DPI.GetDPIScale, MemoryIcons.ImageSize.Height * W7MPCL.DPI.GetDPIScale)
        MemoryIcons.Images.Add(My.Resources.Memory24) '0 内存信息
        MemoryIcons.Images.Add(My.Resources.Information24) '1 更多信息

        '设置Drive产品树状图ImageList
        DriveIcons.ImageSize = New Point(DriveIcons.ImageSize.Width * W7MPCL.DPI.GetDPIScale, DriveIcons.ImageSize.Height * W7MPCL.DPI.GetDPIScale)
        DriveIcons.Images.Add(My.Resources.LogicalDisk24) '0 驱动器信息
        DriveIcons.Images.Add(My.Resources.Information24) '1 更多信息
        DriveIcons.Images.Add(My.Resources.CDRom24) '2 光驱
        DriveIcons.Images.Add(My.Resources.UserAccount24) '3 可用介质
        DriveIcons.Images.Add(My.Resources.FloppyRom24) '4 软盘
        DriveIcons.Images.Add(My.Resources.CDWithDisk24) '5 有盘光驱
        DriveIcons.Images.Add(My.Resources.Size24) '6 磁盘容量

        '设置Logical disk树状图ImageList
        LogicalDiskIcons.ImageSize = New Point(LogicalDiskIcons.ImageSize.Width * W7MPCL.DPI.GetDPIScale, LogicalDiskIcons.ImageSize.Height * W7MPCL.DPI.GetDPIScale)
        LogicalDiskIcons.Images.Add(My.Resources.LogicalDisk24) '0 逻辑盘信息
        LogicalDiskIcons.Images.Add(My.Resources.Information24) '1 更多信息
        LogicalDiskIcons.Images.Add(My.Resources.Size24) '2 磁盘容量

        '设置Video产品树状图ImageList
        VideoIcons.ImageSize = New Point(VideoIcons.ImageSize.Width * W7MPCL.DPI.GetDPIScale, VideoIcons.ImageSize.Height * W7MPCL.DPI.GetDPIScale)
        VideoIcons.Images.Add(My.Resources.DisplayCard24) '0 显卡信息
        VideoIcons.Images.Add(My.Resources.Cache24) '1 显存容量
        VideoIcons.Images.Add(My.Resources.File24) '2 映射到文件
        VideoIcons.Images.Add(My.Resources.Date24) '3 发布日期
        VideoIcons.Images.Add(My.Resources.Information24) '4 更多信息
        VideoIcons.Images.Add(My.Resources.Video24) '5 视频模式
        VideoIcons.Images.Add(My.Resources.UserAccount24) '6 发售商

        '设置Audio树状图ImageList
        AudioIcons.ImageSize = New Point(AudioIcons.ImageSize.Width * W7MPCL.DPI.GetDPIScale, AudioIcons.ImageSize.Height * W7MPCL.DPI.GetDPIScale)
        AudioIcons.Images.Add(My.Resources.Audio24) '0 声卡信息
        AudioIcons.Images.Add(My.Resources.UserAccount24) '1 发售商
        AudioIcons.Images.Add(My.Resources.Information24) '2 更多信息

        '设置Network树状图ImageList
        NetworkIcons.ImageSize = New Point(NetworkIcons.ImageSize.Width * W7MPCL.DPI.GetDPIScale, NetworkIcons.ImageSize.Height * W7MPCL.DPI.GetDPIScale)
        NetworkIcons.Images.Add(My.Resources.Network24) '0 适配器信息
        NetworkIcons.Images.Add(My.Resources.DisplayCard24) '1 连接速度
        NetworkIcons.Images.Add(My.Resources.Information24) '2 更多信息
        NetworkIcons.Images.Add(My.Resources.NetworkAD24) '3 网络地址
        NetworkIcons.Images.Add(My.Resources.UserAccount24) '4 发售商
        NetworkIcons.Images.Add(My.Resources.Modem24) '5 调制解调器
        NetworkIcons.Images.Add(My.Resources.Date24) '6 发布日期

        '设置外部装置树状图ImageList
        ExternalIcons.ImageSize = New Point(ExternalIcons.ImageSize.Width * W7MPCL.DPI.GetDPIScale, ExternalIcons.ImageSize.Height * W7MPCL.DPI.GetDPIScale)
        ExternalIcons.Images.Add(My.Resources.Keyboard24) '0 键盘
        ExternalIcons.Images.Add(My.Resources.Information24) '1 更多信息
        ExternalIcons.Images.Add(My.Resources.Mouse24) '2 鼠标
        ExternalIcons.Images.Add(My.Resources.UserAccount24) '3 打印机映射到发售商
        ExternalIcons.Images.Add(My.Resources.Printer24) '4 打印机信息
        ExternalIcons.Images.Add(My.Resources.SerialPort24) '5 端口
        ExternalIcons.Images.Add(My.Resources.Share24) '6 端口共享

        '设置软件信息树状图ImageList
        SoftwareIcons.ImageSize = New Point(SoftwareIcons.ImageSize.Width * W7MPCL.DPI.GetDPIScale, SoftwareIcons.ImageSize.Height * W7MPCL.DPI.GetDPIScale)
        SoftwareIcons.Images.Add(My.Resources.Computer24) '0 计算机名称
        SoftwareIcons.Images.Add(My.Resources.Information24) '1 更多信息
        SoftwareIcons.Images.Add(My.Resources.UserAccount24) '2 注册所有者
        SoftwareIcons.Images.Add(My.Resources.OS24) '3 OS系统
        SoftwareIcons.Images.Add(My.Resources.Date24) '4 安装时间
        SoftwareIcons.Images.Add(My.Resources.IE24) '5 IE版本
        SoftwareIcons.Images.Add(My.Resources.DirectX24) '6 DirectX版本
        SoftwareIcons.Images.Add(My.Resources.TimeZone24) '7 时区

        '设置计算机系统树状图ImageList
        ComputerSystemIcons.ImageSize = New Point(ComputerSystemIcons.ImageSize.Width * W7MPCL.DPI.GetDPIScale, ComputerSystemIcons.ImageSize.Height * W7MPCL.DPI.GetDPIScale)
        ComputerSystemIcons.Images.Add(My.Resources.Computer24) '0  本地计算机名称
        ComputerSystemIcons.Images.Add(My.Resources.CPU24) ' 1 CPU
        ComputerSystemIcons.Images.Add(My.Resources.UserAccount24) '2 用户名称
        ComputerSystemIcons.Images.Add(My.Resources.TimeZone24) '3 时区
        ComputerSystemIcons.Images.Add(My.Resources.Key24) '4 产品密钥
        ComputerSystemIcons.Images.Add(My.Resources.Network24) '5 网络ID
        ComputerSystemIcons.Images.Add(My.Resources.Information24) '6 更多信息

        '设置操作系统图象/树状图
        OsIcons.ImageSize = New Point(OsIcons.ImageSize.Width * W7MPCL.DPI.GetDPIScale, OsIcons.ImageSize.Height * W7MPCL.DPI.GetDPIScale)
        OsIcons.Images.Add(My.Resources.OS24) '0 操作系统
        OsIcons.Images.Add(My.Resources.Information24) '1  更多信息
        OsIcons.Images.Add(My.Resources.UserAccount24) '2 已注册所有者
        OsIcons.Images.Add(My.Resources.CPU24) '3 系统处理器
        OsIcons.Images.Add(My.Resources.Memory24) '4 系统内存
        OsIcons.Images.Add(My.Resources.Folder24) '5 安装文件夹
        OsIcons.Images.Add(My.Resources.Registry24) '6 注册表ID
        OsIcons.Images.Add(My.Resources.File24) ' 7文件中的产品ID
        OsIcons.Images.Add(My.Resources.Date24) '8 最后安装日期

        '设置产品密钥图象/树状图
        ProductKeyIcons.ImageSize = New Point(ProductKeyIcons.ImageSize.Width * W7MPCL.DPI.GetDPIScale, ProductKeyIcons.ImageSize.Height * W7MPCL.DPI.GetDPIScale)
        ProductKeyIcons.Images.Add(My.Resources.Key24) '0 密钥
        ProductKeyIcons.Images.Add(My.Resources.OS24) '1 操作系统
        ProductKeyIcons.Images.Add(My.Resources.OfficeXP24) '2 OfficeXP
        ProductKeyIcons.Images.Add(My.Resources.Office200324) '3 Office2003
        ProductKeyIcons.Images.Add(My.Resources.Office200724) '4 Office2007
        ProductKeyIcons.Images.Add(My.Resources.Office201024) '5 Office2010
        ProductKeyIcons.Images.Add(My.Resources.Office201324) '6 Office2013

        '设置用户账户树状图ImageList
        UserAccountIcons.ImageSize = New Point(UserAccountIcons.ImageSize.Width * W7MPCL.DPI.GetDPIScale, UserAccountIcons.ImageSize.Height * W7MPCL.DPI.GetDPIScale)
        UserAccountIcons.Images.Add(My.Resources.UserAccount24) '0 帐户
        UserAccountIcons.Images.Add(My.Resources.Network24) '1 全局组
        UserAccountIcons.Images.Add(My.Resources.Key24) '2 组
        UserAccountIcons.Images.Add(My.Resources.Information24) '3 更多信息

        '设置系统文件夹树状图ImageList
        SystemFolderIcons.ImageSize = New Point(SystemFolderIcons.ImageSize.Width * W7MPCL.DPI.GetDPIScale, SystemFolderIcons.ImageSize.Height * W7MPCL.DPI.GetDPIScale)

        '设置环境树状图ImageList
        EnvironmentIcons.ImageSize = New Point(EnvironmentIcons.ImageSize.Width * W7MPCL.DPI.GetDPIScale, EnvironmentIcons.ImageSize.Height * W7MPCL.DPI.GetDPIScale)
        ' SystemFolderIcons, scaled just above, gets no images in this method; it is handed,
        ' together with the tree, to AddSpecialFolderNodes when the systemfolder category is
        ' picked.
        EnvironmentIcons.Images.Add(My.Resources.Environment24) '0 环境
        EnvironmentIcons.Images.Add(My.Resources.Information24) '1 其他信息

        '设置桌面树状图ImageList
        DesktopIcons.ImageSize = New Point(DesktopIcons.ImageSize.Width * W7MPCL.DPI.GetDPIScale, DesktopIcons.ImageSize.Height * W7MPCL.DPI.GetDPIScale)
        DesktopIcons.Images.Add(My.Resources.Icon24) '0 图标
        DesktopIcons.Images.Add(My.Resources.Cursor24) '1 光标
        DesktopIcons.Images.Add(My.Resources.Information24) '2 其他信息
        DesktopIcons.Images.Add(My.Resources.Saver24) '3 屏保
        DesktopIcons.Images.Add(My.Resources.Wallpaper24) '4 墙纸

        '设置编解码器树状图ImageList
        CodecIcons.ImageSize = New Point(CodecIcons.ImageSize.Width * W7MPCL.DPI.GetDPIScale, CodecIcons.ImageSize.Height * W7MPCL.DPI.GetDPIScale)
        CodecIcons.Images.Add(My.Resources.Video24) '0 视频编解码器
        CodecIcons.Images.Add(My.Resources.Audio24) '1 音频编解码器
        CodecIcons.Images.Add(My.Resources.UserAccount24) '2 发售商
        CodecIcons.Images.Add(My.Resources.File24) '3 文件版本
        CodecIcons.Images.Add(My.Resources.Date24) '4 文件日期

        '设置EventLog树状图ImageList
        EventLogIcons.ImageSize = New Point(EventLogIcons.ImageSize.Width * W7MPCL.DPI.GetDPIScale, EventLogIcons.ImageSize.Height * W7MPCL.DPI.GetDPIScale)
        EventLogIcons.Images.Add(My.Resources.Log24) '0 日志
        EventLogIcons.Images.Add(My.Resources.File24) '1 文件
        EventLogIcons.Images.Add(My.Resources.Date24) '2 日期
        EventLogIcons.Images.Add(My.Resources.Information24) '3 更多信息

        '设置Update树状图ImageList
        HotFixIcons.ImageSize = New Point(HotFixIcons.ImageSize.Width * W7MPCL.DPI.GetDPIScale, HotFixIcons.ImageSize.Height * W7MPCL.DPI.GetDPIScale)
        HotFixIcons.Images.Add(My.Resources.HotFix24) '0 修补程序
        HotFixIcons.Images.Add(My.Resources.Information24) '1 更多信息

        '设置tvDetails的初始内容
        tvKind.ExpandAll()
        ' Setting SelectedNode raises tvKind_AfterSelect, so the first category is read and shown
        ' here, with its wait form, while Load is still running.
        tvKind.SelectedNode = tvKind.Nodes.Item(0)

        ' The clock and uptime labels stay empty until the first tick.
        RefreshTimer.Enabled = True
    End Sub
    ''' <summary>
    ''' Refreshes the date and uptime labels. Each update has its own Try, so a failure in one still
    ''' lets the other run and the timer restart.
    ''' </summary>
    Private Sub RefreshTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshTimer.Tick
        ' The timer is stopped while the labels are built and restarted at the end, so ticks
        ' cannot pile up behind a slow update.
        RefreshTimer.Enabled = False
        Try
            ' Any formatting error is swallowed and the label keeps its previous text.
            Me.liCurrentTime.Text = "Текущая дата: " & FormatDateTime(Now, DateFormat.LongDate) & "  " & FormatDateTime(Now, DateFormat.LongTime)
        Catch
        End Try

        ' TickCount is a signed 32-bit count that turns negative after about 24.9 days. Masking it
        ' into a Long with &HFFFFFFFF reads it as unsigned, from 0 to 4294967295 ms. For example,
        ' TickCount = -1 becomes 4294967295 ms, shown as 49д:17ч:2м:47с; past that the count
        ' starts again from 0.
        Try
            '获取系统已经运行的毫秒数
            Dim ts As TimeSpan = TimeSpan.FromMilliseconds(Environment.TickCount And &HFFFFFFFFL)
            ' 将TimeSpan值赋值给标签
            Me.liUpTime.Text = "Время работы системы: " & ts.Days & "д:" & ts.Hours & "ч:" & ts.Minutes & "м:" & ts.Seconds & "с"
        Catch
        End Try
        RefreshTimer.Enabled = True
    End Sub
    ''' <summary>
    ''' Uses the selected node's Tag string to pick the action. "license", "report" and
    ''' "externalipaddress" open a modal dialog and return, leaving tvDetails as it was. Every other
    ''' tag shows the wait form and rebuilds tvDetails from scratch.
    ''' </summary>
    Private Sub tvKind_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvKind.AfterSelect
        '处理从Lisence View过来的节点选择事件
        Try
            ' A node with no Tag makes ToString throw here. The Catch below shows the message and
            ' returns before the wait form is created.
            If e.Node.Tag.ToString = "license" Then
                ' ShowDialog blocks until the dialog closes, and Dispose then frees it, since a
                ' form shown with ShowDialog is not disposed when closed.
                Dim myfrmViewLicense As New frmViewLicense
                myfrmViewLicense.ShowDialog()
                myfrmViewLicense.Dispose()
                Exit Sub
            ElseIf e.Node.Tag.ToString = "report" Then
                Dim myfrmReport As New frmReport
                myfrmReport.ShowDialog()
                myfrmReport.Dispose()
                Exit Sub
            ElseIf e.Node.Tag.ToString = "externalipaddress" Then
                Dim myfrmExternalIPAddress As New frmExternalIPAddress
                myfrmExternalIPAddress.ShowDialog()
                myfrmExternalIPAddress.Dispose()
                Exit Sub
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End Try

        ' Shown with this form as owner, so it stays above the main window while the category is
        ' read.
        openWait = New frmGather
        openWait.Show(Me)
        ' Lets the wait form paint before the reader calls below block the UI thread.
        Application.DoEvents()

        Try
            ' BeginUpdate stops the tree repainting while nodes are cleared and added. It must be
            ' matched by the EndUpdate further down or in the Catch.
            tvDetails.BeginUpdate()
            tvDetails.Nodes.Clear()
            ' The clear-key button is hidden for every category and shown again only in the
            ' microsoftkey case.
            BICWPK.Visible = False

            ' Tags are compared case-sensitively, so "OS" must match exactly. An unmatched tag
            ' adds no nodes, and the Item(0) access below then throws into the Catch.
            Select Case e.Node.Tag.ToString
                Case "hardwareinfo"
                    tvDetails.ImageList = HardwareInfoIcons
                    hardwareReader.PopulateTree(tvDetails)
                Case "mainboard"
                    tvDetails.ImageList = MainboardIcons
                    hardwareReader.PopulateDeviceTree(tvDetails)
                Case "bios"
                    tvDetails.ImageList = BiosIcons
                    hardwareInfo.GetBIOS(tvDetails)
                Case "cpu"
                    tvDetails.ImageList = CpuIcons
                    hardwareReader.PopulateCpuTree(tvDetails)
                Case "memory"
                    tvDetails.ImageList = MemoryIcons
                    hardwareReader.PopulateMemoryTree(tvDetails)
                Case "drive"
                    tvDetails.ImageList = DriveIcons
                    hardwareInfo.GetDrive(tvDetails)
                Case "logicaldisk"
                    tvDetails.ImageList = LogicalDiskIcons
                    hardwareInfo.GetLogicalDisk(tvDetails)
                Case "video"
                    tvDetails.ImageList = VideoIcons
                    hardwareInfo.GetVideo(tvDetails)
                Case "audio"
                    tvDetails.ImageList = AudioIcons
                    hardwareInfo.GetAudio(tvDetails)
                Case "network"
                    tvDetails.ImageList = NetworkIcons
                    hardwareInfo.GetNetWork(tvDetails)
                Case "external"
                    tvDetails.ImageList = ExternalIcons
                    hardwareInfo.GetExtral(tvDetails)
                Case "softwareinfo"
                    tvDetails.ImageList = SoftwareIcons
                    reportBuilder.AddSystemSummary(tvDetails)
                Case "computer"
                    tvDetails.ImageList = ComputerSystemIcons
                    reportBuilder.AddComputerSystemDetails(tvDetails)
                Case "OS"
                    tvDetails.ImageList = OsIcons
                    reportBuilder.AddOperatingSystemNodes(tvDetails)
                Case "microsoftkey"
                    ' The button is made visible and painted before the product-key read, which
                    ' may take a while.
                    BICWPK.Visible = True
                    Application.DoEvents()
                    tvDetails.ImageList = ProductKeyIcons
                    reportBuilder.AddWindowsProductNodes(tvDetails)
                    ' TreeNode.ToString returns "TreeNode: " followed by the node's Text, so this
                    ' tests the text of the first child of the first node. If that text holds the
                    ' fixed pattern, the clear-key button is disabled. Either level being empty
                    ' throws into the Catch.
                    If tvDetails.Nodes.Item(0).Nodes.Item(0).ToString.Contains("BBBBB-BBBBB-BBBBB-BBBBB-BBBBB") Then
                        Me.BICWPK.Enabled = False
                    End If
                Case "useraccount"
                    tvDetails.ImageList = UserAccountIcons
                    reportBuilder.AddUserAccountNodes(tvDetails)
                Case "systemfolder"
                    tvDetails.ImageList = SystemFolderIcons
                    reportBuilder.AddSpecialFolderNodes(tvDetails, SystemFolderIcons)
                Case "environment"
                    tvDetails.ImageList = EnvironmentIcons
                    reportBuilder.AddEnvironmentNodes(tvDetails)
                Case "desktop"
                    tvDetails.ImageList = DesktopIcons
                    reportBuilder.AddDesktopNodes(tvDetails)
                Case "codec"
                    tvDetails.ImageList = CodecIcons
                    reportBuilder.AddCodecNodes(tvDetails)
                Case "eventlog"
                    tvDetails.ImageList = EventLogIcons
                    reportBuilder.AddEventLogNodes(tvDetails)
                Case "update"
                    tvDetails.ImageList = HotFixIcons
                    osInfo.GetQuickFixEngineering(tvDetails)
            End Select

            ' The update, codec and mainboard trees stay collapsed; every other category is fully
            ' expanded.
            If e.Node.Tag.ToString <> "update" Then
                If e.Node.Tag.ToString <> "codec" Then
                    If e.Node.Tag.ToString <> "mainboard" Then
                        tvDetails.ExpandAll()
                    End If
                End If
            End If

            tvDetails.EndUpdate()
            ' If a populate call added no nodes, Item(0) throws. The Catch swallows that, and the
            ' wait form is still closed below.
            tvDetails.SelectedNode = tvDetails.Nodes.Item(0)

            ' Sets the collapse button to match the first top-level node, so its next click does
            ' the opposite of what is shown.
            If tvDetails.Nodes.Item(0).IsExpanded = True Then
                Me.ChangeBtiCollapse(False)
            Else
                Me.ChangeBtiCollapse(True)
            End If
        Catch
            ' A failure before the EndUpdate above would leave the tree no longer repainting.
            ' After it, this one does nothing.
            tvDetails.EndUpdate()
        End Try
        ' Runs on both success and failure, because the Catch above does not exit.
        openWait.Close()
    End Sub
    ''' <summary>
    ''' After a Yes, runs slmgr.vbs /cpky, waits for it to finish, then rebuilds the product-key
    ''' nodes. Only the node list is rebuilt here: the tree is not expanded and the collapse button
    ''' is not updated.
    ''' </summary>
    Private Sub BICWPK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BICWPK.Click
        If MessageBox.Show("Вы уверены, что хотите удалить установленный ключ продукта Windows?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Me.Cursor = Cursors.WaitCursor
            Dim myProcess As New Process
            ' A .vbs file is started through its shell file association rather than as an
            ' executable.
            myProcess.StartInfo.FileName = "slmgr.vbs"
            myProcess.StartInfo.Arguments = "/cpky"
            myProcess.Start()
            ' Polls until the script exits, pumping messages with DoEvents so the window keeps
            ' repainting. The cursor stays as a wait cursor meanwhile.
            While myProcess.HasExited = False
                Application.DoEvents()
            End While
            tvDetails.BeginUpdate()
            tvDetails.Nodes.Clear()
            tvDetails.ImageList = ProductKeyIcons
            reportBuilder.AddWindowsProductNodes(tvDetails)
            tvDetails.EndUpdate()
            Me.Cursor = Cursors.Default
        End If
    End Sub
    ''' <summary>
    ''' Tag "0" means the tree is expanded, so the click collapses it. Any other Tag, including one
    ''' never set, takes the expand branch.
    ''' </summary>
    Private Sub btiCollapse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btiCollapse.Click
        If btiCollapse.Tag = "0" Then
            tvDetails.CollapseAll()
            ChangeBtiCollapse(True)
        Else
            tvDetails.ExpandAll()
            ChangeBtiCollapse(False)
        End If
    End Sub
    ''' <summary>
    ''' Records the tree's state in the Tag and shows the image for the action the next click will
    ''' perform. Collapsed stores "1" and shows the expand image; expanded stores "0" and shows the
    ''' collapse image.
    ''' </summary>
    Private Sub ChangeBtiCollapse(ByVal collapsed As Boolean)

        If collapsed = True Then
            btiCollapse.Tag = "1"
            Me.btiCollapse.Image = My.Resources.Expend24
        Else
            btiCollapse.Tag = "0"
            btiCollapse.Image = My.Resources.Collapse24
        End If

    End Sub
    ''' <summary>
    ''' Writes the whole tree as a flat HTML page: a centred caption, then one paragraph per node,
    ''' indented by depth.
    ''' </summary>
    Public Sub TreeView2Html(ByVal TreeViewName As TreeView, ByVal HtmlFile As String, ByVal Caption As String)
        ' The file is overwritten, not appended to, and written in the system's default ANSI code
        ' page. The writer is created outside the Try, so a failure to open the file goes to the
        ' caller, not to the message box below.
        Dim sw As New System.IO.StreamWriter(HtmlFile, False, System.Text.Encoding.Default)
        Try
            sw.WriteLine("<html>")
            sw.WriteLine("<head>")
            sw.WriteLine("<title>" & My.Application.Info.Title & "</title>")
            sw.WriteLine("</head>")
            sw.WriteLine("<body>")

            sw.WriteLine("<p align=""center""><font size=5>" & Caption & "</font></p>")
            ' Starts the depth-first walk at the top-level nodes.
            TreeNodes2Html(sw, TreeViewName.Nodes)

            sw.WriteLine("</body>")
            sw.WriteLine("</html>")

            Application.DoEvents()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            ' Closing in Finally flushes and releases the file even when writing failed partway.
            sw.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Recursive pre-order walk: each node is written before its children, so the HTML order
    ''' matches the tree from top to bottom.
    ''' </summary>
    Private Sub TreeNodes2Html(ByVal writer As System.IO.StreamWriter, ByVal nodes As System.Windows.Forms.TreeNodeCollection)
        Dim str As String
        For Each node As System.Windows.Forms.TreeNode In nodes
            str = String.Empty
            If node.Parent IsNot Nothing Then
                Dim num As Byte
                ' The number of path segments minus one is the node's depth. For example, a
                ' FullPath of "CPU\Speed\Max" has 3 segments, so the loop runs for 0 and 1 and
                ' adds two groups of four non-breaking spaces. Top-level nodes skip this and get
                ' no indent.
                For num = 0 To node.FullPath.Split("\"c).Length - 2
                    str &= "&nbsp;&nbsp;&nbsp;&nbsp;"
                Next num
            End If
            writer.WriteLine("<p align=""left"">" & str & node.Text & "</p>")
            ' The recursion ends at nodes with no children, whose collection is empty.
            TreeNodes2Html(writer, node.Nodes)
        Next node
    End Sub
    ''' <summary>
    ''' Every export overwrites this same file in the user's temp folder.
    ''' </summary>
    Dim exportFile As String = System.IO.Path.GetTempPath & "\temp.html"
    Private Sub BIExportToHtml_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BIExportToHtml.Click
        ' The caption combines the window title with the selected category's text.
        TreeView2Html(tvDetails, exportFile, "Обнаруженный результат " & Me.Text & " (" & tvKind.SelectedNode.Text & ")")
        ' Waits, pumping messages, until the exported file is present on disk.
        While System.IO.File.Exists(exportFile) = False
            Application.DoEvents()
        End While
        ' Opens the HTML file through its shell association, normally the default browser.
        Process.Start(exportFile)
    End Sub
End Class
End Namespace
