' Stand-in for the maker's W7MPCL library: only the members the program calls, each doing its work
' from the OS, .NET or the registry. The licence members refuse: RegisterPWDOK never passes.
Imports System.IO
Imports System.Runtime.InteropServices
Imports DevComponents.DotNetBar

Public Class DetectWindowsVersion
    ''' <summary>
    ''' Windows 7 (NT 6.1) or later. Other platforms, where the program runs on stand-ins, pass.
    ''' </summary>
    Public Shared ReadOnly Property WindowsVersionOK As Boolean
        Get
            Dim os As OperatingSystem = Environment.OSVersion
            Return os.Platform <> PlatformID.Win32NT OrElse os.Version >= New Version(6, 1)
        End Get
    End Property
End Class

Public Class InstanceRunning
    ''' <summary>
    ''' True when another process of this program's name is running.
    ''' </summary>
    Public Shared ReadOnly Property InstanceRunning As Boolean
        Get
            Return Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName).Length > 1
        End Get
    End Property
End Class

Public Class RegisterPWDOK
    ''' <summary>
    ''' The licence check. Its server can't be had, and this stand-in always refuses.
    ''' </summary>
    Public Shared Function RegisteredAndPasswordOK(ByVal owner As Form) As Boolean
        Return False
    End Function
End Class

Public Class MyClsDetermineRegister
    Public Enum EnumRegisterStatus
        Registered = 0
        Unregistered = 1
    End Enum

    ''' <summary>
    ''' The registration status by name. The stand-in is never registered.
    ''' </summary>
    Public Shared Function DetermineRegistered() As String
        Return EnumRegisterStatus.Unregistered.ToString
    End Function
End Class

Public Class DotNetBarColorSchemeType
    Public Shared Sub SetDotNetBarColorSchemeStyle(ByVal styleManager As StyleManager)
        styleManager.ManagerStyle = eStyle.Office2007Blue
    End Sub
End Class

Public Class DPI
    ''' <summary>
    ''' The screen's DPI against the standard 96, so 144 DPI gives 1.5.
    ''' </summary>
    Public Shared Function GetDPIScale() As Single
        Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
            Return g.DpiX / 96
        End Using
    End Function

    Public Shared Sub SetTreeViewItemHeight(ByVal treeView As TreeView)
        treeView.ItemHeight = CInt(treeView.ItemHeight * GetDPIScale())
    End Sub
End Class

Public Class MyClsIcon
    Public Enum IconSize
        Large = 0
        Small = 1
    End Enum

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)>
    Private Structure SHFILEINFO
        Public hIcon As IntPtr
        Public iIcon As Integer
        Public dwAttributes As Integer
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> Public szDisplayName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)> Public szTypeName As String
    End Structure

    Private Declare Unicode Function SHGetFileInfo Lib "shell32.dll" Alias "SHGetFileInfoW" (ByVal path As String, ByVal attributes As Integer, ByRef info As SHFILEINFO, ByVal size As Integer, ByVal flags As Integer) As IntPtr
    Private Declare Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Boolean

    ''' <summary>
    ''' The shell's icon for the folder, or Nothing where the shell gives none (off Windows).
    ''' </summary>
    Public Shared Function GetFolderIcon(ByVal folderPath As String, ByVal size As IconSize) As Icon
        Const SHGFI_ICON As Integer = &H100
        Try
            Dim info As New SHFILEINFO
            SHGetFileInfo(folderPath, 0, info, Marshal.SizeOf(info), SHGFI_ICON Or size)
            If info.hIcon = IntPtr.Zero Then Return Nothing
            Dim icon As Icon = CType(Icon.FromHandle(info.hIcon).Clone, Icon)
            DestroyIcon(info.hIcon)
            Return icon
        Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
            Return Nothing
        End Try
    End Function
End Class

Public Class GetResourceStringFromFile
    Private Declare Unicode Function SHLoadIndirectString Lib "shlwapi.dll" (ByVal source As String, ByVal output As System.Text.StringBuilder, ByVal outputSize As Integer, ByVal reserved As IntPtr) As Integer

    ''' <summary>
    ''' The folder's display name from the LocalizedResourceName line of its desktop.ini: a plain
    ''' name as it stands, a "@dll,-id" reference through the shell. "" where there is none.
    ''' </summary>
    Public Shared Function GetShellFolderLocalizedResourceName(ByVal folderPath As String) As String
        Dim iniPath As String = Path.Combine(folderPath, "desktop.ini")
        If Not File.Exists(iniPath) Then Return ""
        For Each line As String In File.ReadAllLines(iniPath)
            Dim parts As String() = line.Split({"="c}, 2)
            If parts.Length = 2 AndAlso parts(0).Trim.Equals("LocalizedResourceName", StringComparison.OrdinalIgnoreCase) Then
                Dim name As String = parts(1).Trim
                If Not name.StartsWith("@") Then Return name
                Try
                    Dim output As New System.Text.StringBuilder(260)
                    If SHLoadIndirectString(name, output, output.Capacity, IntPtr.Zero) = 0 Then Return output.ToString
                Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
                End Try
                Return ""
            End If
        Next
        Return ""
    End Function
End Class
