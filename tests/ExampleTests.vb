''' <summary>
''' The two dialogs that the example program shows: the disk benchmark and the HDD SMART report.
''' </summary>
Public Class ExampleTests
    ''' <summary>
    ''' xUnit builds a new instance for each test method, so this runs before every test and each
    ''' one starts from machine.wmi.
    ''' </summary>
    Public Sub New()
        UseWmi("machine.wmi")
    End Sub

    ''' <summary>
    ''' PerformClick runs the form's own Click handler only while the button can be selected, that
    ''' is, while it is enabled and visible, which is why the form is shown first.
    ''' </summary>
    Private Shared Sub Click(ByVal form As Form, ByVal button As String)
        CType(Member(form, button), Button).PerformClick()
    End Sub

    ''' <summary>
    ''' Both conditions are needed: the worker can stop being busy before the form enables btnXSeq
    ''' again, and waiting on either one alone could read the labels too early. After two minutes
    ''' the loop just ends, and the asserts that follow then fail.
    ''' </summary>
    Private Shared Sub WaitForBenchmark(ByVal form As Form)
        Dim worker As ComponentModel.BackgroundWorker = CType(Member(form, "BackgroundWorker1"), ComponentModel.BackgroundWorker)
        Dim deadline As DateTime = Now.AddMinutes(2)
        Do While (worker.IsBusy OrElse Not CType(Member(form, "btnXSeq"), Button).Enabled) AndAlso Now < deadline
            ' DoEvents lets this loop pump the form's messages, so the completion work the form
            ' does on its own thread can run while the test waits on that same thread.
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>
    ''' Callers parse the label text as a Double. An empty label stays "", which the cancel check
    ''' below relies on.
    ''' </summary>
    Private Shared Function Speed(ByVal form As Form, ByVal label As String) As String
        Return CType(Member(form, label), Label).Text
    End Function

    <Fact>
    Public Sub BenchmarkListsReadyFixedDrivesAndMeasuresEachWayAndAllCanBeCancelled()
        ' As Windows does under a debugger: a control touched from another thread throws.
        Control.CheckForIllegalCrossThreadCalls = True
        Try
            Run(Sub()
                    Using form As New SystemInfo.frmDiskBenchmark
                        form.Show()
                        Dim drives As ComboBox = CType(Member(form, "cmbDriveLetters"), ComboBox)
                        ' The expected count comes from the host's own ready fixed drives, so it
                        ' changes with the machine that runs the test, while the selected value is
                        ' checked against text the form builds from the WMI data.
                        Dim ready As String() = IO.DriveInfo.GetDrives().Where(Function(d) d.IsReady AndAlso d.DriveType = IO.DriveType.Fixed).Select(Function(d) d.Name).ToArray()
                        Assert.Equal(ready.Length, drives.Items.Count)
                        Assert.Equal("/(WDC WD10EZEX)/", drives.SelectedValue)
                        ' A 10MB file and one repeat keep each pass short enough for the
                        ' two-minute wait.
                        CType(Member(form, "cmbFileSize"), ComboBox).SelectedItem = "10MB"
                        CType(Member(form, "cmbRepeat"), ComboBox).SelectedItem = "1"
                        ' Each row holds a button, its read label and its write label. Each way
                        ' runs alone and must leave both speeds above zero.
                        For Each way As String() In {({"btnXSeq", "lblSeqRead", "lblSeqWrite"}), ({"btnx512K", "lbl512KRead", "lbl512KWrite"}), ({"btnx4K", "lbl4KRead", "lbl4KWrite"})}
                            Click(form, way(0))
                            WaitForBenchmark(form)
                            Assert.True(Double.Parse(Speed(form, way(1))) > 0, way(1))
                            Assert.True(Double.Parse(Speed(form, way(2))) > 0, way(2))
                        Next
                        ' All runs every way in turn, so the 4K write label is the last one it
                        ' fills.
                        Click(form, "btnXAll")
                        WaitForBenchmark(form)
                        Assert.True(Double.Parse(Speed(form, "lbl4KWrite")) > 0)
                        ' The second click cancels the run the first click started. lbl512KRead
                        ' held a number from the loop above and is empty afterwards, so starting
                        ' All clears the labels, and the cancel comes after the sequential pass
                        ' but before the 512K pass finishes. The button text must then be back to
                        ' All.
                        Click(form, "btnXAll")
                        Click(form, "btnXAll")
                        WaitForBenchmark(form)
                        Assert.True(Double.Parse(Speed(form, "lblSeqRead")) > 0)
                        Assert.Equal("", Speed(form, "lbl512KRead"))
                        Assert.Equal("All", CType(Member(form, "btnXAll"), Button).Text)
                    End Using
                End Sub)
        Finally
            ' The flag is process-wide, so Finally resets it even when an assert fails, and other
            ' tests keep the default.
            Control.CheckForIllegalCrossThreadCalls = False
        End Try
    End Sub

    <Fact>
    Public Sub SmartReportOpensWithItsColumnsAndNoDrive()
        Run(Sub()
                Using form As New SystemInfo.frmHDDReport
                    form.Show()
                    Dim tree As DevComponents.AdvTree.AdvTree = CType(Member(form, "atDriveSmartInfo"), DevComponents.AdvTree.AdvTree)
                    ' Assert.Equal compares the two sequences item by item, so the column order
                    ' matters as well as the names.
                    Assert.Equal({"ID", "Name", "Current Value", "Worst", "Threshold", "RAW Value", "Ideal", "Status"},
                                 tree.Columns.Cast(Of DevComponents.AdvTree.ColumnHeader).Select(Function(c) c.Text))
                    ' With machine.wmi, the drive list of this form starts empty.
                    Assert.Equal(0, CType(Member(form, "cmbDrive"), ComboBox).Items.Count)
                End Using
            End Sub)
    End Sub
End Class
