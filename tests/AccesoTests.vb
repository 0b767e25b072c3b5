Imports Servicios

<Collection("BaseDeDatos")>
Public Class AccesoTests

    Public Sub New(bd As BaseDeDatos)
    End Sub

    <Fact>
    Public Sub ElUsuarioSembradoEntraYQuedaLaSesionConSuNivelYSucursal()
        Principal.Entrar = 0
        Sesion.Ingresar()
        Assert.Equal(1, Principal.Entrar)
        Assert.Equal(1, Principal.UsuNivel)
        Assert.Equal("ADMIN", Principal.UsuDescripcion)
        Assert.Equal(1L, Principal.SucCodigo)
        Assert.Equal("dd/MM/yyyy", Principal.FORMATOFECHA)
    End Sub

    <Fact>
    Public Sub UnaContraseñaErradaNoEntra()
        Principal.Entrar = 0
        Using acceso As New Acceso
            Assert.False(acceso.Ingresar("ADMIN", "otra", 1))
            Assert.False(acceso.Ingresar("NADIE", "admin", 1))
        End Using
        Assert.Equal(0, Principal.Entrar)
    End Sub

    <Fact>
    Public Sub ElIngresoSeAuditaConLaHoraDelIngreso()
        Principal.fechaLogin = CStr(Date.Now.AddHours(-1))
        Dim antes As Date = Date.Now.AddSeconds(-1)
        Sesion.Ingresar()
        Assert.True(CDate(Sql("SELECT FECHA FROM AUDITORIALOGIN WHERE CODIGO = (SELECT MAX(CODIGO) FROM AUDITORIALOGIN)")) >= antes)
    End Sub

End Class
