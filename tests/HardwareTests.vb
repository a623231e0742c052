''' <summary>
''' The hardware categories of the main window, each on a machine with two or more devices of its
''' kind (Data/machine.wmi).
''' </summary>
Public Class HardwareTests
    ''' <summary>
    ''' Runs before each test, so a test that swaps the data, as the lone-device test does, doesn't
    ''' affect the others.
    ''' </summary>
    Public Sub New()
        UseWmi("machine.wmi")
    End Sub

    ''' <summary>
    ''' A new MainWindow for each call keeps categories from sharing state. The lines come out
    ''' through the captured variable because Run takes a Sub. SoftwareTests reuses this method,
    ''' which is why it is Friend Shared.
    ''' </summary>
    Friend Shared Function Category(ByVal tag As String) As List(Of String)
        Dim lines As List(Of String) = Nothing
        Run(Sub()
                Dim window As New MainWindow
                window.SelectCategory(tag)
                lines = window.Lines()
            End Sub)
        Return lines
    End Function

    <Fact>
    Public Sub SummaryGroupsSeveralDevicesAndLeavesOutUsbDisks()
        Dim lines As List(Of String) = Category("hardwareinfo")
        Assert.Equal("Basic Hardware information", lines(0))
        ' With two processors, a header ending in "X 2" comes first and the names follow one level
        ' deeper, in the order the WMI data lists them.
        Assert.Equal({"  Central Processing Unit(CPU) X 2", "    Intel(R) Core(TM) i7-860 CPU @ 2.80GHz", "    AMD Ryzen 5 3600 6-Core Processor"},
                     lines.SkipWhile(Function(l) Not l.Contains("(CPU)")).Take(3))
        ' Taking four lines proves the Video Card header comes right after the two fixed disks, so
        ' no USB disk sits between them.
        Assert.Equal({"  Hard Disk X 2", "    WDC WD10EZEX (931.51GB)", "    Samsung SSD 860 (465.76GB)", "  Video Card X 2"},
                     lines.SkipWhile(Function(l) Not l.StartsWith("  Hard Disk")).Take(4))
        Assert.Contains("  Physical Memory X 2", lines)
        Assert.Contains("    Ethernet - Intel(R) Ethernet Connection (Connected)", lines)
        Assert.Contains("    Error: Device drivers are not installed.", lines)
        ' No line may name a working device; only the device without drivers gets a status line.
        Assert.DoesNotContain(lines, Function(l) l.Contains("Working Device"))
    End Sub

    <Fact>
    Public Sub SummaryPutsALoneDeviceOnTheRoot()
        ' Replaces the data with one CPU and one USB disk. A lone device is written as "name:
        ' value" on the root level, and the USB disk is left out, so the whole category is exactly
        ' these two lines.
        UseWmi("single.wmi", "[Win32_Processor]" & vbLf & "Name = ""Only CPU""" & vbLf & "[Win32_DiskDrive]" & vbLf & "Model = ""Stick""" & vbLf & "InterfaceType = ""USB""")
        Assert.Equal({"Basic Hardware information", "  Central Processing Unit(CPU): Only CPU"}, Category("hardwareinfo"))
    End Sub

    <Fact>
    Public Sub MainboardListsBoardBusesAndInterfaces()
        Dim lines As List(Of String) = Category("mainboard")
        ' The board lines come first and in this order; the onboard devices and buses follow,
        ' indented.
        Assert.Equal({"Manufacturer: Contoso", "Model: Board X1", "Product: X1-MB"}, lines.Take(3))
        Assert.Contains("  Onboard LAN", lines)
        Assert.Contains("    Bus Type: PCI Bus", lines)
        Assert.Contains("    USB 3.0 eXtensible Host Controller", lines)
    End Sub

    <Fact>
    Public Sub BiosListsEachBiosWithItsCharacteristics()
        Dim lines As List(Of String) = Category("bios")
        ' One line with this label for each BIOS, and machine.wmi holds two.
        Assert.Equal(2, lines.Where(Function(l) l.StartsWith("制造商：")).Count())
        Assert.Contains("  支持Plug and Play", lines)
        Assert.Contains("  支持USB", lines)
        ' The date is built as UTC midnight and converted with ToLocalTime and CStr, so the
        ' expected text follows the host's time zone and culture, just as the window's output
        ' does.
        Assert.Contains("发布日期：" & CStr(New DateTime(2024, 3, 1, 0, 0, 0, DateTimeKind.Utc).ToLocalTime), lines)
    End Sub

    <Fact>
    Public Sub CpuListsEachProcessorAndKeepsTheLinesOfOneThatLacksProperties()
        Dim lines As List(Of String) = Category("cpu")
        Assert.Equal("Intel(R) Core(TM) i7-860 CPU @ 2.80GHz", lines(0))
        Assert.Contains("  Architecture: x64", lines)
        Assert.Contains("  Max Clock Speed: 2801 MHz", lines)
        Assert.Contains("  L3 Cache Size: 8MB", lines)
        Assert.Contains("  Current Voltage: 1.2 V", lines)
        Dim amd As List(Of String) = lines.SkipWhile(Function(l) l <> "AMD Ryzen 5 3600 6-Core Processor").ToList()
        ' amd runs from the AMD line to the end, so the lines before it are the Intel processor's.
        ' If Intel gives n lines, Count is 2n and amd.Count is n. A processor that lacks
        ' properties therefore still keeps all its lines.
        Assert.Equal(lines.Count - amd.Count, amd.Count)
        Assert.Contains("  Number Of Cores: 6", amd)
        ' A missing value leaves its line in place with nothing between the label and the unit,
        ' hence the two spaces.
        Assert.Contains("  Max Clock Speed:  MHz", amd)
        Assert.Contains("  Current Clock Speed: 3600 MHz", amd)
    End Sub

    <Fact>
    Public Sub MemoryListsEachModule()
        Dim lines As List(Of String) = Category("memory")
        ' The first module's lines come first and in this fixed order.
        Assert.Equal({"BANK 0 DIMM0", "  Capacity: 8GB", "  Speed: 1333 MHz", "  Manufacturer: Kingston", "  Part Number: KHX1333"}, lines.Take(5))
        Assert.Contains("BANK 1 DIMM1", lines)
        Assert.Contains("  Capacity: 4GB", lines)
    End Sub

    <Fact>
    Public Sub DrivesListEachDiskWithItsGeometry()
        Dim lines As List(Of String) = Category("drive")
        ' The group header comes first, then each disk with its model and interface, then its
        ' details one level deeper.
        Assert.Equal({"磁盘驱动器", "  WDC WD10EZEX (IDE)", "    索引号： 0"}, lines.Take(3))
        Assert.Contains("    容量： 953867 MB", lines)
        Assert.Contains("      磁头数： 255", lines)
        Assert.Contains("  Samsung SSD 860 (SCSI)", lines)
    End Sub

    <Fact>
    Public Sub LogicalDisksShowSizeAndFreeSpace()
        Dim lines As List(Of String) = Category("logicaldisk")
        ' Size and free space are both shown in MB on one line, followed by file system and volume
        ' label.
        Assert.Equal({"C: Local Fixed Disk", "  容量： 102400 MB (剩余 51200MB)", "  文件系统： NTFS", "  卷标： System@Home"}, lines.Take(4))
        ' Skip to the D: entry, then check its first two lines the same way as C:.
        Assert.Equal({"D: Local Fixed Disk", "  容量： 204800 MB (剩余 10240MB)"}, lines.Skip(lines.IndexOf("D: Local Fixed Disk")).Take(2))
    End Sub

    <Fact>
    Public Sub VideoListsAdaptersAndMonitors()
        Dim lines As List(Of String) = Category("video")
        Assert.Contains("  NVIDIA GeForce GTX 1060", lines)
        Assert.Contains("    显存： 3072 MB", lines)
        Assert.Contains("  Intel(R) HD Graphics 630", lines)
        Assert.Contains("  Second Monitor", lines)
    End Sub

    <Fact>
    Public Sub AudioListsEachDevice()
        Assert.Equal({"声卡 Realtek High Definition Audio", "  制造商： Realtek", "  驱动ID： HDAUDIO\FUNC_01", "  工作状态： OK", "声卡 NVIDIA High Definition Audio"},
                     Category("audio").Take(5))
    End Sub

    <Fact>
    Public Sub NetworkListsIpEnabledConfigurationsAndEveryAdapter()
        Dim lines As List(Of String) = Category("network")
        ' All addresses of one configuration go on a single line, separated by spaces, IPv6
        ' included.
        Assert.Contains("    IP地址：  192.168.1.5 fe80::1", lines)
        Assert.Contains("  [00000002] Wireless Adapter", lines)
        ' WAN Miniport must not show with a bracketed index among the configurations, yet it must
        ' still appear as a plain adapter entry.
        Assert.DoesNotContain("  [00000003] WAN Miniport (IP)", lines)
        Assert.Contains("  WAN Miniport (IP)", lines)
    End Sub

    <Fact>
    Public Sub ExternalDevicesListKeyboardsMiceAndPrinters()
        Dim lines As List(Of String) = Category("external")
        Assert.Contains("  型号： USB Input Device", lines)
        Assert.Contains("  接口类型： USB", lines)
        Assert.Contains("  Network Printer", lines)
        ' Printer details sit one level below the printer name.
        Assert.Contains("    共享名称： print1", lines)
    End Sub
End Class
