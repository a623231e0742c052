Imports W10MPCL

Namespace SystemInfo

    ''' <summary>
    ''' One disk's identity plus a table of health attributes keyed by attribute id; every instance
    ''' builds its own table, so readings from one disk never land in another's.
    ''' </summary>
    Public Class DriveSmartInfo

        Public Sub New()
            ' Only the ids listed here can receive readings; a reading with any other id fails the
            ' dictionary lookup and is skipped. Each name is copied from the shared fields at this
            ' moment, so a later change to those fields only shows in instances created
            ' afterwards.
            Attributes = New Dictionary(Of Integer, Smart) From {
                {0, New Smart(STR_1)},
                {1, New Smart(STR_2)},
                {2, New Smart(STR_3)},
                {3, New Smart(STR_4)},
                {4, New Smart(str5)},
                {5, New Smart(STR_6)},
                {7, New Smart(STR_7)},
                {8, New Smart(STR_8)},
                {9, New Smart(str9)},
                {10, New Smart(STR_10)},
                {12, New Smart(STR_11)},
                {171, New Smart(STR_12)},
                {172, New Smart(STR_13)},
                {173, New Smart(STR_14)},
                {174, New Smart(STR_15)},
                {183, New Smart(STR_16)},
                {184, New Smart(STR_17)},
                {187, New Smart(STR_18)},
                {188, New Smart(STR_19)},
                {189, New Smart(STR_20)},
                {190, New Smart(STR_21)},
                {194, New Smart(str22)},
                {195, New Smart(STR_23)},
                {197, New Smart(STR_24)},
                {198, New Smart(STR_25)},
                {199, New Smart(STR_26)},
                {240, New Smart(STR_27)},
                {241, New Smart(STR_28)},
                {242, New Smart(STR_29)}
            }
        End Sub

        Public Property Index As Integer
        Public Property IsOK As Boolean
        Public Property Model As String
        Public Property Type As String
        Public Property Serial As String
        Public Property Size As String
        Public Property id As String
        ''' <summary>
        ''' A public field rather than a property; callers share this very table, so changes made
        ''' through it show in the disk's readings.
        ''' </summary>
        Public Attributes As Dictionary(Of Integer, Smart)

        ''' <summary>
        ''' Shared initializers run once, before the class is first used, so each name is read from
        ''' the resources a single time.
        ''' </summary>
        Private Shared STR_1 As String = A.GetRes(2020)
        Private Shared STR_2 As String = A.GetRes(2035)
        Private Shared STR_3 As String = A.GetRes(2066)
        Private Shared STR_4 As String = A.GetRes(2111)
        Public Shared str5 As String = A.GetRes(2136)
        Private Shared STR_6 As String = A.GetRes(2165)
        Private Shared STR_7 As String = A.GetRes(2216)
        Private Shared STR_8 As String = A.GetRes(2247)
        Public Shared str9 As String = A.GetRes(2290)
        Private Shared STR_10 As String = A.GetRes(2319)
        Private Shared STR_11 As String = A.GetRes(2352)
        Private Shared STR_12 As String = A.GetRes(2387)
        Private Shared STR_13 As String = A.GetRes(2432)
        Private Shared STR_14 As String = A.GetRes(2473)
        Private Shared STR_15 As String = A.GetRes(2520)
        Private Shared STR_16 As String = A.GetRes(2575)
        Private Shared STR_17 As String = A.GetRes(2628)
        Private Shared STR_18 As String = A.GetRes(2661)
        Private Shared STR_19 As String = A.GetRes(2720)
        Private Shared STR_20 As String = A.GetRes(2751)
        Private Shared STR_21 As String = A.GetRes(2782)
        Public Shared str22 As String = A.GetRes(1139)
        Private Shared STR_23 As String = A.GetRes(2821)
        Private Shared STR_24 As String = A.GetRes(2866)
        Private Shared STR_25 As String = A.GetRes(2923)
        Private Shared STR_26 As String = A.GetRes(2996)
        Private Shared STR_27 As String = A.GetRes(3045)
        Private Shared STR_28 As String = A.GetRes(3080)
        Private Shared STR_29 As String = A.GetRes(3117)

        ''' <summary>
        ''' Must run before any DriveSmartInfo is created for the changed names to appear. Each
        ''' field is paired with the text id in the same order, field 1 with 2851 through field 29
        ''' with 2879.
        ''' </summary>
        Public Shared Sub TranslateText()
            If Not MultiLanguage.CurrentLanguage = MultiLanguage.LanguageType.English.ToString Then
                MultiLanguage.StringUpdateLangText(STR_1, 2851)
                MultiLanguage.StringUpdateLangText(STR_2, 2852)
                MultiLanguage.StringUpdateLangText(STR_3, 2853)
                MultiLanguage.StringUpdateLangText(STR_4, 2854)
                MultiLanguage.StringUpdateLangText(str5, 2855)
                MultiLanguage.StringUpdateLangText(STR_6, 2856)
                MultiLanguage.StringUpdateLangText(STR_7, 2857)
                MultiLanguage.StringUpdateLangText(STR_8, 2858)
                MultiLanguage.StringUpdateLangText(str9, 2859)
                MultiLanguage.StringUpdateLangText(STR_10, 2860)
                MultiLanguage.StringUpdateLangText(STR_11, 2861)
                MultiLanguage.StringUpdateLangText(STR_12, 2862)
                MultiLanguage.StringUpdateLangText(STR_13, 2863)
                MultiLanguage.StringUpdateLangText(STR_14, 2864)
                MultiLanguage.StringUpdateLangText(STR_15, 2865)
                MultiLanguage.StringUpdateLangText(STR_16, 2866)
                MultiLanguage.StringUpdateLangText(STR_17, 2867)
                MultiLanguage.StringUpdateLangText(STR_18, 2868)
                MultiLanguage.StringUpdateLangText(STR_19, 2869)
                MultiLanguage.StringUpdateLangText(STR_20, 2870)
                MultiLanguage.StringUpdateLangText(STR_21, 2871)
                MultiLanguage.StringUpdateLangText(str22, 2872)
                MultiLanguage.StringUpdateLangText(STR_23, 2873)
                MultiLanguage.StringUpdateLangText(STR_24, 2874)
                MultiLanguage.StringUpdateLangText(STR_25, 2875)
                MultiLanguage.StringUpdateLangText(STR_26, 2876)
                MultiLanguage.StringUpdateLangText(STR_27, 2877)
                MultiLanguage.StringUpdateLangText(STR_28, 2878)
                MultiLanguage.StringUpdateLangText(STR_29, 2879)
            End If
        End Sub
    End Class

    ''' <summary>
    ''' One attribute reading; all values stay 0 until a reading fills them in.
    ''' </summary>
    Public Class Smart

        Public Sub New(attributeName As String)
            Attribute = attributeName
        End Sub
        Public ReadOnly Property HasData As Boolean
            Get
                ' An attribute that was never read and one whose reading is all zeros look the
                ' same here; IsOK plays no part.
                Return Not (Current = 0 AndAlso Worst = 0 AndAlso Threshold = 0 AndAlso RAW = 0)
            End Get
        End Property
        Public Property Attribute As String
        Public Property Current As Integer
        Public Property Worst As Integer
        Public Property Threshold As Integer
        Public Property RAW As Integer
        ''' <summary>
        ''' False until a reading sets it, so an unread attribute is not reported as OK.
        ''' </summary>
        Public Property IsOK As Boolean

    End Class

End Namespace
