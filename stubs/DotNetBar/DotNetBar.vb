' Stand-in for the DevComponents DotNetBar control library, built on plain WinForms controls.
' Only the types and members the program uses are here. Settings that only tune the look of the
' real controls are plain properties that are stored and otherwise ignored.

Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Net
Imports System.Text.RegularExpressions

Namespace Global.DevComponents.DotNetBar

#Region "Enumerations"

    Public Enum eColorSchemePart
        None
        BarBackground
        PanelBackground
        PanelBackground2
        PanelBorder
        PanelText
        ItemText
        ItemPressedBackground
        ItemPressedBackground2
    End Enum

    Public Enum eSplitterStyle
        Mozilla
    End Enum

    Public Enum eBarType
        ToolBar
        StatusBar
    End Enum

    Public Enum eDotNetBarStyle
        OfficeXP
        Office2003
        VS2005
        Office2007
        Office2010
        Windows7
        Metro
        StyleManagerControlled
    End Enum

    Public Enum eButtonStyle
        [Default]
        ImageAndText
    End Enum

    Public Enum eItemAlignment
        Near
        Far
    End Enum

    Public Enum eStyle
        Office2007Blue
    End Enum

    Public Enum eButtonColor
        Flat
        BlueOrb
        BlueWithBackground
    End Enum

    Public Enum eButtonTextAlignment
        Left
        Center
        Right
    End Enum

    Public Enum eBorderType
        None
        SingleLine
    End Enum

    <Flags>
    Public Enum eBorderSide
        None = 0
        Left = 1
        Right = 2
        Top = 4
        Bottom = 8
        All = Left Or Right Or Top Or Bottom
    End Enum

    Public Enum eCornerType
        Square
    End Enum

    Public Enum eStyleBorderType
        None
        Solid
    End Enum

#End Region

