Imports Servicios

' The catalog screens of part A driven through their buttons, over the database stand-in:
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

    ' The audit rows of a record as "insert modify delete" flags, e.g. "100 010 001".
    Private Function Auditorias(ByVal tabla As String, ByVal numCodigo As String) As String
        Using cn As New SqlConnection(bd.Conexion)
            cn.Open()
            Dim cmd As New SqlCommand("SELECT INSERTAR, MODIFICAR, ELIMINAR FROM AUDITORIATABLAS WHERE TABLA LIKE @T AND NUMCODIGO LIKE @N ORDER BY CODIGO", cn)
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

    Private Shared Sub Clic(ByVal f As Form, ByVal boton As String)
        CType(f.Controls(boton), Button).PerformClick()
    End Sub

    ' Through the screen's buttons: a new record filled by llenar is saved, the code box is
    ' emptied and the record found again with the search window by its description busqueda,
    ' changed by cambiar and saved (comprobado by cambiado), then deleted after confirming.
    Private Shared Sub Recorrer(ByVal f As Form, ByVal llenar As Action, ByVal busqueda As String, ByVal cambiar As Action, ByVal cambiado As Action)
        f.Show()
        Clic(f, "cmdNuevo")
        llenar()
        Clic(f, "cmdGrabar")
        Dim caja = f.Controls("TextBox1")
        Dim numero = caja.Text
        Assert.NotEqual("", numero)
        caja.Text = ""
        caja.Tag = Nothing

        Elegir(busqueda)
        Clic(f, "cmdBuscar")
        Assert.Equal(numero, caja.Text)

        Clic(f, "cmdModificar")
        cambiar()
        Clic(f, "cmdGrabar")
        cambiado()

        Confirmar()
        Clic(f, "cmdEliminar")
    End Sub

    <Fact>
    Public Sub Cargo_SeCreaRecorreBuscaModificaYEliminaConSuAuditoria()
        Using f As New Cargo
            f.Show()
            For Each n In {"CG1", "CG2"}
                Clic(f, "cmdNuevo")
                f.TextBox1.Text = n
                f.TextBox2.Text = "JEFE " & n
                Clic(f, "cmdGrabar")
            Next
            Assert.Equal("CG2", f.TextBox1.Text)
            f.cmdAnterior.PerformClick()
            Assert.Equal("JEFE CG1", f.TextBox2.Text)
            f.cmdUltimo.PerformClick()
            Assert.Equal("CG2", f.TextBox1.Text)

            Recorrer(f, Sub()
                            f.TextBox1.Text = "CG3"
                            f.TextBox2.Text = "JEFE DE TALLER"
                        End Sub, "JEFE DE T",
                     Sub() f.TextBox2.Text = "JEFE DE TALLER MECANICO",
                     Sub() Assert.Equal("JEFE DE TALLER MECANICO", Sql("SELECT DESCARGO FROM CARGO WHERE NUMCARGO = 'CG3'")))
            Assert.Null(Sql("SELECT CODCARGO FROM CARGO WHERE NUMCARGO = 'CG3'"))
        End Using
        Assert.Equal("100 010 001", Auditorias("Cargo", "CG3"))
    End Sub

    <Fact>
    Public Sub UnCampoObligatorioVacioNoSeGraba()
        Using f As New Cargo
            f.Show()
            f.cmdNuevo.PerformClick()
            f.TextBox1.Text = "CG9"
            f.cmdGrabar.PerformClick()
            Assert.True(f.cmdGrabar.Enabled)
            Assert.Null(Sql("SELECT CODCARGO FROM CARGO WHERE NUMCARGO = 'CG9'"))
        End Using
    End Sub

    <Fact>
    Public Sub Choferes_SeCreaBuscaModificaYEliminaConSuAuditoria()
        Using f As New Choferes
            Recorrer(f, Sub()
                            f.TextBox1.Text = "CH1"
                            f.TextBox2.Text = "JUAN PEREZ"
                        End Sub, "JUAN P",
                     Sub() f.TextBox2.Text = "JUAN PEREZ GOMEZ",
                     Sub() Assert.Equal("JUAN PEREZ GOMEZ", Sql("SELECT DESCHOFER FROM CHOFERES WHERE NUMCHOFER = 'CH1'")))
            Assert.Null(Sql("SELECT CODCHOFER FROM CHOFERES WHERE NUMCHOFER = 'CH1'"))
        End Using
        Assert.Equal("100 010 001", Auditorias("CHOFER%", "CH1"))
    End Sub

    <Fact>
    Public Sub Tecnico_SeCreaBuscaModificaYEliminaConSuAuditoria()
        Using f As New Tecnico
            Recorrer(f, Sub()
                            f.TextBox1.Text = "TE1"
                            f.TextBox2.Text = "ANA RECEPCION"
                            f.CheckBox1.Checked = True
                        End Sub, "ANA R",
                     Sub()
                         Assert.True(f.CheckBox1.Checked)
                         f.CheckBox1.Checked = False
                     End Sub,
                     Sub() Assert.Equal(0, CInt(Sql("SELECT RECEPCION FROM OTTECNICO WHERE NUMTECNICO = 'TE1'"))))
            Assert.Null(Sql("SELECT CODTECNICO FROM OTTECNICO WHERE NUMTECNICO = 'TE1'"))
        End Using
        Assert.Equal("100 010 001", Auditorias("T%cnico - Recepci%n", "TE1"))
    End Sub

    <Fact>
    Public Sub ResponsableCompra_SeCreaBuscaModificaYEliminaConSuAuditoria()
        Using f As New ResponsableCompra
            Recorrer(f, Sub()
                            f.TextBox1.Text = "RC1"
                            f.TextBox2.Text = "LUIS COMPRAS"
                        End Sub, "LUIS C",
                     Sub() f.TextBox2.Text = "LUIS COMPRAS LOCALES",
                     Sub() Assert.Equal("LUIS COMPRAS LOCALES", Sql("SELECT DESRESPONSABLE FROM RESPONSABLE WHERE NUMRESPONSABLE = 'RC1'")))
            Assert.Null(Sql("SELECT DESRESPONSABLE FROM RESPONSABLE WHERE NUMRESPONSABLE = 'RC1'"))
        End Using
        Assert.Equal("100 010 001", Auditorias("Responsable de Compra", "RC1"))
    End Sub

    <Fact>
    Public Sub ResponsableCompra_UnCodigoRepetidoSeRechaza()
        Dim r As New SentResponsableCompra.Responsable
        Assert.True(r.Insertar("RC9", "PRIMERO", Principal.UsuCodigo, 1))
        Assert.False(r.Insertar("RC9", "SEGUNDO", Principal.UsuCodigo, 1))
        Assert.Equal("PRIMERO", Sql("SELECT DESRESPONSABLE FROM RESPONSABLE WHERE NUMRESPONSABLE = 'RC9'"))
    End Sub

    <Fact>
    Public Sub Empresa_SeCreaBuscaModificaYEliminaConSuAuditoria()
        Using f As New Empresa
            Recorrer(f, Sub()
                            f.TextBox1.Text = "77"
                            f.TextBox2.Text = "TALLER NORTE SA"
                            f.TextBox3.Text = "NORTE"
                        End Sub, "TALLER NO",
                     Sub() f.TextBox3.Text = "TALLER NORTE",
                     Sub() Assert.Equal("TALLER NORTE", Sql("SELECT NOMFANTASIA FROM EMPRESA WHERE CODEMPRESA = 77")))
            Assert.Null(Sql("SELECT CODEMPRESA FROM EMPRESA WHERE CODEMPRESA = 77"))
        End Using
        Assert.Equal("100 010 001", Auditorias("Empresa", "77"))
    End Sub

    <Fact>
    Public Sub Empresa_UnCodigoRepetidoSeRechaza()
        Assert.False(New SentEmpresa.Empresa().Insertar(1, "OTRA", "", Principal.UsuCodigo, 1))
        Assert.NotEqual("OTRA", Sql("SELECT DESEMPRESA FROM EMPRESA WHERE CODEMPRESA = 1"))
    End Sub

    <Fact>
    Public Sub Vehiculos_SeCreaBuscaModificaYEliminaConSuAuditoria()
        Sql("INSERT INTO TIPOTRANSPORTE (CODTRANSPORTE, NUMTRANSPORTE, DESTRANSPORTE, CODEMPRESA) VALUES (901, 'T9', 'CAMION', 1) " &
                "INSERT INTO MARCA (CODMARCA, NUMMARCA, DESMARCA, CODEMPRESA) VALUES (901, 'M9', 'VOLVO', 1) " &
                "INSERT INTO CHOFERES (CODCHOFER, NUMCHOFER, DESCHOFER, CODEMPRESA) VALUES (901, 'C9', 'PEDRO', 1)")
        Using f As New Vehiculos
            Recorrer(f, Sub()
                            f.TextBox1.Text = "VH1"
                            f.TextBox2.Text = "CAMION VOLVO FH"
                            For Each c In {f.TextBox3, f.TextBox4, f.TextBox6}
                                c.Tag = 901
                            Next
                            f.TextBox5.Tag = 1
                            f.TextBox7.Text = "ABC123"
                        End Sub, "CAMION VOLVO",
                     Sub()
                         Assert.Equal("ABC123", f.TextBox7.Text)
                         Assert.Equal("PEDRO", f.Label14.Text)
                         f.TextBox11.Text = "FH 2020"
                         f.CheckBox1.Checked = True
                     End Sub,
                     Sub()
                         Assert.Equal("FH 2020", Sql("SELECT MODELO FROM VEHICULOS WHERE NUMVEHICULO = 'VH1'"))
                         Assert.NotEqual(0, CInt(Sql("SELECT PROPIEDAD FROM VEHICULOS WHERE NUMVEHICULO = 'VH1'")))
                     End Sub)
            Assert.Null(Sql("SELECT CODVEHICULO FROM VEHICULOS WHERE NUMVEHICULO = 'VH1'"))
        End Using
        Assert.Equal("100 010 001", Auditorias("Vehiculos", "VH1"))
    End Sub

    <Fact>
    Public Sub Cliente_SeCreaBuscaModificaYEliminaConSuAuditoria()
        Using f As New Cliente
            Recorrer(f, Sub()
                            f.TextBox1.Text = "501"
                            f.TextBox2.Text = "MARIA"
                            f.TextBox3.Text = "GOMEZ"
                            f.TextBox4.Text = "4555666"
                            f.TextBox19.Tag = 1
                            f.TxtMoneda1.TxtMonedaBase = "1500.5"
                            f.CheckBox1.Checked = True
                        End Sub, "GOMEZ M",
                     Sub()
                         Assert.Equal("CASA CENTRAL", f.Label35.Text)
                         Assert.Equal(Now.ToString("dd/MM/yyyy"), f.Fecha1.Text)
                         f.TextBox9.Text = "021 555 666"
                     End Sub,
                     Sub()
                         Assert.Equal("021 555 666", Sql("SELECT TELEFONO FROM CLIENTES WHERE NUMCLIENTE = '501'"))
                         ' The data class stores VB's True (-1) as 1.
                         Assert.Equal(1, CInt(Sql("SELECT CLIENTEEXENTO FROM CLIENTES WHERE NUMCLIENTE = '501'")))
                         Assert.Equal(1500.5D, CDec(Sql("SELECT LIMCREDITO FROM CLIENTES WHERE NUMCLIENTE = '501'")))
                     End Sub)
            Assert.Null(Sql("SELECT CODCLIENTE FROM CLIENTES WHERE NUMCLIENTE = '501'"))
        End Using
        Assert.Equal("100 010 001", Auditorias("Clientes", "Codigo = 501 %"))
    End Sub

End Class
