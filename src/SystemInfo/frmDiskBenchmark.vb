' Lets the user pick a fixed or removable drive, a test file size and a repeat count, then times
' reads and writes on that drive with a Benchmark object in up to three phases: sequential, 512K
' and 4K. Loading fills the drive list by matching WMI disk partitions to ready drives, then fills
' the size and repeat lists. Each button disables the options and the other buttons, sets the
' check flags and starts BackgroundWorker1. DoWork reads those flags to choose the phases, and
' each phase posts its labels back through Invoke. RunWorkerCompleted re-enables everything, and
' the All button doubles as a cancel button while a run is going.
Imports W10MPCL

Namespace SystemInfo
Public Class frmDiskBenchmark

    ''' <summary>
    ''' Phase flags set by the buttons on the UI thread before RunWorkerAsync and read by DoWork on
    ''' the worker's thread; checkAll by itself turns on every phase.
    ''' </summary>
    Dim checkAll As Boolean
    Dim checkSeq As Boolean
    Dim check512k As Boolean
    Dim check4k As Boolean

    ''' <summary>
    ''' Point sizes swapped onto the result labels: the smaller one while a phase runs, the larger
    ''' bold one for its final speed.
    ''' </summary>
    Dim fontSizeResult As Single = 25
    Dim fontSizeBenchmarking As Single = 11

    ''' <summary>
    ''' Display texts, English by default, which MultiLanguage replaces when another language is
    ''' current; the All button switches between textAll and textAllRunning.
    ''' </summary>
    Dim textAll As String = "All"
    Dim textAllRunning As String = "Benchmarking"
    Dim textBenchmarking As String = "Benchmarking"
    Dim textReading As String = "Reading"
    Dim textWriting As String = "Writing"

    ''' <summary>
    ''' Texts are localized before control fonts are set and before the lists are filled.
    ''' </summary>
    Private Sub frmDiskBenchmark_Load(sender As Object, e As EventArgs) Handles Me.Load
        Call MultiLanguage()

        Call SetControlProperty()

        Call LoadData()
    End Sub

    Private Sub LoadData()
        Dim partitionList As ArrayList()

        Dim count As Byte = 0

        ' Builds partitionList with one ArrayList per partition, by querying WMI for each physical
        ' disk and mapping its device ID to its partitions. The disk's caption is put at index 0
        ' of each partition's list so it can be shown next to the drive letter.
        For Each disk In GetObject("winmgmts:").ExecQuery("SELECT * FROM Win32_DiskDrive")
            Dim caption As String = disk.Caption
            Dim deviceID As String = disk.DeviceID

            Dim partitionIDs As ArrayList = W10MPCL.DetectHardwares.DiskDrive_DeviceID_To_DiskPartition_DeviceID(deviceID)

            For Each partitionID As String In partitionIDs
                Dim partitionInfo = W10MPCL.DetectHardwares.GetPartitionUppercaseFromWin32_DiskPartition_DeviceID(partitionID)

                partitionInfo.Insert(0, caption)

                ' The array grows by one per partition, so two disks with two partitions each
                ' leave four lists at indices 0 to 3.
                ReDim Preserve partitionList(count)
                partitionList(count) = partitionInfo
                count = count + 1

                Application.DoEvents()
            Next
        Next

        Dim items As New ArrayList

        ' Only ready fixed and removable drives are listed; any exception while reading a drive
        ' just leaves that drive out.
        For Each drive In IO.DriveInfo.GetDrives
            Try
                If drive.IsReady = True Then
                    If drive.DriveType = IO.DriveType.Fixed OrElse drive.DriveType = IO.DriveType.Removable Then

                        Dim str As String = drive.Name


                        For Each partitionInfo In partitionList
                            ' A drive is matched to a partition when that partition's list holds
                            ' the drive name without its backslash, so C:\ is looked up as C:.
                            If partitionInfo.Contains(str.Replace("\", "")) Then
                                str = str & "(" & partitionInfo(0) & ")" & str
                            End If
                        Next

                        items.Add(str)
                    End If

                End If
            Catch ex As Exception
            End Try

            Application.DoEvents()

        Next

        W10MPCL.ComboBoxSetting.AddDataToComboBox(cmbDriveLetters, items)


        items.Clear()
        ' These strings must match the ones DoWork compares against to pick the test file size.
        items.Add("100MB")
        items.Add("10MB")

        W10MPCL.ComboBoxSetting.AddDataToComboBox(cmbFileSize, items)


        items.Clear()
        items.Add("1")
        items.Add("3")
        items.Add("5")
        items.Add("10")
        items.Add("15")

        W10MPCL.ComboBoxSetting.AddDataToComboBox(cmbRepeat, items)

        ' Index 2 is the third entry, so a run repeats 5 times unless the user changes it.
        cmbRepeat.SelectedIndex = 2
    End Sub

    Private Sub MultiLanguage()
        ' Only runs when the current language isn't English; the number passed with each control
        ' or string identifies the text to use.
        If W10MPCL.MultiLanguage.CurrentLanguage <> _
            W10MPCL.MultiLanguage.LanguageType.English.ToString Then

            Call W10MPCL.MultiLanguage.ComponentUpdateLangText(Me, 2957)

            Call W10MPCL.MultiLanguage.ComponentUpdateLangText(btnXAll, 2952)
            Call W10MPCL.MultiLanguage.ComponentUpdateLangText(btnXSeq, 2954)

            Call W10MPCL.MultiLanguage.StringUpdateLangText(textAll, 2952)
            Call W10MPCL.MultiLanguage.StringUpdateLangText(textAllRunning, 2953)
            Call W10MPCL.MultiLanguage.StringUpdateLangText(textBenchmarking, 2958)
            Call W10MPCL.MultiLanguage.StringUpdateLangText(textReading, 2955)
            Call W10MPCL.MultiLanguage.StringUpdateLangText(textWriting, 2956)

            ' The speed labels are built from textReading and textWriting after those calls, so
            ' they follow the current language.
            lblRead.Text = textReading & " Speed"
            lblWrite.Text = textWriting & " Speed"
        End If
    End Sub

    Private Sub SetControlProperty()
        Call W10MPCL.FormSetting.SetFormAllControlsFontSize(Me)
    End Sub

    Private Sub btnXAll_Click(sender As Object, e As EventArgs) Handles btnXAll.Click
        ' The Tag, not the Text, holds the button's state, since the text changes with the
        ' language. A tag of btnxAll means idle, and a click starts all three phases;
        ' btnxBenchmarking means running, and a click asks to cancel.
        If btnXAll.Tag = "btnxAll" Then

            btnXAll.Text = textAllRunning
            btnXAll.Tag = "btnxBenchmarking"

            ' Earlier results are cleared so that only phases from this run show values.
            lblSeqRead.Text = ""
            lblSeqWrite.Text = ""
            lbl512KRead.Text = ""
            lbl512KWrite.Text = ""
            lbl4KRead.Text = ""
            lbl4KWrite.Text = ""

            gpOptions.Enabled = False

            btnXSeq.Enabled = False
            btnx512K.Enabled = False
            btnx4K.Enabled = False

            checkAll = True

            ' Only this button turns cancellation on; the single-phase buttons start the worker
            ' without touching it.
            BackgroundWorker1.WorkerSupportsCancellation = True
            BackgroundWorker1.RunWorkerAsync()
        Else
            btnXAll.Text = textAll
            btnXAll.Tag = "btnxAll"

            ' The button stays disabled until the worker stops, because cancellation is only
            ' checked between phases and the current phase keeps timing.
            btnXAll.Enabled = False

            BackgroundWorker1.CancelAsync()
        End If


    End Sub

    ''' <summary>
    ''' Each single-phase button sets its own flag and clears the other three, so flags from an
    ''' earlier run add no phases. Every button is disabled so that RunWorkerAsync isn't called
    ''' again while the worker is busy, which would throw.
    ''' </summary>
    Private Sub btnXSeq_Click(sender As Object, e As EventArgs) Handles btnXSeq.Click
        gpOptions.Enabled = False

        btnXAll.Enabled = False
        btnXSeq.Enabled = False
        btnx512K.Enabled = False
        btnx4K.Enabled = False

        checkAll = False
        checkSeq = True
        check512k = False
        check4k = False

        BackgroundWorker1.RunWorkerAsync()
    End Sub

    Private Sub btnx512K_Click(sender As Object, e As EventArgs) Handles btnx512K.Click
        gpOptions.Enabled = False

        btnXAll.Enabled = False
        btnXSeq.Enabled = False
        btnx512K.Enabled = False
        btnx4K.Enabled = False

        checkAll = False
        check512k = True
        check4k = False
        checkSeq = False

        BackgroundWorker1.RunWorkerAsync()
    End Sub

    Private Sub btnx4K_Click(sender As Object, e As EventArgs) Handles btnx4K.Click
        gpOptions.Enabled = False

        btnXAll.Enabled = False
        btnXSeq.Enabled = False
        btnx512K.Enabled = False
        btnx4K.Enabled = False

        checkAll = False
        check512k = False
        check4k = True
        checkSeq = False

        BackgroundWorker1.RunWorkerAsync()
    End Sub

    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' This runs on the worker's thread, so the controls are read and changed through Invoke,
        ' on the thread that made them; only the timed runs stay here.
        Dim tester As Benchmark.Benchmark = Nothing
        ' Invoke waits until the UI thread has run this block, so tester is set before any phase
        ' uses it.
        Me.Invoke(Sub()
                      tester = New Benchmark.Benchmark(cmbDriveLetters.SelectedValue.ToString)

                      ' If the selected size matches neither string, FileSize keeps whatever value
                      ' the Benchmark constructor gave it.
                      If cmbFileSize.SelectedValue.ToString = "100MB" Then
                          tester.FileSize = Benchmark.FileSize.file_100_MB
                      ElseIf cmbFileSize.SelectedValue.ToString = "10MB" Then
                          tester.FileSize = Benchmark.FileSize.file_10_MB
                      End If

                      ' The selected repeat text converts directly, so "5" becomes 5.
                      tester.AmountOfRepeats = Convert.ToUInt32(cmbRepeat.SelectedValue)
                  End Sub)

        If checkAll OrElse checkSeq Then
            Call SeqReadWrite(tester)
        End If

        ' A pending cancel stops the run before the next phase, never in the middle of one;
        ' e.Cancel marks the run as cancelled for RunWorkerCompleted.
        If BackgroundWorker1.CancellationPending Then
            e.Cancel = True
            Me.Invoke(Sub() btnXAll.Enabled = True)
            Exit Sub
        End If


        If checkAll OrElse check512k Then
            Call _512KReadWrite(tester)
        End If

        If BackgroundWorker1.CancellationPending Then
            e.Cancel = True
            Me.Invoke(Sub() btnXAll.Enabled = True)
            Exit Sub
        End If


        If checkAll OrElse check4k Then
            Call _4KReadWrite(tester)
        End If

    End Sub

    ''' <summary>
    ''' Each phase method takes the same three steps: show the placeholder in the small font, run
    ''' the timed test on the worker's thread, then show the read and write speeds in the large bold
    ''' font.
    ''' </summary>
    Private Sub SeqReadWrite(ByVal tester As Benchmark.Benchmark)
        Me.Invoke(Sub()
                      lblSeqRead.Font = New Font(lblSeqRead.Font.FontFamily, fontSizeBenchmarking)
                      lblSeqWrite.Font = New Font(lblSeqWrite.Font.FontFamily, fontSizeBenchmarking)

                      lblSeqRead.Text = textBenchmarking & "..."
                      lblSeqWrite.Text = textBenchmarking & "..."

                      Application.DoEvents()
                  End Sub)

        ' One tester serves every phase, so each phase sets WayToGo before Run and the previous
        ' phase's setting doesn't carry over.
        tester.WayToGo = Benchmark.BenchmarkWay.Sequential
        Dim result As Benchmark.TestResult = tester.Run()

        Me.Invoke(Sub()
                      lblSeqRead.Font = New Font(lblSeqRead.Font.FontFamily, fontSizeResult, FontStyle.Bold)
                      lblSeqWrite.Font = New Font(lblSeqWrite.Font.FontFamily, fontSizeResult, FontStyle.Bold)

                      ' Speeds are shown with two decimals, so 123.456 shows as 123.46.
                      lblSeqRead.Text = Format(result.ReadSpeedMBps, "0.00")
                      lblSeqWrite.Text = Format(result.WriteSpeedMBps, "0.00")
                      Application.DoEvents()
                  End Sub)
    End Sub

    Private Sub _512KReadWrite(ByVal tester As Benchmark.Benchmark)
        Me.Invoke(Sub()
                      lbl512KRead.Font = New Font(lbl512KRead.Font.FontFamily, fontSizeBenchmarking)
                      lbl512KWrite.Font = New Font(lbl512KWrite.Font.FontFamily, fontSizeBenchmarking)

                      lbl512KRead.Text = textBenchmarking & "..."
                      lbl512KWrite.Text = textBenchmarking & "..."
                      Application.DoEvents()
                  End Sub)

        ' 512 * 1024 is 524,288, given here in place of a named BenchmarkWay value.
        tester.WayToGo = 512 * 1024
        Dim result As Benchmark.TestResult = tester.Run()

        Me.Invoke(Sub()
                      lbl512KRead.Font = New Font(lbl512KRead.Font.FontFamily, fontSizeResult, FontStyle.Bold)
                      lbl512KWrite.Font = New Font(lbl512KWrite.Font.FontFamily, fontSizeResult, FontStyle.Bold)

                      lbl512KRead.Text = Format(result.ReadSpeedMBps, "0.00")
                      lbl512KWrite.Text = Format(result.WriteSpeedMBps, "0.00")
                      Application.DoEvents()
                  End Sub)
    End Sub

    Private Sub _4KReadWrite(ByVal tester As Benchmark.Benchmark)
        Me.Invoke(Sub()
                      lbl4KRead.Font = New Font(lbl4KRead.Font.FontFamily, fontSizeBenchmarking)
                      lbl4KWrite.Font = New Font(lbl4KWrite.Font.FontFamily, fontSizeBenchmarking)

                      lbl4KRead.Text = textBenchmarking & "..."
                      lbl4KWrite.Text = textBenchmarking & "..."
                      Application.DoEvents()
                  End Sub)

        ' 4 * 1024 is 4,096, set the same way as in the 512K phase.
        tester.WayToGo = 4 * 1024
        Dim result As Benchmark.TestResult = tester.Run()

        Me.Invoke(Sub()
                      lbl4KRead.Font = New Font(lbl4KRead.Font.FontFamily, fontSizeResult, FontStyle.Bold)
                      lbl4KWrite.Font = New Font(lbl4KWrite.Font.FontFamily, fontSizeResult, FontStyle.Bold)

                      lbl4KRead.Text = Format(result.ReadSpeedMBps, "0.00")
                      lbl4KWrite.Text = Format(result.WriteSpeedMBps, "0.00")
                      Application.DoEvents()
                  End Sub)
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        'finished
        ' A run that failed, for example on a drive that can't be written, says so here.
        If e.Error IsNot Nothing Then
            MessageBox.Show(e.Error.Message)
        End If
        ' This runs on the UI thread, so controls are changed directly. Resetting the Tag lets the
        ' next All click start a fresh run whether this one finished, failed or was cancelled.
        btnXAll.Text = textAll
        btnXAll.Tag = "btnxAll"

        btnXAll.Enabled = True
        btnXSeq.Enabled = True
        btnx512K.Enabled = True
        btnx4K.Enabled = True
        gpOptions.Enabled = True
    End Sub
End Class
End Namespace
