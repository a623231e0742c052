Namespace SystemInfo
''' <summary>
''' The program's hidden string table is not here. This class exists only so that Program.vb and
''' DriveSmartInfo.vb compile: it holds no strings and decodes nothing, so GetRes answers Nothing
''' for every id.
''' </summary>
Public Class A
    Public Shared Function GetRes(ByVal id As Integer) As String
        Return Nothing
    End Function
End Class
End Namespace
