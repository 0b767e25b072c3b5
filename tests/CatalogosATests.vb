Imports Servicios

' The catalog screens of issue 7 part A driven through their buttons, over the database stand-in:
' a record is created, found with the search window, changed and deleted (confirming the
' question), and the audit rows its data class writes are counted. Modal windows (search,
' confirmation) are answered by a timer while they are open.
<Collection("BaseDeDatos")>
Public Class CatalogosATests

    Private ReadOnly bd As BaseDeDatos

    Public Sub New(bd As BaseDeDatos)
        Me.bd = bd
        Sesion.Ingresar()
    End Sub

    Private Function Escalar(ByVal sql As String, ByVal ParamArray valores() As Object) As Object
        Using cn As New SqlConnection(bd.Conexion)
            cn.Open()
            Dim cmd As New SqlCommand(sql, cn)
            For i As Integer = 0 To valores.Length - 1
                cmd.Parameters.AddWithValue("@P" & i, valores(i))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Private Function Auditorias(ByVal tabla As String, ByVal numCodigo As String) As String
        Using cn As New SqlConnection(bd.Conexion)
            cn.Open()
            Dim cmd As New SqlCommand("SELECT INSERTAR, MODIFICAR, ELIMINAR FROM AUDITORIATABLAS WHERE TABLA = @T AND NUMCODIGO = @N ORDER BY CODIGO", cn)
            cmd.Parameters.AddWithValue("@T", tabla)
            cmd.Parameters.AddWithValue("@N", numCodigo)
            Dim filas As New List(Of String)
            Using dr = cmd.ExecuteReader()
                While dr.Read()
                    filas.Add(dr(0) & "" & dr(1) & "" & dr(2))
                End While
            End Using
            Return String.Join(" ", filas)
        End Using
    End Function

    ' Answers the next modal window of type T (search or confirmation) once it is open.
    Private Shared Sub Responder(Of T As Form)(ByVal accion As Action(Of T))
        Dim reloj As New Timer With {.Interval = 100}
        AddHandler reloj.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If TypeOf f Is T AndAlso f.Visible Then
                                           reloj.Stop()
                                           reloj.Dispose()
                                           accion(CType(f, T))
                                           Return
                                       End If
                                   Next
                               End Sub
        reloj.Start()
    End Sub

    ' Picks the row whose description begins with texto in the search window.
    Private Shared Sub Elegir(ByVal texto As String)
        Responder(Of BuscadoresGrilla)(Sub(b)
                                           b.txtBuscar.Text = texto
                                           b.cmdAceptar.PerformClick()
                                       End Sub)
    End Sub

    Private Shared Sub Confirmar()
        Responder(Of frmMensaje)(Sub(m) m.cmdSi.PerformClick())
    End Sub

    Private Shared Function Control(Of T As System.Windows.Forms.Control)(ByVal f As Form, ByVal nombre As String) As T
        Return CType(f.Controls(nombre), T)
    End Function

    ' New record: fields filled by llenar, then Grabar.
    Private Shared Sub Crear(ByVal f As Form, ByVal llenar As Action)
        Control(Of Button)(f, "cmdNuevo").PerformClick()
        llenar()
        Control(Of Button)(f, "cmdGrabar").PerformClick()
    End Sub

    <Fact>
    Public Sub Cargo_SeCreaBuscaModificaYEliminaConSuAuditoria()
        Using f As New Cargo
            f.Show()
            Crear(f, Sub()
                         f.TextBox1.Text = "CG1"
                         f.TextBox2.Text = "JEFE DE TALLER"
                     End Sub)
            Dim cod = Escalar("SELECT CODCARGO FROM CARGO WHERE NUMCARGO = 'CG1'")
            Assert.NotNull(cod)

            f.cmdNuevo.PerformClick()
            f.cmdCancelar.PerformClick()
            Elegir("JEFE DE")
            f.cmdBuscar.PerformClick()
            Assert.Equal("CG1", f.TextBox1.Text)

            f.cmdModificar.PerformClick()
            f.TextBox2.Text = "JEFE DE TALLER MECANICO"
            f.cmdGrabar.PerformClick()
            Assert.Equal("JEFE DE TALLER MECANICO", Escalar("SELECT DESCARGO FROM CARGO WHERE CODCARGO = @P0", cod))

            Confirmar()
            f.cmdEliminar.PerformClick()
            Assert.Null(Escalar("SELECT CODCARGO FROM CARGO WHERE CODCARGO = @P0", cod))
        End Using
        Assert.Equal("100 010 001", Auditorias("Cargo", "CG1"))
    End Sub

End Class
