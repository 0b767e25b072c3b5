' Stands in for the third-party colour picker control (LaMarvin.Windows.Forms.ColorPicker): a
' swatch of Color, with the colour's name on it when TextDisplayed; a click opens a ColorDialog.
' ColorChanged is raised whenever Color takes a new value, from the dialog or from code.
Public Class ColorPicker
    Inherits Control

    Private _color As Color = Color.Empty
    Private _textDisplayed As Boolean = True

    Public Event ColorChanged As EventHandler

    Public Sub New()
        SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
    End Sub

    Public Property Color() As Color
        Get
            Return _color
        End Get
        Set(ByVal value As Color)
            If value = _color Then Return
            _color = value
            Invalidate()
            RaiseEvent ColorChanged(Me, EventArgs.Empty)
        End Set
    End Property

    Public Property TextDisplayed() As Boolean
        Get
            Return _textDisplayed
        End Get
        Set(ByVal value As Boolean)
            _textDisplayed = value
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim r As New Rectangle(0, 0, Width - 1, Height - 1)
        Using relleno As New SolidBrush(_color)
            e.Graphics.FillRectangle(relleno, r)
        End Using
        e.Graphics.DrawRectangle(SystemPens.ControlDark, r)
        If _textDisplayed Then
            TextRenderer.DrawText(e.Graphics, _color.Name, Font, r, ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
        End If
        MyBase.OnPaint(e)
    End Sub

    Protected Overrides Sub OnClick(ByVal e As EventArgs)
        MyBase.OnClick(e)
        Using dialogo As New ColorDialog
            dialogo.Color = _color
            If dialogo.ShowDialog(FindForm()) = DialogResult.OK Then
                Color = ConNombre(dialogo.Color)
            End If
        End Using
    End Sub

    ''' <summary>The forms save Color.Name and read it back with Color.FromName, so a picked
    ''' colour that matches a named colour is given as that named colour.</summary>
    Private Shared Function ConNombre(ByVal elegido As Color) As Color
        For Each conocido As KnownColor In [Enum].GetValues(GetType(KnownColor))
            Dim c As Color = Color.FromKnownColor(conocido)
            If Not c.IsSystemColor AndAlso c.ToArgb() = elegido.ToArgb() Then Return c
        Next
        Return elegido
    End Function
End Class
