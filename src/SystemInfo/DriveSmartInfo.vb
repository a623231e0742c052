' Builds one record per disk that holds a fixed table of S.M.A.R.T. attributes, each keyed by its
' numeric attribute id and labelled with a display name. The names live in shared fields that are
' read from resources once for the type. TranslateText swaps them for other-language texts when
' the current language is not English. Each DriveSmartInfo constructor copies the current name
' values into new Smart objects. The measured values are filled in later from outside, so a fresh
' record carries names and all-zero numbers.
Imports W10MPCL

Namespace SystemInfo

    ''' <summary>
    ''' Disk identity fields (model, serial, size and so on) sit next to the attribute table, so one
    ''' object carries a disk both before and after its S.M.A.R.T. values are read.
    ''' </summary>
    Public Class DriveSmartInfo

        Public Sub New()
            ' Holds 29 entries with gaps (6, 11, 13–170 and others are absent), so looking up any
            ' other id throws KeyNotFoundException. Entry 0 is created but readers skip id 0, so
            ' it stays at zero values.
            Attributes = New Dictionary(Of Integer, Smart) From {
                {0, New Smart(InvalidName)},
                {1, New Smart(ReadErrorRateName)},
                {2, New Smart(ThroughputPerformanceName)},
                {3, New Smart(SpinUpTimeName)},
                {4, New Smart(StartStopCountName)},
                {5, New Smart(ReallocatedSectorsCountName)},
                {7, New Smart(SeekErrorRateName)},
                {8, New Smart(SeekTimePerformanceName)},
                {9, New Smart(PowerOnHoursName)},
                {10, New Smart(SpinRetryCountName)},
                {12, New Smart(PowerCycleCountName)},
                {171, New Smart(ProgramFailCountName)},
                {172, New Smart(EraseFailCountName)},
                {173, New Smart(WearLevelingCountName)},
                {174, New Smart(UnexpectedPowerLossCountName)},
                {183, New Smart(RuntimeBadBlockName)},
                {184, New Smart(EndToEndErrorName)},
                {187, New Smart(ReportedUncorrectableErrorsName)},
                {188, New Smart(CommandTimeoutName)},
                {189, New Smart(HighFlyWritesName)},
                {190, New Smart(AirflowTemperatureName)},
                {194, New Smart(TemperatureName)},
                {195, New Smart(HardwareEccRecoveredName)},
                {197, New Smart(CurrentPendingSectorCountName)},
                {198, New Smart(UncorrectableSectorCountName)},
                {199, New Smart(UltraDmaCrcErrorCountName)},
                {240, New Smart(HeadFlyingHoursName)},
                {241, New Smart(TotalLbasWrittenName)},
                {242, New Smart(TotalLbasReadName)}
            }
        End Sub

        ''' <summary>
        ''' Position of the disk among query results; the S.M.A.R.T. reader matches it against its
        ''' own running result counter to pick the data for this disk.
        ''' </summary>
        Public Property Index As Integer
        Public Property IsOK As Boolean
        Public Property Model As String
        Public Property Type As String
        Public Property Serial As String
        Public Property Size As String
        ''' <summary>
        ''' Set from a query property as trimmed text; nothing in this class reads it.
        ''' </summary>
        Public Property id As String
        ''' <summary>
        ''' A public field rather than a property, so callers can replace the whole table as well as
        ''' update entries in it.
        ''' </summary>
        Public Attributes As Dictionary(Of Integer, Smart)

        ''' <summary>
        ''' Each name is resolved once, when the type is first used; later changes to these fields
        ''' do not reach Smart objects that were already built.
        ''' </summary>
        Private Shared InvalidName As String = A.GetRes(2020)
        Private Shared ReadErrorRateName As String = A.GetRes(2035)
        Private Shared ThroughputPerformanceName As String = A.GetRes(2066)
        Private Shared SpinUpTimeName As String = A.GetRes(2111)
        ''' <summary>
        ''' The Public names (start/stop count, power-on hours, temperature) can be read by other
        ''' code, for example to find those rows by label; the rest stay private to this class.
        ''' </summary>
        Public Shared StartStopCountName As String = A.GetRes(2136)
        Private Shared ReallocatedSectorsCountName As String = A.GetRes(2165)
        Private Shared SeekErrorRateName As String = A.GetRes(2216)
        Private Shared SeekTimePerformanceName As String = A.GetRes(2247)
        Public Shared PowerOnHoursName As String = A.GetRes(2290)
        Private Shared SpinRetryCountName As String = A.GetRes(2319)
        Private Shared PowerCycleCountName As String = A.GetRes(2352)
        Private Shared ProgramFailCountName As String = A.GetRes(2387)
        Private Shared EraseFailCountName As String = A.GetRes(2432)
        Private Shared WearLevelingCountName As String = A.GetRes(2473)
        Private Shared UnexpectedPowerLossCountName As String = A.GetRes(2520)
        Private Shared RuntimeBadBlockName As String = A.GetRes(2575)
        Private Shared EndToEndErrorName As String = A.GetRes(2628)
        Private Shared ReportedUncorrectableErrorsName As String = A.GetRes(2661)
        Private Shared CommandTimeoutName As String = A.GetRes(2720)
        Private Shared HighFlyWritesName As String = A.GetRes(2751)
        Private Shared AirflowTemperatureName As String = A.GetRes(2782)
        Public Shared TemperatureName As String = A.GetRes(1139)
        Private Shared HardwareEccRecoveredName As String = A.GetRes(2821)
        Private Shared CurrentPendingSectorCountName As String = A.GetRes(2866)
        Private Shared UncorrectableSectorCountName As String = A.GetRes(2923)
        Private Shared UltraDmaCrcErrorCountName As String = A.GetRes(2996)
        Private Shared HeadFlyingHoursName As String = A.GetRes(3045)
        Private Shared TotalLbasWrittenName As String = A.GetRes(3080)
        Private Shared TotalLbasReadName As String = A.GetRes(3117)

        ''' <summary>
        ''' Needs no instance. Call it before building DriveSmartInfo objects if their attribute
        ''' labels should carry the translated names, because the constructor copies whatever the
        ''' fields hold at that moment.
        ''' </summary>
        Public Shared Sub TranslateText()
            ' English needs no change, since the fields already hold the resource texts; any other
            ' language replaces all 29 names with texts 2851 to 2879, one per field, in
            ' declaration order.
            If Not MultiLanguage.CurrentLanguage = MultiLanguage.LanguageType.English.ToString Then
                MultiLanguage.StringUpdateLangText(InvalidName, 2851)
                MultiLanguage.StringUpdateLangText(ReadErrorRateName, 2852)
                MultiLanguage.StringUpdateLangText(ThroughputPerformanceName, 2853)
                MultiLanguage.StringUpdateLangText(SpinUpTimeName, 2854)
                MultiLanguage.StringUpdateLangText(StartStopCountName, 2855)
                MultiLanguage.StringUpdateLangText(ReallocatedSectorsCountName, 2856)
                MultiLanguage.StringUpdateLangText(SeekErrorRateName, 2857)
                MultiLanguage.StringUpdateLangText(SeekTimePerformanceName, 2858)
                MultiLanguage.StringUpdateLangText(PowerOnHoursName, 2859)
                MultiLanguage.StringUpdateLangText(SpinRetryCountName, 2860)
                MultiLanguage.StringUpdateLangText(PowerCycleCountName, 2861)
                MultiLanguage.StringUpdateLangText(ProgramFailCountName, 2862)
                MultiLanguage.StringUpdateLangText(EraseFailCountName, 2863)
                MultiLanguage.StringUpdateLangText(WearLevelingCountName, 2864)
                MultiLanguage.StringUpdateLangText(UnexpectedPowerLossCountName, 2865)
                MultiLanguage.StringUpdateLangText(RuntimeBadBlockName, 2866)
                MultiLanguage.StringUpdateLangText(EndToEndErrorName, 2867)
                MultiLanguage.StringUpdateLangText(ReportedUncorrectableErrorsName, 2868)
                MultiLanguage.StringUpdateLangText(CommandTimeoutName, 2869)
                MultiLanguage.StringUpdateLangText(HighFlyWritesName, 2870)
                MultiLanguage.StringUpdateLangText(AirflowTemperatureName, 2871)
                MultiLanguage.StringUpdateLangText(TemperatureName, 2872)
                MultiLanguage.StringUpdateLangText(HardwareEccRecoveredName, 2873)
                MultiLanguage.StringUpdateLangText(CurrentPendingSectorCountName, 2874)
                MultiLanguage.StringUpdateLangText(UncorrectableSectorCountName, 2875)
                MultiLanguage.StringUpdateLangText(UltraDmaCrcErrorCountName, 2876)
                MultiLanguage.StringUpdateLangText(HeadFlyingHoursName, 2877)
                MultiLanguage.StringUpdateLangText(TotalLbasWrittenName, 2878)
                MultiLanguage.StringUpdateLangText(TotalLbasReadName, 2879)
            End If
        End Sub
    End Class

    ''' <summary>
    ''' One attribute row. The identity fields stay fixed after construction, while the numeric
    ''' fields start at zero and are written once the disk is read.
    ''' </summary>
    Public Class Smart

        Public Sub New(attributeName As String)
            Attribute = attributeName
        End Sub
        Public ReadOnly Property HasData As Boolean
            Get
                ' False only while all four numbers are zero, which is the state right after
                ' construction; a single non-zero reading, for example Worst = 1, makes it True.
                Return Not (Current = 0 AndAlso Worst = 0 AndAlso Threshold = 0 AndAlso RAW = 0)
            End Get
        End Property
        Public Property Attribute As String
        Public Property Current As Integer
        Public Property Worst As Integer
        Public Property Threshold As Integer
        Public Property RAW As Integer
        ''' <summary>
        ''' Defaults to False until a reader sets it from the attribute's status flag, so a row with
        ''' no data also reports not OK.
        ''' </summary>
        Public Property IsOK As Boolean

    End Class

End Namespace
