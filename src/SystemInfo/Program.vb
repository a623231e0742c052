' Finds disks through a WMI query and turns each accepted result into a DriveSmartInfo with
' identity fields filled from its properties. GetSMARTInformation then reads the raw S.M.A.R.T.
' byte block for one such disk and decodes it into that record's attribute table. It runs a second
' query to add threshold values. Disks are matched between the queries only by result position:
' DriveSmartInfo.Index has to equal the disk's place in the S.M.A.R.T. query results. Decoded
' temperature, power-cycle count and power-on hours are also left in shared fields for the last
' disk read.
Imports System.Management
Imports W10MPCL.FormatUnit

Namespace SystemInfo
Public Class Program

    'raw attributes

    'http://www.t13.org/documents/uploadeddocuments/docs2006/e05148r0-acs-SMARTSelfTestReportingTechnologyProposal.pdf
    Public Shared Temperature As String
    ''' <summary>
    ''' These shared fields are reset at the start of every GetSMARTInformation call, so they always
    ''' describe the most recently queried disk, or stay empty if its data lacked those ids.
    ''' </summary>
    Public Shared PowerOnCount As String
    Public Shared PowerOnHours As String

    ''' <summary>
    ''' Returns an empty dictionary if the query fails before the first result. If it fails partway,
    ''' the disks already gathered are returned.
    ''' </summary>
    Public Shared Function GetAllDisks() As Dictionary(Of Integer, DriveSmartInfo)
        Dim Disks As New Dictionary(Of Integer, DriveSmartInfo)
        Dim searcher As New ManagementObjectSearcher(A.GetRes(3148))
        ' Counts every result, including filtered ones, so keys can have gaps: if the second of
        ' three results is rejected, the keys are 0 and 2.
        Dim i As Integer = 0
        Try
            For Each wmi_HD As ManagementObject In searcher.Get()
                Dim dsi As New DriveSmartInfo
                Dim idx = wmi_HD(A.GetRes(3207))
                ' Only results whose property value, in lower case, contains the resource text
                ' become entries; a missing property skips the disk.
                If idx IsNot Nothing AndAlso idx.ToString.ToLower.Contains(A.GetRes(3226)) Then

                    ' Each property has its own Try, so a missing or malformed value leaves just
                    ' that field at its default (Nothing or 0) and the rest are still read.
                    Try
                        dsi.id = wmi_HD(A.GetRes(3237)).ToString.Trim
                    Catch ex As Exception
                    End Try

                    Try
                        dsi.Index = Convert.ToInt32(wmi_HD(A.GetRes(3254)).ToString.Trim)
                    Catch ex As Exception
                    End Try

                    Try
                        dsi.Model = wmi_HD(A.GetRes(686)).ToString.Trim
                    Catch ex As Exception
                    End Try

                    Try
                        dsi.Serial = wmi_HD(A.GetRes(3265)).ToString.Trim
                    Catch ex As Exception
                    End Try

                    Try
                        dsi.Type = wmi_HD(A.GetRes(3290)).ToString.Trim
                    Catch ex As Exception
                    End Try

                    Try
                        ' Size is kept as text: the two parts FormatBytes returns are joined, for
                        ' example a number and a unit.
                        Dim size As Long = Convert.ToInt64(wmi_HD(A.GetRes(3317)))
                        dsi.Size = FormatBytes(size)(0) + FormatBytes(size)(1)
                    Catch ex As Exception
                    End Try

                    'get/set dynamic smart info
                    Disks.Add(i, dsi)
                End If
                i += 1
            Next

        Catch ex As Exception

        End Try
        Return Disks
    End Function

    ''' <summary>
    ''' Writes into the Attributes entries of the passed record and into the shared fields. It
    ''' returns nothing, and query failures are swallowed, leaving whatever was read so far.
    ''' </summary>
    Public Shared Sub GetSMARTInformation(dsi As DriveSmartInfo)
        Temperature = ""
        PowerOnCount = ""
        PowerOnHours = ""
        Dim DeviceNumber = dsi.Index

        Dim index As Integer = 0
        Dim searcher As New ManagementObjectSearcher(A.GetRes(3326))
        searcher.Scope = New ManagementScope(A.GetRes(3385))
        Try
            searcher.Query = New ObjectQuery(A.GetRes(3404))
            For Each currObject As ManagementObject In searcher.Get
                ' Only the result whose position equals dsi.Index is decoded; all others are only
                ' counted.
                If DeviceNumber = index Then

                    Dim val As Byte() = CType(currObject.Properties(A.GetRes(3501)).Value, Byte())

                    'S.M.A.R.T. decode
                    'note that running bytes are first !

                    For j As Integer = 0 To 29
                        Dim id = 0
                        Try
                            ' Entry j starts at byte j*12+2. The id is at +0, flags at +2, current
                            ' at +3, worst at +4, and raw at +5..+8. For j = 1 that gives id 14,
                            ' flags 16, current 17, worst 18, raw 19–22.
                            id = val(j * 12 + 2)
                            Dim flags = val(j * 12 + 4)
                            Dim failureImminent = ((flags And 1) = 1)
                            Dim value = val(j * 12 + 5)
                            Dim worst = val(j * 12 + 6)
                            ' Reads the four raw bytes in machine byte order. The value is stored
                            ' in RAW as a signed Integer.
                            Dim vendordata = BitConverter.ToInt32(val, j * 12 + 7)
                            If id = 0 Then Continue For
                            ' Ids that are not in the table, such as 6, throw KeyNotFoundException
                            ' here, and the Catch below skips them.
                            Dim attr = dsi.Attributes(id)


                            attr.Current = value
                            attr.Worst = worst
                            attr.RAW = vendordata
                            attr.IsOK = Not failureImminent

                            'rough decode values to something useful...
                            'see: https://ata.wiki.kernel.org/index.php/ATA_S.M.A.R.T._Table
                            If id = 194 Then
                                '0 to 65535 (10-11)
                                Dim temp2 As Integer = Convert.ToInt32(attr.RAW.ToString(A.GetRes(3530)).Substring(10, 2), 16)
                                ' The raw value is formatted with a resource format string, and
                                ' two characters at offset 10 are parsed as hex; if that formatted
                                ' text is shorter than 12 characters, the attribute's fields stay
                                ' set but no temperature is stored.
                                Temperature = temp2.ToString()
                            Else
                                If id = 12 Then
                                    ' Raw values are stored as text by implicit conversion, for
                                    ' example RAW 1234 becomes "1234".
                                    PowerOnCount = attr.RAW
                                Else
                                    If id = 9 Then
                                        PowerOnHours = attr.RAW
                                    End If
                                End If
                            End If
                        Catch
                            ' Any error in one 12-byte entry, including reading past the end of a
                            ' short array, skips only that entry.
                            Continue For
                        End Try
                    Next
                End If
                index += 1
            Next

        Catch ex As Exception
        End Try

        'v2.2: adding threshold values (not working for USB)
        Try
            ' Same scope, a different query. Its block uses the same 12-byte stride, and the index
            ' restarts at 0 so the disk is matched by position again.
            searcher.Query = New ObjectQuery(A.GetRes(3537))
            index = 0
            For Each currObject As ManagementObject In searcher.Get()
                If DeviceNumber = index Then
                    Dim val As Byte() = CType(currObject.Properties(A.GetRes(3501)).Value, Byte())

                    For j As Integer = 0 To 29
                        Try
                            Dim id = val(j * 12 + 2)
                            ' In this block the threshold byte directly follows the id, for
                            ' example bytes 14 and 15 for j = 1.
                            Dim threshold = val(j * 12 + 3)
                            If id = 0 Then Continue For
                            ' Only entries whose id is already in the table receive a threshold;
                            ' other ids throw and are skipped by the Catch below.
                            dsi.Attributes(id).Threshold = threshold
                        Catch
                            Continue For
                        End Try
                    Next
                End If
                index += 1
            Next
        Catch ex As Exception
        End Try
    End Sub

End Class

End Namespace
