' Stand-in for the maker's W10MPCL library: only the members the program calls, each doing its work
' from WinForms, .NET or WMI (through the WMI stand-in). The maker's language tables and icon
' library can't be had: the stand-in speaks English only and has no icons of its own.
Imports System.Management
Imports DevComponents.AdvTree

Public Class MultiLanguage
    Public Enum LanguageType
        English
    End Enum

    Public Shared ReadOnly Property CurrentLanguage As String
        Get
            Return LanguageType.English.ToString
        End Get
    End Property

    ''' <summary>
    ''' Replaces the text by the current language's text number id; English texts stand as they are.
    ''' </summary>
    Public Shared Sub StringUpdateLangText(ByRef text As String, ByVal id As Integer)
    End Sub

    Public Shared Sub ComponentUpdateLangText(ByVal component As Object, ByVal id As Integer)
    End Sub
End Class

Public Class FormSetting
    ''' <summary>
    ''' Gives the form the size of the system's message font; controls with no font of their own
    ''' follow it.
    ''' </summary>
    Public Shared Sub SetFormAllControlsFontSize(ByVal form As Form)
        form.Font = New Font(form.Font.FontFamily, SystemFonts.MessageBoxFont.SizeInPoints, form.Font.Style)
    End Sub

    Public Shared Sub SetAdvTreeColumnWidth(ByVal advTree As AdvTree)
        For Each column As ColumnHeader In advTree.Columns
            column.Width.Absolute = CInt(column.Width.Absolute * W7MPCL.DPI.GetDPIScale())
        Next
    End Sub

    ''' <summary>
    ''' The stand-in tree keeps a fixed spacing between rows.
    ''' </summary>
    Public Shared Sub SetAdvTreeNodeSpacing(ByVal advTree As AdvTree)
    End Sub

    Public Shared Sub SetAdvTreeNodeHeight(ByVal node As Node)
        node.Height = CInt(20 * W7MPCL.DPI.GetDPIScale())
    End Sub
End Class

Public Class MyClsIcon
    ''' <summary>
    ''' imageres.dll is Windows' own: no icon here, so the form keeps its default.
    ''' </summary>
    Public Shared Function GetSystemImageresDLLIconByDPI(ByVal index As Integer, ByVal size As Integer) As Icon
        Return Nothing
    End Function

    Public Shared Function GetSystemQuestionImageByDPI(ByVal size As Integer) As Bitmap
        Dim side As Integer = CInt(size * W7MPCL.DPI.GetDPIScale())
        Return New Bitmap(SystemIcons.Question.ToBitmap, side, side)
    End Function

    ''' <summary>
    ''' The maker's icon library can't be had: no image.
    ''' </summary>
    Public Shared Function GetImageFromMyDLLByDPI(ByVal index As Integer, ByVal size As Integer) As Image
        Return Nothing
    End Function
End Class

Public Class ShowHelpTip
    ''' <summary>
    ''' The stand-in balloon needs nothing set before it shows.
    ''' </summary>
    Public Shared Sub BalloonTip_BalloonDisplaying(ByVal sender As Object, ByVal e As EventArgs)
    End Sub
End Class

Public Class ComboBoxSetting
    ''' <summary>
    ''' Binds a copy of the items, so the caller may reuse its list; the first item is selected.
    ''' </summary>
    Public Shared Sub AddDataToComboBox(ByVal comboBox As ComboBox, ByVal items As ArrayList)
        comboBox.DataSource = items.ToArray
    End Sub
End Class

Public Class DetectHardwares
    ''' <summary>
    ''' The DeviceIDs of the partitions (Win32_DiskPartition) on the disk with this DeviceID.
    ''' </summary>
    Public Shared Function DiskDrive_DeviceID_To_DiskPartition_DeviceID(ByVal diskDeviceID As String) As ArrayList
        Dim partitions As New ArrayList
        For Each disk As ManagementObject In Query("SELECT Index FROM Win32_DiskDrive WHERE DeviceID = '" & EscapeWql(diskDeviceID) & "'")
            For Each partition As ManagementObject In Query("SELECT DeviceID FROM Win32_DiskPartition WHERE DiskIndex = " & disk("Index"))
                partitions.Add(partition("DeviceID"))
            Next
        Next
        Return partitions
    End Function

    ''' <summary>
    ''' The upper-case names (such as "C:") of the logical disks on the partition with this DeviceID.
    ''' </summary>
    Public Shared Function GetPartitionUppercaseFromWin32_DiskPartition_DeviceID(ByVal partitionDeviceID As String) As ArrayList
        Dim letters As New ArrayList
        Dim partitionRef As String = "Win32_DiskPartition.DeviceID=""" & partitionDeviceID & """"
        For Each link As ManagementObject In Query("SELECT * FROM Win32_LogicalDiskToPartition")
            If CStr(link("Antecedent")).EndsWith(partitionRef, StringComparison.OrdinalIgnoreCase) Then
                letters.Add(CStr(link("Dependent")).Split(""""c)(1).ToUpperInvariant)
            End If
        Next
        Return letters
    End Function

    Private Shared Function Query(ByVal wql As String) As ManagementObjectCollection
        Return New ManagementObjectSearcher(wql).Get()
    End Function

    Private Shared Function EscapeWql(ByVal value As String) As String
        Return value.Replace("\", "\\").Replace("'", "\'")
    End Function
End Class
