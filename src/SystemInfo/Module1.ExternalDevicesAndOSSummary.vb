Imports System.Management
Namespace SystemInfo
Partial Module Module1
    Partial Public Class GetHardwareInfo

        Public Sub GetExtral(ByVal TreeViewName As TreeView)
            ' Any statement that raises an error is skipped, so a failing WMI query or property
            ' leaves that section partly filled instead of stopping the method.
            On Error Resume Next
            '键盘
            objTreeNode1 = New TreeNode("键盘", 0, 0)
            TreeViewName.Nodes.Add(objTreeNode1)
            colItems = objWMI.ExecQuery("SELECT * From Win32_Keyboard")
            ' Each property line is queued in ObjAL, and AddChildNodeValue is called once per
            ' keyboard under the keyboard node.
            For Each objItem In colItems
                ObjAL.Add("型号： " & objItem.Description & "@0")
                ObjAL.Add("功能键数量： " & objItem.NumberOfFunctionKeys & "@1")
                ObjAL.Add("Layout： " & objItem.Layout & "@1")
                ObjAL.Add("驱动号： " & objItem.DeviceID & "@1")
                AddChildNodeValue(objTreeNode1)
            Next
            '鼠标
            objTreeNode1 = New TreeNode("鼠标", 2, 2)
            TreeViewName.Nodes.Add(objTreeNode1)
            colItems = objWMI.ExecQuery("SELECT * From Win32_PointingDevice")
            For Each objItem In colItems
                ObjAL.Add("型号： " & objItem.Name & "@2")
                ObjAL.Add("制造商： " & objItem.Manufacturer & "@3")
                ObjAL.Add("接口类型： " & GetDeviceInterface(objItem.DeviceInterface) & "@5")
                ObjAL.Add("按键数： " & objItem.NumberOfButtons & "@1")
                ObjAL.Add("配置文件： " & objItem.InfFileName & "（" & objItem.InfSection & "）" & "@1")
                ObjAL.Add("驱动号： " & objItem.DeviceID & "@1")
                AddChildNodeValue(objTreeNode1)
            Next
            '打印机
            i = 0
            colItems = objWMI.ExecQuery("SELECT * From Win32_Printer")
            For Each objItem In colItems
                i = i + 1
            Next
            If i > 0 Then
                objTreeNode1 = New TreeNode("打印机", 4, 4)
                TreeViewName.Nodes.Add(objTreeNode1)
                colItems = objWMI.ExecQuery("SELECT * From Win32_Printer")
                For Each objItem In colItems
                    ' Each printer gets its own child node, and its properties go under that node
                    ' instead of the root.
                    objTreeNode2 = New TreeNode(objItem.Name, 4, 4)
                    objTreeNode1.Nodes.Add(objTreeNode2)
                    ObjAL.Add("端口： " & objItem.PortName & "@5")
                    ObjAL.Add("是否为默认打印机： " & objItem.Default & "@6")
                    ObjAL.Add("是否为网络打印机： " & objItem.Network & "@6")
                    ObjAL.Add("共享名称： " & objItem.ShareName & "@7")
                    AddChildNodeValue(objTreeNode2)
                Next
            End If

        End Sub
        '得到输入设备接口类型
        Private Function GetDeviceInterface(ByVal DeviceInterfaceID As UInt16) As String
            ' Unlisted codes fall back to "Unknown", the same text as code 2.
            Select Case DeviceInterfaceID
                Case 1
                    Return "Other"
                Case 2
                    Return "Unknown"
                Case 3
                    Return "Serial"
                Case 4
                    Return "PS/2"
                Case 5
                    Return "Infrared"
                Case 6
                    Return "HP-HIL"
                Case 7
                    Return "Bus mouse"
                Case 8
                    Return "ADB (Apple Desktop Bus)"
                Case 160
                    Return "Bus mouse DB-9"
                Case 161
                    Return "Bus mouse micro-DIN"
                Case 162
                    Return "USB"
                Case Else
                    Return "Unknown"
            End Select
        End Function
        Private Function GetAvailability(ByVal AvailabilityID As UInt16) As String
            Select Case AvailabilityID
                Case 1
                    Return "其它"
                Case 2
                    Return "未知"
                Case 3
                    Return "正在运行/全功率"
                Case 4
                    Return "警告"
                Case 5
                    Return "测试中"
                Case 6
                    Return "不可用的"
                Case 7
                    Return "断电"
                Case 8
                    Return "离线"
                Case 9
                    Return "离线责任"
                Case 10
                    Return "降频"
                Case 11
                    Return "未安装"
                Case 12
                    Return "安装错误"
                Case 13
                    Return "节电模式 - 未知"
                Case 14
                    Return "节电模式 - 低功率模式"
                Case 15
                    Return "节电模式 - 标准"
                Case 16
                    Return "功率循环"
                Case 17
                    Return "节电模式 - 警告"
                Case Else
                    Return "未知"
            End Select
        End Function
    End Class

    Partial Public Class GetOSInfo
        Sub New()
        End Sub
        '操作系统概况
        Public Sub GetOSSummary(ByVal TreeViewName As TreeView)
            ' Errors are skipped statement by statement, so each node below is added independently
            ' of failures before it.
            On Error Resume Next
            Dim CSDate As Byte()
            Dim CL As DateTime
            Dim CSKey As Microsoft.Win32.RegistryKey
            '计算机信息
            colItems = objWMI.ExecQuery("SELECT * From Win32_ComputerSystem")
            For Each objItem In colItems
                TreeViewName.Nodes.Add(New TreeNode("计算机系统：" & objItem.Manufacturer & " " & objItem.Model, 0, 0))
                TreeViewName.Nodes.Add(New TreeNode("系统类型： " & objItem.SystemType & "（" & GetPCSystemType(objItem.PCSystemType) & "）", 0, 0))
                TreeViewName.Nodes.Add(New TreeNode("计算机名称： " & objItem.Name, 1, 1))
            Next
            TreeViewName.Nodes.Add(New TreeNode("当前用户名：" & Environment.UserName, 2, 2))
            '操作系统信息
            colItems = objWMI.ExecQuery("SELECT * From Win32_OperatingSystem")
            For Each objItem In colItems
                TreeViewName.Nodes.Add(New TreeNode("操作系统：" & objItem.Caption & " (" & objItem.CSDVersion & ")", 3, 3))
            Next
            ' objItem still holds the last operating system returned by the loop above.
            dtmDate = ManagementDateTimeConverter.ToDateTime(objItem.InstallDate)
            TreeViewName.Nodes.Add(New TreeNode("系统安装日期：" & dtmDate, 4, 4))
            TreeViewName.Nodes.Add(New TreeNode("IE 信息： " & getIEVersion(), 5, 5))
            TreeViewName.Nodes.Add(New TreeNode("DirectX信息： " & getDXVersion(), 6, 6))
            ' TickCount is the number of milliseconds since the system started. For example,
            ' 90061000 ms shows as 1天1小时1分1秒. It turns negative after about 24.9 days, so it is
            ' read as unsigned, which counts to about 49.7 days.
            Dim Nod As TimeSpan = TimeSpan.FromMilliseconds(Environment.TickCount And &HFFFFFFFFL)
            TreeViewName.Nodes.Add(New TreeNode("系统已运行：" & Nod.Days & "天" & Nod.Hours & "小时" & Nod.Minutes & "分" & Nod.Seconds & "秒", 4, 4))
            '上次关机时间
            CSKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Control\Windows")
            CSDate = CSKey.GetValue("ShutdownTime", "")
            CSKey.Close()
            ' ShutdownTime is read as FILETIME ticks, which count 100 ns units from 1601-01-01
            ' UTC. CL starts at DateTime.MinValue (year 1), so the ticks are added first and the
            ' base is then moved forward 1600 years. A value of 0 gives 1601-01-01 00:00.
            CL = CL.AddTicks(BitConverter.ToInt64(CSDate, 0))
            CL = CL.AddYears(1600)
            ' CL has Unspecified kind, so ToLocalTime treats it as UTC and shifts it to the local
            ' zone.
            CL = CL.ToLocalTime()
            TreeViewName.Nodes.Add(New TreeNode("上次关机时间：" & CL.ToString, 4, 4))

        End Sub
        'IE 版本
        Private Function getIEVersion() As String
            Try
                getIEVersion = Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Internet Explorer", "Version", Nothing)
                Dim getIEVersionMV As Microsoft.Win32.RegistryKey
                getIEVersionMV = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Internet Settings")
                ' VB compares Nothing as equal to "", so a missing MinorVersion adds no
                ' parentheses.
                If getIEVersionMV.GetValue("MinorVersion") <> "" Then
                    getIEVersion = getIEVersion & " (" & getIEVersionMV.GetValue("MinorVersion") & ")"
                End If
                getIEVersionMV.Close()
                Return getIEVersion
            Catch
                Return ""
            End Try
        End Function
        'DirectX  版本
        Private Function getDXVersion() As String
            Try
                Dim i As Byte
                Dim bVals() As Byte
                Dim Vals As String = ""
                bVals = Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\MICROSOFT\DirectX", "InstalledVersion", Nothing)
                ' Nonzero bytes are joined as decimal numbers with no separator. For example,
                ' bytes {4,0,9,0} give "49".
                For i = LBound(bVals) To UBound(bVals)
                    If Not bVals(i) = 0 Then
                        Vals = Vals & bVals(i)
                    End If
                Next
                ' A missing Version value concatenates as empty and leaves " ()".
                Vals = Vals & " (" & Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\MICROSOFT\DirectX", "Version", Nothing) & ")"
                Return "DirectX " & Vals
            Catch
                Return ""
            End Try
        End Function
    End Class
End Module
End Namespace
