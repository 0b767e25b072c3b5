' Declares the fields, construction and disposal of a Windows Forms window. The fields hold its
' controls: text boxes, currency and date inputs, two DataGrids, buttons, picture boxes used as
' buttons and two color pickers. Other fields hold working state: a helper object, several
' DataTables, and paired status and counter values. Construction runs in a fixed order: base form,
' field initializers, InitializeComponent, then MakeTableServicio and MakeTable. Dispose releases
' the components container before handing off to the base form.
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports Reportes
Imports VB = Microsoft.VisualBasic
Imports SentOrdenTrabajoTaller.SentOrdenTrabajoTaller
Partial Public Class OrdenTrabajoTaller
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declaring controls WithEvents lets Handles clauses bind to their events, and Friend keeps
    ''' them reachable from any code in the same assembly.
    ''' </summary>
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents cmdmano As System.Windows.Forms.Button
    Friend WithEvents DgDetalleProducto As System.Windows.Forms.DataGrid
    Friend WithEvents DgDetalleServicio As System.Windows.Forms.DataGrid
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents cmd_agregar As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmd_eliminar As System.Windows.Forms.PictureBox
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents cmd_agregarservi As System.Windows.Forms.PictureBox
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents cmd_eliminarservi As System.Windows.Forms.PictureBox
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents cmd_orden As System.Windows.Forms.Button
    Friend WithEvents Tool1 As System.Windows.Forms.ToolTip
    Friend WithEvents TEXTBOX9 As System.Windows.Forms.DateTimePicker
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdReporte As System.Windows.Forms.Button
    Friend WithEvents Fecha3 As Fecha.Fecha
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents Fecha2 As Fecha.Fecha
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents textbox22 As System.Windows.Forms.DateTimePicker
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Textbox8 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda7 As TxtMoneda.TxtMoneda
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda8 As TxtMoneda.TxtMoneda
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda9 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda10 As TxtMoneda.TxtMoneda

    ''' <summary>
    ''' VB runs this field initializer right after MyBase.New() and before the rest of the
    ''' constructor, so the object exists by the time InitializeComponent, MakeTableServicio and
    ''' MakeTable run. Each form instance gets its own.
    ''' </summary>
    Dim sentOrdenTaller As New SentOrdenTrabajoTaller.SentOrdenTrabajoTaller
    ''' <summary>
    ''' Starts as True on every new instance of the form.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' These DataTables are declared without New, so each stays Nothing until some code assigns it.
    ''' Touching one earlier throws a NullReferenceException.
    ''' </summary>
    Private dtCodigo As DataTable
    Private dtDescripcion As DataTable
    Private detOrdenProducto As DataTable
    Private detOrdenServicio As DataTable
    Private dtDatos As DataTable
    ''' <summary>
    ''' The state comes in two parallel sets: EstadoDetalle with Linea, and EstadoDetalleServicio
    ''' with LineaSer. The strings start as Nothing and the integers as 0.
    ''' </summary>
    Dim EstadoDetalle As String
    Dim Linea As Integer
    Dim EstadoDetalleServicio As String
    Dim LineaSer As Integer
    ''' <summary>
    ''' Starts at 0 until assigned.
    ''' </summary>
    Dim tipo As Integer
    ''' <summary>
    ''' A single Dim makes both names String, and both start as Nothing.
    ''' </summary>
    Dim Color1, Color2 As String

    ''' <summary>
    ''' May be Nothing when no designer component needs it, which is why Dispose checks it before
    ''' use.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' These calls come after InitializeComponent, so the controls already exist when they run.
        ' Swapping the two calls changes which of them runs first.
        MakeTableServicio()
        MakeTable()

    End Sub

    ''' <summary>
    ''' Managed components are released only when disposing is True, meaning an explicit Dispose
    ''' call rather than finalization.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base form's Dispose runs on both paths, so the window's own resources are released
        ' whatever the value of disposing.
        MyBase.Dispose(disposing)
    End Sub

End Class
