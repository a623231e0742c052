' Runs the Windows licensing script slmgr.vbs with -dlv for detailed license information or -xpr
' for the activation expiry. A wait cursor is shown while the script runs, and any exception is
' reported in a message box.
Namespace SystemInfo
Public Class frmViewLicense
  '-------------------------------------------------------------------------------------
    Private Sub btnXDLV_Click(sender As Object, e As EventArgs) Handles btnXDLV.Click
        Me.Cursor = Cursors.WaitCursor

        Try
            Dim ps As New Process
            ' Only the bare script name is given, so the launch depends on the system finding
            ' slmgr.vbs and its .vbs handler.
            ps.StartInfo.FileName = "slmgr.vbs"
            ps.StartInfo.Arguments = "-dlv"
            ps.Start()
            ' Waiting keeps the wait cursor visible until the script's window is dismissed.
            ps.WaitForExit()
            ps.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        ' The cursor is restored outside the Try, so it resets both after success and after a
        ' caught failure.
        Me.Cursor = Cursors.Default
    End Sub
    '-------------------------------------------------------------------------------------
    Private Sub btnXLED_Click(sender As Object, e As EventArgs) Handles btnXLED.Click
        Me.Cursor = Cursors.WaitCursor

        Try
            Dim ps As New Process
            ps.StartInfo.FileName = "slmgr.vbs"
            ps.StartInfo.Arguments = "-xpr"
            ps.Start()
            ps.WaitForExit()
            ps.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        ' This runs after the Try just as in the -dlv handler, so a failed launch does not leave
        ' the wait cursor showing.
        Me.Cursor = Cursors.Default
    End Sub
    '-------------------------------------------------------------------------------------
    Private Sub btnXCancel_Click(sender As Object, e As EventArgs) Handles btnXCancel.Click
        Me.Close()
    End Sub
    '-------------------------------------------------------------------------------------
End Class
End Namespace
