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
