' Builds a hardware tree for the computer's system board from WMI queries and turns numeric WMI
' codes into display text. PopulateDeviceTree runs one query after another through
' _wmiService.ExecQuery, and each result set goes into the shared field _queryResults.
' Computer-system, baseboard and motherboard values become top-level nodes directly. For the other
' sections it sets _rootNode or _currentNode to a section node, queues "@1"-suffixed strings in
' _pendingEntries, and then calls PopulateNodes with the node those entries belong under. The Get…
' functions are the code-to-text lookups that the tree-building code calls while it formats those
' strings.
Imports System.Management

Namespace SystemInfo2
Partial Module HardwareReport
    Partial Public Class HardwareReader

        ' ******************************************************************************************************
        ' *                                     Компьютер                                   *
        ' ******************************************************************************************************
        Private Function GetProblemDescription(ByVal errorCode As String) As String
            ' The code is compared as a string, so only the exact texts "0" through "31" match. A
            ' value such as "01" or "32" falls through to "Unknown". Codes 25 and 26 return the
            ' same message.
            Select Case errorCode
                Case "0"
                    Return "Device is working properly."
                Case "1"
                    Return "Device is not configured correctly."
                Case "2"
                    Return "Windows cannot load the driver for this device."
                Case "3"
                    Return "Driver for this device might be corrupted, or the system may be low on memory or other resources."
                Case "4"
                    Return "Device is not working properly. One of its drivers or the registry might be corrupted."
                Case "5"
                    Return "Driver for the device requires a resource that Windows cannot manage."
                Case "6"
                    Return "Boot configuration for the device conflicts with other devices."
                Case "7"
                    Return "Cannot filter."
                Case "8"
                    Return "Driver loader for the device is missing."
                Case "9"
                    Return "Device is not working properly. The controlling firmware is incorrectly reporting the resources for the device."
                Case "10"
                    Return "Device cannot start."
                Case "11"
                    Return "Device failed."
                Case "12"
                    Return "Device cannot find enough free resources to use."
                Case "13"
                    Return "Windows cannot verify the device's resources."
                Case "14"
                    Return "Device cannot work properly until the computer is restarted."
                Case "15"
                    Return "Device is not working properly due to a possible re-enumeration problem."
                Case "16"
                    Return "Windows cannot identify all of the resources that the device uses."
                Case "17"
                    Return "Device is requesting an unknown resource type."
                Case "18"
                    Return "Device drivers must be reinstalled."
                Case "19"
                    Return "Failure using the VxD loader."
                Case "20"
                    Return "Registry might be corrupted."
                Case "21"
                    Return "System failure. If changing the device driver is ineffective, see the hardware documentation. Windows is removing the device."
                Case "22"
                    Return "Device is disabled."
                Case "23"
                    Return "System failure. If changing the device driver is ineffective, see the hardware documentation."
                Case "24"
                    Return "Device is not present, not working properly, or does not have all of its drivers installed."
                Case "25"
                    Return "Windows is still setting up the device."
                Case "26"
                    Return "Windows is still setting up the device."
                Case "27"
                    Return "Device does not have valid log configuration."
                Case "28"
                    Return "Device drivers are not installed."
                Case "29"
                    Return "Device is disabled. The device firmware did not provide the required resources."
                Case "30"
                    Return "Device is using an IRQ resource that another device is using."
                Case "31"
                    Return "Device is not working properly. Windows cannot load the required device drivers."
                Case Else
                    Return "Unknown"
            End Select
        End Function
        ''' <summary>
        ''' Each code maps to a fixed label. Code 2 has no case, so it returns "Unknown" like any
        ''' code outside 1 and 3–24. For example, 10 returns "Notebook".
        ''' </summary>
        Private Function GetChassisTypeName(ByVal chassisType As UShort) As String
            Select Case chassisType
                Case 1
                    Return "Другое"
                Case 3
                    Return "Рабочий стол"
                Case 4
                    Return "Low Profile Desktop"
                Case 5
                    Return "Pizza Box"
                Case 6
                    Return "Mini Tower"
                Case 7
                    Return "Tower"
                Case 8
                    Return "Portable"
                Case 9
                    Return "Laptop"
                Case 10
                    Return "Notebook"
                Case 11
                    Return "Hand Held"
                Case 12
                    Return "Docking Station"
                Case 13
                    Return "All in One"
                Case 14
                    Return "Sub Notebook"
                Case 15
                    Return "Space-Saving"
                Case 16
                    Return "Lunch Box"
                Case 17
                    Return "Main System Chassis"
                Case 18
                    Return "Expansion Chassis"
                Case 19
                    Return "SubChassis"
                Case 20
                    Return "Bus Expansion Chassis"
                Case 21
                    Return "Peripheral Chassis"
                Case 22
                    Return "Storage Chassis"
                Case 23
                    Return "Rack Mount Chassis"
                Case 24
                    Return "Sealed-Case PC"
                Case Else
                    Return "Unknown"
            End Select
        End Function
        ''' <summary>
        ''' Only codes 1, 3, 4 and 5 have labels. Code 2 and every other value give "Unknown".
        ''' </summary>
        Private Function GetSecurityStatusName(ByVal securityStatus As UShort) As String
            Select Case securityStatus
                Case 1
                    Return "Другое"
                Case 3
                    Return "None"
                Case 4
                    Return "External Interface Locked Out"
                Case 5
                    Return "External Interface Enabled"
                Case Else
                    Return "Unknown"
            End Select
        End Function

        ''' <summary>
        ''' Codes 0 through 10 map to status text. Unlike the other lookups here, any other byte
        ''' returns an empty string instead of "Unknown".
        ''' </summary>
        Private Function GetConnectionStatusName(ByVal connectionStatus As Byte) As String
            Select Case connectionStatus
                Case 0
                    Return "Disconnected"
                Case 1
                    Return "Connecting..."
                Case 2
                    Return "Connected"
                Case 3
                    Return "Disconnecting..."
                Case 4
                    Return "Hardware not present"
                Case 5
                    Return "Hardware disabled"
                Case 6
                    Return "Hardware malfunction"
                Case 7
                    Return "Media disconnected"
                Case 8
                    Return "Authenticating..."
                Case 9
                    Return "Authentication succeeded"
                Case 10
                    Return "Authentication failed"
                Case Else
                    Return ""
            End Select
        End Function
        ''' <summary>
        ''' The order of the sections below sets the order of the top-level nodes in the tree. The
        ''' second and third TreeNode arguments are image indexes into the tree's image list.
        ''' </summary>
        Public Sub PopulateDeviceTree(ByVal treeView As TreeView)

            ' Any error from a query, a late-bound property or a conversion skips just that
            ' statement. The tree is then filled as far as possible instead of the method
            ' throwing.
            On Error Resume Next

            ' Each Win32_ComputerSystem instance adds two top-level nodes. Manufacturer uses image
            ' 0 and Model uses image 1.
            _queryResults = _wmiService.ExecQuery("SELECT * From Win32_ComputerSystem")
            For Each computerSystem As Object In _queryResults

                ' The loop variables are typed Object, so properties like Manufacturer are
                ' resolved by late binding at run time. This needs Option Strict Off.
                treeView.Nodes.Add(New TreeNode("Manufacturer: " & _
                                              computerSystem.Manufacturer, 0, 0))
                treeView.Nodes.Add(New TreeNode("Model: " & _
                                               computerSystem.Model, 1, 1))

            Next computerSystem

            ' Product and serial number go straight under the tree root, not under a section node.
            _queryResults = _wmiService.ExecQuery("SELECT * From Win32_BaseBoard")
            For Each baseBoard As Object In _queryResults

                treeView.Nodes.Add(New TreeNode("Product: " & _
                                              baseBoard.Product, 1, 1))
                treeView.Nodes.Add(New TreeNode("Serial Number: " & _
                                               baseBoard.SerialNumber, 1, 1))

            Next baseBoard

            _queryResults = _wmiService.ExecQuery("SELECT * From Win32_MotherboardDevice")
            For Each motherboardDevice As Object In _queryResults

                ' Primary and secondary bus types are joined with "; " into a single node for each
                ' motherboard device.
                treeView.Nodes.Add(New TreeNode("Bus Type: " & _
                    motherboardDevice.PrimaryBusType & "; " & _
                    motherboardDevice.SecondaryBusType, 1, 1))

            Next motherboardDevice

            ' _rootNode is reassigned for every later section. Each PopulateNodes call must
            ' therefore come after the matching section node is set, or entries would land under
            ' the previous section.
            _rootNode = New TreeNode("On Board Device", 8, 8)
            treeView.Nodes.Add(_rootNode)

            _queryResults = _wmiService.ExecQuery("SELECT * From Win32_OnBoardDevice")
            For Each onBoardDevice As Object In _queryResults

                ' The device Description, with every double-quote character removed, becomes the
                ' child node's text.
                _currentNode = New TreeNode(onBoardDevice.Description.ToString().Replace("""", ""), 8, 8)
                _rootNode.Nodes.Add(_currentNode)
                ' DeviceType is converted to UShort when it is passed to GetDeviceTypeName. The
                ' resulting "Device Type: …@1" text is queued, not added as a node here.
                _pendingEntries.Add("Device Type: " & _
                    GetDeviceTypeName(onBoardDevice.DeviceType) & _
                    "@1")
                _pendingEntries.Add("Enabled: " & _
                    onBoardDevice.Enabled & "@1")

                ' PopulateNodes runs once per on-board device, so the two entries queued just
                ' above go under that device's own node.
                PopulateNodes(_currentNode)
            Next onBoardDevice

            _rootNode = New TreeNode("Bus", 3, 3)
            treeView.Nodes.Add(_rootNode)
            _queryResults = _wmiService.ExecQuery("SELECT * From Win32_Bus")
            For Each bus As Object In _queryResults

                ' Each bus gets its own child node, labelled with its DeviceID. Its type and
                ' number are then queued for that node.
                _currentNode = New TreeNode(bus.DeviceID, 3, 3)
                _rootNode.Nodes.Add(_currentNode)
                ' BusType goes through GetBusTypeName, so for example a value of 5 yields "Bus
                ' Type: PCI Bus@1".
                _pendingEntries.Add("Bus Type: " & _
                   GetBusTypeName(bus.BusType) & "@1")
                _pendingEntries.Add("Bus Number: " & _
                    bus.BusNum & "@1")
                PopulateNodes(_currentNode)
            Next bus

            ' Here no node is made per controller. Each controller name is queued and handed
            ' straight to the section node.
            _rootNode = New TreeNode("IDE Controller", 2, 2)
            treeView.Nodes.Add(_rootNode)
            ' Only Name is selected, because that is the only property this loop reads.
            _queryResults = _wmiService.ExecQuery("SELECT Name From Win32_IDEController")
            For Each ideController As Object In _queryResults
                _pendingEntries.Add(ideController.Name & "@1")
                PopulateNodes(_rootNode)
            Next ideController

            _rootNode = New TreeNode("System Slot", 9, 9)
            treeView.Nodes.Add(_rootNode)
            _queryResults = _wmiService.ExecQuery("SELECT * From Win32_SystemSlot")
            For Each systemSlot As Object In _queryResults
                ' Builds "Caption (SlotDesignation) - usage@1". For example, caption "PCI1",
                ' designation "J1" and CurrentUsage 4 give "PCI1 (J1) - In use@1".
                _pendingEntries.Add(systemSlot.Caption & " (" & _
                    systemSlot.SlotDesignation & ") - " & _
                    GetSlotUsageName(systemSlot.CurrentUsage) & "@1")
                PopulateNodes(_rootNode)
            Next systemSlot

            ' Under this section, _currentNode becomes each category node in turn: USB, serial,
            ' parallel and 1394. Entries go under the category, not under a node per device.
            _rootNode = New TreeNode("Motherboard Interface", 7, 7)
            treeView.Nodes.Add(_rootNode)

            ' The USB category node sits under "Motherboard Interface" and uses image 4. Every USB
            ' controller name is queued under this one node.
            _currentNode = New TreeNode("USB", 4, 4)
            _rootNode.Nodes.Add(_currentNode)
            _queryResults = _wmiService.ExecQuery("SELECT Name From Win32_USBController")
            For Each usbController As Object In _queryResults
                _pendingEntries.Add(usbController.Name & "@1")
                PopulateNodes(_currentNode)
            Next usbController

            _currentNode = New TreeNode("Serial Port", 5, 5)
            _rootNode.Nodes.Add(_currentNode)
            _queryResults = _wmiService.ExecQuery("SELECT * From Win32_SerialPort")
            For Each serialPort As Object In _queryResults
                ' Port name and ProviderType are joined with a single space.
                _pendingEntries.Add(serialPort.Name & " " & _
                    serialPort.ProviderType & "@1")
                PopulateNodes(_currentNode)
            Next serialPort

            ' Parallel ports use image 6.
            _currentNode = New TreeNode("Parallel Port", 6, 6)
            _rootNode.Nodes.Add(_currentNode)
            _queryResults = _wmiService.ExecQuery("SELECT Name From Win32_ParallelPort")
            For Each parallelPort As Object In _queryResults
                _pendingEntries.Add(parallelPort.Name & "@1")
                PopulateNodes(_currentNode)
            Next parallelPort

            ' The 1394 category node also uses image 6, the same as Parallel Port.
            _currentNode = New TreeNode("1394 Controller", 6, 6)
            _rootNode.Nodes.Add(_currentNode)
            _queryResults = _wmiService.ExecQuery("SELECT Name From Win32_1394Controller")
            For Each firewireController As Object In _queryResults
                _pendingEntries.Add(firewireController.Name & "@1")
                PopulateNodes(_currentNode)
            Next firewireController

        End Sub
        ''' <summary>
        ''' Only codes 1 and 3–7 have labels. Code 2 and all other values return "Unknown".
        ''' </summary>
        Private Function GetDeviceTypeName(ByVal deviceType As UShort) As String
            Select Case deviceType
                Case 1
                    Return "Другое"
                Case 3
                    Return "Видео"
                Case 4
                    Return "SCSI(Controller)"
                Case 5
                    Return "Ethernet"
                Case 6
                    Return "Token Ring"
                Case 7
                    Return "Sound"
                Case Else
                    Return "Unknown"
            End Select
        End Function
        ''' <summary>
        ''' The parameter is Short, so WMI's CurrentUsage is narrowed when it is passed in. Code 2
        ''' returns the text "Unknown", while values outside 0–4 return an empty string, so the two
        ''' cases can be told apart.
        ''' </summary>
        Private Function GetSlotUsageName(ByVal currentUsage As Short) As String
            Select Case currentUsage
                Case 0
                    Return "Reserved"
                Case 1
                    Return "Другое"
                Case 2
                    Return "Unknown"
                Case 3
                    Return "Available"
                Case 4
                    Return "In use"
                Case Else
                    Return ""
            End Select
        End Function
        ''' <summary>
        ''' The parameter is Integer so that -1 ("Undefined") can be matched. Codes -1 through 16
        ''' have labels and anything else returns "Unknown". For example, 14 returns "PNP ISA Bus".
        ''' </summary>
        Private Function GetBusTypeName(ByVal busType As Integer) As String
            Select Case busType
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

    End Class
End Module
End Namespace
