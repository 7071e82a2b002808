' Stand-in for SuperTabControl and SuperTabControlPanel of the commercial DotNetBar library
' (DevComponents.DotNetBar): a control that draws a strip with one tab per SuperTabItem, switches
' tabs on a click, and shows only the selected tab's AttachedControl (a SuperTabControlPanel,
' docked in the area under the strip). Tab looks (TabStyle, colours) are stored, not drawn.
Imports System.ComponentModel

Namespace DevComponents.DotNetBar

    ''' <summary>
    ''' Draws the tab strip from Tabs on each paint and hit-tests clicks against the same measured
    ''' bounds, while the selected index decides which attached panel is visible; unlike DotNetBar's
    ''' SuperTabControl, changing the selection here raises no SelectedTabChanged event.
    ''' </summary>
    Public Class SuperTabControl
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly _tabs As New BaseItemCollection()
        Private _selectedIndex As Integer = -1
        Private _spacing As Integer = 6

        Public Property TabStyle As eSuperTabStyle
        ''' <summary>
        ''' Stored only: tabs cannot be dragged to a new order here, whereas DotNetBar's
        ''' SuperTabControl lets the user reorder tabs by dragging when this is set.
        ''' </summary>
        Public Property ReorderTabsEnabled As Boolean
        ''' <summary>
        ''' Not drawn in this stub, so its menu box and close box never appear on the strip, unlike
        ''' DotNetBar, which can show them at the strip's end.
        ''' </summary>
        Public ReadOnly Property ControlBox As New SuperTabControlBox()

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
            _tabs.Changed = Sub()
                                ShowSelectedPanel()
                                Invalidate()
                            End Sub
        End Sub

        Public ReadOnly Property Tabs As BaseItemCollection
            Get
                Return _tabs
            End Get
        End Property

        ' Extra pixels on each side of a tab's text.
        Public Property TabHorizontalSpacing As Integer
            Get
                Return _spacing
            End Get
            Set(value As Integer)
                _spacing = value
                Invalidate()
            End Set
        End Property

        Public Property SelectedTabIndex As Integer
            Get
                Return _selectedIndex
            End Get
            Set(value As Integer)
                _selectedIndex = value
                ShowSelectedPanel()
                Invalidate()
            End Set
        End Property

        Private ReadOnly Property StripHeight As Integer
            Get
                Return Font.Height + 14
            End Get
        End Property

        ' Docked panels are laid out below the tab strip.
        Public Overrides ReadOnly Property DisplayRectangle As Rectangle
            Get
                Dim r As Rectangle = ClientRectangle
                Return New Rectangle(r.X, r.Y + StripHeight, r.Width, Math.Max(0, r.Height - StripHeight))
            End Get
        End Property

        Private Sub ShowSelectedPanel()
            For i As Integer = 0 To _tabs.Count - 1
                Dim tab As SuperTabItem = TryCast(_tabs(i), SuperTabItem)
                If tab IsNot Nothing AndAlso tab.AttachedControl IsNot Nothing Then
                    tab.AttachedControl.Visible = (i = _selectedIndex)
                End If
            Next
        End Sub

        ' The strip rectangle of each visible tab, by index in Tabs (Nothing for a hidden tab).
        Private Function TabBounds(g As Graphics) As Rectangle?()
            Dim result(_tabs.Count - 1) As Rectangle?
            Dim x As Integer = 2
            For i As Integer = 0 To _tabs.Count - 1
                If _tabs(i).Visible Then
                    Dim w As Integer = CInt(Math.Ceiling(g.MeasureString(_tabs(i).Text, Font).Width)) + 2 * _spacing + 8
                    result(i) = New Rectangle(x, 4, w, StripHeight - 4)
                    x += w + 2
                End If
            Next
            Return result
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            Using strip As New SolidBrush(ControlPaint.Dark(BackColor, 0.05F))
                g.FillRectangle(strip, 0, 0, Width, StripHeight)
            End Using
            Dim bounds As Rectangle?() = TabBounds(g)
            Using fmt As New StringFormat() With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                For i As Integer = 0 To _tabs.Count - 1
                    If bounds(i).HasValue Then
                        Dim r As Rectangle = bounds(i).Value
                        If i = _selectedIndex Then
                            g.FillRectangle(SystemBrushes.Window, r)
                            g.DrawRectangle(SystemPens.Highlight, r.X, r.Y, r.Width - 1, r.Height)
                        End If
                        Using br As New SolidBrush(If(Enabled, ForeColor, SystemColors.GrayText))
                            g.DrawString(_tabs(i).Text, Font, br, r, fmt)
                        End Using
                    End If
                Next
            End Using
            g.DrawLine(SystemPens.Highlight, 0, StripHeight - 1, Width, StripHeight - 1)
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If e.Button <> MouseButtons.Left Then Return
            Using g As Graphics = CreateGraphics()
                Dim bounds As Rectangle?() = TabBounds(g)
                For i As Integer = 0 To bounds.Length - 1
                    If bounds(i).HasValue AndAlso bounds(i).Value.Contains(e.Location) Then
                        SelectedTabIndex = i
                        Exit For
                    End If
                Next
            End Using
        End Sub

        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            ShowSelectedPanel()
        End Sub

        ' Lays out the panels once shown, in case a layout was held back while it was suspended.
        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            MyBase.OnHandleCreated(e)
            PerformLayout()
        End Sub

        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e)
            PerformLayout()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ShowSelectedPanel()
            PerformLayout()
            Invalidate()
        End Sub
    End Class

    ' The page of one tab: a panel that knows its tab.
    Public Class SuperTabControlPanel
        Inherits Panel

        Public Property TabItem As SuperTabItem
        Public Property CanvasColor As Color = SystemColors.Control
    End Class

End Namespace
