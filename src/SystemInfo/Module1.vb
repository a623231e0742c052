Imports System.Management
Imports DevComponents.DotNetBar
Imports System.Windows.Forms
Imports System.Security.Cryptography

Namespace SystemInfo
Partial Module Module1
    Private objWMI As Object = GetObject("WinMgmts:/root/cimv2")
    Private colItems, objItem As Object, dtmDate As DateTime
    Private objTreeNode1, objTreeNode2, objTreeNode3 As TreeNode
    Private ObjAL As New ArrayList
    Private temp As String
    Private i As Byte
    Private value As String
    Private imageID As Byte

    Private Sub AddChildNodeValue(ByVal ParentNode As TreeNode)
        Try
            ' The Byte counter caps this at 256 entries; any exception lands in the empty Catch,
            ' skipping later entries. The Clear after the Try still runs, so the entries already
            ' added are not added again by the next call.
            For i = 0 To ObjAL.Count - 1
                ' The entry ends in "@" and the image number, so the text may hold "@" itself, as
                ' volume labels and share names can.
                value = ObjAL(i).Substring(0, ObjAL(i).LastIndexOf("@"))
                ' Text after the last "@" must be an integer from 0 to 255.
                imageID = ObjAL(i).Substring(ObjAL(i).LastIndexOf("@") + 1)
                ParentNode.Nodes.Add(New TreeNode(value, imageID, imageID))
            Next
        Catch : End Try
        ObjAL.Clear()
    End Sub

    Partial Public Class GetHardwareInfo
        Public Sub New()
        End Sub
    End Class

End Module
End Namespace
