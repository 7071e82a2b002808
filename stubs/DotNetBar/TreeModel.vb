' Stand-in for the node model of the AdvTree control of the commercial DotNetBar library
' (DevComponents.AdvTree): Node, Cell, their collections, the column headers, the connector and the
' event argument classes. A change that shows on screen repaints the tree the node belongs to.
Imports System.ComponentModel

Namespace DevComponents.AdvTree

    ''' <summary>
    ''' Models the nodes, cells and column headers of a tree control and reports each visible change
    ''' to the AdvTree that holds them. A node finds its tree by following Parent links up to a top
    ''' node, whose TopOf is set when a tree's own NodeCollection adds it; a node not yet added
    ''' anywhere has no tree, so its changes go unreported. Setters of cell text, check-box
    ''' visibility, Visible, Expanded, Style and Height call the tree's NodeChanged, while adding to
    ''' or clearing a NodeCollection calls NodesChanged, and Clear detaches the removed nodes.
    ''' CheckState raises the tree's AfterCheck, with the node's first cell, only when the value
    ''' really changes and only once the node is in a tree. Column headers and their widths report
    ''' to the tree given to their ColumnHeaderCollection.
    ''' </summary>
    Public Class Node
        Private ReadOnly _cells As CellCollection
        Private ReadOnly _nodes As NodeCollection
        Private _checkState As CheckState = CheckState.Unchecked
        Private _checkBoxVisible, _expanded As Boolean
        Private _visible As Boolean = True
        Private _style As DevComponents.DotNetBar.ElementStyle
        Private _height As Integer
        ' The tree that holds this node as a top node.
        Friend TopOf As AdvTree

        Public Property Tag As Object

        Public Sub New(text As String)
            _cells = New CellCollection(Me)
            _cells.Add(New Cell(text))
            _nodes = New NodeCollection(Me, Nothing)
        End Sub

        Public ReadOnly Property Cells As CellCollection
            Get
                Return _cells
            End Get
        End Property

        Public ReadOnly Property Nodes As NodeCollection
            Get
                Return _nodes
            End Get
        End Property

        Friend ParentNode As Node

        ' The node this one is a child of; Nothing for a top node.
        Public ReadOnly Property Parent As Node
            Get
                Return ParentNode
            End Get
        End Property

        Public ReadOnly Property TreeControl As AdvTree
            Get
                Return If(Parent IsNot Nothing, Parent.TreeControl, TopOf)
            End Get
        End Property

        Public Property Text As String
            Get
                Return _cells(0).Text
            End Get
            Set(value As String)
                _cells(0).Text = value
            End Set
        End Property

        ' A change of state raises the tree's AfterCheck, whether it comes from a click or code.
        Public Property CheckState As CheckState
            Get
                Return _checkState
            End Get
            Set(value As CheckState)
                If value = _checkState Then Return
                _checkState = value
                Dim tree As AdvTree = TreeControl
                If tree IsNot Nothing Then
                    tree.RaiseAfterCheck(New AdvTreeCellEventArgs(_cells(0)))
                    tree.NodeChanged()
                End If
            End Set
        End Property

        Public Property Checked As Boolean
            Get
                Return _checkState = CheckState.Checked
            End Get
            Set(value As Boolean)
                CheckState = If(value, CheckState.Checked, CheckState.Unchecked)
            End Set
        End Property

        Public Property CheckBoxVisible As Boolean
            Get
                Return _checkBoxVisible
            End Get
            Set(value As Boolean)
                _checkBoxVisible = value
                Changed()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                Changed()
            End Set
        End Property

        Public Property Expanded As Boolean
            Get
                Return _expanded
            End Get
            Set(value As Boolean)
                _expanded = value
                Changed()
            End Set
        End Property

        ' When set and its TextColor is not empty, the node's text is drawn in that colour.
        Public Property Style As DevComponents.DotNetBar.ElementStyle
            Get
                Return _style
            End Get
            Set(value As DevComponents.DotNetBar.ElementStyle)
                _style = value
                Changed()
            End Set
        End Property

        ' Row height in pixels; 0 means the tree's default row height.
        Public Property Height As Integer
            Get
                Return _height
            End Get
            Set(value As Integer)
                _height = value
                Changed()
            End Set
        End Property

        Friend ReadOnly Property Level As Integer
            Get
                Return If(Parent Is Nothing, 0, Parent.Level + 1)
            End Get
        End Property

        Friend Sub Changed()
            Dim tree As AdvTree = TreeControl
            If tree IsNot Nothing Then tree.NodeChanged()
        End Sub
    End Class

    Public Class Cell
        Private _text As String = ""

        Public Sub New(text As String)
            _text = If(text, "")
        End Sub

        Friend Owner As Node

        ' The node whose cell this is.
        Public ReadOnly Property Parent As Node
            Get
                Return Owner
            End Get
        End Property

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = If(value, "")
                If Parent IsNot Nothing Then Parent.Changed()
            End Set
        End Property
    End Class

    Public Class CellCollection
        Private ReadOnly _owner As Node
        Private ReadOnly _cells As New List(Of Cell)

        Friend Sub New(owner As Node)
            _owner = owner
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _cells.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As Cell
            Get
                Return _cells(index)
            End Get
        End Property

        Public Function Add(cell As Cell) As Integer
            cell.Owner = _owner
            _cells.Add(cell)
            _owner.Changed()
            Return _cells.Count - 1
        End Function
    End Class

    ' The child nodes of a node, or the top nodes of a tree.
    Public Class NodeCollection
        Implements IEnumerable(Of Node)

        Private ReadOnly _ownerNode As Node
        Private ReadOnly _ownerTree As AdvTree
        Private ReadOnly _nodes As New List(Of Node)

        Friend Sub New(ownerNode As Node, ownerTree As AdvTree)
            _ownerNode = ownerNode
            _ownerTree = ownerTree
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _nodes.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As Node
            Get
                Return _nodes(index)
            End Get
        End Property

        Public Function Add(node As Node) As Integer
            node.ParentNode = _ownerNode
            node.TopOf = _ownerTree
            _nodes.Add(node)
            Changed()
            Return _nodes.Count - 1
        End Function

        Public Sub Clear()
            For Each n As Node In _nodes
                n.ParentNode = Nothing
                n.TopOf = Nothing
            Next
            _nodes.Clear()
            Changed()
        End Sub

        Private Sub Changed()
            Dim tree As AdvTree = If(_ownerTree, _ownerNode.TreeControl)
            If tree IsNot Nothing Then tree.NodesChanged()
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of Node) Implements IEnumerable(Of Node).GetEnumerator
            Return _nodes.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _nodes.GetEnumerator()
        End Function
    End Class

    Public Class ColumnWidth
        Private _absolute As Integer
        Friend Owner As ColumnHeader

        ' Width in pixels; 0 lets the tree choose a default width.
        Public Property Absolute As Integer
            Get
                Return _absolute
            End Get
            Set(value As Integer)
                _absolute = value
                If Owner IsNot Nothing Then Owner.Changed()
            End Set
        End Property
    End Class

    Public Class ColumnHeader
        Inherits Component

        Private _text As String = ""
        Private _visible As Boolean = True
        Private ReadOnly _width As New ColumnWidth()
        Friend Tree As AdvTree

        Public Property Name As String = ""

        Public Sub New()
            _width.Owner = Me
        End Sub

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = If(value, "")
                Changed()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                Changed()
            End Set
        End Property

        Public ReadOnly Property Width As ColumnWidth
            Get
                Return _width
            End Get
        End Property

        Friend Sub Changed()
            If Tree IsNot Nothing Then Tree.NodeChanged()
        End Sub
    End Class

    Public Class ColumnHeaderCollection
        Implements IEnumerable(Of ColumnHeader)

        Private ReadOnly _tree As AdvTree
        Private ReadOnly _columns As New List(Of ColumnHeader)

        Friend Sub New(tree As AdvTree)
            _tree = tree
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _columns.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As ColumnHeader
            Get
                Return _columns(index)
            End Get
        End Property

        Public Function Add(column As ColumnHeader) As Integer
            column.Tree = _tree
            _columns.Add(column)
            _tree.NodeChanged()
            Return _columns.Count - 1
        End Function

        Public Function GetEnumerator() As IEnumerator(Of ColumnHeader) Implements IEnumerable(Of ColumnHeader).GetEnumerator
            Return _columns.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _columns.GetEnumerator()
        End Function
    End Class

    ' The lines that join nodes; its colour is stored, not drawn.
    Public Class NodeConnector
        Inherits Component

        Public Property LineColor As Color = SystemColors.ControlText
    End Class

    Public Class AdvTreeCellEventArgs
        Inherits EventArgs

        Public Sub New(cell As Cell)
            Me.Cell = cell
        End Sub

        Public ReadOnly Property Cell As Cell
    End Class

    Public Class TreeNodeMouseEventArgs
        Inherits EventArgs

        Public Sub New(node As Node)
            Me.Node = node
        End Sub

        Public ReadOnly Property Node As Node
    End Class

End Namespace
