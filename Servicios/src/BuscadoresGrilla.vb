''' <summary>
''' The search window that MdBuscador.Buscar_Tabla fills: it lists the code, number and
''' description (and up to four more fields) of the rows of Principal.NombretablaBus that hold
''' the typed text; OK hands the chosen row back in ResultadoBusqueda.
''' </summary>
Public Class BuscadoresGrilla

    Public Class Resultado
        Public CodigoBuscar As String = "0"
        Public NumeroBuscar As String = "0"
        Public DescripcionBuscar As String = "0"
        Public Campo1 As String = "0"
        Public Campo2 As String = "0"
        Public Campo3 As String = "0"
        Public Campo4 As String = "0"
    End Class

    Public Titulo_Buscador As String = ""
    ''' <summary>
    ''' A condition that ends in "= ", to which the company code is added; empty means the
    ''' table's own CODEMPRESA.
    ''' </summary>
    Public sentencia_where As String = ""
    Public group_by As String = ""
    Public having As String = ""
    Public opCampo1, opCampo2, opCampo3, opCampo4 As String
    Public opCampo1Text, opCampo2Text, opCampo3Text, opCampo4Text As String
    ''' <summary>
    ''' Not empty: the description must begin with the typed text instead of holding it.
    ''' </summary>
    Public PrimerasPalabras As String = ""
    Public codigotop As String = ""
    Public ResultadoBusqueda As New Resultado

    Dim ser As New BD.ABD
    Dim dtResultado As New DataTable("RESULTADO")

    Private Sub BuscadoresGrilla_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Titulo_Buscador <> "" Then Me.Text = Titulo_Buscador
        Buscar()
    End Sub

    Private Sub txtBuscar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBuscar.TextChanged
        Buscar()
    End Sub

    ''' <summary>
    ''' Fills the grid with the rows whose description holds (or begins with) the typed text.
    ''' </summary>
    Public Sub Buscar()
        Dim campos As String = "CAST(" & CodigoBus & " AS VARCHAR(50)) AS CODIGO, RTRIM(" & NumCodigoBus & ") AS NUMERO, RTRIM(" & DescripcionBus & ") AS DESCRIPCION"
        Dim extras() As String = {opCampo1, opCampo2, opCampo3, opCampo4}
        Dim titulos() As String = {opCampo1Text, opCampo2Text, opCampo3Text, opCampo4Text}
        For i As Integer = 0 To 3
            If extras(i) <> "" Then campos &= ", RTRIM(" & extras(i) & ") AS CAMPO" & (i + 1)
        Next
        Dim condicion As String = IIf(sentencia_where = "", "CODEMPRESA = ", sentencia_where) & EmpCodigo & _
            " AND " & DescripcionBus & " LIKE @TEXTO"
        Dim sql As String = "SELECT " & codigotop & " " & campos & " FROM " & NombretablaBus & " WHERE " & condicion
        If group_by <> "" Then sql &= " GROUP BY " & group_by
        If having <> "" Then sql &= " HAVING " & having
        sql &= " ORDER BY 3"

        Dim sqlc As New SqlConnection
        dtResultado = New DataTable("RESULTADO")
        Try
            ser.Abrir(sqlc)
            Dim cmd As New SqlCommand(sql, sqlc)
            cmd.Parameters.AddWithValue("@TEXTO", IIf(PrimerasPalabras = "", "%", "") & txtBuscar.Text & "%")
            Dim da As New SqlDataAdapter(cmd)
            da.Fill(dtResultado)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        Finally
            ser.Cerrar(sqlc)
        End Try
        DataGridView1.DataSource = dtResultado
        If DataGridView1.Columns.Contains("CODIGO") Then DataGridView1.Columns("CODIGO").Visible = False
        For i As Integer = 0 To 3
            If DataGridView1.Columns.Contains("CAMPO" & (i + 1)) Then DataGridView1.Columns("CAMPO" & (i + 1)).HeaderText = titulos(i)
        Next
    End Sub

    Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click
        Elegir()
    End Sub

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If e.RowIndex >= 0 Then Elegir()
    End Sub

    Private Sub Elegir()
        If DataGridView1.CurrentRow Is Nothing Then
            Exit Sub
        End If
        Dim fila As DataRowView = CType(DataGridView1.CurrentRow.DataBoundItem, DataRowView)
        ResultadoBusqueda = New Resultado
        ResultadoBusqueda.CodigoBuscar = fila("CODIGO").ToString
        ResultadoBusqueda.NumeroBuscar = fila("NUMERO").ToString
        ResultadoBusqueda.DescripcionBuscar = fila("DESCRIPCION").ToString
        If dtResultado.Columns.Contains("CAMPO1") Then ResultadoBusqueda.Campo1 = fila("CAMPO1").ToString
        If dtResultado.Columns.Contains("CAMPO2") Then ResultadoBusqueda.Campo2 = fila("CAMPO2").ToString
        If dtResultado.Columns.Contains("CAMPO3") Then ResultadoBusqueda.Campo3 = fila("CAMPO3").ToString
        If dtResultado.Columns.Contains("CAMPO4") Then ResultadoBusqueda.Campo4 = fila("CAMPO4").ToString
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
