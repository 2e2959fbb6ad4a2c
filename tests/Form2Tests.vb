''' <summary>
''' Checks that Form2 opens with 224 numbered buttons of equal size at their designer positions,
''' scaled for the current font, and that tab order walks them row by row. Each test builds its own
''' form and disposes of it at the end.
''' </summary>
Public Class Form2Tests

    <Fact>
    Public Sub OpensWithTheGridOfButtons()
        Using form As New Form2()
            ' The form scales itself from the designer's 6x13 font to the one it gets (AutoScaleMode.Font).
            Dim scaleX = form.CurrentAutoScaleDimensions.Width / 6, scaleY = form.CurrentAutoScaleDimensions.Height / 13
            ' Maps a designer coordinate to where the form should place it after scaling. With a
            ' 12x26 font both factors are 2, so (3, 6) becomes (6, 12).
            Dim designed = Function(x As Integer, y As Integer) New Point(CInt(x * scaleX), CInt(y * scaleY))
            Assert.Equal("Form2", form.Text)
            Assert.Equal(New Size(designed(993, 607)), form.ClientSize)
            Assert.Equal(224, form.Controls.OfType(Of Button)().Count())
            For i = 1 To 224
                ' Looks each button up by name, so a missing name gives Nothing and the next line
                ' throws instead of failing an assertion.
                Dim button = form.Controls("Button" & i)
                Assert.Equal("Button" & i, button.Text)
                Assert.Equal(New Size(designed(56, 37)), button.Size)
            Next
            ' The corners show that the numbering snakes. Row one runs from Button1 on the left to
            ' Button16 on the right. Row two starts at the right with Button17 and ends at the
            ' left with Button32. The last row runs from Button209 on the right to Button224 on
            ' the left.
            Assert.Equal(designed(3, 6), form.Button1.Location)
            Assert.Equal(designed(933, 6), form.Button16.Location)
            Assert.Equal(designed(933, 49), form.Button17.Location)
            Assert.Equal(designed(3, 49), form.Button32.Location)
            Assert.Equal(designed(3, 565), form.Button224.Location)
            Assert.Equal(designed(933, 565), form.Button209.Location)
        End Using
    End Sub

    <Fact>
    Public Sub TabWalksTheGridRowByRow()
        Using form As New Form2()
            ' Tab order must follow reading order (top, then left), not the snaking button
            ' numbers.
            Dim expected = form.Controls.OfType(Of Button)().OrderBy(Function(b) b.Top).ThenBy(Function(b) b.Left).ToList()
            Dim walked As New List(Of Control)
            Dim current As Control = Nothing
            For i = 1 To 224
                ' Starting from Nothing gives the first control in tab order, and each later call
                ' moves one step forward.
                current = form.GetNextControl(current, True)
                walked.Add(current)
            Next
            Assert.Equal(expected, walked)
            ' The right end of row one tabs to the left end of row two, which is Button32 rather
            ' than Button17, and tabbing backwards returns.
            Assert.Same(form.Button32, form.GetNextControl(form.Button16, True))
            Assert.Same(form.Button16, form.GetNextControl(form.Button32, False))
        End Using
    End Sub

End Class
