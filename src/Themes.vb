''' <summary>
''' Owner-drawn WinForms controls that paint each frame into an off-screen bitmap and then copy it
''' to the screen. ThemeContainerControl keeps the bitmap and its Graphics sized to the control,
''' recreating them on every non-zero resize. Its OnPaint calls the subclass's PaintHook and then
''' copies the result. The drawing helpers (gradients, borders, corner pixels and text) all write
''' into that same bitmap. Theme hands a transparency key to its form and drags the form from a top
''' band. ThemeControl turns pointer events into a MouseState that PaintHook reads to draw the
''' window frame, button, check box and progress bar.
''' </summary>
Friend Class Themes

End Class
#Region " Theme Base 1.6 "

#Region " ThemeBase "

Friend MustInherit Class ThemeContainerControl
    Inherits ContainerControl
    ''' <summary>
    ''' G draws into B, the bitmap every frame is built in; both are replaced together on each
    ''' non-zero resize, so G must never be kept apart from the current B.
    ''' </summary>
    Protected G As Graphics, B As Bitmap

    Sub New()
        ' With Opaque and UserPaint no background is painted by the framework, so PaintHook has to
        ' cover every pixel of B.
        SetStyle(ControlStyles.AllPaintingInWmPaint _
        Or ControlStyles.UserPaint _
        Or ControlStyles.OptimizedDoubleBuffer _
        Or ControlStyles.Opaque, True)
        ' A 1 by 1 bitmap gives G something to draw into before the first resize sets the real
        ' size.
        B = New Bitmap(1, 1)
        G = Graphics.FromImage(B)
    End Sub

    Public Sub AllowTransparent()
        ' Turning Opaque off lets the parent show behind the control again, and
        ' SupportsTransparentBackColor permits a BackColor with alpha below 255.
        SetStyle(ControlStyles.Opaque, False)
        SetStyle(ControlStyles.SupportsTransparentBackColor, True)
    End Sub

    Protected NotOverridable Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        ' OnSizeChanged never builds a zero-sized bitmap, so at zero width or height nothing is
        ' painted at all.
        If Width = 0 OrElse Height = 0 Then Exit Sub
        PaintHook()
        e.Graphics.DrawImage(B, 0, 0)
    End Sub

    Public MustOverride Sub PaintHook()

    Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
        ' A Bitmap cannot have a zero dimension, so in that case the old pair is kept; G is
        ' disposed before B because it draws into B.
        If Width <> 0 AndAlso Height <> 0 Then
            G.Dispose()
            B.Dispose()
            B = New Bitmap(Width, Height)
            G = Graphics.FromImage(B)
            ' The new bitmap is blank, so a repaint is forced.
            Invalidate()
        End If
        MyBase.OnSizeChanged(e)
    End Sub

    Private _NoRounding As Boolean
    ''' <summary>
    ''' When true, DrawCorners returns at once and the four corner pixels keep whatever was painted
    ''' there.
    ''' </summary>
    Property NoRounding As Boolean
        Get
            Return _NoRounding
        End Get
        Set(value As Boolean)
            _NoRounding = value
            Invalidate()
        End Set
    End Property

    Private _Rectangle As Rectangle
    Private _Gradient As Drawing2D.LinearGradientBrush

    Protected Sub DrawCorners(ByVal c As Color, ByVal rect As Rectangle)
        ' Writes c straight into B at the four corners, e.g. for a 100 by 30 client area at (0,0),
        ' (99,0), (0,29) and (99,29); it runs after the borders so they do not paint over it.
        If _NoRounding Then Exit Sub
        B.SetPixel(rect.X, rect.Y, c)
        B.SetPixel(rect.X + (rect.Width - 1), rect.Y, c)
        B.SetPixel(rect.X, rect.Y + (rect.Height - 1), c)
        B.SetPixel(rect.X + (rect.Width - 1), rect.Y + (rect.Height - 1), c)
    End Sub

    Protected Sub DrawBorders(ByVal p1 As Pen, ByVal p2 As Pen, ByVal rect As Rectangle)
        ' DrawRectangle covers width+1 pixels. For a width of 100 p1 draws columns 0 to 99 and
        ' p2 columns 1 to 98 inside it.
        G.DrawRectangle(p1, rect.X, rect.Y, rect.Width - 1, rect.Height - 1)
        G.DrawRectangle(p2, rect.X + 1, rect.Y + 1, rect.Width - 3, rect.Height - 3)
    End Sub

    ''' <summary>
    ''' Fills the rectangle with a linear gradient from c1 to c2 at the given angle in degrees.
    ''' </summary>
    Protected Sub DrawGradient(ByVal c1 As Color, ByVal c2 As Color, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer, ByVal angle As Single)
        ' The gradient spans exactly the filled rectangle, so the frame's call with y -12 and
        ' height 25 shows only its lower 13 rows, 0 to 12, and the start colour stays above the
        ' bitmap.
        _Rectangle = New Rectangle(x, y, width, height)
        _Gradient = New Drawing2D.LinearGradientBrush(_Rectangle, c1, c2, angle)
        G.FillRectangle(_Gradient, _Rectangle)
        _Gradient.Dispose()
    End Sub

    ''' <summary>
    ''' The height of the top band that DrawText centres its text in.
    ''' </summary>
    Protected Overridable ReadOnly Property TextHeight As Integer
        Get
            ' The base centres text in the full height; Theme narrows this to its drag band.
            Return Height
        End Get
    End Property

    ''' <summary>
    ''' Uses y 0, so the text sits in the top TextHeight band.
    ''' </summary>
    Protected Sub DrawText(ByVal a As HorizontalAlignment, ByVal c As Color, ByVal x As Integer)
        DrawText(a, c, x, 0)
    End Sub

    ''' <summary>
    ''' Draws Text in Font on one line, vertically centred in TextHeight and moved down by y. x is
    ''' the margin from the left edge, or from the right edge when a is Right.
    ''' </summary>
    Protected Sub DrawText(ByVal a As HorizontalAlignment, ByVal c As Color, ByVal x As Integer, ByVal y As Integer)
        Dim format As New StringFormat(StringFormatFlags.NoWrap) With {.LineAlignment = StringAlignment.Center}
        ' Left alignment: the area starts at x and runs to the right edge, so x is a left margin.
        Dim area As New Rectangle(x, y, Width - x, TextHeight)
        If a = HorizontalAlignment.Center Then
            format.Alignment = StringAlignment.Center
            ' Center ignores x and centres across the whole width.
            area = New Rectangle(0, y, Width, TextHeight)
        ElseIf a = HorizontalAlignment.Right Then
            format.Alignment = StringAlignment.Far
            ' Right: the area ends x pixels before the right edge, so with Width 200 and x 5 the
            ' text ends near column 195.
            area = New Rectangle(0, y, Width - x, TextHeight)
        End If
        Using brush As New SolidBrush(c)
            G.DrawString(Text, Font, brush, area, format)
        End Using
        format.Dispose()
    End Sub
