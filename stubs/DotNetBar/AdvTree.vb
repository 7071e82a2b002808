' Stand-in for the AdvTree control of the commercial DotNetBar library (DevComponents.AdvTree):
' a scrollable, owner-drawn tree with columns. It draws a header row of the visible columns and one
' row per visible node (indented under its expanded parent) with an expand box, a three-state
' check box and the node's cells in the columns; a click expands or collapses, checks, or selects.
' Looks set by the designer (styles, connector, background) are stored, not drawn.
Imports System.ComponentModel

Namespace DevComponents.AdvTree

    ''' <summary>
    ''' Handles the mouse only: layout, painting and hit tests all rebuild the row list from the
    ''' expanded nodes, and no key is handled, so unlike DotNetBar's AdvTree the arrow keys neither
    ''' move the selection nor expand or collapse nodes.
    ''' </summary>
    Public Class AdvTree
        Inherits ScrollableControl
        Implements ISupportInitialize

        Private Const Indent As Integer = 18
        Private Const BoxSize As Integer = 16
        Private Const DefaultColumnWidth As Integer = 100

        Private ReadOnly _nodes As NodeCollection
        Private ReadOnly _columns As ColumnHeaderCollection
        Private _selected As Node
        Private _updating As Integer
        Private _nodeSpacing As Integer

        Public Event AfterCheck(sender As Object, e As AdvTreeCellEventArgs)
        Public Event NodeClick(sender As Object, e As TreeNodeMouseEventArgs)
        Public Event SelectedIndexChanged As EventHandler

        Public ReadOnly Property BackgroundStyle As New DevComponents.DotNetBar.ElementStyle()
        Public ReadOnly Property Styles As New List(Of DevComponents.DotNetBar.ElementStyle)
        Public Property NodeStyle As DevComponents.DotNetBar.ElementStyle
        Public Property NodesConnector As NodeConnector
        Public Property LicenseKey As String = ""
        Public Property PathSeparator As String = "\"
        Public Property ExpandButtonImage As Image
        Public Property CollapseButtonImage As Image
        Public Property CheckBoxImageChecked As Image
        Public Property CheckBoxImageUnChecked As Image
        Public Property CheckBoxImageIndeterminate As Image

        Public Sub New()
            _nodes = New NodeCollection(Nothing, Me)
            _columns = New ColumnHeaderCollection(Me)
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or ControlStyles.Selectable, True)
            BackColor = SystemColors.Window
            AutoScroll = True
        End Sub

        Public ReadOnly Property Nodes As NodeCollection
            Get
                Return _nodes
            End Get
        End Property

        Public ReadOnly Property Columns As ColumnHeaderCollection
            Get
                Return _columns
            End Get
        End Property

        ' Extra vertical pixels between rows.
        Public Property NodeSpacing As Integer
            Get
                Return _nodeSpacing
            End Get
            Set(value As Integer)
                _nodeSpacing = value
                NodeChanged()
            End Set
        End Property

        Public Property SelectedNode As Node
            Get
                Return _selected
            End Get
            Set(value As Node)
                If value Is _selected Then Return
                _selected = value
                Invalidate()
                RaiseEvent SelectedIndexChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Sub BeginUpdate()
            _updating += 1
        End Sub

        Public Sub EndUpdate()
            If _updating > 0 Then _updating -= 1
            NodeChanged()
        End Sub

        Public Sub ExpandAll()
            SetExpanded(_nodes, True)
        End Sub

        Public Sub CollapseAll()
            SetExpanded(_nodes, False)
        End Sub

        Private Sub SetExpanded(nodes As NodeCollection, expand As Boolean)
            BeginUpdate()
            For Each n As Node In nodes
                If n.Nodes.Count > 0 Then
                    n.Expanded = expand
                    SetExpanded(n.Nodes, expand)
                End If
            Next
            EndUpdate()
        End Sub

        Friend Sub RaiseAfterCheck(e As AdvTreeCellEventArgs)
            RaiseEvent AfterCheck(Me, e)
        End Sub

        ' Nodes were added or removed: a selected node that left the tree is no longer selected.
        Friend Sub NodesChanged()
            If _selected IsNot Nothing AndAlso _selected.TreeControl IsNot Me Then SelectedNode = Nothing
            NodeChanged()
        End Sub

        Friend Sub NodeChanged()
            If _updating > 0 Then Return
            AutoScrollMinSize = New Size(0, HeaderHeight + RowsHeight())
            Invalidate()
        End Sub

#Region "Layout"
        Private ReadOnly Property HeaderHeight As Integer
            Get
                Return If(VisibleColumns().Count > 0, Font.Height + 8, 0)
            End Get
        End Property

        ' The width left for the rows; Mono counts a shown vertical scroll bar in ClientSize.
        Private ReadOnly Property ViewWidth As Integer
            Get
                Dim w As Integer = ClientSize.Width
                If VerticalScroll.Visible AndAlso w >= Width Then w -= SystemInformation.VerticalScrollBarWidth
                Return w
            End Get
        End Property

        Private Function RowHeight(n As Node) As Integer
            Return If(n.Height > 0, n.Height, Math.Max(Font.Height + 4, BoxSize + 2)) + _nodeSpacing
        End Function

        Private Function RowsHeight() As Integer
            Dim h As Integer
            For Each n As Node In VisibleRows()
                h += RowHeight(n)
            Next
            Return h
        End Function

        ' Each visible node whose parents are all expanded, in display order.
        Private Function VisibleRows() As List(Of Node)
            Dim rows As New List(Of Node)
            AddRows(_nodes, rows)
            Return rows
        End Function

        Private Sub AddRows(nodes As NodeCollection, rows As List(Of Node))
            For Each n As Node In nodes
                If n.Visible Then
                    rows.Add(n)
                    If n.Expanded Then AddRows(n.Nodes, rows)
                End If
            Next
        End Sub

        Private Function VisibleColumns() As List(Of ColumnHeader)
            Dim cols As New List(Of ColumnHeader)
            For Each c As ColumnHeader In _columns
                If c.Visible Then cols.Add(c)
            Next
            Return cols
        End Function

        ' Left edge and width of each visible column by its index in Columns; the last visible
        ' column fills the rest of the width. Without columns, cell 0 takes the whole width.
        Private Function ColumnSpans() As Dictionary(Of Integer, Rectangle)
            Dim spans As New Dictionary(Of Integer, Rectangle)
            Dim x As Integer = 0
            Dim last As Integer = -1
            For i As Integer = 0 To _columns.Count - 1
                If _columns(i).Visible Then
                    Dim w As Integer = If(_columns(i).Width.Absolute > 0, _columns(i).Width.Absolute, DefaultColumnWidth)
                    spans(i) = New Rectangle(x, 0, w, 0)
                    x += w
                    last = i
                End If
            Next
            If last < 0 Then
                spans(0) = New Rectangle(0, 0, ViewWidth, 0)
            ElseIf x < ViewWidth Then
                spans(last) = New Rectangle(spans(last).X, 0, spans(last).Width + ViewWidth - x, 0)
            End If
            Return spans
        End Function

        ' The row at a point of the client area, with its top edge; Nothing when there is none.
        Private Function RowAt(y As Integer, ByRef top As Integer) As Node
            If y < HeaderHeight Then Return Nothing
            top = HeaderHeight + AutoScrollPosition.Y
            For Each n As Node In VisibleRows()
                Dim h As Integer = RowHeight(n)
                If y >= top AndAlso y < top + h Then Return n
                top += h
            Next
            Return Nothing
        End Function

        Private Shared Function ExpanderLeft(n As Node) As Integer
            Return n.Level * Indent + 2
        End Function
#End Region

#Region "Mouse and keys"
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Focus()
            Dim top As Integer
            Dim n As Node = RowAt(e.Y, top)
            If n Is Nothing Then Return
            Dim x As Integer = e.X - AutoScrollPosition.X - ExpanderLeft(n)
            If e.Button = MouseButtons.Left AndAlso e.Clicks = 1 Then
                If x >= 0 AndAlso x < BoxSize AndAlso n.Nodes.Count > 0 Then
                    n.Expanded = Not n.Expanded
                    Return
                End If
                If x >= BoxSize AndAlso x < 2 * BoxSize + 2 AndAlso n.CheckBoxVisible Then
                    ToggleCheck(n)
                    Return
                End If
            End If
            SelectedNode = n
            If e.Clicks = 1 Then RaiseEvent NodeClick(Me, New TreeNodeMouseEventArgs(n))
        End Sub

        Private Shared Sub ToggleCheck(n As Node)
            n.CheckState = If(n.CheckState = CheckState.Checked, CheckState.Unchecked, CheckState.Checked)
        End Sub
#End Region

#Region "Painting"
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            Dim spans As Dictionary(Of Integer, Rectangle) = ColumnSpans()
            Dim headerH As Integer = HeaderHeight
            Dim dx As Integer = AutoScrollPosition.X
            Dim top As Integer = headerH + AutoScrollPosition.Y
            For Each n As Node In VisibleRows()
                Dim h As Integer = RowHeight(n)
                If top + h > headerH AndAlso top < ClientSize.Height Then PaintRow(g, n, New Rectangle(dx, top, ViewWidth, h), spans)
                top += h
            Next
            If headerH > 0 Then
                g.FillRectangle(SystemBrushes.Control, 0, 0, ViewWidth, headerH)
                For Each kv As KeyValuePair(Of Integer, Rectangle) In spans
                    Dim r As New Rectangle(kv.Value.X + dx, 0, kv.Value.Width, headerH)
                    TextRenderer.DrawText(g, _columns(kv.Key).Text, Font, New Rectangle(r.X + 4, 0, r.Width - 8, headerH), SystemColors.ControlText, TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.SingleLine)
                    g.DrawLine(SystemPens.ControlDark, r.Right - 1, 2, r.Right - 1, headerH - 3)
                Next
                g.DrawLine(SystemPens.ControlDark, 0, headerH - 1, ViewWidth, headerH - 1)
            End If
        End Sub

        Private Sub PaintRow(g As Graphics, n As Node, row As Rectangle, spans As Dictionary(Of Integer, Rectangle))
            If n Is _selected Then
                ' The selected row gets one fixed colour while focused and another while not,
                ' whereas DotNetBar's AdvTree paints the selected node from its selection styles.
                Using br As New SolidBrush(If(Focused, Color.FromArgb(204, 232, 255), Color.FromArgb(230, 230, 230)))
                    g.FillRectangle(br, row)
                End Using
            End If
            Dim cy As Integer = row.Y + (row.Height - _nodeSpacing) \ 2
            Dim x As Integer = row.X + ExpanderLeft(n)
            Dim box As New Rectangle(x, cy - BoxSize \ 2, BoxSize, BoxSize)
            If n.Nodes.Count > 0 Then
                Dim img As Image = If(n.Expanded, CollapseButtonImage, ExpandButtonImage)
                If img IsNot Nothing Then
                    g.DrawImage(img, box)
                Else
                    Dim sq As New Rectangle(box.X + 3, box.Y + 3, 9, 9)
                    g.FillRectangle(SystemBrushes.Window, sq)
                    g.DrawRectangle(SystemPens.ControlDark, sq)
                    g.DrawLine(SystemPens.ControlText, sq.X + 2, sq.Y + 4, sq.X + 7, sq.Y + 4)
                    If Not n.Expanded Then g.DrawLine(SystemPens.ControlText, sq.X + 4, sq.Y + 2, sq.X + 4, sq.Y + 7)
                End If
            End If
            x += BoxSize + 2
            If n.CheckBoxVisible Then
                box.X = x
                Dim img As Image = Nothing
                Select Case n.CheckState
                    Case CheckState.Checked : img = CheckBoxImageChecked
                    Case CheckState.Indeterminate : img = CheckBoxImageIndeterminate
                    Case Else : img = CheckBoxImageUnChecked
                End Select
                If img IsNot Nothing Then
                    g.DrawImage(img, box)
                Else
                    Dim cb As New Rectangle(box.X + 1, box.Y + 1, 14, 14)
                    If n.CheckState = CheckState.Indeterminate Then
                        ControlPaint.DrawMixedCheckBox(g, cb, ButtonState.Checked Or ButtonState.Flat)
                    Else
                        ControlPaint.DrawCheckBox(g, cb, If(n.Checked, ButtonState.Checked, ButtonState.Normal) Or ButtonState.Flat)
                    End If
                End If
                x += BoxSize + 2
            End If
            Dim textColor As Color = ForeColor
            If NodeStyle IsNot Nothing AndAlso Not NodeStyle.TextColor.IsEmpty Then textColor = NodeStyle.TextColor
            If n.Style IsNot Nothing AndAlso Not n.Style.TextColor.IsEmpty Then textColor = n.Style.TextColor
            If Not Enabled Then textColor = SystemColors.GrayText
            Const flags As TextFormatFlags = TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.SingleLine Or TextFormatFlags.NoPrefix
            Dim textH As Integer = row.Height - _nodeSpacing
            For Each kv As KeyValuePair(Of Integer, Rectangle) In spans
                If kv.Key < n.Cells.Count Then
                    Dim left As Integer = row.X + kv.Value.X + 4
                    If kv.Key = 0 Then left = x
                    Dim r As New Rectangle(left, row.Y, row.X + kv.Value.Right - left - 4, textH)
                    If r.Width > 0 Then TextRenderer.DrawText(g, n.Cells(kv.Key).Text, Font, r, textColor, flags)
                End If
            Next
        End Sub
#End Region

        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e)
            NodeChanged()
        End Sub

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnLostFocus(e As EventArgs)
            MyBase.OnLostFocus(e)
            Invalidate()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            BeginUpdate()
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            EndUpdate()
        End Sub
    End Class

End Namespace
