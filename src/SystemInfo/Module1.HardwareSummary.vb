' Builds a hardware summary tree in a WinForms TreeView from WMI queries, one category at a time:
' board model, BIOS, processor, memory, non-USB disks, video, monitor, sound, network, modem,
' keyboard and pointing devices. Most categories are counted first and then enumerated again. A
' single item becomes one labelled top-level node, while several become a group node headed "X
' count" with children under it. Children are not added directly: each entry is appended to the
' shared list ObjAL as "text@N", and AddChildNodeValue is then called with the group node. The
' query objects, loop variables and counter are module-level state shared by all categories.
Imports System.Management
Imports System.IO.File
Imports System.Security.Cryptography
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports DevComponents.DotNetBar

Namespace SystemInfo
Partial Module Module1

    Partial Public Class GetHardwareInfo
        '---主板信息
        ''' <summary>
        ''' 获取硬件概要信息
        ''' </summary>
        ''' <param name="TreeViewName">树形网格的名称</param>
        ''' <remarks></remarks>
        Public Sub GetHardwareSummary(ByVal TreeViewName As TreeView)
            ' Any failing query or property read skips only that statement and execution
            ' continues. A category may therefore end up with fewer nodes or none, and no error
            ' reaches the caller.
            On Error Resume Next
            ' The board line comes from the computer system model, and each returned row is added
            ' directly without a count.
            colItems = objWMI.ExecQuery("SELECT Model From Win32_ComputerSystem")
            For Each objItem In colItems
                TreeViewName.Nodes.Add(New TreeNode("主板：" & objItem.Model, 0, 0))
            Next

            'BIOS
            i = 0
            colItems = objWMI.ExecQuery("SELECT Name From Win32_BIOS")
            For Each objItem In colItems
                i += 1
            Next
            ' When no rows come back, neither branch runs and the category is left out of the
            ' tree.
            If i > 1 Then
                objTreeNode1 = New TreeNode("基本输入输入系统（BIOS）X " & i, 1, 1)
                TreeViewName.Nodes.Add(objTreeNode1)
                ' The collection is enumerated a second time after counting. AddChildNodeValue is
                ' called once per appended entry, always with the group node just added.
                For Each objItem In colItems
                    ObjAL.Add(objItem.Name & "@1")
                    AddChildNodeValue(objTreeNode1)
                Next
            ElseIf i = 1 Then
                For Each objItem In colItems
                    TreeViewName.Nodes.Add(New TreeNode("基本输入输入系统（BIOS）：" & objItem.Name, 1, 1))
                Next
            End If

            'CPU
            i = 0
            colItems = objWMI.ExecQuery("SELECT Name From Win32_processor")
            For Each objItem In colItems
                i += 1
            Next
            If i > 1 Then
                objTreeNode1 = New TreeNode("中央处理器（CPU）X " & i, 2, 2)
                TreeViewName.Nodes.Add(objTreeNode1)
                For Each objItem In colItems
                    ' Trim removes leading and trailing spaces from the processor name, in both
                    ' the grouped and the single form.
                    ObjAL.Add(Trim(objItem.Name) & "@2")
                    AddChildNodeValue(objTreeNode1)
                Next
            ElseIf i = 1 Then
                For Each objItem In colItems
                    TreeViewName.Nodes.Add(New TreeNode("中央处理器（CPU）：" & Trim(objItem.Name), 2, 2))
                Next
            End If

            '内存
            i = 0
            colItems = objWMI.ExecQuery("SELECT Capacity From Win32_PhysicalMemory")
            For Each objItem In colItems
                i += 1
            Next
            If i > 1 Then
                objTreeNode1 = New TreeNode("物理内存 X " & i, 3, 3)
                TreeViewName.Nodes.Add(objTreeNode1)
                For Each objItem In colItems
                    ' Capacity in bytes is divided twice by 1024 and rounded by CInt; for example,
                    ' 8589934592 bytes gives 8192MB.
                    ObjAL.Add(CInt(objItem.Capacity / 1024 / 1024) & "MB" & "@3")
                    AddChildNodeValue(objTreeNode1)
                Next
            ElseIf i = 1 Then
                For Each objItem In colItems
                    TreeViewName.Nodes.Add(New TreeNode("物理内存：" & CInt(objItem.Capacity / 1024 / 1024) & "MB", 3, 3))
                Next
            End If

            '硬盘
            i = 0
            ' The query filters out drives whose interface type is USB, so only the remaining
            ' disks are counted and listed.
            colItems = objWMI.ExecQuery("SELECT * From Win32_DiskDrive WHERE InterfaceType <> 'USB'")
            For Each objItem In colItems
                i += 1
            Next
            If i > 1 Then
                objTreeNode1 = New TreeNode("硬盘 X " & i, 4, 4)
                TreeViewName.Nodes.Add(objTreeNode1)
                For Each objItem In colItems
                    ' Size in bytes is divided by 1024 three times and rounded; 500107862016 bytes
                    ' is about 465.76, shown as "(466GB)" after the model.
                    temp = objItem.Model & " (" & CInt(objItem.Size / 1024 / 1024 / 1024) & "GB" & ")"
                    ObjAL.Add(temp & "@4")
                    AddChildNodeValue(objTreeNode1)
                Next
            ElseIf i = 1 Then
                For Each objItem In colItems
                    temp = objItem.Model & " (" & CInt(objItem.Size / 1024 / 1024 / 1024) & "GB" & ")"
                    TreeViewName.Nodes.Add(New TreeNode("硬盘：" & temp, 4, 4))
                Next
            End If

            '显示卡
            i = 0
            colItems = objWMI.ExecQuery("SELECT Name From Win32_VideoController")
            For Each objItem In colItems
                i += 1
            Next
            If i > 1 Then
                objTreeNode1 = New TreeNode("显示卡 X " & i, 5, 5)
                TreeViewName.Nodes.Add(objTreeNode1)
                For Each objItem In colItems
                    ObjAL.Add(objItem.Name & "@5")
                    AddChildNodeValue(objTreeNode1)
                Next
            ElseIf i = 1 Then
                For Each objItem In colItems
                    TreeViewName.Nodes.Add(New TreeNode("显示卡：" & objItem.Name, 5, 5))
                Next
            End If

            '显示器
            i = 0
            colItems = objWMI.ExecQuery("SELECT MonitorType From Win32_DesktopMonitor")
            For Each objItem In colItems
                i += 1
            Next
            If i > 1 Then
                objTreeNode1 = New TreeNode("显示器 X " & i, 6, 6)
                TreeViewName.Nodes.Add(objTreeNode1)
                For Each objItem In colItems
                    ObjAL.Add(objItem.MonitorType & "@6")
                    AddChildNodeValue(objTreeNode1)
                Next
            ElseIf i = 1 Then
                For Each objItem In colItems
                    TreeViewName.Nodes.Add(New TreeNode("显示器：" & objItem.MonitorType, 6, 6))
                Next
            End If

            '声卡
            i = 0
            colItems = objWMI.ExecQuery("SELECT Name From Win32_SoundDevice")
            For Each objItem In colItems
                i += 1
            Next
            If i > 1 Then
                objTreeNode1 = New TreeNode("音频设备 X " & i, 7, 7)
                TreeViewName.Nodes.Add(objTreeNode1)
                For Each objItem In colItems
                    ObjAL.Add(objItem.Name & "@7")
                    AddChildNodeValue(objTreeNode1)
                Next
            ElseIf i = 1 Then
                For Each objItem In colItems
                    TreeViewName.Nodes.Add(New TreeNode("音频设备：" & objItem.Name, 7, 7))
                Next
            End If

            '网络适配器
            i = 0
            colItems = objWMI.ExecQuery("SELECT * From Win32_NetworkAdapter")
            ' Only adapters with a non-empty connection ID are counted, so adapters without one do
            ' not add to i.
            For Each objItem In colItems
                If objItem.NetConnectionID <> "" Then
                    i += 1
                End If
            Next
            ' The adapter group header shows no count, and its entries use the same "@5" suffix
            ' and image index 5 as video cards.
            If i > 1 Then
                objTreeNode1 = New TreeNode("网络适配器", 5, 5)
                TreeViewName.Nodes.Add(objTreeNode1)
                For Each objItem In colItems
                    If objItem.NetConnectionID <> "" Then
                        ' Each entry joins the connection ID, the adapter name and the text
                        ' GetNetworkStatus returns for the numeric NetConnectionStatus, giving "ID
                        ' - name (status)".
                        ObjAL.Add(objItem.NetConnectionID & " - " & objItem.Name & " (" & GetNetworkStatus(objItem.NetConnectionStatus) & ")" & "@5")
                    End If
                    AddChildNodeValue(objTreeNode1)
                Next
            ElseIf i = 1 Then
                For Each objItem In colItems
                    ' With exactly one named adapter, the loop still walks every adapter, and the
                    ' same filter picks out the single one to add.
                    If objItem.NetConnectionID <> "" Then
                        TreeViewName.Nodes.Add(New TreeNode("网络适配器：" & objItem.NetConnectionID & " - " & objItem.Name & " (" & GetNetworkStatus(objItem.NetConnectionStatus) & ")", 5, 5))
                    End If
                Next
            End If

            '调制解调器
            i = 0
            colItems = objWMI.ExecQuery("SELECT Name From Win32_POTSModem")
            For Each objItem In colItems
                i += 1
            Next
            If i > 1 Then
                objTreeNode1 = New TreeNode("调制解调器 X " & i, 8, 8)
                TreeViewName.Nodes.Add(objTreeNode1)
                For Each objItem In colItems
                    ObjAL.Add(objItem.Name & "@8")
                    AddChildNodeValue(objTreeNode1)
                Next
            ElseIf i = 1 Then
                For Each objItem In colItems
                    TreeViewName.Nodes.Add(New TreeNode("调制解调器：" & objItem.Name, 8, 8))
                Next
            End If

            '键盘
            colItems = objWMI.ExecQuery("SELECT Description From Win32_Keyboard")
            ' Keyboards and pointing devices are not counted or grouped: each returned row becomes
            ' its own top-level node, whatever the count.
            For Each objItem In colItems
                TreeViewName.Nodes.Add(New TreeNode("键盘：" & objItem.Description, 9, 9))
            Next
            '鼠标
            colItems = objWMI.ExecQuery("SELECT Name From Win32_PointingDevice")
            For Each objItem In colItems
                TreeViewName.Nodes.Add(New TreeNode("鼠标：" & objItem.Name, 10, 10))
            Next

        End Sub

    End Class 'End GetHardwareInfo

End Module
End Namespace
