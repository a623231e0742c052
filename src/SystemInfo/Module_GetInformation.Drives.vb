' Fills an AdvTree with disk information read through WMI. Each physical disk gets a node with
' details from the Win32 disk class and from DetectHardwares.GetMSFTInfo, then nodes for its
' partitions and the logical volumes on them, and a separate section for physical media. Nodes are
' made by the AddNode helpers; the detail lines gathered in ObjAL are passed to AddChildNodeValue
' with the node they belong to. colItems and objItem are reused by every query, and
' Application.DoEvents is called inside the loops so the UI keeps processing messages during the
' queries.
Imports System.Management
Imports DevComponents.AdvTree
Imports W10MPCL
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
Namespace SystemInfo
Partial Module Module_GetInformation

    Partial Public Class GetHardwareInfo
        Public Sub GetDrive(ByVal AdvTreeName As AdvTree)
            ' Any failing query, property read or helper call skips to the next statement, so a
            ' disk with a missing value still yields its other lines.
            On Error Resume Next
            i = 0

            ' The disk drives are only counted here; the physical media pass below runs only when
            ' at least one drive exists.
            colItems = objWMI.ExecQuery(_Win32_DiskDrive)
            For Each objItem In colItems
                i += 1
            Next
            If i > 0 Then
                colItems = objWMI.ExecQuery(_Win32_Physicalmedia)
                For Each objItem In colItems
                    AddNode2(objItem.Name & " " & objItem.Tag)
                    Application.DoEvents()
                Next
            End If

            AddNode1(AdvTreeName, str85, Nothing, "", True)
            colItems = objWMI.ExecQuery(_Win32_DiskDrive)
            For Each objItem In colItems
                ' Underscores in the model string become spaces before it is passed to
                ' GetMSFTInfo.
                Dim oos As String = objItem.Model
                oos = oos.Replace("_", " ")
                Dim HWInfo As Dictionary(Of String, String) = DetectHardwares.GetMSFTInfo(oos)
                Dim value As String = ""
                ' TryGetValue resets value to Nothing when the key is missing, so each lookup
                ' never carries over the previous key's text; Nothing concatenates as an empty
                ' string.
                HWInfo.TryGetValue("FriendlyName", value)
                AddNode2(objItem.Manufacturer & _commaspace & value & _closedparenthesis)
                ObjAL.Add(str86 & ": " & objItem.Caption)
                ObjAL.Add(str4 & ": " & objItem.Tag)
                ObjAL.Add(str87 & ": " & objItem.Name.ToString)
                ObjAL.Add(str88 & ": " & objItem.PNPDeviceID)
                ObjAL.Add(str5 & ": " & objItem.Status.ToString.Trim)
                HWInfo.TryGetValue("SurpriseRemovalAware", value)
                ObjAL.Add(str89 & ": " & value)
                ' The removal policy line is added only when the looked-up text is exactly "True";
                ' a missing key compares unequal.
                If value = "True" Then
                    HWInfo.TryGetValue("RemovalPolicy", value)
                    ObjAL.Add(str381 & value)
                End If
                HWInfo.TryGetValue("CanPool", value)
                ObjAL.Add(str246 & ": " & value)
                HWInfo.TryGetValue("BusType", value)
                ObjAL.Add(str245 & ": " & value)
                ObjAL.Add(str22 & ": " & objItem.DeviceID)
                ' The disk DeviceID is kept here because it is used later to look up this disk's
                ' partitions.
                Dim DiskDriveDeviceID As String = objItem.DeviceID
                ObjAL.Add(str23 & ": " & objItem.Model)
                AddChildNodeValue(node2)
                ' Elements 0 and 1 of the FormatBytes result are joined with no separator;
                ' FormatBytes is called once for each element.
                AddNode3(str102 & ": " & FormatUnit.FormatBytes(objItem.Size)(0) & FormatUnit.FormatBytes(objItem.Size)(1))
                ObjAL.Add(str91 & ": " & objItem.TotalCylinders)
                ObjAL.Add(str92 & ": " & objItem.TotalHeads)
                ObjAL.Add(str93 & ": " & objItem.TotalSectors)
                ObjAL.Add(str94 & ": " & objItem.TotalTracks)
                ObjAL.Add(str95 & ": " & objItem.InterfaceType)
                ObjAL.Add(str96 & ": " & objItem.BytesPerSector)
                ObjAL.Add(str97 & ": " & objItem.SectorsPerTrack)
                AddChildNodeValue(node3)

                'Insert the Partition and Logical drive/s details
                AddNode3(str90 & ": " & objItem.Partitions)
                Dim Partitions As ArrayList = DetectHardwares.DiskDrive_DeviceID_To_DiskPartition_DeviceID(DiskDriveDeviceID)
                For Each PartitionsPartitionDeviceID As String In Partitions
                    Dim PartitionsUSe As ArrayList = DetectHardwares.GetPartitionUppercaseFromWin32_DiskPartition_DeviceID(PartitionsPartitionDeviceID)
                    Dim PartitionName As String = ""
                    ' For Each evaluates its collection once, so reassigning colItems here does
                    ' not disturb the outer loop over the disk drives.
                    colItems = objWMI.ExecQuery(_Win32_LogicalDiskToPartition & PartitionsPartitionDeviceID & _quote)
                    For Each objItem2 In colItems
                        ' If several rows match, the name of the last row is kept.
                        PartitionName = objItem2.Name
                        Application.DoEvents()
                    Next
                    If PartitionName = "" Then
                        ' With no matching row, the raw partition DeviceID is shown instead.
                        PartitionName = PartitionsPartitionDeviceID
                    End If
                    ' Entries are joined by single spaces, so two entries a and b give "a b". An
                    ' empty list gives "", and then the node shows only the partition name.
                    Dim DriveLetters As String = String.Join(" ", PartitionsUSe.ToArray)
                    If DriveLetters <> "" Then
                        AddNode4(PartitionName & _commaspace & DriveLetters & _closedparenthesis)
                    Else
                        AddNode4(PartitionName)
                    End If
                    For Each logicalDrive As String In PartitionsUSe
                        colItems = objWMI.ExecQuery(_Win32_LogicalVolume & logicalDrive & _quote)
                        For Each objItem2 In colItems
                            AddNode5(objItem2.Name & _commaspace & objItem2.FileSystem & _closedparenthesis)
                            value = ""
                            ' value is reused here to build the volume text: the size, then the
                            ' free space in parentheses.
                            value = FormatUnit.FormatBytes(objItem2.Size)(0) & FormatUnit.FormatBytes(objItem2.Size)(1)
                            value &= _commaspace & str106 & " " & FormatUnit.FormatBytes(objItem2.FreeSpace)(0) & FormatUnit.FormatBytes(objItem2.FreeSpace)(1) & _closedparenthesis
                            ObjAL.Add(str20 & ": " & objItem2.DeviceID)
                            ObjAL.Add(str107 & ": " & objItem2.DriveType)
                            ObjAL.Add(str103 & ": " & objItem2.VolumeName)
                            ObjAL.Add(str102 & ": " & value)
                            AddChildNodeValue(node5)
                        Next
                    Next
                Next
            Next
            ' The physical media are counted again so that their section node is created only when
            ' at least one item exists.
            i = 0
            colItems = objWMI.ExecQuery(_Win32_Physicalmedia)
            For Each objItem In colItems
                i += 1
            Next
            If i > 0 Then
                AddNode1(AdvTreeName, str98, Nothing, "", True)
                colItems = objWMI.ExecQuery(_Win32_Physicalmedia)
                For Each objItem In colItems
                    AddNode2(objItem.Name & _commaspace & objItem.Model & _closedparenthesis)
                    ObjAL.Add(str4 & ": " & objItem.Tag.ToString)
                    ObjAL.Add(str87 & ": " & objItem.Name.ToString)
                    ObjAL.Add(str99 & ": " & objItem.Description.ToString)
                    ObjAL.Add(str100 & ": " & GetAvailability(objItem.MediaType))
                    AddChildNodeValue(node2)
                    ' Media details are read only when media is loaded.
                    If objItem.MediaLoaded = True Then
                        AddNode3(str101 & ": " & objItem.FileSystem.ToString)
                        ObjAL.Add(str103 & ": " & objItem.VolumeName.ToString)
                        ' MaxMediaSize is converted through its string to an Integer, and KB is
                        ' appended to it.
                        ObjAL.Add(str104 & ": " & CInt(objItem.MaxMediaSize.ToString) & KB)
                        ObjAL.Add(str105 & ": " & FormatUnit.FormatBytes(objItem.Size)(0) & FormatUnit.FormatBytes(objItem.Size)(1))
                        AddChildNodeValue(node3)
                    End If
                    Application.DoEvents()
                Next
            End If
        End Sub

    End Class



End Module
End Namespace
