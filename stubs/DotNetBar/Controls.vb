' Stand-in for TextBoxX and SymbolBox of the commercial DotNetBar library
' (DevComponents.DotNetBar.Controls): a text box that shows a grey watermark while it is empty and
' a custom button at its right, and a clickable box that draws a symbol glyph. Border and
' background styles are stored, not drawn.
Namespace DevComponents.DotNetBar.Controls

    Public Class TextBoxX
        Inherits TextBox

        Private ReadOnly _watermark As New Label()
        Private ReadOnly _button As CustomButton

        Public ReadOnly Property Border As New ElementStyle()
        Public Property DisabledBackColor As Color = Color.Empty
        Public Property PreventEnterBeep As Boolean

        Public Sub New()
            _watermark.ForeColor = SystemColors.GrayText
            _watermark.BackColor = Color.Transparent
            _watermark.AutoSize = False
            _watermark.Dock = DockStyle.Fill
            _watermark.TextAlign = ContentAlignment.MiddleLeft
            _watermark.Cursor = Cursors.IBeam
            AddHandler _watermark.MouseDown, Sub() Focus()
            _button = New CustomButton()
            ' Docking goes from the last added: the button takes the right edge, the label the rest.
            Controls.Add(_watermark)
            Controls.Add(_button.Button)
            UpdateWatermark()
        End Sub

        Public ReadOnly Property ButtonCustom As CustomButton
            Get
                Return _button
            End Get
        End Property

        Public Property WatermarkText As String
            Get
                Return _watermark.Text
            End Get
            Set(value As String)
                _watermark.Text = value
                UpdateWatermark()
            End Set
        End Property

        ' The watermark shows while the box is empty and does not have the focus.
        Private Sub UpdateWatermark()
            If _watermark Is Nothing Then Return ' called by the base constructor
            _watermark.Visible = TextLength = 0 AndAlso Not Focused AndAlso _watermark.Text <> ""
            _watermark.BackColor = BackColor
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            UpdateWatermark()
        End Sub

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            If _watermark IsNot Nothing Then _watermark.Visible = False
        End Sub

        Protected Overrides Sub OnLostFocus(e As EventArgs)
            MyBase.OnLostFocus(e)
            UpdateWatermark()
        End Sub

        Protected Overrides Sub OnBackColorChanged(e As EventArgs)
            MyBase.OnBackColorChanged(e)
            UpdateWatermark()
        End Sub

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            If PreventEnterBeep AndAlso e.KeyChar = ChrW(Keys.Enter) Then e.Handled = True
            MyBase.OnKeyPress(e)
        End Sub
    End Class

    ' The custom button of a TextBoxX: a small flat button (a label, which Mono draws reliably at
    ' this size) docked at the right inside the box, showing its Text in SymbolColor. The Symbol
    ' glyph itself is stored, not drawn.
    Public Class CustomButton
        Friend ReadOnly Button As New Label()
        Private _symbolColor As Color = Color.Empty

        Public Property Symbol As String = ""

        Friend Sub New()
            Button.Dock = DockStyle.Right
            Button.AutoSize = False
            Button.Width = 24
            Button.TextAlign = ContentAlignment.MiddleCenter
            Button.BackColor = SystemColors.Control
            Button.Cursor = Cursors.Default
            Button.Visible = False
        End Sub

        Public Property Text As String
            Get
                Return Button.Text
            End Get
            Set(value As String)
                Button.Text = value
                Button.Width = Math.Max(24, TextRenderer.MeasureText(If(value, ""), Button.Font).Width + 6)
            End Set
        End Property

        Public Property SymbolColor As Color
            Get
                Return _symbolColor
            End Get
            Set(value As Color)
                _symbolColor = value
                Button.ForeColor = If(value.IsEmpty, SystemColors.ControlText, value)
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return Button.Visible
            End Get
            Set(value As Boolean)
                Button.Visible = value
            End Set
        End Property
    End Class

    ' A clickable box that draws its Symbol glyph centred, in SymbolColor (or ForeColor).
    Public Class SymbolBox
        Inherits Control

        Private _symbol As String = ""
        Private _symbolColor As Color = Color.Empty

        Public Property SymbolSet As eSymbolSet
        Public ReadOnly Property BackgroundStyle As New ElementStyle()

        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint, True)
            SetStyle(ControlStyles.Selectable, False)
        End Sub

        Public Property Symbol As String
            Get
                Return _symbol
            End Get
            Set(value As String)
                _symbol = If(value, "")
                Invalidate()
            End Set
        End Property

        Public Property SymbolColor As Color
            Get
                Return _symbolColor
            End Get
            Set(value As Color)
                _symbolColor = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim r As Rectangle = ClientRectangle
            r.Width -= 1
            r.Height -= 1
            e.Graphics.DrawRectangle(SystemPens.ControlDark, r)
            If _symbol = "" Then Return
            Using f As New Font(Font.FontFamily, Math.Max(6.0F, Height * 0.45F), GraphicsUnit.Pixel),
                  br As New SolidBrush(If(_symbolColor.IsEmpty, ForeColor, _symbolColor)),
                  fmt As New StringFormat() With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                e.Graphics.DrawString(_symbol, f, br, ClientRectangle, fmt)
            End Using
        End Sub
    End Class

End Namespace
