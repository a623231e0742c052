Namespace SystemInfo2
Partial Module HardwareReport
    Dim _wmiService As Object = GetObject("WinMgmts:/root/cimv2")
    Dim _queryResults As Object
    Dim _operatingSystem As Object
    Dim _pendingEntries As New ArrayList
    Dim _rootNode As TreeNode
    Dim _currentNode As TreeNode
    Dim _lastKey As String
    Dim _count As Byte
    Dim _currentText As String
    Dim _currentImage As Byte
    Private Sub PopulateNodes(ByVal parentNode As TreeNode)
        Try
            Dim index As Integer
            For index = 0 To _pendingEntries.Count - 1
                ' The entry ends in "@" and the image number, so the text may hold "@" itself, as
                ' processor names do ("... CPU @ 2.80GHz").
                _currentText = _pendingEntries(index).Substring(0, _pendingEntries(index).LastIndexOf("@"))
                ' The text after the last "@" must convert to a Byte (0-255) and sets both the
                ' normal and selected image.
                _currentImage = _pendingEntries(index).Substring(_pendingEntries(index).LastIndexOf("@") + 1)
                parentNode.Nodes.Add(New TreeNode(_currentText, _currentImage, _currentImage))
            Next
        Catch
        End Try
        ' An entry that fails to parse ends the loop. The queue is emptied after the Try either
        ' way, so the entries already added as nodes are not added again by the next call.
        _pendingEntries.Clear()

    End Sub
    Partial Public Class HardwareReader
    End Class
End Module
End Namespace
