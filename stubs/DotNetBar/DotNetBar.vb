' Stand-in for the DevComponents DotNetBar control library, built on plain WinForms controls.
' Only the types and members the program uses are here. Settings that only tune the look of the
' real controls are plain properties that are stored and otherwise ignored.

Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Text.RegularExpressions

Namespace Global.DevComponents.DotNetBar

    Public Enum eColorSchemePart
        None
        BarBackground
        ItemPressedBackground
        ItemPressedBackground2
        ItemText
        PanelBackground
        PanelBackground2
        PanelBorder
        PanelText
    End Enum

    Public Enum eSplitterStyle
        Mozilla
    End Enum

    Public Enum eBarType
        ToolBar
        StatusBar
    End Enum

    Public Enum eDotNetBarStyle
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
        Center
        Left
    End Enum

    Public Enum eBorderType
        None
        SingleLine
    End Enum

    Public Enum eBorderSide
        None
        Bottom
    End Enum

    Public Enum eCornerType
        Square
    End Enum

    Public Enum eStyleBorderType
        None
        Solid
    End Enum

    ''' <summary>
    ''' An item of a Bar. It wraps the ToolStripItem the Bar shows; Visible and Enabled are kept
    ''' here too, so they read back as set even while the form has never been shown.
    ''' </summary>
    Public MustInherit Class BaseItem
        Private m_Visible As Boolean = True
        Private m_Enabled As Boolean = True

        Protected Sub New(host As ToolStripItem)
            Me.Host = host
            host.ImageScaling = ToolStripItemImageScaling.None
        End Sub

        Friend ReadOnly Property Host As ToolStripItem
        Public Property Name As String
        Public Property Tag As Object
        ''' <summary>Puts a separator in front of the item.</summary>
        Public Property BeginGroup As Boolean
        ''' <summary>Far puts the item at the right-hand end of the Bar.</summary>
        Public Property ItemAlignment As eItemAlignment

        Public Property Text As String
            Get
                Return Host.Text
            End Get
            Set(value As String)
                Host.Text = value
            End Set
        End Property

        Public Property Image As Image
            Get
                Return Host.Image
            End Get
            Set(value As Image)
                Host.Image = value
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return m_Visible
            End Get
            Set(value As Boolean)
                m_Visible = value
                Host.Visible = value
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return m_Enabled
            End Get
            Set(value As Boolean)
                m_Enabled = value
                Host.Enabled = value
            End Set
        End Property
    End Class

    ''' <summary>A button on a Bar; it shows its image and, when set, its text.</summary>
    Public Class ButtonItem
        Inherits BaseItem

        Public Event Click As EventHandler

        Public Sub New()
            MyBase.New(New ToolStripButton())
            AddHandler Host.Click, Sub(sender, e) RaiseEvent Click(Me, e)
        End Sub

        Public Property ButtonStyle As eButtonStyle
    End Class

    Public Class LabelItem
        Inherits BaseItem

        Public Sub New()
            MyBase.New(New ToolStripLabel())
        End Sub
    End Class

    ''' <summary>
    ''' A toolbar or status bar: a ToolStrip filling the control. The items are put on the strip
    ''' at EndInit, where the designer code has set them all up.
    ''' </summary>
    Public Class Bar
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly m_Strip As New ToolStrip() With {.Dock = DockStyle.Fill, .AutoSize = False, .GripStyle = ToolStripGripStyle.Hidden}

        Public Sub New()
            Controls.Add(m_Strip)
        End Sub

        Public ReadOnly Property Items As New List(Of BaseItem)
        Public Property BarType As eBarType
        Public Property AntiAlias As Boolean
        Public Property Stretch As Boolean
        Public Property Style As eDotNetBarStyle

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            m_Strip.Font = Font
            m_Strip.SuspendLayout()
            For Each item As BaseItem In Items.Where(Function(i) i.ItemAlignment = eItemAlignment.Near)
                If item.BeginGroup Then m_Strip.Items.Add(New ToolStripSeparator())
                m_Strip.Items.Add(item.Host)
            Next
            ' The strip lays right-aligned items out from the right edge, so they go in reversed,
            ' each followed by the separator that belongs on its left.
            For Each item As BaseItem In Items.Where(Function(i) i.ItemAlignment = eItemAlignment.Far).Reverse()
                item.Host.Alignment = ToolStripItemAlignment.Right
                m_Strip.Items.Add(item.Host)
                If item.BeginGroup Then m_Strip.Items.Add(New ToolStripSeparator() With {.Alignment = ToolStripItemAlignment.Right})
            Next
            m_Strip.ResumeLayout()
        End Sub
    End Class

    ''' <summary>
    ''' A button whose Text may hold markup. Text reads back as set; the button shows it as plain
    ''' text, with &lt;br&gt; as a line break and the other tags dropped.
    ''' </summary>
    Public Class ButtonX
        Inherits Button

        Private m_Text As String = ""
        Private m_TextAlignment As eButtonTextAlignment

        Public Sub New()
            TextImageRelation = TextImageRelation.ImageBeforeText
        End Sub

        Public Property ColorTable As eButtonColor
        Public Property Style As eDotNetBarStyle
        Public Property ImageTextSpacing As Integer

        Public Shadows Property Text As String
            Get
                Return m_Text
            End Get
            Set(value As String)
                m_Text = value
                ' Raw line breaks count as spaces, as in HTML.
                Dim plain As String = Regex.Replace(If(value, ""), "\s+", " ")
                plain = Regex.Replace(plain, " ?<br ?/?> ?", vbCrLf, RegexOptions.IgnoreCase)
                MyBase.Text = Regex.Replace(plain, "<[^>]*>", "").Trim()
            End Set
        End Property

        Public Property TextAlignment As eButtonTextAlignment
            Get
                Return m_TextAlignment
            End Get
            Set(value As eButtonTextAlignment)
                m_TextAlignment = value
                TextAlign = If(value = eButtonTextAlignment.Left, ContentAlignment.MiddleLeft, ContentAlignment.MiddleCenter)
            End Set
        End Property
    End Class

    ''' <summary>A color setting of an ItemStyle; Color.Empty means not set.</summary>
    Public Class ItemStyleColor
        Public Property Color As Color
        Public Property ColorSchemePart As eColorSchemePart
    End Class

    ''' <summary>The look of a PanelEx.</summary>
    Public Class ItemStyle
        Public Property Alignment As StringAlignment
        Public ReadOnly Property BackColor1 As New ItemStyleColor()
        Public ReadOnly Property BackColor2 As New ItemStyleColor()
        Public ReadOnly Property BorderColor As New ItemStyleColor()
        Public ReadOnly Property ForeColor As New ItemStyleColor()
        Public Property Border As eBorderType
        Public Property BorderSide As eBorderSide
        Public Property GradientAngle As Integer = 90
    End Class

    ''' <summary>
    ''' A panel that shows its Text, aligned per Style.Alignment and vertically centred, over a
    ''' BackColor1-to-BackColor2 gradient when both colors are set.
    ''' </summary>
    Public Class PanelEx
        Inherits Panel

        Public Sub New()
            ResizeRedraw = True
        End Sub

        Public ReadOnly Property Style As New ItemStyle()
        Public Property AntiAlias As Boolean
        Public Property CanvasColor As Color
        Public Property ColorSchemeStyle As eDotNetBarStyle
        Public Property DialogResult As DialogResult

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim color1 As Color = Style.BackColor1.Color, color2 As Color = Style.BackColor2.Color
            If Not color1.IsEmpty AndAlso Not color2.IsEmpty AndAlso Width > 0 AndAlso Height > 0 Then
                Using brush As New LinearGradientBrush(ClientRectangle, color1, color2, Style.GradientAngle)
                    e.Graphics.FillRectangle(brush, ClientRectangle)
                End Using
            End If
            Using format As New StringFormat() With {.Alignment = Style.Alignment, .LineAlignment = StringAlignment.Center},
                  brush As New SolidBrush(ForeColor)
                e.Graphics.DrawString(Text, Font, brush, ClientRectangle, format)
            End Using
        End Sub
    End Class

    ''' <summary>A Splitter; the color settings are stored only.</summary>
    Public Class ExpandableSplitter
        Inherits Splitter

        Public Property Style As eSplitterStyle
        Public Property BackColor2 As Color
        Public Property BackColor2SchemePart As eColorSchemePart
        Public Property BackColorSchemePart As eColorSchemePart
        Public Property ExpandFillColor As Color
        Public Property ExpandFillColorSchemePart As eColorSchemePart
        Public Property ExpandLineColor As Color
        Public Property ExpandLineColorSchemePart As eColorSchemePart
        Public Property GripDarkColor As Color
        Public Property GripDarkColorSchemePart As eColorSchemePart
        Public Property GripLightColor As Color
        Public Property GripLightColorSchemePart As eColorSchemePart
        Public Property HotBackColor As Color
        Public Property HotBackColor2 As Color
        Public Property HotBackColor2SchemePart As eColorSchemePart
        Public Property HotBackColorSchemePart As eColorSchemePart
        Public Property HotExpandFillColor As Color
        Public Property HotExpandFillColorSchemePart As eColorSchemePart
        Public Property HotExpandLineColor As Color
        Public Property HotExpandLineColorSchemePart As eColorSchemePart
        Public Property HotGripDarkColor As Color
        Public Property HotGripDarkColorSchemePart As eColorSchemePart
        Public Property HotGripLightColor As Color
        Public Property HotGripLightColorSchemePart As eColorSchemePart
    End Class

    ''' <summary>Holds the application-wide style; the value is stored only.</summary>
    Public Class StyleManager
        Inherits Component

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Property ManagerStyle As eStyle
    End Class

    ''' <summary>
    ''' Shows the text given by SetBalloonText in a ToolTip while the mouse rests on the control,
    ''' raising BalloonDisplaying just before.
    ''' </summary>
    Public Class BalloonTip
        Inherits Component

        Private ReadOnly m_Tip As New ToolTip() With {.ShowAlways = True}

        Public Event BalloonDisplaying As EventHandler

        Public Sub New()
            AddHandler m_Tip.Popup, Sub(sender, e) RaiseEvent BalloonDisplaying(Me, EventArgs.Empty)
        End Sub

        Public Sub SetBalloonText(control As Control, text As String)
            m_Tip.SetToolTip(control, text)
        End Sub
    End Class

    ''' <summary>A named set of look settings for AdvTree parts; the values are stored only.</summary>
    Public Class ElementStyle
        Public Property [Class] As String
        Public Property Name As String
        Public Property Description As String
        Public Property BackColor As Color
        Public Property BackColor2 As Color
        Public Property BackColorGradientAngle As Integer
        Public Property TextColor As Color
        Public Property BorderBottom As eStyleBorderType
        Public Property BorderLeft As eStyleBorderType
        Public Property BorderRight As eStyleBorderType
        Public Property BorderTop As eStyleBorderType
        Public Property BorderBottomWidth As Integer
        Public Property BorderLeftWidth As Integer
        Public Property BorderRightWidth As Integer
        Public Property BorderTopWidth As Integer
        Public Property BorderColor As Color
        Public Property CornerDiameter As Integer
        Public Property CornerType As eCornerType
        Public Property PaddingBottom As Integer
        Public Property PaddingLeft As Integer
        Public Property PaddingRight As Integer
        Public Property PaddingTop As Integer
    End Class

End Namespace
