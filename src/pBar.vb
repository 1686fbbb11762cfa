Imports System.Drawing.Drawing2D

''' <summary>
''' Progress bar of a download row. The part Value/Maximum of its width is filled with a gradient
''' from GradientColor1 to GradientColor2; the Image and the Text in ForeColor stand over it.
''' </summary>
Public Class pBar
    Inherits Control

    Public Property GradientColor1 As Color = Color.Lime
    Public Property GradientColor2 As Color = Color.White
    Public Property Image As Image
    Public Property Maximum As Integer = 100
    Public Property NoRounding As Boolean
    Dim Value_ As Integer

    Public Sub New()
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
    End Sub

    Public Property Value As Integer
        Get
            Return Value_
        End Get
        Set(value As Integer)
            Value_ = value
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnTextChanged(e As EventArgs)
        MyBase.OnTextChanged(e)
        Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        Dim bar As New Rectangle(0, 0, Width - 1, Height - 1)
        g.SmoothingMode = SmoothingMode.AntiAlias
        Using track As New GraphicsPath, back As New SolidBrush(Color.FromArgb(64, 64, 64)), fill As New LinearGradientBrush(ClientRectangle, GradientColor1, GradientColor2, LinearGradientMode.Vertical)
            If NoRounding Then
                track.AddRectangle(bar)
            Else
                ' Corners of a 6 pixel diameter.
                track.AddArc(bar.Left, bar.Top, 6, 6, 180, 90)
                track.AddArc(bar.Right - 6, bar.Top, 6, 6, 270, 90)
                track.AddArc(bar.Right - 6, bar.Bottom - 6, 6, 6, 0, 90)
                track.AddArc(bar.Left, bar.Bottom - 6, 6, 6, 90, 90)
                track.CloseFigure()
            End If
            g.FillPath(back, track)
            ' The filled part is the same shape, cut at Value/Maximum of the width.
            g.SetClip(New Rectangle(0, 0, Width * Value \ Maximum, Height))
            g.FillPath(fill, track)
            g.ResetClip()
        End Using
        If Image IsNot Nothing Then g.DrawImage(Image, 2, (Height - Image.Height) \ 2)
        ' A dark shadow keeps the text readable over the light end of the gradient.
        TextRenderer.DrawText(g, Text, Font, New Rectangle(1, 1, Width, Height), Color.Black, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
        TextRenderer.DrawText(g, Text, Font, ClientRectangle, ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
    End Sub
End Class
