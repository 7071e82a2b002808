' Stand-in for the item classes of the commercial DotNetBar library (DevComponents.DotNetBar):
' BaseItem and its collection, ButtonItem (a drop-down entry of a ButtonX), SuperTabItem (a tab of
' a SuperTabControl) and the control box of a SuperTabControl.
Imports System.ComponentModel

Namespace DevComponents.DotNetBar

    Public Class BaseItem
        Inherits Component

        Private _text As String = ""
        Private _visible As Boolean = True
        Private ReadOnly _subItems As New BaseItemCollection()
        ' The collection that holds this item, so that a change of Text or Visible reaches the
        ' control that shows it.
        Friend OwnerCollection As BaseItemCollection

        Public Event Click As EventHandler

        Public Property Name As String = ""
        Public Property GlobalItem As Boolean = True

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = If(value, "")
                If OwnerCollection IsNot Nothing Then OwnerCollection.NotifyChanged()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                If OwnerCollection IsNot Nothing Then OwnerCollection.NotifyChanged()
            End Set
        End Property

        Public ReadOnly Property SubItems As BaseItemCollection
            Get
                Return _subItems
            End Get
        End Property

        ' Raises Click with this item as sender (used when the item is chosen in a drop-down).
        Friend Sub RaiseClick()
            RaiseEvent Click(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class ButtonItem
        Inherits BaseItem
    End Class

    Public Class SuperTabItem
        Inherits BaseItem

        Public Property AttachedControl As Control
        Public Property Symbol As String = ""
        Public Property SymbolSet As eSymbolSet
    End Class

    ' The control box of a SuperTabControl's strip, with its menu box and close box.
    Public Class SuperTabControlBox
        Inherits BaseItem

        Public ReadOnly Property MenuBox As New BaseItem()
        Public ReadOnly Property CloseBox As New BaseItem()
    End Class

    Public Class BaseItemCollection
        Implements IEnumerable(Of BaseItem)

        Private ReadOnly _items As New List(Of BaseItem)
        ' Called when items are added or one of them changes its Text or Visible.
        Friend Changed As Action

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As BaseItem
            Get
                Return _items(index)
            End Get
        End Property

        Public Sub AddRange(items As BaseItem())
            For Each it As BaseItem In items
                it.OwnerCollection = Me
                _items.Add(it)
            Next
            NotifyChanged()
        End Sub

        Friend Sub NotifyChanged()
            If Changed IsNot Nothing Then Changed()
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of BaseItem) Implements IEnumerable(Of BaseItem).GetEnumerator
            Return _items.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class

End Namespace
