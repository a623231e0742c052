' Fills a DevComponents AdvTree with graphics and sound device details read through WMI. GetVideo
' runs two WMI queries; each opens a top-level section with AddNode1, then for every result
' creates a sub-node with AddNode2, adds label-and-value strings to ObjAL and calls
' AddChildNodeValue. GetAudio follows the same steps with one query, but makes each result its own
' top-level node. Both share the fields objWMI, colItems, ObjAL, node1 and node2, so objWMI must
' be set before either method runs. GetVideoArchitecture and GetVideoMemoryType turn numeric WMI
' codes into display text.
Imports System.ComponentModel
Imports System.Management
Imports W10MPCL.FormatUnit

Namespace SystemInfo
Partial Module Module_GetInformation
    Partial Public Class GetHardwareInfo

        Public Sub GetVideo(AdvTreeName As DevComponents.AdvTree.AdvTree)
            ' Any failing statement is skipped and execution moves to the next one, so a missing
            ' property or a failed conversion drops only that row and the device list keeps going.
            On Error Resume Next
            AddNode1(AdvTreeName, str13, Nothing, "", True)
            ' The query text is stored encoded and decoded by x at run time; results are late
            ' bound as Object, so property names are resolved only when each one is read.
            colItems = objWMI.ExecQuery(x("4479621fb88f4498acea050e4d5d5463"))
            For Each objItem As Object In colItems
                AddNode2(objItem.Name)
                ' Every row has the same shape: a label from a strN field, the separator decoded
                ' from the same x key, then the value.
                ObjAL.Add(str109 & x("30b2681205b05438f77957b1b8543250") & objItem.AdapterCompatibility) 'Vendor 
                ObjAL.Add(str110 & x("30b2681205b05438f77957b1b8543250") & objItem.Description) 'Adapter Device 
                ' FormatBytes is indexed at 0 and 1 and the two parts are joined into one text; it
                ' is called twice on the same AdapterRAM value.
                ObjAL.Add(str111 & x("30b2681205b05438f77957b1b8543250") & FormatBytes(objItem.AdapterRAM)(0) & FormatBytes(objItem.AdapterRAM)(1)) ' Adapter RAM
                ' CUShort narrows the code to 0..65535; a larger value raises an overflow, and the
                ' resume-next handler then drops this row.
                ObjAL.Add(str112 & x("30b2681205b05438f77957b1b8543250") & GetVideoMemoryType(CUShort(objItem.VideoMemoryType)))
                ObjAL.Add(str113 & x("30b2681205b05438f77957b1b8543250") & objItem.CurrentRefreshRate) 'Refresh Rate 
                ' Horizontal and vertical resolution are joined by one decoded separator and
                ' followed by a decoded suffix.
                ObjAL.Add(str114 & x("30b2681205b05438f77957b1b8543250") & objItem.CurrentHorizontalResolution & x("3deca4b5ee834c1f8f56d6b6b2245454") & objItem.CurrentVerticalResolution & x("a56d77291de04048a637b9c9c113a0cf")) 'Resolucion Actual
                ObjAL.Add(str115 & x("30b2681205b05438f77957b1b8543250") & objItem.DriverVersion) 'Driver Version
                ObjAL.Add(str116 & x("30b2681205b05438f77957b1b8543250") & objItem.VideoProcessor) 'VideoProcessor
                ObjAL.Add(str117 & x("30b2681205b05438f77957b1b8543250") & objItem.InstalledDisplayDrivers) 'InstalledDisplayDrivers
                ObjAL.Add(str23 & x("30b2681205b05438f77957b1b8543250") & objItem.PNPDeviceID) 'PNPDeviceID
                ObjAL.Add(str118 & x("30b2681205b05438f77957b1b8543250") & GetVideoArchitecture(CUShort(objItem.VideoArchitecture))) 'VideoArchitecture
                ' Maximum and minimum refresh rates share one row, with the str120 text added
                ' after a separator.
                ObjAL.Add(str119 & x("30b2681205b05438f77957b1b8543250") & objItem.MaxRefreshRate & x("c4fdd0347b54e0e808ccb790718beaf7") & objItem.MinRefreshRate & x("1703db314bed3fb501004c7e31d0e995") & str120) 'RefreshRate
                ObjAL.Add(str121 & x("30b2681205b05438f77957b1b8543250") & objItem.SystemName) 'SystemName
                ObjAL.Add(str122 & x("30b2681205b05438f77957b1b8543250") & objItem.DeviceSpecificPens & x("ef28a53b4f0e0498b84fc9fff401204f") & objItem.SystemSpecificPens & x("7ef70d0d7910d3c17bbfe8b1e8010ad5")) 'DeviceSpecificPens
                ObjAL.Add(str123 & x("30b2681205b05438f77957b1b8543250") & objItem.ColorPlaneResolution & x("7ef70d0d7910d3c17bbfe8b1e8010ad5")) 'ColorPlaneResolution
                ObjAL.Add(str124 & x("30b2681205b05438f77957b1b8543250") & objItem.VideoOutput & x("7986f7d539f2729a7f149b671105ff6a")) 'VideoOutput
                ObjAL.Add(str100 & x("30b2681205b05438f77957b1b8543250") & GetAvailability(CUShort(objItem.Availability))) 'Availability
                ' AddChildNodeValue is called with node2 only after every row for this device has
                ' been added to ObjAL.
                AddChildNodeValue(node2)
                ' DoEvents lets the window handle pending messages between devices while the WMI
                ' enumeration runs.
                Application.DoEvents()
            Next
            ' A second section is built from a second query, and each result gets a shorter set of
            ' rows.
            AddNode1(AdvTreeName, str14, Nothing, "", True)
            colItems = objWMI.ExecQuery(x("7ff9a72f74be425e9d3781ef43a0766c"))
            For Each objItem As Object In colItems
                AddNode2(objItem.Name)
                ObjAL.Add(str4 & x("30b2681205b05438f77957b1b8543250") & objItem.Manufacturer) 'Vendor 
                ObjAL.Add(str119 & x("30b2681205b05438f77957b1b8543250") & objItem.MaxRefreshRate & x("c4fdd0347b54e0e808ccb790718beaf7") & objItem.MinRefreshRate & x("1703db314bed3fb501004c7e31d0e995") & str120) 'RefreshRate
                ' VideoProcessor and VideoMode are combined into one row, with a decoded separator
                ' between them and a decoded suffix after them.
                ObjAL.Add(str125 & x("30b2681205b05438f77957b1b8543250") & objItem.VideoProcessor & x("c4fdd0347b54e0e808ccb790718beaf7") & objItem.VideoMode & x("a479c097eb5c79f0f155dd763efca4b482ca8baacfed8088ee77733cd536d9bf")) 'VideoProcessor
                ObjAL.Add(str23 & x("30b2681205b05438f77957b1b8543250") & objItem.PNPDeviceID) 'PNPDeviceID
                ObjAL.Add(str100 & x("30b2681205b05438f77957b1b8543250") & GetAvailability(CUShort(objItem.Availability))) 'Availability
                AddChildNodeValue(node2)
                Application.DoEvents()
            Next
        End Sub

        ''' <summary>
        ''' Codes 1 to 12 and 160 each have their own decoded text. Any other code goes to Case
        ''' Else, which uses the same x key as code 2. For example, 0, 13 and 159 all show the same
        ''' text as code 2.
        ''' </summary>
        Private Function GetVideoArchitecture(VideoArchitectureID As UShort) As String

            Select Case VideoArchitectureID
                Case 1
                    GetVideoArchitecture = x("cb377ee4dd18af7f42fd15a389a91939") 'Otro
                Case 2
                    GetVideoArchitecture = x("ca5ef18703cbbc08defa4e99b3d2b5d5")
                Case 3
                    GetVideoArchitecture = x("3f477f187acfa89320f13b0e45eeed36") 'CGA
                Case 4
                    GetVideoArchitecture = x("18d78f18f7c1207f771dba9730f01c33") 'EGA
                Case 5
                    GetVideoArchitecture = x("f37ef6f3bba996b00b30b09d8c5d05ac") 'VGA
                Case 6
                    GetVideoArchitecture = x("5975f0819cce0a93a7199fc372368265") 'SVGA
                Case 7
                    GetVideoArchitecture = x("e0ae24e1e1c8b8d9b37d96c8bda3867f") 'MDA
                Case 8
                    GetVideoArchitecture = x("0d8a342d208dd315264330919a8334b5") 'HGC
                Case 9
                    GetVideoArchitecture = x("ea39492ac60bc9e1cc7d6620bcb26bdb") '	MCGA
                Case 10
                    GetVideoArchitecture = x("60120c35ce54b86b96536afefa12f9af") '8514A
                Case 11
                    GetVideoArchitecture = x("d8117633a40040d41601bf4386c344bb") 'XGA	
                Case 12
                    GetVideoArchitecture = x("d0b347dfbd811bcbc38fdd204853f89d") 'Linear Frame Buffer
                Case 160
                    GetVideoArchitecture = x("eb6e5af72e2ff8e79702be85d6b53c24") 'PC-98
                Case Else
                    GetVideoArchitecture = x("ca5ef18703cbbc08defa4e99b3d2b5d5") 'Unknown
            End Select
        End Function
        ''' <summary>
        ''' Codes 1 to 13 each map to a text. Case Else reuses the x key of code 2, so a code of 0
        ''' or 14 shows the same text as code 2.
        ''' </summary>
        Private Function GetVideoMemoryType(VideoMemoryTypeID As UShort) As String
            Select Case VideoMemoryTypeID
                Case 1
                    GetVideoMemoryType = x("cb377ee4dd18af7f42fd15a389a91939") 'Otro	
                Case 2
                    GetVideoMemoryType = x("ca5ef18703cbbc08defa4e99b3d2b5d5") 'Unknown
                Case 3
                    GetVideoMemoryType = x("6dc7d09b1a246755ce4af72657bfc2c6") 'VRAM	
                Case 4
                    GetVideoMemoryType = x("537b11e7aac3a61d37f38c86f5d73a29") 'DRAM	
                Case 5
                    GetVideoMemoryType = x("fb2edb9a59dc93ee35368b1065f91dad") 'SRAM	
                Case 6
                    GetVideoMemoryType = x("638d98accf8c7e2ced8d6cf8551ced35") 'WRAM	
                Case 7
                    GetVideoMemoryType = x("aa1cf12a2321e97ac8b042a6194cb77c") 'EDO RAM	
                Case 8
                    GetVideoMemoryType = x("87d0d4a5a9501c3049cc058804d40751") 'Burst Synchronous DRAM	
                Case 9
                    GetVideoMemoryType = x("ec5c0503c188390be76a4e3e7aecc1d1") 'Pipelined Burst SRAM	
                Case 10
                    GetVideoMemoryType = x("15382f94711c79cbed8c073c1b00ac36") 'CDRAM
                Case 11
                    GetVideoMemoryType = x("d7460cd9e47982454f9cafd6e3fc4b8a") '3DRAM
                Case 12
                    GetVideoMemoryType = x("2630b4f0025ebd7a076d441abd9880fa") 'SDRAM
                Case 13
                    GetVideoMemoryType = x("45bf16fd81b993bf1f713dc652f1bef3") 'SGRAM	
                Case Else
                    GetVideoMemoryType = x("ca5ef18703cbbc08defa4e99b3d2b5d5") 'Unknown
            End Select
        End Function
        ''' <summary>
        ''' With no On Error handler here, an exception from the query or from a late-bound property
        ''' read goes to the caller and stops any remaining devices.
        ''' </summary>
        Public Sub GetAudio(AdvTreeName As DevComponents.AdvTree.AdvTree)
            colItems = objWMI.ExecQuery(x("e7491f43990519384919eedb2958075b"))
            For Each objItem As Object In colItems
                ' Each device gets its own top-level node, titled str126, a separator and the
                ' device Name; its rows are then attached through node1 rather than node2.
                AddNode1(AdvTreeName, str126 & x("1703db314bed3fb501004c7e31d0e995") & objItem.Name, Nothing, "", True)
                ObjAL.Add(str4 & x("30b2681205b05438f77957b1b8543250") & objItem.Manufacturer) ' Manufacturer
                ObjAL.Add(str22 & x("30b2681205b05438f77957b1b8543250") & objItem.ProductName) 'ProductName
                ObjAL.Add(str53 & x("30b2681205b05438f77957b1b8543250") & objItem.Status) 'Status
                ' The three rows added to ObjAL for this device are attached to node1 before the
                ' next device is read.
                AddChildNodeValue(node1)
                Application.DoEvents()
            Next
        End Sub
    End Class
End Module
End Namespace
