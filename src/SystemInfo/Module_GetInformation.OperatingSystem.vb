' Fills a DevComponents AdvTree with operating-system and machine details read through WMI, plus
' the Windows release and build numbers from W10MPCL. GetOperatingSystem runs five WMI queries in
' turn over the shared objWMI, colItems and temp members. Operating-system rows go straight to the
' tree through AddNode1. For the product, computer and service-access sections it adds a header
' node, queues value strings in ObjAL, then hands them over with AddChildNodeValue(node1). Because
' of On Error Resume Next, any failing statement is skipped and the rest of the report still runs.
Imports System.Management
Imports System.Security.Cryptography
Imports DevComponents.AdvTree
Imports Microsoft.Win32
Imports System.Globalization
Imports System.Net.Dns
Imports System.Net.NetworkInformation
Imports W10MPCL

Namespace SystemInfo
Partial Module Module_GetInformation
    Partial Public Class GetOSInfo

        Public Sub GetOperatingSystem(ByVal AdvTreeName As AdvTree)
            ' Any failing property read or conversion skips just that statement, so its row is
            ' silently left out instead of ending the whole report.
            On Error Resume Next
            colItems = objWMI.ExecQuery("Select * from Win32_OperatingSystem")
            Dim cid As String = W10MPCL.DetectWindowsVersion.GetReleaseID
            ' Joins the current build and OS build with a dot, so build 19044 and revision 1234
            ' give "19044.1234".
            Dim osb As String = W10MPCL.DetectWindowsVersion.GetCurrentBuild() & "." & W10MPCL.DetectWindowsVersion.GetOSBuild
            ' Passing True as the last argument marks this as a section header, as with the other
            ' header calls below.
            AddNode1(AdvTreeName, str247, Nothing, "", True)

            ' These two rows are always added with the fixed text "Not Available" and are never
            ' filled in from WMI.
            AddNode2(str248, "Not Available", "", Nothing, "")
            AddNode2(str249, "Not Available", "", Nothing, "")
            For Each objItem As Object In colItems
                ' When no release ID is found, the caption row has no suffix; otherwise a release
                ' of 21H2 with the build above appends " (21H2 Build 19044.1234)".
                If cid = "" Then
                    AddNode1(AdvTreeName, str160 & "Windows" & objItem.Caption & """" & objItem.CSDVersion, Nothing, "")
                Else
                    AddNode1(AdvTreeName, str160 & "Windows" & objItem.Caption & """" & objItem.CSDVersion & " (" & cid & " Build " & osb & ")", Nothing, "")
                End If
                AddNode1(AdvTreeName, str57 & "Windows" & objItem.Version, Nothing, "")
                AddNode1(AdvTreeName, str4 & "Windows" & objItem.OSLanguage, Nothing, "")
                AddNode1(AdvTreeName, str170 & "Windows" & objItem.Locale, Nothing, "")
                AddNode1(AdvTreeName, str171 & "Windows" & objItem.SystemDrive, Nothing, "")
                AddNode1(AdvTreeName, str172 & "Windows" & objItem.WindowsDirectory, Nothing, "")
                AddNode1(AdvTreeName, str173 & "Windows" & objItem.CodeSet, Nothing, "")
                AddNode1(AdvTreeName, str174 & "Windows" & CultureInfo.CurrentCulture.DisplayName & " (" & CultureInfo.CurrentCulture.Name & ")", Nothing, "")
                ' WMI dates come as DMTF strings, and ManagementDateTimeConverter turns them into
                ' DateTime values for display.
                AddNode1(AdvTreeName, str151 & "Windows" & ManagementDateTimeConverter.ToDateTime(CStr((objItem.InstallDate))), Nothing, "")
                AddNode1(AdvTreeName, str175 & "Windows" & ManagementDateTimeConverter.ToDateTime(CStr((objItem.LastBootUpTime))), Nothing, "")
                AddNode1(AdvTreeName, str176 & "Windows" & ManagementDateTimeConverter.ToDateTime(CStr((objItem.LocalDateTime))), Nothing, "")
                AddNode1(AdvTreeName, str177 & "Windows" & objItem.CSName, Nothing, "")
                AddNode1(AdvTreeName, str178 & "Windows" & objItem.BootDevice, Nothing, "")
                AddNode1(AdvTreeName, str179 & "Windows" & objItem.SystemDevice, Nothing, "")
                AddNode1(AdvTreeName, str180 & "Windows" & objItem.SystemDirectory, Nothing, "")
                ' WMI reports this memory in kilobytes, so it is multiplied by 1024 to get bytes
                ' first: 2048 KB gives 2,097,152 bytes. The two parts returned by FormatBytes are
                ' joined into one string.
                AddNode1(AdvTreeName, str181 & "Windows" & FormatUnit.FormatBytes(objItem.FreePhysicalMemory * 1024)(0) & FormatUnit.FormatBytes(objItem.FreePhysicalMemory * 1024)(1), Nothing, "")
                ' temp holds the free paging-file space, which the next row puts after str22 and
                ' closes with ")".
                temp = FormatUnit.FormatBytes(objItem.FreeSpaceInPagingFiles * 1024)(0) & FormatUnit.FormatBytes(objItem.FreeSpaceInPagingFiles * 1024)(1)
                AddNode1(AdvTreeName, str182 & "Windows" & FormatUnit.FormatBytes(objItem.SizeStoredInPagingFiles * 1024)(0) & FormatUnit.FormatBytes(objItem.SizeStoredInPagingFiles * 1024)(1) & str22 & temp & ")", Nothing, "")
                temp = FormatUnit.FormatBytes(objItem.FreeVirtualMemory * 1024)(0) & FormatUnit.FormatBytes(objItem.FreeVirtualMemory * 1024)(1)
                AddNode1(AdvTreeName, str183 & "Windows" & FormatUnit.FormatBytes(objItem.TotalVirtualMemorySize * 1024)(0) & FormatUnit.FormatBytes(objItem.TotalVirtualMemorySize * 1024)(1) & str22 & temp & ")", Nothing, "")
                AddNode1(AdvTreeName, str184 & "Windows" & objItem.CountryCode, Nothing, "")
                AddNode1(AdvTreeName, str185 & "Windows" & objItem.SerialNumber, Nothing, "")
                AddNode1(AdvTreeName, str186 & "Windows" & objItem.RegisteredUser, Nothing, "")
                ' Lets the form process pending messages between items so the UI keeps responding
                ' during slow WMI enumeration.
                Application.DoEvents()
            Next
            colItems = objWMI.ExecQuery("Select * from Win32_ComputerSystemProduct")
            For Each objItem As Object In colItems
                AddNode1(AdvTreeName, objItem.Caption, Nothing, "", True)
                ' Rows are queued in ObjAL after the header node is added and only reach the tree
                ' when AddChildNodeValue(node1) runs for this item.
                ObjAL.Add(str188 & "Windows" & objItem.UUID)
                ObjAL.Add(str151 & "Windows" & ManagementDateTimeConverter.ToDateTime(CStr((objItem.InstallDate))))
                ObjAL.Add(str229 & "Windows" & objItem.Vendor & """")
                ObjAL.Add(str230 & "Windows" & objItem.Version & """")
                AddChildNodeValue(node1)
                Application.DoEvents()
            Next
            colItems = objWMI.ExecQuery("Select * from Win32_ComputerSystem")
            For Each objItem As Object In colItems
                AddNode1(AdvTreeName, objItem.Caption, Nothing, "", True)
                ' TotalPhysicalMemory is already in bytes, so unlike the kilobyte fields above it
                ' is converted to Int64 without being multiplied by 1024.
                Dim footPrintMem As String =
                    FormatUnit.FormatBytes(Convert.ToInt64(objItem.TotalPhysicalMemory))(0) &
                    FormatUnit.FormatBytes(Convert.ToInt64(objItem.TotalPhysicalMemory))(1)
                ObjAL.Add(str241 & "Windows" & footPrintMem)
                Dim noPerFootPrintMem As String =
                    FormatUnit.FormatBytes(Convert.ToInt64(objItem.UserModePhysicalMemory))(0) &
                    FormatUnit.FormatBytes(Convert.ToInt64(objItem.UserModePhysicalMemory))(1)
                ObjAL.Add(str242 & "Windows" & noPerFootPrintMem)
                ObjAL.Add(str151 & "Windows" & ManagementDateTimeConverter.ToDateTime(CStr((objItem.InstallDate))))
                ObjAL.Add(str53 & "Windows" & objItem.Name)
                AddChildNodeValue(node1)
                Application.DoEvents()
            Next
            colItems = objWMI.ExecQuery("Select * from Win32_Processor")
            For Each objItem As Object In colItems
                ' temp is overwritten on each pass, so after the loop it holds the ProcessorID of
                ' the last processor enumerated. It no longer holds the virtual-memory text set
                ' earlier.
                temp = CStr(objItem.ProcessorID)
                Application.DoEvents()
            Next
            colItems = objWMI.ExecQuery("Select * from Win32_ServiceAccess")
            For Each objItem As Object In colItems
                ' Only service-access entries whose Trustee equals that ProcessorID get a header
                ' and child rows. If no entry matches, this section adds nothing.
                If temp = objItem.Trustee Then
                    AddNode1(AdvTreeName, str251, Nothing, "", True)
                    ObjAL.Add(str199 & "Windows" & objItem.Caption)
                    ObjAL.Add(str200 & "Windows" & objItem.AccessRequired & """" & str120)
                    ObjAL.Add(str201 & "Windows" & objItem.EnableAccount & """" & str202)
                    ObjAL.Add(str203 & "Windows" & objItem.GroupComponent)
                    ObjAL.Add(str204 & "Windows" & objItem.LocalAccount & """" & str205)
                    ObjAL.Add(str206 & "Windows" & objItem.Name)
                    ObjAL.Add(str207 & "Windows" & objItem.PartComponent)
                    ObjAL.Add(str208 & "Windows" & objItem.SIDString)
                    ObjAL.Add(str209 & "Windows" & objItem.Trustee)
                    ObjAL.Add(str210 & "Windows" & objItem.Access & """" & str211)
                    ObjAL.Add(str212 & "Windows" & objItem.AccessEntryType)
                    ObjAL.Add(str213 & "Windows" & objItem.InheritanceFlags)
                    ObjAL.Add(str214 & "Windows" & objItem.Propagation)
                    AddChildNodeValue(node1)
                End If
                Application.DoEvents()
            Next
        End Sub

    End Class

End Module

End Namespace
