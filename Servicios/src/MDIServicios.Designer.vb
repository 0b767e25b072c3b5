Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.Threading
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports TxtMoneda
Imports System.Drawing

Partial Public Class MDIServicios
    Inherits System.Windows.Forms.Form


    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MDIServicios))
        Me.VsNetMenuProvider1 = New vbWindowsUI.VSNetMenuProvider(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.MenuSueldos = New System.Windows.Forms.MenuItem
        Me.MenuItem39 = New System.Windows.Forms.MenuItem
        Me.MenuConfiguracion = New System.Windows.Forms.MenuItem
        Me.MenuItem84 = New System.Windows.Forms.MenuItem
        Me.MenuMadre = New System.Windows.Forms.MenuItem
        Me.MenuModulos = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuEmp = New System.Windows.Forms.MenuItem
        Me.MenuEmpresa = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuSalir = New System.Windows.Forms.MenuItem
        Me.MenuArchivos = New System.Windows.Forms.MenuItem
        Me.MenuItem18 = New System.Windows.Forms.MenuItem
        Me.MenuItem83 = New System.Windows.Forms.MenuItem
        Me.MenuItem56 = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem38 = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MenuItem15 = New System.Windows.Forms.MenuItem
        Me.MenuItem16 = New System.Windows.Forms.MenuItem
        Me.MenuItem17 = New System.Windows.Forms.MenuItem
        Me.MenuItem19 = New System.Windows.Forms.MenuItem
        Me.MenuItem21 = New System.Windows.Forms.MenuItem
        Me.MenuItem22 = New System.Windows.Forms.MenuItem
        Me.MenuItem23 = New System.Windows.Forms.MenuItem
        Me.MenuItem30 = New System.Windows.Forms.MenuItem
        Me.MenuItem34 = New System.Windows.Forms.MenuItem
        Me.MenuItem51 = New System.Windows.Forms.MenuItem
        Me.MenuItem57 = New System.Windows.Forms.MenuItem
        Me.MenuItem52 = New System.Windows.Forms.MenuItem
        Me.MenuItem53 = New System.Windows.Forms.MenuItem
        Me.MenuItem54 = New System.Windows.Forms.MenuItem
        Me.MenuItem55 = New System.Windows.Forms.MenuItem
        Me.MenuItem50 = New System.Windows.Forms.MenuItem
        Me.MenuItem86 = New System.Windows.Forms.MenuItem
        Me.MenuMovimientos = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.MenuItem25 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItem37 = New System.Windows.Forms.MenuItem
        Me.MenuItem33 = New System.Windows.Forms.MenuItem
        Me.MenuItem36 = New System.Windows.Forms.MenuItem
        Me.MenuItem40 = New System.Windows.Forms.MenuItem
        Me.MenuProcesos = New System.Windows.Forms.MenuItem
        Me.MenuItem85 = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.MenuItem35 = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.MenuMonedas = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuItem80 = New System.Windows.Forms.MenuItem
        Me.MenuItem82 = New System.Windows.Forms.MenuItem
        Me.MenuItem81 = New System.Windows.Forms.MenuItem
        Me.MenuInformes = New System.Windows.Forms.MenuItem
        Me.MenuItem29 = New System.Windows.Forms.MenuItem
        Me.MenuItem31 = New System.Windows.Forms.MenuItem
        Me.MenuItem27 = New System.Windows.Forms.MenuItem
        Me.MenuItem77 = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.MenuItem24 = New System.Windows.Forms.MenuItem
        Me.MenuItem78 = New System.Windows.Forms.MenuItem
        Me.MenuItem44 = New System.Windows.Forms.MenuItem
        Me.MenuItem70 = New System.Windows.Forms.MenuItem
        Me.MenuItem71 = New System.Windows.Forms.MenuItem
        Me.MenuItem72 = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.MenuItem73 = New System.Windows.Forms.MenuItem
        Me.MenuItem45 = New System.Windows.Forms.MenuItem
        Me.MenuItem74 = New System.Windows.Forms.MenuItem
        Me.MenuItem75 = New System.Windows.Forms.MenuItem
        Me.MenuItem76 = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.MenuItem43 = New System.Windows.Forms.MenuItem
        Me.MenuItem20 = New System.Windows.Forms.MenuItem
        Me.MenuItem79 = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.MenuItem46 = New System.Windows.Forms.MenuItem
        Me.MenuItem47 = New System.Windows.Forms.MenuItem
        Me.MenuItem41 = New System.Windows.Forms.MenuItem
        Me.MenuItem42 = New System.Windows.Forms.MenuItem
        Me.MenuItem48 = New System.Windows.Forms.MenuItem
        Me.MenuItem26 = New System.Windows.Forms.MenuItem
        Me.MenuItem49 = New System.Windows.Forms.MenuItem
        Me.MenuItem58 = New System.Windows.Forms.MenuItem
        Me.MenuItem61 = New System.Windows.Forms.MenuItem
        Me.MenuItem62 = New System.Windows.Forms.MenuItem
        Me.MenuItem59 = New System.Windows.Forms.MenuItem
        Me.MenuItem63 = New System.Windows.Forms.MenuItem
        Me.MenuItem64 = New System.Windows.Forms.MenuItem
        Me.MenuItem60 = New System.Windows.Forms.MenuItem
        Me.MenuItem65 = New System.Windows.Forms.MenuItem
        Me.MenuItem66 = New System.Windows.Forms.MenuItem
        Me.MenuItem67 = New System.Windows.Forms.MenuItem
        Me.MenuItem68 = New System.Windows.Forms.MenuItem
        Me.MenuItem69 = New System.Windows.Forms.MenuItem
        Me.MenuVentana = New System.Windows.Forms.MenuItem
        Me.MenuCerrar = New System.Windows.Forms.MenuItem
        Me.MenuOrganizar = New System.Windows.Forms.MenuItem
        Me.MenuCascada = New System.Windows.Forms.MenuItem
        Me.MenuMosaico = New System.Windows.Forms.MenuItem
        Me.MenuHorizontal = New System.Windows.Forms.MenuItem
        Me.MenuVertical = New System.Windows.Forms.MenuItem
        Me.MenuAyuda = New System.Windows.Forms.MenuItem
        Me.MenuItem28 = New System.Windows.Forms.MenuItem
        Me.MenuContenido = New System.Windows.Forms.MenuItem
        Me.MenuItem32 = New System.Windows.Forms.MenuItem
        Me.MenuAcercaDe = New System.Windows.Forms.MenuItem
        Me.MenuPrincipalSueldos = New System.Windows.Forms.MainMenu
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.WinPopup1 = New WinPopup.WinPopup
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'VsNetMenuProvider1
        '
        Me.VsNetMenuProvider1.ImageList = Me.ImageList1
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'MenuSueldos
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuSueldos, -1)
        Me.MenuSueldos.Index = 0
        Me.MenuSueldos.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem39, Me.MenuMadre, Me.MenuModulos, Me.MenuItem2, Me.MenuEmp, Me.MenuEmpresa, Me.MenuItem3, Me.MenuSalir})
        Me.MenuSueldos.OwnerDraw = True
        Me.MenuSueldos.Text = "&Taller"
        '
        'MenuItem39
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem39, 1)
        Me.MenuItem39.Index = 0
        Me.MenuItem39.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuConfiguracion, Me.MenuItem84})
        Me.MenuItem39.OwnerDraw = True
        Me.MenuItem39.Text = "Configuración"
        '
        'MenuConfiguracion
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuConfiguracion, -1)
        Me.MenuConfiguracion.Index = 0
        Me.MenuConfiguracion.OwnerDraw = True
        Me.MenuConfiguracion.Text = "Sistema"
        '
        'MenuItem84
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem84, -1)
        Me.MenuItem84.Index = 1
        Me.MenuItem84.OwnerDraw = True
        Me.MenuItem84.Text = "Script"
        '
        'MenuMadre
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuMadre, 14)
        Me.MenuMadre.Index = 1
        Me.MenuMadre.OwnerDraw = True
        Me.MenuMadre.Text = "Madre"
        '
        'MenuModulos
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuModulos, -1)
        Me.MenuModulos.Index = 2
        Me.MenuModulos.OwnerDraw = True
        Me.MenuModulos.Text = "Módulos"
        '
        'MenuItem2
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem2, -1)
        Me.MenuItem2.Index = 3
        Me.MenuItem2.OwnerDraw = True
        Me.MenuItem2.Text = "-"
        '
        'MenuEmp
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuEmp, -1)
        Me.MenuEmp.Index = 4
        Me.MenuEmp.OwnerDraw = True
        Me.MenuEmp.Text = "Empresa"
        '
        'MenuEmpresa
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuEmpresa, -1)
        Me.MenuEmpresa.Index = 5
        Me.MenuEmpresa.OwnerDraw = True
        Me.MenuEmpresa.Text = "Cambiar de Empresa"
        '
        'MenuItem3
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem3, -1)
        Me.MenuItem3.Index = 6
        Me.MenuItem3.OwnerDraw = True
        Me.MenuItem3.Text = "-"
        '
        'MenuSalir
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuSalir, 13)
        Me.MenuSalir.Index = 7
        Me.MenuSalir.OwnerDraw = True
        Me.MenuSalir.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        Me.MenuSalir.Text = "Salir"
        '
        'MenuArchivos
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuArchivos, -1)
        Me.MenuArchivos.Index = 1
        Me.MenuArchivos.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem18, Me.MenuItem83, Me.MenuItem56, Me.MenuItem1, Me.MenuItem38, Me.MenuItem7, Me.MenuItem86})
        Me.MenuArchivos.OwnerDraw = True
        Me.MenuArchivos.Text = "&Archivos"
        '
        'MenuItem18
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem18, 7)
        Me.MenuItem18.Index = 0
        Me.MenuItem18.OwnerDraw = True
        Me.MenuItem18.Text = "Cliente"
        Me.MenuItem18.Visible = False
        '
        'MenuItem83
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem83, -1)
        Me.MenuItem83.Index = 1
        Me.MenuItem83.OwnerDraw = True
        Me.MenuItem83.Text = "Proveedor"
        Me.MenuItem83.Visible = False
        '
        'MenuItem56
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem56, -1)
        Me.MenuItem56.Index = 2
        Me.MenuItem56.OwnerDraw = True
        Me.MenuItem56.Text = "Vehiculos"
        '
        'MenuItem1
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem1, -1)
        Me.MenuItem1.Index = 3
        Me.MenuItem1.OwnerDraw = True
        Me.MenuItem1.Text = "Repuestos"
        '
        'MenuItem38
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem38, -1)
        Me.MenuItem38.Index = 4
        Me.MenuItem38.OwnerDraw = True
        Me.MenuItem38.Text = "Responsable Compra"
        Me.MenuItem38.Visible = False
        '
        'MenuItem7
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem7, -1)
        Me.MenuItem7.Index = 5
        Me.MenuItem7.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem15, Me.MenuItem30, Me.MenuItem34, Me.MenuItem51, Me.MenuItem57, Me.MenuItem52, Me.MenuItem53, Me.MenuItem54, Me.MenuItem55, Me.MenuItem50})
        Me.MenuItem7.OwnerDraw = True
        Me.MenuItem7.Text = "Tablas"
        '
        'MenuItem15
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem15, -1)
        Me.MenuItem15.Index = 0
        Me.MenuItem15.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem16, Me.MenuItem17, Me.MenuItem19, Me.MenuItem21, Me.MenuItem22, Me.MenuItem23})
        Me.MenuItem15.OwnerDraw = True
        Me.MenuItem15.Text = "Geografía"
        '
        'MenuItem16
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem16, -1)
        Me.MenuItem16.Index = 0
        Me.MenuItem16.OwnerDraw = True
        Me.MenuItem16.Text = "País"
        '
        'MenuItem17
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem17, -1)
        Me.MenuItem17.Index = 1
        Me.MenuItem17.OwnerDraw = True
        Me.MenuItem17.Text = "Departamento"
        '
        'MenuItem19
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem19, -1)
        Me.MenuItem19.Index = 2
        Me.MenuItem19.OwnerDraw = True
        Me.MenuItem19.Text = "Ciudad"
        '
        'MenuItem21
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem21, -1)
        Me.MenuItem21.Index = 3
        Me.MenuItem21.OwnerDraw = True
        Me.MenuItem21.Text = "-"
        '
        'MenuItem22
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem22, -1)
        Me.MenuItem22.Index = 4
        Me.MenuItem22.OwnerDraw = True
        Me.MenuItem22.Text = "Sucursal"
        '
        'MenuItem23
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem23, -1)
        Me.MenuItem23.Index = 5
        Me.MenuItem23.OwnerDraw = True
        Me.MenuItem23.Text = "Zona"
        '
        'MenuItem30
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem30, -1)
        Me.MenuItem30.Index = 1
        Me.MenuItem30.OwnerDraw = True
        Me.MenuItem30.Text = "Tipo de Comprobante"
        '
        'MenuItem34
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem34, -1)
        Me.MenuItem34.Index = 2
        Me.MenuItem34.OwnerDraw = True
        Me.MenuItem34.Text = "Moneda"
        '
        'MenuItem51
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem51, -1)
        Me.MenuItem51.Index = 3
        Me.MenuItem51.OwnerDraw = True
        Me.MenuItem51.Text = "Tipo Transporte"
        '
        'MenuItem57
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem57, -1)
        Me.MenuItem57.Index = 4
        Me.MenuItem57.OwnerDraw = True
        Me.MenuItem57.Text = "Tipo Servicios"
        '
        'MenuItem52
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem52, -1)
        Me.MenuItem52.Index = 5
        Me.MenuItem52.OwnerDraw = True
        Me.MenuItem52.Text = "Marca"
        '
        'MenuItem53
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem53, -1)
        Me.MenuItem53.Index = 6
        Me.MenuItem53.OwnerDraw = True
        Me.MenuItem53.Text = "Chofer"
        '
        'MenuItem54
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem54, -1)
        Me.MenuItem54.Index = 7
        Me.MenuItem54.OwnerDraw = True
        Me.MenuItem54.Text = "Mecanico"
        '
        'MenuItem55
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem55, -1)
        Me.MenuItem55.Index = 8
        Me.MenuItem55.OwnerDraw = True
        Me.MenuItem55.Text = "Cargo"
        '
        'MenuItem50
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem50, -1)
        Me.MenuItem50.Index = 9
        Me.MenuItem50.OwnerDraw = True
        Me.MenuItem50.Text = "Concepto Ajustes"
        Me.MenuItem50.Visible = False
        '
        'MenuItem86
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem86, -1)
        Me.MenuItem86.Index = 6
        Me.MenuItem86.OwnerDraw = True
        Me.MenuItem86.Text = ""
        '
        'MenuMovimientos
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuMovimientos, -1)
        Me.MenuMovimientos.Index = 2
        Me.MenuMovimientos.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem13, Me.MenuItem25, Me.MenuItem4, Me.MenuItem5, Me.MenuItem37, Me.MenuItem33, Me.MenuItem36, Me.MenuItem40})
        Me.MenuMovimientos.OwnerDraw = True
        Me.MenuMovimientos.Text = "&Movimientos"
        '
        'MenuItem13
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem13, -1)
        Me.MenuItem13.Index = 0
        Me.MenuItem13.OwnerDraw = True
        Me.MenuItem13.Text = "Ajustes"
        '
        'MenuItem25
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem25, -1)
        Me.MenuItem25.Index = 1
        Me.MenuItem25.OwnerDraw = True
        Me.MenuItem25.Text = "Inventario"
        '
        'MenuItem4
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem4, -1)
        Me.MenuItem4.Index = 2
        Me.MenuItem4.OwnerDraw = True
        Me.MenuItem4.Text = "Transferencias"
        Me.MenuItem4.Visible = False
        '
        'MenuItem5
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem5, -1)
        Me.MenuItem5.Index = 3
        Me.MenuItem5.OwnerDraw = True
        Me.MenuItem5.Text = "Orden de Trabajo"
        '
        'MenuItem37
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem37, -1)
        Me.MenuItem37.Index = 4
        Me.MenuItem37.OwnerDraw = True
        Me.MenuItem37.Text = "-"
        '
        'MenuItem33
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem33, -1)
        Me.MenuItem33.Index = 5
        Me.MenuItem33.OwnerDraw = True
        Me.MenuItem33.Text = "Compras"
        Me.MenuItem33.Visible = False
        '
        'MenuItem36
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem36, -1)
        Me.MenuItem36.Index = 6
        Me.MenuItem36.OwnerDraw = True
        Me.MenuItem36.Text = "Pedido de Materiales"
        Me.MenuItem36.Visible = False
        '
        'MenuItem40
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem40, -1)
        Me.MenuItem40.Index = 7
        Me.MenuItem40.OwnerDraw = True
        Me.MenuItem40.Text = "Devolución de Materiales"
        Me.MenuItem40.Visible = False
        '
        'MenuProcesos
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuProcesos, -1)
        Me.MenuProcesos.Index = 3
        Me.MenuProcesos.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem85, Me.MenuItem12, Me.MenuItem35, Me.MenuItem11, Me.MenuMonedas, Me.MenuItem6, Me.MenuItem80})
        Me.MenuProcesos.OwnerDraw = True
        Me.MenuProcesos.Text = "&Procesos"
        '
        'MenuItem85
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem85, -1)
        Me.MenuItem85.Index = 0
        Me.MenuItem85.OwnerDraw = True
        Me.MenuItem85.Text = "Abrir Orden de Trabajo"
        '
        'MenuItem12
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem12, -1)
        Me.MenuItem12.Index = 1
        Me.MenuItem12.OwnerDraw = True
        Me.MenuItem12.Text = "Cierre de  Orden de Trabajo"
        '
        'MenuItem35
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem35, -1)
        Me.MenuItem35.Index = 2
        Me.MenuItem35.OwnerDraw = True
        Me.MenuItem35.Text = "Consultar Orden de Trabajo"
        Me.MenuItem35.Visible = False
        '
        'MenuItem11
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem11, -1)
        Me.MenuItem11.Index = 3
        Me.MenuItem11.OwnerDraw = True
        Me.MenuItem11.Text = "-"
        '
        'MenuMonedas
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuMonedas, -1)
        Me.MenuMonedas.Index = 4
        Me.MenuMonedas.OwnerDraw = True
        Me.MenuMonedas.Text = "Cotización de Monedas"
        Me.MenuMonedas.Visible = False
        '
        'MenuItem6
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem6, -1)
        Me.MenuItem6.Index = 5
        Me.MenuItem6.OwnerDraw = True
        Me.MenuItem6.Text = "Rango de Comprobante"
        Me.MenuItem6.Visible = False
        '
        'MenuItem80
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem80, -1)
        Me.MenuItem80.Index = 6
        Me.MenuItem80.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem82, Me.MenuItem81})
        Me.MenuItem80.OwnerDraw = True
        Me.MenuItem80.Text = "Cierre de Inventario"
        Me.MenuItem80.Visible = False
        '
        'MenuItem82
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem82, -1)
        Me.MenuItem82.Index = 0
        Me.MenuItem82.OwnerDraw = True
        Me.MenuItem82.Text = "General"
        '
        'MenuItem81
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem81, -1)
        Me.MenuItem81.Index = 1
        Me.MenuItem81.OwnerDraw = True
        Me.MenuItem81.Text = "Parcial "
        '
        'MenuInformes
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuInformes, -1)
        Me.MenuInformes.Index = 4
        Me.MenuInformes.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem29, Me.MenuItem70, Me.MenuItem8, Me.MenuItem46, Me.MenuItem58, Me.MenuItem59, Me.MenuItem60, Me.MenuItem67})
        Me.MenuInformes.OwnerDraw = True
        Me.MenuInformes.Text = "&Informes"
        '
        'MenuItem29
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem29, 3)
        Me.MenuItem29.Index = 0
        Me.MenuItem29.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem31, Me.MenuItem27, Me.MenuItem77, Me.MenuItem10, Me.MenuItem24, Me.MenuItem78, Me.MenuItem44})
        Me.MenuItem29.OwnerDraw = True
        Me.MenuItem29.Text = "Rangos"
        '
        'MenuItem31
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem31, -1)
        Me.MenuItem31.Index = 0
        Me.MenuItem31.OwnerDraw = True
        Me.MenuItem31.Text = "Monedas y Cotizaciones"
        '
        'MenuItem27
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem27, -1)
        Me.MenuItem27.Index = 1
        Me.MenuItem27.OwnerDraw = True
        Me.MenuItem27.Text = "Comprobantes"
        '
        'MenuItem77
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem77, -1)
        Me.MenuItem77.Index = 2
        Me.MenuItem77.OwnerDraw = True
        Me.MenuItem77.Text = "-"
        '
        'MenuItem10
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem10, -1)
        Me.MenuItem10.Index = 3
        Me.MenuItem10.OwnerDraw = True
        Me.MenuItem10.Text = "Vehiculos"
        '
        'MenuItem24
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem24, -1)
        Me.MenuItem24.Index = 4
        Me.MenuItem24.OwnerDraw = True
        Me.MenuItem24.Text = "Respuestos"
        '
        'MenuItem78
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem78, -1)
        Me.MenuItem78.Index = 5
        Me.MenuItem78.OwnerDraw = True
        Me.MenuItem78.Text = "-"
        '
        'MenuItem44
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem44, -1)
        Me.MenuItem44.Index = 6
        Me.MenuItem44.OwnerDraw = True
        Me.MenuItem44.Text = "Planilla de Revisiones"
        '
        'MenuItem70
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem70, -1)
        Me.MenuItem70.Index = 1
        Me.MenuItem70.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem71, Me.MenuItem72, Me.MenuItem9, Me.MenuItem73, Me.MenuItem45, Me.MenuItem74, Me.MenuItem75, Me.MenuItem76})
        Me.MenuItem70.OwnerDraw = True
        Me.MenuItem70.Text = "Repuestos"
        '
        'MenuItem71
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem71, -1)
        Me.MenuItem71.Index = 0
        Me.MenuItem71.OwnerDraw = True
        Me.MenuItem71.Text = "Control de Antiguedad de Stock"
        '
        'MenuItem72
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem72, -1)
        Me.MenuItem72.Index = 1
        Me.MenuItem72.OwnerDraw = True
        Me.MenuItem72.Text = "Control de Reposicion de Stock"
        '
        'MenuItem9
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem9, -1)
        Me.MenuItem9.Index = 2
        Me.MenuItem9.OwnerDraw = True
        Me.MenuItem9.Text = "-"
        '
        'MenuItem73
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem73, -1)
        Me.MenuItem73.Index = 3
        Me.MenuItem73.OwnerDraw = True
        Me.MenuItem73.Text = "Lista de Precios"
        '
        'MenuItem45
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem45, -1)
        Me.MenuItem45.Index = 4
        Me.MenuItem45.OwnerDraw = True
        Me.MenuItem45.Text = "-"
        '
        'MenuItem74
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem74, -1)
        Me.MenuItem74.Index = 5
        Me.MenuItem74.OwnerDraw = True
        Me.MenuItem74.Text = "Existencia de Repuestos por Sucursal"
        '
        'MenuItem75
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem75, -1)
        Me.MenuItem75.Index = 6
        Me.MenuItem75.OwnerDraw = True
        Me.MenuItem75.Text = "Stock Valorizado"
        '
        'MenuItem76
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem76, -1)
        Me.MenuItem76.Index = 7
        Me.MenuItem76.OwnerDraw = True
        Me.MenuItem76.Text = "Ficha Articulo"
        '
        'MenuItem8
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem8, -1)
        Me.MenuItem8.Index = 2
        Me.MenuItem8.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem43, Me.MenuItem20, Me.MenuItem79, Me.MenuItem14})
        Me.MenuItem8.OwnerDraw = True
        Me.MenuItem8.Text = "Orden de Trabajo"
        '
        'MenuItem43
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem43, -1)
        Me.MenuItem43.Index = 0
        Me.MenuItem43.OwnerDraw = True
        Me.MenuItem43.Text = "-"
        '
        'MenuItem20
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem20, -1)
        Me.MenuItem20.Index = 1
        Me.MenuItem20.OwnerDraw = True
        Me.MenuItem20.Text = "Por Fecha"
        '
        'MenuItem79
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem79, -1)
        Me.MenuItem79.Index = 2
        Me.MenuItem79.OwnerDraw = True
        Me.MenuItem79.Text = "Por Vehiculo"
        '
        'MenuItem14
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem14, -1)
        Me.MenuItem14.Index = 3
        Me.MenuItem14.OwnerDraw = True
        Me.MenuItem14.Text = "-"
        '
        'MenuItem46
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem46, -1)
        Me.MenuItem46.Index = 3
        Me.MenuItem46.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem47, Me.MenuItem48})
        Me.MenuItem46.OwnerDraw = True
        Me.MenuItem46.Text = "Materiales"
        Me.MenuItem46.Visible = False
        '
        'MenuItem47
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem47, -1)
        Me.MenuItem47.Index = 0
        Me.MenuItem47.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem41, Me.MenuItem42})
        Me.MenuItem47.OwnerDraw = True
        Me.MenuItem47.Text = "Pedido"
        '
        'MenuItem41
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem41, -1)
        Me.MenuItem41.Index = 0
        Me.MenuItem41.OwnerDraw = True
        Me.MenuItem41.Text = "Carga"
        '
        'MenuItem42
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem42, -1)
        Me.MenuItem42.Index = 1
        Me.MenuItem42.OwnerDraw = True
        Me.MenuItem42.Text = "Movimiento"
        '
        'MenuItem48
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem48, -1)
        Me.MenuItem48.Index = 1
        Me.MenuItem48.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem26, Me.MenuItem49})
        Me.MenuItem48.OwnerDraw = True
        Me.MenuItem48.Text = "Devolución"
        '
        'MenuItem26
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem26, -1)
        Me.MenuItem26.Index = 0
        Me.MenuItem26.OwnerDraw = True
        Me.MenuItem26.Text = "Carga"
        '
        'MenuItem49
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem49, -1)
        Me.MenuItem49.Index = 1
        Me.MenuItem49.OwnerDraw = True
        Me.MenuItem49.Text = "Movimiento"
        '
        'MenuItem58
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem58, -1)
        Me.MenuItem58.Index = 4
        Me.MenuItem58.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem61, Me.MenuItem62})
        Me.MenuItem58.OwnerDraw = True
        Me.MenuItem58.Text = "Ajustes"
        '
        'MenuItem61
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem61, -1)
        Me.MenuItem61.Index = 0
        Me.MenuItem61.OwnerDraw = True
        Me.MenuItem61.Text = "Carga"
        '
        'MenuItem62
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem62, -1)
        Me.MenuItem62.Index = 1
        Me.MenuItem62.OwnerDraw = True
        Me.MenuItem62.Text = "Movimientos"
        '
        'MenuItem59
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem59, -1)
        Me.MenuItem59.Index = 5
        Me.MenuItem59.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem63, Me.MenuItem64})
        Me.MenuItem59.OwnerDraw = True
        Me.MenuItem59.Text = "Inventario"
        '
        'MenuItem63
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem63, -1)
        Me.MenuItem63.Index = 0
        Me.MenuItem63.OwnerDraw = True
        Me.MenuItem63.Text = "Carga"
        '
        'MenuItem64
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem64, -1)
        Me.MenuItem64.Index = 1
        Me.MenuItem64.OwnerDraw = True
        Me.MenuItem64.Text = "Movimientos"
        '
        'MenuItem60
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem60, -1)
        Me.MenuItem60.Index = 6
        Me.MenuItem60.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem65, Me.MenuItem66})
        Me.MenuItem60.OwnerDraw = True
        Me.MenuItem60.Text = "Transferencias"
        Me.MenuItem60.Visible = False
        '
        'MenuItem65
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem65, -1)
        Me.MenuItem65.Index = 0
        Me.MenuItem65.OwnerDraw = True
        Me.MenuItem65.Text = "Carga"
        '
        'MenuItem66
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem66, -1)
        Me.MenuItem66.Index = 1
        Me.MenuItem66.OwnerDraw = True
        Me.MenuItem66.Text = "Movimientos"
        '
        'MenuItem67
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem67, -1)
        Me.MenuItem67.Index = 7
        Me.MenuItem67.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem68, Me.MenuItem69})
        Me.MenuItem67.OwnerDraw = True
        Me.MenuItem67.Text = "Compras"
        Me.MenuItem67.Visible = False
        '
        'MenuItem68
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem68, -1)
        Me.MenuItem68.Index = 0
        Me.MenuItem68.OwnerDraw = True
        Me.MenuItem68.Text = "Carga"
        '
        'MenuItem69
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem69, -1)
        Me.MenuItem69.Index = 1
        Me.MenuItem69.OwnerDraw = True
        Me.MenuItem69.Text = "Movimientos"
        '
        'MenuVentana
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuVentana, -1)
        Me.MenuVentana.Index = 5
        Me.MenuVentana.MdiList = True
        Me.MenuVentana.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuCerrar, Me.MenuOrganizar})
        Me.MenuVentana.OwnerDraw = True
        Me.MenuVentana.Text = "&Ventana"
        '
        'MenuCerrar
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuCerrar, -1)
        Me.MenuCerrar.Index = 0
        Me.MenuCerrar.OwnerDraw = True
        Me.MenuCerrar.Text = "Cerrar Todas"
        '
        'MenuOrganizar
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuOrganizar, -1)
        Me.MenuOrganizar.Index = 1
        Me.MenuOrganizar.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuCascada, Me.MenuMosaico})
        Me.MenuOrganizar.OwnerDraw = True
        Me.MenuOrganizar.Text = "Organizar"
        '
        'MenuCascada
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuCascada, -1)
        Me.MenuCascada.Index = 0
        Me.MenuCascada.OwnerDraw = True
        Me.MenuCascada.Text = "Cascada"
        '
        'MenuMosaico
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuMosaico, -1)
        Me.MenuMosaico.Index = 1
        Me.MenuMosaico.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuHorizontal, Me.MenuVertical})
        Me.MenuMosaico.OwnerDraw = True
        Me.MenuMosaico.Text = "Mosaico"
        '
        'MenuHorizontal
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuHorizontal, -1)
        Me.MenuHorizontal.Index = 0
        Me.MenuHorizontal.OwnerDraw = True
        Me.MenuHorizontal.Text = "Horizontal"
        '
        'MenuVertical
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuVertical, -1)
        Me.MenuVertical.Index = 1
        Me.MenuVertical.OwnerDraw = True
        Me.MenuVertical.Text = "Vertical"
        '
        'MenuAyuda
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuAyuda, -1)
        Me.MenuAyuda.Index = 6
        Me.MenuAyuda.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem28, Me.MenuContenido, Me.MenuItem32, Me.MenuAcercaDe})
        Me.MenuAyuda.OwnerDraw = True
        Me.MenuAyuda.Text = "A&yuda"
        '
        'MenuItem28
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem28, -1)
        Me.MenuItem28.Index = 0
        Me.MenuItem28.OwnerDraw = True
        Me.MenuItem28.Text = "ElriVo®"
        '
        'MenuContenido
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuContenido, -1)
        Me.MenuContenido.Index = 1
        Me.MenuContenido.OwnerDraw = True
        Me.MenuContenido.Text = "Contenido"
        '
        'MenuItem32
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuItem32, -1)
        Me.MenuItem32.Index = 2
        Me.MenuItem32.OwnerDraw = True
        Me.MenuItem32.Text = "-"
        '
        'MenuAcercaDe
        '
        Me.VsNetMenuProvider1.SetImageIndex(Me.MenuAcercaDe, -1)
        Me.MenuAcercaDe.Index = 3
        Me.MenuAcercaDe.OwnerDraw = True
        Me.MenuAcercaDe.Text = "Acerca de..."
        '
        'MenuPrincipalSueldos
        '
        Me.MenuPrincipalSueldos.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuSueldos, Me.MenuArchivos, Me.MenuMovimientos, Me.MenuProcesos, Me.MenuInformes, Me.MenuVentana, Me.MenuAyuda})
        '
        'WinPopup1
        '
        Me.WinPopup1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WinPopup1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.WinPopup1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.WinPopup1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.WinPopup1.Location = New System.Drawing.Point(550, 454)
        Me.WinPopup1.Name = "WinPopup1"
        Me.WinPopup1.Size = New System.Drawing.Size(230, 100)
        Me.WinPopup1.TabIndex = 293
        Me.WinPopup1.Visible = False
        Me.WinPopup1.WinPopupAutoHide = False
        Me.WinPopup1.WinPopupAutoShow = False
        Me.WinPopup1.WinPopupGosth = False
        Me.WinPopup1.WinPopupGosthSpeed = 25
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.ProgressBar1)
        Me.Panel1.Location = New System.Drawing.Point(201, 546)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(390, 8)
        Me.Panel1.TabIndex = 295
        Me.Panel1.Visible = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProgressBar1.Location = New System.Drawing.Point(0, 0)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(390, 8)
        Me.ProgressBar1.TabIndex = 297
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Location = New System.Drawing.Point(470, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(320, 48)
        Me.Panel2.TabIndex = 297
        Me.Panel2.Visible = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(7, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(313, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Label2"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(7, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(313, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Label1"
        '
        'MDIServicios
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.WinPopup1)
        Me.IsMdiContainer = True
        Me.Menu = Me.MenuPrincipalSueldos
        Me.Name = "MDIServicios"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
