Imports System
Imports System.Management
Imports Microsoft.Win32
Imports System.IO
Imports System.Reflection
Imports System.IO.Ports
Imports System.Diagnostics.Process

Namespace SystemInfo
Partial Module Module1

    Partial Public Class GetOSInfo
        Public Sub GetSystemFolder(ByVal TreeViewName As TreeView)
            ' On Error Resume Next skips any failing statement and continues, so one missing
            ' folder or registry key does not stop the rest of the list.
            On Error Resume Next
            ' GetFolderPath returns "" for a folder that does not exist on this system, and that
            ' entry is still added with its label and an empty path.
            TreeViewName.Nodes.Add(New TreeNode(("应用程序数据 -- " + System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData)), 0, 0))
            TreeViewName.Nodes.Add(New TreeNode(("通用应用程序数据 -- " + System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData)), 0, 0))
            TreeViewName.Nodes.Add(New TreeNode(("通用程序文件 -- " + System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonProgramFiles)), 0, 0))
            TreeViewName.Nodes.Add(New TreeNode(("Cookies -- " + System.Environment.GetFolderPath(System.Environment.SpecialFolder.Cookies)), 0, 0))
            TreeViewName.Nodes.Add(New TreeNode(("桌面 -- " + System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop)), 0, 0))
            TreeViewName.Nodes.Add(New TreeNode(("收藏夹 -- " + System.Environment.GetFolderPath(System.Environment.SpecialFolder.Favorites)), 0, 0))
            TreeViewName.Nodes.Add(New TreeNode(("历史记录 -- " + System.Environment.GetFolderPath(System.Environment.SpecialFolder.History)), 0, 0))
            TreeViewName.Nodes.Add(New TreeNode(("Internet缓存 -- " + System.Environment.GetFolderPath(System.Environment.SpecialFolder.InternetCache)), 0, 0))
            TreeViewName.Nodes.Add(New TreeNode(("本地应用程序数据 -- " + System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData)), 0, 0))
            TreeViewName.Nodes.Add(New TreeNode(("我的音乐 -- " + System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyMusic)), 0, 0))
            TreeViewName.Nodes.Add(New TreeNode(("我的图片 -- " + System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyPictures)), 0, 0))
            TreeViewName.Nodes.Add(New TreeNode(("我的文档 -- " + System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)), 0, 0))
            TreeViewName.Nodes.Add(New TreeNode(("程序文件 -- " + System.Environment.GetFolderPath(System.Environment.SpecialFolder.ProgramFiles)), 0, 0))
            TreeViewName.Nodes.Add(New TreeNode(("程序 -- " + System.Environment.GetFolderPath(System.Environment.SpecialFolder.Programs)), 0, 0))
            TreeViewName.Nodes.Add(New TreeNode(("最近的文档 -- " + System.Environment.GetFolderPath(System.Environment.SpecialFolder.Recent)), 0, 0))
            TreeViewName.Nodes.Add(New TreeNode(("发送到 -- " + System.Environment.GetFolderPath(System.Environment.SpecialFolder.SendTo)), 0, 0))
            TreeViewName.Nodes.Add(New TreeNode(("开始菜单 -- " + System.Environment.GetFolderPath(System.Environment.SpecialFolder.StartMenu)), 0, 0))
            TreeViewName.Nodes.Add(New TreeNode(("启动 -- " + System.Environment.GetFolderPath(System.Environment.SpecialFolder.Startup)), 0, 0))
            TreeViewName.Nodes.Add(New TreeNode(("系统 -- " + System.Environment.GetFolderPath(System.Environment.SpecialFolder.System)), 0, 0))
            ' GetTempPath returns a path ending in a backslash, unlike the GetFolderPath entries.
            TreeViewName.Nodes.Add(New TreeNode(("临时文件 -- " + System.IO.Path.GetTempPath.ToString), 0, 0))
            TreeViewName.Nodes.Add(New TreeNode(("模板 -- " + System.Environment.GetFolderPath(System.Environment.SpecialFolder.Templates)), 0, 0))
            Dim objRegKey As RegistryKey, str As String
            objRegKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion")
            str = objRegKey.GetValue("DevicePath", "")
            If str <> "" Then
                TreeViewName.Nodes.Add(New TreeNode(("驱动 -- " + str), 0, 0))
            End If
            str = objRegKey.GetValue("MediaPath", "")
            If str <> "" Then
                TreeViewName.Nodes.Add(New TreeNode(("多媒体 -- " + str), 0, 0))
            End If
            str = objRegKey.GetValue("WallPaperDir", "")
            If str <> "" Then
                TreeViewName.Nodes.Add(New TreeNode(("墙纸 -- " + str), 0, 0))
            End If
            objRegKey.Close()
            objRegKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\INTEL\InfInst")
            ' OpenSubKey returns Nothing when the key does not exist, so this key is read only
            ' when present.
            If objRegKey IsNot Nothing Then
                str = objRegKey.GetValue("INFPath", "")
                If str <> "" Then
                    TreeViewName.Nodes.Add(New TreeNode(("INF -- " + str), 0, 0))
                End If
                objRegKey.Close()
            End If
            objRegKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\User Shell Folders")
            ' GetValue with a default returns "" when the value name is absent, and it expands
            ' environment variables in expandable strings, so paths show as full paths rather than
            ' "%USERPROFILE%" forms.
            str = objRegKey.GetValue("Fonts", "")
            If str <> "" Then
                TreeViewName.Nodes.Add(New TreeNode(("字体 -- " + str), 0, 0))
            End If
            str = objRegKey.GetValue("CD Burning", "")
            If str <> "" Then
                TreeViewName.Nodes.Add(New TreeNode(("CD刻录 -- " + str), 0, 0))
            End If
            str = objRegKey.GetValue("PrintHood", "")
            If str <> "" Then
                TreeViewName.Nodes.Add(New TreeNode(("打印机 -- " + str), 0, 0))
            End If
            objRegKey.Close()
        End Sub

        Public Sub GetDesktop(ByVal TreeViewName As TreeView)
            ' If a WMI query fails, its loop adds nothing and the method returns without raising.
            On Error Resume Next
            colItems = objWMI.ExecQuery("SELECT * From Win32_ComputerSystem")
            For Each objItem In colItems
                ' If the query returns more than one row, the last UserName read is the one used
                ' for matching.
                temp = objItem.UserName
            Next
            colItems = objWMI.ExecQuery("SELECT * From Win32_Desktop")
            For Each objItem In colItems
                ' Only the Win32_Desktop instance whose Name equals the logged-on user's name from
                ' Win32_ComputerSystem is shown; other desktop instances returned by the query are
                ' skipped.
                If temp = objItem.Name Then
                    TreeViewName.Nodes.Add(New TreeNode(("图标字体： " & objItem.IconTitleFaceName), 0, 0))
                    TreeViewName.Nodes.Add(New TreeNode(("图标间距： " & objItem.IconSpacing & " 像素"), 0, 0))
                    TreeViewName.Nodes.Add(New TreeNode(("图标字体尺寸： " & objItem.IconTitleSize & " 点"), 0, 0))
                    TreeViewName.Nodes.Add(New TreeNode(("图标文字是否换行： " & objItem.IconTitleWrap), 0, 0))
                    ' The image index pairs group entries by icon: 0 for icons, 1 for the cursor,
                    ' 2 for the pattern, 3 for the screensaver and 4 for the wallpaper.
                    TreeViewName.Nodes.Add(New TreeNode(("光标闪烁频率： " & objItem.CursorBlinkRate & " 毫秒"), 1, 1))
                    TreeViewName.Nodes.Add(New TreeNode(("桌面背景样式： " & objItem.Pattern), 2, 2))
                    TreeViewName.Nodes.Add(New TreeNode(("当前屏保文件： " & objItem.ScreenSaverExecutable), 3, 3))
                    TreeViewName.Nodes.Add(New TreeNode(("是否开启屏保： " & objItem.ScreenSaverActive), 3, 3))
                    TreeViewName.Nodes.Add(New TreeNode(("屏保是否有密码： " & objItem.ScreenSaverSecure), 3, 3))
                    TreeViewName.Nodes.Add(New TreeNode(("启动屏保时间： " & objItem.ScreenSaverTimeout & " 秒"), 3, 3))
                    TreeViewName.Nodes.Add(New TreeNode(("墙纸名称： " & objItem.Wallpaper), 4, 4))
                    TreeViewName.Nodes.Add(New TreeNode(("墙纸是否拉伸： " & objItem.WallpaperStretched), 4, 4))
                    TreeViewName.Nodes.Add(New TreeNode(("墙纸是否平铺或居中： " & objItem.WallpaperTiled), 4, 4))
                End If
            Next
        End Sub

        ''''''''''''''''''''''''''''''''' System.QuickFixEngineering '''''''''''''''''''''''''''
        Public Sub GetQuickFixEngineering(ByVal TreeViewName As TreeView)
            On Error Resume Next
            colItems = objWMI.ExecQuery("SELECT * From Win32_QuickFixEngineering")
            For Each objItem In colItems
                ' For example, Description "Security Update" with HotFixID "KB1" gives "Windows
                ' Vista 安全更新（KB1）", using full-width parentheses.
                objTreeNode1 = New TreeNode(GetChineseDescription(objItem.Description) & "（" & objItem.HotFixID & "）", 0, 0)
                TreeViewName.Nodes.Add(objTreeNode1)
                ' The caption line is added to ObjAL before AddChildNodeValue is called with this
                ' node.
                ObjAL.Add("更新网址： " & objItem.Caption & "@1")
                AddChildNodeValue(objTreeNode1)
            Next
        End Sub

        Private Function GetChineseDescription(ByVal EnglishDescription As String) As String
            ' Matching is exact. Any description not listed here, including an empty one, is
            ' returned unchanged.
            Select Case EnglishDescription
                Case "Software Update"
                    Return "Windows Vista 软件更新"
                Case "Update"
                    Return "Windows Vista 更新"
                Case "Security Update"
                    Return "Windows Vista 安全更新"
                Case "Hotfix"
                    Return "Windows Vista 修补程序"
                Case Else
                    Return EnglishDescription
            End Select
        End Function
    End Class
End Module
End Namespace
