Option Strict Off
Option Explicit On
Partial Class ListadoVehiculos
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker
		Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker
		Me.Label14 = New System.Windows.Forms.Label
		Me.Label17 = New System.Windows.Forms.Label
		Me.TextBox7 = New System.Windows.Forms.TextBox
		Me.TextBox8 = New System.Windows.Forms.TextBox
		Me.TextBox1 = New System.Windows.Forms.TextBox
		Me.TextBox2 = New System.Windows.Forms.TextBox
		Me.TextBox10 = New System.Windows.Forms.TextBox
		Me.TextBox9 = New System.Windows.Forms.TextBox
		Me.TextBox6 = New System.Windows.Forms.TextBox
		Me.TextBox5 = New System.Windows.Forms.TextBox
		Me.Label11 = New System.Windows.Forms.Label
		Me.Label10 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.cmdMostrar = New System.Windows.Forms.Button
		Me.cmdLimpiar = New System.Windows.Forms.Button
		Me.Label5 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.Label15 = New System.Windows.Forms.Label
		Me.Label16 = New System.Windows.Forms.Label
		Me.Label30 = New System.Windows.Forms.Label
		Me.Label32 = New System.Windows.Forms.Label
		Me.Label34 = New System.Windows.Forms.Label
		Me.Label18 = New System.Windows.Forms.Label
		Me.Label20 = New System.Windows.Forms.Label
		Me.Label22 = New System.Windows.Forms.Label
		Me.FlatCheckBox1 = New vbWindowsUI.FlatCheckBox
		Me.Tool = New System.Windows.Forms.ToolTip(Me.components)
		Me.TextBox3 = New System.Windows.Forms.TextBox
		Me.TextBox4 = New System.Windows.Forms.TextBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label6 = New System.Windows.Forms.Label
		Me.Label7 = New System.Windows.Forms.Label
		Me.Label9 = New System.Windows.Forms.Label
		Me.SuspendLayout()
		'
		'TopLeftColor
		'
		Me.TopLeftColor.Color = System.Drawing.SystemColors.Control
		Me.TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
		Me.TopLeftColor.ForeColor = System.Drawing.Color.Cyan
		Me.TopLeftColor.Location = New System.Drawing.Point(0, 0)
		Me.TopLeftColor.Name = "TopLeftColor"
		Me.TopLeftColor.Size = New System.Drawing.Size(12, 13)
		Me.TopLeftColor.TabIndex = 4
		Me.TopLeftColor.Text = "ColorPicker1"
		Me.TopLeftColor.TextDisplayed = False
		'
		'BottomRightColor
		'
		Me.BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.BottomRightColor.Color = System.Drawing.SystemColors.Control
		Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
		Me.BottomRightColor.Location = New System.Drawing.Point(728, 344)
		Me.BottomRightColor.Name = "BottomRightColor"
		Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
		Me.BottomRightColor.TabIndex = 5
		Me.BottomRightColor.Text = "ColorPicker1"
		Me.BottomRightColor.TextDisplayed = False
		'
		'Label14
		'
		Me.Label14.BackColor = System.Drawing.Color.Transparent
		Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label14.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label14.Location = New System.Drawing.Point(0, 135)
		Me.Label14.Name = "Label14"
		Me.Label14.Size = New System.Drawing.Size(160, 20)
		Me.Label14.TabIndex = 360
		Me.Label14.Text = "Label14"
		Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label17
		'
		Me.Label17.BackColor = System.Drawing.Color.Transparent
		Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label17.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label17.Location = New System.Drawing.Point(0, 111)
		Me.Label17.Name = "Label17"
		Me.Label17.Size = New System.Drawing.Size(160, 20)
		Me.Label17.TabIndex = 359
		Me.Label17.Text = "Label17"
		Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'TextBox7
		'
		Me.TextBox7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox7.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox7.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextBox7.Location = New System.Drawing.Point(168, 111)
		Me.TextBox7.MaxLength = 20
		Me.TextBox7.Name = "TextBox7"
		Me.TextBox7.Size = New System.Drawing.Size(168, 20)
		Me.TextBox7.TabIndex = 349
		Me.TextBox7.Text = "TEXTBOX7"
		'
		'TextBox8
		'
		Me.TextBox8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox8.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox8.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextBox8.Location = New System.Drawing.Point(168, 135)
		Me.TextBox8.MaxLength = 20
		Me.TextBox8.Name = "TextBox8"
		Me.TextBox8.Size = New System.Drawing.Size(168, 20)
		Me.TextBox8.TabIndex = 350
		Me.TextBox8.Text = "TEXTBOX8"
		'
		'TextBox1
		'
		Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextBox1.Location = New System.Drawing.Point(168, 15)
		Me.TextBox1.MaxLength = 5
		Me.TextBox1.Name = "TextBox1"
		Me.TextBox1.Size = New System.Drawing.Size(70, 20)
		Me.TextBox1.TabIndex = 345
		Me.TextBox1.Text = "TEXTBOX1"
		'
		'TextBox2
		'
		Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextBox2.Location = New System.Drawing.Point(168, 39)
		Me.TextBox2.MaxLength = 5
		Me.TextBox2.Name = "TextBox2"
		Me.TextBox2.Size = New System.Drawing.Size(70, 20)
		Me.TextBox2.TabIndex = 346
		Me.TextBox2.Text = "TEXTBOX2"
		'
		'TextBox10
		'
		Me.TextBox10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox10.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox10.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextBox10.Location = New System.Drawing.Point(168, 183)
		Me.TextBox10.MaxLength = 5
		Me.TextBox10.Name = "TextBox10"
		Me.TextBox10.Size = New System.Drawing.Size(70, 20)
		Me.TextBox10.TabIndex = 352
		Me.TextBox10.Text = "TEXTBOX10"
		'
		'TextBox9
		'
		Me.TextBox9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox9.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox9.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextBox9.Location = New System.Drawing.Point(168, 159)
		Me.TextBox9.MaxLength = 5
		Me.TextBox9.Name = "TextBox9"
		Me.TextBox9.Size = New System.Drawing.Size(70, 20)
		Me.TextBox9.TabIndex = 351
		Me.TextBox9.Text = "TEXTBOX9"
		'
		'TextBox6
		'
		Me.TextBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox6.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox6.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextBox6.Location = New System.Drawing.Point(168, 87)
		Me.TextBox6.MaxLength = 5
		Me.TextBox6.Name = "TextBox6"
		Me.TextBox6.Size = New System.Drawing.Size(70, 20)
		Me.TextBox6.TabIndex = 348
		Me.TextBox6.Text = "TEXTBOX6"
		'
		'TextBox5
		'
		Me.TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox5.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextBox5.Location = New System.Drawing.Point(168, 63)
		Me.TextBox5.MaxLength = 5
		Me.TextBox5.Name = "TextBox5"
		Me.TextBox5.Size = New System.Drawing.Size(70, 20)
		Me.TextBox5.TabIndex = 347
		Me.TextBox5.Text = "TEXTBOX5"
		'
		'Label11
		'
		Me.Label11.BackColor = System.Drawing.Color.Transparent
		Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label11.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label11.Location = New System.Drawing.Point(0, 183)
		Me.Label11.Name = "Label11"
		Me.Label11.Size = New System.Drawing.Size(160, 20)
		Me.Label11.TabIndex = 364
		Me.Label11.Text = "Label11"
		Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label10
		'
		Me.Label10.BackColor = System.Drawing.Color.Transparent
		Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label10.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label10.Location = New System.Drawing.Point(0, 87)
		Me.Label10.Name = "Label10"
		Me.Label10.Size = New System.Drawing.Size(160, 20)
		Me.Label10.TabIndex = 362
		Me.Label10.Text = "Label10"
		Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.Transparent
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label4.Location = New System.Drawing.Point(0, 39)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(160, 20)
		Me.Label4.TabIndex = 358
		Me.Label4.Text = "Label4"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'cmdMostrar
		'
		Me.cmdMostrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdMostrar.BackColor = System.Drawing.Color.Transparent
		Me.cmdMostrar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.cmdMostrar.ForeColor = System.Drawing.Color.SteelBlue
		Me.cmdMostrar.Location = New System.Drawing.Point(632, 15)
		Me.cmdMostrar.Name = "cmdMostrar"
		Me.cmdMostrar.Size = New System.Drawing.Size(96, 23)
		Me.cmdMostrar.TabIndex = 343
		Me.cmdMostrar.Text = "&Mostrar"
		'
		'cmdLimpiar
		'
		Me.cmdLimpiar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdLimpiar.BackColor = System.Drawing.Color.Transparent
		Me.cmdLimpiar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.cmdLimpiar.ForeColor = System.Drawing.Color.SteelBlue
		Me.cmdLimpiar.Location = New System.Drawing.Point(632, 39)
		Me.cmdLimpiar.Name = "cmdLimpiar"
		Me.cmdLimpiar.Size = New System.Drawing.Size(96, 23)
		Me.cmdLimpiar.TabIndex = 344
		Me.cmdLimpiar.Text = "&Limpiar"
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.Color.Transparent
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label5.Location = New System.Drawing.Point(0, 159)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(160, 20)
		Me.Label5.TabIndex = 363
		Me.Label5.Text = "Label5"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label3.Location = New System.Drawing.Point(0, 63)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(160, 20)
		Me.Label3.TabIndex = 361
		Me.Label3.Text = "Label3"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label1.Location = New System.Drawing.Point(0, 15)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(160, 20)
		Me.Label1.TabIndex = 357
		Me.Label1.Text = "Label1"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label15
		'
		Me.Label15.BackColor = System.Drawing.Color.Transparent
		Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label15.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label15.Location = New System.Drawing.Point(360, 135)
		Me.Label15.Name = "Label15"
		Me.Label15.Size = New System.Drawing.Size(208, 20)
		Me.Label15.TabIndex = 372
		Me.Label15.Text = "Label15"
		Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label16
		'
		Me.Label16.BackColor = System.Drawing.Color.Transparent
		Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label16.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label16.Location = New System.Drawing.Point(360, 111)
		Me.Label16.Name = "Label16"
		Me.Label16.Size = New System.Drawing.Size(208, 20)
		Me.Label16.TabIndex = 371
		Me.Label16.Text = "Label16"
		Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label30
		'
		Me.Label30.BackColor = System.Drawing.Color.Transparent
		Me.Label30.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label30.Location = New System.Drawing.Point(256, 39)
		Me.Label30.Name = "Label30"
		Me.Label30.Size = New System.Drawing.Size(432, 20)
		Me.Label30.TabIndex = 370
		Me.Label30.Text = "Label30"
		Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label32
		'
		Me.Label32.BackColor = System.Drawing.Color.Transparent
		Me.Label32.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label32.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label32.Location = New System.Drawing.Point(256, 87)
		Me.Label32.Name = "Label32"
		Me.Label32.Size = New System.Drawing.Size(432, 20)
		Me.Label32.TabIndex = 374
		Me.Label32.Text = "Label32"
		Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label34
		'
		Me.Label34.BackColor = System.Drawing.Color.Transparent
		Me.Label34.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label34.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label34.Location = New System.Drawing.Point(256, 183)
		Me.Label34.Name = "Label34"
		Me.Label34.Size = New System.Drawing.Size(432, 20)
		Me.Label34.TabIndex = 376
		Me.Label34.Text = "Label34"
		Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label18
		'
		Me.Label18.BackColor = System.Drawing.Color.Transparent
		Me.Label18.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label18.Location = New System.Drawing.Point(256, 15)
		Me.Label18.Name = "Label18"
		Me.Label18.Size = New System.Drawing.Size(432, 20)
		Me.Label18.TabIndex = 369
		Me.Label18.Text = "Label18"
		Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label20
		'
		Me.Label20.BackColor = System.Drawing.Color.Transparent
		Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label20.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label20.Location = New System.Drawing.Point(256, 63)
		Me.Label20.Name = "Label20"
		Me.Label20.Size = New System.Drawing.Size(432, 20)
		Me.Label20.TabIndex = 373
		Me.Label20.Text = "Label20"
		Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label22
		'
		Me.Label22.BackColor = System.Drawing.Color.Transparent
		Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label22.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label22.Location = New System.Drawing.Point(256, 159)
		Me.Label22.Name = "Label22"
		Me.Label22.Size = New System.Drawing.Size(432, 20)
		Me.Label22.TabIndex = 375
		Me.Label22.Text = "Label22"
		Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'FlatCheckBox1
		'
		Me.FlatCheckBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.FlatCheckBox1.BackColor = System.Drawing.Color.Transparent
		Me.FlatCheckBox1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.FlatCheckBox1.Location = New System.Drawing.Point(400, 327)
		Me.FlatCheckBox1.Name = "FlatCheckBox1"
		Me.FlatCheckBox1.Size = New System.Drawing.Size(336, 16)
		Me.FlatCheckBox1.TabIndex = 378
		Me.FlatCheckBox1.Text = "FlatCheckBox1"
		Me.FlatCheckBox1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'TextBox3
		'
		Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextBox3.Location = New System.Drawing.Point(168, 232)
		Me.TextBox3.MaxLength = 5
		Me.TextBox3.Name = "TextBox3"
		Me.TextBox3.Size = New System.Drawing.Size(70, 20)
		Me.TextBox3.TabIndex = 381
		Me.TextBox3.Text = "TEXTBOX3"
		'
		'TextBox4
		'
		Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox4.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextBox4.Location = New System.Drawing.Point(168, 208)
		Me.TextBox4.MaxLength = 5
		Me.TextBox4.Name = "TextBox4"
		Me.TextBox4.Size = New System.Drawing.Size(70, 20)
		Me.TextBox4.TabIndex = 380
		Me.TextBox4.Text = "TEXTBOX4"
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label2.Location = New System.Drawing.Point(0, 232)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(160, 20)
		Me.Label2.TabIndex = 383
		Me.Label2.Text = "Label2"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.Color.Transparent
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label6.Location = New System.Drawing.Point(0, 208)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(160, 20)
		Me.Label6.TabIndex = 382
		Me.Label6.Text = "Label6"
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label7
		'
		Me.Label7.BackColor = System.Drawing.Color.Transparent
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label7.Location = New System.Drawing.Point(256, 232)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(432, 20)
		Me.Label7.TabIndex = 385
		Me.Label7.Text = "Label7"
		Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label9
		'
		Me.Label9.BackColor = System.Drawing.Color.Transparent
		Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label9.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label9.Location = New System.Drawing.Point(256, 208)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(432, 20)
		Me.Label9.TabIndex = 384
		Me.Label9.Text = "Label9"
		Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'ListadoVehiculos
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(744, 358)
		Me.Controls.Add(Me.TextBox3)
		Me.Controls.Add(Me.TextBox4)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label6)
		Me.Controls.Add(Me.Label7)
		Me.Controls.Add(Me.Label9)
		Me.Controls.Add(Me.Label14)
		Me.Controls.Add(Me.Label17)
		Me.Controls.Add(Me.TextBox7)
		Me.Controls.Add(Me.TextBox8)
		Me.Controls.Add(Me.TextBox1)
		Me.Controls.Add(Me.TextBox2)
		Me.Controls.Add(Me.TextBox10)
		Me.Controls.Add(Me.TextBox9)
		Me.Controls.Add(Me.TextBox6)
		Me.Controls.Add(Me.TextBox5)
		Me.Controls.Add(Me.Label11)
		Me.Controls.Add(Me.Label10)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.cmdMostrar)
		Me.Controls.Add(Me.cmdLimpiar)
		Me.Controls.Add(Me.Label5)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Label15)
		Me.Controls.Add(Me.Label16)
		Me.Controls.Add(Me.Label30)
		Me.Controls.Add(Me.Label32)
		Me.Controls.Add(Me.Label34)
		Me.Controls.Add(Me.Label18)
		Me.Controls.Add(Me.Label20)
		Me.Controls.Add(Me.Label22)
		Me.Controls.Add(Me.FlatCheckBox1)
		Me.Controls.Add(Me.BottomRightColor)
		Me.Controls.Add(Me.TopLeftColor)
		Me.KeyPreview = True
		Me.Name = "ListadoVehiculos"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Listado de Vehiculos"
		Me.ResumeLayout(False)

	End Sub
	Private components As System.ComponentModel.IContainer
	Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
	Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
	Friend WithEvents Label14 As System.Windows.Forms.Label
	Friend WithEvents Label17 As System.Windows.Forms.Label
	Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
	Friend WithEvents Label11 As System.Windows.Forms.Label
	Friend WithEvents Label10 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents cmdMostrar As System.Windows.Forms.Button
	Friend WithEvents cmdLimpiar As System.Windows.Forms.Button
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label15 As System.Windows.Forms.Label
	Friend WithEvents Label16 As System.Windows.Forms.Label
	Friend WithEvents Label30 As System.Windows.Forms.Label
	Friend WithEvents Label32 As System.Windows.Forms.Label
	Friend WithEvents Label34 As System.Windows.Forms.Label
	Friend WithEvents Label18 As System.Windows.Forms.Label
	Friend WithEvents Label20 As System.Windows.Forms.Label
	Friend WithEvents Label22 As System.Windows.Forms.Label
	Friend WithEvents FlatCheckBox1 As vbWindowsUI.FlatCheckBox
	Friend WithEvents Tool As System.Windows.Forms.ToolTip
	Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents Label9 As System.Windows.Forms.Label
#End Region
End Class
