' Reads hardware details through WMI queries on the shared _wmiService object and turns them into
' TreeView nodes. It builds a summary tree covering the enclosure, BIOS, CPU, memory, disks,
' video, monitors, audio, network, modems, input devices, faulty devices and WinSAT scores, and
' separate trees for each processor and each memory module. Each method stores a query result in
' _queryResults, creates a node in the shared _rootNode or _currentNode field, queues
' "text@number" strings in _pendingEntries, and then calls PopulateNodes with that node. The
' entries reach PopulateNodes only through that shared list, so they must be queued before the
' call for the node they belong to.
Imports System.Management

Namespace SystemInfo2
Partial Module HardwareReport
    Partial Public Class HardwareReader
        Public Sub PopulateTree(ByVal treeView As TreeView)
            ' Any failing statement, such as a query that errors or a property an object lacks, is
            ' skipped and the method goes on with the next statement. That statement's line is
            ' then absent rather than blank.
            On Error Resume Next
            ' The numbers after the caption are the image and selected-image indexes. In this
            ' method the number after "@" in each queued entry matches its group node's index, for
            ' example BIOS nodes use 1 and their entries end in "@1".
            _rootNode = New TreeNode("Basic Hardware information", 11, 11)
            treeView.Nodes.Add(_rootNode)
            _queryResults = _wmiService.ExecQuery("SELECT * From Win32_SystemEnclosure")
            For Each enclosure As Object In _queryResults
                _currentNode = New TreeNode("Enclosure: " & enclosure.Caption, 13, 13)
                _rootNode.Nodes.Add(_currentNode)
                ' ChassisTypes is an array, and only its first element is named. If the array is
                ' missing, indexing it fails and the whole ChassisTypes line is skipped.
                Dim chassisTypes As Array = enclosure.ChassisTypes
                _pendingEntries.Add("ChassisTypes: " & GetChassisTypeName(chassisTypes(0)) & "@13")
                _pendingEntries.Add("Manufacturer: " & enclosure.Manufacturer & "@13")
                _pendingEntries.Add("SerialNumber: " & enclosure.SerialNumber & "@13")
                _pendingEntries.Add("LockPresent: " & enclosure.LockPresent & "@13")
                _pendingEntries.Add("SecurityStatus: " & GetSecurityStatusName(enclosure.SecurityStatus) & "@13")
                PopulateNodes(_currentNode)
            Next

            ' The "Motherboard" caption shows the computer system's Model property, one node per
            ' result.
            _queryResults = _wmiService.ExecQuery("SELECT Model From Win32_ComputerSystem")
            For Each computerSystem As Object In _queryResults
                _currentNode = New TreeNode("Motherboard: " & computerSystem.Model, 0, 0)
                _rootNode.Nodes.Add(_currentNode)
            Next

            ' _count is a shared field, so it is reset to zero before each device class is
            ' counted.
            _count = 0
            _queryResults = _wmiService.ExecQuery("SELECT Name From Win32_BIOS")
            For Each item As Object In _queryResults
                ' CByte fails above 255, and On Error Resume Next then skips the assignment, so a
                ' count stays at 255 instead of wrapping.
                _count = CByte(_count + 1)
            Next
            ' A count of zero matches neither branch, so that device class adds no node at all.
            If (_count > 1) Then
                _currentNode = New TreeNode("Basic I/O System(BIOS) X " & _count, 1, 1)
                _rootNode.Nodes.Add(_currentNode)
                ' The same result collection is enumerated a second time, once for counting and
                ' once for building nodes.
                For Each bios As Object In _queryResults
                    _pendingEntries.Add(bios.Name & "@1")
                    ' PopulateNodes is called after each queued entry, with the same header node
                    ' every time.
                    PopulateNodes(_currentNode)
                Next
            ElseIf (_count = 1) Then
                For Each bios As Object In _queryResults
                    _currentNode = New TreeNode("Basic I/O System(BIOS): " & bios.Name, 1, 1)
                    _rootNode.Nodes.Add(_currentNode)
                Next
            End If

            _count = 0
            _queryResults = _wmiService.ExecQuery("SELECT Name From Win32_processor")
            For Each item As Object In _queryResults
                _count = CByte(_count + 1)
            Next
            If (_count > 1) Then
                _currentNode = New TreeNode("Central Processing Unit(CPU) X " & _count, 2, 2)
                _rootNode.Nodes.Add(_currentNode)
                For Each processor As Object In _queryResults
                    ' Trim removes leading and trailing spaces from the processor name before it
                    ' is shown.
                    _pendingEntries.Add(Trim(processor.Name) & "@2")
                    PopulateNodes(_currentNode)
                Next
            ElseIf (_count = 1) Then
                For Each processor As Object In _queryResults
                    _currentNode = New TreeNode("Central Processing Unit(CPU): " & Trim(processor.Name), 2, 2)
                    _rootNode.Nodes.Add(_currentNode)
                Next
            End If

            _count = 0
            ' CLng turns the late-bound Capacity value into a Long before FormatBytes. The first
            ' two elements of FormatBytes's result are joined with no separator, and FormatBytes
            ' is called once for each element.
            _queryResults = _wmiService.ExecQuery("SELECT Capacity From Win32_PhysicalMemory")
            For Each item As Object In _queryResults
                _count = CByte(_count + 1)
            Next
            If (_count > 1) Then
                _currentNode = New TreeNode("Physical Memory X " & _count, 3, 3)
                _rootNode.Nodes.Add(_currentNode)
                For Each memory As Object In _queryResults
                    _pendingEntries.Add(W7MPCL.FormatUnit.FormatBytes(CLng(memory.Capacity))(0) & W7MPCL.FormatUnit.FormatBytes(CLng(memory.Capacity))(1) & "@3")
                    PopulateNodes(_currentNode)
                Next
            ElseIf (_count = 1) Then
                For Each memory As Object In _queryResults
                    _currentNode = New TreeNode("Physical Memory: " & W7MPCL.FormatUnit.FormatBytes(CLng(memory.Capacity))(0) & W7MPCL.FormatUnit.FormatBytes(CLng(memory.Capacity))(1), 3, 3)
                    _rootNode.Nodes.Add(_currentNode)
                Next
            End If

            _count = 0
            ' The WHERE clause leaves out drives whose InterfaceType is USB, so only other
            ' interfaces are counted and listed.
            _queryResults = _wmiService.ExecQuery("SELECT * From Win32_DiskDrive WHERE InterfaceType <> 'USB'")
            For Each item As Object In _queryResults
                _count = CByte(_count + 1)
            Next
            If (_count > 1) Then
                _currentNode = New TreeNode("Hard Disk X " & _count, 4, 4)
                _rootNode.Nodes.Add(_currentNode)
                For Each disk As Object In _queryResults
                    ' _lastKey holds the "Model (size)" text so the same string can be queued or
                    ' used in the single-disk caption.
                    _lastKey = disk.Model & " (" & W7MPCL.FormatUnit.FormatBytes(CLng(disk.Size))(0) & W7MPCL.FormatUnit.FormatBytes(CLng(disk.Size))(1) & ")"
                    _pendingEntries.Add(_lastKey & "@4")
                    PopulateNodes(_currentNode)
                Next
            ElseIf (_count = 1) Then
                For Each disk As Object In _queryResults
                    _lastKey = disk.Model & " (" & W7MPCL.FormatUnit.FormatBytes(CLng(disk.Size))(0) & W7MPCL.FormatUnit.FormatBytes(CLng(disk.Size))(1) & ")"
                    _currentNode = New TreeNode("Hard Disk: " & _lastKey, 4, 4)
                    _rootNode.Nodes.Add(_currentNode)
                Next
            End If

            _count = 0
            _queryResults = _wmiService.ExecQuery("SELECT Name From Win32_VideoController")
            For Each item As Object In _queryResults
                _count = CByte(_count + 1)
            Next
            If (_count > 1) Then
                _currentNode = New TreeNode("Video Card X " & _count, 5, 5)
                _rootNode.Nodes.Add(_currentNode)
                For Each video As Object In _queryResults
                    _pendingEntries.Add(video.Name & "@5")
                    PopulateNodes(_currentNode)
                Next
            ElseIf (_count = 1) Then
                For Each video As Object In _queryResults
                    _currentNode = New TreeNode("Video Card: " & video.Name, 5, 5)
                    _rootNode.Nodes.Add(_currentNode)
                Next
            End If

            _count = 0
            _queryResults = _wmiService.ExecQuery("SELECT MonitorType From Win32_DesktopMonitor")
            For Each item As Object In _queryResults
                _count = CByte(_count + 1)
            Next
            If (_count > 1) Then
                _currentNode = New TreeNode("Monitor X " & _count, 6, 6)
                _rootNode.Nodes.Add(_currentNode)
                For Each monitor As Object In _queryResults
                    _pendingEntries.Add(monitor.MonitorType & "@6")
                    PopulateNodes(_currentNode)
                Next
            ElseIf (_count = 1) Then
                For Each monitor As Object In _queryResults
                    _currentNode = New TreeNode("Monitor: " & monitor.MonitorType, 6, 6)
                    _rootNode.Nodes.Add(_currentNode)
                Next
            End If

            _count = 0
            _queryResults = _wmiService.ExecQuery("SELECT Name From Win32_SoundDevice")
            For Each item As Object In _queryResults
                _count = CByte(_count + 1)
            Next
            If (_count > 1) Then
                _currentNode = New TreeNode("Audio Device X " & _count, 7, 7)
                _rootNode.Nodes.Add(_currentNode)
                For Each sound As Object In _queryResults
                    _pendingEntries.Add(sound.Name & "@7")
                    PopulateNodes(_currentNode)
                Next
            ElseIf (_count = 1) Then
                For Each sound As Object In _queryResults
                    _currentNode = New TreeNode("Audio Device: " & sound.Name, 7, 7)
                    _rootNode.Nodes.Add(_currentNode)
                Next
            End If

            _count = 0
            ' Only adapters with a non-empty NetConnectionID are counted, so an adapter without
            ' one adds to neither the count nor the tree.
            _queryResults = _wmiService.ExecQuery("SELECT * From Win32_NetworkAdapter")
            For Each adapter As Object In _queryResults
                If (adapter.NetConnectionID <> "") Then
                    _count = CByte(_count + 1)
                End If
            Next
            If (_count > 1) Then
                ' Unlike the other groups, this header text carries no "X n" count. It reuses
                ' image index 5, the same index as the video card group.
                _currentNode = New TreeNode("Network Adapter", 5, 5)
                _rootNode.Nodes.Add(_currentNode)
                For Each adapter As Object In _queryResults
                    If (adapter.NetConnectionID <> "") Then
                        _pendingEntries.Add(adapter.NetConnectionID & " - " & adapter.Name & " (" & GetConnectionStatusName(adapter.NetConnectionStatus) & ")" & "@5")
                    End If
                    ' PopulateNodes runs for every adapter in the result, including those the If
                    ' above skipped.
                    PopulateNodes(_currentNode)
                Next
            ElseIf (_count = 1) Then
                ' The loop visits all adapters but adds a node only for the one with a connection
                ' ID.
                For Each adapter As Object In _queryResults
                    If (adapter.NetConnectionID <> "") Then
                        _currentNode = New TreeNode("Network Adapter: " & adapter.NetConnectionID & " - " & adapter.Name & " (" & GetConnectionStatusName(adapter.NetConnectionStatus) & ")", 5, 5)
                        _rootNode.Nodes.Add(_currentNode)
                    End If
                Next
            End If

            _count = 0
            _queryResults = _wmiService.ExecQuery("SELECT Name From Win32_POTSModem")
            For Each item As Object In _queryResults
                _count = CByte(_count + 1)
            Next
            If (_count > 1) Then
                _currentNode = New TreeNode("Modem X " & _count, 8, 8)
                _rootNode.Nodes.Add(_currentNode)
                For Each modem As Object In _queryResults
                    _pendingEntries.Add(modem.Name & "@8")
                    PopulateNodes(_currentNode)
                Next
            ElseIf (_count = 1) Then
                For Each modem As Object In _queryResults
                    _currentNode = New TreeNode("Modem: " & modem.Name, 8, 8)
                    _rootNode.Nodes.Add(_currentNode)
                Next
            End If

            ' Keyboards and pointing devices are not counted: each result gets its own top-level
            ' node under the summary root.
            _queryResults = _wmiService.ExecQuery("SELECT Description From Win32_Keyboard")
            For Each keyboard As Object In _queryResults
                _currentNode = New TreeNode("Keyboard: " & keyboard.Description, 9, 9)
                _rootNode.Nodes.Add(_currentNode)
            Next

            _queryResults = _wmiService.ExecQuery("SELECT Name From Win32_PointingDevice")
            For Each mouse As Object In _queryResults
                _currentNode = New TreeNode("Mouse: " & mouse.Name, 10, 10)
                _rootNode.Nodes.Add(_currentNode)
            Next

            _count = 0
            ' A non-zero ConfigManagerErrorCode selects Plug and Play devices that report a
            ' problem. GetProblemDescription later turns that code into the "Error:" text.
            _queryResults = _wmiService.ExecQuery("SELECT * From Win32_PnPEntity WHERE ConfigManagerErrorCode <> 0")
            For Each item As Object In _queryResults
                _count = CByte(_count + 1)
            Next
            If (_count > 0) Then
                ' _rootNode is reassigned here, so no later section adds to the summary root.
                ' Every summary group must therefore come before this point.
                _rootNode = New TreeNode("Invalid or Disabled Devices", 14, 14)
                treeView.Nodes.Add(_rootNode)
                For Each device As Object In _queryResults
                    ' Each problem device gets its own node named by the device. Its seven detail
                    ' entries, all tagged "@16", are queued and then passed with this node to
                    ' PopulateNodes.
                    _currentNode = New TreeNode(CStr(device.Name), 15, 15)
                    _rootNode.Nodes.Add(_currentNode)
                    _pendingEntries.Add("Description: " & device.Description & "@16")
                    _pendingEntries.Add("Manufacturer: " & device.Manufacturer & "@16")
                    _pendingEntries.Add("Service: " & device.Service & "@16")
                    _pendingEntries.Add("DeviceID: " & device.DeviceID & "@16")
                    _pendingEntries.Add("PNPDeviceID: " & device.PNPDeviceID & "@16")
                    _pendingEntries.Add("ClassGuid: " & device.ClassGuid & "@16")
                    _pendingEntries.Add("Error: " & GetProblemDescription(device.ConfigManagerErrorCode) & "@16")
                    PopulateNodes(_currentNode)
                Next
            End If

            ' One top-level node is made per WinSAT result, captioned with the base score from
            ' WinSPRLevel.
            _queryResults = _wmiService.ExecQuery("SELECT * From Win32_WinSAT")
            For Each score As Object In _queryResults
                _rootNode = New TreeNode("Hardware Score (Base score: " & score.WinSPRLevel & ")", 12, 12)
                treeView.Nodes.Add(_rootNode)
            Next
            ' The second loop passes entries to whichever _rootNode was set last. With one WinSAT
            ' result, that is the node just created. With no results, neither loop runs and no
            ' score node appears.
            For Each score As Object In _queryResults
                _pendingEntries.Add("Processor (Calculations per second): " & score.CPUScore & "@12")
                _pendingEntries.Add("Memory (Memory Operation per second): " & score.MemoryScore & "@12")
                _pendingEntries.Add("Graphics (Desktop performance for Windows Aero): " & score.GraphicsScore & "@12")
                _pendingEntries.Add("Gaming graphics (3D business and gaming graphics performance): " & score.D3DScore & "@12")
                _pendingEntries.Add("Primary hard disk (Disk data transfer rate): " & score.DiskScore & "@12")
                PopulateNodes(_rootNode)
            Next
        End Sub

        ''' <summary>
        ''' One top-level node for each processor, named by it, with its properties below. A
        ''' property the processor lacks leaves its line empty and the other lines stand.
        ''' </summary>
        Public Sub PopulateCpuTree(ByVal treeView As TreeView)
            On Error Resume Next
            ' Unlike the summary, this query reads every column, because each processor's details
            ' are listed individually.
            _queryResults = _wmiService.ExecQuery("SELECT * From Win32_Processor")
            For Each processor As Object In _queryResults
                ' Each processor becomes a root node of the given TreeView, not a child of an
                ' earlier node. Its entries are tagged "@1" to "@7" by topic, while the root uses
                ' image 0.
                _rootNode = New TreeNode(Trim(processor.Name), 0, 0)
                treeView.Nodes.Add(_rootNode)
                _pendingEntries.Add("Manufacturer: " & processor.Manufacturer & "@1")
                _pendingEntries.Add("Description: " & processor.Description & "@2")
                _pendingEntries.Add("Architecture: " & GetArchitectureName(processor.Architecture) & "@2")
                ' AddressWidth and DataWidth are shown as numbers of bits, for example 64 reads
                ' "64 bit".
                _pendingEntries.Add("Address Width: " & processor.AddressWidth & " bit@2")
                _pendingEntries.Add("Data Width: " & processor.DataWidth & " bit@2")
                _pendingEntries.Add("Family: " & processor.Family & "@2")
                _pendingEntries.Add("Revision: " & processor.Revision & "@2")
                _pendingEntries.Add("Processor ID: " & processor.ProcessorId & "@2")
                ' Cores and logical processors are listed separately, so a processor with
                ' hyperthreading shows a larger second number.
                _pendingEntries.Add("Number Of Cores: " & processor.NumberOfCores & "@2")
                _pendingEntries.Add("Number Of Logical Processors: " & processor.NumberOfLogicalProcessors & "@2")
                _pendingEntries.Add("Current Clock Speed: " & processor.CurrentClockSpeed & " MHz@3")
                _pendingEntries.Add("Max Clock Speed: " & processor.MaxClockSpeed & " MHz@3")
                _pendingEntries.Add("External Clock: " & processor.ExtClock & " MHz@3")
                ' Win32_Processor gives the cache sizes in kilobytes.
                _pendingEntries.Add("L2 Cache Size: " & W7MPCL.FormatUnit.FormatBytes(processor.L2CacheSize * 1024)(0) & W7MPCL.FormatUnit.FormatBytes(processor.L2CacheSize * 1024)(1) & "@4")
                _pendingEntries.Add("L3 Cache Size: " & W7MPCL.FormatUnit.FormatBytes(processor.L3CacheSize * 1024)(0) & W7MPCL.FormatUnit.FormatBytes(processor.L3CacheSize * 1024)(1) & "@4")
                _pendingEntries.Add("Power Management Supported: " & processor.PowerManagementSupported & "@5")
                ' CurrentVoltage is in tenths of a volt, so 12 reads as 1.2 V.
                _pendingEntries.Add("Current Voltage: " & processor.CurrentVoltage / 10 & " V@6")
                _pendingEntries.Add("Load Percentage: " & processor.LoadPercentage & " %@7")
                PopulateNodes(_rootNode)
            Next
        End Sub

        ''' <summary>
        ''' Maps the numeric Win32_Processor Architecture code to a short name, for example 9 gives
        ''' "x64" and 0 gives "x86".
        ''' </summary>
        Private Function GetArchitectureName(ByVal architecture As UShort) As String
            Select Case architecture
                Case 0
                    Return "x86"
                Case 1
                    Return "MIPS"
                Case 2
                    Return "Alpha"
                Case 3
                    Return "PowerPC"
                Case 6
                    Return "ia64"
                Case 9
                    Return "x64"
                ' Codes not listed, such as 5, fall through to "Unknown" rather than failing.
                Case Else
                    Return "Unknown"
            End Select
        End Function

        ''' <summary>
        ''' One top-level node for each memory module, named by its bank and slot, with its
        ''' properties below.
        ''' </summary>
        Public Sub PopulateMemoryTree(ByVal treeView As TreeView)
            On Error Resume Next
            ' Each physical memory module is listed on its own, unlike the summary, which only
            ' counts modules or shows the single one's size.
            _queryResults = _wmiService.ExecQuery("SELECT * From Win32_PhysicalMemory")
            For Each memory As Object In _queryResults
                ' The node name joins BankLabel and DeviceLocator with a space. If either property
                ' is missing, the concatenation fails, and this node's Add and later statements
                ' that use _rootNode may act on a previous node.
                _rootNode = New TreeNode(memory.BankLabel & " " & memory.DeviceLocator, 0, 0)
                treeView.Nodes.Add(_rootNode)
                ' Capacity goes through CLng and FormatBytes as in the summary, with the first two
                ' result elements joined.
                _pendingEntries.Add("Capacity: " & W7MPCL.FormatUnit.FormatBytes(CLng(memory.Capacity))(0) & W7MPCL.FormatUnit.FormatBytes(CLng(memory.Capacity))(1) & "@1")
                _pendingEntries.Add("Speed: " & memory.Speed & " MHz@1")
                _pendingEntries.Add("Manufacturer: " & memory.Manufacturer & "@1")
                ' Trim removes the padding spaces around PartNumber.
                _pendingEntries.Add("Part Number: " & Trim(memory.PartNumber) & "@1")
                _pendingEntries.Add("Serial Number: " & memory.SerialNumber & "@1")
                _pendingEntries.Add("Data Width: " & memory.DataWidth & " bit@1")
                _pendingEntries.Add("Total Width: " & memory.TotalWidth & " bit@1")
                ' All seven module entries are queued before this call, so they all go with this
                ' module's node.
                PopulateNodes(_rootNode)
            Next
        End Sub
    End Class

End Module
End Namespace
