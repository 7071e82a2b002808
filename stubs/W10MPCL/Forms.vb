' Stand-in for W10MPCL's user-interface helpers: frmInitializing (the splash form),
' ShowHelpTip (toast and balloon caption), SetAdvTree (node look, search, counts, click to
' expand) and SetDotNetBar (symbol colours), written from the calls in src/.
Imports DevComponents.AdvTree

Namespace W10MPCL
    Public Class frmInitializing
        Inherits Form

        Public Sub New()
            FormBorderStyle = FormBorderStyle.None
            StartPosition = FormStartPosition.CenterScreen
            ShowInTaskbar = False
            ClientSize = New Size(260, 70)
            BackColor = SystemColors.Window
            Controls.Add(New Label With {.Text = "Loading…", .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter})
        End Sub
    End Class

    Public NotInheritable Class ShowHelpTip
        Private Sub New()
        End Sub

        Private Const ToastName As String = "ToastNotification"

        ''' <summary>Shows Text in the middle of the form (a newer toast replaces an older one) and removes it after Milliseconds.</summary>
        Public Shared Sub ToastNotification(Owner As Form, Text As String, Milliseconds As Integer, Position As DevComponents.DotNetBar.eToastPosition)
            For Each old As Control In Owner.Controls.Find(ToastName, False)
                Owner.Controls.Remove(old)
                old.Dispose()
            Next
            Dim margin As Integer = 12
            Dim lbl As New Label With {.Name = ToastName, .Text = Text, .AutoSize = False, .Padding = New Padding(10),
                                       .BackColor = Color.FromArgb(64, 64, 64), .ForeColor = Color.White, .TextAlign = ContentAlignment.MiddleCenter}
            Dim maxWidth As Integer = Math.Max(50, Owner.ClientSize.Width - 2 * margin)
            Dim textSize As Size = TextRenderer.MeasureText(Text, Owner.Font, New Size(maxWidth - 20, 0), TextFormatFlags.WordBreak)
            lbl.Size = New Size(Math.Min(maxWidth, textSize.Width + 20), textSize.Height + 20)
            lbl.Location = New Point((Owner.ClientSize.Width - lbl.Width) \ 2, (Owner.ClientSize.Height - lbl.Height) \ 2)
            Owner.Controls.Add(lbl)
            lbl.BringToFront()
            Dim timer As New Timer With {.Interval = Math.Max(1, Milliseconds)}
            AddHandler timer.Tick, Sub()
                                       timer.Stop()
                                       timer.Dispose()
                                       Try
                                           If Not Owner.IsDisposed Then Owner.Controls.Remove(lbl)
                                           lbl.Dispose()
                                       Catch ex As Exception
                                       End Try
                                   End Sub
            timer.Start()
        End Sub

        ''' <summary>Handler of BalloonTip.BalloonDisplaying: the balloon's caption is the running program's title.</summary>
        Public Shared Sub BalloonTip_BalloonDisplaying(sender As Object, e As EventArgs)
            Dim tip As DevComponents.DotNetBar.BalloonTip = TryCast(sender, DevComponents.DotNetBar.BalloonTip)
            If tip IsNot Nothing Then tip.CaptionText = SoftwareInfo.ProgramTitle
        End Sub
    End Class

    Public NotInheritable Class SetAdvTree
        Private Sub New()
        End Sub

        ''' <summary>Greys the node's text.</summary>
        Public Shared Sub SetNodeAsDisabledElementStyle(node As Node)
            node.Style = New DevComponents.DotNetBar.ElementStyle With {.TextColor = SystemColors.GrayText}
        End Sub

        ''' <summary>Hides the nodes whose cells don't hold Text (any case); a node stays shown, and expanded, when a node
        ''' under it matches. An empty Text shows every node. Returns the number of matching nodes.</summary>
        Public Shared Function SearchAdvTree(tree As AdvTree, Text As String) As Integer
            tree.BeginUpdate()
            Try
                Return Filter(tree.Nodes, If(Text, "").Trim())
            Finally
                tree.EndUpdate()
            End Try
        End Function

        Private Shared Function Filter(nodes As NodeCollection, text As String) As Integer
            Dim count As Integer
            For Each n As Node In nodes
                Dim own As Boolean = False
                For i As Integer = 0 To n.Cells.Count - 1
                    If n.Cells(i).Text IsNot Nothing AndAlso n.Cells(i).Text.IndexOf(text, StringComparison.CurrentCultureIgnoreCase) >= 0 Then own = True : Exit For
                Next
                Dim under As Integer = Filter(n.Nodes, text)
                n.Visible = own OrElse under > 0
                If under > 0 AndAlso text <> "" Then n.Expanded = True
                count += under + If(own, 1, 0)
            Next
            Return count
        End Function

        ' Counts the nodes of Nodes that pass every flag: IncludeChildren goes through the child nodes at every depth;
        ' OnlyChecked counts checked nodes; OnlyVisible counts visible nodes (and skips hidden ones' children);
        ' OnlyLeaves counts nodes without children; Level counts only that depth (0 = Nodes itself, -1 = any);
        ' MaxCount stops counting there (-1 = no limit).
        Public Shared Function GetAllNodeCounts(Nodes As NodeCollection, IncludeChildren As Boolean, OnlyChecked As Boolean, OnlyVisible As Boolean,
                                                OnlyLeaves As Boolean, Level As Integer, MaxCount As Integer) As Integer
            Dim count As Integer
            CountNodes(Nodes, 0, IncludeChildren, OnlyChecked, OnlyVisible, OnlyLeaves, Level, MaxCount, count)
            Return count
        End Function

        Private Shared Sub CountNodes(nodes As NodeCollection, depth As Integer, children As Boolean, checkedOnly As Boolean, visibleOnly As Boolean,
                                      leavesOnly As Boolean, level As Integer, max As Integer, ByRef count As Integer)
            For Each n As Node In nodes
                If max >= 0 AndAlso count >= max Then Return
                If visibleOnly AndAlso Not n.Visible Then Continue For
                If (Not checkedOnly OrElse n.Checked) AndAlso (Not leavesOnly OrElse n.Nodes.Count = 0) AndAlso (level < 0 OrElse level = depth) Then count += 1
                If children Then CountNodes(n.Nodes, depth + 1, children, checkedOnly, visibleOnly, leavesOnly, level, max, count)
            Next
        End Sub

        ''' <summary>Handler of AdvTree.NodeClick: a click on a node with children expands or collapses it.</summary>
        Public Shared Sub Event_Advtree_NodeClick_ExpandChildNodes(sender As Object, e As TreeNodeMouseEventArgs)
            If e.Node IsNot Nothing AndAlso e.Node.Nodes.Count > 0 Then e.Node.Expanded = Not e.Node.Expanded
        End Sub
    End Class

    Public NotInheritable Class SetDotNetBar
        Private Sub New()
        End Sub

        ''' <summary>Every ButtonX and SymbolBox of the form draws its symbol in the form's text colour.</summary>
        Public Shared Sub SetSymbolIconColor(Owner As Form)
            SetColor(Owner.Controls, Owner.ForeColor)
        End Sub

        Private Shared Sub SetColor(controls As Control.ControlCollection, c As Color)
            For Each ctl As Control In controls
                If TypeOf ctl Is DevComponents.DotNetBar.ButtonX Then DirectCast(ctl, DevComponents.DotNetBar.ButtonX).SymbolColor = c
                If TypeOf ctl Is DevComponents.DotNetBar.Controls.SymbolBox Then DirectCast(ctl, DevComponents.DotNetBar.Controls.SymbolBox).SymbolColor = c
                SetColor(ctl.Controls, c)
            Next
        End Sub
    End Class
End Namespace
