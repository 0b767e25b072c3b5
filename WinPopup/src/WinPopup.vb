''' <summary>
''' Notice box placed on a form (bottom right in the designers, hidden). Principal.Mensaje fills
''' WinPopupTitulo and WinPopupMensaje and sets WinPopupAutoShow to show it. With
''' WinPopupAutoHide it goes away after a few seconds; with WinPopupGosth it first fades out,
''' one colour step every WinPopupGosthSpeed milliseconds (colour steps, since Mono has no
''' per-control opacity).
''' </summary>
Public Class WinPopup
    Inherits Control

    ' How long the notice stays before it hides or starts to fade.
    Private Const TiempoVisible As Integer = 4000
    Private Const PasosGosth As Integer = 20

    Private mTitulo As String = ""
    Private mMensaje As String = ""
    Private mAutoShow As Boolean
    Private mAutoHide As Boolean
    Private mGosth As Boolean
    Private mGosthSpeed As Integer = 25

    Private WithEvents reloj As New Timer()
    Private pasoGosth As Integer = -1

    Public Sub New()
        MyBase.New()
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
    End Sub

    Public Property WinPopupTitulo() As String
        Get
            Return mTitulo
        End Get
        Set(ByVal value As String)
            mTitulo = If(value, "")
            Invalidate()
        End Set
    End Property

    Public Property WinPopupMensaje() As String
        Get
            Return mMensaje
        End Get
        Set(ByVal value As String)
            mMensaje = If(value, "")
            Invalidate()
        End Set
    End Property

    ''' <summary>Setting True shows the notice now (again, if it is already shown).</summary>
    Public Property WinPopupAutoShow() As Boolean
        Get
            Return mAutoShow
        End Get
        Set(ByVal value As Boolean)
            mAutoShow = value
            If value Then Mostrar()
        End Set
    End Property

    Public Property WinPopupAutoHide() As Boolean
        Get
            Return mAutoHide
        End Get
        Set(ByVal value As Boolean)
            mAutoHide = value
        End Set
    End Property

    Public Property WinPopupGosth() As Boolean
        Get
            Return mGosth
        End Get
        Set(ByVal value As Boolean)
            mGosth = value
        End Set
    End Property

    ''' <summary>Milliseconds between fade steps.</summary>
    Public Property WinPopupGosthSpeed() As Integer
        Get
            Return mGosthSpeed
        End Get
        Set(ByVal value As Integer)
            mGosthSpeed = value
        End Set
    End Property

    Private Sub Mostrar()
        reloj.Stop()
        pasoGosth = -1
        Visible = True
        BringToFront()
        Invalidate()
        If mAutoHide Then
            reloj.Interval = TiempoVisible
            reloj.Start()
        End If
    End Sub

    Private Sub reloj_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles reloj.Tick
        ' Principal.Mensaje sets WinPopupGosth after showing, so it is read when the time is up.
        If pasoGosth < 0 AndAlso mGosth Then
            pasoGosth = 0
            reloj.Interval = Math.Max(1, mGosthSpeed)
            Return
        End If
        If pasoGosth >= 0 AndAlso pasoGosth < PasosGosth Then
            pasoGosth += 1
            Invalidate()
            Return
        End If
        reloj.Stop()
        pasoGosth = -1
        Visible = False
    End Sub

    ' Blends a colour towards the parent's background as the fade goes on.
    Private Function Desvanecer(ByVal color As Color) As Color
        If pasoGosth <= 0 Then Return color
        Dim fondo As Color = If(Parent IsNot Nothing, Parent.BackColor, SystemColors.Control)
        Dim f As Double = pasoGosth / PasosGosth
        Return Color.FromArgb(CInt(color.R + (CInt(fondo.R) - color.R) * f), _
                              CInt(color.G + (CInt(fondo.G) - color.G) * f), _
                              CInt(color.B + (CInt(fondo.B) - color.B) * f))
    End Function

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        Dim fondo As Color = Desvanecer(BackColor)
        Dim texto As Color = Desvanecer(ForeColor)
        Using pincel As New SolidBrush(fondo)
            g.FillRectangle(pincel, ClientRectangle)
        End Using
        Using lapiz As New Pen(Desvanecer(SystemColors.ControlDarkDark))
            g.DrawRectangle(lapiz, 0, 0, Width - 1, Height - 1)
        End Using
        Using negrita As New Font(Font, FontStyle.Bold)
            Dim alto As Integer = negrita.Height + 6
            TextRenderer.DrawText(g, mTitulo, negrita, New Rectangle(6, 3, Width - 12, alto), texto, TextFormatFlags.Left Or TextFormatFlags.EndEllipsis)
            TextRenderer.DrawText(g, mMensaje, Font, New Rectangle(6, alto + 3, Width - 12, Height - alto - 9), texto, TextFormatFlags.Left Or TextFormatFlags.WordBreak)
        End Using
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then reloj.Dispose()
        MyBase.Dispose(disposing)
    End Sub

End Class
