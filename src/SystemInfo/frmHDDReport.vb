' Shows a report of disk SMART attributes in a tree, one drive at a time. On load the form
' translates its texts, scales fonts and icons, collects every disk into dicSmartInfo and lists
' each one in the drive combo box. Choosing a drive, or clicking Refresh, rebuilds the tree from
' that drive's attributes. Each attribute gets a status cell chosen by Ideal from its hex ID.
' Three labels then show temperature, start/stop count and power-on hours.
Imports System.Management
Imports W10MPCL

Namespace SystemInfo
Public Class frmHDDReport
    Private Sub frmHDDReport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        MultiLanguage()
        SetControlProperty()

        AddHandler BalloonTip1.BalloonDisplaying, AddressOf ShowHelpTip.BalloonTip_BalloonDisplaying
        pbHelp.Image = questionIcon
        ' This runs after MultiLanguage so the tip shows the translated textHelp.
        BalloonTip1.SetBalloonText(pbHelp, textHelp)

        DriveSmartInfo.TranslateText()
        dicSmartInfo = GetAllDisks()

        ' Items are added in the dictionary's enumeration order. The selection handler relies on
        ' this, because it reads Values by the same position.
        Dim ar As New ArrayList
        For Each kv In dicSmartInfo
            ar.Add(kv.Value.Model & " " & kv.Value.Size & " " & kv.Value.Serial & "  ")
        Next
        ComboBoxSetting.AddDataToComboBox(cmbDrive, ar)
    End Sub

    Private Sub MultiLanguage()
        ' For English, the designer texts and the default texts at the end are kept.
        If W10MPCL.MultiLanguage.CurrentLanguage <> W10MPCL.MultiLanguage.LanguageType.English.ToString Then
            W10MPCL.MultiLanguage.ComponentUpdateLangText(Me, 2887)

            W10MPCL.MultiLanguage.ComponentUpdateLangText(chName, 6)
            W10MPCL.MultiLanguage.ComponentUpdateLangText(chCurrentValue, 2880)
            W10MPCL.MultiLanguage.ComponentUpdateLangText(chWorst, 2881)
            W10MPCL.MultiLanguage.ComponentUpdateLangText(chThreshold, 2882)
            W10MPCL.MultiLanguage.ComponentUpdateLangText(chRAWValue, 2883)
            W10MPCL.MultiLanguage.ComponentUpdateLangText(chIdeal, 2885)
            W10MPCL.MultiLanguage.ComponentUpdateLangText(chStatus, 413)

            W10MPCL.MultiLanguage.ComponentUpdateLangText(btnXRefresh, 86)
            W10MPCL.MultiLanguage.ComponentUpdateLangText(btnXClose, 5)

            W10MPCL.MultiLanguage.StringUpdateLangText(textCritical, 2884)
            W10MPCL.MultiLanguage.StringUpdateLangText(textOK, 360)
            W10MPCL.MultiLanguage.StringUpdateLangText(textHelp, 2886)
        End If
    End Sub

    ''' <summary>
    ''' Applies the shared font size and the DPI-scaled form icon. It also sets the tree's column
    ''' widths and node spacing, and loads the help icon that Load needs.
    ''' </summary>
    Private Sub SetControlProperty()
        FormSetting.SetFormAllControlsFontSize(Me)
        Me.Icon = MyClsIcon.GetSystemImageresDLLIconByDPI(289, 16)
        questionIcon = MyClsIcon.GetSystemQuestionImageByDPI(24)
        FormSetting.SetAdvTreeColumnWidth(atDriveSmartInfo)
        FormSetting.SetAdvTreeNodeSpacing(atDriveSmartInfo)
    End Sub

    ''' <summary>
    ''' Filled once in Load. Its Int32 keys are never used for lookup; only the position of Values
    ''' matters.
    ''' </summary>
    Dim dicSmartInfo As Dictionary(Of Int32, DriveSmartInfo)
    Private Sub cmbDrive_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDrive.SelectedIndexChanged
        ' BeginUpdate and the matching EndUpdate at the end make the tree redraw once, after the
        ' whole rebuild.
        atDriveSmartInfo.BeginUpdate()
        atDriveSmartInfo.Nodes.Clear()
        Dim idx = cmbDrive.SelectedIndex
        ' Values(idx) picks by position, so combo index 2 maps to the third drive added in Load.
        Dim item As DriveSmartInfo = dicSmartInfo.Values(idx)
        ' Runs before the loop reads item.Attributes, and runs again on every Refresh click.
        GetSMARTInformation(item)
        For Each a In item.Attributes
            Dim attrib As Smart = a.Value
            ' Attributes without data get no row at all.
            If attrib.HasData Then
                ' Ideal matches this exact text against its Case labels, so this format and those
                ' labels must agree: two hex digits, as 10 gives "0A" and 194 gives "C2".
                Dim strID As String = String.Format("{0:X2}", a.Key)
                Dim parentNode As New DevComponents.AdvTree.Node(strID)
                parentNode.Cells.Add(New DevComponents.AdvTree.Cell(attrib.Attribute))

                parentNode.Cells.Add(New DevComponents.AdvTree.Cell(attrib.Current))
                parentNode.Cells.Add(New DevComponents.AdvTree.Cell(attrib.Worst))
                parentNode.Cells.Add(New DevComponents.AdvTree.Cell(attrib.Threshold))
                parentNode.Cells.Add(New DevComponents.AdvTree.Cell(attrib.RAW))
                Dim aCell = New DevComponents.AdvTree.Cell()

                ' A result of 1 gives the OK text with image 27, and -1 gives the Critical text
                ' with image 28. Any other result leaves the cell with no text and no image. For
                ' example, ID 5 is formatted as "05", Ideal returns -1, and the cell reads
                ' Critical.
                If Ideal(strID) = 1 Then
                    aCell.Text = textOK
                    aCell.Images.Image = MyClsIcon.GetImageFromMyDLLByDPI(27, 16)
                ElseIf Ideal(strID) = -1 Then
                    aCell.Text = textCritical
                    aCell.Images.Image = MyClsIcon.GetImageFromMyDLLByDPI(28, 16)
                Else
                    aCell.Images.Image = Nothing
                End If

                parentNode.Cells.Add(aCell)

                ' This adds one more cell after the status column, so rows with IsOK set have one
                ' more cell than rows without it.
                If attrib.IsOK Then
                    parentNode.Cells.Add(New DevComponents.AdvTree.Cell("OK"))
                End If

                FormSetting.SetAdvTreeNodeHeight(parentNode)
                atDriveSmartInfo.Nodes.Add(parentNode)
            End If
        Next

        lblTemperature.Text = DriveSmartInfo.TemperatureName & ": " & Temperature & "??C"
        lblPowerOnCount.Text = DriveSmartInfo.StartStopCountName & ": " & PowerOnCount
        lblPowerOnHours.Text = DriveSmartInfo.PowerOnHoursName & ": " & PowerOnHours
        atDriveSmartInfo.EndUpdate()
    End Sub

    ''' <summary>
    ''' Returns a fixed category per attribute ID, not a judgement of the values: 1, -1, or 0 for
    ''' any unlisted ID. For example, "0A" gives 1, "C2" gives -1 and "01" gives 0. It matches only
    ''' uppercase two-digit hex text.
    ''' </summary>
    Private Function Ideal(ByVal ID As String) As Int16
        Select Case ID
            Case "05" ' "P"OK ; "F"CRITICAL
                Return -1
            Case "03"
                Return 1 'lower
            Case "07"
                Return -1 'high
            Case "08"
                Return -1 'high
            Case "09"
                Return -1  'high
            Case "0A"
                Return 1 'low
            Case "0B" 'WDC
                Return -1 'high
            Case "C1"
                Return -1 'high
            Case "C2"
                Return -1 'high
            Case "C3"
                Return -1 'high
            Case "C4"
                Return -1 'high
            Case "C5"
                Return -1 'high
            Case "C6"
                Return -1 'high
            Case "C7"
                Return -1 'high
            Case "C8"
                Return -1 'high
            Case "C9"
                Return -1 'high
            Case "CA"
                Return -1 'high
            Case Else
                Return 0
        End Select
    End Function

    Private Sub btnXRefresh_Click(sender As Object, e As EventArgs) Handles btnXRefresh.Click
        ' Rebuilds the tree for the drive already selected. The handler never reads sender or e,
        ' so passing Nothing is enough.
        cmbDrive_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    Private Sub btnXClose_Click(sender As Object, e As EventArgs) Handles btnXClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Set in SetControlProperty and shown next to the help balloon.
    ''' </summary>
    Dim questionIcon As Bitmap
    ''' <summary>
    ''' These English defaults stay for English. For other languages, MultiLanguage updates them
    ''' before they are used.
    ''' </summary>
    Dim textCritical As String = "Critical"
    Dim textOK As String = "OK"
    Dim textHelp As String = "??"
End Class
End Namespace
