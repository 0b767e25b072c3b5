Partial Public Class OrdenTrabajoSolucion
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(OrdenTrabajoSolucion))
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Volcar1 = New System.Windows.Forms.PictureBox
        Me.TextBox9 = New System.Windows.Forms.TextBox
        Me.TxtMoneda2 = New TxtMoneda.TxtMoneda
        Me.Label18 = New System.Windows.Forms.Label
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.cmdMostrar = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Borrar2 = New System.Windows.Forms.PictureBox
        Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker
        Me.TxtMoneda3 = New TxtMoneda.TxtMoneda
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.CheckBox1 = New vbWindowsUI.FlatCheckBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label8 = New System.Windows.Forms.Label
        Me.Fecha2 = New Fecha.Fecha
        Me.cmdEliminar = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.TextBox10 = New System.Windows.Forms.TextBox
        Me.TextBox11 = New System.Windows.Forms.TextBox
        Me.Tool1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label4 = New System.Windows.Forms.Label
        Me.Fecha1 = New Fecha.Fecha
        Me.Label16 = New System.Windows.Forms.Label
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.cmdNuevo = New System.Windows.Forms.Button
        Me.Label11 = New System.Windows.Forms.Label
        Me.cmdPrimero = New System.Windows.Forms.Button
        Me.TxtMoneda1 = New TxtMoneda.TxtMoneda
        Me.cmdBuscar = New System.Windows.Forms.Button
        Me.dgDetalle = New System.Windows.Forms.DataGrid
        Me.Label13 = New System.Windows.Forms.Label
        Me.cmdCancelar = New System.Windows.Forms.Button
        Me.Volcar2 = New System.Windows.Forms.PictureBox
        Me.cmdAnterior = New System.Windows.Forms.Button
        Me.Label14 = New System.Windows.Forms.Label
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.cmdGrabar = New System.Windows.Forms.Button
        Me.Label15 = New System.Windows.Forms.Label
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.cmdModificar = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.cmdUltimo = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmdProblema = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Borrar1 = New System.Windows.Forms.PictureBox
        Me.cmdSiguiente = New System.Windows.Forms.Button
        Me.cmdSolucion = New System.Windows.Forms.Button
        CType(Me.dgDetalle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label1.Text = "Label1"
        Me.Label1.Location = New System.Drawing.Point(8, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(150, 20)
        Me.Label1.TabIndex = 1
        '
        'TextBox1
        '
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox1.Location = New System.Drawing.Point(168, 12)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(100, 20)
        Me.TextBox1.TabIndex = 2
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Text = "Label13"
        Me.Label13.Location = New System.Drawing.Point(278, 12)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(200, 20)
        Me.Label13.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label3.Text = "Label3"
        Me.Label3.Location = New System.Drawing.Point(8, 36)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(150, 20)
        Me.Label3.TabIndex = 4
        '
        'TextBox2
        '
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox2.Location = New System.Drawing.Point(168, 36)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(100, 20)
        Me.TextBox2.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Text = "Label2"
        Me.Label2.Location = New System.Drawing.Point(278, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(200, 20)
        Me.Label2.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label4.Text = "Label4"
        Me.Label4.Location = New System.Drawing.Point(8, 60)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(150, 20)
        Me.Label4.TabIndex = 7
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Text = "Label16"
        Me.Label16.Location = New System.Drawing.Point(168, 60)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(200, 20)
        Me.Label16.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label5.Text = "Label5"
        Me.Label5.Location = New System.Drawing.Point(378, 60)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(150, 20)
        Me.Label5.TabIndex = 9
        '
        'Fecha1
        '
        Me.Fecha1.Text = "Fecha1"
        Me.Fecha1.Location = New System.Drawing.Point(538, 60)
        Me.Fecha1.Name = "Fecha1"
        Me.Fecha1.Size = New System.Drawing.Size(100, 20)
        Me.Fecha1.TabIndex = 10
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label7.Text = "Label7"
        Me.Label7.Location = New System.Drawing.Point(8, 84)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(150, 20)
        Me.Label7.TabIndex = 11
        '
        'Fecha2
        '
        Me.Fecha2.Text = "Fecha2"
        Me.Fecha2.Location = New System.Drawing.Point(168, 84)
        Me.Fecha2.Name = "Fecha2"
        Me.Fecha2.Size = New System.Drawing.Size(100, 20)
        Me.Fecha2.TabIndex = 12
        '
        'CheckBox1
        '
        Me.CheckBox1.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox1.Text = "CheckBox1"
        Me.CheckBox1.Location = New System.Drawing.Point(278, 84)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(150, 20)
        Me.CheckBox1.TabIndex = 13
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label8.Text = "Label8"
        Me.Label8.Location = New System.Drawing.Point(8, 108)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(150, 20)
        Me.Label8.TabIndex = 14
        '
        'TextBox7
        '
        Me.TextBox7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox7.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox7.Location = New System.Drawing.Point(168, 108)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(100, 20)
        Me.TextBox7.TabIndex = 15
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Text = "Label15"
        Me.Label15.Location = New System.Drawing.Point(278, 108)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(200, 20)
        Me.Label15.TabIndex = 16
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label17.Text = "Label17"
        Me.Label17.Location = New System.Drawing.Point(8, 132)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(150, 20)
        Me.Label17.TabIndex = 17
        '
        'TextBox4
        '
        Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox4.Location = New System.Drawing.Point(168, 132)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(100, 20)
        Me.TextBox4.TabIndex = 18
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Text = "Label18"
        Me.Label18.Location = New System.Drawing.Point(278, 132)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(200, 20)
        Me.Label18.TabIndex = 19
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label6.Text = "Label6"
        Me.Label6.Location = New System.Drawing.Point(8, 156)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(150, 20)
        Me.Label6.TabIndex = 20
        '
        'TextBox3
        '
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox3.Location = New System.Drawing.Point(168, 156)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(100, 20)
        Me.TextBox3.TabIndex = 21
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label9.Text = "Label9"
        Me.Label9.Location = New System.Drawing.Point(278, 156)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(150, 20)
        Me.Label9.TabIndex = 22
        '
        'TextBox8
        '
        Me.TextBox8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox8.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox8.Location = New System.Drawing.Point(438, 156)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(100, 20)
        Me.TextBox8.TabIndex = 23
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label10.Text = "Label10"
        Me.Label10.Location = New System.Drawing.Point(8, 180)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(150, 20)
        Me.Label10.TabIndex = 24
        '
        'TextBox9
        '
        Me.TextBox9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox9.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox9.Location = New System.Drawing.Point(168, 180)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(100, 20)
        Me.TextBox9.TabIndex = 25
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label12.Text = "Label12"
        Me.Label12.Location = New System.Drawing.Point(278, 180)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(150, 20)
        Me.Label12.TabIndex = 26
        '
        'TextBox5
        '
        Me.TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox5.Location = New System.Drawing.Point(438, 180)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(100, 20)
        Me.TextBox5.TabIndex = 27
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Text = "Label22"
        Me.Label22.Location = New System.Drawing.Point(8, 204)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(200, 20)
        Me.Label22.TabIndex = 28
        '
        'cmdProblema
        '
        Me.cmdProblema.Text = "Problema"
        Me.cmdProblema.Location = New System.Drawing.Point(218, 204)
        Me.cmdProblema.Name = "cmdProblema"
        Me.cmdProblema.Size = New System.Drawing.Size(90, 22)
        Me.cmdProblema.TabIndex = 29
        '
        'cmdSolucion
        '
        Me.cmdSolucion.Text = "Solución"
        Me.cmdSolucion.Location = New System.Drawing.Point(318, 204)
        Me.cmdSolucion.Name = "cmdSolucion"
        Me.cmdSolucion.Size = New System.Drawing.Size(90, 22)
        Me.cmdSolucion.TabIndex = 30
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label14.Text = "Label14"
        Me.Label14.Location = New System.Drawing.Point(8, 228)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(150, 20)
        Me.Label14.TabIndex = 31
        '
        'TextBox6
        '
        Me.TextBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox6.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox6.Location = New System.Drawing.Point(168, 228)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(100, 20)
        Me.TextBox6.TabIndex = 32
        '
        'cmdMostrar
        '
        Me.cmdMostrar.Text = "..."
        Me.cmdMostrar.Location = New System.Drawing.Point(278, 228)
        Me.cmdMostrar.Name = "cmdMostrar"
        Me.cmdMostrar.Size = New System.Drawing.Size(90, 22)
        Me.cmdMostrar.TabIndex = 33
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label19.Text = "Label19"
        Me.Label19.Location = New System.Drawing.Point(378, 228)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(150, 20)
        Me.Label19.TabIndex = 34
        '
        'TextBox10
        '
        Me.TextBox10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox10.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox10.Location = New System.Drawing.Point(538, 228)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(100, 20)
        Me.TextBox10.TabIndex = 35
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label20.Text = "Label20"
        Me.Label20.Location = New System.Drawing.Point(8, 252)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(150, 20)
        Me.Label20.TabIndex = 36
        '
        'TextBox11
        '
        Me.TextBox11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox11.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox11.Location = New System.Drawing.Point(168, 252)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(100, 20)
        Me.TextBox11.TabIndex = 37
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label21.Text = "Label21"
        Me.Label21.Location = New System.Drawing.Point(278, 252)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(150, 20)
        Me.Label21.TabIndex = 38
        '
        'TxtMoneda1
        '
        Me.TxtMoneda1.Location = New System.Drawing.Point(438, 252)
        Me.TxtMoneda1.Name = "TxtMoneda1"
        Me.TxtMoneda1.Size = New System.Drawing.Size(100, 20)
        Me.TxtMoneda1.TabIndex = 39
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label23.Text = "Label23"
        Me.Label23.Location = New System.Drawing.Point(8, 276)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(150, 20)
        Me.Label23.TabIndex = 40
        '
        'TxtMoneda2
        '
        Me.TxtMoneda2.Location = New System.Drawing.Point(168, 276)
        Me.TxtMoneda2.Name = "TxtMoneda2"
        Me.TxtMoneda2.Size = New System.Drawing.Size(100, 20)
        Me.TxtMoneda2.TabIndex = 41
        '
        'TxtMoneda3
        '
        Me.TxtMoneda3.Location = New System.Drawing.Point(278, 276)
        Me.TxtMoneda3.Name = "TxtMoneda3"
        Me.TxtMoneda3.Size = New System.Drawing.Size(100, 20)
        Me.TxtMoneda3.TabIndex = 42
        '
        'dgDetalle
        '
        Me.dgDetalle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgDetalle.CaptionVisible = False
        Me.dgDetalle.DataMember = ""
        Me.dgDetalle.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgDetalle.Location = New System.Drawing.Point(8, 308)
        Me.dgDetalle.Name = "dgDetalle"
        Me.dgDetalle.Size = New System.Drawing.Size(640, 200)
        Me.dgDetalle.TabIndex = 43
        '
        'Volcar1
        '
        Me.Volcar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Volcar1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Volcar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Volcar1.Image = CType(resources.GetObject("Volcar1.Image"), System.Drawing.Image)
        Me.Volcar1.TabStop = False
        Me.Volcar1.Location = New System.Drawing.Point(656, 308)
        Me.Volcar1.Name = "Volcar1"
        Me.Volcar1.Size = New System.Drawing.Size(25, 25)
        Me.Volcar1.TabIndex = 44
        Me.Tool1.SetToolTip(Me.Volcar1, "Actualizar registro")
        '
        'Borrar1
        '
        Me.Borrar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Borrar1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Borrar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Borrar1.Image = CType(resources.GetObject("Borrar1.Image"), System.Drawing.Image)
        Me.Borrar1.TabStop = False
        Me.Borrar1.Location = New System.Drawing.Point(656, 334)
        Me.Borrar1.Name = "Borrar1"
        Me.Borrar1.Size = New System.Drawing.Size(25, 25)
        Me.Borrar1.TabIndex = 45
        Me.Tool1.SetToolTip(Me.Borrar1, "Eliminar registro")
        '
        'Volcar2
        '
        Me.Volcar2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Volcar2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Volcar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Volcar2.Image = CType(resources.GetObject("Volcar2.Image"), System.Drawing.Image)
        Me.Volcar2.TabStop = False
        Me.Volcar2.Location = New System.Drawing.Point(656, 360)
        Me.Volcar2.Name = "Volcar2"
        Me.Volcar2.Size = New System.Drawing.Size(25, 25)
        Me.Volcar2.TabIndex = 46
        Me.Tool1.SetToolTip(Me.Volcar2, "Actualizar registro")
        '
        'Borrar2
        '
        Me.Borrar2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Borrar2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Borrar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Borrar2.Image = CType(resources.GetObject("Borrar2.Image"), System.Drawing.Image)
        Me.Borrar2.TabStop = False
        Me.Borrar2.Location = New System.Drawing.Point(656, 386)
        Me.Borrar2.Name = "Borrar2"
        Me.Borrar2.Size = New System.Drawing.Size(25, 25)
        Me.Borrar2.TabIndex = 47
        Me.Tool1.SetToolTip(Me.Borrar2, "Eliminar registro")
        '
        'cmdNuevo
        '
        Me.cmdNuevo.Text = "Nuevo"
        Me.cmdNuevo.Location = New System.Drawing.Point(4, 4)
        Me.cmdNuevo.Name = "cmdNuevo"
        Me.cmdNuevo.Size = New System.Drawing.Size(80, 26)
        Me.cmdNuevo.TabIndex = 48
        '
        'cmdModificar
        '
        Me.cmdModificar.Text = "Modificar"
        Me.cmdModificar.Location = New System.Drawing.Point(4, 32)
        Me.cmdModificar.Name = "cmdModificar"
        Me.cmdModificar.Size = New System.Drawing.Size(80, 26)
        Me.cmdModificar.TabIndex = 49
        '
        'cmdGrabar
        '
        Me.cmdGrabar.Text = "&Grabar"
        Me.cmdGrabar.Location = New System.Drawing.Point(4, 60)
        Me.cmdGrabar.Name = "cmdGrabar"
        Me.cmdGrabar.Size = New System.Drawing.Size(80, 26)
        Me.cmdGrabar.TabIndex = 50
        '
        'cmdCancelar
        '
        Me.cmdCancelar.Text = "Cancelar"
        Me.cmdCancelar.Location = New System.Drawing.Point(4, 88)
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.Size = New System.Drawing.Size(80, 26)
        Me.cmdCancelar.TabIndex = 51
        '
        'cmdEliminar
        '
        Me.cmdEliminar.Text = "Eliminar"
        Me.cmdEliminar.Location = New System.Drawing.Point(4, 116)
        Me.cmdEliminar.Name = "cmdEliminar"
        Me.cmdEliminar.Size = New System.Drawing.Size(80, 26)
        Me.cmdEliminar.TabIndex = 52
        '
        'cmdBuscar
        '
        Me.cmdBuscar.Text = "Buscar"
        Me.cmdBuscar.Location = New System.Drawing.Point(4, 144)
        Me.cmdBuscar.Name = "cmdBuscar"
        Me.cmdBuscar.Size = New System.Drawing.Size(80, 26)
        Me.cmdBuscar.TabIndex = 53
        '
        'cmdPrimero
        '
        Me.cmdPrimero.Text = "<<"
        Me.cmdPrimero.Location = New System.Drawing.Point(4, 172)
        Me.cmdPrimero.Name = "cmdPrimero"
        Me.cmdPrimero.Size = New System.Drawing.Size(80, 26)
        Me.cmdPrimero.TabIndex = 54
        '
        'cmdAnterior
        '
        Me.cmdAnterior.Text = "<"
        Me.cmdAnterior.Location = New System.Drawing.Point(4, 200)
        Me.cmdAnterior.Name = "cmdAnterior"
        Me.cmdAnterior.Size = New System.Drawing.Size(80, 26)
        Me.cmdAnterior.TabIndex = 55
        '
        'cmdSiguiente
        '
        Me.cmdSiguiente.Text = ">"
        Me.cmdSiguiente.Location = New System.Drawing.Point(4, 228)
        Me.cmdSiguiente.Name = "cmdSiguiente"
        Me.cmdSiguiente.Size = New System.Drawing.Size(80, 26)
        Me.cmdSiguiente.TabIndex = 56
        '
        'cmdUltimo
        '
        Me.cmdUltimo.Text = ">>"
        Me.cmdUltimo.Location = New System.Drawing.Point(4, 256)
        Me.cmdUltimo.Name = "cmdUltimo"
        Me.cmdUltimo.Size = New System.Drawing.Size(80, 26)
        Me.cmdUltimo.TabIndex = 57
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Location = New System.Drawing.Point(690, 8)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(88, 288)
        Me.Panel2.TabIndex = 58
        Me.Panel2.Controls.Add(Me.cmdNuevo)
        Me.Panel2.Controls.Add(Me.cmdModificar)
        Me.Panel2.Controls.Add(Me.cmdGrabar)
        Me.Panel2.Controls.Add(Me.cmdCancelar)
        Me.Panel2.Controls.Add(Me.cmdEliminar)
        Me.Panel2.Controls.Add(Me.cmdBuscar)
        Me.Panel2.Controls.Add(Me.cmdPrimero)
        Me.Panel2.Controls.Add(Me.cmdAnterior)
        Me.Panel2.Controls.Add(Me.cmdSiguiente)
        Me.Panel2.Controls.Add(Me.cmdUltimo)
        '
        'Label11
        '
        Me.Label11.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.BackColor = System.Drawing.Color.White
        Me.Label11.Text = "Label11"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label11.Location = New System.Drawing.Point(8, 516)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(640, 20)
        Me.Label11.TabIndex = 59
        '
        'TopLeftColor
        '
        Me.TopLeftColor.Color = System.Drawing.Color.Moccasin
        Me.TopLeftColor.Text = "ColorPicker1"
        Me.TopLeftColor.TextDisplayed = False
        Me.TopLeftColor.Location = New System.Drawing.Point(0, 0)
        Me.TopLeftColor.Name = "TopLeftColor"
        Me.TopLeftColor.Size = New System.Drawing.Size(12, 12)
        Me.TopLeftColor.TabIndex = 60
        '
        'BottomRightColor
        '
        Me.BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BottomRightColor.Color = System.Drawing.Color.LightCoral
        Me.BottomRightColor.Text = "ColorPicker1"
        Me.BottomRightColor.TextDisplayed = False
        Me.BottomRightColor.Location = New System.Drawing.Point(776, 528)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
        Me.BottomRightColor.TabIndex = 61
        '
        'OrdenTrabajoSolucion
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(788, 540)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Volcar1)
        Me.Controls.Add(Me.TextBox9)
        Me.Controls.Add(Me.TxtMoneda2)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.cmdMostrar)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Borrar2)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.TxtMoneda3)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Fecha2)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.TextBox10)
        Me.Controls.Add(Me.TextBox11)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Fecha1)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.TxtMoneda1)
        Me.Controls.Add(Me.dgDetalle)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Volcar2)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmdProblema)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Borrar1)
        Me.Controls.Add(Me.cmdSolucion)
        Me.KeyPreview = True
        Me.Name = "OrdenTrabajoSolucion"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Solución de Orden de Trabajo"
        CType(Me.dgDetalle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
