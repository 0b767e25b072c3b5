' Tests of the shared helper library Funcion: the rules that need no database, and the menu rights
' over the database stand-in.
Public Class FuncionTests

    <Fact>
    Public Sub Colores_SeparanElTextoRGB()
        Dim f As New Funcion.Funcion

        Assert.Equal({12, 34, 56}, {f.ColorRed("12, 34,56"), f.ColorGreen("12, 34,56"), f.ColorBlue("12, 34,56")})
    End Sub

    <Fact>
    Public Sub CodigoDependiente_CajaVaciaDejaTagEnCeroYEtiquetaVacia()
        Dim f As New Funcion.Funcion
        Dim grabar As New Button()
        Dim caja As New TextBox() With {.Text = "", .Tag = 7}
        Dim etiqueta As New Label() With {.Text = "CASA CENTRAL"}

        Dim mensaje = f.validacion_codigo_tabla_dependiente(grabar, caja, etiqueta, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", "1")

        Assert.Equal("0", mensaje)
        Assert.Equal(0, caja.Tag)
        Assert.Equal("", etiqueta.Text)
    End Sub

End Class

<Collection("BaseDeDatos")>
Public Class FuncionPermisosTests

    Private ReadOnly bd As BaseDeDatos

    Public Sub New(bd As BaseDeDatos)
        Me.bd = bd
    End Sub

    ' A level-3 user of company 1 with one rights row on module 2 (Ajustes) of system "12".
    Private Sub CrearOperador(codUsuario As Integer, seleccionar As Integer, insertar As Integer, modificar As Integer, eliminar As Integer, imprimir As Integer)
        Using cn As New SqlConnection(bd.Conexion)
            cn.Open()
            Dim cmd As New SqlCommand("INSERT INTO USUARIO (CODUSUARIO, DESUSUARIO, PASSUSUARIO, NIVELCUENTA, CODEMPRESA) VALUES (@U, 'OPERADOR' + CAST(@U AS VARCHAR(10)), 'x', 3, 1) " &
                                      "INSERT INTO MODULOUSUARIO (CODMODULO, CODUSUARIO, CODSISTEMAS, CODEMPRESA, [SELECT], [INSERT], [UPDATE], [DELETE], [PRINT]) " &
                                      "VALUES (2, @U, 1, 1, @S, @I, @M, @E, @P)", cn)
            cmd.Parameters.AddWithValue("@U", codUsuario)
            cmd.Parameters.AddWithValue("@S", seleccionar)
            cmd.Parameters.AddWithValue("@I", insertar)
            cmd.Parameters.AddWithValue("@M", modificar)
            cmd.Parameters.AddWithValue("@E", eliminar)
            cmd.Parameters.AddWithValue("@P", imprimir)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    <Fact>
    Public Sub Entrar_DevuelveElNivelSoloConPermisoDeConsulta()
        CrearOperador(901, 1, 0, 0, 0, 0)
        CrearOperador(902, 0, 1, 1, 1, 1)
        Dim f As New Funcion.Funcion

        Assert.Equal(3, f.Entrar_OpciondeMenu(901, "Ajustes", 1, "12"))
        Assert.Equal(0, f.Entrar_OpciondeMenu(901, "Cargo", 1, "12"))
        Assert.Equal(0, f.Entrar_OpciondeMenu(902, "Ajustes", 1, "12"))
    End Sub

    <Fact>
    Public Sub Otorgarpermisos_HabilitaCadaBotonSegunSuDerecho()
        CrearOperador(903, 1, 0, 1, 0, 0)
        Dim f As New Funcion.Funcion
        Dim botones = Enumerable.Range(0, 8).Select(Function(i) New Button()).ToArray()

        Dim hay = f.Otorgarpermisos_sin_reporte("Ajustes", "12", 903, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO",
                                                botones(0), botones(1), botones(2), botones(3), botones(4), botones(5), botones(6), botones(7), 1)

        Assert.True(hay)
        ' Anterior, Primero, Siguiente, Ultimo, Eliminar, Buscar, Nuevo, Modificar
        Assert.Equal({True, True, True, True, False, True, False, True}, botones.Select(Function(b) b.Enabled).ToArray())

        Dim mostrar As New Button()
        Assert.False(f.Otorgarpermisos_reportes("Cargo", "12", 903, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", mostrar, 1))
        Assert.False(mostrar.Enabled)
    End Sub

End Class

<Collection("BaseDeDatos")>
Public Class SondeoTemporal
    Private ReadOnly bd As BaseDeDatos
    Public Sub New(bd As BaseDeDatos)
        Me.bd = bd
    End Sub
    <Fact>
    Public Sub Sondeo()
        Dim f As New Funcion.Funcion
        Dim r As New System.Text.StringBuilder
        Using cn As New SqlConnection(bd.Conexion)
            cn.Open()
            Call New SqlCommand("INSERT INTO COTIZACION (CODMONEDA, FECHAMOVIMIENTO, FACTORVENTA, FACTORCOBRO, CODEMPRESA) VALUES (2, CAST('15/03/2024' AS DATETIME), 7300.5, 7200, 1) INSERT INTO COTIZACION (CODMONEDA, FECHAMOVIMIENTO, FACTORVENTA, FACTORCOBRO, CODEMPRESA) VALUES (1, CAST('15/03/2024' AS DATETIME), 1, 1, 1)", cn).ExecuteNonQuery()
        End Using
        r.AppendLine("desc=" & f.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", 1L, 1))
        r.AppendLine("hack=" & f.Descripcion_Tabla("''), (FACTORVENTA", "COTIZACION", "CODMONEDA", 2, "1"))
        r.AppendLine("dec=" & f.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", "1", 1))
        r.AppendLine("compuesto=" & f.Descripcion_Tabla("DESMONEDA", "MONEDA", "PRIORIDAD = 0 AND NUMMONEDA", "2", 1))
        r.AppendLine("comentario=" & f.Descripcion_Tabla("''), (FACTORCOBRO", "COTIZACION", "CODMONEDA = 2 --", "x", 1))
        r.AppendLine("vt=" & f.Validar_Tabla("CODSISTEMAS", "SISTEMAS", "DESSISTEMAS", "TALLER", 1))
        r.AppendLine("vtcond=" & f.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", "2", "1 AND PRIORIDAD = 0"))
        r.AppendLine("vtcond2=" & f.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", "2", 1 & "AND PRIORIDAD = 0"))
        r.AppendLine("vcs=" & f.Validar_Tabla_cod_string("NUMMONEDA", "MONEDA", "NUMMONEDA", "9", 1))
        r.AppendLine("vesp=" & f.Validar_Tabla_Especial("CODMONEDA", "MONEDA", "NUMMONEDA", "2"))
        r.AppendLine("max=" & f.Maximo("CODMONEDA", "MONEDA WHERE CODEMPRESA = 1"))
        Using cn As New SqlConnection(bd.Conexion)
            cn.Open()
            r.AppendLine("max1=" & f.MaximoMas1("CODMONEDA", "MONEDA", cn))
        End Using
        r.AppendLine("decp=" & f.DecimalPrincipal(1))
        Dim p = f.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", 1, "PRIORIDAD").Tables("Table")
        r.AppendLine("pred=" & p.Rows.Count & " " & p.Rows(0)("CODMONEDA").ToString & " " & p.Rows(0)("NUMMONEDA").ToString & " " & p.Rows(0)("DESMONEDA").ToString)
        Dim c = f.Moneda_Cotizacion(1, 2, "15/03/2024").Tables("Table")
        r.AppendLine("cot=" & c.Rows.Count & " " & c.Rows(0)("COTIZACION1VENTA").ToString & " " & c.Rows(0)("COTIZACION2VENTA").ToString)
        r.AppendLine("prio=" & f.ExistePrioridad("MONEDA", "CODMONEDA", 1, "codempresa", "prioridad"))
        Using dr = f.usuarioEncry("ADMIN", "admin", 1)
            dr.Read()
            r.AppendLine("usu=" & dr("codigo").ToString & " " & dr("contraseña").ToString)
        End Using
        Using dr = f.FechaSistema(1, 1)
            dr.Read()
            r.AppendLine("fecha=" & CStr(dr.Item("FECHAACTUALIZACION")))
        End Using
        Using dr = f.BuscarCuenta("1", 2, "CODPLANCUENTA", "NUMPLANCUENTA", "DESPLANCUENTA", "SUBCUENTA", "PLANCUENTAS", "CODEMPRESA")
            r.AppendLine("cuentas=" & dr.Read())
        End Using
        f.SalirSistemas("TALLER", "ADMIN")
        Using cn As New SqlConnection(bd.Conexion)
            cn.Open()
            Using dr = New SqlCommand("SELECT * FROM AUDITORIALOGIN", cn).ExecuteReader()
                While dr.Read()
                    Dim vals(dr.FieldCount - 1) As Object
                    dr.GetValues(vals)
                    r.AppendLine("audit=" & String.Join("|", vals.Select(Function(v) v.ToString)))
                End While
            End Using
        End Using
        Dim grabar As New Button()
        Dim caja As New TextBox() With {.Text = "2", .Tag = 0}
        Dim lbl As New Label()
        r.AppendLine("dup=" & f.crear_validated_codigo(grabar, caja, lbl, "CODMONEDA", "MONEDA", "NUMMONEDA", 1) & " [" & caja.Text & "]")
        caja.Text = "2" : caja.Tag = 2
        r.AppendLine("dupmismo=" & f.crear_validated_codigo(grabar, caja, lbl, "CODMONEDA", "MONEDA", "NUMMONEDA", 1) & " [" & caja.Text & "]")
        caja.Text = "2"
        r.AppendLine("dep=" & f.validacion_codigo_tabla_dependiente(grabar, caja, lbl, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", 1) & " " & caja.Tag.ToString & " " & lbl.Text)
        caja.Text = "77"
        r.AppendLine("depno=" & f.validacion_codigo_tabla_dependiente(grabar, caja, lbl, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", 1) & " " & caja.Tag.ToString & " [" & lbl.Text & "]")
        caja.Text = "1"
        r.AppendLine("rango=" & f.descripcion_rango(caja, lbl, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", 1) & " " & lbl.Text)
        f.EstablerPrioridad("MONEDA", 1, 1, "CODUSUARIO", "FECGRA", "codempresa", "prioridad", 0)
        r.AppendLine("prio2=" & f.ExistePrioridad("MONEDA", "CODMONEDA", 1, "codempresa", "prioridad"))
        Assert.Equal("", r.ToString)
    End Sub
End Class
