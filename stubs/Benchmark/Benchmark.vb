' Stands in for the disk benchmark library used by the disk benchmark dialog: it writes a test
' file to the chosen drive, reads it back and reports the average speeds in MB/s.

Imports System.Diagnostics
Imports System.IO

Namespace Benchmark

    Public Enum FileSize
        file_10_MB = 10 * 1024 * 1024
        file_100_MB = 100 * 1024 * 1024
    End Enum

    ''' <summary>Sequential is 0; any other value is a block size in bytes.</summary>
    Public Enum BenchmarkWay
        Sequential = 0
    End Enum

    Public Class TestResult
        Public Property ReadSpeedMBps As Double
        Public Property WriteSpeedMBps As Double
    End Class

    Public Class Benchmark

        Private Const SequentialChunk As Integer = 1024 * 1024
        Private Const BytesPerMB As Double = 1024 * 1024

        Private ReadOnly driveText As String

        Public Property FileSize As FileSize = FileSize.file_10_MB
        Public Property AmountOfRepeats As UInteger = 1
        Public Property WayToGo As BenchmarkWay = BenchmarkWay.Sequential

        Public Sub New(ByVal drive As String)
            driveText = drive
        End Sub

        Public Function Run() As TestResult
            Dim root As String = FindDriveRoot()
            Dim testFile As String = Path.Combine(root, "benchmark_" & Guid.NewGuid().ToString("N") & ".tmp")
            Dim totalBytes As Long = CLng(FileSize)
            Dim blockSize As Integer = If(WayToGo = BenchmarkWay.Sequential, SequentialChunk, CInt(WayToGo))
            Dim repeats As Integer = CInt(Math.Max(AmountOfRepeats, 1UI))
            Dim buffer(blockSize - 1) As Byte
            Dim random As New Random()
            random.NextBytes(buffer)

            Dim writeTotal As Double = 0
            Dim readTotal As Double = 0

            Try
                For i As Integer = 1 To repeats
                    Dim watch As Stopwatch = Stopwatch.StartNew()
                    Using stream As New FileStream(testFile, FileMode.Create, FileAccess.Write, FileShare.None, 4096)
                        Dim written As Long = 0
                        While written < totalBytes
                            Dim count As Integer = CInt(Math.Min(blockSize, totalBytes - written))
                            stream.Write(buffer, 0, count)
                            written += count
                        End While
                        stream.Flush(True)
                    End Using
                    watch.Stop()
                    writeTotal += totalBytes / BytesPerMB / Math.Max(watch.Elapsed.TotalSeconds, 0.000001)

                    watch = Stopwatch.StartNew()
                    Using stream As New FileStream(testFile, FileMode.Open, FileAccess.Read, FileShare.None, 4096)
                        While stream.Read(buffer, 0, blockSize) > 0
                        End While
                    End Using
                    watch.Stop()
                    readTotal += totalBytes / BytesPerMB / Math.Max(watch.Elapsed.TotalSeconds, 0.000001)
                Next
            Finally
                If File.Exists(testFile) Then
                    File.Delete(testFile)
                End If
            End Try

            Dim result As New TestResult()
            result.WriteSpeedMBps = writeTotal / repeats
            result.ReadSpeedMBps = readTotal / repeats
            Return result
        End Function

        ''' <summary>
        ''' Returns the root folder of the drive whose name the drive text starts with, taking the
        ''' longest match, so "C:\(WDC WD10)C:\" gives "C:\".
        ''' </summary>
        Private Function FindDriveRoot() As String
            Dim best As String = Nothing
            For Each drive As DriveInfo In DriveInfo.GetDrives()
                Dim name As String = drive.Name
                If driveText.StartsWith(name, StringComparison.Ordinal) Then
                    If best Is Nothing OrElse name.Length > best.Length Then
                        best = name
                    End If
                End If
            Next
            If best Is Nothing Then
                Throw New IOException("Drive not found: " & driveText)
            End If
            Return best
        End Function

    End Class

End Namespace
