' Defines two DataGrid column styles that draw their own cells and use a hidden child control to
' detect edits. The image column reads each cell as a byte array, decodes it and stretches it over
' the cell, drawing "NO" when that fails; the text column draws the cell value as a string. In
' both, SetDataGridInColumn parents the hidden control to the grid, Commit attaches the control's
' change handler, and that handler sets isEditing and reports ColumnStartedEditing. The next
' Commit writes the value back to the row and clears the flag, while Abort clears it and detaches
' the handler. Row heights follow the hidden control's height plus four pixels.
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms


Public Class DataGridImagenColumn
    Inherits DataGridColumnStyle

    ''' <summary>
    ''' MemoryFile and datos hold the stream and bytes of the cell being painted; Paint replaces
    ''' them on each call and nothing else reads them.
    ''' </summary>
    Private MemoryFile As MemoryStream
    Private datos() As Byte
    ''' <summary>
    ''' Never made visible; it only raises the change event that marks the column as editing, and
    ''' its height sizes the rows.
    ''' </summary>
    Private picture As New PictureBox
    ''' <summary>
    ''' Set by the change handler and cleared by Abort and Commit; Commit writes to the row only
    ''' while it is True.
    ''' </summary>
    Private isEditing As Boolean

    Public Sub New()
        picture.Visible = False

    End Sub

    Protected Overrides Sub Abort(ByVal rowNum As Integer)
        isEditing = False
        ' Once detached, image changes stop counting as edits until the next Commit attaches the
        ' handler again.
        RemoveHandler picture.BackgroundImageChanged, _
                       New EventHandler(AddressOf PictureBackgroundImageChanged)
        Invalidate()
    End Sub

    Protected Overrides Function Commit(ByVal dataSource As CurrencyManager, ByVal rowNum As Integer) As Boolean
        ' An empty rectangle collapses the hidden control to zero size.
        picture.Bounds = Rectangle.Empty
        ' Removing before adding keeps a single subscription, so repeated commits do not make the
        ' handler run several times per change; the handler is attached only here, so edits are
        ' tracked only after a first Commit.
        RemoveHandler picture.BackgroundImageChanged, _
                       New EventHandler(AddressOf PictureBackgroundImageChanged)
        AddHandler picture.BackgroundImageChanged, _
                       New EventHandler(AddressOf PictureBackgroundImageChanged)
        If Not isEditing Then
            Return True
        End If
        isEditing = False

        ' Stores the Image property, which may be Nothing; any failure is swallowed and True is
        ' still returned, so the grid treats the commit as done.
        Try
            Dim imagen As Image = picture.Image
            SetColumnValueAtRow(dataSource, rowNum, imagen)
        Catch
        End Try
        Invalidate()
        Return True
    End Function

    ''' <summary>
    ''' No editor is shown here; an edit starts only through the BackgroundImageChanged handler.
    ''' </summary>
    Protected Overrides Sub Edit(ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal bounds As System.Drawing.Rectangle, ByVal [readOnly] As Boolean, ByVal instantText As String, ByVal cellIsVisible As Boolean)
    End Sub

    Protected Overrides Function GetPreferredSize(ByVal g As Graphics, ByVal value As Object) As Size
        ' Width is fixed at 100; with a control 20 pixels high the preferred size is 100 by 24.
        Dim s As New Size(100, picture.Height() + 4)
        Return s
    End Function

    Protected Overloads Overrides Function GetMinimumHeight() As Integer
        Return picture.Height() + 4
    End Function

    Protected Overrides Function GetPreferredHeight(ByVal g As System.Drawing.Graphics, ByVal value As Object) As Integer
        Return picture.Height() + 4
    End Function

    Protected Overloads Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As System.Drawing.Rectangle, ByVal source As CurrencyManager, _
       ByVal rowNum As Integer)
        ' Passes alignToRight False to the next overload, which supplies a red background brush
        ' and a blue foreground brush.
        Paint(g, bounds, source, rowNum, False)
    End Sub

    Protected Overloads Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As System.Drawing.Rectangle, ByVal source As CurrencyManager, _
    ByVal rowNum As Integer, ByVal alignToRight As Boolean)
        Paint(g, bounds, source, rowNum, Brushes.Red, Brushes.Blue, alignToRight)
    End Sub

    'Inside this method, you paint the contents of a cell in the column for the given backBrush, foreBrush.
    Protected Overloads Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As System.Drawing.Rectangle, ByVal source As CurrencyManager, _
      ByVal rowNum As Integer, ByVal backBrush As Brush, ByVal foreBrush As Brush, _
      ByVal alignToRight As Boolean)

        Dim pointF As Rectangle = bounds
        g.FillRectangle(backBrush, pointF)
        ' The whole cell is filled first, then the drawing area moves down 2 and shrinks by 2 so
        ' the bottom edge stays put: bounds (0, 0, 100, 24) become (0, 2, 100, 22).
        pointF.Offset(0, 2)
        pointF.Height -= 2
        Try
            ' The cell value must convert to a byte array holding an image GDI+ can decode; a
            ' conversion or decoding error goes to the catch, which writes "NO" instead.
            datos = GetColumnValueAtRow(source, rowNum)
            MemoryFile = New MemoryStream(datos)
            Using MemoryFile
                ' The image is stretched to the whole shifted area without keeping its aspect
                ' ratio, and the image and the stream are both disposed right after drawing.
                Using imagen As Image = Image.FromStream(MemoryFile)
                    g.DrawImage(imagen, _
                      RectangleF.FromLTRB(pointF.X, pointF.Y, pointF.Right, pointF.Bottom))
                End Using
            End Using
        Catch ex As Exception
            g.DrawString("NO", Me.DataGridTableStyle.DataGrid.Font, foreBrush, RectangleF.FromLTRB(pointF.X, pointF.Y, pointF.Right, pointF.Bottom))
        End Try

    End Sub


    ''' <summary>
    ''' The hidden control is taken off its previous parent first, so it never stays inside an old
    ''' grid when the column moves to another grid or is removed (value Nothing).
    ''' </summary>
    Protected Overrides Sub SetDataGridInColumn(ByVal value As DataGrid)
        MyBase.SetDataGridInColumn(value)
        If Not (Me.picture.Parent Is Nothing) Then
            Me.picture.Parent.Controls.Remove(Me.picture)
        End If
        If Not (value Is Nothing) Then
            value.Controls.Add(Me.picture)
        End If
    End Sub

    ''' <summary>
    ''' Telling the grid the column started editing is what leads the grid to call Commit for the
    ''' row later.
    ''' </summary>
    Private Sub PictureBackgroundImageChanged(ByVal sender As Object, ByVal e As EventArgs)
        isEditing = True
        MyBase.ColumnStartedEditing(picture)
    End Sub


End Class

Public Class DataGridTextMultiColumn
    Inherits DataGridColumnStyle

    Private textbox As New TextBox()
    Private isEditing As Boolean

    Public Sub New()
        textbox.ResetText()
        textbox.Text = ""
        textbox.Visible = False
        textbox.Multiline = True
        textbox.WordWrap = True
        textbox.AutoSize = True
    End Sub

    Protected Overrides Sub Abort(ByVal rowNum As Integer)
        isEditing = False
        RemoveHandler textbox.TextChanged, _
            New EventHandler(AddressOf TextChanged)
        Invalidate()
    End Sub


    Protected Overrides Function Commit(ByVal dataSource As CurrencyManager, ByVal rowNum As Integer) As Boolean
        textbox.Bounds = Rectangle.Empty
        RemoveHandler textbox.TextChanged, _
            New EventHandler(AddressOf TextChanged)
        AddHandler textbox.TextChanged, _
            New EventHandler(AddressOf TextChanged)
        If Not isEditing Then
            Return True
        End If
        isEditing = False

        Try
            ' The text box is refilled from the row before writing, so the stored value is the one
            ' just read; a failed conversion is swallowed and True is still returned.
            textbox.Text = CStr(GetColumnValueAtRow(dataSource, rowNum))
            Dim texto As String = textbox.Text
            SetColumnValueAtRow(dataSource, rowNum, texto)
        Catch
        End Try
        Invalidate()
        Return True
    End Function

    Protected Overrides Sub Edit(ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal bounds As System.Drawing.Rectangle, ByVal [readOnly] As Boolean, ByVal instantText As String, ByVal cellIsVisible As Boolean)
        Try
            ' Setting Text raises TextChanged once Commit has attached the handler, which marks
            ' the column as editing; a value CStr cannot convert, such as DBNull, leaves the text
            ' unchanged.
            textbox.Text = CStr(GetColumnValueAtRow(source, rowNum))
        Catch ex As Exception
        End Try
    End Sub

    Protected Overrides Function GetPreferredSize(ByVal g As Graphics, ByVal value As Object) As Size
        Dim s As New Size(100, textbox.Height() + 4)
        Return s
    End Function

    Protected Overloads Overrides Function GetMinimumHeight() As Integer
        Return textbox.Height() + 4
    End Function

    Protected Overrides Function GetPreferredHeight(ByVal g As System.Drawing.Graphics, ByVal value As Object) As Integer
        Return textbox.Height() + 4
    End Function

    Protected Overloads Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As System.Drawing.Rectangle, ByVal source As CurrencyManager, _
       ByVal rowNum As Integer)
        Paint(g, bounds, source, rowNum, False)
    End Sub

    Protected Overloads Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As System.Drawing.Rectangle, ByVal source As CurrencyManager, _
    ByVal rowNum As Integer, ByVal alignToRight As Boolean)
        Paint(g, bounds, source, rowNum, Brushes.Red, Brushes.Blue, alignToRight)
    End Sub

    'Inside this method, you paint the contents of a cell in the column for the given backBrush, foreBrush.
    Protected Overloads Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As System.Drawing.Rectangle, ByVal source As CurrencyManager, _
      ByVal rowNum As Integer, ByVal backBrush As Brush, ByVal foreBrush As Brush, _
      ByVal alignToRight As Boolean)

        ' The value being painted is held in a local string.
        Dim texto As String = Convert.ToString(GetColumnValueAtRow(source, rowNum))
        ' Uses the same 2-pixel top offset as the image column; DrawString wraps the text inside
        ' the rectangle and clips whatever does not fit.
        Dim pointF As Rectangle = bounds
        g.FillRectangle(backBrush, pointF)
        pointF.Offset(0, 2)
        pointF.Height -= 2
        Try
            g.DrawString(texto, Me.DataGridTableStyle.DataGrid.Font, foreBrush, RectangleF.FromLTRB(pointF.X, pointF.Y, pointF.Right, pointF.Bottom))
        Catch ex As Exception
        Finally
        End Try

    End Sub


    Protected Overrides Sub SetDataGridInColumn(ByVal value As DataGrid)
        MyBase.SetDataGridInColumn(value)
        If Not (Me.textbox.Parent Is Nothing) Then
            Me.textbox.Parent.Controls.Remove(Me.textbox)
        End If
        If Not (value Is Nothing) Then
            value.Controls.Add(Me.textbox)
        End If
    End Sub

    ''' <summary>
    ''' Reports the change so the grid later commits this row.
    ''' </summary>
    Private Sub TextChanged(ByVal sender As Object, ByVal e As EventArgs)
        isEditing = True
        MyBase.ColumnStartedEditing(textbox)
    End Sub


End Class