End Class

''' <summary>
''' Adds form behaviour on top of the painted bitmap: the key colour goes to the form holding the
''' control, and a left press in the top MoveHeight rows drags that form.
''' </summary>
Friend MustInherit Class Theme
    Inherits ThemeContainerControl

    Private _TransparencyKey As Color
    ''' <summary>
    ''' The colour that the form shows through; it is handed to the form that holds the theme.
    ''' </summary>
    Property TransparencyKey As Color
        Get
            Return _TransparencyKey
        End Get
        Set(ByVal value As Color)
            _TransparencyKey = value
            ' ParentForm is Nothing until the control sits on a form, so the value is kept in the
            ' field and applied again from OnParentChanged.
            If ParentForm IsNot Nothing Then ParentForm.TransparencyKey = value
            Invalidate()
        End Set
    End Property

    Private _MoveHeight As Integer
    ''' <summary>
    ''' The top band that holds the title and drags the form.
    ''' </summary>
    Property MoveHeight As Integer
        Get
            Return _MoveHeight
        End Get
        Set(ByVal value As Integer)
            _MoveHeight = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Makes DrawText centre a title in the drag band rather than in the whole control.
    ''' </summary>
    Protected Overrides ReadOnly Property TextHeight As Integer
        Get
            Return _MoveHeight
        End Get
    End Property

    Protected Overrides Sub OnParentChanged(ByVal e As EventArgs)
        ' Setting the property to its own stored value pushes the key to the new form, covering a
        ' key set in the constructor before any form existed.
        TransparencyKey = _TransparencyKey
        MyBase.OnParentChanged(e)
    End Sub

    ' Where the band was pressed, while the form is dragged; Nothing otherwise.
    Private MoveFrom As Point?

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        ' Only a left press inside the band, with a form to move, starts a drag; the point is in
        ' control coordinates.
        If e.Button = MouseButtons.Left AndAlso e.Y < _MoveHeight AndAlso ParentForm IsNot Nothing Then MoveFrom = e.Location
        MyBase.OnMouseDown(e)
    End Sub

    ''' <summary>
    ''' The form moves with the pointer, so the pressed point stays under it.
    ''' </summary>
    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        ' The offset from the pressed point moves the form, and the control moves with it, so the
        ' pressed point comes back under the pointer; a press at (40,10) and a move to (45,12)
        ' shift the form by (5,2).
        If MoveFrom.HasValue Then ParentForm.Location += New Size(e.X - MoveFrom.Value.X, e.Y - MoveFrom.Value.Y)
        MyBase.OnMouseMove(e)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        ' A release of any button ends the drag.
        MoveFrom = Nothing
        MyBase.OnMouseUp(e)
    End Sub
