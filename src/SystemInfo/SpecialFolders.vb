Imports System.IO

Namespace SystemInfo
''' <summary>
''' The shell's physical (file system) folders by their CSIDL ids, and their paths on this machine.
''' </summary>
Module SpecialFolders
    Public Enum enuCSIDLPhysical
        Desktop = 0
        Programs = 2
        Personal = 5
        Favorites = 6
        Startup = 7
        Recent = 8
        SendTo = 9
        StartMenu = 11
        MyMusic = 13
        MyVideos = 14
        DesktopDirectory = 16
        NetworkShortcuts = 19
        Fonts = 20
        Templates = 21
        CommonStartMenu = 22
        CommonPrograms = 23
        CommonStartup = 24
        CommonDesktopDirectory = 25
        ApplicationData = 26
        PrinterShortcuts = 27
        LocalApplicationData = 28
        InternetCache = 32
        Cookies = 33
        History = 34
        CommonApplicationData = 35
        Windows = 36
        System = 37
        ProgramFiles = 38
        MyPictures = 39
        UserProfile = 40
        SystemX86 = 41
        ProgramFilesX86 = 42
        CommonProgramFiles = 43
        CommonProgramFilesX86 = 44
        CommonTemplates = 45
        CommonDocuments = 46
        CommonAdminTools = 47
        AdminTools = 48
        CommonMusic = 53
        CommonPictures = 54
        CommonVideos = 55
        Resources = 56
        LocalizedResources = 57
        CommonOemLinks = 58
        CDBurning = 59
    End Enum

    ''' <summary>
    ''' The folder's path, or "" where the id names no physical folder or this machine has none.
    ''' The ids of Environment.SpecialFolder are the CSIDL values.
    ''' </summary>
    Public Function GetSpecialFolderPath(ByVal csidl As enuCSIDLPhysical) As String
        If Not [Enum].IsDefined(GetType(enuCSIDLPhysical), csidl) Then Return ""
        Dim path As String = Environment.GetFolderPath(CType(csidl, Environment.SpecialFolder))
        If path = "" OrElse Not Directory.Exists(path) Then Return ""
        Return path
    End Function
End Module
End Namespace
