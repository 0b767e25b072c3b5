' Tests of the program's own controls: TxtMoneda, Fecha and TxtConta, as the forms use them.
Public Class ControlesTests

    ' The program runs with a Spanish date and number format, as its database login does.
    Private Shared Sub EnCultura(ByVal nombre As String, ByVal accion As Action)
        Dim hilo = System.Threading.Thread.CurrentThread
        Dim anterior = hilo.CurrentCulture
        hilo.CurrentCulture = New System.Globalization.CultureInfo(nombre)
        Try
            accion()
        Finally
            hilo.CurrentCulture = anterior
        End Try
    End Sub

    <Fact>
    Public Sub TxtMoneda_ShowsCultureTextAndGivesSqlValue()
        EnCultura("es-ES", Sub()
                               Dim caja As New TxtMoneda.TxtMoneda(New System.ComponentModel.Container())
                               caja.TxtMonedaDecimales = "2"
                               caja.TextoSQL(1234.5D)
                               Assert.Equal("1234,50", caja.Text)
                               Assert.Equal(1234.5D, CDec(caja.Text))
                               Assert.Equal("1234.50", caja.TxtMonedaBase)
                           End Sub)
    End Sub

    <Fact>
    Public Sub TxtMoneda_BoundTextIsRoundedToDecimals()
        EnCultura("es-ES", Sub()
                               Dim caja As New TxtMoneda.TxtMoneda()
                               caja.TxtMonedaDecimales = 0
                               caja.Text = CStr(2.6D)
                               caja.TextoSQL(caja.Text)
                               Assert.Equal("3", caja.Text)
                           End Sub)
    End Sub

    <Fact>
    Public Sub TxtMoneda_BlankGivesZeroBase()
        Dim caja As New TxtMoneda.TxtMoneda()
        caja.TextoSQL(DBNull.Value)
        Assert.Equal("", caja.Text)
        Assert.Equal("0", caja.TxtMonedaBase)
    End Sub

    <Fact>
    Public Sub Fecha_DayFirstDateWithSeparador()
        EnCultura("es-ES", Sub()
                               Dim f As New Fecha.Fecha()
                               f.Separador = "-"
                               f.Text = "5/4/2024"
                               Assert.Equal("05-04-2024", f.FechaCadena)
                               Assert.Equal(New Date(2024, 4, 5), f.FechaDate)
                               Assert.Equal("0", f.Mensaje)
                           End Sub)
    End Sub

    <Fact>
    Public Sub Fecha_EmptyOrInvalidGivesNoDate()
        Dim f As New Fecha.Fecha()
        f.ResetText()
        Assert.Equal("", f.FechaCadena)
        Assert.Equal("0", f.Mensaje)
        f.Text = "31/02/2024"
        Assert.Equal("", f.FechaCadena)
        Assert.NotEqual("0", f.Mensaje)
    End Sub

    <Fact>
    Public Sub Fecha_TodayFromCodeInAnyCulture()
        EnCultura("en-US", Sub()
                               Dim f As New Fecha.Fecha()
                               f.Text = Now.ToShortDateString
                               Assert.Equal(Today, f.FechaDate)
                               Assert.Equal(Today.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture), f.FechaCadena)
                           End Sub)
    End Sub

    <Fact>
    Public Sub TxtConta_SetTextGivesCuentaAndResetClears()
        Dim c As New TextConta.TxtConta()
        c.Tag = 15
        c.SetText(" 1.01.01 ")
        Assert.Equal("1.01.01", c.Cuenta)
        c.Reset = True
        Assert.Equal("0", c.Cuenta)
        Assert.Equal(0, c.Tag)
    End Sub

End Class
