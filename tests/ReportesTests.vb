' Tests of the report classes over the report engine stand-in, and of the colour picker stand-in.
Public Class ReportesTests

    <Xunit.Fact>
    Public Sub ColorPicker_AvisaElColorNuevo()
        Dim picker As New LaMarvin.Windows.Forms.ColorPicker
        Dim avisos As Integer = 0
        AddHandler picker.ColorChanged, Sub(s As Object, e As System.EventArgs) avisos += 1

        picker.Color = System.Drawing.Color.Ivory

        Xunit.Assert.Equal(1, avisos)
    End Sub

    <Xunit.Fact>
    Public Sub Reporte_MuestraSusFilasEnElVisor()
        Dim tabla As New System.Data.DataTable("Mecanicos")
        tabla.Columns.Add("Codigo", GetType(Integer))
        tabla.Columns.Add("Nombre", GetType(String))
        tabla.Rows.Add(1, "Pérez")
        tabla.Rows.Add(2, "Gómez")
        Dim reporte As New Reportes.infmecanico
        reporte.SetDataSource(tabla)

        ' As VerInformes is used: the report is set on the viewer before the window is shown.
        Using ventana As New System.Windows.Forms.Form
            Dim visor As New CrystalDecisions.Windows.Forms.CrystalReportViewer
            visor.Dock = System.Windows.Forms.DockStyle.Fill
            ventana.Controls.Add(visor)
            visor.ReportSource = reporte
            ventana.Show()
            System.Windows.Forms.Application.DoEvents()

            Dim grilla As System.Windows.Forms.DataGridView = BuscarGrilla(visor)
            Xunit.Assert.Equal(2, grilla.Rows.Count)
            Xunit.Assert.Equal("Gómez", grilla.Rows(1).Cells("Nombre").Value)
        End Using
    End Sub

    Private Shared Function BuscarGrilla(ByVal control As System.Windows.Forms.Control) As System.Windows.Forms.DataGridView
        For Each hijo As System.Windows.Forms.Control In control.Controls
            If TypeOf hijo Is System.Windows.Forms.DataGridView Then Return CType(hijo, System.Windows.Forms.DataGridView)
            Dim encontrada As System.Windows.Forms.DataGridView = BuscarGrilla(hijo)
            If encontrada IsNot Nothing Then Return encontrada
        Next
        Return Nothing
    End Function
End Class
