' Lists each processor reported by the WMI Win32_Processor class in the given tree, using
' late-bound COM objects through GetObject. For each processor a node titled with its trimmed
' Caption is added, then the shared ObjAL list is filled with "label:value" strings.
' AddChildNodeValue is then called with node1, so the list must be complete before that call. Two
' private lookups turn numeric Architecture and UpgradeMethod codes into text and fall back to
' PCDefault for codes they do not list.
Imports System.Management
Imports DevComponents.AdvTree
Imports System.Security.AccessControl
Imports W10MPCL

Namespace SystemInfo
Partial Module Module_GetInformation

    Partial Public Class GetHardwareInfo
        Public Sub GetCPU(AdvTreeName As AdvTree)
            ' Any statement that raises an error is skipped, and execution goes on with the next
            ' one. A property that cannot be read drops only its own ObjAL line, not the whole
            ' processor.
            On Error Resume Next
            objWMI = GetObject("winmgmts:\\.\root\CIMV2")
            colItems = objWMI.ExecQuery("SELECT * FROM Win32_Processor")
            For Each objItem In colItems
                AddNode1(AdvTreeName, objItem.Caption.ToString.Trim, Nothing, "", True)

                ObjAL.Add(str20 & ":" & objItem.Name)
                ObjAL.Add(str56 & ":" & GetArchitecture(objItem.Architecture))
                ObjAL.Add(str57 & ":" & objItem.AddressWidth)
                ObjAL.Add(str58 & ":" & objItem.CurrentClockSpeed)
                ObjAL.Add(str59 & ":" & objItem.Description)
                ObjAL.Add(str60 & ":" & GetUpgradeMethod(objItem.UpgradeMethod))
                ObjAL.Add(str61 & ":" & objItem.DataWidth)
                ObjAL.Add(str4 & ":" & objItem.Family)
                ObjAL.Add(str62 & ":" & objItem.L2CacheSize & " " & str38)
                ObjAL.Add(str63 & ":" & objItem.L2CacheSpeed & " " & str38)
                ObjAL.Add(str64 & ":" & objItem.L3CacheSize & " " & str38)
                ' The size is multiplied by 1024 before formatting, and the two parts of the
                ' FormatBytes result are joined. For example, 8192 becomes 8388608 before
                ' formatting.
                ObjAL.Add(str65 & ":" & FormatUnit.FormatBytes(objItem.L3CacheSize * 1024)(0) & FormatUnit.FormatBytes(objItem.L3CacheSize * 1024)(1))
                ObjAL.Add(str66 & ":" & objItem.L3CacheSpeed & " " & str38)
                ObjAL.Add(str67 & ":" & FormatUnit.FormatBytes(objItem.L3CacheSpeed * 1024)(0) & FormatUnit.FormatBytes(objItem.L3CacheSpeed * 1024)(1))
                ObjAL.Add(str68 & ":" & objItem.MaxClockSpeed & " " & str38)
                ObjAL.Add(str69 & ":" & objItem.NumberOfCores & "")
                ObjAL.Add(str70 & ":" & objItem.NumberOfLogicalProcessors & "")
                ObjAL.Add(str71 & ":" & objItem.ProcessorId)
                ObjAL.Add(str72 & ":" & objItem.Revision)
                ' The version is divided by 10 as a Single, so a Version of "62" is shown as
                ' "6.2".
                ObjAL.Add(str73 & ":" & CStr(CSng(objItem.Version) / 10) & "")
                ObjAL.Add(str74 & ":" & objItem.VoltageCaps & "  V")

                AddChildNodeValue(node1)
                ' Lets the UI handle pending messages between processors, so the tree can repaint
                ' while the loop runs.
                Application.DoEvents()
            Next
        End Sub
        ''' <summary>
        ''' Codes 4, 5, 7, 8 and anything above 9 are not matched and return PCDefault.
        ''' </summary>
        Private Function GetArchitecture(Uint16Architecture As UInt16) As String
            Select Case Uint16Architecture
                Case 0
                    Return "x86"
                Case 1
                    Return "MIPS"
                Case 2
                    Return "Alpha"
                Case 3
                    Return "PowerPC"
                Case 6
                    Return "ia64"
                Case 9
                    Return "x64"
            End Select
            Return PCDefault
        End Function
        ''' <summary>
        ''' Code 2 returns PCDefault, the same as any code outside 1 to 18, while code 1 uses str75.
        ''' </summary>
        Private Function GetUpgradeMethod(Uint16UpgradeMethod As UInt16) As String
            Select Case Uint16UpgradeMethod
                Case 1
                    Return str75
                Case 2
                    Return PCDefault
                Case 3
                    Return "Replacement PGA"
                Case 4
                    Return "Piggy Back"
                Case 5
                    Return "None"
                Case 6
                    Return "LIF Socket"
                Case 7
                    Return "Slot 1"
                Case 8
                    Return "Slot 2"
                Case 9
                    Return "370 Pin Socket"
                Case 10
                    Return "Slot A"
                Case 11
                    Return "Slot M"
                Case 12
                    Return "Socket 423"
                Case 13
                    Return "Socket A (Socket 462)"
                Case 14
                    Return "Socket 478"
                Case 15
                    Return "Socket 754"
                Case 16
                    Return "Socket 940"
                Case 17
                    Return "Socket 939"
                Case 18
                    Return "Socket mPGA604"
            End Select
            Return PCDefault
        End Function

    End Class
End Module
End Namespace
