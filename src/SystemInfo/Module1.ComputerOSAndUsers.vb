' Fills a WinForms TreeView with WMI data about the computer, the operating system and the user
' accounts, one public method per WMI class. Each public method runs a WQL query through objWMI,
' walks the returned instances late-bound through objItem, and appends a labelled node for each
' property it reads. Coded properties go through the private lookup functions. colItems, objItem,
' temp, objTreeNode1 and ObjAL are not declared in these methods, so every call overwrites the
' same shared variables. Nodes are only ever appended, so calling a method twice on the same tree
' shows the data twice.
Imports Microsoft.Win32
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports DevComponents.DotNetBar
Imports System.Runtime.InteropServices
Imports System.Management
Imports System

Namespace SystemInfo
Partial Module Module1
#Region "GetSystemInformation"
    Partial Public Class GetOSInfo
#Region "Method"
        '获取计算机系统
        Public Sub GetComputerSystem(ByVal TreeViewName As TreeView)
            ' With Resume Next, a statement that throws is skipped and the loop carries on, so a
            ' property that fails to read drops only its own node.
            On Error Resume Next
            ' Win32_ComputerSystem normally yields one instance, so the loop usually runs once;
            ' with several instances each gets a full flat block of root nodes.
            colItems = objWMI.ExecQuery("SELECT * From Win32_ComputerSystem")
            For Each objItem In colItems
                ' The two numbers are the image index and the selected image index, kept equal so
                ' the icon stays the same when a row is selected; rows share an index to group
                ' them visually.
                TreeViewName.Nodes.Add(New TreeNode("系统： " & objItem.Manufacturer & " " & objItem.Model, 0, 0))
                TreeViewName.Nodes.Add(New TreeNode("类型： " & objItem.SystemType & " " & objItem.Description, 0, 0))
                TreeViewName.Nodes.Add(New TreeNode("PC系统类型： " & GetPCSystemType(objItem.PCSystemType), 0, 0))

                TreeViewName.Nodes.Add(New TreeNode("处理器个数： " & objItem.NumberOfProcessors, 1, 1))

                TreeViewName.Nodes.Add(New TreeNode("计算机名称： " & objItem.Name, 2, 2))
                TreeViewName.Nodes.Add(New TreeNode("主所有者： " & objItem.PrimaryOwnerName, 2, 2))
                TreeViewName.Nodes.Add(New TreeNode("当前用户名： " & objItem.UserName, 2, 2))
                ' CurrentTimeZone is WMI's offset from UTC in minutes and is shown raw, with no
                ' unit added.
                TreeViewName.Nodes.Add(New TreeNode("当前时区： " & objItem.CurrentTimeZone, 3, 3))
                TreeViewName.Nodes.Add(New TreeNode("启动状态： " & objItem.BootupState, 4, 4))
                TreeViewName.Nodes.Add(New TreeNode("唤醒类型： " & WakeUpType(objItem.WakeUpType), 5, 5))
                TreeViewName.Nodes.Add(New TreeNode("管理员密码状态： " & AdminPasswordStatus(objItem.AdminPasswordStatus), 6, 6))
                TreeViewName.Nodes.Add(New TreeNode("域角色： " & DomainRole(objItem.DomainRole), 7, 7))
                TreeViewName.Nodes.Add(New TreeNode("域名： " & objItem.Domain, 7, 7))
                TreeViewName.Nodes.Add(New TreeNode("工作组： " & objItem.Workgroup, 7, 7))
                TreeViewName.Nodes.Add(New TreeNode("网络服务是否打开： " & objItem.NetworkServerModeEnabled, 7, 7))
            Next
        End Sub
        ''' <summary>
        ''' Maps the WMI PCSystemType code to a Chinese label; any code above 8 returns an empty
        ''' string, so the node shows only its caption, e.g. 9 gives "PC系统类型： ".
        ''' </summary>
        Private Shared Function GetPCSystemType(ByVal Value As Byte) As String
            Select Case Value
                Case 0
                    Return "未指定"
                Case 1
                    Return "桌面计算机"
                Case 2
                    Return "移动计算机"
                Case 3
                    Return "工作站"
                Case 4
                    Return "企业服务器"
                Case 5
                    Return "SOHO服务器"
                Case 6
                    Return "请求PC"
                Case 7
                    Return "性能服务器"
                Case 8
                    Return "最大角色"
                Case Else
                    Return ""
            End Select
        End Function
        ''' <summary>
        ''' Same pattern for WakeUpType: codes 0 to 8 have labels and anything else yields an empty
        ''' string.
        ''' </summary>
        Private Shared Function WakeUpType(ByVal Value As Short) As String
            Select Case Value
                Case 0
                    Return "保留的"
                Case 1
                    Return "其它的"
                Case 2
                    Return "未知的"
                Case 3
                    Return "APM时间控制器"
                Case 4
                    Return "Modem铃声"
                Case 5
                    Return "远程局域网"
                Case 6
                    Return "电源开关"
                Case 7
                    Return "PCI PME#"
                Case 8
                    Return "交流电源恢复"
                Case Else
                    Return ""
            End Select
        End Function
        ''' <summary>
        ''' Codes 0 to 3 are labelled; any other value gives an empty string.
        ''' </summary>
        Private Shared Function AdminPasswordStatus(ByVal Value As Short) As String
            Select Case Value
                Case 0
                    Return "已关闭"
                Case 1
                    Return "已打开"
                Case 2
                    Return "没有执行"
                Case 3
                    Return "未知的"
                Case Else
                    Return ""
            End Select
        End Function
        ''' <summary>
        ''' Covers DomainRole codes 0 to 5; values outside that range come back empty.
        ''' </summary>
        Private Shared Function DomainRole(ByVal Value As Short) As String
            Select Case Value
                Case 0
                    Return "标准工作站"
                Case 1
                    Return "成员工作站"
                Case 2
                    Return "标准服务器"
                Case 3
                    Return "成员服务器"
                Case 4
                    Return "备份域控制器"
                Case 5
                    Return "主域控制器"
                Case Else
                    Return ""
            End Select
        End Function

        '获取操作系统
        Public Sub GetOperatingSystem(ByVal TreeViewName As TreeView)
            On Error Resume Next
            ' Runs the same way as the computer-system query: one node block per returned
            ' instance, with errors skipped line by line.
            colItems = objWMI.ExecQuery("SELECT * From Win32_OperatingSystem")
            For Each objItem In colItems
                TreeViewName.Nodes.Add(New TreeNode("名称： " & objItem.Caption & " (" & objItem.CSDVersion & ")", 0, 0))
                TreeViewName.Nodes.Add(New TreeNode("版本： " & objItem.Version, 0, 0))
                TreeViewName.Nodes.Add(New TreeNode("升级包主版本： " & objItem.ServicePackMajorVersion, 0, 0))
                TreeViewName.Nodes.Add(New TreeNode("升级包次版本： " & objItem.ServicePackMinorVersion, 0, 0))

                TreeViewName.Nodes.Add(New TreeNode("制造商： " & objItem.Manufacturer, 2, 2))
                TreeViewName.Nodes.Add(New TreeNode("制造类型： " & objItem.BuildType, 1, 1))
                TreeViewName.Nodes.Add(New TreeNode("设置码： " & objItem.CodeSet, 1, 1))
                TreeViewName.Nodes.Add(New TreeNode("国别码： " & objItem.CountryCode, 1, 1))

                TreeViewName.Nodes.Add(New TreeNode("注册组织： " & objItem.Organization, 2, 2))
                TreeViewName.Nodes.Add(New TreeNode("注册用户： " & objItem.RegisteredUser, 2, 2))
                TreeViewName.Nodes.Add(New TreeNode("用户数： " & objItem.NumberOfUsers & " 个", 2, 2))

                TreeViewName.Nodes.Add(New TreeNode("最大进程数： " & objItem.MaxNumberOfProcesses, 3, 3))
                ' WMI reports this size in kilobytes, so it is divided by 1024 for megabytes; "/"
                ' is floating division and CInt rounds half to even, e.g. 2560 KB gives 2.5, which
                ' becomes 2 MB.
                TreeViewName.Nodes.Add(New TreeNode("最大进程内存容量： " & CInt(objItem.MaxProcessMemorySize / 1024) & " MB", 3, 3))

                ' temp holds the free amount so that the total and the free value can share one
                ' node; it is reused for virtual memory below.
                temp = CStr(CInt(objItem.FreePhysicalMemory / 1024))
                TreeViewName.Nodes.Add(New TreeNode("物理内存： " & CInt(objItem.TotalVisibleMemorySize / 1024) & " MB (剩余 " & temp & " MB)", 4, 4))

                temp = CStr(CInt(objItem.FreeVirtualMemory / 1024))
                TreeViewName.Nodes.Add(New TreeNode("虚拟内存： " & CInt(objItem.TotalVirtualMemorySize / 1024) & " MB (剩余 " & temp & " MB)", 4, 4))

                ' FreeSpaceInPagingFiles is also in kilobytes and is rounded to megabytes the same
                ' way.
                TreeViewName.Nodes.Add(New TreeNode("页面文件剩余空间： " & CInt(objItem.FreeSpaceInPagingFiles / 1024) & " MB", 4, 4))

                TreeViewName.Nodes.Add(New TreeNode("系统所在分区： " & objItem.SystemDrive, 5, 5))
                TreeViewName.Nodes.Add(New TreeNode("Windows目录： " & objItem.WindowsDirectory, 5, 5))
                TreeViewName.Nodes.Add(New TreeNode("系统目录： " & objItem.SystemDirectory, 5, 5))
            Next
        End Sub

        '获取用户帐户
        Public Sub GetUserAccount(ByVal TreeViewName As TreeView)
            On Error Resume Next
            colItems = objWMI.ExecQuery("SELECT * From Win32_UserAccount")
            For Each objItem In colItems
                ' Each account becomes a root node named after the account, and its details are
                ' hung beneath it.
                objTreeNode1 = New TreeNode(objItem.Name, 0, 0)
                TreeViewName.Nodes.Add(objTreeNode1)
                ' Detail lines are queued in ObjAL rather than added directly; each ends with "@"
                ' and a digit that is passed along with the text to AddChildNodeValue.
                ObjAL.Add("帐户说明： " & objItem.Description & "@3")
                ObjAL.Add("安全标识(SID)： " & objItem.SID & "@2")
                ObjAL.Add("域名： " & objItem.Domain & "@1")
                ObjAL.Add("状态： " & objItem.Status & "@3")
                ObjAL.Add("此账户是否已关闭： " & objItem.Disabled & "@4")
                ObjAL.Add("此账户是否已被锁定： " & objItem.Lockout & "@4")
                ObjAL.Add("是否为本地账户： " & objItem.LocalAccount & "@4")
                ObjAL.Add("密码是否可以更改： " & objItem.PasswordChangeable & "@4")
                ObjAL.Add("密码是否过期： " & objItem.PasswordExpires & "@4")
                ObjAL.Add("登录此账户是否需要密码： " & objItem.PasswordRequired & "@4")
                ' Must come after all the ObjAL.Add calls for this account, because it builds the
                ' child nodes of objTreeNode1 from what ObjAL holds; ObjAL is not cleared here.
                AddChildNodeValue(objTreeNode1)
            Next
        End Sub
#End Region
    End Class
#End Region
End Module
End Namespace
