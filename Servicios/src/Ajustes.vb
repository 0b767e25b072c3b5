Imports System.Data.SqlClient
Imports LaMarvin.Windows.Forms

Partial Public Class Ajustes
    Inherits System.Windows.Forms.Form

    '**** VARIABLES PRIVADAS PARA EL MANEJO DE LA BD ****
    Dim sentdetpc As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    ''' <summary>
    ''' Field initializers run right after MyBase.New and before InitializeComponent, so both data
    ''' access objects already exist when the rest of the constructor runs.
    ''' </summary>
    Private sentAjustes As New SentAjustes.Ajustes  'creada clases de acceso a datos
    '***************************************************

#Region " Código generado por el Diseñador de Windows Forms "


#End Region

    '**** VARIABLES GENERALES PARA MANEJO ****
    Private Color1 As String
    Private Color2 As String
    Private Linea As Integer   'Para saber que registro seleccionar
    Private CargarDatos As Boolean = True


    Private EstadoDetalle As Integer 'Cuando es 1->edita. Cuando es 2->Inserta, Cuando es 0 No Hay nada

    ''' <summary>
    ''' These tables have no initializer and stay Nothing until code assigns them, so reads before
    ''' loading must allow for Nothing.
    ''' </summary>
    Private dtCodigo As DataTable
    Private dtDescripcion As DataTable
    Private detAjustes As DataTable
    Private dtDatos As DataTable
    Private dtMoneda As DataTable

    Private costo As Decimal
    Private cotiproducto As Decimal
    Private cotizacion As Decimal
    Private cantidad As Decimal

    Private Candecimales As Integer
    Private Decimales As Integer

    ''' <summary>
    ''' MakeTable and Limpiar use controls built by InitializeComponent, so they must stay after it.
    ''' AsignarEventos and configuraciones run last, on the already cleared form.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()
        'presenta las columnas para el GRID [dgDetalle]
        MakeTable()

        'inicializamos todos los controles a empty
        Limpiar()
        Principal.AsignarEventos(Me)
        configuraciones()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose. During finalization disposing is
        ' False and managed objects are left alone.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base form is disposed on both paths, whatever the value of disposing.
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms

End Class
