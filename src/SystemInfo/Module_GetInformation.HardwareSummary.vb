' Builds a hardware summary in an AdvTree from a series of WMI queries: chassis, board, CPU,
' memory, drives, video, sound, network, USB, computer system and disk partitions. Each query's
' result collection is usually walked twice, once to count the items and again to add them. Child
' values are queued in the shared ObjAL list and passed, together with the shared node2, to
' AddChildNodeValue. The shared objWMI, colItems, objItem, i and temp are reused from one query to
' the next, so each section overwrites the previous one's state.
Option Explicit On

Imports System.Runtime.InteropServices
Imports Benchmark
Imports W10MPCL.FormatUnit

Namespace SystemInfo
Partial Module Module_GetInformation
    Partial Public Class GetHardwareInfo

#Region "GetHardwareSummary"
        ''' <summary>
        ''' Fills the given tree in one pass, from top to bottom. Calls that open a top-level group
        ''' through AddNode1 come before the AddNode2 and AddChildNodeValue calls that fill that
        ''' group.
        ''' </summary>
        Public Sub GetHardwareSummary(AdvTreeName As DevComponents.AdvTree.AdvTree)
            ' Any failing query, missing property or failed conversion skips to the next statement
            ' instead of aborting. A device with odd data can therefore leave a partial entry
            ' rather than stopping the whole summary.
            On Error Resume Next
            AddNode1(AdvTreeName, str1, Nothing, "", True)
            colItems = objWMI.ExecQuery("SELECT * From Win32_SystemEnclosure")
            For Each objItem In colItems
                AddNode2(str2 & "" & CStr(objItem.Model))
                ' Only the first element of the chassis type array is shown; any further chassis
                ' types are ignored.
                Dim ChassisTypes As System.Array = objItem.ChassisTypes
                ObjAL.Add(str3 & "" & GetChassisTypes(CType(ChassisTypes(0), UInt16)))
                ObjAL.Add(str4 & "" & CStr(objItem.Manufacturer))
                ObjAL.Add(str5 & "" & CStr(objItem.SerialNumber))
                ObjAL.Add(str6 & "" & CStr(objItem.PartNumber))
                ObjAL.Add(str7 & "" & GetSecurityStatus(CType(objItem.SecurityStatus, UInt16)))
                ' Attaches the five strings just queued in ObjAL to the model node created by
                ' AddNode2 above.
                AddChildNodeValue(node2)
                ' Lets the UI process pending messages between WMI items so the window stays
                ' responsive while slow queries run.
                Application.DoEvents()
            Next
            colItems = objWMI.ExecQuery("SELECT * From Win32_Baseboard")
            For Each objItem In colItems
                AddNode3(CStr("" & objItem.Product))
                Application.DoEvents()
            Next
            colItems = objWMI.ExecQuery("SELECT * From Win32_Processor")
            For Each objItem In colItems
                AddNode2(CStr(str8 & "" & objItem.Name))
                Application.DoEvents()
            Next
            ' The counter is reset before each counted section because it still holds the previous
            ' section's total.
            i = 0
            colItems = objWMI.ExecQuery("SELECT * From Win32_PhysicalMemoryArray")
            For Each objItem In colItems
                i += CByte(1)
            Next
            ' One item gives a single node with its value inline. Several items give a header
            ' carrying the count, with each item listed as a child value. Zero items add nothing.
            ' For example, two memory arrays produce str9 followed by "2", with both names beneath
            ' it.
            If i > 1 Then
                AddNode2(str9 & "" & CStr(i))
                ' Walks the same collection a second time, after the counting pass above.
                For Each objItem In colItems
                    ObjAL.Add(CStr(objItem.Name))
                    ' Called once per item, so each name is attached to the header node as soon as
                    ' it is queued.
                    AddChildNodeValue(node2)
                    Application.DoEvents()
                Next
            ElseIf i = 1 Then
                For Each objItem In colItems
                    AddNode2(CStr(str9 & "" & CStr(objItem.Name)))
                    Application.DoEvents()
                Next
            End If
            i = 0
            colItems = objWMI.ExecQuery("SELECT * From Win32_PhysicalMemory")
            For Each objItem In colItems
                i += CByte(1)
            Next
            If i > 1 Then
                AddNode2(CStr(str10 & "" & CStr(i)))
                For Each objItem In colItems
                    ObjAL.Add(Trim(CStr(objItem.Name)))
                    AddChildNodeValue(node2)
                    Application.DoEvents()
                Next
            ElseIf i = 1 Then
                For Each objItem In colItems
                    AddNode2(CStr(str10 & "" & Trim(CStr(objItem.Name))))
                    Application.DoEvents()
                Next
            End If
            i = 0
            colItems = objWMI.ExecQuery("SELECT * From Win32_CDROMDrive")
            For Each objItem In colItems
                i += CByte(1)
            Next
            If i > 1 Then
                AddNode2(CStr(str11 & "" & CStr(i)))
                For Each objItem In colItems
                    ' Indexes FormatBytes's result twice and joins element 0 with element 1,
                    ' calling FormatBytes twice on the same value.
                    ObjAL.Add(CStr(FormatBytes(CLng(objItem.SizeRemaining))(0)) & FormatBytes(CLng(objItem.SizeRemaining))(1))
                    AddChildNodeValue(node2)
                    Application.DoEvents()
                Next
            ElseIf i = 1 Then
                For Each objItem In colItems
                    AddNode2(CStr(str11 & "" & FormatBytes(CLng(objItem.SizeRemaining))(0) & FormatBytes(CLng(objItem.SizeRemaining))(1)))
                    Application.DoEvents()
                Next
            End If
            i = 0
            colItems = objWMI.ExecQuery("SELECT * From CIM_VideoController")
            For Each objItem In colItems
                i += CByte(1)
            Next
            If i > 1 Then
                AddNode2(CStr(str12 & "" & CStr(i)))
                For Each objItem In colItems
                    ' Joins the adapter name with the formatted AdapterRAM, using FormatBytes's
                    ' elements 0 and 1 in that order.
                    temp = CStr(objItem.Name & "" & FormatBytes(CLng(objItem.AdapterRAM))(0) & FormatBytes(CLng(objItem.AdapterRAM))(1) & "")
                    ObjAL.Add(temp)
                    AddChildNodeValue(node2)
                    Application.DoEvents()
                Next
            ElseIf i = 1 Then
                For Each objItem In colItems
                    temp = CStr(objItem.Name & "" & FormatBytes(CLng(objItem.AdapterRAM))(0) & FormatBytes(CLng(objItem.AdapterRAM))(1) & "")
                    AddNode2(CStr(str12 & "" & temp))
                    Application.DoEvents()
                Next
            End If
            i = 0
            colItems = objWMI.ExecQuery("SELECT * From Win32_DiskDrive")
            For Each objItem In colItems
                i += CByte(1)
            Next
            If i > 1 Then
                AddNode2(CStr(str13 & "" & CStr(i)))
                For Each objItem In colItems
                    ObjAL.Add(CStr(objItem.Name))
                    AddChildNodeValue(node2)
                    Application.DoEvents()
                Next
            ElseIf i = 1 Then
                For Each objItem In colItems
                    AddNode2(CStr(CStr(str13 & "" & objItem.Name)))
                    Application.DoEvents()
                Next
            End If
            i = 0
            colItems = objWMI.ExecQuery("SELECT * From Win32_SoundDevice")
            For Each objItem In colItems
                i += CByte(1)
            Next
            If i > 1 Then
                AddNode2(CStr(str14 & "" & CStr(i)))
                For Each objItem In colItems
                    ObjAL.Add(CStr(objItem.Caption))
                    AddChildNodeValue(node2)
                    Application.DoEvents()
                Next
            ElseIf i = 1 Then
                For Each objItem In colItems
                    AddNode2(CStr(str14 & "" & objItem.Caption))
                    Application.DoEvents()
                Next
            End If
            i = 0
            colItems = objWMI.ExecQuery("SELECT * From Win32_union")
            For Each objItem In colItems
                i += CByte(1)
            Next
            If i > 1 Then
                AddNode2(CStr(str15 & "" & CStr(i)))
                For Each objItem In colItems
                    ObjAL.Add(CStr(objItem.Name))
                    AddChildNodeValue(node2)
                    Application.DoEvents()
                Next
            ElseIf i = 1 Then
                For Each objItem In colItems
                    AddNode2(CStr(str15 & "" & objItem.Name))
                    Application.DoEvents()
                Next
            End If
            i = 0
            colItems = objWMI.ExecQuery("SELECT * From Win32_NetworkAdapter")
            For Each objItem In colItems
                ' Only adapters with a non-empty MACAddress are counted, and only they are listed
                ' below.
                If objItem.MACAddress <> "" Then i += CByte(1)
            Next
            If i > 1 Then
                ' The count is not part of this header, unlike the other multi-item sections.
                ' Adapters without a MAC address still reach AddChildNodeValue below, but nothing
                ' is queued for them.
                AddNode2(str16)
                For Each objItem In colItems
                    ' NetEnabled is narrowed to a Byte before GetNetworkStatus turns it into text.
                    If objItem.MACAddress <> "" Then ObjAL.Add(CStr(objItem.MACAddress & "" & objItem.Name & "" & GetNetworkStatus(CType(objItem.NetEnabled, Byte)) & ""))
                    AddChildNodeValue(node2)
                    Application.DoEvents()
                Next
            ElseIf i = 1 Then
                For Each objItem In colItems
                    ' An adapter without a MAC address produces no node here, so the single
                    ' counted adapter is the only one shown.
                    If objItem.MACAddress <> "" Then AddNode2(CStr(str16 & "" & objItem.MACAddress & "" & objItem.Name & "" & GetNetworkStatus(CType(objItem.NetEnabled, Byte)) & ""))
                    Application.DoEvents()
                Next
            End If
            colItems = objWMI.ExecQuery("SELECT * From Win32_VideoController")
            For Each objItem In colItems
                AddNode2(CStr(str17 & "" & objItem.Description))
                Application.DoEvents()
            Next
            colItems = objWMI.ExecQuery("SELECT * From Win32_USBCOntroller")
            For Each objItem In colItems
                AddNode2(CStr(str18 & "" & objItem.Name))
                Application.DoEvents()
            Next
            i = 0
            colItems = objWMI.ExecQuery("SELECT * From Win32_ComputerSystem")
            For Each objItem In colItems
                i += CByte(1)
            Next
            ' Unlike the other sections, any result here opens a new top-level group through
            ' AddNode1. Every computer system node and its detail values then go under that group.
            If i > 0 Then
                AddNode1(AdvTreeName, str19, Nothing, "", True)
                For Each objItem In colItems
                    AddNode2(CStr(objItem.Name))
                    ObjAL.Add(CStr(str20 & "" & CStr(objItem.Description)))
                    ObjAL.Add(CStr(str4 & "" & CStr(objItem.Manufacturer)))
                    ObjAL.Add(CStr(str21 & "" & CStr(objItem.Model)))
                    ' TotalPhysicalMemory is shown as the raw number, not passed through
                    ' FormatBytes.
                    ObjAL.Add(CStr(str22 & "" & CStr(objItem.TotalPhysicalMemory)))
                    ObjAL.Add(CStr(str23 & "" & CStr(objItem.NumberOfProcessors)))
                    ObjAL.Add(CStr(str24 & "" & CStr(objItem.NumberOfLogicalProcessors)))
                    ObjAL.Add(CStr(str25 & "" & CStr(objItem.SystemType)))
                    AddChildNodeValue(node2)
                    Application.DoEvents()
                Next
            End If
            ' One top-level node is made per partition in this pass. The detail values are added
            ' afterwards in a second pass over the same collection, each under its own partition's
            ' node, counted from the first one.
            colItems = objWMI.ExecQuery("SELECT * From Win32_DiskPartition")
            ' Records the index the first partition node will get, since AddNode1 appends after
            ' the existing nodes. If the tree already holds 3 nodes and there are two partitions,
            ' they become nodes 3 and 4.
            Dim partitionNode As Integer = AdvTreeName.Nodes.Count
            For Each objItem In colItems
                ' Each partition becomes its own top-level node, titled by str26, str27 and the
                ' partition description.
                AddNode1(AdvTreeName, CStr(str26 & "" & str27 & "" & objItem.Description & ""), Nothing, "", True)
                Application.DoEvents()
            Next
            For Each objItem In colItems
                ObjAL.Add(CStr(str28 & "" & objItem.Size))
                ObjAL.Add(CStr(str29 & "" & objItem.Description))
                ObjAL.Add(CStr(str30 & "" & objItem.Name))
                ObjAL.Add(CStr(str31 & "" & objItem.DeviceID))
                ObjAL.Add(CStr(str32 & "" & objItem.VolumeName))
                ' The second pass must see the partitions in the same order as the first, because
                ' values are matched to nodes by position alone. In the example, the first
                ' partition's values go to node 3 and the second's to node 4.
                AddChildNodeValue(AdvTreeName.Nodes(partitionNode))
                ' Moves on to the next partition's node, keeping the index in step with the
                ' enumeration.
                partitionNode += 1
                Application.DoEvents()
            Next
        End Sub
#End Region


    End Class
End Module
End Namespace
