' Builds a multi-level DevComponents AdvTree one node at a time, and sets up localised text for a
' block of string fields when a GetHardwareInfo is created. AddNode1 puts a top-level node on a
' given tree and keeps it in node1. AddNode2 through AddNode5 each hang a new node under the node
' most recently created one level up, so calls must go from the top level downward.
' AddChildNodeValue turns every entry of the shared ObjAL list into a child of a given node and
' then empties the list. Every node created here is passed to FormSetting.SetAdvTreeNodeHeight
' before it joins the tree.
Imports System.Management
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports SystemInfo
Imports Microsoft.Win32
Imports W10MPCL
Namespace SystemInfo
Partial Module Module_GetInformation
    ''' <summary>
    ''' Shared buffer of values waiting to become child nodes. In this file it is read and then
    ''' emptied only by AddChildNodeValue, so whatever fills it has to do so right before that call.
    ''' </summary>
    Private ObjAL As ArrayList

    ''' <summary>
    ''' 添加一级节点函数
    ''' </summary>
    ''' <param name="advTreeName">需要进行添加的Tree控件</param>
    ''' <param name="title">节点名称</param>
    ''' <param name="image">节点图标</param>
    ''' <param name="ToolTip">工具提示</param>
    Private Sub AddNode1(advTreeName As DevComponents.AdvTree.AdvTree, title As String, Optional image As Image = Nothing, Optional ToolTip As String = "", Optional Bold As Boolean = False)
        ' Overwrites the shared node1, so every later AddNode2 call attaches to this node until
        ' AddNode1 runs again.
        node1 = New DevComponents.AdvTree.Node(title)
        If image IsNot Nothing Then
            node1.Image = image
        End If
        If ToolTip <> "" Then
            node1.Tooltip = ToolTip
        End If
        If Bold Then
            ' A fresh node may have no style yet, so one is created before its font is set. The
            ' bold font is derived from the tree's own font, so family and size match the rest of
            ' the tree.
            If node1.Style Is Nothing Then node1.Style = New DevComponents.DotNetBar.ElementStyle
            node1.Style.Font = New Font(advTreeName.Font, FontStyle.Bold)
        End If
        ' Height is applied before the node is added, the same step every builder in this file
        ' takes.
        FormSetting.SetAdvTreeNodeHeight(node1)
        advTreeName.Nodes.Add(node1)
    End Sub

    ''' <summary>
    ''' Same as the plain overload, except the node text is anchor markup: ItemName becomes the id
    ''' and Href, when not empty, becomes the href. For example, caption CPU, name cpu and href info
    ''' yield an anchor with id cpu, href info and text CPU. With an empty Href the href attribute
    ''' is left out entirely.
    ''' </summary>
    Private Sub AddNode1(advTreeName As DevComponents.AdvTree.AdvTree, ItemCaption As String, ItemName As String, Optional Href As String = "", Optional image As Image = Nothing, Optional ToolTip As String = "", Optional Bold As Boolean = False)
        Dim str As String
        If Href <> "" Then
            ' The id value is wrapped in single quotes and the href value in double quotes, which
            ' are written as doubled quotes inside the VB literal.
            str = "<a id='" & ItemName & "' " & "href=""" & Href & """>" & ItemCaption & "</a>"
        Else
            str = "<a id='" & ItemName & "'>" & ItemCaption & "</a>"
        End If
        node1 = New DevComponents.AdvTree.Node(str)
        If image IsNot Nothing Then
            node1.Image = image
        End If
        If ToolTip <> "" Then
            node1.Tooltip = ToolTip
        End If
        If Bold Then
            If node1.Style Is Nothing Then node1.Style = New DevComponents.DotNetBar.ElementStyle
            node1.Style.Font = New Font(advTreeName.Font, FontStyle.Bold)
        End If
        FormSetting.SetAdvTreeNodeHeight(node1)
        advTreeName.Nodes.Add(node1)
    End Sub

    ''' <summary>
    ''' Adds a second-level node under the current node1 and records it in node2 for AddNode3. node1
    ''' must already be set by AddNode1, or the Nodes access fails on Nothing.
    ''' </summary>
    Private Sub AddNode2(title As String)
        node2 = New DevComponents.AdvTree.Node(title)
        FormSetting.SetAdvTreeNodeHeight(node2)
        node1.Nodes.Add(node2)
    End Sub

    ''' <summary>
    ''' Link variant for the second level. It builds the same anchor text as the AddNode1 overload,
    ''' offers no bold option and always attaches under node1.
    ''' </summary>
    Private Sub AddNode2(ItemCaption As String, ItemName As String, Optional Href As String = "", Optional image As Image = Nothing, Optional ToolTip As String = "")
        Dim str As String
        If Href <> "" Then
            str = "<a id='" & ItemName & "' " & "href=""" & Href & """>" & ItemCaption & "</a>"
        Else
            str = "<a id='" & ItemName & "'>" & ItemCaption & "</a>"
        End If
        node2 = New DevComponents.AdvTree.Node(str)
        If image IsNot Nothing Then
            node2.Image = image
        End If
        If ToolTip <> "" Then
            node2.Tooltip = ToolTip
        End If
        FormSetting.SetAdvTreeNodeHeight(node2)
        node1.Nodes.Add(node2)
    End Sub

    ''' <summary>
    ''' Third level: hangs a node under the current node2 and keeps it in node3, so AddNode2 must
    ''' have run since the last AddNode1 for it to land in the right branch.
    ''' </summary>
    Private Sub AddNode3(title As String)
        node3 = New DevComponents.AdvTree.Node(title)
        FormSetting.SetAdvTreeNodeHeight(node3)
        node2.Nodes.Add(node3)
    End Sub

    ''' <summary>
    ''' Fourth level: attaches under node3 and records the result in node4 for AddNode5.
    ''' </summary>
    Private Sub AddNode4(title As String)
        node4 = New DevComponents.AdvTree.Node(title)
        FormSetting.SetAdvTreeNodeHeight(node4)
        node3.Nodes.Add(node4)
    End Sub
    ''' <summary>
    ''' Deepest builder here. It hangs a fifth-level node under node4 and leaves it in node5, and
    ''' nothing in this file attaches beneath node5.
    ''' </summary>
    Private Sub AddNode5(title As String)
        node5 = New DevComponents.AdvTree.Node(title)
        FormSetting.SetAdvTreeNodeHeight(node5)
        node4.Nodes.Add(node5)
    End Sub

    ''' <summary>
    ''' 添加子节点数据函数
    ''' </summary>
    ''' <param name="ParentNode">父节点</param>
    Private Sub AddChildNodeValue(ParentNode As DevComponents.AdvTree.Node)
        Dim i As Integer
        ' Any exception while building children is swallowed. Nodes already added stay in place,
        ' and the rest of the list is skipped without notice.
        Try
            ' Items are added in list order, and an empty list adds nothing. With three entries,
            ' ParentNode gains three children in that same order after any it already had.
            For i = 0 To ObjAL.Count - 1 Step 1
                ' Each item passes through the shared value field, which therefore still holds the
                ' last item processed after the loop ends.
                value = ObjAL(i)
                Dim childNode As DevComponents.AdvTree.Node = New DevComponents.AdvTree.Node(value)
                FormSetting.SetAdvTreeNodeHeight(childNode)
                ParentNode.Nodes.Add(childNode)
            Next
        Catch
        End Try
        ' Clearing runs after the Try block whether or not the loop finished. The next batch
        ' therefore starts from an empty list, and items skipped after an error are dropped rather
        ' than carried over.
        ObjAL.Clear()
    End Sub


    Partial Public Class GetHardwareInfo

        ''' <summary>
        ''' Creating a GetHardwareInfo runs every pairing below once per instance, handing each
        ''' string field and a numeric id to MultiLanguage.StringUpdateLangText. The ids do not
        ''' follow the field numbers; for example, str16 takes 168 while its neighbours take 1088
        ''' and 1089. Each pair therefore has to stay exactly as written rather than being computed.
        ''' </summary>
        Public Sub New()
            ' The calls run in sequence with no error handling of their own, so an exception from
            ' any one of them stops every pairing after it and escapes from the constructor.
            MultiLanguage.StringUpdateLangText(str1, 1076)
            MultiLanguage.StringUpdateLangText(str2, 1077)
            MultiLanguage.StringUpdateLangText(str3, 1078)
            MultiLanguage.StringUpdateLangText(str4, 1009)
            MultiLanguage.StringUpdateLangText(str5, 1079)
            MultiLanguage.StringUpdateLangText(str6, 1080)
            MultiLanguage.StringUpdateLangText(str7, 1081)
            MultiLanguage.StringUpdateLangText(str8, 1055)
            MultiLanguage.StringUpdateLangText(str9, 1082)
            MultiLanguage.StringUpdateLangText(str10, 1083)
            MultiLanguage.StringUpdateLangText(str11, 1084)
            MultiLanguage.StringUpdateLangText(str12, 1085)
            MultiLanguage.StringUpdateLangText(str13, 1086)
            MultiLanguage.StringUpdateLangText(str14, 1087)
            MultiLanguage.StringUpdateLangText(str15, 1088)
            MultiLanguage.StringUpdateLangText(str16, 168)
            MultiLanguage.StringUpdateLangText(str17, 1089)
            MultiLanguage.StringUpdateLangText(str18, 1090)
            MultiLanguage.StringUpdateLangText(str19, 1091)
            MultiLanguage.StringUpdateLangText(str20, 216)
            MultiLanguage.StringUpdateLangText(str21, 1092)
            MultiLanguage.StringUpdateLangText(str22, 1093)
            MultiLanguage.StringUpdateLangText(str23, 1094)
            MultiLanguage.StringUpdateLangText(str24, 1095)
            MultiLanguage.StringUpdateLangText(str25, 1096)
            MultiLanguage.StringUpdateLangText(str26, 1097)
            MultiLanguage.StringUpdateLangText(str27, 1098)
            MultiLanguage.StringUpdateLangText(str28, 1099)
            MultiLanguage.StringUpdateLangText(str29, 1100)
            MultiLanguage.StringUpdateLangText(str30, 1101)
            MultiLanguage.StringUpdateLangText(str31, 1102)
            MultiLanguage.StringUpdateLangText(str32, 1103)
            MultiLanguage.StringUpdateLangText(str33, 1012)
            MultiLanguage.StringUpdateLangText(str34, 1104)
            MultiLanguage.StringUpdateLangText(str35, 1105)
            MultiLanguage.StringUpdateLangText(str36, 1106)
            MultiLanguage.StringUpdateLangText(str37, 1107)
            MultiLanguage.StringUpdateLangText(str38, 943)
            MultiLanguage.StringUpdateLangText(str39, 1108)
            MultiLanguage.StringUpdateLangText(str40, 1109)
            MultiLanguage.StringUpdateLangText(str41, 1110)
            MultiLanguage.StringUpdateLangText(str42, 1111)
            MultiLanguage.StringUpdateLangText(str43, 1112)
            MultiLanguage.StringUpdateLangText(str44, 1113)
            MultiLanguage.StringUpdateLangText(str45, 1114)
            MultiLanguage.StringUpdateLangText(str46, 1115)
            MultiLanguage.StringUpdateLangText(str47, 1116)
            MultiLanguage.StringUpdateLangText(str48, 1117)
            MultiLanguage.StringUpdateLangText(str49, 1118)
            MultiLanguage.StringUpdateLangText(str50, 1119)
            MultiLanguage.StringUpdateLangText(str51, 1120)
            MultiLanguage.StringUpdateLangText(str52, 1121)
            MultiLanguage.StringUpdateLangText(str53, 413)
            MultiLanguage.StringUpdateLangText(str54, 1122)
            MultiLanguage.StringUpdateLangText(str55, 1123)
            MultiLanguage.StringUpdateLangText(str56, 1124)
            MultiLanguage.StringUpdateLangText(str57, 772)
            MultiLanguage.StringUpdateLangText(str58, 1125)
            MultiLanguage.StringUpdateLangText(str59, 1126)
            MultiLanguage.StringUpdateLangText(str60, 1127)
            MultiLanguage.StringUpdateLangText(str61, 1128)
            MultiLanguage.StringUpdateLangText(str62, 1129)
            MultiLanguage.StringUpdateLangText(str63, 1130)
            MultiLanguage.StringUpdateLangText(str64, 1131)
            MultiLanguage.StringUpdateLangText(str65, 1132)
            MultiLanguage.StringUpdateLangText(str66, 1133)
            MultiLanguage.StringUpdateLangText(str67, 1134)
            MultiLanguage.StringUpdateLangText(str68, 1135)
            MultiLanguage.StringUpdateLangText(str69, 1136)
            MultiLanguage.StringUpdateLangText(str70, 1137)
            MultiLanguage.StringUpdateLangText(str71, 1138)
            MultiLanguage.StringUpdateLangText(str72, 1139)
            MultiLanguage.StringUpdateLangText(str73, 1140)
            MultiLanguage.StringUpdateLangText(str74, 1141)
            MultiLanguage.StringUpdateLangText(str75, 1142)
            MultiLanguage.StringUpdateLangText(str76, 1143)
            MultiLanguage.StringUpdateLangText(str77, 1144)
            MultiLanguage.StringUpdateLangText(str78, 1145)
            MultiLanguage.StringUpdateLangText(str79, 1146)
            MultiLanguage.StringUpdateLangText(str80, 1147)
            MultiLanguage.StringUpdateLangText(str81, 1148)
            MultiLanguage.StringUpdateLangText(str82, 1149)
            MultiLanguage.StringUpdateLangText(str83, 1150)
            MultiLanguage.StringUpdateLangText(str84, 1151)
            MultiLanguage.StringUpdateLangText(str85, 1152)
            MultiLanguage.StringUpdateLangText(str86, 1153)
            MultiLanguage.StringUpdateLangText(str87, 1154)
            MultiLanguage.StringUpdateLangText(str88, 1155)
            ' str89 is paired with an id far outside the run its neighbours use, another case
            ' where the pairing cannot be derived from position.
            MultiLanguage.StringUpdateLangText(str89, 2950)
            MultiLanguage.StringUpdateLangText(str90, 1157)
            MultiLanguage.StringUpdateLangText(str91, 1158)
            MultiLanguage.StringUpdateLangText(str92, 1159)
            MultiLanguage.StringUpdateLangText(str93, 1160)
            MultiLanguage.StringUpdateLangText(str94, 1161)
            MultiLanguage.StringUpdateLangText(str95, 1162)
            MultiLanguage.StringUpdateLangText(str96, 1163)
            MultiLanguage.StringUpdateLangText(str97, 1164)
            MultiLanguage.StringUpdateLangText(str98, 1165)
            MultiLanguage.StringUpdateLangText(str99, 1166)
            MultiLanguage.StringUpdateLangText(str100, 1167)
            MultiLanguage.StringUpdateLangText(str101, 1168)
            MultiLanguage.StringUpdateLangText(str102, 132)
            MultiLanguage.StringUpdateLangText(str103, 1169)
            MultiLanguage.StringUpdateLangText(str104, 1170)
            MultiLanguage.StringUpdateLangText(str105, 1171)
            MultiLanguage.StringUpdateLangText(str106, 1172)
            MultiLanguage.StringUpdateLangText(str107, 186)
            MultiLanguage.StringUpdateLangText(str108, 1173)
            MultiLanguage.StringUpdateLangText(str109, 376)
            MultiLanguage.StringUpdateLangText(str110, 1174)
            MultiLanguage.StringUpdateLangText(str111, 1175)
            MultiLanguage.StringUpdateLangText(str112, 1176)
            MultiLanguage.StringUpdateLangText(str113, 1177)
            MultiLanguage.StringUpdateLangText(str114, 1178)
            MultiLanguage.StringUpdateLangText(str115, 1179)
            MultiLanguage.StringUpdateLangText(str116, 1180)
            MultiLanguage.StringUpdateLangText(str117, 1181)
            MultiLanguage.StringUpdateLangText(str118, 1182)
            MultiLanguage.StringUpdateLangText(str119, 1183)
            MultiLanguage.StringUpdateLangText(str120, 978)
            MultiLanguage.StringUpdateLangText(str121, 1184)
            MultiLanguage.StringUpdateLangText(str122, 1185)
            MultiLanguage.StringUpdateLangText(str123, 1186)
            MultiLanguage.StringUpdateLangText(str124, 1187)
            MultiLanguage.StringUpdateLangText(str125, 1188)
            MultiLanguage.StringUpdateLangText(str126, 1189)
            MultiLanguage.StringUpdateLangText(str127, 1190)
            MultiLanguage.StringUpdateLangText(str128, 1191)
            MultiLanguage.StringUpdateLangText(str129, 1192)
            MultiLanguage.StringUpdateLangText(str130, 1193)
            MultiLanguage.StringUpdateLangText(str131, 1194)
            MultiLanguage.StringUpdateLangText(str132, 1195)
            MultiLanguage.StringUpdateLangText(str133, 1196)
            MultiLanguage.StringUpdateLangText(str134, 1197)
            MultiLanguage.StringUpdateLangText(str135, 1198)
            MultiLanguage.StringUpdateLangText(str136, 1199)
            MultiLanguage.StringUpdateLangText(str137, 1200)
            MultiLanguage.StringUpdateLangText(str138, 1201)
            MultiLanguage.StringUpdateLangText(str139, 1202)
            MultiLanguage.StringUpdateLangText(str140, 1203)
            MultiLanguage.StringUpdateLangText(str141, 1204)
            MultiLanguage.StringUpdateLangText(str142, 1205)
            MultiLanguage.StringUpdateLangText(str143, 150)
            MultiLanguage.StringUpdateLangText(str144, 573)
            MultiLanguage.StringUpdateLangText(str145, 1206)
            ' The list jumps from str145 to str157 and then to str243 through str251, so the
            ' numbered fields in between are not touched by this constructor.
            MultiLanguage.StringUpdateLangText(str157, 1214)
            MultiLanguage.StringUpdateLangText(str243, 2836)
            MultiLanguage.StringUpdateLangText(str244, 2837)
            MultiLanguage.StringUpdateLangText(str245, 2951)
            MultiLanguage.StringUpdateLangText(str246, 719)
            MultiLanguage.StringUpdateLangText(str247, 1071)
            MultiLanguage.StringUpdateLangText(str248, 1280)
            MultiLanguage.StringUpdateLangText(str249, 1282)
            MultiLanguage.StringUpdateLangText(str250, 1073)
            ' str251 is the last field this constructor handles. After this call every listed
            ' field has been passed through MultiLanguage exactly once for this instance.
            MultiLanguage.StringUpdateLangText(str251, 1068)

        End Sub

    End Class

End Module
End Namespace
