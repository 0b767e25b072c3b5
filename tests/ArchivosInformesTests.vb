Imports Servicios

' Catalog screens (Archivos) and range reports (Informes): their jobs through the forms, as the
' menu opens them, and the report data they hand to the viewer.
<Collection("BaseDeDatos")>
Public Class ArchivosInformesTests

    Public Sub New(bd As BaseDeDatos)
    End Sub

    Private Shared Function Abrir(Of T As {Form, New})() As T
        Sesion.Ingresar()
        Dim forma As New T
        forma.Show()
        Application.DoEvents()
        Return forma
    End Function

    Private Shared Sub Pulsar(ByVal forma As Form, ByVal boton As String)
        CType(forma.Controls.Find(boton, True)(0), Button).PerformClick()
        Application.DoEvents()
    End Sub

    Private Shared Function Caja(ByVal forma As Form, ByVal nombre As String) As Control
        Return forma.Controls.Find(nombre, True)(0)
    End Function

    <Fact>
    Public Sub Mecanico_GrabaUnoNuevoYLoMuestraEnSuInforme()
        Dim cargo As Long = CLng(Sql("SELECT ISNULL(MAX(CODCARGO), 0) + 1 FROM CARGO"))
        Sql("INSERT INTO CARGO (CODCARGO, NUMCARGO, DESCARGO, CODEMPRESA) VALUES (" & cargo & ", 'C" & cargo & "', 'JEFE', 1)")
        Dim numero As String = "M" & cargo
        Using forma As Mecanico = Abrir(Of Mecanico)()
            Pulsar(forma, "cmdNuevo")
            Caja(forma, "TextBox1").Text = numero
            Caja(forma, "TextBox2").Text = "PEREZ JUAN"
            Caja(forma, "TextBox4").Text = "C" & cargo
            Caja(forma, "TextBox4").Tag = cargo
            Pulsar(forma, "cmdGrabar")
            forma.Close()
        End Using

        Assert.Equal("PEREZ JUAN", Sql("SELECT NOMBRE FROM MECANICO WHERE NUMMECANICO = '" & numero & "'"))
        Dim filas = Principal.informe.infmecanico(1).Tables("MECANICO").Select("NUMMECANICO = '" & numero & "'")
        Assert.Equal("JEFE", filas(0)("DESCARGO"))
    End Sub

    <Fact>
    Public Sub Mecanico_SinNombreNoSeGraba()
        Dim numero As String = "X" & Date.Now.Ticks Mod 100000
        Using forma As Mecanico = Abrir(Of Mecanico)()
            Pulsar(forma, "cmdNuevo")
            Caja(forma, "TextBox1").Text = numero
            Caja(forma, "TextBox4").Text = "1"
            Pulsar(forma, "cmdGrabar")
            Assert.True(CType(Caja(forma, "cmdGrabar"), Button).Enabled)
            forma.Close()
        End Using
        Assert.Equal(0, CInt(Sql("SELECT COUNT(*) FROM MECANICO WHERE NUMMECANICO = '" & numero & "'")))
    End Sub

    <Fact>
    Public Sub Producto_GrabaUnRepuestoConLosCodigosDeLaBaseNueva()
        Dim codigo As String = "R" & Date.Now.Ticks Mod 1000000
        Using forma As Producto = Abrir(Of Producto)()
            Pulsar(forma, "cmdNuevo")
            Caja(forma, "TextBox1").Text = codigo
            Caja(forma, "TextBox2").Text = "FILTRO DE ACEITE"
            ' Each code is typed and checked against its table, as leaving the box does.
            For Each nombre As String In {"TextBox19", "TextBox4", "TextBox5", "TextBox6", "TextBox8", "TextBox9", "TextBox10", "TextBox17", "TextBox12"}
                Caja(forma, nombre).Text = "1"
                MovimientosTests.Llamar(forma, nombre & "_Validated", forma, EventArgs.Empty)
            Next
            Caja(forma, "Fecha1").Text = "01/02/2024"
            Pulsar(forma, "cmdGrabar")
            forma.Close()
        End Using
        Assert.Equal("FILTRO DE ACEITE", Sql("SELECT DESPRODUCTO FROM PRODUCTOS WHERE CODIGOBARRA = @C AND CODPROVEEDOR = 1 AND CODFAMILIA = 1 AND CODLINEA = 1 " & _
            "AND CODRUBRO = 1 AND CODMEDIDA = 1 AND CODESTADOPRODUCTO = 1 AND CODIVA = 1 AND CODDESCUENTO = 1 AND CODMONEDA = 1", "@C", codigo))
    End Sub

    <Fact>
    Public Sub RangoMonedaCotizacion_MuestraLasCotizacionesYRechazaFechasAlReves()
        Sql("DELETE FROM COTIZACION WHERE CODMONEDA = 1 AND FECHAMOVIMIENTO = CAST('15/03/2024' AS DATETIME)")
        Sql("INSERT INTO COTIZACION (CODMONEDA, FECHAMOVIMIENTO, FACTORVENTA, FACTORCOBRO, CODEMPRESA) VALUES (1, CAST('15/03/2024' AS DATETIME), 7300, 7250, 1)")
        Using forma As RangoMonedaCotizacion = Abrir(Of RangoMonedaCotizacion)()
            Caja(forma, "Fecha1").Text = "31/03/2024"
            Caja(forma, "Fecha2").Text = "01/03/2024"
            Assert.False(forma.Validaciones())
            forma.Close()
        End Using

        Dim ds = Principal.informe.InfRangoMonedaCotizacion("", "", "01/03/2024", "31/03/2024",
            "AND C.FECHAMOVIMIENTO >= CAST('01/03/2024' AS DATETIME) AND C.FECHAMOVIMIENTO <= CAST('31/03/2024' AS DATETIME) ")
        Assert.Equal(1, ds.Tables("COTIZACION").Rows.Count)
        Assert.Equal(7300D, CDec(ds.Tables("COTIZACION").Rows(0)("FACTORVENTA")))
    End Sub

    <Fact>
    Public Sub UnaPantallaGuardaSusColoresYLosLeeAlAbrirse()
        Dim archivo = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(Mecanico).Assembly.Location), "ElriVo.xml")
        Dim xml As New XmlDocument
        xml.Load(archivo)
        Dim usuario = xml.SelectSingleNode("configuration/Usuario")
        For Each clave As String In {"TipoServicio", "TipoServicioColor1", "TipoServicioColor2"}
            If usuario.SelectSingleNode("add[@key='" & clave & "']") Is Nothing Then
                Dim nodo = xml.CreateElement("add")
                nodo.SetAttribute("key", clave)
                nodo.SetAttribute("value", If(clave = "TipoServicio", "0", "Moccasin"))
                usuario.AppendChild(nodo)
            End If
        Next
        xml.Save(archivo)

        Using forma As TipoServicio = Abrir(Of TipoServicio)()
            forma.TopLeftColor.Color = Color.Honeydew
            forma.Close()
        End Using
        Using forma As TipoServicio = Abrir(Of TipoServicio)()
            Assert.Equal("Honeydew", forma.TopLeftColor.Color.Name)
            forma.Close()
        End Using
    End Sub

    <Fact>
    Public Sub Proveedor_GrabaUnoNuevoLoRecorreYLoInforma()
        Dim apellido As String = "GOMEZ" & Date.Now.Ticks Mod 100000
        Using forma As Proveedor = Abrir(Of Proveedor)()
            Pulsar(forma, "cmdNuevo")
            Caja(forma, "TextBox2").Text = apellido
            Caja(forma, "TextBox3").Text = "ANA"
            Caja(forma, "TextBox5").Text = "80012345-6"
            Pulsar(forma, "cmdGrabar")
            Pulsar(forma, "cmdPrimero")
            Pulsar(forma, "cmdUltimo")
            Assert.Equal(apellido, Caja(forma, "TextBox2").Text)
            Assert.Equal("80012345-6", Caja(forma, "TextBox5").Text)
            forma.Close()
        End Using
        Dim filas = Principal.informe.InfProveedor("", 1, "", 1, "", "").Tables("PROVEEDOR").Select("APELLIDO = '" & apellido & "'")
        Assert.Equal("ANA", filas(0)("NOMBRE"))
    End Sub

End Class
