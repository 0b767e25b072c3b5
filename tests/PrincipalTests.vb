Imports Servicios

''' <summary>
''' What Principal reads at start-up from a fresh database, and the look it gives the screens.
''' </summary>
<Collection("BaseDeDatos")>
Public Class PrincipalTests

    Public Sub New(bd As BaseDeDatos)
    End Sub

    <Fact>
    Public Sub ElSistemaTallerTieneSuFechaDeActualizacionYLaEmpresaSusParametros()
        Dim codSistema As Long = Principal.funcion.Validar_Tabla("CODSISTEMAS", "SISTEMAS", "DESSISTEMAS", "TALLER", 1)
        Assert.Equal(1L, codSistema)
        Dim dr As SqlDataReader = Principal.funcion.FechaSistema(codSistema, 1)
        Try
            Assert.True(dr.Read())
            Assert.IsType(Of Date)(dr("FECHAACTUALIZACION"))
        Finally
            dr.Close()
        End Try

        Dim parametros As SqlDataReader = New SentParametros.ConParametros().BuscarParametro(1)
        Try
            Assert.True(parametros.Read())
            Assert.Equal("0", parametros("CUENTACOMPRA").ToString)
        Finally
            parametros.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AsignarEventosDaAlFormularioLasLetrasYElSeparadorDeLaConfiguracion()
        Sesion.Ingresar()
        Using f As New Form
            Dim texto As New TextBox, boton As New Button, fecha As New Fecha.Fecha
            f.Controls.AddRange({texto, boton, fecha})
            Principal.TAMANO1 = "10"
            Principal.CONCOLOR3 = "200,10,20"
            Principal.AsignarEventos(f)
            Assert.Equal(10.25F, texto.Font.Size)
            Assert.Equal(Color.FromArgb(200, 10, 20), boton.ForeColor)
            Assert.Equal("/", fecha.Separador)
        End Using
        Principal.CargarConfiguraciones()
    End Sub

    <Fact>
    Public Sub ElIngresoGuardaLaMacDeLaMaquina()
        Sesion.Ingresar()
        Dim esperada As String = ""
        For Each nic In Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
            If nic.OperationalStatus = Net.NetworkInformation.OperationalStatus.Up AndAlso nic.NetworkInterfaceType <> Net.NetworkInformation.NetworkInterfaceType.Loopback _
               AndAlso nic.GetIPProperties().UnicastAddresses.Count > 0 AndAlso nic.GetPhysicalAddress().GetAddressBytes().Length > 0 Then
                esperada = String.Join(":", nic.GetPhysicalAddress().GetAddressBytes().Select(Function(b) b.ToString("X2")))
                Exit For
            End If
        Next
        Assert.Equal(esperada, Sql("SELECT TOP 1 MAC FROM AUDITORIALOGIN ORDER BY CODIGO DESC").ToString)
    End Sub

End Class

''' <summary>
''' The main window's own jobs: the modules registered from ElriVo.xml and the exit recorded when
''' it closes.
''' </summary>
<Collection("BaseDeDatos")>
Public Class MDIServiciosTests

    Public Sub New(bd As BaseDeDatos)
    End Sub

    <Fact>
    Public Sub VerificarModulosRegistraLosDeElriVoParaElUsuario()
        Sesion.Ingresar()
        Dim archivo As String = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(MDIServicios).Assembly.Location), "ElriVo.xml")
        Dim xml As New XmlDocument
        xml.Load(archivo)
        Dim modulos As XmlNode = xml.SelectSingleNode("configuration/Modulos")
        modulos.RemoveAll()
        For Each nombre In {"Ajustes", "Modulo de prueba"}
            Dim add As XmlElement = xml.CreateElement("add")
            add.SetAttribute("key", nombre)
            add.SetAttribute("value", nombre)
            modulos.AppendChild(add)
        Next
        xml.Save(archivo)

        Principal.VerificarModulos()
        Principal.VerificarModulos()

        Assert.Equal(1, CInt(Sql("SELECT COUNT(*) FROM MODULOS WHERE DESMODULO = 'Ajustes'")))
        Assert.Equal(1, CInt(Sql("SELECT COUNT(*) FROM MODULOS M, MODULOUSUARIO MU WHERE M.CODMODULO = MU.CODMODULO AND M.DESMODULO = 'Modulo de prueba' AND MU.CODUSUARIO = 1")))
        Assert.Equal("Módulos verificados correctamente", Principal.MDI.WinPopup1.WinPopupMensaje)
    End Sub

    <Fact>
    Public Sub CerrarLaVentanaPrincipalRegistraLaSalida()
        Sesion.Ingresar()
        Dim antes As Integer = CInt(Sql("SELECT COUNT(*) FROM AUDITORIALOGIN"))
        Principal.MDI.Show()
        Principal.MDI.Close()
        Assert.Equal(antes + 1, CInt(Sql("SELECT COUNT(*) FROM AUDITORIALOGIN")))
    End Sub

    <Fact>
    Public Sub LaPantallaModalDeAjustesQuedaDesechadaAlCerrarse()
        Sesion.Ingresar()
        Dim pantalla As Form = Nothing
        Using reloj As New Timer With {.Interval = 50}
            AddHandler reloj.Tick, Sub()
                                       For Each f As Form In Application.OpenForms
                                           If TypeOf f Is Ajustes AndAlso f.Visible Then
                                               pantalla = f
                                               f.Close()
                                               Exit For
                                           End If
                                       Next
                                   End Sub
            reloj.Start()
            Principal.MDI.MenuItem13.PerformClick()
        End Using
        Assert.True(pantalla.IsDisposed)
    End Sub

End Class
