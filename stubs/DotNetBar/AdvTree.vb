' Stand-in for the DevComponents DotNetBar AdvTree control, built on plain WinForms controls.
' The tree shows its columns and one row per top-level node in a Details-view ListView; a
' node's cells fill the row from left to right. Look settings are stored only.

Imports System.ComponentModel
Imports DevComponents.DotNetBar

Namespace Global.DevComponents.AdvTree

    ''' <summary>A multi-column node list: a Details-view ListView whose rows are the Nodes.</summary>
    Public Class AdvTree
        Inherits ListView
        Implements ISupportInitialize

        Public Sub New()
            View = View.Details
            FullRowSelect = True
            HeaderStyle = ColumnHeaderStyle.Nonclickable
            Nodes = New NodeCollection(Me)
        End Sub

        Public ReadOnly Property Nodes As NodeCollection
        Public ReadOnly Property Styles As New List(Of ElementStyle)
        Public ReadOnly Property BackgroundStyle As New ElementStyle()
        Public Property NodeStyle As ElementStyle
        Public Property NodesConnector As NodeConnector
        Public Property DoubleClickTogglesNode As Boolean
        Public Property DragDropEnabled As Boolean
        Public Property DragDropNodeCopyEnabled As Boolean
        Public Property ExpandWidth As Integer
        Public Property GridColumnLines As Boolean
        Public Property LicenseKey As String
        Public Property PathSeparator As String

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>
    ''' The tree's nodes. Add shows the node as a row of the cells it has at that moment.
    ''' </summary>
    Public Class NodeCollection
        Private ReadOnly m_Tree As AdvTree

        Friend Sub New(tree As AdvTree)
            m_Tree = tree
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return m_Tree.Items.Count
            End Get
        End Property

        Public Sub Add(node As Node)
            m_Tree.Items.Add(New ListViewItem(node.Cells.Select(Function(c) c.Text).ToArray()) With {.Tag = node})
        End Sub

        Public Sub Clear()
            m_Tree.Items.Clear()
        End Sub
    End Class

    ''' <summary>A column of the tree: a ListView column whose width is set through Width.Absolute.</summary>
    Public Class ColumnHeader
        Inherits System.Windows.Forms.ColumnHeader

        Public Sub New()
            Width = New ColumnWidth(Me)
        End Sub

        Public Shadows ReadOnly Property Width As ColumnWidth
    End Class

    Public Class ColumnWidth
        Private ReadOnly m_Column As System.Windows.Forms.ColumnHeader

        Friend Sub New(column As System.Windows.Forms.ColumnHeader)
            m_Column = column
        End Sub

        ''' <summary>The width in pixels.</summary>
        Public Property Absolute As Integer
            Get
                Return m_Column.Width
            End Get
            Set(value As Integer)
                m_Column.Width = value
            End Set
        End Property
    End Class

    ''' <summary>A row of the tree; Cells(0) holds the node's own text.</summary>
    Public Class Node
        Public Sub New(text As String)
            Cells.Add(New Cell(text))
        End Sub

        Public ReadOnly Property Cells As New List(Of Cell)
        Public Property Height As Integer
    End Class

    ''' <summary>One column's value in a node's row. The image is stored only.</summary>
    Public Class Cell
        Public Sub New()
        End Sub

        Public Sub New(text As String)
            Me.Text = text
        End Sub

        Public Property Text As String = ""
        Public ReadOnly Property Images As New CellImages()
    End Class

    Public Class CellImages
        Public Property Image As Image
    End Class

    ''' <summary>The lines between nodes; stored only.</summary>
    Public Class NodeConnector
        Public Property LineColor As Color
    End Class

End Namespace
