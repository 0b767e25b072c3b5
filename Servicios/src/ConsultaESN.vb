''' <summary>
''' Consultar ESN: where a device (its equipment code in stock) was sold: customer, salesperson,
''' branch, sale number and date, one row per sale.
''' </summary>
Public Class ConsultaESN

    Private sentConsulta As New sentConsultaESN.ConsultaESN
    Private dtConsulta As DataTable

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Principal.AsignarEventos(Me)
    End Sub

    Private Sub Consultar()
        If Not IsNumeric(TextBox1.Text) Then
            Mensaje("Ingrese el número de equipo (ESN)")
            TextBox1.Focus()
            Exit Sub
        End If
        Dim dr As SqlClient.SqlDataReader = sentConsulta.drconsulta(CLng(TextBox1.Text), EmpCodigo)
        dtConsulta = New DataTable("Consulta")
        If dr IsNot Nothing Then
            Try
                dtConsulta.Load(dr)
            Finally
                dr.Close()
            End Try
        End If
        dgConsulta.DataSource = dtConsulta
        If dtConsulta.Rows.Count = 0 Then
            Mensaje("No existe una venta de este equipo")
        End If
    End Sub

    Private Sub cmdConsultar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConsultar.Click
        Consultar()
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        If Asc(e.KeyChar) = System.Windows.Forms.Keys.Enter Then
            Consultar()
            e.Handled = True
        End If
    End Sub

End Class
