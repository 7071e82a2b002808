' Stand-in for ButtonX of the commercial DotNetBar library (DevComponents.DotNetBar): a Windows
' Forms button that keeps the DotNetBar looks (colour table, style, symbol) without drawing them,
' aligns its text as TextAlignment says, and opens its SubItems as a drop-down when clicked.
Namespace DevComponents.DotNetBar

    Public Class ButtonX
        Inherits Button

        Private _textAlignment As eButtonTextAlignment = eButtonTextAlignment.Center
        Private ReadOnly _subItems As New BaseItemCollection()
        Private _menu As ContextMenuStrip
        Private _menuStale As Boolean = True

        Public Property ColorTable As eButtonColor
        Public Property Style As eDotNetBarStyle
        Public Property Symbol As String = ""
        Public Property SymbolSet As eSymbolSet
        Public Property SymbolColor As Color = Color.Empty
        Public Property AutoExpandOnClick As Boolean

        Public Sub New()
            _subItems.Changed = Sub() _menuStale = True
        End Sub

        Public ReadOnly Property SubItems As BaseItemCollection
            Get
                Return _subItems
            End Get
        End Property

        Public Property TextAlignment As eButtonTextAlignment
            Get
                Return _textAlignment
            End Get
            Set(value As eButtonTextAlignment)
                _textAlignment = value
                If value = eButtonTextAlignment.Left Then
                    TextAlign = ContentAlignment.MiddleLeft
                    ImageAlign = ContentAlignment.MiddleLeft
                    TextImageRelation = TextImageRelation.ImageBeforeText
                Else
                    TextAlign = ContentAlignment.MiddleCenter
                End If
            End Set
        End Property

        ' The drop-down that shows the SubItems: one menu entry per visible sub item, with its
        ' text; choosing an entry raises that item's Click with the item as sender.
        Public ReadOnly Property DropDownMenu As ContextMenuStrip
            Get
                If _menu Is Nothing Then _menu = New ContextMenuStrip()
                If _menuStale Then
                    _menu.Items.Clear()
                    For Each sub_ As BaseItem In _subItems
                        Dim source As BaseItem = sub_
                        Dim entry As New ToolStripMenuItem(source.Text)
                        entry.Name = source.Name
                        entry.Available = source.Visible
                        AddHandler entry.Click, Sub() source.RaiseClick()
                        _menu.Items.Add(entry)
                    Next
                    _menuStale = False
                End If
                Return _menu
            End Get
        End Property

        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            If _subItems.Count > 0 Then DropDownMenu.Show(Me, New Point(0, Height))
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing AndAlso _menu IsNot Nothing Then _menu.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