#Region "Markup text"

    ''' <summary>
    ''' Turns the small HTML-like markup the library accepts into plain text: raw line breaks
    ''' count as spaces, &lt;br&gt; starts a new line and every other tag is dropped. Text
    ''' without tags is returned unchanged.
    ''' </summary>
    Friend Module MarkupText

        Private ReadOnly TagPattern As New Regex("<\s*/?\s*[a-zA-Z][^>]*>")
        Private ReadOnly BreakPattern As New Regex("<\s*br\s*/?\s*>", RegexOptions.IgnoreCase)

        Public Function ToPlainText(markup As String) As String
            If String.IsNullOrEmpty(markup) Then Return ""
            If Not TagPattern.IsMatch(markup) Then Return markup

            Dim text As String = Regex.Replace(markup, "[\r\n\t]+", " ")
            text = BreakPattern.Replace(text, vbLf)
            text = TagPattern.Replace(text, "")
            text = WebUtility.HtmlDecode(text)

            Dim lines As New List(Of String)
            For Each line As String In text.Split(CChar(vbLf))
                lines.Add(Regex.Replace(line, " {2,}", " ").Trim())
            Next
            Return String.Join(vbCrLf, lines).Trim()
        End Function

    End Module

#End Region

#Region "Bar and its items"

    ''' <summary>
    ''' Common base of the items a Bar shows. Each item owns a ToolStripItem that the Bar hosts;
    ''' Visible and Enabled are kept in fields so they read back as set even while no form shows.
    ''' </summary>
    <ToolboxItem(False), DesignTimeVisible(False)>
    Public MustInherit Class BaseItem
        Inherits Component

        Private ReadOnly m_Host As ToolStripItem
        Private m_Owner As Bar
        Private m_Name As String = ""
        Private m_Visible As Boolean = True
        Private m_Enabled As Boolean = True
        Private m_BeginGroup As Boolean
        Private m_ItemAlignment As eItemAlignment = eItemAlignment.Near

        Protected Sub New(host As ToolStripItem)
            m_Host = host
            m_Host.ImageScaling = ToolStripItemImageScaling.None
        End Sub

        Public Property Name As String
            Get
                Return m_Name
            End Get
            Set(value As String)
                m_Name = value
                m_Host.Name = value
            End Set
        End Property

        Public Property Text As String
            Get
                Return m_Host.Text
            End Get
            Set(value As String)
                m_Host.Text = value
                OnDisplayChanged()
            End Set
        End Property

        Public Property Image As Image
            Get
                Return m_Host.Image
            End Get
            Set(value As Image)
                m_Host.Image = value
                OnDisplayChanged()
            End Set
        End Property

        Public Property Tag As Object

        Public Property Visible As Boolean
            Get
                Return m_Visible
            End Get
            Set(value As Boolean)
                m_Visible = value
                m_Host.Visible = value
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return m_Enabled
            End Get
            Set(value As Boolean)
                m_Enabled = value
                m_Host.Enabled = value
            End Set
        End Property

        ''' <summary>When True the Bar puts a separator in front of this item.</summary>
        Public Property BeginGroup As Boolean
            Get
                Return m_BeginGroup
            End Get
            Set(value As Boolean)
                m_BeginGroup = value
                If m_Owner IsNot Nothing Then m_Owner.RefreshLayout()
            End Set
        End Property

        ''' <summary>Far puts the item at the right-hand end of the Bar.</summary>
        Public Property ItemAlignment As eItemAlignment
            Get
                Return m_ItemAlignment
            End Get
            Set(value As eItemAlignment)
                m_ItemAlignment = value
                If m_Owner IsNot Nothing Then m_Owner.RefreshLayout()
            End Set
        End Property

        Friend ReadOnly Property HostItem As ToolStripItem
            Get
                Return m_Host
            End Get
        End Property

        Friend Property Owner As Bar
            Get
                Return m_Owner
            End Get
            Set(value As Bar)
                m_Owner = value
            End Set
        End Property

        ''' <summary>Called after Text or Image changed.</summary>
        Protected Overridable Sub OnDisplayChanged()
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then m_Host.Dispose()
            MyBase.Dispose(disposing)
        End Sub

    End Class

    ''' <summary>A clickable button on a Bar, hosted as a ToolStripButton.</summary>
    <ToolboxItem(False), DesignTimeVisible(False)>
    Public Class ButtonItem
        Inherits BaseItem

        Private m_ButtonStyle As eButtonStyle = eButtonStyle.Default

        Public Event Click As EventHandler

        Public Sub New()
            MyBase.New(New ToolStripButton())
            AddHandler HostItem.Click, AddressOf Host_Click
            OnDisplayChanged()
        End Sub

        ''' <summary>Default shows only the image when there is one; ImageAndText shows both.</summary>
        Public Property ButtonStyle As eButtonStyle
            Get
                Return m_ButtonStyle
            End Get
            Set(value As eButtonStyle)
                m_ButtonStyle = value
                OnDisplayChanged()
            End Set
        End Property

        Protected Overrides Sub OnDisplayChanged()
            Dim host As ToolStripItem = HostItem
            If host.Image Is Nothing Then
                host.DisplayStyle = ToolStripItemDisplayStyle.Text
            ElseIf m_ButtonStyle = eButtonStyle.ImageAndText Then
                host.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                host.TextImageRelation = TextImageRelation.ImageBeforeText
            Else
                host.DisplayStyle = ToolStripItemDisplayStyle.Image
            End If
        End Sub

        Protected Overridable Sub OnClick(e As EventArgs)
            RaiseEvent Click(Me, e)
        End Sub

        Private Sub Host_Click(sender As Object, e As EventArgs)
            OnClick(e)
        End Sub

    End Class

    ''' <summary>A text label on a Bar, hosted as a ToolStripLabel.</summary>
    <ToolboxItem(False), DesignTimeVisible(False)>
    Public Class LabelItem
        Inherits BaseItem

        Public Sub New()
            MyBase.New(New ToolStripLabel())
        End Sub

    End Class

    ''' <summary>The items of a Bar; every change lays the Bar out again.</summary>
    Public Class BaseItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of BaseItem)

        Private ReadOnly m_Owner As Bar

        Friend Sub New(owner As Bar)
            m_Owner = owner
        End Sub

        Public Sub AddRange(items As BaseItem())
            For Each item As BaseItem In items
                MyBase.InsertItem(Count, item)
                item.Owner = m_Owner
            Next
            m_Owner.RefreshLayout()
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As BaseItem)
            MyBase.InsertItem(index, item)
            item.Owner = m_Owner
            m_Owner.RefreshLayout()
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As BaseItem)
            Me(index).Owner = Nothing
            MyBase.SetItem(index, item)
            item.Owner = m_Owner
            m_Owner.RefreshLayout()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Me(index).Owner = Nothing
            MyBase.RemoveItem(index)
            m_Owner.RefreshLayout()
        End Sub

        Protected Overrides Sub ClearItems()
            For Each item As BaseItem In Me
                item.Owner = Nothing
            Next
            MyBase.ClearItems()
            m_Owner.RefreshLayout()
        End Sub

    End Class

    ''' <summary>
    ''' A toolbar or status bar. It hosts a ToolStrip filling the control; each item's
    ''' ToolStripItem is put on it in order, Far items at the right-hand end, with a separator
    ''' before every item whose BeginGroup is set.
    ''' </summary>
    Public Class Bar
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly m_Strip As ToolStrip
        Private ReadOnly m_Items As BaseItemCollection
        Private m_Initializing As Boolean

        Public Sub New()
            m_Strip = New ToolStrip()
            m_Strip.Dock = DockStyle.Fill
            m_Strip.AutoSize = False
            m_Strip.GripStyle = ToolStripGripStyle.Hidden
            m_Strip.Font = Font
            m_Items = New BaseItemCollection(Me)
            Controls.Add(m_Strip)
        End Sub

        Public ReadOnly Property Items As BaseItemCollection
            Get
                Return m_Items
            End Get
        End Property

        Public Property BarType As eBarType = eBarType.ToolBar
        Public Property AntiAlias As Boolean
        Public Property Stretch As Boolean
        Public Property Style As eDotNetBarStyle = eDotNetBarStyle.Office2007

        Protected Overrides ReadOnly Property DefaultSize As Size
            Get
                Return New Size(200, 25)
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            m_Initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            m_Initializing = False
            RefreshLayout()
        End Sub

        ''' <summary>Puts the items' ToolStripItems on the strip again.</summary>
        Friend Sub RefreshLayout()
            If m_Initializing Then Return

            m_Strip.SuspendLayout()
            Dim oldSeparators As New List(Of ToolStripItem)
            For Each stripItem As ToolStripItem In m_Strip.Items
                If TypeOf stripItem Is ToolStripSeparator Then oldSeparators.Add(stripItem)
            Next
            m_Strip.Items.Clear()
            For Each separator As ToolStripItem In oldSeparators
                separator.Dispose()
            Next

            For Each item As BaseItem In m_Items
                If item.ItemAlignment = eItemAlignment.Far Then Continue For
                If item.BeginGroup AndAlso m_Strip.Items.Count > 0 Then
                    m_Strip.Items.Add(New ToolStripSeparator())
                End If
                item.HostItem.Alignment = ToolStripItemAlignment.Left
                m_Strip.Items.Add(item.HostItem)
            Next

            ' Right-aligned items are laid out from the right edge inwards, so they are added in
            ' reverse to keep their order, each followed by the separator that goes on its left.
            For i As Integer = m_Items.Count - 1 To 0 Step -1
                Dim item As BaseItem = m_Items(i)
                If item.ItemAlignment <> eItemAlignment.Far Then Continue For
                item.HostItem.Alignment = ToolStripItemAlignment.Right
                m_Strip.Items.Add(item.HostItem)
                If item.BeginGroup Then
                    Dim separator As New ToolStripSeparator()
                    separator.Alignment = ToolStripItemAlignment.Right
                    m_Strip.Items.Add(separator)
                End If
            Next
            m_Strip.ResumeLayout()
        End Sub

        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e)
            m_Strip.Font = Font
        End Sub

        Protected Overrides Sub OnParentChanged(e As EventArgs)
            MyBase.OnParentChanged(e)
            m_Strip.Font = Font
        End Sub

    End Class

