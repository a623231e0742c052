' Stand-in for the DevComponents DotNetBar AdvTree control, built on plain WinForms controls.
' The tree shows its columns and one row per top-level node in a Details-view ListView; a
' node's cells fill the row from left to right. Look settings are stored only.

Imports System.ComponentModel
Imports DevComponents.DotNetBar

Namespace Global.DevComponents.AdvTree

    ''' <summary>
    ''' A multi-column node list. Columns and Nodes are this library's own collections; the
    ''' hosted ListView follows them. Between BeginUpdate and EndUpdate (and between BeginInit and
    ''' EndInit) row changes are collected and the rows are rebuilt once at the end.
    ''' </summary>
    Public Class AdvTree
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly m_List As ListView
        Private ReadOnly m_Columns As ColumnHeaderCollection
        Private ReadOnly m_Nodes As NodeCollection
        Private ReadOnly m_Styles As New ElementStyleCollection()
        Private ReadOnly m_BackgroundStyle As New ElementStyle()
        Private m_UpdateCount As Integer
        Private m_Initializing As Boolean
        Private m_RowsDirty As Boolean

        Public Sub New()
            m_List = New ListView()
            m_List.Dock = DockStyle.Fill
            m_List.View = View.Details
            m_List.FullRowSelect = True
            m_List.HideSelection = False
            m_List.MultiSelect = False
            m_List.HeaderStyle = ColumnHeaderStyle.Nonclickable
            m_List.BorderStyle = BorderStyle.FixedSingle
            Controls.Add(m_List)
            m_Columns = New ColumnHeaderCollection(m_List)
            m_Nodes = New NodeCollection(Me)
        End Sub

        Public ReadOnly Property Columns As ColumnHeaderCollection
            Get
                Return m_Columns
            End Get
        End Property

        Public ReadOnly Property Nodes As NodeCollection
            Get
                Return m_Nodes
            End Get
        End Property

        Public ReadOnly Property Styles As ElementStyleCollection
            Get
                Return m_Styles
            End Get
        End Property

        Public ReadOnly Property BackgroundStyle As ElementStyle
            Get
                Return m_BackgroundStyle
            End Get
        End Property

        ''' <summary>Shown as the ListView's grid lines.</summary>
        Public Property GridColumnLines As Boolean
            Get
                Return m_List.GridLines
            End Get
            Set(value As Boolean)
                m_List.GridLines = value
            End Set
        End Property

        Public Property NodeStyle As ElementStyle
        Public Property NodesConnector As NodeConnector
        Public Property DoubleClickTogglesNode As Boolean = True
        Public Property DragDropEnabled As Boolean = True
        Public Property DragDropNodeCopyEnabled As Boolean = True
        Public Property ExpandWidth As Integer = 14
        Public Property LicenseKey As String = ""
        Public Property PathSeparator As String = "\"

        Protected Overrides ReadOnly Property DefaultSize As Size
            Get
                Return New Size(150, 100)
            End Get
        End Property

        Public Sub BeginUpdate()
            m_UpdateCount += 1
            If m_UpdateCount = 1 Then m_List.BeginUpdate()
        End Sub

        Public Sub EndUpdate()
            If m_UpdateCount = 0 Then Return
            m_UpdateCount -= 1
            If m_UpdateCount = 0 Then
                If m_RowsDirty Then RefreshRows()
                m_List.EndUpdate()
            End If
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            m_Initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            m_Initializing = False
            If m_RowsDirty AndAlso m_UpdateCount = 0 Then RefreshRows()
        End Sub

        Private ReadOnly Property IsUpdating As Boolean
            Get
                Return m_UpdateCount > 0 OrElse m_Initializing
            End Get
        End Property

        ''' <summary>A node was inserted into Nodes at index.</summary>
        Friend Sub OnNodeInserted(index As Integer, node As Node)
            If IsUpdating OrElse m_RowsDirty Then
                m_RowsDirty = True
            Else
                m_List.Items.Insert(index, CreateRow(node))
            End If
        End Sub

        ''' <summary>Nodes or a node's cells changed in a way that needs the rows rebuilt.</summary>
        Friend Sub OnNodesChanged()
            m_RowsDirty = True
            If Not IsUpdating Then RefreshRows()
        End Sub

        Private Sub RefreshRows()
            m_RowsDirty = False
            m_List.BeginUpdate()
            m_List.Items.Clear()
            For Each node As Node In m_Nodes
                m_List.Items.Add(CreateRow(node))
            Next
            m_List.EndUpdate()
        End Sub

        Private Shared Function CreateRow(node As Node) As ListViewItem
            Dim row As New ListViewItem(MarkupText.ToPlainText(node.Text))
            For i As Integer = 1 To node.Cells.Count - 1
                row.SubItems.Add(MarkupText.ToPlainText(node.Cells(i).Text))
            Next
            row.Tag = node
            Return row
        End Function

        Protected Overrides Sub OnBackColorChanged(e As EventArgs)
            MyBase.OnBackColorChanged(e)
            m_List.BackColor = BackColor
        End Sub

        Protected Overrides Sub OnForeColorChanged(e As EventArgs)
            MyBase.OnForeColorChanged(e)
            m_List.ForeColor = ForeColor
        End Sub

    End Class

    ''' <summary>The tree's columns; each is shown as a column of the hosted ListView.</summary>
    Public Class ColumnHeaderCollection
        Inherits System.Collections.ObjectModel.Collection(Of ColumnHeader)

        Private ReadOnly m_List As ListView

        Friend Sub New(list As ListView)
            m_List = list
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As ColumnHeader)
            MyBase.InsertItem(index, item)
            m_List.Columns.Insert(index, item.HostHeader)
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As ColumnHeader)
            m_List.Columns.Remove(Me(index).HostHeader)
            MyBase.SetItem(index, item)
            m_List.Columns.Insert(index, item.HostHeader)
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            m_List.Columns.Remove(Me(index).HostHeader)
            MyBase.RemoveItem(index)
        End Sub

        Protected Overrides Sub ClearItems()
            m_List.Columns.Clear()
            MyBase.ClearItems()
        End Sub

    End Class

    ''' <summary>
    ''' A column of the tree. It wraps a WinForms ColumnHeader, so Text and Width changes show
    ''' at once, also after the column was added.
    ''' </summary>
    <ToolboxItem(False), DesignTimeVisible(False)>
    Public Class ColumnHeader
        Inherits Component

        Private ReadOnly m_Host As New System.Windows.Forms.ColumnHeader()
        Private ReadOnly m_Width As ColumnWidth
        Private m_Text As String = ""

        Public Sub New()
            m_Host.Text = ""
            m_Width = New ColumnWidth(m_Host)
        End Sub

        Public Property Name As String = ""

        Public Property Text As String
            Get
                Return m_Text
            End Get
            Set(value As String)
                m_Text = value
                m_Host.Text = If(value, "")
            End Set
        End Property

        Public ReadOnly Property Width As ColumnWidth
            Get
                Return m_Width
            End Get
        End Property

        Friend ReadOnly Property HostHeader As System.Windows.Forms.ColumnHeader
            Get
                Return m_Host
            End Get
        End Property

    End Class

    ''' <summary>The width of a column; Absolute is in pixels.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class ColumnWidth

        Private ReadOnly m_Host As System.Windows.Forms.ColumnHeader
        Private m_Absolute As Integer = 100

        Friend Sub New(host As System.Windows.Forms.ColumnHeader)
            m_Host = host
            m_Host.Width = m_Absolute
        End Sub

        Public Property Absolute As Integer
            Get
                Return m_Absolute
            End Get
            Set(value As Integer)
                m_Absolute = value
                m_Host.Width = value
            End Set
        End Property

    End Class

    ''' <summary>The top-level nodes of a tree, one row each.</summary>
    Public Class NodeCollection
        Inherits System.Collections.ObjectModel.Collection(Of Node)

        Private ReadOnly m_Tree As AdvTree

        Friend Sub New(tree As AdvTree)
            m_Tree = tree
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As Node)
            MyBase.InsertItem(index, item)
            item.TreeControl = m_Tree
            m_Tree.OnNodeInserted(index, item)
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As Node)
            Me(index).TreeControl = Nothing
            MyBase.SetItem(index, item)
            item.TreeControl = m_Tree
            m_Tree.OnNodesChanged()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Me(index).TreeControl = Nothing
            MyBase.RemoveItem(index)
            m_Tree.OnNodesChanged()
        End Sub

        Protected Overrides Sub ClearItems()
            For Each node As Node In Me
                node.TreeControl = Nothing
            Next
            MyBase.ClearItems()
            m_Tree.OnNodesChanged()
        End Sub

    End Class

    ''' <summary>A row of the tree. Cells(0) holds the node's own text.</summary>
    Public Class Node

        Private ReadOnly m_Cells As CellCollection

        Public Sub New()
            Me.New("")
        End Sub

        Public Sub New(text As String)
            m_Cells = New CellCollection(Me)
            m_Cells.Add(New Cell(text))
        End Sub

        Public ReadOnly Property Cells As CellCollection
            Get
                Return m_Cells
            End Get
        End Property

        Public Property Text As String
            Get
                If m_Cells.Count = 0 Then Return ""
                Return m_Cells(0).Text
            End Get
            Set(value As String)
                If m_Cells.Count = 0 Then
                    m_Cells.Add(New Cell(value))
                Else
                    m_Cells(0).Text = value
                End If
            End Set
        End Property

        Public Property Height As Integer

        Friend Property TreeControl As AdvTree

        Friend Sub OnCellsChanged()
            If TreeControl IsNot Nothing Then TreeControl.OnNodesChanged()
        End Sub

    End Class

    ''' <summary>The cells of a node, shown left to right in the node's row.</summary>
    Public Class CellCollection
        Inherits System.Collections.ObjectModel.Collection(Of Cell)

        Private ReadOnly m_Node As Node

        Friend Sub New(node As Node)
            m_Node = node
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As Cell)
            MyBase.InsertItem(index, item)
            item.Parent = m_Node
            m_Node.OnCellsChanged()
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As Cell)
            Me(index).Parent = Nothing
            MyBase.SetItem(index, item)
            item.Parent = m_Node
            m_Node.OnCellsChanged()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Me(index).Parent = Nothing
            MyBase.RemoveItem(index)
            m_Node.OnCellsChanged()
        End Sub

        Protected Overrides Sub ClearItems()
            For Each cell As Cell In Me
                cell.Parent = Nothing
            Next
            MyBase.ClearItems()
            m_Node.OnCellsChanged()
        End Sub

    End Class

    ''' <summary>One column's value in a node's row. The image is stored only.</summary>
    Public Class Cell

        Private ReadOnly m_Images As New CellImages()
        Private m_Text As String = ""

        Public Sub New()
        End Sub

        Public Sub New(text As String)
            m_Text = text
        End Sub

        Public Property Text As String
            Get
                Return m_Text
            End Get
            Set(value As String)
                m_Text = value
                If Parent IsNot Nothing Then Parent.OnCellsChanged()
            End Set
        End Property

        Public ReadOnly Property Images As CellImages
            Get
                Return m_Images
            End Get
        End Property

        Friend Property Parent As Node

    End Class

    ''' <summary>The images of a cell.</summary>
    Public Class CellImages

        Public Property Image As Image

    End Class

    ''' <summary>The lines between nodes; stored only.</summary>
    <ToolboxItem(False), DesignTimeVisible(False)>
    Public Class NodeConnector
        Inherits Component

        Public Property LineColor As Color = SystemColors.ControlText

    End Class

    ''' <summary>The named ElementStyle objects of a tree.</summary>
    Public Class ElementStyleCollection
        Inherits System.Collections.ObjectModel.Collection(Of ElementStyle)
    End Class

End Namespace
