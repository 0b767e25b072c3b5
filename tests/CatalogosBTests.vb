Imports Servicios

' The catalog screens of part B (geography, branch, transport type, brand, adjustment concept),
' each driven through its buttons over its data class, as the menu opens them.
<Collection("BaseDeDatos")>
Public Class CatalogosBTests

    Public Sub New(bd As BaseDeDatos)
        Sesion.Ingresar()
    End Sub

    <Fact>
    Public Sub Pais_AltaBusquedaCambioYBaja()
        Recorrer(New Servicios.Pais, "PAIS", "NUMPAIS", "DESPAIS", "País")
    End Sub

    <Fact>
    Public Sub Departamento_AltaBusquedaCambioYBaja()
        Call New SentPais.Pais().Insertar("DP", "PAIS DE DEPARTAMENTOS", 1, 1)
        Recorrer(New Servicios.Departamento, "DEPARTAMENTO", "NUMDEPARTAMENTO", "DESDEPARTAMENTO", "Departamento", AddressOf ElegirPrimero)
    End Sub

    <Fact>
    Public Sub Ciudad_AltaBusquedaCambioYBaja()
        Call New SentDepartamento.Departamento().Insertar("CD", "DEPARTAMENTO DE CIUDADES", 0, 1, 1)
        Recorrer(New Servicios.Ciudad, "CIUDAD", "NUMCIUDAD", "DESCIUDAD", "Ciudad", AddressOf ElegirPrimero)
    End Sub

    <Fact>
    Public Sub Zona_AltaBusquedaCambioYBaja()
        Call New SentCiudad.Ciudad().Insertar("ZC", "CIUDAD DE ZONAS", 0, 1, 1)
        Recorrer(New Servicios.Zona, "ZONA", "NUMZONA", "DESZONA", "Zona", AddressOf ElegirPrimero)
    End Sub

    <Fact>
    Public Sub Sucursal_AltaBusquedaCambioYBaja()
        Recorrer(New Servicios.Sucursal, "SUCURSAL", "NUMSUCURSAL", "DESSUCURSAL", "Sucursal",
                 Sub(f) f.Controls("TextBox3").Text = "AVDA. CENTRAL 100")
    End Sub

    <Fact>
    Public Sub TipoTransporte_AltaBusquedaCambioYBaja()
        Recorrer(New Servicios.TipoTransporte, "TIPOTRANSPORTE", "NUMTRANSPORTE", "DESTRANSPORTE", "Tipo de Transporte")
    End Sub

    <Fact>
    Public Sub Marca_AltaBusquedaCambioYBaja()
        Recorrer(New Servicios.Marca, "MARCA", "NUMMARCA", "DESMARCA", "Marca")
    End Sub

    <Fact>
    Public Sub Concepto_AltaBusquedaCambioYBaja()
        Recorrer(New Servicios.Concepto, "CONCEPTO", "NUMCONCEPTO", "DESCONCEPTO", "Concepto de Ajuste")
    End Sub

    <Fact>
    Public Sub CamposObligatoriosYCodigoRepetidoSeRechazan()
        Dim f As New Servicios.Departamento
        f.Show()
        Clic(f, "cmdNuevo")
        f.Controls("TextBox2").Text = "SIN CODIGO"
        Clic(f, "cmdGrabar")
        Assert.Equal("Ingrese un código", Principal.MDI.WinPopup1.WinPopupMensaje)
        f.Controls("TextBox1").Text = "SINPAIS"
        Clic(f, "cmdGrabar")
        Assert.Equal("Seleccione un País", Principal.MDI.WinPopup1.WinPopupMensaje)
        Assert.Null(Valor("SELECT DESDEPARTAMENTO FROM DEPARTAMENTO WHERE NUMDEPARTAMENTO = @N", "SINPAIS"))

        Call New SentDepartamento.Departamento().Insertar("REPE", "YA ESTABA", 0, 1, 1)
        f.Controls("TextBox1").Text = "REPE"
        f.ValidateChildren()
        Assert.Equal("", f.Controls("TextBox1").Text)
        Assert.Equal("Código ya existe", Principal.MDI.WinPopup1.WinPopupMensaje)
        f.Close()
    End Sub

    <Fact>
    Public Sub TipoComprobante_UnCodigoRepetidoSeRechaza()
        Call New SentTipoComprobante.TipoComprobante().Insertar("FCR", "FACTURA CONTADO", "0", "0", "0", "0", "0", "0", "0", "0", "0", "1", "0", Principal.UsuCodigo, 1)
        Using f As New Servicios.TipoComprobante
            f.Show()
            f.cmdNuevo.PerformClick()
            f.TextBox1.Text = "FCR"
            f.ValidateChildren()
            Assert.Equal("", f.TextBox1.Text)
        End Using
    End Sub

    ' New, save, search, modify and delete one record, checking the table after each step and the
    ' three audit rows at the end.
    Private Sub Recorrer(f As Form, tabla As String, campoNum As String, campoDes As String, auditoria As String, Optional llenar As Action(Of Form) = Nothing)
        Dim codigo As String = "B" & (Date.Now.Ticks \ 10000) Mod 100000
        Dim consulta As String = "SELECT " & campoDes & " FROM " & tabla & " WHERE " & campoNum & " = @N"
        f.Show()
        Clic(f, "cmdNuevo")
        f.Controls("TextBox1").Text = codigo
        f.Controls("TextBox2").Text = "ALTA " & codigo
        If llenar IsNot Nothing Then llenar(f)
        Clic(f, "cmdGrabar")
        Assert.Equal("ALTA " & codigo, Valor(consulta, codigo))

        f.Controls("TextBox1").Text = ""
        AlAbrirse(Of BuscadoresGrilla)(Sub(b)
                                            b.txtBuscar.Text = "ALTA " & codigo
                                            b.cmdAceptar.PerformClick()
                                        End Sub)
        Clic(f, "cmdBuscar")
        Assert.Equal(codigo, f.Controls("TextBox1").Text)

        Clic(f, "cmdModificar")
        f.Controls("TextBox2").Text = "CAMBIO " & codigo
        Clic(f, "cmdGrabar")
        Assert.Equal("CAMBIO " & codigo, Valor(consulta, codigo))

        AlAbrirse(Of frmMensaje)(Sub(m) m.cmdSi.PerformClick())
        Clic(f, "cmdEliminar")
        Assert.Null(Valor(consulta, codigo))

        Assert.Equal("1 1 1", Valor("SELECT CAST(SUM(INSERTAR) AS VARCHAR(5)) + ' ' + CAST(SUM(MODIFICAR) AS VARCHAR(5)) + ' ' + CAST(SUM(ELIMINAR) AS VARCHAR(5)) FROM AUDITORIATABLAS WHERE TABLA = '" & auditoria & "' AND NUMCODIGO = @N", codigo))
        f.Close()
    End Sub

    Private Shared Sub ElegirPrimero(f As Form)
        CType(f.Controls("ComboBox1"), ComboBox).SelectedIndex = 0
    End Sub

    Private Shared Sub Clic(f As Form, boton As String)
        CType(f.Controls(boton), Button).PerformClick()
    End Sub

    ' Answers the modal window of type T that the next click opens, once it shows up.
    Private Shared Sub AlAbrirse(Of T As Form)(accion As Action(Of T))
        Dim reloj As New Timer With {.Interval = 100}
        AddHandler reloj.Tick, Sub()
                                   For Each abierta As Form In Application.OpenForms
                                       If TypeOf abierta Is T AndAlso abierta.Visible Then
                                           reloj.Stop()
                                           accion(CType(abierta, T))
                                           Return
                                       End If
                                   Next
                               End Sub
        reloj.Start()
    End Sub

    ' The first column of the first row, or Nothing when there is none.
    Private Shared Function Valor(sql As String, numero As String) As Object
        Dim cnn As New SqlConnection
        Dim ser As New BD.ABD
        ser.Abrir(cnn)
        Try
            Dim cmd As New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@N", numero)
            Dim v As Object = cmd.ExecuteScalar()
            Return If(v Is DBNull.Value, Nothing, v)
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

End Class