#End Region

#Region "ButtonX"

    ''' <summary>
    ''' A push button whose Text may hold markup. Text reads back exactly as set; the button
    ''' paints it as plain text (see MarkupText), next to the image.
    ''' </summary>
    Public Class ButtonX
        Inherits Button

        Private m_ImageTextSpacing As Integer = 4
        Private m_TextAlignment As eButtonTextAlignment = eButtonTextAlignment.Center
        Private m_Hot As Boolean
        Private m_Pressed As Boolean

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or
                     ControlStyles.SupportsTransparentBackColor, True)
        End Sub

        Public Property ColorTable As eButtonColor = eButtonColor.Flat
        Public Property Style As eDotNetBarStyle = eDotNetBarStyle.Office2007

        Public Property ImageTextSpacing As Integer
            Get
                Return m_ImageTextSpacing
            End Get
            Set(value As Integer)
                m_ImageTextSpacing = value
                Invalidate()
            End Set
        End Property

        Public Property TextAlignment As eButtonTextAlignment
            Get
                Return m_TextAlignment
            End Get
            Set(value As eButtonTextAlignment)
                m_TextAlignment = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnMouseEnter(e As EventArgs)
            m_Hot = True
            Invalidate()
            MyBase.OnMouseEnter(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            m_Hot = False
            m_Pressed = False
            Invalidate()
            MyBase.OnMouseLeave(e)
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            If e.Button = MouseButtons.Left Then
                m_Pressed = True
                Invalidate()
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            m_Pressed = False
            Invalidate()
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            Invalidate()
            MyBase.OnTextChanged(e)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            Dim bounds As Rectangle = ClientRectangle
            If bounds.Width <= 0 OrElse bounds.Height <= 0 Then Return

            ' Background: the parent already shows through a transparent BackColor.
            Dim fill As Color = BackColor
            If Enabled AndAlso m_Pressed Then
                fill = Color.FromArgb(204, 228, 247)
            ElseIf Enabled AndAlso m_Hot Then
                fill = Color.FromArgb(229, 241, 251)
            End If
            If fill.A > 0 Then
                Using brush As New SolidBrush(fill)
                    g.FillRectangle(brush, bounds)
                End Using
            End If
            Dim borderColor As Color = SystemColors.ControlDark
            If Enabled AndAlso (m_Hot OrElse Focused) Then borderColor = Color.FromArgb(0, 120, 215)
            Using pen As New Pen(borderColor)
                g.DrawRectangle(pen, 0, 0, bounds.Width - 1, bounds.Height - 1)
            End Using

            ' Content: image then text, placed as one block per TextAlignment.
            Dim content As Rectangle = Rectangle.Inflate(bounds, -5, -3)
            Dim plain As String = MarkupText.ToPlainText(Text)
            Dim flags As TextFormatFlags = TextFormatFlags.Left Or TextFormatFlags.Top Or
                TextFormatFlags.NoPrefix Or TextFormatFlags.WordBreak
            Dim imageSize As Size = If(Image Is Nothing, Size.Empty, Image.Size)
            Dim gap As Integer = If(Image IsNot Nothing AndAlso plain.Length > 0, m_ImageTextSpacing, 0)
            Dim textRoom As Integer = Math.Max(1, content.Width - imageSize.Width - gap)
            Dim textSize As Size = Size.Empty
            If plain.Length > 0 Then
                textSize = TextRenderer.MeasureText(g, plain, Font, New Size(textRoom, Integer.MaxValue), flags)
                textSize.Width = Math.Min(textSize.Width, textRoom)
            End If

            Dim blockWidth As Integer = imageSize.Width + gap + textSize.Width
            Dim x As Integer = content.Left
            If m_TextAlignment = eButtonTextAlignment.Center Then
                x = content.Left + (content.Width - blockWidth) \ 2
            ElseIf m_TextAlignment = eButtonTextAlignment.Right Then
                x = content.Right - blockWidth
            End If
            x = Math.Max(content.Left, x)

            If Image IsNot Nothing Then
                Dim imageTop As Integer = content.Top + (content.Height - imageSize.Height) \ 2
                If Enabled Then
                    g.DrawImage(Image, x, imageTop, imageSize.Width, imageSize.Height)
                Else
                    ControlPaint.DrawImageDisabled(g, Image, x, imageTop, fill)
                End If
                x += imageSize.Width + gap
            End If

            If plain.Length > 0 Then
                Dim textTop As Integer = content.Top + Math.Max(0, (content.Height - textSize.Height) \ 2)
                Dim textBounds As New Rectangle(x, textTop, Math.Max(1, content.Right - x), content.Bottom - textTop)
                Dim textColor As Color = If(Enabled, ForeColor, SystemColors.GrayText)
                TextRenderer.DrawText(g, plain, Font, textBounds, textColor, flags)
            End If

            If Focused AndAlso ShowFocusCues Then
                ControlPaint.DrawFocusRectangle(g, Rectangle.Inflate(bounds, -3, -3))
            End If
        End Sub

    End Class

#End Region

#Region "PanelEx"

    ''' <summary>One color setting of an ItemStyle: an explicit Color or a scheme part.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class ItemStyleColor

        Private ReadOnly m_OnChange As Action
        Private m_Color As Color = Color.Empty
        Private m_ColorSchemePart As eColorSchemePart = eColorSchemePart.None

        Friend Sub New(onChange As Action)
            m_OnChange = onChange
        End Sub

        ''' <summary>Color.Empty means not set.</summary>
        Public Property Color As Color
            Get
                Return m_Color
            End Get
            Set(value As Color)
                m_Color = value
                m_OnChange()
            End Set
        End Property

        Public Property ColorSchemePart As eColorSchemePart
            Get
                Return m_ColorSchemePart
            End Get
            Set(value As eColorSchemePart)
                m_ColorSchemePart = value
                m_OnChange()
            End Set
        End Property

    End Class

    ''' <summary>The look of a PanelEx; every change repaints the panel.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class ItemStyle

        Private ReadOnly m_Owner As Control
        Private m_Alignment As StringAlignment = StringAlignment.Near
        Private m_Border As eBorderType = eBorderType.None
        Private m_BorderSide As eBorderSide = eBorderSide.All
        Private m_GradientAngle As Integer = 90

        Friend Sub New(owner As Control)
            m_Owner = owner
            Dim changed As Action = Sub() m_Owner.Invalidate()
            BackColor1 = New ItemStyleColor(changed)
            BackColor2 = New ItemStyleColor(changed)
            BorderColor = New ItemStyleColor(changed)
            ForeColor = New ItemStyleColor(changed)
        End Sub

        Public ReadOnly Property BackColor1 As ItemStyleColor
        Public ReadOnly Property BackColor2 As ItemStyleColor
        Public ReadOnly Property BorderColor As ItemStyleColor
        Public ReadOnly Property ForeColor As ItemStyleColor

        ''' <summary>Horizontal placement of the panel's text.</summary>
        Public Property Alignment As StringAlignment
            Get
                Return m_Alignment
            End Get
            Set(value As StringAlignment)
                m_Alignment = value
                m_Owner.Invalidate()
            End Set
        End Property

        Public Property Border As eBorderType
            Get
                Return m_Border
            End Get
            Set(value As eBorderType)
                m_Border = value
                m_Owner.Invalidate()
            End Set
        End Property

        Public Property BorderSide As eBorderSide
            Get
                Return m_BorderSide
            End Get
            Set(value As eBorderSide)
                m_BorderSide = value
                m_Owner.Invalidate()
            End Set
        End Property

        Public Property GradientAngle As Integer
            Get
                Return m_GradientAngle
            End Get
            Set(value As Integer)
                m_GradientAngle = value
                m_Owner.Invalidate()
            End Set
        End Property

    End Class

    ''' <summary>
    ''' A panel that paints its Text (aligned per Style.Alignment, vertically centred) over a
    ''' BackColor1-to-BackColor2 gradient when those colors are set, else over BackColor.
    ''' </summary>
    Public Class PanelEx
        Inherits Panel

        Private ReadOnly m_Style As ItemStyle

        Public Sub New()
            m_Style = New ItemStyle(Me)
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
        End Sub

        Public ReadOnly Property Style As ItemStyle
            Get
                Return m_Style
            End Get
        End Property

        Public Property AntiAlias As Boolean
        Public Property CanvasColor As Color = SystemColors.Control
        Public Property ColorSchemeStyle As eDotNetBarStyle = eDotNetBarStyle.Office2007
        Public Property DialogResult As DialogResult = DialogResult.None

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            Invalidate()
            MyBase.OnTextChanged(e)
        End Sub

        Protected Overrides Sub OnPaintBackground(e As PaintEventArgs)
            Dim first As Color = m_Style.BackColor1.Color
            Dim second As Color = m_Style.BackColor2.Color
            Dim bounds As Rectangle = ClientRectangle
            If (first.IsEmpty AndAlso second.IsEmpty) OrElse bounds.Width <= 0 OrElse bounds.Height <= 0 Then
                MyBase.OnPaintBackground(e)
                Return
            End If
            If first.IsEmpty Then first = second
            If second.IsEmpty Then second = first
            Using brush As New LinearGradientBrush(bounds, first, second, CSng(m_Style.GradientAngle))
                e.Graphics.FillRectangle(brush, bounds)
            End Using
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            Dim bounds As Rectangle = ClientRectangle
            If bounds.Width <= 0 OrElse bounds.Height <= 0 Then Return

            If m_Style.Border <> eBorderType.None Then
                Dim lineColor As Color = m_Style.BorderColor.Color
                If lineColor.IsEmpty Then lineColor = SystemColors.ControlDark
                Dim right As Integer = bounds.Right - 1
                Dim bottom As Integer = bounds.Bottom - 1
                Using pen As New Pen(lineColor)
                    If (m_Style.BorderSide And eBorderSide.Left) <> 0 Then g.DrawLine(pen, 0, 0, 0, bottom)
                    If (m_Style.BorderSide And eBorderSide.Top) <> 0 Then g.DrawLine(pen, 0, 0, right, 0)
                    If (m_Style.BorderSide And eBorderSide.Right) <> 0 Then g.DrawLine(pen, right, 0, right, bottom)
                    If (m_Style.BorderSide And eBorderSide.Bottom) <> 0 Then g.DrawLine(pen, 0, bottom, right, bottom)
                End Using
            End If

            If String.IsNullOrEmpty(Text) Then Return
            Dim textColor As Color = m_Style.ForeColor.Color
            If textColor.IsEmpty Then textColor = ForeColor
            Dim textBounds As New Rectangle(bounds.Left + Padding.Left + 3, bounds.Top + Padding.Top + 1,
                                            bounds.Width - Padding.Horizontal - 6, bounds.Height - Padding.Vertical - 2)
            g.TextRenderingHint = If(AntiAlias, TextRenderingHint.AntiAliasGridFit, TextRenderingHint.SystemDefault)
            Using format As New StringFormat()
                format.Alignment = m_Style.Alignment
                format.LineAlignment = StringAlignment.Center
                format.Trimming = StringTrimming.EllipsisCharacter
                Using brush As New SolidBrush(textColor)
                    g.DrawString(MarkupText.ToPlainText(Text), Font, brush, textBounds, format)
                End Using
            End Using
        End Sub

    End Class

#End Region

#Region "ExpandableSplitter"

    ''' <summary>A Splitter; the color settings are stored only.</summary>
    Public Class ExpandableSplitter
        Inherits Splitter

        Public Property Style As eSplitterStyle = eSplitterStyle.Mozilla

        Public Property BackColor2 As Color = Color.Empty
        Public Property BackColor2SchemePart As eColorSchemePart
        Public Property BackColorSchemePart As eColorSchemePart
        Public Property ExpandFillColor As Color = Color.Empty
        Public Property ExpandFillColorSchemePart As eColorSchemePart
        Public Property ExpandLineColor As Color = Color.Empty
        Public Property ExpandLineColorSchemePart As eColorSchemePart
        Public Property GripDarkColor As Color = Color.Empty
        Public Property GripDarkColorSchemePart As eColorSchemePart
        Public Property GripLightColor As Color = Color.Empty
        Public Property GripLightColorSchemePart As eColorSchemePart
        Public Property HotBackColor As Color = Color.Empty
        Public Property HotBackColor2 As Color = Color.Empty
        Public Property HotBackColor2SchemePart As eColorSchemePart
        Public Property HotBackColorSchemePart As eColorSchemePart
        Public Property HotExpandFillColor As Color = Color.Empty
        Public Property HotExpandFillColorSchemePart As eColorSchemePart
        Public Property HotExpandLineColor As Color = Color.Empty
        Public Property HotExpandLineColorSchemePart As eColorSchemePart
        Public Property HotGripDarkColor As Color = Color.Empty
        Public Property HotGripDarkColorSchemePart As eColorSchemePart
        Public Property HotGripLightColor As Color = Color.Empty
        Public Property HotGripLightColorSchemePart As eColorSchemePart

    End Class

#End Region

#Region "Components"

    ''' <summary>Holds the application-wide style choice; the value is stored only.</summary>
    Public Class StyleManager
        Inherits Component

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public Property ManagerStyle As eStyle = eStyle.Office2007Blue

    End Class

    ''' <summary>
    ''' Shows a tip with the text given by SetBalloonText when the mouse rests on a control,
    ''' raising BalloonDisplaying just before. Uses a WinForms ToolTip.
    ''' </summary>
    Public Class BalloonTip
        Inherits Component

        Private ReadOnly m_Tip As New ToolTip()
        Private ReadOnly m_Texts As New Dictionary(Of Control, String)

        Public Event BalloonDisplaying As EventHandler

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        ''' <summary>Sets the tip for a control; Nothing or "" removes it.</summary>
        Public Sub SetBalloonText(control As Control, text As String)
            If control Is Nothing Then Throw New ArgumentNullException(NameOf(control))
            Dim known As Boolean = m_Texts.ContainsKey(control)
            If String.IsNullOrEmpty(text) Then
                If known Then
                    m_Texts.Remove(control)
                    Detach(control)
                End If
            Else
                m_Texts(control) = text
                If Not known Then
                    AddHandler control.MouseHover, AddressOf Control_MouseHover
                    AddHandler control.MouseLeave, AddressOf Control_MouseLeave
                End If
            End If
        End Sub

        Protected Overridable Sub OnBalloonDisplaying(e As EventArgs)
            RaiseEvent BalloonDisplaying(Me, e)
        End Sub

        Private Sub Control_MouseHover(sender As Object, e As EventArgs)
            Dim control As Control = DirectCast(sender, Control)
            If Not m_Texts.ContainsKey(control) Then Return
            OnBalloonDisplaying(EventArgs.Empty)
            Dim text As String = Nothing
            If Not m_Texts.TryGetValue(control, text) Then Return
            Dim position As Point = control.PointToClient(Cursor.Position)
            m_Tip.Show(text, control, position.X + 4, position.Y + 20, 10000)
        End Sub

        Private Sub Control_MouseLeave(sender As Object, e As EventArgs)
            m_Tip.Hide(DirectCast(sender, Control))
        End Sub

        Private Sub Detach(control As Control)
            RemoveHandler control.MouseHover, AddressOf Control_MouseHover
            RemoveHandler control.MouseLeave, AddressOf Control_MouseLeave
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then
                For Each control As Control In m_Texts.Keys
                    Detach(control)
                Next
                m_Texts.Clear()
                m_Tip.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

    End Class

    ''' <summary>A named set of look settings for AdvTree parts; the values are stored only.</summary>
    <ToolboxItem(False), DesignTimeVisible(False)>
    Public Class ElementStyle
        Inherits Component

        Public Property [Class] As String = ""
        Public Property Name As String = ""
        Public Property Description As String = ""

        Public Property BackColor As Color = Color.Empty
        Public Property BackColor2 As Color = Color.Empty
        Public Property BackColorGradientAngle As Integer
        Public Property TextColor As Color = Color.Empty

        Public Property BorderBottom As eStyleBorderType
        Public Property BorderLeft As eStyleBorderType
        Public Property BorderRight As eStyleBorderType
        Public Property BorderTop As eStyleBorderType
        Public Property BorderBottomWidth As Integer
        Public Property BorderLeftWidth As Integer
        Public Property BorderRightWidth As Integer
        Public Property BorderTopWidth As Integer
        Public Property BorderColor As Color = Color.Empty
        Public Property CornerDiameter As Integer
        Public Property CornerType As eCornerType = eCornerType.Square

        Public Property PaddingBottom As Integer
        Public Property PaddingLeft As Integer
        Public Property PaddingRight As Integer
        Public Property PaddingTop As Integer

    End Class

#End Region

End Namespace
