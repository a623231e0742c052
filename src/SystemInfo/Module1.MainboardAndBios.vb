' Reads mainboard, bus, slot, port and BIOS details from WMI and shows them in a Windows Forms
' TreeView, with small lookup functions that turn numeric WMI codes into Chinese or English
' display text. GetMainboard and GetBIOS add summary lines directly as top-level nodes. They also
' build category nodes, and the detail lines for those are first queued as strings on the shared
' ObjAL list, each tagged with an @-number suffix, then handed on by calling AddChildNodeValue
' with the target node. Both methods reuse the shared colItems, objItem, objTreeNode1 and
' objTreeNode2 fields, so a category node must be assigned and added before lines are attached to
' it.
Imports System.Management
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports DevComponents.DotNetBar

Namespace SystemInfo
Partial Module Module1
    Partial Public Class GetHardwareInfo
#Region "网络连接状态"
        ''' <summary>
        ''' Maps a connection status code to Chinese display text. Codes 0 to 10 cover the states
        ''' from disabled through connecting and connected, hardware missing, disabled or faulty,
        ''' cable unplugged, and authentication in progress, succeeded or failed. Any other byte
        ''' value, 11 to 255, gives an empty string.
        ''' </summary>
        Private Function GetNetworkStatus(ByVal Number As Byte) As String
            Select Case Number

                Case 0
                    Return "已禁用"

                Case 1
                    Return "正在连接..."

                Case 2
                    Return "已连接"

                Case 3
                    Return "正在断开..."

                Case 4
                    Return "硬件不存在"

                Case 5
                    Return "硬件被禁用"

                Case 6
                    Return "硬件有故障"

                Case 7
                    Return "电缆没有插好"

                Case 8
                    Return "正在验证..."

                Case 9
                    Return "验证成功"

                Case 10
                    Return "验证失败"

                Case Else
                    Return ""

            End Select
        End Function
#End Region

