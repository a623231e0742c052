Namespace SystemInfo
''' <summary>
''' Shows this computer's external IP address as the service at the ExternalIPAddressUrl setting
''' answers it.
''' </summary>
Public Class frmExternalIPAddress
    Private Sub frmExternalIPAddress_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Cursor = Cursors.WaitCursor
        Try
            Using client As New System.Net.WebClient
                ' The service's reply becomes the label text, trimmed of surrounding whitespace
                ' such as a trailing newline.
                lblAddress.Text = client.DownloadString(System.Configuration.ConfigurationManager.AppSettings("ExternalIPAddressUrl")).Trim
            End Using
        Catch ex As Exception
            ' Any failure in the download shows this message with the exception text and leaves
            ' the label unchanged.
            MessageBox.Show("Не удалось связаться со службой внешнего IP адреса: " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        ' This runs after the Try/Catch, so the wait cursor is cleared after both success and
        ' failure.
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnXCancel_Click(sender As Object, e As EventArgs) Handles btnXCancel.Click
        Me.Close()
    End Sub
End Class
End Namespace
