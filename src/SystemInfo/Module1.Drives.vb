Option Strict Off
Option    Explicit On
Imports System.Management
Namespace SystemInfo
Partial Module Module1

#Region "硬件信息"
    Partial Public Class GetHardwareInfo


        '软、硬、光驱
        Public Sub GetDrive(ByVal TreeViewName As TreeView)
            ' On Error Resume Next skips any statement whose WMI property read or conversion fails
            ' and moves on, so one bad value does not stop the rest of the tree from being built.
            On Error Resume Next
            '软驱
            i = 0
            ' Count the drives first so the floppy parent node is added only when at least one
            ' drive exists. Hard disks below always get a parent node, even when there are none.
            colItems = objWMI.ExecQuery("SELECT Name From Win32_FloppyDrive")
            For Each objItem In colItems
                i += 1
            Next
            If i > 0 Then
                objTreeNode1 = New TreeNode("软盘驱动器", 4, 4)
                TreeViewName.Nodes.Add(objTreeNode1)
                colItems = objWMI.ExecQuery("SELECT * From Win32_FloppyDrive")
                For Each objItem In colItems
                    objTreeNode1.Nodes.Add(New TreeNode(objItem.Name & " " & objItem.Manufacturer, 4, 4))
                Next
            End If

            '硬驱
            objTreeNode1 = New TreeNode("磁盘驱动器", 0, 0)
            TreeViewName.Nodes.Add(objTreeNode1)
            colItems = objWMI.ExecQuery("SELECT * From Win32_DiskDrive")
            For Each objItem In colItems
                objTreeNode2 = New TreeNode(objItem.Model & " (" & objItem.InterfaceType & ")", 0, 0)
                objTreeNode1.Nodes.Add(objTreeNode2)
                ObjAL.Add("索引号： " & objItem.Index & "@3")
                ObjAL.Add("制造商： " & objItem.Manufacturer & "@3")
                ObjAL.Add("驱动器类型： " & GetMediaTypeChineseName(objItem.MediaType.ToString) & "@1")
                ObjAL.Add("Firmware修订版本： " & objItem.FirmwareRevision & "@1")
                ObjAL.Add("序列号： " & objItem.SerialNumber & "@1")
                ObjAL.Add("标记号： " & objItem.Signature & "@1")
                ObjAL.Add("逻辑分区数： " & objItem.Partitions & "@1")
                ' Entries are queued in ObjAL just before each AddChildNodeValue call. The first
                ' group goes with the drive node and the geometry group with the capacity node, so
                ' keep each group ahead of its own call.
                AddChildNodeValue(objTreeNode2)
                ' Size is in bytes. For example, 500107862016 / 1024 / 1024 ≈ 476940.02, which
                ' CInt rounds to 476940 MB. The node is made first, so a disk that reports no size
                ' keeps its own capacity node, without a value, for the geometry below.
                objTreeNode3 = New TreeNode("容量： ", 6, 6)
                objTreeNode3.Text &= CInt(objItem.Size / 1024 / 1024) & " MB"
                objTreeNode2.Nodes.Add(objTreeNode3)
                ObjAL.Add("磁头数： " & objItem.TotalHeads & "@1")
                ObjAL.Add("磁道数： " & objItem.TotalTracks & "@1")
                ObjAL.Add("扇区数： " & objItem.TotalSectors & "@1")
                ObjAL.Add("柱面数： " & objItem.TotalCylinders & "@1")
                ObjAL.Add("每扇区字节数： " & objItem.BytesPerSector & "@1")
                ObjAL.Add("每磁道扇区数： " & objItem.SectorsPerTrack & "@1")
                ObjAL.Add("每柱面磁道数： " & objItem.TracksPerCylinder & "@1")
                AddChildNodeValue(objTreeNode3)
            Next

            '光驱
            i = 0
            colItems = objWMI.ExecQuery("SELECT Name From Win32_CDROMDrive")
            For Each objItem In colItems
                i += 1
            Next
            If i > 0 Then
                objTreeNode1 = New TreeNode("光盘驱动器", 2, 2)
                TreeViewName.Nodes.Add(objTreeNode1)
                colItems = objWMI.ExecQuery("SELECT * From Win32_CDROMDrive")

                For Each objItem In colItems
                    objTreeNode2 = New TreeNode(objItem.Name & "（" & objItem.Drive.ToString & "）", 2, 2)
                    objTreeNode1.Nodes.Add(objTreeNode2)
                    ObjAL.Add("制造商： " & objItem.Manufacturer & "@3")
                    ObjAL.Add("驱动器类型： " & objItem.MediaType & "@1")
                    ObjAL.Add("Firmware修订级别： " & objItem.MfrAssignedRevisionLevel & "@1")
                    ObjAL.Add("有效性： " & GetAvailability(objItem.Availability) & "@1")
                    AddChildNodeValue(objTreeNode2)
                    ' Disc details are added only when a disc is present in the drive.
                    If objItem.MediaLoaded = True Then
                        objTreeNode3 = New TreeNode("本驱动器内现在有光盘 - " & objItem.VolumeName.ToString, 5, 5)
                        objTreeNode2.Nodes.Add(objTreeNode3)
                        ObjAL.Add("卷标序列号： " & objItem.VolumeSerialNumber & "@1")
                        ObjAL.Add("传输速率： " & CInt(objItem.TransferRate.ToString) & " KB/S@1")
                        ObjAL.Add("光盘容量： " & CInt(CDbl(objItem.Size.ToString) / 1024 / 1024) & " MB@1")
                        AddChildNodeValue(objTreeNode3)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Any WMI MediaType text not listed here, including an empty one, shows as 未知.
        ''' </summary>
        Private Function GetMediaTypeChineseName(ByVal strEnglishName As String) As String
            Select Case strEnglishName
                Case "External Hard Disk Media"
                    Return "外部硬盘"
                Case "Removable media other than floppy"
                    Return "不同于软盘的可移动媒体"
                Case "Fixed hard disk media"
                    Return "固定硬盘"
                Case "Format is unknown"
                    Return "未知的格式"
                Case "Removable media"
                    Return "可移动媒体"
                Case "Fixed hard disk"
                    Return "固定硬盘"
                Case "Unknown"
                    Return "未知"
                Case Else
                    Return "未知"
            End Select
        End Function


        Public Sub GetLogicalDisk(ByVal TreeViewName As TreeView)
            On Error Resume Next
            colItems = objWMI.ExecQuery("SELECT * From Win32_LogicalDisk")
            For Each objItem In colItems
                objTreeNode1 = New TreeNode(objItem.Name & " " & objItem.Description, 0, 0)
                TreeViewName.Nodes.Add(objTreeNode1)
                ' Reset temp first, because a failed size read on the next line leaves temp
                ' unchanged and would otherwise repeat the previous disk's text.
                temp = ""
                temp = CInt(objItem.Size / 1024 / 1024) & " MB"
                temp = temp & " (剩余 " & CInt(objItem.FreeSpace / 1024 / 1024) & "MB)"
                ObjAL.Add("容量： " & temp & "@1")
                ObjAL.Add("文件系统： " & objItem.FileSystem & "@1")
                ObjAL.Add("卷标： " & objItem.VolumeName & "@1")
                ObjAL.Add("卷序列号： " & objItem.VolumeSerialNumber & "@1")
                AddChildNodeValue(objTreeNode1)
            Next
        End Sub

    End Class
#End Region
End Module
End Namespace
