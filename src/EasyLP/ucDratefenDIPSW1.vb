''' <summary>
''' Draws an eight-switch DIP block from the low eight bits of value, and a click flips one bit
''' through the value setter, which repaints. Switch i spans Width \ 8 pixels, so at Width 80 a
''' click at X 25 toggles bit 2. A click in any leftover strip at the right gives index 8 or more
''' and does nothing.
''' </summary>
Public Class ucDratefenDIPSW1
    Private mValue As Integer

    Public Property value As Integer
        Get
            Return mValue
        End Get
        Set(v As Integer)
            mValue = v
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim w As Integer = Width \ 8
        Dim h As Integer = Height - 16
        For i As Integer = 0 To 7
            Dim r As New Rectangle(i * w + 3, 3, w - 6, h - 3)
            e.Graphics.FillRectangle(Brushes.White, r)
            ' switch i+1 is ON (lever up) when bit i is set
            Dim y As Integer = If(((mValue >> i) And 1) = 1, r.Y + 2, r.Y + r.Height \ 2)
            e.Graphics.FillRectangle(Brushes.DimGray, r.X + 2, y, r.Width - 4, r.Height \ 2 - 2)
            e.Graphics.DrawString(CStr(i + 1), Font, Brushes.White, r.X, h + 1)
        Next
    End Sub

    Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
        MyBase.OnMouseClick(e)
        Dim i As Integer = e.X \ (Width \ 8)
        If i < 8 Then value = mValue Xor (1 << i)
    End Sub
End Class
