''' <summary>
''' A lamp with a caption: the lamp is filled with IndicatorColor while IndicatorState is True.
''' The setters only invalidate, so they may be called from any thread.
''' </summary>
Public Class BoolIndicator
    Inherits Control

    Private mIndicatorState As Boolean
    Private mIndicatorColor As Color = Color.LimeGreen
    Private mIndicatorText As String = ""

    Public Sub New()
        ' UserPaint with double buffering draws everything in OnPaint. ResizeRedraw repaints on
        ' resize because the lamp size follows the height.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
    End Sub

    Public Property IndicatorState As Boolean
        Get
            Return mIndicatorState
        End Get
        Set(value As Boolean)
            ' Setting the same state again causes no repaint.
            If mIndicatorState = value Then Exit Property
            mIndicatorState = value
            Me.Invalidate()
        End Set
    End Property

    Public Property IndicatorColor As Color
        Get
            Return mIndicatorColor
        End Get
        Set(value As Color)
            mIndicatorColor = value
            Me.Invalidate()
        End Set
    End Property

    Public Property IndicatorText As String
        Get
            Return mIndicatorText
        End Get
        Set(value As String)
            mIndicatorText = value
            Me.Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        ' The lamp diameter is the height less a 2-pixel margin on each side, with a minimum of 4.
        ' For example, a height of 20 gives d = 16, with the lamp at (2, 2).
        Dim d As Integer = Math.Max(Me.ClientSize.Height - 4, 4)
        Dim Lamp As New Rectangle(2, (Me.ClientSize.Height - d) \ 2, d, d)
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        ' While off, the lamp is filled with ControlLight instead of IndicatorColor.
        Using b As New SolidBrush(If(mIndicatorState, mIndicatorColor, SystemColors.ControlLight))
            e.Graphics.FillEllipse(b, Lamp)
        End Using
        e.Graphics.DrawEllipse(SystemPens.ControlDark, Lamp)
        ' The caption starts 4 pixels right of the lamp and is centred vertically by font height.
        TextRenderer.DrawText(e.Graphics, mIndicatorText, Me.Font, New Point(Lamp.Right + 4, (Me.ClientSize.Height - Me.Font.Height) \ 2), Me.ForeColor)
    End Sub

End Class
