' Stand-in for W10MPCL.FormSetting (the maker's form helpers): start-up, fonts, window state
' kept in HKCU, DPI scaling and the look of AdvTree controls, written from the calls in src/.
Namespace W10MPCL
    Public NotInheritable Class FormSetting
        Private Sub New()
        End Sub

        Public Shared Sub SubMainStart(Of T As {Form, New})()
            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)
            Application.Run(New T())
        End Sub

        ''' <summary>Every control of the form, at any depth, takes the form's font size and keeps its own family and style.</summary>
        Public Shared Sub SetFormAllControlsFontSize(frm As Form)
            SetFontSize(frm.Controls, frm.Font)
        End Sub

        Private Shared Sub SetFontSize(controls As Control.ControlCollection, formFont As Font)
            For Each c As Control In controls
                If c.Font.Size <> formFont.Size OrElse c.Font.Unit <> formFont.Unit Then
                    c.Font = New Font(c.Font.FontFamily, formFont.Size, c.Font.Style, formFont.Unit)
                End If
                SetFontSize(c.Controls, formFont)
            Next
        End Sub

        ''' <summary>Restores the size, place and state saved under HKCU\KeyName by WriteWindowStatus, kept within the screen's working area. Nothing saved: nothing changes.</summary>
        Public Shared Sub SetWindowStatus(frm As Form, KeyName As String)
            Try
                Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(KeyName)
                    If key Is Nothing Then Return
                    Dim l As Object = key.GetValue("Left"), t As Object = key.GetValue("Top")
                    Dim w As Object = key.GetValue("Width"), h As Object = key.GetValue("Height")
                    If l IsNot Nothing AndAlso t IsNot Nothing AndAlso w IsNot Nothing AndAlso h IsNot Nothing Then
                        Dim r As New Rectangle(CInt(l), CInt(t), CInt(w), CInt(h))
                        Dim area As Rectangle = Screen.GetWorkingArea(r)
                        r.Width = Math.Min(Math.Max(r.Width, frm.MinimumSize.Width), area.Width)
                        r.Height = Math.Min(Math.Max(r.Height, frm.MinimumSize.Height), area.Height)
                        r.X = Math.Max(area.Left, Math.Min(r.X, area.Right - r.Width))
                        r.Y = Math.Max(area.Top, Math.Min(r.Y, area.Bottom - r.Height))
                        frm.StartPosition = FormStartPosition.Manual
                        frm.Bounds = r
                    End If
                    ' A window saved minimized comes back as a normal one.
                    Dim s As Object = key.GetValue("WindowState")
                    If s IsNot Nothing Then
                        frm.WindowState = If(CInt(s) = FormWindowState.Maximized, FormWindowState.Maximized, FormWindowState.Normal)
                    End If
                End Using
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>Saves the window state under HKCU\KeyName, and the bounds while the window is neither minimized nor maximized.</summary>
        Public Shared Sub WriteWindowStatus(frm As Form, KeyName As String)
            Try
                Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(KeyName)
                    If frm.WindowState = FormWindowState.Normal Then
                        key.SetValue("Left", frm.Left, RegistryValueKind.DWord)
                        key.SetValue("Top", frm.Top, RegistryValueKind.DWord)
                        key.SetValue("Width", frm.Width, RegistryValueKind.DWord)
                        key.SetValue("Height", frm.Height, RegistryValueKind.DWord)
                    End If
                    key.SetValue("WindowState", CInt(frm.WindowState), RegistryValueKind.DWord)
                End Using
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>The screen's DPI divided by 96 (1 at 96 DPI, 1.5 at 144 DPI); 1 when it can't be read.</summary>
        Public Shared Function GetScalingFactor() As Single
            Try
                Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
                    If g.DpiX > 0 Then Return g.DpiX / 96.0F
                End Using
            Catch ex As Exception
            End Try
            Return 1.0F
        End Function

        Private Shared Function Scaled(pixels As Integer) As Integer
            Return CInt(Math.Round(pixels * GetScalingFactor()))
        End Function

        Public Shared Sub SetAdvTreeColumnWidth(tree As DevComponents.AdvTree.AdvTree)
            Dim sf As Single = GetScalingFactor()
            For Each col As DevComponents.AdvTree.ColumnHeader In tree.Columns
                If col.Visible Then col.Width.Absolute = CInt(Math.Round(col.Width.Absolute * sf))
            Next
        End Sub

        Public Shared Sub SetAdvTreeNodeSpacing(tree As DevComponents.AdvTree.AdvTree)
            tree.NodeSpacing = Scaled(3)
        End Sub

        Public Shared Sub SetAdvTreeNodeHeight(node As DevComponents.AdvTree.Node)
            node.Height = Scaled(22)
        End Sub

        ''' <summary>Draws a right chevron (expand) and a down chevron (collapse), scaled to the DPI.</summary>
        Public Shared Sub SetAdvTreeExpandButtonImages(tree As DevComponents.AdvTree.AdvTree)
            Dim s As Integer = Scaled(12)
            tree.ExpandButtonImage = DrawImage(s, Sub(g) g.DrawLines(Glyph(s), {New PointF(s * 0.35F, s * 0.2F), New PointF(s * 0.65F, s * 0.5F), New PointF(s * 0.35F, s * 0.8F)}))
            tree.CollapseButtonImage = DrawImage(s, Sub(g) g.DrawLines(Glyph(s), {New PointF(s * 0.2F, s * 0.35F), New PointF(s * 0.5F, s * 0.65F), New PointF(s * 0.8F, s * 0.35F)}))
        End Sub

        ''' <summary>Draws the check box in its three states (empty, ticked, filled square), scaled to the DPI.</summary>
        Public Shared Sub SetAdvTreeCheckboxImages(tree As DevComponents.AdvTree.AdvTree)
            Dim s As Integer = Scaled(13)
            tree.CheckBoxImageUnChecked = DrawImage(s, Sub(g) DrawBox(g, s))
            tree.CheckBoxImageChecked = DrawImage(s, Sub(g)
                                                         DrawBox(g, s)
                                                         g.DrawLines(Glyph(s), {New PointF(s * 0.22F, s * 0.5F), New PointF(s * 0.42F, s * 0.72F), New PointF(s * 0.78F, s * 0.28F)})
                                                     End Sub)
            tree.CheckBoxImageIndeterminate = DrawImage(s, Sub(g)
                                                               DrawBox(g, s)
                                                               g.FillRectangle(Brushes.DimGray, s * 0.28F, s * 0.28F, s * 0.44F, s * 0.44F)
                                                           End Sub)
        End Sub

        Private Shared Function Glyph(size As Integer) As Pen
            Return New Pen(Color.DimGray, Math.Max(1.5F, size / 7.0F))
        End Function

        Private Shared Sub DrawBox(g As Graphics, size As Integer)
            g.FillRectangle(Brushes.White, 0, 0, size - 1, size - 1)
            g.DrawRectangle(Pens.DimGray, 0, 0, size - 1, size - 1)
        End Sub

        Private Shared Function DrawImage(size As Integer, paint As Action(Of Graphics)) As Image
            Dim bmp As New Bitmap(size, size)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                g.Clear(Color.Transparent)
                paint(g)
            End Using
            Return bmp
        End Function

        ''' <summary>Places Back Gap pixels to the right of Front, on the same row.</summary>
        Public Shared Sub ControlLocationFollowFront(Front As Control, Back As Control, Gap As Integer)
            Back.Location = New Point(Front.Right + Gap, Front.Top)
        End Sub
    End Class
End Namespace
