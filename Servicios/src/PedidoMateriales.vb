' Partial Windows Forms class that holds the form's working state and the designer's control
' declarations. Two data-access helper objects are created with the form, alongside cached tables,
' a reader, colour strings, counters, decimal amounts and detail flags. The constructor builds the
' controls through InitializeComponent, and Dispose releases the designer component container
' before handing off to the base form.
#Region "Importaciones"

Imports System.Data.SqlClient
Imports Conexion.BD
Imports System.Data.SqlTypes
Imports Funciones.Funcion
Imports SentPedidoMateriales.PedidoMateriales
Imports SentOrdenTrabajo.OrdenTrabajo
Imports LaMarvin.Windows.Forms

#End Region

Partial Public Class PedidoMateriales
    Inherits System.Windows.Forms.Form

#Region "Variables Locales"

    ''' <summary>
    ''' VB runs field initializers after MyBase.New and before the rest of the constructor, so both
    ''' helper objects already exist when InitializeComponent runs.
    ''' </summary>
    Private sentPedidoMateriales As New SentPedidoMateriales.PedidoMateriales
    Private SENTORDENTRABAJO As New SentOrdenTrabajo.OrdenTrabajo
    ''' <summary>
    ''' Starts as True at construction, unlike the two detail flags below, which default to False.
    ''' </summary>
    Private CargarDatos As Boolean = True
    Private dtCodigo As DataTable
    Private dtDescripcion As DataTable
    Private dtDetalle As DataTable
    ''' <summary>
    ''' A single reader field is shared across the class, so it can hold only one open reader at a
    ''' time.
    ''' </summary>
    Private dr As SqlDataReader
    Private Color1 As String
    Private Color2 As String
    Private estadoDetalle As Integer
    Private linea As Integer
    Private newRow1 As DataRow
    Private i As Integer
    Private canDecimales As Integer
    Private cliente As Integer
    Private tipocliente As Integer
    Private dias As Decimal
    Private importe As Decimal
    Private porcentaje As Decimal
    Private manoobra As Decimal
    Private solucion As Decimal
    Private preciodetalle As Decimal
    Private actualizaDetalle As Boolean
    Private agregaDetalle As Boolean

#End Region

#Region "Constructor"

    ''' <summary>
    ''' The order matters: the base Form is initialised first, then the field initializers run, then
    ''' the controls are created.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#End Region

#Region "Dispose"

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' The components container is Nothing when no designer component needed it, and this
            ' check avoids a NullReferenceException in that case.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs whether or not disposing is True, so the base Form always gets to release its own
        ' resources.
        MyBase.Dispose(disposing)
    End Sub

#End Region

#Region " Código generado por el Diseñador de Windows Forms "

    ''' <summary>
    ''' Holds designer components such as the ToolTip, so they are disposed together in Dispose.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Tool1 As System.Windows.Forms.ToolTip
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label

#End Region

End Class
