' Declares a Windows Forms window with its designer-created controls and the form-level state that
' its event handlers share. The constructor runs InitializeComponent once the base form exists,
' and that call creates the controls. The fields hold the shared state: an order object, data
' tables, colour strings, counters, a row reference and Decimal amounts. Dispose releases the
' designer's component container before handing off to the base form.
Imports System.Data.SqlClient
Imports WinPopup.WinPopup
Imports vbWindowsUI
Partial Public Class OrdenTrabajoManoObra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Field initializers run right after MyBase.New and before the constructor's remaining
    ''' statements, so this object exists before InitializeComponent runs.
    ''' </summary>
    Private sentOrdenTrabajo As New SentOrdenTrabajo.OrdenTrabajo
    ''' <summary>
    ''' This is the only field given an explicit starting value; every other Boolean here starts
    ''' False.
    ''' </summary>
    Private CargarDatos As Boolean = True


    'Conjunto de Datos
    Dim dtCodigo As DataTable
    ''' <summary>
    ''' These tables stay Nothing until something assigns them, so reading their rows before that
    ''' throws a NullReferenceException.
    ''' </summary>
    Dim dtDescripcion As DataTable
    Dim dtDetalleSolucion As DataTable
    Dim dtDetalleManoObra As DataTable
    ''' <summary>
    ''' A single As clause types both names, so Color1 and Color2 are both String and both start as
    ''' Nothing.
    ''' </summary>
    Dim Color1, Color2 As String
    Dim estadoDetalle As Integer
    Dim linea As Integer
    ''' <summary>
    ''' Holds a reference to one DataRow at a time and is Nothing until assigned.
    ''' </summary>
    Dim newRow1 As DataRow
    ''' <summary>
    ''' This counter is shared at form level, so every method that uses it sees and changes the same
    ''' value.
    ''' </summary>
    Dim i As Integer
    'Variables numericas
    Dim canDecimales As Integer
    ''' <summary>
    ''' Decimal stores base-10 values exactly, so sums and percentages avoid binary floating-point
    ''' rounding drift.
    ''' </summary>
    Dim dias As Decimal
    Dim importe As Decimal
    Dim porcentaje As Decimal
    Dim actualizaDetalle As Boolean

#Region " Código generado por el Diseñador de Windows Forms "

    ''' <summary>
    ''' MyBase.New must come first so the base Form is built before any control is created and added
    ''' to it.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Dispose passes True and the finalizer passes False, so managed components are released
        ' only on an explicit dispose.
        If disposing Then
            ' The container can be Nothing when the designer added no component that needs it, so
            ' this check prevents a null call.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Always reached, so the base form frees its window handle and child controls whatever
        ' path ran above.
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach handlers to these controls, and Friend makes them
    ''' reachable from other code in the same assembly.
    ''' </summary>
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Tool1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmdManoObra As System.Windows.Forms.Button
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents CheckBox2 As vbWindowsUI.FlatCheckBox
    Friend WithEvents cmdSolucion As System.Windows.Forms.Button
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Fecha3 As Fecha.Fecha
    Friend WithEvents Fecha2 As Fecha.Fecha
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    ''' <summary>
    ''' Unlike the other controls, this grid shows tabular rows, such as those from the detail
    ''' tables above.
    ''' </summary>
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As vbWindowsUI.FlatCheckBox

#End Region

End Class
