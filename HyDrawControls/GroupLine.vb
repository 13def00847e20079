''' <summary>A group separator: a caption followed by a horizontal rule to the right edge.</summary>
Public Class GroupLine
    Inherits Control

    ''' <summary>
    ''' Each of the three fields is read by OnPaint, and the matching setter invalidates the control
    ''' so the change shows on the next paint.
    ''' </summary>
    Private mvarCaption As String = ""
    Private mvarLineColor As Color = SystemColors.ControlDark
    Private mvarTextColor As Color = SystemColors.ControlText

    Public Sub New()
        ' ResizeRedraw repaints the whole control on every resize, so the rule always reaches the
        ' new right edge; OptimizedDoubleBuffer avoids flicker while it does.
        SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
    End Sub

    Public Property Caption As String
        Get
            Return mvarCaption
        End Get
        Set(value As String)
            mvarCaption = value
            Invalidate()
        End Set
    End Property

    Public Property LineColor As Color
        Get
            Return mvarLineColor
        End Get
        Set(value As Color)
            mvarLineColor = value
            Invalidate()
        End Set
    End Property

    Public Property TextColor As Color
        Get
            Return mvarTextColor
        End Get
        Set(value As Color)
            mvarTextColor = value
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim textSize As Size = TextRenderer.MeasureText(e.Graphics, mvarCaption, Font)
        ' Centres the caption vertically with integer division: a control 20 high and text 13 high
        ' give a top of (20 - 13) \ 2 = 3.
        TextRenderer.DrawText(e.Graphics, mvarCaption, Font, New Point(0, (Height - textSize.Height) \ 2), mvarTextColor)
        Dim y As Integer = Height \ 2
        Using pen As New Pen(mvarLineColor)
            ' The rule starts 4 pixels after the measured caption width, so a caption 60 wide
            ' gives a line from x = 64 to Width at half the height.
            e.Graphics.DrawLine(pen, textSize.Width + 4, y, Width, y)
        End Using
    End Sub
End Class
