' Builds an operating-system summary as rows in a tree control, each row reading "label : value".
' The constructor must run first, because it passes every label field, str146 onward, to
' StringUpdateLangText with a numeric text id, and GetOSSummary then prefixes its rows with those
' fields. GetOSSummary gathers facts from WMI queries, the registry, the environment and a system
' file, and adds one node per fact in a fixed order. The class fields colItems and objItem are
' reused by each query loop in turn, so that order matters to the install-date row.
Imports W10MPCL.DetectSystem
Imports W10MPCL.FileDirectoryInfo
Imports W10MPCL.MultiLanguage
Imports W10MPCL.OperateRegistry
Imports W10MPCL.OperateString
Imports W10MPCL.WindowsControlTool
Imports W10MPCL.DetectWindowsVersion
Imports DevComponents.AdvTree
Imports Microsoft.Win32
Imports Benchmark.W10HardwareTester
Imports System.Management

Namespace SystemInfo
Partial Module Module_GetInformation

    Partial Public Class GetOSInfo
        ''' <summary>
        ''' Each field is handed to the language lookup before any summary is built, so the labels
        ''' shown follow the current interface language.
        ''' </summary>
        Public Sub New()
            '多国语言

            StringUpdateLangText(str146, 1062)
            StringUpdateLangText(str147, 1207)
            StringUpdateLangText(str148, 1208)
            StringUpdateLangText(str149, 1209)
            StringUpdateLangText(str150, 1063)
            StringUpdateLangText(str151, 771)
            StringUpdateLangText(str152, 1210)
            StringUpdateLangText(str153, 1211)
            StringUpdateLangText(str154, 1212)
            StringUpdateLangText(str155, 92)
            StringUpdateLangText(str156, 1213)
            StringUpdateLangText(str158, 1215)
            StringUpdateLangText(str159, 1216)
            StringUpdateLangText(str160, 6)
            StringUpdateLangText(str161, 1217)
            StringUpdateLangText(str162, 1218)
            StringUpdateLangText(str163, 1219)
            StringUpdateLangText(str164, 1220)
            StringUpdateLangText(str165, 1221)
            StringUpdateLangText(str166, 1222)
            StringUpdateLangText(str167, 1223)
            StringUpdateLangText(str168, 1224)
            StringUpdateLangText(str169, 1225)
            StringUpdateLangText(str170, 1226)
            StringUpdateLangText(str171, 1227)
            StringUpdateLangText(str172, 1228)
            StringUpdateLangText(str173, 1229)
            StringUpdateLangText(str174, 1230)
            StringUpdateLangText(str175, 1231)
            StringUpdateLangText(str176, 1232)
            StringUpdateLangText(str177, 1233)
            StringUpdateLangText(str178, 1234)
            StringUpdateLangText(str179, 1235)
            StringUpdateLangText(str180, 1236)
            StringUpdateLangText(str181, 1237)
            StringUpdateLangText(str182, 1238)
            StringUpdateLangText(str183, 1239)
            StringUpdateLangText(str184, 1240)
            StringUpdateLangText(str185, 1241)
            StringUpdateLangText(str186, 1242)
            StringUpdateLangText(str187, 1243)
            StringUpdateLangText(str188, 1244)
            StringUpdateLangText(str189, 1245)
            StringUpdateLangText(str190, 1246)
            StringUpdateLangText(str191, 1247)
            StringUpdateLangText(str192, 484)
            StringUpdateLangText(str193, 1248)
            StringUpdateLangText(str194, 1249)
            StringUpdateLangText(str195, 1250)
            StringUpdateLangText(str196, 1251)
            StringUpdateLangText(str197, 1252)
            StringUpdateLangText(str198, 1253)
            StringUpdateLangText(str199, 1254)
            StringUpdateLangText(str200, 1255)
            StringUpdateLangText(str201, 1256)
            StringUpdateLangText(str202, 1257)
            StringUpdateLangText(str203, 1258)
            StringUpdateLangText(str204, 1259)
            StringUpdateLangText(str205, 1260)
            StringUpdateLangText(str206, 1261)
            StringUpdateLangText(str207, 1262)
            StringUpdateLangText(str208, 1263)
            StringUpdateLangText(str209, 1264)
            StringUpdateLangText(str210, 1265)
            StringUpdateLangText(str211, 441)
            StringUpdateLangText(str212, 1266)
            StringUpdateLangText(str213, 1267)
            StringUpdateLangText(str214, 1268)
            StringUpdateLangText(str215, 1269)
            StringUpdateLangText(str216, 153)
            StringUpdateLangText(str217, 1270)
            StringUpdateLangText(str218, 1271)
            StringUpdateLangText(str219, 1272)
            StringUpdateLangText(str220, 1273)
            StringUpdateLangText(str221, 1274)
            StringUpdateLangText(str222, 10)
            StringUpdateLangText(str223, 1275)
            StringUpdateLangText(str224, 1276)
            StringUpdateLangText(str225, 1277)
            StringUpdateLangText(str226, 1278)
            StringUpdateLangText(str227, 788)
            StringUpdateLangText(str228, 1059)
            StringUpdateLangText(str229, 2742)
            StringUpdateLangText(str230, 2743)
            StringUpdateLangText(str231, 2168)
            StringUpdateLangText(str232, 2759)
            StringUpdateLangText(str233, 2760)
            StringUpdateLangText(str234, 2761)
            StringUpdateLangText(str235, 2762)
            StringUpdateLangText(str236, 2763)
            StringUpdateLangText(str237, 439)
            StringUpdateLangText(str238, 2764)
            StringUpdateLangText(str239, 2765)
            StringUpdateLangText(str240, 2766)
            StringUpdateLangText(str241, 2767)
            StringUpdateLangText(str242, 2768)

        End Sub


        ''' <summary>
        ''' The rows come in this order: operating system, type and build, language, user, domain
        ''' with release id, install date, boot configuration, Internet Explorer version, optional
        ''' tablet install date, and the rundll32 description.
        ''' </summary>
        Public Sub GetOSSummary(ByVal AdvTreeName As DevComponents.AdvTree.AdvTree)
            ' Any statement that fails is skipped and execution continues with the next one, so a
            ' failed query or a missing property drops only its own rows.
            On Error Resume Next
            Dim strReleaseId As String = GetReleaseID()
            ' The same colItems field holds the results of each of the three queries in turn.
            colItems = objWMI.ExecQuery("Select * from Win32_OperatingSystem")
            For Each objItem In colItems
                AddNode1(AdvTreeName, str146 & " : " & objItem.Caption & " " & objItem.CSDVersion, Nothing, "", False)
                AddNode1(AdvTreeName, str147 & " : " & GetPCSystemType(objItem.ProductType) & " (" & objItem.BuildNumber & ")", Nothing, "", False)
                AddNode1(AdvTreeName, str148 & " : " & objItem.OSLanguage, Nothing, "", False)
                ' Processes pending window messages between rows, so the interface keeps
                ' responding while WMI is enumerated.
                Application.DoEvents()
            Next
            AddNode1(AdvTreeName, str149 & " : " & Environment.UserName, Nothing, "", False)
            ' The install date below is read from the operating system, before the loop that
            ' follows reuses objItem.
            Dim operatingSystem As Object = objItem

            colItems = objWMI.ExecQuery("Select * from Win32_ComputerSystem")
            For Each objItem In colItems
                ' An empty release id leaves out the bracketed suffix, so a domain "D" and user
                ' "U" show as "D\U" rather than "D\U ()".
                If strReleaseId = "" Then
                    AddNode1(AdvTreeName, str150 & " : " & objItem.Domain & "\" & objItem.UserName, Nothing, "", False)
                Else
                    AddNode1(AdvTreeName, str150 & " : " & objItem.Domain & "\" & objItem.UserName & " (" & strReleaseId & ")", Nothing, "", False)
                End If
                Application.DoEvents()
            Next

            ' Converts the WMI date-time string kept from the operating-system query into a
            ' DateTime for display.
            AddNode1(AdvTreeName, str151 & " : " & ManagementDateTimeConverter.ToDateTime(operatingSystem.InstallDate), Nothing, "", False)

            colItems = objWMI.ExecQuery("Select * from Win32_BootConfiguration")
            For Each objItem In colItems
                AddNode1(AdvTreeName, str152 & " : " & objItem.Caption, Nothing, "", False)
                Application.DoEvents()
            Next

            AddNode1(AdvTreeName, str153 & " : " & GetIEVersion(), Nothing, "", False)

            Dim binDataArray As Byte() = REG_BINARY_GetValue(Registry.LocalMachine, "System\WPA\TabletPC", "InstallDate", Nothing)
            ' Without the value there is no date to show.
            If binDataArray IsNot Nothing Then
                Dim datNextTicks As DateTime
                ' Starts from the default DateTime, 1 January of year 1, and adds the stored
                ' 64-bit little-endian value as 100-nanosecond ticks.
                datNextTicks = datNextTicks.AddTicks(BitConverter.ToInt64(binDataArray, 0))
                ' Adding 1600 years moves the origin to 1 January 1601, so a stored value of 0
                ' would become 1601-01-01 00:00.
                datNextTicks = datNextTicks.AddYears(1600)
                ' The value's Kind is Unspecified, so ToLocalTime treats it as UTC and shifts it
                ' by the local offset.
                datNextTicks = datNextTicks.ToLocalTime()
                AddNode1(AdvTreeName, str154 & " : " & datNextTicks.ToString(), Nothing, "", False)
            End If

            ' The last row describes rundll32.exe in the system directory, shown with the
            ' "System2" image.
            Dim strSystemPath As String = Environment.SystemDirectory & "\rundll32.exe"
            ' Unlike the other rows, this overload also receives an image key and the file path.
            AddNode1(AdvTreeName, GetFileDescriptoin(strSystemPath, ""), "System2", strSystemPath, Nothing, "", False)
        End Sub


        ''' <summary>
        ''' Builds the version from the Version value and appends svcVersion in brackets only when
        ''' it is not empty: "A" and "B" give "A(B)", and "A" with an empty svcVersion gives "A".
        ''' </summary>
        Private Function GetIEVersion() As String
            ' Both reads default to an empty string, so a missing key yields an empty or partial
            ' result rather than an error.
            Dim strOut As String = REG_SZ_GetValue(Registry.LocalMachine, "SOFTWARE\Microsoft\Internet Explorer", "Version", "")
            Dim strSvcVersion As String = REG_SZ_GetValue(Registry.LocalMachine, "SOFTWARE\Microsoft\Internet Explorer", "svcVersion", "")
            If strSvcVersion <> "" Then
                strOut = strOut & "(" & strSvcVersion & ")"
            End If
            Return strOut
        End Function

        ''' <summary>
        ''' Builds a version text from two values under the same DirectX registry key.
        ''' </summary>
        Private Function GetDXVersion() As String
            Dim strOut As String = ""
            Dim binDataArray As Byte() = REG_BINARY_GetValue(Registry.LocalMachine, "Software\microsoft\DirectX", "Install Language", Nothing)
            ' Appends the decimal value of each non-zero byte with no separators, so the bytes {9,
            ' 4, 0, 0} give "94".
            For i As Int16 = 0 To binDataArray.Length - 1
                If binDataArray(i) <> 0 Then strOut = strOut & binDataArray(i)
            Next
            ' When a Version string exists, it is appended in brackets after the digits from the
            ' byte value.
            Dim strReadVersion As String = REG_SZ_GetValue(Registry.LocalMachine, "Software\microsoft\DirectX", "Version", "")
            If strReadVersion <> "" Then
                strOut = strOut & "(" & strReadVersion & ")"
            End If
            Return strOut
        End Function
    End Class

End Module
End Namespace