End Class

''' <summary>
''' Tracks the pointer as a MouseState that PaintHook reads; each setting invalidates, so the look
''' follows enter, press, release and leave.
''' </summary>
Friend MustInherit Class ThemeControl
    Inherits ThemeContainerControl

    Private _MouseState As MouseState
    Property MouseState As MouseState
        Get
            Return _MouseState
        End Get
        Set(ByVal value As MouseState)
            _MouseState = value
            Invalidate()
        End Set
    End Property

    Property Image As Image

    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        ' MouseState.Over resolves to the enum member, and the property setter repaints.
        MouseState = MouseState.Over
        MyBase.OnMouseEnter(e)
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MouseState = MouseState.Down
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        ' A release sets Over wherever the pointer is; only OnMouseLeave sets None.
        MouseState = MouseState.Over
        MyBase.OnMouseUp(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        MouseState = MouseState.None
        MyBase.OnMouseLeave(e)
    End Sub
End Class

#End Region

#Region " Youtube "

''' <summary>
''' Window frame: white with a grey inner panel below a grey-to-white title band, and the title
''' drawn with the chosen alignment.
''' </summary>
Friend Class YoutubeTheme
    Inherits Theme

    Sub New()
        ' The corners are painted in this key colour, so those four pixels show through the form.
        TransparencyKey = Color.Fuchsia
        MoveHeight = 25
    End Sub

    Private _TitleAlign As HorizontalAlignment
    Public Property TitleAlign() As HorizontalAlignment
        Get
            Return _TitleAlign
        End Get
        Set(ByVal value As HorizontalAlignment)
            _TitleAlign = value
            Invalidate()
        End Set
    End Property

    Private P1, P2 As Pen

    ''' <summary>
    ''' Each step paints over the one before: clear, panel, band, title, borders, and the corners
    ''' last.
    ''' </summary>
    Public Overrides Sub PaintHook()
        P1 = New Pen(Color.FromArgb(220, 219, 219))
        P2 = New Pen(Color.FromArgb(225, 225, 225))

        Dim TitleColor As Color = Color.Black

        G.Clear(Color.White)

        Using brush As New SolidBrush(Color.FromArgb(224, 224, 224))
            ' The panel starts below the band, with 14 pixels at the left, 16 at the right and 10
            ' at the bottom; for 300 by 200 it covers x 14 to 283 and y 25 to 189.
            G.FillRectangle(brush, 14, MoveHeight, Width - 30, Height - MoveHeight - 10)
        End Using
        DrawGradient(Color.FromArgb(220, 220, 220), Color.White, 0, -12, Width, MoveHeight, 90)

        ' Each branch passes margin 5, which only the Left and Right alignments use.
        If _TitleAlign = HorizontalAlignment.Center Then
            DrawText(HorizontalAlignment.Center, TitleColor, 5)
        ElseIf _TitleAlign = HorizontalAlignment.Left Then
            DrawText(HorizontalAlignment.Left, TitleColor, 5)
        ElseIf _TitleAlign = HorizontalAlignment.Right Then
            DrawText(HorizontalAlignment.Right, TitleColor, 5)
        End If

        DrawBorders(P2, P1, ClientRectangle)
        DrawCorners(Color.Fuchsia, ClientRectangle)
        P1.Dispose()
        P2.Dispose()
    End Sub
End Class

#End Region

#Region " Button "

Friend Class Button
    Inherits ThemeControl

    Private P2, P11, P12 As Pen
    ''' <summary>
    ''' Draws a base face first; only the Over and Down states repaint parts of it.
    ''' </summary>
    Public Overrides Sub PaintHook()
        P2 = New Pen(Color.FromArgb(205, 205, 205))
        P11 = New Pen(Color.FromArgb(225, 225, 225))
        P12 = New Pen(Color.FromArgb(200, 200, 200))

        G.Clear(Color.FromArgb(240, 240, 240))

        DrawGradient(Color.FromArgb(250, 250, 250), Color.FromArgb(247, 248, 248), 0, 0, Width, 3, 90)
        ' This gradient spans 275 rows from the top, so a 23-pixel button reaches only about 8
        ' percent of the way toward black at its last row.
        DrawGradient(Color.FromArgb(248, 248, 248), Color.FromArgb(0, 0, 0), 0, 0, Width, 275, 90)

        DrawBorders(P11, P12, ClientRectangle)
        Select Case MouseState
            Case MouseState.Over
                DrawGradient(Color.FromArgb(250, 250, 250), Color.FromArgb(247, 248, 248), 0, 0, Width, 20, 90)
                DrawGradient(Color.FromArgb(248, 248, 248), Color.FromArgb(0, 0, 0), 0, 0, Width, 250, 90)

                DrawBorders(P2, P11, ClientRectangle)
                DrawText(HorizontalAlignment.Center, Color.Red, 0)
            Case MouseState.Down
                ' Down shades the top half starting 3 rows above the bitmap; at Height 24 that is
                ' rows -3 to 8, of which rows 0 to 8 show.
                Dim G1 As New Rectangle(0, -3, Width, Height \ 2)
                Dim lg As New Drawing2D.LinearGradientBrush(G1, Color.FromArgb(238, 238, 238), Color.FromArgb(240, 240, 240), 90)
                G.FillRectangle(lg, G1)
                lg.Dispose()

                Using outer As New Pen(Color.FromArgb(240, 240, 240)), inner As New Pen(Color.FromArgb(190, 190, 190))
                    DrawBorders(outer, inner, ClientRectangle)
                End Using
                DrawText(HorizontalAlignment.Center, Color.Gray, 0)
        End Select

        ' The corner pixels take the background grey so the border's corners look cut.
        DrawCorners(Color.FromArgb(240, 240, 240), ClientRectangle)
        ' The Over case already drew a red caption, so the grey one is drawn for every other
        ' state.
        If MouseState <> MouseState.Over Then DrawText(HorizontalAlignment.Center, Color.Gray, 0)
        P2.Dispose()
        P11.Dispose()
        P12.Dispose()

    End Sub
End Class

#End Region

#Region " Checkbox "

''' <summary>
''' Check box: a 15-pixel box at the left holds a red square when checked, the caption follows at x
''' 17, and a click toggles the state.
''' </summary>
Friend Class Checkbox
    Inherits ThemeControl

    Sub New()
        Size = New Size(90, 15)
        MinimumSize = New Size(16, 16)
        ' The minimum and maximum pin the height at 16 and keep the width between 16 and 600.
        MaximumSize = New Size(600, 16)
        CheckedState = False
    End Sub

    Private _CheckedState As Boolean
    Public Property CheckedState() As Boolean
        Get
            Return _CheckedState
        End Get
        Set(ByVal v As Boolean)
            _CheckedState = v
            Invalidate()
        End Set
    End Property

    Private P1, P2 As Pen
    Public Overrides Sub PaintHook()

        P1 = New Pen(Color.FromArgb(250, 250, 250))
        P2 = New Pen(Color.FromArgb(160, 160, 160))

        G.Clear(Color.FromArgb(224, 224, 224))

        Select Case CheckedState

            Case False
                DrawGradient(Color.FromArgb(215, 215, 215), Color.FromArgb(220, 220, 220), 0, 0, 15, 15, 90)

            Case True
                ' The checked square is inset 3 pixels and is 9 by 9, covering pixels 3 to 11 on
                ' both axes.
                DrawGradient(Color.FromArgb(160, 26, 26), Color.FromArgb(143, 16, 16), 3, 3, 9, 9, 90)
        End Select

        G.DrawRectangle(P2, 0, 0, 14, 14)
        G.DrawRectangle(P1, 1, 1, 12, 12)

        DrawText(HorizontalAlignment.Left, Color.Black, 17, 0)
        P1.Dispose()
        P2.Dispose()
    End Sub

    ''' <summary>
    ''' Toggles through the property, so each click also repaints.
    ''' </summary>
    Sub changeCheck() Handles Me.Click

        Select Case CheckedState

            Case False
                CheckedState = True

            Case True
                CheckedState = False
        End Select

    End Sub

End Class

#End Region

#Region " Progress Bar "

''' <summary>
''' Bar filled in proportion to Value over Maximum, with a two-tone red fill on a dark background.
''' </summary>
Friend Class ProgressBar
    Inherits ThemeControl

    Sub New()
        MyBase.New()
    End Sub

    Private _Maximum As Integer = 100
    Property Maximum() As Integer
        Get
            Return _Maximum
        End Get
        Set(ByVal v As Integer)
            ' Maximum never drops below 1, so the fill ratio has no zero divisor; lowering it
            ' below Value pulls Value down with it.
            If v < 1 Then v = 1
            If v < _Value Then _Value = v
            _Maximum = v
            Invalidate()
        End Set
    End Property

    Private _Value As Integer
    Property Value() As Integer
        Get
            Return _Value
        End Get
        Set(ByVal v As Integer)
            If v > _Maximum Then v = _Maximum
            _Value = v
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' These pens and brushes belong to the control and are reused on every paint.
    ''' </summary>
    Private Border As New Pen(Color.FromArgb(90, 90, 90))
    Private UpperColor As New SolidBrush(Color.FromArgb(168, 26, 26))
    Private LowerColor As New SolidBrush(Color.FromArgb(143, 16, 16))

    Public Overrides Sub PaintHook()
        DrawGradient(Color.FromArgb(70, 70, 70), Color.FromArgb(60, 60, 60), 0, 0, Width, 60, 90)
        ' The fill width is Value / Maximum of Width, rounded by CInt, so Value 30, Maximum 100
        ' and Width 200 give 60 pixels; the upper brush then repaints the top half.
        G.FillRectangle(LowerColor, 1, 1, CInt(_Value / _Maximum * Width), Height - 2)
        G.FillRectangle(UpperColor, 1, 1, CInt(_Value / _Maximum * Width), (Height - 2) \ 2)
        G.DrawRectangle(Border, 0, 0, Width - 1, Height - 1)
        Using outer As New Pen(Color.FromArgb(200, 200, 200)), inner As New Pen(Color.FromArgb(240, 240, 240))
            ' These two borders are drawn over the dark outline, replacing its outer line and
            ' adding one inside it.
            DrawBorders(outer, inner, ClientRectangle)
        End Using
        DrawCorners(Color.FromArgb(224, 224, 224), ClientRectangle)
    End Sub

End Class

#End Region

#End Region

''' <summary>
''' Pointer states stored in a byte; ThemeControl itself sets only None, Over and Down.
''' </summary>
Friend Enum MouseState As Byte
    None = 0
    Over = 1
    Down = 2
    Block = 3
End Enum
