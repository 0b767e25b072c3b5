''' <summary>
''' The enlarged view of a product's picture that Producto opens when its picture is clicked: the
''' form's colours, the code and description with their captions, and the picture. "Cambiar"
''' picks another picture file; the picture and its path go back to the caller, which saves the
''' file with the product.
''' </summary>
Public Module Imagenes

    Public Sub MostrarImagen(ByVal color1 As Color, ByVal color2 As Color, ByVal tituloCodigo As String, ByVal tituloDescripcion As String, ByVal codigo As String, ByVal descripcion As String, ByRef imagen As Image, ByRef direccion As String)
        Using ventana As New Form
            ventana.Text = "Imagen"
            ventana.ClientSize = New Size(560, 480)
            ventana.StartPosition = FormStartPosition.CenterParent
            ventana.BackColor = color1

            Dim etiquetas As New Label
            etiquetas.Location = New Point(8, 8)
            etiquetas.Size = New Size(544, 36)
            etiquetas.ForeColor = color2
            etiquetas.Text = tituloCodigo & ": " & codigo & vbCrLf & tituloDescripcion & ": " & descripcion
            ventana.Controls.Add(etiquetas)

            Dim foto As New PictureBox
            foto.Location = New Point(8, 48)
            foto.Size = New Size(544, 392)
            foto.BorderStyle = BorderStyle.FixedSingle
            foto.SizeMode = PictureBoxSizeMode.Zoom
            foto.Image = imagen
            ventana.Controls.Add(foto)

            Dim elegida As String = ""
            Dim cmdCambiar As New Button
            cmdCambiar.Location = New Point(368, 448)
            cmdCambiar.Size = New Size(88, 23)
            cmdCambiar.Text = "&Cambiar"
            AddHandler cmdCambiar.Click, Sub(s As Object, e As EventArgs)
                                             Using abrir As New OpenFileDialog
                                                 abrir.Filter = "Imágenes|*.jpg;*.jpeg;*.bmp;*.gif;*.png"
                                                 If abrir.ShowDialog(ventana) = DialogResult.OK Then
                                                     elegida = abrir.FileName
                                                     foto.Image = Image.FromFile(elegida)
                                                 End If
                                             End Using
                                         End Sub
            ventana.Controls.Add(cmdCambiar)

            Dim cmdCerrar As New Button
            cmdCerrar.Location = New Point(464, 448)
            cmdCerrar.Size = New Size(88, 23)
            cmdCerrar.Text = "C&errar"
            cmdCerrar.DialogResult = DialogResult.Cancel
            ventana.CancelButton = cmdCerrar
            ventana.Controls.Add(cmdCerrar)

            ventana.ShowDialog()

            If elegida <> "" Then
                imagen = foto.Image
                direccion = elegida
            End If
        End Using
    End Sub

End Module
