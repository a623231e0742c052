' Launches built-in Windows diagnostic tools from buttons: perfmon's system report, and powercfg's
' energy and battery reports. The two powercfg handlers write an HTML report into the
' application's startup folder, wait for powercfg to exit, pause briefly, then open that file with
' its default handler. Every launch blocks the UI thread until the tool exits, and any exception
' is reported in a message box.
Namespace SystemInfo
Public Class frmReport
  '-------------------------------------------------------------------------------------
    Private Sub btnXSDR_Click(sender As Object, e As EventArgs) Handles btnXSDR.Click
        Try
            Dim ps As New Process
            ps.StartInfo.FileName = Environment.SystemDirectory + "\perfmon.exe"
            ps.StartInfo.Arguments = "/report"
            ps.Start()
            ' WaitForExit blocks the UI thread until perfmon closes, so the form does not respond
            ' while the report window is open.
            ps.WaitForExit()
            ps.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    '-------------------------------------------------------------------------------------
    Private Sub btnXPE_Click(sender As Object, e As EventArgs) Handles btnXPE.Click
        Try
            Dim strmyFilePath As String = Application.StartupPath & "\energy-report.html"

            Dim ps As New Process
            ps.StartInfo.FileName = Environment.SystemDirectory + "\powercfg.exe"
            ' The output path is wrapped in quotes so that a startup folder containing spaces
            ' reaches powercfg as a single argument.
            ps.StartInfo.Arguments = "energy /output """ & strmyFilePath & """"
            ps.Start()
            ps.WaitForExit()
            ps.Dispose()

            ' This fixed one-second pause also runs on the UI thread.
            System.Threading.Thread.Sleep(1000)

            ' Starting a file path opens it with whatever handler is registered for .html; the
            ' call can return Nothing, hence the null-conditional Dispose.
            Process.Start(strmyFilePath)?.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    '-------------------------------------------------------------------------------------
    Private Sub btnXBUR_Click(sender As Object, e As EventArgs) Handles btnXBUR.Click
        Try
            Dim strmyFilePath As String = Application.StartupPath & "\battery-report.html"

            Dim ps As New Process
            ps.StartInfo.FileName = Environment.SystemDirectory + "\powercfg.exe"
            ' /Duration 14 limits the battery history in the report to the last 14 days.
            ps.StartInfo.Arguments = "batteryreport /output """ & strmyFilePath & """ /Duration 14"
            ps.Start()
            ps.WaitForExit()
            ps.Dispose()

            System.Threading.Thread.Sleep(1000)
            Process.Start(strmyFilePath)?.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    '-------------------------------------------------------------------------------------
    Private Sub btnXCancel_Click(sender As Object, e As EventArgs) Handles btnXCancel.Click
        Me.Close()
    End Sub
    '-------------------------------------------------------------------------------------
End Class
End Namespace
