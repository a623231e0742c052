' Declares only private module-level state: two late-bound Object slots, scratch strings, a Byte
' counter, an image index and five tree nodes.
Imports Microsoft.Win32
Imports System.Management
Imports DevComponents.DotNetBar
Namespace SystemInfo
Module Module_GetInformation
    Private colItems As Object
    Private objItem As Object

    Private temp As String
    ''' <summary>
    ''' As a Byte, i can hold only 0 to 255, so counting past 255 overflows.
    ''' </summary>
    Private i As Byte
    Private value As String

    Private imageID As Byte

    Private node1 As DevComponents.AdvTree.Node
    Private node2 As DevComponents.AdvTree.Node
    Private node3 As DevComponents.AdvTree.Node
    Private node4 As DevComponents.AdvTree.Node
    Private node5 As DevComponents.AdvTree.Node

End Module
End Namespace
