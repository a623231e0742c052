Imports DevComponents.DotNetBar

''' <summary>
''' The main window's own controls, its dialogs and its start.
''' </summary>
Public Class WindowTests
    ''' <summary>
    ''' xUnit creates a new instance for each test, so this constructor points the WMI_REPOSITORY
    ''' variable at machine.wmi before every test runs.
    ''' </summary>
    Public Sub New()
        UseWmi("machine.wmi")
    End Sub

    <Fact>
    Public Sub StartEndsInLoadAtTheChecks()
        ' The real program is started under mono as its own process. The test passes only if the
        ' process exits by itself within 60000 ms with code 0, so a hang fails the first assert
        ' instead of blocking the run.
        Using program As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(Root, "src", "bin", "Debug", "net48", "SystemInfo.exe") & """") With {.UseShellExecute = False})
            Assert.True(program.WaitForExit(60000))
            Assert.Equal(0, program.ExitCode)
        End Using
    End Sub

    <Fact>
    Public Sub CollapseFoldsAndUnfoldsTheDetails()
        ' All form work goes through Run so that it happens on the one STA thread. An assertion
        ' that fails inside is rethrown here with its original stack.
        Run(Sub()
                Dim window As New MainWindow
                window.SelectCategory("cpu")
                ' The button's Tag holds the fold state as a string: "0" once the category fills,
                ' "1" after one click, and "0" again after a second. The node checks confirm both
                ' directions.
                Dim collapse As ButtonItem = CType(Member(window.Form, "btiCollapse"), ButtonItem)
                Assert.Equal("0", collapse.Tag)
                Raise(window.Form, "btiCollapse_Click", EventArgs.Empty)
                Assert.Equal("1", collapse.Tag)
                Assert.False(window.Details.Nodes(0).IsExpanded)
                Raise(window.Form, "btiCollapse_Click", EventArgs.Empty)
                Assert.Equal("0", collapse.Tag)
                Assert.True(window.Details.Nodes(1).IsExpanded)
            End Sub)
    End Sub

    <Fact>
    Public Sub ExportWritesTheDetailsIndentedByLevel()
        ' The test expects the export to write this file. It is read only after Run returns.
        Dim file As String = Path.GetTempPath & "\temp.html"
        Run(Sub()
                Dim window As New MainWindow
                ' The expected lines show a top node with no prefix and its child prefixed with
                ' four &nbsp; entities.
                window.SelectCategory("audio")
                ' Opening the page is left to the host, which Mono refuses.
                Assert.Throws(Of ComponentModel.Win32Exception)(Sub() Raise(window.Form, "BIExportToHtml_Click", EventArgs.Empty))
            End Sub)
        ' The file is read with the platform's default encoding. The expected text is not ASCII,
        ' so it matches only if the export wrote it in that same encoding.
        Dim html As String() = IO.File.ReadAllLines(file, Text.Encoding.Default)
        Assert.Contains("<p align=""center""><font size=5>Обнаруженный результат  (Аудио)</font></p>", html)
        Assert.Contains("<p align=""left"">声卡 Realtek High Definition Audio</p>", html)
        Assert.Contains("<p align=""left"">&nbsp;&nbsp;&nbsp;&nbsp;制造商： Realtek</p>", html)
    End Sub

    <Fact>
    Public Sub ClockAndUptimeLabelsUpdate()
        Run(Sub()
                Dim window As New MainWindow
                ' The tick handler is called directly instead of waiting for the timer. Both
                ' labels are checked right after that single call.
                Raise(window.Form, "RefreshTimer_Tick", EventArgs.Empty)
                Assert.StartsWith("Текущая дата: " & FormatDateTime(Now, DateFormat.LongDate), CType(Member(window.Form, "liCurrentTime"), LabelItem).Text)
                Assert.Matches("^Время работы системы: \d+д:\d+ч:\d+м:\d+с$", CType(Member(window.Form, "liUpTime"), LabelItem).Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub WaitWindowShowsWhileACategoryFillsAndClosesAfter()
        Run(Sub()
                Dim window As New MainWindow
                ' SelectCategory returns only after the category fills, so the window kept in
                ' openWait must already be disposed by then.
                window.SelectCategory("memory")
                Dim wait As Form = CType(Member(window.Form, "openWait"), Form)
                Assert.IsType(Of SystemInfo.frmGather)(wait)
                Assert.True(wait.IsDisposed)
            End Sub)
    End Sub

    <Fact>
    Public Sub LicenceDialogButtonsRunTheLicensingScript()
        ' The licence buttons run slmgr.vbs, so the stubs/slmgr folder goes first on PATH. It is
        ' not added again if PATH already starts with it.
        PutSlmgrOnPath()
        Dim windows As List(Of Form) = OpenDialog("license", {"btnXDLV", "btnXLED", "btnXCancel"})
        ' Single also proves that no message box opened.
        Assert.IsType(Of SystemInfo.frmViewLicense)(windows.Single())
    End Sub

    <Fact>
    Public Sub ReportDialogButtonsEndInItsMessageBoxWhereTheHostCannotLaunch()
        ' btnXCancel closes the dialog. The test expects each of the other three buttons to leave
        ' one message box.
        Dim windows As List(Of Form) = OpenDialog("report", {"btnXSDR", "btnXPE", "btnXBUR", "btnXCancel"})
        Assert.IsType(Of SystemInfo.frmReport)(windows(0))
        Assert.Equal(3, windows.Skip(1).Count(Function(box) box.GetType.Name = "MessageBoxForm"))
    End Sub

    <Fact>
    Public Sub ExternalAddressShowsWhatTheServiceAnswersOrSaysItCannotReachIt()
        Dim shown As New List(Of String)
        ' Records what each modal window shows, either the address label or the message box text,
        ' and then closes that window.
        Dim answer As Action(Of Form) = Sub(window)
                                            If TypeOf window Is SystemInfo.frmExternalIPAddress Then
                                                shown.Add(CType(Member(window, "lblAddress"), Label).Text)
                                                CType(Member(window, "btnXCancel"), Button).PerformClick()
                                            Else
                                                shown.Add(MessageText(window))
                                                window.DialogResult = DialogResult.OK
                                            End If
                                        End Sub
        ' Reading one line of output waits until the program prints, so the category is selected
        ' only after it is ready.
        Using service As Process = Process.Start(New ProcessStartInfo("mono", """" & StandIn("ExternalIP") & """ 18089") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            service.StandardOutput.ReadLine()
            Run(Sub() WithModalWindows(Sub() Call New MainWindow().SelectCategory("externalipaddress"), answer))
            ' With the program gone, the second selection shows a message box. WithModalWindows
            ' answers boxes first, so shown(1) is that text and shown(2) is the dialog's empty
            ' label.
            service.Kill()
            service.WaitForExit()
        End Using
        Run(Sub() WithModalWindows(Sub() Call New MainWindow().SelectCategory("externalipaddress"), answer))
        Assert.Equal("127.0.0.1", shown(0))
        Assert.StartsWith("Не удалось связаться со службой внешнего IP адреса", shown(1))
        Assert.Equal("", shown(2))
    End Sub

    ''' <summary>
    ''' Selects the node that opens a dialog, clicks each button named (the last closes it) and
    ''' answers each message box. Returns the dialog and the message boxes in the order they opened.
    ''' </summary>
    Private Shared Function OpenDialog(ByVal tag As String, ByVal buttons As String()) As List(Of Form)
        ' Run blocks until the lambda finishes on the UI thread, so windows is set by the time it
        ' is returned.
        Dim windows As List(Of Form) = Nothing
        Run(Sub()
                windows = WithModalWindows(Sub() Call New MainWindow().SelectCategory(tag),
                                           Sub(window)
                                               ' Setting DialogResult on a modal box closes it.
                                               If window.GetType.Name = "MessageBoxForm" Then
                                                   window.DialogResult = DialogResult.OK
                                               Else
                                                   ' BeginInvoke lets this answer return first. The
                                                   ' clicks then run from the dialog's own loop, where
                                                   ' later ticks can answer the message boxes they
                                                   ' open.
                                                   window.BeginInvoke(Sub()
                                                                          For Each name As String In buttons
                                                                              CType(Member(window, name), Button).PerformClick()
                                                                          Next
                                                                      End Sub)
                                               End If
                                           End Sub)
            End Sub)
        Return windows
    End Function
End Class
