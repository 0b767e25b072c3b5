' Stands in for the menu painter of the third-party vbWindowsUI library: it owner-draws the
' MenuItems it is given (the designer sets their OwnerDraw) with their text, shortcut and the image
' at their index in ImageList (-1 for none) in a left margin, and an arrow on items that open a
' submenu; "-" items are drawn as separators.
Public Class VSNetMenuProvider
    Inherits Component

    Private Const Margen As Integer = 24
    Private ReadOnly _indices As New Dictionary(Of MenuItem, Integer)

    Public Sub New(ByVal container As IContainer)
        container.Add(Me)
    End Sub

    Public Property ImageList() As ImageList

    Public Sub SetImageIndex(ByVal menuItem As MenuItem, ByVal index As Integer)
        If Not _indices.ContainsKey(menuItem) Then
            AddHandler menuItem.MeasureItem, AddressOf Medir
            AddHandler menuItem.DrawItem, AddressOf Dibujar
        End If
        _indices(menuItem) = index
    End Sub

    Private Shared Function EnBarra(ByVal item As MenuItem) As Boolean
        Return TypeOf item.Parent Is MainMenu
    End Function

    Private Shared Function TextoAtajo(ByVal item As MenuItem) As String
        If Not item.ShowShortcut OrElse item.Shortcut = Shortcut.None Then Return ""
        Return TypeDescriptor.GetConverter(GetType(Keys)).ConvertToString(CType(item.Shortcut, Keys))
    End Function

    Private Sub Medir(ByVal sender As Object, ByVal e As MeasureItemEventArgs)
        Dim item As MenuItem = CType(sender, MenuItem)
        If Not item.Visible Then
            e.ItemHeight = 0
            Return
        End If
        Dim fuente As Font = SystemInformation.MenuFont
        Dim ancho As Integer = CInt(e.Graphics.MeasureString(item.Text, fuente).Width)
        If EnBarra(item) Then
            e.ItemWidth = ancho
            e.ItemHeight = SystemInformation.MenuHeight
        ElseIf item.Text = "-" Then
            e.ItemWidth = Margen
            e.ItemHeight = 5
        Else
            Dim atajo As String = TextoAtajo(item)
            If atajo <> "" Then ancho += 16 + CInt(e.Graphics.MeasureString(atajo, fuente).Width)
            e.ItemWidth = Margen + ancho + 28
            e.ItemHeight = Math.Max(22, fuente.Height + 6)
        End If
    End Sub

    Private Sub Dibujar(ByVal sender As Object, ByVal e As DrawItemEventArgs)
        Dim item As MenuItem = CType(sender, MenuItem)
        If Not item.Visible Then Return
        Dim r As Rectangle = e.Bounds
        Dim marcado As Boolean = (e.State And DrawItemState.Selected) = DrawItemState.Selected AndAlso item.Enabled
        Dim colorTexto As Color = If(Not item.Enabled, SystemColors.GrayText, If(marcado, SystemColors.HighlightText, SystemColors.MenuText))

        Using fondo As New SolidBrush(SystemColors.Menu)
            e.Graphics.FillRectangle(fondo, r)
        End Using
        If Not EnBarra(item) Then
            Using banda As New SolidBrush(SystemColors.ControlLight)
                e.Graphics.FillRectangle(banda, r.Left, r.Top, Margen, r.Height)
            End Using
        End If
        If item.Text = "-" Then
            e.Graphics.DrawLine(SystemPens.ControlDark, r.Left + Margen + 2, r.Top + r.Height \ 2, r.Right, r.Top + r.Height \ 2)
            Return
        End If
        If marcado Then
            e.Graphics.FillRectangle(SystemBrushes.Highlight, r.Left + 1, r.Top + 1, r.Width - 2, r.Height - 2)
        End If

        ' A menu merged from an MDI child is drawn through copies of its items, which keep no index.
        Dim indice As Integer = -1
        _indices.TryGetValue(item, indice)
        If Not EnBarra(item) AndAlso ImageList IsNot Nothing AndAlso indice >= 0 AndAlso indice < ImageList.Images.Count Then
            Dim imagen As Image = ImageList.Images(indice)
            Dim p As New Point(r.Left + (Margen - imagen.Width) \ 2, r.Top + (r.Height - imagen.Height) \ 2)
            If item.Enabled Then
                e.Graphics.DrawImage(imagen, p)
            Else
                ControlPaint.DrawImageDisabled(e.Graphics, imagen, p.X, p.Y, SystemColors.Menu)
            End If
        End If

        Using formato As New StringFormat
            formato.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show
            formato.LineAlignment = StringAlignment.Center
            Using pincel As New SolidBrush(colorTexto)
                If EnBarra(item) Then
                    formato.Alignment = StringAlignment.Center
                    e.Graphics.DrawString(item.Text, SystemInformation.MenuFont, pincel, r, formato)
                Else
                    Dim texto As New RectangleF(r.Left + Margen + 4, r.Top, r.Width - Margen - 12, r.Height)
                    e.Graphics.DrawString(item.Text, SystemInformation.MenuFont, pincel, texto, formato)
                    formato.Alignment = StringAlignment.Far
                    e.Graphics.DrawString(TextoAtajo(item), SystemInformation.MenuFont, pincel, texto, formato)
                    If item.IsParent Then
                        Dim medio As Integer = r.Top + r.Height \ 2
                        e.Graphics.FillPolygon(pincel, New Point() {New Point(r.Right - 10, medio - 4), New Point(r.Right - 6, medio), New Point(r.Right - 10, medio + 4)})
                    End If
                End If
            End Using
        End Using
    End Sub
End Class
