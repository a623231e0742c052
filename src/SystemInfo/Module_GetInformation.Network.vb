' Fills an AdvTree with network details read through WMI in three top-level groups: IP-enabled
' adapter configurations, then every network adapter, then a final node. For each WMI object,
' AddNode2 opens a child node, label-and-value lines are appended to ObjAL, and
' AddChildNodeValue(node2) is called. ObjAL, node2, colItems and objItem are shared state, so each
' item's lines must be added between its AddNode2 call and its AddChildNodeValue call. The two
' lookup functions turn numeric WMI status codes into display strings.
Imports System.Management

Namespace SystemInfo
Partial Module Module_GetInformation
    Partial Public Class GetHardwareInfo

        Public Sub GetNetWork(ByVal AdvTreeName As DevComponents.AdvTree.AdvTree)
            ' When a statement fails, such as reading a missing property or converting an empty
            ' value, execution continues with the next statement instead of ending the whole
            ' listing.
            On Error Resume Next
            AddNode1(AdvTreeName, str127, Nothing, "", True)
            ' The filter keeps only configurations with TCP/IP bound, so adapters without an IP
            ' stack are left out of this first group.
            colItems = objWMI.ExecQuery("Select * From Win32_NetworkAdapterConfiguration Where IPEnabled=True")
            For Each objItem In colItems
                AddNode2(objItem.Caption)
                ObjAL.Add(str128 & " " & objItem.Description)
                Dim str1 As String = ""
                ' A comma is added only between items, so {"a","b"} becomes "a,b" and an empty
                ' array leaves the value empty. The three joins below follow the same pattern.
                For Each str As String In objItem.DefaultIPGateway
                    If str1 <> "" Then
                        str1 = str1 & "," & str
                    Else
                        str1 = str
                    End If
                Next
                ObjAL.Add(str129 & " " & str1)
                Dim str2 As String = ""
                For Each str As String In objItem.DNSServerSearchOrder
                    If str2 <> "" Then
                        str2 = str2 & "," & str
                    Else
                        str2 = str
                    End If
                Next
                ObjAL.Add(str130 & " " & str2)
                Dim str3 As String = ""
                ' The array can hold both IPv4 and IPv6 entries, and they are joined in array
                ' order.
                For Each str As String In objItem.IPAddress
                    If str3 <> "" Then
                        str3 = str3 & "," & str
                    Else
                        str3 = str
                    End If
                Next
                ObjAL.Add(str131 & " " & str3)
                Dim str00 As String = ""
                ' WMI lists subnets in the same order as IPAddress, so the two joined strings line
                ' up item by item.
                For Each str As String In objItem.IPSubnet
                    If str00 <> "" Then
                        str00 = str00 & "," & str
                    Else
                        str00 = str
                    End If
                Next
                ObjAL.Add("子网掩码: " & str00)
                ObjAL.Add(str132 & " " & objItem.MACAddress)
                ObjAL.Add(str133 & " " & objItem.ServiceName)
                AddChildNodeValue(node2)
                ' Pumping the message queue keeps the window responsive while WMI enumeration runs
                ' between adapters.
                Application.DoEvents()
            Next
            AddNode1(AdvTreeName, str16, Nothing, "", True)
            ' There is no WHERE clause, so disabled and virtual adapters are listed here as well.
            colItems = objWMI.ExecQuery("Select * From Win32_NetworkAdapter")
            For Each objItem In colItems
                AddNode2(objItem.Name)
                ObjAL.Add(str134 & " " & objItem.Manufacturer)
                ObjAL.Add(str4 & " " & objItem.Name)
                ObjAL.Add(str100 & " " & GetNetworkAdapterAvailability(objItem.Availability))
                ObjAL.Add(str128 & " " & objItem.Description)
                ObjAL.Add(str135 & " " & objItem.AdapterTypeID)
                ObjAL.Add("Mac地址: " & objItem.MacAddress)
                ObjAL.Add(str136 & " " & GetNetConnectionStatus(objItem.NetConnectionStatus))
                ObjAL.Add(str38 & " " & objItem.ServiceName)
                ' TimeOfLastReset is a CIM datetime string that the converter parses into a local
                ' DateTime. If the value is null, the conversion throws and this entry is skipped
                ' for that adapter.
                ObjAL.Add(str137 & " " & System.Management.ManagementDateTimeConverter.ToDateTime(objItem.TimeOfLastReset))
                AddChildNodeValue(node2)
                Application.DoEvents()
            Next
            AddNode1(AdvTreeName, str250, Str203, "", Nothing, "", True)
        End Sub
        ''' <summary>
        ''' Maps Availability codes 1 to 17 to Str206 through Str222 in order. Any other value,
        ''' including 0, falls back to Str207, the same text as code 2.
        ''' </summary>
        Private Function GetNetworkAdapterAvailability(ID As UInt16) As String
            Select Case ID
                Case 1
                    Return Str206
                Case 2
                    Return Str207
                Case 3
                    Return Str208
                Case 4
                    Return Str209
                Case 5
                    Return Str210
                Case 6
                    Return Str211
                Case 7
                    Return Str212
                Case 8
                    Return Str213
                Case 9
                    Return Str214
                Case 10
                    Return Str215
                Case 11
                    Return Str216
                Case 12
                    Return Str217
                Case 13
                    Return Str218
                Case 14
                    Return Str219
                Case 15
                    Return Str220
                Case 16
                    Return Str221
                Case 17
                    Return Str222
                Case Else
                    Return Str207
            End Select
        End Function
        ''' <summary>
        ''' Maps NetConnectionStatus codes 0 to 12 to Str223 through Str235 in order. Unmatched
        ''' codes return Str207, the same fallback the availability lookup uses.
        ''' </summary>
        Private Function GetNetConnectionStatus(ID As UInt16) As String
            Select Case ID
                Case 0
                    Return Str223
                Case 1
                    Return Str224
                Case 2
                    Return Str225
                Case 3
                    Return Str226
                Case 4
                    Return Str227
                Case 5
                    Return Str228
                Case 6
                    Return Str229
                Case 7
                    Return Str230
                Case 8
                    Return Str231
                Case 9
                    Return Str232
                Case 10
                    Return Str233
                Case 11
                    Return Str234
                Case 12
                    Return Str235
                Case Else
                    Return Str207
            End Select
        End Function

    End Class
End Module
End Namespace
