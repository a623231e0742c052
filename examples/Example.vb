Imports System.Windows.Forms

''' <summary>
''' Shows the two dialogs from another version that the program itself never opens, one after the
''' other: the disk benchmark, then the HDD SMART report.
''' </summary>
Module Example
    Sub Main()
        Application.EnableVisualStyles()
        Application.Run(New SystemInfo.frmDiskBenchmark)
        Application.Run(New SystemInfo.frmHDDReport)
    End Sub
End Module
