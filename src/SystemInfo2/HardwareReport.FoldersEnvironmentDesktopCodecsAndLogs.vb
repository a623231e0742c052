' Fills WinForms tree views with system details: special folders found by trying each numeric
' folder id, environment variables, the logged-on user's desktop settings, video and audio codecs,
' and event log files. Most of the data comes from WMI queries run through the shared _wmiService.
' Each WMI method uses the same pattern: it creates a node, queues "text@number" strings in
' _pendingEntries, and then calls PopulateNodes on that node. _queryResults, _rootNode,
' _currentNode and _lastKey are shared fields that each call overwrites, so these methods should
' not run at the same time.
Imports Microsoft.Win32
Imports System.Management
Imports W7MPCL
Imports W7MPCL.MyClsIcon

Namespace SystemInfo2
Partial Module HardwareReport

    Partial Public Class ReportBuilder


        ''' <summary>
        ''' Tries every id from 0 to 255. An id whose path comes back empty is skipped, and an
        ''' exception on any id is swallowed so the loop moves on to the next one.
        ''' </summary>
        Public Sub AddSpecialFolderNodes(ByVal treeView As TreeView, ByVal imageList As ImageList)
            Dim folderIndex As Integer = 0
            Dim csidl As SystemInfo.enuCSIDLPhysical
            Dim folderPath As String
            Dim folderName As String
            Dim icon As Icon
            Do
                Try
                    ' The integer is cast to the enum even when no member has that value. For such
                    ' an id, ToString below returns the digits, for example "42".
                    csidl = folderIndex
                    folderPath = SystemInfo.GetSpecialFolderPath(csidl)
                    If folderPath <> "" Then
                        folderName = GetResourceStringFromFile.GetShellFolderLocalizedResourceName(folderPath)
                        ' Falls back to the enum name when the shell gives no localized display
                        ' name.
                        If folderName = "" Then
                            folderName = csidl.ToString
                        End If
                        ' Use High Res Icons
                        If DPI.GetDPIScale = 1 Then
                            icon = MyClsIcon.GetFolderIcon(folderPath, IconSize.Small)
                        Else
                            icon = MyClsIcon.GetFolderIcon(folderPath, IconSize.Large)
                        End If

                        If Not icon Is Nothing Then
                            imageList.Images.Add(icon)
                            ' The icon was just appended, so its index is Count - 1; with 5 images
                            ' after the Add, the node uses index 4. PadRight(25) aligns the paths
                            ' after short names, but a name longer than 25 characters is not cut.
                            treeView.Nodes.Add(New TreeNode(folderName.PadRight(25) & folderPath, imageList.Images.Count - 1, imageList.Images.Count - 1))
                        Else
                            ' A folder without an icon falls back to image 0 of the list.
                            treeView.Nodes.Add(New TreeNode(folderName.PadRight(25) & folderPath, 0, 0))
                        End If
                    End If
                Catch
                End Try
                folderIndex += 1
            Loop While folderIndex <= 255

            ' If the key is missing, device is Nothing and GetValue throws. The Catch then leaves
            ' the method, and Using still disposes the key.
            Using device As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion")
                Try
                    Dim folder As String = device.GetValue("DevicePath", "")
                    If folder <> "" Then
                        treeView.Nodes.Add(New TreeNode("DevicePath".PadRight(25) & folder, 0, 0))
                    End If
                Catch
                    Exit Sub
                End Try
            End Using
        End Sub

        Public Sub AddEnvironmentNodes(ByVal treeView As TreeView)
            ' Any failed statement is skipped and execution goes on with the next one. A single
            ' bad property read therefore drops only that one entry, not the whole variable.
            On Error Resume Next
            ' Enum Win32_UserEnvironment
            ' http://msdn.microsoft.com/en-us/library/aa394224(v=VS.85).aspx
            ' Enum Win32_SystemEnvironment
            ' http://msdn.microsoft.com/en-us/library/aa394227(v=VS.85).aspx
            _queryResults = _wmiService.ExecQuery("SELECT * From Win32_Environment")
            Dim envVar As Object
            For Each envVar In _queryResults
                _rootNode = New TreeNode(CStr(envVar.Name), 0, 0)
                treeView.Nodes.Add(_rootNode)
                ' The queued entries are attached when PopulateNodes runs for this node, so it
                ' must be called before the loop moves on to the next variable.
                _pendingEntries.Add("Variable Value: " & envVar.VariableValue & "@1")
                _pendingEntries.Add("Description: " & envVar.Description & "@1")
                PopulateNodes(_rootNode)
            Next
        End Sub

        Public Sub AddDesktopNodes(ByVal treeView As TreeView)
            On Error Resume Next
            Dim computer As Object
            Dim desktop As Object

            ' Enum Win32_ComputerSystem
            ' http://msdn.microsoft.com/en-us/library/aa394181(v=VS.85).aspx
            _queryResults = _wmiService.ExecQuery("SELECT * From Win32_ComputerSystem")
            For Each computer In _queryResults
                ' After this loop, _lastKey holds the UserName of the last row returned.
                _lastKey = CStr(computer.UserName)
            Next

            _queryResults = _wmiService.ExecQuery("SELECT * From Win32_Desktop")
            For Each desktop In _queryResults
                ' Only the desktop whose Name equals that user name is shown. If no user is logged
                ' on, or if no Name matches, nothing is added.
                If _lastKey = desktop.Name Then

                    ' The image indices 0 to 4 group the settings into icon, cursor, pattern,
                    ' screen saver and wallpaper.
                    treeView.Nodes.Add(New TreeNode("Icon Title Face Name: " & desktop.IconTitleFaceName, 0, 0))
                    treeView.Nodes.Add(New TreeNode("Icon Spacing: " & desktop.IconSpacing & " Pixels", 0, 0))
                    treeView.Nodes.Add(New TreeNode("Icon Title Size: " & desktop.IconTitleSize & " Point", 0, 0))
                    treeView.Nodes.Add(New TreeNode("Icon Title Wrap: " & desktop.IconTitleWrap, 0, 0))

                    treeView.Nodes.Add(New TreeNode("Cursor Blink Rate: " & desktop.CursorBlinkRate & " Milliseconds", 1, 1))
                    treeView.Nodes.Add(New TreeNode("Pattern: " & desktop.Pattern, 2, 2))
                    treeView.Nodes.Add(New TreeNode("Screen Saver Executable: " & desktop.ScreenSaverExecutable, 3, 3))
                    treeView.Nodes.Add(New TreeNode("Screen Saver Active: " & desktop.ScreenSaverActive, 3, 3))
                    treeView.Nodes.Add(New TreeNode("Screen Saver Secure: " & desktop.ScreenSaverSecure, 3, 3))
                    treeView.Nodes.Add(New TreeNode("Screen Saver Timeout: " & desktop.ScreenSaverTimeout & " Seconds", 3, 3))

                    treeView.Nodes.Add(New TreeNode("Wallpaper: " & desktop.Wallpaper, 4, 4))
                    treeView.Nodes.Add(New TreeNode("Wallpaper Stretched: " & desktop.WallpaperStretched, 4, 4))
                    treeView.Nodes.Add(New TreeNode("Wallpaper Tiled: " & desktop.WallpaperTiled, 4, 4))
                End If
            Next
        End Sub

        Public Sub AddCodecNodes(ByVal treeView As TreeView)
            On Error Resume Next

            Dim codec As Object
            ' Video codecs sit under a root with image 0, and audio codecs use image 1 further
            ' down.
            _rootNode = New TreeNode("Video Codec", 0, 0)
            treeView.Nodes.Add(_rootNode)
            ' The doubled quotes put a literal string into the WQL filter: Group = "Video".
            _queryResults = _wmiService.ExecQuery("SELECT * From Win32_CodecFile Where Group = ""Video""")
            For Each codec In _queryResults
                ' Uses the description when there is one, and otherwise names the codec by its
                ' file name.
                If codec.Description <> "" Then
                    _currentNode = New TreeNode("Name: " & codec.Description & " (v" & codec.Version & ")", 0, 0)
                Else
                    _currentNode = New TreeNode("Name: " & codec.FileName & " (v" & codec.Version & ")", 0, 0)
                End If
                _rootNode.Nodes.Add(_currentNode)
                _pendingEntries.Add("Manufacturer: " & codec.Manufacturer & "@2")
                _pendingEntries.Add("File: " & codec.Caption & "@3")
                ' Element 0 and element 1 of the FormatBytes result are joined with no separator
                ' between them.
                _pendingEntries.Add("File Size: " & FormatUnit.FormatBytes(CLng(codec.FileSize))(0) & FormatUnit.FormatBytes(CLng(codec.FileSize))(1) & "@3")
                ' Converts the WMI DMTF timestamp to a DateTime. If the property is empty and the
                ' conversion throws, Resume Next skips the whole Add, so the line is missing
                ' rather than blank.
                _pendingEntries.Add("Install Date: " & ManagementDateTimeConverter.ToDateTime(codec.InstallDate) & "@4")
                _pendingEntries.Add("Last Accessed: " & ManagementDateTimeConverter.ToDateTime(codec.LastAccessed) & "@4")
                PopulateNodes(_currentNode)
            Next

            ' Repeats the video block with an "Audio" filter and image 1. A change to one block
            ' usually needs the same change in the other.
            _rootNode = New TreeNode("Audio Codec", 1, 1)
            treeView.Nodes.Add(_rootNode)
            _queryResults = _wmiService.ExecQuery("SELECT * From Win32_CodecFile Where Group = ""Audio""")
            For Each codec In _queryResults
                If codec.Description <> "" Then
                    _currentNode = New TreeNode("Name: " & codec.Description & " (v" & codec.Version & ")", 1, 1)
                Else
                    _currentNode = New TreeNode("Name: " & codec.FileName & " (v" & codec.Version & ")", 1, 1)
                End If
                _rootNode.Nodes.Add(_currentNode)
                _pendingEntries.Add("Manufacturer: " & codec.Manufacturer & "@2")
                _pendingEntries.Add("File: " & codec.Caption & "@3")
                _pendingEntries.Add("File Size: " & FormatUnit.FormatBytes(CLng(codec.FileSize))(0) & FormatUnit.FormatBytes(CLng(codec.FileSize))(1) & "@3")
                _pendingEntries.Add("Install Date: " & ManagementDateTimeConverter.ToDateTime(codec.InstallDate) & "@4")
                _pendingEntries.Add("Last Accessed: " & ManagementDateTimeConverter.ToDateTime(codec.LastAccessed) & "@4")
                PopulateNodes(_currentNode)
            Next
        End Sub

        Public Sub AddEventLogNodes(ByVal treeView As TreeView)
            On Error Resume Next
            Dim logFile As Object
            _queryResults = _wmiService.ExecQuery("SELECT * From Win32_NTEventLogFile")
            For Each logFile In _queryResults
                ' The log's short name is the root label, and its Name property is shown below it
                ' as the file.
                _rootNode = New TreeNode(CStr(logFile.LogfileName), 0, 0)
                treeView.Nodes.Add(_rootNode)
                _pendingEntries.Add("File: " & logFile.Name & "@1")
                ' Current size and maximum size are each formatted and then joined with "/".
                _pendingEntries.Add("File Size(Current/Max): " & FormatUnit.FormatBytes(CLng(logFile.FileSize))(0) & FormatUnit.FormatBytes(CLng(logFile.FileSize))(1) & "/" & _
                            FormatUnit.FormatBytes(CLng(logFile.MaxFileSize))(0) & FormatUnit.FormatBytes(CLng(logFile.MaxFileSize))(1) & "@1")
                _pendingEntries.Add("Number Of Records: " & logFile.NumberOfRecords & "@1")
                _pendingEntries.Add("Last Accessed: " & ManagementDateTimeConverter.ToDateTime(logFile.LastAccessed) & "@2")
                _pendingEntries.Add("Last Modified: " & ManagementDateTimeConverter.ToDateTime(logFile.LastModified) & "@2")
                _pendingEntries.Add("Status: " & logFile.Status & "@3")
                ' Attaches the six queued entries to this log's node before the next log
                ' overwrites _rootNode.
                PopulateNodes(_rootNode)
            Next
        End Sub

    End Class
End Module
End Namespace
