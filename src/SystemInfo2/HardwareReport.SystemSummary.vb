' Fills a WinForms TreeView with flat, one-line nodes describing the machine, built from WMI
' queries, registry values and environment data. The two public methods run queries through the
' shared _wmiService and store each result set in the _queryResults field before looping over it,
' so the shared state only survives until the next query. Private helpers read version values from
' the registry, and shared Select Case helpers turn numeric WMI codes into display text. Every
' node uses the same integer as its normal and selected image index, which groups related lines
' under one icon.
Imports System.Management
Imports Microsoft.Win32
Imports W7MPCL

Namespace SystemInfo2
Partial Module HardwareReport
    Partial Public Class ReportBuilder
        Public Sub AddSystemSummary(ByVal treeView As TreeView)
            ' With On Error Resume Next, a failing statement is skipped and the next one runs, so
            ' a single bad property or missing key drops only its own node instead of ending the
            ' summary.
            On Error Resume Next

            ' Each query overwrites _queryResults, so after this method it holds only the time
            ' zone result set.
            _queryResults = _wmiService.ExecQuery("SELECT * From Win32_ComputerSystem")
            For Each computerSystem As Object In _queryResults
                treeView.Nodes.Add(New TreeNode("Computer System: " & computerSystem.Manufacturer & " " & computerSystem.Model, 0, 0))
                ' PCSystemType arrives late-bound and is converted to Byte for the lookup. Codes
                ' outside 0 to 8 give an empty name, so the node ends in "()".
                treeView.Nodes.Add(New TreeNode("System Type: " & computerSystem.SystemType & "(" & GetPcSystemTypeName(computerSystem.PCSystemType) & ")", 0, 0))
                treeView.Nodes.Add(New TreeNode("Computer Name: " & computerSystem.Name, 1, 1))
            Next
            treeView.Nodes.Add(New TreeNode("Current User Name: " & Environment.UserName, 2, 2))
            _queryResults = _wmiService.ExecQuery("SELECT * From Win32_OperatingSystem")
            For Each operatingSystem As Object In _queryResults
                ' The install date below is read from this instance.
                _operatingSystem = operatingSystem
                Dim CSDVersion As String = operatingSystem.CSDVersion
                ' Comparing with "" also treats a Nothing CSDVersion as empty in Visual Basic, so
                ' the service-pack suffix appears only when there is text.
                If CSDVersion <> "" Then
                    treeView.Nodes.Add(New TreeNode("Operating System: " & operatingSystem.Caption & " " & operatingSystem.OSArchitecture & " (" & operatingSystem.CSDVersion & ")", 3, 3))
                Else
                    treeView.Nodes.Add(New TreeNode("Operating System: " & operatingSystem.Caption & " " & operatingSystem.OSArchitecture, 3, 3))
                End If

            Next
            ' WMI returns InstallDate as a DMTF datetime string, and ManagementDateTimeConverter
            ' turns it into a DateTime before it is concatenated.
            treeView.Nodes.Add(New TreeNode("Install Date: " & ManagementDateTimeConverter.ToDateTime(_operatingSystem.InstallDate), 4, 4))
            _queryResults = _wmiService.ExecQuery("SELECT * From Win32_TimeZone")
            For Each timeZone As Object In _queryResults
                treeView.Nodes.Add(New TreeNode("Time Zone: " & timeZone.Caption, 7, 7))
            Next
            treeView.Nodes.Add(New TreeNode("Internet Explorer: " & GetInternetExplorerVersion(), 5, 5))
            treeView.Nodes.Add(New TreeNode("DirectX: " & GetDirectXVersion(), 6, 6))
            Dim windowsKey As RegistryKey = Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Control\Windows")
            ' When ShutdownTime is absent, the "" default cannot be cast to Byte(), so that
            ' statement is skipped and shutdownBytes stays Nothing.
            Dim shutdownBytes As Byte() = CType(windowsKey.GetValue("ShutdownTime", ""), Byte())
            windowsKey.Close()
            Dim shutdownTime As New DateTime()
            ' The first eight bytes are read as a 64-bit count of 100-nanosecond ticks, the same
            ' unit that DateTime ticks use, and are added to year 1. If this statement fails, the
            ' ticks are not added.
            shutdownTime = shutdownTime.AddTicks(BitConverter.ToInt64(shutdownBytes, 0))
            shutdownTime = shutdownTime.AddYears(1600)
            ' The DateTime has Unspecified kind, so ToLocalTime treats it as UTC and shifts it by
            ' the local offset.
            shutdownTime = shutdownTime.ToLocalTime()
            treeView.Nodes.Add(New TreeNode("Last Shutdown Time: " & shutdownTime.ToString(), 4, 4))
        End Sub

        Private Function GetInternetExplorerVersion() As String
            Try
                Dim version As String = CStr(Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Internet Explorer", "Version", Nothing))
                Dim registryKey As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Internet Settings")
                ' GetValue returns Object, so this comparison is late-bound. A missing
                ' MinorVersion value returns Nothing, which equals "", so nothing is appended. For
                ' example, Version "x" with MinorVersion "y" gives "x (y)".
                If registryKey.GetValue("MinorVersion") <> "" Then
                    version = version & " (" & registryKey.GetValue("MinorVersion") & ")"
                End If
                registryKey.Close()
                Return version
            Catch ex As Exception
                ' A missing Internet Settings key ends here, and the caller still adds its node
                ' with an empty version.
                Return ""
            End Try
        End Function

        Private Function GetDirectXVersion() As String
            Try
                Dim version As String = ""
                ' If the value is missing, installedVersion is Nothing, LBound throws, and the
                ' Catch returns "".
                Dim installedVersion As Byte() = CType(Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\MICROSOFT\DirectX", "InstalledVersion", Nothing), Byte())
                Dim firstIndex As Byte = CByte(LBound(installedVersion, 1))
                ' Both bounds are narrowed to Byte, so an array of more than 256 bytes overflows
                ' here and also ends in "".
                Dim lastIndex As Byte = CByte(UBound(installedVersion, 1))
                For i As Byte = firstIndex To lastIndex
                    ' Zero bytes are dropped and every other byte is appended as its decimal
                    ' number with no separator. For example, {0, 0, 0, 9} gives "9" and {4, 0, 9,
                    ' 0} gives "49".
                    If installedVersion(i) <> 0 Then
                        version &= CStr(installedVersion(i))
                    End If
                Next
                ' The string Version value is appended in parentheses. The returned text starts
                ' with "DirectX ", and the caller adds its own "DirectX: " label in front of it.
                version = version & " (" & Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\MICROSOFT\DirectX", "Version", Nothing) & ")"
                Return "DirectX " & version
            Catch ex As Exception
                Return ""
            End Try
        End Function

        Public Sub AddComputerSystemDetails(ByVal treeView As TreeView)
            ' Each property read below is its own statement, so a property that fails to read or
            ' convert drops only that node.
            On Error Resume Next

            _queryResults = _wmiService.ExecQuery("SELECT * From Win32_ComputerSystem")
            For Each computerSystem As Object In _queryResults
                treeView.Nodes.Add(New TreeNode("System: " & computerSystem.Manufacturer & " " & computerSystem.Model, 0, 0))
                treeView.Nodes.Add(New TreeNode("System Type: " & computerSystem.SystemType & " " & computerSystem.Description, 0, 0))
                ' The CByte, CShort and CLng conversions force each late-bound WMI value into the
                ' parameter type of the helper. A value out of range throws and that node is
                ' skipped.
                treeView.Nodes.Add(New TreeNode("PC System Type: " & GetPcSystemTypeName(CByte(computerSystem.PCSystemType)), 0, 0))
                treeView.Nodes.Add(New TreeNode("Number Of Processors: " & computerSystem.NumberOfProcessors, 1, 1))
                treeView.Nodes.Add(New TreeNode("TotalPhysicalMemory: " & FormatUnit.GetFormatedGB(CLng(computerSystem.TotalPhysicalMemory), "GB"), 1, 1))
                treeView.Nodes.Add(New TreeNode("Automatic Managed Pagefile: " & computerSystem.AutomaticManagedPagefile, 1, 1))
                treeView.Nodes.Add(New TreeNode("Name: " & computerSystem.Name, 2, 2))
                treeView.Nodes.Add(New TreeNode("Primary Owner Name: " & computerSystem.PrimaryOwnerName, 2, 2))
                treeView.Nodes.Add(New TreeNode("User Name: " & computerSystem.UserName, 2, 2))
                treeView.Nodes.Add(New TreeNode("Current Time Zone: " & computerSystem.CurrentTimeZone, 3, 3))
                treeView.Nodes.Add(New TreeNode("Bootup State: " & computerSystem.BootupState, 6, 6))
                treeView.Nodes.Add(New TreeNode("WakeUp Type: " & GetWakeUpTypeName(CShort(computerSystem.WakeUpType)), 6, 6))

                treeView.Nodes.Add(New TreeNode("Admin Password Status: " & GetAdminPasswordStatusName(CShort(computerSystem.AdminPasswordStatus)), 4, 4))
                treeView.Nodes.Add(New TreeNode("Domain Role: " & GetDomainRoleName(CShort(computerSystem.DomainRole)), 5, 5))
                treeView.Nodes.Add(New TreeNode("Domain: " & computerSystem.Domain, 5, 5))
                treeView.Nodes.Add(New TreeNode("Workgroup: " & computerSystem.Workgroup, 5, 5))
                treeView.Nodes.Add(New TreeNode("Network Server Mode Enabled: " & computerSystem.NetworkServerModeEnabled, 5, 5))
            Next
        End Sub

        ''' <summary>
        ''' Maps the WMI PCSystemType code to display text. Any code not listed, including 9 and
        ''' above, returns an empty string.
        ''' </summary>
        Private Shared Function GetPcSystemTypeName(ByVal pcSystemType As Byte) As String
            Select Case pcSystemType
                Case 0
                    Return "Unspecified"
                Case 1
                    Return "Рабочий стол"
                Case 2
                    Return "Mobile"
                Case 3
                    Return "Workstation"
                Case 4
                    Return "Enterprise Server"
                Case 5
                    Return "SOHO Server"
                Case 6
                    Return "Applicance PC"
                Case 7
                    Return "Performance Server"
                Case 8
                    Return "Role Maximum"
                Case Else
                    Return ""
            End Select
        End Function

        ''' <summary>
        ''' Maps WakeUpType codes 0 to 8 to text. Other values return an empty string.
        ''' </summary>
        Private Shared Function GetWakeUpTypeName(ByVal wakeUpType As Short) As String
            Select Case wakeUpType
                Case 0
                    Return "Reserved"
                Case 1
                    Return "Другое"
                Case 2
                    Return "Unknown"
                Case 3
                    Return "APM Timer"
                Case 4
                    Return "Modem Ring"
                Case 5
                    Return "LAN Remote"
                Case 6
                    Return "Power Switch"
                Case 7
                    Return "PCI PME#"

                Case 8
                    Return "AC Power Restored"
                Case Else
                    Return ""
            End Select
        End Function

        ''' <summary>
        ''' Maps AdminPasswordStatus codes 0 to 3 to text. Anything else returns an empty string.
        ''' </summary>
        Private Shared Function GetAdminPasswordStatusName(ByVal adminPasswordStatus As Short) As String
            Select Case adminPasswordStatus
                Case 0
                    Return "Disabled"
                Case 1
                    Return "Enabled"
                Case 2
                    Return "Not Implemented"
                Case 3
                    Return "Unknown"
                Case Else
                    Return ""
            End Select
        End Function

        ''' <summary>
        ''' Maps DomainRole codes 0 to 5 to text. Anything else returns an empty string, which
        ''' leaves the "Domain Role: " node with no value.
        ''' </summary>
        Private Shared Function GetDomainRoleName(ByVal domainRole As Short) As String
            Select Case domainRole
                Case 0
                    Return "Standalone Workstation"
                Case 1
                    Return "Member Workstation"
                Case 2
                    Return "Standalone Server"
                Case 3
                    Return "Member Server"
                Case 4
                    Return "Backup Domain Controller"
                Case 5
                    Return "Primary Domain Controller"
                Case Else
                    Return ""
            End Select
        End Function
    End Class

End Module
End Namespace
