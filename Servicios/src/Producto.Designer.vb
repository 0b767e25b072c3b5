Partial Public Class Producto
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents cmdVistaPrevia As System.Windows.Forms.Button
    Friend WithEvents cmdGenerales As System.Windows.Forms.Button
    Friend WithEvents cmdContables As System.Windows.Forms.Button
    Friend WithEvents cmdCostos As System.Windows.Forms.Button
    Friend WithEvents cmdStock As System.Windows.Forms.Button
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtConta1 As TextConta.TxtConta
    Friend WithEvents TxtConta2 As TextConta.TxtConta
    Friend WithEvents TxtConta3 As TextConta.TxtConta
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents CheckBox2 As vbWindowsUI.FlatCheckBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents TxtConta4 As TextConta.TxtConta
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents Label43 As System.Windows.Forms.Label

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Private Color1 As String
    Private Color2 As String
    Private dtDescripcion As DataTable
    Private tipo As Integer
    ' The IMAGEN bytes of the product shown and the stream the picture is read from.
    Private datos As Byte()
    Private MemoryFile As System.IO.MemoryStream

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()
    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdReporte As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents Tool1 As System.Windows.Forms.ToolTip
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label37 = New System.Windows.Forms.Label
        Me.TextBox19 = New System.Windows.Forms.TextBox
        Me.Label74 = New System.Windows.Forms.Label
        Me.CheckBox2 = New vbWindowsUI.FlatCheckBox
        Me.cmdVistaPrevia = New System.Windows.Forms.Button
        Me.cmdGenerales = New System.Windows.Forms.Button
        Me.cmdCostos = New System.Windows.Forms.Button
        Me.cmdStock = New System.Windows.Forms.Button
        Me.cmdContables = New System.Windows.Forms.Button
        Me.Panel0 = New System.Windows.Forms.Panel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Label50 = New System.Windows.Forms.Label
        Me.Label51 = New System.Windows.Forms.Label
        Me.Label52 = New System.Windows.Forms.Label
        Me.Label53 = New System.Windows.Forms.Label
        Me.Label54 = New System.Windows.Forms.Label
        Me.Label55 = New System.Windows.Forms.Label
        Me.Label56 = New System.Windows.Forms.Label
        Me.Label57 = New System.Windows.Forms.Label
        Me.Label58 = New System.Windows.Forms.Label
        Me.Label59 = New System.Windows.Forms.Label
        Me.Label60 = New System.Windows.Forms.Label
        Me.Label61 = New System.Windows.Forms.Label
        Me.Label62 = New System.Windows.Forms.Label
        Me.Label63 = New System.Windows.Forms.Label
        Me.Label64 = New System.Windows.Forms.Label
        Me.Label65 = New System.Windows.Forms.Label
        Me.Label66 = New System.Windows.Forms.Label
        Me.Label67 = New System.Windows.Forms.Label
        Me.Label68 = New System.Windows.Forms.Label
        Me.Label69 = New System.Windows.Forms.Label
        Me.Label70 = New System.Windows.Forms.Label
        Me.Label71 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label49 = New System.Windows.Forms.Label
        Me.TextBox25 = New System.Windows.Forms.TextBox
        Me.Label75 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.TextBox9 = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.TextBox10 = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label30 = New System.Windows.Forms.Label
        Me.Fecha1 = New Fecha.Fecha
        Me.Label33 = New System.Windows.Forms.Label
        Me.TextBox17 = New System.Windows.Forms.TextBox
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.TxtMoneda3 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label39 = New System.Windows.Forms.Label
        Me.TxtMoneda6 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label20 = New System.Windows.Forms.Label
        Me.TextBox12 = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.TxtMoneda5 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label28 = New System.Windows.Forms.Label
        Me.TxtMoneda4 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Label26 = New System.Windows.Forms.Label
        Me.TxtMoneda1 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label27 = New System.Windows.Forms.Label
        Me.TxtMoneda2 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label43 = New System.Windows.Forms.Label
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Label16 = New System.Windows.Forms.Label
        Me.TxtConta1 = New TextConta.TxtConta
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.TxtConta2 = New TextConta.TxtConta
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.TxtConta4 = New TextConta.TxtConta
        Me.Label42 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.TxtConta3 = New TextConta.TxtConta
        Me.Label40 = New System.Windows.Forms.Label
        Me.cmdNuevo = New System.Windows.Forms.Button
        Me.cmdModificar = New System.Windows.Forms.Button
        Me.cmdGrabar = New System.Windows.Forms.Button
        Me.cmdCancelar = New System.Windows.Forms.Button
        Me.cmdEliminar = New System.Windows.Forms.Button
        Me.cmdBuscar = New System.Windows.Forms.Button
        Me.cmdReporte = New System.Windows.Forms.Button
        Me.cmdPrimero = New System.Windows.Forms.Button
        Me.cmdAnterior = New System.Windows.Forms.Button
        Me.cmdSiguiente = New System.Windows.Forms.Button
        Me.cmdUltimo = New System.Windows.Forms.Button
        Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker
        Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker
        Me.Tool1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel0.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(140, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Código de Barra"
        '
        'TextBox1
        '
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox1.Location = New System.Drawing.Point(152, 16)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(160, 20)
        Me.TextBox1.TabIndex = 1
        Me.TextBox1.Text = ""
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(8, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(140, 20)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Descripción"
        '
        'TextBox2
        '
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox2.Location = New System.Drawing.Point(152, 40)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(368, 20)
        Me.TextBox2.TabIndex = 3
        Me.TextBox2.Text = ""
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(8, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(140, 20)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Código Original"
        '
        'TextBox3
        '
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox3.Location = New System.Drawing.Point(152, 64)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(160, 20)
        Me.TextBox3.TabIndex = 5
        Me.TextBox3.Text = ""
        '
        'Label37
        '
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.Location = New System.Drawing.Point(8, 88)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(140, 20)
        Me.Label37.TabIndex = 6
        Me.Label37.Text = "Proveedor*"
        '
        'TextBox19
        '
        Me.TextBox19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox19.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox19.Location = New System.Drawing.Point(152, 88)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(72, 20)
        Me.TextBox19.TabIndex = 7
        Me.TextBox19.Text = ""
        '
        'Label74
        '
        Me.Label74.BackColor = System.Drawing.Color.Transparent
        Me.Label74.Location = New System.Drawing.Point(232, 88)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(288, 20)
        Me.Label74.TabIndex = 8
        Me.Label74.Text = ""
        '
        'CheckBox2
        '
        Me.CheckBox2.Location = New System.Drawing.Point(552, 16)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(96, 20)
        Me.CheckBox2.TabIndex = 9
        Me.CheckBox2.Text = "Último"
        '
        'cmdVistaPrevia
        '
        Me.cmdVistaPrevia.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdVistaPrevia.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdVistaPrevia.Location = New System.Drawing.Point(8, 120)
        Me.cmdVistaPrevia.Name = "cmdVistaPrevia"
        Me.cmdVistaPrevia.Size = New System.Drawing.Size(96, 23)
        Me.cmdVistaPrevia.TabIndex = 10
        Me.cmdVistaPrevia.Text = "Imagen"
        '
        'cmdGenerales
        '
        Me.cmdGenerales.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdGenerales.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdGenerales.Location = New System.Drawing.Point(112, 120)
        Me.cmdGenerales.Name = "cmdGenerales"
        Me.cmdGenerales.Size = New System.Drawing.Size(96, 23)
        Me.cmdGenerales.TabIndex = 11
        Me.cmdGenerales.Text = "Generales"
        '
        'cmdCostos
        '
        Me.cmdCostos.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdCostos.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCostos.Location = New System.Drawing.Point(216, 120)
        Me.cmdCostos.Name = "cmdCostos"
        Me.cmdCostos.Size = New System.Drawing.Size(96, 23)
        Me.cmdCostos.TabIndex = 12
        Me.cmdCostos.Text = "Costos"
        '
        'cmdStock
        '
        Me.cmdStock.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdStock.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdStock.Location = New System.Drawing.Point(320, 120)
        Me.cmdStock.Name = "cmdStock"
        Me.cmdStock.Size = New System.Drawing.Size(96, 23)
        Me.cmdStock.TabIndex = 13
        Me.cmdStock.Text = "Stock"
        '
        'cmdContables
        '
        Me.cmdContables.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdContables.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdContables.Location = New System.Drawing.Point(424, 120)
        Me.cmdContables.Name = "cmdContables"
        Me.cmdContables.Size = New System.Drawing.Size(96, 23)
        Me.cmdContables.TabIndex = 14
        Me.cmdContables.Text = "Contables"
        '
        'Panel0
        '
        Me.Panel0.BackColor = System.Drawing.Color.Transparent
        Me.Panel0.Controls.Add(Me.PictureBox1)
        Me.Panel0.Controls.Add(Me.Panel6)
        Me.Panel0.Location = New System.Drawing.Point(8, 152)
        Me.Panel0.Name = "Panel0"
        Me.Panel0.Size = New System.Drawing.Size(616, 264)
        Me.Panel0.TabIndex = 15
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.Location = New System.Drawing.Point(8, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(240, 240)
        Me.PictureBox1.TabIndex = 16
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.Transparent
        Me.Panel6.Controls.Add(Me.Label50)
        Me.Panel6.Controls.Add(Me.Label51)
        Me.Panel6.Controls.Add(Me.Label52)
        Me.Panel6.Controls.Add(Me.Label53)
        Me.Panel6.Controls.Add(Me.Label54)
        Me.Panel6.Controls.Add(Me.Label55)
        Me.Panel6.Controls.Add(Me.Label56)
        Me.Panel6.Controls.Add(Me.Label57)
        Me.Panel6.Controls.Add(Me.Label58)
        Me.Panel6.Controls.Add(Me.Label59)
        Me.Panel6.Controls.Add(Me.Label60)
        Me.Panel6.Controls.Add(Me.Label61)
        Me.Panel6.Controls.Add(Me.Label62)
        Me.Panel6.Controls.Add(Me.Label63)
        Me.Panel6.Controls.Add(Me.Label64)
        Me.Panel6.Controls.Add(Me.Label65)
        Me.Panel6.Controls.Add(Me.Label66)
        Me.Panel6.Controls.Add(Me.Label67)
        Me.Panel6.Controls.Add(Me.Label68)
        Me.Panel6.Controls.Add(Me.Label69)
        Me.Panel6.Controls.Add(Me.Label70)
        Me.Panel6.Controls.Add(Me.Label71)
        Me.Panel6.Location = New System.Drawing.Point(256, 8)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(352, 248)
        Me.Panel6.TabIndex = 17
        '
        'Label50
        '
        Me.Label50.BackColor = System.Drawing.Color.Transparent
        Me.Label50.Location = New System.Drawing.Point(0, 0)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(150, 20)
        Me.Label50.TabIndex = 18
        Me.Label50.Text = ""
        '
        'Label51
        '
        Me.Label51.BackColor = System.Drawing.Color.Transparent
        Me.Label51.Location = New System.Drawing.Point(152, 0)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(200, 20)
        Me.Label51.TabIndex = 19
        Me.Label51.Text = ""
        '
        'Label52
        '
        Me.Label52.BackColor = System.Drawing.Color.Transparent
        Me.Label52.Location = New System.Drawing.Point(0, 22)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(150, 20)
        Me.Label52.TabIndex = 20
        Me.Label52.Text = ""
        '
        'Label53
        '
        Me.Label53.BackColor = System.Drawing.Color.Transparent
        Me.Label53.Location = New System.Drawing.Point(152, 22)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(200, 20)
        Me.Label53.TabIndex = 21
        Me.Label53.Text = ""
        '
        'Label54
        '
        Me.Label54.BackColor = System.Drawing.Color.Transparent
        Me.Label54.Location = New System.Drawing.Point(0, 44)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(150, 20)
        Me.Label54.TabIndex = 22
        Me.Label54.Text = ""
        '
        'Label55
        '
        Me.Label55.BackColor = System.Drawing.Color.Transparent
        Me.Label55.Location = New System.Drawing.Point(152, 44)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(200, 20)
        Me.Label55.TabIndex = 23
        Me.Label55.Text = ""
        '
        'Label56
        '
        Me.Label56.BackColor = System.Drawing.Color.Transparent
        Me.Label56.Location = New System.Drawing.Point(0, 66)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(150, 20)
        Me.Label56.TabIndex = 24
        Me.Label56.Text = ""
        '
        'Label57
        '
        Me.Label57.BackColor = System.Drawing.Color.Transparent
        Me.Label57.Location = New System.Drawing.Point(152, 66)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(200, 20)
        Me.Label57.TabIndex = 25
        Me.Label57.Text = ""
        '
        'Label58
        '
        Me.Label58.BackColor = System.Drawing.Color.Transparent
        Me.Label58.Location = New System.Drawing.Point(0, 88)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(150, 20)
        Me.Label58.TabIndex = 26
        Me.Label58.Text = ""
        '
        'Label59
        '
        Me.Label59.BackColor = System.Drawing.Color.Transparent
        Me.Label59.Location = New System.Drawing.Point(152, 88)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(200, 20)
        Me.Label59.TabIndex = 27
        Me.Label59.Text = ""
        '
        'Label60
        '
        Me.Label60.BackColor = System.Drawing.Color.Transparent
        Me.Label60.Location = New System.Drawing.Point(0, 110)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(150, 20)
        Me.Label60.TabIndex = 28
        Me.Label60.Text = ""
        '
        'Label61
        '
        Me.Label61.BackColor = System.Drawing.Color.Transparent
        Me.Label61.Location = New System.Drawing.Point(152, 110)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(200, 20)
        Me.Label61.TabIndex = 29
        Me.Label61.Text = ""
        '
        'Label62
        '
        Me.Label62.BackColor = System.Drawing.Color.Transparent
        Me.Label62.Location = New System.Drawing.Point(0, 132)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(150, 20)
        Me.Label62.TabIndex = 30
        Me.Label62.Text = ""
        '
        'Label63
        '
        Me.Label63.BackColor = System.Drawing.Color.Transparent
        Me.Label63.Location = New System.Drawing.Point(152, 132)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(200, 20)
        Me.Label63.TabIndex = 31
        Me.Label63.Text = ""
        '
        'Label64
        '
        Me.Label64.BackColor = System.Drawing.Color.Transparent
        Me.Label64.Location = New System.Drawing.Point(0, 154)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(150, 20)
        Me.Label64.TabIndex = 32
        Me.Label64.Text = ""
        '
        'Label65
        '
        Me.Label65.BackColor = System.Drawing.Color.Transparent
        Me.Label65.Location = New System.Drawing.Point(152, 154)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(200, 20)
        Me.Label65.TabIndex = 33
        Me.Label65.Text = ""
        '
        'Label66
        '
        Me.Label66.BackColor = System.Drawing.Color.Transparent
        Me.Label66.Location = New System.Drawing.Point(0, 176)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(150, 20)
        Me.Label66.TabIndex = 34
        Me.Label66.Text = ""
        '
        'Label67
        '
        Me.Label67.BackColor = System.Drawing.Color.Transparent
        Me.Label67.Location = New System.Drawing.Point(152, 176)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(200, 20)
        Me.Label67.TabIndex = 35
        Me.Label67.Text = ""
        '
        'Label68
        '
        Me.Label68.BackColor = System.Drawing.Color.Transparent
        Me.Label68.Location = New System.Drawing.Point(0, 198)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(150, 20)
        Me.Label68.TabIndex = 36
        Me.Label68.Text = ""
        '
        'Label69
        '
        Me.Label69.BackColor = System.Drawing.Color.Transparent
        Me.Label69.Location = New System.Drawing.Point(152, 198)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(200, 20)
        Me.Label69.TabIndex = 37
        Me.Label69.Text = ""
        '
        'Label70
        '
        Me.Label70.BackColor = System.Drawing.Color.Transparent
        Me.Label70.Location = New System.Drawing.Point(0, 220)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(150, 20)
        Me.Label70.TabIndex = 38
        Me.Label70.Text = ""
        '
        'Label71
        '
        Me.Label71.BackColor = System.Drawing.Color.Transparent
        Me.Label71.Location = New System.Drawing.Point(152, 220)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(200, 20)
        Me.Label71.TabIndex = 39
        Me.Label71.Text = ""
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.TextBox4)
        Me.Panel1.Controls.Add(Me.Label25)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.TextBox5)
        Me.Panel1.Controls.Add(Me.Label19)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.TextBox6)
        Me.Panel1.Controls.Add(Me.Label24)
        Me.Panel1.Controls.Add(Me.Label49)
        Me.Panel1.Controls.Add(Me.TextBox25)
        Me.Panel1.Controls.Add(Me.Label75)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.TextBox7)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.TextBox8)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.TextBox9)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.TextBox10)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.CheckBox1)
        Me.Panel1.Location = New System.Drawing.Point(8, 152)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(616, 264)
        Me.Panel1.TabIndex = 40
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(8, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(140, 20)
        Me.Label4.TabIndex = 41
        Me.Label4.Text = ""
        '
        'TextBox4
        '
        Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox4.Location = New System.Drawing.Point(152, 8)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(72, 20)
        Me.TextBox4.TabIndex = 42
        Me.TextBox4.Text = ""
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Location = New System.Drawing.Point(232, 8)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(368, 20)
        Me.Label25.TabIndex = 43
        Me.Label25.Text = ""
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(8, 34)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(140, 20)
        Me.Label5.TabIndex = 44
        Me.Label5.Text = ""
        '
        'TextBox5
        '
        Me.TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox5.Location = New System.Drawing.Point(152, 34)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(72, 20)
        Me.TextBox5.TabIndex = 45
        Me.TextBox5.Text = ""
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Location = New System.Drawing.Point(232, 34)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(368, 20)
        Me.Label19.TabIndex = 46
        Me.Label19.Text = ""
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(8, 60)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(140, 20)
        Me.Label6.TabIndex = 47
        Me.Label6.Text = ""
        '
        'TextBox6
        '
        Me.TextBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox6.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox6.Location = New System.Drawing.Point(152, 60)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(72, 20)
        Me.TextBox6.TabIndex = 48
        Me.TextBox6.Text = ""
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Location = New System.Drawing.Point(232, 60)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(368, 20)
        Me.Label24.TabIndex = 49
        Me.Label24.Text = ""
        '
        'Label49
        '
        Me.Label49.BackColor = System.Drawing.Color.Transparent
        Me.Label49.Location = New System.Drawing.Point(8, 86)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(140, 20)
        Me.Label49.TabIndex = 50
        Me.Label49.Text = ""
        '
        'TextBox25
        '
        Me.TextBox25.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox25.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox25.Location = New System.Drawing.Point(152, 86)
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New System.Drawing.Size(72, 20)
        Me.TextBox25.TabIndex = 51
        Me.TextBox25.Text = ""
        '
        'Label75
        '
        Me.Label75.BackColor = System.Drawing.Color.Transparent
        Me.Label75.Location = New System.Drawing.Point(232, 86)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(368, 20)
        Me.Label75.TabIndex = 52
        Me.Label75.Text = ""
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(8, 112)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(140, 20)
        Me.Label7.TabIndex = 53
        Me.Label7.Text = ""
        '
        'TextBox7
        '
        Me.TextBox7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox7.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox7.Location = New System.Drawing.Point(152, 112)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(72, 20)
        Me.TextBox7.TabIndex = 54
        Me.TextBox7.Text = ""
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(232, 112)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(368, 20)
        Me.Label8.TabIndex = 55
        Me.Label8.Text = ""
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(8, 138)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(140, 20)
        Me.Label9.TabIndex = 56
        Me.Label9.Text = ""
        '
        'TextBox8
        '
        Me.TextBox8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox8.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox8.Location = New System.Drawing.Point(152, 138)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(72, 20)
        Me.TextBox8.TabIndex = 57
        Me.TextBox8.Text = ""
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(232, 138)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(368, 20)
        Me.Label10.TabIndex = 58
        Me.Label10.Text = ""
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(8, 164)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(140, 20)
        Me.Label11.TabIndex = 59
        Me.Label11.Text = ""
        '
        'TextBox9
        '
        Me.TextBox9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox9.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox9.Location = New System.Drawing.Point(152, 164)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(72, 20)
        Me.TextBox9.TabIndex = 60
        Me.TextBox9.Text = ""
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(232, 164)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(368, 20)
        Me.Label12.TabIndex = 61
        Me.Label12.Text = ""
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(8, 190)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(140, 20)
        Me.Label13.TabIndex = 62
        Me.Label13.Text = ""
        '
        'TextBox10
        '
        Me.TextBox10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox10.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox10.Location = New System.Drawing.Point(152, 190)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(72, 20)
        Me.TextBox10.TabIndex = 63
        Me.TextBox10.Text = ""
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Location = New System.Drawing.Point(232, 190)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(368, 20)
        Me.Label14.TabIndex = 64
        Me.Label14.Text = ""
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Location = New System.Drawing.Point(8, 216)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(140, 20)
        Me.Label15.TabIndex = 65
        Me.Label15.Text = "Activo"
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(152, 216)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(20, 20)
        Me.CheckBox1.TabIndex = 66
        Me.CheckBox1.Text = ""
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.Label30)
        Me.Panel2.Controls.Add(Me.Fecha1)
        Me.Panel2.Controls.Add(Me.Label33)
        Me.Panel2.Controls.Add(Me.TextBox17)
        Me.Panel2.Controls.Add(Me.Label34)
        Me.Panel2.Controls.Add(Me.Label35)
        Me.Panel2.Controls.Add(Me.TxtMoneda3)
        Me.Panel2.Controls.Add(Me.Label39)
        Me.Panel2.Controls.Add(Me.TxtMoneda6)
        Me.Panel2.Controls.Add(Me.Label20)
        Me.Panel2.Controls.Add(Me.TextBox12)
        Me.Panel2.Controls.Add(Me.Label21)
        Me.Panel2.Controls.Add(Me.Label22)
        Me.Panel2.Controls.Add(Me.TxtMoneda5)
        Me.Panel2.Controls.Add(Me.Label28)
        Me.Panel2.Controls.Add(Me.TxtMoneda4)
        Me.Panel2.Location = New System.Drawing.Point(8, 152)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(616, 264)
        Me.Panel2.TabIndex = 67
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Location = New System.Drawing.Point(8, 8)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(140, 20)
        Me.Label30.TabIndex = 68
        Me.Label30.Text = "Fecha de Ingreso"
        '
        'Fecha1
        '
        Me.Fecha1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha1.Location = New System.Drawing.Point(152, 8)
        Me.Fecha1.Name = "Fecha1"
        Me.Fecha1.Size = New System.Drawing.Size(96, 20)
        Me.Fecha1.TabIndex = 69
        Me.Fecha1.Text = ""
        '
        'Label33
        '
        Me.Label33.BackColor = System.Drawing.Color.Transparent
        Me.Label33.Location = New System.Drawing.Point(8, 34)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(140, 20)
        Me.Label33.TabIndex = 70
        Me.Label33.Text = "% Descuento*"
        '
        'TextBox17
        '
        Me.TextBox17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox17.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox17.Location = New System.Drawing.Point(152, 34)
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(72, 20)
        Me.TextBox17.TabIndex = 71
        Me.TextBox17.Text = ""
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.Location = New System.Drawing.Point(232, 34)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(200, 20)
        Me.Label34.TabIndex = 72
        Me.Label34.Text = ""
        '
        'Label35
        '
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.Location = New System.Drawing.Point(8, 60)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(140, 20)
        Me.Label35.TabIndex = 73
        Me.Label35.Text = "% Comisión"
        '
        'TxtMoneda3
        '
        Me.TxtMoneda3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda3.Location = New System.Drawing.Point(152, 60)
        Me.TxtMoneda3.Name = "TxtMoneda3"
        Me.TxtMoneda3.Size = New System.Drawing.Size(96, 20)
        Me.TxtMoneda3.TabIndex = 74
        Me.TxtMoneda3.Text = ""
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.Transparent
        Me.Label39.Location = New System.Drawing.Point(8, 86)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(140, 20)
        Me.Label39.TabIndex = 75
        Me.Label39.Text = "Costo Promedio"
        '
        'TxtMoneda6
        '
        Me.TxtMoneda6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda6.Location = New System.Drawing.Point(152, 86)
        Me.TxtMoneda6.Name = "TxtMoneda6"
        Me.TxtMoneda6.Size = New System.Drawing.Size(96, 20)
        Me.TxtMoneda6.TabIndex = 76
        Me.TxtMoneda6.Text = ""
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Location = New System.Drawing.Point(8, 112)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(140, 20)
        Me.Label20.TabIndex = 77
        Me.Label20.Text = "Moneda*"
        '
        'TextBox12
        '
        Me.TextBox12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox12.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox12.Location = New System.Drawing.Point(152, 112)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(72, 20)
        Me.TextBox12.TabIndex = 78
        Me.TextBox12.Text = ""
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Location = New System.Drawing.Point(232, 112)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(200, 20)
        Me.Label21.TabIndex = 79
        Me.Label21.Text = ""
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Location = New System.Drawing.Point(8, 138)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(140, 20)
        Me.Label22.TabIndex = 80
        Me.Label22.Text = "Costo Anterior"
        '
        'TxtMoneda5
        '
        Me.TxtMoneda5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda5.Location = New System.Drawing.Point(152, 138)
        Me.TxtMoneda5.Name = "TxtMoneda5"
        Me.TxtMoneda5.Size = New System.Drawing.Size(96, 20)
        Me.TxtMoneda5.TabIndex = 81
        Me.TxtMoneda5.Text = ""
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Location = New System.Drawing.Point(8, 164)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(140, 20)
        Me.Label28.TabIndex = 82
        Me.Label28.Text = "Último Costo"
        '
        'TxtMoneda4
        '
        Me.TxtMoneda4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda4.Location = New System.Drawing.Point(152, 164)
        Me.TxtMoneda4.Name = "TxtMoneda4"
        Me.TxtMoneda4.Size = New System.Drawing.Size(96, 20)
        Me.TxtMoneda4.TabIndex = 83
        Me.TxtMoneda4.Text = ""
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        Me.Panel3.Controls.Add(Me.Label26)
        Me.Panel3.Controls.Add(Me.TxtMoneda1)
        Me.Panel3.Controls.Add(Me.Label27)
        Me.Panel3.Controls.Add(Me.TxtMoneda2)
        Me.Panel3.Controls.Add(Me.Label43)
        Me.Panel3.Controls.Add(Me.CheckBox3)
        Me.Panel3.Location = New System.Drawing.Point(8, 152)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(616, 264)
        Me.Panel3.TabIndex = 84
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Location = New System.Drawing.Point(8, 8)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(140, 20)
        Me.Label26.TabIndex = 85
        Me.Label26.Text = "Mínimo"
        '
        'TxtMoneda1
        '
        Me.TxtMoneda1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda1.Location = New System.Drawing.Point(152, 8)
        Me.TxtMoneda1.Name = "TxtMoneda1"
        Me.TxtMoneda1.Size = New System.Drawing.Size(96, 20)
        Me.TxtMoneda1.TabIndex = 86
        Me.TxtMoneda1.Text = ""
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Location = New System.Drawing.Point(8, 34)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(140, 20)
        Me.Label27.TabIndex = 87
        Me.Label27.Text = "Máximo"
        '
        'TxtMoneda2
        '
        Me.TxtMoneda2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda2.Location = New System.Drawing.Point(152, 34)
        Me.TxtMoneda2.Name = "TxtMoneda2"
        Me.TxtMoneda2.Size = New System.Drawing.Size(96, 20)
        Me.TxtMoneda2.TabIndex = 88
        Me.TxtMoneda2.Text = ""
        '
        'Label43
        '
        Me.Label43.BackColor = System.Drawing.Color.Transparent
        Me.Label43.Location = New System.Drawing.Point(8, 60)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(220, 20)
        Me.Label43.TabIndex = 89
        Me.Label43.Text = "Controla Existencia en movimientos"
        '
        'CheckBox3
        '
        Me.CheckBox3.Location = New System.Drawing.Point(232, 60)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(20, 20)
        Me.CheckBox3.TabIndex = 90
        Me.CheckBox3.Text = ""
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Transparent
        Me.Panel4.Controls.Add(Me.Label16)
        Me.Panel4.Controls.Add(Me.TxtConta1)
        Me.Panel4.Controls.Add(Me.Label31)
        Me.Panel4.Controls.Add(Me.Label23)
        Me.Panel4.Controls.Add(Me.TxtConta2)
        Me.Panel4.Controls.Add(Me.Label36)
        Me.Panel4.Controls.Add(Me.Label41)
        Me.Panel4.Controls.Add(Me.TxtConta4)
        Me.Panel4.Controls.Add(Me.Label42)
        Me.Panel4.Controls.Add(Me.Label29)
        Me.Panel4.Controls.Add(Me.TxtConta3)
        Me.Panel4.Controls.Add(Me.Label40)
        Me.Panel4.Location = New System.Drawing.Point(8, 152)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(616, 264)
        Me.Panel4.TabIndex = 91
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Location = New System.Drawing.Point(8, 8)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(180, 20)
        Me.Label16.TabIndex = 92
        Me.Label16.Text = ""
        '
        'TxtConta1
        '
        Me.TxtConta1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtConta1.Location = New System.Drawing.Point(192, 8)
        Me.TxtConta1.Name = "TxtConta1"
        Me.TxtConta1.Size = New System.Drawing.Size(120, 20)
        Me.TxtConta1.TabIndex = 93
        Me.TxtConta1.Text = ""
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Location = New System.Drawing.Point(320, 8)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(288, 20)
        Me.Label31.TabIndex = 94
        Me.Label31.Text = ""
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Location = New System.Drawing.Point(8, 34)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(180, 20)
        Me.Label23.TabIndex = 95
        Me.Label23.Text = ""
        '
        'TxtConta2
        '
        Me.TxtConta2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtConta2.Location = New System.Drawing.Point(192, 34)
        Me.TxtConta2.Name = "TxtConta2"
        Me.TxtConta2.Size = New System.Drawing.Size(120, 20)
        Me.TxtConta2.TabIndex = 96
        Me.TxtConta2.Text = ""
        '
        'Label36
        '
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.Location = New System.Drawing.Point(320, 34)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(288, 20)
        Me.Label36.TabIndex = 97
        Me.Label36.Text = ""
        '
        'Label41
        '
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.Location = New System.Drawing.Point(8, 60)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(180, 20)
        Me.Label41.TabIndex = 98
        Me.Label41.Text = ""
        '
        'TxtConta4
        '
        Me.TxtConta4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtConta4.Location = New System.Drawing.Point(192, 60)
        Me.TxtConta4.Name = "TxtConta4"
        Me.TxtConta4.Size = New System.Drawing.Size(120, 20)
        Me.TxtConta4.TabIndex = 99
        Me.TxtConta4.Text = ""
        '
        'Label42
        '
        Me.Label42.BackColor = System.Drawing.Color.Transparent
        Me.Label42.Location = New System.Drawing.Point(320, 60)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(288, 20)
        Me.Label42.TabIndex = 100
        Me.Label42.Text = ""
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Location = New System.Drawing.Point(8, 86)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(180, 20)
        Me.Label29.TabIndex = 101
        Me.Label29.Text = ""
        '
        'TxtConta3
        '
        Me.TxtConta3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtConta3.Location = New System.Drawing.Point(192, 86)
        Me.TxtConta3.Name = "TxtConta3"
        Me.TxtConta3.Size = New System.Drawing.Size(120, 20)
        Me.TxtConta3.TabIndex = 102
        Me.TxtConta3.Text = ""
        '
        'Label40
        '
        Me.Label40.BackColor = System.Drawing.Color.Transparent
        Me.Label40.Location = New System.Drawing.Point(320, 86)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(288, 20)
        Me.Label40.TabIndex = 103
        Me.Label40.Text = ""
        '
        'cmdNuevo
        '
        Me.cmdNuevo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdNuevo.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdNuevo.Location = New System.Drawing.Point(640, 16)
        Me.cmdNuevo.Name = "cmdNuevo"
        Me.cmdNuevo.Size = New System.Drawing.Size(96, 23)
        Me.cmdNuevo.TabIndex = 104
        Me.cmdNuevo.Text = "&Nuevo"
        '
        'cmdModificar
        '
        Me.cmdModificar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdModificar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdModificar.Location = New System.Drawing.Point(640, 44)
        Me.cmdModificar.Name = "cmdModificar"
        Me.cmdModificar.Size = New System.Drawing.Size(96, 23)
        Me.cmdModificar.TabIndex = 105
        Me.cmdModificar.Text = "&Modificar"
        '
        'cmdGrabar
        '
        Me.cmdGrabar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdGrabar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdGrabar.Location = New System.Drawing.Point(640, 72)
        Me.cmdGrabar.Name = "cmdGrabar"
        Me.cmdGrabar.Size = New System.Drawing.Size(96, 23)
        Me.cmdGrabar.TabIndex = 106
        Me.cmdGrabar.Text = "&Grabar"
        '
        'cmdCancelar
        '
        Me.cmdCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdCancelar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCancelar.Location = New System.Drawing.Point(640, 100)
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.Size = New System.Drawing.Size(96, 23)
        Me.cmdCancelar.TabIndex = 107
        Me.cmdCancelar.Text = "&Cancelar"
        '
        'cmdEliminar
        '
        Me.cmdEliminar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdEliminar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdEliminar.Location = New System.Drawing.Point(640, 128)
        Me.cmdEliminar.Name = "cmdEliminar"
        Me.cmdEliminar.Size = New System.Drawing.Size(96, 23)
        Me.cmdEliminar.TabIndex = 108
        Me.cmdEliminar.Text = "&Eliminar"
        '
        'cmdBuscar
        '
        Me.cmdBuscar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdBuscar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdBuscar.Location = New System.Drawing.Point(640, 156)
        Me.cmdBuscar.Name = "cmdBuscar"
        Me.cmdBuscar.Size = New System.Drawing.Size(96, 23)
        Me.cmdBuscar.TabIndex = 109
        Me.cmdBuscar.Text = "&Buscar"
        '
        'cmdReporte
        '
        Me.cmdReporte.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdReporte.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdReporte.Location = New System.Drawing.Point(640, 184)
        Me.cmdReporte.Name = "cmdReporte"
        Me.cmdReporte.Size = New System.Drawing.Size(96, 23)
        Me.cmdReporte.TabIndex = 110
        Me.cmdReporte.Text = "&Reporte"
        '
        'cmdPrimero
        '
        Me.cmdPrimero.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdPrimero.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdPrimero.Location = New System.Drawing.Point(640, 232)
        Me.cmdPrimero.Name = "cmdPrimero"
        Me.cmdPrimero.Size = New System.Drawing.Size(96, 23)
        Me.cmdPrimero.TabIndex = 111
        Me.cmdPrimero.Text = "&Primero"
        '
        'cmdAnterior
        '
        Me.cmdAnterior.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAnterior.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdAnterior.Location = New System.Drawing.Point(640, 260)
        Me.cmdAnterior.Name = "cmdAnterior"
        Me.cmdAnterior.Size = New System.Drawing.Size(96, 23)
        Me.cmdAnterior.TabIndex = 112
        Me.cmdAnterior.Text = "&Anterior"
        '
        'cmdSiguiente
        '
        Me.cmdSiguiente.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdSiguiente.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSiguiente.Location = New System.Drawing.Point(640, 288)
        Me.cmdSiguiente.Name = "cmdSiguiente"
        Me.cmdSiguiente.Size = New System.Drawing.Size(96, 23)
        Me.cmdSiguiente.TabIndex = 113
        Me.cmdSiguiente.Text = "&Siguiente"
        '
        'cmdUltimo
        '
        Me.cmdUltimo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdUltimo.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdUltimo.Location = New System.Drawing.Point(640, 316)
        Me.cmdUltimo.Name = "cmdUltimo"
        Me.cmdUltimo.Size = New System.Drawing.Size(96, 23)
        Me.cmdUltimo.TabIndex = 114
        Me.cmdUltimo.Text = "&Ultimo"
        '
        'TopLeftColor
        '
        Me.TopLeftColor.TextDisplayed = False
        Me.TopLeftColor.Color = System.Drawing.Color.Ivory
        Me.TopLeftColor.Location = New System.Drawing.Point(0, 0)
        Me.TopLeftColor.Name = "TopLeftColor"
        Me.TopLeftColor.Size = New System.Drawing.Size(12, 12)
        Me.TopLeftColor.TabIndex = 115
        '
        'BottomRightColor
        '
        Me.BottomRightColor.TextDisplayed = False
        Me.BottomRightColor.Color = System.Drawing.Color.LightSteelBlue
        Me.BottomRightColor.Location = New System.Drawing.Point(736, 416)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
        Me.BottomRightColor.TabIndex = 116
        '
        'Producto
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(752, 432)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.TextBox19)
        Me.Controls.Add(Me.Label74)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.cmdVistaPrevia)
        Me.Controls.Add(Me.cmdGenerales)
        Me.Controls.Add(Me.cmdCostos)
        Me.Controls.Add(Me.cmdStock)
        Me.Controls.Add(Me.cmdContables)
        Me.Controls.Add(Me.Panel0)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.cmdNuevo)
        Me.Controls.Add(Me.cmdModificar)
        Me.Controls.Add(Me.cmdGrabar)
        Me.Controls.Add(Me.cmdCancelar)
        Me.Controls.Add(Me.cmdEliminar)
        Me.Controls.Add(Me.cmdBuscar)
        Me.Controls.Add(Me.cmdReporte)
        Me.Controls.Add(Me.cmdPrimero)
        Me.Controls.Add(Me.cmdAnterior)
        Me.Controls.Add(Me.cmdSiguiente)
        Me.Controls.Add(Me.cmdUltimo)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Name = "Producto"
        Me.Text = "Repuestos"
        Me.Panel0.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub


End Class
