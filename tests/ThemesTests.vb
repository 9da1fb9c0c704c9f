Imports System.Reflection

Public Class ThemesTests

    ''' <summary>
    ''' What the control paints, through OnPaint and its PaintHook.
    ''' </summary>
    Private Shared Function Draw(ByVal c As Control) As Bitmap
        ' The bitmap has the control's own size, so pixel positions are in the control's
        ' coordinates.
        Dim b As New Bitmap(c.Width, c.Height)
        c.DrawToBitmap(b, New Rectangle(0, 0, c.Width, c.Height))
        Return b
    End Function

    ''' <summary>
    ''' The scan goes column by column and collects every point that match accepts, which gives
    ''' callers the extent of what was drawn.
    ''' </summary>
    Private Shared Function Pixels(ByVal b As Bitmap, ByVal match As Func(Of Color, Boolean)) As List(Of Point)
        Dim found As New List(Of Point)
        For x As Integer = 0 To b.Width - 1
            For y As Integer = 0 To b.Height - 1
                If match(b.GetPixel(x, y)) Then found.Add(New Point(x, y))
            Next
        Next
        Return found
    End Function

    ''' <summary>
    ''' Red accepts colours whose red channel exceeds green by more than 60, which picks out the
    ''' hover text and the checkbox mark from grey backgrounds.
    ''' </summary>
    Private Shared ReadOnly Red As Func(Of Color, Boolean) = Function(c) c.R - c.G > 60
    ''' <summary>
    ''' Dark accepts any colour whose red channel is below 180. The theme tests use it to find the
    ''' title text.
    ''' </summary>
    Private Shared ReadOnly Dark As Func(Of Color, Boolean) = Function(c) c.R < 180

    <Fact>
    Public Sub ButtonFollowsTheMouseAndDrawsItsTextCentred()
        Dim button As New Button With {.Size = New Size(90, 25), .Text = "open ..."}
        Raise(button, "OnMouseEnter", EventArgs.Empty)
        Assert.Equal(MouseState.Over, button.MouseState)
        Dim over As Bitmap = Draw(button)
        Dim text As List(Of Point) = Pixels(over, Red)
        Assert.NotEmpty(text)
        ' Text is centred when its leftmost and rightmost x add up to the width. For example, text
        ' spanning 30 to 60 on a width of 90 gives 30 + 60 - 90 = 0.
        Assert.InRange(text.Min(Function(p) p.X) + text.Max(Function(p) p.X) - button.Width, -2, 2)
        Raise(button, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        Assert.Equal(MouseState.Down, button.MouseState)
        ' Releasing the mouse over the button goes back to Over, not None.
        Raise(button, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        Assert.Equal(MouseState.Over, button.MouseState)
        Raise(button, "OnMouseLeave", EventArgs.Empty)
        Assert.Equal(MouseState.None, button.MouseState)
        ' Once the mouse has left, no red pixels are drawn, so the red text seen above belongs
        ' only to the hover state.
        Assert.Empty(Pixels(Draw(button), Red))
    End Sub

    <Fact>
    Public Sub CheckboxClickTogglesAndRepaintsTheBox()
        Dim box As New Checkbox()
        Raise(box, "OnClick", EventArgs.Empty)
        Assert.True(box.CheckedState)
        ' Pixel (7,7) lies inside the box, which turns red when the box is checked.
        Assert.True(Red(Draw(box).GetPixel(7, 7)))
        Raise(box, "OnClick", EventArgs.Empty)
        Assert.False(box.CheckedState)
        Assert.False(Red(Draw(box).GetPixel(7, 7)))
    End Sub

    <Fact>
    Public Sub ProgressBarClampsAndFillsValueOverMaximum()
        Dim bar As New ProgressBar With {.Size = New Size(200, 20)}
        bar.Maximum = 0
        ' A maximum of 0 becomes 1, and a value above the maximum is clamped down to it.
        Assert.Equal(1, bar.Maximum)
        bar.Value = 5
        Assert.Equal(1, bar.Value)
        bar.Maximum = 100
        bar.Value = 50
        Dim b As Bitmap = Draw(bar)
        ' A value of 50 out of 100 fills about half of the 200-pixel width, so x 98 is filled and
        ' x 102 is not.
        Assert.Equal(Color.FromArgb(143, 16, 16).ToArgb(), b.GetPixel(98, 15).ToArgb())
        Assert.NotEqual(Color.FromArgb(143, 16, 16).ToArgb(), b.GetPixel(102, 15).ToArgb())
        bar.Maximum = 20
        ' Lowering the maximum below the current value of 50 pulls the value down to the new
        ' maximum of 20.
        Assert.Equal(20, bar.Value)
    End Sub

    <Fact>
    Public Sub YoutubeThemeGivesItsFormTheKeyTitlesItsBandAndDragsTheForm()
        Dim form As New Form With {.StartPosition = FormStartPosition.Manual, .Location = New Point(100, 100)}
        Dim theme As New YoutubeTheme With {.Size = New Size(300, 200), .Text = "Title"}
        form.Controls.Add(theme)
        ' Adding the theme to a form sets the form's TransparencyKey. The corner is painted with
        ' that colour, so it is see-through.
        Assert.Equal(Color.Fuchsia, form.TransparencyKey)
        Dim b As Bitmap = Draw(theme)
        Assert.Equal(Color.Fuchsia.ToArgb(), b.GetPixel(0, 0).ToArgb())
        Dim title As List(Of Point) = Pixels(b, Dark)
        Assert.InRange(title.Min(Function(p) p.X), 5, 7)
        Assert.InRange(title.Max(Function(p) p.Y), 12, 24)
        Raise(theme, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 30, 10, 0))
        Raise(theme, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 50, 15, 0))
        Raise(theme, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 50, 15, 0))
        ' The drag moved the mouse by (20,5) from (30,10) to (50,15), so the form moves from
        ' (100,100) to (120,105).
        Assert.Equal(New Point(120, 105), form.Location)
        ' A press at y 40 starts no drag, so the form stays where it is.
        Raise(theme, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 30, 40, 0))
        Raise(theme, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 60, 60, 0))
        Assert.Equal(New Point(120, 105), form.Location)
    End Sub

    <Fact>
    Public Sub NoRoundingLeavesTheCornersAndAllowTransparentTakesATransparentBackColor()
        Dim button As New Button With {.Size = New Size(90, 25)}
        ' The private field B is read so that the test can check that resizing replaces it and
        ' disposes it; after that, reading the old bitmap's Width throws.
        Dim before As Bitmap = DirectCast(GetType(ThemeContainerControl).GetField("B", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(button), Bitmap)
        button.Width = 100
        Assert.Throws(Of ArgumentException)(Function() before.Width)
        Assert.Equal(Color.FromArgb(240, 240, 240).ToArgb(), Draw(button).GetPixel(0, 0).ToArgb())
        button.NoRounding = True
        Assert.NotEqual(Color.FromArgb(240, 240, 240).ToArgb(), Draw(button).GetPixel(0, 0).ToArgb())
        ' A transparent BackColor is refused until AllowTransparent has been called.
        Assert.Throws(Of ArgumentException)(Sub() button.BackColor = Color.Transparent)
        button.AllowTransparent()
        button.BackColor = Color.Transparent
        Assert.Equal(Color.Transparent, button.BackColor)
    End Sub
End Class
