' Fills a TreeView with video, monitor, sound and network device details read through WMI queries
' on the shared objWMI object. Each public method adds a category node, runs a Win32_* query, and
' for each returned instance adds a device node, queues its labelled property strings into the
' shared ObjAL list, then calls AddChildNodeValue with that device node. For each device, the
' strings are queued before that call. The WMI objects are late bound, so property names are
' resolved at run time. GetVideoArchitecture and GetVideoMemoryType turn numeric WMI codes into
' display text.
Imports System.Windows.Forms
Imports System.Security.Cryptography

Namespace SystemInfo
Partial Module Module1

    Partial Public Class GetHardwareInfo
        '######################################################################################################################################
        '显示设备信息
        Public Sub GetVideo(ByVal TreeViewName As TreeView)
            ' With On Error Resume Next, a failing statement, such as reading a property that a
            ' given adapter lacks, is skipped and execution goes on with the next line. One bad
            ' value does not stop the tree from being filled.
            On Error Resume Next
            objTreeNode1 = New TreeNode("显示卡", 0, 0)
            TreeViewName.Nodes.Add(objTreeNode1)
            ' colItems and objItem are shared fields that every query in this class reuses; each
            ' query overwrites colItems.
            colItems = objWMI.ExecQuery("SELECT * From Win32_VideoController")
            For Each objItem In colItems
                ' Each adapter gets its own child node under the category node; objTreeNode2 is
                ' then reused for the next adapter.
                objTreeNode2 = New TreeNode(objItem.Name, 0, 0)
                objTreeNode1.Nodes.Add(objTreeNode2)
                ' Every queued string ends with an "@" and a digit suffix, which is passed along
                ' unchanged with the label text.
                ObjAL.Add("公司： " & objItem.AdapterCompatibility & "@7")
                ObjAL.Add("视频处理器： " & objItem.VideoProcessor & "@1")
                ' AdapterRAM is in bytes. Dividing by 1024 twice gives megabytes as a Double, and
                ' CInt rounds that to a whole number: 1610612736 bytes gives 1536 MB.
                ObjAL.Add("显存： " & CInt(objItem.AdapterRAM / 1024 / 1024) & " MB" & "@1")
                ObjAL.Add("显存类型： " & GetVideoMemoryType(objItem.VideoMemoryType) & "@1")
                ObjAL.Add("DAC类型： " & objItem.AdapterDACType & "@1")
                ObjAL.Add("配置文件： " & objItem.InfFilename & "（" & objItem.InfSection & "）" & "@2")
                ObjAL.Add("驱动文件： " & objItem.InstalledDisplayDrivers & "@2")
                ObjAL.Add("驱动版本： " & objItem.DriverVersion & "@2")
                ' DriverDate is a DMTF datetime string; the converter turns it into a DateTime,
                ' which the next line concatenates using the current culture's date format.
                dtmDate = System.Management.ManagementDateTimeConverter.ToDateTime(objItem.DriverDate)
                ObjAL.Add("驱动日期： " & dtmDate & "@3")
                ObjAL.Add("PNP驱动ID： " & objItem.PNPDeviceID & "@2")
                ObjAL.Add("视频类型： " & GetVideoArchitecture(objItem.VideoArchitecture) & "@4")
                ObjAL.Add("分辨率： " & objItem.CurrentHorizontalResolution & " * " & objItem.CurrentVerticalResolution & " 像素" & "@4")
                ObjAL.Add("当前颜色数量： " & objItem.CurrentNumberOfColors & "@4")
                ObjAL.Add("刷新率有效范围： " & objItem.MinRefreshRate & " - " & objItem.MaxRefreshRate & " Hz" & "@4")
                ObjAL.Add("当前刷新率： " & objItem.CurrentRefreshRate & " Hz" & "@4")
                ObjAL.Add("颜色： " & objItem.CurrentBitsPerPixel & " 位" & "@5")
                ObjAL.Add("有效性： " & GetAvailability(objItem.Availability) & "@4")
                ' Called once per adapter, after all of that adapter's strings have been queued.
                AddChildNodeValue(objTreeNode2)
            Next

            ' The monitor category is added after every video adapter has been processed, so it
            ' appears below them in the tree.
            objTreeNode1 = New TreeNode("监示器", 6, 6)
            TreeViewName.Nodes.Add(objTreeNode1)
            colItems = objWMI.ExecQuery("SELECT * From Win32_DesktopMonitor")
            For Each objItem In colItems
                objTreeNode2 = New TreeNode(objItem.Name, 6, 6)
                objTreeNode1.Nodes.Add(objTreeNode2)
                ObjAL.Add("制造商： " & objItem.MonitorManufacturer & "@7")
                ObjAL.Add("分辨率： " & objItem.ScreenWidth & " * " & objItem.ScreenHeight & " 像素" & "@4")
                ObjAL.Add("解析度： " & objItem.PixelsPerXLogicalInch & " * " & objItem.PixelsPerYLogicalInch & " 像素/英寸" & "@4")
                ObjAL.Add("PNP驱动ID： " & objItem.PNPDeviceID & "@4")
                ObjAL.Add("有效性： " & GetAvailability(objItem.Availability) & "@4")
                AddChildNodeValue(objTreeNode2)
            Next
        End Sub
        ''' <summary>
        ''' Maps the WMI VideoArchitecture code to a name. Code 2 and any unlisted value both return
        ''' "Unknown": 160 gives "PC-98", but 13 gives "Unknown".
        ''' </summary>
        Private Function GetVideoArchitecture(ByVal VideoArchitectureID As UInt16) As String
            Select Case VideoArchitectureID
                Case 1
                    Return ("Other")
                Case 2
                    Return ("Unknown")
                Case 3
                    Return ("CGA")
                Case 4
                    Return ("EGA")
                Case 5
                    Return ("VGA")
                Case 6
                    Return ("SVGA")
                Case 7
                    Return ("MDA")
                Case 8
                    Return ("HGC")
                Case 9
                    Return ("MCGA")
                Case 10
                    Return ("8514A")
                Case 11
                    Return ("XGA")
                Case 12
                    Return ("Linear Frame Buffer")
                Case 160
                    Return ("PC-98")
                Case Else
                    Return ("Unknown")
            End Select
        End Function
        ''' <summary>
        ''' Uses the same pattern for VideoMemoryType: 12 gives "SDRAM", while 2, 0 or 14 all give
        ''' "Unknown".
        ''' </summary>
        Private Function GetVideoMemoryType(ByVal VideoMemoryTypeID As UInt16) As String
            Select Case VideoMemoryTypeID
                Case 1
                    Return ("Other")
                Case 2
                    Return ("Unknown")
                Case 3
                    Return ("VRAM")
                Case 4
                    Return ("DRAM")
                Case 5
                    Return ("SRAM")
                Case 6
                    Return ("WRAM")
                Case 7
                    Return ("EDO RAM")
                Case 8
                    Return ("Burst Synchronous DRAM")
                Case 9
                    Return ("Pipelined Burst SRAM")
                Case 10
                    Return ("CDRAM")
                Case 11
                    Return ("3DRAM")
                Case 12
                    Return ("SDRAM")
                Case 13
                    Return ("SGRAM")
                Case Else
                    Return ("Unknown")
            End Select
        End Function
        '######################################################################################################################################
        '音频设备
        Public Sub GetAudio(ByVal TreeViewName As TreeView)
            ' Unlike the other public methods here, this one has no On Error Resume Next. An error
            ' from the query or from a property read goes up to the caller. Each sound device
            ' becomes its own top-level node rather than a child of a category node.
            colItems = objWMI.ExecQuery("SELECT * From Win32_SoundDevice")
            For Each objItem In colItems
                objTreeNode1 = New TreeNode("声卡 " & objItem.Name, 0, 0)
                TreeViewName.Nodes.Add(objTreeNode1)
                ObjAL.Add("制造商： " & objItem.Manufacturer & "@1")
                ObjAL.Add("驱动ID： " & objItem.DeviceID & "@2")
                ObjAL.Add("工作状态： " & objItem.Status & "@2")
                AddChildNodeValue(objTreeNode1)
            Next
        End Sub
        '######################################################################################################################################
        '网络设备
        Public Sub GetNetWork(ByVal TreeViewName As TreeView)
            On Error Resume Next
            ' ipaddr is a scratch buffer reused for the IP, subnet and gateway lists. It is
            ' emptied after each use so that entries from one list or adapter do not carry into
            ' the next.
            Dim ipaddr = ""
            objTreeNode1 = New TreeNode("网络适配器配置", 0, 0)
            TreeViewName.Nodes.Add(objTreeNode1)
            ' Only configurations with IP enabled are returned, so adapters without IP bound are
            ' left out of this category.
            colItems = objWMI.ExecQuery("SELECT * From Win32_NetworkAdapterConfiguration Where IPEnabled = True")
            For Each objItem In colItems
                objTreeNode2 = New TreeNode(objItem.Caption, 1, 1)
                objTreeNode1.Nodes.Add(objTreeNode2)
                ObjAL.Add("MAC地址： " & objItem.MACAddress & "@2")
                For Each temp In objItem.IPAddress
                    ipaddr = ipaddr & " " & temp
                Next
                ObjAL.Add("IP地址： " & ipaddr & "@2")
                ipaddr = ""
                For Each temp In objItem.IPSubnet
                    ipaddr = ipaddr & " " & temp
                Next
                ObjAL.Add("子网掩码： " & ipaddr & "@2")
                ipaddr = ""
                For Each temp In objItem.DefaultIPGateway
                    ipaddr = ipaddr & " " & temp
                Next
                ObjAL.Add("网关地址： " & ipaddr & "@2")
                ' This reset gives the next adapter's IP list an empty buffer, since the first
                ' loop appends to whatever ipaddr holds.
                ipaddr = ""
                ObjAL.Add("DNS主机名： " & objItem.DNSHostName & "@2")
                ObjAL.Add("DNS域名： " & objItem.DNSDomain & "@2")
                AddChildNodeValue(objTreeNode2)
            Next

            objTreeNode1 = New TreeNode("网络适配器", 3, 3)
            TreeViewName.Nodes.Add(objTreeNode1)
            ' Unlike the configuration query above, this query has no IPEnabled filter, so it
            ' lists adapters whether or not IP is bound.
            colItems = objWMI.ExecQuery("SELECT * From Win32_NetworkAdapter")
            For Each objItem In colItems
                objTreeNode2 = New TreeNode(objItem.Name, 1, 1)
                objTreeNode1.Nodes.Add(objTreeNode2)
                ObjAL.Add("适配器类型： " & objItem.AdapterType & "@2")
                ObjAL.Add("制造商： " & objItem.Manufacturer & "@4")
                ObjAL.Add("MAC地址： " & objItem.MACAddress & "@2")
                ObjAL.Add("网络连接ID： " & objItem.NetConnectionID & "@2")
                AddChildNodeValue(objTreeNode2)
            Next


            ' The modems are counted first so that the modem category node is added only when at
            ' least one modem exists. i is a shared counter, so it is reset before counting.
            i = 0
            colItems = objWMI.ExecQuery("SELECT * From Win32_POTSModem")
            For Each objItem In colItems
                i = i + 1
            Next
            If i > 0 Then
                objTreeNode1 = New TreeNode("调制解调器", 5, 5)
                TreeViewName.Nodes.Add(objTreeNode1)
                ' The query runs a second time because the first pass only counted the results and
                ' built no nodes.
                colItems = objWMI.ExecQuery("SELECT * From Win32_POTSModem")
                For Each objItem In colItems
                    objTreeNode2 = New TreeNode(objItem.Name, 5, 5)
                    objTreeNode1.Nodes.Add(objTreeNode2)
                    ObjAL.Add("型号： " & objItem.Model & "@2")
                    AddChildNodeValue(objTreeNode2)
                Next
            End If

        End Sub
    End Class
End Module
'#########################################################################################################################################
End Namespace
