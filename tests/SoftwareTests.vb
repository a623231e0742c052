Imports Microsoft.Win32

''' <summary>
''' The software categories of the main window (Data/machine.wmi and the test registry).
''' </summary>
Public Class SoftwareTests
    ''' <summary>
    ''' Runs before each test, so every category reads machine.wmi.
    ''' </summary>
    Public Sub New()
        UseWmi("machine.wmi")
    End Sub

    ''' <summary>
    ''' Delegates to HardwareTests.Category, so each category is read from a new MainWindow.
    ''' </summary>
    Private Shared Function Category(ByVal tag As String) As List(Of String)
        Return HardwareTests.Category(tag)
    End Function

    ''' <summary>
    ''' DMTF 20240301120000.000000+060 is 11:00 UTC, shown in local time.
    ''' </summary>
    Private Shared ReadOnly InstallDate As String = CStr(New DateTime(2024, 3, 1, 11, 0, 0, DateTimeKind.Utc).ToLocalTime)

    <Fact>
    Public Sub SummaryShowsTheInstallDateAndTheLastShutdown()
        ' The shutdown time is stored as FILETIME bytes from BitConverter, and the expected text
        ' is its ToLocalTime.ToString, so it follows the host's time zone and culture.
        Dim shutdown As New DateTime(2024, 12, 14, 22, 0, 0, DateTimeKind.Utc)
        Using key As RegistryKey = Registry.LocalMachine.CreateSubKey("SYSTEM\CurrentControlSet\Control\Windows")
            key.SetValue("ShutdownTime", BitConverter.GetBytes(shutdown.ToFileTimeUtc), RegistryValueKind.Binary)
        End Using
        Dim lines As List(Of String) = Category("softwareinfo")
        Assert.Contains("Operating System: Microsoft Windows 7 Ultimate 64-bit (Service Pack 1)", lines)
        Assert.Contains("Install Date: " & InstallDate, lines)
        Assert.Contains("Last Shutdown Time: " & shutdown.ToLocalTime.ToString, lines)
    End Sub

    <Fact>
    Public Sub ComputerSystemNamesItsCodes()
        Dim lines As List(Of String) = Category("computer")
        ' Numeric codes from WMI must appear as names, and the byte total as GB with two decimals.
        Assert.Contains("TotalPhysicalMemory: 16.00 GB", lines)
        Assert.Contains("WakeUp Type: Power Switch", lines)
        Assert.Contains("Domain Role: Standalone Workstation", lines)
    End Sub

    <Fact>
    Public Sub OperatingSystemShowsDatesInLocalTimeAndSizes()
        Dim lines As List(Of String) = Category("OS")
        Assert.Contains("InstallDate: " & InstallDate, lines)
        ' Memory and page file sizes are shown as whole GB or MB, with free space in brackets.
        Assert.Contains("Visible Memory Size: 16GB (Remaining 4GB)", lines)
        Assert.Contains("Registry CurrentSize/MaximumSize: 50MB/4GB", lines)
        Assert.Contains("  AllocatedBaseSize: 1.91 GB", lines)
    End Sub

    <Fact>
    Public Sub UserAccountsListEachAccount()
        Dim lines As List(Of String) = Category("useraccount")
        Assert.Equal({"tester", "  Description: Test account", "  SID: S-1-5-21-1-1001"}, lines.Take(3))
        Assert.Contains("Guest", lines)
        Assert.Contains("  Disabled: True", lines)
    End Sub

    <Fact>
    Public Sub SystemFoldersListTheFoldersThisMachineHas()
        Dim lines As List(Of String) = Category("systemfolder")
        ' The expected path is this host's real Personal folder, not a value from the WMI data.
        Dim personal As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        Assert.Contains("Personal".PadRight(25) & personal, lines)
        ' Every line is a name padded to 25 characters followed by a path, so Substring(25) is the
        ' path, and each listed folder must exist on this host.
        Assert.All(lines, Sub(l) Assert.True(Directory.Exists(l.Substring(25)), l))
    End Sub

    <Fact>
    Public Sub EnvironmentListsEachVariable()
        ' Each variable's value and description come right below its name, and the next variable
        ' follows.
        Assert.Equal({"TEMP", "  Variable Value: %USERPROFILE%\AppData\Local\Temp", "  Description: TESTPC\tester\TEMP", "PATH"}, Category("environment").Take(4))
    End Sub

    <Fact>
    Public Sub DesktopShowsTheDesktopOfTheLoggedOnUser()
        Dim lines As List(Of String) = Category("desktop")
        Assert.Equal("Icon Title Face Name: Segoe UI", lines(0))
        Assert.Contains("Wallpaper: C:\Windows\Web\img0.jpg", lines)
        ' Only the logged-on user's desktop is shown, so the system.bmp wallpaper of any other
        ' desktop entry must be absent.
        Assert.DoesNotContain("Wallpaper: system.bmp", lines)
    End Sub

    <Fact>
    Public Sub CodecsAreGroupedIntoVideoAndAudio()
        Dim lines As List(Of String) = Category("codec")
        ' Video codecs come first under their own header, each with its version in brackets.
        Assert.Equal({"Video Codec", "  Name: Intel Indeo(R) Video R3.2 (v3.2.0.0)"}, lines.Take(2))
        Assert.Contains("  Name: msvidc32 (v6.1.7600)", lines)
        Assert.Contains("    Install Date: " & InstallDate, lines)
        ' The audio header starts the second group, and its first codec follows it directly.
        Assert.Equal({"Audio Codec", "  Name: Microsoft ADPCM (v6.1.7600)"}, lines.SkipWhile(Function(l) l <> "Audio Codec").Take(2))
    End Sub

    <Fact>
    Public Sub EventLogsShowTheirSizes()
        Dim lines As List(Of String) = Category("eventlog")
        ' Current and maximum file sizes are shown together in MB.
        Assert.Contains("  File Size(Current/Max): 1MB/20MB", lines)
        Assert.Contains("System", lines)
    End Sub

    <Fact>
    Public Sub HotFixesShowOneNodeEach()
        ' Root lines are those without leading spaces. Exactly two hotfixes give exactly these two
        ' roots, in this order.
        Dim roots As List(Of String) = Category("update").Where(Function(l) Not l.StartsWith(" ")).ToList()
        Assert.Equal({"Windows Vista 安全更新（KB2503665）", "Windows Vista 更新（KB976902）"}, roots)
    End Sub
End Class
