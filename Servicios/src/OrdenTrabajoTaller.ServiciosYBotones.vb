' Runs the service-line side of a workshop work-order form, plus its load sequence, toolbar
' handlers and the entry into new and modify modes. Service lines live in the in-memory table
' detOrdenServicio, which MakeTableServicio defines and CargarDetalleServicios fills from the
' database. Each line passes through the entry controls and MakeDataSetServicio, which appends a
' row or, when EstadoDetalleServicio is 2 (set by CargarLineaServicio), overwrites the row at the
' 1-based position LineaSer. After each change MakeDataStyleServicio restyles the grid, the grid
' is rebound and its last row is selected. The Lin column is renumbered after every delete so that
' it always equals row position plus one, which the LineaSer-1 indexing depends on.
Imports System.data
Imports System.Data.SqlClient
Imports WinPopup
Imports BD.Datos

Partial Public Class OrdenTrabajoTaller
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Data-access object shared by this form; CargarDetalleServicios reads the saved service lines
    ''' of the current order through it.
    ''' </summary>
    Dim sentordentrabajotaller As New SentOrdenTrabajoTaller.SentOrdenTrabajoTaller


#Region "Pistas Tema Talleres"

    ''' <summary>
    ''' Copies product row Linea-1 (Linea is 1-based) into the product entry controls and sets
    ''' EstadoDetalle to 2, which marks the loaded line as being edited rather than newly entered.
    ''' </summary>
    Private Sub CargarLineaProducto()
        TextBox12.Text = detOrdenProducto.Rows(Linea - 1).Item("Codigo")
        TextBox12.Tag = detOrdenProducto.Rows(Linea - 1).Item("CodProducto")
        TextBox13.Text = detOrdenProducto.Rows(Linea - 1).Item("Descripcion")
        TxtMoneda1.TextoSQL(CDec(detOrdenProducto.Rows(Linea - 1).Item("Costo")))
        TxtMoneda2.TextoSQL(CDec(detOrdenProducto.Rows(Linea - 1).Item("Cantidad")))
        MakeTotales()
        TextBox12.Focus()
        EstadoDetalle = 2
    End Sub

    ''' <summary>
    ''' Rebuilds the service grid for the order whose internal code is in TextBox1.Tag by replaying
    ''' each saved line through the same entry controls and MakeDataSetServicio that manual entry
    ''' uses.
    ''' </summary>
    Public Sub CargarDetalleServicios()

        Dim Orden As String = TextBox1.Text
        Dim Numero As Long = Val(TextBox1.Text)
        Dim dtRec As DataTable
        Dim Columna As Integer

        ' Existing rows are dropped first, so reloading an order does not duplicate its lines.
        detOrdenServicio.Rows.Clear()
        dtRec = sentordentrabajotaller.DsRecorrerDetalleServicio(TextBox1.Tag)
        LimpiarDetalle()

        Try
            ' Each saved row is pushed into the entry controls and appended through
            ' MakeDataSetServicio's insert branch, which it takes whenever EstadoDetalleServicio
            ' is not 2; Lin therefore comes out as 1, 2, 3 in query order.
            For Columna = 0 To dtRec.Rows.Count - 1
                TextBox5.Tag = dtRec.Rows(Columna).Item("CODSERVICIO")
                TextBox5.Text = dtRec.Rows(Columna).Item("NUMSERVICIO")
                TextBox4.Text = dtRec.Rows(Columna).Item("DESSERVICIO")
                TextBox6.Tag = dtRec.Rows(Columna).Item("CODMECANICO")
                TextBox6.Text = dtRec.Rows(Columna).Item("NUMMECANICO")
                TextBox7.Text = dtRec.Rows(Columna).Item("DESMECANICO")
                TxtMoneda5.Text = CDec(dtRec.Rows(Columna).Item("COSTO"))
                TxtMoneda4.Text = CDec(dtRec.Rows(Columna).Item("TOTAL"))
                TxtMoneda5.TextoSQL(TxtMoneda5.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                MakeDataSetServicio()
                LimpiarDetalle()
            Next
        Finally
            ' Runs even if a row fails to convert, so the grid is always restyled and rebound to
            ' whatever rows were loaded up to that point.
            MakeDataStyleServicio()
            DgDetalleServicio.DataSource = detOrdenServicio
            If detOrdenServicio.Rows.Count <> 0 Then
                Dim row As Integer = detOrdenServicio.Rows.Count - 1
                Dim col As Integer = 0

                ' Set the current cell.
                Dim currentCell As New DataGridCell(row, col)
                DgDetalleServicio.CurrentCell = currentCell 'propiedad 
            Else
                ' With no rows the style and data source are removed, leaving the grid blank
                ' instead of showing empty styled columns.
                DgDetalleServicio.TableStyles.Clear()
                DgDetalleServicio.DataSource = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Defines the schema of detOrdenServicio; its table name keeps a leading space, and
    ''' MakeDataStyleServicio's MappingName must match it exactly or the column style is not
    ''' applied.
    ''' </summary>
    Private Sub MakeTableServicio()
        Dim NumServicio As DataColumn
        Dim NumMecanico As DataColumn
        Dim CodServicio As DataColumn
        Dim CodMecanico As DataColumn
        Dim Servicio As DataColumn
        Dim Detalle As DataColumn
        Dim Costo As DataColumn
        Dim cantidad As DataColumn
        Dim Total As DataColumn

        ' Declara la tabla detOrdenServicio.
        detOrdenServicio = New DataTable(" detOrdenServicio")

        ' Declara la columna Lin Número de línea
        Dim Lin As DataColumn = New DataColumn("Lin", GetType(System.Int64))
        ' Declara la columna Codigo Código de Ingreso

        Dim Codigo As DataColumn = New DataColumn("Codigo", GetType(System.String))
        CodServicio = New DataColumn("CodServicio", GetType(System.Int64))
        CodMecanico = New DataColumn("CodMecanico", GetType(System.Int64))
        Servicio = New DataColumn("Nombre", GetType(System.String))
        Detalle = New DataColumn("Descripcion", GetType(System.String))
        ' Costo, Cantidad and Total are text columns holding what the controls showed;
        ' CargarLineaServicio converts them back with CDec when a line is reopened.
        Costo = New DataColumn("Costo", GetType(System.String))
        cantidad = New DataColumn("Cantidad", GetType(System.String))
        Total = New DataColumn("Total", GetType(System.String))

        ' Añadimos Codigo, Servicio, Costo cantidad y Total a la tabla detalle
        detOrdenServicio.Columns.Add(Lin)
        ' Add order decides the column order only when no table style is set; the styled grid
        ' shows just the columns listed in MakeDataStyleServicio.
        detOrdenServicio.Columns.Add(CodServicio)
        detOrdenServicio.Columns.Add(Codigo)
        detOrdenServicio.Columns.Add(Detalle)
        detOrdenServicio.Columns.Add(Servicio)
        detOrdenServicio.Columns.Add(Costo)
        detOrdenServicio.Columns.Add(cantidad)
        detOrdenServicio.Columns.Add(CodMecanico)
        detOrdenServicio.Columns.Add(Total)

    End Sub

    ''' <summary>
    ''' Writes the entry controls into detOrdenServicio, overwriting row LineaSer-1 when
    ''' EstadoDetalleServicio is 2 and otherwise appending a new last row. It then refreshes the
    ''' totals through MakeTotalesServicio.
    ''' </summary>
    Private Sub MakeDataSetServicio()

        ' The cost times quantity product is stored in a Long, so any fraction is rounded away;
        ' for example, cost 12.5 with 3 hours gives 37.5, which is stored as 38. Empty cost or
        ' quantity text makes CDbl throw, which AgregarDetalleServicio guards against.
        Dim Total As Long = CDbl(TxtMoneda5.Text) * CDbl(TxtMoneda4.Text)

        ' Chequea si estamos editando o ingresando un detalle
        If EstadoDetalleServicio = 2 Then
            ' Estamos editando la grilla, obtiene el número de línea de la grilla.
            detOrdenServicio.Rows(LineaSer - 1).Item("Codigo") = TextBox5.Text
            detOrdenServicio.Rows(LineaSer - 1).Item("Descripcion") = TextBox4.Text
            detOrdenServicio.Rows(LineaSer - 1).Item("Costo") = TxtMoneda5.Text
            detOrdenServicio.Rows(LineaSer - 1).Item("Cantidad") = TxtMoneda4.Text
            detOrdenServicio.Rows(LineaSer - 1).Item("CodServicio") = TextBox5.Tag
            detOrdenServicio.Rows(LineaSer - 1).Item("CodMecanico") = TextBox6.Tag
            ' The grid's Mecanico column shows this name, looked up by the mechanic code in
            ' TextBox6.Tag for the current company.
            detOrdenServicio.Rows(LineaSer - 1).Item("Nombre") = funcion.Descripcion_Tabla("NOMBRE", "MECANICO", "CODMECANICO", Val(TextBox6.Tag), EmpCodigo)
            detOrdenServicio.Rows(LineaSer - 1).Item("Total") = Total
            ' Clearing LineaSer and the state returns the form to insert mode, so the next add
            ' appends instead of overwriting the same row again.
            LineaSer = Nothing
            EstadoDetalleServicio = 0
        Else
            ' Se está ingresando por el formulario, y debe calcular el número de línea
            ' Obtiene el último número de línea de la grilla (si no tiene detalle línea=0)
            Dim Lin As Integer = detOrdenServicio.Rows.Count + 1
            ' ahora crea una nueva linea en la grilla

            Dim row As DataRow = detOrdenServicio.NewRow()
            ' Lin is count+1 and the row is appended at the end, so Rows(Lin - 1) below addresses
            ' the row just added.
            row.Item("Lin") = Lin
            detOrdenServicio.Rows.Add(row)       ' agregar ala tabla
            ' y se posiciona en la nueva línea
            detOrdenServicio.Rows(Lin - 1).Item("Codigo") = TextBox5.Text
            detOrdenServicio.Rows(Lin - 1).Item("Descripcion") = TextBox4.Text
            detOrdenServicio.Rows(Lin - 1).Item("Costo") = TxtMoneda5.Text
            detOrdenServicio.Rows(Lin - 1).Item("Cantidad") = TxtMoneda4.Text
            detOrdenServicio.Rows(Lin - 1).Item("CodServicio") = TextBox5.Tag
            detOrdenServicio.Rows(Lin - 1).Item("CodMecanico") = TextBox6.Tag
            detOrdenServicio.Rows(Lin - 1).Item("Nombre") = funcion.Descripcion_Tabla("NOMBRE", "MECANICO", "CODMECANICO", Val(TextBox6.Tag), EmpCodigo)
            detOrdenServicio.Rows(Lin - 1).Item("Total") = Total
        End If
        ' mostrar en pantalla los totales del detalle
        MakeTotalesServicio()
    End Sub

    ''' <summary>
    ''' Builds the grid style for the service table: six visible columns, alternating row colours
    ''' and a read-only grid. The code columns CodServicio, Codigo and CodMecanico stay hidden
    ''' because they are not listed.
    ''' </summary>
    Private Sub MakeDataStyleServicio()
        Dim Estilo As New DataGridTableStyle     ' estilo
        ' mapea el estilo con la tabla detOrdenServicio
        Estilo.MappingName = " detOrdenServicio"
        Estilo.AlternatingBackColor = Color.LightGray  ' color de filas alternativo

        ' estilo para el código de línea
        Dim Columna As DataGridTextBoxColumn ' crear columna
        Columna = New DataGridTextBoxColumn()
        Columna.MappingName = "Lin"
        Columna.HeaderText = "Nº"
        Columna.Width = 30
        Estilo.GridColumnStyles.Add(Columna)

        ' estilo para la columna Descripcion
        Columna = New DataGridTextBoxColumn()
        Columna.MappingName = "Descripcion"
        Columna.HeaderText = "Descripcion"
        Columna.Width = 200
        Estilo.GridColumnStyles.Add(Columna)

        Columna = New DataGridTextBoxColumn()
        Columna.MappingName = "Nombre"
        Columna.HeaderText = "Mecanico"
        Columna.Width = 120
        Columna.Alignment = HorizontalAlignment.Right
        Estilo.GridColumnStyles.Add(Columna)

        Columna = New DataGridTextBoxColumn()
        Columna.MappingName = "Costo"
        Columna.HeaderText = "Costo Unitario"
        Columna.Width = 95
        Columna.Alignment = HorizontalAlignment.Right
        Estilo.GridColumnStyles.Add(Columna)

        Columna = New DataGridTextBoxColumn()
        Columna.MappingName = "Cantidad"
        Columna.HeaderText = "Cantidad Horas"
        Columna.Width = 95
        Columna.Alignment = HorizontalAlignment.Right
        Estilo.GridColumnStyles.Add(Columna)

        Columna = New DataGridTextBoxColumn()
        Columna.MappingName = "Total"
        Columna.HeaderText = "Sub Total"
        Columna.Width = 100
        Columna.Alignment = HorizontalAlignment.Right
        Estilo.GridColumnStyles.Add(Columna)

        ' establez el color de fondo de la fila seleccionada
        Estilo.SelectionBackColor = Color.PaleGreen

        ' pasa la grilla a solo lectura
        DgDetalleServicio.ReadOnly = True

        ' añade el estilo a la grilla
        DgDetalleServicio.TableStyles.Clear()
        ' Styles are cleared before adding, because this runs after every add, and the grid's
        ' style collection does not accept a second style with the same MappingName.
        DgDetalleServicio.TableStyles.Add(Estilo)
    End Sub

    ''' <summary>
    ''' Validates service, mechanic, quantity and cost, in that order, and stops at the first
    ''' failure with focus on the offending field. It then stores the line, restyles and rebinds the
    ''' grid, and selects its last row.
    ''' </summary>
    Private Sub AgregarDetalleServicio()
        Dim number As Integer
        Dim currentCell As DataGridCell
        If TextBox5.Text = "" Then
            Dim Consulta As String = "Ingrese Servicio "
            Mensaje(Consulta)
        ElseIf TextBox6.Text = "" Then
            Dim Consulta As String = "Ingrese Mecanico "
            Mensaje(Consulta)
        Else
            Dim S As String = TxtMoneda4.Text
            ' Only the exact texts "0" and "" are rejected for quantity here, and the same holds
            ' for cost below.
            If S = "0" Then
                Dim Consulta As String = "La cantidad  no puede ser cero"
                Mensaje(Consulta)
                TxtMoneda4.Focus()
                Exit Sub
            ElseIf S = "" Then
                Dim Consulta As String = "Ingrese la cantidad"
                Mensaje(Consulta)
                TxtMoneda4.Focus()
                Exit Sub
            End If
            Dim A As String = TxtMoneda5.Text
            If A = "0" Then
                Dim Consulta As String = "El servicio ingresado no tiene costo"
                Mensaje(Consulta)
                TxtMoneda5.Focus()
                Exit Sub
            ElseIf A = "" Then
                Dim Consulta As String = "El servicio ingresado no tiene costo"
                Mensaje(Consulta)
                TxtMoneda5.Focus()
                Exit Sub
            End If

            ' Whether this appends or overwrites depends on EstadoDetalleServicio, so an add after
            ' CargarLineaServicio replaces the loaded line.
            MakeDataSetServicio()
            MakeDataStyleServicio()
            DgDetalleServicio.DataSource = detOrdenServicio
            number = detOrdenServicio.Rows.Count - 1
            currentCell = New DataGridCell(number, 0)
            DgDetalleServicio.CurrentCell = currentCell
            TextBox5.Focus()

        End If

    End Sub

    ''' <summary>
    ''' Deletes the service line at LineaSer after confirmation; it does nothing to the data when
    ''' LineaSer is 0, meaning no line was picked. Either way it finishes by rebinding the grid or
    ''' blanking it when empty.
    ''' </summary>
    Private Sub EliminarDetalle()

        If LineaSer <> 0 Then
            ' pregunta por la eliminación de la línea
            Dim Eliminar As Integer = MsgBox("¿Desea eliminar este detalle?", 36, "Servicio")
            ' The prompt was raised with style 36, which is Yes/No buttons (4) plus the question
            ' icon (32), and 6 is the value MsgBox returns for Yes.
            If Eliminar = 6 Then
                Dim myDS As New DataSet
                Dim n As Integer
                ' The index is captured before LineaSer is cleared, because LineaSer is 1-based
                ' and is reset to 0 to end the selection.
                n = LineaSer - 1
                LineaSer = Nothing
                Try
                    detOrdenServicio.Rows(n).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!")
                End Try

                ' actualiza el número de línea en la grilla
                For n = 0 To detOrdenServicio.Rows.Count - 1
                    detOrdenServicio.Rows(n).Item("Lin") = n + 1
                Next
                EstadoDetalleServicio = 0
                ' y por último actualiza los montos en pantalla
                MakeTotalesServicio()
            Else
                ' When the user answers No, the selection is dropped and the line is left
                ' untouched.
                DgDetalleServicio.UnSelect(DgDetalleServicio.CurrentRowIndex)
                TextBox5.Focus()
            End If
            LimpiarDetalle()
        End If
        If detOrdenServicio.Rows.Count <> 0 Then
            DgDetalleServicio.DataSource = detOrdenServicio
            Dim row As Integer = detOrdenServicio.Rows.Count - 1
            Dim col As Integer = 0

            ' Set the current cell.
            Dim currentCell As New DataGridCell(row, col)
            DgDetalleServicio.CurrentCell = currentCell 'propiedad 
        Else
            DgDetalleServicio.TableStyles.Clear()
            DgDetalleServicio.DataSource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Reopens service row LineaSer-1 in the entry controls and sets EstadoDetalleServicio to 2, so
    ''' the next MakeDataSetServicio writes back into that same row.
    ''' </summary>
    Private Sub CargarLineaServicio()
        TextBox5.Text = detOrdenServicio.Rows(LineaSer - 1).Item("Codigo")
        TextBox5.Tag = detOrdenServicio.Rows(LineaSer - 1).Item("CodServicio")
        TextBox4.Text = detOrdenServicio.Rows(LineaSer - 1).Item("Descripcion")
        ' Only the mechanic code is restored, and that code is what MakeDataSetServicio uses to
        ' look up the Nombre value.
        TextBox6.Tag = detOrdenServicio.Rows(LineaSer - 1).Item("CodMecanico")
        TxtMoneda5.TextoSQL(CDec(detOrdenServicio.Rows(LineaSer - 1).Item("Costo")))
        TxtMoneda4.TextoSQL(CDec(detOrdenServicio.Rows(LineaSer - 1).Item("Cantidad")))
        MakeTotalesServicio()
        TextBox5.Focus()
        EstadoDetalleServicio = 2
    End Sub

    ''' <summary>
    ''' Prepares the form on first show: it clears the fields, wires events on the form and both
    ''' panels, applies texts and settings, and sets the starting button state.
    ''' </summary>
    Private Sub OrdenTrabajoTaller_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Maximized here, once the form is scaled to its font: maximized from the designer, Mono
        ' scaled the Top|Right controls (record buttons, Imprimir) past the right edge.
        Me.WindowState = FormWindowState.Maximized
        Limpiar()
        AsignarEventos(Me)
        AsignarEventos(Panel1)
        AsignarEventos(Panel3)
        Texto()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()
        ' This comes last in Load, so none of the setup calls before it can leave textbox22
        ' enabled.
        textbox22.Enabled = False
    End Sub

    ''' <summary>
    ''' Each toolbar handler from here through cmdBuscar only calls the routine with the same name,
    ''' so behaviour changes belong in those routines.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    ''' <summary>
    ''' Acts as a tab switch: it shows Panel3, hides Panel1 and highlights this button while
    ''' resetting cmd_orden; cmd_orden_Click does the mirror image.
    ''' </summary>
    Private Sub cmdmano_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdmano.Click
        Panel1.Visible = False
        Panel3.Visible = True
        cmdmano.Font = New Font("Microsoft Sans Serif", 8)
        cmdmano.ForeColor = Color.LimeGreen
        cmdmano.BackColor = Color.DarkOliveGreen
        cmd_orden.ForeColor = Color.Black
        cmd_orden.BackColor = Color.Transparent
    End Sub

    Private Sub cmd_orden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_orden.Click
        Panel1.Visible = True
        Panel3.Visible = False
        cmd_orden.Font = New Font("Microsoft Sans Serif", 8)
        cmd_orden.ForeColor = Color.LimeGreen
        cmd_orden.BackColor = Color.DarkOliveGreen
        cmdmano.ForeColor = Color.Black
        cmdmano.BackColor = Color.Transparent
    End Sub

    Private Sub cmd_agregar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_agregar.Click
        AgregarDetalle()
    End Sub

    ''' <summary>
    ''' This button deletes product lines; the service delete is EliminarDetalle, wired to
    ''' cmd_eliminarservi below.
    ''' </summary>
    Private Sub cmd_eliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_eliminar.Click
        EliminarDetalleProductos()
    End Sub

    Private Sub cmd_agregarservi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_agregarservi.Click
        AgregarDetalleServicio()
    End Sub

    Private Sub cmd_eliminarservi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_eliminarservi.Click
        EliminarDetalle()
    End Sub
#End Region

#Region "Metodos Formulario"

    ''' <summary>
    ''' Shows each of the three check boxes struck through while unchecked and regular while
    ''' checked, at size TAMANO1 plus 0.25.
    ''' </summary>
    Private Sub Fuente()
        If Textbox8.Checked = False Then
            Textbox8.Font = New Font("Microsoft Sans Serif", CSng(TAMANO1) + 0.25F, FontStyle.Strikeout)
        Else
            Textbox8.Font = New Font("Microsoft Sans Serif", CSng(TAMANO1) + 0.25F, FontStyle.Regular)
        End If

        If TEXTBOX9.Checked = False Then
            TEXTBOX9.Font = New Font("Microsoft Sans Serif", CSng(TAMANO1) + 0.25F, FontStyle.Strikeout)
        Else
            TEXTBOX9.Font = New Font("Microsoft Sans Serif", CSng(TAMANO1) + 0.25F, FontStyle.Regular)
        End If

        If textbox22.Checked = False Then
            textbox22.Font = New Font("Microsoft Sans Serif", CSng(TAMANO1) + 0.25F, FontStyle.Strikeout)
        Else
            textbox22.Font = New Font("Microsoft Sans Serif", CSng(TAMANO1) + 0.25F, FontStyle.Regular)
        End If
    End Sub

    ''' <summary>
    ''' Enters new-record mode: it disables the toolbar, clears the form and presets the branch from
    ''' SucCodigo.
    ''' </summary>
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        ' The Tag holds the branch code, while Text and Label27 show the branch number and
        ' description read from SUCURSAL for the current company.
        TextBox14.Tag = SucCodigo
        TextBox14.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Label27.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        TextBox1.Focus()
        ' The ampersand makes G the button's Alt access key.
        cmdGrabar.Text = "&Grabar"
        ' TextBox2 is editable only while creating a record; Modificar makes it read-only.
        TextBox2.ReadOnly = False
    End Sub

    ''' <summary>
    ''' Enters edit mode for the loaded order, unless the order is flagged REVISADO = 1, in which
    ''' case it shows a message and leaves the form unchanged.
    ''' </summary>
    Private Sub Modificar()
        If funcion.Validar_Tabla("REVISADO", "ORDENTRABAJOTALLER", "CODORDENTALLER", TextBox1.Tag, EmpCodigo) = 1 Then
            Dim Consulta As String = "Esta Orden Trabajo no puede ser modificado por que ya fue realizado."
            Mensaje(Consulta)
            Exit Sub
        End If
        ' The order number, TextBox2 and the branch are locked during modification, while the
        ' other fields stay editable starting at TextBox3.
        TextBox1.ReadOnly = True
        TextBox2.ReadOnly = True
        TextBox14.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox3.Focus()
    End Sub

#End Region

End Class
