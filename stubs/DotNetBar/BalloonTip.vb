' Stand-in for BalloonTip of the commercial DotNetBar library (DevComponents.DotNetBar): keeps a
' text per control; when the mouse rests on such a control it raises BalloonDisplaying and then
' shows the text (with CaptionText as its title) in a Windows Forms tool tip.
Imports System.ComponentModel

Namespace DevComponents.DotNetBar

    Public Class BalloonTip
        Inherits Component

        Private ReadOnly _texts As New Dictionary(Of Control, String)
        Private ReadOnly _tip As New ToolTip()

        Public Property CaptionText As String = ""

        Public Event BalloonDisplaying As EventHandler

        Public Sub SetBalloonText(control As Control, text As String)
            If Not _texts.ContainsKey(control) Then
                AddHandler control.MouseHover, AddressOf Control_MouseHover
                AddHandler control.MouseLeave, AddressOf Control_MouseLeave
            End If
            _texts(control) = text
        End Sub

        Public Function GetBalloonText(control As Control) As String
            Dim text As String = Nothing
            _texts.TryGetValue(control, text)
            Return text
        End Function

        Private Sub Control_MouseHover(sender As Object, e As EventArgs)
            Dim ctl As Control = DirectCast(sender, Control)
            Dim text As String = GetBalloonText(ctl)
            If String.IsNullOrEmpty(text) Then Return
            RaiseEvent BalloonDisplaying(Me, EventArgs.Empty)
            text = GetBalloonText(ctl)
            _tip.ToolTipTitle = CaptionText
            _tip.Show(text, ctl, ctl.Width \ 2, ctl.Height)
        End Sub

        Private Sub Control_MouseLeave(sender As Object, e As EventArgs)
            _tip.Hide(DirectCast(sender, Control))
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then _tip.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
