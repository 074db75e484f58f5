''' <summary>
''' A progress bar that writes TextString over the bar. A Value past Maximum draws a full bar.
''' </summary>
Public Class UserNewProgressBar
    Inherits UserControl

    Dim _Maximum As Int32 = 100
    Dim _Value As Int32 = 0
    Dim _TextString As String = ""

    Public Sub New()
        ' Painting is done entirely in OnPaint with double buffering, so the repaints requested by
        ' each setter do not flicker. ResizeRedraw repaints the whole control on resize, because
        ' the fill width follows Width.
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
    End Sub

    Public Property Maximum() As Int32
        Get
            Return _Maximum
        End Get
        Set(Value As Int32)
            _Maximum = Value
            Invalidate()
        End Set
    End Property

    Public Property Value() As Int32
        Get
            Return _Value
        End Get
        Set(Value As Int32)
            _Value = Value
            Invalidate()
        End Set
    End Property

    Public Property TextString() As String
        Get
            Return _TextString
        End Get
        Set(Value As String)
            _TextString = Value
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        e.Graphics.Clear(SystemColors.Control)
        Dim Dolia As Double = 0
        ' Value is clamped to 0..Maximum before the division, and VB's / gives a Double. So Value
        ' 30 with Maximum 120 on a 200-pixel-wide bar gives 0.25 and fills 50 pixels. A Maximum of
        ' 0 or less leaves the bar empty instead of dividing by zero.
        If _Maximum > 0 Then Dolia = Math.Min(Math.Max(_Value, 0), _Maximum) / _Maximum
        e.Graphics.FillRectangle(SystemBrushes.Highlight, 0, 0, CInt(Width * Dolia), Height)
        e.Graphics.DrawRectangle(SystemPens.ControlDark, 0, 0, Width - 1, Height - 1)
        TextRenderer.DrawText(e.Graphics, _TextString, Font, ClientRectangle, ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
    End Sub

End Class
