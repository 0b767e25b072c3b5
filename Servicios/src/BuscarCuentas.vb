' Shows a borderless account lookup dialog: it builds its own title bar and edge lines, paints a
' diagonal gradient from two colour pickers, and loads accounts from a SqlDataReader into four
' parallel lists where index i in each is the same account. Typing selects the first entry
' starting with the text in the list of the chosen order, and a selection in one list moves the
' others to that index. On closing, DialogResult follows whether the last search matched, and the
' order and colours are saved to ElriVo.xml, which Load reads back after first loading by
' description.
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports System.Xml

Partial Public Class BuscarCuenta
    Private sentFuncion As New Funcion.Funcion
    Private veces As Integer = 1
    Private codusu As New Funcion.Funcion
    Private auxiliar As Integer

    Private ImagenEncabezado As Object = New System.Windows.Forms.PictureBox
    Private btnMaximizar1 As Object = New System.Windows.Forms.PictureBox
    Private btnCerrar As Object = New System.Windows.Forms.PictureBox
    Private btnMinimizar As Object = New System.Windows.Forms.PictureBox
    Private btnMaximizar2 As Object = New System.Windows.Forms.PictureBox
    Private PanBtn As Object = New System.Windows.Forms.Panel
    Private lblNombre As Object = New System.Windows.Forms.Label
    Private PictureBox6 As Object = New System.Windows.Forms.PictureBox
    Private Linea1 As Object = New System.Windows.Forms.Label
    Private Linea2 As Object = New System.Windows.Forms.Label
    Private Linea3 As Object = New System.Windows.Forms.Label
    Private dr As SqlClient.SqlDataReader
    Private ConoSinAsentables As String
    Private Direccion As Object
    Private Tira As String
    ''' <summary>
    ''' Count of rows added by the last Cargar_Datos call; it is reset to 0 at the start of each
    ''' call.
    ''' </summary>
    Private items As Integer = 0
    ''' <summary>
    ''' True when the last FindMyString call matched an item, and Cargar_Datos resets it to False.
    ''' The Enter handlers and the Closing handler read it, so it decides whether the dialog ends
    ''' with OK or Cancel.
    ''' </summary>
    Private encontrado As Boolean
    ''' <summary>
    ''' Name of the top-left gradient colour as last recorded by ColorChanged, which the Closing
    ''' handler writes to the BuscarCuentaColor1 entry; Color2 does the same for the bottom-right
    ''' colour and BuscarCuentaColor2.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String

    Private funcionBuscarcuenta As New Funcion.Funcion

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()
        ' Skin must run after InitializeComponent because it places the title bar and edge lines
        ' from Me.Size and adds the colour pickers to the form.
        Skin()
        'Agregue cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    ''' <summary>
    ''' Builds the window frame at run time: a stretched header image with the title label, a close
    ''' button at the right edge, 2-pixel dark grey lines on the left, right and bottom edges, and
    ''' the two colour pickers in opposite corners. The controls are declared As Object, so every
    ''' property set here is late bound. Positions are computed once from the current size, and the
    ''' anchors then keep each control attached to its edges when the form is resized.
    ''' </summary>
    Public Sub Skin()
        ' Images are taken from the resources embedded for the Madre type, so each key read below,
        ' such as ImagenEncabezado.Image, has to exist there.
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Madre))
        PanBtn.SuspendLayout()
        Me.SuspendLayout()

        '
        'ImagenEncabezado
        '
        ImagenEncabezado.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        ImagenEncabezado.Cursor = System.Windows.Forms.Cursors.Default
        ImagenEncabezado.Image = CType(resources.GetObject("ImagenEncabezado.Image"), System.Drawing.Image)
        ImagenEncabezado.Location = New System.Drawing.Point(0, 0)
        ImagenEncabezado.Name = "ImagenEncabezado"
        ' The header spans the full width and is 19 pixels high, matching the 19-pixel buttons
        ' placed over it.
        ImagenEncabezado.Size = New System.Drawing.Size(Me.Size.Width, 19)
        ImagenEncabezado.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        ImagenEncabezado.TabIndex = 5
        ImagenEncabezado.TabStop = False
        '
        'btnMaximizar1
        '
        btnMaximizar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        btnMaximizar1.Cursor = System.Windows.Forms.Cursors.Default
        btnMaximizar1.Image = CType(resources.GetObject("btnMaximizar1.Image"), System.Drawing.Image)
        btnMaximizar1.Location = New System.Drawing.Point(18, 0)
        btnMaximizar1.Name = "btnMaximizar1"
        btnMaximizar1.Size = New System.Drawing.Size(19, 19)
        btnMaximizar1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        btnMaximizar1.TabIndex = 13
        btnMaximizar1.TabStop = False
        '
        'btnCerrar
        '
        btnCerrar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        btnCerrar.Cursor = System.Windows.Forms.Cursors.Default
        btnCerrar.Image = CType(resources.GetObject("btnCerrar.Image"), System.Drawing.Image)
        ' The close button is 20 pixels wide and starts 20 pixels from the right, so on a
        ' 400-pixel-wide form it sits at x = 380 and ends exactly at the edge.
        btnCerrar.Location = New System.Drawing.Point(Me.Size.Width - 20, 0)
        btnCerrar.Name = "btnCerrar"
        btnCerrar.Size = New System.Drawing.Size(20, 19)
        btnCerrar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        btnCerrar.TabIndex = 12
        btnCerrar.TabStop = False
        '
        'btnMinimizar
        '
        btnMinimizar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        btnMinimizar.Cursor = System.Windows.Forms.Cursors.Arrow
        btnMinimizar.Image = CType(resources.GetObject("btnMinimizar.Image"), System.Drawing.Image)
        btnMinimizar.Location = New System.Drawing.Point(0, 0)
        btnMinimizar.Name = "btnMinimizar"
        btnMinimizar.Size = New System.Drawing.Size(19, 19)
        btnMinimizar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        btnMinimizar.TabIndex = 10
        btnMinimizar.TabStop = False
        '
        'btnMaximizar2
        '
        btnMaximizar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        btnMaximizar2.Cursor = System.Windows.Forms.Cursors.Default
        btnMaximizar2.Image = CType(resources.GetObject("btnMaximizar2.Image"), System.Drawing.Image)
        btnMaximizar2.Location = New System.Drawing.Point(18, 0)
        btnMaximizar2.Name = "btnMaximizar2"
        btnMaximizar2.Size = New System.Drawing.Size(19, 19)
        btnMaximizar2.TabIndex = 9
        btnMaximizar2.TabStop = False
        btnMaximizar2.Visible = False
        '
        'PanBtn
        '
        PanBtn.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        PanBtn.Cursor = System.Windows.Forms.Cursors.Default
        PanBtn.Location = New System.Drawing.Point(Me.Size.Width - 19, 0)
        PanBtn.Name = "PanBtn"
        PanBtn.Size = New System.Drawing.Size(19, 19)
        PanBtn.TabIndex = 14
        '
        'lblNombre
        '
        lblNombre.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblNombre.ForeColor = System.Drawing.Color.White
        lblNombre.Image = CType(resources.GetObject("lblNombre.Image"), System.Drawing.Image)
        lblNombre.Location = New System.Drawing.Point(20, 1)
        lblNombre.Name = "lblNombre"
        lblNombre.Size = New System.Drawing.Size(180, 16)
        lblNombre.TabIndex = 16
        lblNombre.Text = "Buscar Cuentas"
        '
        'PictureBox6
        '
        PictureBox6.BackColor = System.Drawing.Color.Transparent
        PictureBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        PictureBox6.Cursor = System.Windows.Forms.Cursors.Default
        PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        PictureBox6.Location = New System.Drawing.Point(0, 0)
        PictureBox6.Name = "PictureBox6"
        PictureBox6.Size = New System.Drawing.Size(19, 19)
        PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        PictureBox6.TabIndex = 15
        PictureBox6.TabStop = False
        '
        'Linea1
        '
        Linea1.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
        Linea1.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Linea1.Cursor = System.Windows.Forms.Cursors.Default
        Linea1.Location = New System.Drawing.Point(0, 0)
        Linea1.Name = "Linea1"
        ' The left edge line is 2 pixels wide and as tall as the form; anchoring it to top and
        ' bottom stretches it when the height changes.
        Linea1.Size = New System.Drawing.Size(2, Me.Size.Height)
        Linea1.TabIndex = 272
        '
        'Linea2
        '
        Linea2.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        Linea2.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Linea2.Cursor = System.Windows.Forms.Cursors.SizeWE
        ' The right edge line sits at width minus 2, for example x = 398 on a 400-pixel form, and
        ' shows a left-right resize cursor.
        Linea2.Location = New System.Drawing.Point(Me.Size.Width - 2, 0)
        Linea2.Name = "Linea2"
        Linea2.Size = New System.Drawing.Size(2, Me.Size.Height)
        Linea2.TabIndex = 273
        '
        'Linea3
        '
        Linea3.Anchor = System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        Linea3.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Linea3.Cursor = System.Windows.Forms.Cursors.SizeNS
        ' The bottom line sits 2 pixels above the bottom edge, spans the full width and shows an
        ' up-down resize cursor.
        Linea3.Location = New System.Drawing.Point(0, Me.Size.Height - 2)
        Linea3.Name = "Linea3"
        Linea3.Size = New System.Drawing.Size(Me.Size.Width, 2)
        Linea3.TabIndex = 274
        '
        'TopLeftColor
        '
        TopLeftColor.Color = System.Drawing.Color.SteelBlue
        TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        TopLeftColor.ForeColor = System.Drawing.Color.Cyan
        TopLeftColor.Location = New System.Drawing.Point(0, 19)
        TopLeftColor.Name = "TopLeftColor"
        TopLeftColor.Size = New System.Drawing.Size(12, 12)
        TopLeftColor.TabIndex = 277
        TopLeftColor.Text = "ColorPicker1"
        TopLeftColor.TextDisplayed = False
        '
        'BottomRightColor
        '
        BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        BottomRightColor.Color = System.Drawing.Color.PapayaWhip
        BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        ' The bottom-right picker is 12 pixels square and placed 13 pixels in from both edges,
        ' leaving a 1-pixel gap; its anchor keeps it in that corner on resize.
        BottomRightColor.Location = New System.Drawing.Point(Me.Size.Width - 13, Me.Size.Height - 13)
        BottomRightColor.Name = "BottomRightColor"
        BottomRightColor.Size = New System.Drawing.Size(12, 12)
        BottomRightColor.TabIndex = 278
        BottomRightColor.Text = "ColorPicker1"
        BottomRightColor.TextDisplayed = False
        '
        'BuscarCodigoCuenta
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        ' With FormBorderStyle None the client area is the whole form, so reusing Size as
        ' ClientSize keeps the dimensions unchanged.
        Me.ClientSize = New System.Drawing.Size(Me.Size.Width, Me.Size.Height)
        ' Controls added first are in front, so the edge lines and pickers stay above everything
        ' else, and the title label, added before the header image, is drawn over it.
        Me.Controls.Add(Linea3)
        Me.Controls.Add(Linea2)
        Me.Controls.Add(Linea1)
        Me.Controls.Add(TopLeftColor)
        Me.Controls.Add(BottomRightColor)
        Me.Controls.Add(lblNombre)
        Me.Controls.Add(ImagenEncabezado)
        Me.Controls.Add(btnCerrar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Text = "BuscarCodigo Cuentas"
        Me.ResumeLayout(False)

    End Sub

    ''' <summary>
    ''' Raised by either picker: repaints the form so OnPaintBackground uses the new colour, then
    ''' records both colour names for the Closing handler to save.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        ' Color.Name gives the known colour name, such as SteelBlue, or an ARGB hex string for a
        ' colour that has no name.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from the top-left picker colour to the
    ''' bottom-right one, in place of the plain background colour.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim linBrush As Brush
        Try
            linBrush = New LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(linBrush, Me.ClientRectangle)
        Catch
        Finally
            ' Any error while painting is swallowed; the brush is disposed only when it was
            ' created.
            If Not linBrush Is Nothing Then
                linBrush.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is built from ClientRectangle, so a full repaint after each resize stretches it
    ''' over the new size.
    ''' </summary>
    Private Sub BuscarCodigoCuenta_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Searches only the list that matches the chosen order; on a match, selecting the item there
    ''' moves the other lists to the same row through _SelectedIndexChanged. A miss leaves the
    ''' previous selection in place but sets encontrado to False.
    ''' </summary>
    Private Sub FindMyString(ByVal searchString As String)
        ' Ensure we have a proper string to search for.
        If searchString <> String.Empty Then
            ' Find the item in the list box. 
            ' The FindString method returns the index of the
            ' item in the listbox if it is found.
            ' FindString() does a non case-sensitive search of the first items 
            ' begining with searchString .
            If ordenDescripcion.Checked Then
                ' For example, typing ca with descriptions Banco, Caja, Capital in that order
                ' selects Caja at index 1.
                Dim index As Integer = Me.lstDetalle1.FindString(searchString)
                ' Determine if a valid index is returned. Select the item if it is valid.            
                If index <> -1 Then
                    Me.lstDetalle1.SetSelected(index, True)
                    encontrado = True
                Else
                    encontrado = False
                End If
            End If
        End If
        ' In number order the typed text is compared with account numbers as text, so 11 matches
        ' 1101 but not 1011.
        If ordenCodigo.Checked Then

            Dim index As Integer = Me.lstDetalle2.FindString(searchString)
            ' Determine if a valid index is returned. Select the item if it is valid.            
            If index <> -1 Then
                Me.lstDetalle2.SetSelected(index, True)
                encontrado = True
            Else
                encontrado = False
            End If
        End If
        If ordenSubCuenta.Checked Then
            Dim index As Integer = Me.lstDetalle3.FindString(searchString)
            ' Determine if a valid index is returned. Select the item if it is valid.            
            If index <> -1 Then
                Me.lstDetalle3.SetSelected(index, True)
                encontrado = True
            Else
                encontrado = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Appends one entry per row to each of the four lists in the same order, so index i in every
    ''' list refers to the same account; lstDetalle4 holds the codes. It does not clear the lists
    ''' itself, which is why the order handlers call limpiar before it.
    ''' </summary>
    Public Sub Cargar_Datos(ByRef dr As SqlClient.SqlDataReader)
        Dim Cuenta As String
        Dim NumCuenta As String
        Dim SubCuenta As String
        Dim CodCuenta As String

        Try
            items = 0
            Do While dr.Read()
                ' Each column is converted to String on assignment; a NULL value cannot be
                ' converted and throws, leaving the rows read so far in the lists.
                Cuenta = dr("DesCuenta")
                NumCuenta = dr("NumCuenta")
                SubCuenta = dr("SubCuenta")
                CodCuenta = dr("CodCuenta")


                lstDetalle1.Items.Add(Cuenta.Trim)
                lstDetalle2.Items.Add(NumCuenta.Trim)
                lstDetalle3.Items.Add(SubCuenta.Trim)
                lstDetalle4.Items.Add(CodCuenta.Trim)
                items = items + 1

            Loop
        Finally
            ' Closing in Finally runs on both the normal end and an exception, so the reader is
            ' not left open.
            dr.Close()
        End Try


        ' A freshly loaded list starts as not found, so pressing Enter before typing a match
        ' closes the dialog with Cancel.
        encontrado = False
    End Sub
    ''' <summary>
    ''' Returns the code and number of the selected row, read from the hidden code list and the
    ''' number list, which stay on the same index. With nothing selected, both values are Nothing.
    ''' </summary>
    Public ReadOnly Property ResultadoBusqueda() As parametros
        Get
            Dim param As New parametros

            param.CodBuscarCuenta = lstDetalle4.SelectedItem
            param.NumBuscarCuenta = lstDetalle2.SelectedItem

            Return param
        End Get
    End Property
    ''' <summary>
    ''' Shared by the form, the search box, all four lists, the result box and both pickers, so Esc
    ''' closes the dialog from any of them.
    ''' </summary>
    Private Sub txtBuscarCodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress, txtBuscarCodigo.KeyPress, lstDetalle1.KeyPress, lstDetalle2.KeyPress, lstDetalle3.KeyPress, TopLeftColor.KeyPress, BottomRightColor.KeyPress _
    , lstDetalle4.KeyPress, txtResultado.KeyPress
        ' Keys.Escape has the value 27, the character code of the Esc key, so comparing the
        ' character code with it detects Esc.
        Dim AsciiChar As Short = Asc(e.KeyChar)
        If AsciiChar = Keys.Escape Then
            Me.Close()
        End If
        ' A character with code 0 is marked as handled and is not passed on.
        If AsciiChar = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Copies the index of whichever list changed to all four lists, keeping the same account
    ''' selected across descriptions, numbers, subaccounts and codes. sender is late bound and needs
    ''' a SelectedIndex property. When lstDetalle4's index changes this way, its own handler copies
    ''' the code to txtResultado.
    ''' </summary>
    Private Sub _SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstDetalle1.SelectedIndexChanged, lstDetalle2.SelectedIndexChanged, lstDetalle3.SelectedIndexChanged
        lstDetalle1.SelectedIndex = sender.selectedindex
        lstDetalle2.SelectedIndex = sender.SelectedIndex
        lstDetalle3.SelectedIndex = sender.SelectedIndex
        lstDetalle4.SelectedIndex = sender.SelectedIndex
    End Sub

    ''' <summary>
    ''' The hidden code list drives the result box: whenever its row changes, the selected code is
    ''' shown in txtResultado.
    ''' </summary>
    Private Sub lstDetalle4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstDetalle4.SelectedIndexChanged
        txtResultado.Text = lstDetalle4.SelectedItem

    End Sub

    ''' <summary>
    ''' A click copies the clicked item's text into the search box; when that changes the text,
    ''' TextChanged searches again in the list of the current order, not necessarily the list that
    ''' was clicked, and sets encontrado from that search.
    ''' </summary>
    Private Sub _Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstDetalle1.Click, lstDetalle2.Click, lstDetalle3.Click
        txtBuscarCodigo.Text = sender.SelectedItem
        txtBuscarCodigo.Focus()
    End Sub

    Private Sub txtBuscarCodigo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBuscarCodigo.TextChanged
        FindMyString(txtBuscarCodigo.Text)
    End Sub

    ''' <summary>
    ''' Enter in any of the three visible lists closes the currently active form either way; only
    ''' after a match is the selected code copied to txtResultado first. The Closing handler then
    ''' sets DialogResult from encontrado.
    ''' </summary>
    Private Sub lstDetalle1_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstDetalle1.KeyUp, lstDetalle2.KeyUp, lstDetalle3.KeyUp
        If e.KeyCode = Keys.Enter Then
            If encontrado = True Then
                txtResultado.Text = lstDetalle4.SelectedItem
                System.Windows.Forms.Form.ActiveForm.Close()
            Else
                System.Windows.Forms.Form.ActiveForm.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Up and Down in the search box move the selection in the description list, which moves the
    ''' others through _SelectedIndexChanged, so the user can browse without leaving the box; moving
    ''' does not change encontrado.
    ''' </summary>
    Private Sub txtBuscarCodigo_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBuscarCodigo.KeyUp
        If e.KeyCode = Keys.Up Then
            ' Up stops at the first row; with no selection, index -1, nothing happens.
            If lstDetalle1.SelectedIndex > 0 Then
                lstDetalle1.SetSelected(lstDetalle1.SelectedIndex - 1, True)
            End If
        End If
        If e.KeyCode = Keys.Down Then
            ' Down stops at the last row: with 10 items and index 9, 9 > 9 is false. With no
            ' selection, index -1, the first row is selected.
            If lstDetalle1.Items.Count - 1 > lstDetalle1.SelectedIndex Then
                lstDetalle1.SetSelected(lstDetalle1.SelectedIndex + 1, True)
            End If
        End If
        ' Enter here behaves as it does in the lists: the code is copied only after a match, and
        ' the form closes in both cases.
        If e.KeyCode = Keys.Enter Then
            If encontrado = True Then
                txtResultado.Text = lstDetalle4.SelectedItem
                System.Windows.Forms.Form.ActiveForm.Close()
            Else
                System.Windows.Forms.Form.ActiveForm.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the sort order and the two gradient colours from ElriVo.xml in the assembly's folder,
    ''' under configuration/Usuario add elements. A missing file, element or attribute throws. Any
    ''' value other than 1, 2 or 3 leaves the current order as it is.
    ''' </summary>
    Public Sub Configuraciones()
        Dim assembly As System.Reflection.Assembly
        assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim strFullPath As String = assembly.Location
        Dim strFoldername As String = strFullPath
        strFoldername = System.IO.Path.GetDirectoryName(strFullPath)
        Dim file As New IO.FileInfo(strFoldername + "\ElriVo.xml")
        Dim xmlDoc As New XmlDocument
        ' With no resolver, external resources referenced by the file, such as a DTD, are not
        ' fetched during Load.
        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(file.FullName)
        ' The indexers return the first child element with each name, and every add element under
        ' Usuario is checked against the three keys.
        For Each node As XmlNode In xmlDoc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "BuscarCuenta" Then
                    ' Changing an order option to checked runs its CheckedChanged handler, which
                    ' clears the lists and reloads them in that order.
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        ordenDescripcion.Checked = True
                    End If
                    If node.Attributes.GetNamedItem("value").Value = "2" Then
                        ordenCodigo.Checked = True
                    End If
                    If node.Attributes.GetNamedItem("value").Value = "3" Then
                        ordenSubCuenta.Checked = True
                    End If

                End If

                If node.Attributes.GetNamedItem("key").Value = "BuscarCuentaColor1" Then
                    ' The stored text is turned back into a colour by ColorDesdeNombre; it is the
                    ' Color.Name value that the Closing handler saved.
                    TopLeftColor.Color = ColorDesdeNombre(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If node.Attributes.GetNamedItem("key").Value = "BuscarCuentaColor2" Then
                    BottomRightColor.Color = ColorDesdeNombre(node.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next
    End Sub

    ''' <summary>
    ''' Runs on every close, whether by Esc, Enter or otherwise: the dialog result is set from
    ''' encontrado first, then the settings file is loaded again, updated in memory and saved. A
    ''' missing file or Usuario element throws here as it does in Configuraciones.
    ''' </summary>
    Private Sub BuscarCodigoCuenta_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If encontrado = True Then
            Me.DialogResult = DialogResult.OK
        Else
            Me.DialogResult = DialogResult.Cancel
        End If

        Dim assembly As System.Reflection.Assembly
        assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim strFullPath As String = assembly.Location
        Dim strFoldername As String = strFullPath
        strFoldername = System.IO.Path.GetDirectoryName(strFullPath)
        Dim file As New IO.FileInfo(strFoldername + "\ElriVo.xml")
        Dim xmlDoc As New XmlDocument
        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(file.FullName)
        For Each node As XmlNode In xmlDoc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "BuscarCuenta" Then
                    ' Writes 1, 2 or 3 for the checked order, the same values Configuraciones
                    ' reads back.
                    If ordenDescripcion.Checked Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    End If
                    If ordenCodigo.Checked Then
                        node.Attributes.GetNamedItem("value").Value = "2"
                    End If
                    If ordenSubCuenta.Checked Then
                        node.Attributes.GetNamedItem("value").Value = "3"
                    End If


                End If
                ' Color1 and Color2 are assigned only in ColorChanged, so these entries receive
                ' whatever that handler last recorded.
                If node.Attributes.GetNamedItem("key").Value = "BuscarCuentaColor1" Then
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = "BuscarCuentaColor2" Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If


            End If
        Next
        ' The whole document is written back to the same path, so the other entries in the file
        ' are kept as they were loaded.
        xmlDoc.Save(file.FullName)

    End Sub

    ''' <summary>
    ''' Clears both text boxes and checks the description order, which loads the lists through
    ''' ordenDescripcion_CheckedChanged; Configuraciones then applies the saved order and colours
    ''' and may reload in another order. The code list is hidden because it only carries the value
    ''' shown in txtResultado and returned by ResultadoBusqueda.
    ''' </summary>
    Private Sub BuscarCodigoCuenta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtResultado.Text = ""
        txtBuscarCodigo.Text = ""
        ordenDescripcion.Checked = True
        Principal.AsignarEventos(Me)
        lstDetalle4.Visible = False
        Configuraciones()

    End Sub
    ''' <summary>
    ''' Empties all four lists together so their indexes stay aligned, and clears both text boxes.
    ''' </summary>
    Public Sub limpiar()
        lstDetalle1.Items.Clear()
        lstDetalle2.Items.Clear()
        lstDetalle3.Items.Clear()
        lstDetalle4.Items.Clear()
        txtBuscarCodigo.Text = ""
        txtResultado.Text = ""
    End Sub
    ''' <summary>
    ''' Stores a value that each reload appends to Principal.EmpCodigo as the first argument of
    ''' BuscarCuenta; it takes effect on the next reload, so it has to be set before the form loads
    ''' to affect the first list. If it is never set, Nothing is concatenated as an empty string.
    ''' </summary>
    Public Sub CargarConoSinAsentables(ByVal ConoSinAsentable As String)
        ConoSinAsentables = ConoSinAsentable
    End Sub

    ''' <summary>
    ''' Each order handler clears the lists, reloads them from the reader returned by BuscarCuenta
    ''' with order 1, 2 or 3 and the same table and column names, and returns focus to the search
    ''' box so typing can continue.
    ''' </summary>
    Private Sub ordenDescripcion_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ordenDescripcion.CheckedChanged
        limpiar()
        Cargar_Datos(funcionBuscarcuenta.BuscarCuenta(Principal.EmpCodigo & ConoSinAsentables, 1, "CODPLANCUENTA", "NUMPLANCUENTA", "DESPLANCUENTA", "SUBCUENTA", "PLANCUENTAS", "CODEMPRESA"))
        txtBuscarCodigo.Focus()
    End Sub

    ''' <summary>
    ''' Same reload with order 2, the value saved as 2 for this option in the settings file.
    ''' </summary>
    Private Sub ordenCodigo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ordenCodigo.CheckedChanged
        limpiar()
        Cargar_Datos(funcionBuscarcuenta.BuscarCuenta(Principal.EmpCodigo & ConoSinAsentables, 2, "CODPLANCUENTA", "NUMPLANCUENTA", "DESPLANCUENTA", "SUBCUENTA", "PLANCUENTAS", "CODEMPRESA"))
        txtBuscarCodigo.Focus()
    End Sub

    ''' <summary>
    ''' Same reload with order 3, the value saved as 3 for this option in the settings file.
    ''' </summary>
    Private Sub ordenSubCuenta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ordenSubCuenta.CheckedChanged
        limpiar()
        Cargar_Datos(funcionBuscarcuenta.BuscarCuenta(Principal.EmpCodigo & ConoSinAsentables, 3, "CODPLANCUENTA", "NUMPLANCUENTA", "DESPLANCUENTA", "SUBCUENTA", "PLANCUENTAS", "CODEMPRESA"))
        txtBuscarCodigo.Focus()
    End Sub
End Class
