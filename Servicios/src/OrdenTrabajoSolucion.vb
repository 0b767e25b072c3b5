' Holds the state of a Windows Forms window: its controls, declared WithEvents so that Handles
' clauses can bind their events, and private fields for data access, colors, amounts and edit
' state. The constructor builds the controls through InitializeComponent. Dispose releases the
' component container before handing off to the base form. The fields are shared across the class
' and keep their values for the life of the form.
Imports System.Data.SqlClient
Imports System.Math
Imports CrystalDecisions.CrystalReports.Engine


Partial Public Class OrdenTrabajoSolucion
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Each control field starts as Nothing. A handler bound with Handles starts receiving events
    ''' only once a control object is assigned to the field.
    ''' </summary>
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents cmdMostrar As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As vbWindowsUI.FlatCheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Fecha2 As Fecha.Fecha
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Tool1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmdProblema As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdSolucion As System.Windows.Forms.Button

    ''' <summary>
    ''' Field initializers run right after MyBase.New() and before InitializeComponent, so this
    ''' object exists before any control is created.
    ''' </summary>
    Private sentOrdenTrabajo As New SentOrdenTrabajo.OrdenTrabajo
    ''' <summary>
    ''' Starts as True; it is the only field here given an explicit initial value besides the order
    ''' object.
    ''' </summary>
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' A reader kept at class level stays open between calls until it is closed. Opening another
    ''' reader on the same connection while this one is still open fails unless the connection
    ''' allows multiple active result sets.
    ''' </summary>
    Private dr As SqlDataReader
    ''' <summary>
    ''' The four tables start as Nothing and must be assigned before any member reads their rows.
    ''' </summary>
    Private dtCodigo As DataTable
    Private dtDescripcion As DataTable
    Private dtDetalleProblema As DataTable
    Private dtDetalleSolucion As DataTable
    Private Color1 As String
    Private Color2 As String
    Private estadoDetalle As Integer
    Private linea As Integer
    ''' <summary>
    ''' This row and the counter i are shared by every member, so a method that calls another which
    ''' also uses them can have its values overwritten.
    ''' </summary>
    Private newRow1 As DataRow
    Private i As Integer
    Private tipocliente As Integer
    Private canDecimales As Integer
    Private dias As Decimal
    Private importe As Decimal
    Private porcentaje As Decimal
    Private actualizaDetalle As Boolean

    ''' <summary>
    ''' Stays Nothing unless components are added to it; Dispose checks for this before using it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' MyBase.New() has to be the first statement of a derived constructor, and InitializeComponent
    ''' comes after it so the base form is ready when the controls are added.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' disposing is True for an explicit Dispose call and False when reached from the finalizer.
    ''' Managed components are released only in the first case, since they may already be finalized
    ''' in the second.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs in both cases so the base form always releases its own resources.
        MyBase.Dispose(disposing)
    End Sub
End Class
