' Builds hardware sections in an AdvTree from WMI queries: video controllers, pointing devices
' and, when any are reported, physical memory modules. Each section follows one order: AddNode1
' adds a section header to the passed tree, then for every WMI item AddNode2 is called,
' label-plus-value strings are queued in ObjAL, and AddChildNodeValue(node2) is called. Memory
' modules also take rows from a second query keyed by their DeviceLocator and from the memory
' array associated with their Tag. Small helpers escape WQL literals and turn codes into display
' labels.
Imports DevComponents.AdvTree

Namespace SystemInfo
Partial Module Module_GetInformation

    Partial Public Class GetHardwareInfo

        '**************************************************************
        'GetExtra
        '**************************************************************
        Public Sub GetExtral(ByVal AdvTreeName As AdvTree)
            ' Any failing statement, such as a missing WMI property or a failed query, is skipped
            ' and execution resumes at the next line, so a bad value drops only that row instead
            ' of ending the listing.
            On Error Resume Next

            AddNode1(AdvTreeName, str17, Nothing, "", True) 'VideoCard

            'GET VideoCard INFORMATION

            colItems = objWMI.ExecQuery("SELECT * FROM Win32_VideoController")

            For Each objItem As Object In colItems
                AddNode2(objItem.Caption)
                ObjAL.Add(str20 & "" & objItem.Name)
                ObjAL.Add(str138 & "" & objItem.Description)

                ObjAL.Add(str22 & "" & objItem.Status)

                AddChildNodeValue(node2)
                ' Pumps pending window messages between items so the UI keeps repainting while WMI
                ' is queried.
                Application.DoEvents()
            Next

            AddNode1(AdvTreeName, str139, Nothing, "", True)
            colItems = objWMI.ExecQuery("SELECT * FROM Win32_PointingDevice")

            For Each objItem As Object In colItems
                AddNode2(objItem.Caption)
                ObjAL.Add(str4 & "" & objItem.Name)

                ' DeviceInterface is a numeric code turned into a name; codes not listed in
                ' GetDeviceInterface, for example 0 or 9, read as Unknown.
                ObjAL.Add(str140 & "" & GetDeviceInterface(objItem.DeviceInterface))
                ObjAL.Add(str141 & "" & objItem.Manufacturer)

                ObjAL.Add(str114 & "" & objItem.Buttons & "" _
                         & objItem.HardwareType & "")

                ObjAL.Add(str22 & "" & objItem.Status)

                AddChildNodeValue(node2)
                Application.DoEvents()
            Next

            'get memory information

            i = 0

            colItems = objWMI.ExecQuery("SELECT * FROM Win32_PhysicalMemory")

            ' Counts modules first so the memory header is added only when at least one module is
            ' reported; with zero modules the whole section is left out, and the query runs again
            ' for the listing.
            For Each objCount As Object In colItems
                i = i + 1
            Next

            If i > 0 Then
                AddNode1(AdvTreeName, str157, Nothing, "", True)
                colItems = objWMI.ExecQuery("SELECT * FROM Win32_PhysicalMemory")

                For Each objItem As Object In colItems
                    AddNode2(objItem.DeviceLocator)
                    ObjAL.Add(str142 & "" & objItem.Banklabel)
                    ObjAL.Add(str143 & "" & objItem.Caption)
                    ObjAL.Add(str144 & "" & objItem.Description)
                    ObjAL.Add(str145 & "" & objItem.Capacity)
                    Dim colItems2 As Object
                    ' The locator is escaped before being placed inside the quoted WQL literal, so
                    ' a quote or backslash in it cannot end the string early.
                    colItems2 = objWMI.ExecQuery("SELECT * FROM Win32_CacheMemory WHERE DeviceID = '" & EscapeWql(objItem.DeviceLocator) & "'")
                    Dim colItems1 As Object
                    Dim strRefresh As String
                    Dim strAdapterRam As String

                    For Each objItem2 As Object In colItems2
                        ObjAL.Add(str187 & "" & GetColor(objItem2.BitsPerPixel))
                        strRefresh = objItem2.RefreshRate
                        ' A missing RefreshRate leaves strRefresh as Nothing, which VB string
                        ' comparison treats as equal to "", so the row is skipped in both cases;
                        ' AdapterRAM below follows the same rule.
                        If strRefresh <> "" Then
                            ObjAL.Add(str231 & "" & strRefresh & "" & str238)
                        End If
                        ObjAL.Add(str232 & "" & objItem2.Resolution)
                        strAdapterRam = objItem2.AdapterRAM
                        If strAdapterRam <> "" Then
                            ObjAL.Add(str233 & "" & strAdapterRam & "")
                        End If
                        Application.DoEvents()
                    Next

                    ' The array that holds this module, found through Win32_PhysicalMemoryLocation.
                    colItems1 = objWMI.ExecQuery("ASSOCIATORS OF {Win32_PhysicalMemory.Tag='" & EscapeWql(objItem.Tag) & "'} WHERE ResultClass = Win32_PhysicalMemoryArray")
                    ' ASSOCIATORS OF follows links from this module's Tag and keeps only
                    ' Win32_PhysicalMemoryArray results, whose slot count and maximum capacity are
                    ' added as rows for this module.
                    For Each objItem1 As Object In colItems1
                        ObjAL.Add(str234 & "" & objItem1.MemoryDevices)
                        ObjAL.Add(str235 & "" & objItem1.MaxCapacity)
                        Application.DoEvents()
                    Next

                    AddChildNodeValue(node2)
                    Application.DoEvents()
                Next

            End If
        End Sub

        Private Function EscapeWql(ByVal value As Object) As String
            ' Nothing and DBNull become an empty string, so Replace is never called on a null
            ' reference.
            Dim text As String = If(value Is Nothing OrElse IsDBNull(value), "", CStr(value))
            ' Backslashes are doubled before quotes are escaped; the other order would double the
            ' backslash added for each quote. Example: Bank'0\A becomes Bank\'0\\A.
            Return text.Replace("\", "\\").Replace("'", "\'")
        End Function

        ''' <summary>
        ''' Maps a bit-depth text such as "32-bit" to a display string; any other text, including
        ''' empty, goes to the Case Else string.
        ''' </summary>
        Private Function GetColor(ByVal color As String) As String
            Select Case color
                Case "32-bit"
                    Return str236
                Case "24-bit"
                    Return str187
                Case Else
                    Return str237
            End Select
        End Function

        ''' <summary>
        ''' Returns a fixed label for each listed interface code; every unlisted value falls to
        ''' "Unknown".
        ''' </summary>
        Private Function GetDeviceInterface(ByVal DeviceInterfaceID As UInt16) As String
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
                    Return "Bus mouse DB-9 [HW]"
                Case 161
                    Return "Bus mouse micro-DIN [HW]"
                Case 162
                    Return "USB"
                Case Else
                    Return "Unknown"
            End Select
        End Function

        ''' <summary>
        ''' Turns a numeric availability code into a label; several codes share a label, and values
        ''' outside 1 to 17 read as "Unknown".
        ''' </summary>
        Private Function GetAvailability(ByVal AvailabilityID As UInt16) As String
            Select Case AvailabilityID
                Case 1
                    Return "Other"
                Case 2
                    Return "Unknown"
                Case 3
                    Return "Other"
                Case 4
                    Return "Power Save - Unknown"
                Case 5
                    Return "Power Save - Low Power Mode"
                Case 6
                    Return "Power Save - Standby"
                Case 7
                    Return "Power Save - Unknown"
                Case 8
                    Return "Power Save - Warning"
                Case 9
                    Return "Power Save - Debug-Power"
                Case 10
                    Return "Power Save - Not Applicable"
                Case 11
                    Return "Power Save - Off-Line"
                Case 12
                    Return "Power Save - Fatal error"
                Case 13
                    Return "Power Save - Fatal error"
                Case 14
                    Return "Power Save - Sleep-Deep"
                Case 15
                    Return "Power Save - Sleep-Hibernate"
                Case 16
                    Return "Power Save - Sleep-Soft Off"
                Case 17
                    Return "Power Save - Sleep-Soft Idle"
                Case Else
                    Return "Unknown"
            End Select
        End Function

    End Class

End Module
End Namespace
