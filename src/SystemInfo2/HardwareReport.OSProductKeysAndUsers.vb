' Fills a TreeView with operating-system details, Windows product names and keys, and user-account
' details. Operating-system and account data come from WMI queries sent through the shared
' _wmiService, while product data comes from a ProductInfoReader that is stepped through a fixed
' sequence of reads. Child details are queued as "text@number" strings in the shared
' _pendingEntries list. The parent node is stored in _rootNode, added to the tree, and then passed
' to PopulateNodes, so each parent's entries must be queued before that call. WMI sizes given in
' kilobytes or megabytes are scaled to bytes before FormatUnit formats them.
Imports System.Management
Imports System.Resources
Imports W7MPCL
Imports System.IO
Imports System.Globalization

Namespace SystemInfo2
Partial Module HardwareReport

    Partial Public Class ReportBuilder

        Public Sub AddOperatingSystemNodes(ByVal treeView As TreeView)
            ' If any property read or conversion fails, that whole statement is skipped and the
            ' next one runs. A missing WMI value therefore drops a single node instead of ending
            ' the report.
            On Error Resume Next
            Dim instance As Object
            Dim servicePack As String
            Dim free As String
            Dim registryInfo As Object
            Dim pageFile As Object
            ' The result set is stored in the _queryResults field rather than in a local variable.
            _queryResults = _wmiService.ExecQuery("SELECT * From Win32_OperatingSystem")

            For Each instance In _queryResults
                servicePack = instance.CSDVersion
                ' Under VB string comparison, a Nothing CSDVersion equals "", so a missing service
                ' pack also takes the Else branch and gets no bracketed suffix.
                If servicePack <> "" Then
                    treeView.Nodes.Add(New TreeNode("Name: " & instance.Caption & " " & instance.OSArchitecture & " (" & servicePack & ")", 0, 0))
                Else
                    treeView.Nodes.Add(New TreeNode("Name: " & instance.Caption & " " & instance.OSArchitecture, 0, 0))
                End If

                treeView.Nodes.Add(New TreeNode("Version: " & instance.Version, 0, 0))

                treeView.Nodes.Add(New TreeNode("Service Pack Major Version: " & instance.ServicePackMajorVersion, 0, 0))
                treeView.Nodes.Add(New TreeNode("Service Pack Minor Version: " & instance.ServicePackMinorVersion, 0, 0))
                treeView.Nodes.Add(New TreeNode("Manufacturer: " & instance.Manufacturer, 2, 2))
                treeView.Nodes.Add(New TreeNode("Build Type: " & instance.BuildType, 2, 2))
                treeView.Nodes.Add(New TreeNode("BootDevice: " & instance.BootDevice, 1, 1))


                treeView.Nodes.Add(New TreeNode("Code Set: " & instance.CodeSet, 1, 1))
                treeView.Nodes.Add(New TreeNode("Country Code: " & instance.CountryCode, 1, 1))
                ' This value describes the culture of the running thread, not the WMI instance.
                treeView.Nodes.Add(New TreeNode("Current Culture: " & _
                    CultureInfo.CurrentCulture.DisplayName & " (" & _
                    CultureInfo.CurrentCulture.Name & ")", 1, 1))
                ' WMI returns these times as DMTF strings, and ToDateTime converts them to local
                ' DateTime values.
                treeView.Nodes.Add(New TreeNode("InstallDate: " & _
                    ManagementDateTimeConverter.ToDateTime(instance.InstallDate _
                    ), 8, 8))
                treeView.Nodes.Add(New TreeNode("LastBootUpTime: " & _
                    ManagementDateTimeConverter.ToDateTime(instance.LastBootUpTime _
                    ), 8, 8))
                treeView.Nodes.Add(New TreeNode("LocalDateTime: " & _
                    ManagementDateTimeConverter.ToDateTime(instance.LocalDateTime _
                    ), 8, 8))
                treeView.Nodes.Add(New TreeNode("Organization: " & instance.Organization, 2, 2))
                treeView.Nodes.Add(New TreeNode("Registered User: " & instance.RegisteredUser, 2, 2))
                treeView.Nodes.Add(New TreeNode("Number Of Users: " & instance.NumberOfUsers, 2, 2))
                treeView.Nodes.Add(New TreeNode("Max Number Of Processes: " & instance.MaxNumberOfProcesses, 3, 3))
                Dim formatted(1) As String

                ' WMI gives this size in kilobytes, so it is multiplied by 1024 to get bytes.
                ' FormatBytes returns two elements that are joined to form the displayed text.
                formatted = FormatUnit.FormatBytes(instance.MaxProcessMemorySize * 1024)
                treeView.Nodes.Add(New TreeNode("Max Process Memory Size: " & formatted(0) & formatted(1), 3, 3))


                ' The free amount is formatted first and kept in free, because formatted is then
                ' overwritten by the total.
                formatted = FormatUnit.FormatBytes(instance.FreePhysicalMemory * 1024)
                free = formatted(0) & formatted(1)
                ' Both memory figures are in kilobytes. For example, 8,388,608 KB times 1024 gives
                ' 8,589,934,592 bytes.
                formatted = FormatUnit.FormatBytes(instance.TotalVisibleMemorySize * 1024)
                treeView.Nodes.Add(New TreeNode("Visible Memory Size: " & formatted(0) & formatted(1) & " (Remaining " & free & ")", 4, 4))

                formatted = FormatUnit.FormatBytes(instance.FreeVirtualMemory * 1024)
                free = formatted(0) & formatted(1)
                formatted = FormatUnit.FormatBytes(instance.TotalVirtualMemorySize * 1024)
                treeView.Nodes.Add(New TreeNode("Virtual Memory Size: " & formatted(0) & formatted(1) & " (Remaining " & free & ")", 4, 4))


                treeView.Nodes.Add(New TreeNode("System Drive: " & instance.SystemDrive, 5, 5))
                treeView.Nodes.Add(New TreeNode("Windows Directory: " & instance.WindowsDirectory, 5, 5))
                treeView.Nodes.Add(New TreeNode("System Directory: " & instance.SystemDirectory, 5, 5))
            Next

            For Each registryInfo In _wmiService.ExecQuery("SELECT * From Win32_Registry")
                ' Registry sizes are in megabytes and are scaled by 1024*1024, so a CurrentSize of
                ' 50 becomes 52,428,800 bytes. FormatBytes is called once for each of the two
                ' returned elements.
                treeView.Nodes.Add(New TreeNode("Registry CurrentSize/MaximumSize: " & _
                    FormatUnit.FormatBytes(registryInfo.CurrentSize * 1024 * 1024)(0) & _
                    FormatUnit.FormatBytes(registryInfo.CurrentSize * 1024 * 1024)(1) & "/" & _
                    FormatUnit.FormatBytes(registryInfo.MaximumSize * 1024 * 1024)(0) & _
                    FormatUnit.FormatBytes(registryInfo.MaximumSize * 1024 * 1024)(1), 6, 6))
            Next

            For Each pageFile In _wmiService.ExecQuery("SELECT * From Win32_PageFileUsage")
                _rootNode = New TreeNode(pageFile.Caption, 7, 7)
                treeView.Nodes.Add(_rootNode)
                ' AllocatedBaseSize is in megabytes and is scaled by 1000*1000 before
                ' GetFormatedGB formats it, so 4096 becomes 4,096,000,000.
                _pendingEntries.Add("AllocatedBaseSize: " & FormatUnit.GetFormatedGB(CLng(pageFile.AllocatedBaseSize * 1000 * 1000)) & "@1")
                PopulateNodes(_rootNode)
            Next
        End Sub

        Private Function IsRegistered() As Boolean
            Dim str As String
            str = MyClsDetermineRegister.DetermineRegistered
            ' Returns True only when DetermineRegistered returns exactly the name of the
            ' EnumRegisterStatus member whose value is 0.
            If str = CType(0, MyClsDetermineRegister.EnumRegisterStatus).ToString Then
                Return True
            End If
            Return False
        End Function

        Public Sub AddWindowsProductNodes(ByVal treeView As TreeView)
            Dim reader As New ProductInfo.ProductInfoReader
            With reader
                ' The counter i selects the next read step and also sets the image index, i+1, for
                ' each product node.
                Dim i As Byte = 0
                Dim Product_Name As String
                Dim Product_Key As String
                Dim Product_ID As String
                ' Reads run in the order First, Third, Second, Fourth, Fifth, Sixth. When the
                ' Sixth read has been handled at i=5, i becomes 6 and the loop exits, so there are
                ' exactly six reads.
                .ReadProduct(ProductInfo.ProductInfoReader.ProductInfoStep.First)
                Do
                    Product_Name = .Product.Name
                    Product_Key = .Product.Key
                    Product_ID = .Product.Id
                    ' A read that leaves Product.Name empty adds no node and skips Reset.
                    If Product_Name <> "" Then
                        Try
                            ' Any exception while building the node is swallowed, which drops just
                            ' that product. This happens, for example, when FormatProductKey's
                            ' Substring fails on a key that is too short or Nothing.
                            treeView.Nodes.AddRange(New TreeNode() {New TreeNode("Product Name: " & Product_Name, i + 1, i + 1, New TreeNode() {New TreeNode("Product Key: " & FormatProductKey(Product_Key, Me.IsRegistered), 0, 0), New TreeNode("Product ID: " & Product_ID, 0, 0)})})
                        Catch ex As Exception
                        End Try
                        .Reset()
                    End If
                    i += 1
                    If i > 5 Then Exit Do
                    Select Case i
                        Case 1
                            .ReadProduct(ProductInfo.ProductInfoReader.ProductInfoStep.Third)
                        Case 2
                            .ReadProduct(ProductInfo.ProductInfoReader.ProductInfoStep.Second)
                        Case 3
                            .ReadProduct(ProductInfo.ProductInfoReader.ProductInfoStep.Fourth)
                        Case 4
                            .ReadProduct(ProductInfo.ProductInfoReader.ProductInfoStep.Fifth)
                        Case 5
                            .ReadProduct(ProductInfo.ProductInfoReader.ProductInfoStep.Sixth)
                    End Select
                Loop
                ' This expands every node in the tree, including nodes added before this method
                ' ran.
                treeView.ExpandAll()
            End With
        End Sub

        ''' <summary>
        ''' When bool_0 is True, returns the first 29 characters. Otherwise returns the first 24
        ''' characters with "[Trial Version]" appended. A key shorter than the requested length
        ''' makes Substring throw.
        ''' </summary>
        Private Function FormatProductKey(ByVal string_0 As String, ByVal bool_0 As Boolean) As String
            If bool_0 Then
                Return string_0.Substring(0, 29)
            End If
            Return string_0.Substring(0, 24) & "[Trial Version]"

        End Function

        Public Sub AddUserAccountNodes(ByVal treeView As TreeView)
            ' Failed property reads are skipped here as well, so an account can end up with fewer
            ' queued entries.
            On Error Resume Next
            Dim instance As Object
            For Each instance In _wmiService.ExecQuery("SELECT * From Win32_UserAccount")
                ' Each account becomes a top-level node named after the account. Its ten detail
                ' strings are queued and then attached by PopulateNodes before the next account is
                ' processed.
                _rootNode = New TreeNode(instance.Name, 0, 0)
                treeView.Nodes.Add(_rootNode)
                _pendingEntries.Add("Description: " & instance.Description & "@3")
                _pendingEntries.Add("SID: " & instance.SID & "@3")
                _pendingEntries.Add("Domain: " & instance.Domain & "@1")
                _pendingEntries.Add("Status: " & instance.Status & "@3")
                _pendingEntries.Add("Disabled: " & instance.Disabled & "@3")
                _pendingEntries.Add("Lockout: " & instance.Lockout & "@3")
                _pendingEntries.Add("Local Account: " & instance.LocalAccount & "@3")
                _pendingEntries.Add("Password Changeable: " & instance.PasswordChangeable & "@2")
                _pendingEntries.Add("Password Expires: " & instance.PasswordExpires & "@2")
                _pendingEntries.Add("Password Required: " & instance.PasswordRequired & "@2")
                PopulateNodes(_rootNode)
            Next
        End Sub
    End Class
End Module

End Namespace
