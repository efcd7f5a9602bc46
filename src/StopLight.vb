''' <summary>
''' A small round light: green when TrueFalse is True, red when False.
''' </summary>
Public Class StopLight
    Inherits UserControl
    Private _truefalse As Boolean

    Public Property TrueFalse() As Boolean
        Get
            Return _truefalse
        End Get
        Set(ByVal value As Boolean)
            _truefalse = value
            ' Queues a repaint so the new colour shows.
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        ' The circle is inset one pixel from the top-left. A 20 by 30 control gives side 18, drawn
        ' from (1,1) to (19,19).
        Dim side = Math.Min(Width, Height) - 2
        Using brush As New SolidBrush(If(_truefalse, Color.LimeGreen, Color.Red))
            e.Graphics.FillEllipse(brush, 1, 1, side, side)
        End Using
    End Sub
End Class