#Region "获取主板信息"
        Public Sub GetMainboard(ByVal TreeViewName As System.Windows.Forms.TreeView)
            ' A failing statement, such as a query for a class this machine lacks, is skipped and
            ' execution resumes at the next line, so later sections are still built even if an
            ' earlier one fails.
            On Error Resume Next
            colItems = objWMI.ExecQuery("SELECT * From Win32_ComputerSystem") 'WMI中Win32_ComputerSystem详细資料 参看 http://msdn2.microsoft.com/en-us/library/aa394102.aspx
            For Each objItem In colItems
                ' The two integers given to each TreeNode are its image index and selected-image
                ' index in the tree's image list. Each computer-system row yields a manufacturer
                ' node and a model node at the top level.
                TreeViewName.Nodes.Add(New System.Windows.Forms.TreeNode("制造商：" & objItem.Manufacturer, 0, 0))
                TreeViewName.Nodes.Add(New System.Windows.Forms.TreeNode("型号：" & objItem.Model, 1, 1))
            Next

            colItems = objWMI.ExecQuery("SELECT * From Win32_MotherboardDevice") 'WMI中Win32_MotherboardDevice详细資料 参看 http://msdn2.microsoft.com/en-us/library/aa394399.aspx
            For Each objItem In colItems
                ' The primary and secondary bus types are joined with a semicolon into one
                ' top-level line for each motherboard device row.
                TreeViewName.Nodes.Add(New System.Windows.Forms.TreeNode("总线类型：" & objItem.PrimaryBusType & "; " & objItem.SecondaryBusType, 1, 1))
            Next

            ' For the system bus category, each Win32_Bus row becomes a child node named by its
            ' DeviceID. Its bus type and bus number lines are queued and attached to that child
            ' before the next row replaces objTreeNode2.
            objTreeNode1 = New System.Windows.Forms.TreeNode("系统总线", 3, 3)
            TreeViewName.Nodes.Add(objTreeNode1)
            colItems = objWMI.ExecQuery("SELECT * From Win32_Bus") 'WMI中Win32_Bus详细資料 参看 http://msdn2.microsoft.com/en-us/library/aa394802.aspx
            For Each objItem In colItems
                objTreeNode2 = New System.Windows.Forms.TreeNode(objItem.DeviceID, 3, 3)
                objTreeNode1.Nodes.Add(objTreeNode2)
                ' For example, BusType 5 passes through GetBusType and is queued as 总线类型：PCI
                ' Bus@1.
                ObjAL.Add("总线类型：" & GetBusType(objItem.BusType) & "@1")
                ObjAL.Add("总线数量：" & objItem.BusNum & "@1")
                AddChildNodeValue(objTreeNode2)
            Next
            ' For the IDE, slot and interface categories, each WMI row queues one line and calls
            ' AddChildNodeValue at once, against the category node itself rather than a node
            ' created per row.
            objTreeNode1 = New System.Windows.Forms.TreeNode("IDE控制器", 2, 2)
            TreeViewName.Nodes.Add(objTreeNode1)
            colItems = objWMI.ExecQuery("SELECT Name From Win32_IDEController") 'WMI中Win32_IDEController详細資料 参看 http://msdn2.microsoft.com/en-us/library/aa394373.aspx
            For Each objItem In colItems
                ObjAL.Add(objItem.Name & "@1")
                AddChildNodeValue(objTreeNode1)
            Next

            objTreeNode1 = New System.Windows.Forms.TreeNode("主板插槽", 3, 3)
            TreeViewName.Nodes.Add(objTreeNode1)
            colItems = objWMI.ExecQuery("SELECT * From Win32_SystemSlot") 'WMI中Win32_SystemSlot详細資料 参看 http://msdn2.microsoft.com/en-us/library/aa394714.aspx
            For Each objItem In colItems
                ' Each slot line pairs its designation with usage text; for example, CurrentUsage
                ' 4 yields the designation, a dash, then 在使用, ending in @1.
                ObjAL.Add(objItem.SlotDesignation & " - " & CurrentUsageDESC(objItem.CurrentUsage) & "@1")
                AddChildNodeValue(objTreeNode1)
            Next

            ' In the interface category, objTreeNode1 stays fixed as the parent while objTreeNode2
            ' is reassigned for the USB, serial, parallel and 1394 subnodes in turn. Each batch of
            ' lines must therefore be attached before the next reassignment.
            objTreeNode1 = New System.Windows.Forms.TreeNode("主板接口", 3, 3)
            TreeViewName.Nodes.Add(objTreeNode1)
            objTreeNode2 = New System.Windows.Forms.TreeNode("USB接口信息", 4, 4)
            objTreeNode1.Nodes.Add(objTreeNode2)
            colItems = objWMI.ExecQuery("SELECT Name From Win32_USBController") 'WMI中Win32_USBController详細資料 参看 http://msdn2.microsoft.com/en-us/library/aa394515.aspx
            For Each objItem In colItems
                ObjAL.Add(objItem.Name & "@1")
                AddChildNodeValue(objTreeNode2)
            Next

            '串口信息
            objTreeNode2 = New System.Windows.Forms.TreeNode("串口信息", 5, 5)
            objTreeNode1.Nodes.Add(objTreeNode2)
            colItems = objWMI.ExecQuery("SELECT * From Win32_SerialPort") 'WMI中Win32_SerialPort详細資料 参看 http://msdn2.microsoft.com/en-us/library/aa394413.aspx
            For Each objItem In colItems
                ObjAL.Add(objItem.Name & " " & objItem.ProviderType & "@1")
                AddChildNodeValue(objTreeNode2)
            Next

            '打印端口
            objTreeNode2 = New System.Windows.Forms.TreeNode("并口信息", 6, 6)
            objTreeNode1.Nodes.Add(objTreeNode2)
            colItems = objWMI.ExecQuery("SELECT Name From Win32_ParallelPort") 'WMI中Win32_ParallelPort详細資料 参看 http://msdn2.microsoft.com/en-us/library/aa394072.aspx
            For Each objItem In colItems
                ObjAL.Add(objItem.Name & "@1")
                AddChildNodeValue(objTreeNode2)
            Next

            '1394端口
            objTreeNode2 = New System.Windows.Forms.TreeNode("1394接口信息", 6, 6)
            objTreeNode1.Nodes.Add(objTreeNode2)
            colItems = objWMI.ExecQuery("SELECT Name From Win32_1394Controller") 'WMI中Win32_1394Controller详细資料 参看 http://msdn2.microsoft.com/en-us/library/aa394067.aspx
            For Each objItem In colItems
                ObjAL.Add(objItem.Name & "@1")
                AddChildNodeValue(objTreeNode2)
            Next
        End Sub
        ''' <summary>
        ''' Turns a slot's CurrentUsage code into Chinese text: 0 reserved, 1 other, 2 unknown, 3
        ''' available, 4 in use. Any other value returns an empty string, which leaves only the
        ''' designation and the dash in the slot line.
        ''' </summary>
        Private Function CurrentUsageDESC(ByVal intValue As Int16) As String
            Select Case intValue
                Case 0
                    Return "保留的"
                Case 1
                    Return "其它的"
                Case 2
                    Return "未知的"
                Case 3
                    Return "有效的"
                Case 4
                    Return "在使用"
                Case Else
                    Return ""
            End Select
        End Function
        ''' <summary>
        ''' Translates a Win32_Bus BusType code into an English bus name. Each code from -1 through
        ''' 16 has its own name, and any value outside that range returns Unknown.
        ''' </summary>
        Private Function GetBusType(ByVal BusTypeID As Integer) As String
            Select Case BusTypeID
                Case -1
                    Return "Undefined"
                Case 0
                    Return "Internal"
                Case 1
                    Return "ISA"
                Case 2
                    Return "EISA"
                Case 3
                    Return "MicroChannel"
                Case 4
                    Return "TurboChannel"
                Case 5
                    Return "PCI Bus"
                Case 6
                    Return "VME Bus"
                Case 7
                    Return "NuBus"
                Case 8
                    Return "PCMCIA Bus"
                Case 9
                    Return "C Bus"
                Case 10
                    Return "MPI Bus"
                Case 11
                    Return "MPSA Bus"
                Case 12
                    Return "Internal Processor"
                Case 13
                    Return "Internal Power Bus"
                Case 14
                    Return "PNP ISA Bus"
                Case 15
                    Return "PNP Bus"
                Case 16
                    Return "Maximum Interface Type"
                Case Else
                    Return "Unknown"
            End Select

        End Function
#End Region

#Region "获取BIOS信息"
        Public Sub GetBIOS(ByVal TreeViewName As System.Windows.Forms.TreeView)
            On Error Resume Next
            ' This lookup table is indexed directly by BIOS characteristic code, with 40 entries
            ' for codes 0 through 39. Each entry's position must match its code for the text shown
            ' to be right.
            Dim ArrBIOSCharacteristics(39) As String
            ArrBIOSCharacteristics(0) = "保留"
            ArrBIOSCharacteristics(1) = "保留"
            ArrBIOSCharacteristics(2) = "未知"
            ArrBIOSCharacteristics(3) = "不支持BIOS特征"
            ArrBIOSCharacteristics(4) = "支持ISA"
            ArrBIOSCharacteristics(5) = "支持MCA"
            ArrBIOSCharacteristics(6) = "支持EISA"
            ArrBIOSCharacteristics(7) = "支持PCI"
            ArrBIOSCharacteristics(8) = "支持PC Card(PCMCIA)"
            ArrBIOSCharacteristics(9) = "支持Plug and Play"
            ArrBIOSCharacteristics(10) = "支持APM"
            ArrBIOSCharacteristics(11) = "BIOS可升级(Flash)"
            ArrBIOSCharacteristics(12) = "允许BIOS shadowing"
            ArrBIOSCharacteristics(13) = "支持VL-VESA"
            ArrBIOSCharacteristics(14) = "ESCD支持有效"
            ArrBIOSCharacteristics(15) = "支持CD引导"
            ArrBIOSCharacteristics(16) = "支持选择性引导"
            ArrBIOSCharacteristics(17) = "BIOS ROM可拨插"
            ArrBIOSCharacteristics(18) = "支持从PC Card(PCMCIA)引导"
            ArrBIOSCharacteristics(19) = "支持EDD(增强型磁盘驱动)规范"
            ArrBIOSCharacteristics(20) = "Int 13h - 支持NEC 9800 1.2mb (3.5, 1kBytes/Sector, 360 RPM)"
            ArrBIOSCharacteristics(21) = "Int 13h - 支持Toshiba 1.2mb (3.5, 360RPM)"
            ArrBIOSCharacteristics(22) = "Int 13h - 支持5.25 / 360 KB 软盘服务"
            ArrBIOSCharacteristics(23) = "Int 13h - 支持5.25 /1.2MB 软盘服务"
            ArrBIOSCharacteristics(24) = "Int 13h - 支持3.5 / 720 KB 软盘服务"
            ArrBIOSCharacteristics(25) = "Int 13h - 支持3.5 / 2.88 MB 软盘服务"
            ArrBIOSCharacteristics(26) = "Int 5h, 支持打印屏幕服务"
            ArrBIOSCharacteristics(27) = "Int 9h, 支持8042键盘服务"
            ArrBIOSCharacteristics(28) = "Int 14h, 支持串行服务"
            ArrBIOSCharacteristics(29) = "Int 17h, 支持打印服务"
            ArrBIOSCharacteristics(30) = "Int 10h, 支持CGA/Mono视频服务"
            ArrBIOSCharacteristics(31) = "NEC PC-98"
            ArrBIOSCharacteristics(32) = "支持ACPI"
            ArrBIOSCharacteristics(33) = "支持USB"
            ArrBIOSCharacteristics(34) = "支持AGP"
            ArrBIOSCharacteristics(35) = "支持I2O引导"
            ArrBIOSCharacteristics(36) = "支持LS-120引导"
            ArrBIOSCharacteristics(37) = "支持ATAPI ZIP Drive引导"
            ArrBIOSCharacteristics(38) = "支持1394引导"
            ArrBIOSCharacteristics(39) = "支持智能节电"

            Dim BC As Byte 'BIOS数组索引

            'Win32_BIOS详細資料请见 http://msdn2.microsoft.com/en-us/library/aa394077.aspx
            colItems = objWMI.ExecQuery("SELECT * From Win32_BIOS")
            For Each objItem In colItems
                ' Each BIOS row adds four top-level nodes: manufacturer, SMBIOS BIOS version,
                ' SMBIOS version formed as major.minor, and current language.
                TreeViewName.Nodes.Add(New System.Windows.Forms.TreeNode("制造商：" & objItem.Manufacturer, 0, 0))
                TreeViewName.Nodes.Add(New System.Windows.Forms.TreeNode("版本：" & objItem.SMBIOSBIOSVersion, 1, 1))
                TreeViewName.Nodes.Add(New System.Windows.Forms.TreeNode("SMBIOS/DMI版本：" & objItem.SMBIOSMajorVersion & "." & objItem.SMBIOSMinorVersion, 1, 1))
                TreeViewName.Nodes.Add(New System.Windows.Forms.TreeNode("当前语言：" & objItem.CurrentLanguage, 1, 1))
                ' ReleaseDate arrives as a WMI DMTF datetime string, and
                ' ManagementDateTimeConverter turns it into a DateTime. That value is shown as a
                ' node and also queued on ObjAL with the @2 tag.
                dtmDate = ManagementDateTimeConverter.ToDateTime(objItem.ReleaseDate)
                TreeViewName.Nodes.Add(New System.Windows.Forms.TreeNode("发布日期：" & dtmDate, 2, 2))
                ObjAL.Add("发布日期：" & dtmDate & "@2")
                objTreeNode1 = New System.Windows.Forms.TreeNode("技术特征", 1, 1)
                TreeViewName.Nodes.Add(objTreeNode1)
                ' Each characteristic code in the array is looked up and queued with @3. A single
                ' AddChildNodeValue call after the loop then attaches the whole batch to the 技术特征
                ' node. For codes {7, 9, 11} the queued lines are 支持PCI@3, 支持Plug and Play@3 and
                ' BIOS可升级(Flash)@3. A code above 39 raises an index error, which On Error Resume
                ' Next skips, so no line is queued for that code.
                For i = 0 To objItem.BiosCharacteristics.GetUpperBound(0)
                    BC = CByte(objItem.BiosCharacteristics(i).ToString)
                    ObjAL.Add(ArrBIOSCharacteristics(BC) & "@3")
                Next
                AddChildNodeValue(objTreeNode1)
            Next
        End Sub
#End Region
    End Class

End Module
End Namespace
